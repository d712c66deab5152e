// The .xlsx file (Office Open XML spreadsheet) of the Excel stand-in: sheets, cell values
// (numbers, text, booleans), formulas, column widths and the page header.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Text;
using System.Xml.Linq;

namespace Microsoft.Office.Interop.Excel
{
	internal static class Xlsx
	{
		static readonly XNamespace S = "http://schemas.openxmlformats.org/spreadsheetml/2006/main";
		static readonly XNamespace R = "http://schemas.openxmlformats.org/officeDocument/2006/relationships";
		static readonly XNamespace P = "http://schemas.openxmlformats.org/package/2006/relationships";

		static XDocument Parte(ZipArchive z, string nome)
		{
			ZipArchiveEntry e = z.GetEntry(nome);
			if (e == null) return null;
			using (Stream s = e.Open()) return XDocument.Load(s);
		}

		public static void Leggi(Workbook wb, Stream file)
		{
			file.Position = 0;
			using (var z = new ZipArchive(file, ZipArchiveMode.Read, true))
			{
				XDocument book = Parte(z, "xl/workbook.xml") ?? throw new InvalidDataException("no xl/workbook.xml");
				XDocument rels = Parte(z, "xl/_rels/workbook.xml.rels");
				var target = rels == null ? new Dictionary<string, string>() : rels.Root.Elements(P + "Relationship").ToDictionary(x => (string)x.Attribute("Id"), x => (string)x.Attribute("Target"));
				var shared = new List<string>();
				XDocument sst = Parte(z, "xl/sharedStrings.xml");
				if (sst != null) foreach (XElement si in sst.Root.Elements(S + "si")) shared.Add(string.Concat(si.Descendants(S + "t").Select(t => t.Value)));
				foreach (XElement sh in book.Root.Element(S + "sheets").Elements(S + "sheet"))
				{
					var ws = new Worksheet(wb, (string)sh.Attribute("name"));
					string t = target[(string)sh.Attribute(R + "id")];
					t = t.StartsWith("/") ? t.Substring(1) : "xl/" + t;
					XDocument doc = Parte(z, t) ?? throw new InvalidDataException("no " + t);
					foreach (XElement col in doc.Root.Elements(S + "cols").Elements(S + "col"))
					{
						double w = (string)col.Attribute("hidden") == "1" ? 0 : double.Parse((string)col.Attribute("width") ?? "8.43", CultureInfo.InvariantCulture);
						for (int c = (int)col.Attribute("min"); c <= (int)col.Attribute("max"); c++) ws.widths[c] = w;
					}
					foreach (XElement c in doc.Root.Elements(S + "sheetData").Elements(S + "row").Elements(S + "c"))
					{
						Range at = ws.Riferimento((string)c.Attribute("r"));
						string tipo = (string)c.Attribute("t") ?? "n", v = (string)c.Element(S + "v");
						var x = new Cella { Formula = (string)c.Element(S + "f") };
						switch (tipo)
						{
							case "s": x.Value = shared[int.Parse(v)]; break;
							case "inlineStr": x.Value = string.Concat(c.Element(S + "is").Descendants(S + "t").Select(e => e.Value)); break;
							case "str": case "e": x.Value = v; break;
							case "b": x.Value = v == "1"; break;
							default: x.Value = v == null ? null : (object)double.Parse(v, CultureInfo.InvariantCulture); break;
						}
						if (x.Value != null || x.Formula != null) ws.cells[Worksheet.Chiave(at.r1, at.c1)] = x;
					}
					string h = (string)doc.Root.Element(S + "headerFooter")?.Element(S + "oddHeader");
					if (h != null) Intestazione(h, ws.PageSetup);
					wb.sheets.Add(ws);
				}
			}
		}

		/// <summary>"&amp;Lleft&amp;Ccenter&amp;Rright" into the three parts of the header.</summary>
		static void Intestazione(string h, PageSetup ps)
		{
			string cur = "C"; var parti = new Dictionary<string, StringBuilder> { { "L", new StringBuilder() }, { "C", new StringBuilder() }, { "R", new StringBuilder() } };
			for (int i = 0; i < h.Length; i++)
			{
				if (h[i] == '&' && i + 1 < h.Length && "LCR".IndexOf(h[i + 1]) >= 0) { cur = h[i + 1].ToString(); i++; }
				else parti[cur].Append(h[i]);
			}
			ps.LeftHeader = parti["L"].ToString(); ps.CenterHeader = parti["C"].ToString(); ps.RightHeader = parti["R"].ToString();
		}

		static void Scrivi(ZipArchive z, string nome, XDocument doc)
		{
			using (Stream s = z.CreateEntry(nome).Open()) doc.Save(s);
		}

