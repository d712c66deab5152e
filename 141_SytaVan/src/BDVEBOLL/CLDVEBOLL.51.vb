' Reads and checks order, document and master-data rows for the document class, each method
' building its own SQL text, running it through OpenRecordset and sending any exception to
' GestErr. Text values are wrapped with CStrSQL and dates with CDataSQL, while numbers are joined
' straight into the SQL string. Results come back as a Boolean or a "S"/"N" flag, with extra data
' written to ByRef arguments or to the DataRow passed in. No method depends on another being
' called first; each one stands alone.
Imports System
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.OleDb
Imports System.Math
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__CLDR
Imports System.Collections.CollectionBase
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__DOM

Partial Public Class CLDVEBOLL
  Inherits CLDMGDOCU

  ''' <summary>
  ''' 
  ''' </summary>
  ''' <param name="strDitta"></param>
  ''' <param name="strTipork"></param>
  ''' <param name="nAnno"></param>
  ''' <param name="strSerie"></param>
  ''' <param name="nNumnp"></param>
  ''' <param name="nRiga"></param>
  ''' <param name="nRigaPadre"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function GetRigaMovprbPadreKit(ByVal strDitta As String, ByVal strTipork As String,
                                                    ByVal nAnno As Integer, ByVal strSerie As String, ByVal nNumnp As Integer,
                                                    ByVal nRiga As Integer, ByRef nRigaPadre As Integer) As Boolean
    Dim strSQL As String = ""
    Dim dttMovprb As DataTable

    Try
      strSQL = String.Format("SELECT mm_ktriga
                 FROM movprb
                 WHERE codditt = {0}
                 AND mm_tipork = {1}
                 AND mm_anno = {2}
                 AND mm_serie = {3}
                 AND mm_numdoc = {4}
                 AND mm_riga = {5}", CStrSQL(strDitta), CStrSQL(strTipork), nAnno, CStrSQL(strSerie), nNumnp, nRiga)

      dttMovprb = OpenRecordset(strSQL)

      ' No matching line means no kit parent: return False and leave the caller's nRigaPadre
      ' untouched.
      If dttMovprb.Rows.Count = 0 Then
        Return False
      End If

      ' mm_ktriga holds the parent line number of the kit; NTSCInt converts the field before it is
      ' written to the ByRef output.
      nRigaPadre = NTSCInt(dttMovprb.Rows(0)("mm_ktriga"))
      Return True

    Catch ex As Exception
      ' After GestErr the function ends with no Return, so a Boolean function yields its default
      ' False and the caller cannot tell an error from a missing row.
      GestErr(ex, Me, "")
    End Try
  End Function

  ''' <summary>
  ''' 
  ''' </summary>
  ''' <param name="strDitta"></param>
  ''' <param name="strTipork"></param>
  ''' <param name="nAnno"></param>
  ''' <param name="strSerie"></param>
  ''' <param name="nNumord"></param>
  ''' <param name="nRiga"></param>
  ''' <param name="nRigaPadre"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function GetRigaMovordPadreKit(ByVal strDitta As String, ByVal strTipork As String,
                                                    ByVal nAnno As Integer, ByVal strSerie As String, ByVal nNumord As Integer,
                                                    ByVal nRiga As Integer, ByRef nRigaPadre As Integer) As Boolean
    Dim strSQL As String = ""
    Dim dttMovord As DataTable

    Try
      ' Same lookup as the movprb version, but against order lines, keyed by mo_numord instead of
      ' mm_numdoc.
      strSQL = String.Format("SELECT mo_ktriga
                 FROM movord
                 WHERE codditt = {0}
                 AND mo_tipork = {1}
                 AND mo_anno = {2}
                 AND mo_serie = {3}
                 AND mo_numord = {4}
                 AND mo_riga = {5}", CStrSQL(strDitta), CStrSQL(strTipork), nAnno, CStrSQL(strSerie), nNumord, nRiga)

      dttMovord = OpenRecordset(strSQL)

      ' A missing order line returns False and leaves nRigaPadre as the caller passed it.
      If dttMovord.Rows.Count = 0 Then
        Return False
      End If

      nRigaPadre = NTSCInt(dttMovord.Rows(0)("mo_ktriga"))
      Return True

    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Function

#Region " Calcola Tipo Programmazione Numerazione "
  ''' <summary>
  ''' 
  ''' </summary>
  ''' <param name="strTipoProgSel"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function CalcolaTipoProgNuma(ByVal strTipoProgSel As String) As String

    ' Folds several selection codes onto one numbering code: "D" or "£" give "A", "K" or "(" give
    ' "L", and "I" gives "F". Codes that map to themselves and codes not listed are returned
    ' unchanged, so an unknown "Q" comes back as "Q".
    Select Case strTipoProgSel
      Case "A", "D", "E", "N", "£"
        CalcolaTipoProgNuma = "A"
      Case "B"
        CalcolaTipoProgNuma = "B"
      Case "C"
        CalcolaTipoProgNuma = "C"
      Case "M"
        CalcolaTipoProgNuma = "M"
      Case "Z"
        CalcolaTipoProgNuma = "Z"
      Case "L", "K", "J", "("
        CalcolaTipoProgNuma = "L"
      Case "W"
        CalcolaTipoProgNuma = "W"
      Case "T"
        CalcolaTipoProgNuma = "T"
      Case "U"
        CalcolaTipoProgNuma = "U"
      Case "F", "I"
        CalcolaTipoProgNuma = "F"
      Case "S"
        CalcolaTipoProgNuma = "S"
      Case Else
        CalcolaTipoProgNuma = strTipoProgSel
    End Select

  End Function
#End Region

#Region " Priorità Bolle Saldo "
  ''' <summary>
  ''' Priorità Bolle Saldo: funzione che determina se l'ordine di vendita in eccessi è segnato come prioritario
  ''' </summary>
  ''' <param name="strDitta"></param>
  ''' <param name="ds"></param>
  ''' <param name="dttOut"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function GetPriorità(ByVal strDitta As String, ByVal ds As DataSet, ByRef dttOut As DataTable) As Boolean
    Dim strSQL As String = ""

    Try
      ' Opens a double parenthesis; each order then closes its own group and opens the next with
      ' ") OR (".
      strSQL = String.Format("SELECT td_prioritario FROM testord WHERE codditt = {0} 
                 AND ((", CStrSQL(strDitta))

      ' Only body rows that carry an order reference (ec_oranno not zero) add a condition.
      For Each dtr As DataRow In ds.Tables("CORPO").Select("ec_oranno <> 0")
        With dtr
          strSQL &= String.Format("td_tipork = {0} AND td_anno = {1} AND td_serie = {2} AND td_numord = {3}) OR (",
                                CStrSQL(.Item("ec_ortipo")), NTSCInt(.Item("ec_oranno")), CStrSQL(.Item("ec_orserie")), .Item("ec_ornum"))
        End With
      Next
      ' Cuts the trailing " OR (" (five characters) and closes the outer bracket. With two orders
      ' A and B, "AND ((A) OR (B) OR (" becomes "AND ((A) OR (B)) AND td_prioritario <> 0", so
      ' dttOut holds only the prioritised orders.
      strSQL = strSQL.Substring(0, strSQL.Length - 5) & ") AND td_prioritario <> 0"

      dttOut = OpenRecordset(strSQL)

      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Function
#End Region

#Region " Rif Bolla Automatici "
  ''' <summary>
  ''' Funzione che determina in inizializzazione se il parametro tb_rifbolleautmes è attivo
  ''' </summary>
  ''' <param name="strDitta"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function SetClaRifBolleAut(ByVal strDitta As String, ByRef bClaRifBolleAut As Boolean) As Boolean
    Dim strSQL As String = ""

    Try
      strSQL = "SELECT tb_rifbolleautmes FROM tabpepr WHERE codditt = " & CStrSQL(strDitta)
      Dim dttTmp As DataTable = OpenRecordset(strSQL)

      ' The flag is set only when the parameter row exists; otherwise the caller's current value
      ' is kept.
      If dttTmp.Rows.Count > 0 Then
        ' Only the exact value "S" turns the flag on; any other content gives False.
        bClaRifBolleAut = If(dttTmp.Rows(0)("tb_rifbolleautmes").ToString = "S", True, False)
      End If

      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Function
#End Region

#Region " Check Status da MES "
  ''' <summary>
  ''' Function per il controllo del campo "status" su MES
  ''' </summary>
  ''' <param name="strDitta"></param>
  ''' <param name="strTipo"></param>
  ''' <param name="lAnno"></param>
  ''' <param name="strSerie"></param>
  ''' <param name="lNum"></param>
  ''' <param name="lRiga"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function CheckStatusDaMES(ByVal strDitta As String, ByVal strTipo As String, ByVal lAnno As Integer,
                                               ByVal strSerie As String, ByVal lNum As Integer, ByVal lRiga As Integer) As String
    Dim strSQL As String = String.Empty

    Dim dttOrd As New DataTable
    Try
      'recupero il valore dalla tabella movord
      strSQL = "SELECT mo_statusopmes" &
               " FROM movord " &
               " WHERE codditt = " & CStrSQL(strDitta) &
               " AND mo_tipork = " & CStrSQL(strTipo) &
               " AND mo_anno = " & lAnno &
               " AND mo_serie = " & CStrSQL(strSerie) &
               " AND mo_numord = " & lNum &
               " AND mo_riga = " & lRiga

      dttOrd = OpenRecordset(strSQL)

      ' A single space, not an empty string, is returned when the order line does not exist, so
      ' callers can compare against " ".
      If dttOrd.Rows.Count = 0 Then
        Return " "
      Else
        Return NTSCStr(dttOrd.Rows(0)("mo_statusopmes"))
      End If

    Catch ex As Exception
      ' On error the function returns Nothing, because there is no Return after GestErr.
      GestErr(ex, Me, "")
    End Try
  End Function
#End Region

  Public Overridable Function IsConaiProd(ByVal dttEt As DataTable, ByVal strCodart As String) As String
    Dim lRis As Integer = 0
    Dim strSQL As String = ""
    Dim dttTmp As New DataTable
    Try
      ' Company, account and document date are all taken from the first header row of dttEt.
      With dttEt.Rows(0)

        ' Step one: the article's sub-group, counted only when it is positive; lRis stays 0 when
        ' the article has none.
        strSQL = "SELECT ar_sotgru FROM artico WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) & " AND " &
                 "ar_codart = " & CStrSQL(strCodart) & " AND ar_sotgru > 0 ORDER BY codditt, ar_codart"

        dttTmp = OpenRecordset(strSQL)
        If dttTmp.Rows.Count > 0 Then
          lRis = NTSCInt(dttTmp.Rows(0)("ar_sotgru"))
        End If
        dttTmp.Clear()
        dttTmp.Dispose()

        ' With a sub-group, look for an anacona entry for this account and sub-group whose
        ' validity period contains the document date and is flagged for production.
        If lRis > 0 Then
          strSQL = "SELECT * FROM anacona WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) & " AND " &
                         "acn_conto = " & NTSCInt(.Item("et_conto")) & " AND acn_sotgru = " & lRis & " AND " & CDataSQL(NTSCDate(.Item("et_datdoc"))) & " BETWEEN acn_dataini AND acn_datafin AND " &
                         "acn_conaiprod = 'S' ORDER BY codditt, acn_conto, acn_sotgru, acn_dataini"
          If OpenRecordset(strSQL).Rows.Count > 0 Then
            Return "S"
          End If
        End If

        'Se non trovo nulla controllo nell'anagrafica
        strSQL = "SELECT an_conto FROM anagra WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) & " AND " &
                         "an_conto = " & NTSCInt(.Item("et_conto")) & " AND " &
                         "an_conaiprod = 'S' ORDER BY codditt, an_conto"

        If OpenRecordset(strSQL).Rows.Count > 0 Then
          Return "S"
        End If

      End With
      ' "N" is returned both when nothing matched and, through the Catch, after any error.
      Return "N"
    Catch ex As Exception
      GestErr(ex, Me, "")
      Return "N"
    Finally
      ' The Finally block releases dttTmp on every exit, including the early "S" returns.
      dttTmp.Clear()
      dttTmp.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Controlla l'esistenza della fatture acquisto consegna per gli ordini che riguardano l'md in uscita da controllare
  ''' </summary>
  ''' <param name="strDitta"></param>
  ''' <param name="dttEC"></param>
  ''' <param name="dttTmp"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function CheckEsist_OrdineGiaEvaso(ByVal strDitta As String, ByVal dttEC As DataTable, ByRef dttTmp As DataTable) As Boolean
    Dim strSQL As String = ""
    Dim objCLEGROUPBY As CLEGROUPBY = Nothing
    Dim dttGroupby As New DataTable

    Try
      objCLEGROUPBY = New CLEGROUPBY
      ' The grouping call gets the order-key columns and the filter ec_oranno <> 0. The query
      ' below is built only when at least one grouped row comes back.
      If objCLEGROUPBY.NTSGroupBy(dttEC, dttGroupby, "ec_ortipo, ec_oranno, ec_orserie, ec_ornum, ec_orriga", "ec_oranno <> 0", "ec_ortipo, ec_oranno, ec_orserie, ec_ornum, ec_orriga") AndAlso dttGroupby.Rows.Count > 0 Then
        ' Finds warehouse movements tied to the same order lines but belonging to a document other
        ' than the one in the first dttEC row, that is, lines already fulfilled elsewhere.
        strSQL = " SELECT mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga 
 FROM movmag 
 INNER JOIN movord ON movmag.codditt = movord.codditt AND movmag.mm_ortipo = movord.mo_tipork 
                  AND movmag.mm_oranno = movord.mo_anno AND movmag.mm_orserie = movord.mo_serie 
                  AND movmag.mm_ornum = movord.mo_numord AND movmag.mm_orriga = movord.mo_riga 
 WHERE movmag.codditt = " & CStrSQL(strDitta) & "
   AND NOT (mm_tipork = " & CStrSQL(dttEC.Rows(0)("ec_tipork")) & "
            AND mm_anno = " & NTSCInt(dttEC.Rows(0)("ec_anno")) & "
            AND mm_serie = " & CStrSQL(dttEC.Rows(0)("ec_serie")) & "
            AND mm_numdoc = " & NTSCInt(dttEC.Rows(0)("ec_numdoc")) & ")
   AND ( "
        ' strSQLCopy keeps the SELECT up to the opening "AND (" so that each UNION block can
        ' restart from it.
        Dim strSQLCopy As String = strSQL
        For i As Integer = 0 To dttGroupby.Rows.Count - 1
          Dim bIsGr10 As Boolean = False
          ' i/10 times 10 equals i only for multiples of ten, so blocks split at i = 10, 20, and
          ' so on. With 25 grouped rows there are three SELECTs joined by UNION, holding 10, 10
          ' and 5 conditions.
          If i > 0 And (NTSCInt(i / 10) * 10) = i Then
            bIsGr10 = True 'ogni 10 righe metto la union
          End If

          ' Closes the current OR list with the same GROUP BY used at the end, so every UNION
          ' branch returns the same columns.
          If bIsGr10 Then strSQL &= " ) GROUP BY mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga 
 UNION 
" & strSQLCopy

          With dttGroupby.Rows(i)
            ' " OR " is left out for the first condition of the whole query and for the first
            ' condition of each new UNION block.
            strSQL &= IIf(i > 0 And Not bIsGr10, " OR ", "").ToString &
                        " (mm_ortipo = " & CStrSQL(NTSCStr(.Item("ec_ortipo"))) & " AND mm_oranno = " & NTSCInt(.Item("ec_oranno")) &
                        " AND mm_orserie = " & CStrSQL(NTSCStr(.Item("ec_orserie"))) & " AND mm_ornum = " & NTSCInt(.Item("ec_ornum")) &
                        " AND mm_orriga = " & NTSCInt(.Item("ec_orriga")) & ") "
          End With
        Next
        strSQL &= ") GROUP BY mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga "
        ' dttTmp is assigned only inside this branch; when no rows qualify it stays as the caller
        ' passed it and the function still returns True.
        dttTmp = OpenRecordset(strSQL)
      End If

      Return True
    Catch ex As Exception
      GestErr(ex, Me, "")
      Return False
    Finally
      dttGroupby.Clear()
      dttGroupby.Dispose()
    End Try

  End Function
  ''' <summary>
  ''' Scopo della funzione verificare ed eventualmente correggere eventuali incongruenze sulla valdisimp 
  ''' in caso di impegnato superiore alla quantità residua dell'ordine
  ''' </summary>
  ''' <param name="dtrEC"></param>
  ''' <remarks></remarks>
  Public Overridable Sub CorreggiValdisimpDaOrdine(ByRef dtrEC As DataRow)
    Dim strSQL As String = ""
    Dim dttTmp As New DataTable
    Try
      With dtrEC
        ' Skipped for document types "W" and ")", and for lines that lack either a
        ' progressive-document year (ec_npanno) or an order year (ec_oranno).
        If Not "W)".Contains(NTSCStr(.Item("ec_tipork"))) AndAlso NTSCInt(.Item("ec_npanno")) > 0 AndAlso NTSCInt(.Item("ec_oranno")) > 0 Then
          ' Joins the progressive-document lines to the referenced order line and keeps only those
          ' whose quantity or packages exceed what the order line holds.
          strSQL = "SELECT mo_valore FROM movprb INNER JOIN movord ON movprb.codditt = movord.codditt" &
                                      " AND movprb.mm_ortipo = movord.mo_tipork AND movprb.mm_oranno = movord.mo_anno" &
                                      " AND movprb.mm_orserie = movord.mo_serie AND movprb.mm_ornum = movord.mo_numord" &
                                      " AND movprb.mm_orriga = movord.mo_riga WHERE movord.codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) &
                                      " AND mo_tipork = " & CStrSQL(NTSCStr(.Item("ec_ortipo"))) & " AND mo_anno = " & NTSCInt(.Item("ec_oranno")) &
                                      " AND mo_serie = " & CStrSQL(NTSCStr(.Item("ec_orserie"))) &
                                      " AND mo_numord = " & NTSCInt(.Item("ec_ornum")) & " AND mo_riga = " & NTSCInt(.Item("ec_orriga")) &
                                      " AND (mm_quant > mo_quant OR mm_colli > mo_colli)"
          dttTmp = OpenRecordset(strSQL)
          If dttTmp.Rows.Count > 0 Then
            ' When such an excess exists, the row's ec_valdisimp is replaced with the order line's
            ' value mo_valore. The change is made directly on the DataRow passed in; when nothing
            ' exceeds, the row is left untouched.
            .Item("ec_valdisimp") = NTSCDec(dttTmp.Rows(0)("mo_valore"))
          End If
        End If
      End With
    Catch ex As Exception
      GestErr(ex, Me, "")
    Finally
      dttTmp.Clear()
      dttTmp.Dispose()
    End Try

  End Sub

End Class
