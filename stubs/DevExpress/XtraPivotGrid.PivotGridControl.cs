// DevExpress stand-in, part 257: the pivot grid (DevExpress.XtraPivotGrid) and the printing link that
// prints it (DevExpress.XtraPrinting), as NTSXXPIVT uses them. The pivot is computed for real: the rows of
// DataSource (after the prefilter and the fields' filter values) are grouped by the values of the visible
// row fields and column fields (in AreaIndex order, sorted by each field's SortOrder) and each data field is
// summed per cell (unbound fields by their expression, per row or on the summaries); grand totals as the
// options say; the summary display types (percent of row/column, variations) are applied to the sums.
// Expanded, the rows/columns are the combinations of all their fields' values; collapsed, those of the
// first field only. No subtotal lines. The window shows the pivot in a DataGridView; exports write it as
// text, HTML, RTF, CSV-like .xls/.xlsx text, a PDF of text lines, or a PNG image; a print sends its lines
// to a printer through System.Drawing.Printing.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using DevExpress.Data.PivotGrid;
using DevExpress.LookAndFeel;
using DevExpress.Utils;

namespace DevExpress.Data.PivotGrid
{
    public enum PivotSummaryDisplayType { Default = 0, AbsoluteVariation, PercentVariation, PercentOfColumn, PercentOfRow, PercentOfColumnGrandTotal, PercentOfRowGrandTotal, PercentOfGrandTotal }
    public enum PivotFilterType { Excluded = 0, Included = 1 }
}

namespace DevExpress.XtraPivotGrid
{
    public enum PivotArea { RowArea = 0, ColumnArea = 1, FilterArea = 2, DataArea = 3 }
    public enum PivotSortOrder { Ascending = 0, Descending = 1 }
    public enum PivotTotalsVisibility { AutomaticTotals = 0, CustomTotals = 1, None = 2 }
    public enum DataFieldUnboundExpressionMode { Default = 0, UseSummaryValues = 1 }
    public enum PivotGridScrolling { Control = 0, CellsArea = 1 }

    /// <summary>The values a field's filter lets through (Included) or keeps out (Excluded).</summary>
    public class PivotGridFieldFilterValues
    {
        private readonly PivotGridField owner;
        private readonly List<object> values = new List<object>();
        private PivotFilterType filterType = PivotFilterType.Excluded;
        public PivotGridFieldFilterValues(PivotGridField owner) { this.owner = owner; }
        public PivotFilterType FilterType { get { return filterType; } set { filterType = value; owner.OnFilterChanged(); } }
        public bool HasFilter { get { return filterType == PivotFilterType.Included ? true : values.Count > 0; } }
        public void Add(object value) { if (!values.Any(v => PivotEngine.SameValue(v, value))) { values.Add(value); owner.OnFilterChanged(); } }
        public void Remove(object value) { values.RemoveAll(v => PivotEngine.SameValue(v, value)); owner.OnFilterChanged(); }
        public void Clear() { values.Clear(); filterType = PivotFilterType.Excluded; owner.OnFilterChanged(); }
        public object[] Values { get { return values.ToArray(); } }
        /// <summary>The values of the field in the data that pass the filter.</summary>
        public object[] ValuesIncluded { get { return owner.DistinctValues().Where(v => Passes(v)).ToArray(); } }
        /// <summary>The values of the field in the data that the filter keeps out.</summary>
        public object[] ValuesExcluded { get { return owner.DistinctValues().Where(v => !Passes(v)).ToArray(); } }
        public bool Passes(object value)
        {
            bool listed = values.Any(v => PivotEngine.SameValue(v, value));
            return filterType == PivotFilterType.Included ? listed : !listed;
        }
    }

    public class PivotGridFieldOptions
    {
        public bool ShowUnboundExpressionMenu { get; set; }
        public bool AllowDrag { get; set; } = true;
        public bool AllowExpand { get; set; } = true;
    }

    /// <summary>A field of the pivot: a column of the data (FieldName) or an unbound expression, in one area.</summary>
    public class PivotGridField
    {
        private PivotArea area;
        private bool visible = true;
        private string unboundExpression = "";
        internal PivotGridControl Owner;

        public PivotGridField() { FilterValues = new PivotGridFieldFilterValues(this); }
        public PivotGridField(string fieldName, PivotArea area) : this() { FieldName = fieldName; Name = "field" + fieldName; this.area = area; Caption = fieldName; }

        public string FieldName { get; set; } = "";
        public string Name { get; set; } = "";
        public string Caption { get; set; } = "";
        public object Tag { get; set; }
        public int Width { get; set; } = 100;
        public int AreaIndex { get; set; } = -1;
        public PivotSortOrder SortOrder { get { return sortOrder; } set { sortOrder = value; Owner?.Changed(); } }
        private PivotSortOrder sortOrder = PivotSortOrder.Ascending;
        public PivotTotalsVisibility TotalsVisibility { get; set; } = PivotTotalsVisibility.AutomaticTotals;
        public FormatInfo CellFormat { get; } = new FormatInfo();
        public FormatInfo ValueFormat { get; } = new FormatInfo();
        public DevExpress.Data.UnboundColumnType UnboundType { get; set; } = DevExpress.Data.UnboundColumnType.Bound;
        public PivotGridFieldOptions Options { get; } = new PivotGridFieldOptions();
        public PivotSummaryDisplayType SummaryDisplayType { get { return displayType; } set { displayType = value; Owner?.Changed(); } }
        private PivotSummaryDisplayType displayType = PivotSummaryDisplayType.Default;
        public PivotGridFieldFilterValues FilterValues { get; private set; }

        public PivotArea Area
        {
            get { return area; }
            set
            {
                if (area == value) return;
                if (Owner != null && !Owner.OnFieldAreaChanging(this, value)) return;
                area = value;
                AreaIndex = Owner == null ? -1 : Owner.Fields.Cast<PivotGridField>().Count(f => f != this && f.Area == value);
                Owner?.OnFieldAreaChanged(this);
            }
        }
        public bool Visible { get { return visible; } set { visible = value; Owner?.Changed(); } }
        public string UnboundExpression
        {
            get { return unboundExpression; }
            set { unboundExpression = value ?? ""; Owner?.OnFieldUnboundExpressionChanged(this); }
        }
        /// <summary>The name an expression gives this field by: the data column, or the field's name for an unbound one.</summary>
        public string ExpressionFieldName { get { return IsUnbound ? Name : FieldName; } }
        public bool IsUnbound { get { return UnboundType != DevExpress.Data.UnboundColumnType.Bound || unboundExpression != ""; } }

