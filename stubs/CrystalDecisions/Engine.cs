// Stand-in for CrystalDecisions.CrystalReports.Engine (the Crystal Reports .NET report engine), as
// CRPE_NET (039) drives it. No layout rendering: a report file is read as a plain text definition
// (lines "TABLE name [field, ...]", "LINK [LEFT] table ON condition" (a table joined to the first),
// "FORMULA name = text", "PARAMETER name | prompt",
// "SORT {table.field} [DESC]", "SELECTION formula"; other lines, or a file that is not text, add
// nothing). The report takes its connection, formulas, parameters, sort and record selection from
// the caller; printing or exporting writes what it was asked to print — those settings and the rows
// of its first table that the selection picks, read through the ADO.NET provider registered as
// System.Data.SqlClient — as text: to the given file on export, to the folder "Print" beside the
// report file on PrintToPrinter.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Drawing.Printing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Text.RegularExpressions;
using CrystalDecisions.Shared;

namespace CrystalDecisions.CrystalReports.Engine
{

	public class FieldDefinition
	{
		public string Name { get; set; } = "";
		public virtual string FormulaName => "{" + Name + "}";
		public FieldKind Kind { get; protected set; } = FieldKind.DatabaseField;
		public FieldValueType ValueType { get; set; } = FieldValueType.StringField;
	}

	public class DatabaseFieldDefinition : FieldDefinition
	{
		public string TableName { get; set; } = "";
		public override string FormulaName => "{" + TableName + "." + Name + "}";
	}

	public class FormulaFieldDefinition : FieldDefinition
	{
		public FormulaFieldDefinition() { Kind = FieldKind.FormulaField; }
		public override string FormulaName => "{@" + Name + "}";
		string text = "";
		/// <summary>The formula's text; it ends at a NUL, as the engine reads the C string the program may give (NTSSTAMPAFIRMA).</summary>
		public string Text { get => text; set => text = (value ?? "").Split('\0')[0]; }
	}

	public class ParameterFieldDefinition : FieldDefinition
	{
		public ParameterFieldDefinition() { Kind = FieldKind.ParameterField; }
		public override string FormulaName => "{?" + Name + "}";
		public string PromptText { get; set; } = "";
		public string EditMask { get; set; } = "";
		public ParameterFieldUsage2 ParameterFieldUsage2 { get; set; } = ParameterFieldUsage2.InUse;
		public ParameterValues DefaultValues { get; } = new ParameterValues();
		public object CurrentValue { get; set; }
	}

