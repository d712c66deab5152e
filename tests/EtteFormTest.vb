Imports System.IO
Imports Xunit

''' <summary>
''' 073: the label print FRMMGETTE (BNMGETTE) on CLEMGETTE (217) and CLDMGETTE (026). Its modules
''' (Moduli 36, ModuliExt 4096) are not in the licence, so CLE__APP.CanExecute stops RunChild; the
''' tests open it behind that check, created and Init'ed as RunChild does next, in a host window.
''' </summary>
Public Class EtteFormTest
  Private Const Art As String = "ZZETTE073"

  Private Function Apri(ByRef host As Form) As Object
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim frm As New FRMMGETTE
    Assert.True(frm.Init(oMenu, Nothing, Ditta))
    host = New Form
    Dim pn As New Panel With {.Dock = DockStyle.Fill}
    host.Controls.Add(pn)
    host.Show()
    frm.TopLevel = False
    frm.FormBorderStyle = FormBorderStyle.None
    frm.Dock = DockStyle.Fill
    pn.Controls.Add(frm)
    frm.Show()
    Application.DoEvents()
    Return frm
  End Function

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codtagl) VALUES ('DEMO', @p0, 'Articolo etichette', 'PZ', 0)", CLE__APP.DBTIPO.DBAZI, Art)
    oCld.ExecutePar("INSERT INTO barcode (codditt, bc_codart, bc_code, bc_tipo, bc_unmis, bc_quant, bc_fase, bc_tagl) VALUES ('DEMO', @p0, '8009073000017', 'E', 'PZ', 1, 0, ' ')", CLE__APP.DBTIPO.DBAZI, Art)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM barcode WHERE codditt = 'DEMO' AND bc_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art)
    oCld.ExecutePar("DELETE FROM listini WHERE codditt = 'DEMO' AND lc_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art)
    oCld.ExecutePar("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art)
  End Sub

  ''' <summary>
  ''' Three labels on one track of article strArt, picked in the article zoom (cmdArtico; a code the
  ''' zoom can't list is set as the filter the zoom would give back), printed from the toolbar.
  ''' </summary>
  Private Sub StampaEtichette(ByVal frm As Object, ByVal strArt As String, Optional ByVal bDalloZoom As Boolean = True, Optional ByVal bVideo As Boolean = False)
    frm.cbOrigine.SelectedValue = "A"
    frm.cbTipostp.SelectedValue = "0"
    If bDalloZoom Then
      Using z As New SceltaDaZoom("ar_codart", strArt)
        frm.cmdArtico.PerformClick()
        Assert.Contains(strArt, z.lstCodici)
      End Using
      Assert.Equal("artico.ar_codart IN ('" & strArt & "')", frm.strWhereArtico)
    Else
      frm.strWhereArtico = "artico.ar_codart = '" & strArt & "'"
    End If
    frm.edEtiche.Text = "3"
    If bVideo Then frm.tlbStampaVideo.PerformClick() Else frm.tlbStampa.PerformClick()
    Application.DoEvents()
  End Sub

  ''' <summary>
  ''' Stampa: the labels go to the work table TTSTMATS (one row per label, with the article's
  ''' barcode) and the layout BSMGETTE prints them through ReportPEInit / ReportPEVai, CRPE_NET and
  ''' the report engine stand-in (text in the Print folder beside the report).
  ''' </summary>
  <Fact>
  Public Sub TlbStampa_Articolo_EtichetteInTtstmatsEStampate()
    Dim oCld As CLD__BASE = Dati()
    Dim strRpt As String = NuovaApp().RptDir
    Directory.CreateDirectory(strRpt)
    File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSMGETTE.RPT"), Path.Combine(strRpt, "BSMGETTE.RPT"), True)
    Dim strPrint As String = Path.Combine(strRpt, "Print")
    If Directory.Exists(strPrint) Then Directory.Delete(strPrint, True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        StampaEtichette(frm, Art)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tt_matric FROM ttstmats WHERE codditt = 'DEMO' AND instid = @p0 AND tt_codart = @p1", CLE__APP.DBTIPO.DBAZI, NTSCInt(frm.lIIstMats), Art)
        Assert.Equal(3, dtt.Rows.Count)
        Assert.Equal("8009073000017", NTSCStr(dtt.Rows(0)!tt_matric).Trim)
        Dim strTesto As String = File.ReadAllText(Assert.Single(Directory.GetFiles(strPrint)))
        Assert.Contains("Articolo etichette", strTesto)
        Assert.Equal(3, System.Text.RegularExpressions.Regex.Matches(strTesto, "8009073000017").Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' An article with two barcodes and the option NEtichetteBarCode: the dialog FRMMGETBA asks the
  ''' labels of each (2 and 1, confirmed as the operator would) and the work table gets them.
  ''' </summary>
  ''' <summary>
  ''' Stampa on the preview (CRPE_NET's own button): the preview's job names no printer, which is the default one, as for the
  ''' direct print; the printer dialog confirmed, the labels are printed and no error box shows.
  ''' </summary>
  <Fact>
  Public Sub TlbStampaVideo_StampaDallAnteprima_Stampate()
    Dim oCld As CLD__BASE = Dati()
    Dim strRpt As String = NuovaApp().RptDir
    Directory.CreateDirectory(strRpt)
    File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSMGETTE.RPT"), Path.Combine(strRpt, "BSMGETTE.RPT"), True)
    Dim strPrint As String = Path.Combine(strRpt, "Print")
    If Directory.Exists(strPrint) Then Directory.Delete(strPrint, True)
    Dim host As Form = Nothing
    Dim frmAnteprima As Form = Nothing
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                               If f.Modal AndAlso Not f.GetType.Name.Contains("MessageBox") Then f.DialogResult = DialogResult.OK
                             Next
                           End Sub
      Dim frm As Object = Apri(host)
      Try
        Dim lstPrima As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList
        StampaEtichette(frm, Art, bVideo:=True)
        tmr.Start()
        frmAnteprima = Application.OpenForms.Cast(Of Form).First(Function(f) f.Name = "frmPreview" AndAlso Not lstPrima.Contains(f))
        Dim lst As New List(Of Control) From {frmAnteprima}
        For i As Integer = 0 To Integer.MaxValue
          If i >= lst.Count Then Exit For
          lst.AddRange(lst(i).Controls.Cast(Of Control))
        Next
        lst.OfType(Of ToolStrip).SelectMany(Function(t) t.Items.Cast(Of ToolStripItem)).First(Function(b) b.ToolTipText = "Stampa").PerformClick()
        Assert.Empty(op.lstTesti)
        Assert.Contains("Articolo etichette", File.ReadAllText(Assert.Single(Directory.GetFiles(strPrint, "BSMGETTE-*"))))
      Finally
        If frmAnteprima IsNot Nothing Then frmAnteprima.Close()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbStampa_DueBarcode_EtichettePerBarcodeScelte()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO barcode (codditt, bc_codart, bc_code, bc_tipo, bc_unmis, bc_quant, bc_fase, bc_tagl) VALUES ('DEMO', @p0, '8009073000024', 'E', 'CF', 6, 0, ' ')", CLE__APP.DBTIPO.DBAZI, Art)
    Dim strRpt As String = NuovaApp().RptDir
    Directory.CreateDirectory(strRpt)
    File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSMGETTE.RPT"), Path.Combine(strRpt, "BSMGETTE.RPT"), True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, tmr As New Timer
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               Dim fba As FRMMGETBA = TryCast(f, FRMMGETBA)
                               If fba IsNot Nothing AndAlso fba.Visible AndAlso fba.dsEtba IsNot Nothing Then
                                 For Each dr As DataRow In fba.dsEtba.Tables("TTSTMATR").Rows
                                   dr!tt_quant = If(NTSCStr(dr!tt_matric).Trim = "8009073000017", 2, 1)
                                 Next
                                 fba.cmdConferma.PerformClick()
                                 Exit For
                               End If
                             Next
                           End Sub
      tmr.Interval = 100
      tmr.Start()
      Dim frm As Object = Apri(host)
      Try
        frm.bNEtichetteBarCode = True
        StampaEtichette(frm, Art)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tt_matric FROM ttstmats WHERE codditt = 'DEMO' AND instid = @p0 AND tt_codart = @p1 ORDER BY tt_matric", CLE__APP.DBTIPO.DBAZI, NTSCInt(frm.lIIstMats), Art)
        Assert.Equal({"8009073000017", "8009073000017", "8009073000024"}, dtt.Rows.Cast(Of DataRow).Select(Function(r) NTSCStr(r!tt_matric).Trim).ToArray)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>With "Stampa prezzi" the labels take the price of list 1 in the article's unit (its row carries PZ, the article's).</summary>
  <Fact>
  Public Sub TlbStampa_Prezzi_PrezzoNellUnitaDellArticolo()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO listini (codditt, lc_codart, lc_listino, lc_codvalu, lc_conto, lc_coddest, lc_codtpro, lc_codlavo, lc_fase, lc_unmis, lc_daquant, lc_aquant, lc_prezzo, lc_netto, lc_perqta, lc_codcas)" &
                 " VALUES ('DEMO', @p0, 1, 0, 0, 0, 0, 0, 0, 'PZ', 0, 0, 2.5, 'N', 0, ' ')", CLE__APP.DBTIPO.DBAZI, Art)
    Dim strRpt As String = NuovaApp().RptDir
    Directory.CreateDirectory(strRpt)
    File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSMGETTE.RPT"), Path.Combine(strRpt, "BSMGETTE.RPT"), True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        frm.ckPrezzi.Checked = True
        frm.edListino.Text = "1"
        StampaEtichette(frm, Art)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tt_valore FROM ttstmats WHERE codditt = 'DEMO' AND instid = @p0 AND tt_codart = @p1", CLE__APP.DBTIPO.DBAZI, NTSCInt(frm.lIIstMats), Art)
        Assert.Equal(3, dtt.Rows.Count)
        Assert.Equal(2.5D, NTSCDec(dtt.Rows(0)!tt_valore))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbStampa_NessunArticolo_Avvisa()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleEtte, CLEMGETTE).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        StampaEtichette(frm, Art & "X", False)
        Assert.Contains(lstMsg, Function(s) s.Contains("Nessun articolo selezionato"))
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT tt_matric FROM ttstmats WHERE codditt = 'DEMO' AND instid = @p0", CLE__APP.DBTIPO.DBAZI, NTSCInt(frm.lIIstMats)).Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' With "Stampa prezzi" and a promotion of list 1 in force (1.9 over the list's 2.5), the labels take the promotion's
  ''' price, as the price search gives it to a caller that names no promotion.
  ''' </summary>
  <Fact>
  Public Sub TlbStampa_Prezzi_PromozioneInVigore()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO listini (codditt, lc_codart, lc_listino, lc_codvalu, lc_conto, lc_coddest, lc_codtpro, lc_codlavo, lc_fase, lc_unmis, lc_daquant, lc_aquant, lc_prezzo, lc_netto, lc_perqta, lc_codcas, lc_datagg, lc_datscad)" &
                    " VALUES ('DEMO', @p0, 1, 0, 0, 0, 0, 0, 0, 'PZ', 0, 0, 2.5, 'N', 0, ' ', NULL, NULL), ('DEMO', @p0, 1, 0, 0, 0, 7301, 0, 0, 'PZ', 0, 0, 1.9, 'N', 0, ' ', @p1, @p2)",
                    CLE__APP.DBTIPO.DBAZI, Art, Date.Today.AddDays(-30), Date.Today.AddDays(30))
    Dim strRpt As String = NuovaApp().RptDir
    Directory.CreateDirectory(strRpt)
    File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSMGETTE.RPT"), Path.Combine(strRpt, "BSMGETTE.RPT"), True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        frm.ckPrezzi.Checked = True
        frm.edListino.Text = "1"
        StampaEtichette(frm, Art)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tt_valore FROM ttstmats WHERE codditt = 'DEMO' AND instid = @p0 AND tt_codart = @p1", CLE__APP.DBTIPO.DBAZI, NTSCInt(frm.lIIstMats), Art)
        Assert.Equal(3, dtt.Rows.Count)
        Assert.Equal(1.9D, NTSCDec(dtt.Rows(0)!tt_valore))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The choice of the barcodes (FRMMGETBA), larger than the window it is centred on, opens whole on the screen, as Windows Forms places it.</summary>
  <Fact>
  Public Sub TlbStampa_DueBarcode_SceltaSulloSchermo()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO barcode (codditt, bc_codart, bc_code, bc_tipo, bc_unmis, bc_quant, bc_fase, bc_tagl) VALUES ('DEMO', @p0, '8009073000024', 'E', 'CF', 6, 0, ' ')", CLE__APP.DBTIPO.DBAZI, Art)
    Dim host As Form = Nothing
    Dim rcScelta As Rectangle = Rectangle.Empty
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, Sub()
                             For Each fba As FRMMGETBA In Application.OpenForms.OfType(Of FRMMGETBA).Where(Function(f) f.Visible).ToList
                               rcScelta = fba.Bounds
                               fba.Close()
                             Next
                           End Sub
      tmr.Start()
      Dim frm As Object = Apri(host)
      Try
        frm.bNEtichetteBarCode = True
        StampaEtichette(frm, Art, False)
        Assert.True(rcScelta.Width > 0 AndAlso Screen.PrimaryScreen.WorkingArea.Contains(rcScelta), rcScelta.ToString)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A barcode of a fractional quantity (1.5) goes into the work table TTSTMATR as it is, in the program's culture (decimal comma).</summary>
  <Fact>
  Public Sub InsertBarcodeTTstmatr_QuantitaDecimale()
    Dim oEtte As New CLDMGETTE
    oEtte.Init(NuovaApp())
    Try
      Assert.True(oEtte.InsertBarcodeTTstmatr(Ditta, 9073, Art, "8009073000031", 1.5D, "KG"))
      Assert.Equal(1.5D, NTSCDec(oEtte.OpenRecordsetPar("SELECT tt_qtacar FROM ttstmatr WHERE codditt = 'DEMO' AND instid = 9073 AND tt_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art).Rows(0)!tt_qtacar))
    Finally
      oEtte.ExecutePar("DELETE FROM ttstmatr WHERE codditt = 'DEMO' AND instid = 9073 AND tt_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art)
    End Try
  End Sub

  ''' <summary>The coded price of the thermal labels (PrezzoCriptato, FRMMGETTE and FRMMGETTE_F) of values of 1000 or more: decimals, ".", integer digits, as for smaller ones.</summary>
  <Fact>
  Public Sub PrezzoCriptato_MilleOPiu_CodificatoComeGliAltri()
    Using frm As New FRMMGETTE, frmF As New FRMMGETTE_F
      Assert.Equal("A1/34.12", frm.PrezzoCriptato(12.34D, 0D, "A1"))
      Assert.Equal("A1/56.1234", frm.PrezzoCriptato(1234.56D, 0D, "A1"))
      Assert.Equal("A1/56.1234/50.2000", frm.PrezzoCriptato(1234.56D, 2000.5D, "A1"))
      Assert.Equal("A1/56.1234", frmF.PrezzoCriptato(1234.56D, 0D, "A1"))
      Assert.Equal("A1/56.1234/50.2000", frmF.PrezzoCriptato(1234.56D, 2000.5D, "A1"))
    End Using
  End Sub
End Class