        public void SetAreaPosition(PivotArea newArea, int position)
        {
            Area = newArea;
            if (Owner == null) { AreaIndex = position; return; }
            var others = Owner.Fields.Cast<PivotGridField>().Where(f => f != this && f.Area == newArea).OrderBy(f => f.AreaIndex).ToList();
            position = Math.Max(0, Math.Min(position, others.Count));
            others.Insert(position, this);
            for (int i = 0; i < others.Count; i++) others[i].AreaIndex = i;
            Owner.Changed();
        }

        /// <summary>Width to the longest text of the field's caption and values.</summary>
        public void BestFit()
        {
            int w = TextRenderer.MeasureText(Caption ?? "", Control.DefaultFont).Width;
            foreach (object v in DistinctValues()) w = Math.Max(w, TextRenderer.MeasureText(ValueFormat.GetDisplayText(v), Control.DefaultFont).Width);
            Width = w + 12;
        }

        internal void OnFilterChanged() { Owner?.OnFieldFilterChanged(this); }
        internal IEnumerable<object> DistinctValues()
        {
            if (Owner == null) return new object[0];
            return Owner.Engine.DistinctValues(this);
        }
    }

    public class PivotGridFieldCollection : CollectionBase
    {
        private readonly PivotGridControl owner;
        public PivotGridFieldCollection(PivotGridControl owner) { this.owner = owner; }
        public PivotGridField this[int index] { get { return (PivotGridField)List[index]; } }
        /// <summary>The field of that name or data column; Nothing when none.</summary>
        public PivotGridField this[string name]
        {
            get
            {
                foreach (PivotGridField f in List) if (string.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase)) return f;
                foreach (PivotGridField f in List) if (string.Equals(f.FieldName, name, StringComparison.OrdinalIgnoreCase)) return f;
                return null;
            }
        }
        public int Add(PivotGridField field)
        {
            field.Owner = owner;
            if (field.AreaIndex < 0) field.AreaIndex = List.Cast<PivotGridField>().Count(f => f.Area == field.Area);
            int i = List.Add(field);
            owner.Changed();
            return i;
        }
        public PivotGridField Add(string fieldName, PivotArea area) { var f = new PivotGridField(fieldName, area); Add(f); return f; }
        public void AddRange(PivotGridField[] fields) { foreach (var f in fields) Add(f); }
        public bool Contains(PivotGridField field) { return field != null && List.Contains(field); }
        public void Remove(PivotGridField field) { if (Contains(field)) { List.Remove(field); field.Owner = null; owner.Changed(); } }
        protected override void OnClear() { foreach (PivotGridField f in List) f.Owner = null; }
        protected override void OnClearComplete() { owner.Changed(); }
    }

    public class PivotGridOptionsSelection { public bool CellSelection { get; set; } = true; public bool MultiSelect { get; set; } = true; }
    public class PivotGridOptionsPrint
    {
        public DefaultBoolean PrintRowHeaders { get; set; } = DefaultBoolean.Default;
        public DefaultBoolean PrintColumnHeaders { get; set; } = DefaultBoolean.Default;
        public DefaultBoolean PrintDataHeaders { get; set; } = DefaultBoolean.Default;
        public DefaultBoolean PrintFilterHeaders { get; set; } = DefaultBoolean.Default;
        public bool MergeRowFieldValues { get; set; } = true;
        public bool MergeColumnFieldValues { get; set; } = true;
        public bool UsePrintAppearance { get; set; }
    }
    public class PivotGridOptionsData
    {
        internal PivotGridControl Owner;
        private bool caseSensitive = true;
        private DataFieldUnboundExpressionMode mode = DataFieldUnboundExpressionMode.Default;
        public bool CaseSensitive { get { return caseSensitive; } set { caseSensitive = value; Owner?.Changed(); } }
        public DataFieldUnboundExpressionMode DataFieldUnboundExpressionMode { get { return mode; } set { mode = value; Owner?.Changed(); } }
    }
    public class PivotGridOptionsBehavior { public PivotGridScrolling HorizontalScrolling { get; set; } = PivotGridScrolling.Control; }
    public class PivotGridOptionsView
    {
        internal PivotGridControl Owner;
        private bool rowTotals = true, colTotals = true;
        public bool ShowRowGrandTotals { get { return rowTotals; } set { rowTotals = value; Owner?.Changed(); } }
        public bool ShowColumnGrandTotals { get { return colTotals; } set { colTotals = value; Owner?.Changed(); } }
    }
    /// <summary>A condition on the data rows before the pivot ([field] = 'x' AND ...; the DataView filter syntax).</summary>
    public class PrefilterBase
    {
        internal PivotGridControl Owner;
        private string criteria = "";
        public string CriteriaString { get { return criteria; } set { criteria = value ?? ""; Owner?.Changed(); } }
        public bool Enabled { get; set; } = true;
    }

    /// <summary>A cell of the pivot: its value, its data field and where it stands.</summary>
    public class PivotCellEventArgs : EventArgs
    {
        private readonly PivotEngine engine;
        internal PivotCellEventArgs(PivotEngine engine, int columnIndex, int rowIndex)
        {
            this.engine = engine; ColumnIndex = columnIndex; RowIndex = rowIndex;
        }
        public int ColumnIndex { get; private set; }
        public int RowIndex { get; private set; }
        public PivotGridField DataField { get { return engine.DataFieldOfColumn(ColumnIndex); } }
        public object Value { get { return engine.CellValue(ColumnIndex, RowIndex, DataField); } }
        public string DisplayText { get { return DataField == null ? "" : DataField.CellFormat.GetDisplayText(Value); } }
        public bool IsRowGrandTotal => engine.IsRowGrandTotal(RowIndex);
        public bool IsColumnGrandTotal => engine.IsColumnGrandTotal(ColumnIndex);
        /// <summary>The value of data field dataField for the row and column values of this cell.</summary>
        public object GetCellValue(PivotGridField dataField) { return engine.CellValue(ColumnIndex, RowIndex, dataField); }
    }

    public class PivotGridCells
    {
        private readonly PivotGridControl owner;
        internal PivotGridCells(PivotGridControl owner) { this.owner = owner; }
        public int RowCount { get { return owner.Engine.RowCount; } }
        public int ColumnCount { get { return owner.Engine.ColumnCount; } }
        public Point FocusedCell { get; set; }
        public PivotCellEventArgs GetCellInfo(int columnIndex, int rowIndex)
        {
            if (columnIndex < 0 || columnIndex >= ColumnCount || rowIndex < 0 || rowIndex >= RowCount) throw new ArgumentOutOfRangeException();
            return new PivotCellEventArgs(owner.Engine, columnIndex, rowIndex);
        }
        public PivotCellEventArgs GetFocusedCellInfo() { return new PivotCellEventArgs(owner.Engine, FocusedCell.X, FocusedCell.Y); }
    }

    public class PivotFieldEventArgs : EventArgs
    {
        public PivotFieldEventArgs(PivotGridField field) { Field = field; }
        public PivotGridField Field { get; private set; }
    }
    public class PivotAreaChangingEventArgs : PivotFieldEventArgs
    {
        public PivotAreaChangingEventArgs(PivotGridField field, PivotArea newArea, int newAreaIndex) : base(field) { NewArea = newArea; NewAreaIndex = newAreaIndex; }
        public PivotArea NewArea { get; private set; }
        public int NewAreaIndex { get; private set; }
        public bool Allow { get; set; } = true;
    }
    /// <summary>Asks the value of an unbound field with no expression for data row ListSourceRowIndex.</summary>
    public class CustomFieldDataEventArgs : PivotFieldEventArgs
    {
        private readonly DataRow row;
        public CustomFieldDataEventArgs(PivotGridField field, int listSourceRowIndex, DataRow row) : base(field) { ListSourceRowIndex = listSourceRowIndex; this.row = row; }
        public int ListSourceRowIndex { get; private set; }
        public object Value { get; set; }
        public object GetListSourceColumnValue(string columnName) { return row.Table.Columns.Contains(columnName) ? row[columnName] : null; }
    }
    public class PivotCustomAppearanceEventArgs : EventArgs
    {
        public PivotCustomAppearanceEventArgs(AppearanceObject appearance, int columnIndex, int rowIndex) { Appearance = appearance; ColumnIndex = columnIndex; RowIndex = rowIndex; }
        public AppearanceObject Appearance { get; private set; }
        public int ColumnIndex { get; private set; }
        public int RowIndex { get; private set; }
    }
    public delegate void PivotCellEventHandler(object sender, PivotCellEventArgs e);
    public delegate void PivotFieldEventHandler(object sender, PivotFieldEventArgs e);
    public delegate void PivotAreaChangingEventHandler(object sender, PivotAreaChangingEventArgs e);
    public delegate void CustomFieldDataEventHandler(object sender, CustomFieldDataEventArgs e);
    public delegate void PivotCustomAppearanceEventHandler(object sender, PivotCustomAppearanceEventArgs e);

    /// <summary>The look and feel of the pivot (stored only), with the 3D style the control may ask for.</summary>
    public class PivotGridLookAndFeel : UserLookAndFeel
    {
        public void SetStyle3D() { Style = LookAndFeelStyle.Style3D; }
    }

    /// <summary>The pivot grid: a pivot of DataSource computed by its fields, shown in a grid.</summary>
    public class PivotGridControl : Control, System.ComponentModel.ISupportInitialize
    {
        private object dataSource;
        private bool expanded = true;
        private int initCount;
        private readonly DataGridView view = new DataGridView();
        internal PivotEngine Engine;

        public PivotGridControl()
        {
            Fields = new PivotGridFieldCollection(this);
            Cells = new PivotGridCells(this);
            OptionsData.Owner = this; OptionsView.Owner = this; Prefilter.Owner = this;
            Engine = new PivotEngine(this);
            view.Dock = DockStyle.Fill;
            view.ReadOnly = true;
            view.AllowUserToAddRows = false;
            view.AllowUserToDeleteRows = false;
            view.RowHeadersVisible = false;
            view.ColumnHeadersVisible = false;
            view.CellDoubleClick += (s, e) => { FocusCell(e.ColumnIndex, e.RowIndex); if (Cells.FocusedCell.X >= 0 && e.ColumnIndex >= 0 && e.RowIndex >= 0) CellDoubleClick?.Invoke(this, Cells.GetFocusedCellInfo()); };
            view.CellClick += (s, e) => FocusCell(e.ColumnIndex, e.RowIndex);
            Controls.Add(view);
        }

        public PivotGridFieldCollection Fields { get; private set; }
        public PivotGridCells Cells { get; private set; }
        public PivotGridOptionsSelection OptionsSelection { get; } = new PivotGridOptionsSelection();
        public PivotGridOptionsPrint OptionsPrint { get; } = new PivotGridOptionsPrint();
        public PivotGridOptionsData OptionsData { get; } = new PivotGridOptionsData();
        public PivotGridOptionsBehavior OptionsBehavior { get; } = new PivotGridOptionsBehavior();
        public PivotGridOptionsView OptionsView { get; } = new PivotGridOptionsView();
        public PrefilterBase Prefilter { get; } = new PrefilterBase();
        public PivotGridLookAndFeel LookAndFeel { get; } = new PivotGridLookAndFeel();
        public bool IsPrintingAvailable { get { return true; } }
        internal bool Expanded { get { return expanded; } }

        /// <summary>A DataTable, DataView or DataSet (its first table) of rows to pivot.</summary>
        public object DataSource { get { return dataSource; } set { dataSource = value; Changed(); } }
        internal DataTable SourceTable
        {
            get
            {
                if (dataSource is DataTable t) return t;
                if (dataSource is DataView dv) return dv.ToTable();
                if (dataSource is DataSet ds && ds.Tables.Count > 0) return ds.Tables[0];
                if (dataSource is BindingSource bs && bs.DataSource is DataTable bt) return bt;
                return null;
            }
        }

        public event PivotCellEventHandler CellDoubleClick;
        public event CustomFieldDataEventHandler CustomUnboundFieldData;
        public event PivotCustomAppearanceEventHandler CustomAppearance;
        public event PivotAreaChangingEventHandler FieldAreaChanging;
        public event PivotFieldEventHandler FieldAreaChanged;
        public event PivotFieldEventHandler FieldFilterChanged;
        public event PivotFieldEventHandler FieldUnboundExpressionChanged;

        public void BeginInit() { initCount++; }
        public void EndInit() { if (initCount > 0) initCount--; Changed(); }
        public void ExpandAll() { expanded = true; Changed(); }
        public void CollapseAll() { expanded = false; Changed(); }
        public void RefreshData() { Changed(); }

        /// <summary>The value of row or column field field at row/column index (the one of the column, for a column field).</summary>
        public object GetFieldValue(PivotGridField field, int index) { return Engine.FieldValue(field, index); }

        internal bool OnFieldAreaChanging(PivotGridField field, PivotArea newArea)
        {
            var e = new PivotAreaChangingEventArgs(field, newArea, -1);
            FieldAreaChanging?.Invoke(this, e);
            return e.Allow;
        }
        internal void OnFieldAreaChanged(PivotGridField field) { Changed(); FieldAreaChanged?.Invoke(this, new PivotFieldEventArgs(field)); }
        internal void OnFieldFilterChanged(PivotGridField field) { Changed(); FieldFilterChanged?.Invoke(this, new PivotFieldEventArgs(field)); }
        internal void OnFieldUnboundExpressionChanged(PivotGridField field) { Changed(); FieldUnboundExpressionChanged?.Invoke(this, new PivotFieldEventArgs(field)); }
        internal object OnCustomUnboundFieldData(PivotGridField field, int rowIndex, DataRow row)
        {
            var e = new CustomFieldDataEventArgs(field, rowIndex, row);
            CustomUnboundFieldData?.Invoke(this, e);
            return e.Value;
        }

        private void FocusCell(int viewCol, int viewRow)
        {
            int col = viewCol - Engine.HeaderColumns, row = viewRow - Engine.HeaderRows;
            if (col >= 0 && row >= 0 && col < Engine.ColumnCount && row < Engine.RowCount) Cells.FocusedCell = new Point(col, row);
        }

        /// <summary>Computes the pivot again and shows it.</summary>
        internal void Changed()
        {
            if (initCount > 0) return;
            Engine.Invalidate();
            if (!IsHandleCreated && !Visible) return;
            ShowPivot();
        }

        private void ShowPivot()
        {
            string[][] lines = Engine.Lines();
            view.Columns.Clear();
            int nCol = lines.Length == 0 ? 0 : lines.Max(l => l.Length);
            for (int i = 0; i < nCol; i++) view.Columns.Add("c" + i, "");
            foreach (var l in lines) view.Rows.Add(l.Cast<object>().ToArray());
            for (int r = Engine.HeaderRows; r < view.Rows.Count; r++)
                for (int c = Engine.HeaderColumns; c < nCol; c++)
                {
                    var ap = new AppearanceObject();
                    CustomAppearance?.Invoke(this, new PivotCustomAppearanceEventArgs(ap, c - Engine.HeaderColumns, r - Engine.HeaderRows));
                    if (!ap.BackColor.IsEmpty) view.Rows[r].Cells[c].Style.BackColor = ap.BackColor;
                    view.Rows[r].Cells[c].Style.Alignment = DataGridViewContentAlignment.MiddleRight;
                }
        }

        protected override void OnHandleCreated(EventArgs e) { base.OnHandleCreated(e); ShowPivot(); }

        // --- exports: the pivot's lines (headers as OptionsPrint says) ---
        private string[][] ExportLines()
        {
            return Engine.Lines(OptionsPrint.PrintRowHeaders != DefaultBoolean.False, OptionsPrint.PrintColumnHeaders != DefaultBoolean.False,
                OptionsPrint.PrintDataHeaders != DefaultBoolean.False, OptionsPrint.MergeRowFieldValues);
        }
        public void ExportToText(string filePath) { File.WriteAllText(filePath, PivotText.Text(ExportLines(), "\t"), Encoding.UTF8); }
        public void ExportToXls(string filePath) { File.WriteAllText(filePath, PivotText.Text(ExportLines(), "\t"), Encoding.UTF8); }
        public void ExportToXlsx(string filePath) { PivotText.WriteXlsx(filePath, ExportLines()); }
        public void ExportToHtml(string filePath) { File.WriteAllText(filePath, PivotText.Html(ExportLines()), Encoding.UTF8); }
        public void ExportToRtf(string filePath) { File.WriteAllText(filePath, PivotText.Rtf(ExportLines()), Encoding.ASCII); }
        public void ExportToPdf(string filePath) { PivotText.WritePdf(filePath, PivotText.Text(ExportLines(), "  ").Split('\n')); }
        public void ExportToImage(Stream stream)
        {
            var lines = PivotText.Text(ExportLines(), "  ").Split('\n');
            using (var f = new Font(FontFamily.GenericMonospace, 9f))
            {
                int w = Math.Max(1, lines.Max(l => l.Length)) * 8 + 10, h = lines.Length * 15 + 10;
                using (var bmp = new Bitmap(w, h))
                using (var g = Graphics.FromImage(bmp))
                {
                    g.Clear(Color.White);
                    for (int i = 0; i < lines.Length; i++) g.DrawString(lines[i], f, Brushes.Black, 5, 5 + i * 15);
                    bmp.Save(stream, System.Drawing.Imaging.ImageFormat.Png);
                }
            }
        }
        /// <summary>The layout of the pivot (fields, areas, order, filters) and its lines, as text.</summary>
        public void SavePivotGridToFile(string filePath)
        {
            var sb = new StringBuilder();
            foreach (PivotGridField f in Fields)
                sb.AppendLine(string.Join("\t", new[] { f.Name, f.FieldName, f.Caption, f.Area.ToString(), f.AreaIndex.ToString(), f.Visible.ToString(), f.SortOrder.ToString(), f.UnboundExpression,
                    f.FilterValues.FilterType.ToString(), string.Join(";", f.FilterValues.Values.Select(v => Convert.ToString(v, CultureInfo.InvariantCulture))) }));
            sb.AppendLine();
            sb.Append(PivotText.Text(Engine.Lines(), "\t"));
            File.WriteAllText(filePath, sb.ToString(), Encoding.UTF8);
        }
        internal string[] PrintLines() { return PivotText.Text(ExportLines(), "  ").Split('\n'); }
    }

    /// <summary>The computation: the row and column value combinations and the cells' summaries.</summary>
    internal class PivotEngine
    {
        private readonly PivotGridControl grid;
        private bool valid;
        private List<DataRow> rows = new List<DataRow>();
        private DataTable table;
        private List<PivotGridField> rowFields, colFields, dataFields;
        private List<object[]> rowKeys, colKeys;
        private Dictionary<DataRow, int> rowIndex;

        public PivotEngine(PivotGridControl grid) { this.grid = grid; }
        public void Invalidate() { valid = false; }

        public static bool SameValue(object a, object b)
        {
            if (a == null || a is DBNull) return b == null || b is DBNull;
            if (b == null || b is DBNull) return false;
            if (IsNumber(a) && IsNumber(b)) return Convert.ToDecimal(a) == Convert.ToDecimal(b);
            return a.Equals(b) || string.Equals(Convert.ToString(a, CultureInfo.InvariantCulture), Convert.ToString(b, CultureInfo.InvariantCulture));
        }
        private static bool IsNumber(object o) { return o is int || o is short || o is long || o is decimal || o is double || o is float || o is byte; }

        private bool SameKey(object a, object b)
        {
            if (!grid.OptionsData.CaseSensitive && a is string sa && b is string sb) return string.Equals(sa, sb, StringComparison.CurrentCultureIgnoreCase);
            return SameValue(a, b);
        }

        private static int Compare(object a, object b)
        {
            bool na = a == null || a is DBNull, nb = b == null || b is DBNull;
            if (na || nb) return na == nb ? 0 : (na ? -1 : 1);
            if (IsNumber(a) && IsNumber(b)) return Convert.ToDecimal(a).CompareTo(Convert.ToDecimal(b));
            if (a is IComparable ca && a.GetType() == b.GetType()) return ca.CompareTo(b);
            return string.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.CurrentCulture);
        }

        private List<PivotGridField> FieldsOf(PivotArea area)
        {
            return grid.Fields.Cast<PivotGridField>().Where(f => f.Visible && f.Area == area).OrderBy(f => f.AreaIndex).ToList();
        }

        /// <summary>The value of field f on data row r: its column, its expression, or what CustomUnboundFieldData gives.</summary>
        public object RowValue(PivotGridField f, DataRow r)
        {
            if (f.UnboundExpression != "") return Evaluate(f.UnboundExpression, name => RowValue(FieldByExpressionName(name), r));
            if (f.UnboundType != DevExpress.Data.UnboundColumnType.Bound) return grid.OnCustomUnboundFieldData(f, rowIndex.TryGetValue(r, out int i) ? i : -1, r);
            return r.Table.Columns.Contains(f.FieldName) ? r[f.FieldName] : null;
        }

        private PivotGridField FieldByExpressionName(string name)
        {
            foreach (PivotGridField f in grid.Fields) if (string.Equals(f.ExpressionFieldName, name, StringComparison.OrdinalIgnoreCase)) return f;
            var g = grid.Fields[name];
            if (g != null) return g;
            return new PivotGridField(name, PivotArea.FilterArea);
        }

        /// <summary>An expression of [names] worked out by DataTable's expression engine, each [name] given by value.</summary>
        private static object Evaluate(string expression, Func<string, object> value)
        {
            var dt = new DataTable();
            var dr = dt.NewRow();
            dt.Rows.Add(dr);
            var sb = new StringBuilder();
            int i = 0, n = 0;
            while (i < expression.Length)
            {
                int a = expression.IndexOf('[', i);
                if (a < 0) { sb.Append(expression.Substring(i)); break; }
                int b = expression.IndexOf(']', a);
                if (b < 0) { sb.Append(expression.Substring(i)); break; }
                sb.Append(expression, i, a - i);
                object v = value(expression.Substring(a + 1, b - a - 1));
                string col = "p" + (n++);
                Type t = v == null || v is DBNull ? typeof(decimal) : v.GetType();
                dt.Columns.Add(col, t);
                dr[col] = v ?? DBNull.Value;
                sb.Append('[').Append(col).Append(']');
                i = b + 1;
            }
            string expr = sb.ToString().Replace("Iif(", "IIF(").Replace("iif(", "IIF(");
            dt.Columns.Add("result", typeof(object), expr);
            try { return dt.Rows[0]["result"]; } catch (Exception) { return DBNull.Value; }
        }

        private void Build()
        {
            if (valid) return;
            valid = true;
            rowFields = FieldsOf(PivotArea.RowArea);
            colFields = FieldsOf(PivotArea.ColumnArea);
            dataFields = FieldsOf(PivotArea.DataArea);
            table = grid.SourceTable;
            rows = new List<DataRow>();
            rowIndex = new Dictionary<DataRow, int>();
            if (table != null)
            {
                DataRow[] sel = grid.Prefilter.CriteriaString != "" && grid.Prefilter.Enabled ? table.Select(grid.Prefilter.CriteriaString) : table.Select();
                for (int i = 0; i < table.Rows.Count; i++) rowIndex[table.Rows[i]] = i;
                var filtered = grid.Fields.Cast<PivotGridField>().Where(f => f.Visible && f.Area != PivotArea.DataArea && f.FilterValues.HasFilter).ToList();
                foreach (var r in sel) if (r.RowState != DataRowState.Deleted && filtered.All(f => f.FilterValues.Passes(RowValue(f, r)))) rows.Add(r);
            }
            rowKeys = Keys(grid.Expanded ? rowFields : rowFields.Take(1).ToList());
            colKeys = Keys(grid.Expanded ? colFields : colFields.Take(1).ToList());
        }

        private List<object[]> Keys(List<PivotGridField> fields)
        {
            var keys = new List<object[]>();
            if (fields.Count == 0) return keys;
            foreach (var r in rows)
            {
                var k = fields.Select(f => RowValue(f, r)).ToArray();
                if (!keys.Any(x => x.Zip(k, SameKey).All(b => b))) keys.Add(k);
            }
            keys.Sort((x, y) =>
            {
                for (int i = 0; i < fields.Count; i++)
                {
                    int c = Compare(x[i], y[i]);
                    if (c != 0) return fields[i].SortOrder == PivotSortOrder.Descending ? -c : c;
                }
                return 0;
            });
            return keys;
        }

        private int DataCount { get { Build(); return Math.Max(1, dataFields.Count); } }
        private bool RowTotal { get { Build(); return rowKeys.Count == 0 || grid.OptionsView.ShowRowGrandTotals; } }
        private bool ColTotal { get { Build(); return colKeys.Count == 0 || grid.OptionsView.ShowColumnGrandTotals; } }
        public int RowCount { get { Build(); return table == null ? 0 : rowKeys.Count + (RowTotal ? 1 : 0); } }
        public int ColumnCount { get { Build(); return table == null || dataFields.Count == 0 ? 0 : (colKeys.Count + (ColTotal ? 1 : 0)) * DataCount; } }
        public bool IsRowGrandTotal(int row) { Build(); return row >= rowKeys.Count; }
        public bool IsColumnGrandTotal(int col) { Build(); return col / DataCount >= colKeys.Count; }
        public int HeaderRows { get { Build(); return 1 + (dataFields.Count > 1 ? 1 : 0); } }
        public int HeaderColumns { get { Build(); return Math.Max(1, grid.Expanded ? rowFields.Count : Math.Min(1, rowFields.Count)); } }

        public PivotGridField DataFieldOfColumn(int col) { Build(); return dataFields.Count == 0 ? null : dataFields[Math.Max(0, col) % dataFields.Count]; }

        public object FieldValue(PivotGridField field, int index)
        {
            Build();
            int i = rowFields.IndexOf(field);
            if (i >= 0) return index >= 0 && index < rowKeys.Count && i < rowKeys[index].Length ? rowKeys[index][i] : null;
            i = colFields.IndexOf(field);
            int k = index / DataCount;
            if (i >= 0) return k >= 0 && k < colKeys.Count && i < colKeys[k].Length ? colKeys[k][i] : null;
            return null;
        }

        public IEnumerable<object> DistinctValues(PivotGridField f)
        {
            var t = grid.SourceTable;
            var list = new List<object>();
            if (t == null) return list;
            Build();
            foreach (DataRow r in t.Rows)
            {
                if (r.RowState == DataRowState.Deleted) continue;
                var v = RowValue(f, r);
                if (!list.Any(x => SameKey(x, v))) list.Add(v);
            }
            list.Sort(Compare);
            return list;
        }

        private IEnumerable<DataRow> RowsOf(object[] rowKey, object[] colKey)
        {
            var rf = grid.Expanded ? rowFields : rowFields.Take(1).ToList();
            var cf = grid.Expanded ? colFields : colFields.Take(1).ToList();
            foreach (var r in rows)
            {
                bool ok = true;
                for (int i = 0; ok && rowKey != null && i < rowKey.Length; i++) ok = SameKey(RowValue(rf[i], r), rowKey[i]);
                for (int i = 0; ok && colKey != null && i < colKey.Length; i++) ok = SameKey(RowValue(cf[i], r), colKey[i]);
                if (ok) yield return r;
            }
        }

        /// <summary>The sum of data field df over the rows of row key / column key (Nothing: all).</summary>
        private object Summary(PivotGridField df, object[] rowKey, object[] colKey)
        {
            var set = RowsOf(rowKey, colKey).ToList();
            if (set.Count == 0) return null;
            if (df.UnboundExpression != "" && grid.OptionsData.DataFieldUnboundExpressionMode == DataFieldUnboundExpressionMode.UseSummaryValues)
                return Evaluate(df.UnboundExpression, name => SumOf(FieldByExpressionName(name), set));
            return SumOf(df, set);
        }

        private object SumOf(PivotGridField f, List<DataRow> set)
        {
            decimal s = 0; bool any = false;
            foreach (var r in set)
            {
                object v = RowValue(f, r);
                if (v == null || v is DBNull) continue;
                if (IsNumber(v)) { s += Convert.ToDecimal(v); any = true; }
                else if (decimal.TryParse(Convert.ToString(v, CultureInfo.InvariantCulture), NumberStyles.Any, CultureInfo.InvariantCulture, out decimal d)) { s += d; any = true; }
            }
            return any ? (object)s : null;
        }

        public object CellValue(int col, int row, PivotGridField df)
        {
            Build();
            if (df == null || table == null || col < 0 || row < 0 || col >= ColumnCount || row >= RowCount) return null;
            int k = col / DataCount;
            object[] rk = row < rowKeys.Count ? rowKeys[row] : null;
            object[] ck = k < colKeys.Count ? colKeys[k] : null;
            object v = Summary(df, rk, ck);
            switch (df.SummaryDisplayType)
            {
                case PivotSummaryDisplayType.PercentOfColumn:
                    return Ratio(v, Summary(df, null, ck));
                case PivotSummaryDisplayType.PercentOfRow:
                    return Ratio(v, Summary(df, rk, null));
                case PivotSummaryDisplayType.PercentOfGrandTotal:
                case PivotSummaryDisplayType.PercentOfColumnGrandTotal:
                case PivotSummaryDisplayType.PercentOfRowGrandTotal:
                    return Ratio(v, Summary(df, null, null));
                case PivotSummaryDisplayType.AbsoluteVariation:
                case PivotSummaryDisplayType.PercentVariation:
                    if (ck == null || k == 0) return null;
                    object p = Summary(df, rk, colKeys[k - 1]);
                    if (v == null || p == null) return null;
                    decimal dv = Convert.ToDecimal(v), dp = Convert.ToDecimal(p);
                    if (df.SummaryDisplayType == PivotSummaryDisplayType.AbsoluteVariation) return dv - dp;
                    return dp == 0 ? null : (object)((dv - dp) / Math.Abs(dp));
            }
            return v;
        }

        private static object Ratio(object v, object total)
        {
            if (v == null || total == null) return null;
            decimal t = Convert.ToDecimal(total);
            return t == 0 ? null : (object)(Convert.ToDecimal(v) / t);
        }

        public string[][] Lines() { return Lines(true, true, true, true); }

        /// <summary>The pivot as lines of text cells: column headers, then a line per row value with its cells.</summary>
        public string[][] Lines(bool rowHeaders, bool colHeaders, bool dataHeaders, bool mergeRows)
        {
            Build();
            var result = new List<string[]>();
            if (table == null || dataFields.Count == 0) return result.ToArray();
            var rf = grid.Expanded ? rowFields : rowFields.Take(1).ToList();
            int hc = Math.Max(1, rf.Count);
            int nc = ColumnCount;
            var head = new string[hc + nc];
            for (int i = 0; i < hc; i++) head[i] = rowHeaders && i < rf.Count ? rf[i].Caption : "";
            for (int c = 0; c < nc; c++)
            {
                int k = c / DataCount;
                head[hc + c] = k < colKeys.Count ? string.Join(" | ", colKeys[k].Select((v, i) => FieldText(colFields[i], v))) : "Grand Total";
                if (dataFields.Count == 1 && colKeys.Count == 0) head[hc + c] = dataFields[0].Caption;
            }
            if (colHeaders || rowHeaders) result.Add(head);
            if (dataFields.Count > 1)
            {
                var dh = new string[hc + nc];
                for (int i = 0; i < hc; i++) dh[i] = "";
                for (int c = 0; c < nc; c++) dh[hc + c] = dataHeaders ? DataFieldOfColumn(c).Caption : "";
                result.Add(dh);
            }
            object[] prev = null;
            for (int r = 0; r < RowCount; r++)
            {
                var line = new string[hc + nc];
                if (r < rowKeys.Count)
                {
                    for (int i = 0; i < rf.Count; i++)
                    {
                        bool same = mergeRows && prev != null && Enumerable.Range(0, i + 1).All(j => SameKey(prev[j], rowKeys[r][j]));
                        line[i] = same ? "" : FieldText(rf[i], rowKeys[r][i]);
                    }
                    prev = rowKeys[r];
                }
                else
                {
                    line[0] = "Grand Total";
                    for (int i = 1; i < hc; i++) line[i] = "";
                }
                if (rf.Count == 0 && r < rowKeys.Count) line[0] = "";
                for (int c = 0; c < nc; c++)
                {
                    var df = DataFieldOfColumn(c);
                    line[hc + c] = df.CellFormat.GetDisplayText(CellValue(c, r, df));
                }
                result.Add(line);
            }
            return result.ToArray();
        }

        private static string FieldText(PivotGridField f, object v)
        {
            if (f.ValueFormat.Format?.GetFormat(typeof(ICustomFormatter)) is ICustomFormatter cf) return cf.Format(f.ValueFormat.FormatString, v, f.ValueFormat.Format);
            return f.ValueFormat.FormatType != FormatType.None ? f.ValueFormat.GetDisplayText(v) : Convert.ToString(v);
        }
    }

    /// <summary>The text forms of the pivot's lines for the exports and the print.</summary>
    internal static class PivotText
    {
        public static string Text(string[][] lines, string sep)
        {
            if (sep == "\t") return string.Join("\n", lines.Select(l => string.Join("\t", l)));
            int n = lines.Length == 0 ? 0 : lines.Max(l => l.Length);
            var w = new int[n];
            foreach (var l in lines) for (int i = 0; i < l.Length; i++) w[i] = Math.Max(w[i], (l[i] ?? "").Length);
            return string.Join("\n", lines.Select(l => string.Join(sep, l.Select((s, i) => i == 0 ? (s ?? "").PadRight(w[i]) : (s ?? "").PadLeft(w[i]))).TrimEnd()));
        }
        private static string Esc(string s) { return System.Net.WebUtility.HtmlEncode(s ?? ""); }
        public static string Html(string[][] lines)
        {
            var sb = new StringBuilder("<html><head><meta charset=\"utf-8\"></head><body><table border=\"1\">\n");
            foreach (var l in lines) sb.Append("<tr>").Append(string.Concat(l.Select(s => "<td>" + Esc(s) + "</td>"))).Append("</tr>\n");
            return sb.Append("</table></body></html>\n").ToString();
        }
        private static string RtfEsc(string s)
        {
            var sb = new StringBuilder();
            foreach (char ch in s ?? "")
            {
                if (ch == '\\' || ch == '{' || ch == '}') sb.Append('\\').Append(ch);
                else if (ch > 127) sb.Append("\\u").Append((int)ch).Append('?');
                else sb.Append(ch);
            }
            return sb.ToString();
        }
        public static string Rtf(string[][] lines)
        {
            var sb = new StringBuilder("{\\rtf1\\ansi\\deff0{\\fonttbl{\\f0 Courier New;}}\\f0\\fs18\n");
            foreach (var l in Text(lines, "  ").Split('\n')) sb.Append(RtfEsc(l)).Append("\\par\n");
            return sb.Append("}\n").ToString();
        }
        /// <summary>A one-sheet workbook (Office Open XML) with the lines, numbers as numbers.</summary>
        public static void WriteXlsx(string path, string[][] lines)
        {
            if (File.Exists(path)) File.Delete(path);
            using (var zip = System.IO.Compression.ZipFile.Open(path, System.IO.Compression.ZipArchiveMode.Create))
            {
                Action<string, string> add = (name, text) =>
                {
                    using (var w = new StreamWriter(zip.CreateEntry(name).Open(), new UTF8Encoding(false))) w.Write(text);
                };
                add("[Content_Types].xml", "<?xml version=\"1.0\" encoding=\"UTF-8\"?><Types xmlns=\"http://schemas.openxmlformats.org/package/2006/content-types\"><Default Extension=\"rels\" ContentType=\"application/vnd.openxmlformats-package.relationships+xml\"/><Default Extension=\"xml\" ContentType=\"application/xml\"/><Override PartName=\"/xl/workbook.xml\" ContentType=\"application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml\"/><Override PartName=\"/xl/worksheets/sheet1.xml\" ContentType=\"application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml\"/></Types>");
                add("_rels/.rels", "<?xml version=\"1.0\" encoding=\"UTF-8\"?><Relationships xmlns=\"http://schemas.openxmlformats.org/package/2006/relationships\"><Relationship Id=\"rId1\" Type=\"http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument\" Target=\"xl/workbook.xml\"/></Relationships>");
                add("xl/workbook.xml", "<?xml version=\"1.0\" encoding=\"UTF-8\"?><workbook xmlns=\"http://schemas.openxmlformats.org/spreadsheetml/2006/main\" xmlns:r=\"http://schemas.openxmlformats.org/officeDocument/2006/relationships\"><sheets><sheet name=\"Pivot\" sheetId=\"1\" r:id=\"rId1\"/></sheets></workbook>");
                add("xl/_rels/workbook.xml.rels", "<?xml version=\"1.0\" encoding=\"UTF-8\"?><Relationships xmlns=\"http://schemas.openxmlformats.org/package/2006/relationships\"><Relationship Id=\"rId1\" Type=\"http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet\" Target=\"worksheets/sheet1.xml\"/></Relationships>");
                var sb = new StringBuilder("<?xml version=\"1.0\" encoding=\"UTF-8\"?><worksheet xmlns=\"http://schemas.openxmlformats.org/spreadsheetml/2006/main\"><sheetData>");
                for (int r = 0; r < lines.Length; r++)
                {
                    sb.Append("<row r=\"").Append(r + 1).Append("\">");
                    foreach (var s in lines[r])
                    {
                        if (decimal.TryParse(s, NumberStyles.Number, CultureInfo.CurrentCulture, out decimal d))
                            sb.Append("<c><v>").Append(d.ToString(CultureInfo.InvariantCulture)).Append("</v></c>");
                        else
                            sb.Append("<c t=\"inlineStr\"><is><t>").Append(Esc(s)).Append("</t></is></c>");
                    }
                    sb.Append("</row>");
                }
                add("xl/worksheets/sheet1.xml", sb.Append("</sheetData></worksheet>").ToString());
            }
        }
        /// <summary>A PDF of the text lines (Courier, A4 landscape, 40 lines a page).</summary>
        public static void WritePdf(string path, string[] lines)
        {
            var objs = new List<string>();
            var pages = new List<string[]>();
            for (int i = 0; i < Math.Max(1, lines.Length); i += 40) pages.Add(lines.Skip(i).Take(40).ToArray());
            int nPages = pages.Count;
            objs.Add("<< /Type /Catalog /Pages 2 0 R >>");
            objs.Add("<< /Type /Pages /Kids [" + string.Join(" ", Enumerable.Range(0, nPages).Select(p => (4 + p * 2) + " 0 R")) + "] /Count " + nPages + " >>");
            objs.Add("<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>");
            foreach (var pg in pages)
            {
                var c = new StringBuilder("BT /F1 9 Tf 30 560 Td 12 TL\n");
                foreach (var l in pg) c.Append('(').Append((l ?? "").Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)")).Append(") Tj T*\n");
                c.Append("ET");
                int contentObj = objs.Count + 2;
                objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 842 595] /Resources << /Font << /F1 3 0 R >> >> /Contents " + contentObj + " 0 R >>");
                objs.Add("<< /Length " + Encoding.GetEncoding(1252).GetByteCount(c.ToString()) + " >>\nstream\n" + c + "\nendstream");
            }
            var enc = Encoding.GetEncoding(1252);
            using (var ms = new MemoryStream())
            {
                Action<string> w = s => { var b = enc.GetBytes(s); ms.Write(b, 0, b.Length); };
                w("%PDF-1.4\n");
                var offs = new List<long>();
                for (int i = 0; i < objs.Count; i++) { offs.Add(ms.Position); w((i + 1) + " 0 obj\n" + objs[i] + "\nendobj\n"); }
                long xref = ms.Position;
                w("xref\n0 " + (objs.Count + 1) + "\n0000000000 65535 f \n");
                foreach (var o in offs) w(o.ToString("0000000000") + " 00000 n \n");
                w("trailer\n<< /Size " + (objs.Count + 1) + " /Root 1 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
                File.WriteAllBytes(path, ms.ToArray());
            }
        }
    }
}

