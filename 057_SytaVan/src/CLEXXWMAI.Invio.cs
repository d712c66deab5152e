/*
 * Sends an e-mail over a connection opened by the base class. ThreadInvio connects with the server
 * settings in the first row of dttDati and logs in according to the configured authentication
 * mode. It then passes the prepared recipients and message text to InviaEmail, which registers the
 * sender and every non-blank recipient before handing the message on. ConvertiFile reads a file,
 * Base64-encodes it in 76-character lines and looks up its MIME type; GeneraAllegati and
 * VerificaCid use it to fill the attachment and inline-image tables. Errors are rethrown as
 * NTSException or sent to the client as remote events, depending on CLN__STD.GestErrorCallThrow.
 */
using System;
using System.Collections;
using System.IO;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.Win32;
using System.Text;
using System.Threading;
using System.Data;
namespace SytaVan
{
	public partial class CLEXXWMAI : CLE__BASN
	{

		#region  Metodi

		public virtual bool InviaEmail(string[] strA, string[] strCc, string[] strCcn, string strMittente, string strEmail)
		{
			// Returns true only when the sender, every non-blank recipient and the message are all
			// accepted. The first refusal returns false at once and leaves the remaining
			// recipients unregistered. A, Cc and Ccn entries all go through the same
			// SetDestinatario call, so the three arrays differ only in where the caller got them
			// from.
			bool result = false;
			int i = 0;

			try {
				//il nome del mittente mi serve per le notifiche di avvenuta lettura
				if (!SetMittente(strMittente)) { return false; }

				//vettore destinatari a, cc, ccn
				if (strA != null) {
					// A null array is skipped. A null element throws at Trim and ends up in the
					// catch below.
					for (i = 0; i <= strA.Length - 1; i++) {
						// Blank or whitespace-only entries are ignored, so {"a@x", "  "} registers
						// a single recipient.
						if (!String.Equals(strA[i].Trim(), "")) {
							if (!SetDestinatario(strA[i])) { return false; }
						}
					}
				}
				if (strCc != null) {
					for (i = 0; i <= strCc.Length - 1; i++) {
						if (!String.Equals(strCc[i].Trim(), "")) {
							if (!SetDestinatario(strCc[i])) { return false; }
						}
					}
				}
				if (strCcn != null) {
					for (i = 0; i <= strCcn.Length - 1; i++) {
						if (!String.Equals(strCcn[i].Trim(), "")) {
							if (!SetDestinatario(strCcn[i])) { return false; }
						}
					}
				}

				// The message text is passed unchanged, so its headers and body must already be
				// complete.
				if (!InviaMessaggio(strEmail)) { return false; }

				result = true;
			}
			catch (Exception ex) {
				// When GestErrorCallThrow is false the error goes to the client as a remote event
				// and the method returns false, because result was never set.
				ProjectData.SetProjectError(ex);
				object oThis = this;
				if (CLN__STD.GestErrorCallThrow()) {
					throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				}
				NTSEventArgs oArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				ThrowRemoteEvent(ref oArgs);
				ProjectData.ClearProjectError();
			}
			return result;
		}

