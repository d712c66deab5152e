// Stand-in for Microsoft Word automation (Microsoft.Office.Interop.Word), no COM: an Application
// opens documents (.docx/.dotx and .odt/.ott packages, plain text) into memory as their
// paragraphs of text, and SaveAs writes them as PDF (the text, page after page), .docx or text;
// PrintOut to a file writes PostScript.
// It reads and writes the Office Open XML formats of Word 2007, so its Version is "12.0". Only the
// members that the program calls; layout, fonts and pictures are not kept.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using System.Xml.Linq;

namespace Microsoft.Office.Interop.Word
{
	public enum WdSaveFormat { wdFormatDocument = 0, wdFormatText = 2, wdFormatXMLDocument = 12, wdFormatDocumentDefault = 16, wdFormatPDF = 17 }
	public enum WdWindowState { wdWindowStateNormal = 0, wdWindowStateMaximize = 1, wdWindowStateMinimize = 2 }

	public class Application
	{
		internal readonly List<Document> docs = new List<Document>();

		public string Version { get { return "12.0"; } }
		public bool Visible { get; set; }
		public WdWindowState WindowState { get; set; }
		public Documents Documents { get { return new Documents(this); } }
		public Document ActiveDocument { get { return docs.LastOrDefault() ?? throw Errore("No document is open."); } }

		/// <summary>The printer Word prints to (WordBasic FilePrintSetup sets it).</summary>
		public string ActivePrinter { get; set; } = "";
		public object WordBasic { get { return new WordBasic(this); } }

		public void ScreenRefresh() { }

		/// <summary>
		/// Prints the active document. Printed to a file (PrintToFile, OutputFileName) it is
		/// written as PostScript, its text page after page; Append adds it to the file.
		/// </summary>
		public void PrintOut(object Background = null, object Append = null, object Range = null, object OutputFileName = null, object From = null, object To = null,
			object Item = null, object Copies = null, object Pages = null, object PageType = null, object PrintToFile = null, object Collate = null, object FileName = null)
		{
			Document d = ActiveDocument;
			if (!(PrintToFile is bool && (bool)PrintToFile) || string.IsNullOrEmpty(Convert.ToString(OutputFileName)))
				throw Errore("Printing to printer '" + ActivePrinter + "' is not available: print to a file.");
			string path = Path.GetFullPath(Convert.ToString(OutputFileName));
			byte[] ps = Pdf.PostScript(d.paragrafi, Copies == null ? 1 : Convert.ToInt32(Copies));
			using (var fs = new FileStream(path, Append is bool && (bool)Append ? FileMode.Append : FileMode.Create)) fs.Write(ps, 0, ps.Length);
		}

		public void Quit(object SaveChanges = null, object OriginalFormat = null, object RouteDocument = null)
		{
			docs.Clear();
		}

		internal static COMException Errore(string msg) { return new COMException(msg, unchecked((int)0x800A1066)); }
	}

	public class ApplicationClass : Application { }

	/// <summary>The WordBasic commands called: FilePrintSetup chooses the printer.</summary>
	public class WordBasic
	{
		readonly Application app;
		internal WordBasic(Application a) { app = a; }
		public void FilePrintSetup(object Printer = null, object DoNotSetAsSysDefault = null)
		{
			app.ActivePrinter = Convert.ToString(Printer);
		}
	}

	public class Documents
	{
		readonly Application app;
		internal Documents(Application a) { app = a; }

		public Document Open(object FileName, object ConfirmConversions = null, object ReadOnly = null, object AddToRecentFiles = null,
			object PasswordDocument = null, object PasswordTemplate = null, object Revert = null, object WritePasswordDocument = null,
			object WritePasswordTemplate = null, object Format = null)
		{
			string path = Path.GetFullPath(Convert.ToString(FileName));
			if (!File.Exists(path)) throw Application.Errore("This file could not be found. (" + FileName + ")");
			var d = new Document(app, path, Leggi(path));
			app.docs.Add(d);
			return d;
		}

		static List<string> Leggi(string path)
		{
			string ext = Path.GetExtension(path).ToLowerInvariant();
			if (ext == ".docx" || ext == ".dotx" || ext == ".docm")
				return Paragrafi(Parte(path, "word/document.xml"), "http://schemas.openxmlformats.org/wordprocessingml/2006/main", "p", "t", "tab", "br", null);
			if (ext == ".odt" || ext == ".ott")
				return Paragrafi(Parte(path, "content.xml"), "urn:oasis:names:tc:opendocument:xmlns:text:1.0", "p|h", null, "tab", "line-break", "s");
			if (ext == ".txt" || ext == ".csv")
				return File.ReadAllLines(path).ToList();
			throw Application.Errore("The file format of '" + Path.GetFileName(path) + "' is not one this Word can open.");
		}

