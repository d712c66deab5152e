// Stand-in for CrystalDecisions.Shared (the Crystal Reports .NET engine's shared types): the
// enumerations, connection and parameter value types that CRPE_NET (039) names. Only those members.
using System;

namespace CrystalDecisions.Shared
{
	public enum OpenReportMethod { OpenReportByDefault = 0, OpenReportByTempCopy = 1 }
	public enum ExportFormatType
	{
		NoFormat = 0, CrystalReport = 1, RichText = 2, WordForWindows = 3, Excel = 4, PortableDocFormat = 5,
		HTML32 = 6, HTML40 = 7, ExcelRecord = 8, Text = 9, CharacterSeparatedValues = 10, TabSeperatedText = 11,
		EditableRTF = 12, Xml = 13, RPTR = 14, ExcelWorkbook = 15
	}
	public enum FieldKind { DatabaseField = 1, FormulaField = 2, SummaryField = 3, SpecialVarField = 4, GroupNameField = 5, ParameterField = 6, RunningTotalField = 7, SQLExpressionField = 8 }
	public enum SortFieldType { RecordSortField = 0, GroupSortField = 1, FieldSortField = 0 }
	public enum SortDirection { AscendingOrder = 1, DescendingOrder = 0, NoSortOrder = 2, OriginalOrder = 3 }
	[Flags] public enum ParameterFieldUsage2 { NotInUse = 0, InUse = 1, IsLinked = 2, ShowOnPanel = 4, EditableOnPanel = 8, DataFetching = 16, Unknown = 32 }
	public enum FieldValueType { NumberField = 7, CurrencyField = 8, BooleanField = 9, DateField = 10, TimeField = 11, StringField = 12, DateTimeField = 15, UnknownField = 255 }
	public enum PaperOrientation { DefaultPaperOrientation = 0, Portrait = 1, Landscape = 2 }

	/// <summary>Where a report's tables are read: server, database and login.</summary>
	public class ConnectionInfo
	{
		public string ServerName { get; set; } = "";
		public string DatabaseName { get; set; } = "";
		public string UserID { get; set; } = "";
		public string Password { get; set; } = "";
		public bool IntegratedSecurity { get; set; }
	}

	public class TableLogOnInfo
	{
		public ConnectionInfo ConnectionInfo { get; set; } = new ConnectionInfo();
	}

	public abstract class ParameterValue
	{
		public string Description { get; set; }
	}

	public class ParameterDiscreteValue : ParameterValue
	{
		public object Value { get; set; }
	}

	public class ParameterValues : System.Collections.Generic.List<ParameterValue> { }

	public class ReportPageRequestContext { }
}
