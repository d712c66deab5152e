/*
 * Stores a message and its attachments in the shared EMAILS and EMAILALL tables, and runs an SMTP
 * session over a TcpClient, optionally wrapped in SslStream. The SMTP methods are called in
 * protocol order: Connessione, Login, SetMittente, SetDestinatario, InviaMessaggio, then
 * Disconnessione. They share the oTcpClient, swOut, srIn and strServer fields, which Connessione
 * and the STARTTLS step of Login replace. After each command, GestioneErroreSMTP reads the reply
 * from srIn and decides whether it counts as success. Errors are rethrown as NTSException, raised
 * as remote events, or queued in oException and strInfoError when bInThread is set.
 */
using SytaVan;

using System;
using System.Data;
using System.IO;
using System.Net.Mail;
using System.Net.Security;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using System.Security.Authentication;
using System.Security.Cryptography.X509Certificates;

namespace SytaVan
{
  public partial class CLEXXWMAI : CLE__BASN
  {
    /// <summary>
    /// Returns true only if every step completes. An exception is either rethrown or raised as a
    /// remote event, and false is returned.
    /// </summary>
    public virtual bool PreparaDatiDb(DataTable dttAllegati,
                                      DataTable dttCid,
                                      string strIdMsgserver,
                                      string strHtml,
                                      string strTesto,
                                      string strMsgId,
                                      string strMeeting,
                                      string strCartella)
    {
      bool PreparaDatiDb = false;
      object oThis = this;
      NTSEventArgs oEvent;
      try
      {
        // Drops the first tag that contains http-equiv=, searching case-insensitively. It removes
        // from the last '<' before that text through the next '>'. If either bracket is missing,
        // the HTML is left unchanged.
        if (strHtml.Trim() != "")
        {
          //Rimuovo il content-type di Html
          int iPosStart = strHtml.IndexOf("http-equiv=", StringComparison.CurrentCultureIgnoreCase);
          if (iPosStart != -1)
          {
            iPosStart = strHtml.Substring(0, iPosStart).LastIndexOf("<", StringComparison.CurrentCultureIgnoreCase);
            if (iPosStart != -1)
            {
              var iPosEnd = strHtml.IndexOf(">", iPosStart, StringComparison.CurrentCultureIgnoreCase);
              if (iPosEnd != -1)
                strHtml = strHtml.Substring(0, iPosStart) + strHtml.Substring(iPosEnd + 1);
            }
          }
        }

        //Inserisco tutti gli Allegati nella tabella EMAILALL
        foreach (DataRow oRow in dttAllegati.Rows)
        {
          // The new row is always the last one, so it is reached by index. ema_riga is that index,
          // e.g. 0 for the first attachment and 3 for the fourth row overall. CID rows continue
          // the same numbering.
          dsShared.Tables["EMAILALL"].Rows.Add();
          DataRow dtrAlegatoCorrente = dsShared.Tables["EMAILALL"].Rows[dsShared.Tables["EMAILALL"].Rows.Count - 1];

          dtrAlegatoCorrente["codditt"] = strDittaCorrente;
          dtrAlegatoCorrente["ema_riga"] = dsShared.Tables["EMAILALL"].Rows.Count - 1;
          dtrAlegatoCorrente["ema_nomf"] = oRow["nome"];
          dtrAlegatoCorrente["ema_cid"] = "";

          // Each attachment of a message shares one folder: the em_mitt of the first EMAILS row, a
          // backslash, then the server message id.
          dtrAlegatoCorrente["ema_folder"] = CLN__STD.NTSCStr(dsShared.Tables["EMAILS"].Rows[0]["em_mitt"]) + "\\" + strIdMsgserver;

          // Only the part after the last '/' or '\' counts. For example, "application/pdf" gives
          // "pdf" and the type P. When the subtype is neither msword nor pdf, the file extension
          // decides instead.
          var aCtype = CLN__STD.NTSCStr(oRow["ctype"]).Split(new char[] { '\\', '/' });
          var sCtype = aCtype[aCtype.Length - 1].ToLower();

          if (sCtype == "msword")
            dtrAlegatoCorrente["ema_tipoall"] = "D";
          else if (sCtype == "pdf" || sCtype == "x-pdf")
            dtrAlegatoCorrente["ema_tipoall"] = "P";
          else
          {
            // "report.DOCX" gives "docx", which is type D. A name with no dot is compared as a
            // whole and falls through to A.
            var aFile = CLN__STD.NTSCStr(oRow["nome"]).Split('.');
            var sFile = aFile[aFile.Length - 1].ToLower();

            if (sFile == "doc" || sFile == "docx")
              dtrAlegatoCorrente["ema_tipoall"] = "D";
            else if (sFile == "pdf")
              dtrAlegatoCorrente["ema_tipoall"] = "P";
            else
              dtrAlegatoCorrente["ema_tipoall"] = "A";
          }

          // The folder is created before the first write because StreamWriter does not create
          // missing directories.
          if (!Directory.Exists(strAllegatiDir + "\\allegati\\" + CLN__STD.NTSCStr(dtrAlegatoCorrente["ema_folder"])))
            Directory.CreateDirectory(strAllegatiDir + "\\allegati\\" + CLN__STD.NTSCStr(dtrAlegatoCorrente["ema_folder"]));
          // Each attachment's content is written as text to a file named by its ema_riga, inside
          // its message folder. swOut is the same field the SMTP methods use, so this leaves it
          // holding a closed file writer.
          swOut = new StreamWriter(strAllegatiDir + "\\allegati\\" + CLN__STD.NTSCStr(dtrAlegatoCorrente["ema_folder"]) + "\\" + CLN__STD.NTSCStr(dtrAlegatoCorrente["ema_riga"]));
          swOut.Write(CLN__STD.NTSCStr(oRow["file"]));
          swOut.Flush();
          swOut.Close();
          dtrAlegatoCorrente = null;
        }

        //Inserisco i CID nella tabella EMAILALL
        foreach (DataRow oRow in dttCid.Rows)
        {
          dsShared.Tables["EMAILALL"].Rows.Add();
          DataRow dtrAlegatoCorrente = dsShared.Tables["EMAILALL"].Rows[dsShared.Tables["EMAILALL"].Rows.Count - 1];

          dtrAlegatoCorrente["codditt"] = strDittaCorrente;
          dtrAlegatoCorrente["ema_riga"] = dsShared.Tables["EMAILALL"].Rows.Count - 1;
          dtrAlegatoCorrente["ema_nomf"] = oRow["nome"];          
          // CID rows store the content id wrapped in angle brackets, while ordinary attachments
          // store an empty cid.
          dtrAlegatoCorrente["ema_cid"] = "<" + CLN__STD.NTSCStr(oRow["cid"]) + ">";

          dtrAlegatoCorrente["ema_folder"] = CLN__STD.NTSCStr(dsShared.Tables["EMAILS"].Rows[0]["em_mitt"]) + "\\" + strIdMsgserver;

          var aCtype = CLN__STD.NTSCStr(oRow["ctype"]).Split(new char[] { '\\', '/' });
          var sCtype = aCtype[aCtype.Length - 1].ToLower();

          if (sCtype == "msword")
            dtrAlegatoCorrente["ema_tipoall"] = "D";
          else if (sCtype == "pdf" || sCtype == "x-pdf")
            dtrAlegatoCorrente["ema_tipoall"] = "P";
          else
          {
            var aFile = CLN__STD.NTSCStr(oRow["nome"]).Split('.');
            var sFile = aFile[aFile.Length - 1].ToLower();

            if (sFile == "doc" || sFile == "docx")
              dtrAlegatoCorrente["ema_tipoall"] = "D";
            else if (sFile == "pdf")
              dtrAlegatoCorrente["ema_tipoall"] = "P";
            else
              dtrAlegatoCorrente["ema_tipoall"] = "A";
          }

          // A CID row whose ctype is exactly "EMAIL" gets a table row but no file on disk.
          if (CLN__STD.NTSCStr(oRow["ctype"]) != "EMAIL")
          {
            if (!Directory.Exists(strAllegatiDir + "\\allegati\\" + CLN__STD.NTSCStr(dtrAlegatoCorrente["ema_folder"])))
              Directory.CreateDirectory(strAllegatiDir + "\\allegati\\" + CLN__STD.NTSCStr(dtrAlegatoCorrente["ema_folder"]));
            swOut = new StreamWriter(strAllegatiDir + "\\allegati\\" + CLN__STD.NTSCStr(dtrAlegatoCorrente["ema_folder"]) + "\\" + CLN__STD.NTSCStr(dtrAlegatoCorrente["ema_riga"]));
            swOut.Write(CLN__STD.NTSCStr(oRow["file"]));
            swOut.Flush();
            swOut.Close();
          }

          dtrAlegatoCorrente = null;
        }

        //Inserisco il messaggio
        dsShared.Tables["EMAILS"].Rows.Add();
        // The message fields are written into the first EMAILS row, the same row whose em_mitt
        // named the attachment folders.
        DataRow dtrMessaggioCorrente = dsShared.Tables["EMAILS"].Rows[0];

        dtrMessaggioCorrente["codditt"] = strDittaCorrente;
        dtrMessaggioCorrente["em_cartella"] = strCartella;
        dtrMessaggioCorrente["em_tipo"] = strTipo;

        // Non-blank HTML wins and marks the text type as H. Otherwise the plain text is stored
        // with type P.
        if (strHtml.Trim() != "")
        {
          dtrMessaggioCorrente["em_tptesto"] = "H";
          dtrMessaggioCorrente["em_testomsg"] = strHtml;
        }
        else
        {
          dtrMessaggioCorrente["em_tptesto"] = "P";
          dtrMessaggioCorrente["em_testomsg"] = strTesto;
        }

        dtrMessaggioCorrente["em_letta"] = "S";
        dtrMessaggioCorrente["em_charset"] = "UTF-8";
        dtrMessaggioCorrente["em_idmsgest"] = strMsgId;
        dtrMessaggioCorrente["em_idmsgserver"] = strIdMsgserver;
        dtrMessaggioCorrente["em_dtorsent"] = DateTime.Now;
        dtrMessaggioCorrente["em_dtorrec"] = DateTime.Now;
        dtrMessaggioCorrente["em_dtorscad"] = CLN__STD.IntSetDate("31/12/2099");
        dtrMessaggioCorrente["em_inoltrrepl"] = "N";
        dtrMessaggioCorrente["em_meeting"] = strMeeting;
        // em_richric is blanked only when not saving drafts, so a draft keeps whatever value the
        // row already held.
        if (!bSalvataggioBozze)
          dtrMessaggioCorrente["em_richric"] = " ";

        dtrMessaggioCorrente = null;
        PreparaDatiDb = true;
      }
      catch (System.Exception err)
      {
        // This error pattern repeats in every method. If GestErrorCallThrow is set, the error is
        // rethrown; otherwise it is reported as a remote event and the method falls through to
        // return false.
        if (CLN__STD.GestErrorCallThrow())
          throw new NTSException(CLN__STD.GestError(err, ref oThis, "", oApp.InfoError, "", false));
        oEvent = new NTSEventArgs("", CLN__STD.GestError(err, ref oThis, "", oApp.InfoError, "", false));
        ThrowRemoteEvent(ref oEvent);
      }
      return PreparaDatiDb;
    }
    /// <summary>
    /// Accepts a server certificate only when there are no SSL policy errors at all.
    /// </summary>
    public virtual bool CertificateValidationCallback(object sender, X509Certificate certificate, X509Chain chain, SslPolicyErrors sslPolicyErrors)
    {
      return sslPolicyErrors == SslPolicyErrors.None;

    }

