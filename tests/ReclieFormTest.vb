Imports Xunit

''' <summary>
''' 098: the retail customers window FRMRECLIE (BNRECLIE) on CLERECLIE (481) and CLDRECLIE (480),
''' with its dialogs FRMRENUOV (the new customer's ledger and code), FRMRESTRU (the tools menu)
''' and 482 FRM__DESG (the other addresses). Its module is not in the licence, so the tests open
''' it behind CanExecute, created and Init'ed as RunChild does next.
''' The ledger 9098 of the company's chart (' ') is made here; an account is 9098 * 10000 + code.
''' </summary>
Public Class ReclieFormTest
  Private Const MASTRO As Integer = 9098

  Private Function Db() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Return oCld
  End Function

  Private Sub Prepara(ByVal oCld As CLD__BASE)
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO tabmast (tb_codpcon, tb_codmast, tb_tipomast, tb_desmast) VALUES (' ', @p0, 'C', 'Clienti retail 098')", CLE__APP.DBTIPO.DBAZI, MASTRO)
    For Each strPers As String In New String() {"ClieCreaAnagra", "ClieCreaAziende"}
      oCld.ExecutePar("INSERT INTO repers (codditt, re_tipo, re_opnome, re_valnum) VALUES ('DEMO', @p0, @p1, -1)", CLE__APP.DBTIPO.DBAZI, strPers, Operatore)
    Next
  End Sub

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto BETWEEN @p0 AND @p1", CLE__APP.DBTIPO.DBAZI, MASTRO * 10000, MASTRO * 10000 + 9999)
    oCld.ExecutePar("DELETE FROM tabmast WHERE tb_codpcon = ' ' AND tb_codmast = @p0", CLE__APP.DBTIPO.DBAZI, MASTRO)
    oCld.ExecutePar("DELETE FROM repers WHERE codditt = 'DEMO' AND re_opnome = @p0 AND re_tipo IN ('ClieCreaAnagra', 'ClieCreaAziende')", CLE__APP.DBTIPO.DBAZI, Operatore)
  End Sub

  ''' <summary>
  ''' Clicks "Nuovo" and, in the dialog FRMRENUOV that it opens, picks a company (not a private
  ''' person, unless bPrivato), the ledger and the code nProgr and confirms.
  ''' </summary>
  Private Sub NuovoCliente(ByVal frm As Object, ByVal nProgr As Integer, Optional ByVal bPrivato As Boolean = False)
    Dim tmr As New Timer With {.Interval = 200}
    AddHandler tmr.Tick, Sub()
                           For Each f As Form In Application.OpenForms
                             If TypeOf f Is FRMRENUOV AndAlso f.Visible Then
                               tmr.Stop()
                               Dim dlg As FRMRENUOV = DirectCast(f, FRMRENUOV)
                               If bPrivato Then dlg.opAn_privatoS.Checked = True Else dlg.opAn_privatoN.Checked = True
                               dlg.edMastro.Text = MASTRO.ToString
                               dlg.edMastro_Leave(dlg.edMastro, EventArgs.Empty)
                               dlg.edProgr.Text = nProgr.ToString
                               dlg.cmdOk_Click(dlg.cmdOk, EventArgs.Empty)
                               Exit For
                             End If
                           Next
                         End Sub
    tmr.Start()
    Try
      frm.cmdNuovo_Click(frm.cmdNuovo, EventArgs.Empty)
    Finally
      tmr.Stop()
      tmr.Dispose()
    End Try
  End Sub

  <Fact>
  Public Sub Nuovo_SalvaIlClienteSottoIlMastro()
    Dim oCld As CLD__BASE = Db()
    Prepara(oCld)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMRECLIE, host)
      Try
        NuovoCliente(frm, 1)
        Assert.Equal((MASTRO * 10000 + 1).ToString, CStr(frm.edAn_conto.Text).Trim)
        frm.edAn_descr1.NTSTextDB = "Negozio 098 srl"
        frm.edAn_indir.NTSTextDB = "Via Roma 1"
        frm.edAn_citta.NTSTextDB = "Milano"
        frm.cmdSalva_Click(frm.cmdSalva, EventArgs.Empty)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT an_descr1, an_indir, an_codmast, an_privato, an_tipo FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, MASTRO * 10000 + 1)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("Negozio 098 srl", NTSCStr(dtt.Rows(0)!an_descr1))
        Assert.Equal("Via Roma 1", NTSCStr(dtt.Rows(0)!an_indir))
        Assert.Equal(MASTRO, NTSCInt(dtt.Rows(0)!an_codmast))
        Assert.Equal("N", NTSCStr(dtt.Rows(0)!an_privato))
        Assert.Equal("C", NTSCStr(dtt.Rows(0)!an_tipo))
        Assert.Contains("Clienti retail 098", CStr(frm.lbXx_codmast.Text))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A new private customer: its company name (disabled) is made of the surname and the name typed, and it is saved.</summary>
  <Fact>
  Public Sub Nuovo_Privato_RagioneSocialeDaCognomeENome()
    Dim oCld As CLD__BASE = Db()
    Prepara(oCld)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMRECLIE, host)
      Try
        NuovoCliente(frm, 6, True)
        Assert.False(CBool(frm.edAn_descr1.Enabled))
        Digita(frm.edAn_cognome, "Bianchi")
        Digita(frm.edAn_nome, "Anna")
        frm.edAn_indir.Focus()
        Application.DoEvents()
        frm.cmdSalva_Click(frm.cmdSalva, EventArgs.Empty)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT an_descr1, an_cognome, an_privato FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, MASTRO * 10000 + 6)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("Bianchi Anna", NTSCStr(dtt.Rows(0)!an_descr1))
        Assert.Equal("S", NTSCStr(dtt.Rows(0)!an_privato))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' In the dialog FRMRENUOV the ledger's box, a code box with a zoom button, is clicked at its left (before its 0)
  ''' and the ledger typed: it replaces the 0, the whole code shows
  ''' clear of the button, and leaving the box takes it (its description shows).
  ''' </summary>
  <Fact>
  Public Sub Nuovo_MastroDigitato_SiVedeInteroEVieneAccettato()
    Dim oCld As CLD__BASE = Db()
    Prepara(oCld)
    Dim host As Form = Nothing
    Dim nFineTesto, nPulsante As Integer
    Dim strDescr As String = ""
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMRECLIE, host)
      Dim tmr As New Timer With {.Interval = 200}
      AddHandler tmr.Tick, Sub()
                             Dim dlg As FRMRENUOV = Application.OpenForms.OfType(Of FRMRENUOV).FirstOrDefault(Function(f) f.Visible)
                             If dlg Is Nothing Then Return
                             tmr.Stop()
                             dlg.opAn_privatoN.Checked = True
                             Clicca(dlg.edMastro, 4)
                             Digita(dlg.edMastro, MASTRO.ToString)
                             Dim strUltima As String = dlg.edMastro.Text.Substring(dlg.edMastro.Text.Length - 1)
                             nFineTesto = dlg.edMastro.GetPositionFromCharIndex(dlg.edMastro.Text.Length - 1).X + TextRenderer.MeasureText(strUltima, dlg.edMastro.Font, Size.Empty, TextFormatFlags.NoPadding).Width
                             nPulsante = BottoniDi(dlg.edMastro).Min(Function(b) b.Left) - dlg.edMastro.Left
                             dlg.edProgr.Focus()
                             Application.DoEvents()
                             strDescr = dlg.lbMastro.Text
                             dlg.cmdAnnulla.PerformClick()
                           End Sub
      Try
        tmr.Start()
        frm.cmdNuovo_Click(frm.cmdNuovo, EventArgs.Empty)
        Assert.True(nFineTesto <= nPulsante, "the ledger's last digit ends at " & nFineTesto & ", under the zoom button at " & nPulsante)
        Assert.Equal("Clienti retail 098", strDescr)
        Assert.Empty(op.lstRisposte)
      Finally
        tmr.Dispose()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A payment picked with F5 shows its description at once; a payment code that doesn't exist is refused by the save.</summary>
  <Fact>
  Public Sub Pagamento_SceltoConF5Descritto_InesistenteRifiutato()
    Dim oCld As CLD__BASE = Db()
    Prepara(oCld)
    Dim lConto As Integer = MASTRO * 10000 + 7
    oCld.Execute("DELETE FROM tabpaga WHERE tb_codpaga IN (9098, 9099)")
    oCld.Execute("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9098, 'Pagamento 098')")
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_descr1, an_codmast, an_tipo, an_privato, an_codpag) VALUES ('DEMO', @p0, 'Negozio 098', @p1, 'C', 'N', 0)", CLE__APP.DBTIPO.DBAZI, lConto, MASTRO)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMRECLIE, host, New CLE__CLDP With {.strParam = "APRI;C;" & lConto})
      Try
        frm.FRMRECLIE_ActivatedFirst(frm, EventArgs.Empty)
        frm.edAn_codpag.Focus()
        Application.DoEvents()
        Using z As New SceltaDaZoom("tb_codpaga", "9098")
          PremiTasto(frm.edAn_codpag, Keys.F5)
        End Using
        Assert.Equal("Pagamento 098", CStr(frm.lbXx_codpag.Text))
        ' The focus is back in the box after the zoom: its code is selected and typed over.
        Assert.True(CBool(frm.edAn_codpag.Focused))
        frm.edAn_codpag.SelectAll()
        Digita(frm.edAn_codpag, "9099")
        frm.edAn_indir.Focus()
        Application.DoEvents()
        frm.cmdSalva_Click(frm.cmdSalva, EventArgs.Empty)
        Assert.Contains("Codice pagamento 9099 inesistente", op.lstTesti)
        Assert.Equal(0, NTSCInt(oCld.OpenRecordsetPar("SELECT an_codpag FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, lConto).Rows(0)!an_codpag))
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabpaga WHERE tb_codpaga = 9098")
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub Salva_SenzaRagioneSociale_Rifiutato()
    Dim oCld As CLD__BASE = Db()
    Prepara(oCld)
    Dim host As Form = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMRECLIE, host)
      Try
        AddHandler DirectCast(frm.oCleClie, CLERECLIE).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        NuovoCliente(frm, 2)
        frm.cmdSalva_Click(frm.cmdSalva, EventArgs.Empty)
        Assert.Contains(lstMsg, Function(s) s.Contains("ragione sociale"))
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT an_conto FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, MASTRO * 10000 + 2).Rows.Count)
        frm.cmdRipristina_Click(Nothing, EventArgs.Empty)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub Nuovo_CodiceGiaInUso_Rifiutato()
    Dim oCld As CLD__BASE = Db()
    Prepara(oCld)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_descr1, an_codmast, an_tipo) VALUES ('DEMO', @p0, 'Esistente 098', @p1, 'C')", CLE__APP.DBTIPO.DBAZI, MASTRO * 10000 + 3, MASTRO)
    Dim host As Form = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMRECLIE, host)
      Try
        AddHandler DirectCast(frm.oCleClie, CLERECLIE).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        NuovoCliente(frm, 3)
        Assert.Contains(lstMsg, Function(s) s.Contains("esiste già"))
        ' shown once, by the window: the closed dialog no longer answers
        Assert.Single(op.lstTesti, Function(s) s.Contains("esiste già"))
        Assert.False(CBool(frm.pnTop.Visible))
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT an_descr1 FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, MASTRO * 10000 + 3)
        Assert.Equal("Esistente 098", NTSCStr(dtt.Rows(0)!an_descr1))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
  <Fact>
  Public Sub Strumenti_CalcolaCodiceFiscale_ESalva()
    Dim oCld As CLD__BASE = Db()
    Prepara(oCld)
    Dim lConto As Integer = MASTRO * 10000 + 4
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_descr1, an_codmast, an_tipo, an_privato, an_cognome, an_nome, an_sesso, an_datnasc, an_codcomn)" & _
                 " VALUES ('DEMO', @p0, 'Rossi Mario', @p1, 'C', 'S', 'Rossi', 'Mario', 'M', '1980-01-01', 'H501')", CLE__APP.DBTIPO.DBAZI, lConto, MASTRO)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMRECLIE, host, New CLE__CLDP With {.strParam = "APRI;C;" & lConto})
      Dim tmr As New Timer With {.Interval = 200}
      Try
        ' The window's first activation opens the account of the call parameters.
        frm.FRMRECLIE_ActivatedFirst(frm, EventArgs.Empty)
        Assert.Equal("Rossi", CStr(frm.edAn_cognome.Text).Trim)
        ' The tools menu (FRMRESTRU) opens while the pointer stays on its button; its
        ' "Calcola codice fiscale" runs the screen's cmdCalcolaCodFisc.
        Cursor.Position = frm.cmdStrumenti.PointToScreen(New Point(5, 5))
        Application.DoEvents()
        AddHandler tmr.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                 If TypeOf f Is FRMRESTRU AndAlso f.Visible Then
                                   tmr.Stop()
                                   Dim dlg As FRMRESTRU = DirectCast(f, FRMRESTRU)
                                   dlg.BUTTON_Click(dlg.cmdCalcolaCodFisc, EventArgs.Empty)
                                   Exit For
                                 End If
                               Next
                             End Sub
        tmr.Start()
        frm.cmdStrumenti_Click(frm.cmdStrumenti, EventArgs.Empty)
        Assert.Equal("RSSMRA80A01H501U", CStr(frm.edAn_codfis.Text))
        frm.cmdSalva_Click(frm.cmdSalva, EventArgs.Empty)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT an_codfis FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, lConto)
        Assert.Equal("RSSMRA80A01H501U", NTSCStr(dtt.Rows(0)!an_codfis))
      Finally
        tmr.Stop()
        tmr.Dispose()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
  <Fact>
  Public Sub AltriIndirizzi_NuovaDestinazione_Salvata()
    Dim oCld As CLD__BASE = Db()
    Prepara(oCld)
    Dim lConto As Integer = MASTRO * 10000 + 5
    oCld.ExecutePar("DELETE FROM destdiv WHERE codditt = 'DEMO' AND dd_conto = @p0", CLE__APP.DBTIPO.DBAZI, lConto)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_descr1, an_codmast, an_tipo, an_privato) VALUES ('DEMO', @p0, 'Negozio 098', @p1, 'C', 'N')", CLE__APP.DBTIPO.DBAZI, lConto, MASTRO)
    oCld.ExecutePar("INSERT INTO destdiv (codditt, dd_conto, dd_coddest, dd_nomdest) VALUES ('DEMO', @p0, 1, 'Sede')", CLE__APP.DBTIPO.DBAZI, lConto)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMRECLIE, host, New CLE__CLDP With {.strParam = "APRI;C;" & lConto})
      Dim tmr As New Timer With {.Interval = 200}
      Try
        frm.FRMRECLIE_ActivatedFirst(frm, EventArgs.Empty)
        ' "Altri indirizzi" of the tools menu: the dialog FRM__DESG adds the next address.
        AddHandler tmr.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                 If TypeOf f Is FRM__DESG AndAlso f.Visible Then
                                   tmr.Stop()
                                   Dim dlg As FRM__DESG = DirectCast(f, FRM__DESG)
                                   dlg.tlbNuovo_Click(dlg.tlbNuovo, EventArgs.Empty)
                                   DirectCast(dlg.dcDest.Current, DataRowView)("dd_nomdest") = "Magazzino 098"
                                   dlg.tlbEsci_Click(dlg.tlbEsci, EventArgs.Empty)
                                   Exit For
                                 End If
                               Next
                             End Sub
        tmr.Start()
        frm.cmdDestDiv()
        frm.cmdSalva_Click(frm.cmdSalva, EventArgs.Empty)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT dd_coddest, dd_nomdest FROM destdiv WHERE codditt = 'DEMO' AND dd_conto = @p0 ORDER BY dd_coddest", CLE__APP.DBTIPO.DBAZI, lConto)
        Assert.Equal(2, dtt.Rows.Count)
        Assert.Equal("Sede", NTSCStr(dtt.Rows(0)!dd_nomdest))
        Assert.Equal(2, NTSCInt(dtt.Rows(1)!dd_coddest))
        Assert.Equal("Magazzino 098", NTSCStr(dtt.Rows(1)!dd_nomdest))
      Finally
        tmr.Stop()
        tmr.Dispose()
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM destdiv WHERE codditt = 'DEMO' AND dd_conto = @p0", CLE__APP.DBTIPO.DBAZI, lConto)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>In the dialog FRMRENUOV a code equal to the chart's multiplier (10000, the next ledger's first account) is refused.</summary>
  <Fact>
  Public Sub Nuovo_CodiceUgualeAlMoltiplicatore_Rifiutato()
    Dim oCld As CLD__BASE = Db()
    Prepara(oCld)
    Dim host As Form = Nothing
    Dim bOk As Boolean = True
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMRECLIE, host)
      Dim tmr As New Timer With {.Interval = 200}
      AddHandler tmr.Tick, Sub()
                             Dim dlg As FRMRENUOV = Application.OpenForms.OfType(Of FRMRENUOV).FirstOrDefault(Function(f) f.Visible)
                             If dlg Is Nothing Then Return
                             tmr.Stop()
                             dlg.opAn_privatoN.Checked = True
                             dlg.edMastro.Text = MASTRO.ToString
                             dlg.edMastro_Leave(dlg.edMastro, EventArgs.Empty)
                             dlg.edProgr.Text = "10000"
                             dlg.cmdOk_Click(dlg.cmdOk, EventArgs.Empty)
                             bOk = dlg.bOk
                             If Not bOk Then dlg.cmdAnnulla.PerformClick()
                           End Sub
      Try
        tmr.Start()
        frm.cmdNuovo_Click(frm.cmdNuovo, EventArgs.Empty)
        Assert.False(bOk)
        Assert.Contains(op.lstTesti, Function(s) s.Contains("lunghezza superiore"))
      Finally
        tmr.Dispose()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
