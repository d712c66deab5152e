Imports Xunit
Imports DevExpress.XtraGrid.Views.Base

''' <summary>
''' 261: the NTS controls the forms are built from (BNNTSCTL), on a shown window with a grid bound to a
''' DataTable through a BindingSource, as the grid forms bind theirs (060 FRM__CIVA: dcCiva on TABCIVA).
''' Message boxes that the controls open are answered by a timer, as the operator would.
''' </summary>
Public Class NTSControlsTest

  ''' <summary>Answers each message box with a given button and keeps its text.</summary>
  Private Class Operatore
    Implements IDisposable
    Private WithEvents tmr As New Timer
    Public lstMessaggi As New List(Of String)
    Public Risposta As DialogResult

    Public Sub New(ByVal res As DialogResult)
      Risposta = res
      tmr.Interval = 100
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      Dim lst As New List(Of Form)
      For Each f As Form In Application.OpenForms
        lst.Add(f)
      Next
      For Each f As Form In lst
        If f.Modal AndAlso f.GetType.Name.Contains("MessageBox") Then
          lstMessaggi.Add(f.Text)
          f.DialogResult = Risposta
        End If
      Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Stop()
      tmr.Dispose()
    End Sub
  End Class

  ''' <summary>A window with a grid on tabciva rows and text boxes bound by NTSDbField.</summary>
  Private Class Finestra
    Inherits Form
    Public grCiva As New NTSGrid
    Public WithEvents grvCiva As New NTSGridView
    Public tb_codciva As New NTSGridColumn
    Public tb_desciva As New NTSGridColumn
    Public tb_vp11 As New NTSGridColumn
    Public edDesc As New NTSTextBoxStr
    Public edAltro As New NTSTextBoxStr
    Public ckVp11 As New NTSCheckBox
    Public dtt As New DataTable("tabciva")
    Public dc As New BindingSource
    Public lstEventi As New List(Of String)
    Public bRifiuta As Boolean = False

    Public Sub New(ByVal nRighe As Integer)
      dtt.Columns.Add("tb_codciva", GetType(Integer))
      dtt.Columns.Add("tb_desciva", GetType(String))
      dtt.Columns.Add("tb_vp11", GetType(String))
      For i As Integer = 1 To nRighe
        dtt.Rows.Add(i, "Codice " & i, If(i Mod 2 = 0, "S", "N"))
      Next
      dtt.AcceptChanges()
      grCiva.Dock = DockStyle.Fill
      grCiva.MainView = grvCiva
      grvCiva.GridControl = grCiva
      grvCiva.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {tb_codciva, tb_desciva, tb_vp11})
      tb_codciva.Name = "tb_codciva" : tb_codciva.Visible = True : tb_codciva.VisibleIndex = 0
      tb_desciva.Name = "tb_desciva" : tb_desciva.Visible = True : tb_desciva.VisibleIndex = 1
      tb_vp11.Name = "tb_vp11" : tb_vp11.Visible = True : tb_vp11.VisibleIndex = 2
      grvCiva.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
      tb_codciva.NTSSetParamNUMTabe(Nothing, "Cod. IVA", 110)
      tb_desciva.NTSSetParamSTR(Nothing, "Descr. IVA", 20, False)
      tb_vp11.NTSSetParamCHK(Nothing, "VP1/1", "S", "N")
      tb_desciva.NTSSetRichiesto()
      edDesc.NTSDbField = "TABCIVA.tb_desciva"
      edAltro.NTSDbField = "altra.tb_desciva"
      ckVp11.NTSText.NTSDbField = "tabciva.tb_vp11"
      edDesc.Dock = DockStyle.Bottom
      ckVp11.Dock = DockStyle.Bottom
      Controls.Add(grCiva)
      Controls.Add(edDesc)
      Controls.Add(edAltro)
      Controls.Add(ckVp11)
      dc.DataSource = dtt
      grCiva.DataSource = dc
      NTSDataBinding.NTSAddDataBinding(dc, Me)
    End Sub

    Private Sub grvCiva_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs) Handles grvCiva.NTSFocusedRowChanged
      lstEventi.Add("FocusedRowChanged " & e.FocusedRowHandle)
    End Sub

    Private Sub grvCiva_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As RowAllowEventArgs) Handles grvCiva.NTSBeforeRowUpdate
      lstEventi.Add("BeforeRowUpdate " & e.RowHandle)
      If bRifiuta Then e.Allow = False
    End Sub
  End Class

  Private Shared Function Apri(ByVal nRighe As Integer) As Finestra
    Dim f As New Finestra(nRighe)
    f.Show()
    Application.DoEvents()
    Return f
  End Function

  <Fact>
  Public Sub ColumnsWithoutFieldNameBindByName()
    Using f As Finestra = Apri(3)
      Assert.Equal("tb_codciva", f.tb_codciva.FieldName)
      Assert.Equal(3, f.grvCiva.DataRowCount)
      Assert.Equal(2, f.grvCiva.GetRowCellValue(1, f.tb_codciva))
      Assert.Equal("Codice 2", f.grvCiva.GetRowCellDisplayText(1, f.tb_desciva))
    End Using
  End Sub

  <Fact>
  Public Sub BindingFocusesFirstRowOnce()
    Using f As Finestra = Apri(3)
      Application.DoEvents()
      Assert.Equal(New String() {"FocusedRowChanged 0"}, f.lstEventi.ToArray)
      Assert.Equal(1, f.grvCiva.GetFocusedRowCellValue(f.tb_codciva))
    End Using
  End Sub

  <Fact>
  Public Sub UnchangedRowSavesNothing()
    Using f As Finestra = Apri(2)
      Assert.Equal(NTSTipoSave.nts_Altro, f.grvCiva.NTSSalvaRigaCorrente(f.dc, False))
      Assert.Equal(DataRowState.Unchanged, f.dtt.Rows(0).RowState)
    End Using
  End Sub

  <Fact>
  Public Sub ChangedRowAnsweredYesIsWritten()
    Using f As Finestra = Apri(2), op As New Operatore(DialogResult.Yes)
      f.grvCiva.SetFocusedRowCellValue(f.tb_desciva, "Nuova descrizione")
      Assert.Equal(NTSTipoSave.nts_Record, f.grvCiva.NTSSalvaRigaCorrente(f.dc, False))
      Assert.Equal(1, op.lstMessaggi.Count)
      Assert.Equal(DataRowState.Modified, f.dtt.Rows(0).RowState)
      Assert.Equal("Nuova descrizione", f.dtt.Rows(0)("tb_desciva"))
    End Using
  End Sub

  <Fact>
  Public Sub TextStillInTheCellEditorIsSaved()
    Using f As Finestra = Apri(2), op As New Operatore(DialogResult.Yes)
      f.grvCiva.FocusedColumn = f.tb_desciva
      f.grvCiva.ShowEditor()
      f.grCiva.EditingControl.Text = "Scritta nella cella"
      Assert.Equal(NTSTipoSave.nts_Record, f.grvCiva.NTSSalvaRigaCorrente(f.dc, False))
      Assert.Equal("Scritta nella cella", f.dtt.Rows(0)("tb_desciva"))
    End Using
  End Sub

  <Fact>
  Public Sub ChangedRowAnsweredNoOrCancel()
    Using f As Finestra = Apri(2), op As New Operatore(DialogResult.No)
      f.grvCiva.SetFocusedRowCellValue(f.tb_desciva, "Altra")
      Assert.Equal(NTSTipoSave.nts_Ripristina, f.grvCiva.NTSSalvaRigaCorrente(f.dc, False))
      op.Risposta = DialogResult.Cancel
      Assert.Equal(NTSTipoSave.nts_NoSave, f.grvCiva.NTSSalvaRigaCorrente(f.dc, False))
      Assert.True(f.grvCiva.NTSRipristinaRigaCorrenteBefore(f.dc, False))
      Assert.Equal("Codice 1", f.dtt.Rows(0)("tb_desciva"))
      Assert.Equal(DataRowState.Unchanged, f.dtt.Rows(0).RowState)
    End Using
  End Sub

  <Fact>
  Public Sub RequiredColumnLeftEmptyIsNotSaved()
    Using f As Finestra = Apri(1), op As New Operatore(DialogResult.OK)
      f.grvCiva.SetFocusedRowCellValue(f.tb_desciva, "")
      Assert.Equal(NTSTipoSave.nts_NoSave, f.grvCiva.NTSSalvaRigaCorrente(f.dc, False, True))
      Assert.Contains(op.lstMessaggi, Function(s) True)
      Assert.Equal(DataRowState.Unchanged, f.dtt.Rows(0).RowState)
    End Using
  End Sub

  <Fact>
  Public Sub LeavingChangedRowAsksAndCanBeRefused()
    Using f As Finestra = Apri(3)
      f.grvCiva.FocusedRowHandle = 0
      Application.DoEvents()
      f.grvCiva.SetFocusedRowCellValue(f.tb_desciva, "Cambiata")
      f.bRifiuta = True
      f.lstEventi.Clear()
      f.grvCiva.FocusedRowHandle = 1
      Application.DoEvents()
      Application.DoEvents()
      Assert.Contains("BeforeRowUpdate 0", f.lstEventi)
      Assert.DoesNotContain("FocusedRowChanged 1", f.lstEventi)
      Assert.Equal(0, f.grvCiva.FocusedRowHandle)
      f.bRifiuta = False
      f.grvCiva.FocusedRowHandle = 2
      Application.DoEvents()
      Assert.Equal(2, f.grvCiva.FocusedRowHandle)
      Assert.Contains("FocusedRowChanged 2", f.lstEventi)
    End Using
  End Sub

  <Fact>
  Public Sub NuovoOnEmptyTableAddsFocusedRow()
    Using f As Finestra = Apri(0)
      f.grvCiva.NTSNuovo("")
      Application.DoEvents()
      Assert.Equal(1, f.grvCiva.DataRowCount)
      Assert.Equal(0, f.grvCiva.FocusedRowHandle)
      Assert.Contains("FocusedRowChanged 0", f.lstEventi)
      f.grvCiva.NTSAllowInsert = False
      f.grvCiva.NTSNuovo("")
      Assert.Equal(1, f.grvCiva.DataRowCount)
    End Using
  End Sub

  <Fact>
  Public Sub DeleteRemovesCurrentRowOnlyWhenAllowed()
    Using f As Finestra = Apri(3)
      f.grvCiva.FocusedRowHandle = 1
      Application.DoEvents()
      f.grvCiva.NTSAllowDelete = False
      Assert.False(f.grvCiva.NTSDeleteRigaCorrente(f.dc, False))
      f.grvCiva.NTSAllowDelete = True
      Dim dr As DataRow = Nothing
      Assert.True(f.grvCiva.NTSDeleteRigaCorrente(f.dc, False, dr))
      Assert.Equal(2, dr("tb_codciva"))
      Assert.Equal(2, f.grvCiva.DataRowCount)
    End Using
  End Sub

  <Fact>
  Public Sub BoundControlsFollowTheRowAndWriteOnlyChanges()
    Using f As Finestra = Apri(2)
      Assert.Equal("Codice 1", f.edDesc.Text)
      Assert.Equal("", f.edAltro.Text)
      Assert.False(f.ckVp11.Checked)
      f.dc.Position = 1
      Application.DoEvents()
      Assert.Equal("Codice 2", f.edDesc.Text)
      Assert.True(f.ckVp11.Checked)
      f.edDesc.NTSTextDB = "Codice 2"
      f.dc.EndEdit()
      Assert.Equal(DataRowState.Unchanged, f.dtt.Rows(1).RowState)
      f.edDesc.NTSTextDB = "Scritta dal campo"
      f.dc.EndEdit()
      Assert.Equal("Scritta dal campo", f.dtt.Rows(1)("tb_desciva"))
      Assert.Equal(DataRowState.Modified, f.dtt.Rows(1).RowState)
    End Using
  End Sub

  <Fact>
  Public Sub DatesAndNumbersAreReadAsTyped()
    Dim dt As Date
    Assert.True(NTSTextBoxData.ParseData("010224", dt))
    Assert.Equal(New Date(2024, 2, 1), dt)
    Assert.True(NTSTextBoxData.ParseData("5/3/2023", dt))
    Assert.Equal(New Date(2023, 3, 5), dt)
    Assert.False(NTSTextBoxData.ParseData("31/02/2024", dt))
    Assert.Equal(12.5D, NTSTextBoxNum.ParseNum("12.5"))
    Assert.Equal(0D, NTSTextBoxNum.ParseNum("abc"))
  End Sub
End Class