    /// <summary>
    /// Opens the TCP connection, optionally with implicit SSL, and reads the server greeting. It
    /// returns false on bad settings, on a socket or IO failure, or on an unexpected greeting.
    /// </summary>
    public virtual bool Connessione(string strServer,
                                    int lPorta,
                                    bool bSecureSSL)
    {
      bool Connessione = false;
      object oThis = this;
      NTSEventArgs oEvent;
      try
      {
        // When an earlier connection is marked open, it is reused and nothing is sent.
        if (bConnessioneAperta)
        {
          Connessione = true;
          return Connessione;
        }

        // A blank server name or port 0 means there is no account. The user is notified and no
        // socket is opened.
        if (strServer.Trim() == "" || lPorta == 0)
        {
          oEvent = new NTSEventArgs("", oApp.Tr(ref oThis, 129055314923809210, "Account di posta non configurato.\r\nImpossibile spedire e-mail"));
          ThrowRemoteEvent(ref oEvent);
          Connessione = false;
          return Connessione;
        }
        oTcpClient = new TcpClient();
        oTcpClient.Connect(strServer, lPorta);
        // strServer is stored for the later STARTTLS handshake in Login, and for the greeting
        // parser, which fills it only when it is empty.
        this.strServer = strServer;
        if (bSecureSSL)
        {
          SslStream sslStream = new SslStream(oTcpClient.GetStream());
          try
          {
            sslStream.AuthenticateAsClient(strServer);
          }
          catch (System.Exception)
          {
            // On any handshake failure, the stream is closed and a new TCP connection is made. The
            // handshake is then retried with CertificateValidationCallback, which still demands no
            // policy errors.
            sslStream.Close();
            oTcpClient = new TcpClient();
            oTcpClient.Connect(strServer, lPorta);
            sslStream = new SslStream(oTcpClient.GetStream(), false, new RemoteCertificateValidationCallback(CertificateValidationCallback));
            sslStream.AuthenticateAsClient(strServer);
          }

          // Reader and writer sit on the SSL stream, so every later command and reply goes through
          // encryption.
          swOut = new StreamWriter(sslStream);
          srIn = new StreamReader(sslStream);
        }
        else
        {
          swOut = new StreamWriter(oTcpClient.GetStream());
          srIn = new StreamReader(oTcpClient.GetStream());
        }

        int iSkip = 0;

        // The greeting must be read before any command. Any reply starting 220 is accepted.
        Connessione = GestioneErroreSMTP(220, ref iSkip);
      }
      catch (SocketException err1)
      {
        // An unreachable host and a broken handshake get different messages, so the user can tell
        // a wrong address from a wrong port or SSL flag.
        strLastError = oApp.Tr(ref oThis, 129163093877500000, "Impossibile contattare il server.\r\nVerificare che i dati siano corretti e che il server sia raggiungibile");
        oEvent = new NTSEventArgs("", strLastError);
        ThrowRemoteEvent(ref oEvent);
      }
      catch (IOException err2)
      {
        strLastError = oApp.Tr(ref oThis, 130168164751669184, "Collegamento al server fallito.\r\nVerificare che i dati siano corretti (indirizzo server, porta, SSL).");
        oEvent = new NTSEventArgs("", strLastError);
        ThrowRemoteEvent(ref oEvent);
      }
      catch (System.Exception err)
      {
        // Inside a worker thread, errors are collected instead of raised, to be read later from
        // oException and strInfoError.
        if (bInThread)
        {
          oException.Add(err);
          strInfoError.Add(oApp.InfoError);
        }
        else
        {
          if (CLN__STD.GestErrorCallThrow())
            throw new NTSException(CLN__STD.GestError(err, ref oThis, "", oApp.InfoError, "", false));
          oEvent = new NTSEventArgs("", CLN__STD.GestError(err, ref oThis, "", oApp.InfoError, "", false));
          ThrowRemoteEvent(ref oEvent);
        }
      }
      return Connessione;
    }