		public static void Scrivi(Workbook wb, Stream file)
		{
			using (var z = new ZipArchive(file, ZipArchiveMode.Create, true))
			{
				XNamespace ct = "http://schemas.openxmlformats.org/package/2006/content-types";
				var types = new XElement(ct + "Types",
					new XElement(ct + "Default", new XAttribute("Extension", "rels"), new XAttribute("ContentType", "application/vnd.openxmlformats-package.relationships+xml")),
					new XElement(ct + "Default", new XAttribute("Extension", "xml"), new XAttribute("ContentType", "application/xml")),
					new XElement(ct + "Override", new XAttribute("PartName", "/xl/workbook.xml"), new XAttribute("ContentType", "application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml")),
					new XElement(ct + "Override", new XAttribute("PartName", "/xl/styles.xml"), new XAttribute("ContentType", "application/vnd.openxmlformats-officedocument.spreadsheetml.styles+xml")));
				for (int i = 1; i <= wb.sheets.Count; i++)
					types.Add(new XElement(ct + "Override", new XAttribute("PartName", "/xl/worksheets/sheet" + i + ".xml"), new XAttribute("ContentType", "application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml")));
				Scrivi(z, "[Content_Types].xml", new XDocument(types));
				Scrivi(z, "_rels/.rels", new XDocument(new XElement(P + "Relationships",
					new XElement(P + "Relationship", new XAttribute("Id", "rId1"), new XAttribute("Type", "http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"), new XAttribute("Target", "xl/workbook.xml")))));
				var rels = new XElement(P + "Relationships");
				var sheets = new XElement(S + "sheets");
				for (int i = 1; i <= wb.sheets.Count; i++)
				{
					rels.Add(new XElement(P + "Relationship", new XAttribute("Id", "rId" + i), new XAttribute("Type", "http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet"), new XAttribute("Target", "worksheets/sheet" + i + ".xml")));
					sheets.Add(new XElement(S + "sheet", new XAttribute("name", wb.sheets[i - 1].Name), new XAttribute("sheetId", i), new XAttribute(R + "id", "rId" + i)));
				}
				rels.Add(new XElement(P + "Relationship", new XAttribute("Id", "rIdS"), new XAttribute("Type", "http://schemas.openxmlformats.org/officeDocument/2006/relationships/styles"), new XAttribute("Target", "styles.xml")));
				Scrivi(z, "xl/_rels/workbook.xml.rels", new XDocument(rels));
				Scrivi(z, "xl/workbook.xml", new XDocument(new XElement(S + "workbook", new XAttribute(XNamespace.Xmlns + "r", R), sheets,
					new XElement(S + "calcPr", new XAttribute("fullCalcOnLoad", "1")))));
				Scrivi(z, "xl/styles.xml", new XDocument(new XElement(S + "styleSheet",
					new XElement(S + "fonts", new XAttribute("count", 1), new XElement(S + "font")),
					new XElement(S + "fills", new XAttribute("count", 1), new XElement(S + "fill")),
					new XElement(S + "borders", new XAttribute("count", 1), new XElement(S + "border")),
					new XElement(S + "cellXfs", new XAttribute("count", 1), new XElement(S + "xf")))));
				for (int i = 1; i <= wb.sheets.Count; i++) Scrivi(z, "xl/worksheets/sheet" + i + ".xml", new XDocument(Foglio(wb.sheets[i - 1])));
			}
		}

		static XElement Foglio(Worksheet ws)
		{
			var root = new XElement(S + "worksheet", new XAttribute(XNamespace.Xmlns + "r", R));
			if (ws.widths.Count > 0)
				root.Add(new XElement(S + "cols", ws.widths.OrderBy(k => k.Key).Select(k => new XElement(S + "col", new XAttribute("min", k.Key), new XAttribute("max", k.Key),
					new XAttribute("width", (k.Value == 0 ? 8.43 : k.Value).ToString(CultureInfo.InvariantCulture)), new XAttribute("customWidth", "1"), k.Value == 0 ? new XAttribute("hidden", "1") : null))));
			var data = new XElement(S + "sheetData");
			foreach (var riga in ws.cells.GroupBy(k => (int)(k.Key / (Worksheet.MaxCol + 1))).OrderBy(g => g.Key))
			{
				var row = new XElement(S + "row", new XAttribute("r", riga.Key));
				foreach (var kv in riga.OrderBy(k => k.Key))
				{
					int c = (int)(kv.Key % (Worksheet.MaxCol + 1));
					var el = new XElement(S + "c", new XAttribute("r", Worksheet.LettereColonna(c) + riga.Key));
					object v = kv.Value.Value;
					if (kv.Value.Formula != null) el.Add(new XElement(S + "f", kv.Value.Formula));
					if (v is string) { el.Add(new XAttribute("t", kv.Value.Formula != null ? "str" : "inlineStr")); el.Add(kv.Value.Formula != null ? new XElement(S + "v", v) : new XElement(S + "is", new XElement(S + "t", new XAttribute(XNamespace.Xml + "space", "preserve"), v))); }
					else if (v is bool) { el.Add(new XAttribute("t", "b")); el.Add(new XElement(S + "v", (bool)v ? "1" : "0")); }
					else if (v is DateTime) el.Add(new XElement(S + "v", ((DateTime)v).ToOADate().ToString("R", CultureInfo.InvariantCulture)));
					else if (v != null) el.Add(new XElement(S + "v", Convert.ToDouble(v, CultureInfo.InvariantCulture).ToString("R", CultureInfo.InvariantCulture)));
					row.Add(el);
				}
				data.Add(row);
			}
			root.Add(data);
			PageSetup ps = ws.PageSetup;
			if (ps.LeftHeader + ps.CenterHeader + ps.RightHeader != "")
				root.Add(new XElement(S + "headerFooter", new XElement(S + "oddHeader", (ps.LeftHeader != "" ? "&L" + ps.LeftHeader : "") + (ps.CenterHeader != "" ? "&C" + ps.CenterHeader : "") + (ps.RightHeader != "" ? "&R" + ps.RightHeader : ""))));
			return root;
		}
	}
}
