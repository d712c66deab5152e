' Holds data-access helpers that build SQL text by concatenation and run it through OpenRecordset
' against the company database (DBAZI). The existence checks return True when their query yields
' at least one row. They return False otherwise, or after passing an exception to GestErr. The
' electronic-invoice loaders form a sequence: Nufe_ApriFattElettr creates a new DataSet holding
' the FETESTMAG headers. The body, order, line-discount, VAT and payment loaders then take one
' chosen header row and each replace their own named table in that same DataSet, removing the old
' table before reloading.
Imports System.Data.OleDb
Imports System.Data.Common
Imports System.Windows.Forms
Imports System.Math

Partial Public Class CLDVEBOLL
  Inherits CLDMGDOCU

#Region "NUFE_DefErr"
#End Region

#Region "Criteri di filtro"
#End Region

#Region "FIRMA DIGITALE"
#End Region

#Region "Rettifica PrezzoNUFE_DefErr"
#End Region

#Region "NUVE_70"
#End Region

#Region "ABBINATURA AUTOMATICA FATTURE 3 VIE"
#End Region

#Region "Riporti"
#End Region

#Region "FUNZIONI GENERALI SU PIU' TABELLE"
  ''' <summary>
  ''' Builds an IN list from the ec_codiva value of every row and asks tabciva whether any of those
  ''' codes has tb_revcharge 'N'. Example: rows with codes 22 and 10 produce "IN (22, 10)", because
  ''' each value except the last gets ", " and the last gets ")". An empty table never closes the
  ''' list, so the query raises an exception, which is reported, and the function returns False.
  ''' </summary>
  Public Overridable Function EsistonoCodiciIvaNoReverseChargeSuRighe(ByVal dttIn As DataTable) As Boolean
    Dim strSQL As String = ""
    Try
      strSQL = "SELECT TOP 1 tb_codciva FROM tabciva WHERE tb_revcharge = 'N' AND tb_codciva IN ("
      For i As Integer = 0 To dttIn.Rows.Count - 1
        With dttIn.Rows(i)
          strSQL = strSQL & CLN__STD.NTSCStr(!ec_codiva) & IIf(i < dttIn.Rows.Count - 1, ", ", ")").ToString
        End With
      Next
      strSQL += " ORDER BY tb_codciva"

      ' TOP 1 is enough because only the presence of a matching code matters, not which one.
      If OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing).Rows.Count > 0 Then Return True

      Return False
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Applies three successive gates and stops at the first that fails. The document type must be A,
  ''' B, E or N; at least one line must have ec_stasino 'P'; and the header's et_tipobf must be a
  ''' tabtpbf type for the header's company whose linked tabcauc causal has tb_tipmov 'P'.
  ''' </summary>
  Public Overridable Function TipoBFSplitPayment(ByVal dtrTesta As DataRow, ByVal dttRighe As DataTable) As Boolean
    Dim strSQL As String = ""
    Try
      With dtrTesta
        If CLN__STD.NTSCStr(!et_tipork) <> "A" AndAlso CLN__STD.NTSCStr(!et_tipork) <> "B" AndAlso _
           CLN__STD.NTSCStr(!et_tipork) <> "E" AndAlso CLN__STD.NTSCStr(!et_tipork) <> "N" Then Return False

        ' DataTable.Select filters the in-memory lines, so no database query is sent when no line
        ' is marked 'P'.
        If dttRighe.Select("ec_stasino = 'P'").Length = 0 Then Return False

        strSQL = "SELECT tb_codtpbf FROM tabtpbf INNER JOIN tabcauc ON tabtpbf.tb_codcauc = tabcauc.tb_codcauc WHERE codditt = " & CLN__STD.CStrSQL(!codditt) & _
                 " AND tb_codtpbf = " & CLN__STD.NTSCInt(!et_tipobf) & _
                 " AND tb_tipmov = 'P'"
      End With

      If OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing).Rows.Count > 0 Then Return True

      Return False
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
      Return False
    End Try
  End Function

  ''' <summary>
  ''' True as soon as any tabinsg row has tb_modsup_3 'S'; the query has no company filter. A
  ''' failing query falls through to the final Return False.
  ''' </summary>
  Public Overridable Function VerificaModuloLogisticaSuPalmareAttivoInInsg() As Boolean
    Dim strSQL As String = ""
    Try
      strSQL = "SELECT 1 FROM tabinsg  WHERE tb_modsup_3 = 'S'"
      Return OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing).Rows.Count > 0
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
    Return False
  End Function

  ''' <summary>
  ''' Loads the testmagc rows matching the full document key (company, type, year, series, number)
  ''' into dttOut. Returns True whenever the query runs, including when nothing matches, so callers
  ''' must test dttOut.Rows.Count. On error dttOut is left as the caller passed it.
  ''' </summary>
  Public Overridable Function GetTestmagc(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, _
                                          ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef dttOut As DataTable) As Boolean
    Dim strSQL As String = ""
    Try
      strSQL = " SELECT * FROM testmagc " & _
               " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
               " and tm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
               " and tm_anno = " & nAnno & _
               " and tm_serie = " & CLN__STD.CStrSQL(strSerie) & _
               " and tm_numdoc = " & lNumdoc
      dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
    Return False
  End Function

  ''' <summary>
  ''' Looks for the article and serial pair of dtrDoc (rl_codart, rl_matric) in movmatr, joined to
  ''' its movmag line, in any document other than the one given by the key parameters. The OR group
  ''' excludes only that exact document. Example: checking type B number 6 while the serial also
  ''' appears on type B number 5 makes mma_numdoc differ, so a row is found and the result is True.
  ''' </summary>
  Public Overridable Function IsMatricolaMovimentata(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, _
                                                     ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal dtrDoc As DataRow) As Boolean
    Dim strSQL As String = ""
    Try
      strSQL = " SELECT TOP 1 mma_matric FROM movmatr " & _
               " INNER JOIN MOVMAG ON movmag.codditt = movmatr.codditt and movmag.mm_tipork = movmatr.mma_tipork " & _
               " and movmag.mm_anno = movmatr.mma_anno and movmag.mm_serie = movmatr.mma_serie " & _
               " and movmag.mm_numdoc = movmatr.mma_numdoc and movmag.mm_riga = movmatr.mma_riga " & _
               " WHERE movmatr.codditt = " & CLN__STD.CStrSQL(strDitta) & _
               " and mm_codart = " & CLN__STD.CStrSQL(dtrDoc!rl_codart) & _
               " and mma_matric = " & CLN__STD.CStrSQL(dtrDoc!rl_matric) & _
               " and (mma_tipork <> " & CLN__STD.CStrSQL(strTipork) & _
               " or mma_anno <> " & nAnno & _
               " or mma_serie <> " & CLN__STD.CStrSQL(strSerie) & _
               " or mma_numdoc <> " & lNumdoc & ")"

      ' No row means the serial is recorded only on the current document or nowhere, so it counts
      ' as not yet moved.
      If OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing).Rows.Count = 0 Then Return False

      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
    Return False
  End Function

  ''' <summary>
  ''' Checks for any 'C' document for the account whose tm_datdoc falls inside the range, both ends
  ''' included by BETWEEN, with a collection expense tm_speinc above zero.
  ''' </summary>
  Public Overridable Function VerificaCorrispettiviConSpeseIncasso(ByVal strDitta As String, ByVal lConto As Integer, _
                                                                   ByVal dtDatini As Date, ByVal dtDatfin As Date) As Boolean
    Dim strSQL As String = ""
    Dim dttTmp As New DataTable
    Try
      strSQL = "SELECT TOP 1 0 FROM testmag WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
               " AND tm_tipork = 'C' AND tm_conto = " & lConto & _
               " AND tm_datdoc BETWEEN " & CLN__STD.CDataSQL(dtDatini) & " AND " & CLN__STD.CDataSQL(dtDatfin) & _
               " AND tm_speinc > 0 "
      dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

      If dttTmp.Rows.Count > 0 Then Return True

      Return False
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    Finally
      ' Finally also runs after the Return statements; the Boolean is already decided, so clearing
      ' the temporary table does not change the result.
      dttTmp.Clear()
    End Try
    Return False
  End Function

  ''' <summary>
  ''' Same check as VerificaCorrispettiviConSpeseIncasso, except the document type comes from
  ''' strTipork instead of being fixed to 'C'.
  ''' </summary>
  Public Overridable Function VerificaDDTConSpeseIncasso(ByVal strDitta As String, ByVal lConto As Integer, ByVal strTipork As String, _
                                                         ByVal dtDatini As Date, ByVal dtDatfin As Date) As Boolean
    Dim strSQL As String = ""
    Dim dttTmp As New DataTable
    Try
      strSQL = "SELECT TOP 1 0 FROM testmag WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
               " AND tm_tipork = " & CLN__STD.CStrSQL(strTipork) & _
               " AND tm_conto = " & lConto & _
               " AND tm_datdoc BETWEEN " & CLN__STD.CDataSQL(dtDatini) & " AND " & CLN__STD.CDataSQL(dtDatfin) & _
               " AND tm_speinc > 0 "
      dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

      If dttTmp.Rows.Count > 0 Then Return True

      Return False
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    Finally
      dttTmp.Clear()
    End Try
    Return False
  End Function
