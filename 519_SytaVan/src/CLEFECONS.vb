Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Xml

''' <summary>
''' The electronic invoice of a sales document (BEFECONS), on the base data class: the documents
''' program calls ElaboraSingoloDoc after saving an invoice or note (types A, E, N, S) and
''' DeleteSingoloDoc after deleting one. The invoice is written in the FatturaPA 1.2 layout (the
''' company as supplier, the account as customer, the lines and the VAT summary) to the folder
''' FatturePA of the documents (AscDir), as IT{VAT number}_{type}{year}{series}{number}.xml, and
''' recorded in fetestmag (not yet sent: tm_statusinvio 'N'). One already sent (status 'I') is
''' neither generated again nor deleted. What stops it goes to the run log and sets LogError.
''' </summary>
Public Class CLEFECONS
  Inherits CLE__BASN

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String,
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    If strDittaCorrente = "" Then strDittaCorrente = App.Ditta
    Return True
  End Function

  ''' <summary>Init as the callers make it: the application, the script engine and the common entity.</summary>
  Public Overloads Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, Optional ByVal strTabella As String = "") As Boolean
    Return Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")
  End Function

  Private Sub Errore(ByVal strMsg As String)
    LogWrite(strMsg, True)
    LogError = True
  End Sub

  Private Function Dati(ByVal strSQL As String, ParamArray valori() As Object) As DataTable
    Return ocldBase.OpenRecordsetPar(strSQL, DBTIPO.DBAZI, valori)
  End Function

  ''' <summary>The folder of the electronic invoices.</summary>
  Public Overridable Function CartellaFatture() As String
    Return Path.Combine(If(oApp.AscDir <> "", oApp.AscDir, Path.GetTempPath), "FatturePA")
  End Function

  Private Function StatoInvio(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As String
    Dim dtt As DataTable = Dati("SELECT tm_statusinvio FROM fetestmag WHERE codditt = @p0 AND tm_tipork = @p1 AND tm_anno = @p2 AND tm_serie = @p3 AND tm_numdoc = @p4",
                                strDitta, strTipork, nAnno, strSerie, lNumdoc)
    Return If(dtt.Rows.Count = 0, "", NTSCStr(dtt.Rows(0)(0)).Trim)
  End Function

  ''' <summary>A new element strNome (with text strTesto, if given) under padre.</summary>
  Private Shared Function Nodo(ByVal padre As XmlElement, ByVal strNome As String, Optional ByVal strTesto As String = Nothing) As XmlElement
    Dim el As XmlElement = padre.OwnerDocument.CreateElement(strNome)
    If strTesto IsNot Nothing Then el.InnerText = strTesto
    padre.AppendChild(el)
    Return el
  End Function

  Private Shared Function Imp(ByVal d As Decimal) As String
    Return Math.Round(d, 2, MidpointRounding.AwayFromZero).ToString("0.00", Globalization.CultureInfo.InvariantCulture)
  End Function

  ''' <summary>
  ''' Generates the electronic invoice of document strTipork/nAnno/strSerie/lNumdoc of strDitta.
  ''' False, with LogError set, when the document or its customer's VAT number and tax code are
  ''' missing, or it was sent already.
  ''' </summary>
  Public Overridable Function ElaboraSingoloDoc(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean
    Try
      LogError = False
      Dim strDoc As String = strTipork & " " & nAnno & "/" & strSerie & "/" & lNumdoc
      LogStart("BSFECONS", oApp.Tr(Me, 134019000000000001, "Generazione fattura elettronica del documento |" & strDoc & "|"), False)
      Dim dttTm As DataTable = Dati("SELECT * FROM testmag WHERE codditt = @p0 AND tm_tipork = @p1 AND tm_anno = @p2 AND tm_serie = @p3 AND tm_numdoc = @p4",
                                    strDitta, strTipork, nAnno, strSerie, lNumdoc)
      If dttTm.Rows.Count = 0 Then
        Errore(oApp.Tr(Me, 134019000000000002, "Documento |" & strDoc & "| inesistente."))
        Return False
      End If
      If StatoInvio(strDitta, strTipork, nAnno, strSerie, lNumdoc) = "I" Then
        Errore(oApp.Tr(Me, 134019000000000003, "La fattura elettronica del documento |" & strDoc & "| è già stata inviata: non viene generata di nuovo."))
        Return False
      End If
      Dim dtrTm As DataRow = dttTm.Rows(0)
      Dim dttAn As DataTable = Dati("SELECT an_descr1, an_pariva, an_codfis, an_indir, an_cap, an_citta, an_prov, an_stato FROM anagra WHERE codditt = @p0 AND an_conto = @p1",
                                    strDitta, NTSCInt(dtrTm("tm_conto")))
      If dttAn.Rows.Count = 0 OrElse (NTSCStr(dttAn.Rows(0)("an_pariva")).Trim = "" AndAlso NTSCStr(dttAn.Rows(0)("an_codfis")).Trim = "") Then
        Errore(oApp.Tr(Me, 134019000000000004, "Documento |" & strDoc & "|: il cliente |" & NTSCInt(dtrTm("tm_conto")) & "| non ha partita IVA né codice fiscale."))
        Return False
      End If
      Dim dtrAn As DataRow = dttAn.Rows(0)
      Dim dttAz As DataTable = Dati("SELECT tb_azrags1, tb_azpiva, tb_azcodf, tb_azindir, tb_azcap, tb_azcitta, tb_azprov FROM tabanaz WHERE codditt = @p0", strDitta)
      Dim dtrAz As DataRow = If(dttAz.Rows.Count > 0, dttAz.Rows(0), Nothing)
      Dim strPivaAz As String = If(dtrAz Is Nothing, "", NTSCStr(dtrAz("tb_azpiva")).Trim)
      Dim dttMm As DataTable = Dati("SELECT mm_riga, mm_descr, mm_quant, mm_prezzo, mm_valore, mm_codiva, mm_unmis FROM movmag WHERE codditt = @p0 AND mm_tipork = @p1" &
                                    " AND mm_anno = @p2 AND mm_serie = @p3 AND mm_numdoc = @p4 ORDER BY mm_riga", strDitta, strTipork, nAnno, strSerie, lNumdoc)
      Dim strTipoDoc As String = If(strTipork = "N", "TD04", If(strTipork = "E", "TD05", "TD01"))
      Dim strNumero As String = lNumdoc.ToString & If(strSerie.Trim <> "", "/" & strSerie.Trim, "")

      Dim doc As New XmlDocument
      Dim ns As String = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2"
      Dim root As XmlElement = doc.CreateElement("p", "FatturaElettronica", ns)
      root.SetAttribute("versione", "FPR12")
      doc.AppendChild(doc.CreateXmlDeclaration("1.0", "UTF-8", Nothing))
      doc.AppendChild(root)
      Dim hdr As XmlElement = Nodo(root, "FatturaElettronicaHeader")
      Dim dt As XmlElement = Nodo(hdr, "DatiTrasmissione")
      Dim idt As XmlElement = Nodo(dt, "IdTrasmittente")
      Nodo(idt, "IdPaese", "IT") : Nodo(idt, "IdCodice", strPivaAz)
      Nodo(dt, "ProgressivoInvio", strTipork.Replace(")", "P") & nAnno.ToString & strSerie.Trim & lNumdoc.ToString)
      Nodo(dt, "FormatoTrasmissione", "FPR12")
      Nodo(dt, "CodiceDestinatario", "0000000")
      Dim ced As XmlElement = Nodo(Nodo(hdr, "CedentePrestatore"), "DatiAnagrafici")
      Dim idf As XmlElement = Nodo(ced, "IdFiscaleIVA")
      Nodo(idf, "IdPaese", "IT") : Nodo(idf, "IdCodice", strPivaAz)
      Nodo(Nodo(ced, "Anagrafica"), "Denominazione", If(dtrAz Is Nothing, "", NTSCStr(dtrAz("tb_azrags1")).Trim))
      Nodo(ced, "RegimeFiscale", "RF01")
      Dim ces As XmlElement = Nodo(hdr, "CessionarioCommittente")
      Dim cesAn As XmlElement = Nodo(ces, "DatiAnagrafici")
      If NTSCStr(dtrAn("an_pariva")).Trim <> "" Then
        Dim idc As XmlElement = Nodo(cesAn, "IdFiscaleIVA")
        Nodo(idc, "IdPaese", If(NTSCStr(dtrAn("an_stato")).Trim = "", "IT", NTSCStr(dtrAn("an_stato")).Trim.ToUpper)) : Nodo(idc, "IdCodice", NTSCStr(dtrAn("an_pariva")).Trim)
      End If
      If NTSCStr(dtrAn("an_codfis")).Trim <> "" Then Nodo(cesAn, "CodiceFiscale", NTSCStr(dtrAn("an_codfis")).Trim)
      Nodo(Nodo(cesAn, "Anagrafica"), "Denominazione", NTSCStr(dtrAn("an_descr1")).Trim)
      Dim sede As XmlElement = Nodo(ces, "Sede")
      Nodo(sede, "Indirizzo", NTSCStr(dtrAn("an_indir")).Trim) : Nodo(sede, "CAP", NTSCStr(dtrAn("an_cap")).Trim)
      Nodo(sede, "Comune", NTSCStr(dtrAn("an_citta")).Trim) : Nodo(sede, "Provincia", NTSCStr(dtrAn("an_prov")).Trim) : Nodo(sede, "Nazione", "IT")

      Dim body As XmlElement = Nodo(root, "FatturaElettronicaBody")
      Dim dgd As XmlElement = Nodo(Nodo(body, "DatiGenerali"), "DatiGeneraliDocumento")
      Nodo(dgd, "TipoDocumento", strTipoDoc) : Nodo(dgd, "Divisa", "EUR")
      Nodo(dgd, "Data", NTSCDate(dtrTm("tm_datdoc")).ToString("yyyy-MM-dd")) : Nodo(dgd, "Numero", strNumero)
      Nodo(dgd, "ImportoTotaleDocumento", Imp(Math.Abs(NTSCDec(dtrTm("tm_totdoc")))))
      Dim dbs As XmlElement = Nodo(body, "DatiBeniServizi")
      For Each dtrMm As DataRow In dttMm.Rows
        Dim dl As XmlElement = Nodo(dbs, "DettaglioLinee")
        Nodo(dl, "NumeroLinea", NTSCInt(dtrMm("mm_riga")).ToString) : Nodo(dl, "Descrizione", NTSCStr(dtrMm("mm_descr")).Trim)
        Nodo(dl, "Quantita", NTSCDec(dtrMm("mm_quant")).ToString("0.00######", Globalization.CultureInfo.InvariantCulture))
        Nodo(dl, "PrezzoUnitario", NTSCDec(dtrMm("mm_prezzo")).ToString("0.00######", Globalization.CultureInfo.InvariantCulture))
        Nodo(dl, "PrezzoTotale", Imp(NTSCDec(dtrMm("mm_valore"))))
      Next
      For i As Integer = 1 To 8
        If NTSCDec(dtrTm("tm_imponib_" & i)) = 0 AndAlso NTSCDec(dtrTm("tm_imposta_" & i)) = 0 Then Continue For
        Dim dr As XmlElement = Nodo(dbs, "DatiRiepilogo")
        Nodo(dr, "CodiceIva", NTSCInt(dtrTm("tm_codiva_" & i)).ToString)
        Nodo(dr, "ImponibileImporto", Imp(Math.Abs(NTSCDec(dtrTm("tm_imponib_" & i))))) : Nodo(dr, "Imposta", Imp(Math.Abs(NTSCDec(dtrTm("tm_imposta_" & i)))))
      Next
      Directory.CreateDirectory(CartellaFatture())
      Dim strFile As String = Path.Combine(CartellaFatture(), NomeFile(strPivaAz, strTipork, nAnno, strSerie, lNumdoc))
      doc.Save(strFile)

      ocldBase.ExecutePar("DELETE FROM fetestmag WHERE codditt = @p0 AND tm_tipork = @p1 AND tm_anno = @p2 AND tm_serie = @p3 AND tm_numdoc = @p4", DBTIPO.DBAZI,
                          strDitta, strTipork, nAnno, strSerie, lNumdoc)
      ocldBase.ExecutePar("INSERT INTO fetestmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_tipodoc, tm_numerodoc, tm_statusinvio, tm_ultagg)" &
                          " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, 'N', @p9)", DBTIPO.DBAZI,
                          strDitta, strTipork, nAnno, strSerie, lNumdoc, NTSCInt(dtrTm("tm_conto")), NTSCDate(dtrTm("tm_datdoc")), strTipoDoc, strNumero, Now)
      LogWrite(oApp.Tr(Me, 134019000000000005, "Fattura elettronica del documento |" & strDoc & "| generata: |" & strFile & "|."), False)
      Return True
    Catch ex As Exception
      Errore(ex.Message)
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    Finally
      LogStop()
    End Try
  End Function

  Private Function NomeFile(ByVal strPivaAz As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As String
    Return "IT" & strPivaAz & "_" & strTipork.Replace(")", "P") & nAnno.ToString & strSerie.Trim & lNumdoc.ToString & ".xml"
  End Function

  ''' <summary>
  ''' Takes off the electronic invoice of a deleted document (its record and its file). False, with
  ''' LogError set, when it was sent already.
  ''' </summary>
  Public Overridable Function DeleteSingoloDoc(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean
    Try
      LogError = False
      Dim strDoc As String = strTipork & " " & nAnno & "/" & strSerie & "/" & lNumdoc
      LogStart("BSFECONS", oApp.Tr(Me, 134019000000000006, "Cancellazione fattura elettronica del documento |" & strDoc & "|"), False)
      Dim strStato As String = StatoInvio(strDitta, strTipork, nAnno, strSerie, lNumdoc)
      If strStato = "I" Then
        Errore(oApp.Tr(Me, 134019000000000007, "La fattura elettronica del documento |" & strDoc & "| è già stata inviata: non viene cancellata."))
        Return False
      End If
      ocldBase.ExecutePar("DELETE FROM fetestmag WHERE codditt = @p0 AND tm_tipork = @p1 AND tm_anno = @p2 AND tm_serie = @p3 AND tm_numdoc = @p4", DBTIPO.DBAZI,
                          strDitta, strTipork, nAnno, strSerie, lNumdoc)
      Dim dttAz As DataTable = Dati("SELECT tb_azpiva FROM tabanaz WHERE codditt = @p0", strDitta)
      Dim strFile As String = Path.Combine(CartellaFatture(), NomeFile(If(dttAz.Rows.Count > 0, NTSCStr(dttAz.Rows(0)(0)).Trim, ""), strTipork, nAnno, strSerie, lNumdoc))
      If File.Exists(strFile) Then File.Delete(strFile)
      Return True
    Catch ex As Exception
      Errore(ex.Message)
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    Finally
      LogStop()
    End Try
  End Function
End Class