    /// <summary>
    /// Greets the server, optionally upgrades to TLS, then authenticates with AUTH LOGIN when a
    /// user name is given. With an empty user it returns true after the greeting alone.
    /// </summary>
    public virtual bool Login(string strUser,
                              string strPassCript)
    {
      bool Login = false;
      int skip = 1;
      int iSkip = 0;
      object oThis = this;
      NTSEventArgs oEvent;
      try
      {
        // EHLO is tried first. If its reply is not accepted, the simpler HELO is sent and must be
        // answered with 250.
        SendToServer("EHLO [127.0.0.1]");
        if (!GestioneErroreSMTP(250, ref iSkip))
        {
          SendToServer("HELO [127.0.0.1]");
          if (!GestioneErroreSMTP(250, ref iSkip))
          {
            Login = false;
            return Login;
          }
        }

        // TLS upgrade runs only when the UsaTls setting converts to true; its default is "0".
        if (Microsoft.VisualBasic.CompilerServices.Conversions.ToBoolean(oCldWmai.GetSettingBus("BSXXWMAI", "OPZIONI", ".", "UsaTls", "0", ".", "0")))
        {
          SendToServer("STARTTLS");
          // Servers answer STARTTLS with 220. GestioneErroreSMTP accepts any 220 line whatever
          // code is expected, so expecting 250 here still succeeds.
          if (!GestioneErroreSMTP(250, ref iSkip))
          {
            Login = false;
            return Login;
          }

          // The handshake runs over the existing TCP stream. The old plain reader and writer are
          // replaced below and must no longer be used.
          SslStream sslStream = new SslStream(oTcpClient.GetStream(), false, new RemoteCertificateValidationCallback(CertificateValidationCallback));
          // TLS 1.0, 1.1 and 1.2 are allowed, and certificate revocation is not checked. The
          // callback still requires a certificate with no policy errors.
          sslStream.AuthenticateAsClient(strServer, null, SslProtocols.Tls | SslProtocols.Tls11 | SslProtocols.Tls12, false);

          swOut = new StreamWriter(sslStream);
          srIn = new StreamReader(sslStream);

          // After TLS the session starts over, so the greeting is sent again before
          // authenticating.
          SendToServer("EHLO [127.0.0.1]");
          if (!GestioneErroreSMTP(250, ref iSkip))
          {
            SendToServer("HELO [127.0.0.1]");
            if (!GestioneErroreSMTP(250, ref iSkip))
            {
              Login = false;
              return Login;
            }
          }
        }

        if (strUser != "")
        {
          SendToServer("AUTH LOGIN");

          // skip is 1 only for this call. If the server replies 503 instead of 334,
          // GestioneErroreSMTP sets skip to 2 and reports success.
          if (!GestioneErroreSMTP(334, ref skip))
          {
            Login = false;
            return Login;
          }

          // A 503 to AUTH LOGIN is taken as no authentication needed, so credentials are never
          // sent.
          if (skip == 2)
          {
            Login = true;
            return Login;
          }

          SendToServer(Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(strUser)));
          if (!GestioneErroreSMTP(334, ref iSkip))
          {
            Login = false;
            return Login;
          }

          // The stored password is decoded in place before sending, so strPassCript holds clear
          // text from here on.
          CLN__STD.Decodifica(ref strPassCript);

          SendToServer(Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(strPassCript)));

          // Final result of authentication: the server must answer the password with 235.
          Login = GestioneErroreSMTP(235, ref iSkip);
          return Login;
        }