#End Region

#Region "Funzioni NU.FE"
  ''' <summary>
  ''' Replaces dsOut with a new DataSet and loads into it FETESTMAG headers for the account dated up
  ''' to strDatDoc, with xx_selez initialised to 'N'. When bConsideraDifferiti is True, xx_differito
  ''' is 'S' for headers that have FEDATIDDT rows or type TD24/TD25. When it is False, xx_differito
  ''' is always 'N' and headers with FEDATIDDT rows are left out entirely.
  ''' </summary>
  Public Overridable Function Nufe_ApriFattElettr(ByVal strDitta As String, ByVal nConto As Integer, ByVal strDatDoc As String, _
                                                  ByVal strTipork As String, ByRef dsOut As DataSet, ByVal bConsideraDifferiti As Boolean) As Boolean
    Dim strSQL As String = ""
    Try
      dsOut = New DataSet

      ' The sign filter depends on strTipork. L or J selects tm_tipork '-' with tm_statusinvio A
      ' or D; every other value, including an empty one, selects '+'.
      strSQL = " SELECT 'N' as xx_selez, fetestmag.*, " & _
               If(bConsideraDifferiti, _
                  " CASE WHEN EXISTS (SELECT dd_numdoc FROM FEDATIDDT WHERE fedatiddt.codditt = fetestmag.codditt and fedatiddt.dd_tipork = fetestmag.tm_tipork  and fedatiddt.dd_anno = fetestmag.tm_anno and fedatiddt.dd_serie = fetestmag.tm_serie and fedatiddt.dd_numdoc = fetestmag.tm_numdoc)  or fetestmag.tm_tipodoc IN ('TD24', 'TD25') THEN 'S' else 'N' end as xx_differito ", _
                  " 'N' as xx_differito ") & _
               " FROM FETESTMAG " & _
               " WHERE fetestmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
               " and fetestmag.tm_tipork = " & If(strTipork = "L" OrElse strTipork = "J", "'-' and fetestmag.tm_statusinvio IN ('A', 'D')", "'+'") & _
               " and fetestmag.tm_conto = " & nConto & _
               " and fetestmag.tm_datadoc <= " & CLN__STD.CDataSQL(strDatDoc) & _
               If(bConsideraDifferiti, "", _
                  " and NOT EXISTS (SELECT dd_numdoc                  FROM FEDATIDDT  WHERE fedatiddt.codditt = fetestmag.codditt and fedatiddt.dd_tipork = fetestmag.tm_tipork  and fedatiddt.dd_anno = fetestmag.tm_anno and fedatiddt.dd_serie = fetestmag.tm_serie and fedatiddt.dd_numdoc = fetestmag.tm_numdoc) ")

      ' Narrows tm_tipodoc by document type. Types not listed in the Select Case, and an empty
      ' strTipork, add no tm_tipodoc condition.
      If strTipork <> "" Then
        Select Case strTipork
          Case NTSTipoRk.Tipi.Fatt_Imm_Em__A, NTSTipoRk.Tipi.Fatt_Imm_Ric__L
            ' TD24 and TD25 are admitted only when deferred documents are considered, which keeps
            ' this list consistent with the FEDATIDDT exclusion above.
            strSQL = strSQL & " and fetestmag.tm_tipodoc IN ('TD01', 'TD02', 'TD05', 'TD07', 'TD09', 'TD22', 'TD23', " & _
                     If(bConsideraDifferiti, "'TD24', 'TD25', ", "") & "'TD26', 'TD27')"
          Case NTSTipoRk.Tipi.Nota_Add_Em__E
            strSQL += " and fetestmag.tm_tipodoc = 'TD05'"
          Case NTSTipoRk.Tipi.Nota_Acc_Em__N, NTSTipoRk.Tipi.Nota_Acc_Ric__J
            strSQL += " and fetestmag.tm_tipodoc IN ('TD04', 'TD08')"
        End Select
      End If

      ' Drops headers already linked to an existing document. A link is a testmagc row whose
      ' tm_numdocex equals the e-invoice number, on the same account. Its testmag date must equal
      ' the e-invoice date, taking tm_datpar when it is not empty and tm_datdoc otherwise. Testmag
      ' types B and M are ignored. The vbTab characters are only whitespace inside the SQL.
      strSQL += "      and not exists(SELECT testmagc.tm_anno                       FROM TESTMAGC  " & _
                vbTab & vbTab & vbTab & vbTab & vbTab & _
                "            INNER JOIN TESTMAG ON testmag.codditt = testmagc.codditt and testmag.tm_tipork = testmagc.tm_tipork                       and testmag.tm_anno = testmagc.tm_anno and testmag.tm_serie = testmagc.tm_serie                       and testmag.tm_numdoc = testmagc.tm_numdoc                       WHERE testmagc.codditt = fetestmag.codditt and case when ISNULL(testmag.tm_datpar, '') <> '' then testmag.tm_datpar else testmag.tm_datdoc end = fetestmag.tm_datadoc                       and testmag.tm_conto = fetestmag.tm_conto and testmagc.tm_numdocex = fetestmag.tm_numerodoc and testmag.tm_tipork NOT IN ('B', 'M') "

      ' For received types L and J the linking document must also match direction. L or K
      ' documents match e-invoices other than TD04/TD08, and J or ( documents match TD04/TD08
      ' only.
      Select Case strTipork
        Case NTSTipoRk.Tipi.Fatt_Imm_Ric__L, NTSTipoRk.Tipi.Nota_Acc_Ric__J
          strSQL += " and ((testmag.tm_tipork IN ('L', 'K') and fetestmag.tm_tipodoc NOT IN ('TD04', 'TD08')) or (testmag.tm_tipork in ('J', '(') and fetestmag.tm_tipodoc IN ('TD04', 'TD08')))"
      End Select

      ' Closes the NOT EXISTS parenthesis opened above; it must stay after the optional clause so
      ' that clause ends up inside the subquery.
      strSQL += ")"

      ' This OpenRecordset overload loads the result as table FETESTMAG into dsOut and returns the
      ' DataSet, which is assigned back to the ByRef argument.
      dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "FETESTMAG", dsOut, Nothing)

      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Loads the lines of the e-invoice keyed by dtrFt's tm_* fields, with columns prefixed xx_fe.
  ''' Discount, lot, job and location columns start as zero or blank placeholders. The warehouse is
  ''' chosen as follows when bUsaMagStockArticolo is set: ar_magstock for articles without phases,
  ''' or af_magstock for the line's phase when phases are managed; otherwise nEt_Magaz. Example:
  ''' flag on, no phases, ar_magstock 3 and nEt_Magaz 1 gives xx_femagaz 3; with ar_magstock 0 it
  ''' gives 1. The cost centre is ar_numecr when non-zero, else nEt_codcena. Both CASE expressions
  ''' are repeated in the joins so the looked-up rows match the chosen codes.
  ''' </summary>
  Public Overridable Function Nufe_ApriCorpoFattElettr(ByVal strDitta As String, ByVal dtrFt As DataRow, ByVal nEt_Magaz As Integer, _
                                                       ByVal bUsaMagStockArticolo As Boolean, ByRef dsOut As DataSet, ByVal nEt_codcena As Integer) As Boolean
    Dim strSQL As String = ""
    Try
      ' dsOut is dereferenced here, so it must already exist, for example the DataSet created by
      ' Nufe_ApriFattElettr. Removing the old FEMOVMAG table lets the reload add a table with the
      ' same name.
      If dsOut.Tables.Contains("FEMOVMAG") Then dsOut.Tables.Remove("FEMOVMAG")

      strSQL = " SELECT femovmag.mm_tipork as xx_fetipork, femovmag.mm_anno as xx_feanno, femovmag.mm_serie as xx_feserie,  femovmag.mm_numdoc as xx_fenumdoc, femovmag.mm_riga as xx_feriga,  femovmag.mm_desart as xx_fedesart, femovmag.mm_quant as xx_fequant, femovmag.mm_unmis as xx_feunmis,  femovmag.mm_aliq as xx_fealiq, femovmag.mm_natura as xx_fenatura, femovmag.mm_codivabus as xx_fecodiva, ISNULL(tabciva.tb_desciva, '') as xx_fedesciva,  femovmag.mm_contropbus as xx_fecontrop, ISNULL(tabcove.tb_descove, '') as xx_fedescontrop,  femovmag.mm_codartbus as xx_fecodart, femovmag.mm_fasebus as xx_fefase, artfasi.af_descr as xx_fedesfase, femovmag.mm_tipopr as xx_fetipopr,  femovmag.mm_przun as xx_feprzun, femovmag.mm_prztot as xx_feprztot, femovmag.mm_importo as xx_feimporto, femovmag.mm_imposta as xx_feimposta, 0.00 as xx_feimponib,  0.00 as xx_fescont1, 0.00 as xx_fescont2, 0.00 as xx_fescont3, 0.00 as xx_fescont4, 0.00 as xx_fescont5, 0.00 as xx_fescont6, 0.00 as xx_fescontv,  ' ' as xx_feidcoll, artico.ar_gesfasi as xx_fegesfasi, artico.ar_gestmatr as xx_fegestmatr, artico.ar_geslotti as xx_fegeslotti,  0 as xx_felotto, '' AS xx_felottox, ' ' as xx_fedeslotto, artico.ar_gescomm as xx_fegescomm, 0 as xx_fecomm, ' ' as xx_fedescomm,  artico.ar_gesubic as xx_fegesubic, ' ' as xx_feubic, ' ' as xx_fedesubic,  case when artico.ar_numecr <> 0 then artico.ar_numecr else " & nEt_codcena & _
               " end as xx_fecodcena, tabcena.tb_descena as xx_fedescena,  case when " & If(bUsaMagStockArticolo, "-1", "0") & _
               " = -1 and artico.ar_gesfasi = 'N' and artico.ar_magstock <> 0 then artico.ar_magstock  when " & If(bUsaMagStockArticolo, "-1", "0") & _
               " = -1 and artico.ar_gesfasi = 'S' and femovmag.mm_fasebus <> 0 and artfasi.af_magstock <> 0 then artfasi.af_magstock  else " & nEt_Magaz & _
               " end as xx_femagaz, " & System.Drawing.Color.LightPink.ToArgb & _
               " as backcolor_xx_feidcoll, -1 as backcolor_xx_feriga, -1 as xx_ddt  FROM FEMOVMAG  LEFT JOIN ARTICO ON artico.codditt = femovmag.codditt and artico.ar_codart = femovmag.mm_codartbus  LEFT JOIN TABCIVA ON tabciva.tb_codciva = femovmag.mm_codivabus  LEFT JOIN TABCOVE ON tabcove.codditt = femovmag.codditt And tabcove.tb_codcove = femovmag.mm_contropbus  LEFT JOIN ARTFASI ON artfasi.codditt = femovmag.codditt and artfasi.af_codart = femovmag.mm_codartbus and artfasi.af_fase = femovmag.mm_fasebus  LEFT JOIN TABMAGA ON tabmaga.codditt = femovmag.codditt and tabmaga.tb_codmaga = case when " & If(bUsaMagStockArticolo, "-1", "0") & _
               " = -1 and artico.ar_gesfasi = 'N' and artico.ar_magstock <> 0 then artico.ar_magstock  when " & If(bUsaMagStockArticolo, "-1", "0") & _
               " = -1 and artico.ar_gesfasi = 'S' and femovmag.mm_fasebus <> 0 and artfasi.af_magstock <> 0 then artfasi.af_magstock  else " & nEt_Magaz & _
               " end  LEFT JOIN TABCENA ON tabcena.codditt = femovmag.codditt and tabcena.tb_codcena = case when artico.ar_numecr <> 0 then artico.ar_numecr else " & nEt_codcena & _
               " end  WHERE femovmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
               " And femovmag.mm_tipork = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrFt!tm_tipork)) & _
               " And femovmag.mm_anno = " & CLN__STD.NTSCInt(dtrFt!tm_anno) & _
               " And femovmag.mm_serie = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrFt!tm_serie)) & _
               " And femovmag.mm_numdoc = " & CLN__STD.NTSCInt(dtrFt!tm_numdoc)

      ' The Boolean is written into the SQL as the literal -1 or 0, so each CASE compares
      ' constants. LightPink is inserted as its ARGB integer, giving every row the same
      ' backcolor_xx_feidcoll value.
      dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "FEMOVMAG", dsOut, Nothing)

      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Loads the order references (FEDATIORD rows with do_tipotag 'O') for the document key taken
  ''' from dtrFt into table FEDATIORD of dsOut.
  ''' </summary>
  Public Overridable Function Nufe_ApriDatiOrdineFattElettr(ByVal strDitta As String, ByVal dtrFt As DataRow, ByRef dsOut As DataSet) As Boolean
    Dim strSQL As String = ""
    Try
      If dsOut.Tables.Contains("FEDATIORD") Then
        dsOut.Tables.Remove("FEDATIORD")
        ' DataSet.AcceptChanges also commits pending row edits in every other table of dsOut, such
        ' as selection changes in FETESTMAG, so calling this loader resets their row states.
        dsOut.AcceptChanges()
      End If

      With dtrFt
        strSQL = " SELECT fedatiord.* " & _
                 " FROM FEDATIORD " & _
                 " WHERE fedatiord.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                 " And fedatiord.do_tipork = " & CLN__STD.CStrSQL(!tm_tipork) & _
                 " And fedatiord.do_anno = " & CLN__STD.NTSCInt(!tm_anno) & _
                 " And fedatiord.do_serie = " & CLN__STD.CStrSQL(!tm_serie) & _
                 " And fedatiord.do_numdoc = " & CLN__STD.NTSCInt(!tm_numdoc) & _
                 " And fedatiord.do_tipotag = 'O' "
      End With

      ' If the query fails, the previous FEDATIORD table has already been removed, so after a
      ' False result dsOut holds no order table.
      dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "FEDATIORD", dsOut, Nothing)

      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
    Return False
  End Function

  ''' <summary>
  ''' Loads every line-discount row in FEMOVMAGSCON for all lines of the chosen document into one
  ''' table; the same remove, AcceptChanges and reload pattern applies.
  ''' </summary>
  Public Overridable Function Nufe_ApriScontiRigaFattElettr(ByVal strDitta As String, ByVal dtrFt As DataRow, ByRef dsOut As DataSet) As Boolean
    Dim strSQL As String = ""
    Try
      If dsOut.Tables.Contains("FEMOVMAGSCON") Then
        dsOut.Tables.Remove("FEMOVMAGSCON")
        dsOut.AcceptChanges()
      End If

      With dtrFt
        strSQL = " SELECT femovmagscon.* " & _
                 " FROM FEMOVMAGSCON " & _
                 " WHERE femovmagscon.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                 " And femovmagscon.mms_tipork = " & CLN__STD.CStrSQL(!tm_tipork) & _
                 " And femovmagscon.mms_anno = " & CLN__STD.NTSCInt(!tm_anno) & _
                 " And femovmagscon.mms_serie = " & CLN__STD.CStrSQL(!tm_serie) & _
                 " And femovmagscon.mms_numdoc = " & CLN__STD.NTSCInt(!tm_numdoc)
      End With

      dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "FEMOVMAGSCON", dsOut, Nothing)

      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
    Return False
  End Function

  ''' <summary>
  ''' Loads the VAT summary rows in FEDATIIVA for the chosen document key into table FEDATIIVA,
  ''' replacing any earlier copy.
  ''' </summary>
  Public Overridable Function Nufe_ApriDatiIvaFattElettr(ByVal strDitta As String, ByVal dtrFt As DataRow, ByRef dsOut As DataSet) As Boolean
    Dim strSQL As String = ""
    Try
      If dsOut.Tables.Contains("FEDATIIVA") Then
        dsOut.Tables.Remove("FEDATIIVA")
        dsOut.AcceptChanges()
      End If

      With dtrFt
        strSQL = " SELECT fedatiiva.* " & _
                 " FROM FEDATIIVA " & _
                 " WHERE fedatiiva.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                 " And fedatiiva.ri_tipork = " & CLN__STD.CStrSQL(!tm_tipork) & _
                 " And fedatiiva.ri_anno = " & CLN__STD.NTSCInt(!tm_anno) & _
                 " And fedatiiva.ri_serie = " & CLN__STD.CStrSQL(!tm_serie) & _
                 " And fedatiiva.ri_numdoc = " & CLN__STD.NTSCInt(!tm_numdoc)
      End With

      dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "FEDATIIVA", dsOut, Nothing)

      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
    Return False
  End Function

  ''' <summary>
  ''' Loads the payment data rows in FEDATIPAG for the chosen document key into table FEDATIPAG,
  ''' replacing any earlier copy. On error the old table is already gone and False is returned.
  ''' </summary>
  Public Overridable Function Nufe_ApriDatipagFattElettr(ByVal strDitta As String, ByVal dtrFt As DataRow, ByRef dsOut As DataSet) As Boolean
    Dim strSQL As String = ""
    Try
      If dsOut.Tables.Contains("FEDATIPAG") Then
        dsOut.Tables.Remove("FEDATIPAG")
        dsOut.AcceptChanges()
      End If

      With dtrFt
        strSQL = " SELECT fedatipag.* " & _
                 " FROM FEDATIPAG " & _
                 " WHERE fedatipag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                 " And fedatipag.pg_tipork = " & CLN__STD.CStrSQL(!tm_tipork) & _
                 " And fedatipag.pg_anno = " & CLN__STD.NTSCInt(!tm_anno) & _
                 " And fedatipag.pg_serie = " & CLN__STD.CStrSQL(!tm_serie) & _
                 " And fedatipag.pg_numdoc = " & CLN__STD.NTSCInt(!tm_numdoc)
      End With

      dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "FEDATIPAG", dsOut, Nothing)

      Return True
    Catch ex As Exception
      CLN__STD.GestErr(ex, Me, "")
    End Try
    Return False
  End Function
#End Region

#Region "Funzioni Nu.Ve."
#End Region

End Class
