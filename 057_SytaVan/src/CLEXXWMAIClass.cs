/*
 * Applies a reset rule to a data row when its type column changes, and moves an e-mail that has
 * just been sent into a destination folder on an IMAP server. SalvaPostaInviataImap reads the
 * Message-ID from the raw message and gets the source and destination folders from oCldWmai. It
 * connects through Imap_Connessione using the account fields in dttDati.Rows[0], then sends LIST,
 * SELECT, FETCH, UID STORE, UID COPY and EXPUNGE through Imap_RunCommand, and ends with
 * Imap_Disconnessione. These methods share the swOutImap and srInImap streams, the strImapSep
 * separator set at login, and the strImapPref tag that Imap_Response uses to find where a reply
 * ends. Imap_Connessione must succeed before any command is sent.
 */
using System;
using System.Data;
using System.Text.RegularExpressions;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace SytaVan
{
    using global::System;
    using global::System.Collections;
    using global::System.ComponentModel;
    using global::System.Data;
    using global::System.Diagnostics;

    public partial class CLEXXWMAI : CLE__BASN
    {
        /// <summary>
        /// Reacts only to the proposed values "I", "E" and "X". "I" zeroes xx_lead and xx_conto,
        /// "E" blanks xx_operat, and "X" does both. In all three cases xx_organig is zeroed unless
        /// bSalta is true. Any other value, including an empty one, leaves the row unchanged.
        /// </summary>
        public virtual void BeforeColUpdateMOCO_xx_tipo(object sender, DataColumnChangeEventArgs e)
        {
            try
            {
                string prova;

                prova = CLN__STD.NTSCStr(e.ProposedValue);
                // CompareString with false does a binary comparison, so a lowercase "i" matches
                // none of the branches.
                if (Operators.CompareString(prova, "I", false) == 0)
                {
                    e.Row["xx_lead"] = "0";
                    e.Row["xx_conto"] = "0";
                    if (bSalta == false)
                        e.Row["xx_organig"] = "0";
                }
                else if (Operators.CompareString(prova, "E", false) == 0)
                {
                    e.Row["xx_operat"] = " ";
                    if (bSalta == false)
                        e.Row["xx_organig"] = "0";
                }
                else if (Operators.CompareString(prova, "X", false) == 0)
                {
                    e.Row["xx_lead"] = "0";
                    e.Row["xx_conto"] = "0";
                    e.Row["xx_operat"] = " ";
                    if (bSalta == false)
                        e.Row["xx_organig"] = "0";
                }
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;

                // When GestErrorCallThrow is true the error leaves wrapped in an NTSException.
                // Otherwise the same message goes out through ThrowRemoteEvent, the project error
                // is cleared, and the method returns normally. The other handlers in this class
                // follow the same pattern.
                if (CLN__STD.GestErrorCallThrow())
                    throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                NTSEventArgs evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                ThrowRemoteEvent(ref evArgs);
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Returns true only after UID COPY has been accepted and the expunge step has run. It
        /// returns false if there is no Message-ID header, if the folder lookup fails, if
        /// connection retries run out, if the destination folder is missing, or if the SELECT,
        /// search or copy retries run out. It also returns false after a caught exception that is
        /// not rethrown.
        /// </summary>
        public virtual bool SalvaPostaInviataImap(string strEmail)
        {
            object oThis = this;
            NTSEventArgs evArgs;
            try
            {
                int lInizioIDmessaggio = 0;
                int lFineIDmessaggio = 0;
                int lQnt = 0;
                string strUID = "";
                string strDestinazione = "Sent";
                string strInvioRiceve = "Sent";

                // Each retry stage waits 100 ms between attempts and allows at most 100 retries,
                // so one stage can take about ten seconds.
                int lCicliRef = 0;
                int lMaxCicliRef = 100;
                int lCicliWait = 100;

                string strRitorno = "";
                string strRitornoFetch;
                string strMessaggioID = "";
                string[] strSplitMex;
                string strElementoMex;
                string strUIDexpunge = "";

                int lCicloEliminaMexUID;
                int i;
                bool bTrovato = false;

                // Ricava l'id del messaggio
                if (strEmail.IndexOf("Message-ID: <") == -1)
                    return false;
                // Adding 12, the length of "Message-ID: ", puts the start on "<". The substring
                // keeps both angle brackets: for "Message-ID: <abc@x>" at index 0, start is 12,
                // end is 18 and the length is 7, giving "<abc@x>". If no ">" follows, Substring
                // throws and the catch block handles it.
                lInizioIDmessaggio = strEmail.IndexOf("Message-ID: <") + 12;
                lFineIDmessaggio = strEmail.IndexOf(">", lInizioIDmessaggio);
                strMessaggioID = strEmail.Substring(lInizioIDmessaggio, lFineIDmessaggio + 1 - lInizioIDmessaggio);

                // Both folder variables start as "Sent" and are passed by ref, so the lookup for
                // the account's em_email can replace them with the configured sent folder and
                // destination folder.
                if (oCldWmai.GetImapPostaArrivoInviata(strDittaCorrente, CLN__STD.NTSCStr(dttDati.Rows[0]["em_email"]), ref strInvioRiceve, ref strDestinazione) == false)
                {
                    strLastError = oApp.Tr(ref oThis, 129864938328823738,"Errore in fase di spostamento dell'e-mail appena inviata.");
                    evArgs = new NTSEventArgs("", strLastError);
                    ThrowRemoteEvent(ref evArgs);
                    return false;
                }

                // Il var. lMaxCicliRef mi permette di ripetere la richiesta di connessione al server per lMaxCicliRef volte
                while (Imap_Connessione(strDittaCorrente, CLN__STD.NTSCStr(dttDati.Rows[0]["em_nomeserv"]), CLN__STD.NTSCInt(dttDati.Rows[0]["em_portaserv"]), CLN__STD.NTSCStr(dttDati.Rows[0]["em_email"]), CLN__STD.NTSCStr(dttDati.Rows[0]["em_exchuser"]), CLN__STD.NTSCStr(dttDati.Rows[0]["em_pwdmail"]), Operators.CompareString(CLN__STD.NTSCStr(dttDati.Rows[0]["em_securec"]), "S", false) == 0) == false)
                {
                    // Each failed Imap_Connessione counts one retry, so there are 101 attempts in
                    // all before the error is raised. The connection uses SSL when em_securec is
                    // "S".
                    if (lCicliRef >= lMaxCicliRef)
                    {
                        strLastError = oApp.Tr(ref oThis, 129864938328848738,"Errore in fase di connessione al server.");
                        evArgs = new NTSEventArgs("", strLastError);
                        ThrowRemoteEvent(ref evArgs);
                        return false;
                    }
                    lCicliRef++;
                    System.Threading.Thread.Sleep(lCicliWait);
                }

                // Sostituisce il separatore delle cartelle con quello del server IMAP
                strInvioRiceve = strInvioRiceve.Replace(@"\", strImapSep);
                // Folder names stored with backslashes are converted to the separator the server
                // reported in its LIST reply, so "A\B" becomes "A/B" when the separator is "/".
                strDestinazione = strDestinazione.Replace(@"\", strImapSep);

                // Controllo esistenza della cartella di destinazione
                strRitorno = Imap_RunCommand("LIST \"\" \"" + strDestinazione + "\"");
                // Under IMAP, a LIST for a name that does not exist still ends in a tagged OK but
                // has no untagged "* LIST" line, so both markers are required. This branch only
                // fills strLastError and raises no event.
                if (((strRitorno.IndexOf(strImapPref + " OK") != -1) && (strRitorno.IndexOf("* LIST") != -1)) == false)
                {
                    strLastError = oApp.Tr(ref oThis, 129864938328888738,"Errore in fase di copia del messaggio da |'" + strInvioRiceve + "'| a |'" + strDestinazione + "'|: la cartella di destinazione non esiste sul server IMAP");
                    Imap_Disconnessione();
                    return false;
                }

                // This one counter is shared by the SELECT, search and copy retries below, so the
                // 100 retries are a combined budget for all three.
                lCicliRef = 0;
                // Il var. lMaxCicliRef mi permette di ripetere la ricerca del messaggio (UID COPY) per lMaxCicliRef volte
                while (true)
                {
                    // da usare il UID delle singole mail
                    strRitorno = Imap_RunCommand("SELECT \"" + strInvioRiceve + "\"");

                    // Until SELECT on the sent folder returns a tagged OK, the loop waits and
                    // selects again.
                    if (strRitorno.IndexOf(strImapPref + " OK") == -1)
                    {
                        if (lCicliRef < lMaxCicliRef)
                        {
                            lCicliRef++;
                            System.Threading.Thread.Sleep(lCicliWait);
                        }
                        else
                        {
                            strLastError = oApp.Tr(ref oThis, 129864938047264235,"Errore in fase di copia del messaggio da |'" + strInvioRiceve + "'| a |'" + strDestinazione + "'|: la cartella di partenza non esiste sul server IMAP");
                            Imap_Disconnessione();
                            return false;
                        }
                    }
                    else
                    {
                        // Takes the second space-separated word of the SELECT reply: with a reply
                        // starting "* 42 EXISTS" it gets 42, so it fetches 27:*, the last 16
                        // messages. A folder with 10 messages gives -5, which is raised to 1.
                        lQnt = CLN__STD.NTSCInt(strRitorno.Split(' ')[1]) - 15;
                        if (lQnt < 1)
                            lQnt = 1;

                        // Ricerca tra le ultime e-mail spedite del Sommario della mail trovata spedita come da var. strMessaggioID
                        strRitornoFetch = Imap_RunCommand("FETCH " + Convert.ToString(lQnt) + ":* (UID ENVELOPE)");
                        // Splitting on CRLF gives one line per FETCH result. The loop below walks
                        // from the last line back, so the newest messages are checked first.
                        strSplitMex = strRitornoFetch.Split(new[] { "\r\n" }, StringSplitOptions.RemoveEmptyEntries);
                        strUID = "";

                        // Iterazione sui sommari delle mail trovate, la ricerca parte dal sommario piu recente per quelli meno recenti
                        for (i = strSplitMex.Length - 1; i >= 0; i--)
                        {
                            strElementoMex = strSplitMex[i];
                            // Controllo se il sommario e' appartiene la mail appena spedita
                            if (strElementoMex.IndexOf(strMessaggioID) > -1)
                            {
                                // Controllo se il sommario e' nella forma richiesta
                                if (Regex.Match(strElementoMex, @"\* ([0-9a-zA-Z]*) FETCH \(UID ([0-9A-Za-z]*) ").Success)
                                {
                                    // Group 2 is the UID used by UID STORE and UID COPY. Group 1
                                    // is the sequence number that EXPUNGE reports: for "* 40 FETCH
                                    // (UID 1234 ENVELOPE ..." strUID is "1234" and strUIDexpunge
                                    // is "40".
                                    strUID = Regex.Match(strElementoMex, @"\* ([0-9a-zA-Z]*) FETCH \(UID ([0-9A-Za-z]*) ").Groups[2].Value;
                                    strUIDexpunge = Regex.Match(strElementoMex, @"\* ([0-9a-zA-Z]*) FETCH \(UID ([0-9A-Za-z]*) ").Groups[1].Value;
                                    bTrovato = true;
                                    break;
                                }
                            }
                        }

                        if (bTrovato == false)
                        {
                            if (lCicliRef < lMaxCicliRef)
                            {
                                lCicliRef++;
                                System.Threading.Thread.Sleep(lCicliWait);
                            }
                            else
                            {
                                // strRitorno still holds the last SELECT reply here, and it is
                                // appended to the error text.
                                strLastError = oApp.Tr(ref oThis, 129865507030499132,"Errore in fase di ricerca del messaggio appena inviato in  |'" + strInvioRiceve + "'|. Messaggio non trovato") + strRitorno;
                                Imap_Disconnessione();
                                return false;
                            }
                        }
                        else
                        {
                            // "Marchia" il messaggio appena inviato come LETTO
                            Imap_RunCommand("UID STORE " + strUID + " +FLAGS (\\Seen)");
                            // The message is marked \Seen before copying, so the copy in the
                            // destination folder carries that flag. Only the tagged reply of the
                            // copy decides whether to retry.
                            strRitorno = Imap_RunCommand("UID COPY " + strUID + " \"" + strDestinazione + "\"");

                            // Questo controllo e' strettamente legato al fatto che si conosca il UID del messaggio da copiare (se si conosce il UID il metodo appena richiamato il UID COPY risulta piu' sicuro)
                            if (strRitorno.IndexOf(strImapPref + " BAD ") > -1 | strRitorno.IndexOf(strImapPref + " NO ") > -1)
                            {
                                // A BAD or NO reply to the copy restarts the loop from SELECT, so
                                // the message is searched for again before the next copy attempt.
                                if (lCicliRef < lMaxCicliRef)
                                {
                                    lCicliRef++;
                                    System.Threading.Thread.Sleep(lCicliWait);
                                }
                                else
                                {
                                    strLastError = oApp.Tr(ref oThis, 129864957920277204,"Attenzione: non è stato possibile spostare la mail appena inviata in |'" + strDestinazione + "'|. Errore: ") + strRitorno;
                                    Imap_Disconnessione();
                                    return false;
                                }
                            }
                            else
                            {
                                // Elimina tutti i messaggi appena inviati corrispondenti al ID recuperato dal messaggio appena inviato che si trova nella posta INVIATA
                                Imap_RunCommand("UID STORE " + strUID + " FLAGS \\deleted");
                                // After \Deleted is set, EXPUNGE is sent up to 11 times (counter
                                // values 0 to 10), 50 ms apart, until the reply contains "*
                                // <sequence number> EXPUNGE". Whether or not that line appears,
                                // the outer loop then ends and the method returns true.
                                lCicloEliminaMexUID = 0;
                                do
                                {
                                    strRitorno = Imap_RunCommand("EXPUNGE");
                                    if (strRitorno.IndexOf("* " + strUIDexpunge + " EXPUNGE") > -1)
                                    {
                                        break;
                                    }

                                    System.Threading.Thread.Sleep(50);

                                    lCicloEliminaMexUID = lCicloEliminaMexUID + 1;
                                }
                                while (lCicloEliminaMexUID <= 10);
                                // Leaves the while (true) loop; this is the only exit that reaches
                                // the success path.
                                break;
                            }
                        }
                    }
                }

                Imap_Disconnessione();

                return true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                // Closes and clears the writer after an exception, so a later Imap_Disconnessione
                // sees no open session and sends nothing.
                if (swOutImap != null)
                {
                    try
                    {
                        swOutImap.Close();
                    }
                    catch (Exception)
                    {
                    }
                    swOutImap = null;
                }

                if (CLN__STD.GestErrorCallThrow())
                    throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                ThrowRemoteEvent(ref evArgs);
                ProjectData.ClearProjectError();
            }
            return false;
        }

        /// <summary>
        /// Opens a TCP connection, wraps it in SSL when bSSL is true, and reads the greeting. It
        /// then optionally runs STARTTLS, logs in, and reads the folder separator from LIST "" "*".
        /// It returns true only after all of these steps; on every other path the finally block
        /// closes the client and clears both streams.
        /// </summary>
        public virtual bool Imap_Connessione(string strDitta, string strServer, int lPorta, string strEmail, string strUser, string strPassCript, bool bSSL)
        {
            string s;
            int i;
            int j;
            bool bTls = false;
            System.Net.Sockets.TcpClient oTcpClient = null;
            bool bConnesso = false;
            object oThis = this;
            NTSEventArgs evArgs;

            i = 0;
            j = 0;

            try
            {
                oTcpClient = new System.Net.Sockets.TcpClient();
                oTcpClient.Connect(strServer, lPorta);

                // Recupero il valore del tag USE TLS TRUE o FALSE
                bTls = Conversions.ToBoolean(oCldWmai.GetSettingBusDitt(strDitta, "BSEMGMAI", "OPZIONI", ".", "UsaTls_" + strEmail, "0", ".", "0"));

                // Plain streams are created first. They are replaced when SSL or STARTTLS wraps
                // the connection, and the STARTTLS choice is the company setting "UsaTls_" plus
                // the e-mail, which defaults to "0".
                swOutImap = new System.IO.StreamWriter(oTcpClient.GetStream());
                srInImap = new System.IO.StreamReader(oTcpClient.GetStream(), true);

                if (bSSL == true)
                {
                    // Il S.S.L. prevede sempre la comunicazione cifrata mediante chiave pubblica e chiave privata
                    var svr = new System.Net.Security.SslStream((System.IO.Stream)oTcpClient.GetStream());
                    try
                    {
                        // The first handshake uses default certificate validation. If it fails, a
                        // new TcpClient is opened and the handshake is repeated with
                        // CertificateValidationCallback. If that also fails, the exception goes to
                        // the outer handler.
                        svr.AuthenticateAsClient(strServer);
                    }
                    catch (Exception ex)
                    {
                        ProjectData.SetProjectError(ex);
                        try
                        {
                            // In caso di errore riprovo la connessione con la validazione del certificato personalizzata
                            svr.Close();
                            // Connessione al Server
                            oTcpClient = new System.Net.Sockets.TcpClient();
                            oTcpClient.Connect(strServer, lPorta);
                            svr = new System.Net.Security.SslStream((System.IO.Stream)oTcpClient.GetStream(), false, CertificateValidationCallback);
                            svr.AuthenticateAsClient(strServer);
                        }
                        catch (Exception ex1)
                        {
                            ProjectData.SetProjectError(ex1);
                            svr.Close();
                            throw ex1;
                        }

                        ProjectData.ClearProjectError();
                    }
                    swOutImap = new System.IO.StreamWriter(svr);
                    srInImap = new System.IO.StreamReader(svr, true);
                    // La risposta deve iniziare con "* OK" altrimento c'è stato un errore nella procedura di connessione
                    s = srInImap.ReadLine();
                }
                else
                {
                    // La risposta deve iniziare con "* OK" altrimento c'è stato un errore nella procedura di connessione
                    s = srInImap.ReadLine();
                }

                // PadRight(4).Substring(4) removes the first four characters without throwing on
                // short replies: "* NO busy" gives " busy", and "*" gives "".
                if (s.StartsWith("* OK") == false)
                {
                    evArgs = new NTSEventArgs("", oApp.Tr(ref oThis, 129844828164146767,"Messaggio di errore dal server: ") + s.PadRight(4).Substring(4));
                    ThrowRemoteEvent(ref evArgs);
                    return false;
                }

                if (bTls == true)
                {
                    // STARTTLS is sent only after a good greeting. The stream is wrapped only
                    // after a tagged OK, allowing TLS 1.0, 1.1 and 1.2 with no revocation check.
                    swOutImap.WriteLine(strImapPref + " STARTTLS");
                    swOutImap.Flush();
                    s = Imap_Response();
                    if (s.StartsWith(strImapPref + " OK") == false)
                    {
                        evArgs = new NTSEventArgs("", oApp.Tr(ref oThis, 129858588555180157,"Messaggio di errore dal server: ") + s.PadRight(4).Substring(4));
                        ThrowRemoteEvent(ref evArgs);
                        return false;
                    }

                    // S.S.L. prevede sempre la comunicazione cifrata mediante chiave pubblica e chiave privata
                    // TRASFORMO LA COMUNICAZIONE IN FORMATO SSL
                    var ServerTls = new System.Net.Security.SslStream((System.IO.Stream)oTcpClient.GetStream());
                    try
                    {
                        ServerTls.AuthenticateAsClient(strServer, null, System.Security.Authentication.SslProtocols.Tls | System.Security.Authentication.SslProtocols.Tls11 | System.Security.Authentication.SslProtocols.Tls12, false);
                        swOutImap = new System.IO.StreamWriter(ServerTls);
                        srInImap = new System.IO.StreamReader(ServerTls, true);
                    }
                    catch (Exception ex)
                    {
                        ProjectData.SetProjectError(ex);
                        ServerTls.Close();
                        throw ex;
                    }
                    // ...FINE

                }
                // strPassCript is passed by ref to CLN__STD.Decodifica, and the value it leaves is
                // what LOGIN sends. When strUser is blank or only spaces, strEmail is used as the
                // user name.
                CLN__STD.Decodifica(ref strPassCript);
                swOutImap.WriteLine(strImapPref + " LOGIN " + Imap_Quote(CLN__STD.NTSCStr(Interaction.IIf(Operators.CompareString(strUser.Trim(), "", false) == 0, strEmail, strUser))) + " " + Imap_Quote(strPassCript) + "");
                swOutImap.Flush();
                // Only a tagged NO counts as a failed login. BAD and any other reply go on to the
                // LIST step.
                s = Imap_Response();
                // Devo trovare "A001 OK LOGIN completed "
                if (s.StartsWith(strImapPref + " NO"))
                {
                    evArgs = new NTSEventArgs("", oApp.Tr(ref oThis, 129844829902445829,"Messaggio di errore dal server: ") + s.PadRight(4).Substring(4));
                    ThrowRemoteEvent(ref evArgs);
                    return false;
                }

                // Prendo il delimitatore della gerarchia del archiviazione nel IMAP
                s = Imap_RunCommand("LIST \"\" \"*\"");
                if (s.StartsWith(strImapPref + " NO") | s.StartsWith(strImapPref + " BAD"))
                {
                    evArgs = new NTSEventArgs("", oApp.Tr(ref oThis, 130065421871537787,"Messaggio di errore dal server: ") + s.PadRight(4).Substring(4));
                    ThrowRemoteEvent(ref evArgs);
                    return false;
                }
                else
                {
                    // The separator is the first quoted text after the first ")" in the whole
                    // reply: for `* LIST (\HasNoChildren) "/" "INBOX"` this gives "/".
                    i = s.IndexOf(")");
                    i = s.IndexOf("\"", i + 1);
                    j = s.IndexOf("\"", i + 1);
                    strImapSep = s.Substring(i + 1, j - (i + 1));
                }

                bConnesso = true;
                return true;
            }
            catch (System.Net.Sockets.SocketException e)
            {
                ProjectData.SetProjectError(e);
                evArgs = new NTSEventArgs("", oApp.Tr(ref oThis, 129163088532187500,"Collegamento al server non riuscito.\r\nVerificare che i dati siano corretti e il server sia raggiungibile."));
                ThrowRemoteEvent(ref evArgs);
                ProjectData.ClearProjectError();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);

                if (CLN__STD.GestErrorCallThrow())
                    throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                ThrowRemoteEvent(ref evArgs);
                ProjectData.ClearProjectError();
            }
            finally
            {
                // Also runs after the early false returns inside the try block, so a connection
                // that is not fully set up never leaves open streams behind.
                if (bConnesso == false)
                {
                    if (oTcpClient != null)
                        oTcpClient.Close();
                    swOutImap = null;
                    srInImap = null;
                }
            }
            return false;
        }

        private static string Imap_Quote(string strValore)
        {
            // Backslashes are doubled before quotes are escaped, so the added escapes are not
            // doubled again: a"b\c becomes "a\"b\\c". A null value becomes "".
            return "\"" + (strValore ?? "").Replace("\\", "\\\\").Replace("\"", "\\\"") + "\"";
        }

        public virtual bool Imap_Disconnessione()
        {
            try
            {
                // With no writer there is no session, so it reports success without sending
                // LOGOUT.
                if (swOutImap == null)
                    return true;
                swOutImap.WriteLine(strImapPref + " LOGOUT");
                swOutImap.Flush();
                swOutImap.Close();
                swOutImap = null;
                return true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;

                if (CLN__STD.GestErrorCallThrow())
                    throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                NTSEventArgs evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                ThrowRemoteEvent(ref evArgs);
                ProjectData.ClearProjectError();
            }

            return false;
        }

        public virtual string Imap_RunCommand(string strCommand)
        {
            string functionReturnValue = "";
            try
            {
                // Every command carries the same strImapPref tag, which is how Imap_Response knows
                // which line ends the reply. If there is no connection, the writer is null and,
                // when errors are not rethrown, the method returns "".
                swOutImap.WriteLine(strImapPref + " " + strCommand);
                swOutImap.Flush();
                functionReturnValue = Imap_Response();
                return functionReturnValue;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;

                if (CLN__STD.GestErrorCallThrow())
                    throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                NTSEventArgs evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                ThrowRemoteEvent(ref evArgs);
                ProjectData.ClearProjectError();
            }
            return functionReturnValue;
        }

        public virtual string Imap_Response()
        {
            string strRisp = "";
            var sb = new System.Text.StringBuilder();
            string strRiga = "";

            try
            {
                do
                {
                    // Reads lines until one starts with the tag followed by OK, NO or BAD, adding
                    // CRLF to each line kept. Lines starting "* BYE", in any case, are dropped. If
                    // the stream ends, ReadLine gives null, StartsWith throws, and the method
                    // returns "".
                    strRiga = srInImap.ReadLine();
                    if (strRiga.StartsWith("* BYE", StringComparison.CurrentCultureIgnoreCase) == false)
                        sb.Append(strRiga + "\r\n");
                }
                while (!(strRiga.StartsWith(strImapPref + " OK") || strRiga.StartsWith(strImapPref + " NO ") || strRiga.StartsWith(strImapPref + " BAD ")));
                strRisp = sb.ToString();
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;

                if (CLN__STD.GestErrorCallThrow())
                    throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                NTSEventArgs evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                ThrowRemoteEvent(ref evArgs);
                ProjectData.ClearProjectError();
            }

            return strRisp;
        }

        public virtual void RitornaEmailEDittaDaCombo(string strEmailDitta, ref string strDitta, ref string strEmail)
        {
            string[] v;

            try
            {
                // Splits a combo entry such as "user - D1" into the e-mail "user" and the company
                // "D1". Without " - " the company is strDittaCorrente. An empty entry gives an
                // empty array, so v[0] throws and the handler runs.
                v = strEmailDitta.Split(new[] { " - " }, StringSplitOptions.RemoveEmptyEntries);

                strEmail = v[0];
                strDitta = strDittaCorrente;
                if (v.Length > 1)
                    strDitta = v[1];
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;

                if (CLN__STD.GestErrorCallThrow())
                    throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                NTSEventArgs evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                ThrowRemoteEvent(ref evArgs);
                ProjectData.ClearProjectError();
            }
        }
    }
}
