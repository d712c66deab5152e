using System;
using System.Collections;
using System.Data;
using System.IO;
using System.Net.Sockets;
using System.Threading;
using Microsoft.VisualBasic.CompilerServices;

namespace SytaVan
{
	/// <summary>
	/// What the pieces of CLEXXWMAI use: the data class, the state of the
	/// SMTP/IMAP session and of the message being sent, Init, SpedisciEmail (the entry point that
	/// composes, stores and sends a message) and the small helpers of the session.
	/// </summary>
	public partial class CLEXXWMAI : CLE__BASN
	{
		public CLDXXWMAI oCldWmai;

		// Message being sent (SpedisciEmail hands them to ThreadInvio)
		public string[] strDestA = null;
		public string[] strDestCc = null;
		public string[] strDestCcn = null;
		public string strMittGlob = "";
		public string strEmailGlob = "";
		/// <summary>The sending account of the sender (emailconf row).</summary>
		public DataTable dttDati = new DataTable();
		/// <summary>The stored message (draft or outgoing) that a successful send moves to the sent mail.</summary>
		public int lBozza = 0;
		public string strAllegatiDir = "";
		public string strTipo = "O";
		public string strIDMsgEst = "";
		public string strOtherTitle = "";
		public int lAttivitDaInviare = 0;
		public string strIdMsgSrvOrigine = "";
		public int lIdMailOrigine = 0;
		public string strCartellaId = "";
		public string strFirmaAggiuntiva = "";
		public bool bSalvataggioBozze = false;
		public bool bSalta = false;

		// SMTP session
		public TcpClient oTcpClient = null;
		public StreamWriter swOut = null;
		public StreamReader srIn = null;
		public string strServer = "";
		public bool bConnessioneAperta = false;
		public bool bTieniConnessioneAperta = false;
		public bool bLog = false;

		// IMAP session
		public StreamWriter swOutImap = null;
		public StreamReader srInImap = null;
		public string strImapPref = "$1";
		public string strImapSep = "/";

		// Send thread: 0 running or not started, 1 failed after login, 2 sent
		public bool bInThread = false;
		public int lFineThread = 0;
		public Thread oThreadInvio = null;
		public string strLastError = "";
		public ArrayList oException = new ArrayList();
		public ArrayList strInfoError = new ArrayList();

		public override bool Init(ref CLE__APP App, ref INT__SCRIPT oScriptEngine, ref object oCleLbmenu, string strTabella, bool bRemoting, string strRemoteServer, string strRemotePort)
		{
			if (strNomeDal == "BD__BASE") strNomeDal = "BDXXWMAI";
			if (!base.Init(ref App, ref oScriptEngine, ref oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)) return false;
			oCldWmai = (CLDXXWMAI)ocldBase;
			return true;
		}

		/// <summary>The pieces pass the event by reference; it goes to the form as CLE__BASE sends it.</summary>
		public void ThrowRemoteEvent(ref NTSEventArgs e)
		{
			base.ThrowRemoteEvent(e);
		}

		/// <summary>
		/// Sends a message from the account strMittente ("address - company" as CaricaMittenti lists
		/// it) to the ';'-separated addresses strA, strCc, strCcn. The message is composed
		/// (CreaEmail), kept among the outgoing mail of the company and sent through the account's
		/// SMTP server; a successful send moves it to the sent mail, a failed one leaves it in the
		/// outgoing mail. bThread sends on a thread of its own and returns once it has started;
		/// otherwise the result is that of the send.
		/// </summary>
		public virtual bool SpedisciEmail(string strMittente, string strA, string strCc, string strCcn, string strHtml, string strTesto, ArrayList arAllegati, string strMeeting, bool bThread)
		{
			object oThis = this;
			NTSEventArgs evArgs;
			string strEmail = "";
			string strDitta = "";
			string strMessaggio = "";
			DataSet ds = null;
			try
			{
				// A send still running on the kept connection ends first.
				if (oThreadInvio != null && oThreadInvio.IsAlive) oThreadInvio.Join();

				RitornaEmailEDittaDaCombo(strMittente, ref strDitta, ref strEmail);
				if (strEmail.Trim() == "")
				{
					evArgs = new NTSEventArgs("", oApp.Tr(ref oThis, 129055314923809211, "Mittente non selezionato. Impossibile spedire e-mail"));
					ThrowRemoteEvent(ref evArgs);
					return false;
				}
				if (strDitta.Trim() != "") strDittaCorrente = strDitta;
				oCldWmai.CaricaDatiAccount(strEmail, ref dttDati);
				if (dttDati.Rows.Count == 0)
				{
					evArgs = new NTSEventArgs("", oApp.Tr(ref oThis, 129055314923809210, "Account di posta non configurato.\r\nImpossibile spedire e-mail"));
					ThrowRemoteEvent(ref evArgs);
					return false;
				}

				// The message: a new one unless the caller has read the structure already.
				if (dsShared == null || !dsShared.Tables.Contains("EMAILS") || dsShared.Tables["EMAILS"].Rows.Count == 0)
				{
					ds = new DataSet();
					if (!LeggiStrutturaDB(ref ds)) return false;
				}
				DataRow dtrEmail = dsShared.Tables["EMAILS"].Rows[0];
				dtrEmail["em_mitt"] = strEmail;
				dtrEmail["em_mailserver"] = strEmail;
				dtrEmail["em_opmitt"] = oApp.User.Nome;

				strDestA = DividiIndirizzi(strA);
				strDestCc = DividiIndirizzi(strCc);
				strDestCcn = DividiIndirizzi(strCcn);
				if (strDestA == null && strDestCc == null && strDestCcn == null)
				{
					evArgs = new NTSEventArgs("", oApp.Tr(ref oThis, 129055314923809212, "Nessun destinatario indicato. Impossibile spedire e-mail"));
					ThrowRemoteEvent(ref evArgs);
					return false;
				}

				if (!CreaEmail(strDestA, strDestCc, strDestCcn, strHtml ?? "", strTesto ?? "", arAllegati ?? new ArrayList(), strMeeting, ref strMessaggio)) return false;

				// Kept among the outgoing mail until the send succeeds.
				if (lBozza == 0)
				{
					int lId = 0;
					if (!oCldWmai.SalvaEmail(strDittaCorrente, dsShared, ref lId)) return false;
					lBozza = lId;
				}

				strMittGlob = strEmail;
				strEmailGlob = strMessaggio;
				lFineThread = 0;
				oException.Clear();
				strInfoError.Clear();
				if (bThread)
				{
					bInThread = true;
					oThreadInvio = new Thread(ThreadInvio);
					oThreadInvio.IsBackground = true;
					oThreadInvio.Start();
					return true;
				}
				ThreadInvio();
				if (lFineThread == 2 && bTieniConnessioneAperta) bConnessioneAperta = true;
				return lFineThread == 2;
			}
			catch (Exception ex)
			{
				if (CLN__STD.GestErrorCallThrow())
					throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				ThrowRemoteEvent(ref evArgs);
			}
			return false;
		}