		//Estraggo i file allegati dal vettore impostato nel client e li converto
		public virtual bool GeneraAllegati(ArrayList arAllegati, ref DataTable dttAllegati)
		{
			// Builds a table with nome, file and ctype columns, holding one row per usable
			// attachment and keeping the order of arAllegati.
			bool result = false;
			int i = 0;
			string strNome = "";
			string strFileCod = "";
			string strContentType = "";

			try {
				dttAllegati = new DataTable();
				dttAllegati.Columns.Add("nome");
				dttAllegati.Columns.Add("file");
				dttAllegati.Columns.Add("ctype");
				// A null arAllegati throws at Count and is handled by the catch.
				for (i = 0; i <= arAllegati.Count - 1; i++) {
					// Only an "EMAIL:" prefix at the very start counts, and the match is
					// case-sensitive. The entry is stored as is under a placeholder name built
					// from its index, so index 2 gives "<BNET_EMAIL_ALLEGATA_2>".
					if (arAllegati[i].ToString().IndexOf("EMAIL:") == 0) {
						dttAllegati.Rows.Add();
						dttAllegati.Rows[dttAllegati.Rows.Count - 1]["nome"] = "<BNET_EMAIL_ALLEGATA_" + Conversions.ToString(i) + ">";
						dttAllegati.Rows[dttAllegati.Rows.Count - 1]["file"] = arAllegati[i].ToString();
						dttAllegati.Rows[dttAllegati.Rows.Count - 1]["ctype"] = "EMAIL";
					} else {
						// A failed conversion aborts the whole table with false. A missing file
						// the user chose to skip comes back as true with an empty name and is left
						// out by the next check.
						if (!ConvertiFile(arAllegati[i].ToString(), ref strNome, ref strFileCod, ref strContentType)) { return false; }
						if (!String.Equals(strNome, "")) {
							dttAllegati.Rows.Add();
							dttAllegati.Rows[dttAllegati.Rows.Count - 1]["nome"] = strNome;
							dttAllegati.Rows[dttAllegati.Rows.Count - 1]["file"] = strFileCod;
							dttAllegati.Rows[dttAllegati.Rows.Count - 1]["ctype"] = strContentType;
						}
					}
				}
				result = true;
			}
			catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				object oThis = this;
				if (CLN__STD.GestErrorCallThrow()) {
					throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				}
				NTSEventArgs oArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				ThrowRemoteEvent(ref oArgs);
				ProjectData.ClearProjectError();
			}
			return result;
		}