        // Reached only when no user name is configured, so no AUTH exchange takes place.
        Login = true;
      }
      catch (System.Exception err)
      {
        if (bInThread)
        {
          oException.Add(err);
          strInfoError.Add(oApp.InfoError);
        }
        else
        {
          if (CLN__STD.GestErrorCallThrow())
            throw new NTSException(CLN__STD.GestError(err, ref oThis, "", oApp.InfoError, "", false));
          oEvent = new NTSEventArgs("", CLN__STD.GestError(err, ref oThis, "", oApp.InfoError, "", false));
          ThrowRemoteEvent(ref oEvent);
        }
      }
      return Login;
    }
    /// <summary>
    /// Sends MAIL FROM and expects 250.
    /// </summary>
    public virtual bool SetMittente(string strMittente)
    {
      bool SetMittente = false;
      object oThis = this;
      NTSEventArgs oEvent;
      try
      {
        // Prepending "" turns null into an empty address. CR and LF are removed so the address
        // stays on a single command line.
        SendToServer("MAIL FROM:<" + ("" + strMittente).Replace("\r", "").Replace("\n", "") + ">");
        int iSkip = 0;
        SetMittente = GestioneErroreSMTP(250, ref iSkip);
      }
      catch (System.Exception err)
      {
        if (bInThread)
        {
          oException.Add(err);
          strInfoError.Add(oApp.InfoError);
        }
        else
        {
          if (CLN__STD.GestErrorCallThrow())
            throw new NTSException(CLN__STD.GestError(err, ref oThis, "", oApp.InfoError, "", false));
          oEvent = new NTSEventArgs("", CLN__STD.GestError(err, ref oThis, "", oApp.InfoError, "", false));
          ThrowRemoteEvent(ref oEvent);
        }
      }
      return SetMittente;
    }
    public virtual bool SetDestinatario(string strEmailDest)
    {
      bool SetDestinatario = false;
      object oThis = this;
      NTSEventArgs oEvent;
      try
      {
        // Same handling as MAIL FROM, one recipient per call, expecting 250.
        SendToServer("RCPT TO:<" + ("" + strEmailDest).Replace("\r", "").Replace("\n", "") + ">");
        int iSkip = 0;
        SetDestinatario = GestioneErroreSMTP(250, ref iSkip);
      }
      catch (System.Exception err)
      {
        if (bInThread)
        {
          oException.Add(err);
          strInfoError.Add(oApp.InfoError);
        }
        else
        {
          if (CLN__STD.GestErrorCallThrow())
            throw new NTSException(CLN__STD.GestError(err, ref oThis, "", oApp.InfoError, "", false));
          oEvent = new NTSEventArgs("", CLN__STD.GestError(err, ref oThis, "", oApp.InfoError, "", false));
          ThrowRemoteEvent(ref oEvent);
        }
      }
      return SetDestinatario;
    }
    /// <summary>
    /// Sends DATA, waits for 354, sends the body, then the lone dot that ends the data, and expects
    /// 250.
    /// </summary>
    public virtual bool InviaMessaggio(string strEmail)
    {
      bool InviaMessaggio = false;
      object oThis = this;
      NTSEventArgs oEvent;
      try
      {
        SendToServer("DATA");
        int iSkip = 0;
        if (!GestioneErroreSMTP(354, ref iSkip))
        {
          InviaMessaggio = false;
          return InviaMessaggio;
        }

        // Dot-stuffing keeps a body line from being read as the end marker. A leading "." and each
        // "\r\n." get an extra dot, so "a\r\n.b" becomes "a\r\n..b".
        SendToServer((strEmail.StartsWith(".") ? "." : "") + strEmail.Replace("\r\n.", "\r\n.."));
        SendToServer(".");

        if (!GestioneErroreSMTP(250, ref iSkip))
        {
          InviaMessaggio = false;
          return InviaMessaggio;
        }
        InviaMessaggio = true;
      }
      catch (System.Exception err)
      {
        if (bInThread)
        {
          oException.Add(err);
          strInfoError.Add(oApp.InfoError);
        }
        else
        {
          if (CLN__STD.GestErrorCallThrow())
            throw new NTSException(CLN__STD.GestError(err, ref oThis, "", oApp.InfoError, "", false));
          oEvent = new NTSEventArgs("", CLN__STD.GestError(err, ref oThis, "", oApp.InfoError, "", false));
          ThrowRemoteEvent(ref oEvent);
        }
      }
      return InviaMessaggio;
    }
    /// <summary>
    /// Ends the session with QUIT, unless the connection is meant to stay open.
    /// </summary>
    public virtual bool Disconnessione()
    {
      bool Disconnessione = false;
      object oThis = this;
      NTSEventArgs oEvent;
      try
      {
        //Qui non c'è bisogno di controllo d'errore poi si chiude la connessione
        if (bTieniConnessioneAperta)
        {
          // The connection stays usable and bConnessioneAperta is left unchanged.
          Disconnessione = true;
          return Disconnessione;
        }

        SendToServer("QUIT");
        bConnessioneAperta = false;
        // One reply line is read and ignored. The session is already marked closed.
        srIn.ReadLine();
        Disconnessione = true;
      }
      catch (System.Exception err)
      {
        if (bInThread)
        {
          oException.Add(err);
          strInfoError.Add(oApp.InfoError);
        }
        else
        {
          if (CLN__STD.GestErrorCallThrow())
            throw new NTSException(CLN__STD.GestError(err, ref oThis, "", oApp.InfoError, "", false));
          oEvent = new NTSEventArgs("", CLN__STD.GestError(err, ref oThis, "", oApp.InfoError, "", false));
          ThrowRemoteEvent(ref oEvent);
        }
      }
      return Disconnessione;
    }

    /// <summary>
    /// Reads one reply line and returns true when it counts as success. A reply of 250 or 220
    /// always passes, whatever lCod is. A matching code passes without reading further lines. A
    /// short or missing line raises an exception and yields false.
    /// </summary>
    public virtual bool GestioneErroreSMTP(int lCod,
                                           [Optional()]
            [DefaultParameterValue(0)]
            ref int lSkip)
    {
      bool GestioneErroreSMTP = false;
      object oThis = this;
      NTSEventArgs oEvent;
      try
      {
        // This blocks until the server sends a full line.
        string strLine = srIn.ReadLine();

        if (bLog)
          LogWrite(strLine, false);

        // The reply code is the first three characters; a line shorter than three characters
        // throws here.
        string strErrore = strLine.Substring(0, 3);
        if (strErrore == "250")
        {
          // Continuation lines such as "250-SIZE" are consumed, so the final "250 " line is read
          // and the next command starts on a clean stream.
          while (strLine.StartsWith("250-"))
          {
            strLine = srIn.ReadLine();
          }

          GestioneErroreSMTP = true;
          return GestioneErroreSMTP;
        }

        if (strErrore == "220")
        {
          // For a greeting like "220 mx ESMTP", "mx" becomes strServer, but only when no server
          // name was set by Connessione.
          var asServer = strLine.Split(' ');
          if (asServer.Length >= 2)
            if (asServer[0] == "220" && string.IsNullOrEmpty(strServer))
              strServer = asServer[1];

          ScartaDatiRimanenti();
          GestioneErroreSMTP = true;
          return GestioneErroreSMTP;
        }

        // Only the first line is compared, so a matching multi-line reply leaves its further lines
        // unread.
        if (strLine.Substring(0, 3) != CLN__STD.NTSCStr(lCod))
        {
          // The 503-as-skip rule applies only when the caller passes lSkip 1, as Login does for
          // AUTH LOGIN.
          if (lSkip == 1 && strLine.Substring(0, 3) == "503")
          {
            lSkip = 2;
            GestioneErroreSMTP = true;
            return GestioneErroreSMTP;
          }
          // A reply line that contains "-TURN" is answered with "502" and then treated as success.
          if (strLine.IndexOf("-TURN") != -1)
          {
            //comando non supportato quindi scarto il resto del messaggio
            swOut.Write("502");
            ScartaDatiRimanenti();
            GestioneErroreSMTP = true;
            return GestioneErroreSMTP;
          }

          // strLastError starts with the full first line. Each continuation adds its text after
          // the code and the first word, e.g. "535-5.7.8 Bad" then "535 5.7.8 login" gives
          // "535-5.7.8 Badlogin".
          strLastError = strLine;
          string[] strStatusCode;
          // The loop runs while the fourth character is '-', so it stops after reading the last
          // line of the reply.
          while (strLine.Length > 3 && strLine.Substring(3, 1) == "-")
          {
            strLine = srIn.ReadLine();
            string strComment = strLine.Length > 4 ? strLine.Substring(4) : "";
            strStatusCode = strComment.Split(new Char[] { char.Parse(" ") }, 2);
            strLastError = strLastError + strStatusCode[strStatusCode.Length - 1];
          }

          oEvent = new NTSEventArgs("", oApp.Tr(ref oThis, 128963501703327766, "Messaggio di errore dal server: ") + strLine);
          ThrowRemoteEvent(ref oEvent);
          ScartaDatiRimanenti();
          GestioneErroreSMTP = false;
          return GestioneErroreSMTP;
        }

        // The code matched lCod, so the reply is accepted.
        GestioneErroreSMTP = true;
      }
      catch (System.Exception err)
      {
        // Errors here include a closed connection (null line) and a too-short reply.
        if (bInThread)
        {
          oException.Add(err);
          strInfoError.Add(oApp.InfoError);
        }
        else
        {
          if (CLN__STD.GestErrorCallThrow())
            throw new NTSException(CLN__STD.GestError(err, ref oThis, "", oApp.InfoError, "", false));
          oEvent = new NTSEventArgs("", CLN__STD.GestError(err, ref oThis, "", oApp.InfoError, "", false));
          ThrowRemoteEvent(ref oEvent);
        }
      }
      return GestioneErroreSMTP;
    }
  }
}
