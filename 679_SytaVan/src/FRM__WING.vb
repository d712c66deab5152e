''' <summary>
''' The side panel of a document window (FRMVEBOLL's pnWing, opened by IstanziaWing through RunChild inside pnChildWing,
''' strParam the caller's assembly, e.g. BNVEBOLL): the document's customer/supplier (its name, address, phone, payment,
''' price list and credit limit) and the article of the row in focus (description, unit, and the stock figures the
''' document sends). The document asks it through ChiediAChild:
''' ANAGRA_TIMER "account ç destination account ç destination" and ARTICO_TIMER "article ç phase" load them a moment later
''' (the timer: a key typed after another gives one read); DOCU_SHOW / DOCU_R_SHOW show the account's / the article's side
''' (the document's type the text); ARTICO_INFODOC "list price ç last cost ç discount ç available ç net available ç committed
''' ç ordered ç stock ç warehouse ç article ç arriving ç formula 1 ç formula 2" the figures of the row (ChiediAChildEx with
''' the availability table beside); CHIUDI_PROGR_WING closes the panel. Its button asks the document to refresh
''' (BN__WING_ARTICO_INFODOC, as the document answers it).
''' </summary>
Public Class FRM__WING
  Inherits FRM__CHIL

  ''' <summary>The panel's width when opened (read by the document's IstanziaWing).</summary>
  Public nStatoInizialeSize As Integer = 240

  Public pnConto As NTSPanel
  Public lbConto As NTSLabel
  Public lbXx_conto As NTSLabel
  Public pnArtico As NTSPanel
  Public lbArtico As NTSLabel
  Public lbXx_artico As NTSLabel
  Public grInfo As DataGridView
  Public WithEvents cmdAggiorna As NTSButton
  Public WithEvents tmrAnagra As Timer
  Public WithEvents tmrArtico As Timer

  ''' <summary>The keys of the last requests (as the document sent them) and the type of the document shown.</summary>
  Public strChiaveAnagra As String = ""
  Public strChiaveArtico As String = ""
  Public strTipoDoc As String = ""
  ''' <summary>The account's and the article's rows read (empty when none).</summary>
  Public dttAnagra As New DataTable
  Public dttArtico As New DataTable

  Public Sub New()
    MyBase.New()
    Name = "FRM__WING"
    Text = "Informazioni"
    ClientSize = New Size(nStatoInizialeSize, 400)

    pnConto = New NTSPanel With {.Name = "pnConto", .Dock = DockStyle.Fill}
    lbConto = New NTSLabel With {.Name = "lbConto", .Text = "Cliente/fornitore", .Dock = DockStyle.Top, .Height = 18}
    lbXx_conto = New NTSLabel With {.Name = "lbXx_conto", .Text = "", .Dock = DockStyle.Fill, .AutoSize = False}
    pnConto.Controls.Add(lbXx_conto)
    pnConto.Controls.Add(lbConto)

    pnArtico = New NTSPanel With {.Name = "pnArtico", .Dock = DockStyle.Fill, .Visible = False}
    lbArtico = New NTSLabel With {.Name = "lbArtico", .Text = "Articolo", .Dock = DockStyle.Top, .Height = 18}
    lbXx_artico = New NTSLabel With {.Name = "lbXx_artico", .Text = "", .Dock = DockStyle.Top, .Height = 60, .AutoSize = False}
    grInfo = New DataGridView With {.Name = "grInfo", .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersVisible = False}
    pnArtico.Controls.Add(grInfo)
    pnArtico.Controls.Add(lbXx_artico)
    pnArtico.Controls.Add(lbArtico)

    cmdAggiorna = New NTSButton With {.Name = "cmdAggiorna", .Text = "Aggiorna", .Dock = DockStyle.Bottom, .Height = 24}
    Controls.Add(pnArtico)
    Controls.Add(pnConto)
    Controls.Add(cmdAggiorna)

    tmrAnagra = New Timer With {.Interval = 300}
    tmrArtico = New Timer With {.Interval = 300}
  End Sub

  Public Overrides Function ChiediAChild(ByVal strAsk As String, ByVal strParams As String) As String
    Return ChiediAChildEx(strAsk, strParams, Nothing)
  End Function

  Public Overrides Function ChiediAChildEx(ByVal strAsk As String, ByVal strParams As String, ByVal oParam As Object) As String
    Try
      Select Case strAsk
        Case "ANAGRA_TIMER"
          strChiaveAnagra = strParams
          tmrAnagra.Stop()
          tmrAnagra.Start()
        Case "ARTICO_TIMER"
          strChiaveArtico = strParams
          tmrArtico.Stop()
          tmrArtico.Start()
        Case "DOCU_SHOW"
          strTipoDoc = strParams
          pnArtico.Visible = False
          pnConto.Visible = True
        Case "DOCU_R_SHOW"
          strTipoDoc = strParams
          pnConto.Visible = False
          pnArtico.Visible = True
        Case "ARTICO_INFODOC"
          MostraInfoArticolo(strParams, TryCast(oParam, DataTable))
        Case "CHIUDI_PROGR_WING"
          tmrAnagra.Stop()
          tmrArtico.Stop()
          Dim ctlParent As Control = Parent
          Close()
          If ctlParent IsNot Nothing AndAlso ctlParent.Controls.Contains(Me) Then ctlParent.Controls.Remove(Me)
          Dispose()
        Case Else
          Return ""
      End Select
      Return "OK"
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Return ""
    End Try
  End Function

  Private Sub tmrAnagra_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrAnagra.Tick
    tmrAnagra.Stop()
    CaricaAnagra()
  End Sub

  Private Sub tmrArtico_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrArtico.Tick
    tmrArtico.Stop()
    CaricaArtico()
  End Sub

  ''' <summary>The account of strChiaveAnagra ("account ç destination account ç destination") read and shown; blank for none.</summary>
  Public Overridable Sub CaricaAnagra()
    Dim strPar() As String = strChiaveAnagra.Split("ç"c)
    Dim nConto As Integer = NTSCInt(strPar(0))
    dttAnagra = New DataTable
    lbXx_conto.Text = ""
    If nConto = 0 OrElse oMenu Is Nothing Then Return
    If Not oMenu.ValCodiceDb(nConto.ToString, DittaCorrente, "ANAGRA", "N", "", dttAnagra) OrElse dttAnagra.Rows.Count = 0 Then Return
    With dttAnagra.Rows(0)
      Dim strTesto As String = (NTSCStr(!an_descr1) & " " & NTSCStr(!an_descr2)).Trim & vbCrLf &
                               NTSCStr(!an_indir).Trim & vbCrLf &
                               (NTSCStr(!an_cap) & " " & NTSCStr(!an_citta)).Trim & If(NTSCStr(!an_prov).Trim <> "", " (" & NTSCStr(!an_prov).Trim & ")", "")
      If NTSCStr(!an_telef).Trim <> "" Then strTesto &= vbCrLf & "Tel. " & NTSCStr(!an_telef).Trim
      If NTSCInt(!an_codpag) <> 0 Then
        Dim strDescr As String = ""
        oMenu.ValCodiceDb(NTSCInt(!an_codpag).ToString, DittaCorrente, "TABPAGA", "N", strDescr)
        strTesto &= vbCrLf & "Pagamento: " & NTSCInt(!an_codpag).ToString & " " & strDescr
      End If
      If NTSCInt(!an_listino) <> 0 Then strTesto &= vbCrLf & "Listino: " & NTSCInt(!an_listino).ToString
      If NTSCDec(!an_fido) <> 0 Then strTesto &= vbCrLf & "Fido: " & NTSCDec(!an_fido).ToString
      lbXx_conto.Text = strTesto
    End With
  End Sub

  ''' <summary>The article of strChiaveArtico ("article ç phase") read and shown; blank for none.</summary>
  Public Overridable Sub CaricaArtico()
    Dim strCodart As String = strChiaveArtico.Split("ç"c)(0).Trim
    dttArtico = New DataTable
    lbXx_artico.Text = ""
    If strCodart = "" OrElse oMenu Is Nothing Then Return
    If Not oMenu.ValCodiceDb(strCodart, DittaCorrente, "ARTICO", "S", "", dttArtico) OrElse dttArtico.Rows.Count = 0 Then Return
    With dttArtico.Rows(0)
      lbXx_artico.Text = strCodart & vbCrLf & (NTSCStr(!ar_descr) & " " & NTSCStr(!ar_desint)).Trim & vbCrLf & "U.M.: " & NTSCStr(!ar_unmis).Trim
    End With
  End Sub

  ''' <summary>The row's figures the document sends (ARTICO_INFODOC), one line each; the availability table, when given, in the grid.</summary>
  Public Overridable Sub MostraInfoArticolo(ByVal strParams As String, ByVal dttDispo As DataTable)
    Dim strNomi() As String = {"Prezzo listino", "Ultimo costo", "Sconto", "Disponibilità", "Disp. netta", "Impegnato", "Ordinato", "Esistenza",
                               "Magazzino", "Articolo", "In arrivo", "Formula 1", "Formula 2"}
    If dttDispo IsNot Nothing Then
      grInfo.DataSource = dttDispo
      Return
    End If
    Dim dtt As New DataTable("INFODOC")
    dtt.Columns.Add("xx_voce", GetType(String))
    dtt.Columns.Add("xx_valore", GetType(String))
    Dim strVal() As String = NTSCStr(strParams).Split("ç"c)
    For i As Integer = 0 To Math.Min(strVal.Length, strNomi.Length) - 1
      dtt.Rows.Add(strNomi(i), strVal(i))
    Next
    grInfo.DataSource = dtt
  End Sub

  ''' <summary>Asks the document for the figures of its row again.</summary>
  Private Sub cmdAggiorna_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAggiorna.Click
    Try
      Dim frmDoc As FRM__CHIL = TryCast(If(Parent IsNot Nothing, Parent.FindForm, Nothing), FRM__CHIL)
      If frmDoc IsNot Nothing AndAlso frmDoc IsNot Me Then frmDoc.ChiediAChild("BN__WING_ARTICO_INFODOC", "")
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
End Class