namespace DevExpress.XtraPrinting
{
    public enum BrickAlignment { None = 0, Near = 1, Center = 2, Far = 3 }

    public class PageArea
    {
        public PageArea(string[] content, Font font, BrickAlignment alignment) { Content = content ?? new string[0]; Font = font; LineAlignment = alignment; }
        public string[] Content { get; private set; }
        public Font Font { get; set; }
        public BrickAlignment LineAlignment { get; set; }
    }
    public class PageHeaderArea : PageArea { public PageHeaderArea(string[] content, Font font, BrickAlignment alignment) : base(content, font, alignment) { } }
    public class PageFooterArea : PageArea { public PageFooterArea(string[] content, Font font, BrickAlignment alignment) : base(content, font, alignment) { } }
    public class PageHeaderFooter
    {
        public PageHeaderFooter(PageHeaderArea header, PageFooterArea footer) { Header = header; Footer = footer; }
        public PageHeaderArea Header { get; private set; }
        public PageFooterArea Footer { get; private set; }
    }

    public class PrintingSystemDocument
    {
        public int AutoFitToPagesWidth { get; set; }
        public float ScaleFactor { get; set; } = 1f;
        public int PageCount { get; internal set; }
    }
    public class LinkCollection : CollectionBase
    {
        public void AddRange(object[] links) { foreach (var l in links) List.Add(l); }
        public object this[int i] { get { return List[i]; } }
    }
    public class PrintingSystem : IDisposable
    {
        public LinkCollection Links { get; } = new LinkCollection();
        public PrintingSystemDocument Document { get; } = new PrintingSystemDocument();
        public void Dispose() { }
    }

