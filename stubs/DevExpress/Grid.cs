// Stand-in for the DevExpress WinForms controls, built on System.Windows.Forms.
// DevExpress.XtraGrid: GridControl is a DataGridView bound (through a BindingSource) to its
// DataSource; its MainView (GridView) lays out the columns from its GridColumns and turns the
// DataGridView's events into the view's (FocusedRowChanged, CellValueChanged, BeforeLeaveRow ...).
// Row handles are the rows' positions in the binding source; the "new item row" has NewItemRowHandle.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.LookAndFeel;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.Data
{
    public enum UnboundColumnType { Bound = 0, Integer, Decimal, DateTime, String, Boolean, Object }
    public enum ColumnSortOrder { None = 0, Ascending, Descending }
}

namespace DevExpress.XtraGrid
{
    public enum ColumnFilterMode { Value = 0, DisplayText = 1, Default = Value }
    public enum FormatConditionEnum { None = 0, Equal, NotEqual, Between, NotBetween, Less, Greater, GreaterOrEqual, LessOrEqual, Expression }

    /// <summary>Cells (or rows, ApplyToRow) whose Column value meets Condition get Appearance.</summary>
    public class StyleFormatCondition
    {
        public StyleFormatCondition() { }
        public StyleFormatCondition(FormatConditionEnum condition, Columns.GridColumn column, object tag, object val1) { Condition = condition; Column = column; Tag = tag; Value1 = val1; }
        public StyleFormatCondition(FormatConditionEnum condition, Columns.GridColumn column, object tag, object val1, object val2) : this(condition, column, tag, val1) { Value2 = val2; }
        public FormatConditionEnum Condition { get; set; }
        public Columns.GridColumn Column { get; set; }
        public object Tag { get; set; }
        public object Value1 { get; set; }
        public object Value2 { get; set; }
        public bool ApplyToRow { get; set; }
        public bool Enabled { get; set; } = true;
        public string Expression { get; set; } = "";
        public AppearanceObject Appearance { get; } = new AppearanceObject();

        static int Compare(object a, object b)
        {
            if (a == null || a is DBNull) return (b == null || b is DBNull) ? 0 : -1;
            if (b == null || b is DBNull) return 1;
            try
            {
                if (a is IComparable ca && a.GetType() == b.GetType()) return ca.CompareTo(b);
                if (IsNumber(a) && IsNumber(b)) return Convert.ToDecimal(a).CompareTo(Convert.ToDecimal(b));
            }
            catch (Exception) { }
            return string.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.Ordinal);
        }
        static bool IsNumber(object o) { return o is int || o is short || o is long || o is decimal || o is double || o is float || o is byte; }
        /// <summary>Whether value meets the condition.</summary>
        public bool Matches(object value)
        {
            if (!Enabled) return false;
            switch (Condition)
            {
                case FormatConditionEnum.Equal: return Compare(value, Value1) == 0;
                case FormatConditionEnum.NotEqual: return Compare(value, Value1) != 0;
                case FormatConditionEnum.Less: return Compare(value, Value1) < 0;
                case FormatConditionEnum.LessOrEqual: return Compare(value, Value1) <= 0;
                case FormatConditionEnum.Greater: return Compare(value, Value1) > 0;
                case FormatConditionEnum.GreaterOrEqual: return Compare(value, Value1) >= 0;
                case FormatConditionEnum.Between: return Compare(value, Value1) >= 0 && Compare(value, Value2) <= 0;
                case FormatConditionEnum.NotBetween: return Compare(value, Value1) < 0 || Compare(value, Value2) > 0;
                default: return false;
            }
        }
    }
    public class StyleFormatConditionCollection : CollectionBase
    {
        internal Action Changed;
        public StyleFormatCondition this[int index] { get { return (StyleFormatCondition)List[index]; } }
        public int Add(StyleFormatCondition c) { return List.Add(c); }
        public void AddRange(StyleFormatCondition[] cs) { foreach (var c in cs) List.Add(c); }
        public void Remove(StyleFormatCondition c) { List.Remove(c); }
        protected override void OnInsertComplete(int index, object value) { Changed?.Invoke(); }
        protected override void OnRemoveComplete(int index, object value) { Changed?.Invoke(); }
        protected override void OnClearComplete() { Changed?.Invoke(); }
    }

    public class GridLevelNode
    {
        public string RelationName { get; set; } = "";
        public BaseView LevelTemplate { get; set; }
        public GridLevelNodeCollection Nodes { get; } = new GridLevelNodeCollection();
    }
    public class GridLevelNodeCollection : CollectionBase
    {
        public GridLevelNode this[int i] { get { return (GridLevelNode)List[i]; } }
        public int Add(GridLevelNode n) { return List.Add(n); }
        public void AddRange(GridLevelNode[] ns) { foreach (var n in ns) List.Add(n); }
    }

    public class ViewRepositoryCollection : CollectionBase
    {
        public BaseView this[int i] { get { return (BaseView)List[i]; } }
        public int Add(BaseView v) { return List.Add(v); }
        public void AddRange(BaseView[] vs) { foreach (var v in vs) if (!List.Contains(v)) List.Add(v); }
        public bool Contains(BaseView v) { return List.Contains(v); }
    }

    public class NavigatorButtons
    {
        public NavigatorButton Append { get; } = new NavigatorButton();
        public NavigatorButton Remove { get; } = new NavigatorButton();
        public NavigatorButton Edit { get; } = new NavigatorButton();
        public NavigatorButton EndEdit { get; } = new NavigatorButton();
        public NavigatorButton CancelEdit { get; } = new NavigatorButton();
    }
    public class NavigatorButton { public bool Visible { get; set; } = true; public bool Enabled { get; set; } = true; }
    public class ControlNavigator
    {
        public string Name { get; set; } = "";
        public NavigatorButtons Buttons { get; } = new NavigatorButtons();
        public bool Visible { get; set; }
        public string TextStringFormat { get; set; } = "";
    }

    /// <summary>The grid: a DataGridView whose rows come from DataSource and whose columns come from
    /// the GridColumns of MainView.</summary>
    public class GridControl : DataGridView, ISupportInitialize
    {
        public const int InvalidRowHandle = -2147483648;
        public const int NewItemRowHandle = -2147483647;
        public const int AutoFilterRowHandle = -2147483646;
        object dataSource;
        string dataMember = "";
        BaseView mainView;
        int initCount;
        internal BindingSource Binding;

        public GridControl()
        {
            AutoGenerateColumns = false;
            AllowUserToAddRows = false;
            AllowUserToDeleteRows = false;
            AllowUserToResizeRows = false;
            RowHeadersWidth = 24;
            SelectionMode = DataGridViewSelectionMode.CellSelect;
            MultiSelect = false;
            EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2;
            BackgroundColor = SystemColors.Window;
            ViewCollection = new ViewRepositoryCollection();
            LevelTree = new GridLevelNode();
        }
        public ViewRepositoryCollection ViewCollection { get; private set; }
        public GridLevelNode LevelTree { get; private set; }
        public ControlNavigator EmbeddedNavigator { get; } = new ControlNavigator();
        public bool UseEmbeddedNavigator { get; set; }
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public bool ShowOnlyPredefinedDetails { get; set; }
        public ToolTipController ToolTipController { get; set; }
        public event KeyPressEventHandler EditorKeyPress;
        public event KeyEventHandler EditorKeyDown;
        public event KeyEventHandler EditorKeyUp;

        /// <summary>DataTable, DataView, DataSet (with DataMember) or BindingSource.</summary>
        public new object DataSource
        {
            get { return dataSource; }
            set { dataSource = value; Rebind(); }
        }
        public new string DataMember
        {
            get { return dataMember; }
            set { dataMember = value ?? ""; Rebind(); }
        }
        public BaseView MainView
        {
            get { return mainView; }
            set
            {
                mainView = value;
                if (value != null) { if (!ViewCollection.Contains(value)) ViewCollection.Add(value); value.SetGrid(this); }
                Rebind();
            }
        }
        public BaseView DefaultView { get { return mainView; } }
        public BaseView FocusedView { get { return mainView; } set { } }
        public BaseView[] Views { get { return ViewCollection.Cast<BaseView>().ToArray(); } }
        public BaseView CreateView(string name) { return new GridView(); }

        internal bool Binding_InProgress;
        internal void Rebind()
        {
            if (initCount > 0) return;
            Binding_InProgress = true;
            try { RebindCore(); } finally { Binding_InProgress = false; }
            (mainView as ColumnView)?.AfterRebind();
        }
        void RebindCore()
        {
            BindingSource bs = null;
            if (dataSource is BindingSource b) bs = b;
            else if (dataSource != null) bs = new BindingSource(dataSource, dataMember);
            if (Binding != null) { Binding.DataSourceChanged -= Binding_DataSourceChanged; Binding.DataMemberChanged -= Binding_DataSourceChanged; Binding.ListChanged -= Binding_ListChanged; }
            if (bs != null) { bs.DataSourceChanged += Binding_DataSourceChanged; bs.DataMemberChanged += Binding_DataSourceChanged; bs.ListChanged += Binding_ListChanged; }
            if (bs != Binding) { if (Binding != null) Binding.CurrencyManager.ListChanged -= Manager_ListChanged; if (bs != null) bs.CurrencyManager.ListChanged += Manager_ListChanged; }
            Binding = bs;
            var view = mainView as ColumnView;
            if (view != null && bs != null && view.Columns.Count == 0) view.PopulateColumns();
            view?.BuildColumns();
            base.DataSource = bs;
        }
        /// <summary>A new list on the same BindingSource binds the columns anew (Mono's grid only shows its rows again).</summary>
        void Binding_DataSourceChanged(object sender, EventArgs e) { if (sender == Binding && !Binding_InProgress) Rebind(); }
        /// <summary>Mono's DataView tells a new row's commit as one more ItemAdded, for which Mono's grid adds a second,
        /// empty row: the rows are then shown again from the list.</summary>
        void Binding_ListChanged(object sender, ListChangedEventArgs e)
        {
            if (e.ListChangedType == ListChangedType.ItemAdded && sender == Binding && Rows.Count - (NewRowIndex >= 0 ? 1 : 0) > Binding.Count) Binding.ResetBindings(false);
        }
        /// <summary>Mono's currency manager keeps its position when its list becomes a shorter one (a BindingSource given another
        /// table), and the grid then moves to a row the list lacks, as Current and AddNew fail ('list position'): at the list's
        /// change the position is brought within the list first (this handler is the manager's before the grid's).</summary>
        static readonly System.Reflection.FieldInfo ListPosition = typeof(CurrencyManager).GetField("listposition", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic);
        void Manager_ListChanged(object sender, ListChangedEventArgs e)
        {
            var cm = (CurrencyManager)sender;
            if (ListPosition != null && (int)ListPosition.GetValue(cm) >= cm.Count) ListPosition.SetValue(cm, cm.Count - 1);
        }
        /// <summary>Mono's grid keeps the column it is scrolled to when its columns are cleared, and reads that column of the
        /// new ones as they are added (a list bound anew while the grid was scrolled to the right: 'Index was out of range',
        /// and the window was gone): columns made again are shown from the first.</summary>
        static readonly System.Reflection.FieldInfo FirstColumnShown = typeof(DataGridView).GetField("first_col_index", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic);
        internal void ScrollToFirstColumn()
        {
            FirstColumnShown?.SetValue(this, 0);
            HorizontalScrollingOffset = 0;
            HorizontalScrollBar.Value = HorizontalScrollBar.Minimum;
        }
        public void RefreshDataSource() { Binding?.ResetBindings(false); Refresh(); }
        public void ForceInitialize() { Rebind(); }
        public void BeginInit() { initCount++; }
        public void EndInit() { if (initCount > 0) initCount--; if (initCount == 0) Rebind(); }
        public void BeginUpdate() { initCount++; }
        public void EndUpdate() { EndInit(); }

        /// <summary>The grid counts as focused while its cell editor has the focus, as the platform's does.</summary>
        public new bool Focused { get { return ContainsFocus; } }

        // Enter runs when the focus comes into the grid, not again when its own cell editor takes it (Mono raises it then
        // too, and a screen's Enter, that sets the column to start from, sent the next cell's typing back there).
        // Mono's click raises Enter before the grid takes the mouse: a window that Enter opened (a screen's refusal) took the click's
        // release, and the grid kept the mouse, every later click coming back to it. As the platform's grid, it then drops that
        // mouse-down, and the hold on the mouse is let go after the click.
        bool entered, enterTookClick;
        protected override void OnEnter(EventArgs e)
        {
            if (entered) return; entered = true;
            var pressed = MouseButtons;
            base.OnEnter(e);
            if (pressed != MouseButtons.None && MouseButtons == MouseButtons.None) { enterTookClick = true; BeginInvoke(new Action(() => { enterTookClick = false; LetGoMouse(TopLevelControl); })); }
        }
        // The untouched new row of the view (no row of the list in the platform's grid) goes as the focus leaves the grid, before the leave is reported.
        // Mono's leave ends the cell's edit: a commit that drops its own row is held there as in a move. A window the commit opened (the
        // till's refusal) took the release of the click that left the grid, and the control clicked took the mouse after it (Mono's click
        // takes the mouse once the focus moved), keeping the next click, in the cell too: that hold on the mouse is let go after the click.
        protected override void OnLeave(EventArgs e)
        {
            var pressed = MouseButtons;
            entered = false; if (!IsCurrentCellDirty) (mainView as ColumnView)?.DropUntouchedNewRow(); EndEditHoldingCell(() => { base.OnLeave(e); return true; });
            if (pressed != MouseButtons.None && MouseButtons == MouseButtons.None) BeginInvoke(new Action(() => LetGoMouse(TopLevelControl)));
        }
        static void LetGoMouse(Control c) { if (c == null) return; if (c.Capture) c.Capture = false; foreach (Control k in c.Controls) LetGoMouse(k); }

        protected override void OnEditingControlShowing(DataGridViewEditingControlShowingEventArgs e)
        {
            base.OnEditingControlShowing(e);
            var c = e.Control;
            c.KeyDown -= ForwardKeyDown; c.KeyDown += ForwardKeyDown;
            c.KeyPress -= ForwardKeyPress; c.KeyPress += ForwardKeyPress;
            c.KeyUp -= ForwardKeyUp; c.KeyUp += ForwardKeyUp;
            ShowEditorButtons(c);
            (mainView as ColumnView)?.OnEditorShown(c);
        }
        /// <summary>The visible buttons of the column's editor (a RepositoryItemButtonEdit) are shown inside the cell's text editor, as the
        /// platform's in-place editor shows them, the text kept clear of them; a click raises the editor's ButtonClick.</summary>
        readonly List<Button> editorButtons = new List<Button>();
        void ShowEditorButtons(Control editor)
        {
            foreach (var b in editorButtons) { b.Parent?.Controls.Remove(b); b.Dispose(); }
            editorButtons.Clear();
            var edit = CurrentCell == null ? null : (Columns[CurrentCell.ColumnIndex].Tag as GridColumn)?.ColumnEdit as RepositoryItemButtonEdit;
            if (edit != null && editor is TextBox)
                foreach (DevExpress.XtraEditors.Controls.EditorButton eb in edit.Buttons)
                {
                    if (!eb.Visible) continue;
                    var b = new DevExpress.XtraEditors.Controls.EditorButtonControl(eb) { Dock = DockStyle.Right };
                    b.Click += (s, e) => edit.RaiseButtonClick(editor, (DevExpress.XtraEditors.Controls.EditorButton)((Button)s).Tag);
                    editorButtons.Add(b);
                    editor.Controls.Add(b);
                }
            if (editor is TextBoxBase box) DevExpress.XtraEditors.Controls.EditorButtonControl.KeepTextClear(box, editorButtons.Sum(b => b.Width));
        }
        void ForwardKeyDown(object s, KeyEventArgs e) { EditorKeyDown?.Invoke(this, e); }
        /// <summary>A key that the cell's editor takes (any but the grid's moving keys) is seen by the window first (KeyPreview), as
        /// from any other box: Mono's grid ended its preview there, and the window's keys (the till's F5) did nothing in an edited cell.</summary>
        static readonly System.Reflection.MethodInfo ControlKeyPreview = typeof(Control).GetMethod("ProcessKeyPreview", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic);
        protected override bool ProcessKeyPreview(ref Message m)
        {
            if (base.ProcessKeyPreview(ref m)) return true;
            if (m.Msg != 0x100 || Parent == null || !IsCurrentCellInEditMode || !(EditingControl is IDataGridViewEditingControl ec) || !ec.EditingControlWantsInputKey((Keys)m.WParam.ToInt32() | ModifierKeys, false)) return false;
            var args = new object[] { m };
            bool done = (bool)ControlKeyPreview.Invoke(Parent, args);
            m = (Message)args[0];
            return done;
        }
        /// <summary>Esc closes the cell's editor and the grid keeps the focus, as the platform's does: Mono's CancelEdit dropped the
        /// editor with the focus in it, and no key reached the grid until a click.</summary>
        protected override bool ProcessDataGridViewKey(KeyEventArgs e)
        {
            bool refocus = e.KeyCode == Keys.Escape && IsCurrentCellInEditMode && EditingControl != null && EditingControl.ContainsFocus;
            bool done = base.ProcessDataGridViewKey(e);
            if (refocus && !IsCurrentCellInEditMode) Focus();
            return done;
        }
        void ForwardKeyPress(object s, KeyPressEventArgs e) { EditorKeyPress?.Invoke(this, e); }
        void ForwardKeyUp(object s, KeyEventArgs e) { EditorKeyUp?.Invoke(this, e); }

        // The "new item" line adds its row only when the user edits it, as the real grid does: Mono's grid
        // would AddNew as soon as the focus lands on it (twice, re-entering through the position change), and
        // the untouched rows ended up in the table and left the list's position past a list set anew.
        protected override void OnUserAddedRow(DataGridViewRowEventArgs e) { if (!(mainView is ColumnView)) base.OnUserAddedRow(e); }
        // Landing on the new-item line sets the list's position to the line's index, which Mono takes for the last row and, when
        // that is not the row left, answers by moving the current cell there: the line is taken again, the position now unchanged.
        // The edit of the cell left is ended first, while the grid stands still: a screen may add columns to the list as the value
        // is written (FRMCGSCAD's row colours), for which Mono's grid builds its rows again, and it went on moving on the rows it had.
        protected override bool SetCurrentCellAddressCore(int columnIndex, int rowIndex, bool setAnchorCellAddress, bool validateCurrentCell, bool throughMouseClick)
        {
            if (committing && Binding != null && CurrentCellAddress.Y >= Binding.Count) { movedOff = true; if (rowIndex < 0) return false; }
            if (IsCurrentCellInEditMode && (columnIndex != CurrentCellAddress.X || rowIndex != CurrentCellAddress.Y) && RowChangedUnderEditor()) CancelEdit();
            if (IsCurrentCellInEditMode && (columnIndex != CurrentCellAddress.X || rowIndex != CurrentCellAddress.Y) && (!EndEditHoldingCell() || rowIndex >= Rows.Count)) return false;
            // the row left is ended (its update events, which may keep it) before the focus and the list's position move off it
            int left = CurrentCellAddress.Y, n = Rows.Count;
            var view = mainView as ColumnView;
            if (view != null && rowIndex >= 0 && left >= 0 && rowIndex != left && !view.LeaveRowBeforeMove(left)) return false;
            // a row left that its leave dropped (its save refused, the row restored) moves the rows after it up: the move goes to the
            // row it was heading for, and Mono's own move, that would go on at the old index, stops
            if (rowIndex > left && Rows.Count < n) { SetCurrentCellAddressCore(columnIndex, rowIndex - (n - Rows.Count), setAnchorCellAddress, validateCurrentCell, throughMouseClick); return false; }
            bool ok = base.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick);
            if (view != null && rowIndex != left && CurrentCellAddress.Y == left) view.RowLeft = GridControl.InvalidRowHandle;
            if (ok && rowIndex >= 0 && rowIndex == NewRowIndex && CurrentCellAddress.Y != rowIndex) ok = base.SetCurrentCellAddressCore(columnIndex, rowIndex, setAnchorCellAddress, validateCurrentCell, throughMouseClick);
            return ok;
        }
        // A commit that drops its own row from the list (a screen refusing the value removes its line) moves the current cell off it while
        // Mono's EndEdit still holds it: a move to no cell waits for the edit's end (Mono's EndEdit went on with none: NullReferenceException, the
        // program ended); a move to the row below goes on, off the row gone. Either way the rows are then built again from the list (Mono's move
        // onto the new-item line as the row went made that line a row bound to nothing, that took no code: with a line above it, the hold had
        // not acted), and the cell left is taken again on the new-item line, where the row was. A message box the commit shows leaves the grid
        // inside the commit: that leave is held by it.
        bool committing, movedOff;
        bool EndEditHoldingCell(Func<bool> endEdit = null)
        {
            bool leave = endEdit != null;
            if (endEdit == null) endEdit = EndEdit;
            if (committing) return endEdit();
            committing = true;
            // a text editor's text goes to the view's validation first (Mono's commit parses it before its CellValidating); a leave goes on either way
            try { if ((!(EditingControl is TextBox tb) || !(mainView is ColumnView view) || view.ValidateEditor(tb.Text) || leave && view.LeaveRefused()) && endEdit() && !movedOff) return true; }
            finally { committing = false; }
            if (movedOff) { int col = CurrentCellAddress.X; movedOff = false; base.SetCurrentCellAddressCore(-1, -1, false, false, false); RefreshDataSource(); if (col >= 0 && NewRowIndex >= 0) base.SetCurrentCellAddressCore(col, NewRowIndex, true, false, false); }
            return false;
        }
        // A click on a cell of another row makes its move first, as Mono's mouse-down makes it: the row left may change the rows as
        // it goes (its save answered No: the row dropped, or the table loaded again), and Mono's went on with the row number it had
        // hit ('Row index is out of range', the program ended). A move refused, or one that changed the rows, ends the click there.
        protected override void OnMouseDown(MouseEventArgs e)
        {
            if (enterTookClick) return;
            var hit = HitTest(e.X, e.Y);
            int n = Rows.Count;
            if (hit.Type == DataGridViewHitTestType.Cell && CurrentCellAddress.Y >= 0 && hit.RowIndex != CurrentCellAddress.Y
                && (!SetCurrentCellAddressCore(hit.ColumnIndex, hit.RowIndex, false, true, true) || Rows.Count != n)) return;
            // A click on a row's indicator makes that row the focused one (in the column in use), as the platform's does: Mono's grid,
            // selecting cells, left the current cell where it was.
            int col = CurrentCell?.ColumnIndex ?? Columns.GetFirstColumn(DataGridViewElementStates.Visible)?.Index ?? -1;
            if (hit.Type == DataGridViewHitTestType.RowHeader && hit.RowIndex >= 0 && hit.RowIndex != CurrentCellAddress.Y && col >= 0)
            {
                if (!SetCurrentCellAddressCore(col, hit.RowIndex, true, true, true) || Rows.Count != n) return;
                ClearSelection(); CurrentCell.Selected = true;
            }
            // Any other click (a column's header, the area below the rows) has Mono's mouse-down end the edit first: it is ended inside the
            // hold, and a commit that drops its own row ends the click there.
            if (IsCurrentCellInEditMode && !EndEditHoldingCell()) return;
            base.OnMouseDown(e);
        }
        /// <summary>The value of the cell when its editor opened: a value the code writes into the row while the cell is edited
        /// is the one that stays, the editor's text is not written back over it.</summary>
        object editStartValue;
        internal bool RowChangedUnderEditor() { return IsCurrentCellInEditMode && CurrentCell != null && !Equals(CurrentCell.Value, editStartValue); }
        protected override void OnCellBeginEdit(DataGridViewCellCancelEventArgs e)
        {
            if (!(mainView is ColumnView view) || e.RowIndex < 0 || !Rows[e.RowIndex].IsNewRow)
            {
                base.OnCellBeginEdit(e);
                if (!e.Cancel && e.RowIndex >= 0 && e.ColumnIndex >= 0) editStartValue = Rows[e.RowIndex].Cells[e.ColumnIndex].Value;
                return;
            }
            e.Cancel = true;
            view.AddNewRow();
            // the cell already current is not set again: Mono's move, on rows its list's reset has just rebuilt (the till's filter), failed
            if (CurrentCell != null && !Rows[CurrentCell.RowIndex].IsNewRow) { if (CurrentCell.ColumnIndex != e.ColumnIndex) CurrentCell = Rows[CurrentCell.RowIndex].Cells[e.ColumnIndex]; BeginEdit(true); }
        }

        protected override void OnDataError(bool displayErrorDialogIfNoHandler, DataGridViewDataErrorEventArgs e)
        {
            // A cell whose value the column can't show (a code missing from a combo's list) stays as it is.
            e.ThrowException = false;
            if (e.Context.HasFlag(DataGridViewDataErrorContexts.Commit) || e.Context.HasFlag(DataGridViewDataErrorContexts.Parsing))
            {
                var view = mainView as ColumnView;
                string msg = e.Exception?.Message ?? "";
                if (view == null || !view.RaiseInvalidValue(e, msg)) e.Cancel = true;
                return;
            }
            e.Cancel = false;
        }
    }
}

