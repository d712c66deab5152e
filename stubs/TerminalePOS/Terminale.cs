// Stand-in for a card payment terminal (POS) of the kind the program drives through files (TABCPOS
// tb_filein / tb_fileout): the terminal reads the command written in the command file (as
// "POS_PAGAME,A<amount in cents>,P<card type>", "POS_STORNO,...", "POS_STATUS" ...), takes it out
// of the file and writes its reply in the reply file, one KEY=VALUE a line (CRLF): TIPO_COMANDO,
// ESITO_COMANDO, ESITO_TRANSAZ, ERROR_DESCRIZ, POSDATA.CardType. A payment is accepted
// (ESITO_TRANSAZ 00) when the amount asked is above zero and within the card's ceiling (Massimale,
// in cents), refused (ESITO_TRANSAZ 05, "Importo non autorizzato") otherwise; the card is a debit
// card (CardType 1) unless the command forces a credit card (P2). Run alone:
//   mono TerminalePOS.exe <command file> <reply file> [ceiling in cents]
using System;
using System.IO;
using System.Threading;

namespace TerminalePOS
{
	public class Terminale : IDisposable
	{
		public readonly string FileComandi;
		public readonly string FileRisposte;
		public long Massimale = 99999999;
		private Timer tmr;

		public Terminale(string strFileComandi, string strFileRisposte)
		{
			FileComandi = strFileComandi;
			FileRisposte = strFileRisposte;
		}

		/// <summary>Starts reading the command file every 100 ms.</summary>
		public void Avvia()
		{
			tmr = new Timer(_ => Leggi(), null, 100, 100);
		}

		private void Leggi()
		{
			try
			{
				if (!File.Exists(FileComandi)) return;
				string strComando = File.ReadAllText(FileComandi).Trim();
				File.Delete(FileComandi);
				if (strComando == "") return;
				File.WriteAllText(FileRisposte, Risposta(strComando));
			}
			catch (IOException)
			{
				// The program is still writing the file: read again at the next turn.
			}
		}

		/// <summary>The terminal's reply to a command.</summary>
		public string Risposta(string strComando)
		{
			string[] v = strComando.Split(',');
			string strEsito = "00", strErrore = "", strTipo = "1";
			if (v[0] == "POS_PAGAME" || v[0] == "POS_STORNO")
			{
				long lCent = 0;
				foreach (string s in v)
				{
					if (s.StartsWith("A")) long.TryParse(s.Substring(1), out lCent);
					if (s == "P2") strTipo = "2";
				}
				if (lCent <= 0 || lCent > Massimale) { strEsito = "05"; strErrore = "Importo non autorizzato"; }
			}
			return "TIPO_COMANDO=" + strComando + "\r\nESITO_COMANDO=OK\r\nESITO_TRANSAZ=" + strEsito + "\r\nERROR_DESCRIZ=" + strErrore +
			       "\r\nPOSDATA.CardType=" + strTipo + "\r\n";
		}

		public void Dispose()
		{
			if (tmr != null) tmr.Dispose();
			tmr = null;
		}

		public static void Main(string[] args)
		{
			if (args.Length < 2) { Console.Error.WriteLine("TerminalePOS <command file> <reply file> [ceiling in cents]"); return; }
			Terminale t = new Terminale(args[0], args[1]);
			if (args.Length > 2) long.TryParse(args[2], out t.Massimale);
			t.Avvia();
			Console.WriteLine("Terminale POS in ascolto su " + args[0] + " (Invio per terminare)");
			Console.ReadLine();
			t.Dispose();
		}
	}
}
