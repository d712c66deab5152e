Imports Xunit

''' <summary>
''' 192: the due-dates window FRMCGSCAD (BNCGSCAD) on CLECGSCAD (162) and CLDCGSCAD (590). Its
''' modules are not in the licence, so it is opened behind CanExecute (ApriDietroLicenza).
''' </summary>
Public Class ScadFormTest
  Private Const Conto As Integer = 99192001

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo) VALUES ('DEMO', @p0, 'Cliente scadenze 192', 'C')", CLE__APP.DBTIPO.DBAZI, Conto)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
  End Sub

  ''' <summary>A new row in the grid (Nuovo, then a row) with its key, date, type and amount.</summary>
  Private Function NuovaRiga(ByVal frm As Object, ByVal nNumpar As Integer, ByVal nRata As Integer, ByVal dImporto As Decimal) As DataRowView
    frm.tlbRecNuovo.PerformClick()
    Dim drv As DataRowView = DirectCast(frm.dcScad.Current, DataRowView)
    drv("sc_conto") = Conto
    drv("sc_annpar") = 2031
    drv("sc_alfpar") = "Z"
    drv("sc_numpar") = nNumpar
    drv("sc_numrata") = nRata
    drv("sc_datsca") = New Date(2031, 3, 31)
    drv("sc_darave") = "D"
    drv("sc_importo") = dImporto
    drv("sc_importoda") = dImporto
    drv.EndEdit()
    Return drv
  End Function

  Private Function Messaggi(ByVal frm As Object) As List(Of String)
    Dim lst As New List(Of String)
    AddHandler DirectCast(frm.oCleScad, CLECGSCAD).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lst.Add(e.Message)
    Return lst
  End Function

  <Fact>
  Public Sub TlbRecSalva_NuovaScadenza_EInScaden()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGSCAD, host)
      Try
        frm.tlbNuovo.PerformClick()
        NuovaRiga(frm, 7, 1, 1250D)
        frm.tlbRecSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT * FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(7, NTSCInt(dtt.Rows(0)!sc_numpar))
        Assert.Equal(1250D, NTSCDec(dtt.Rows(0)!sc_importo))
        ' The entity's defaults of a new row: payment type 3 (direct remittance), not integrative, the operator.
        Assert.Equal(3, NTSCInt(dtt.Rows(0)!sc_tippaga))
        Assert.Equal("N", NTSCStr(dtt.Rows(0)!sc_integr))
        Assert.Equal("admin", NTSCStr(dtt.Rows(0)!sc_opnome))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Apri opens the selection window FRMCGSESC (BNCGSESC); the account and year of the item chosen there come back as
  ''' the filter that Apri takes, and the grid shows the two due dates posted under them, not the one of another year.
  ''' </summary>
  <Fact>
  Public Sub TlbApri_FiltroDellaSelezione_DueScadenzeInGriglia()
    Dim oCld As CLD__BASE = Dati()
    For Each r As Integer() In New Integer()() {New Integer() {2031, 1}, New Integer() {2031, 2}, New Integer() {2030, 1}}
      oCld.ExecutePar("INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_darave, sc_importo, sc_importoda, sc_tippaga, sc_integr, sc_codvalu, sc_flsaldato, sc_fldis) " &
                   "VALUES ('DEMO', @p0, @p1, ' ', 19, @p2, '2031-06-30', 'D', 40, 40, 3, 'N', 0, 'N', 'N')", CLE__APP.DBTIPO.DBAZI, Conto, r(0), r(1))
    Next
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If f.Name = "FRMCGSESC" AndAlso f.Visible Then
                                 tmr.Stop()
                                 Dim fs As Object = f
                                 fs.edConto.Text = Conto.ToString
                                 fs.edAnnpar.Text = "2031"
                                 fs.cmdConferma.PerformClick()
                                 Exit For
                               End If
                             Next
                           End Sub
      Dim frm As Object = ApriDietroLicenza(New FRMCGSCAD, host)
      Try
        tmr.Start()
        frm.tlbApri.PerformClick()
        Assert.Equal("sc_conto = " & Conto & "§sc_annpar = 2031§sc_flsaldato = 'N'", frm.strLastWhereOpen)
        Dim lst As List(Of Integer) = DirectCast(frm.grScad, DataGridView).Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) NTSCInt(DirectCast(r.DataBoundItem, DataRowView)("sc_numrata"))).ToList
        Assert.Equal(New List(Of Integer) From {1, 2}, lst)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbJoinScad_DueRateSelezionate_UnaSolaConLaSomma()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGSCAD, host)
      Try
        frm.tlbNuovo.PerformClick()
        NuovaRiga(frm, 8, 1, 100D)
        NuovaRiga(frm, 8, 2, 150D)
        frm.tlbRecSalva.PerformClick()
        frm.tlbRigheSel.PerformClick()
        Assert.Equal(250D, NTSCDec(frm.edTotSel.Text))
        frm.tlbJoinScad.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT sc_numrata, sc_importo FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(1, NTSCInt(dtt.Rows(0)!sc_numrata))
        Assert.Equal(250D, NTSCDec(dtt.Rows(0)!sc_importo))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbRecSalva_RataZero_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGSCAD, host)
      Try
        Dim lst As List(Of String) = Messaggi(frm)
        frm.tlbNuovo.PerformClick()
        NuovaRiga(frm, 9, 0, 10D)
        frm.tlbRecSalva.PerformClick()
        Assert.Contains(lst, Function(s) s.Contains("numero di rata è obbligatorio"))
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT sc_numrata FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto).Rows.Count)
      Finally
        frm.dsScad.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbRecSalva_ScadenzaGiaEsistente_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_integr, sc_importo) VALUES ('DEMO', @p0, 2031, 'Z', 10, 1, 'N', 5)", CLE__APP.DBTIPO.DBAZI, Conto)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGSCAD, host)
      Try
        Dim lst As List(Of String) = Messaggi(frm)
        frm.tlbNuovo.PerformClick()
        NuovaRiga(frm, 10, 1, 20D)
        frm.tlbRecSalva.PerformClick()
        Assert.Contains(lst, Function(s) s.Contains("Esiste già una scadenza"))
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT sc_importo FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(5D, NTSCDec(dtt.Rows(0)!sc_importo))
      Finally
        frm.dsScad.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A new due date turned to Avere (its amount stored negated): its amount is shown green, not in the colour of a sign against Dare/Avere.</summary>
  <Fact>
  Public Sub RigaAvere_ImportoNormale_ColoreVerde()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGSCAD, host)
      Try
        frm.tlbNuovo.PerformClick()
        Dim drv As DataRowView = NuovaRiga(frm, 12, 1, 80D)
        drv("sc_darave") = "A"
        drv.EndEdit()
        Assert.Equal(-80D, NTSCDec(drv("sc_importo")))
        Assert.Equal(Color.MediumSeaGreen.ToArgb, NTSCInt(drv("backcolor_sc_importoda")))
      Finally
        frm.dsScad.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A saved due date, Ctrl+Del on its row in the grid: Cancella riga's question (Yes), and the due date leaves scaden.</summary>
  <Fact>
  Public Sub CtrlCanc_Scadenza_CancellaRiga()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGSCAD, host)
      Try
        frm.tlbNuovo.PerformClick()
        NuovaRiga(frm, 11, 1, 30D)
        frm.tlbRecSalva.PerformClick()
        Dim grid As DataGridView = frm.grScad
        Dim rc As Rectangle = grid.GetCellDisplayRectangle(grid.Columns("sc_importo").Index, 0, False)
        Clicca(grid, rc.Left + 5, rc.Top + rc.Height \ 2)
        PremiTasto(grid, Keys.Control Or Keys.Delete)
        Assert.Contains(op.lstTesti, Function(s) s.Contains("Confermi la cancellazione della riga"))
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT sc_numpar FROM scaden WHERE codditt = @p0 AND sc_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Conto).Rows.Count)
      Finally
        frm.dsScad.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub Vias_CmdOk_SenzaAbi_NonConferma()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGVIAS, host)
      Try
        frm.edCab.Text = "1234"
        frm.cmdOk.PerformClick()
        Assert.False(frm.bOk)
        Assert.NotEmpty(op.lstRisposte)
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub

  ''' <summary>Picks company strDitta in the zoom of the companies (FRM__HLDI) when it opens, once.</summary>
  Private Class SceltaDitta
    Implements IDisposable
    Private WithEvents tmr As New Timer With {.Interval = 50}
    Private ReadOnly strDitta As String
    Public bFatto As Boolean = False

    Public Sub New(ByVal strD As String)
      strDitta = strD
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      For Each f As Form In Application.OpenForms
        Dim zoom As FRM__HLDI = TryCast(f, FRM__HLDI)
        If zoom Is Nothing OrElse Not zoom.Visible OrElse bFatto Then Continue For
        bFatto = True
        For Each r As DataGridViewRow In zoom.grDitte.Rows
          If NTSCStr(r.Cells("codditt").Value).Trim = strDitta Then zoom.grDitte.CurrentCell = r.Cells(0)
        Next
        zoom.Scegli()
        Exit For
      Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Stop()
      tmr.Dispose()
    End Sub
  End Class

  ''' <summary>
  ''' "Cambio ditta" goes to the company picked among the database's when the window's modules
  ''' (Moduli 37) are the new company's: the window and its entity then work on it; without them
  ''' the program is refused for it and stays on its own company.
  ''' </summary>
  <Fact>
  Public Sub TlbCambioDitta_DittaScelta_SeHaIModuli()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.Execute("DELETE FROM tabanaz WHERE codditt = 'ZZ192'")
    oCld.Execute("INSERT INTO tabanaz (codditt, tb_azrags1, tb_escomp) VALUES ('ZZ192', 'Ditta 192', 2026)")
    Try
      For Each nModuli As Integer In New Integer() {1, 0}
        Dim oApp As CLE__APP = NuovaApp()
        oApp.Batch = False
        oApp.ActKey.ModuliAzienda = nModuli
        Dim oMenu As New CLE__MENU
        oMenu.Init(oApp)
        Dim frm As New FRMCGSCAD
        Assert.True(frm.Init(oMenu, Nothing, Ditta))
        Dim host As New Form
        Using op As New OperatoreCheRisponde
          Try
            frm.TopLevel = False
            host.Controls.Add(frm)
            host.Show()
            frm.Show()
            Application.DoEvents()
            Assert.Equal(Ditta, frm.DittaCorrente)
            Assert.True(frm.tlbCambioDitta.Visible)
            Using sc As New SceltaDitta("ZZ192")
              frm.tlbCambioDitta.PerformClick()
              Assert.True(sc.bFatto)
            End Using
            Dim strAttesa As String = If(nModuli <> 0, "ZZ192", Ditta)
            Assert.Equal(strAttesa, frm.DittaCorrente)
            Assert.Equal(strAttesa, frm.oCleScad.strDittaCorrente)
            Assert.EndsWith(" - " & strAttesa, frm.Text)
          Finally
            ChiudiForm(frm, host)
          End Try
        End Using
      Next
    Finally
      oCld.Execute("DELETE FROM tabanaz WHERE codditt = 'ZZ192'")
    End Try
  End Sub

  ''' <summary>The grid, bound while the window had nothing open (disabled), takes input in its cells once Nuovo enables it.</summary>
  <Fact>
  Public Sub TlbNuovo_GrigliaLegataDisabilitata_CelleScrivibili()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGSCAD, host)
      Try
        frm.tlbNuovo.PerformClick()
        frm.tlbRecNuovo.PerformClick()
        Dim grid As DataGridView = frm.grScad
        Dim nRiga As Integer = frm.grvScad.FocusedRowHandle
        Assert.True(ScriviCella(grid, nRiga, "sc_numpar", "12"))
        Assert.Equal(12, NTSCInt(DirectCast(frm.dcScad.Current, DataRowView)("sc_numpar")))
      Finally
        frm.dsScad.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
  ''' <summary>
  ''' A number typed in the grid's new-item line, then Tab and Enter: the focus moves on along the row and down, nothing fails (the
  ''' value written makes the entity add its colour columns to the list, and Mono's grid built its rows again while moving).
  ''' </summary>
  <Fact>
  Public Sub RigaNuova_DigitataETabEInvio_IlFuocoProsegue()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGSCAD, host)
      Try
        frm.tlbNuovo.PerformClick()
        Dim grid As DataGridView = frm.grScad
        grid.Focus()
        grid.CurrentCell = grid.Rows(grid.NewRowIndex).Cells("sc_conto")
        grid.BeginEdit(True)
        Digita(grid.EditingControl, Conto.ToString)
        PremiTasto(grid, Keys.Tab)
        Assert.Equal("sc_annpar", grid.Columns(grid.CurrentCell.ColumnIndex).Name)
        PremiTasto(grid, Keys.Enter)
        Assert.DoesNotContain(op.lstTesti, Function(t) t.Contains("range") OrElse t.Contains("Index"))
      Finally
        frm.dsScad.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' In the selection window of Apri, F5 on Conto opens the accounts' zoom: the account picked there comes into the field with
  ''' its description, and Conferma filters on it.
  ''' </summary>
  <Fact>
  Public Sub TlbApri_F5SulConto_ContoDalloZoom()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim strConto As String = "", strDescr As String = ""
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If f.Name = "FRMCGSESC" AndAlso f.Visible Then
                                 tmr.Stop()
                                 Dim fs As Object = f
                                 Using z As New SceltaDaZoom("an_conto", Conto.ToString)
                                   Digita(fs.edConto, "")
                                   PremiTasto(fs.edConto, Keys.F5)
                                 End Using
                                 PremiTasto(fs.edConto, Keys.Tab)
                                 strConto = fs.edConto.Text
                                 strDescr = fs.lbXx_conto.Text
                                 fs.cmdConferma.PerformClick()
                                 Exit For
                               End If
                             Next
                           End Sub
      Dim frm As Object = ApriDietroLicenza(New FRMCGSCAD, host)
      Try
        tmr.Start()
        frm.tlbApri.PerformClick()
        Assert.Equal(Conto.ToString, strConto)
        Assert.Equal("Cliente scadenze 192", strDescr)
        Assert.StartsWith("sc_conto = " & Conto & "§", CStr(frm.strLastWhereOpen))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A date past the column's limits typed in a cell, then a click outside the grid: its message once, the cell kept in edit.</summary>
  <Fact>
  Public Sub GrigliaDataFuoriLimiti_ClicFuori_UnMessaggio()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGSCAD, host)
      Try
        frm.tlbNuovo.PerformClick()
        NuovaRiga(frm, 7, 1, 1250D)
        Dim grid As DataGridView = frm.grScad
        grid.Focus()
        grid.CurrentCell = grid.Rows(frm.grvScad.FocusedRowHandle).Cells("sc_datsca")
        grid.BeginEdit(True)
        grid.EditingControl.Text = ""
        Digita(grid.EditingControl, "01/01/2200")
        Clicca(frm.edTotSel, 5)
        Assert.Equal(1, op.lstTesti.Where(Function(s) s.Contains("fuori dai limiti")).Count)
        Assert.True(grid.IsCurrentCellInEditMode AndAlso grid.ContainsFocus)
      Finally
        frm.dsScad.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
