/*
 * Drives a payment terminal through files. Each request writes a text command to the file named in
 * the tb_filein column, then polls every 250 ms for a reply file named in tb_fileout.
 * InizializzaPOS must run first to load the terminal's configuration row into dttPOS, and each
 * command method checks that this row exists before sending anything. The outcome of a command is
 * not its return value: true only means the command was written and polling started, and the
 * result arrives later as a remote event, either POS_OK with a payment code or POS_ERROR with a
 * message. The last command text and the requested payment type are kept in fields so the timer
 * callback can match the reply and choose the code.
 */
using System;
using System.Collections.Generic;
using System.Timers;
using System.Data;
using System.IO;
using Microsoft.VisualBasic;

namespace SytaVan
{
    public class CLE__GPOS : CLE__BASE
    {

        #region " Enumerativi "

        /// <summary>
        /// The numeric value of each member is sent to the terminal as the P parameter of payment
        /// and reversal commands, so the numbers must stay as they are.
        /// </summary>
        public enum TipoPagamentoPOS
        {
            GestitoDaPOS = 0,
            ForzaCartaDiDebito = 1,
            ForzaCartaDiCredito = 2,
            ForzaAltreCarte = 3
        }

        #endregion

        #region " Variabili Locali "

        /// <summary>
        /// Holds the single configuration row read by InizializzaPOS. It is empty until then, or
        /// after a failed load, and an empty table is what VerificaPosInizializzato treats as not
        /// initialized.
        /// </summary>
        public DataTable dttPOS;
        /// <summary>
        /// Keeps the payment type the caller asked for, before VerificheTipoPagamento may replace
        /// it with GestitoDaPOS. VerificaEsitoPos reads this value to decide whether to return a
        /// payment code.
        /// </summary>
        protected TipoPagamentoPOS lUltimoTipoPagamentoPOS;

        protected string _strUltimoComando;
        /// <summary>
        /// Deadline shared between AvviaRicezioneEsito, which sets it, and each timer tick, which
        /// compares the current time against it.
        /// </summary>
        protected DateTime dtStopTimer;

        #endregion

        #region " Costruttore\Distruttore "

        public CLE__GPOS()
        {
            // Starts with an empty table so that any command sent before InizializzaPOS fails the
            // row-count check.
            dttPOS = new DataTable();
        }

        #endregion

        #region " Proprietà "

        public string strUltimoComando
        {
            get { return _strUltimoComando; }
        }

        #endregion

        #region " Metodi "

