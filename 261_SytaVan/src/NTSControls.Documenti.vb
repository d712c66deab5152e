Option Strict Off
Option Explicit On

' Members of the NTS controls that the sales document forms (part 141) set and call.

Partial Public Class NTSGroupBox
  ''' <summary>The box is one tile of the form's tiled header layout, at position TileIndex.</summary>
  Public Property Tile As Boolean = False
  Public Property TileIndex As Integer = 0
End Class

Partial Public Class NTSMemoBox
  ''' <summary>The value in the form the database holds (the text); set, it is written to the bound column.</summary>
  Public Overridable Property NTSTextDB As String
    Get
      Return Text
    End Get
    Set(ByVal value As String)
      Text = If(value, "")
      If oBinder IsNot Nothing Then oBinder.WriteValue()
    End Set
  End Property
End Class

Partial Public Class NTSCheckBox
  ''' <summary>The border kinds a check box's designer names (the same values as NTSLabel.NTSBorderStyle, which NTSBordeStyle takes).</summary>
  Public Enum NTSBorderStyle As Integer
    None = NTSLabel.NTSBorderStyle.None
    [Default] = NTSLabel.NTSBorderStyle.Default
    Flat = NTSLabel.NTSBorderStyle.Flat
    All = NTSLabel.NTSBorderStyle.All
    RecIncassato = NTSLabel.NTSBorderStyle.RecIncassato
  End Enum
End Class

Partial Public Class NTSTextBox
  ''' <summary>The field of the job a sub-job field depends on (its zoom lists the sub-jobs of that job).</summary>
  Public CommPerSotc As Object = Nothing
  ''' <summary>The text the box had when the user entered it.</summary>
  Public ReadOnly Property NTSTextEnter As String
    Get
      Return NTSOldValue
    End Get
  End Property
  ''' <summary>Proposes the codes used lately, when the style option StyleAutocompleteRecent is on ("N" off, as FRMREGSRE sets it): opens the field's zoom (NTSCallZoom).</summary>
  Public Overridable Sub AvviaPropostaRecent()
    If oMenu Is Nothing OrElse oMenu.App.StyleAutocompleteRecent = "N" Then Return
    NTSCallZoom()
  End Sub
End Class