    /// <summary>Prints a component (the pivot grid): its lines, with the page header and footer, through System.Drawing.Printing.</summary>
    public class PrintableComponentLink
    {
        private string[] lines = new string[0];
        public object Component { get; set; }
        public PageHeaderFooter PageHeaderFooter { get; set; }
        public Margins Margins { get; set; } = new Margins(50, 50, 50, 50);
        public bool Landscape { get; set; }
        public PaperKind PaperKind { get; set; } = PaperKind.A4;
        public PrintingSystem PrintingSystem { get; set; }

        public void CreateDocument()
        {
            var g = Component as DevExpress.XtraPivotGrid.PivotGridControl;
            lines = g == null ? new string[0] : g.PrintLines();
            if (PrintingSystem != null) PrintingSystem.Document.PageCount = Math.Max(1, (lines.Length + 44) / 45);
        }

        private PrintDocument Document(string printer)
        {
            var doc = new PrintDocument();
            if (!string.IsNullOrEmpty(printer)) doc.PrinterSettings.PrinterName = printer;
            doc.DefaultPageSettings.Landscape = Landscape;
            doc.DefaultPageSettings.Margins = Margins;
            float scale = PrintingSystem == null ? 1f : PrintingSystem.Document.ScaleFactor;
            int next = 0;
            doc.PrintPage += (s, e) =>
            {
                float y = e.MarginBounds.Top;
                if (PageHeaderFooter?.Header != null)
                {
                    e.Graphics.DrawString(string.Join("   ", PageHeaderFooter.Header.Content.Where(t => !string.IsNullOrEmpty(t))), PageHeaderFooter.Header.Font ?? Control.DefaultFont, Brushes.Black, e.MarginBounds.Left, y);
                    y += 24;
                }
                using (var f = new Font(FontFamily.GenericMonospace, 8f * (scale <= 0 ? 1f : scale)))
                {
                    float lh = f.GetHeight(e.Graphics);
                    while (next < lines.Length && y + lh < e.MarginBounds.Bottom - 20)
                    {
                        e.Graphics.DrawString(lines[next++], f, Brushes.Black, e.MarginBounds.Left, y);
                        y += lh;
                    }
                }
                if (PageHeaderFooter?.Footer != null)
                    e.Graphics.DrawString(string.Join("   ", PageHeaderFooter.Footer.Content.Where(t => !string.IsNullOrEmpty(t))), PageHeaderFooter.Footer.Font ?? Control.DefaultFont, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Bottom - 14);
                e.HasMorePages = next < lines.Length;
            };
            return doc;
        }

        public void Print(string printerName) { using (var d = Document(printerName)) d.Print(); }
        public void Print() { Print(""); }
        public void ShowPreview()
        {
            using (var d = Document(""))
            using (var dlg = new PrintPreviewDialog { Document = d })
                dlg.ShowDialog();
        }
    }
}
