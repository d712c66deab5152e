' Reads and updates document headers, numbering tables and lookup tables for this document class.
' Every method builds one or more SQL strings from its arguments, runs them through OpenRecordset
' or Execute, and reports the outcome as a Boolean, a value or a DataTable. Errors are passed to
' GestErr, and the method then returns its fallback value. The methods share no state beyond the
' inherited data access, so they can be called in any order. The one exception is
' SganciaDocConFattFigurativa, which runs on the connection the caller supplies.
Imports System.Data.Common
Imports VB = Microsoft.VisualBasic
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports SytaVan.CLE__APP

Partial Public Class CLDVEBOLL
  Inherits CLDMGDOCU

#Region "Funzioni di modifica Database"
  ''' <summary>
  ''' Detaches every warehouse header linked to the invoice in row 0 of TESTA. The match is on
  ''' tipork, year, series and number, and only on rows still flagged tm_flfatt = 'S'. The invoice
  ''' fields are reset to blank, zero or Null, and tm_ultagg is stamped with the current time. The
  ''' update goes through dbConn so it can join the caller's transaction. If it throws, GestErr runs
  ''' and the function returns the default False.
  ''' </summary>
  Public Overridable Function SganciaDocConFattFigurativa(ByVal ds As DataSet, ByVal dbConn As System.Data.Common.DbConnection) As Boolean
    Dim strSQL As String = ""
    Try
      Dim dtrTmp As DataRow = ds.Tables("TESTA").Rows(0)
      strSQL = "UPDATE testmag SET tm_flfatt = 'N', " & _
                "  tm_alffat = ' ', " & _
                "  tm_numfat = 0, " & _
                "  tm_datfat = Null, " & _
                "  tm_annfat = 0, " & _
                "  tm_tiporkfat = ' ', " & _
                "  tm_ultagg = " & CDataOraSQL(Date.Now) & _
                " WHERE codditt = " & CStrSQL(dtrTmp("codditt")) & _
                "   AND tm_flfatt = 'S' " & _
                "   AND tm_tiporkfat = " & CStrSQL(dtrTmp("et_tipork")) & _
                "   AND tm_annfat = " & NTSCInt(dtrTmp("et_anno")) & _
                "   AND tm_alffat = " & CStrSQL(dtrTmp("et_serie")) & _
                "   AND tm_numfat = " & NTSCInt(dtrTmp("et_numdoc"))
      dtrTmp = Nothing
      Me.Execute(strSQL, , dbConn)
      Return True
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Function
  ''' <summary>
  ''' True when at least one header in the company still refers to the given invoice through
  ''' tm_tiporkfat, tm_annfat, tm_alffat and tm_numfat. The tm_flfatt flag is not checked here. TOP
  ''' 1 is used because only existence matters.
  ''' </summary>
  Public Overridable Function VerificaInEvasioneFattFigurativa(ByVal strDitta As String, ByVal strTipo As String, ByVal lAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean
    Dim strSQL As String = ""
    Dim dttTmp As DataTable
    Try
      strSQL = "SELECT TOP 1 codditt FROM testmag " & _
                " WHERE codditt = " & CStrSQL(strDitta) & _
                "   AND tm_tiporkfat = " & CStrSQL(strTipo) & _
                "   AND tm_annfat = " & lAnno & _
                "   AND tm_alffat = " & CStrSQL(strSerie) & _
                "   AND tm_numfat = " & lNumdoc
      dttTmp = Me.OpenRecordset(strSQL)
      Return dttTmp.Rows.Count > 0
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Function
  ''' <summary>
  ''' A numbering counts as a notional invoice when its tabnuma row, for this type, series and year,
  ''' joins a tabduri row flagged tb_ftfig = 'S'. The join matches year to tb_anno, register type to
  ''' tb_utipreg and register number to tb_unumreg. Any matching row gives True. No row, or an
  ''' error, gives False.
  ''' </summary>
  Public Overridable Function IsFatturaFigurativa(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String) As Boolean
    Dim strSQL As String = ""
    Dim dttTmp As DataTable
    Try
      strSQL = "SELECT tb_numcodl, tb_numval, tb_numflag FROM tabnuma " & _
                " INNER JOIN tabduri ON tabnuma.codditt = tabduri.codditt" & _
                "  AND tabnuma.tb_numcodl = tabduri.tb_anno" & _
                "  AND tabnuma.tb_numflag = tabduri.tb_utipreg" & _
                "  AND tabnuma.tb_numval = tabduri.tb_unumreg" & _
                " WHERE tabnuma.codditt = " & CStrSQL(strDitta) & _
                " AND tb_numtipo = " & CStrSQL(strTipork) & _
                " AND tb_numserie = " & CStrSQL(strSerie) & _
                " AND tb_numcodl = " & nAnno & _
                " AND tb_ftfig = 'S'"
      dttTmp = Me.OpenRecordset(strSQL)
      If dttTmp.Rows.Count > 0 Then Return True
      Return False
    Catch ex As Exception
      GestErr(ex, Me)
      Return False
    End Try
  End Function
  ''' <summary>
  ''' A transaction reason code counts as null when its tabcaum row has tb_esist = 0. An unknown
  ''' code returns False.
  ''' </summary>
  Public Overridable Function IsCausaleNulla(ByVal nCausale As Integer) As Boolean
    Dim strSQL As String

    Try
      strSQL = "SELECT tb_codcaum FROM tabcaum WHERE tb_codcaum = " & nCausale & " AND tb_esist = 0"
      If Me.OpenRecordset(strSQL).Rows.Count > 0 Then Return True
      Return False
    Catch ex As Exception
      GestErr(ex, Me)
      Return False
    End Try

  End Function
  ''' <summary>
  ''' Reuses the document's own WHERE clause from GeneraWhere, with every occurrence of "testmag"
  ''' replaced by "testmagc". The filter is applied to testmagc to read the receipt number and date.
  ''' </summary>
  Public Overridable Function EstremiCorrispettivo(ByVal oDoc As NTSDoc) As DataTable
    Dim strSQL As String = ""
    Dim dttEstremi As DataTable
    Try
      strSQL = "SELECT tm_numsco, tm_datsco  FROM testmagc " & _
                " WHERE " & oDoc.GeneraWhere.Replace("testmag", "testmagc")
      dttEstremi = Me.OpenRecordset(strSQL)
      Return dttEstremi
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Function
  ''' <summary>
  ''' Kept for older callers; forwards to the dated overload using today's date as the validity
  ''' date.
  ''' </summary>
  <Obsolete()> _
  Public Overridable Function GetAnaCona(ByVal strDitta As String, ByVal lConto As Integer, ByVal lSotgru As Integer, ByRef dttOut As DataTable) As Boolean
    Try
      Return GetAnaCona(strDitta, lConto, lSotgru, dttOut, DateTime.Today)
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Function
  ''' <summary>
  ''' When CheckInvokeCustomFunction handles the call, its result is returned. dttOut is then taken
  ''' back from index 3 of the parameter list, the position where it was placed. Otherwise the
  ''' anacona rows are read for the company, account and sub-group whose validity range contains
  ''' dtDataDoc, both bounds inclusive. True means the query ran, even if dttOut is empty.
  ''' </summary>
  Public Overridable Function GetAnaCona(ByVal strDitta As String, ByVal lConto As Integer, ByVal lSotgru As Integer, ByRef dttOut As DataTable, ByVal dtDataDoc As Date) As Boolean
    Dim strSQL As String = ""
    Try
      Dim objRis As Object = Nothing
      Dim NTSParams As New System.Collections.ArrayList(New Object() {strDitta, lConto, lSotgru, dttOut, dtDataDoc})
      If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, NTSParams, objRis) Then
        dttOut = NTSParams(3)
        Return objRis
      End If
      strSQL = "SELECT * FROM anacona " & _
                " WHERE codditt = " & CStrSQL(strDitta) & _
                " AND acn_conto = " & lConto.ToString & _
                " AND acn_sotgru = " & lSotgru.ToString & _
                " AND acn_dataini <= " & CDataOraSQL(dtDataDoc.ToString) & _
                " AND acn_datafin >= " & CDataOraSQL(dtDataDoc.ToString)
      dttOut = Me.OpenRecordset(strSQL)
      Return True
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Function
  ''' <summary>
  ''' Looks for another document of the same type and account that already uses the same ledger
  ''' item, matched on year, letter and number. The document in dtrT itself is excluded by its
  ''' company, type, year, series and number. The first match is returned in dttOut, in type, year,
  ''' series and number order, with the account name from anagra. True means a duplicate exists.
  ''' </summary>
  Public Overridable Function PartitaGiàEsistente(ByVal strDitta As String, ByRef dtrT As DataRow, ByRef dttOut As DataTable) As Boolean
    Try
      Dim strSQL As String = ""

      strSQL = "SELECT TOP 1 tm_anno, tm_serie, tm_numdoc, tm_annpar, tm_alfpar, tm_numpar, tm_conto, an_descr1 FROM testmag " & _
               "LEFT JOIN anagra ON testmag.codditt = anagra.codditt AND testmag.tm_conto = anagra.an_conto " & _
               " WHERE testmag.codditt = " & CStrSQL(strDitta) & _
               " AND tm_tipork = " & CStrSQL(NTSCStr(dtrT.Item("et_tipork"))) & _
               " AND tm_conto = " & NTSCInt(dtrT.Item("et_conto")) & _
               " AND tm_annpar = " & NTSCInt(dtrT.Item("et_annpar")) & _
               " AND tm_alfpar = " & CStrSQL(NTSCStr(dtrT.Item("et_alfpar"))) & _
               " AND tm_numpar = " & NTSCInt(dtrT.Item("et_numpar")) & _
               String.Format(" AND NOT" & vbNewLine & _
                         "  (testmag.codditt = {0}" & vbNewLine & _
                         "  AND tm_tipork = {1} " & vbNewLine & _
                         "  AND tm_anno = {2} " & vbNewLine & _
                         "  AND tm_serie = {3}" & vbNewLine & _
                         "  AND tm_numdoc = {4}) ", CStrSQL(NTSCStr(dtrT.Item("codditt"))), _
                                                    CStrSQL(NTSCStr(dtrT.Item("et_tipork"))), _
                                                    NTSCInt(dtrT.Item("et_anno")), _
                                                    CStrSQL(NTSCStr(dtrT.Item("et_serie"))), _
                                                    NTSCInt(dtrT.Item("et_numdoc"))) & _
               " ORDER BY tm_tipork, tm_anno, tm_serie, tm_numdoc"

      dttOut = Me.OpenRecordset(strSQL)

      If dttOut.Rows.Count > 0 Then Return True
      Return False
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Function
  ''' <summary>
  ''' The document date is taken from the movcla history first. If no history row exists, it comes
  ''' from the live clavdef row. When neither table has a row, or an error occurs, the result is the
  ''' 01/01/1900 fallback, so callers should test for that date rather than for Nothing.
  ''' </summary>
  Public Overridable Function GetMovclaDatdoc(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Date
    Dim strSQL As String = ""
    Dim dttTmp As New DataTable
    Try
      ' Vediamo prima nello storico
      strSQL = "SELECT TOP 1 mc_oudatdoc FROM movcla" & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               " AND mc_outipo = " & CStrSQL(strTipork) & _
               " AND mc_ouanno = " & nAnno & _
               " AND mc_ouserie = " & CStrSQL(strSerie) & _
               " AND mc_ounum = " & lNumdoc
      dttTmp = Me.OpenRecordset(strSQL)
      If dttTmp.Rows.Count > 0 Then Return NTSCDate(dttTmp.Rows(0).Item("mc_oudatdoc"))
      ' Se non lo trovo prendo quella attuale...
      strSQL = "SELECT TOP 1 cd_datdoc FROM clavdef" & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               " AND cd_tipork = " & CStrSQL(strTipork) & _
               " AND cd_anno = " & nAnno & _
               " AND cd_serie = " & CStrSQL(strSerie) & _
               " AND cd_numdoc = " & lNumdoc
      dttTmp = Me.OpenRecordset(strSQL)
      If dttTmp.Rows.Count > 0 Then Return NTSCDate(dttTmp.Rows(0).Item("cd_datdoc"))
    Catch ex As Exception
      GestErr(ex, Me)
    Finally
      ' Only clears the scratch table; any date already being returned has been read out before
      ' this runs.
      dttTmp.Clear()
    End Try
    Return NTSCDate(IntSetDate("01/01/1900"))
  End Function
  ''' <summary>
  ''' Returns the article's ar_tstipospesa, or a single space when the article does not exist or the
  ''' query fails.
  ''' </summary>
  Public Overridable Function RitornaTipoSpesaArticolo(ByVal strDitta As String, ByVal strCodart As String) As String
    Dim strSQL As String = ""
    Dim dttCodici As New DataTable
    Try
      RitornaTipoSpesaArticolo = " "
      strSQL = "SELECT ar_tstipospesa FROM artico" & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               " AND ar_codart = " & CStrSQL(strCodart)
      dttCodici = Me.OpenRecordset(strSQL)
      If dttCodici.Rows.Count > 0 Then Return NTSCStr(dttCodici.Rows(0).Item("ar_tstipospesa"))
      Return " "
    Catch ex As Exception
      GestErr(ex, Me)
      Return " "
    Finally
      dttCodici.Clear()
      dttCodici.Dispose()
    End Try
  End Function
  ''' <summary>
  ''' Lists the VAT counter-accounts of the company's chart of accounts, found through
  ''' tabanaz.tb_azcodpcon. The account description comes from a left join on anagpc, so a missing
  ''' anagpc row leaves pc_descr1 empty but keeps the row. An empty result is cleared and disposed,
  ''' and False is returned.
  ''' </summary>
  Public Overridable Function RitornaContiPDC(ByVal strDitta As String, ByRef dttOut As Data.DataTable) As Boolean
    Dim strSQL As String = ""
    Try
      strSQL = "SELECT tb_codcovg, tb_concove, pc_descr1 FROM tabcovp" & _
               " INNER JOIN tabcovg ON tabcovp.tb_codcovp = tabcovg.tb_codcovg" & _
               " INNER JOIN tabanaz ON tabcovp.tb_codpcon = tabanaz.tb_azcodpcon" & _
               " LEFT JOIN anagpc ON tabcovp.tb_codpcon = anagpc.pc_codpcon" & _
               "  AND tabcovp.tb_concove = anagpc.pc_conto" & _
               " WHERE tabanaz.codditt = " & CStrSQL(strDitta)
      dttOut = Me.OpenRecordset(strSQL)
      If dttOut.Rows.Count = 0 Then
        dttOut.Clear()
        dttOut.Dispose()
        Return False
      End If
      Return True
    Catch ex As Exception
      GestErr(ex, Me)
      Return False
    End Try
  End Function
  ''' <summary>
  ''' strTmp is placed as-is inside IN (...), so the caller must pass a ready list of codes, for
  ''' example 1,2,3. Rows with tb_concove 0 are left out. Because of the inner join, rows whose
  ''' account has no anagra entry are left out too.
  ''' </summary>
  Public Overridable Function RitornaContiDitta(ByVal strDitta As String, ByVal strTmp As String, ByRef dttOut As Data.DataTable) As Boolean
    Dim strSQL As String = ""
    Try
      strSQL = "SELECT tb_codcove, tb_concove, an_descr1 FROM tabcove" & _
               " INNER JOIN anagra ON tabcove.codditt = anagra.codditt AND tabcove.tb_concove = anagra.an_conto" & _
               " WHERE tabcove.codditt = " & CStrSQL(strDitta) & _
               " AND tb_codcove IN (" & strTmp & ")" & _
               " AND tb_concove <> 0"
      dttOut = Me.OpenRecordset(strSQL)
      If dttOut.Rows.Count = 0 Then
        dttOut.Clear()
        dttOut.Dispose()
        Return False
      End If
      Return True
    Catch ex As Exception
      GestErr(ex, Me)
      Return False
    End Try
  End Function
  ''' <summary>
  ''' Document types "W" and ")" are read from testprb and every other type from testmag. The result
  ''' is the print header fields of the single document given. An empty result is disposed and
  ''' returns False.
  ''' </summary>
  Public Overridable Function RitornaDataTablePerStampaSuReport(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef dttOut As Data.DataTable) As Boolean
    Dim strSQL As String = ""
    Try
      strSQL = "SELECT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_scorpo, tm_valuta, tm_riferim " & _
               " FROM " & IIf(strTipork = "W" Or strTipork = ")", "testprb", "testmag").ToString & _
               " WHERE codditt = " & CStrSQL(strDitta) & _
               " AND tm_tipork = " & CStrSQL(strTipork) & _
               " AND tm_anno = " & nAnno & _
               " AND tm_serie = " & CStrSQL(strSerie) & _
               " AND tm_numdoc = " & lNumdoc & _
               " ORDER BY codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc"
      dttOut = Me.OpenRecordset(strSQL)
      If dttOut.Rows.Count = 0 Then
        dttOut.Clear()
        dttOut.Dispose()
        Return False
      End If
      Return True
    Catch ex As Exception
      GestErr(ex, Me)
      Return False
    End Try
  End Function
  ''' <summary>
  ''' dtrDaCheck must hold at least one row, because row 0 alone decides between testprb and testmag
  ''' for the whole batch.
  ''' </summary>
  Public Overridable Function RitornaDataTablePerStampaDaCheckSuReport(ByVal strDitta As String, ByVal dtrDaCheck() As DataRow, ByRef dsStampaDaCheck As DataSet) As Boolean
    Dim intTipostampa As Integer = 0
    Dim intRigai As Integer = 0
    Dim strSQL As String = ""
    Dim strWhere As String = ""
    Dim strTab As String = "testmag"
    Dim strTipoDoc As String = ""
    Dim dtrTmp() As DataRow = Nothing
    Try
      If NTSCStr(dtrDaCheck(0).Item("tm_tipork")) = "W" OrElse NTSCStr(dtrDaCheck(0).Item("tm_tipork")) = ")" Then strTab = "testprb"
      ' Creazione filtro estremi
      For Each dtr As DataRow In dtrDaCheck
        ' Each selected document adds one bracketed condition followed by " OR " and a newline,
        ' for example "(tm_tipork = 'A' AND tm_anno = 2 ...) OR ".
        strWhere = strWhere & "(tm_tipork = " & CStrSQL(dtr.Item("tm_tipork")) & _
                        " AND tm_anno = " & NTSCInt(dtr.Item("tm_anno")) & _
                        " AND tm_serie = " & CStrSQL(dtr.Item("tm_serie")) & _
                        " AND tm_numdoc = " & NTSCInt(dtr.Item("tm_numdoc")) & ") OR " & vbNewLine
      Next
      ' Trim drops the trailing space and newline, so the trimmed string ends with "OR". Cutting
      ' at that length minus 3 removes " OR" and everything after it, leaving the last ")" as the
      ' final character.
      strWhere = strWhere.Remove(strWhere.Trim.Length - 3)
      ' Three passes each fill a table named after the print type. NORMALE takes tm_scorpo 'N'
      ' with tm_valuta 0, SCORPORO takes 'S' with tm_valuta 0, and VALUTA takes 'N' with any
      ' non-zero tm_valuta.
      For intTipostampa = 1 To 3
        strTipoDoc = IIf(intTipostampa = 1, "NORMALE", IIf(intTipostampa = 2, "SCORPORO", "VALUTA")).ToString
        strSQL = "SELECT " & strTab & ".tm_tipork, " & strTab & ".tm_anno, " & strTab & ".tm_serie, " & strTab & ".tm_numdoc, " & strTab & ".tm_scorpo, " & strTab & ".tm_valuta, " & strTab & ".tm_riferim, tabtpbf.tb_przbol AS xx_przbol, " & strTab & ".tm_przstp " & _
                 " FROM " & strTab & " INNER JOIN tabtpbf ON tm_tipobf = tb_codtpbf AND " & strTab & ".codditt = tabtpbf.codditt" & _
                 " WHERE " & strTab & ".codditt = " & CStrSQL(strDitta) & _
                 " AND (" & strWhere & ")" & _
                 " AND tm_scorpo = " & CStrSQL(IIf(intTipostampa <> 2, "N", "S")) & _
                 " AND tm_valuta " & IIf(intTipostampa = 3, "<>", "=").ToString & " 0" & _
                 " ORDER BY " & strTab & ".codditt, " & strTab & ".tm_tipork, " & strTab & ".tm_anno, " & strTab & ".tm_serie, " & strTab & ".tm_numdoc"
        Call Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, strTipoDoc, dsStampaDaCheck)
        If dsStampaDaCheck.Tables(strTipoDoc).Rows.Count > 0 Then
          ' Rows with tm_przstp 4 keep the price flag read from tabtpbf. All other rows get
          ' xx_przbol recomputed: 'N' when tm_przstp is 0 or 2, otherwise 'S'.
          dtrTmp = dsStampaDaCheck.Tables(strTipoDoc).Select("tm_przstp <> 4")
          If dtrTmp.Length > 0 Then
            For intRigai = 0 To dtrTmp.Length - 1
              dtrTmp(intRigai).Item("xx_przbol") = IIf((NTSCInt(dtrTmp(intRigai).Item("tm_przstp")) = 0) Or (NTSCInt(dtrTmp(intRigai).Item("tm_przstp")) = 2), "N", "S").ToString
            Next
            ' Accepting changes leaves the overwritten flags as the row's current values with no
            ' pending edits, so the table looks freshly loaded to the report.
            dsStampaDaCheck.Tables(strTipoDoc).AcceptChanges()
          End If
        End If
      Next
      Return True
    Catch ex As Exception
      GestErr(ex, Me)
      Return False
    Finally
      dtrTmp = Nothing
    End Try
  End Function
  ''' <summary>
  ''' Every check is run even after one fails, so strErr lists each missing item under the common
  ''' heading. The items are article 'D', VAT code 999 and counter-account 999 for the company. The
  ''' result is True only when all three exist.
  ''' </summary>
  Public Overridable Function ControllaDatiPerRigaArrotondamento(ByVal strDitta As String, ByRef strErr As String) As Boolean
    Dim blnesito As Boolean = True
    Dim strSQL As String = ""
    Try
      strErr = oApp.Tr(Me, 131357644343136634, _
                             "Attenzione!" & vbNewLine & vbNewLine & _
                             "NON è possibile l'inserimento automatico di una riga descrittiva" & vbNewLine & _
                             "per l'arrotondamento, in quanto:" & vbNewLine)
      ' The rounding line needs article code 'D' to exist in this company's article master.
      strSQL = "SELECT ar_codart FROM artico WHERE codditt = " & CStrSQL(strDitta) & " AND ar_codart = 'D'"
      If Me.OpenRecordset(strSQL).Rows.Count = 0 Then
        strErr = strErr & vbNewLine & oApp.Tr(Me, 131357645210533222, _
                                " . non è stato creato l'articolo 'D', in Anagrafica Articoli")
        blnesito = False
      End If
      ' VAT code 999 is looked up without a company filter, since tabciva is queried on its code
      ' alone.
      strSQL = "SELECT tb_codciva FROM tabciva WHERE tb_codciva = 999"
      If Me.OpenRecordset(strSQL).Rows.Count = 0 Then
        strErr = strErr & vbNewLine & oApp.Tr(Me, 131357646001872202, _
                                " . non è stato creato il Codice Iva '999'")
        blnesito = False
      End If
      strSQL = "SELECT tb_codcove FROM tabcove WHERE codditt = " & CStrSQL(strDitta) & " AND tb_codcove = 999"
      If Me.OpenRecordset(strSQL).Rows.Count = 0 Then
        strErr = strErr & vbNewLine & oApp.Tr(Me, 131357646665061730, _
                                " . il Codice Contropartita '999'" & vbNewLine & _
                                "".PadLeft(4) & "non è stato creato" & vbNewLine & _
                                "".PadLeft(4) & "oppure non possiede un sottoconto specifico ditta valido")
        blnesito = False
      End If
      Return blnesito
    Catch ex As Exception
      GestErr(ex, Me)
      Return False
    End Try
  End Function
#End Region

End Class
