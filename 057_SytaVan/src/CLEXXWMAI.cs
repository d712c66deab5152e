/*
 * Supports composing an e-mail: it builds an empty dataset with the EMAILS, EMAILALL and EMAILDES
 * tables, or loads an existing message, and prepares the sender list, the "(Nessuno)" list, the
 * signature and an HTML body that quotes an existing message. Data access goes through oCldWmai,
 * and the working dataset is kept in dsShared with BeforeColUpdate and AfterColUpdate hooked to
 * the EMAILS table. The column handlers normalise em_serie and em_tipork and record the last
 * non-blank codditt in strDittaCorrente, which CaricaMittenti later uses to move that codditt's
 * sender to the top. PreparaCorpo reads EMAILS and EMAILDES from dsShared, so LeggiDatiEmail or
 * LeggiStrutturaDB must have run first. Every method routes exceptions through CLN__STD.GestError,
 * either rethrowing them as NTSException or raising a remote event, and the bool methods then
 * return false.
 */
using System;
using System.Data;
using System.IO;
using System.Text;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace SytaVan
{
	public partial class CLEXXWMAI : CLE__BASN
	{
        /// <summary>
        /// Runs while an em_serie value is changing and replaces an empty value with a single space
        /// before it is stored.
        /// </summary>
        public virtual void BeforeColUpdate_em_serie(object sender, System.Data.DataColumnChangeEventArgs e)
        {
            try
            {

                // The value is not trimmed, so only an empty or null value is replaced and a run
                // of spaces is kept as it is; for example, "" becomes " ".
                if ((CLN__STD.NTSCStr(e.ProposedValue) ?? "") == ("" ?? "")) e.ProposedValue = " ";
            }
            catch (Exception ex)
            {
                // GestErrorCallThrow decides whether the error is rethrown as NTSException or only
                // reported to listeners through a remote event; in the second case the error is
                // cleared and the handler returns normally.
                ProjectData.SetProjectError(ex);
                object oThis = this;
                if (CLN__STD.GestErrorCallThrow()) throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                var evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                ThrowRemoteEvent(ref evArgs);
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Runs while em_tipork is changing and turns a blank value into "-", which is the same
        /// value SetDefaultValue puts in new rows.
        /// </summary>
        public virtual void BeforeColUpdate_em_tipork(object sender, System.Data.DataColumnChangeEventArgs e)
        {
            try
            {

                // Unlike em_serie, the value is trimmed first, so "   " is also replaced by "-".
                if ((CLN__STD.NTSCStr(e.ProposedValue).Trim() ?? "") == ("" ?? "")) e.ProposedValue = "-";
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                if (CLN__STD.GestErrorCallThrow()) throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                var evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                ThrowRemoteEvent(ref evArgs);
                ProjectData.ClearProjectError();
            }
        }

        /// <summary>
        /// Runs after codditt has changed and keeps the new code in strDittaCorrente, where
        /// CaricaMittenti looks for it.
        /// </summary>
        public virtual void AfterColUpdate_codditt(object sender, System.Data.DataColumnChangeEventArgs e)
        {
            try
            {

                // A blank or whitespace value leaves strDittaCorrente unchanged, so the last
                // non-blank code is kept; the stored value is the untrimmed string.
                if (!((CLN__STD.NTSCStr(e.ProposedValue).Trim() ?? "") == ("" ?? "")))
                    strDittaCorrente = CLN__STD.NTSCStr(e.ProposedValue);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                if (CLN__STD.GestErrorCallThrow()) throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                var evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                ThrowRemoteEvent(ref evArgs);
                ProjectData.ClearProjectError();
            }
        }
		
		
        /// <summary>
        /// Reports whether a file exists at the given path.
        /// </summary>
        public virtual bool EsisteFile(string strPath)
        {
            bool EsisteFileRet = default;
            try
            {

                // File.Exists returns false instead of throwing for a null, empty or malformed
                // path and for a path the process cannot access, so the catch branch is seldom
                // reached.
                EsisteFileRet = File.Exists(strPath);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                if (CLN__STD.GestErrorCallThrow()) throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                var evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                ThrowRemoteEvent(ref evArgs);
                ProjectData.ClearProjectError();
            }

            return EsisteFileRet;
        }

        /// <summary>
        /// Fills dttMitt with the sender addresses for strUser, moves the row for the current
        /// codditt to the top, and replaces each codditt with a display string made from the
        /// address and the code.
        /// </summary>
        public virtual bool CaricaMittenti(string strUser, ref DataTable dttMitt)
        {
            bool CaricaMittentiRet = default;
            int i = 0;
            try
            {

                // A false result from the data layer is passed on as it is, without a message and
                // without touching the rows.
                if (!oCldWmai.CaricaMittenti(strUser, ref dttMitt))
                {
                    CaricaMittentiRet = false;
                    return CaricaMittentiRet;
                }
                // An empty result is treated as a failure: the operator is told, and false is
                // returned before the reordering below runs.
                if (Conversions.ToBoolean(dttMitt.Rows.Count == 0))
                {
                    object oTr = this;
                    var evMsg = new NTSEventArgs("", oApp.Tr(ref oTr, 129055316199259256L, "Impossibile caricare gli indirizzi e-mail associati all'operatore.\r\nVerificare che l'operatore sia definito nell'organizzazione aziendale"));
                    ThrowRemoteEvent(ref evMsg);
                    CaricaMittentiRet = false;
                    return CaricaMittentiRet;
                }
                // Mette, se esiste, la ditta corrente come prima riga
                var loopTo = Conversions.ToInteger(dttMitt.Rows.Count - 1);
                // The search stops at the first match. If no row has codditt equal to
                // strDittaCorrente, the order is left unchanged.
                for (i = 0; i <= loopTo; i++)
                {
                    if ((CLN__STD.NTSCStr(dttMitt.Rows[i]["codditt"]) ?? "") == (strDittaCorrente ?? ""))
                    {
                        if ((i != 0))
                        {
                            // Scambia le righe
                            object[] Array = dttMitt.Rows[0].ItemArray;
                            // The rows are swapped by exchanging their whole ItemArray values. For
                            // example, with codditt values A, B, C and strDittaCorrente = C, rows
                            // 0 and 2 trade contents, giving C, B, A.
                            dttMitt.Rows[0].ItemArray = dttMitt.Rows[i].ItemArray;
                            dttMitt.Rows[i].ItemArray = Array;
                        }

                        break;
                    }
                }
                // Elabora i valori associati alle ditte
                var loopTo1 = Conversions.ToInteger(dttMitt.Rows.Count - 1);
                // This must run after the reordering, because it overwrites codditt and the
                // comparison above needs the raw code.
                for (i = 0; i <= loopTo1; i++)
                {
                    // For example, em_email "x@y" with codditt "01" becomes "x@y - 01", while a
                    // row with an empty codditt shows only "x@y".
                    if (!((CLN__STD.NTSCStr(dttMitt.Rows[i]["codditt"]) ?? "") == ""))
                        dttMitt.Rows[i]["codditt"] = CLN__STD.NTSCStr(dttMitt.Rows[i]["em_email"]) + " - " + CLN__STD.NTSCStr(dttMitt.Rows[i]["codditt"]);
                    else
                    {
                        dttMitt.Rows[i]["codditt"] = CLN__STD.NTSCStr(dttMitt.Rows[i]["em_email"]);
                    }
                }
                CaricaMittentiRet = true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                if (CLN__STD.GestErrorCallThrow()) throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                var evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                ThrowRemoteEvent(ref evArgs);
                ProjectData.ClearProjectError();
            }

            return CaricaMittentiRet;
        }

        /// <summary>
        /// Loads the list for strUser into dttPerContoDi and puts a "(Nessuno)" entry in row 0 by
        /// shifting the loaded values down one row.
        /// </summary>
        public virtual bool CaricaPerContoDi(string strUser, ref DataTable dttPerContoDi)
        {
            bool CaricaPerContoDiRet = default;
            int i;
            try
            {

                if (!oCldWmai.CaricaPerContoDi(strUser, ref dttPerContoDi))
                {
                    CaricaPerContoDiRet = false;
                    return CaricaPerContoDiRet;
                }
                // Aggiunge una riga per l'opzione 'Nessuno'
                dttPerContoDi.Rows.Add();
                // The loop copies from the bottom up so that each value is moved before the row
                // above overwrites it. For example, with loaded rows A and B, adding a row gives
                // A, B, empty; the loop then gives A, A, B; row 0 then becomes "(Nessuno)", A, B.
                // Only eda_mailserver and xx_cod are shifted, so any other columns stay in their
                // original rows.
                for (i = Conversions.ToInteger(dttPerContoDi.Rows.Count - 1); i >= 1; i += -1)
                {
                    dttPerContoDi.Rows[i]["eda_mailserver"] = dttPerContoDi.Rows[i - 1]["eda_mailserver"];
                    dttPerContoDi.Rows[i]["xx_cod"] = dttPerContoDi.Rows[i - 1]["xx_cod"];
                }

                object oTr = this;
                // The "(Nessuno)" entry is given xx_cod " " (a single space) as its code.
                dttPerContoDi.Rows[0]["eda_mailserver"] = oApp.Tr(ref oTr, 129012879565470176L, "(Nessuno)");
                dttPerContoDi.Rows[0]["xx_cod"] = " ";
                CaricaPerContoDiRet = true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                if (CLN__STD.GestErrorCallThrow()) throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                var evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                ThrowRemoteEvent(ref evArgs);
                ProjectData.ClearProjectError();
            }

            return CaricaPerContoDiRet;
        }

        /// <summary>
        /// Builds the HTML body that quotes an existing message. It re-encodes the text using the
        /// charset it declares, appends the "T" and "C" recipients from EMAILDES to strA and strCc,
        /// and returns the result as a MemoryStream in streamHtml. The result is: the original text
        /// up to &lt;body&gt;, the optional signature, a FINEMESSAGGIO marker, a header block taken
        /// from EMAILS row 0, and then the rest of the original body.
        /// </summary>
        public virtual bool PreparaCorpo(string strFirma, ref string strA, ref string strCc, string strHtml, ref MemoryStream streamHtml)
        {
            bool PreparaCorpoRet = default;
            byte[] fromEncb;
            int b, c, q;
            string sEncoding;
            StringBuilder strbHtmlDoc = new StringBuilder();
            int i;
            try
            {


                // Il testo del messaggio da scrivere nello stream e' gia' stato
                // codificato per la rappresentazione esadecimale MIME quindi deve essere
                // ri-codificato per la codifica specificata all'interno del testo
                if (!((strHtml.Trim() ?? "") == ""))
                {
                    // q points to the start of the charset declaration, and the tag that contains
                    // it is removed later.
                    q = strHtml.IndexOf("text/html; charset=", StringComparison.CurrentCultureIgnoreCase);
                    // For the form without the space, the index is reduced by one so that adding
                    // the length of the spaced pattern still lands just after "charset=". For
                    // example, a match at 100 gives q = 99, and 99 + 19 = 118 = 100 + 18. If
                    // neither form is found, q becomes -2 and the block is skipped.
                    if ((q == -1))
                        q = strHtml.IndexOf("text/html;charset=", StringComparison.CurrentCultureIgnoreCase) - 1;
                    if ((q >= 0))
                    {
                        // c is the last "<" before the declaration, which is the start of the tag
                        // that contains it (usually a meta tag).
                        c = strHtml.Substring(0, q).LastIndexOf("<", StringComparison.CurrentCultureIgnoreCase);
                        if ((c != -1))
                        {
                            // b is the ">" that closes that tag. Everything from c to b is removed
                            // below.
                            b = strHtml.IndexOf(">", c, StringComparison.CurrentCultureIgnoreCase);
                            if ((b != -1))
                            {
                                // sEncoding is taken from the text between "charset=" and the end
                                // of the tag, with surrounding quotes trimmed and cut at the first
                                // remaining quote. For example, utf-8" /> yields utf-8.
                                q = q + "text/html; charset=".Length;
                                sEncoding = strHtml.Substring(q, b - q).Trim('"').Split('"')[0];
                                // Rimuove il tag che contiene la dichiarazione del charset
                                strHtml = strHtml.Substring(0, c) + strHtml.Substring(b + 1);

                                // Ricodificata il testo della mail
                                try
                                {
                                    // The string's bytes in the default code page are treated as
                                    // if they were in sEncoding and converted back to the default
                                    // code page, which reinterprets text that was decoded with the
                                    // wrong charset.
                                    fromEncb = Encoding.Convert(Encoding.GetEncoding(sEncoding), Encoding.Default, Encoding.Default.GetBytes(strHtml.ToCharArray()));
                                    strHtml = new string(Encoding.Default.GetChars(fromEncb));
                                }
                                catch (Exception ex)
                                {
                                    // An unknown charset name or a failed conversion is ignored,
                                    // and the text continues with only the charset tag removed.
                                    ProjectData.SetProjectError(ex);
                                    // Errore: non riesce a ricodificare il testo per la codifica indicata
                                    ProjectData.ClearProjectError();
                                }
                            }
                        }
                    }
                }

                // Costruisce un nuovo documento html prendendo dal documento originale solo
                // la sezione tra i tag <body> e </body>
                // In testa al nuovo documento vengono aggiunte le informazioni di indirizzamento
                // del messaggio e le informazioni relative a mittente e data di invio
                c = strHtml.IndexOf("<body>", StringComparison.CurrentCultureIgnoreCase);
                // Only the exact tag "<body>" is matched. If it is not found, c stays 0, so the
                // header block goes before the whole text. Otherwise c points just past the six
                // characters of the tag.
                if ((c == -1))
                    c = 0;
                else
                    c = c + 6;
                var loopTo = Conversions.ToInteger(dsShared.Tables["EMAILDES"].Rows.Count - 1);
                // Recipients are added to whatever the caller already put in strA and strCc, and
                // each address is followed by "; ". Rows whose emd_tipodes is neither "T" nor "C"
                // are skipped.
                for (i = 0; i <= loopTo; i++)
                {
                    string stringCaser = CLN__STD.NTSCStr(dsShared.Tables["EMAILDES"].Rows[i]["emd_tipodes"]);
                    if ((stringCaser ?? "") == ("T" ?? ""))
                        strA = strA + CLN__STD.NTSCStr(dsShared.Tables["EMAILDES"].Rows[i]["emd_dest"]) + "; ";
                    else if ((stringCaser ?? "") == ("C" ?? ""))
                        strCc = strCc + CLN__STD.NTSCStr(dsShared.Tables["EMAILDES"].Rows[i]["emd_dest"]) + "; ";
                }

                object oTr = this;
                // This part includes the "<body>" tag itself, so the new content starts inside the
                // original body.
                strbHtmlDoc.Append(strHtml.Substring(0, c));
                // La firma ha i delimitatori IFIRM, FFIRM, incorporati in un commento di HTML.
                if (!((strFirma ?? "") == ""))
                    strbHtmlDoc.Append("<br><!-- IFIRM --><br><br>\r\n" + strFirma + "<!-- FFIRM -->");
                // The sender, the send date and the subject all come from row 0 of EMAILS, so that
                // table must have at least one row. If it does not, the exception is handled below
                // and false is returned.
                strbHtmlDoc.Append("<br><!-- FINEMESSAGGIO --><br><br><hr><b>" + oApp.Tr(ref oTr, 128964580767364710L, "Da:") + "</b> " + CLN__STD.NTSCStr(dsShared.Tables["EMAILS"].Rows[0]["em_mitt"]) + "<br>\r\n");
                if (!((strA ?? "") == ""))
                    strbHtmlDoc.Append("<b>" + oApp.Tr(ref oTr, 128964619548714601L, "A:") + "</b> " + strA + "<br>\r\n");
                if (!((strCc ?? "") == ""))
                    strbHtmlDoc.Append("<b>" + oApp.Tr(ref oTr, 128964580984529304L, "Cc:") + "</b> " + strCc + "<br>\r\n");
                // strHtml.Substring(c) adds back the original body after the header block,
                // including the closing tags.
                strbHtmlDoc.Append("<b>" + oApp.Tr(ref oTr, 128964580997662368L, "Inviato il:") + "</b> " + CLN__STD.NTSCStr(dsShared.Tables["EMAILS"].Rows[0]["em_dtorsent"]) + "<br>\r\n<b>" + oApp.Tr(ref oTr, 128964581007512166L, "Oggetto:") + "</b> " + CLN__STD.NTSCStr(dsShared.Tables["EMAILS"].Rows[0]["em_oggetto"]) + "<br><br>\r\n" + strHtml.Substring(c));

                // Carica il nuovo documento html in uno stream di memoria bufferizzato e lo
                // restituisce per l'elaborazione successiva
                streamHtml = new MemoryStream(Encoding.Default.GetBytes(strbHtmlDoc.ToString().ToCharArray()));
                PreparaCorpoRet = true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                if (CLN__STD.GestErrorCallThrow()) throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                var evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                ThrowRemoteEvent(ref evArgs);
                ProjectData.ClearProjectError();
            }

            return PreparaCorpoRet;
        }
       
		
        /// <summary>
        /// Loads the message with id lId into dsWmai through the data layer and makes that dataset
        /// the one this object works on.
        /// </summary>
        public virtual bool LeggiDatiEmail(int lId, ref DataSet dsWmai)
        {
            bool LeggiDatiEmailRet = default;
            try
            {

                if (!oCldWmai.LeggiDatiEmail(lId, ref dsWmai))
                {
                    LeggiDatiEmailRet = false;
                    return LeggiDatiEmailRet;
                }
                // The column handlers are attached only after a successful load. From this point,
                // PreparaCorpo and the column handlers work on this dataset.
                dsShared = dsWmai;
                dsShared.Tables["EMAILS"].ColumnChanging += BeforeColUpdate;
                dsShared.Tables["EMAILS"].ColumnChanged += AfterColUpdate;
                LeggiDatiEmailRet = true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                if (CLN__STD.GestErrorCallThrow()) throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                var evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                ThrowRemoteEvent(ref evArgs);
                ProjectData.ClearProjectError();
            }

            return LeggiDatiEmailRet;
        }
        
		
        /// <summary>
        /// Creates an empty message dataset: the structures of EMAILS, EMAILALL and EMAILDES, the
        /// database default values, one new EMAILS row with the local defaults, and the column
        /// handlers.
        /// </summary>
        public virtual bool LeggiStrutturaDB(ref DataSet dsWmai)
        {
            bool LeggiStrutturaDBRet = default;
            var tmptable = new DataTable();
            try
            {

                // Legge la struttura delle tabelle
                oCldWmai.GetTableStructure("EMAILS", false, ref tmptable, null);
                tmptable.TableName = "EMAILS";
                // A copy is added because tmptable is reused for the next table's structure, so
                // each table in the dataset stays separate.
                dsWmai.Tables.Add(tmptable.Copy());
                oCldWmai.GetTableStructure("EMAILALL", false, ref tmptable, null);
                tmptable.TableName = "EMAILALL";
                dsWmai.Tables.Add(tmptable.Copy());
                oCldWmai.GetTableStructure("EMAILDES", false, ref tmptable, null);
                tmptable.TableName = "EMAILDES";
                dsWmai.Tables.Add(tmptable.Copy());
                // Imposta i valori di default dal DB
                oCldWmai.SetTableDefaultValueFromDB("EMAILS", dsWmai);
                // Defaults are applied after all three tables are in the dataset, because the
                // tables are looked up in it by name.
                oCldWmai.SetTableDefaultValueFromDB("EMAILALL", dsWmai);
                oCldWmai.SetTableDefaultValueFromDB("EMAILDES", dsWmai);
                // Aggiunge una riga vuota nella tabella delle email
                dsWmai.Tables["EMAILS"].Rows.Add();
                // The row added just before this call is required, because SetDefaultValue writes
                // directly to row 0.
                SetDefaultValue(ref dsWmai);
                dsShared = dsWmai;
                dsShared.Tables["EMAILS"].ColumnChanging += BeforeColUpdate;
                dsShared.Tables["EMAILS"].ColumnChanged += AfterColUpdate;
                LeggiStrutturaDBRet = true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                if (CLN__STD.GestErrorCallThrow()) throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                var evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                ThrowRemoteEvent(ref evArgs);
                ProjectData.ClearProjectError();
            }

            return LeggiStrutturaDBRet;
        }

        /// <summary>
        /// Sets the defaults for em_tipork, em_prior, em_richric and em_indrisp, both on the
        /// columns and on the first EMAILS row. ds must already contain an EMAILS row; if it does
        /// not, false is returned through the error path.
        /// </summary>
        public virtual bool SetDefaultValue(ref DataSet ds)
        {
            bool SetDefaultValueRet = default;
            try
            {

                // A column's DefaultValue only affects rows added later, so the existing row 0
                // also gets the same values written below.
                ds.Tables["EMAILS"].Columns["em_tipork"].DefaultValue = "-";
                ds.Tables["EMAILS"].Columns["em_prior"].DefaultValue = "3";
                ds.Tables["EMAILS"].Columns["em_richric"].DefaultValue = " ";
                ds.Tables["EMAILS"].Columns["em_indrisp"].DefaultValue = " ";
                // Setting em_tipork here triggers the ColumnChanging handler when it is attached
                // to this table; "-" is not blank, so the value is kept.
                DataRow riga = ds.Tables["EMAILS"].Rows[0];
                riga["em_tipork"] = "-";
                riga["em_prior"] = "3";
                riga["em_richric"] = " ";
                riga["em_indrisp"] = " ";
                riga = null;
                SetDefaultValueRet = true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                if (CLN__STD.GestErrorCallThrow()) throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                var evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                ThrowRemoteEvent(ref evArgs);
                ProjectData.ClearProjectError();
            }

            return SetDefaultValueRet;
        }
        
		
        /// <summary>
        /// Builds the HTML signature for the sender that was chosen, made from em_firmamail
        /// followed by strFirmaAggiuntiva in a small Arial font.
        /// </summary>
        public virtual bool LeggiFirma(string strEmailDitta, ref string strFirma)
        {
            bool LeggiFirmaRet = default;
            var dttFirma = new DataTable();
            string strEmail, strDitta;
            try
            {


                // A blank selection is not treated as a failure: the user is warned, strFirma is
                // cleared and true is returned, so the caller continues without a signature.
                if (strEmailDitta.Trim() == "")
                {
                    object oTr = this;
                    var evMsg = new NTSEventArgs("", oApp.Tr(ref oTr, 129670336976848666L, "Mittente non selezionato. Impossibile caricare la firma."));
                    ThrowRemoteEvent(ref evMsg);
                    // Errore: non posso caricare la firma. Non e' stato selezionato
                    // nessun mittente
                    strFirma = "";
                    LeggiFirmaRet = true;
                    return LeggiFirmaRet;
                }

                strDitta = "";
                strEmail = "";
                // Decodifica il codice ditta e l'indirizzo email dalla stringa
                RitornaEmailEDittaDaCombo(strEmailDitta, ref strDitta, ref strEmail);

                // strDitta and strEmail are the values produced by RitornaEmailEDittaDaCombo from
                // the selected string, and the data-layer result is passed on as it is.
                if (!oCldWmai.LeggiFirma(strEmail, strDitta, ref dttFirma))
                {
                    LeggiFirmaRet = false;
                    return LeggiFirmaRet;
                }

                // Only the first row returned is used. If no row is returned, the access to row 0
                // throws, the error path runs and false is returned.
                strFirma = CLN__STD.NTSCStr(dttFirma.Rows[0]["em_firmamail"]) + "\r\n\r\n<br><br><font face=Arial size=1>" + strFirmaAggiuntiva + "</font>";
                LeggiFirmaRet = true;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                object oThis = this;
                if (CLN__STD.GestErrorCallThrow()) throw new NTSException(CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                var evArgs = new NTSEventArgs("", CLN__STD.GestError(ex, ref oThis, "", oApp.InfoError, "", false));
                ThrowRemoteEvent(ref evArgs);
                ProjectData.ClearProjectError();
            }

            return LeggiFirmaRet;
        }
	}
}