namespace DevExpress.XtraGrid.Columns
{
    public class LookupComboBoxCell : DataGridViewComboBoxCell
    {
        /// <summary>The entry picked is written as its ValueMember, not as the text shown (Mono's cell keeps the text).</summary>
        public override object ParseFormattedValue(object formattedValue, DataGridViewCellStyle cellStyle, TypeConverter formattedValueTypeConverter, TypeConverter valueTypeConverter)
        {
            if (formattedValue is string text && DataSource is DataTable t && t.Columns.Contains(ValueMember ?? ""))
                foreach (DataRow r in t.Rows)
                    if (Convert.ToString(r[t.Columns.Contains(DisplayMember ?? "") ? DisplayMember : ValueMember]) == text) return r[ValueMember];
            return base.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter);
        }
    }

    /// <summary>A check box cell for columns that store other values than true/false ("S"/"N"):
    /// the value is shown ticked when it is the column's TrueValue, and ticking stores TrueValue.</summary>
    public class ValueCheckBoxCell : DataGridViewCheckBoxCell
    {
        public override Type ValueType { get { return typeof(object); } }
        bool IsOn(object value)
        {
            var col = OwningColumn as DataGridViewCheckBoxColumn;
            if (value is bool b) return b;
            if (value == null || value is DBNull || col == null) return false;
            return Equals(value, col.TrueValue) || string.Equals(Convert.ToString(value), Convert.ToString(col.TrueValue), StringComparison.OrdinalIgnoreCase);
        }
        protected override void Paint(Graphics graphics, Rectangle clipBounds, Rectangle cellBounds, int rowIndex, DataGridViewElementStates elementState, object value, object formattedValue, string errorText, DataGridViewCellStyle cellStyle, DataGridViewAdvancedBorderStyle advancedBorderStyle, DataGridViewPaintParts paintParts)
        {
            var col = OwningColumn as DataGridViewCheckBoxColumn;
            if (col != null && col.TrueValue != null && !(col.TrueValue is bool) && !(value is bool))
            {
                bool on = IsOn(value);
                value = on;
                formattedValue = FormattedValueType == typeof(CheckState) ? (object)(on ? CheckState.Checked : CheckState.Unchecked) : on;
                // Mono draws the box from the cell's own Value ("S" is no tick) unless an edit changed it: the tick is handed over for the drawing
                if (!EditingCellValueChanged)
                {
                    EditingCellFormattedValue = formattedValue; EditingCellValueChanged = true;
                    try { base.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts); }
                    finally { EditingCellValueChanged = false; }
                    return;
                }
            }
            base.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts);
        }
        protected override object GetFormattedValue(object value, int rowIndex, ref DataGridViewCellStyle cellStyle, TypeConverter valueTypeConverter, TypeConverter formattedValueTypeConverter, DataGridViewDataErrorContexts context)
        {
            var col = OwningColumn as DataGridViewCheckBoxColumn;
            if (col != null && col.TrueValue != null && !(col.TrueValue is bool) && !(value is bool))
            {
                bool on = IsOn(value);
                if (FormattedValueType == typeof(CheckState)) return on ? CheckState.Checked : CheckState.Unchecked;
                return on;
            }
            return base.GetFormattedValue(value, rowIndex, ref cellStyle, valueTypeConverter, formattedValueTypeConverter, context);
        }
        /// <summary>Mono's toggle (space, click) starts from the raw value, which it takes for a tick only when it is a bool: a value
        /// the column keeps ("S"/"N") is handed to it first as the tick it stands for.</summary>
        void EditingFromValue()
        {
            var col = OwningColumn as DataGridViewCheckBoxColumn;
            if (ReadOnly || EditingCellValueChanged || col == null || col.TrueValue == null || col.TrueValue is bool || Value is bool) return;
            bool on = IsOn(Value);
            EditingCellFormattedValue = FormattedValueType == typeof(CheckState) ? (object)(on ? CheckState.Checked : CheckState.Unchecked) : on;
            EditingCellValueChanged = true;
        }
        protected override void OnKeyUp(KeyEventArgs e, int rowIndex) { if ((e.KeyData & Keys.Space) == Keys.Space) EditingFromValue(); base.OnKeyUp(e, rowIndex); }
        protected override void OnContentClick(DataGridViewCellEventArgs e) { EditingFromValue(); base.OnContentClick(e); }
        public override object ParseFormattedValue(object formattedValue, DataGridViewCellStyle cellStyle, TypeConverter formattedValueTypeConverter, TypeConverter valueTypeConverter)
        {
            var col = OwningColumn as DataGridViewCheckBoxColumn;
            if (col != null && col.TrueValue != null && !(col.TrueValue is bool))
            {
                bool on = formattedValue is bool b ? b : formattedValue is CheckState cs ? cs == CheckState.Checked : false;
                return on ? col.TrueValue : col.FalseValue;
            }
            return base.ParseFormattedValue(formattedValue, cellStyle, formattedValueTypeConverter, valueTypeConverter);
        }
    }

    public enum FixedStyle { None = 0, Left, Right }

    public class OptionsColumn
    {
        internal GridColumn Owner;
        bool allowEdit = true, readOnly, allowFocus = true, allowSize = true;
        public bool AllowEdit { get { return allowEdit; } set { allowEdit = value; Owner?.Changed(); } }
        public bool ReadOnly { get { return readOnly; } set { readOnly = value; Owner?.Changed(); } }
        public bool AllowFocus { get { return allowFocus; } set { allowFocus = value; Owner?.Changed(); } }
        public DefaultBoolean AllowSort { get; set; } = DefaultBoolean.Default;
        public DefaultBoolean AllowGroup { get; set; } = DefaultBoolean.Default;
        public bool AllowMove { get; set; } = true;
        public bool AllowSize { get { return allowSize; } set { allowSize = value; Owner?.Changed(); } }
        public bool AllowIncrementalSearch { get; set; } = true;
        public bool FixedWidth { get; set; }
        public bool ShowInCustomizationForm { get; set; } = true;
        public bool ShowCaption { get; set; } = true;
        public bool TabStop { get; set; } = true;
        public DefaultBoolean AllowMerge { get; set; } = DefaultBoolean.Default;
    }
    public class OptionsColumnFilter
    {
        public bool AllowFilter { get; set; } = true;
        public bool AllowAutoFilter { get; set; } = true;
        public bool ImmediateUpdateAutoFilter { get; set; } = true;
        public DevExpress.XtraGrid.ColumnFilterMode FilterMode { get; set; }
    }

    /// <summary>A column of a view: the data field it shows, its caption, place, width and editor.</summary>
    public class GridColumn : Component
    {
        string fieldName = "", caption = "";
        int visibleIndex = -1, width = 75;
        RepositoryItem columnEdit;
        internal DataGridViewColumn UiColumn;
        public GridColumn()
        {
            OptionsColumn = new OptionsColumn { Owner = this };
            AppearanceCell = new AppearanceObject(); AppearanceCell.ChangedInternal += (s, e) => Changed();
            AppearanceHeader = new AppearanceObject(); AppearanceHeader.ChangedInternal += (s, e) => Changed();
            DisplayFormat = new FormatInfo();
        }
        public ColumnView View { get; internal set; }
        public string Name { get; set; } = "";
        public string FieldName { get { return fieldName; } set { fieldName = value ?? ""; Changed(); } }
        public string Caption { get { return caption; } set { caption = value ?? ""; Changed(); } }
        public string CustomizationCaption { get; set; } = "";
        public string ToolTip { get; set; } = "";
        public string GetCaption() { return string.IsNullOrEmpty(caption) ? fieldName : caption; }
        public bool Visible
        {
            get { return visibleIndex >= 0; }
            set
            {
                if (value == Visible) return;
                if (value) visibleIndex = View == null ? 0 : View.Columns.Cast<GridColumn>().Count(c => c.Visible);
                else visibleIndex = -1;
                Changed();
            }
        }
        public int VisibleIndex { get { return visibleIndex; } set { visibleIndex = value < 0 ? -1 : value; Changed(); } }
        public int Width { get { return UiColumn != null && UiColumn.DataGridView != null ? UiColumn.Width : width; } set { width = value; Changed(); } }
        internal int StoredWidth { get { return width; } }
        public int MinWidth { get; set; } = 20;
        public int MaxWidth { get; set; }
        public RepositoryItem ColumnEdit { get { return columnEdit; } set { columnEdit = value; View?.ColumnEditChanged(this); } }
        public RepositoryItem RealColumnEdit { get { return columnEdit; } }
        public OptionsColumn OptionsColumn { get; private set; }
        public OptionsColumnFilter OptionsFilter { get; } = new OptionsColumnFilter();
        public AppearanceObject AppearanceCell { get; private set; }
        public AppearanceObject AppearanceHeader { get; private set; }
        public FormatInfo DisplayFormat { get; private set; }
        public DevExpress.XtraGrid.ColumnFilterMode FilterMode { get; set; }
        public DevExpress.Data.UnboundColumnType UnboundType { get; set; }
        public string UnboundExpression { get; set; } = "";
        public DevExpress.Data.ColumnSortOrder SortOrder { get; set; }
        public int SortIndex { get; set; } = -1;
        public int GroupIndex { get; set; } = -1;
        public FixedStyle Fixed { get; set; }
        public object Tag { get; set; }
        public int ImageIndex { get; set; } = -1;
        public int AbsoluteIndex { get { return View == null ? -1 : View.Columns.IndexOf(this); } }
        public int ColumnHandle { get { return AbsoluteIndex; } }
        public Type ColumnType
        {
            get
            {
                var t = View?.SourceTable;
                if (t != null && t.Columns.Contains(fieldName)) return t.Columns[fieldName].DataType;
                return typeof(object);
            }
        }
        public bool ReadOnly { get { return !OptionsColumn.AllowEdit || OptionsColumn.ReadOnly; } }
        public void BestFit() { UiColumn?.DataGridView?.AutoResizeColumn(UiColumn.Index, DataGridViewAutoSizeColumnMode.AllCells); }
        public void ClearFilter() { }
        internal void Changed() { View?.UpdateColumn(this); }
        public override string ToString() { return GetCaption(); }
    }

    public class GridColumnCollection : CollectionBase, IEnumerable<GridColumn>
    {
        internal ColumnView View;
        public GridColumn this[int index] { get { return (GridColumn)List[index]; } }
        public GridColumn this[string fieldName] { get { return ColumnByFieldName(fieldName); } }
        public int Add(GridColumn column) { return List.Add(column); }
        public GridColumn Add() { var c = new GridColumn(); List.Add(c); return c; }
        public void AddRange(GridColumn[] columns) { View?.BeginColumnsUpdate(); foreach (var c in columns) List.Add(c); View?.EndColumnsUpdate(); }
        public GridColumn AddField(string fieldName) { var c = new GridColumn { FieldName = fieldName, Name = "col" + fieldName }; List.Add(c); return c; }
        public GridColumn AddVisible(string fieldName) { var c = AddField(fieldName); c.Visible = true; return c; }
        public GridColumn AddVisible(string fieldName, string caption) { var c = AddVisible(fieldName); c.Caption = caption; return c; }
        public GridColumn ColumnByFieldName(string fieldName)
        {
            foreach (GridColumn c in List) if (string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase)) return c;
            return null;
        }
        public GridColumn ColumnByName(string name)
        {
            foreach (GridColumn c in List) if (string.Equals(c.Name, name, StringComparison.OrdinalIgnoreCase)) return c;
            return null;
        }
        public bool Contains(GridColumn c) { return List.Contains(c); }
        public int IndexOf(GridColumn c) { return List.IndexOf(c); }
        public void Insert(int index, GridColumn c) { List.Insert(index, c); }
        public void Remove(GridColumn c) { List.Remove(c); }
        protected override void OnInsertComplete(int index, object value) { ((GridColumn)value).View = View; View?.ColumnsChanged(); }
        protected override void OnRemoveComplete(int index, object value) { ((GridColumn)value).View = null; View?.ColumnsChanged(); }
        protected override void OnClearComplete() { View?.ColumnsChanged(); }
        IEnumerator<GridColumn> IEnumerable<GridColumn>.GetEnumerator() { foreach (GridColumn c in List) yield return c; }
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    public enum ShowFilterPanelMode { Default = 0, ShowAlways = 1, Never = 2 }

    public class FocusedRowChangedEventArgs : EventArgs
    {
        public FocusedRowChangedEventArgs(int prevFocusedRowHandle, int focusedRowHandle) { PrevFocusedRowHandle = prevFocusedRowHandle; FocusedRowHandle = focusedRowHandle; }
        public int PrevFocusedRowHandle { get; private set; }
        public int FocusedRowHandle { get; private set; }
    }
    public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);

    public class FocusedColumnChangedEventArgs : EventArgs
    {
        public FocusedColumnChangedEventArgs(GridColumn prevFocusedColumn, GridColumn focusedColumn) { PrevFocusedColumn = prevFocusedColumn; FocusedColumn = focusedColumn; }
        public GridColumn PrevFocusedColumn { get; private set; }
        public GridColumn FocusedColumn { get; private set; }
    }
    public delegate void FocusedColumnChangedEventHandler(object sender, FocusedColumnChangedEventArgs e);

    public class RowAllowEventArgs : EventArgs
    {
        public RowAllowEventArgs(int rowHandle, bool allow) { RowHandle = rowHandle; Allow = allow; }
        public int RowHandle { get; private set; }
        public bool Allow { get; set; }
    }
    public delegate void RowAllowEventHandler(object sender, RowAllowEventArgs e);

    public class CellValueChangedEventArgs : EventArgs
    {
        public CellValueChangedEventArgs(int rowHandle, GridColumn column, object value) { RowHandle = rowHandle; Column = column; Value = value; }
        public int RowHandle { get; private set; }
        public GridColumn Column { get; private set; }
        public object Value { get; private set; }
    }
    public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);

    public class RowObjectEventArgs : EventArgs
    {
        public RowObjectEventArgs(int rowHandle, object row) { RowHandle = rowHandle; Row = row; }
        public int RowHandle { get; private set; }
        public object Row { get; private set; }
    }
    public class ValidateRowEventArgs : RowObjectEventArgs
    {
        public ValidateRowEventArgs(int rowHandle, object row) : base(rowHandle, row) { }
        public bool Valid { get; set; } = true;
        public string ErrorText { get; set; } = "";
    }
    public delegate void ValidateRowEventHandler(object sender, ValidateRowEventArgs e);

    public class ExceptionEventArgs : EventArgs
    {
        public ExceptionEventArgs(string errorText, Exception exception) { ErrorText = errorText; Exception = exception; }
        public string ErrorText { get; set; }
        public Exception Exception { get; private set; }
        public ExceptionMode ExceptionMode { get; set; } = ExceptionMode.DisplayError;
        public string WindowCaption { get; set; } = "";
    }
    public enum ExceptionMode { DisplayError = 0, ThrowException, NoAction, Ignore }
    public class InvalidRowExceptionEventArgs : ExceptionEventArgs
    {
        public InvalidRowExceptionEventArgs(string errorText, Exception exception, int rowHandle, object row) : base(errorText, exception) { RowHandle = rowHandle; Row = row; }
        public int RowHandle { get; private set; }
        public object Row { get; private set; }
    }
    public delegate void InvalidRowExceptionEventHandler(object sender, InvalidRowExceptionEventArgs e);
    public class InvalidValueExceptionEventArgs : ExceptionEventArgs
    {
        public InvalidValueExceptionEventArgs(string errorText, Exception exception, object value) : base(errorText, exception) { Value = value; }
        public object Value { get; set; }
    }
    public delegate void InvalidValueExceptionEventHandler(object sender, InvalidValueExceptionEventArgs e);

    public class BaseContainerValidateEditorEventArgs : CancelEventArgs
    {
        public BaseContainerValidateEditorEventArgs(object value) { Value = value; }
        public object Value { get; set; }
        public bool Valid { get { return !Cancel; } set { Cancel = !value; } }
        public string ErrorText { get; set; } = "";
    }
    public delegate void BaseContainerValidateEditorEventHandler(object sender, BaseContainerValidateEditorEventArgs e);

    public class InitNewRowEventArgs : EventArgs
    {
        public InitNewRowEventArgs(int rowHandle) { RowHandle = rowHandle; }
        public int RowHandle { get; private set; }
    }
    public delegate void InitNewRowEventHandler(object sender, InitNewRowEventArgs e);

    public class CustomDrawEventArgs : EventArgs
    {
        public CustomDrawEventArgs(Graphics graphics, Rectangle bounds, AppearanceObject appearance) { Graphics = graphics; Bounds = bounds; Appearance = appearance; Cache = new Utils.Drawing.GraphicsCache(graphics); }
        public Graphics Graphics { get; private set; }
        public Utils.Drawing.GraphicsCache Cache { get; private set; }
        public Rectangle Bounds { get; private set; }
        public AppearanceObject Appearance { get; private set; }
        public bool Handled { get; set; }
    }
    public class RowCellCustomDrawEventArgs : CustomDrawEventArgs
    {
        public RowCellCustomDrawEventArgs(Graphics g, Rectangle bounds, AppearanceObject appearance, int rowHandle, GridColumn column, object cellValue, string displayText)
            : base(g, bounds, appearance) { RowHandle = rowHandle; Column = column; CellValue = cellValue; DisplayText = displayText; }
        public int RowHandle { get; private set; }
        public GridColumn Column { get; private set; }
        public object CellValue { get; private set; }
        public string DisplayText { get; set; }
    }
    public delegate void RowCellCustomDrawEventHandler(object sender, RowCellCustomDrawEventArgs e);

    public class CustomColumnDisplayTextEventArgs : EventArgs
    {
        public CustomColumnDisplayTextEventArgs(int rowHandle, GridColumn column, object value, string displayText) { RowHandle = rowHandle; Column = column; Value = value; DisplayText = displayText; }
        public int RowHandle { get; private set; }
        public int ListSourceRowIndex { get { return RowHandle; } }
        public GridColumn Column { get; private set; }
        public object Value { get; private set; }
        public string DisplayText { get; set; }
    }
    public delegate void CustomColumnDisplayTextEventHandler(object sender, CustomColumnDisplayTextEventArgs e);

    /// <summary>A view of the grid's rows. Everything that the forms call on GridView lives here.</summary>
    public abstract class BaseView : Component, ISupportInitialize
    {
        internal GridControl grid;
        public string Name { get; set; } = "";
        public GridControl GridControl { get { return grid; } set { if (grid == value) return; grid = value; if (value != null && value.MainView == null) value.MainView = this; else if (value != null) SetGrid(value); } }
        internal virtual void SetGrid(GridControl g) { grid = g; }
        public object Tag { get; set; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public virtual void BeginInit() { }
        public virtual void EndInit() { }
        public virtual void BeginUpdate() { }
        public virtual void EndUpdate() { }
        public virtual void LayoutChanged() { grid?.Invalidate(); }
        public virtual bool IsFocusedView { get { return grid != null && grid.ContainsFocus; } }
        public bool Focus() { return grid != null && grid.Focus(); }
        public event EventHandler DoubleClick;
        public event EventHandler Click;
        public event KeyEventHandler KeyDown;
        public event KeyEventHandler KeyUp;
        public event KeyPressEventHandler KeyPress;
        public event MouseEventHandler MouseDown;
        public event MouseEventHandler MouseUp;
        public event MouseEventHandler MouseMove;
        public event EventHandler GotFocus;
        public event EventHandler LostFocus;
        public event EventHandler Layout;
        public event EventHandler DataSourceChanged;
        protected void RaiseDoubleClick(EventArgs e) { DoubleClick?.Invoke(this, e); }
        protected void RaiseClick(EventArgs e) { Click?.Invoke(this, e); }
        protected void RaiseKeyDown(KeyEventArgs e) { KeyDown?.Invoke(this, e); }
        protected void RaiseKeyUp(KeyEventArgs e) { KeyUp?.Invoke(this, e); }
        protected void RaiseKeyPress(KeyPressEventArgs e) { KeyPress?.Invoke(this, e); }
        protected void RaiseMouseDown(MouseEventArgs e) { MouseDown?.Invoke(this, e); }
        protected void RaiseMouseUp(MouseEventArgs e) { MouseUp?.Invoke(this, e); }
        protected void RaiseMouseMove(MouseEventArgs e) { MouseMove?.Invoke(this, e); }
        protected void RaiseGotFocus(EventArgs e) { GotFocus?.Invoke(this, e); }
        protected void RaiseLostFocus(EventArgs e) { LostFocus?.Invoke(this, e); }
        protected void RaiseLayout() { Layout?.Invoke(this, EventArgs.Empty); }
        protected void RaiseDataSourceChanged() { DataSourceChanged?.Invoke(this, EventArgs.Empty); }
    }

    public class ColumnViewOptionsView
    {
        internal ColumnView Owner;
        public bool ShowIndicator { get; set; } = true;
        public bool ShowGroupPanel { get; set; } = true;
        public bool ShowFooter { get; set; }
        public bool ShowColumnHeaders { get; set; } = true;
        public bool ShowHorzLines { get; set; } = true;
        public bool ShowVertLines { get; set; } = true;
        public bool ShowAutoFilterRow { get; set; }
        public bool ShowGroupedColumns { get; set; }
        public bool ShowButtonMode2 { get; set; }
        public bool ColumnAutoWidth { get; set; } = true;
        public bool RowAutoHeight { get; set; }
        public bool EnableAppearanceEvenRow { get; set; }
        public bool EnableAppearanceOddRow { get; set; }
        public bool AllowCellMerge { get; set; }
        public bool AllowHtmlDrawHeaders { get; set; }
        public NewItemRowPosition NewItemRowPosition { get; set; } = NewItemRowPosition.None;
        public ShowFilterPanelMode ShowFilterPanelMode { get; set; }
        public GroupFooterShowMode GroupFooterShowMode { get; set; }
        public bool ShowPreview { get; set; }
        public bool ShowDetailButtons { get; set; } = true;
        public int AnimationType { get; set; }
    }
    public class ColumnViewOptionsNavigation
    {
        public bool EnterMoveNextColumn { get; set; }
        public bool UseTabKey { get; set; } = true;
        public bool AutoFocusNewRow { get; set; }
        public bool AutoMoveRowFocus { get; set; } = true;
        public bool UseOfficePageNavigation { get; set; } = true;
    }
    public class ColumnViewOptionsSelection
    {
        public bool EnableAppearanceFocusedRow { get; set; } = true;
        public bool EnableAppearanceFocusedCell { get; set; } = true;
        public bool EnableAppearanceHideSelection { get; set; } = true;
        public bool MultiSelect { get; set; }
        public GridMultiSelectMode MultiSelectMode { get; set; }
        public bool InvertSelection { get; set; }
        public bool UseIndicatorForSelection { get; set; } = true;
    }
    public enum GridMultiSelectMode { RowSelect = 0, CellSelect, CheckBoxRowSelect }
    public class ColumnViewOptionsCustomization
    {
        public bool AllowRowSizing { get; set; }
        public bool AllowColumnMoving { get; set; } = true;
        public bool AllowColumnResizing { get; set; } = true;
        public bool AllowFilter { get; set; } = true;
        public bool AllowSort { get; set; } = true;
        public bool AllowGroup { get; set; } = true;
        public bool AllowQuickHideColumns { get; set; } = true;
    }
    public class ColumnViewOptionsFilter
    {
        public bool AllowFilterEditor { get; set; } = true;
        public bool AllowColumnMRUFilterList { get; set; } = true;
        public bool AllowMRUFilterList { get; set; } = true;
        public bool AllowFilterIncrementalSearch { get; set; } = true;
        public bool ShowAllTableValuesInFilterPopup { get; set; }
    }
    public class ColumnViewOptionsBehavior
    {
        internal ColumnView Owner;
        bool editable = true, readOnly;
        public bool Editable { get { return editable; } set { editable = value; Owner?.ApplyEditable(); } }
        public bool ReadOnly { get { return readOnly; } set { readOnly = value; Owner?.ApplyEditable(); } }
        public DefaultBoolean AllowAddRows { get; set; } = DefaultBoolean.Default;
        public DefaultBoolean AllowDeleteRows { get; set; } = DefaultBoolean.Default;
        public bool AutoSelectAllInEditor { get; set; } = true;
        public bool FocusLeaveOnTab { get; set; }
        public bool ImmediateUpdateRowPosition { get; set; } = true;
        public bool AllowIncrementalSearch { get; set; }
        public bool AutoPopulateColumns { get; set; } = true;
        public bool CopyToClipboardWithColumnHeaders { get; set; } = true;
        public EditorShowMode EditorShowMode { get; set; }
        public bool KeepFocusedRowOnUpdate { get; set; } = true;
    }
    public enum EditorShowMode { Default = 0, MouseDown, MouseUp, Click, MouseDownFocused }
    public class ColumnViewOptionsPrint
    {
        public bool PrintHeader { get; set; } = true;
        public bool PrintFooter { get; set; } = true;
        public bool PrintGroupFooter { get; set; } = true;
        public bool PrintHorzLines { get; set; } = true;
        public bool PrintVertLines { get; set; } = true;
        public bool UsePrintStyles { get; set; } = true;
        public bool AutoWidth { get; set; } = true;
        public bool PrintSelectedRowsOnly { get; set; }
        public bool PrintPreview { get; set; }
        public bool PrintFilterInfo { get; set; }
        public bool EnableAppearanceEvenRow { get; set; }
    }
    public class ColumnViewOptionsMenu { public bool EnableColumnMenu { get; set; } = true; public bool EnableFooterMenu { get; set; } = true; public bool EnableGroupPanelMenu { get; set; } = true; public bool ShowAutoFilterRowItem { get; set; } = true; }
    public class ColumnViewOptionsHint { public bool ShowCellHints { get; set; } = true; public bool ShowColumnHeaderHints { get; set; } = true; }

    public class GridViewAppearances
    {
        public AppearanceObject Row { get; } = new AppearanceObject();
        public AppearanceObject EvenRow { get; } = new AppearanceObject();
        public AppearanceObject OddRow { get; } = new AppearanceObject();
        public AppearanceObject FocusedRow { get; } = new AppearanceObject();
        public AppearanceObject FocusedCell { get; } = new AppearanceObject();
        public AppearanceObject SelectedRow { get; } = new AppearanceObject();
        public AppearanceObject HideSelectionRow { get; } = new AppearanceObject();
        public AppearanceObject HeaderPanel { get; } = new AppearanceObject();
        public AppearanceObject GroupPanel { get; } = new AppearanceObject();
        public AppearanceObject GroupRow { get; } = new AppearanceObject();
        public AppearanceObject FooterPanel { get; } = new AppearanceObject();
        public AppearanceObject Empty { get; } = new AppearanceObject();
        public AppearanceObject Preview { get; } = new AppearanceObject();
        public AppearanceObject TopNewRow { get; } = new AppearanceObject();
        public AppearanceObject ViewCaption { get; } = new AppearanceObject();
    }

    /// <summary>A view with columns. Most of the grid's behaviour is here.</summary>
    public class ColumnView : BaseView
    {
        int lastRowHandle = GridControl.InvalidRowHandle;
        GridColumn lastColumn;
        int columnsUpdate;
        bool building;
        public ColumnView()
        {
            Columns = new GridColumnCollection { View = this };
            OptionsView = new ColumnViewOptionsView { Owner = this };
            OptionsBehavior = new ColumnViewOptionsBehavior { Owner = this };
        }
        public GridColumnCollection Columns { get; private set; }
        public ColumnViewOptionsView OptionsView { get; private set; }
        public ColumnViewOptionsNavigation OptionsNavigation { get; } = new ColumnViewOptionsNavigation();
        public ColumnViewOptionsSelection OptionsSelection { get; } = new ColumnViewOptionsSelection();
        public ColumnViewOptionsCustomization OptionsCustomization { get; } = new ColumnViewOptionsCustomization();
        public ColumnViewOptionsFilter OptionsFilter { get; } = new ColumnViewOptionsFilter();
        public ColumnViewOptionsBehavior OptionsBehavior { get; private set; }
        public ColumnViewOptionsPrint OptionsPrint { get; } = new ColumnViewOptionsPrint();
        public ColumnViewOptionsMenu OptionsMenu { get; } = new ColumnViewOptionsMenu();
        public ColumnViewOptionsHint OptionsHint { get; } = new ColumnViewOptionsHint();
        public GridViewAppearances Appearance { get; } = new GridViewAppearances();
        public GridViewAppearances AppearancePrint { get; } = new GridViewAppearances();
        public bool ActiveFilterEnabled { get; set; } = true;
        public string ActiveFilterString { get { return Binding?.Filter ?? ""; } set { if (Binding != null) Binding.Filter = value; } }
        public string GroupPanelText { get; set; } = "";
        public string ViewCaption { get; set; } = "";
        public Rectangle CustomizationFormBounds { get; set; }
        public GroupFooterShowMode GroupFooterShowMode { get; set; }
        public StyleFormatConditionCollection FormatConditions { get; } = new StyleFormatConditionCollection();
        int rowHeight = -1;
        public int RowHeight { get { return rowHeight; } set { rowHeight = value; if (grid != null && value > 0) grid.RowTemplate.Height = UiRowHeight(value); } }
        /// <summary>The DataGridView row height for a view row height: never less than the font needs
        /// (Mono's text cells draw nothing in a row lower than that).</summary>
        int UiRowHeight(int value) { return Math.Max(value, (grid?.Font ?? Control.DefaultFont).Height + 7); }
        public int MinRowHeight { get; set; } = -1;
        public int LeftCoord { get { return grid == null ? 0 : grid.HorizontalScrollingOffset; } set { if (grid != null) grid.HorizontalScrollingOffset = Math.Max(0, value); } }
        public int TopRowIndex { get { return grid == null ? 0 : Math.Max(0, grid.FirstDisplayedScrollingRowIndex); } set { if (grid != null && value >= 0 && value < grid.Rows.Count) grid.FirstDisplayedScrollingRowIndex = value; } }

        public event FocusedRowChangedEventHandler FocusedRowChanged;
        public event FocusedColumnChangedEventHandler FocusedColumnChanged;
        public event CellValueChangedEventHandler CellValueChanged;
        public event CellValueChangedEventHandler CellValueChanging;
        public event RowAllowEventHandler BeforeLeaveRow;
        public event ValidateRowEventHandler ValidateRow;
        public event InvalidRowExceptionEventHandler InvalidRowException;
        public event BaseContainerValidateEditorEventHandler ValidatingEditor;
        public event InvalidValueExceptionEventHandler InvalidValueException;
        public event InitNewRowEventHandler InitNewRow;
        public event CancelEventHandler ShowingEditor;
        public event EventHandler ShownEditor;
        public event EventHandler HiddenEditor;
        public event RowCellCustomDrawEventHandler CustomDrawCell;
        public event CustomColumnDisplayTextEventHandler CustomColumnDisplayText;
        public event RowObjectEventHandler RowUpdated;
        public event EventHandler RowCountChanged;
        public event EventHandler ColumnFilterChanged;

        public BindingSource Binding { get { return grid?.Binding; } }
        /// <summary>The DataTable behind the rows, if there is one.</summary>
        public DataTable SourceTable
        {
            get
            {
                var bs = Binding;
                if (bs == null) return null;
                if (bs.List is DataView dv) return dv.Table;
                return null;
            }
        }
        public object DataSource { get { return grid?.DataSource; } }
        public DataView DataView { get { return Binding?.List as DataView; } }

        internal override void SetGrid(GridControl g)
        {
            if (grid == g && hooked) return;
            Unhook();
            base.SetGrid(g);
            Hook();
            ApplyEditable();
        }
        bool hooked;
        void Hook()
        {
            if (grid == null || hooked) return;
            hooked = true;
            grid.CurrentCellChanged += Grid_CurrentCellChanged;
            grid.CellValueChanged += Grid_CellValueChanged;
            grid.RowValidating += Grid_RowValidating;
            grid.CellValidating += Grid_CellValidating;
            grid.CellBeginEdit += Grid_CellBeginEdit;
            grid.CellEndEdit += Grid_CellEndEdit;
            grid.UserAddedRow += Grid_UserAddedRow;
            grid.CellPainting += Grid_CellPainting;
            grid.CellFormatting += Grid_CellFormatting;
            grid.CellParsing += Grid_CellParsing;
            grid.DoubleClick += (s, e) => RaiseDoubleClick(e);
            grid.Click += (s, e) => RaiseClick(e);
            grid.KeyDown += Grid_KeyDown;
            grid.EditorKeyDown += Grid_KeyDown; // the keys typed in a cell's editor are the grid's too
            grid.KeyUp += (s, e) => RaiseKeyUp(e);
            grid.KeyPress += (s, e) => RaiseKeyPress(e);
            grid.MouseDown += (s, e) => RaiseMouseDown(e);
            grid.MouseUp += (s, e) => RaiseMouseUp(e);
            grid.MouseMove += (s, e) => RaiseMouseMove(e);
            grid.GotFocus += (s, e) => RaiseGotFocus(e);
            grid.LostFocus += (s, e) => RaiseLostFocus(e);
            grid.RowsAdded += (s, e) => RowCountChanged?.Invoke(this, EventArgs.Empty);
            grid.RowsRemoved += (s, e) => RowCountChanged?.Invoke(this, EventArgs.Empty);
            grid.DataBindingComplete += (s, e) => { RaiseDataSourceChanged(); };
        }
        void Unhook()
        {
            if (grid == null || !hooked) return;
            hooked = false;
            grid.CurrentCellChanged -= Grid_CurrentCellChanged;
            grid.CellValueChanged -= Grid_CellValueChanged;
            grid.RowValidating -= Grid_RowValidating;
            grid.CellValidating -= Grid_CellValidating;
            grid.CellBeginEdit -= Grid_CellBeginEdit;
            grid.CellEndEdit -= Grid_CellEndEdit;
            grid.UserAddedRow -= Grid_UserAddedRow;
            grid.CellPainting -= Grid_CellPainting;
            grid.CellFormatting -= Grid_CellFormatting;
            grid.CellParsing -= Grid_CellParsing;
            grid.KeyDown -= Grid_KeyDown;
            grid.EditorKeyDown -= Grid_KeyDown;
        }

        // ---- columns ----
        internal void BeginColumnsUpdate() { columnsUpdate++; }
        internal void EndColumnsUpdate() { if (--columnsUpdate == 0) ColumnsChanged(); }
        internal void ColumnsChanged() { if (columnsUpdate == 0 && grid != null && !building) BuildColumns(); }
        internal void ColumnEditChanged(GridColumn c) { if (grid != null && columnsUpdate == 0 && !building) BuildColumns(); }
        public void PopulateColumns()
        {
            var t = SourceTable;
            if (t == null) return;
            BeginColumnsUpdate();
            int i = 0;
            foreach (DataColumn dc in t.Columns) { var c = Columns.AddField(dc.ColumnName); c.Caption = dc.Caption; c.VisibleIndex = i++; }
            EndColumnsUpdate();
        }
        public void PopulateColumns(object dataSource) { PopulateColumns(); }

        /// <summary>Makes the DataGridView's columns again from the GridColumns.</summary>
        internal void BuildColumns()
        {
            if (grid == null) return;
            building = true;
            try
            {
                grid.ScrollToFirstColumn();
                grid.Columns.Clear();
                foreach (GridColumn gc in Columns) { gc.UiColumn = null; }
                var ordered = Columns.Cast<GridColumn>().OrderBy(c => c.VisibleIndex < 0 ? int.MaxValue : c.VisibleIndex).ToList();
                foreach (var gc in ordered)
                {
                    var ui = CreateUiColumn(gc);
                    ui.Tag = gc;
                    gc.UiColumn = ui;
                    ui.DataPropertyName = gc.FieldName;     // before Add: Mono binds a column to its field only as it is added (or the grid bound anew)
                    grid.Columns.Add(ui);
                    ApplyColumn(gc);
                }
                int di = 0;
                foreach (var gc in ordered) gc.UiColumn.DisplayIndex = di++;
            }
            finally { building = false; }
            ApplyEditable();
        }

        /// <summary>The kind of DataGridView column that shows a GridColumn's editor.</summary>
        protected virtual DataGridViewColumn CreateUiColumn(GridColumn gc)
        {
            var edit = gc.ColumnEdit;
            if (edit is RepositoryItemCheckEdit ck)
            {
                return new DataGridViewCheckBoxColumn { CellTemplate = new ValueCheckBoxCell(), TrueValue = ck.ValueChecked, FalseValue = ck.ValueUnchecked, IndeterminateValue = ck.ValueGrayed, ThreeState = ck.AllowGrayed };
            }
            if (edit is RepositoryItemLookUpEdit lk && lk.DataSource != null)
            {
                var col = new DataGridViewComboBoxColumn { CellTemplate = new LookupComboBoxCell(), DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing, FlatStyle = FlatStyle.Flat, DisplayMember = lk.DisplayMember, ValueMember = lk.ValueMember };
                col.DataSource = LookupSourceFor(gc, lk);
                return col;
            }
            if (edit is RepositoryItemComboBox cb)
            {
                var col = new DataGridViewComboBoxColumn { DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing, FlatStyle = FlatStyle.Flat };
                foreach (var i in cb.Items) col.Items.Add(i);
                return col;
            }
            var tc = new DataGridViewTextBoxColumn();
            if (edit is RepositoryItemTextEdit te && te.MaxLength > 0) tc.MaxInputLength = te.MaxLength;
            if (edit is RepositoryItemMemoEdit) tc.DefaultCellStyle.WrapMode = DataGridViewTriState.True;
            return tc;
        }

        /// <summary>The lookup list with its value column in the data column's type, so that
        /// a smallint code finds its Int32 entry.</summary>
        object LookupSourceFor(GridColumn gc, RepositoryItemLookUpEdit lk)
        {
            var src = lk.DataSource as DataTable ?? (lk.DataSource as DataView)?.ToTable();
            var t = SourceTable;
            if (src == null || t == null || !t.Columns.Contains(gc.FieldName) || !src.Columns.Contains(lk.ValueMember)) return lk.DataSource;
            var target = t.Columns[gc.FieldName].DataType;
            if (src.Columns[lk.ValueMember].DataType == target) return src;
            var copy = new DataTable();
            copy.Columns.Add(lk.ValueMember, target);
            // A list whose value is also its text (ValueMember = DisplayMember) keeps one column.
            bool bDisplay = lk.DisplayMember != lk.ValueMember && src.Columns.Contains(lk.DisplayMember);
            if (bDisplay) copy.Columns.Add(lk.DisplayMember, typeof(string));
            foreach (DataRow r in src.Rows)
            {
                object v = r[lk.ValueMember];
                try { v = v is DBNull ? v : Convert.ChangeType(v, target, System.Globalization.CultureInfo.InvariantCulture); } catch (Exception) { continue; }
                if (bDisplay) copy.Rows.Add(v, Convert.ToString(r[lk.DisplayMember])); else copy.Rows.Add(v);
            }
            return copy;
        }

        internal void UpdateColumn(GridColumn gc)
        {
            if (grid == null || building) return;
            if (gc.UiColumn == null) { if (Columns.Contains(gc)) BuildColumns(); return; }
            ApplyColumn(gc);
        }

        void ApplyColumn(GridColumn gc)
        {
            var ui = gc.UiColumn;
            if (ui == null) return;
            ui.Name = string.IsNullOrEmpty(gc.Name) ? gc.FieldName : gc.Name;
            ui.DataPropertyName = gc.FieldName;
            ui.HeaderText = gc.GetCaption();
            ui.ToolTipText = gc.ToolTip;
            ui.Visible = gc.Visible;
            if (!OptionsView.ColumnAutoWidth) ui.Width = Math.Max(gc.StoredWidth, 5);
            ui.ReadOnly = gc.ReadOnly || !OptionsBehavior.Editable || OptionsBehavior.ReadOnly;
            ui.SortMode = gc.OptionsColumn.AllowSort == DefaultBoolean.False || !OptionsCustomization.AllowSort ? DataGridViewColumnSortMode.NotSortable : DataGridViewColumnSortMode.Automatic;
            ui.Resizable = gc.OptionsColumn.AllowSize ? DataGridViewTriState.True : DataGridViewTriState.False;
            var st = ui.DefaultCellStyle;
            var ac = gc.AppearanceCell;
            st.BackColor = ac.Options.UseBackColor && !ac.BackColor.IsEmpty ? ac.BackColor : Color.Empty;
            st.ForeColor = ac.Options.UseForeColor && !ac.ForeColor.IsEmpty ? ac.ForeColor : Color.Empty;
            if (ac.Options.UseFont && ac.Font != null) st.Font = ac.Font;
            if (ac.Options.UseTextOptions) st.Alignment = ToCellAlignment(ac.TextOptions);
            string fmt = gc.DisplayFormat.FormatString;
            if (string.IsNullOrEmpty(fmt) && gc.ColumnEdit != null) fmt = gc.ColumnEdit.DisplayFormat.FormatString;
            st.Format = fmt ?? "";
            var ah = gc.AppearanceHeader;
            if (ah.Options.UseTextOptions) ui.HeaderCell.Style.Alignment = ToCellAlignment(ah.TextOptions);
            if (ah.Options.UseFont && ah.Font != null) ui.HeaderCell.Style.Font = ah.Font;
            ui.AutoSizeMode = OptionsView.ColumnAutoWidth ? DataGridViewAutoSizeColumnMode.Fill : DataGridViewAutoSizeColumnMode.NotSet;
            if (OptionsView.ColumnAutoWidth) ui.FillWeight = Math.Max(gc.StoredWidth, 5);
        }
        static DataGridViewContentAlignment ToCellAlignment(TextOptions t)
        {
            int col = t.HAlignment == HorzAlignment.Center ? 1 : t.HAlignment == HorzAlignment.Far ? 2 : 0;
            int row = t.VAlignment == VertAlignment.Top ? 0 : t.VAlignment == VertAlignment.Bottom ? 2 : 1;
            return (DataGridViewContentAlignment)(1 << (row * 4 + col));
        }

        internal void ApplyEditable()
        {
            if (grid == null) return;
            grid.ReadOnly = !OptionsBehavior.Editable || OptionsBehavior.ReadOnly;
            foreach (GridColumn gc in Columns)                      // columns built while the grid was disabled take input again
                if (gc.UiColumn != null && gc.UiColumn.DataGridView != null) gc.UiColumn.ReadOnly = gc.ReadOnly || grid.ReadOnly;
            grid.AllowUserToAddRows = AllowAddRowsNow();
            grid.AllowUserToDeleteRows = false;
            grid.RowHeadersVisible = OptionsView.ShowIndicator;
            grid.ColumnHeadersVisible = OptionsView.ShowColumnHeaders;
            grid.AllowUserToResizeRows = OptionsCustomization.AllowRowSizing;
            grid.AllowUserToOrderColumns = OptionsCustomization.AllowColumnMoving;
            grid.MultiSelect = OptionsSelection.MultiSelect;
            grid.SelectionMode = OptionsSelection.MultiSelect && OptionsSelection.MultiSelectMode == GridMultiSelectMode.RowSelect ? DataGridViewSelectionMode.FullRowSelect : DataGridViewSelectionMode.CellSelect;
            if (OptionsView.EnableAppearanceEvenRow) grid.AlternatingRowsDefaultCellStyle.BackColor = Appearance.EvenRow.BackColor.IsEmpty ? Color.FromArgb(242, 246, 252) : Appearance.EvenRow.BackColor;
            if (rowHeight > 0) grid.RowTemplate.Height = UiRowHeight(rowHeight);
            grid.AutoSizeColumnsMode = OptionsView.ColumnAutoWidth ? DataGridViewAutoSizeColumnsMode.Fill : DataGridViewAutoSizeColumnsMode.None;
        }
        /// <summary>Whether the grid shows the "new item" row that the user types a new row into.</summary>
        protected virtual bool AllowAddRowsNow()
        {
            if (OptionsView.NewItemRowPosition == NewItemRowPosition.None) return false;
            if (OptionsBehavior.AllowAddRows == DefaultBoolean.False) return false;
            return OptionsBehavior.Editable && !OptionsBehavior.ReadOnly;
        }
        /// <summary>Applies the options again (after the settings that shape the grid changed).</summary>
        public void RefreshOptions() { ApplyEditable(); if (grid != null) foreach (GridColumn c in Columns) ApplyColumn(c); }

        internal void AfterRebind()
        {
            ApplyEditable();
            // a grid left without a data source (while a screen binds it anew) has no row to focus: no focus change
            // is reported until a source is bound
            if (Binding == null) lastRowHandle = GridControl.InvalidRowHandle; else RaiseFocusChanges();
        }

        // ---- rows ----
        public virtual int FocusedRowHandle
        {
            get
            {
                if (grid == null) return GridControl.InvalidRowHandle;
                var cur = grid.CurrentCell;
                // the new-item line is the focused row when no list row lies behind it (a row the code adds shows
                // there until Mono's grid adds its own), and when an empty list leaves no cell focused
                if (cur != null)
                {
                    if (cur.RowIndex >= DataRowCount && cur.RowIndex < grid.Rows.Count && grid.Rows[cur.RowIndex].IsNewRow) return GridControl.NewItemRowHandle;
                    return cur.RowIndex;
                }
                var bs = Binding;
                if (bs != null && bs.Count > 0 && bs.Position >= 0) return bs.Position;
                return bs != null && bs.Count == 0 && grid.AllowUserToAddRows ? GridControl.NewItemRowHandle : GridControl.InvalidRowHandle;
            }
            set
            {
                if (grid == null) return;
                int row = value == GridControl.NewItemRowHandle ? (grid.AllowUserToAddRows ? grid.Rows.Count - 1 : -1) : value;
                if (row < 0 || row >= grid.Rows.Count)
                {
                    if (value >= 0 && Binding != null && value < Binding.Count) Binding.Position = value;
                    return;
                }
                int col = grid.CurrentCell != null ? grid.CurrentCell.ColumnIndex : FirstVisibleColumnIndex();
                if (col < 0 || !grid.Columns[col].Visible) col = FirstVisibleColumnIndex();
                if (col < 0) { if (Binding != null && value >= 0) Binding.Position = value; return; }
                FocusCell(row, col);
                RaiseFocusChanges();
            }
        }
        /// <summary>Moves the grid's focus to cell (row, col). A move Mono's grid refuses leaves the focus where it was; one that
        /// reaches the cell and then fails on a row index the rows' rebinding left stale (the till's Reso) stands.</summary>
        void FocusCell(int row, int col)
        {
            try { grid.CurrentCell = grid.Rows[row].Cells[col]; }
            catch (InvalidOperationException) { }
            catch (ArgumentOutOfRangeException) when (grid.CurrentCellAddress.X == col && grid.CurrentCellAddress.Y == row) { }
        }
        int FirstVisibleColumnIndex()
        {
            if (grid == null) return -1;
            var c = grid.Columns.GetFirstColumn(DataGridViewElementStates.Visible);
            return c == null ? -1 : c.Index;
        }
        public GridColumn FocusedColumn
        {
            // a grid with no row has its focused column too (the first shown until another is focused), as the platform's
            get { return grid?.CurrentCell == null ? lastColumn ?? Columns.Cast<GridColumn>().Where(c => c.Visible).OrderBy(c => c.VisibleIndex).FirstOrDefault() : grid.Columns[grid.CurrentCell.ColumnIndex].Tag as GridColumn; }
            set
            {
                if (grid == null || value?.UiColumn == null || !value.UiColumn.Visible) return;
                int row = grid.CurrentCell?.RowIndex ?? (Binding != null ? Binding.Position : -1);
                if (row < 0 || row >= grid.Rows.Count) { lastColumn = value; return; }
                FocusCell(row, value.UiColumn.Index);
                RaiseFocusChanges();
            }
        }
        /// <summary>The rows the view shows, its new-item row included when it shows, as DevExpress counts them (DataRowCount: the list's rows).</summary>
        public int RowCount { get { return DataRowCount + (grid != null && grid.AllowUserToAddRows ? 1 : 0); } }
        public int DataRowCount { get { return Binding?.Count ?? 0; } }
        public bool IsNewItemRow(int rowHandle) { return rowHandle == GridControl.NewItemRowHandle; }
        public bool IsValidRowHandle(int rowHandle) { return rowHandle >= 0 && rowHandle < DataRowCount; }
        public bool IsDataRow(int rowHandle) { return IsValidRowHandle(rowHandle); }
        public bool IsGroupRow(int rowHandle) { return false; }
        public bool IsFirstRow { get { return FocusedRowHandle == 0; } }
        public bool IsLastRow { get { return FocusedRowHandle == DataRowCount - 1; } }
        public int GetDataSourceRowIndex(int rowHandle) { return rowHandle; }
        public int GetRowHandle(int dataSourceIndex) { return dataSourceIndex; }
        public int GetVisibleIndex(int rowHandle) { return rowHandle; }
        public int GetVisibleRowHandle(int visibleIndex) { return visibleIndex; }

        public object GetRow(int rowHandle)
        {
            var bs = Binding;
            if (bs == null) return null;
            if (rowHandle == GridControl.NewItemRowHandle) return null;
            if (rowHandle < 0 || rowHandle >= bs.Count) return null;
            return bs[rowHandle];
        }
        public object GetFocusedRow() { return GetRow(FocusedRowHandle); }
        public DataRow GetDataRow(int rowHandle) { return (GetRow(rowHandle) as DataRowView)?.Row; }
        public DataRow GetFocusedDataRow() { return GetDataRow(FocusedRowHandle); }

        public object GetRowCellValue(int rowHandle, GridColumn column) { return column == null ? null : GetRowCellValue(rowHandle, column.FieldName); }
        public object GetRowCellValue(int rowHandle, string fieldName)
        {
            var r = GetRow(rowHandle);
            if (r is DataRowView drv) return drv.Row.Table.Columns.Contains(fieldName) ? drv[fieldName] : null;
            if (r != null) { var p = TypeDescriptor.GetProperties(r).Find(fieldName, true); return p?.GetValue(r); }
            // the new item row not yet edited holds a new row's values (DBNull, or the column's default)
            if (rowHandle == GridControl.NewItemRowHandle && Binding?.List is DataView dv && dv.Table.Columns.Contains(fieldName)) return dv.Table.Columns[fieldName].DefaultValue;
            return null;
        }
        public object GetFocusedRowCellValue(GridColumn column) { return GetRowCellValue(FocusedRowHandle, column); }
        public object GetFocusedRowCellValue(string fieldName) { return GetRowCellValue(FocusedRowHandle, fieldName); }
        public string GetRowCellDisplayText(int rowHandle, GridColumn column)
        {
            var v = GetRowCellValue(rowHandle, column);
            if (column == null) return "";
            if (column.UiColumn is DataGridViewComboBoxColumn cc && cc.DataSource is DataTable lt && v != null)
            {
                foreach (DataRow r in lt.Rows) if (Equals(r[cc.ValueMember], v) || Convert.ToString(r[cc.ValueMember]) == Convert.ToString(v)) return Convert.ToString(r[cc.DisplayMember]);
            }
            string s = column.DisplayFormat.GetDisplayText(v);
            if (CustomColumnDisplayText != null) { var e = new CustomColumnDisplayTextEventArgs(rowHandle, column, v, s); CustomColumnDisplayText(this, e); s = e.DisplayText; }
            return s;
        }
        public string GetRowCellDisplayText(int rowHandle, string fieldName) { return GetRowCellDisplayText(rowHandle, Columns.ColumnByFieldName(fieldName)); }
        public string GetFocusedRowCellDisplayText(GridColumn column) { return GetRowCellDisplayText(FocusedRowHandle, column); }
        public string GetFocusedRowCellDisplayText(string fieldName) { return GetRowCellDisplayText(FocusedRowHandle, fieldName); }
        public string GetFocusedDisplayText() { return GetRowCellDisplayText(FocusedRowHandle, FocusedColumn); }

        public void SetRowCellValue(int rowHandle, GridColumn column, object value) { if (column != null) SetRowCellValue(rowHandle, column.FieldName, value, column); }
        public void SetRowCellValue(int rowHandle, string fieldName, object value) { SetRowCellValue(rowHandle, fieldName, value, Columns.ColumnByFieldName(fieldName)); }
        void SetRowCellValue(int rowHandle, string fieldName, object value, GridColumn column)
        {
            // a value set in the new-item row starts its row, as typing in it does
            if (rowHandle == GridControl.NewItemRowHandle && grid != null && grid.AllowUserToAddRows && FocusedRowHandle == rowHandle) { AddNewRow(); rowHandle = FocusedRowHandle; }
            var r = GetRow(rowHandle) as DataRowView;
            if (r == null || !r.Row.Table.Columns.Contains(fieldName)) return;
            if (grid != null && grid.IsCurrentCellInEditMode && grid.CurrentCell?.RowIndex == rowHandle && (grid.Columns[grid.CurrentCell.ColumnIndex].Tag as GridColumn) == column)
                grid.CancelEdit();
            object v = value ?? DBNull.Value;
            if (!(v is DBNull))
            {
                var t = r.Row.Table.Columns[fieldName].DataType;
                if (v.GetType() != t) { try { v = Convert.ChangeType(v, t); } catch (Exception) { } }
            }
            if (Equals(r[fieldName], v)) return;
            r.BeginEdit();
            r[fieldName] = v;
            grid?.InvalidateRow(rowHandle >= 0 && rowHandle < (grid?.Rows.Count ?? 0) ? rowHandle : 0);
            if (column != null) OnCellValueChanged(new CellValueChangedEventArgs(rowHandle, column, v));
        }
        public void SetFocusedRowCellValue(GridColumn column, object value) { SetRowCellValue(FocusedRowHandle, column, value); }
        public void SetFocusedRowCellValue(string fieldName, object value) { SetRowCellValue(FocusedRowHandle, fieldName, value); }

        /// <summary>The value in the open cell editor (or the focused cell's value when none is open).</summary>
        public object EditingValue
        {
            get
            {
                if (grid != null && grid.IsCurrentCellInEditMode && grid.EditingControl != null)
                {
                    if (grid.EditingControl is DataGridViewComboBoxEditingControl cb) return cb.SelectedValue;
                    if (grid.EditingControl is IDataGridViewEditingControl ec) return ec.GetEditingControlFormattedValue(DataGridViewDataErrorContexts.Formatting);
                    return grid.EditingControl.Text;
                }
                return FocusedValue;
            }
            set { SetFocusedValue(value); }
        }
        public object FocusedValue { get { return GetFocusedRowCellValue(FocusedColumn); } set { SetFocusedValue(value); } }
        public object GetFocusedValue() { return FocusedValue; }
        public void SetFocusedValue(object value)
        {
            if (grid != null && grid.IsCurrentCellInEditMode && grid.EditingControl is TextBox tb)
            {
                tb.Text = value == null || value is DBNull ? "" : Convert.ToString(value);
                grid.NotifyCurrentCellDirty(true);
                return;
            }
            SetFocusedRowCellValue(FocusedColumn, value);
        }
        public Control ActiveEditor { get { return grid != null && grid.IsCurrentCellInEditMode ? grid.EditingControl : null; } }
        public bool IsEditing { get { return grid != null && grid.IsCurrentCellInEditMode; } }
        public void ShowEditor() { if (grid?.CurrentCell != null) grid.BeginEdit(true); }
        public void ShowEditorByMouse() { ShowEditor(); }
        public void HideEditor() { if (grid != null && grid.IsCurrentCellInEditMode) grid.CancelEdit(); grid?.EndEdit(); }
        public void CloseEditor() { PostEditor(); if (grid != null && grid.IsCurrentCellInEditMode) grid.EndEdit(); }
        /// <summary>Writes the open cell editor's value into the row; an editor whose text was not
        /// changed is just closed (so the row is not marked modified). Mono doesn't always mark the
        /// cell dirty while typing (nor a check cell ticked), so the editor's text is compared with the cell's too.</summary>
        public bool PostEditor()
        {
            if (grid == null || !grid.IsCurrentCellInEditMode) return true;
            if (grid.RowChangedUnderEditor()) { grid.CancelEdit(); return grid.EndEdit(); }
            if (!grid.IsCurrentCellDirty)
            {
                var ed = grid.EditingControl as IDataGridViewEditingControl;
                // a check cell is its own editor (Mono's ticked one is not marked dirty either)
                var edCell = grid.CurrentCell as IDataGridViewEditingCell;
                string strEditor = ed != null ? Convert.ToString(ed.GetEditingControlFormattedValue(DataGridViewDataErrorContexts.Commit))
                    : edCell != null ? Convert.ToString(edCell.GetEditingCellFormattedValue(DataGridViewDataErrorContexts.Commit)) : null;
                if (strEditor == null || strEditor == Convert.ToString(grid.CurrentCell.FormattedValue)) { grid.CancelEdit(); return grid.EndEdit(); }
                grid.NotifyCurrentCellDirty(true);
            }
            return (!(grid.EditingControl is TextBox tb) || ValidateEditor(tb.Text)) && grid.EndEdit();
        }
        public void RefreshEditor(bool updateEditorValue) { grid?.RefreshEdit(); }

        /// <summary>Ends the edit of the focused row, writing it into its DataRow.</summary>
        public bool UpdateCurrentRow()
        {
            if (grid == null) return true;
            if (!PostEditor()) return false;
            int h = FocusedRowHandle;
            if (h >= 0 && !ValidateRowNow(h)) return false;
            try { Binding?.EndEdit(); }
            catch (Exception ex) { return RaiseInvalidRow(h, ex); }
            RowUpdated?.Invoke(this, new RowObjectEventArgs(h, GetRow(h)));
            return true;
        }
        public void CancelUpdateCurrentRow()
        {
            if (grid == null) return;
            if (grid.IsCurrentCellInEditMode) grid.CancelEdit();
            Binding?.CancelEdit();
            grid.Refresh();
        }
        public virtual void AddNewRow()
        {
            var bs = Binding;
            if (bs == null || grid == null) return;
            if (!PostEditor()) return;
            try { bs.EndEdit(); } catch (Exception) { }
            // The grid's own "new item" row is switched off while the row is added: Mono's DataGridView
            // fails when a row is added to an empty list under it.
            bool userRow = grid.AllowUserToAddRows;
            if (userRow) grid.AllowUserToAddRows = false;
            try { bs.AddNew(); }
            finally { if (userRow) grid.AllowUserToAddRows = true; }
            int h = bs.Count - 1;
            OnInitNewRow(h);
            if (h >= 0 && bs[h] is DataRowView drv && drv.IsNew)
            {
                // the new row goes into its table (Added, not Detached), where a sorted list may place it elsewhere
                var row = drv.Row;
                drv.EndEdit();
                for (int i = 0; i < bs.Count; i++) if (bs[i] is DataRowView v && v.Row == row) { h = i; break; }
            }
            FocusedRowHandle = h;
        }
        public virtual void DeleteRow(int rowHandle)
        {
            var bs = Binding;
            if (bs == null || rowHandle < 0 || rowHandle >= bs.Count) return;
            if (grid != null && grid.IsCurrentCellInEditMode) grid.CancelEdit();
            bs.RemoveAt(rowHandle);
            RaiseFocusChanges();
        }
        public void DeleteSelectedRows() { foreach (var h in GetSelectedRows().OrderByDescending(x => x)) DeleteRow(h); }
        public int[] GetSelectedRows()
        {
            if (grid == null) return new int[0];
            var set = new SortedSet<int>();
            foreach (DataGridViewCell c in grid.SelectedCells) if (c.RowIndex >= 0 && !grid.Rows[c.RowIndex].IsNewRow) set.Add(c.RowIndex);
            foreach (DataGridViewRow r in grid.SelectedRows) if (!r.IsNewRow) set.Add(r.Index);
            if (set.Count == 0 && FocusedRowHandle >= 0) set.Add(FocusedRowHandle);
            return set.ToArray();
        }
        public int SelectedRowsCount { get { return GetSelectedRows().Length; } }
        public bool IsRowSelected(int rowHandle) { return grid != null && rowHandle >= 0 && rowHandle < grid.Rows.Count && grid.Rows[rowHandle].Selected; }
        public void SelectRow(int rowHandle) { if (grid != null && rowHandle >= 0 && rowHandle < grid.Rows.Count) grid.Rows[rowHandle].Selected = true; }
        public void UnselectRow(int rowHandle) { if (grid != null && rowHandle >= 0 && rowHandle < grid.Rows.Count) grid.Rows[rowHandle].Selected = false; }
        public void SelectAll() { grid?.SelectAll(); }
        public void ClearSelection() { grid?.ClearSelection(); }
        public void SelectRange(int startRowHandle, int endRowHandle) { for (int i = Math.Min(startRowHandle, endRowHandle); i <= Math.Max(startRowHandle, endRowHandle); i++) SelectRow(i); }

        public void MoveFirst() { if (DataRowCount > 0) FocusedRowHandle = 0; }
        public void MoveLast() { if (DataRowCount > 0) FocusedRowHandle = DataRowCount - 1; }
        public void MoveLastVisible() { MoveLast(); }
        public void MoveNext() { int h = FocusedRowHandle; if (h >= 0 && h < DataRowCount - 1) FocusedRowHandle = h + 1; else if (h < 0 && DataRowCount > 0 && h != GridControl.NewItemRowHandle) FocusedRowHandle = 0; }
        public void MovePrev() { int h = FocusedRowHandle; if (h > 0) FocusedRowHandle = h - 1; else if (h == GridControl.NewItemRowHandle && DataRowCount > 0) FocusedRowHandle = DataRowCount - 1; }
        public void MoveBy(int delta) { int h = FocusedRowHandle + delta; if (h >= 0 && h < DataRowCount) FocusedRowHandle = h; }
        public void MoveNextPage() { MoveBy(10); }
        public void MovePrevPage() { MoveBy(-10); }
        public void FocusInvalidRow() { if (grid != null) grid.CurrentCell = null; }
        public void MakeRowVisible(int rowHandle) { if (grid != null && rowHandle >= 0 && rowHandle < grid.Rows.Count && !grid.Rows[rowHandle].Displayed) grid.FirstDisplayedScrollingRowIndex = rowHandle; }
        public void MakeRowVisible(int rowHandle, bool invalidate) { MakeRowVisible(rowHandle); }

        public void RefreshData() { grid?.RefreshDataSource(); }
        public void RefreshRow(int rowHandle) { if (grid != null && rowHandle >= 0 && rowHandle < grid.Rows.Count) grid.InvalidateRow(rowHandle); }
        public void InvalidateRow(int rowHandle) { RefreshRow(rowHandle); }
        public void InvalidateRowCell(int rowHandle, GridColumn column) { RefreshRow(rowHandle); }
        public void BestFitColumns() { grid?.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells); }
        public void BeginDataUpdate() { }
        public void EndDataUpdate() { RefreshData(); }
        public void BeginSort() { }
        public void EndSort() { }
        public void ClearSorting() { if (Binding != null) Binding.Sort = null; }
        public void ClearColumnsFilter() { if (Binding != null) Binding.Filter = null; }
        public void ExpandAllGroups() { }
        public void CollapseAllGroups() { }
        public void ShowCustomization() { }
        public void HideCustomization() { }
        public void SaveLayoutToXml(string path) { }
        public void RestoreLayoutFromXml(string path) { }

        // ---- events from the DataGridView ----
        bool focusPending;
        /// <summary>The focus changes the DataGridView makes are reported once it has settled (it passes
        /// through passing states while it binds or adds rows); one still queued when the grid is gone is dropped.</summary>
        void Grid_CurrentCellChanged(object sender, EventArgs e)
        {
            if (grid.Binding_InProgress) return;
            if (!grid.IsHandleCreated) { RaiseFocusChanges(); return; }
            if (focusPending) return;
            focusPending = true;
            grid.BeginInvoke(new Action(() => { focusPending = false; if (grid != null && !grid.IsDisposed) RaiseFocusChanges(); }));
        }
        void RaiseFocusChanges()
        {
            if (grid == null) return;
            if (reverting) return;
            int h = FocusedRowHandle;
            var col = grid.CurrentCell == null ? lastColumn : grid.Columns[grid.CurrentCell.ColumnIndex].Tag as GridColumn;
            if (h != lastRowHandle && lastRowHandle != GridControl.InvalidRowHandle && lastRowHandle != RowLeft && !LeaveRowAllowed(lastRowHandle))
            {
                // The row left is kept: the focus goes back to it once the grid has finished moving.
                int back = lastRowHandle;
                reverting = true;
                grid.BeginInvoke(new Action(() =>
                {
                    try { FocusedRowHandle = back; }
                    finally { reverting = false; }
                }));
                return;
            }
            h = FocusedRowHandle; // a row dropped on leaving it moves the ones after it
            if (h != lastRowHandle)
            {
                RowLeft = GridControl.InvalidRowHandle;
                int prev = lastRowHandle;
                lastRowHandle = h;
                OnFocusedRowChanged(new FocusedRowChangedEventArgs(prev, h));
            }
            if (col != lastColumn)
            {
                var prevc = lastColumn;
                lastColumn = col;
                OnFocusedColumnChanged(new FocusedColumnChangedEventArgs(prevc, col));
            }
        }
        protected virtual void OnFocusedRowChanged(FocusedRowChangedEventArgs e) { FocusedRowChanged?.Invoke(this, e); }
        protected virtual void OnFocusedColumnChanged(FocusedColumnChangedEventArgs e) { FocusedColumnChanged?.Invoke(this, e); }

        void Grid_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0 || building) return;
            var gc = grid.Columns[e.ColumnIndex].Tag as GridColumn;
            if (gc == null) return;
            int h = grid.Rows[e.RowIndex].IsNewRow ? GridControl.NewItemRowHandle : e.RowIndex;
            OnCellValueChanged(new CellValueChangedEventArgs(h, gc, grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value));
        }
        protected virtual void OnCellValueChanged(CellValueChangedEventArgs e) { CellValueChanged?.Invoke(this, e); }
        protected virtual void OnCellValueChanging(CellValueChangedEventArgs e) { CellValueChanging?.Invoke(this, e); }

        internal void OnEditorShown(Control editor)
        {
            editor.TextChanged -= Editor_TextChanged;
            editor.TextChanged += Editor_TextChanged;
            if (editor is TextBox tb && OptionsBehavior.AutoSelectAllInEditor) tb.SelectAll();
            ShownEditor?.Invoke(this, EventArgs.Empty);
        }
        void Editor_TextChanged(object sender, EventArgs e)
        {
            if (grid == null || !grid.IsCurrentCellInEditMode || grid.CurrentCell == null) return;
            var gc = grid.Columns[grid.CurrentCell.ColumnIndex].Tag as GridColumn;
            if (gc == null) return;
            OnCellValueChanging(new CellValueChangedEventArgs(FocusedRowHandle, gc, ((Control)sender).Text));
        }

        bool reverting;
        /// <summary>
        /// Asked when the focus leaves a row (the DataGridView of Mono raises no RowValidating, so this runs
        /// as its current cell moves, LeaveRowBeforeMove, or from the focus change): a row with changes raises
        /// BeforeLeaveRow and ValidateRow, and either may keep the focus on it.
        /// </summary>
        bool LeaveRowAllowed(int rowHandle)
        {
            if (building || grid.Binding_InProgress) return true;
            var drv = GetRow(rowHandle) as DataRowView;
            // a new row left untouched leaves the list, as the real grid drops it: nothing to check
            if (drv != null && IsUntouchedNewRow(drv)) { drv.Delete(); return true; }
            if (drv == null || !RowHasChanges(drv)) return true;
            var a = new RowAllowEventArgs(rowHandle, true);
            OnBeforeLeaveRow(a);
            if (!a.Allow) return false;
            return ValidateRowNow(rowHandle);
        }
        /// <summary>The row whose leave the grid checked before its focus moved off it (not asked again as the move is reported).</summary>
        internal int RowLeft = GridControl.InvalidRowHandle;
        /// <summary>Asked by the grid before its focus moves off a row: a row with changes raises BeforeLeaveRow and ValidateRow
        /// while it is still the focused row and the list's position, as the platform's grid does; an untouched new row is
        /// dropped once the focus has moved.</summary>
        internal bool LeaveRowBeforeMove(int rowHandle)
        {
            if (reverting || rowHandle != lastRowHandle) return true;
            var drv = GetRow(rowHandle) as DataRowView;
            if (drv == null || IsUntouchedNewRow(drv)) return true;
            // a row the list has already lost (the code deleted it, or restored a new one away), that Mono moves off as it takes the
            // row out: no row is left, the one now at its place is not
            if (grid.Rows.Count - (grid.NewRowIndex >= 0 ? 1 : 0) > Binding.Count) return true;
            if (!LeaveRowAllowed(rowHandle)) return false;
            RowLeft = rowHandle;
            return true;
        }
        /// <summary>The focused row, when it is a new row nothing was typed or set in, leaves the list (its grid's page is left).</summary>
        internal void DropUntouchedNewRow()
        {
            if (grid == null || building || grid.Binding_InProgress) return;
            var drv = GetRow(FocusedRowHandle) as DataRowView;
            if (drv != null && IsUntouchedNewRow(drv)) drv.Delete();
        }
        /// <summary>Whether a row has values that differ from the ones it had (a new row always has).</summary>
        public static bool RowHasChanges(DataRowView drv)
        {
            if (drv == null) return false;
            var r = drv.Row;
            if (drv.IsNew || r.RowState == DataRowState.Added || r.RowState == DataRowState.Detached || r.RowState == DataRowState.Modified) return true;
            if (r.HasVersion(DataRowVersion.Proposed))
                foreach (DataColumn c in r.Table.Columns)
                    if (!Equals(r[c, DataRowVersion.Proposed], r[c, DataRowVersion.Current])) return true;
            return false;
        }
        /// <summary>Whether drv is a new row nothing was typed or set in (the view that added it tells).</summary>
        protected virtual bool IsUntouchedNewRow(DataRowView drv) { return false; }
        void Grid_RowValidating(object sender, DataGridViewCellCancelEventArgs e) { }
        protected virtual void OnBeforeLeaveRow(RowAllowEventArgs e) { BeforeLeaveRow?.Invoke(this, e); }

        bool ValidateRowNow(int rowHandle)
        {
            if (ValidateRow == null) return true;
            var row = GetRow(rowHandle);
            if (row is DataRowView drv && !RowHasChanges(drv)) return true;
            var v = new ValidateRowEventArgs(rowHandle, row);
            ValidateRow(this, v);
            if (v.Valid) { if (grid != null && rowHandle >= 0 && rowHandle < grid.Rows.Count) grid.Rows[rowHandle].ErrorText = ""; return true; }
            if (grid != null && rowHandle >= 0 && rowHandle < grid.Rows.Count) grid.Rows[rowHandle].ErrorText = v.ErrorText;
            return RaiseInvalidRow(rowHandle, new Exception(v.ErrorText), v.ErrorText);
        }
        bool RaiseInvalidRow(int rowHandle, Exception ex, string text = null)
        {
            var a = new InvalidRowExceptionEventArgs(text ?? ex.Message, ex, rowHandle, GetRow(rowHandle)) { ExceptionMode = ExceptionMode.NoAction };
            InvalidRowException?.Invoke(this, a);
            return a.ExceptionMode == ExceptionMode.Ignore;
        }
        internal bool RaiseInvalidValue(DataGridViewDataErrorEventArgs e, string msg)
        {
            var a = new InvalidValueExceptionEventArgs(msg, e.Exception, grid.CurrentCell?.EditedFormattedValue) { ExceptionMode = ExceptionMode.NoAction };
            InvalidValueException?.Invoke(this, a);
            if (grid.CurrentCell != null) grid.CurrentCell.ErrorText = a.ErrorText;
            return a.ExceptionMode == ExceptionMode.Ignore;
        }

        void Grid_CellValidating(object sender, DataGridViewCellValidatingEventArgs e) { if (!ValidateEditor(e.FormattedValue)) e.Cancel = true; }
        /// <summary>The view's ValidatingEditor on the open editor's value: a value it changes goes back into the editor; one it refuses keeps
        /// the editor open and its ErrorText is shown, as the real grid shows it (a cell's error icon does not show while it is edited).
        /// Mono's commit parses the editor's text before its CellValidating, so the grid's moves and PostEditor ask this first with a text
        /// editor's text (a date typed as digits, that the view reads).</summary>
        internal bool ValidateEditor(object value)
        {
            if (building || !grid.IsCurrentCellInEditMode) return true;
            if (leaveRefused) return false;
            var v = new BaseContainerValidateEditorEventArgs(value);
            OnValidatingEditor(v);
            grid.CurrentCell.ErrorText = v.Valid ? "" : v.ErrorText;
            if (!v.Valid) MessageBox.Show(v.ErrorText);
            else if (!Equals(v.Value, value) && grid.EditingControl is TextBox tb) tb.Text = Convert.ToString(v.Value);
            return v.Valid;
        }
        protected virtual void OnValidatingEditor(BaseContainerValidateEditorEventArgs e) { ValidatingEditor?.Invoke(this, e); }
        /// <summary>A leave whose text was refused (its message shown) stays refused, without the message again, until the messages waiting
        /// are handled: Mono's commit of the leave validates it again, and a click into a text box leaves the grid twice (its focus, then its
        /// mouse-down's select, the message box having given the focus back to the grid). Then the cell's editor, kept open, has the focus.</summary>
        bool leaveRefused;
        internal bool LeaveRefused()
        {
            if (!leaveRefused) { leaveRefused = true; grid.BeginInvoke(new Action(() => { leaveRefused = false; if (grid.IsCurrentCellInEditMode && !grid.ContainsFocus) grid.EditingControl.Focus(); })); }
            return true;
        }

        void Grid_CellBeginEdit(object sender, DataGridViewCellCancelEventArgs e)
        {
            var gc = e.ColumnIndex >= 0 ? grid.Columns[e.ColumnIndex].Tag as GridColumn : null;
            if (gc != null && (gc.ReadOnly || !gc.OptionsColumn.AllowFocus)) { e.Cancel = true; return; }
            var c = new CancelEventArgs();
            OnShowingEditor(c);
            e.Cancel = c.Cancel;
        }
        protected virtual void OnShowingEditor(CancelEventArgs e) { ShowingEditor?.Invoke(this, e); }
        void Grid_CellEndEdit(object sender, DataGridViewCellEventArgs e) { HiddenEditor?.Invoke(this, EventArgs.Empty); }

        void Grid_UserAddedRow(object sender, DataGridViewRowEventArgs e)
        {
            int h = e.Row.Index - 1;
            if (h >= 0) OnInitNewRow(h);
        }
        protected virtual void OnInitNewRow(int rowHandle) { InitNewRow?.Invoke(this, new InitNewRowEventArgs(rowHandle)); }

        void Grid_KeyDown(object sender, KeyEventArgs e)
        {
            RaiseKeyDown(e);
            if (e.Handled) return;
            // Ctrl+Del deletes the focused row of a grid that takes edits, as the platform's does
            if (e.KeyData == (Keys.Control | Keys.Delete) && OptionsBehavior.Editable && !OptionsBehavior.ReadOnly && OptionsBehavior.AllowDeleteRows != DefaultBoolean.False && FocusedRowHandle >= 0) { DeleteSelectedRows(); e.Handled = true; }
            if (e.KeyCode == Keys.Enter && OptionsNavigation.EnterMoveNextColumn && grid.CurrentCell != null)
            {
                var next = grid.Columns.GetNextColumn(grid.Columns[grid.CurrentCell.ColumnIndex], DataGridViewElementStates.Visible, DataGridViewElementStates.None);
                if (next != null) { grid.CurrentCell = grid.Rows[grid.CurrentCell.RowIndex].Cells[next.Index]; e.Handled = true; }
            }
        }

        /// <summary>A check column shows ticked when the value is its TrueValue ("S" and the like).</summary>
        static bool FormatCheck(DataGridViewCheckBoxColumn ck, DataGridViewCellFormattingEventArgs e)
        {
            if (e.Value is bool || ck.TrueValue == null || ck.TrueValue is bool) return false;
            e.Value = RepositoryItemCheckEdit_IsTrue(e.Value, ck.TrueValue);
            e.FormattingApplied = true;
            return true;
        }
        static bool RepositoryItemCheckEdit_IsTrue(object v, object trueValue)
        {
            if (v == null || v is DBNull) return false;
            return Equals(v, trueValue) || string.Equals(Convert.ToString(v), Convert.ToString(trueValue), StringComparison.OrdinalIgnoreCase);
        }
        /// <summary>A lookup column shows the DisplayMember of the row whose ValueMember is the value.</summary>
        static bool FormatLookup(DataGridViewComboBoxColumn cc, DataGridViewCellFormattingEventArgs e)
        {
            var t = cc.DataSource as DataTable;
            if (t == null || string.IsNullOrEmpty(cc.ValueMember) || e.Value == null || e.Value is DBNull) return false;
            foreach (DataRow r in t.Rows)
                if (Equals(r[cc.ValueMember], e.Value) || Convert.ToString(r[cc.ValueMember]) == Convert.ToString(e.Value))
                {
                    e.Value = Convert.ToString(r[cc.DisplayMember]);
                    e.FormattingApplied = true;
                    return true;
                }
            return false;
        }
        void ApplyFormatConditions(DataGridViewCellFormattingEventArgs e, GridColumn gc)
        {
            foreach (StyleFormatCondition c in FormatConditions)
            {
                if (c.Column == null || (!c.ApplyToRow && c.Column != gc)) continue;
                if (!c.Matches(GetRowCellValue(e.RowIndex, c.Column))) continue;
                var a = c.Appearance;
                if (a.Options.UseBackColor && !a.BackColor.IsEmpty) e.CellStyle.BackColor = a.BackColor;
                if (a.Options.UseForeColor && !a.ForeColor.IsEmpty) e.CellStyle.ForeColor = a.ForeColor;
                if (a.Options.UseFont) e.CellStyle.Font = a.Font;
            }
        }

        void Grid_CellParsing(object sender, DataGridViewCellParsingEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0) return;
            if (grid.Columns[e.ColumnIndex] is DataGridViewCheckBoxColumn ck && e.Value is bool b && ck.TrueValue != null && !(ck.TrueValue is bool))
            {
                e.Value = b ? ck.TrueValue : ck.FalseValue;
                e.ParsingApplied = true;
            }
        }

        void Grid_CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0) return;
            var uic = grid.Columns[e.ColumnIndex];
            if (uic is DataGridViewCheckBoxColumn ckc) { FormatCheck(ckc, e); return; }
            if (FormatConditions.Count > 0) ApplyFormatConditions(e, uic.Tag as GridColumn);
            if (uic is DataGridViewComboBoxColumn cbc && !(grid.IsCurrentCellInEditMode && grid.CurrentCell?.RowIndex == e.RowIndex && grid.CurrentCell?.ColumnIndex == e.ColumnIndex)) FormatLookup(cbc, e);
            if (CustomColumnDisplayText == null) return;
            var gc = grid.Columns[e.ColumnIndex].Tag as GridColumn;
            if (gc == null || grid.Columns[e.ColumnIndex] is DataGridViewCheckBoxColumn) return;
            var a = new CustomColumnDisplayTextEventArgs(e.RowIndex, gc, e.Value, Convert.ToString(e.Value));
            CustomColumnDisplayText(this, a);
            e.Value = a.DisplayText;
            e.FormattingApplied = true;
        }

        void Grid_CellPainting(object sender, DataGridViewCellPaintingEventArgs e)
        {
            var gc = e.RowIndex >= 0 && e.ColumnIndex >= 0 ? grid.Columns[e.ColumnIndex].Tag as GridColumn : null;
            if (CustomDrawCell != null && gc != null && !grid.Rows[e.RowIndex].IsNewRow)
            {
                var app = new AppearanceObject();
                app.BackColor = e.CellStyle.BackColor; app.ForeColor = e.CellStyle.ForeColor; app.Font = e.CellStyle.Font;
                var a = new RowCellCustomDrawEventArgs(e.Graphics, e.CellBounds, app, e.RowIndex, gc, e.Value, Convert.ToString(e.FormattedValue));
                CustomDrawCell(this, a);
                if (a.Handled) { e.Handled = true; return; }
                if (!app.BackColor.IsEmpty && app.BackColor != e.CellStyle.BackColor) e.CellStyle.BackColor = app.BackColor;
                if (!app.ForeColor.IsEmpty && app.ForeColor != e.CellStyle.ForeColor) e.CellStyle.ForeColor = app.ForeColor;
                if (app.Font != null && app.Font != e.CellStyle.Font) e.CellStyle.Font = app.Font;
            }
            if (e.RowIndex >= 0 && e.ColumnIndex >= 0 && grid.Rows[e.RowIndex].Cells[e.ColumnIndex] is ValueCheckBoxCell vc)
            {
                // The check box is drawn here from the value, after a screen's drawing of the cell (Mono's check box cell draws
                // only true/false values).
                e.PaintBackground(e.ClipBounds, (e.State & DataGridViewElementStates.Selected) != 0);
                var col = (DataGridViewCheckBoxColumn)grid.Columns[e.ColumnIndex];
                object v = grid.IsCurrentCellInEditMode && grid.CurrentCell == vc ? vc.EditedFormattedValue : e.Value;
                bool on = v is bool bv ? bv : v is CheckState cs ? cs == CheckState.Checked : (v != null && !(v is DBNull) && (Equals(v, col.TrueValue) || string.Equals(Convert.ToString(v), Convert.ToString(col.TrueValue), StringComparison.OrdinalIgnoreCase)));
                const int size = 13;
                var r = new Rectangle(e.CellBounds.X + (e.CellBounds.Width - size) / 2, e.CellBounds.Y + (e.CellBounds.Height - size) / 2, size, size);
                ControlPaint.DrawCheckBox(e.Graphics, r, (on ? ButtonState.Checked : ButtonState.Normal) | ButtonState.Flat);
                e.Handled = true;
            }
        }
    }
    public delegate void RowObjectEventHandler(object sender, RowObjectEventArgs e);
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public enum NewItemRowPosition { None = 0, Top = 1, Bottom = 2 }
    public enum GroupFooterShowMode { Hidden = 0, VisibleIfExpanded = 1, VisibleAlways = 2 }

    /// <summary>The usual grid view (rows and columns).</summary>
    public class GridView : ColumnView
    {
        public GridView() { }
        public GridView(GridControl grid) { GridControl = grid; }
        public event EventHandler<PopupMenuShowingEventArgs> PopupMenuShowing;
        public event RowStyleEventHandler RowStyle;
        public event RowCellStyleEventHandler RowCellStyle;
        public Views.Grid.ViewInfo.GridHitInfo CalcHitInfo(Point pt)
        {
            var hi = new Views.Grid.ViewInfo.GridHitInfo { HitPoint = pt };
            if (grid == null) return hi;
            var h = grid.HitTest(pt.X, pt.Y);
            hi.RowHandle = h.RowIndex >= 0 && h.RowIndex < grid.Rows.Count && grid.Rows[h.RowIndex].IsNewRow ? GridControl.NewItemRowHandle : h.RowIndex;
            hi.Column = h.ColumnIndex >= 0 ? grid.Columns[h.ColumnIndex].Tag as Columns.GridColumn : null;
            hi.HitTest = h.Type == DataGridViewHitTestType.Cell ? ViewInfo.GridHitTest.RowCell : h.Type == DataGridViewHitTestType.ColumnHeader ? ViewInfo.GridHitTest.Column : h.Type == DataGridViewHitTestType.RowHeader ? ViewInfo.GridHitTest.RowIndicator : ViewInfo.GridHitTest.EmptyRow;
            return hi;
        }
        public void SetColumnPositionAfter(Columns.GridColumn column, Columns.GridColumn after) { }
    }
    public class PopupMenuShowingEventArgs : EventArgs
    {
        public int MenuType { get; set; }
        public bool Allow { get; set; } = true;
        public Views.Grid.ViewInfo.GridHitInfo HitInfo { get; set; }
    }
    public class RowStyleEventArgs : EventArgs
    {
        public RowStyleEventArgs(int rowHandle, AppearanceObject appearance) { RowHandle = rowHandle; Appearance = appearance; }
        public int RowHandle { get; private set; }
        public AppearanceObject Appearance { get; private set; }
    }
    public delegate void RowStyleEventHandler(object sender, RowStyleEventArgs e);
    public class RowCellStyleEventArgs : RowStyleEventArgs
    {
        public RowCellStyleEventArgs(int rowHandle, Columns.GridColumn column, AppearanceObject appearance) : base(rowHandle, appearance) { Column = column; }
        public Columns.GridColumn Column { get; private set; }
        public object CellValue { get; set; }
    }
    public delegate void RowCellStyleEventHandler(object sender, RowCellStyleEventArgs e);
}

namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
{
    public enum GridHitTest { None = 0, RowCell, Column, RowIndicator, EmptyRow, Row, GroupPanel, Footer }
    public class GridHitInfo
    {
        public int RowHandle { get; set; } = GridControl.InvalidRowHandle;
        public Columns.GridColumn Column { get; set; }
        public GridHitTest HitTest { get; set; }
        public Point HitPoint { get; set; }
        public bool InRow { get { return RowHandle != GridControl.InvalidRowHandle && RowHandle >= 0; } }
        public bool InRowCell { get { return HitTest == GridHitTest.RowCell; } }
        public bool InColumn { get { return HitTest == GridHitTest.Column; } }
        public bool InColumnPanel { get { return HitTest == GridHitTest.Column; } }
        public bool IsValid { get { return HitTest != GridHitTest.None; } }
    }
}

namespace DevExpress.XtraGrid.Views.BandedGrid
{
    public class BandedGridView : Views.Grid.GridView { }
    public class AdvBandedGridView : BandedGridView { }
    public class BandedGridColumn : Columns.GridColumn { }
}
