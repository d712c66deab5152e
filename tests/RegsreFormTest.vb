Imports System.IO
Imports Xunit

''' <summary>
''' 201: the point of sale FRMREGSRE (BNREGSRE) on CLEREGSRE (455) and CLDREGSRE (456). Its module
''' is not in the demo licence, so it opens behind CLE__APP.CanExecute as RunChild does next
''' (ApriDietroLicenza), on a cash point made for this computer with an opening of the register.
''' The window is reached late bound, as RunChild reaches it.
''' </summary>
Public Class RegsreFormTest
  Private Const ART As String = "Z201ART"
  Private Const IVA As Integer = 9201
  Private Const REPARTO As Integer = 9201

  Private Function PuntoCassa() As String
    Return Environment.MachineName.ToUpper
  End Function

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    Dim strPc As String = PuntoCassa()
    oCld.ExecutePar("INSERT INTO tabrepc (codditt, tb_codrepc, tb_codrere, tb_desrepc, tb_nomepc) VALUES (@p0, @p1, @p2, 'Cassa 201', @p1)", CLE__APP.DBTIPO.DBAZI, Ditta, strPc, REPARTO)
    oCld.ExecutePar("INSERT INTO tabrere (codditt, tb_codrere, tb_codstab, tb_desrere) VALUES (@p0, @p1, 0, 'Reparto 201')", CLE__APP.DBTIPO.DBAZI, Ditta, REPARTO)
    For Each strPers As String In {"RetailDefTipobf", "RetailDefPagaAziende", "RetailDefPaga"}
      oCld.ExecutePar("INSERT INTO repers (codditt, re_tipo, re_opnome, re_valnum) VALUES (@p0, @p1, @p2, 1)", CLE__APP.DBTIPO.DBAZI, Ditta, strPers, Operatore)
    Next
    oCld.ExecutePar("INSERT INTO movcassa (codditt, mc_progr, mc_causale, mc_codrepc, mc_datmov, mc_idchiusura, mc_importo) VALUES (@p0, 920101, 'V', @p1, @p2, 0, 100)", CLE__APP.DBTIPO.DBAZI, Ditta, strPc, Date.Today)
    oCld.ExecutePar("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_aliq, codditt) VALUES (@p0, 'IVA 201', 22, @p1)", CLE__APP.DBTIPO.DBAZI, IVA, Ditta)
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva) VALUES (@p0, @p1, 'Articolo 201', 'PZ', @p2)", CLE__APP.DBTIPO.DBAZI, Ditta, ART, IVA)
    oCld.ExecutePar("INSERT INTO listini (codditt, lc_codart, lc_listino, lc_prezzo, lc_conto) VALUES (@p0, @p1, 1, 10, 0)", CLE__APP.DBTIPO.DBAZI, Ditta, ART)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    Dim strPc As String = PuntoCassa()
    oCld.ExecutePar("DELETE FROM movcom WHERE codditt = @p0 AND mc_codart = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ART)
    oCld.ExecutePar("DELETE FROM testcom WHERE codditt = @p0 AND tc_codrepc = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, strPc)
    oCld.ExecutePar("DELETE FROM movmag WHERE codditt = @p0 AND mm_codart = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ART)
    oCld.ExecutePar("DELETE FROM testmag WHERE codditt = @p0 AND tm_codrepc = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, strPc)
    oCld.ExecutePar("DELETE FROM movcassa WHERE codditt = @p0 AND mc_codrepc = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, strPc)
    oCld.ExecutePar("DELETE FROM tabrepc WHERE codditt = @p0 AND tb_codrepc = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, strPc)
    oCld.ExecutePar("DELETE FROM tabrere WHERE codditt = @p0 AND tb_codrere = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, REPARTO)
    oCld.ExecutePar("DELETE FROM repers WHERE codditt = @p0 AND re_opnome = @p1 AND re_tipo IN ('RetailDefTipobf', 'RetailDefPagaAziende', 'RetailDefPaga')", CLE__APP.DBTIPO.DBAZI, Ditta, Operatore)
    oCld.ExecutePar("DELETE FROM listini WHERE codditt = @p0 AND lc_codart = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ART)
    oCld.ExecutePar("DELETE FROM artico WHERE codditt = @p0 AND ar_codart = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ART)
    oCld.ExecutePar("DELETE FROM tabciva WHERE tb_codciva = @p0", CLE__APP.DBTIPO.DBAZI, IVA)
  End Sub

  Private Function NuovaFinestra() As Object
    Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BNREGSRE.dll"))
    Return Activator.CreateInstance(asm.GetType("SytaVan.FRMREGSRE", True))
  End Function

  ''' <summary>Opens the register for this computer; lstMsg gets the entity's messages from then on.</summary>
  Private Function Apri(ByRef host As Form, ByVal lstMsg As List(Of String)) As Object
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

  ''' <summary>The quick sale (a configured button: document C, cash): the order becomes a TESTMAG/MOVMAG document and its payment a cash movement.</summary>
  <Fact>
  Public Sub GeneraDocumento_VenditaInTestmagEMovcassa()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(host, New List(Of String))
        frm.AggiungiArticolo(ART, 2D)
        frm.GeneraDocumento("C", 1, 1)
        Application.DoEvents()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tm_totdoc, mm_codart, mm_quant, mm_valore FROM testmag INNER JOIN movmag ON movmag.codditt = testmag.codditt AND movmag.mm_tipork = testmag.tm_tipork" & _
                                                     " AND movmag.mm_anno = testmag.tm_anno AND movmag.mm_serie = testmag.tm_serie AND movmag.mm_numdoc = testmag.tm_numdoc" & _
                                                     " WHERE testmag.codditt = @p0 AND testmag.tm_codrepc = @p1 AND testmag.tm_tipork = 'C'", CLE__APP.DBTIPO.DBAZI, Ditta, PuntoCassa())
        Assert.Equal(1, dtt.Rows.Count)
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
End Class