		static XDocument Parte(string path, string nome)
		{
			using (ZipArchive z = ZipFile.OpenRead(path))
			{
				ZipArchiveEntry e = z.GetEntry(nome) ?? throw Application.Errore("'" + Path.GetFileName(path) + "' has no " + nome + ".");
				using (Stream s = e.Open()) return XDocument.Load(s, LoadOptions.PreserveWhitespace);
			}
		}

		/// <summary>The text of each paragraph element, in document order.</summary>
		static List<string> Paragrafi(XDocument doc, XNamespace ns, string par, string testo, string tab, string br, string spazi)
		{
			var nomi = par.Split('|');
			var l = new List<string>();
			foreach (XElement p in doc.Descendants().Where(e => e.Name.Namespace == ns && nomi.Contains(e.Name.LocalName)))
			{
				if (p.Ancestors().Any(a => a.Name.Namespace == ns && nomi.Contains(a.Name.LocalName))) continue;
				var sb = new StringBuilder();
				foreach (XNode n in p.DescendantNodes())
				{
					var e = n as XElement;
					if (e != null && e.Name.Namespace == ns)
					{
						if (e.Name.LocalName == tab) sb.Append('\t');
						else if (e.Name.LocalName == br) sb.Append('\n');
						else if (spazi != null && e.Name.LocalName == spazi) sb.Append(' ', (int?)e.Attribute(ns + "c") ?? 1);
					}
					var t = n as XText;
					if (t != null && t.Parent.Name.Namespace == ns && (testo == null || t.Parent.Name.LocalName == testo)) sb.Append(t.Value);
				}
				l.Add(sb.ToString());
			}
			return l;
		}
	}

	public class Document
	{
		readonly Application app;
		internal readonly List<string> paragrafi;

		internal Document(Application a, string path, List<string> p) { app = a; FullName = path; paragrafi = p; }

		public string FullName { get; private set; }

		public void SaveAs(object FileName, object FileFormat = null)
		{
			string path = Path.GetFullPath(Convert.ToString(FileName));
			int f = FileFormat == null ? (int)WdSaveFormat.wdFormatDocumentDefault : Convert.ToInt32(FileFormat);
			switch (f)
			{
				case (int)WdSaveFormat.wdFormatPDF: File.WriteAllBytes(path, Pdf.Scrivi(paragrafi)); break;
				case (int)WdSaveFormat.wdFormatText: File.WriteAllLines(path, paragrafi); break;
				case (int)WdSaveFormat.wdFormatXMLDocument: case (int)WdSaveFormat.wdFormatDocumentDefault: Docx(path); break;
				default: throw Application.Errore("Save format " + f + " is not one this Word writes.");
			}
			FullName = path;
		}

		public void Close(object SaveChanges = null, object OriginalFormat = null, object RouteDocument = null)
		{
			app.docs.Remove(this);
		}

		void Docx(string path)
		{
			XNamespace w = "http://schemas.openxmlformats.org/wordprocessingml/2006/main";
			XNamespace ct = "http://schemas.openxmlformats.org/package/2006/content-types";
			XNamespace r = "http://schemas.openxmlformats.org/package/2006/relationships";
			if (File.Exists(path)) File.Delete(path);
			using (ZipArchive z = ZipFile.Open(path, ZipArchiveMode.Create))
			{
				Action<string, XDocument> parte = (n, d) => { using (Stream s = z.CreateEntry(n).Open()) d.Save(s); };
				parte("[Content_Types].xml", new XDocument(new XElement(ct + "Types",
					new XElement(ct + "Default", new XAttribute("Extension", "rels"), new XAttribute("ContentType", "application/vnd.openxmlformats-package.relationships+xml")),
					new XElement(ct + "Default", new XAttribute("Extension", "xml"), new XAttribute("ContentType", "application/xml")),
					new XElement(ct + "Override", new XAttribute("PartName", "/word/document.xml"), new XAttribute("ContentType", "application/vnd.openxmlformats-officedocument.wordprocessingml.document.main+xml")))));
				parte("_rels/.rels", new XDocument(new XElement(r + "Relationships", new XElement(r + "Relationship", new XAttribute("Id", "rId1"),
					new XAttribute("Type", "http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"), new XAttribute("Target", "word/document.xml")))));
				parte("word/document.xml", new XDocument(new XElement(w + "document", new XElement(w + "body",
					paragrafi.Select(p => new XElement(w + "p", new XElement(w + "r", p.Split('\n').SelectMany((riga, i) => new object[] { i > 0 ? new XElement(w + "br") : null, new XElement(w + "t", new XAttribute(XNamespace.Xml + "space", "preserve"), riga) }))))))));
			}
		}
	}

