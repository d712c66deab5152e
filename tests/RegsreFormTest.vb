Imports System.IO
Imports Xunit

''' <summary>
''' 201: the point of sale FRMREGSRE (BNREGSRE) on CLEREGSRE (455) and CLDREGSRE (456). Its module
''' is not in the demo licence, so it opens behind CLE__APP.CanExecute as RunChild does next
''' (ApriDietroLicenza), on a cash point made for this computer with an opening of the register.
''' The window is reached late bound, as RunChild reaches it.
''' </summary>
Public Class RegsreFormTest
  Friend Const ART As String = "Z201ART"
  Friend Const IVA As Integer = 9201
  Private Const REPARTO As Integer = 9201
  ''' <summary>The generic customer of the register, its bill type (with causal and warehouse) and payment.</summary>
  Friend Const CLIENTE As Integer = 92019001
  Private Const TIPOBF As Integer = 9201
  Friend Const PAGA As Integer = 9201
  Private Const TESSERA As Integer = 9201

  Friend Function PuntoCassa() As String
    Return Environment.MachineName.ToUpper
  End Function

  Friend Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    Dim strPc As String = PuntoCassa()
    oCld.ExecutePar("INSERT INTO tabrepc (codditt, tb_codrepc, tb_codrere, tb_desrepc, tb_nomepc) VALUES (@p0, @p1, @p2, 'Cassa 201', @p1)", CLE__APP.DBTIPO.DBAZI, Ditta, strPc, REPARTO)
    oCld.ExecutePar("INSERT INTO tabrere (codditt, tb_codrere, tb_codstab, tb_desrere) VALUES (@p0, @p1, 0, 'Reparto 201')", CLE__APP.DBTIPO.DBAZI, Ditta, REPARTO)
    For Each kv As KeyValuePair(Of String, Integer) In {New KeyValuePair(Of String, Integer)("RetailDefTipobf", TIPOBF), New KeyValuePair(Of String, Integer)("RetailDefPagaAziende", 1), _
                                                         New KeyValuePair(Of String, Integer)("RetailDefPaga", PAGA), New KeyValuePair(Of String, Integer)("RetailClieGenerico", CLIENTE), _
                                                         New KeyValuePair(Of String, Integer)("RetailDefMagaz", TIPOBF)}
      oCld.ExecutePar("INSERT INTO repers (codditt, re_tipo, re_opnome, re_valnum) VALUES (@p0, @p1, @p2, @p3)", CLE__APP.DBTIPO.DBAZI, Ditta, kv.Key, Operatore, kv.Value)
    Next
    oCld.ExecutePar("INSERT INTO repers (codditt, re_tipo, re_opnome, re_valstr) VALUES (@p0, 'RetailDocAbilitati', @p1, 'C')", CLE__APP.DBTIPO.DBAZI, Ditta, Operatore)
    oCld.ExecutePar("INSERT INTO anaditac (codditt, ac_flgiobol) SELECT @p0, 'N' WHERE NOT EXISTS (SELECT 1 FROM anaditac WHERE codditt = @p0)", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES (@p0, @p1, 'C', 'Cliente banco 201')", CLE__APP.DBTIPO.DBAZI, Ditta, CLIENTE)
    oCld.ExecutePar("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, @p1, 'Negozio 201')", CLE__APP.DBTIPO.DBAZI, Ditta, TIPOBF)
    oCld.ExecutePar("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, @p1, 'Vendita banco 201', -1, 1, 0, 0, 0, 'N', 'V')", CLE__APP.DBTIPO.DBAZI, Ditta, TIPOBF)
    oCld.ExecutePar("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, @p1, 'Banco 201', @p1, @p1)", CLE__APP.DBTIPO.DBAZI, Ditta, TIPOBF)
    oCld.ExecutePar("INSERT INTO tabpaga (tb_codpaga, tb_despaga, tb_tippaga, tb_numrate, tb_gioiniz, tb_gioperi) VALUES (@p0, 'Contanti 201', 1, 1, 0, 0)", CLE__APP.DBTIPO.DBAZI, PAGA)
    oCld.ExecutePar("INSERT INTO movcassa (codditt, mc_progr, mc_causale, mc_codrepc, mc_datmov, mc_idchiusura, mc_importo) VALUES (@p0, 920101, 'V', @p1, @p2, 0, 100)", CLE__APP.DBTIPO.DBAZI, Ditta, strPc, Date.Today)
    oCld.ExecutePar("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_aliq) VALUES (@p0, 'IVA 201', 22)", CLE__APP.DBTIPO.DBAZI, IVA)
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_controp) VALUES (@p0, @p1, 'Articolo 201', 'PZ', @p2, 'N', 92010002)", CLE__APP.DBTIPO.DBAZI, Ditta, ART, IVA)
    oCld.ExecutePar("INSERT INTO listini (codditt, lc_codart, lc_listino, lc_prezzo, lc_conto) VALUES (@p0, @p1, 1, 10, 0)", CLE__APP.DBTIPO.DBAZI, Ditta, ART)
    Return oCld
  End Function

  Friend Sub Pulisci(ByVal oCld As CLD__BASE)
    Dim strPc As String = PuntoCassa()
    oCld.ExecutePar("DELETE FROM movcom WHERE codditt = @p0 AND mc_codart = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ART)
    oCld.ExecutePar("DELETE FROM testcom WHERE codditt = @p0 AND tc_codrepc = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, strPc)
    oCld.ExecutePar("DELETE FROM movmag WHERE codditt = @p0 AND mm_codart = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ART)
    oCld.ExecutePar("DELETE FROM testmag WHERE codditt = @p0 AND tm_codrepc = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, strPc)
    oCld.ExecutePar("DELETE FROM movcassa WHERE codditt = @p0 AND mc_codrepc = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, strPc)
    oCld.ExecutePar("DELETE FROM tabrepc WHERE codditt = @p0 AND tb_codrepc = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, strPc)
    oCld.ExecutePar("DELETE FROM tabrere WHERE codditt = @p0 AND tb_codrere = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, REPARTO)
    oCld.ExecutePar("DELETE FROM repers WHERE codditt = @p0 AND re_opnome = @p1 AND re_tipo IN ('RetailDocAbilitati', 'RetailDefTipobf', 'RetailDefPagaAziende', 'RetailDefPaga', 'RetailClieGenerico', 'RetailDefMagaz')", CLE__APP.DBTIPO.DBAZI, Ditta, Operatore)
    oCld.ExecutePar("DELETE FROM testmag WHERE codditt = @p0 AND tm_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, CLIENTE)
    oCld.ExecutePar("DELETE FROM artpro WHERE codditt = @p0 AND ap_codart = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ART)
    oCld.ExecutePar("DELETE FROM movpunti WHERE codditt = @p0 AND mp_codtes = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, TESSERA)
    oCld.ExecutePar("DELETE FROM refites WHERE codditt = @p0 AND ret_codtes = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, TESSERA)
    oCld.ExecutePar("DELETE FROM tabrepr WHERE codditt = @p0 AND tb_codrepr IN (9201, 9202)", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, CLIENTE)
    oCld.ExecutePar("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, TIPOBF)
    oCld.ExecutePar("DELETE FROM tabcaum WHERE tb_codcaum = @p0", CLE__APP.DBTIPO.DBAZI, TIPOBF)
    oCld.ExecutePar("DELETE FROM tabtpbf WHERE codditt = @p0 AND tb_codtpbf = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, TIPOBF)
    oCld.ExecutePar("DELETE FROM tabpaga WHERE tb_codpaga = @p0", CLE__APP.DBTIPO.DBAZI, PAGA)
    oCld.ExecutePar("DELETE FROM listini WHERE codditt = @p0 AND lc_codart = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ART)
    oCld.ExecutePar("DELETE FROM artico WHERE codditt = @p0 AND ar_codart = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ART)
    oCld.ExecutePar("DELETE FROM tabciva WHERE tb_codciva = @p0", CLE__APP.DBTIPO.DBAZI, IVA)
  End Sub

  Private Function NuovaFinestra() As Object
    Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BNREGSRE.dll"))
    Return Activator.CreateInstance(asm.GetType("SytaVan.FRMREGSRE", True))
  End Function

  ''' <summary>Opens the register for this computer; lstMsg gets the entity's messages from then on.</summary>
  Friend Function Apri(ByRef host As Form, ByVal lstMsg As List(Of String)) As Object
    Dim frm As Object = ApriDietroLicenza(NuovaFinestra(), host)
    For i As Integer = 1 To 10 : Application.DoEvents() : Next
    AddHandler DirectCast(frm.oCleGsre, CLEREGSRE).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Return frm
  End Function

  ''' <summary>Sospendi, "Salva e stampa": the order (3 pieces at 10 + 22% VAT) goes to TESTCOM/MOVCOM and its print (BSREGSRE.rpt) lists the line.</summary>
  <Fact>
  Public Sub SalvaEStampa_ComandaInTestcomEMovcomEStampata()
    Dim oCld As CLD__BASE = Dati()
    Dim strRpt As String = NuovaApp().RptDir
    Directory.CreateDirectory(strRpt)
    File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSREGSRE.rpt"), Path.Combine(strRpt, "BSREGSRE.rpt"), True)
    Dim strPrint As String = Path.Combine(strRpt, "Print")
    If Directory.Exists(strPrint) Then Directory.Delete(strPrint, True)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde, tmr As New Timer
      ' The order's save dialog (FRMRESTCO): "Salva e stampa".
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If f.GetType.Name = "FRMRESTCO" Then CallByName(f, "cmdStampa", CallType.Get).PerformClick() : Exit For
                             Next
                           End Sub
      tmr.Interval = 100
      tmr.Start()
      Try
        frm = Apri(host, New List(Of String))
        Assert.Equal(PuntoCassa(), NTSCStr(frm.oCleGsre.dttPC.Rows(0)!tb_codrepc))
        Dim lNumCom As Integer = NTSCInt(frm.dsGsre.Tables("TESTA").Rows(0)!et_numcom)
        frm.AggiungiArticolo(ART, 3D)
        Assert.Equal(36.6D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
        frm.cmdSospendi.PerformClick()
        Application.DoEvents()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tc_totdoc, mc_codart, mc_quant FROM testcom INNER JOIN movcom ON movcom.codditt = testcom.codditt AND movcom.mc_numcom = testcom.tc_numcom" & _
                                                     " WHERE testcom.codditt = @p0 AND testcom.tc_numcom = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, lNumCom)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(ART, NTSCStr(dtt.Rows(0)!mc_codart))
        Assert.Equal(3D, NTSCDec(dtt.Rows(0)!mc_quant))
        Assert.Equal(36.6D, NTSCDec(dtt.Rows(0)!tc_totdoc))
        ' The register goes on with a new order; the saved one was printed.
        Assert.Equal(0, frm.dsGsre.Tables("CORPO").Rows.Count)
        Dim files() As String = Directory.GetFiles(strPrint)
        Assert.Single(files)
        Assert.Contains(ART, File.ReadAllText(files(0)))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The quick sale (a configured button: document C, cash): the order becomes a document through the documents entity, numbered by the numbering of documents, moving the stock, and its payment a cash movement.</summary>
  <Fact>
  Public Sub GeneraDocumento_VenditaInTestmagEMovcassa()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(host, lstMsg)
        frm.AggiungiArticolo(ART, 2D)
        Dim oNuma As New CLD__BASE
        oNuma.Init(NuovaApp())
        Dim lNum As Integer = oNuma.LegNuma(Ditta, "C", "", Date.Today.Year, True)
        frm.GeneraDocumento("C", TIPOBF, PAGA)
        Application.DoEvents()
        ' Without an activation key the documents entity refuses the sale's new document (the licence's
        ' expiry check); behind it (as CrgsofTest saves) its data class writes it and the sale goes on.
        Dim oBoll As CLEVEBOLL = frm.oCleGsre.oCleBoll
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT tm_numdoc FROM testmag WHERE codditt = @p0 AND tm_conto = @p1 AND tm_tipork = 'C'", CLE__APP.DBTIPO.DBAZI, Ditta, CLIENTE).Rows.Count)
        Assert.True(oBoll.oCldBoll.SalvaDocumento(oBoll.dsShared, "N", False, False, False))
        Assert.True(frm.oCleGsre.DocumentoScritto(False))
        ' Numbered by the documents' numbering, which moves on; the article's stock goes down.
        Assert.True(lNum + 1 = oNuma.LegNuma(Ditta, "C", "", Date.Today.Year, True), String.Join(" | ", lstMsg.Concat(op.lstRisposte)))
        Assert.Equal(-2D, NTSCDec(oCld.OpenRecordsetPar("SELECT SUM(ap_esist) AS e FROM artpro WHERE codditt = @p0 AND ap_codart = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ART).Rows(0)!e))
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tm_numdoc, tm_totdoc, mm_codart, mm_quant, mm_valore FROM testmag INNER JOIN movmag ON movmag.codditt = testmag.codditt AND movmag.mm_tipork = testmag.tm_tipork" & _
                                                     " AND movmag.mm_anno = testmag.tm_anno AND movmag.mm_serie = testmag.tm_serie AND movmag.mm_numdoc = testmag.tm_numdoc" & _
                                                     " WHERE testmag.codditt = @p0 AND testmag.tm_conto = @p1 AND testmag.tm_tipork = 'C'", CLE__APP.DBTIPO.DBAZI, Ditta, CLIENTE)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(lNum, NTSCInt(dtt.Rows(0)!tm_numdoc))
        Assert.Equal(2D, NTSCDec(dtt.Rows(0)!mm_quant))
        Assert.Equal(20D, NTSCDec(dtt.Rows(0)!mm_valore))
        Assert.Equal(24.4D, NTSCDec(dtt.Rows(0)!tm_totdoc))
        Dim dttCassa As DataTable = oCld.OpenRecordsetPar("SELECT mc_importo FROM movcassa WHERE codditt = @p0 AND mc_codrepc = @p1 AND mc_causale = 'A'", CLE__APP.DBTIPO.DBAZI, Ditta, PuntoCassa())
        Assert.Equal(1, dttCassa.Rows.Count)
        Assert.Equal(24.4D, NTSCDec(dttCassa.Rows(0)!mc_importo))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>An article code that no article has: the entity says so and the order gets no line.</summary>
  <Fact>
  Public Sub AggiungiArticolo_Inesistente_NessunaRiga()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(host, lstMsg)
        frm.AggiungiArticolo("Z201NONCE", 1D)
        Assert.Contains(lstMsg, Function(s) s.Contains("Z201NONCE") AndAlso s.Contains("inesistente"))
        Assert.Equal(0, frm.dsGsre.Tables("CORPO").Rows.Count)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A computer that is no cash point: the register says so and closes.</summary>
  <Fact>
  Public Sub Apertura_PcNonPuntoCassa_SiChiude()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("DELETE FROM tabrepc WHERE codditt = @p0 AND tb_codrepc = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, PuntoCassa())
    Dim lstMsg As New List(Of String)
    Dim host As New Form
    Using op As New OperatoreCheRisponde
      Try
        Dim oApp As CLE__APP = NuovaApp()
        oApp.Batch = False
        Dim oMenu As New CLE__MENU
        oMenu.Init(oApp)
        Dim frm As Object = NuovaFinestra()
        Assert.True(frm.Init(oMenu, Nothing, Ditta))
        AddHandler DirectCast(frm.oCleGsre, CLEREGSRE).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Dim pn As New Panel With {.Dock = DockStyle.Fill}
        host.Controls.Add(pn)
        host.Show()
        frm.TopLevel = False
        frm.Dock = DockStyle.Fill
        pn.Controls.Add(frm)
        Try
          frm.Show()
        Catch ex As ObjectDisposedException
          ' The window closed itself while it opened.
        End Try
        Application.DoEvents()
        Assert.True(frm.IsDisposed)
        Assert.Contains(lstMsg, Function(s) s.Contains(PuntoCassa()) AndAlso s.Contains("punto cassa"))
      Finally
        host.Close()
        host.Dispose()
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The tools menu (FRMRESTRU, one window with the customer card's): the point of sale's button chosen runs the register's method of its name.</summary>
  <Fact>
  Public Sub Strumenti_PulsanteDellaCassa_EseguitoDallaCassa()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 200}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If TypeOf f Is FRMRESTRU AndAlso f.Visible Then
                                 tmr.Stop()
                                 Dim dlg As FRMRESTRU = DirectCast(f, FRMRESTRU)
                                 dlg.BUTTON_Click(dlg.cmdLottiAperti, EventArgs.Empty)
                                 Exit For
                               End If
                             Next
                           End Sub
      Try
        frm = Apri(host, New List(Of String))
        Cursor.Position = frm.cmdStrumenti.PointToScreen(New Point(5, 5))
        Application.DoEvents()
        tmr.Start()
        frm.cmdStrumenti_Click(frm.cmdStrumenti, EventArgs.Empty)
        ' "Lotti aperti" on an order with no line: the register asks for the article first.
        Assert.Single(op.lstRisposte)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Runs ApriTotali with fai doing the operator's part in each window that opens (by its class name); the windows seen, in order.</summary>
  Friend Function Totali(ByVal frm As Object, ByVal fai As Action(Of Form)) As List(Of String)
    Dim lstViste As New List(Of String)
    Dim setFatte As New HashSet(Of Form)
    Using tmr As New Timer With {.Interval = 150}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               ' The totals are the operator's once their loading has shown the tabs (an error box while loading lets the timer in before).
                               If f.Visible AndAlso Not setFatte.Contains(f) AndAlso f.GetType.Name Like "FRM*" AndAlso f.GetType.Name <> "FRMREGSRE" AndAlso
                                  (f.GetType.Name <> "FRMRETOTA" OrElse CBool(CObj(f).tcPaga.Visible)) Then
                                 setFatte.Add(f)
                                 lstViste.Add(f.GetType.Name)
                                 Dim fr As Form = f
                                 f.BeginInvoke(Sub() fai(fr))
                                 Exit For
                               End If
                             Next
                           End Sub
      tmr.Start()
      frm.ApriTotali(0)
    End Using
    Return lstViste
  End Function

  ''' <summary>
  ''' A sale confirmed in the totals (FRMRETOTA's Conferma, paid in cash) on a till that issues receipts
  ''' (RetailDocAbilitati "C"): the receipt's type is offered and taken, and the documents entity refuses the new
  ''' document by the licence's expiry check (no key here); the totals stay open for the operator, who closes
  ''' them, and the order keeps its line.
  ''' </summary>
  <Fact>
  Public Sub Conferma_Corrispettivo_RifiutatoDallaScadenzaDellaLicenza()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(host, lstMsg)
        frm.AggiungiArticolo(ART, 1D)
        Dim bCorrispettivo As Boolean = False, bAperta As Boolean = False
        Totali(frm, Sub(f As Form)
                      If f.GetType.Name <> "FRMRETOTA" Then Return
                      Dim t As Object = f
                      bCorrispettivo = CBool(t.opCorrispettivo.Visible) AndAlso CBool(t.opCorrispettivo.Checked)
                      Conferma(f, PAGA)
                      bAperta = f.Visible
                      f.Close()
                    End Sub)
        Assert.True(bCorrispettivo)
        Assert.Contains(lstMsg, Function(x) x.Contains("La data del documento, che si cerca di salvare"))
        Assert.True(bAperta)
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT tm_numdoc FROM testmag WHERE codditt = @p0 AND tm_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, CLIENTE).Rows.Count)
        Assert.Equal(1, frm.dsGsre.Tables("CORPO").Rows.Count)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The totals confirmed with the whole amount paid with payment code nPaga, nothing printed.</summary>
  Private Sub Conferma(ByVal f As Object, ByVal nPaga As Integer)
    Dim drE As DataRow = f.oCleGsre.dttEt.Rows(0)
    drE!et_codpaga = nPaga
    drE!et_pagato = drE!xx_dapagare
    f.oCleGsre.CalcolaTotali()
    f.ckPrnScontrino.Checked = False
    f.ckPrnDoc.Checked = False
    f.ckPrnScreen.Checked = False
    f.edOperat.Text = Operatore
    f.cmdConferma_Click(f.cmdConferma, EventArgs.Empty)
  End Sub

  ''' <summary>An article typed at the till (its detail, FRMREARTI, confirmed) gets its description and price; an unknown code is refused and leaves no line.</summary>
  <Fact>
  Public Sub ArticoloDigitato_DescrizionePrezzo_CodiceIgnotoRifiutato()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde, dett As Timer = RegsreCassaTest.Quando("FRMREARTI", Sub(d) d.cmdConferma.PerformClick(), True)
      Try
        frm = Apri(host, lstMsg)
        frm.edCodart.Text = ART
        frm.edCodart_Validated(frm.edCodart, EventArgs.Empty)
        Dim drC() As DataRow = frm.dsGsre.Tables("CORPO").Select("ec_codart <> ''")
        Assert.Single(drC)
        Assert.Equal("Articolo 201", NTSCStr(drC(0)!ec_descr))
        Assert.Equal(1D, NTSCDec(drC(0)!ec_quant))
        Assert.Equal(12.2D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
        frm.edCodart.Text = "R7NONE"
        frm.edCodart_Validated(frm.edCodart, EventArgs.Empty)
        Assert.Contains(lstMsg, Function(s) s.Contains("R7NONE") AndAlso s.Contains("inesistente"))
        Assert.Equal(1, frm.dsGsre.Tables("CORPO").Select("").Length)
        Assert.Equal(12.2D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A second article typed at the till is the focused row (the grid counts its new-item row in RowCount), so what is typed next goes to it.</summary>
  <Fact>
  Public Sub ArticoloDigitato_DueVolte_FuocoSullaSecondaRiga()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde, dett As Timer = RegsreCassaTest.Quando("FRMREARTI", Sub(d) d.cmdConferma.PerformClick(), True)
      Try
        frm = Apri(host, New List(Of String))
        For i As Integer = 1 To 2
          frm.edCodart.Text = ART
          frm.edCodart_Validated(frm.edCodart, EventArgs.Empty)
        Next
        Assert.Equal(2, frm.dsGsre.Tables("CORPO").Rows.Count)
        Assert.Equal(1, CInt(frm.grvRighe.FocusedRowHandle))
        Assert.Same(frm.dsGsre.Tables("CORPO").Rows(1), frm.grvRighe.NTSGetCurrentDataRow)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The sale's windows: the total adjusted (FRMVERTTD) to 20, the VAT summary of the totals
  ''' (FRMRECAST) with the article's VAT.
  ''' </summary>
  <Fact>
  Public Sub Finestre_RettificaECastelletti()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim nIvaCastelletto As Integer = -1
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(host, New List(Of String))
        frm.AggiungiArticolo(ART, 2D)
        Using tmr As New Timer With {.Interval = 150}
          AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                   If TypeOf f Is FRMVERTTD AndAlso f.Visible Then
                                     tmr.Stop()
                                     Dim w As FRMVERTTD = DirectCast(f, FRMVERTTD)
                                     w.edDiventi.Text = "20"
                                     w.cmdOk.PerformClick()
                                     Exit For
                                   End If
                                 Next
                               End Sub
          tmr.Start()
          frm.cmdRettifica()
        End Using
        Assert.Equal(20D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!et_totdoc))
        Dim lst As List(Of String) = Totali(frm, Sub(f As Form)
                                                   Select Case f.GetType.Name
                                                     Case "FRMRETOTA"
                                                       CallByName(f, "cmdCastelletti_Click", CallType.Method, Nothing, EventArgs.Empty)
                                                       f.DialogResult = DialogResult.Cancel
                                                     Case "FRMRECAST"
                                                       nIvaCastelletto = NTSCInt(CallByName(f, "ds", CallType.Get).Tables("IVA").Rows(0)!xx_codiva)
                                                       CallByName(f, "cmdOk_Click", CallType.Method, Nothing, EventArgs.Empty)
                                                   End Select
                                                 End Sub)
        Assert.Equal({"FRMRETOTA", "FRMRECAST"}, lst.ToArray)
        Assert.Equal(IVA, nIvaCastelletto)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The card payment through the cash point's terminal (its stand-in answers the amount asked):
  ''' paid with the terminal's debit code, the terminal accepts it; with the terminal off, the
  ''' payment is refused with the terminal's message; a cash payment asks the terminal nothing.
  ''' </summary>
  <Fact>
  Public Sub PagamentoCarta_TerminaleRispondeONonRisponde()
    Dim oCld As CLD__BASE = Dati()
    Dim strDir As String = Path.Combine(Path.GetTempPath, "sytavan")
    Directory.CreateDirectory(strDir)
    Dim strIn As String = Path.Combine(strDir, "pos9201.in"), strOut As String = Path.Combine(strDir, "pos9201.out")
    File.Delete(strIn) : File.Delete(strOut)
    oCld.ExecutePar("DELETE FROM tabcpos WHERE codditt = @p0 AND tb_codcpos = 9201", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("INSERT INTO tabcpos (codditt, tb_codcpos, tb_descpos, tb_filein, tb_fileout, tb_timeout, tb_bloccapaga, tb_cfgnum1, tb_cfgnum2) VALUES (@p0, 9201, 'POS 201', @p1, @p2, 1, 'S', 9211, 9212)", _
                    CLE__APP.DBTIPO.DBAZI, Ditta, strIn, strOut)
    oCld.ExecutePar("UPDATE tabrepc SET tb_codcpos = 9201 WHERE codditt = @p0 AND tb_codrepc = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, PuntoCassa())
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(host, lstMsg)
        frm.AggiungiArticolo(ART, 1D)
        Dim drE As DataRow = frm.oCleGsre.dttEt.Rows(0)
        drE!et_codpaga = 9211
        drE!et_pagato = drE!xx_dapagare
        Using pos As New TerminalePOS.Terminale(strIn, strOut)
          pos.Avvia()
          Assert.True(frm.oCleGsre.RichiestaPagamentoPOS(), String.Join(" | ", lstMsg))
        End Using
        Assert.DoesNotContain(lstMsg, Function(s) s.Contains("POS"))
        ' The terminal off: no answer within its timeout.
        Assert.False(frm.oCleGsre.RichiestaPagamentoPOS())
        Assert.Contains(lstMsg, Function(s) s.Contains("non ha risposto"))
        Assert.Equal("POS_PAGAME,A1220,P1", File.ReadAllText(strIn))
        ' A cash payment asks nothing of the terminal.
        drE!et_codpaga = PAGA
        Assert.True(frm.oCleGsre.RichiestaPagamentoPOS())
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM tabcpos WHERE codditt = @p0 AND tb_codcpos = 9201", CLE__APP.DBTIPO.DBAZI, Ditta)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A discount promotion on the article and a points promotion linked to the card's type (a point
  ''' every 10.00): the line takes the discount, and the sale completed gives the card its points.
  ''' </summary>
  <Fact>
  Public Sub Promozioni_ScontoEPuntiDellaTessera()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("DELETE FROM tabrett WHERE codditt = @p0 AND tb_codrett = 9201", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("DELETE FROM relinkpt WHERE codditt = @p0 AND rel_codrett = 9201", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("INSERT INTO tabrett (codditt, tb_codrett, tb_desrett, tb_sologpv) VALUES (@p0, 9201, 'Fedelta 201', 'S')", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("INSERT INTO refites (codditt, ret_codtes, ret_codrett, ret_conto) VALUES (@p0, @p1, 9201, @p2)", CLE__APP.DBTIPO.DBAZI, Ditta, TESSERA, CLIENTE)
    oCld.ExecutePar("INSERT INTO tabrepr (codditt, tb_codrepr, tb_desrepr, tb_tipopr, tb_codart, tb_scont1) VALUES (@p0, 9201, 'Sconto 201', 'S', @p1, 10)", CLE__APP.DBTIPO.DBAZI, Ditta, ART)
    oCld.ExecutePar("INSERT INTO tabrepr (codditt, tb_codrepr, tb_desrepr, tb_tipopr, tb_fltutti, tb_ptiacc, tb_valric) VALUES (@p0, 9202, 'Punti 201', 'V', 'S', 1, 10)", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("INSERT INTO relinkpt (codditt, rel_codrett, rel_codrepr, rel_abilitato, rel_prior, rel_interrompi) VALUES (@p0, 9201, 9202, 'S', 1, 'N')", CLE__APP.DBTIPO.DBAZI, Ditta)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(host, New List(Of String))
        frm.oCleGsre.lTessera = TESSERA
        frm.AggiungiArticolo(ART, 2D)
        Dim drC As DataRow = frm.dsGsre.Tables("CORPO").Rows(0)
        Assert.Equal(10D, NTSCDec(drC!ec_scont1))
        Assert.Equal("9201", NTSCStr(drC!ec_codrepr1))
        Assert.Equal(21.96D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
        frm.GeneraDocumento("C", TIPOBF, PAGA)
        ' Without an activation key the documents entity refuses the sale's new document (the licence's
        ' expiry check); behind it (as CrgsofTest saves) its data class writes it and the sale goes on.
        Dim oBoll As CLEVEBOLL = frm.oCleGsre.oCleBoll
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT tm_numdoc FROM testmag WHERE codditt = @p0 AND tm_conto = @p1 AND tm_tipork = 'C'", CLE__APP.DBTIPO.DBAZI, Ditta, CLIENTE).Rows.Count)
        Assert.True(oBoll.oCldBoll.SalvaDocumento(oBoll.dsShared, "N", False, False, False))
        Assert.True(frm.oCleGsre.DocumentoScritto(False))
        Assert.Equal(2D, NTSCDec(oCld.OpenRecordsetPar("SELECT SUM(mp_punti) AS p FROM movpunti WHERE codditt = @p0 AND mp_codtes = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, TESSERA).Rows(0)!p))
        frm.oCleGsre.AggiornaPuntiEPremi(TESSERA)
        Assert.Equal(2D, NTSCDec(frm.oCleGsre.dttClie.Rows(0)!xx_punti))
        ' Without the card the points promotion of its type doesn't hold.
        frm.oCleGsre.lTessera = 0
        frm.oCleGsre.CaricaPromozioni()
        Assert.Equal(0D, NTSCDec(frm.oCleGsre.CalcolaPuntiDocumento()))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM relinkpt WHERE codditt = @p0 AND rel_codrett = 9201", CLE__APP.DBTIPO.DBAZI, Ditta)
        oCld.ExecutePar("DELETE FROM tabrett WHERE codditt = @p0 AND tb_codrett = 9201", CLE__APP.DBTIPO.DBAZI, Ditta)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The instalments of the sale (FRMRETOTA's Scadenze) from its payment terms: two, one and two months on, confirmed in the instalments window.</summary>
  <Fact>
  Public Sub Scadenze_DalCodicePagamento()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("DELETE FROM tabpaga WHERE tb_codpaga = 9202", CLE__APP.DBTIPO.DBAZI)
    oCld.ExecutePar("INSERT INTO tabpaga (tb_codpaga, tb_despaga, tb_tippaga, tb_numrate, tb_gioiniz, tb_gioperi, tb_decpaga) VALUES (9202, 'Due rate 201', 1, 2, 30, 30, 1)", CLE__APP.DBTIPO.DBAZI)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim aRate(8) As Decimal, dtPrima As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(host, New List(Of String))
        frm.AggiungiArticolo(ART, 2D)
        Totali(frm, Sub(f As Form)
                      Select Case f.GetType.Name
                        Case "FRMRETOTA"
                          Dim drE As DataRow = CallByName(f, "oCleGsre", CallType.Get).dttEt.Rows(0)
                          drE!et_codpaga = 9202
                          CallByName(f, "cmdScadenze_Click", CallType.Method, Nothing, EventArgs.Empty)
                          For i As Integer = 1 To 8
                            aRate(i) = NTSCDec(drE("et_impsca_" & i))
                          Next
                          dtPrima = drE!et_datsca_1
                          f.DialogResult = DialogResult.Cancel
                        Case "FRMREDTSC"
                          CallByName(f, "cmdOk_Click", CallType.Method, Nothing, EventArgs.Empty)
                      End Select
                    End Sub)
        Assert.Equal({0D, 12.2D, 12.2D, 0D, 0D, 0D, 0D, 0D, 0D}, aRate)
        Assert.Equal(Date.Today.AddMonths(1), NTSCDate(dtPrima))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM tabpaga WHERE tb_codpaga = 9202", CLE__APP.DBTIPO.DBAZI)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
