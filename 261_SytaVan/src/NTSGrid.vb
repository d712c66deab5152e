' NTS grid controls: NTSGrid (a GridControl), NTSGridView (a GridView) and NTSGridColumn (a GridColumn).
' The view adds what the forms call: the column parameters (NTSSetParam...), the insert/update/delete
' rights, saving, restoring and deleting the focused row through the form's BindingSource, and the NTS
' events raised from the DevExpress ones.
Imports System.ComponentModel
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository

''' <summary>
''' Outcome of NTSSalvaRigaCorrente. The values are those of the DialogResult answers the forms
''' compare them with (Yes saves, No restores, Cancel stops, Abort is anything else).
''' </summary>
Public Enum NTSTipoSave As Integer
  nts_NoSave = 2
  nts_Altro = 3
  nts_Record = 6
  nts_Ripristina = 7
End Enum

Public Class NTSRepositoryItemButtonEdit
  Inherits RepositoryItemButtonEdit
End Class

Public Class NTSRepositoryItemCheckEdit
  Inherits RepositoryItemCheckEdit
End Class

Public Class NTSRepositoryItemMemoEdit
  Inherits RepositoryItemMemoEdit
End Class

''' <summary>The list of a combo column: shows DisplayMember, stores ValueMember.</summary>
Public Class NTSRepositoryItemComboBox
  Inherits RepositoryItemLookUpEdit

  Public nItemHeight As Integer = 0
  Public nItemsVisible As Integer = 0

  ''' <summary>Height of a list row and how many rows the list shows.</summary>
  Public Sub NTSSetItemHeight(ByVal nHeight As Integer, ByVal nRows As Integer)
    nItemHeight = nHeight
    nItemsVisible = nRows
    DropDownRows = nRows
  End Sub
End Class

