// Stand-in for CrystalDecisions.Windows.Forms (the Crystal Reports .NET viewer), as CRPE_NET (039)
// shows its preview: a control with a tool strip (first, last, previous, next page) and a page view
// that shows the report's printed text, one page at a time. No layout rendering.
using System;
using System.Drawing;
using System.Windows.Forms;
using CrystalDecisions.CrystalReports.Engine;

namespace CrystalDecisions.Windows.Forms
{
	public enum ToolPanelViewType { None = 0, GroupTree = 1, ParameterPanel = 2 }

	/// <summary>The page area of the viewer: a tab control whose only page holds the text.</summary>
	public class PageView : Control
	{
		internal readonly TextBox Text_ = new TextBox { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, WordWrap = false, Dock = DockStyle.Fill, Font = new Font(FontFamily.GenericMonospace, 9f) };
		public PageView()
		{
			var tab = new TabControl { Dock = DockStyle.Fill };
			var page = new TabPage("Report");
			page.Controls.Add(Text_);
			tab.TabPages.Add(page);
			Controls.Add(tab);
		}
	}

	public class CrystalReportViewer : UserControl
	{
		readonly ToolStrip bar = new ToolStrip { Dock = DockStyle.Top };
		readonly PageView view = new PageView { Dock = DockStyle.Fill };
		string[] pages = new string[0];
		int page;
		object source;

		public CrystalReportViewer()
		{
			foreach (var b in new[] { ("|<", -2), ("<", -1), (">", 1), (">|", 2) })
			{
				var item = new ToolStripButton(b.Item1);
				int step = b.Item2;
				item.Click += (s, e) => ShowPage(step == -2 ? 0 : step == 2 ? pages.Length - 1 : page + step);
				bar.Items.Add(item);
			}
			Controls.Add(view);
			Controls.Add(bar);
		}

		public bool ShowLogo { get; set; }
		public bool ShowGroupTreeButton { get; set; }
		public bool ShowExportButton { get; set; }
		public bool ShowCloseButton { get; set; }
		public bool ShowPrintButton { get; set; }
		public bool ShowCopyButton { get; set; }
		public bool ShowParameterPanelButton { get; set; }
		public bool ShowRefreshButton { get; set; }
		public ToolPanelViewType ToolPanelView { get; set; }
		public bool EnableRefresh { get; set; }
		public bool EnableDrillDown { get; set; }
		public int ActiveViewIndex { get; set; }
		public int ZoomLevel { get; private set; } = 100;

		/// <summary>The report shown; setting it shows its first page.</summary>
		public object ReportSource
		{
			get => source;
			set { source = value; RefreshReport(); }
		}

		public void Zoom(int zoomLevel) => ZoomLevel = zoomLevel;

		/// <summary>Prints the report again to text and shows its first page.</summary>
		public void RefreshReport()
		{
			string text = source is ReportDocument r ? r.Render() : "";
			var lines = text.Replace("\r", "").Split('\n');
			int n = Math.Max(1, (lines.Length + ReportDocument.LinesPerPage - 1) / ReportDocument.LinesPerPage);
			pages = new string[n];
			for (int i = 0; i < n; i++)
				pages[i] = string.Join(Environment.NewLine, lines, i * ReportDocument.LinesPerPage, Math.Min(ReportDocument.LinesPerPage, lines.Length - i * ReportDocument.LinesPerPage));
			ShowPage(0);
		}

		public void ShowPage(int index)
		{
			if (pages.Length == 0) return;
			page = Math.Max(0, Math.Min(pages.Length - 1, index));
			view.Text_.Text = pages[page];
		}

		/// <summary>The text of the page shown.</summary>
		public string PageText => view.Text_.Text;
	}
}