	/// <summary>A PDF (or PostScript) of text: A4 pages, Helvetica 11 pt, lines wrapped at the page width.</summary>
	internal static class Pdf
	{
		const double Largh = 595, Alt = 842, Margine = 56, Corpo = 11, Interlinea = 14;

		static List<List<string>> Pagine(List<string> paragrafi)
		{
			int maxCar = (int)((Largh - 2 * Margine) / (Corpo * 0.5));
			var righe = new List<string>();
			foreach (string p in paragrafi)
				foreach (string riga in p.Replace("\t", "    ").Split('\n'))
				{
					string resto = riga;
					while (resto.Length > maxCar)
					{
						int n = resto.LastIndexOf(' ', maxCar);
						if (n <= 0) n = maxCar;
						righe.Add(resto.Substring(0, n));
						resto = resto.Substring(n).TrimStart();
					}
					righe.Add(resto);
				}
			int perPagina = (int)((Alt - 2 * Margine) / Interlinea);
			var pagine = new List<List<string>>();
			for (int i = 0; i < righe.Count || pagine.Count == 0; i += perPagina) pagine.Add(righe.Skip(i).Take(perPagina).ToList());
			return pagine;
		}

		static string Testo(string riga) { return "(" + riga.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)") + ")"; }

		/// <summary>The same pages as PostScript (Latin-1 text), nCopie copies.</summary>
		public static byte[] PostScript(List<string> paragrafi, int nCopie)
		{
			var pagine = Pagine(paragrafi);
			var sb = new StringBuilder("%!PS-Adobe-3.0\n%%Pages: " + pagine.Count + "\n%%EndComments\n/F /Helvetica findfont dup length dict begin {def} forall /Encoding ISOLatin1Encoding def currentdict end definefont pop\n");
			int n = 0;
			foreach (var pagina in pagine)
			{
				sb.Append("%%Page: " + (++n) + " " + n + "\n/F findfont " + Corpo + " scalefont setfont\n");
				double y = Alt - Margine;
				foreach (string riga in pagina) { sb.Append(Margine + " " + y.ToString(CultureInfo.InvariantCulture) + " moveto " + Testo(riga) + " show\n"); y -= Interlinea; }
				sb.Append("/#copies " + Math.Max(1, nCopie) + " def showpage\n");
			}
			sb.Append("%%EOF\n");
			return Encoding.GetEncoding(28591).GetBytes(sb.ToString());
		}

		public static byte[] Scrivi(List<string> paragrafi)
		{
			var pagine = Pagine(paragrafi);
			Encoding ansi = Encoding.GetEncoding(1252);
			var ms = new MemoryStream();
			var off = new List<long>();
			Action<string> scrivi = s => { byte[] b = ansi.GetBytes(s); ms.Write(b, 0, b.Length); };
			Action<int, string> oggetto = (n, corpo) => { off.Add(ms.Position); scrivi(n + " 0 obj\n" + corpo + "\nendobj\n"); };
			scrivi("%PDF-1.4\n");
			int nPag = pagine.Count;
			oggetto(1, "<< /Type /Catalog /Pages 2 0 R >>");
			oggetto(2, "<< /Type /Pages /Count " + nPag + " /Kids [" + string.Join(" ", Enumerable.Range(0, nPag).Select(i => (4 + 2 * i) + " 0 R")) + "] >>");
			oggetto(3, "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>");
			for (int i = 0; i < nPag; i++)
			{
				var sb = new StringBuilder("BT /F1 " + Corpo + " Tf " + Interlinea + " TL " + Margine + " " + (Alt - Margine).ToString(CultureInfo.InvariantCulture) + " Td\n");
				foreach (string riga in pagine[i]) sb.Append(Testo(riga)).Append(" Tj T*\n");
				sb.Append("ET");
				string stream = sb.ToString();
				oggetto(4 + 2 * i, "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " + Largh + " " + Alt + "] /Resources << /Font << /F1 3 0 R >> >> /Contents " + (5 + 2 * i) + " 0 R >>");
				oggetto(5 + 2 * i, "<< /Length " + ansi.GetByteCount(stream) + " >>\nstream\n" + stream + "\nendstream");
			}
			long xref = ms.Position;
			var x = new StringBuilder("xref\n0 " + (off.Count + 1) + "\n0000000000 65535 f \n");
			foreach (long o in off) x.Append(o.ToString("0000000000")).Append(" 00000 n \n");
			x.Append("trailer\n<< /Size " + (off.Count + 1) + " /Root 1 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
			scrivi(x.ToString());
			return ms.ToArray();
		}
	}
}
