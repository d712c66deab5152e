Imports Xunit

''' <summary>
''' 231: the sales budget FRMTEBUVE (BNTEBUVE) with its selection FRMTESEBV, on 676 CLETEBUVE and
''' 675 CLDTEBUVE. The licence holds none of its modules, so it is opened behind CanExecute.
''' </summary>
Public Class TebuveFormTest
  Private Const ANNO As Integer = 2091

  ''' <summary>Fills the selection dialog FRMTESEBV when it opens (a budget by agent of year ANNO, of the type it proposes) and confirms it.</summary>
  Private Class Selezione
    Implements IDisposable
    Private WithEvents tmr As New Timer
    Private exAzione As Exception
    Private bApri As Boolean

    ''' <summary>bApriBudget: the selection of Apri (the agent's filter ticked), not of Nuovo.</summary>
    Public Sub New(Optional ByVal bApriBudget As Boolean = False)
      bApri = bApriBudget
      tmr.Interval = 100
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      Dim frm As Object = Nothing
      For Each f As Form In Application.OpenForms
        If f.GetType.Name = "FRMTESEBV" AndAlso f.Visible Then frm = f
      Next
      If frm Is Nothing Then Return
      tmr.Stop()
      Application.DoEvents()
      Try
        ' The type is left as the dialog proposes it on its first showing (monthly).
        frm.edAnno.Text = ANNO.ToString
        If bApri Then frm.ckCodage.Checked = True Else frm.ckNuovoCodage.Checked = True
        frm.cmdOk.PerformClick()
      Catch ex As Exception
        exAzione = ex
      Finally
        If frm.Visible Then frm.Close()
      End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Stop()
      tmr.Dispose()
      If exAzione IsNot Nothing Then Throw New Exception("FRMTESEBV: " & exAzione.Message, exAzione)
    End Sub
  End Class

  ''' <summary>The dialog FRMTESEBV as the user fills it: the type picked in its combo with the keyboard (Settimanale, then Mensile), the year typed, the agent ticked.</summary>
  Private Class SelezioneAMano
    Implements IDisposable
    Private WithEvents tmr As New Timer With {.Interval = 100}
    Public strTipoSettimanale As String = ""
    Private exAzione As Exception

    Public Sub New()
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      Dim frm As Object = Nothing
      For Each f As Form In Application.OpenForms
        If f.GetType.Name = "FRMTESEBV" AndAlso f.Visible Then frm = f
      Next
      If frm Is Nothing Then Return
      tmr.Stop()
      Application.DoEvents()
      Try
        Freccia(frm.cbTipo, Keys.Down)
        strTipoSettimanale = NTSCStr(frm.cbTipo.SelectedValue)
        Freccia(frm.cbTipo, Keys.Up)
        Digita(frm.edAnno, ANNO.ToString)
        If Not CBool(frm.ckNuovoCodage.Checked) Then Digita(frm.ckNuovoCodage, " ")
        frm.cmdOk.PerformClick()
      Catch ex As Exception
        exAzione = ex
      Finally
        If frm.Visible Then frm.Close()
      End Try
    End Sub

    ''' <summary>The arrow key nKey pressed in ctl (focused first), as the window system sends it.</summary>
    Private Sub Freccia(ByVal ctl As Control, ByVal nKey As Keys)
      ctl.Focus()
      Application.DoEvents()
      Dim mi As Reflection.MethodInfo = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
      For Each m As Message In New Message() {Message.Create(ctl.Handle, &H100, New IntPtr(nKey), IntPtr.Zero), Message.Create(ctl.Handle, &H101, New IntPtr(nKey), IntPtr.Zero)}
        mi.Invoke(ctl, New Object() {m})
      Next
      Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Stop()
      tmr.Dispose()
      If exAzione IsNot Nothing Then Throw New Exception("FRMTESEBV: " & exAzione.Message, exAzione)
    End Sub
  End Class

  ''' <summary>
  ''' The user's way: the selection filled by hand (the type combo takes Settimanale, then Mensile), the budget's labels
  ''' shown, Record nuovo from the toolbar, the row's cells typed in the grid and the budget saved: budven holds it.
  ''' </summary>
  <Fact>
  Public Sub SelezioneAMano_RigaDigitata_EInBudven()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMTEBUVE, host)
      Try
        Dim strSett As String
        Using sel As New SelezioneAMano
          frm.tlbNuovo.PerformClick()
          strSett = sel.strTipoSettimanale
        End Using
        Assert.Equal("S", strSett)
        Assert.True(frm.pnForm.Visible)
        Assert.Equal("Mensile", CStr(frm.lbTipobudget.Text))
        Assert.Equal(ANNO.ToString, CStr(frm.lbAnno.Text))
        frm.tlbRecordNuovo.PerformClick()
        Dim grid As DataGridView = frm.grBuve
        Dim nRiga As Integer = frm.grvBuve.FocusedRowHandle
        Assert.True(ScriviCella(grid, nRiga, "bv_mese", "Marzo"))
        Assert.True(ScriviCella(grid, nRiga, "bv_codage", "9871"))
        Assert.True(ScriviCella(grid, nRiga, "bv_qtaini", "10"))
        Assert.True(ScriviCella(grid, nRiga, "bv_valini", "250"))
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT bv_tipork, bv_valini FROM budven WHERE codditt = 'DEMO' AND bv_anno = @p0 AND bv_mese = 3 AND bv_codage = 9871", CLE__APP.DBTIPO.DBAZI, ANNO)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("M", NTSCStr(dtt.Rows(0)!bv_tipork))
        Assert.Equal(250D, NTSCDec(dtt.Rows(0)!bv_valini))
        ' Saved, the window goes back to the selection.
        Assert.False(frm.pnForm.Visible)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A budget of budven opened (Apri, the selection confirmed): the window holds one grid, the one showing its row.</summary>
  <Fact>
  Public Sub TlbApri_BudgetInBudven_Mostrato()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO budven (codditt, bv_tipork, bv_anno, bv_mese, bv_settim, bv_magaz, bv_codage, bv_codcfam, bv_conto, bv_codgmer, bv_qtaini, bv_valini)" &
                 " VALUES ('DEMO', 'M', @p0, 3, 0, 0, 9871, ' ', 0, 0, 10, 250)", CLE__APP.DBTIPO.DBAZI, ANNO)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMTEBUVE, host)
      Try
        Using sel As New Selezione(True)
          frm.tlbApri.PerformClick()
        End Using
        Dim grid As DataGridView = Assert.Single(CType(frm, Form).Controls.Find("grBuve", True))
        Assert.True(grid.Visible)
        Assert.Equal(1, grid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Agent 88 typed in the new-item line, Tab, Down: the save asked is refused (No), the row typed goes and the focus
  ''' moves on to the new-item line (the move went to the index the row left had, past the grid's rows).
  ''' </summary>
  <Fact>
  Public Sub RigaDigitata_GiuNonSalvata_RigaScartata()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde With {.Risposta = DialogResult.No}
      Dim frm As Object = ApriDietroLicenza(New FRMTEBUVE, host)
      Try
        Using sel As New Selezione
          frm.tlbNuovo.PerformClick()
        End Using
        Dim grid As DataGridView = frm.grBuve
        ScriviCella(grid, grid.NewRowIndex, "bv_codage", "88")
        PremiTasto(grid, Keys.Tab)
        PremiTasto(grid, Keys.Down)
        Assert.Contains(op.lstTesti, Function(t) t.StartsWith("Salvare le modifiche"))
        Assert.Equal(0, frm.dsBuve.Tables("BUDVEN").Rows.Count)
        Assert.True(grid.Rows(grid.CurrentCell.RowIndex).IsNewRow)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO tabcage (codditt, tb_codcage, tb_descage) VALUES ('DEMO', 9871, 'Agente budget test')")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM budven WHERE codditt = 'DEMO' AND bv_anno = @p0", CLE__APP.DBTIPO.DBAZI, ANNO)
    oCld.ExecutePar("DELETE FROM budvend WHERE codditt = 'DEMO' AND bvd_anno = @p0", CLE__APP.DBTIPO.DBAZI, ANNO)
    oCld.Execute("DELETE FROM tabcage WHERE codditt = 'DEMO' AND tb_codcage IN (9871, 9872)")
    oCld.Execute("DELETE FROM regprop WHERE rp_liv1 = 'BSTEBUVE'")
    oCld.ExecutePar("DELETE FROM regdir WHERE rd_liv1 = @p0", CLE__APP.DBTIPO.DBAZI, "BSTEBUVE")
  End Sub

  ''' <summary>New budget from the toolbar, one row for agent nCodage in March, saved with the toolbar.</summary>
  Private Sub NuovaRiga(ByVal frm As Object, ByVal nCodage As Integer)
    Using sel As New Selezione
      frm.tlbNuovo.PerformClick()
    End Using
    Assert.True(frm.pnForm.Visible)
    Assert.Equal("Mensile", CStr(frm.lbTipobudget.Text))
    Assert.Equal(ANNO.ToString, CStr(frm.lbAnno.Text))
    frm.tlbRecordNuovo.PerformClick()
    Dim drv As DataRowView = DirectCast(frm.dcBuve.Current, DataRowView)
    drv("bv_mese") = 3
    drv("bv_codage") = nCodage
    drv("bv_qtaini") = 10
    drv("bv_valini") = 250
    frm.tlbSalva.PerformClick()
  End Sub

  <Fact>
  Public Sub TlbSalva_AgenteInesistente_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMTEBUVE, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleBuve, CLETEBUVE).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        NuovaRiga(frm, 9872)
        Assert.Contains(lstMsg, Function(s) s.Contains("9872") AndAlso s.Contains("inesistente"))
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT bv_anno FROM budven WHERE codditt = 'DEMO' AND bv_anno = @p0", CLE__APP.DBTIPO.DBAZI, ANNO).Rows.Count)
        Assert.True(frm.pnForm.Visible)
      Finally
        frm.dsBuve.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Deleting a stored row, refused at the prompt: the row and its article details stay.</summary>
  <Fact>
  Public Sub TlbRecordCancella_Rifiutata_DettagliRestano()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO budven (codditt, bv_tipork, bv_anno, bv_mese, bv_settim, bv_magaz, bv_codage, bv_codcfam, bv_conto, bv_codgmer, bv_qtaini, bv_valini)" &
                 " VALUES ('DEMO', 'M', @p0, 3, 0, 0, 9871, ' ', 0, 0, 10, 250)", CLE__APP.DBTIPO.DBAZI, ANNO)
    oCld.ExecutePar("INSERT INTO budvend (codditt, bvd_tipork, bvd_anno, bvd_mese, bvd_codage, bvd_codart, bvd_qtaini) VALUES ('DEMO', 'M', @p0, 3, 9871, 'ART231', 10)", CLE__APP.DBTIPO.DBAZI, ANNO)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde With {.Risposta = DialogResult.No}
      Dim frm As Object = ApriDietroLicenza(New FRMTEBUVE, host)
      Try
        Using sel As New Selezione(True)
          frm.tlbApri.PerformClick()
        End Using
        frm.tlbRecordCancella.PerformClick()
        Assert.Contains(op.lstTesti, Function(s) s.StartsWith("Confermi la cancellazione"))
        Assert.Equal(1, oCld.OpenRecordsetPar("SELECT bv_anno FROM budven WHERE codditt = 'DEMO' AND bv_anno = @p0", CLE__APP.DBTIPO.DBAZI, ANNO).Rows.Count)
        Assert.Equal(1, oCld.OpenRecordsetPar("SELECT bvd_anno FROM budvend WHERE codditt = 'DEMO' AND bvd_anno = @p0", CLE__APP.DBTIPO.DBAZI, ANNO).Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