        public virtual Boolean InizializzaPOS(string strDitta, int lCodicePOS)
        {
            string strErrore = "";
            object objThis = this;
            NTSEventArgs evArgs;

            try
            {
                //Metto in dttPOS il record della tabella TABCPOS con codice lCodicePOS
                if (!ocldBase.ValCodiceDb(lCodicePOS.ToString(), strDitta, "TABCPOS", "N", ref strErrore, ref dttPOS))
                {
                    // On failure the table is replaced with a new empty one, so that a row left
                    // from an earlier successful load cannot let commands go through.
                    evArgs = new NTSEventArgs("", oApp.Tr(ref objThis, 130906733978759174, "POS non codificato. Impossibile procedere con l'inizializzazione."));
                    ThrowRemoteEvent(evArgs);
                    dttPOS = new DataTable();
                    return false;
                }

                return true;
            }
            catch (Exception exc)
            {
                // When the shared error policy requests it, the error is rethrown wrapped in
                // NTSException. Otherwise it is reported as an event and the method falls through
                // to return false. Every method in this class uses this same pattern.
                if (CLN__STD.GestErrorCallThrow())
                    throw new NTSException(CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));

                evArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));
                ThrowRemoteEvent(evArgs);
                exc = null;
            }
            return false;
        }

        public virtual Boolean InviaPagamento(decimal dImporto, TipoPagamentoPOS lTipoPagamento)
        {
            try
            {
                // Verifica se il POS è inizializzato
                if (!VerificaPosInizializzato())
                    return false;

                // Attribuisce il valore dell'ultimo tipo di pagamento effettuato
                this.lUltimoTipoPagamentoPOS = lTipoPagamento;

                // Affettua le verifiche sul tipo di pagamento (se il POS gestisce il tipo di pagamento)
                lTipoPagamento = VerificheTipoPagamento(lTipoPagamento);

                // The amount is sent in cents with no decimals. For example, 12.50 with
                // ForzaCartaDiCredito gives "POS_PAGAME,A1250,P2" when tb_bloccapaga is not "N",
                // and "POS_PAGAME,A1250,P0" when it is "N".
                if (!InviaComando("POS_PAGAME,A" + (dImporto * 100M).ToString("0") + ",P" + ((int)lTipoPagamento)))
                    return false;

                return true;
            }
            catch (Exception exc)
            {
                object objThis = this;
                if (CLN__STD.GestErrorCallThrow())
                    throw new NTSException(CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));

                NTSEventArgs evArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));
                ThrowRemoteEvent(evArgs);
                exc = null;
            }
            return false;
        }

        /// <summary>
        /// Mirrors InviaPagamento, including storing the requested type before it is adjusted, but
        /// sends a POS_STORNO command instead.
        /// </summary>
        public virtual Boolean InviaStorno(decimal dImporto, TipoPagamentoPOS lTipoPagamento)
        {
            try
            {
                if (!VerificaPosInizializzato())
                    return false;

                // Attribuisce il valore dell'ultimo tipo di pagamento effettuato
                this.lUltimoTipoPagamentoPOS = lTipoPagamento;

                // Affettua le verifiche sul tipo di pagamento (se il POS gestisce il tipo di pagamento)
                lTipoPagamento = VerificheTipoPagamento(lTipoPagamento);

                if (!InviaComando("POS_STORNO,A" + (dImporto * 100M).ToString("0") + ",P" + ((int)lTipoPagamento).ToString("0")))
                    return false;

                return true;
            }
            catch (Exception exc)
            {
                object objThis = this;
                if (CLN__STD.GestErrorCallThrow())
                    throw new NTSException(CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));

                NTSEventArgs evArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));
                ThrowRemoteEvent(evArgs);
                exc = null;
            }
            return false;
        }
        
        /// <summary>
        /// Sends a command with no parameters. The reply is matched in VerificaEsitoPos only by its
        /// first comma-separated token, which here is the whole command.
        /// </summary>
        public virtual Boolean RichiestaTotaliTerminale()
        {
            try
            {
                if (!VerificaPosInizializzato())
                    return false;

                if (!InviaComando("POS_TOTTER"))
                    return false;

                return true;
            }
            catch (Exception exc)
            {
                object objThis = this;
                if (CLN__STD.GestErrorCallThrow())
                    throw new NTSException(CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));

                NTSEventArgs evArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));
                ThrowRemoteEvent(evArgs);
                exc = null;
            }
            return false;
        }

        public virtual Boolean RichiestaChiusuraCassa()
        {
            try
            {
                if (!VerificaPosInizializzato())
                    return false;

                if (!InviaComando("POS_CHCASS"))
                    return false;

                return true;
            }
            catch (Exception exc)
            {
                object objThis = this;
                if (CLN__STD.GestErrorCallThrow())
                    throw new NTSException(CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));

                NTSEventArgs evArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));
                ThrowRemoteEvent(evArgs);
                exc = null;
            }
            return false;
        }

        public virtual Boolean RichiestaStatoCassa()
        {
            try
            {
                if (!VerificaPosInizializzato())
                    return false;

                if (!InviaComando("POS_STATUS"))
                    return false;

                return true;
            }
            catch (Exception exc)
            {
                object objThis = this;
                if (CLN__STD.GestErrorCallThrow())
                    throw new NTSException(CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));

                NTSEventArgs evArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));
                ThrowRemoteEvent(evArgs);
                exc = null;
            }
            return false;
        }

        #endregion

        #region " Metodi Ausiliari "

        /// <summary>
        /// Returns as soon as the timer starts. A new timer is created for each command, and only
        /// VerificaEsitoPos stops and disposes it, either on timeout or once a matching reply has
        /// arrived.
        /// </summary>
        protected virtual Boolean AvviaRicezioneEsito()
        {
            try
            {
                // Leggo l'orario di fine tempo di attesa e inizializzo il timer
                dtStopTimer = DateAndTime.Now.AddSeconds(CLN__STD.NTSCInt(dttPOS.Rows[0]["tb_timeout"]));
                // System.Timers.Timer raises Elapsed on a thread-pool thread, so VerificaEsitoPos
                // and the events it raises run off the caller's thread.
                Timer tmrTimer = new Timer(250.0);
                tmrTimer.Elapsed += VerificaEsitoPos;
                tmrTimer.Start();
                return true;
            }
            catch (Exception exc)
            {
                object objThis = this;
                if (CLN__STD.GestErrorCallThrow())
                    throw new NTSException(CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));

                NTSEventArgs evArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));
                ThrowRemoteEvent(evArgs);
                exc = null;
            }

            return false;
        }

        /// <summary>
        /// Runs on every tick until the deadline passes or a reply for the current command is
        /// found. Ticks that find no reply file just return and wait for the next tick.
        /// </summary>
        protected virtual void VerificaEsitoPos(object sender, ElapsedEventArgs e)
        {
            Dictionary<string, string> arrEsitoPos;
            StreamReader srLeggiFile;
            string[] arrRisposta, arrContenuto;
            int codicePagamentoPOS = 0;
            object objThis = this;
            NTSEventArgs evArgs;

            try
            {
                // Se è scaduto il tempo di attesa, termina tutto e avviso l'utente del problema
                if (DateTime.Compare(DateAndTime.Now, dtStopTimer) > 0)
                {
                    ((Timer)sender).Stop();
                    ((Timer)sender).Dispose();
                    sender = null;
                    evArgs = new NTSEventArgs("POS_ERROR", oApp.Tr(ref objThis, 130906769696985340, "Il POS non ha risposto entro il tempo previsto."));
                    ThrowRemoteEvent(evArgs);
                    return;
                }

                // Se il file non c'è, esco
                if (!File.Exists(CLN__STD.NTSCStr(dttPOS.Rows[0]["tb_fileout"])))
                    return;

                // Trovato il file di testo con esito comando, lo apre e lo legge
                srLeggiFile = new StreamReader(CLN__STD.NTSCStr(dttPOS.Rows[0]["tb_fileout"]));
                // Lines are split on CRLF with empty entries dropped, so blank lines are ignored,
                // but a file with bare LF line endings becomes one single line.
                arrRisposta = srLeggiFile.ReadToEnd().Split(new string[] { "\r\n" }, StringSplitOptions.RemoveEmptyEntries);
                srLeggiFile.Close();

                // Lo cancella per evitare che resti traccia in POS
                File.Delete(CLN__STD.NTSCStr(dttPOS.Rows[0]["tb_fileout"]));

                // Popola l'esito del POS con i valori del file
                arrEsitoPos = new Dictionary<string, string>();

                // Each line is split only at its first '=', so values may themselves contain '='.
                // Lines without '=' are skipped. A repeated key makes Add throw and sends control
                // to the catch block.
                foreach (string strRigaEsitoPos in arrRisposta)
                {
                    arrContenuto = strRigaEsitoPos.Split(new char[] { '=' }, 2);
                    if (arrContenuto.Length > 1) arrEsitoPos.Add(arrContenuto[0].Trim(), arrContenuto[1].Trim());
                }

                // Verifico se esito comando è quello di pagamento (a volte viene inviato TT01)
                if (arrEsitoPos["TIPO_COMANDO"].IndexOf(strUltimoComando.Split(',')[0], StringComparison.CurrentCultureIgnoreCase) == -1)
                    return;

                // A questo punto posso fermare il timer
                ((Timer)sender).Stop();
                ((Timer)sender).Dispose();
                // If an exception occurs before this point, the timer is not stopped and keeps
                // ticking until the deadline raises the timeout event.
                sender = null;

                // Verifico se il POS da un esito positivo all'operazione
                if (arrEsitoPos["ESITO_COMANDO"] != "OK" || arrEsitoPos["ESITO_TRANSAZ"] != "00")
                {
                    evArgs = new NTSEventArgs("POS_ERROR", arrEsitoPos["ERROR_DESCRIZ"]);
                    ThrowRemoteEvent(evArgs);
                    return;
                }

                // Recupero il codice da alimentare in Pagame sulla base del tipo di transazione fatta
                if (CLN__STD.NTSCStr(dttPOS.Rows[0]["tb_bloccapaga"]) == "N")
                {
                    switch (CLN__STD.NTSCInt(arrEsitoPos["POSDATA.CardType"]))
                    {
                        case 1: //CARTA DI DEBITO
                            if (lUltimoTipoPagamentoPOS != TipoPagamentoPOS.ForzaCartaDiDebito)
                                codicePagamentoPOS = CLN__STD.NTSCInt(dttPOS.Rows[0]["tb_cfgnum1"]);
                            break;
                        case 2: //CARTA DI CREDITO
                            if (lUltimoTipoPagamentoPOS != TipoPagamentoPOS.ForzaCartaDiCredito)
                                codicePagamentoPOS = CLN__STD.NTSCInt(dttPOS.Rows[0]["tb_cfgnum2"]);
                            break;
                    }
                }

                // The code is sent in a "key=value;" string, for example "CodPaga=5;", so the
                // receiver has to parse it from the message text.
                evArgs = new NTSEventArgs("POS_OK", "CodPaga=" + codicePagamentoPOS + ";");
                ThrowRemoteEvent(evArgs);
            }
            catch (Exception exc)
            {
                if (CLN__STD.GestErrorCallThrow())
                    throw new NTSException(CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));

                evArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));
                ThrowRemoteEvent(evArgs);
                exc = null;
            }
        }

        /// <summary>
        /// Every command method calls this first. It is the only guard against reading Rows[0] from
        /// an empty table.
        /// </summary>
        protected virtual Boolean VerificaPosInizializzato()
        {
            object objThis = this;
            NTSEventArgs evArgs;

            try
            {
                if (dttPOS.Rows.Count == 0)
                {
                    evArgs = new NTSEventArgs("", oApp.Tr(ref objThis, 130906739825587709, "Prima inizializzare il POS."));
                    ThrowRemoteEvent(evArgs);
                    return false;
                }

                return true;
            }
            catch (Exception exc)
            {
                if (CLN__STD.GestErrorCallThrow())
                    throw new NTSException(CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));

                evArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));
                ThrowRemoteEvent(evArgs);
                exc = null;
            }
            return false;
        }

        protected virtual TipoPagamentoPOS VerificheTipoPagamento(TipoPagamentoPOS lTipoPagamento)
        {
            try
            {
                // When tb_bloccapaga is "N", the caller's choice is ignored and the terminal
                // decides the card type. Any other value passes the requested type through
                // unchanged.
                if(CLN__STD.NTSCStr(dttPOS.Rows[0]["tb_bloccapaga"]) == "N")
                    return TipoPagamentoPOS.GestitoDaPOS;

                return lTipoPagamento;
            }
            catch (Exception exc)
            {
                object objThis = this;
                if (CLN__STD.GestErrorCallThrow())
                    throw new NTSException(CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));

                NTSEventArgs evArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));
                ThrowRemoteEvent(evArgs);
                exc = null;
            }
            // Reached only after an error that was not rethrown, in which case it falls back to
            // letting the terminal decide.
            return TipoPagamentoPOS.GestitoDaPOS;
        }

        protected virtual Boolean InviaComando(string strComando)
        {
            try
            {
                // StreamWriter replaces any existing content of the input file, so only the latest
                // command stays in it.
                StreamWriter swStreamWriter = new StreamWriter(CLN__STD.NTSCStr(dttPOS.Rows[0]["tb_filein"]));

                swStreamWriter.Write(strComando);
                swStreamWriter.Flush();
                swStreamWriter.Close();

                // Recorded only after the write succeeds and before polling starts, so the first
                // tick already compares replies against this command.
                _strUltimoComando = strComando;
                return AvviaRicezioneEsito();
            }
            catch (Exception exc)
            {
                object objThis = this;
                if (CLN__STD.GestErrorCallThrow())
                    throw new NTSException(CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));

                NTSEventArgs evArgs = new NTSEventArgs("", CLN__STD.GestError(exc, ref objThis, "", oApp.InfoError));
                ThrowRemoteEvent(evArgs);
                exc = null;
            }

            return false;
        }

        #endregion
    }
}
