// Stand-in for Microsoft Excel automation (Microsoft.Office.Interop.Excel), no COM: an Application
// keeps its workbooks in memory (cells with their values and formulas, column widths, the right
// page header), reads them from .xlsx files (Office Open XML) and saves them back; selection,
// copy and paste, End, Find and ClearContents work on those cells as Excel does. Only the members
// that the program calls.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;

namespace Microsoft.Office.Interop.Excel
{
	public enum XlWindowState { xlMaximized = -4137, xlMinimized = -4140, xlNormal = -4143 }
	public enum XlDirection { xlDown = -4121, xlToLeft = -4159, xlToRight = -4161, xlUp = -4162 }

	public class Application
	{
		internal readonly List<Workbook> books = new List<Workbook>();
		internal Range clip;
		Range selection, activeCell;

		public bool Visible { get; set; }
		public XlWindowState WindowState { get; set; } = XlWindowState.xlNormal;
		public Workbooks Workbooks { get { return new Workbooks(this); } }
		internal Workbook ActiveWorkbook { get; set; }
		public object ActiveSheet { get { return ActiveWorkbook?.active; } }
		internal Worksheet Sheet { get { return ActiveWorkbook?.active ?? throw Errore("No active sheet"); } }
		public object Selection { get { return selection; } }
		public Range ActiveCell { get { return activeCell; } }

		public Range Range(object Cell1, object Cell2 = null) { return Sheet.Range(Cell1, Cell2); }
		public Range Cells(object RowIndex, object ColumnIndex) { return Sheet.Cells(RowIndex, ColumnIndex); }

		internal void Seleziona(Range r, Range cell) { selection = r; activeCell = cell; }

		/// <summary>Closes every workbook without saving; the files are released.</summary>
		public void Quit()
		{
			foreach (Workbook wb in books.ToArray()) wb.Close();
			books.Clear();
			ActiveWorkbook = null;
			selection = activeCell = null;
			clip = null;
		}

		internal static COMException Errore(string msg) { return new COMException(msg, unchecked((int)0x800A03EC)); }
	}

	public class ApplicationClass : Application { }

	public class Workbooks
	{
		readonly Application app;
		internal Workbooks(Application a) { app = a; }

		/// <summary>A new workbook with one sheet, "Foglio1".</summary>
		public Workbook Add(object Template = null)
		{
			var wb = new Workbook(app, null);
			wb.sheets.Add(new Worksheet(wb, "Foglio1"));
			wb.active = wb.sheets[0];
			app.books.Add(wb);
			app.ActiveWorkbook = wb;
			return wb;
		}

		/// <summary>
		/// Opens an .xlsx file. The file stays locked for writing while open; a file that is
		/// read-only, or that someone else holds, opens read-only.
		/// </summary>
		public Workbook Open(string Filename, object UpdateLinks = null, object ReadOnly = null)
		{
			string path = Path.GetFullPath(Filename);
			if (!File.Exists(path)) throw Application.Errore("'" + Filename + "' could not be found.");
			bool ro = ReadOnly is bool && (bool)ReadOnly || (File.GetAttributes(path) & FileAttributes.ReadOnly) != 0;
			FileStream fs = null;
			if (!ro)
			{
				try { fs = new FileStream(path, FileMode.Open, FileAccess.ReadWrite, FileShare.Read); }
				catch (IOException) { ro = true; }
				catch (UnauthorizedAccessException) { ro = true; }
			}
			if (fs == null) fs = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite);
			var wb = new Workbook(app, path) { ReadOnly = ro, lockStream = fs };
			try { Xlsx.Leggi(wb, fs); }
			catch (Exception ex) { fs.Dispose(); throw Application.Errore("'" + Filename + "' is not a workbook: " + ex.Message); }
			wb.active = wb.sheets.FirstOrDefault();
			app.books.Add(wb);
			app.ActiveWorkbook = wb;
			return wb;
		}

