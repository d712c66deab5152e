' Builds and reads two working tables, TTDISPNET (net availability per article, job order, phase,
' lot and size index) and TTMOPERNP (order rows awaiting assignment), each scoped by company code
' (codditt) and an instance id (instid). AssegnaMovord either resets an instance for reprocessing
' or fills TTDISPNET from warehouse lot stock in lotcpro and, for size-managed articles,
' lotcprotc. AssegnaMovordGetTTDispnet reads back the TTDISPNET rows that AssegnaMovord wrote,
' sorted by article, phase, job order and lot. AssegnaMovordGetTTMopernp takes one of those rows
' and returns the matching TTMOPERNP rows in priority order. All SQL is built by string
' concatenation, and every failure is rethrown as NTSException carrying the last value of strSQL.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP


Partial Public Class CLDORGNNP
  Inherits CLD__BASE


  '**********************************************************************
  Public Overridable Function AssegnaMovord(ByVal strDitta As String, ByVal bRielab As Boolean, _
                                            ByVal lIITTDispNet As Integer, _
                                            ByVal lIITTMoPernp As Integer, _
                                            ByVal nSeicMagaz As Integer, _
                                            ByVal bModExtTCO As Boolean) As Boolean
    ' The only exits are True at the end or a thrown NTSException, so a call that completes never
    ' yields False. bRielab picks the branch: True resets an existing instance, False fills
    ' TTDISPNET. Both branches then run the final availability update.
    Dim strSQL As String = ""
    Dim strSQL1 As String = ""
    Dim dstMovOrd As DataSet = Nothing
    Dim dstDispnet As DataSet = Nothing
    Dim nCont As Integer

    Try
      '----------------------------
      ' Se devo rielaborare il DispNet resetto il valore DN_QTAASS e le quantit? sui Movimenti.
      '----------------------------
      If bRielab = True Then
        ' Zeroes the assigned quantity on every availability row of the instance but leaves
        ' dn_dispnet alone, so reassignment starts again from the full stock figures.
        strSQL1 = "UPDATE TTDISPNET SET dn_qtaass = 0 " & _
                  "WHERE codditt = " & CStrSQL(strDitta) & _
                  " AND instid = " & lIITTDispNet
        Me.Execute(strSQL1)
        ' Clears the assigned quantities, packages and values on every order row of the instance
        ' and sets mn_lotto to 0, so lot choice is redone from scratch.
        strSQL1 = "UPDATE TTMOPERNP SET mn_mmquant = 0, mn_mmcolli = 0, " & _
                  "mn_mmflevas = 'C', mn_mmvalore = 0, mn_mmvalorev = 0, " & _
                  "mn_mmvprovv = 0, " & _
                  "mn_mmvprovv2 = 0, mn_lotto = 0,  mn_mmqtadisimp = 0, " & _
                  "mn_mmcoldisimp = 0, mn_mmvaldisimp = 0 " & _
                  " WHERE codditt = " & CStrSQL(strDitta) & _
                  " AND instid = " & lIITTMoPernp
        Me.Execute(strSQL1)
        ' Elimino le righe condizionate da pi? lotti 
        strSQL = "SELECT Count(*) AS NumeroRighe, mn_tipork, mn_anno, mn_serie, mn_numord, mn_riga " & _
        "FROM TTMOPERNP WHERE TTMOPERNP.codditt = " & CStrSQL(strDitta) & _
        " AND TTMOPERNP.instid = " & lIITTMoPernp & _
        " AND mn_tcindtagl = 0 " & _
        "GROUP BY mn_tipork, mn_anno, mn_serie, mn_numord, mn_riga " & _
        "HAVING Count(*) > 1"
        ' Finds order lines (tipork, anno, serie, numord, riga) that occur on more than one
        ' non-size row, meaning an earlier pass split them across lots.
        dstMovOrd = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TTMOPERNP")
        For nCont = 0 To dstMovOrd.Tables("TTMOPERNP").Rows.Count - 1
          With dstMovOrd.Tables("TTMOPERNP")
            With .Rows(nCont)
              ' Puts the full movord quantity, packages and value back on the base row (mn_rigaa =
              ' 0). For example, a line of 10 split as 6 on rigaa 0 and 4 on rigaa 1 ends up as
              ' one row holding mo_quant.
              strSQL = "UPDATE TTMOPERNP SET " & _
              "TTMOPERNP.mn_quant = movord.mo_quant, " & _
              "TTMOPERNP.mn_colli = movord.mo_colli, " & _
              "TTMOPERNP.mn_valore = movord.mo_valore " & _
              "FROM TTMOPERNP INNER JOIN movord " & _
              "ON TTMOPERNP.codditt = movord.codditt AND TTMOPERNP.mn_tipork = movord.mo_tipork " & _
              "AND TTMOPERNP.mn_anno = movord.mo_anno AND TTMOPERNP.mn_serie = movord.mo_serie " & _
              "AND TTMOPERNP.mn_numord = movord.mo_numord AND TTMOPERNP.mn_riga = movord.mo_riga " & _
              "WHERE TTMOPERNP.codditt = " & CStrSQL(strDitta) & _
              " AND TTMOPERNP.instid = " & lIITTMoPernp & _
              " AND mn_tipork = '" & NTSCStr(.Item("mn_tipork")) & "'" & _
              " AND mn_anno = " & NTSCStr(.Item("mn_anno")) & _
              " AND mn_serie = '" & NTSCStr(.Item("mn_serie")) & "'" & _
              " AND mn_numord = " & NTSCStr(.Item("mn_numord")) & _
              " AND mn_riga = " & NTSCStr(.Item("mn_riga")) & _
              " AND mn_rigaa = 0" & _
              " AND mn_tcindtagl = 0"
              Me.Execute(strSQL)
              ' Removes the extra lot rows (mn_rigaa > 0) of the same line, leaving only the
              ' restored base row.
              strSQL = "DELETE FROM TTMOPERNP WHERE TTMOPERNP.codditt = " & CStrSQL(strDitta) & _
              " AND TTMOPERNP.instid = " & lIITTMoPernp & _
              " AND mn_tipork = '" & NTSCStr(.Item("mn_tipork")) & "'" & _
              " AND mn_anno = " & NTSCStr(.Item("mn_anno")) & _
              " AND mn_serie = '" & NTSCStr(.Item("mn_serie")) & "'" & _
              " AND mn_numord = " & NTSCStr(.Item("mn_numord")) & _
              " AND mn_riga = " & NTSCStr(.Item("mn_riga")) & _
              " AND mn_rigaa > 0" & _
              " AND mn_tcindtagl = 0"
              Me.Execute(strSQL)
            End With
          End With
        Next
      End If

      If Not bRielab Then

        ' Adds one availability row for each job order, lot and phase group of lotcpro stock in
        ' warehouse nSeicMagaz, only for articles that appear in this TTMOPERNP instance.
        ' dn_dispnet is the summed (lp_esist - lp_prenot), and dn_qtaass starts at 0. Min() only
        ' collapses article fields that share a single artico row per group.
        strSQL1 = "INSERT INTO TTDISPNET (codditt, instid, dn_codart, dn_commeca, " & _
                 "dn_dispnet, dn_unmis, dn_confez2, dn_unmis2, dn_qtacon2, " & _
                 "dn_conver, dn_qtaass, dn_descr, dn_fase, dn_lotto) " & _
                 "SELECT " & _
                 CStrSQL(strDitta) & _
                 ", " & lIITTDispNet & _
                 ", lp_codart, lp_commeca, " & _
                 "Sum(lp_esist - lp_prenot) AS expr1, " & _
                 "Min(ar_unmis), Min(ar_confez2), Min(ar_unmis2), Min(ar_qtacon2), Min(ar_conver), 0, " & _
                 "Min(ar_descr), lp_fase, lp_lotto " & _
                 "FROM lotcpro INNER JOIN artico ON lotcpro.codditt = artico.codditt AND lotcpro.lp_codart = artico.ar_codart " & _
                 "WHERE lotcpro.codditt = " & CStrSQL(strDitta) & _
                 " AND lp_codart IN (SELECT mn_codart FROM TTMOPERNP WHERE TTMOPERNP.codditt = " & CStrSQL(strDitta) & _
                 " AND instid = " & lIITTMoPernp & _
                 ") AND lp_magaz = " & nSeicMagaz
        ' When IgnoraDisponibilita reads False, lot rows with zero net stock are skipped.
        ' Otherwise, rows of articles with ar_stainv = 'N' are kept even at zero. The test applies
        ' to each lotcpro row before summing.
        If GetSettingBus("BSORGNNP", "OPZIONI", ".", "IgnoraDisponibilita", "0", " ", "0") = False Then
          strSQL1 = strSQL1 & " AND (lp_esist - lp_prenot) <> 0"
        Else
          strSQL1 = strSQL1 & " AND ((lp_esist - lp_prenot) <> 0 OR ar_stainv = 'N')"
        End If
        ' Limits this pass to articles with no size code. Size-managed articles are handled per
        ' size index below.
        strSQL1 = strSQL1 & " AND ar_codtagl = 0 " & _
        "GROUP BY lotcpro.codditt, lp_codart, lp_magaz, lp_commeca, lp_lotto, lp_fase " & _
        "ORDER BY lotcpro.codditt, lp_codart, lp_magaz, lp_commeca, lp_lotto, lp_fase"
        Me.Execute(strSQL1)

        ' Size-managed articles get one pass per size index from 1 to 24. Right("00" & nCont, 2)
        ' gives a two-digit suffix, for example 7 becomes "007" and then "07", which selects
        ' apt_esist07, apt_prenot07 and tb_dest07.
        If bModExtTCO Then
          For nCont = 1 To 24
            ' Each row stores the size label from tb_destNN in dn_tctaglia and the index in
            ' dn_tcindtagl. The subquery only admits articles whose order rows carry that same
            ' size label.
            strSQL1 = "INSERT INTO TTDISPNET (codditt, instid, dn_codart, dn_commeca, " & _
                     "dn_dispnet, dn_unmis, dn_confez2, dn_unmis2, dn_qtacon2, " & _
                     "dn_conver, dn_qtaass, dn_descr, dn_fase, dn_lotto, dn_tctaglia, dn_tcindtagl) " & _
                     "SELECT " & _
                     CStrSQL(strDitta) & _
                     ", " & lIITTDispNet & _
                     ", lp_codart, lp_commeca, " & _
                     "Sum(apt_esist" & Right("00" & nCont, 2) & " - apt_prenot" & Right("00" & nCont, 2) & ") AS expr1, " & _
                     "Min(ar_unmis), Min(ar_confez2), Min(ar_unmis2), Min(ar_qtacon2), Min(ar_conver), 0, " & _
                     "Min(ar_descr), lp_fase, lp_lotto, " & _
                     "Min(tb_dest" & Right("00" & nCont, 2) & "), " & _
                     nCont & " " & _
                     "FROM ((lotcpro INNER JOIN artico ON lotcpro.codditt = artico.codditt AND lotcpro.lp_codart = artico.ar_codart) " & _
                     "INNER JOIN lotcprotc ON lotcpro.codditt = lotcprotc.codditt " & _
                     "AND lotcpro.lp_codart = lotcprotc.apt_codart AND lotcpro.lp_magaz = lotcprotc.apt_magaz " & _
                     "AND lotcpro.lp_commeca = lotcprotc.apt_commeca AND lotcpro.lp_lotto = lotcprotc.apt_lotto " & _
                     "AND lotcpro.lp_fase = lotcprotc.apt_fase AND lotcpro.lp_ubicaz = lotcprotc.apt_ubicaz) " & _
                     "INNER JOIN tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl " & _
                     "WHERE lotcpro.codditt = " & CStrSQL(strDitta) & _
                     " AND lp_codart IN (SELECT mn_codart FROM TTMOPERNP WHERE TTMOPERNP.codditt = " & CStrSQL(strDitta) & _
                     " AND instid = " & lIITTMoPernp & _
                     " AND mn_tctaglia = tb_dest" & Right("00" & nCont, 2) & _
                     ") AND lp_magaz = " & nSeicMagaz
            ' Same IgnoraDisponibilita rule as the non-size pass, applied to the stock columns of
            ' the current size index.
            If GetSettingBus("BSORGNNP", "OPZIONI", ".", "IgnoraDisponibilita", "0", " ", "0") = False Then
              strSQL1 = strSQL1 & " AND (apt_esist" & Right("00" & nCont, 2) & " - apt_prenot" & Right("00" & nCont, 2) & ") <> 0"
            Else
              strSQL1 = strSQL1 & " AND ((apt_esist" & Right("00" & nCont, 2) & " - apt_prenot" & Right("00" & nCont, 2) & ") <> 0 OR ar_stainv = 'N')"
            End If
            strSQL1 = strSQL1 & " AND ar_codtagl <> 0 " & _
            "GROUP BY lotcpro.codditt, lp_codart, lp_magaz, lp_commeca, lp_lotto, lp_fase " & _
            "ORDER BY lotcpro.codditt, lp_codart, lp_magaz, lp_commeca, lp_lotto, lp_fase"
            Me.Execute(strSQL1)
          Next
        End If

        ' Gathers each distinct article, job order, phase, lot and size combination on the order
        ' rows, so that every combination can be given an availability row.
        strSQL = "SELECT DISTINCT mn_codart, mn_commen, mn_fase, " & _
        "artico.ar_unmis, artico.ar_confez2, artico.ar_unmis2, artico.ar_qtacon2, artico.ar_conver, 0, " & _
        "artico.ar_descr, mn_lotto, mn_tcindtagl, mn_tctaglia " & _
        "FROM TTMOPERNP INNER JOIN ARTICO ON TTMOPERNP.codditt = ARTICO.codditt AND TTMOPERNP.mn_codart = ARTICO.ar_codart " & _
        "WHERE TTMOPERNP.codditt = " & CStrSQL(strDitta) & _
        " AND instid = " & lIITTMoPernp
        dstMovOrd = OpenRecordset(strSQL, DBTIPO.DBAZI, "TTMOPERNP")
        For nCont = 0 To dstMovOrd.Tables("TTMOPERNP").Rows.Count - 1
          With dstMovOrd.Tables("TTMOPERNP")
            With .Rows(nCont)
              ' Checks whether an availability row for this combination already exists. The lookup
              ' matches on mn_lotto.
              strSQL = "SELECT dn_codart FROM TTDISPNET " & _
              "WHERE codditt = " & CStrSQL(strDitta) & _
              " AND instid = " & lIITTDispNet & _
              " AND dn_codart = " & CStrSQL(.Item("mn_codart")) & _
              " AND dn_commeca = " & NTSCStr(.Item("mn_commen")) & _
              " AND dn_fase = " & NTSCStr(.Item("mn_fase")) & _
              " AND dn_lotto = " & NTSCStr(.Item("mn_lotto")) & _
              " AND dn_tcindtagl = " & NTSCStr(.Item("mn_tcindtagl"))
              dstDispnet = OpenRecordset(strSQL, DBTIPO.DBAZI, "TTDISPNET")
              ' An existing row is left untouched. The existing comment explains why its
              ' quantities are not rewritten here.
              If dstDispnet.Tables("TTDISPNET").Rows.Count > 0 Then
                'non inserisco dati:anche se la qt? del pnet <> 0 devo rilanciare la procedura
                'le qt? assegnate vengono sottratte alla disponibilit? dell'articolo 
                'se per? la qt? ? maggiore della disponibilit? allora DN_QTAASS <> di qt? assegnata
              Else
                ' Any error from this insert is swallowed, so that combination is skipped and the
                ' loop goes on to the next row.
                Try
                  ' Adds a placeholder with dn_dispnet 0, dn_qtaass 0 and dn_lotto 0, copying the
                  ' unit and conversion data from artico.
                  strSQL = "INSERT INTO TTDISPNET (codditt, instid, dn_codart, dn_commeca, " & _
                           "dn_dispnet, dn_unmis, dn_confez2, dn_unmis2, dn_qtacon2, " & _
                           "dn_conver, dn_qtaass, dn_descr, dn_fase, dn_lotto, dn_tctaglia, dn_tcindtagl) " & _
                           "VALUES (" & _
                           CStrSQL(strDitta) & _
                           ", " & lIITTDispNet & _
                           ", " & CStrSQL(.Item("mn_codart")) & _
                           ", " & NTSCStr(.Item("mn_commen")) & _
                           " , 0, " & _
                           CStrSQL(.Item("ar_unmis")) & ", " & _
                           CStrSQL(.Item("ar_confez2")) & ", " & _
                           CStrSQL(.Item("ar_unmis2")) & ", " & _
                           CDblSQL(NTSCDec(.Item("ar_qtacon2"))) & ", " & _
                           CDblSQL(NTSCDec(.Item("ar_conver"))) & ", 0, " & _
                           CStrSQL(.Item("ar_descr")) & ", " & _
                           NTSCStr(.Item("mn_fase")) & ", 0, " & _
                           CStrSQL(.Item("mn_tctaglia")) & ", " & _
                           NTSCInt(.Item("mn_tcindtagl")) & ")"
                  Me.Execute(strSQL)

                Catch ex As Exception

                End Try
              End If
            End With
          End With
        Next
      End If

      'Aggiornamento finale.
      strSQL1 = "UPDATE TTDISPNET " & _
                " SET dn_dispnet = 9999999999 " & _
                "FROM TTDISPNET INNER JOIN artico ON TTDISPNET.codditt = artico.codditt AND TTDISPNET.dn_codart = artico.ar_codart " & _
                "WHERE TTDISPNET.codditt = " & CStrSQL(strDitta) & _
                " AND instid = " & lIITTDispNet
      ' When IgnoraDisponibilita reads False, only articles with ar_stainv = 'N' are given the
      ' large availability value. Otherwise the update has no article filter and sets it on every
      ' row of the instance.
      If GetSettingBus("BSORGNNP", "OPZIONI", ".", "IgnoraDisponibilita", "0", " ", "0") = False Then
        strSQL1 = strSQL1 & " AND ar_stainv = 'N'"
      End If
      ' 9999999999 stands in for unlimited availability, so those articles' order rows are never
      ' held back by stock.
      Me.Execute(strSQL1)

      AssegnaMovord = True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
    End Try

  End Function

  '**********************************************************************
  Public Overridable Function AssegnaMovordGetTTDispnet(ByVal strDitta As String, _
                                                        ByVal lIITTDispNet As Integer, _
                                                        ByVal bMostraListaImpegniAncheSeTuttiNonEvadibili As Boolean, _
                                                        ByRef ds As DataSet) As Boolean
    ' Fills ds with the availability rows of one instance. The company's ac_lotti2 flag, read from
    ' ANADITAC through ValCodiceDb, decides whether lots are ordered by each article's lot policy.
    Dim strSQL As String = ""
    Dim dtrDitta As DataTable = New DataTable
    Dim blnIsDispnettataConLotto As Boolean = False

    Try
      'TABELLA ANADITA
      ValCodiceDb(strDitta, _
                  strDitta, _
                  "ANADITAC", _
                  "S", "", dtrDitta)
      ' If no company row is found, the flag stays False and the plain query is used.
      If dtrDitta.Rows.Count > 0 Then
        ' legge la ditta
        blnIsDispnettataConLotto = IIf(NTSCStr(dtrDitta.Rows(0).Item("ac_lotti2")) = "S", True, False)
      End If
      dtrDitta.Clear()

      If blnIsDispnettataConLotto Then
        ' The LEFT JOINs keep availability rows that have no matching artico or analotti record.
        ' The lot dates and article lot settings are brought in only for sorting.
        strSQL = "SELECT ttdispnet.*, ar_geslotti, ar_tipscarlotx, alo_dtscad, alo_dtcarbus, alo_lottox, " & _
        "cast(alo_dtcarbus as float) " & _
        " FROM ttdispnet LEFT JOIN artico" & _
        " ON ttdispnet.codditt = artico.codditt " & _
        " AND ttdispnet.dn_codart = artico.ar_codart" & _
        " LEFT JOIN analotti" & _
        " ON ttdispnet.codditt = analotti.codditt " & _
        " AND ttdispnet.dn_codart = analotti.alo_codart " & _
        " AND ttdispnet.dn_lotto = analotti.alo_lotto" & _
        " WHERE ttdispnet.codditt = " & CStrSQL(strDitta) & _
        " AND instid = " & lIITTDispNet

        ' Rows with zero availability are dropped unless the caller asks to list all commitments.
        ' Rows set to 9999999999 are always kept.
        If bMostraListaImpegniAncheSeTuttiNonEvadibili = False Then
          strSQL = strSQL & " AND dn_dispnet <> 0 "
        End If

        ' Within an article, phase and job order, lots are sorted by policy. If ar_geslotti is 'N'
        ' or ar_tipscarlotx is 'M', the sort is by lot number. 'D' sorts by expiry date ascending,
        ' 'F' by load date ascending, and 'L' by the negated day count. For example, load dates 10
        ' and 20 days after 1970 give keys -10 and -20, so the newer lot comes first. Any other
        ' policy yields a NULL key, which SQL Server puts first in ascending order. dn_lotto and
        ' dn_tcindtagl break ties.
        strSQL = strSQL & " ORDER BY dn_codart, dn_fase, dn_commeca, " & _
          " CASE WHEN ar_geslotti = 'N' OR ar_tipscarlotx = 'M'" & _
          "       THEN dn_lotto " & _
          "       ELSE" & _
          "           CASE ar_tipscarlotx " & _
          "           WHEN 'D' THEN datediff(d, '1970-1-1', alo_dtscad) " & _
          "           WHEN 'L' THEN datediff(d, '1970-1-1', alo_dtcarbus) * -1" & _
          "           WHEN 'F' THEN datediff(d, '1970-1-1', alo_dtcarbus)" & _
          "          END" & _
          "       END ASC, " & _
          "dn_lotto ASC, " & _
          "dn_tcindtagl"
      Else
        ' Without lot-based ordering, the sort is simply article, phase, job order, lot number and
        ' then size index.
        strSQL = "SELECT * FROM TTDISPNET WHERE codditt = " & CStrSQL(strDitta) & _
                 " AND instid = " & lIITTDispNet
        If bMostraListaImpegniAncheSeTuttiNonEvadibili = False Then
          strSQL = strSQL & " AND dn_dispnet <> 0 "
        End If
        strSQL = strSQL & " ORDER BY dn_codart, dn_fase, dn_commeca, dn_lotto, dn_tcindtagl"
      End If

      ' ds is replaced with a new DataSet whose table is named TTDISPNET.
      ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "TTDISPNET")

      AssegnaMovordGetTTDispnet = True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
    End Try

  End Function


  '**********************************************************************
  Public Overridable Function AssegnaMovordGetTTMopernp(ByVal strDitta As String, _
                                                        ByVal dtrTmp As DataRow, _
                                                        ByVal lIITTMoPernp As Integer, _
                                                        ByVal nSeicPriorita As Integer, _
                                                        ByRef ds As DataSet) As Boolean
    ' Returns the order rows that compete for one availability row. They must match its article,
    ' phase and size index exactly.
    Dim strSQL As String = ""

    Try

      strSQL = "SELECT * FROM TTMOPERNP WHERE codditt = " & CStrSQL(strDitta) & _
               " AND mn_codart = " & CStrSQL(dtrTmp.Item("dn_codart")) & _
               " AND mn_fase = " & NTSCStr(dtrTmp.Item("dn_fase")) & _
               " AND mn_tcindtagl = " & NTSCStr(dtrTmp.Item("dn_tcindtagl")) & _
               " AND instid = " & lIITTMoPernp
      ' A job order of 0 on the availability row adds no job filter, so it matches order rows of
      ' any job order.
      If NTSCInt(dtrTmp.Item("dn_commeca")) <> 0 Then
        strSQL = strSQL & " AND mn_commen = " & NTSCStr(dtrTmp.Item("dn_commeca"))
      End If
      ' For a lot-specific availability row, only order rows not yet tied to a lot (mn_lotto = 0)
      ' qualify. A lot of 0 adds no lot filter.
      If NTSCInt(dtrTmp.Item("dn_lotto")) <> 0 Then
        strSQL = strSQL & " AND mn_lotto = 0 "
      End If
      ' The priority codes are 1: delivery date then account; 2: account then delivery date; 3:
      ' order date then delivery date; 4: rating, then delivery date, then account.
      Select Case nSeicPriorita
        Case 3
          strSQL = strSQL & " ORDER BY mn_datord, mn_datcons"
        Case 2
          strSQL = strSQL & " ORDER BY mn_conto, mn_datcons"
        Case 4
          strSQL = strSQL & " ORDER BY mn_rating, mn_datcons, mn_conto"
        Case 1
          strSQL = strSQL & " ORDER BY mn_datcons, mn_conto"
      End Select

      ' The document key and size index follow as final sort keys, so rows that tie on the
      ' priority fields keep a fixed order.
      strSQL = strSQL & ", mn_tipork, mn_anno, mn_serie, mn_numord, mn_riga, mn_rigaa, mn_tcindtagl"

      ds = OpenRecordset(strSQL, DBTIPO.DBAZI, "TTMOPERNP")

      AssegnaMovordGetTTMopernp = True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
    End Try

  End Function

End Class