	public class DatabaseFieldDefinitions : List<DatabaseFieldDefinition>
	{
		readonly string table;
		public DatabaseFieldDefinitions(string table) { this.table = table; }
		/// <summary>A field by name (listed with or without its table); a field the definition did not list is taken as one of the table.</summary>
		public DatabaseFieldDefinition this[string name]
		{
			get
			{
			var f = this.FirstOrDefault(x => string.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase) || string.Equals(x.Name, table + "." + name, StringComparison.OrdinalIgnoreCase));
			if (f == null) { f = new DatabaseFieldDefinition { Name = name, TableName = table }; Add(f); }
			return f;
			}
		}
	}

	public class Table
	{
		public string Name { get; set; } = "";
		public TableLogOnInfo LogOnInfo { get; } = new TableLogOnInfo();
		public DatabaseFieldDefinitions Fields { get; }
		public Table(string name) { Name = name; Fields = new DatabaseFieldDefinitions(name); }
	}

	public class Tables : List<Table>
	{
		public Table this[string name] =>
			this.FirstOrDefault(t => string.Equals(t.Name, name, StringComparison.OrdinalIgnoreCase))
			?? throw new ArgumentException("Table " + name + " is not in the report.");
	}

	public class Database
	{
		public Tables Tables { get; } = new Tables();
	}

	/// <summary>A connection of the report: the server (or a whole connection string), the database and the login.</summary>
	public class ConnectionEntry
	{
		internal string Server = "", DatabaseName = "", User = "", Password = "";
		internal bool Integrated;
		public void SetConnection(string server, string database, bool integratedSecurity)
		{ Server = server ?? ""; DatabaseName = database ?? ""; Integrated = integratedSecurity; }
		public void SetLogon(string user, string password) { User = user ?? ""; Password = password ?? ""; }
	}

	public class DataSourceConnections : List<ConnectionEntry>
	{
		/// <summary>Reading a connection that is not there yet adds it, as the report always has the ones of its tables.</summary>
		public new ConnectionEntry this[int index]
		{
			get { while (Count <= index) Add(new ConnectionEntry()); return base[index]; }
		}
	}

	public class SortField
	{
		public SortFieldType SortType { get; set; } = SortFieldType.FieldSortField;
		public FieldDefinition Field { get; set; }
		public SortDirection SortDirection { get; set; } = SortDirection.AscendingOrder;
	}

	public class GroupOptions { public int Condition { get; set; } }
	public class Group
	{
		public FieldDefinition ConditionField { get; set; }
		public GroupOptions GroupOptions { get; } = new GroupOptions();
	}

	public class DataDefinition
	{
		public List<ParameterFieldDefinition> ParameterFields { get; } = new List<ParameterFieldDefinition>();
		public List<FormulaFieldDefinition> FormulaFields { get; } = new List<FormulaFieldDefinition>();
		public List<SortField> SortFields { get; } = new List<SortField>();
		public List<Group> Groups { get; } = new List<Group>();
		public string GroupSelectionFormula { get; set; } = "";
	}

	public class SectionFormat
	{
		public bool EnableSuppress { get; set; }
		public bool EnableNewPageBefore { get; set; }
		public bool EnableNewPageAfter { get; set; }
		public bool EnableKeepTogether { get; set; }
		public bool EnableSuppressIfBlank { get; set; }
		public bool EnableResetPageNumberAfter { get; set; }
		public bool EnablePrintAtBottomOfPage { get; set; }
		public bool EnableUnderlaySection { get; set; }
		public System.Drawing.Color BackgroundColor { get; set; } = System.Drawing.Color.White;
	}

	public class Section
	{
		public int Kind { get; set; }
		public SectionFormat SectionFormat { get; } = new SectionFormat();
	}

	public class ReportDefinition
	{
		/// <summary>The five areas of a report: header, page header, details, report footer, page footer.</summary>
		public List<Section> Sections { get; } = new List<Section>();
		public ReportDefinition() { foreach (int k in new[] { 1, 2, 3, 4, 5, 7, 8 }) Sections.Add(new Section { Kind = k }); }
	}

	public class SummaryInfo { public string ReportTitle { get; set; } = ""; }

	public class PrintOptions
	{
		public string PrinterName { get; set; } = "";
		public PaperOrientation PaperOrientation { get; set; }
		public int PrinterDuplex { get; set; }
		public int PaperSize { get; set; }
		public int PaperSource { get; set; }
	}

	public class FormatEngine
	{
		readonly ReportDocument rpt;
		internal FormatEngine(ReportDocument rpt) { this.rpt = rpt; }
		/// <summary>The pages of the text last printed (printed now if it never was), LinesPerPage lines a page.</summary>
		public int GetLastPageNumber(ReportPageRequestContext ctx) =>
			Math.Max(1, ((rpt.LastRendered ?? rpt.Render()).Split('\n').Length + ReportDocument.LinesPerPage - 1) / ReportDocument.LinesPerPage);
	}

	public class ReportDocument : IDisposable
	{
		public const int LinesPerPage = 60;
		string file = "";
		bool loaded;
		readonly List<string> links = new List<string>();
		public SummaryInfo SummaryInfo { get; } = new SummaryInfo();
		public Database Database { get; } = new Database();
		public DataSourceConnections DataSourceConnections { get; } = new DataSourceConnections();
		public List<ReportDocument> Subreports { get; } = new List<ReportDocument>();
		public DataDefinition DataDefinition { get; } = new DataDefinition();
		public ReportDefinition ReportDefinition { get; } = new ReportDefinition();
		public PrintOptions PrintOptions { get; } = new PrintOptions();
		public FormatEngine FormatEngine { get; }
		public string RecordSelectionFormula { get; set; } = "";
		public string Name { get; set; } = "";
		public string FileName => file;

		public ReportDocument() { FormatEngine = new FormatEngine(this); }

		public object Clone() => new ReportDocument();

		/// <summary>Reads the report's definition; the file must exist.</summary>
		public void Load(string filename, OpenReportMethod method = OpenReportMethod.OpenReportByDefault)
		{
			if (!File.Exists(filename)) throw new FileNotFoundException("Load report failed: " + filename, filename);
			file = filename; loaded = true;
			Name = Path.GetFileNameWithoutExtension(filename);
			var def = new Regex(@"^\s*(TABLE|LINK|FORMULA|PARAMETER|SORT|SELECTION)\s+(.*)$", RegexOptions.IgnoreCase);
			foreach (string line in File.ReadAllLines(filename, Encoding.UTF8))
			{
				Match m = def.Match(line);
				if (!m.Success) continue;
				string arg = m.Groups[2].Value.Trim();
				switch (m.Groups[1].Value.ToUpperInvariant())
				{
					case "TABLE":
						var parts = arg.Split(new[] { ' ' }, 2);
						var t = new Table(parts[0]);
						if (parts.Length > 1) foreach (string f in parts[1].Split(',')) if (f.Trim() != "") _ = t.Fields[f.Trim()];
						Database.Tables.Add(t);
						break;
					case "LINK":
						bool left = arg.StartsWith("LEFT ", StringComparison.OrdinalIgnoreCase);
						if (left) arg = arg.Substring(5).Trim();
						var link = arg.Split(new[] { ' ' }, 2);
						Database.Tables.Add(new Table(link[0]));
						links.Add((left ? "LEFT JOIN " : "JOIN ") + arg);
						break;
					case "FORMULA":
						int eq = arg.IndexOf('=');
						DataDefinition.FormulaFields.Add(new FormulaFieldDefinition { Name = (eq < 0 ? arg : arg.Substring(0, eq)).Trim(), Text = eq < 0 ? "" : arg.Substring(eq + 1).Trim() });
						break;
					case "PARAMETER":
						var p = arg.Split('|');
						DataDefinition.ParameterFields.Add(new ParameterFieldDefinition { Name = p[0].Trim(), PromptText = p.Length > 1 ? p[1].Trim() : "" });
						break;
					case "SORT":
						var s = arg.Split(' ');
						string tf = s[0].Trim('{', '}');
						int dot = tf.IndexOf('.');
						var field = dot < 0 ? null : Database.Tables[tf.Substring(0, dot)].Fields[tf.Substring(dot + 1)];
						DataDefinition.SortFields.Add(new SortField { Field = field, SortDirection = s.Length > 1 && s[1].ToUpperInvariant() == "DESC" ? SortDirection.DescendingOrder : SortDirection.AscendingOrder });
						break;
					case "SELECTION":
						RecordSelectionFormula = arg;
						break;
				}
			}
		}

		public ReportDocument OpenSubreport(string name) =>
			Subreports.FirstOrDefault(r => r.Name == name) ?? throw new ArgumentException("Subreport " + name + " is not in the report.");

		public void SetParameterValue(int index, object value) => DataDefinition.ParameterFields[index].CurrentValue = value;
		public void SetParameterValue(string name, object value) =>
			DataDefinition.ParameterFields.First(p => string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase)).CurrentValue = value;

		/// <summary>Writes the printed text to a file in the folder "Print" beside the report.</summary>
		public void PrintToPrinter(PrinterSettings printerSettings, PageSettings pageSettings, bool reformatReportPageSettings)
		{
			string folder = Path.Combine(Path.GetDirectoryName(Path.GetFullPath(file)), "Print");
			Directory.CreateDirectory(folder);
			string printer = printerSettings?.PrinterName ?? PrintOptions.PrinterName;
			string name = Name + "-" + DateTime.Now.ToString("yyyyMMdd-HHmmss-fff", CultureInfo.InvariantCulture) + ".txt";
			File.WriteAllText(Path.Combine(folder, name), "Printer: " + printer + Environment.NewLine + Render(), Encoding.UTF8);
		}

		/// <summary>Writes the printed text to the given file, whatever the format asked.</summary>
		public void ExportToDisk(ExportFormatType formatType, string fileName)
		{
			File.WriteAllText(fileName, "Export: " + formatType + Environment.NewLine + Render(), Encoding.UTF8);
		}

		/// <summary>The text of the print: the report, its selection, formulas, parameters, sort and the rows selected.</summary>
		public string Render()
		{
			if (!loaded) throw new InvalidOperationException("Load report failed.");
			var sb = new StringBuilder();
			sb.AppendLine("Report: " + SummaryInfo.ReportTitle + " (" + file + ")");
			sb.AppendLine("Selection: " + RecordSelectionFormula);
			if (DataDefinition.GroupSelectionFormula != "") sb.AppendLine("Group selection: " + DataDefinition.GroupSelectionFormula);
			foreach (var f in DataDefinition.FormulaFields) sb.AppendLine("Formula " + f.Name + " = " + f.Text);
			foreach (var p in DataDefinition.ParameterFields) sb.AppendLine("Parameter " + p.Name + " = " + Convert.ToString(p.CurrentValue, CultureInfo.CurrentCulture));
			foreach (var s in DataDefinition.SortFields.Where(x => x.Field != null))
				sb.AppendLine("Sort " + s.Field.FormulaName + (s.SortDirection == SortDirection.DescendingOrder ? " DESC" : ""));
			if (Database.Tables.Count > 0)
			{
				DataTable rows = ReadRows();
				sb.AppendLine("Rows of " + Database.Tables[0].Name + ": " + rows.Rows.Count);
				sb.AppendLine(string.Join(" | ", rows.Columns.Cast<DataColumn>().Select(c => c.ColumnName)));
				foreach (DataRow r in rows.Rows)
					sb.AppendLine(string.Join(" | ", r.ItemArray.Select(v => Convert.ToString(v, CultureInfo.CurrentCulture).Trim())));
			}
			LastRendered = sb.ToString();
			return LastRendered;
		}

		/// <summary>The text of the last print (Render), which the page count reads instead of printing again.</summary>
		internal string LastRendered { get; private set; }

		/// <summary>The rows of the first table, with the tables linked to it (its listed fields, else all), that the record selection picks, in the sort order.</summary>
		DataTable ReadRows()
		{
			Table t = Database.Tables[0];
			ConnectionEntry c = DataSourceConnections[0];
			DbProviderFactory f = DbProviderFactories.GetFactory("System.Data.SqlClient");
			var dt = new DataTable(t.Name);
			using (DbConnection conn = f.CreateConnection())
			{
				conn.ConnectionString = c.Server.Contains("=")
					? string.Join(";", c.Server.Split(';').Where(p => !p.Trim().StartsWith("Driver", StringComparison.OrdinalIgnoreCase)))
					: "Server=" + c.Server + ";Database=" + c.DatabaseName + ";uid=" + c.User + ";pwd=" + c.Password;
				conn.Open();
				using (DbCommand cmd = conn.CreateCommand())
				{
					string where = SelectionToSql(RecordSelectionFormula, cmd);
					string order = string.Join(", ", DataDefinition.SortFields
						.Where(s => s.Field is DatabaseFieldDefinition d && string.Equals(d.TableName, t.Name, StringComparison.OrdinalIgnoreCase))
						.Select(s => s.Field.Name + (s.SortDirection == SortDirection.DescendingOrder ? " DESC" : "")));
					string cols = t.Fields.Count == 0 ? "*" : string.Join(", ", t.Fields.Select(x => x.Name));
					// A table linked LEFT that nothing of the report names (the fields, the selection, the formulas, the sort,
					// another link) is left out of the query, as the engine leaves out a table the report does not use.
					string named = cols + " " + where + " " + string.Join(" ", DataDefinition.FormulaFields.Select(x => x.Text)) + " " + string.Join(" ", DataDefinition.SortFields.Where(s => s.Field != null).Select(s => s.Field.FormulaName));
					var used = links.Where(l => !l.StartsWith("LEFT JOIN ") || cols == "*" || Regex.IsMatch(named + " " + string.Join(" ", links.Where(o => o != l)), @"\b" + Regex.Escape(l.Substring(10).Split(' ')[0]) + @"\.", RegexOptions.IgnoreCase));
					cmd.CommandText = "SELECT " + cols + " FROM " + t.Name + string.Concat(used.Select(l => " " + l)) + (where == "" ? "" : " WHERE " + where) + (order == "" ? "" : " ORDER BY " + order);
					using (DbDataReader r = cmd.ExecuteReader()) dt.Load(r);
				}
			}
			return dt;
		}

		/// <summary>
		/// A record selection in the formula language as an SQL condition: {table.field} becomes the
		/// column, quoted texts, numbers and Date(y, m, d) become parameters, and/or/not and the
		/// comparisons stay; a range "x In a To b" becomes BETWEEN, a list "x In [a, b]" IN (a, b), and
		/// "x Like" takes its pattern's * and ? as % and _, IsNull(x) becomes "x is null".
		/// </summary>
		static string SelectionToSql(string formula, DbCommand cmd)
		{
			if (string.IsNullOrWhiteSpace(formula)) return "";
			formula = Regex.Replace(formula, @"\bIsNull\s*\(\s*(\{[^}]*\})\s*\)", "($1 is null)", RegexOptions.IgnoreCase);
			var tok = new Regex(@"\{[^}]*\}|""(?:[^""]|"""")*""|'(?:[^']|'')*'|Date\s*\(\s*\d+\s*,\s*\d+\s*,\s*\d+\s*\)|-?\d+(?:\.\d+)?|<>|<=|>=|[=<>()\[\],]|\b(?:and|or|not)\b|[^\s\[\],()=<>]+", RegexOptions.IgnoreCase);
			var sb = new StringBuilder();
			Match[] ms = tok.Matches(formula).Cast<Match>().ToArray();
			for (int i = 0; i < ms.Length; i++)
			{
				string s = ms[i].Value;
				object value = null;
				bool like = i > 0 && string.Equals(ms[i - 1].Value, "like", StringComparison.OrdinalIgnoreCase);
				if (s.StartsWith("{")) s = s.Trim('{', '}');
				else if (s.StartsWith("\"") || s.StartsWith("'"))
				{
					value = s.Substring(1, s.Length - 2).Replace(s.Substring(0, 1) + s.Substring(0, 1), s.Substring(0, 1));
					if (like) value = ((string)value).Replace('*', '%').Replace('?', '_');
				}
				else if (s.StartsWith("Date", StringComparison.OrdinalIgnoreCase))
				{
					var n = Regex.Matches(s, @"\d+").Cast<Match>().Select(x => int.Parse(x.Value)).ToArray();
					value = new DateTime(n[0], n[1], n[2]);
				}
				else if (char.IsDigit(s[0]) || s[0] == '-') value = decimal.Parse(s, CultureInfo.InvariantCulture);
				else if (string.Equals(s, "in", StringComparison.OrdinalIgnoreCase)) s = i + 1 < ms.Length && ms[i + 1].Value == "[" ? "IN" : "BETWEEN"; // a list or a range: x In a To b
				else if (string.Equals(s, "to", StringComparison.OrdinalIgnoreCase)) s = "AND";
				else if (s == "[" || s == "]") s = s == "[" ? "(" : ")";
				else if (!Regex.IsMatch(s, @"^(<>|<=|>=|[=<>(),]|and|or|not|like|is|null)$", RegexOptions.IgnoreCase))
					throw new NotSupportedException("Record selection not understood: " + formula);
				if (value != null)
				{
					DbParameter p = cmd.CreateParameter();
					p.ParameterName = "@p" + cmd.Parameters.Count;
					p.Value = value;
					cmd.Parameters.Add(p);
					s = p.ParameterName;
				}
				sb.Append(s).Append(' ');
			}
			return sb.ToString().Trim();
		}

		public void Close() { }
		public void Dispose() { }
	}
}