		/// <summary>The addresses of a ';' (or ',') separated list, blanks dropped; null when none.</summary>
		private static string[] DividiIndirizzi(string strLista)
		{
			if (strLista == null) return null;
			var lst = new System.Collections.Generic.List<string>();
			foreach (string s in strLista.Split(new[] { ';', ',' }, StringSplitOptions.RemoveEmptyEntries))
				if (s.Trim() != "") lst.Add(s.Trim());
			return lst.Count == 0 ? null : lst.ToArray();
		}

		/// <summary>Sends one command line to the SMTP server.</summary>
		public virtual void SendToServer(string strCmd)
		{
			if (bLog) LogWrite(strCmd, false);
			swOut.Write(strCmd + "\r\n");
			swOut.Flush();
		}

		/// <summary>Drops the lines that the server has already sent and that nobody asked for.</summary>
		public virtual void ScartaDatiRimanenti()
		{
			Thread.Sleep(50);
			while (oTcpClient != null && oTcpClient.Connected && oTcpClient.Available > 0)
			{
				string strLine = srIn.ReadLine();
				if (strLine == null) break;
				if (bLog) LogWrite(strLine, false);
			}
		}

		/// <summary>
		/// Writes the attachment nRiga of the stored message (kept base64 in the attachments folder
		/// under strFolder, as PreparaDatiDb writes it) as the file strNome in the program's folder
		/// allegati\strFolder; strCartellaId is that folder.
		/// </summary>
		public virtual bool DecodificaAllegato(string strFolder, int nRiga, string strNome)
		{
			object oThis = this;
			NTSEventArgs evArgs;
			try
			{
				string strOrig = strAllegatiDir + "\\allegati\\" + strFolder + "\\" + nRiga.ToString();
				if (!File.Exists(strOrig))
				{
					evArgs = new NTSEventArgs("", oApp.Tr(ref oThis, 129018905136271862, "Allegato |'" + strNome + "'| non trovato: impossibile continuare"));
					ThrowRemoteEvent(ref evArgs);
					return false;
				}
				strCartellaId = strFolder;
				string strDir = oApp.Dir + "\\allegati\\" + strCartellaId;
				if (!Directory.Exists(strDir)) Directory.CreateDirectory(strDir);
				byte[] buf = Convert.FromBase64String(File.ReadAllText(strOrig));
				File.WriteAllBytes(strDir + "\\" + strNome, buf);
				return true;
			}
			catch (Exception ex)
			{
				if (CLN__STD.GestErrorCallThrow())
					throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				ThrowRemoteEvent(ref evArgs);
			}
			return false;
		}

		/// <summary>The name of the organization contact whose address is strIndirizzo; false and a message when there is none.</summary>
		public virtual bool CercaNomeDaIndirizzo(string strIndirizzo, ref string strNome)
		{
			object oThis = this;
			NTSEventArgs evArgs;
			DataTable dtt = new DataTable();
			try
			{
				oCldWmai.CaricaNomeDaIndirizzo(strDittaCorrente, strIndirizzo, ref dtt);
				if (dtt.Rows.Count == 0)
				{
					evArgs = new NTSEventArgs("", oApp.Tr(ref oThis, 130828227318276366, "L'indirizzo di risposta |'" + strIndirizzo + "'| non è codificato nell'organizzazione aziendale. Invio e-mail non possibile."));
					ThrowRemoteEvent(ref evArgs);
					return false;
				}
				strNome = (CLN__STD.NTSCStr(dtt.Rows[0]["og_descont"]) + " " + CLN__STD.NTSCStr(dtt.Rows[0]["og_descont2"])).Trim();
				return true;
			}
			catch (Exception ex)
			{
				if (CLN__STD.GestErrorCallThrow())
					throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				ThrowRemoteEvent(ref evArgs);
			}
			return false;
		}

		/// <summary>The stored message with the server id strId (an e-mail attached to the one being sent).</summary>
		public virtual bool CercaEmailAllegata(string strDitta, string strId, ref DataTable dttOut)
		{
			object oThis = this;
			try
			{
				return oCldWmai.CercaEmailAllegata(strDitta, strId, ref dttOut);
			}
			catch (Exception ex)
			{
				if (CLN__STD.GestErrorCallThrow())
					throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				var evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				ThrowRemoteEvent(ref evArgs);
			}
			return false;
		}
	}
}
