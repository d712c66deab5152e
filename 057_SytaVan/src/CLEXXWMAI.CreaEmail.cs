/*
 * Builds a complete MIME message as one string from recipient arrays, plain and HTML bodies and
 * attachment paths, taking the sender, subject, priority and the custom X- headers from row 0 of
 * the shared EMAILS table. Attachments are first turned into rows by GeneraAllegati and inline
 * images by VerificaCid; which of those tables have rows, and whether HTML is present, decides the
 * part layout. Attachments of type EMAIL are rebuilt by loading the stored message and calling
 * CreaEmail recursively, with strOtherTitle carrying the attached subject into that call.
 * PreparaDatiDb then receives the data, and only after it succeeds is the text handed back through
 * strEmail.
 */
using SytaVan;
using System;
using System.Data;
using System.Collections;
using System.Text;
using System.Collections.Generic;
using System.Globalization;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace SytaVan
{
	public partial class CLEXXWMAI : CLE__BASN
	{
		/// <summary>
		/// Returns true only when every step succeeds, and only then is strEmail assigned. Any
		/// failure returns false: either after raising a remote event with a translated message, or
		/// directly when a helper returned false. strEmail is then left as the caller passed it.
		/// </summary>
		public virtual bool CreaEmail(string[] strDestA, string[] strDestCc, string[] strDestCcn, string strHtml, string strTesto, System.Collections.ArrayList arAllegati, string strMeeting, ref string strEmail)
		{
			bool CreaEmailRet = default(bool);
			string[] vDest = null;
			string[] vDestCc = null;
			string[] vDestCcn = null;
			// dtbAllegati is filled by GeneraAllegati and read through its ctype, nome and file
			// columns; dtbInline, filled by VerificaCid, also carries a cid column.
			System.Data.DataTable dtbAllegati = new System.Data.DataTable();
			System.Data.DataTable dtbInline = new System.Data.DataTable();
			System.Data.DataTable dtbMail = new System.Data.DataTable();
			System.Data.DataTable dtbOrganiz = new System.Data.DataTable();
			int i = 0;
			string strBoundary = "";
			string strBoundaryAlt = "";
			string strMessageID = "";
			string strIndirizzoNome = "";
			System.Text.StringBuilder sbHeader = new System.Text.StringBuilder();
			// Tr and GestError take the object by ref, so oThis is set again to this before each
			// of those calls.
			object oThis = this;
			NTSEventArgs eArgs = null;
			try
			{
				// allegati
				if (! GeneraAllegati(arAllegati, ref dtbAllegati))
				{
					oThis = this;
					eArgs = new NTSEventArgs("", oApp.Tr(ref oThis, 129018905136271861, "Errore durante l\'aggiunta degli allegati. Impossibile continuare"));
					this.ThrowRemoteEvent(ref eArgs);
					return CreaEmailRet;
				}
				if (Operators.CompareString(strHtml.Trim(), "", false) != 0)
				{
					// VerificaCid runs only for non-blank HTML and may rewrite strHtml through
					// ref, so for a plain-text message dtbInline stays empty and no
					// multipart/related layout is produced.
					if (! VerificaCid(ref strHtml, ref dtbInline))
					{
						return CreaEmailRet;
					}
				}
				
				//intestazioni email
				System.Data.DataRow oRow = dsShared.Tables["EMAILS"].Rows[0];
				oRow["em_meeting"] = strMeeting;
				
				// sbHeader ends up holding the whole message, bodies and parts included, not just
				// the headers; its length at this point feeds both identifiers.
				sbHeader.Append("Content-class: urn:content-classes:message\r\n" + "MIME-Version: 1.0\r\n");
				// The Message-ID is made from the time of day, the day of year and a few lengths,
				// wrapped in angle brackets. strMessageID below is a separate value that is only
				// passed on to storage.
				// creo messageid
				string MessaggioID = String.Concat(new string[]{"<", DateAndTime.Now.Minute.ToString(), strAllegatiDir.Length.ToString(), DateAndTime.Now.DayOfYear.ToString(), strTesto.Length.ToString(), DateAndTime.Now.Hour.ToString(), sbHeader.Length.ToString(), DateAndTime.Now.Millisecond.ToString(), oApp.User.Nome.Length.ToString(), DateAndTime.Now.Second.ToString(), strTesto.Length.ToString(), "@mailhost.example>"});
				strMessageID = String.Concat(new string[]{"BNET", strTesto.Length.ToString(), strAllegatiDir.Length.ToString(), DateAndTime.Now.DayOfYear.ToString(), strTesto.Length.ToString(), strAllegatiDir.Length.ToString(), sbHeader.Length.ToString(), DateAndTime.Now.Minute.ToString(), DateAndTime.Now.Millisecond.ToString(), oApp.User.Nome.Length.ToString(), DateAndTime.Now.Hour.ToString(), DateAndTime.Now.Second.ToString()});
				
				//carico l\'organizzazione aziendale dell\'utente corrente
				oCldWmai.CaricaOrganizzazioneUtenteCorrente(strDittaCorrente, oApp.User.Nome, ref dtbOrganiz);
				if (dtbOrganiz.Rows.Count == 0)
				{
					oThis = this;
					eArgs = new NTSEventArgs("", oApp.Tr(ref oThis, 130828227318276365, "L\'utente corrente non è codificato nell\'organizzazione aziendale. Invio e-mail non possibile."));
					this.ThrowRemoteEvent(ref eArgs);
					return CreaEmailRet;
				}
				
				// With no reply address in em_indrisp, From is the user's name with em_mitt.
				// Otherwise From shows em_indrisp with the name found by CercaNomeDaIndirizzo, and
				// Sender keeps the user's name and em_mitt. A failed lookup stops the build.
				if (Operators.CompareString(CLN__STD.NTSCStr(oRow["em_indrisp"]).Trim(), "", false) == 0)
				{
					sbHeader.Append("From: \"" + ValoreIntestazione(CLN__STD.NTSCStr(dtbOrganiz.Rows[0]["og_descont"]) + " " + CLN__STD.NTSCStr(dtbOrganiz.Rows[0]["og_descont2"])) + "\" <" + ValoreIntestazione(CLN__STD.NTSCStr(oRow["em_mitt"])) + ">\r\n");
				}
				else
				{
					//se non viene trovato il nome corrispondente ritorno
					if (! CercaNomeDaIndirizzo(CLN__STD.NTSCStr(oRow["em_indrisp"]), ref strIndirizzoNome))
					{
						return CreaEmailRet;
					}
					sbHeader.Append("From: \"" + ValoreIntestazione(strIndirizzoNome) + "\" <" + ValoreIntestazione(CLN__STD.NTSCStr(oRow["em_indrisp"])) + ">\r\n");
					sbHeader.Append("Sender: \"" + ValoreIntestazione(CLN__STD.NTSCStr(dtbOrganiz.Rows[0]["og_descont"]) + " " + CLN__STD.NTSCStr(dtbOrganiz.Rows[0]["og_descont2"])) + "\" <" + ValoreIntestazione(CLN__STD.NTSCStr(oRow["em_mitt"])) + ">\r\n");
				}
				DateTime dtDataOra = DateAndTime.Now;
				// The day and month names come from the en-GB culture, so they are English. The
				// time is formatted with dots, then changed to colons, e.g. "14:05:09". The offset
				// "+01:00" is split at ':' to "+01" and padded right with zeros to "+0100";
				// "-05:00" becomes "-0500".
				sbHeader.Append("Date: " + dtDataOra.ToString("ddd, dd MMM yyyy", new CultureInfo("en-GB")) + " " + dtDataOra.ToString("HH.mm.ss").Replace('.', ':') + " " + dtDataOra.ToString("zzz").Split(':')[0].PadRight(5, '0') + "\r\n");
				
				sbHeader.Append("Message-ID: " + MessaggioID + "\r\n");
				// strIDMsgEst is read from instance state; a non-blank value adds an In-Reply-To
				// header.
				if (Operators.CompareString(strIDMsgEst.Trim(), "", false) != 0)
				{
					sbHeader.Append("In-Reply-To: " + ValoreIntestazione(strIDMsgEst) + "\r\n");
				}
				
				if (strDestA != null)
				{
					sbHeader.Append("To: ");
					// Blank entries are skipped and each address is followed by ", ". The Remove
					// call drops only the comma of the last pair, so "To: a@x, b@y, " becomes "To:
					// a@x, b@y " before CRLF.
					for (i = 0; i <= strDestA.Length - 1; i++)
					{
						if (Operators.CompareString(strDestA[i].Trim(), "", false) != 0)
						{
							sbHeader.Append(ValoreIntestazione(strDestA[i]) + ", ");
						}
					}
					sbHeader.Remove(sbHeader.Length - 2, 1);
					
					sbHeader.Append("\r\n");
				}
				if (strDestCc != null)
				{
					sbHeader.Append("Cc: ");
					for (i = 0; i <= strDestCc.Length - 1; i++)
					{
						if (Operators.CompareString(strDestCc[i].Trim(), "", false) != 0)
						{
							sbHeader.Append(ValoreIntestazione(strDestCc[i]) + ", ");
						}
					}
					sbHeader.Remove(sbHeader.Length - 2, 1);
					
					sbHeader.Append("\r\n");
				}
				// strOtherTitle is non-empty only during a nested call for an attached message,
				// and there it replaces the subject stored in em_oggetto.
				if (Operators.CompareString(strOtherTitle, "", false) == 0)
				{
					sbHeader.Append("Subject: " + ValoreIntestazione(CLN__STD.NTSCStr(oRow["em_oggetto"])) + "\r\n");
				}
				else
				{
					sbHeader.Append("Subject: " + ValoreIntestazione(strOtherTitle) + "\r\n");
				}
				
				// The company code is always sent. Each numeric X-BNET value is added only when
				// non-zero, and Tipork only when it is not "-". X-BNETCrac appears twice when
				// lAttivitDaInviare and em_codcrac are both non-zero.
				sbHeader.Append("X-BNETCodditt: " + ValoreIntestazione(strDittaCorrente) + "\r\n");
				if (lAttivitDaInviare != 0)
				{
					sbHeader.Append("X-BNETCrac: " + Conversions.ToString(lAttivitDaInviare) + "\r\n");
				}
				if (CLN__STD.NTSCInt(oRow["em_codcrac"]) != 0)
				{
					sbHeader.Append("X-BNETCrac: " + Conversions.ToString(CLN__STD.NTSCInt(oRow["em_codcrac"])) + "\r\n");
				}
				if (CLN__STD.NTSCInt(oRow["em_codoppo"]) != 0)
				{
					sbHeader.Append("X-BNETOppo: " + Conversions.ToString(CLN__STD.NTSCInt(oRow["em_codoppo"])) + "\r\n");
				}
				if (CLN__STD.NTSCInt(oRow["em_codcamp"]) != 0)
				{
					sbHeader.Append("X-BNETCamp: " + Conversions.ToString(CLN__STD.NTSCInt(oRow["em_codcamp"])) + "\r\n");
				}
				if (Operators.CompareString(CLN__STD.NTSCStr(oRow["em_tipork"]), "-", false) != 0)
				{
					sbHeader.Append("X-BNETTipork: " + ValoreIntestazione(CLN__STD.NTSCStr(oRow["em_tipork"])) + "\r\n");
				}
				if (CLN__STD.NTSCInt(oRow["em_anno"]) != 0)
				{
					sbHeader.Append("X-BNETAnno: " + Conversions.ToString(CLN__STD.NTSCInt(oRow["em_anno"])) + "\r\n");
				}
				if (Operators.CompareString(CLN__STD.NTSCStr(oRow["em_serie"]).Trim(), "", false) != 0)
				{
					sbHeader.Append("X-BNETSerie: " + ValoreIntestazione(CLN__STD.NTSCStr(oRow["em_serie"])) + "\r\n");
				}
				if (CLN__STD.NTSCInt(oRow["em_numord"]) != 0)
				{
					sbHeader.Append("X-BNETNum: " + Conversions.ToString(CLN__STD.NTSCInt(oRow["em_numord"])) + "\r\n");
				}
				if (CLN__STD.NTSCInt(oRow["em_vers"]) != 0)
				{
					sbHeader.Append("X-BNETVers: " + Conversions.ToString(CLN__STD.NTSCInt(oRow["em_vers"])) + "\r\n");
				}
				if (CLN__STD.NTSCInt(oRow["em_numrata"]) != 0)
				{
					sbHeader.Append("X-BNETRata: " + Conversions.ToString(CLN__STD.NTSCInt(oRow["em_numrata"])) + "\r\n");
				}
				if (CLN__STD.NTSCInt(oRow["em_numcontr"]) != 0)
				{
					sbHeader.Append("X-BNETContr: " + Conversions.ToString(CLN__STD.NTSCInt(oRow["em_numcontr"])) + "\r\n");
				}
				if (CLN__STD.NTSCInt(oRow["em_qsprogr"]) != 0)
				{
					sbHeader.Append("X-BNETQuesito: " + Conversions.ToString(CLN__STD.NTSCInt(oRow["em_qsprogr"])) + "\r\n");
				}
				if (CLN__STD.NTSCInt(oRow["em_socodsolu"]) != 0)
				{
					sbHeader.Append("X-BNETSoluzione: " + Conversions.ToString(CLN__STD.NTSCInt(oRow["em_socodsolu"])) + "\r\n");
				}
				if (CLN__STD.NTSCInt(oRow["em_codchia"]) != 0)
				{
					sbHeader.Append("X-BNETChia: " + Conversions.ToString(CLN__STD.NTSCInt(oRow["em_codchia"])) + "\r\n");
				}
				// X-BNETMeeting is written only when em_meeting is exactly "I".
				if (Operators.CompareString(CLN__STD.NTSCStr(oRow["em_meeting"]), "I", false) == 0)
				{
					sbHeader.Append("X-BNETMeeting: " + CLN__STD.NTSCStr(oRow["em_meeting"]) + "\r\n");
				}
				
				foreach (DataRow oRowDest in dsShared.Tables["EMAILDES"].Rows)
				{
					// Only EMAILDES rows of type "B" give an X-BNETRiferim header: emd_tipodest,
					// emd_contodest, emd_leaddest, emd_opdest and emd_ogprogr joined by "~", e.g.
					// "C~1001~0~~5".
					if (Operators.CompareString(CLN__STD.NTSCStr(oRowDest["emd_tipodes"]), "B", false) == 0)
					{
						sbHeader.Append("X-BNETRiferim: " + ValoreIntestazione(CLN__STD.NTSCStr(oRowDest["emd_tipodest"])) + "~" + Conversions.ToString(CLN__STD.NTSCInt(oRowDest["emd_contodest"])) + "~" + Conversions.ToString(CLN__STD.NTSCInt(oRowDest["emd_leaddest"])) + "~" + ValoreIntestazione(CLN__STD.NTSCStr(oRowDest["emd_opdest"])) + "~" + Conversions.ToString(CLN__STD.NTSCInt(oRowDest["emd_ogprogr"])) + "\r\n");
					}
				}
				
				sbHeader.Append("X-BNET: Si\r\n");
				// A priority value below 3 marks the message as high priority; 3 or more adds no
				// priority headers.
				if (CLN__STD.NTSCInt(oRow["em_prior"]) < 3)
				{
					sbHeader.Append("X-Priority: 1\r\n" + "Importance: High\r\n");
				}
				// When em_richric is "S", a read receipt is requested back to em_mitt.
				if (Operators.CompareString(CLN__STD.NTSCStr(oRow["em_richric"]), "S", false) == 0)
				{
					sbHeader.Append("Disposition-Notification-To: " + ValoreIntestazione(CLN__STD.NTSCStr(oRow["em_mitt"])) + "\r\n");
				}
				//gestione allegati
				if (dtbAllegati.Rows.Count != 0)
				{
					// Attachments take precedence. With any attachment the outer type is
					// multipart/mixed, and inline images go into that same part list;
					// multipart/related is used only when there are inline images and no
					// attachments. The boundary is built from minute and millisecond, e.g. minute
					// 7 and millisecond 42 give the digits "742", then the suffix "R".
					strBoundary = "NTS_BNET_" + DateAndTime.Now.Minute + DateAndTime.Now.Millisecond.ToString() + "R";
					sbHeader.Append("Content-Type: multipart/mixed; boundary=\"" + strBoundary + "\"\r\n");
				}
				else if (dtbInline.Rows.Count != 0)
				{
					strBoundary = "NTS_BNET_" + DateAndTime.Now.Minute + DateAndTime.Now.Millisecond.ToString() + "R";
					sbHeader.Append("Content-Type: multipart/related; boundary=\"" + strBoundary + "\"\r\n");
				}
				
				// Unlike the VerificaCid check, this test is not trimmed. Any HTML opens a
				// multipart/alternative part with the same digits and an "A" suffix, nested as the
				// first outer part when an outer boundary exists.
				if (Operators.CompareString(strHtml, "", false) != 0)
				{
					// creo il boundary
					strBoundaryAlt = "NTS_BNET_" + DateAndTime.Now.Minute + DateAndTime.Now.Millisecond.ToString() + "A";
					if (Operators.CompareString(strBoundary, "", false) != 0)
					{
						sbHeader.Append("\r\n--" + strBoundary + "\r\n");
					}
					
					sbHeader.Append("Content-Type: multipart/alternative; boundary=\"" + strBoundaryAlt + "\"\r\n\r\n");
				}
				// With an alternative boundary, the plain text comes first, then the HTML, then
				// the closing delimiter. Without one, the plain text is either the first outer
				// part or, with no outer boundary, the whole body after its Content-Type line.
				if (Operators.CompareString(strBoundaryAlt, "", false) != 0)
				{
					//aggiungo come primo allegato il testo della posta (sia il testo piatto che il testo html)
					sbHeader.Append("--" + strBoundaryAlt + "\r\n" + "Content-Type: text/plain; charset=\"UTF-8\"\r\n\r\n" + strTesto + "\r\n\r\n" + "--" + strBoundaryAlt + "\r\n" + "Content-Type: text/html; charset=\"UTF-8\"\r\n\r\n" + strHtml + "\r\n\r\n" + "--" + strBoundaryAlt + "--\r\n\r\n");
				}
				else
				{
					if (Operators.CompareString(strBoundary, "", false) != 0)
					{
						sbHeader.Append("\r\n--" + strBoundary + "\r\n" + "Content-Type: text/plain; charset=\"UTF-8\"\r\n\r\n" + strTesto + "\r\n\r\n");
					}
					else
					{
						sbHeader.Append("Content-Type: text/plain; charset=\"UTF-8\"\r\n\r\n" + strTesto + "\r\n\r\n");
					}
				}
				
				
				// Parts are appended only when an outer boundary exists, and the loop ends with
				// the closing "--boundary--" line.
				if (Operators.CompareString(strBoundary, "", false) != 0)
				{
					// codifica allegati
					int inx = 0;
					while (inx <= dtbAllegati.Rows.Count - 1)
					{
						if (Operators.CompareString(CLN__STD.NTSCStr(dtbAllegati.Rows[inx]["ctype"]), "EMAIL", false) != 0)
						{
							// For ordinary attachments, the file column is copied as the part
							// content under a base64 transfer encoding, and the name is used for
							// both name and filename.
							sbHeader.Append("--" + strBoundary + "\r\n" + "Content-Type: " + ValoreIntestazione(CLN__STD.NTSCStr(dtbAllegati.Rows[inx]["ctype"])) + "; name=\"" + ValoreIntestazione(CLN__STD.NTSCStr(dtbAllegati.Rows[inx]["nome"])) + "\"\r\n" + "Content-Transfer-Encoding: base64\r\n" + "Content-Disposition: attachment; filename = \"" + ValoreIntestazione(CLN__STD.NTSCStr(dtbAllegati.Rows[inx]["nome"])) + "\"\r\n\r\n");
							
							sbHeader.Append(CLN__STD.NTSCStr(dtbAllegati.Rows[inx]["file"]) + "\r\n\r\n");
						}
						else
						{
							// An EMAIL attachment becomes a message/rfc822 part. The stored
							// message is looked up by a key such as "X_rfc822_12_2" for origin
							// "X", origin id 12 and attachment index 2. If nothing is found, the
							// part keeps its header and has no content.
							sbHeader.Append("--" + strBoundary + "\r\n" + "Content-Type: message/rfc822\r\n\r\n");
							System.Data.DataRow oRow1 = dsShared.Tables["EMAILS"].Rows[0];
							//selezionare ID email messaggio allegato
							CercaEmailAllegata(CLN__STD.NTSCStr(oRow1["codditt"]), strIdMsgSrvOrigine + "_rfc822_" + lIdMailOrigine + "_" + inx, ref dtbMail);
							
							if (dtbMail.Rows.Count > 0)
							{
								string strEmail1 = "";
								string strTesto1 = "";
								System.Data.DataSet dsMail = new System.Data.DataSet();
								string strTo1 = "";
								string strCC1 = "";
								string strBCC1 = "";
								vDest = null;
								vDestCc = null;
								vDestCcn = null;
								//allegati da mandare in attachment del primo allegato
								ArrayList arAllegati1 = new ArrayList();
								// LeggiDatiEmail fills dsMail with the EMAILS, EMAILDES and
								// EMAILALL tables read below for that em_id.
								oCldWmai.LeggiDatiEmail(CLN__STD.NTSCInt(dtbMail.Rows[0]["em_id"]), ref dsMail);
								int j = 0;
								
								// Recipients of types A, C and D are gathered into ';' lists, then
								// trimmed and split. A type with no recipients leaves its array
								// null, so the nested call writes no header for it.
								for (j = 0; j <= dsMail.Tables["EMAILDES"].Rows.Count - 1; j++)
								{
									string switchVar = CLN__STD.NTSCStr(dsMail.Tables["EMAILDES"].Rows[j]["emd_tipodes"]);
									if (Operators.CompareString(switchVar, "A", false) == 0) //se il destinatario è di tipo A 
									{
										strTo1 = strTo1 + CLN__STD.NTSCStr(dsMail.Tables["EMAILDES"].Rows[j]["emd_dest"]) + ";";
									}
									else if (Operators.CompareString(switchVar, "C", false) == 0) //se il destinatario è di tipo C 
									{
										strCC1 = strCC1 + CLN__STD.NTSCStr(dsMail.Tables["EMAILDES"].Rows[j]["emd_dest"]) + ";";
									}
									else if (Operators.CompareString(switchVar, "D", false) == 0) //se il destinatario è di tipo D 
									{
										strBCC1 = strBCC1 + CLN__STD.NTSCStr(dsMail.Tables["EMAILDES"].Rows[j]["emd_dest"]) + ";";
									}
								}
								if (strTo1.Length > 0)
								{
									vDest = strTo1.Trim(';').Split(';');
								}
								if (strCC1.Length > 0)
								{
									vDestCc = strCC1.Trim(';').Split(';');
								}
								if (strBCC1.Length > 0)
								{
									vDestCcn = strBCC1.Trim(';').Split(';');
								}
								
								// em_testomsg is passed to the nested call as its HTML body, with
								// an empty plain-text body.
								strTesto1 = CLN__STD.NTSCStr(dsMail.Tables["EMAILS"].Rows[0]["em_testomsg"]);
								
								//elaboro allegati dalla directory
								for (j = 0; j <= dsMail.Tables["EMAILALL"].Rows.Count - 1; j++)
								{
									// A '?' in the file name is turned into a space and written
									// back to the row, so the decoded file, its path and the cid
									// replacement all use the same name.
									dsMail.Tables["EMAILALL"].Rows[j]["ema_nomf"] = CLN__STD.NTSCStr(dsMail.Tables["EMAILALL"].Rows[j]["ema_nomf"]).Replace("?", " ");
									// DecodificaAllegato must succeed for every stored attachment,
									// or the whole build returns false. The path under
									// oApp.Dir\allegati\strCartellaId is then added to the nested
									// call's attachment list.
									if (! DecodificaAllegato(CLN__STD.NTSCStr(dsMail.Tables["EMAILALL"].Rows[j]["ema_folder"]), CLN__STD.NTSCInt(dsMail.Tables["EMAILALL"].Rows[j]["ema_riga"]), CLN__STD.NTSCStr(dsMail.Tables["EMAILALL"].Rows[j]["ema_nomf"])))
									{
										return CreaEmailRet;
									}
									string strFileEmail = oApp.Dir + "\\allegati\\" + strCartellaId + "\\" + CLN__STD.NTSCStr(dsMail.Tables["EMAILALL"].Rows[j]["ema_nomf"]);
									arAllegati1.Add(strFileEmail);
									//elaboro allegati Inline
									int oldNum = strTesto1.IndexOf("\"cid:");
									while (oldNum != -1)
									{
										int newNum = strTesto1.IndexOf("\">", oldNum);
										if (newNum != -1)
										{
											int cidLength = strTesto1.IndexOf("@", oldNum, newNum - oldNum);
											if ((cidLength != -1) & cidLength < newNum)
											{
												strTesto1 = strTesto1.Remove(cidLength, newNum - cidLength);
											}
										}
										oldNum = strTesto1.IndexOf("\"cid:", oldNum + 5);
									}
									strTesto1 = strTesto1.Replace("cid:" + CLN__STD.NTSCStr(dsMail.Tables["EMAILALL"].Rows[j]["ema_nomf"]), "file://" + strFileEmail);
								}
								
								// The attached subject is passed through strOtherTitle and cleared
								// on both exits, so later calls go back to em_oggetto.
								strOtherTitle = CLN__STD.NTSCStr(dsMail.Tables["EMAILS"].Rows[0]["em_oggetto"]);
								if (! CreaEmail(vDest, vDestCc, vDestCcn, strTesto1, "", arAllegati1, CLN__STD.NTSCStr(dsMail.Tables["EMAILS"].Rows[0]["em_meeting"]), ref strEmail1))
								{
									strOtherTitle = "";
									return CreaEmailRet;
								}
								strOtherTitle = "";
								// The nested message text is appended as the content of the rfc822
								// part.
								sbHeader.Append(strEmail1);
							}
						}
						inx++;
					}
					
					//gestione allegati Inline
					int inxInline = 0;
					for (inxInline = 0; inxInline <= dtbInline.Rows.Count - 1; inxInline++)
					{
						// Inline parts carry a Content-ID taken from the cid column and no
						// Content-Disposition.
						sbHeader.Append("--" + strBoundary + "\r\n" + "Content-Type: " + ValoreIntestazione(CLN__STD.NTSCStr(dtbInline.Rows[inxInline]["ctype"])) + "; name=\"" + ValoreIntestazione(CLN__STD.NTSCStr(dtbInline.Rows[inxInline]["nome"])) + "\"\r\n" + "Content-Transfer-Encoding: base64\r\n" + "Content-ID: <" + ValoreIntestazione(CLN__STD.NTSCStr(dtbInline.Rows[inxInline]["cid"])) + ">\r\n\r\n");
						
						sbHeader.Append(CLN__STD.NTSCStr(dtbInline.Rows[inxInline]["file"]) + "\r\n\r\n");
					}
					
					sbHeader.Append("--" + strBoundary + "--\r\n");
				}
				
				oThis = this;
				// Both identifiers, both bodies, the attachment and inline tables and a translated
				// label are passed to PreparaDatiDb; if it fails, strEmail is not set.
				if (PreparaDatiDb(dtbAllegati, dtbInline, strMessageID, strHtml, strTesto, MessaggioID, strMeeting, oApp.Tr(ref oThis, 128974763889450995, "Posta in uscita")) == false)
				{
					return CreaEmailRet;
				}
				oRow = null;
				strEmail = sbHeader.ToString();
				return true;
			}
			catch (Exception exc)
			{
				oThis = this;
				// GestErrorCallThrow decides whether the handled error is thrown again as
				// NTSException or raised as a remote event, after which the method returns false.
				if (CLN__STD.GestErrorCallThrow())
				{
					throw new NTSException(CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
				}
				eArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref oThis, "", oApp.InfoError, "", false));
				this.ThrowRemoteEvent(ref eArgs);
			}
			return CreaEmailRet;
		}
		
		//riporta il valore di un'intestazione su una sola riga
		private static string ValoreIntestazione(string strValore)
		{
			// Null is returned unchanged. Any other value loses its CR and LF characters, e.g.
			// "Ciao\r\nX: y" becomes "CiaoX: y", so a subject, name or address cannot start a new
			// header line.
			if (strValore == null)
			{
				return strValore;
			}
			return strValore.Replace("\r", "").Replace("\n", "");
		}
	}
}
