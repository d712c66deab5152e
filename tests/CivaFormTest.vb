Imports System.IO
Imports Xunit

''' <summary>
''' 060: the VAT codes window FRM__CIVA (part BN__CIVA on FRM__CHIL), opened through
''' CLE__MENU.RunChild as the start opens it: its module masks are &amp;H3FFFFFFF, which
''' CLE__APP.CanExecute lets through; RunChild then Inits it and shows it, here inside a panel of
''' a host window (its ctlContenitore), so that the test can reach it. The members of the window
''' are read late bound, as RunChild reaches them. The application is not in batch mode, since in
''' batch the questions of CLE__APP give no answer: the message boxes are answered Yes, as the
''' operator would answer the form's "save the changes?".
''' </summary>
Public Class CivaFormTest

  Private Function Apri(ByRef host As Form) As Object
    Return ApriForm("BN__CIVA", "FRM__CIVA", host)
  End Function

  Private Sub Chiudi(ByVal frm As Object, ByVal host As Form)
    ChiudiForm(frm, host)
  End Sub

  ''' <summary>The codes the grid shows in its tb_codciva column (the new item row left out).</summary>
  Private Function CodiciMostrati(ByVal grid As DataGridView) As List(Of Integer)
    Dim col As DataGridViewColumn = Nothing
    For Each c As DataGridViewColumn In grid.Columns
      If String.Equals(c.DataPropertyName, "tb_codciva", StringComparison.OrdinalIgnoreCase) Then col = c
    Next
    Assert.NotNull(col)
    Dim lst As New List(Of Integer)
    For Each r As DataGridViewRow In grid.Rows
      If Not r.IsNewRow Then lst.Add(NTSCInt(r.Cells(col.Index).Value))
    Next
    lst.Sort()
    Return lst
  End Function

  Private Function CodiciInTabella(ByVal oCld As CLD__BASE) As List(Of Integer)
    Dim lst As New List(Of Integer)
    For Each r As DataRow In oCld.OpenRecordset("SELECT tb_codciva FROM tabciva").Rows
      lst.Add(NTSCInt(r!tb_codciva))
    Next
    lst.Sort()
    Return lst
  End Function

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Return oCld
  End Function

  <Fact>
  Public Sub RunChild_FRM__CIVA_MostraNellaGrigliaLeRigheDiTabciva()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM tabciva WHERE tb_codciva = 7101")
    oCld.Execute("INSERT INTO tabciva (tb_codciva, tb_desciva) VALUES (7101, 'Griglia di prova')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        ' The grid is bound, through dcCiva, to the entity's TABCIVA table.
        Assert.Same(frm.dcCiva, frm.grCiva.DataSource)
        Assert.Same(frm.dsCiva.Tables("TABCIVA"), frm.dcCiva.DataSource)
        Dim lstDb As List(Of Integer) = CodiciInTabella(oCld)
        Assert.Contains(7101, lstDb)
        Assert.Equal(lstDb, CodiciMostrati(frm.grCiva))
      Finally
        Chiudi(frm, host)
        oCld.Execute("DELETE FROM tabciva WHERE tb_codciva = 7101")
      End Try
      Assert.Empty(op.lstRisposte)
    End Using
  End Sub

  <Fact>
  Public Sub TlbSalva_NuovoCodiceScrittoNellaGriglia_EInTabciva()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM tabciva WHERE tb_codciva = 7103")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        frm.tlbNuovo.PerformClick()
        Dim drv As DataRowView = DirectCast(frm.dcCiva.Current, DataRowView)
        Assert.Equal(DataRowState.Added, drv.Row.RowState)
        drv("tb_codciva") = 7103
        drv("tb_desciva") = "Salvata dalla form"
        frm.tlbSalva.PerformClick()

        ' One question ("save the changes?"), answered Yes.
        Assert.Equal(1, op.lstRisposte.Count)
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT tb_desciva FROM tabciva WHERE tb_codciva = 7103")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("Salvata dalla form", NTSCStr(dtt.Rows(0)!tb_desciva))
        Assert.False(CBool(frm.oCleCiva.RecordIsChanged))
      Finally
        Chiudi(frm, host)
        oCld.Execute("DELETE FROM tabciva WHERE tb_codciva = 7103")
      End Try
      ' Nothing was left pending: the window closed without asking again.
      Assert.Equal(1, op.lstRisposte.Count)
    End Using
  End Sub

  ''' <summary>A new code that another workstation has saved meanwhile: the save fails, and its error is shown to the operator.</summary>
  <Fact>
  Public Sub TlbSalva_CodiceSalvatoNelFrattempo_MostraLErrore()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM tabciva WHERE tb_codciva = 7107")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        frm.tlbNuovo.PerformClick()
        Dim drv As DataRowView = DirectCast(frm.dcCiva.Current, DataRowView)
        drv("tb_codciva") = 7107
        drv("tb_desciva") = "Doppione"
        oCld.Execute("INSERT INTO tabciva (tb_codciva, tb_desciva) VALUES (7107, 'Altra postazione')")
        frm.tlbSalva.PerformClick()
        ' "Save the changes?" answered Yes, then the error of the save.
        Assert.Equal(2, op.lstTesti.Count)
        Assert.Contains("23505", op.lstTesti(1))
        Assert.Equal("Altra postazione", NTSCStr(oCld.OpenRecordset("SELECT tb_desciva FROM tabciva WHERE tb_codciva = 7107").Rows(0)!tb_desciva))
      Finally
        oCld.Execute("DELETE FROM tabciva WHERE tb_codciva = 7107")
        Chiudi(frm, host)
        oCld.Execute("DELETE FROM tabciva WHERE tb_codciva = 7107")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Stampa: the layout asked in FRM__SRPT (confirmed as the operator would) goes through
  ''' CLE__MENU.ReportPEInit / ReportPEVai and CRPE_NET to the report engine stand-in, which
  ''' writes the print, with the rows of tabciva, to the Print folder beside the report.
  ''' </summary>
  <Fact>
  Public Sub TlbStampa_ScriveLaStampaDelReportConLeRighe()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM tabciva WHERE tb_codciva = 7105")
    oCld.Execute("INSERT INTO tabciva (tb_codciva, tb_desciva) VALUES (7105, 'Stampata')")
    Dim strRpt As String = NuovaApp().RptDir
    Directory.CreateDirectory(strRpt)
    For Each f As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt"), "BS--CIV*.RPT")
      File.Copy(f, Path.Combine(strRpt, Path.GetFileName(f)), True)
    Next
    Dim strPrint As String = Path.Combine(strRpt, "Print")
    If Directory.Exists(strPrint) Then Directory.Delete(strPrint, True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, tmr As New Timer
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If f.GetType.Name = "FRM__SRPT" Then CallByName(f, "cmdStampa", CallType.Get).PerformClick() : Exit For
                             Next
                           End Sub
      tmr.Interval = 100
      tmr.Start()
      Dim frm As Object = Apri(host)
      Try
        frm.tlbStampa.PerformClick()
        Dim files() As String = Directory.GetFiles(strPrint)
        Assert.Single(files)
        Dim strTesto As String = File.ReadAllText(files(0))
        Assert.Contains("BS--CIV", strTesto)
        Assert.Contains("Rows of tabciva", strTesto)
        Assert.Contains("7105 | Stampata", strTesto)
      Finally
        Chiudi(frm, host)
        oCld.Execute("DELETE FROM tabciva WHERE tb_codciva = 7105")
      End Try
    End Using
  End Sub

  ''' <summary>Stampa a video: the preview window opens and its viewer shows the print with the rows.</summary>
  <Fact>
  Public Sub TlbStampaVideo_MostraLAnteprimaConLeRighe()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM tabciva WHERE tb_codciva = 7106")
    oCld.Execute("INSERT INTO tabciva (tb_codciva, tb_desciva) VALUES (7106, 'A video')")
    Dim strRpt As String = NuovaApp().RptDir
    Directory.CreateDirectory(strRpt)
    For Each f As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt"), "BS--CIV*.RPT")
      File.Copy(f, Path.Combine(strRpt, Path.GetFileName(f)), True)
    Next
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, tmr As New Timer
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If f.GetType.Name = "FRM__SRPT" Then CallByName(f, "cmdStampa", CallType.Get).PerformClick() : Exit For
                             Next
                           End Sub
      tmr.Interval = 100
      tmr.Start()
      Dim frm As Object = Apri(host)
      Dim frmPreview As Form = Nothing
      Try
        frm.tlbStampaVideo.PerformClick()
        For Each f As Form In Application.OpenForms
          If f.Name = "frmPreview" Then frmPreview = f
        Next
        Assert.NotNull(frmPreview)
        Dim oView As Object = frmPreview.Controls("oView")
        Assert.Contains("7106 | A video", CStr(oView.PageText))
      Finally
        If frmPreview IsNot Nothing Then frmPreview.Dispose()
        Chiudi(frm, host)
        oCld.Execute("DELETE FROM tabciva WHERE tb_codciva = 7106")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The button F9 of the cell editor of a VAT code column no handler takes ("Cod. IVA per saldo aliquota", table 110):
  ''' the program of its zoom, FRM__CIVA, opens on the cell's code.
  ''' </summary>
  <Fact>
  Public Sub TbMvcodiva_F9_ApreIlProgrammaDelloZoomSulCodice()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM tabciva WHERE tb_codciva IN (7108, 7109)")
    oCld.Execute("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_mvcodiva) VALUES (7108, 'Saldo', 7109)")
    oCld.Execute("INSERT INTO tabciva (tb_codciva, tb_desciva) VALUES (7109, 'Aliquota di saldo')")
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim strAperto As String = ""
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If f.GetType.Name = "FRM__CIVA" AndAlso f IsNot frm AndAlso f.Visible Then
                                 tmr.Stop()
                                 strAperto = NTSCStr(DirectCast(CType(f, Object).dcCiva.Current, DataRowView)("tb_codciva"))
                                 f.Close()
                                 Exit For
                               End If
                             Next
                           End Sub
      frm = Apri(host)
      Try
        Dim grid As DataGridView = frm.grCiva
        Dim bt As Button = BottoneDellaCella(grid, grid.Rows.Cast(Of DataGridViewRow).First(Function(r) NTSCInt(r.Cells("tb_codciva").Value) = 7108).Index, "tb_mvcodiva", "F9")
        tmr.Start()
        Clicca(bt, 4)
        Assert.Equal("7109", strAperto)
        Assert.Empty(op.lstTesti)
      Finally
        Chiudi(frm, host)
        oCld.Execute("DELETE FROM tabciva WHERE tb_codciva IN (7108, 7109)")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A new code typed on the grid's new-item line, then a click on the new-item line below it, "save the changes?" answered
  ''' No: the row typed goes, the click ends on a row the grid has and the window stays (Mono's mouse-down went on with the
  ''' line's old number, "Row index is out of range", and the program ended).
  ''' </summary>
  <Fact>
  Public Sub Griglia_RigaDigitata_ClicSullaRigaNuova_No_RestaAperta()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM tabciva WHERE tb_codciva = 7110")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde With {.Risposta = DialogResult.No}
      Dim frm As Object = Apri(host)
      Try
        Dim grid As DataGridView = frm.grCiva
        Dim nRighe As Integer = grid.Rows.Count
        Dim nCol As Integer = grid.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.DataPropertyName = "tb_codciva").Index
        Dim rc As Rectangle = grid.GetCellDisplayRectangle(nCol, grid.NewRowIndex, False)
        Clicca(grid, rc.Left + 5, rc.Top + rc.Height \ 2)
        Assert.Equal(grid.NewRowIndex, grid.CurrentCellAddress.Y)
        ' the first key opens the cell's editor, which takes the rest
        Digita(grid, "7")
        Digita(grid.EditingControl, "110")
        Assert.Equal(nRighe + 1, grid.Rows.Count)
        rc = grid.GetCellDisplayRectangle(nCol, grid.NewRowIndex, False)
        Clicca(grid, rc.Left + 5, rc.Top + rc.Height \ 2)
        Assert.Equal(1, op.lstRisposte.Count)
        Assert.False(DirectCast(frm, Form).IsDisposed)
        Assert.Equal(nRighe, grid.Rows.Count)
        Assert.InRange(grid.CurrentCellAddress.Y, 0, grid.Rows.Count - 1)
        Assert.Empty(DirectCast(frm.dsCiva, DataSet).Tables("TABCIVA").Select("tb_codciva = 7110"))
      Finally
        Chiudi(frm, host)
        oCld.Execute("DELETE FROM tabciva WHERE tb_codciva = 7110")
      End Try
    End Using
  End Sub
End Class