Partial Public Class NTSGridColumn
  ''' <summary>The values a combo cell of the column may take, separated by "§" ("" any).</summary>
  Public NTSComboValueOk As String = ""
  ''' <summary>The job column a sub-job column depends on.</summary>
  Public CommPerSotc As Object = Nothing
  ''' <summary>The article column offers the smart article search.</summary>
  Public NTSSmartArt As Boolean = True
End Class

Partial Public Class NTSGridView
  ''' <summary>The name of the column ("S"/"N") that marks the rows chosen in a multiple selection.</summary>
  Public NTSColonnaMultiselezione As String = ""
  Private dicLayout As New Dictionary(Of Integer, KeyValuePair(Of String, List(Of NTSGridColumn)))
  Private WithEvents liLayoutGrid As NTSListBox = Nothing

  ''' <summary>
  ''' Layout nLayout of the grid: the columns lsCol under the name strNome, listed in liLayout;
  ''' choosing it in the list shows those columns only (the first item, "all", shows every column) and raises NTSLayoutChanged.
  ''' </summary>
  Public Overridable Sub NTSSetParamLayout(ByVal nLayout As Integer, ByVal strNome As String, ByVal liLayout As NTSListBox, ByVal lsCol As List(Of NTSGridColumn))
    dicLayout(nLayout) = New KeyValuePair(Of String, List(Of NTSGridColumn))(strNome, lsCol)
    liLayoutGrid = liLayout
    If liLayout Is Nothing Then Return
    If liLayout.Items.Count = 0 Then liLayout.Items.Add("Tutte le colonne")
    If Not liLayout.Items.Contains(strNome) Then liLayout.Items.Add(strNome)
  End Sub

  ''' <summary>Takes layout nLayout out of the list.</summary>
  Public Overridable Sub NTSRemoveLayout(ByVal nLayout As Integer)
    If Not dicLayout.ContainsKey(nLayout) Then Return
    If liLayoutGrid IsNot Nothing Then liLayoutGrid.Items.Remove(dicLayout(nLayout).Key)
    dicLayout.Remove(nLayout)
  End Sub

  Private Sub liLayoutGrid_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles liLayoutGrid.SelectedIndexChanged
    Dim strNome As String = NTSCStr(liLayoutGrid.SelectedItem)
    Dim lsCol As List(Of NTSGridColumn) = Nothing
    For Each kv As KeyValuePair(Of Integer, KeyValuePair(Of String, List(Of NTSGridColumn))) In dicLayout
      If kv.Value.Key = strNome Then lsCol = kv.Value.Value
    Next
    For Each col As DevExpress.XtraGrid.Columns.GridColumn In Columns
      If TypeOf col Is NTSGridColumn Then col.Visible = (lsCol Is Nothing OrElse lsCol.Contains(DirectCast(col, NTSGridColumn)))
    Next
    NTSLayoutChangedRaise()
  End Sub

  ''' <summary>Marks "S" in the multiple selection column of every row the grid shows.</summary>
  Public Overridable Sub NTSSelezionaRigheVisibili()
    ImpostaSelezione("S")
  End Sub

  ''' <summary>Marks "N" in the multiple selection column of every row the grid shows.</summary>
  Public Overridable Sub NTSDeselezionaRigheVisibili()
    ImpostaSelezione("N")
  End Sub

  ''' <summary>The untouched row the last NTSNuovo started is the real grid's new-item row, no row the grid shows: it is left so.</summary>
  Private Sub ImpostaSelezione(ByVal strVal As String)
    If NTSColonnaMultiselezione = "" Then Return
    Dim col As DevExpress.XtraGrid.Columns.GridColumn = Columns.ColumnByName(NTSColonnaMultiselezione)
    If col Is Nothing Then col = Columns.ColumnByFieldName(NTSColonnaMultiselezione)
    If col Is Nothing Then Return
    For i As Integer = 0 To DataRowCount - 1
      If Not RigaNuovaIntatta(GetDataRow(i)) Then SetRowCellValue(i, col, strVal)
    Next
  End Sub

  ''' <summary>
  ''' A click on a row's cell of the multiple selection column, or Space while that cell is focused, switches the row between the
  ''' column's check and uncheck values (NTSSetParamCHK's), while the column is Enabled. Only a cell that takes no edit of its own is
  ''' switched here (the designer's AllowEdit False, as FRMVEBOLL's Sel.): an editable check cell switches by itself.
  ''' </summary>
  Private Sub NTSGridView_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MyBase.MouseUp
    If e.Button <> MouseButtons.Left Then Return
    Dim hi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = CalcHitInfo(e.Location)
    If hi.InRowCell AndAlso hi.RowHandle = FocusedRowHandle AndAlso hi.Column Is FocusedColumn Then InvertiSelezione()
  End Sub

  Private Sub NTSGridView_KeyDownSelezione(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
    If e.KeyData = Keys.Space AndAlso InvertiSelezione() Then e.Handled = True
  End Sub

  ''' <summary>Switches the focused cell, when it is one of the multiple selection column that NTSGridView_MouseUp describes; False otherwise.</summary>
  Private Function InvertiSelezione() As Boolean
    Dim nc As NTSGridColumn = TryCast(FocusedColumn, NTSGridColumn)
    If nc Is Nothing OrElse NTSColonnaMultiselezione = "" OrElse nc IsNot NTSGetColumnByName(NTSColonnaMultiselezione) OrElse Not nc.Enabled OrElse Not nc.ReadOnly OrElse Not IsValidRowHandle(FocusedRowHandle) Then Return False
    SetRowCellValue(FocusedRowHandle, nc, If(NTSCStr(GetRowCellValue(FocusedRowHandle, nc)) = NTSCStr(nc.NTSCheckValue), nc.NTSUnCheckValue, nc.NTSCheckValue))
    Return True
  End Function
End Class

Partial Public Class NTSFlowLayoutPanel
  Public oMenu As CLE__MENU = Nothing
  Public strCaption As String = ""
  ''' <summary>The menu and the name of the layout the panel holds.</summary>
  Public Overridable Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCapt As String)
    oMenu = Menu
    strCaption = strCapt
  End Sub
End Class

Partial Public Class NTSPanel
  ''' <summary>The bar manager of the panel's toolbar, when it has one.</summary>
  Public Property Manager As Object = Nothing
End Class

Partial Public Class NTSBarButtonItem
  ''' <summary>The toolbar button acts on grid grv: it is enabled when the grid has rows past position nPos.</summary>
  Public Overridable Sub NTSGridToolbarSetGridPos(ByVal grv As NTSGridView, ByVal nPos As Integer)
    Me.Tag = grv
    If grv IsNot Nothing Then Me.Enabled = grv.RowCount > nPos
  End Sub
End Class

Partial Public Class NTSBarSubItem
  ''' <summary>As NTSBarButtonItem.NTSGridToolbarSetGridPos.</summary>
  Public Overridable Sub NTSGridToolbarSetGridPos(ByVal grv As NTSGridView, ByVal nPos As Integer)
    Me.Tag = grv
    If grv IsNot Nothing Then Me.Enabled = grv.RowCount > nPos
  End Sub
End Class

Partial Public Class NTSBarMenuItem
  ''' <summary>The border the item is drawn with.</summary>
  Public Property Border As DevExpress.XtraEditors.Controls.BorderStyles = DevExpress.XtraEditors.Controls.BorderStyles.Default
End Class

Partial Public Class NTSPopupMenu
  ''' <summary>The sub menu item the popup menu opens under (a form's tools menu).</summary>
  Public Property NTSSubMenuItem As NTSBarSubItem = Nothing
End Class