		//Verifico la presenza delle immagini e le trasformo in cid
		public virtual bool VerificaCid(ref string strCorpo, ref DataTable dttCid)
		{
			bool result = false;
			int lInizio = 0;
			int lFine = 0;
			int lWidth = 0;
			int lHeight = 0;
			int lStyle = 0;
			int lPx = 0;
			int i = 0;
			string strPath = "";
			string strNome = "";
			string strFile = "";
			string strContent = "";
			string strTag = "";
			string[] strStyle = null;
			string strAux = "";

			try {
				dttCid = new DataTable();
				dttCid.Columns.Add("nome");
				dttCid.Columns.Add("path");
				dttCid.Columns.Add("file");
				dttCid.Columns.Add("ctype");
				dttCid.Columns.Add("cid");
				strCorpo = strCorpo.Replace("src=\"file:///", "src=\"file://");
				lInizio = strCorpo.IndexOf("\"file://", StringComparison.CurrentCultureIgnoreCase);
				// Each pass turns the found reference into a cid, so searching again from the
				// start finds the next unconverted one.
				while (lInizio != -1) {
					// lFine is the path length, counted from just after the prefix up to the
					// closing quote. Without a closing quote it is -1, and Substring throws into
					// the outer catch.
					lFine = strCorpo.Substring(lInizio + "\"file://".Length).IndexOf('"');
					strPath = strCorpo.Substring(lInizio + "\"file://".Length, lFine);
					// The %20 and &amp; escapes are turned back into a space and an ampersand so
					// the file can be found on disk.
					if (!ConvertiFile(strPath.Replace("file://", "").Replace("%20", " ").Replace("&amp;", "&"), ref strNome, ref strFile, ref strContent)) { return false; }
					// The name joins the reference position, the length of the file name and its
					// extension. A reference at index 120 to "logo.png" gives "image1208.png".
					strNome = "image" + Conversions.ToString(lInizio) + Conversions.ToString(strNome.Length) + "." + strNome.Split('.')[strNome.Split('.').Length - 1];
					dttCid.Rows.Add();
					dttCid.Rows[dttCid.Rows.Count - 1]["nome"] = strNome;
					dttCid.Rows[dttCid.Rows.Count - 1]["path"] = strPath.Replace("%20", " ").Replace("&amp;", "&");
					dttCid.Rows[dttCid.Rows.Count - 1]["file"] = strFile;
					dttCid.Rows[dttCid.Rows.Count - 1]["ctype"] = strContent;
					// The content id appends a fixed marker, the current second and millisecond,
					// and both offsets to the generated name.
					dttCid.Rows[dttCid.Rows.Count - 1]["cid"] = strNome + "@APP-BNET_" + Conversions.ToString(DateAndTime.Now.Second) + Conversions.ToString(DateAndTime.Now.Millisecond) + Conversions.ToString(lInizio) + Conversions.ToString(lFine);
					// Replace changes every occurrence of the same path, so an image used twice
					// gets one row and both references point to the same cid.
					strCorpo = strCorpo.Replace("file://" + strPath, "cid:" + CLN__STD.NTSCStr(dttCid.Rows[dttCid.Rows.Count - 1]["cid"]));

					lInizio = strCorpo.IndexOf("\"file://", StringComparison.CurrentCultureIgnoreCase);
				}

				//Gestione per ridimensionare le immagini come in Microsoft
				try {
					//verifico se devo ridimensionare le immagini
					lInizio = strCorpo.IndexOf("<img ", StringComparison.CurrentCultureIgnoreCase);
					while (lInizio != -1) {
						//estraggo fin dove è il tag
						lFine = strCorpo.IndexOf(">", lInizio);
						// An img tag with no closing ">" ends the pass instead of throwing.
						if (lFine == -1) { break; }
						//estraggo il tag
						strTag = strCorpo.Substring(lInizio, lFine - lInizio);
						// strAux keeps the tag as found, so the replacement below can still locate
						// it after strTag is rebuilt.
						strAux = strTag;
						//se c'è l'attributo style="
						//estraggo height e width e li imposto su attributi html
						if (strTag.IndexOf("style=\"", StringComparison.CurrentCultureIgnoreCase) > -1) {
							lStyle = strTag.IndexOf("style=\"", StringComparison.CurrentCultureIgnoreCase);
							lStyle = lStyle + "style=\"".Length;
							// The style text is cut at the first 'px"'. A style not ending in a
							// pixel value gives -1, and Substring throws into the inner catch.
							lPx = strTag.IndexOf("px\"", lStyle, StringComparison.CurrentCultureIgnoreCase);
							strPath = strTag.Substring(lStyle, lPx - lStyle);
							// Splitting on both ';' and ':' yields alternating names and values.
							// "width: 200px; height: 100" gives width, " 200px", " height", "
							// 100", read as 200 and 100.
							strStyle = strPath.Split(';', ':');
							for (i = 0; i <= strStyle.Length - 1; i++) {
								strPath = strStyle[i].Trim().ToLower();
								// After a name matches, the index skips its value. A name in the
								// last position throws at i + 1 and ends the pass.
								if (String.Equals(strPath, "height")) {
									lHeight = CLN__STD.NTSCInt(strStyle[i + 1].Replace("px", ""));
									i = i + 1;
								} else if (String.Equals(strPath, "width")) {
									lWidth = CLN__STD.NTSCInt(strStyle[i + 1].Replace("px", ""));
									i = i + 1;
								}
							}
							if (lHeight > 0 && lWidth > 0) {
								// Old width= and height= text is removed and the new attributes
								// are appended before the closing ">", e.g. " width=200
								// height=100".
								strTag = strTag.Replace("width=", "").Replace("height=", "") + " width=" + Conversions.ToString(lWidth) + " height=" + Conversions.ToString(lHeight);
								strCorpo = strCorpo.Replace(strAux, strTag);
							}
						}
						// Searching from 50 characters past the tag start moves beyond the current
						// "<img ", even after that tag was rewritten.
						lInizio = strCorpo.IndexOf("<img ", lInizio + 50, StringComparison.CurrentCultureIgnoreCase);
					}
				}
				catch (Exception exc) {
					ProjectData.SetProjectError(exc);
					ProjectData.ClearProjectError();
				}
				result = true;
			}
			catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				object oThis = this;
				if (CLN__STD.GestErrorCallThrow()) {
					throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				}
				NTSEventArgs oArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				ThrowRemoteEvent(ref oArgs);
				ProjectData.ClearProjectError();
			}
			return result;
		}

		public virtual bool ConvertiFile(string strPercorso, ref string strNome, ref string strFileCod, ref string strContentType)
		{
			// Returns the last path segment as the name, the content as Base64 in CRLF-separated
			// 76-character lines, and a MIME type. The MIME type comes from the registry "Content
			// Type" value for the extension, defaulting to application/octet-stream.
			bool result = false;
			int i = 0;
			RegistryKey oReg = null;
			StreamReader stReader = null;
			string strCod = "";
			string strExt = "";
			string[] strPath = null;
			StringBuilder strBase = new StringBuilder();
			try {
				// A path without a drive letter at position two gets two backslashes prepended,
				// making it a UNC path. A path shorter than two characters throws here.
				if (!String.Equals(strPercorso.Substring(1, 1), ":")) { strPercorso = "\\\\" + strPercorso; }
				if (!File.Exists(strPercorso)) {
					object oThis = this;
					// A missing file triggers a yes/no remote event. YES returns true with an
					// empty strNome so callers skip the file; any other reply returns false.
					var oArgs = new NTSEventArgs("MSG_YESNO", oApp.Tr(ref oThis, 129563319943437500L, "L'allegato |" + strPercorso + "| non è stato trovato e non potrà essere spedito." + "\r\n" + "Si vuole procedere ugualmente con l'invio dell'e-mail?"));
					ThrowRemoteEvent(ref oArgs);
					if ((String.Equals(oArgs.RetValue, "YES"))) {
						strNome = "";
						return true;
					} else {
						return false;
					}
				}
				// The file is read as text in the system default encoding, then turned back into
				// bytes with the same encoding before Base64 encoding.
				stReader = new StreamReader(strPercorso, System.Text.Encoding.Default, false);
				strCod = stReader.ReadToEnd();
				strFileCod = System.Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(strCod.ToCharArray()));
				strPath = strPercorso.Split('\\', '/');
				strNome = strPath[strPath.Length - 1];
				strExt = Path.GetExtension(strPercorso).ToLower();
				// The key is looked up under HKEY_CLASSES_ROOT with the lowercase extension. A
				// missing key falls to the default; a missing value throws at ToString and reaches
				// the same default in the inner catch.
				oReg = Registry.ClassesRoot.OpenSubKey(strExt);
				try {
					if (oReg == null) {
						strContentType = "application/octet-stream";
					} else {
						strContentType = oReg.GetValue("Content Type").ToString();
					}
				}
				catch (Exception exc) {
					ProjectData.SetProjectError(exc);
					strContentType = "application/octet-stream";
					ProjectData.ClearProjectError();
				}
				// For 200 encoded characters, i takes the values 0 and 76 and stops at 152. The
				// last 48 characters are then appended without a trailing CRLF.
				for (i = 0; i <= strFileCod.Length - 76; i += 76) {
					strBase.Append(strFileCod.Substring(i, 76) + "\r\n");
				}
				strBase.Append(strFileCod.Substring(i));
				strFileCod = strBase.ToString();
				stReader.Close();
				result = true;
			}
			catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				object oThis = this;
				if (CLN__STD.GestErrorCallThrow()) {
					throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				}
				NTSEventArgs oArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
				ThrowRemoteEvent(ref oArgs);
				ProjectData.ClearProjectError();
			}
			return result;
		}

		/// <summary>
		/// Thread per l'invio dell'email
		/// </summary>
		public virtual void ThreadInvio()
		{
			// lFineThread becomes 1 when login or a send fails and 2 only after every step
			// succeeds. bInThread is cleared on every exit.
			bool optCopiaCCn = false;
			int lcopiaccn = 0;
			var _inPos = 0;
			string strPosposta = null;
			string strEmailIMAP = null;
			String strUser = "";
			String strPwdMail = "";

			try {
				CLN__STD.TraceStart();

				if (this.bLog)
				{
					// Month, day, minute and second in the log name are padded to two digits; year
					// and hour are not.
					LogStart("BEXXWMAI_" + DateAndTime.Now.Year + DateAndTime.Now.Month.ToString("00") + DateAndTime.Now.Day.ToString("00") + "_" + DateAndTime.Now.Hour + DateAndTime.Now.Minute.ToString("00") + DateAndTime.Now.Second.ToString("00"), "Comunicazione Client\\Server", true);
				}

				// Only the first settings row is used; an empty table throws into the catch.
				var aEmailsRow = this.dttDati.Rows[0];

				// An em_securecu value of "S" asks for a secure connection. A failed connection
				// returns without setting lFineThread.
				if (!Connessione(CLN__STD.NTSCStr(aEmailsRow["em_nomeservu"]), CLN__STD.NTSCInt(aEmailsRow["em_portaservu"]), String.Equals(CLN__STD.NTSCStr(aEmailsRow["em_securecu"]), "S")))
				{
					bInThread = false;
					return;
				}

				//login dell'utente
				string strConfigu = CLN__STD.NTSCStr(aEmailsRow["em_configu"]);

				// Mode A uses em_exchuser when it is not blank, otherwise em_email; N sends empty
				// credentials; L uses the per-user fields. Any other code keeps the empty initial
				// values.
				if (String.Equals(strConfigu, "A"))
				{
					//utente e password mail
					if (!String.Equals(CLN__STD.NTSCStr(aEmailsRow["em_exchuser"]).Trim(), ""))
						strUser = CLN__STD.NTSCStr(aEmailsRow["em_exchuser"]);
					else
					{
						strUser = CLN__STD.NTSCStr(aEmailsRow["em_email"]);

					}
					strPwdMail = CLN__STD.NTSCStr(aEmailsRow["em_pwdmail"]);
				} else if (String.Equals(strConfigu, "N")) {
					//Nessuna autenicazione
					strUser = "";
					strPwdMail = "";
				} else if (String.Equals(strConfigu, "L")) {
					//utente e password mail utente
					strUser = CLN__STD.NTSCStr(aEmailsRow["em_exchuseru"]);
					strPwdMail = CLN__STD.NTSCStr(aEmailsRow["em_pwdmailu"]);
				}
				if (!Login(strUser, strPwdMail))
				{
					lFineThread = 1;
					bInThread = false;
					Disconnessione();
					return;
				}

				//constructor del pacchetto di invio
				if (!InviaEmail(strDestA, strDestCc, strDestCcn, strMittGlob, strEmailGlob))
				{
					lFineThread = 1;
					bInThread = false;
					Disconnessione();
					return;
				}

				//spedire una copia a se stessi, salvo su Posta Inviata il messaggio originale
				if (String.Equals(CLN__STD.NTSCStr(aEmailsRow["em_useimap"]), "S"))
				{
					//legge a che cartella mandare la copia in formato IMAP
					strPosposta = "";
					strEmailIMAP = "";
					// With IMAP, a copy is made only when both the folder and the address returned
					// for the account are non-blank.
					oCldWmai.GetImapPostaArrivoInviata(strDittaCorrente, CLN__STD.NTSCStr(dttDati.Rows[0]["em_email"]), ref strPosposta, ref strEmailIMAP);
					if (strPosposta.Trim() == "" || strEmailIMAP.Trim() == "") {
						optCopiaCCn = false;
					} else {
						optCopiaCCn = true;
					}
					//messaggio in posta inviata faccio la copia di se stesso
					if (optCopiaCCn)
					{
						optCopiaCCn = true;
						lcopiaccn = 9999;
						// No copy is made when the sender address contains the domain checked
						// here.
						if (strMittGlob.IndexOf("@gmail.com", StringComparison.CurrentCultureIgnoreCase) > -1) optCopiaCCn = false;
					}
				} else {
					// Without IMAP, 9999 means the user-level option is unset, so the general
					// option (default "0") decides. Any other user value enables the copy when it
					// is non-zero.
					lcopiaccn = CLN__STD.NTSCInt(oCldWmai.GetSettingBus("BSEMWMAI", "OPZIONIUT", ".", "InviaCopiaCcn", "9999", ".", "9999"));
					if (lcopiaccn == 9999) {
						optCopiaCCn = Conversions.ToBoolean(oCldWmai.GetSettingBus("BSEMWMAI", "OPZIONI", ".", "InviaCopiaCcn", "0", ".", "0"));
					} else {
						optCopiaCCn = (lcopiaccn != 0);
					}
				}
				if (optCopiaCCn) {
					//cerco il subject
					_inPos = strEmailGlob.IndexOf("Subject");
					// The copy is made only when the message contains "Subject", matched
					// case-sensitively.
					if (_inPos != -1) {
						//modifico i riferimenti in header
						if (String.Equals(CLN__STD.NTSCStr(aEmailsRow["em_useimap"]), "S")) {
							//devo assolutamente creare un nuovo messaggio su l'IMAP per il problema inizializzazione cartella, che non permette l'inserzione del messaggio.
							//modifico la message-id e messe il messaggio in inviato
							var inPos = strEmailGlob.IndexOf("@msgid.mailer.example>");
							// Only the first message-id marker is changed, because strIni ends
							// right after it. This gives the copy a different id for the IMAP
							// store.
							if (inPos > -1) {
								var strIni = strEmailGlob.Substring(0, inPos + "@msgid.mailer.example>".Length);
								var strFin = strEmailGlob.Substring(inPos + "@msgid.mailer.example>".Length);
								strIni = strIni.Replace("@msgid.mailer.example>", "0@msgid.mailer-sent.example>");
								strEmailGlob = strIni + strFin;
							}
							//condsegna
							strEmailGlob = strEmailGlob.Replace("Disposition-Notification-To:", "X-Disposition-Notification-To:");
						} else {
							// Without IMAP, a marker header line is inserted just before the
							// Subject header.
							strEmailGlob = strEmailGlob.Substring(0, _inPos) + "X-BNETCopiaCcn: Si" + "\r\n" + strEmailGlob.Substring(_inPos);
						}

						Thread.Sleep(1000);
						// The copy goes as Ccn to the sender addresses, split on '#', using the
						// same connection.
						if (!InviaEmail(null, null, strMittGlob.Split('#'), strMittGlob, strEmailGlob)) {
							lFineThread = 1;
							bInThread = false;
							Disconnessione();
							return;
						}

						// Only the IMAP copy is also saved to the sent folder.
						if (String.Equals(CLN__STD.NTSCStr(aEmailsRow["em_useimap"]), "S")) SalvaPostaInviataImap(strEmailGlob);
					}
				}

				//Elimina messaggio dalla posta bozze, viene fatto alla fine della spedizione del messaggio
				if (String.Equals(CLN__STD.NTSCStr(aEmailsRow["em_useimap"]), "S"))
				{
					// The draft is deleted with a path built from the attachments directory, the
					// sender and the server message id of the first EMAILS row.
					if (!oCldWmai.DeleteMail(strDittaCorrente, strMittGlob, lBozza, strAllegatiDir + @"\Allegati\" + strMittGlob + @"\" + CLN__STD.NTSCStr(dsShared.Tables["EMAILS"].Rows[0]["em_idmsgserver"])))
					{
						bInThread = false;
						Disconnessione();
						return;
					}
				} else {
					// Without IMAP, the draft is moved to the sent folder instead.
					if (!oCldWmai.SpostaInPostaInviata(lBozza))
					{
						bInThread = false;
						Disconnessione();
						return;
					}
				}

				lFineThread = 2;
			} catch (Exception ex) {
				ProjectData.SetProjectError(ex);
				if (bInThread) {
					//PER QUESTO BLOCCO IL PROGRAMMA CLIENTE
					//non posso inviare direttamente l'evento al client iniziata la procedura di invio di un messaggio
					//il main ci considera come messaggio di fine programma e quindi ci chiude la canalizzazione client
					//dopo che la canalizzazione è chiusa non è più possibile inviare eventi remoti:
					//*******Messag "Cannot send events before the server channel is up" 
					oException.Add(ex);
					// Each queued exception is stored together with the InfoError at the same
					// index.
					strInfoError.Add(oApp.InfoError);
				} else {
					object oThis = this;
					if (CLN__STD.GestErrorCallThrow()) {
						throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
					} else {
						NTSEventArgs oArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
						ThrowRemoteEvent(ref oArgs);
					}
				}

				ProjectData.ClearProjectError();
			} finally {
				// Disconnessione runs here only while swOut is set.
				if (swOut != null) Disconnessione();
				if (bLog) LogStop();
				// Clearing the flag here also covers the path where the catch rethrows.
				bInThread = false;
			}
		}
		#endregion
	}
}