''' <summary>What NTSRowColChange reports: the row and column left and the ones reached.</summary>
Public Class NTSRowColChangeEventArgs
  Inherits EventArgs

  Public PrevRowHandle As Integer
  Public RowHandle As Integer
  Public PrevColumn As GridColumn
  Public Column As GridColumn

  Public Sub New(ByVal nPrevRow As Integer, ByVal nRow As Integer, ByVal colPrev As GridColumn, ByVal col As GridColumn)
    PrevRowHandle = nPrevRow
    RowHandle = nRow
    PrevColumn = colPrev
    Column = col
  End Sub
End Class

Public Delegate Sub NTSRowColChangeEventHandler(ByVal sender As Object, ByRef e As NTSRowColChangeEventArgs)

''' <summary>The grid control.</summary>
Public Class NTSGrid
  Inherits GridControl

  ''' <summary>When True the last column is not stretched to the grid's width.</summary>
  Public Property NTSNoRidimensionamentoUltimaColonna As Boolean = False

  Public ReadOnly Property NTSGridView As NTSGridView
    Get
      Return TryCast(MainView, NTSGridView)
    End Get
  End Property
End Class

''' <summary>A grid column with the NTS parameters: caption, length, format, range, lookup list, zoom.</summary>
Public Class NTSGridColumn
  Inherits GridColumn

  Private bEnabled As Boolean = True

  Public oMenu As CLE__MENU
  ''' <summary>A column's kind of data, as the NTSSetParam... calls give it: "S" text, "N" number, "D" date, "C" check box, "L" list (combo); the forms compare it with these letters.</summary>
  Public NTSTipoColonna As String = "S"
  Public NTSMaxLength As Integer = 0
  Public NTSFormat As String = ""
  Public NTSMinValue As Decimal = Decimal.MinValue
  Public NTSMaxValue As Decimal = Decimal.MaxValue
  Public NTSNullable As Boolean = True
  Public NTSRichiesto As Boolean = False
  Public NTSTabe As Integer = 0
  Public strZoom As String = ""
  Public NTSCheckValue As Object = "S"
  Public NTSUnCheckValue As Object = "N"
  ''' <summary>The caption NTSSetParam's name replaces: the one the column had when its view's set-up ended (the designer's), or the last name given; a caption the code gives it later stays.</summary>
  Friend strCaptionBase As String = Nothing

  ''' <summary>Raised to open the program that manages the column's code (TipoEvento "OPEN" or "NEW").</summary>
  Public Event NTSZoomGest As NTSEventHandler

  Public Property NTSRepositoryComboBox As NTSRepositoryItemComboBox
  Public Property NTSRepositoryItemCheck As NTSRepositoryItemCheckEdit
  Public Property NTSRepositoryItemMemo As NTSRepositoryItemMemoEdit
  Public Property NTSRepositoryItemText As NTSRepositoryItemButtonEdit

  ''' <summary>A disabled column shows its values but can't be edited.</summary>
  Public Property Enabled As Boolean
    Get
      Return bEnabled
    End Get
    Set(ByVal value As Boolean)
      bEnabled = value
      OptionsColumn.AllowEdit = value
      OptionsColumn.ReadOnly = Not value
    End Set
  End Property

  Public ReadOnly Property NTSView As NTSGridView
    Get
      Return TryCast(View, NTSGridView)
    End Get
  End Property

  ''' <summary>The column's FieldName, or its Name when the designer left FieldName empty; its caption strCaption, unless the code gave it one of its own after the view's set-up.</summary>
  Private Sub SetBase(ByVal Menu As CLE__MENU, ByVal strCaption As String)
    oMenu = Menu
    NTSZOOM.Init(Menu)
    If FieldName = "" Then FieldName = MyBase.Name
    If Caption <> "" AndAlso Caption <> strCaptionBase Then Return
    Caption = strCaption
    strCaptionBase = strCaption
  End Sub

  Public Overridable Sub NTSSetParamSTR(ByVal Menu As CLE__MENU, ByVal strCaption As String, Optional ByVal nMaxLen As Integer = 0, Optional ByVal bNullable As Boolean = True, Optional ByVal bMemo As Boolean = False)
    SetBase(Menu, strCaption)
    NTSTipoColonna = "S"
    NTSMaxLength = nMaxLen
    NTSNullable = bNullable
    If NTSRepositoryItemText Is Nothing Then NTSRepositoryItemText = New NTSRepositoryItemButtonEdit
    NTSRepositoryItemText.MaxLength = nMaxLen
    If nMaxLen > 255 OrElse bMemo Then
      If NTSRepositoryItemMemo Is Nothing Then NTSRepositoryItemMemo = New NTSRepositoryItemMemoEdit
      NTSRepositoryItemMemo.MaxLength = nMaxLen
      ColumnEdit = NTSRepositoryItemMemo
    Else
      ColumnEdit = NTSRepositoryItemText
    End If
  End Sub

  Public Overridable Sub NTSSetParamNUM(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal strFormat As String, Optional ByVal nMaxLen As Integer = 15, Optional ByVal dMin As Decimal = -999999999999D, Optional ByVal dMax As Decimal = 999999999999D)
    SetBase(Menu, strCaption)
    NTSTipoColonna = "N"
    NTSFormat = strFormat
    NTSMaxLength = nMaxLen
    NTSMinValue = dMin
    NTSMaxValue = dMax
    If NTSRepositoryItemText Is Nothing Then NTSRepositoryItemText = New NTSRepositoryItemButtonEdit
    NTSRepositoryItemText.MaxLength = nMaxLen
    NTSRepositoryItemText.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
    NTSRepositoryItemText.DisplayFormat.FormatString = strFormat
    DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
    DisplayFormat.FormatString = strFormat
    AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
    AppearanceCell.Options.UseTextOptions = True
    ColumnEdit = NTSRepositoryItemText
  End Sub

  ''' <summary>A numeric code of table nTabe (the zoom on that table finds it).</summary>
  Public Overridable Sub NTSSetParamNUMTabe(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal nTabe As Integer, Optional ByVal bNullable As Boolean = True)
    NTSSetParamNUM(Menu, strCaption, "0", 9, 0, 999999999)
    NTSTabe = nTabe
    NTSNullable = bNullable
    BottoneGest()
  End Sub

  ''' <summary>A text code of table nTabe.</summary>
  Public Overridable Sub NTSSetParamSTRTabe(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal nTabe As Integer, Optional ByVal bNullable As Boolean = True)
    NTSSetParamSTR(Menu, strCaption, 0, bNullable)
    NTSTabe = nTabe
    BottoneGest()
  End Sub

  ''' <summary>A date column; strTipo "D" is a date, "X" a date with its time; dMin/dMax bound it.</summary>
  Public Overridable Sub NTSSetParamDATA(ByVal Menu As CLE__MENU, ByVal strCaption As String, Optional ByVal bNullable As Boolean = True, Optional ByVal strTipo As String = "D", Optional ByVal dMin As Date = #1/1/1900#, Optional ByVal dMax As Date = #12/31/2099#)
    SetBase(Menu, strCaption)
    NTSTipoColonna = "D"
    NTSNullable = bNullable
    NTSMinDate = dMin
    NTSMaxDate = dMax
    Dim strFmt As String = If(strTipo = "X", "dd/MM/yyyy HH:mm:ss", "dd/MM/yyyy")
    NTSFormat = strFmt
    If NTSRepositoryItemText Is Nothing Then NTSRepositoryItemText = New NTSRepositoryItemButtonEdit
    NTSRepositoryItemText.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
    NTSRepositoryItemText.DisplayFormat.FormatString = strFmt
    DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
    DisplayFormat.FormatString = strFmt
    ColumnEdit = NTSRepositoryItemText
  End Sub

  Public NTSMinDate As Date = #1/1/1900#
  Public NTSMaxDate As Date = #12/31/2099#
  ''' <summary>The column with the article code whose phases the zoom of this (phase) column lists.</summary>
  Public ArtiPerFase As Object
  ''' <summary>The column with the customer whose destinations the zoom of this column lists.</summary>
  Public CliePerDestdiv As Object
  Public EXT As Boolean = False
  Public strNomeCampo As String = ""

  ''' <summary>Shows the zoom button even without a zoom set.</summary>
  Public Property NTSForzaVisZoom As Boolean = False

  ''' <summary>A check box column that stores strCheck when ticked, strUnCheck otherwise.</summary>
  Public Overridable Sub NTSSetParamCHK(ByVal Menu As CLE__MENU, ByVal strCaption As String, Optional ByVal oCheck As Object = "S", Optional ByVal oUnCheck As Object = "N")
    SetBase(Menu, strCaption)
    NTSTipoColonna = "C"
    NTSCheckValue = oCheck
    NTSUnCheckValue = oUnCheck
    If NTSRepositoryItemCheck Is Nothing Then NTSRepositoryItemCheck = New NTSRepositoryItemCheckEdit
    NTSRepositoryItemCheck.ValueChecked = oCheck
    NTSRepositoryItemCheck.ValueUnchecked = oUnCheck
    ColumnEdit = NTSRepositoryItemCheck
  End Sub

  ''' <summary>A combo column: the list is dttValori, showing strDisplay and storing strValue.</summary>
  Public Overridable Sub NTSSetParamCMB(ByVal Menu As CLE__MENU, ByVal strCaption As String, ByVal dttValori As DataTable, ByVal strDisplay As String, ByVal strValue As String)
    SetBase(Menu, strCaption)
    NTSTipoColonna = "L"
    If NTSRepositoryComboBox Is Nothing Then NTSRepositoryComboBox = New NTSRepositoryItemComboBox
    NTSRepositoryComboBox.DisplayMember = strDisplay
    NTSRepositoryComboBox.ValueMember = strValue
    NTSRepositoryComboBox.DataSource = dttValori
    ColumnEdit = Nothing
    ColumnEdit = NTSRepositoryComboBox
  End Sub

  ''' <summary>The zoom (lookup window) that F5 opens on this column; "" for none.</summary>
  Public Overridable Sub NTSSetParamZoom(ByVal strNomeZoom As String)
    strZoom = strNomeZoom
    BottoneGest()
  End Sub

  ''' <summary>The zoom set, else the one of the column's table number ("" for none).</summary>
  Private ReadOnly Property NomeZoom As String
    Get
      Return If(strZoom <> "", strZoom, NTSZOOM.ZoomDiTabe(NTSTabe))
    End Get
  End Property

  ''' <summary>The button F9 of the column's editor, as the text box's: it opens the program that manages the cell's code (NTSApriGestione).</summary>
  Private ReadOnly oBottoneGest As New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph) With {.Caption = "F9", .ToolTip = "Gestione"}

  ''' <summary>The column's editor shows the button F9 when a handler takes NTSZoomGest or its zoom is a table's (ZOOMTABxxxx).</summary>
  Private Sub BottoneGest()
    If NTSRepositoryItemText Is Nothing Then Return
    If NTSRepositoryItemText.Buttons.IndexOf(oBottoneGest) < 0 Then
      NTSRepositoryItemText.Buttons.Add(oBottoneGest)
      AddHandler NTSRepositoryItemText.ButtonClick, Sub(s, e) If e.Button Is oBottoneGest Then NTSApriGestione()
    End If
    oBottoneGest.Visible = NomeZoom <> "" AndAlso (NTSZoomGestEvent IsNot Nothing OrElse NTSZOOM.TabellaZoom(NomeZoom).StartsWith("tab"))
  End Sub

  ''' <summary>
  ''' Opens the program that manages the focused cell's code (the button F9 of the column's editor), as the text box's
  ''' NTSApriGestione: NTSZoomGest is raised, "OPEN" with a code in the cell, "NEW" without; when no handler takes it
  ''' (ZoomHandled), the program of the column's zoom (NTSZOOM.OpenChildGest).
  ''' </summary>
  Public Overridable Sub NTSApriGestione()
    Dim strCodice As String = If(View Is Nothing, "", NTSCStr(View.GetFocusedRowCellValue(Me)))
    Dim bNuovo As Boolean = strCodice.Trim = "" OrElse (NTSTipoColonna = "N" AndAlso NTSTextBoxNum.ParseNum(strCodice) = 0)
    If NTSZoomGestRaise(If(bNuovo, "NEW", "OPEN")) OrElse NomeZoom = "" Then Return
    NTSZOOM.OpenChildGest(New Control With {.Text = strCodice}, NomeZoom, If(oMenu IsNot Nothing, oMenu.App.Ditta, ""), bNuovo, Nothing)
  End Sub

  ''' <summary>The designer's Name; a column whose FieldName the designer left empty binds by its Name.</summary>
  Public Shadows Property Name As String
    Get
      Return MyBase.Name
    End Get
    Set(ByVal value As String)
      MyBase.Name = value
      If FieldName = "" Then FieldName = value
    End Set
  End Property

  ''' <summary>The column must hold a value before its row can be saved.</summary>
  Public Overridable Sub NTSSetRichiesto()
    NTSRichiesto = True
    NTSNullable = False
    AppearanceHeader.ForeColor = System.Drawing.Color.Blue
  End Sub

  ''' <summary>Raises NTSZoomGest; True when a handler took care of it.</summary>
  Public Function NTSZoomGestRaise(ByVal strTipoEvento As String) As Boolean
    Dim e As New NTSEventArgs(strTipoEvento, "")
    RaiseEvent NTSZoomGest(Me, e)
    Return e.ZoomHandled
  End Function

  ''' <summary>Whether the column's handlers include NTSZoomGest.</summary>
  Public ReadOnly Property NTSHasZoomGest As Boolean
    Get
      Return NTSZoomGestEvent IsNot Nothing
    End Get
  End Property

  ''' <summary>Checks a value against the column's parameters; returns the error text or "".</summary>
  Public Overridable Function NTSCheckValueOk(ByVal oValue As Object) As String
    Dim strVal As String = If(oValue Is Nothing OrElse TypeOf oValue Is DBNull, "", oValue.ToString)
    Select Case NTSTipoColonna
      Case "N"
        If strVal.Trim = "" Then Return ""
        Dim d As Decimal
        If Not Decimal.TryParse(strVal, d) Then Return "Valore numerico non valido"
        If d < NTSMinValue OrElse d > NTSMaxValue Then Return "Valore fuori dai limiti (" & NTSMinValue.ToString & " - " & NTSMaxValue.ToString & ")"
      Case "D"
        If strVal.Trim = "" Then Return If(NTSNullable, "", "Data obbligatoria")
        Dim dt As Date
        If TypeOf oValue Is Date Then
          dt = CDate(oValue)
        ElseIf Not NTSTextBoxData.ParseData(strVal, dt) Then
          Return "Data non valida"
        End If
        If dt < NTSMinDate OrElse dt > NTSMaxDate Then Return "Data fuori dai limiti (" & NTSMinDate.ToString("dd/MM/yyyy") & " - " & NTSMaxDate.ToString("dd/MM/yyyy") & ")"
      Case "S"
        If NTSMaxLength > 0 AndAlso strVal.Length > NTSMaxLength Then Return "Testo troppo lungo (massimo " & NTSMaxLength.ToString & " caratteri)"
    End Select
    Return ""
  End Function
End Class

''' <summary>The grid view of the NTS forms.</summary>
Partial Public Class NTSGridView
  Inherits GridView

  Private bAllowInsert As Boolean = True
  Private bAllowUpdate As Boolean = True
  Private bAllowDelete As Boolean = True
  Private bEnabled As Boolean = True
  Private bInNuovo As Boolean = False
  ''' <summary>The row the last NTSNuovo started and its values then: while nothing changes it, it is the real grid's new-item row.</summary>
  Private dtrNuova As DataRow = Nothing
  Private aValoriNuova As Object() = Nothing

  Public oMenu As CLE__MENU
  Public strNome As String = ""

  Public Event NTSFocusedRowChanged As FocusedRowChangedEventHandler
  Public Event NTSFocusedColumnChanged As FocusedColumnChangedEventHandler
  Public Event NTSBeforeRowUpdate As RowAllowEventHandler
  Public Event NTSCellValueChanged As CellValueChangedEventHandler
  Public Event NTSNewRow As EventHandler
  Public Event NTSLayoutChanged As EventHandler
  ''' <summary>Raised when the focus moves to another row or column.</summary>
  Public Event NTSRowColChange As NTSRowColChangeEventHandler

  ''' <summary>The menu the right mouse button opens on the grid (a sub menu of the form's bar).</summary>
  Public Property NTSMenuContext As DevExpress.XtraBars.BarSubItem

  Private ReadOnly lColoriSfondo As New List(Of String)

  ''' <summary>
  ''' Colours cells from a column of the data: "backcolor_row" colours the whole row, "backcolor_xxx"
  ''' the cells of column xxx; the value is an ARGB colour (0 or empty leaves the cell as it is).
  ''' </summary>
  Public Sub AddColumnBackColor(ByVal strColonna As String)
    If Not lColoriSfondo.Contains(strColonna) Then lColoriSfondo.Add(strColonna)
    AggancioColori()
  End Sub

  Private bAgganciato As Boolean = False
  Private Sub AggancioColori()
    If bAgganciato OrElse GridControl Is Nothing Then Return
    bAgganciato = True
    AddHandler GridControl.CellFormatting, AddressOf Grid_ColoriCelle
    AddHandler GridControl.MouseUp, AddressOf Grid_MouseUp
  End Sub

  Private Sub Grid_ColoriCelle(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs)
    If lColoriSfondo.Count = 0 OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
    Dim dr As DataRow = GetDataRow(e.RowIndex)
    If dr Is Nothing Then Return
    Dim gc As GridColumn = TryCast(GridControl.Columns(e.ColumnIndex).Tag, GridColumn)
    For Each strCol As String In lColoriSfondo
      If Not dr.Table.Columns.Contains(strCol) Then Continue For
      Dim bRiga As Boolean = strCol.ToLower = "backcolor_row"
      If Not bRiga AndAlso (gc Is Nothing OrElse strCol.ToLower <> "backcolor_" & gc.FieldName.ToLower) Then Continue For
      Dim v As Object = dr(strCol)
      If v Is Nothing OrElse TypeOf v Is DBNull OrElse Not IsNumeric(v) OrElse CLng(v) = 0 Then Continue For
      Dim n As Long = CLng(v)
      If n > Integer.MaxValue Then n -= 4294967296L
      Dim c As System.Drawing.Color = System.Drawing.Color.FromArgb(CInt(n))
      If c.A = 0 Then c = System.Drawing.Color.FromArgb(255, c)
      e.CellStyle.BackColor = c
    Next
  End Sub

  Private Sub Grid_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
    If e.Button <> MouseButtons.Right OrElse NTSMenuContext Is Nothing Then Return
    Dim m As New ContextMenuStrip
    For Each l As DevExpress.XtraBars.LinkPersistInfo In NTSMenuContext.LinksPersistInfo
      Dim item As DevExpress.XtraBars.BarItem = l.Item
      If item Is Nothing OrElse Not item.Visible Then Continue For
      If l.BeginGroup AndAlso m.Items.Count > 0 Then m.Items.Add(New ToolStripSeparator)
      Dim mi As New ToolStripMenuItem(item.Caption, item.Glyph)
      mi.Enabled = item.Enabled
      AddHandler mi.Click, Sub() item.PerformClick()
      m.Items.Add(mi)
    Next
    If m.Items.Count > 0 Then m.Show(GridControl, e.Location)
  End Sub

  ''' <summary>Whether the grid has the focus.</summary>
  Public ReadOnly Property Focused As Boolean
    Get
      Return GridControl IsNot Nothing AndAlso GridControl.ContainsFocus
    End Get
  End Property

  ''' <summary>Writes the value being typed into the cell.</summary>
  Public Sub NTSSalvaCella()
    PostEditor()
  End Sub

  ''' <summary>Turns sorting by column header on or off for every column.</summary>
  Public Sub EnableColumnSortFilter(Optional ByVal bAbilita As Boolean = True)
    OptionsCustomization.AllowSort = bAbilita
    OptionsCustomization.AllowFilter = bAbilita
    For Each c As GridColumn In Columns
      c.OptionsColumn.AllowSort = If(bAbilita, DevExpress.Utils.DefaultBoolean.True, DevExpress.Utils.DefaultBoolean.False)
      c.OptionsFilter.AllowFilter = bAbilita
    Next
    RefreshOptions()
  End Sub

  Public Sub DisableColumnSortFilter()
    EnableColumnSortFilter(False)
  End Sub

  Public Property NTSAllowInsert As Boolean
    Get
      Return bAllowInsert
    End Get
    Set(ByVal value As Boolean)
      bAllowInsert = value
      RefreshOptions()
    End Set
  End Property

  Public Property NTSAllowUpdate As Boolean
    Get
      Return bAllowUpdate
    End Get
    Set(ByVal value As Boolean)
      bAllowUpdate = value
      OptionsBehavior.Editable = value AndAlso bEnabled
    End Set
  End Property

  Public Property NTSAllowDelete As Boolean
    Get
      Return bAllowDelete
    End Get
    Set(ByVal value As Boolean)
      bAllowDelete = value
      OptionsBehavior.AllowDeleteRows = If(value, DevExpress.Utils.DefaultBoolean.Default, DevExpress.Utils.DefaultBoolean.False)
    End Set
  End Property

  ''' <summary>A disabled view shows its rows but takes no edits.</summary>
  Public Property Enabled As Boolean
    Get
      Return bEnabled
    End Get
    Set(ByVal value As Boolean)
      bEnabled = value
      OptionsBehavior.Editable = value AndAlso bAllowUpdate
    End Set
  End Property

  Protected Overrides Function AllowAddRowsNow() As Boolean
    Return bAllowInsert AndAlso bEnabled AndAlso Binding IsNot Nothing AndAlso MyBase.AllowAddRowsNow()
  End Function

  ''' <summary>The menu and the caption (used in messages) of the grid.</summary>
  Public Overridable Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCaption As String)
    oMenu = Menu
    NTSZOOM.Init(Menu)
    strNome = strCaption
    ViewCaption = strCaption
    AggancioColori()
    FineImpostazione()
  End Sub

  Public Overrides Sub EndInit()
    MyBase.EndInit()
    FineImpostazione()
  End Sub

  ''' <summary>The view's set-up (the designer's, InitControls') ends: the captions its columns have now are theirs to be replaced by NTSSetParam's names.</summary>
  Private Sub FineImpostazione()
    For Each col As GridColumn In Columns
      If TypeOf col Is NTSGridColumn Then DirectCast(col, NTSGridColumn).strCaptionBase = col.Caption
    Next
  End Sub

  Private ReadOnly Property App As CLE__APP
    Get
      If oMenu Is Nothing Then Return Nothing
      Return oMenu.App
    End Get
  End Property

  ''' <summary>The DataRow of the focused row (the row being added included), Nothing if none.</summary>
  Public Overridable Function NTSGetCurrentDataRow() As DataRow
    Dim dr As DataRow = GetFocusedDataRow()
    If dr Is Nothing AndAlso Binding IsNot Nothing AndAlso Binding.Count > 0 AndAlso Binding.Position >= 0 Then
      Dim drv As DataRowView = TryCast(Binding.Current, DataRowView)
      If drv IsNot Nothing Then dr = drv.Row
    End If
    Return dr
  End Function

  Public Function NTSGetColumnByName(ByVal strName As String) As NTSGridColumn
    Dim c As GridColumn = Columns.ColumnByName(strName)
    If c Is Nothing Then c = Columns.ColumnByFieldName(strName)
    Return TryCast(c, NTSGridColumn)
  End Function

  ''' <summary>Whether dtr is the row the last NTSNuovo started, with nothing typed or set in it since.</summary>
  Private Function RigaNuovaIntatta(ByVal dtr As DataRow) As Boolean
    Return dtr Is dtrNuova AndAlso NTSRigaNuovaIntatta(dtr, aValoriNuova)
  End Function

  Protected Overrides Function IsUntouchedNewRow(ByVal drv As DataRowView) As Boolean
    Return RigaNuovaIntatta(drv.Row)
  End Function

  ''' <summary>
  ''' The untouched row the last NTSNuovo started leaves its table, as the real grid's new-item row is no row of it until
  ''' something is typed in it.
  ''' </summary>
  Public Sub NTSScartaRigaNuova()
    If RigaNuovaIntatta(dtrNuova) Then dtrNuova.Delete()
  End Sub

  ''' <summary>Whether the row behind dc's current position has changes not yet saved.</summary>
  Private Shared Function RigaModificata(ByVal dc As BindingSource) As Boolean
    If dc Is Nothing OrElse dc.Count = 0 OrElse dc.Position < 0 Then Return False
    Return ColumnView.RowHasChanges(TryCast(dc.Current, DataRowView))
  End Function

  ''' <summary>
  ''' Ends the edit of the focused row. When the row (or the entity, bRecordIsChanged) has changes
  ''' the user is asked whether to save them, unless bNoMessage: Yes gives nts_Record (the row is
  ''' written into its table, for the entity to save), No nts_Ripristina, Cancel nts_NoSave. Without
  ''' changes it gives nts_Altro.
  ''' </summary>
  Public Overridable Function NTSSalvaRigaCorrente(ByVal dc As BindingSource, ByVal bRecordIsChanged As Boolean, Optional ByVal bNoMessage As Boolean = False) As NTSTipoSave
    If Not PostEditor() Then Return NTSTipoSave.nts_NoSave
    NTSScartaRigaNuova()
    Dim bRigaModificata As Boolean = RigaModificata(dc)
    If Not bRecordIsChanged AndAlso Not bRigaModificata Then
      ' Nothing to save: the row's open edit is closed without marking it changed.
      If dc IsNot Nothing AndAlso dc.Count > 0 Then dc.CancelEdit()
      Return NTSTipoSave.nts_Altro
    End If

    Dim strErr As String = ControllaRichiesti(dc)
    If Not bNoMessage Then
      Dim res As DialogResult
      If App IsNot Nothing Then
        res = App.MsgBoxInfoYesNoCancel_DefYes(App.Tr(Me, 128230023370000000, "Salvare le modifiche apportate" & If(strNome <> "", " a '" & strNome & "'", "") & "?"))
      Else
        res = MessageBox.Show("Salvare le modifiche apportate?", "", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
      End If
      If res = DialogResult.No Then Return NTSTipoSave.nts_Ripristina
      If res <> DialogResult.Yes Then Return NTSTipoSave.nts_NoSave
    End If

    If strErr <> "" Then
      If App IsNot Nothing Then App.MsgBoxErr(strErr) Else MessageBox.Show(strErr)
      Return NTSTipoSave.nts_NoSave
    End If
    Try
      If dc IsNot Nothing Then
        If bRigaModificata Then dc.EndEdit() Else dc.CancelEdit()
      End If
    Catch ex As Exception
      If App IsNot Nothing Then App.MsgBoxErr(ex.Message) Else MessageBox.Show(ex.Message)
      Return NTSTipoSave.nts_NoSave
    End Try
    Return NTSTipoSave.nts_Record
  End Function

  ''' <summary>The first required column (NTSSetRichiesto) left empty in dc's current row, as a message.</summary>
  Private Function ControllaRichiesti(ByVal dc As BindingSource) As String
    If dc Is Nothing OrElse dc.Position < 0 OrElse dc.Count = 0 Then Return ""
    Dim drv As DataRowView = TryCast(dc.Current, DataRowView)
    If drv Is Nothing Then Return ""
    For Each c As GridColumn In Columns
      Dim nc As NTSGridColumn = TryCast(c, NTSGridColumn)
      If nc Is Nothing OrElse Not nc.NTSRichiesto Then Continue For
      If Not drv.Row.Table.Columns.Contains(nc.FieldName) Then Continue For
      Dim v As Object = drv(nc.FieldName)
      ' A blank (' ', the series the program stores for none) is a value.
      Dim bVuoto As Boolean = v Is Nothing OrElse TypeOf v Is DBNull OrElse v.ToString = ""
      If Not bVuoto AndAlso nc.NTSTipoColonna = "N" AndAlso nc.NTSTabe <> 0 AndAlso IsNumeric(v) AndAlso CDec(v) = 0 Then bVuoto = True
      If bVuoto Then Return "Il campo '" & nc.GetCaption & "' è obbligatorio."
      Dim strErr As String = nc.NTSCheckValueOk(v)
      If strErr <> "" Then Return nc.GetCaption & ": " & strErr
    Next
    Return ""
  End Function

  ''' <summary>
  ''' Starts a new row (when inserts are allowed): leaves the focused row first (its NTSBeforeRowUpdate
  ''' may refuse), adds the row, raises NTSNewRow and opens the editor on strColonna (or the first
  ''' editable column).
  ''' </summary>
  Public Overridable Sub NTSNuovo(Optional ByVal strColonna As String = "")
    If Not bAllowInsert OrElse Binding Is Nothing Then Return
    If Not PostEditor() Then Return
    Dim h As Integer = FocusedRowHandle
    Dim drv As DataRowView = TryCast(Binding.Current, DataRowView)
    ' Still on the untouched row a former NTSNuovo started: the real grid's new-item row has no row handle, it stays as it is.
    If drv IsNot Nothing AndAlso RigaNuovaIntatta(drv.Row) Then Return
    If h >= 0 AndAlso RigaModificata(Binding) Then
      Dim a As New RowAllowEventArgs(h, True)
      RaiseEvent NTSBeforeRowUpdate(Me, a)
      If Not a.Allow Then Return
    End If
    bInNuovo = True
    Try
      AddNewRow()
    Finally
      bInNuovo = False
    End Try
    RaiseEvent NTSNewRow(Me, EventArgs.Empty)
    drv = TryCast(Binding.Current, DataRowView)
    dtrNuova = If(drv Is Nothing, Nothing, drv.Row)
    If dtrNuova IsNot Nothing Then aValoriNuova = dtrNuova.ItemArray
    Dim col As GridColumn = Nothing
    If strColonna <> "" Then col = NTSGetColumnByName(strColonna)
    If col Is Nothing Then col = PrimaColonnaEditabile()
    If col IsNot Nothing Then FocusedColumn = col
    If GridControl IsNot Nothing Then GridControl.Focus()
  End Sub

  Private Function PrimaColonnaEditabile() As GridColumn
    Dim best As GridColumn = Nothing
    For Each c As GridColumn In Columns
      If c.Visible AndAlso Not c.ReadOnly AndAlso (best Is Nothing OrElse c.VisibleIndex < best.VisibleIndex) Then best = c
    Next
    Return best
  End Function

  ''' <summary>
  ''' Deletes dc's current row (when deletes are allowed), asking first when bChiedi. drDeleted gets
  ''' the row taken out, readable (a copy: the list's own row is gone or deleted), for the entity's
  ''' RecordSalva and CorpoAfterDelete. False when nothing was deleted.
  ''' </summary>
  Public Overridable Function NTSDeleteRigaCorrente(ByVal dc As BindingSource, Optional ByVal bChiedi As Boolean = True, Optional ByRef drDeleted As DataRow = Nothing) As Boolean
    If Not bAllowDelete OrElse dc Is Nothing OrElse dc.Count = 0 OrElse dc.Position < 0 Then Return False
    If bChiedi Then
      Dim res As DialogResult
      If App IsNot Nothing Then
        res = App.MsgBoxInfoYesNo_DefNo(App.Tr(Me, 128230023370000001, "Confermi la cancellazione della riga?"))
      Else
        res = MessageBox.Show("Confermi la cancellazione della riga?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
      End If
      If res <> DialogResult.Yes Then Return False
    End If
    If GridControl IsNot Nothing AndAlso GridControl.IsCurrentCellInEditMode Then GridControl.CancelEdit()
    Dim drv As DataRowView = TryCast(dc.Current, DataRowView)
    If drv IsNot Nothing Then
      Dim dttCopia As DataTable = drv.Row.Table.Clone
      dttCopia.ImportRow(drv.Row)
      drDeleted = dttCopia.Rows(0)
    End If
    dc.RemoveCurrent()
    Return True
  End Function

  ''' <summary>
  ''' First half of restoring the focused row: asks (when bChiedi) and drops the row's pending edit.
  ''' The form then restores the entity's copy and calls NTSRipristinaRigaCorrenteAfter.
  ''' </summary>
  Public Overridable Function NTSRipristinaRigaCorrenteBefore(ByVal dc As BindingSource, ByVal bChiedi As Boolean) As Boolean
    If bChiedi AndAlso RigaModificata(dc) Then
      Dim res As DialogResult
      If App IsNot Nothing Then
        res = App.MsgBoxInfoYesNo_DefNo(App.Tr(Me, 128230023370000002, "Annullare le modifiche apportate alla riga?"))
      Else
        res = MessageBox.Show("Annullare le modifiche apportate alla riga?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
      End If
      If res <> DialogResult.Yes Then Return False
    End If
    If GridControl IsNot Nothing AndAlso GridControl.IsCurrentCellInEditMode Then GridControl.CancelEdit()
    If dc IsNot Nothing AndAlso TypeOf dc.Current Is DataRowView Then DirectCast(dc.Current, DataRowView).CancelEdit()
    Return True
  End Function

  ''' <summary>Second half of restoring: shows the rows again and focuses the grid.</summary>
  Public Overridable Sub NTSRipristinaRigaCorrenteAfter()
    If GridControl Is Nothing Then Return
    GridControl.RefreshDataSource()
    GridControl.Focus()
  End Sub

  Public Sub NTSMoveFirstRowColunn()
    MoveFirst()
    Dim c As GridColumn = PrimaColonnaEditabile()
    If c IsNot Nothing Then FocusedColumn = c
  End Sub

  Public Sub NTSMoveFirstColunn()
    Dim c As GridColumn = PrimaColonnaEditabile()
    If c IsNot Nothing Then FocusedColumn = c
  End Sub

  Public Sub NTSMoveLastRow()
    MoveLast()
  End Sub

  ''' <summary>Focuses the next (or previous) visible column of the focused row.</summary>
  Public Sub NTSMoveNextColunn()
    SpostaColonna(1)
  End Sub

  Public Sub NTSMovePreviousColunn()
    SpostaColonna(-1)
  End Sub

  Private Sub SpostaColonna(ByVal nVerso As Integer)
    Dim vis As New List(Of GridColumn)
    For Each c As GridColumn In Columns
      If c.Visible Then vis.Add(c)
    Next
    vis.Sort(Function(a, b) a.VisibleIndex.CompareTo(b.VisibleIndex))
    Dim i As Integer = vis.IndexOf(FocusedColumn) + nVerso
    If i >= 0 AndAlso i < vis.Count Then FocusedColumn = vis(i)
  End Sub

  ' ---- NTS events from the DevExpress ones ----
  Protected Overrides Sub OnFocusedRowChanged(ByVal e As FocusedRowChangedEventArgs)
    MyBase.OnFocusedRowChanged(e)
    RaiseEvent NTSFocusedRowChanged(Me, e)
    Dim rc As New NTSRowColChangeEventArgs(e.PrevFocusedRowHandle, e.FocusedRowHandle, FocusedColumn, FocusedColumn)
    RaiseEvent NTSRowColChange(Me, rc)
  End Sub

  Protected Overrides Sub OnFocusedColumnChanged(ByVal e As FocusedColumnChangedEventArgs)
    MyBase.OnFocusedColumnChanged(e)
    RaiseEvent NTSFocusedColumnChanged(Me, e)
    Dim rc As New NTSRowColChangeEventArgs(FocusedRowHandle, FocusedRowHandle, e.PrevFocusedColumn, e.FocusedColumn)
    RaiseEvent NTSRowColChange(Me, rc)
  End Sub

  Protected Overrides Sub OnCellValueChanged(ByVal e As CellValueChangedEventArgs)
    MyBase.OnCellValueChanged(e)
    RaiseEvent NTSCellValueChanged(Me, e)
  End Sub

  ''' <summary>
  ''' Ctrl+Del, the grid's delete of the focused row, goes to the window's own delete of its rows where it has one (Cancella riga:
  ''' Shift+F4, or so named; else Cancella, where the grid lists the window's records: its question and checks), pressed when
  ''' enabled. A grid in a part of the window (a user control) goes to that part's own delete, on its own tool bar (Cancella riga, else
  ''' Cancella: NTSXXLIST's, that asks and saves); in a part without one (NTSXXPROV's rules), or in a window with neither, it deletes the row by itself.
  ''' </summary>
  Private Sub NTSGridView_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
    If e.KeyData <> (Keys.Control Or Keys.Delete) OrElse GridControl Is Nothing OrElse Not OptionsBehavior.Editable OrElse OptionsBehavior.ReadOnly Then Return
    Dim frm As Form = GridControl.FindForm()
    Dim item As DevExpress.XtraBars.BarItem = Nothing
    Dim ctl As Control = GridControl.Parent
    Do While ctl IsNot Nothing AndAlso ctl IsNot frm
      If TypeOf ctl Is UserControl Then
        item = If(CancellaRigaDi(ctl), CancellaRigaDi(ctl, "Cancella"))
        If item Is Nothing Then Return
        Exit Do
      End If
      ctl = ctl.Parent
    Loop
    If item Is Nothing Then item = CancellaRigaDi(frm)
    For Each strNome As String In {"tlbRecordCancella", "tlbCancella"}
      If item IsNot Nothing Then Exit For
      Dim p As Reflection.PropertyInfo = If(frm Is Nothing, Nothing, frm.GetType.GetProperty(strNome, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic))
      item = If(p Is Nothing, Nothing, TryCast(p.GetValue(frm, Nothing), DevExpress.XtraBars.BarItem))
    Next
    If item Is Nothing Then Return
    e.Handled = True
    If bAllowDelete AndAlso item.Visible AndAlso item.Enabled Then item.PerformClick()
  End Sub

  ''' <summary>The window's (or user control's) delete of its grid's rows, on its own tool bars: the item of Shift+F4, or reading strCaption.</summary>
  Private Shared Function CancellaRigaDi(ByVal frm As Control, Optional ByVal strCaption As String = "Cancella riga") As DevExpress.XtraBars.BarItem
    If frm Is Nothing Then Return Nothing
    For Each dock As DevExpress.XtraBars.BarDockControl In frm.Controls.OfType(Of DevExpress.XtraBars.BarDockControl)()
      If dock.Manager Is Nothing Then Continue For
      For Each item As DevExpress.XtraBars.BarItem In dock.Manager.Items
        If item.ItemShortcut.Key = (Keys.Shift Or Keys.F4) OrElse item.Caption = strCaption Then Return item
      Next
    Next
    Return Nothing
  End Function

  ''' <summary>Leaving a changed row raises NTSBeforeRowUpdate, which may keep the focus on it.</summary>
  Protected Overrides Sub OnBeforeLeaveRow(ByVal e As RowAllowEventArgs)
    MyBase.OnBeforeLeaveRow(e)
    If Not e.Allow OrElse bInNuovo Then Return
    If Binding Is Nothing OrElse e.RowHandle < 0 OrElse e.RowHandle >= Binding.Count Then Return
    If ColumnView.RowHasChanges(TryCast(Binding(e.RowHandle), DataRowView)) Then RaiseEvent NTSBeforeRowUpdate(Me, e)
  End Sub

  ''' <summary>Values typed in a cell are checked against the column's parameters.</summary>
  Protected Overrides Sub OnValidatingEditor(ByVal e As BaseContainerValidateEditorEventArgs)
    Dim nc As NTSGridColumn = TryCast(FocusedColumn, NTSGridColumn)
    If nc IsNot Nothing Then
      Dim strErr As String = nc.NTSCheckValueOk(e.Value)
      If strErr <> "" Then
        e.Valid = False
        e.ErrorText = strErr
        Return
      End If
      ' A date typed as the date box reads it (digits alone too) goes on as that date.
      Dim dt As Date
      If nc.NTSTipoColonna = "D" AndAlso TypeOf e.Value Is String AndAlso NTSTextBoxData.ParseData(CStr(e.Value), dt) Then e.Value = dt
    End If
    MyBase.OnValidatingEditor(e)
  End Sub

  ''' <summary>
  ''' Runs the zoom of the focused column (as F5 does; the zoom set, else the one of its table number): the cell's value goes to NTSZOOM.strIn, and
  ''' the code picked in the zoom comes back into the cell. False when the column has no zoom.
  ''' </summary>
  Public Overridable Function NTSCallZoom() As Boolean
    Dim nc As NTSGridColumn = TryCast(FocusedColumn, NTSGridColumn)
    Dim strNomeZoom As String = If(nc Is Nothing, "", If(nc.strZoom <> "", nc.strZoom, NTSZOOM.ZoomDiTabe(nc.NTSTabe)))
    If strNomeZoom = "" OrElse nc.ReadOnly Then Return False
    If Not PostEditor() Then Return False
    Dim v As Object = GetFocusedRowCellValue(nc)
    NTSZOOM.strIn = If(v Is Nothing OrElse TypeOf v Is DBNull, "", v.ToString)
    Dim strPrima As String = NTSZOOM.strIn
    Dim strDitta As String = If(oMenu IsNot Nothing, oMenu.App.Ditta, "")
    Dim oFiltri As New NTSZOOM.FiltriZoom
    If TypeOf nc.CliePerDestdiv Is GridColumn Then oFiltri.lContoCF = NTSCInt(GetFocusedRowCellValue(CType(nc.CliePerDestdiv, GridColumn)))
    If TypeOf nc.ArtiPerFase Is GridColumn Then oFiltri.strCodart = NTSCStr(GetFocusedRowCellValue(CType(nc.ArtiPerFase, GridColumn)))
    NTSZOOM.ZoomStrIn(strNomeZoom, strDitta, oFiltri)
    If NTSZOOM.strIn <> strPrima Then SetFocusedRowCellValue(nc, NTSZOOM.strIn)
    Return True
  End Function

  ''' <summary>Raises NTSLayoutChanged: the grid's layout (its columns shown) was applied or changed.</summary>
  Public Sub NTSLayoutChangedRaise()
    RaiseEvent NTSLayoutChanged(Me, EventArgs.Empty)
  End Sub
End Class