		/// <summary>A workbook by its name (file name), its full name (a program on this system may pass the path whole) or its 1-based number.</summary>
		public Workbook Item(object Index)
		{
			if (Index is int || Index is short) return app.books[Convert.ToInt32(Index) - 1];
			string n = Convert.ToString(Index);
			return app.books.FirstOrDefault(b => string.Equals(b.Name, n, StringComparison.OrdinalIgnoreCase) || string.Equals(b.FullName, n)) ?? throw Application.Errore("Subscript out of range");
		}
	}

	public class Workbook
	{
		internal readonly Application app;
		internal readonly List<Worksheet> sheets = new List<Worksheet>();
		internal Worksheet active;
		internal FileStream lockStream;
		string path;

		internal Workbook(Application a, string p) { app = a; path = p; }

		public bool ReadOnly { get; internal set; }
		public string Name { get { return path == null ? "Cartel" + (app.books.IndexOf(this) + 1) : Path.GetFileName(path); } }
		public string FullName { get { return path ?? Name; } }
		public object ActiveSheet { get { return active; } }
		public Sheets Worksheets { get { return new Sheets(this); } }

		public void Save()
		{
			if (path == null) throw Application.Errore("The workbook has no file: use SaveAs");
			if (ReadOnly) throw Application.Errore("'" + Name + "' is read-only");
			lockStream.SetLength(0);
			Xlsx.Scrivi(this, lockStream);
			lockStream.Flush();
		}

		public void SaveAs(object Filename)
		{
			string p = Path.GetFullPath(Convert.ToString(Filename));
			var fs = new FileStream(p, FileMode.Create, FileAccess.ReadWrite, FileShare.Read);
			lockStream?.Dispose();
			lockStream = fs;
			path = p;
			ReadOnly = false;
			Save();
		}

		public void Close(object SaveChanges = null)
		{
			if (SaveChanges is bool && (bool)SaveChanges) Save();
			lockStream?.Dispose();
			lockStream = null;
			app.books.Remove(this);
			if (app.ActiveWorkbook == this) app.ActiveWorkbook = app.books.LastOrDefault();
		}
	}

	public class Sheets
	{
		readonly Workbook wb;
		internal Sheets(Workbook w) { wb = w; }

		/// <summary>A sheet by name or 1-based number.</summary>
		public object Item(object Index)
		{
			if (Index is int || Index is short) return wb.sheets[Convert.ToInt32(Index) - 1];
			string n = Convert.ToString(Index);
			return wb.sheets.FirstOrDefault(s => string.Equals(s.Name, n, StringComparison.OrdinalIgnoreCase)) ?? throw Application.Errore("Subscript out of range");
		}

		/// <summary>A new sheet after the last one, made active.</summary>
		public object Add()
		{
			int n = wb.sheets.Count + 1;
			while (wb.sheets.Any(s => s.Name == "Foglio" + n)) n++;
			var ws = new Worksheet(wb, "Foglio" + n);
			wb.sheets.Add(ws);
			wb.active = ws;
			return ws;
		}
	}

	internal class Cella
	{
		public object Value;
		public string Formula;
	}

	public class PageSetup
	{
		public string LeftHeader { get; set; } = "";
		public string CenterHeader { get; set; } = "";
		public string RightHeader { get; set; } = "";
	}

	public class Worksheet
	{
		internal const int MaxRow = 1048576, MaxCol = 16384;
		internal readonly Workbook wb;
		internal readonly Dictionary<long, Cella> cells = new Dictionary<long, Cella>();
		internal readonly Dictionary<int, double> widths = new Dictionary<int, double>();

		internal Worksheet(Workbook w, string name) { wb = w; Name = name; }

		public string Name { get; set; }
		public PageSetup PageSetup { get; } = new PageSetup();

		public void Activate()
		{
			wb.active = this;
			wb.app.ActiveWorkbook = wb;
			var a1 = new Range(this, 1, 1, 1, 1);
			wb.app.Seleziona(a1, a1);
		}

		public Range Range(object Cell1, object Cell2 = null)
		{
			Range r1 = Cell1 as Range ?? Riferimento(Convert.ToString(Cell1));
			if (Cell2 == null) return r1;
			Range r2 = Cell2 as Range ?? Riferimento(Convert.ToString(Cell2));
			return new Range(this, Math.Min(r1.r1, r2.r1), Math.Min(r1.c1, r2.c1), Math.Max(r1.r2, r2.r2), Math.Max(r1.c2, r2.c2));
		}

		public Range Cells(object RowIndex, object ColumnIndex)
		{
			int c = ColumnIndex is string ? NumeroColonna((string)ColumnIndex) : Convert.ToInt32(ColumnIndex);
			return new Range(this, Convert.ToInt32(RowIndex), c, Convert.ToInt32(RowIndex), c);
		}

		public Range Columns(object ColumnIndex)
		{
			int c = ColumnIndex is string ? NumeroColonna((string)ColumnIndex) : Convert.ToInt32(ColumnIndex);
			return new Range(this, 1, c, MaxRow, c);
		}

		/// <summary>Pastes what was copied at the active cell; formulas move with it; the pasted block is selected.</summary>
		public void Paste()
		{
			Application app = wb.app;
			Range src = app.clip ?? throw Application.Errore("Nothing to paste");
			Range at = app.ActiveCell ?? new Range(this, 1, 1, 1, 1);
			int dr = at.r1 - src.r1, dc = at.c1 - src.c1;
			var copia = new List<KeyValuePair<long, Cella>>();
			for (int r = src.r1; r <= src.r2; r++)
				for (int c = src.c1; c <= src.c2; c++)
				{
					Cella x = src.ws.Leggi(r, c);
					copia.Add(new KeyValuePair<long, Cella>(Chiave(r + dr, c + dc), x == null ? null : new Cella { Value = x.Value, Formula = x.Formula == null ? null : Sposta(x.Formula, dr, dc) }));
				}
			foreach (var kv in copia)
				if (kv.Value == null) cells.Remove(kv.Key); else cells[kv.Key] = kv.Value;
			var dest = new Range(this, src.r1 + dr, src.c1 + dc, src.r2 + dr, src.c2 + dc);
			app.Seleziona(dest, new Range(this, dest.r1, dest.c1, dest.r1, dest.c1));
		}

		internal static long Chiave(int r, int c) { return (long)r * (MaxCol + 1) + c; }
		internal Cella Leggi(int r, int c) { Cella x; return cells.TryGetValue(Chiave(r, c), out x) ? x : null; }
		internal bool Vuota(int r, int c) { Cella x = Leggi(r, c); return x == null || (x.Formula == null && (x.Value == null || x.Value as string == "")); }

		static readonly Regex rxRef = new Regex(@"^\$?([A-Za-z]{1,3})\$?(\d+)$");
		internal Range Riferimento(string a1)
		{
			string[] p = a1.Replace("$", "").Split(':');
			int[] rc1 = Cella1(p[0]), rc2 = p.Length > 1 ? Cella1(p[1]) : rc1;
			return new Range(this, Math.Min(rc1[0], rc2[0]), Math.Min(rc1[1], rc2[1]), Math.Max(rc1[0], rc2[0]), Math.Max(rc1[1], rc2[1]));
		}
		static int[] Cella1(string s)
		{
			Match m = rxRef.Match(s.Trim());
			if (!m.Success) throw Application.Errore("Bad cell reference '" + s + "'");
			return new[] { int.Parse(m.Groups[2].Value), NumeroColonna(m.Groups[1].Value) };
		}
		internal static int NumeroColonna(string l) { int n = 0; foreach (char ch in l.ToUpperInvariant()) n = n * 26 + (ch - 'A' + 1); return n; }
		internal static string LettereColonna(int c) { string s = ""; while (c > 0) { int m = (c - 1) % 26; s = (char)('A' + m) + s; c = (c - 1) / 26; } return s; }

		/// <summary>A1 references of a formula moved by dr rows and dc columns ($ parts stay).</summary>
		static readonly Regex rxFormula = new Regex(@"(?<![A-Za-z_\d""])(\$?)([A-Z]{1,3})(\$?)(\d+)(?![\d(])");
		internal static string Sposta(string f, int dr, int dc)
		{
			return rxFormula.Replace(f, m =>
			{
				int c = NumeroColonna(m.Groups[2].Value), r = int.Parse(m.Groups[4].Value);
				if (m.Groups[1].Value == "") c += dc;
				if (m.Groups[3].Value == "") r += dr;
				if (c < 1 || r < 1) return "#REF!";
				return m.Groups[1].Value + LettereColonna(c) + m.Groups[3].Value + r;
			});
		}
	}

	/// <summary>A block of cells of a sheet; its value converts as the value of its first cell.</summary>
	public class Range : IConvertible
	{
		internal readonly Worksheet ws;
		internal readonly int r1, c1, r2, c2;

		internal Range(Worksheet s, int row1, int col1, int row2, int col2)
		{
			if (row1 < 1 || col1 < 1 || row2 > Worksheet.MaxRow || col2 > Worksheet.MaxCol) throw Application.Errore("Cell out of the sheet");
			ws = s; r1 = row1; c1 = col1; r2 = row2; c2 = col2;
		}

		public int Row { get { return r1; } }
		public int Column { get { return c1; } }

		public object Value
		{
			get { Cella x = ws.Leggi(r1, c1); return x?.Value; }
			set
			{
				object v = value is decimal || value is float || value is int || value is long || value is short ? Convert.ToDouble(value) : value;
				foreach (long k in Chiavi()) { if (v == null) ws.cells.Remove(k); else ws.cells[k] = new Cella { Value = v }; }
			}
		}

		public object Formula
		{
			get { Cella x = ws.Leggi(r1, c1); return x?.Formula != null ? "=" + x.Formula : x?.Value ?? ""; }
			set
			{
				string f = Convert.ToString(value);
				if (!f.StartsWith("=")) { Value = value; return; }
				foreach (long k in Chiavi()) ws.cells[k] = new Cella { Formula = f.Substring(1) };
			}
		}

		IEnumerable<long> Chiavi()
		{
			long n = (long)(r2 - r1 + 1) * (c2 - c1 + 1);
			if (n > ws.cells.Count * 4L + 64) // a large block: only the cells that exist
				return ws.cells.Keys.Where(k => { int r = (int)(k / (Worksheet.MaxCol + 1)), c = (int)(k % (Worksheet.MaxCol + 1)); return r >= r1 && r <= r2 && c >= c1 && c <= c2; }).ToList();
			var l = new List<long>();
			for (int r = r1; r <= r2; r++) for (int c = c1; c <= c2; c++) l.Add(Worksheet.Chiave(r, c));
			return l;
		}

		public object ColumnWidth
		{
			get { double w; return ws.widths.TryGetValue(c1, out w) ? w : 8.43; }
			set { for (int c = c1; c <= c2; c++) ws.widths[c] = Convert.ToDouble(value); }
		}

		public object Select()
		{
			if (ws.wb.active != ws) throw Application.Errore("Select method of Range class failed");
			ws.wb.app.Seleziona(this, new Range(ws, r1, c1, r1, c1));
			return true;
		}

		/// <summary>A cell inside the selection becomes the active cell; otherwise the range is selected.</summary>
		public object Activate()
		{
			if (ws.wb.active != ws) throw Application.Errore("Activate method of Range class failed");
			Application app = ws.wb.app;
			var sel = app.Selection as Range;
			if (r1 == r2 && c1 == c2 && sel != null && sel.ws == ws && r1 >= sel.r1 && r1 <= sel.r2 && c1 >= sel.c1 && c1 <= sel.c2)
				app.Seleziona(sel, this);
			else
				app.Seleziona(this, new Range(ws, r1, c1, r1, c1));
			return true;
		}

		public object Copy()
		{
			ws.wb.app.clip = this;
			return true;
		}

		public object ClearContents()
		{
			foreach (long k in Chiavi()) ws.cells.Remove(k);
			return true;
		}

		public Range Next { get { return new Range(ws, r1, c1 + 1, r1, c1 + 1); } }
		public Range Previous { get { return new Range(ws, r1, c1 - 1, r1, c1 - 1); } }

		/// <summary>
		/// Ctrl+arrow from the first cell: to the edge of the block of filled cells, or to the next
		/// filled cell, or to the sheet's edge. Direction as XlDirection or 1 to 4 (left, right, up, down).
		/// </summary>
		public Range End(object Direction)
		{
			int d = Convert.ToInt32(Direction), dr = 0, dc = 0;
			switch (d)
			{
				case (int)XlDirection.xlToLeft: case 1: dc = -1; break;
				case (int)XlDirection.xlToRight: case 2: dc = 1; break;
				case (int)XlDirection.xlUp: case 3: dr = -1; break;
				case (int)XlDirection.xlDown: case 4: dr = 1; break;
				default: throw Application.Errore("End: bad direction " + d);
			}
			int r = r1, c = c1;
			Func<int, int, bool> dentro = (rr, cc) => rr >= 1 && cc >= 1 && rr <= Worksheet.MaxRow && cc <= Worksheet.MaxCol;
			if (!dentro(r + dr, c + dc)) return new Range(ws, r, c, r, c);
			if (!ws.Vuota(r, c) && !ws.Vuota(r + dr, c + dc))
			{
				while (dentro(r + dr, c + dc) && !ws.Vuota(r + dr, c + dc)) { r += dr; c += dc; }
			}
			else
			{
				r += dr; c += dc;
				while (dentro(r + dr, c + dc) && ws.Vuota(r, c)) { r += dr; c += dc; }
			}
			return new Range(ws, r, c, r, c);
		}

		/// <summary>
		/// The first cell (by rows, starting after the first cell and wrapping round) whose text
		/// contains What, case ignored; What "" finds the first empty cell. Nothing when none.
		/// </summary>
		public Range Find(object What)
		{
			string w = Convert.ToString(What) ?? "";
			int rows = r2 - r1 + 1, cols = c2 - c1 + 1;
			long n = (long)rows * cols;
			for (long i = 1; i <= n; i++)
			{
				long p = i % n;
				int r = r1 + (int)(p / cols), c = c1 + (int)(p % cols);
				if (w == "" ? ws.Vuota(r, c) : Convert.ToString(ws.Leggi(r, c)?.Value, CultureInfo.CurrentCulture)?.IndexOf(w, StringComparison.CurrentCultureIgnoreCase) >= 0)
					return new Range(ws, r, c, r, c);
			}
			return null;
		}

		public override string ToString() { return Convert.ToString(Value, CultureInfo.CurrentCulture) ?? ""; }

		public static explicit operator double(Range r) { return Convert.ToDouble(r.Value ?? 0.0); }

		IConvertible V { get { return (Value ?? "") as IConvertible ?? ""; } }
		TypeCode IConvertible.GetTypeCode() { return Value == null ? TypeCode.Empty : V.GetTypeCode(); }
		bool IConvertible.ToBoolean(IFormatProvider p) { return V.ToBoolean(p); }
		byte IConvertible.ToByte(IFormatProvider p) { return V.ToByte(p); }
		char IConvertible.ToChar(IFormatProvider p) { return V.ToChar(p); }
		DateTime IConvertible.ToDateTime(IFormatProvider p) { return V.ToDateTime(p); }
		decimal IConvertible.ToDecimal(IFormatProvider p) { return V.ToDecimal(p); }
		double IConvertible.ToDouble(IFormatProvider p) { return V.ToDouble(p); }
		short IConvertible.ToInt16(IFormatProvider p) { return V.ToInt16(p); }
		int IConvertible.ToInt32(IFormatProvider p) { return V.ToInt32(p); }
		long IConvertible.ToInt64(IFormatProvider p) { return V.ToInt64(p); }
		sbyte IConvertible.ToSByte(IFormatProvider p) { return V.ToSByte(p); }
		float IConvertible.ToSingle(IFormatProvider p) { return V.ToSingle(p); }
		string IConvertible.ToString(IFormatProvider p) { return V.ToString(p); }
		object IConvertible.ToType(Type t, IFormatProvider p) { return V.ToType(t, p); }
		ushort IConvertible.ToUInt16(IFormatProvider p) { return V.ToUInt16(p); }
		uint IConvertible.ToUInt32(IFormatProvider p) { return V.ToUInt32(p); }
		ulong IConvertible.ToUInt64(IFormatProvider p) { return V.ToUInt64(p); }
	}
}
