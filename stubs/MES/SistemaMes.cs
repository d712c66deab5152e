// Stand-in for the shop-floor system (MES) that the sales documents read when the company's key holds the MES module:
// the articles whose work it handles, and what it recorded of the work on a work-centre row of a document (type, year,
// series, number, row, work row): each event its kind (ME/MS machine run/setup, UE/US man run/setup), date and time, day
// and shift, machine, the MES's own operator code, quantity made and time (base 100), with the running totals of the row.
// It keeps them in files of its folder (Cartella): Articoli.txt (company;article a line) and Eventi.xml. Registra* write
// them, as the shop floor would.
using System;
using System.Data;
using System.IO;
using System.Linq;

namespace MES
{
	public static class SistemaMes
	{
		/// <summary>The folder where the MES keeps what it records.</summary>
		public static string Cartella = Path.Combine(Path.GetTempPath(), "sytavan", "mes");

		private static string FileArticoli { get { return Path.Combine(Cartella, "Articoli.txt"); } }
		private static string FileEventi { get { return Path.Combine(Cartella, "Eventi.xml"); } }

		/// <summary>Whether the MES handles the work of article strCodart of company strDitta.</summary>
		public static bool ArticoloGestito(string strDitta, string strCodart)
		{
			if (!File.Exists(FileArticoli)) return false;
			string strRiga = strDitta.Trim() + ";" + strCodart.Trim();
			return File.ReadAllLines(FileArticoli).Any(r => string.Equals(r.Trim(), strRiga, StringComparison.OrdinalIgnoreCase));
		}

		/// <summary>The MES handles article strCodart of company strDitta from now on.</summary>
		public static void RegistraArticolo(string strDitta, string strCodart)
		{
			Directory.CreateDirectory(Cartella);
			if (!ArticoloGestito(strDitta, strCodart)) File.AppendAllLines(FileArticoli, new[] { strDitta.Trim() + ";" + strCodart.Trim() });
		}

		private static DataTable Eventi()
		{
			DataTable dtt = new DataTable("EVENTI");
			foreach (string s in new[] { "ditta", "tipork", "serie", "tipo", "day", "shiftdescription", "codmacc", "codcopemes" }) dtt.Columns.Add(s, typeof(string));
			foreach (string s in new[] { "anno", "numdoc", "riga", "rigaa" }) dtt.Columns.Add(s, typeof(int));
			foreach (string s in new[] { "eventdate", "shiftstarttime", "shiftendtime" }) dtt.Columns.Add(s, typeof(DateTime));
			foreach (string s in new[] { "qta", "tempo" }) dtt.Columns.Add(s, typeof(decimal));
			if (File.Exists(FileEventi)) dtt.ReadXml(FileEventi);
			return dtt;
		}

		/// <summary>An event of the work on a row, as the shop floor records it (its day and shift those of dtEvento's date, 6-14, 14-22, 22-6).</summary>
		public static void RegistraAvanzamento(string strDitta, string strTipork, int nAnno, string strSerie, int lNumdoc, int lRiga, int lRigaa,
			string strTipo, DateTime dtEvento, string strCodmacc, string strCodcopemes, decimal dQta, decimal dTempo)
		{
			Directory.CreateDirectory(Cartella);
			DataTable dtt = Eventi();
			int nTurno = dtEvento.Hour >= 6 && dtEvento.Hour < 14 ? 1 : dtEvento.Hour >= 14 && dtEvento.Hour < 22 ? 2 : 3;
			DateTime dtInizio = dtEvento.Date.AddHours(nTurno == 1 ? 6 : nTurno == 2 ? 14 : (dtEvento.Hour < 6 ? -2 : 22));
			dtt.Rows.Add(strDitta, strTipork, strSerie, strTipo, dtInizio.ToString("dd/MM/yyyy"), "Turno " + nTurno, strCodmacc, strCodcopemes,
				nAnno, lNumdoc, lRiga, lRigaa, dtEvento, dtInizio, dtInizio.AddHours(8), dQta, dTempo);
			dtt.WriteXml(FileEventi, XmlWriteMode.WriteSchema);
		}

		/// <summary>
		/// What the MES recorded of the work on a document's row (work row lRigaa; 0 all), in order of time: the columns of the
		/// program's detail (table LAVCENTD: lcd_rigad, lcd_tipo, lcd_eventdate, lcd_day, lcd_shiftdescription, lcd_shiftstarttime,
		/// lcd_shiftendtime, lcd_codmacc, lcd_codcopemes, lcd_qta, lcd_totqta, lcd_tempo, lcd_tottempo).
		/// </summary>
		public static DataTable Avanzamenti(string strDitta, string strTipork, int nAnno, string strSerie, int lNumdoc, int lRiga, int lRigaa)
		{
			DataTable dttOut = new DataTable("LAVCENTD");
			dttOut.Columns.Add("lcd_rigad", typeof(int));
			foreach (string s in new[] { "lcd_tipo", "lcd_day", "lcd_shiftdescription", "lcd_codmacc", "lcd_codcopemes" }) dttOut.Columns.Add(s, typeof(string));
			foreach (string s in new[] { "lcd_eventdate", "lcd_shiftstarttime", "lcd_shiftendtime" }) dttOut.Columns.Add(s, typeof(DateTime));
			foreach (string s in new[] { "lcd_qta", "lcd_totqta", "lcd_tempo", "lcd_tottempo" }) dttOut.Columns.Add(s, typeof(decimal));
			decimal dTotQta = 0, dTotTempo = 0;
			int n = 0;
			foreach (DataRow r in Eventi().Rows.Cast<DataRow>()
				.Where(r => (string)r["ditta"] == strDitta && (string)r["tipork"] == strTipork && (int)r["anno"] == nAnno && ((string)r["serie"]).Trim() == strSerie.Trim() &&
				            (int)r["numdoc"] == lNumdoc && (int)r["riga"] == lRiga && (lRigaa == 0 || (int)r["rigaa"] == lRigaa))
				.OrderBy(r => (DateTime)r["eventdate"]))
			{
				dTotQta += (decimal)r["qta"];
				dTotTempo += (decimal)r["tempo"];
				dttOut.Rows.Add(++n, r["tipo"], r["day"], r["shiftdescription"], r["codmacc"], r["codcopemes"], r["eventdate"], r["shiftstarttime"], r["shiftendtime"],
					r["qta"], dTotQta, r["tempo"], dTotTempo);
			}
			return dttOut;
		}
	}
}
