Option Strict Off
Option Explicit On

''' <summary>
''' What the accruals' screen (148 FRMVEPNSX) calls: the checks of its fields (exercises, dates,
''' kind of note) and EseguiElaborazione, the run that accrues the delivery notes not yet invoiced
''' of a range, one entry each (ElaboraSingoloDoc), written to the journal as automatic accruals,
''' with their reversal entries when asked.
''' </summary>
Partial Public Class CLEVEPNSX
  ''' <summary>Started by another program (its parameters) rather than by the operator.</summary>
  Public bDaProgramma As Boolean = False
  ''' <summary>The operator written on the entries.</summary>
  Public strOpnomeElab As String = ""
  ''' <summary>"S": the entries go to the supplementary journal (pn_integr).</summary>
  Public strPnint As String = "N"
  ''' <summary>The kinds of note (tabtpbf) of the customers' and the suppliers' returns (tabpeve).</summary>
  Public nTipoBfResiCli As Integer = 0
  Public nTipoBfResiForn As Integer = 0
  ''' <summary>The last VAT settlement and the last general ledger print (tabanaz).</summary>
  Public strDtulliqi As String = ""
  Public strDtullg As String = ""
  Public bGestDatecomp As Boolean = False
  ''' <summary>How many notes the last run accrued.</summary>
  Public lRkfatt As Integer = 0

  ''' <summary>Whether the reversal entries are proposed at once (option BSVEPNSX/OPZIONI/StanziamentiStornoAutomaticoSubito).</summary>
  Public ReadOnly Property bStanziamentiStornoAutomaticoSubito As Boolean
    Get
      Return NTSCInt(oCldPnsx.GetSettingBusDitt(strDittaCorrente, "BSVEPNSX", "OPZIONI", ".", "StanziamentiStornoAutomaticoSubito", "0", " ", "0")) <> 0
    End Get
  End Property

  ''' <summary>Whether the company manages the accruals of its notes (option BSVEPNSX/OPZIONI/GestStanziamenti).</summary>
  Public Overridable Function GestStanziamenti(ByVal strDitta As String) As Boolean
    Return NTSCInt(oCldPnsx.GetSettingBusDitt(strDitta, "BSVEPNSX", "OPZIONI", ".", "GestStanziamenti", "0", " ", "0")) <> 0
  End Function

  ''' <summary>Whether the accounting settings of the company (tabpecg) are there.</summary>
  Public Overridable Function LeggiTabpecg() As Boolean
    Return oCldPnsx.OpenRecordsetPar("SELECT codditt FROM tabpecg WHERE codditt = @p0", DBTIPO.DBAZI, strDittaCorrente).Rows.Count > 0
  End Function

  Private Function Esercizio(ByVal nCodesco As Integer) As DataRow
    Dim dtt As DataTable = oCldPnsx.OpenRecordsetPar("SELECT tb_codesco, tb_desesco, tb_dtineser, tb_dtfieser FROM tabesco WHERE codditt = @p0 AND tb_codesco = @p1", DBTIPO.DBAZI, strDittaCorrente, nCodesco)
    If dtt.Rows.Count = 0 Then Return Nothing
    Return dtt.Rows(0)
  End Function

  ''' <summary>The exercise that holds date strData: its code and description; False when none does.</summary>
  Public Overridable Function LeggiTabesco(ByVal strData As String, ByRef nCodesco As Integer, ByRef strDesesco As String) As Boolean
    Dim dtt As DataTable = oCldPnsx.OpenRecordsetPar("SELECT tb_codesco, tb_desesco FROM tabesco WHERE codditt = @p0 AND tb_dtineser <= @p1 AND tb_dtfieser >= @p1 ORDER BY tb_codesco",
                                                     DBTIPO.DBAZI, strDittaCorrente, NTSCDate(strData))
    If dtt.Rows.Count = 0 Then Return False
    nCodesco = NTSCInt(dtt.Rows(0)!tb_codesco)
    strDesesco = NTSCStr(dtt.Rows(0)!tb_desesco)
    Return True
  End Function

  ''' <summary>Whether registration date strDatreg falls in exercise nEscomp.</summary>
  Public Overridable Function CheckDatregst(ByVal nEscomp As Integer, ByVal strDatreg As String) As Boolean
    Dim dtr As DataRow = Esercizio(nEscomp)
    If dtr Is Nothing OrElse Not IsDate(strDatreg) Then Return False
    Return NTSCDate(strDatreg) >= NTSCDate(dtr!tb_dtineser) AndAlso NTSCDate(strDatreg) <= NTSCDate(dtr!tb_dtfieser)
  End Function

  ''' <summary>The exercise of the entries: its description, or False with a message when it doesn't exist.</summary>
  Public Overridable Function edEscomp_Validated(ByVal nEscomp As Integer, ByRef strDescr As String) As Boolean
    Dim dtr As DataRow = Esercizio(nEscomp)
    If dtr Is Nothing Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 134016000000000010, "Esercizio di competenza |" & nEscomp & "| inesistente.")))
      Return False
    End If
    strDescr = NTSCStr(dtr!tb_desesco)
    Return True
  End Function

  ''' <summary>The exercise of the reversal entries, checked as that of the entries.</summary>
  Public Overridable Function edEscompst_Validated(ByVal nEscomp As Integer, ByRef strDescr As String) As Boolean
    Return edEscomp_Validated(nEscomp, strDescr)
  End Function

  ''' <summary>The kind of note (0 = all): its description, or False with a message when it doesn't exist.</summary>
  Public Overridable Function edCodtpbf_Validated(ByVal nCodtpbf As Integer, ByRef strDescr As String) As Boolean
    strDescr = ""
    If nCodtpbf = 0 Then Return True
    Dim dtt As DataTable = oCldPnsx.OpenRecordsetPar("SELECT tb_destpbf FROM tabtpbf WHERE codditt = @p0 AND tb_codtpbf = @p1", DBTIPO.DBAZI, strDittaCorrente, nCodtpbf)
    If dtt.Rows.Count = 0 Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 134016000000000011, "Tipo bolla/fattura |" & nCodtpbf & "| inesistente.")))
      Return False
    End If
    strDescr = NTSCStr(dtt.Rows(0)!tb_destpbf)
    Return True
  End Function

  ''' <summary>The date up to which the general ledger is printed (tabanaz), the first day possible when never.</summary>
  Public Overridable Function CalcolaDataFineStampaLG(ByVal nEscomp As Integer) As String
    If strDtullg.Trim = "" OrElse Not IsDate(strDtullg) Then Return New Date(1900, 1, 1).ToShortDateString
    Return NTSCDate(strDtullg).ToShortDateString
  End Function

  ''' <summary>The last day of exercise nEscomp, "" when it doesn't exist.</summary>
  Public Overridable Function RitornaDataFineEsercizio(ByVal nEscomp As Integer) As String
    Dim dtr As DataRow = Esercizio(nEscomp)
    If dtr Is Nothing Then Return ""
    Return NTSCDate(dtr!tb_dtfieser).ToShortDateString
  End Function

  ''' <summary>
  ''' Accrues the delivery notes not yet invoiced (tm_flfatt not 'S') of the kinds asked (issued B,
  ''' received M; the returns are the notes whose kind is that of the returns in the sales settings),
  ''' of year nAnno (0 = all), dates, series, numbers and kind of note (0 = all): each one's entry,
  ''' dated strDatreg in exercise nEscomp, is written to the journal as an automatic accrual
  ''' (pn_flstanz 'S'); with bStorno its reversal too, dated strDatregst in exercise nEscompSt on the
  ''' reversal causal. A note already accrued is left, or with bRielab its accrual and reversal are
  ''' removed and made again. lRkfatt counts the notes accrued; the reasons a note is not go to the
  ''' run log. (bAnalitica: no analytic lines are written.)
  ''' </summary>
  Public Overridable Function EseguiElaborazione(ByVal nEscomp As Integer, ByVal strDatreg As String, ByVal bStorno As Boolean, ByVal nEscompSt As Integer,
                                                 ByVal strDatregst As String, ByVal bTiporkB As Boolean, ByVal bTiporkM As Boolean,
                                                 ByVal bResiforn As Boolean, ByVal bResicli As Boolean, ByVal nAnno As Integer,
                                                 ByVal strDatini As String, ByVal strDatfin As String, ByVal strSerieini As String, ByVal strSeriefin As String,
                                                 ByVal lNumini As Integer, ByVal lNumfin As Integer, ByVal nCodtpbf As Integer, ByVal bRielab As Boolean,
                                                 ByVal bAnalitica As Boolean) As Boolean
    Try
      lRkfatt = 0
      Dim strDitta As String = strDittaCorrente
      Dim strSQL As String = "SELECT * FROM testmag WHERE codditt = @p0 AND tm_tipork IN ('B', 'M') AND COALESCE(tm_flfatt, 'N') <> 'S'" &
                             " AND tm_datdoc >= @p1 AND tm_datdoc <= @p2 AND tm_serie >= @p3 AND tm_serie <= @p4 AND tm_numdoc >= @p5 AND tm_numdoc <= @p6"
      If nAnno <> 0 Then strSQL &= " AND tm_anno = @p7"
      If nCodtpbf <> 0 Then strSQL &= " AND tm_tipobf = @p8"
      strSQL &= " ORDER BY tm_tipork, tm_anno, tm_serie, tm_numdoc"
      Dim dttDoc As DataTable = oCldPnsx.OpenRecordsetPar(strSQL, DBTIPO.DBAZI, strDitta, NTSCDate(strDatini), NTSCDate(strDatfin), strSerieini, strSeriefin, lNumini, lNumfin, nAnno, nCodtpbf)
      Dim dttDest As DataTable = oCldPnsx.OpenRecordset("SELECT * FROM prinot WHERE 1 = 0")

      For Each dtrDoc As DataRow In dttDoc.Rows
        Dim strTipork As String = NTSCStr(dtrDoc!tm_tipork)
        Dim nTipobf As Integer = NTSCInt(dtrDoc!tm_tipobf)
        ThrowRemoteEvent(New NTSEventArgs("STATUSBAR:", oApp.Tr(Me, 134016000000000012, "Elaborazione documento |" & strTipork & " " & NTSCStr(dtrDoc!tm_numdoc) & "|...")))
        ' The kind asked: an issued note to a supplier of a returns' kind is a supplier's return, a
        ' received one of the customers' returns' kind is a customer's return.
        Dim bOk As Boolean
        If strTipork = "B" Then
          bOk = If(nTipoBfResiForn <> 0 AndAlso nTipobf = nTipoBfResiForn, bResiforn, bTiporkB)
        Else
          bOk = If(nTipoBfResiCli <> 0 AndAlso nTipobf = nTipoBfResiCli, bResicli, bTiporkM)
        End If
        If Not bOk Then Continue For

        Dim aChiave As Object() = New Object() {strDitta, strTipork, NTSCInt(dtrDoc!tm_anno), NTSCStr(dtrDoc!tm_serie), NTSCInt(dtrDoc!tm_numdoc)}
        Dim strDoc As String = " WHERE codditt = @p0 AND pn_flstanz = 'S' AND pn_tmtipork = @p1 AND pn_tmanno = @p2 AND pn_tmserie = @p3 AND pn_tmnumdoc = @p4"
        If oCldPnsx.OpenRecordsetPar("SELECT pn_numreg FROM prinot" & strDoc, DBTIPO.DBAZI, aChiave).Rows.Count > 0 Then
          If Not bRielab Then Continue For
          oCldPnsx.ExecutePar("DELETE FROM prinot" & strDoc, DBTIPO.DBAZI, aChiave)
        End If

        ' The note's head as the documents' DataSet holds it (et_ columns), for ElaboraSingoloDoc.
        Dim ds As New DataSet
        Dim dttT As DataTable = ds.Tables.Add("TESTA")
        For Each dc As DataColumn In dttDoc.Columns
          If dc.ColumnName.StartsWith("tm_") Then dttT.Columns.Add("et_" & dc.ColumnName.Substring(3), dc.DataType)
        Next
        Dim dtrT As DataRow = dttT.NewRow
        For Each dc As DataColumn In dttT.Columns
          dtrT(dc.ColumnName) = dtrDoc("tm_" & dc.ColumnName.Substring(3))
        Next
        dttT.Rows.Add(dtrT)
        If Not ElaboraSingoloDoc("BNVEPNSX", strDitta, strTipork, NTSCInt(dtrDoc!tm_anno), NTSCStr(dtrDoc!tm_serie), NTSCInt(dtrDoc!tm_numdoc), strDatreg, nTipobf, ds) Then Continue For
        If Not ds.Tables.Contains("PRINOTSTANZ") Then Continue For
        Dim dttStanz As DataTable = ds.Tables("PRINOTSTANZ")
        For Each dtr As DataRow In dttStanz.Rows
          dtr!pn_escomp = nEscomp
          dtr!pn_integr = If(strPnint = "S", "S", "N")
          dtr!pn_flstanz = "S"
          If strOpnomeElab <> "" Then dtr!pn_opnome = strOpnomeElab
        Next
        Scrivi(dttStanz, dttDest)

        If bStorno Then
          ' The reversal: the same lines on the other side, on the reversal causal and date.
          Dim dtData As Date = NTSCDate(strDatregst)
          Dim strErr As String = ""
          Dim lNumreg As Integer = oCldPnsx.LegNuma(strDitta, "PN", " ", dtData.Year, True)
          oCldPnsx.AggNuma(strDitta, "PN", " ", dtData.Year, lNumreg, True, True, strErr)
          Dim dttStorno As DataTable = dttStanz.Copy
          For Each dtr As DataRow In dttStorno.Rows
            dtr!pn_datreg = dtData
            dtr!pn_numreg = lNumreg
            dtr!pn_escomp = nEscompSt
            dtr!pn_causale = nCausaleStornoStanziamenti
            Dim dImporto As Decimal = NTSCDec(dtr!pn_importo)
            dtr!pn_darave = If(NTSCStr(dtr!pn_darave) = "D", "A", "D")
            dtr!pn_dare = If(NTSCStr(dtr!pn_darave) = "D", dImporto, 0D)
            dtr!pn_avere = If(NTSCStr(dtr!pn_darave) = "A", dImporto, 0D)
            dtr!pn_descr = Microsoft.VisualBasic.Left("Storno " & NTSCStr(dtr!pn_descr), 50)
          Next
          Scrivi(dttStorno, dttDest)
        End If
        lRkfatt += 1
      Next
      ThrowRemoteEvent(New NTSEventArgs("STATUSBAR:", ""))
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  Private Sub Scrivi(ByVal dtt As DataTable, ByVal dttDest As DataTable)
    For Each dtr As DataRow In dtt.Rows
      Dim lstVal As New List(Of Object)
      oCldPnsx.ExecutePar("INSERT INTO prinot " & oCldPnsx.GetQueryInsertPar(dtt, dtr, "pn_", lstVal, , dttDest), DBTIPO.DBAZI, lstVal.ToArray)
    Next
  End Sub
End Class
