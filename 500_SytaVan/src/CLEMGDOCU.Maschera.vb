Option Strict Off
Option Explicit On

''' <summary>
''' Members of the document entity that the sales document forms (141 FRMVEBOLL and its dialogs)
''' set and call, written from their callers. Settings and flags the form
''' hands over; the lookups run on the data class; the side jobs whose tables and exchange
''' formats no part holds (terminal files, CRM access, product configurator) say that they are
''' not available here (NonDisponibile) and give False/Nothing; the MES is read through its stand-in.
''' </summary>
Partial Public Class CLEMGDOCU
#Region " Flags and settings the form hands over "
  Public bAccmod As Boolean = False
  Public bAccvis As Boolean = True
  ''' <summary>The operator may keep an account of any kind on the document (an administrator).</summary>
  Public bAmm As Boolean = True
  Public bCaclAnnullato As Boolean = False
  Public bChiediDest As Boolean = False
  Public bCodartDaBarcode As Boolean = False
  Public bImportaDaDkkons As Boolean = False
  Public bInCreaCarprodDaDocEmesso As Boolean = False
  Public bInScaricoGiacenzeMagazzino As Boolean = False
  ''' <summary>The form works without the document key head (the list of documents is its head).</summary>
  Public bInterfacciaNoIntestazione As Boolean = False
  Public bLayoAnnullato As Boolean = False
  Public bModCP2 As Boolean = False
  Public bModSup2KIC As Boolean = False
  Public bModSupRme As Boolean = False
  Public bModSupYDC As Boolean = False
  Public bModificheDopoApplPromo As Boolean = False
  Public bNonBloccareContiDestDocEvasi As Boolean = False
  Public bTermExecute As Boolean = False
  Public bTermShowLogErr As Boolean = False
  Public bTermSilent As Boolean = False
  Public dsImpe As DataSet = New DataSet
  Public dsLavc As DataSet = Nothing
  Public dtoRicalcolaDoc As DTORicalcolaDoc = Nothing
  Public dttOmaggi As DataTable = New DataTable
  Public dttPromozioni As DataTable = New DataTable
  Public lCaclForn As Integer = 0
  Public lCrighe As Integer = 0
  Public lLead As Integer = 0
  Public lModuliSupExtDittaDitt As Integer = 0
  Public nCaclCodmarc As Integer = 0
  Public nMsgControp As Integer = 0
  Public strCodartNuovaConfigurazione As String = ""
  Public strCodartNuovaSelezioneQtaTCO As String = ""
  Public strEAN128Barcode As String = ""
  Public strTermCommand As String = ""
  Public strTermFileName As String = ""
  Public strTermKey As String = "Terminale"
  Protected strFormatQtaEsistCorpo_P As String = ""

  ''' <summary>The format of the stock quantities the form shows for a row (the application's quantity format unless set).</summary>
  Public Property strFormatQtaEsistCorpo As String
    Get
      If strFormatQtaEsistCorpo_P = "" AndAlso oApp IsNot Nothing Then Return oApp.FormatQta
      Return strFormatQtaEsistCorpo_P
    End Get
    Set(ByVal value As String)
      strFormatQtaEsistCorpo_P = value
    End Set
  End Property

  ''' <summary>The transport sheet of the open document (SCHETRASP of dsShared; empty when none).</summary>
  Public ReadOnly Property dttSCHETRASP As DataTable
    Get
      If dsShared IsNot Nothing AndAlso dsShared.Tables.Contains("SCHETRASP") Then Return dsShared.Tables("SCHETRASP")
      Return New DataTable("SCHETRASP")
    End Get
  End Property
#End Region

  ''' <summary>Tells the form that strFunzione is not available in this installation.</summary>
  Protected Sub NonDisponibile(ByVal strFunzione As String)
    ThrowRemoteEvent(New NTSEventArgs("", "Funzione '" & strFunzione & "' non disponibile in questa installazione."))
  End Sub

#Region " Rows "
  ''' <summary>The row number of dtr may be edited (as 132 CLECRGSOF): when there is no row yet, on a row not yet saved, on a closed row that is no kit's.</summary>
  Public Overridable Function AbilitaDisabilitaRigaNum(ByVal dtr As DataRow) As Boolean
    If dtr Is Nothing OrElse dtr.RowState = DataRowState.Added Then Return True
    Return dtr.Table.Columns.Contains("ec_flevas") AndAlso NTSCStr(dtr!ec_flevas) = "C" AndAlso NTSCStr(dtr!ec_flkit) = " "
  End Function

  ''' <summary>Takes back the changes of row nRow of the rows that strFilter shows.</summary>
  Public Overridable Function RecordRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
    Try
      Dim dtrs() As DataRow = dttEC.Select(strFilter)
      If nRow < 0 OrElse nRow >= dtrs.Length Then Return False
      dtrs(nRow).RejectChanges()
      CalcolaTotali()
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>The packages of row dtr from its quantity and the article's quantity per package (ar_qtacon).</summary>
  Public Overridable Sub RicalcolaColliDaQuant(ByVal dtr As DataRow)
    If dtr Is Nothing OrElse Not dtr.Table.Columns.Contains("ec_colli") Then Return
    Dim dttArt As DataTable = oCldDocu.OpenRecordsetPar("SELECT ar_qtacon FROM artico WHERE codditt = @p0 AND ar_codart = @p1", CLE__APP.DBTIPO.DBAZI, strDittaCorrente, NTSCStr(dtr!ec_codart))
    If dttArt.Rows.Count = 0 OrElse NTSCDec(dttArt.Rows(0)!ar_qtacon) = 0 Then Return
    dtr!ec_colli = Math.Ceiling(NTSCDec(dtr!ec_quant) / NTSCDec(dttArt.Rows(0)!ar_qtacon))
  End Sub

  ''' <summary>The units of measure of the company (tabumis).</summary>
  Public Overridable Function CaricaUnMis() As DataTable
    Try
      Return oCldDocu.OpenRecordsetPar("SELECT * FROM tabumis ORDER BY tb_codumis", CLE__APP.DBTIPO.DBAZI)
    Catch ex As Exception
      GestisciErrore(ex)
      Return Nothing
    End Try
  End Function
#End Region

#Region " Lookups "
  ''' <summary>The kind of payment strCodpaga (tabpaga.tb_tippaga; 0 when unknown).</summary>
  Public Overridable Function GetTipoPag(ByVal strCodpaga As String) As Integer
    Dim dtt As DataTable = Nothing
    If oCldDocu.ValCodiceDb(strCodpaga, strDittaCorrente, "TABPAGA", "N", "", dtt) AndAlso dtt IsNot Nothing AndAlso dtt.Rows.Count > 0 AndAlso dtt.Columns.Contains("tb_tippaga") Then
      Return NTSCInt(dtt.Rows(0)!tb_tippaga)
    End If
    Return 0
  End Function

  ''' <summary>The state of the shipment lCodviag (the data class).</summary>
  Public Overridable Function OttieniStatusSpedizione(ByVal lCodviag As Integer) As String
    Return oCldDocu.OttieniStatusSpedizione(strDittaCorrente, lCodviag)
  End Function

  ''' <summary>The import/export file settings of program strLiv1 (the data class).</summary>
  Public Overridable Function GetImpostazioniFile(ByVal strLiv1 As String, ByRef dttOut As DataTable) As Boolean
    Return oCldDocu.GetImpostazioniFile(strLiv1, dttOut)
  End Function

  ''' <summary>The filter of the order rows account lConto may take into the open document.</summary>
  Public Overridable Function GetWhereHlmo(ByVal lConto As Integer) As String
    Dim dtr As DataRow = dttET.Rows(0)
    Return oCldDocu.GetWhereHlmo(strDittaCorrente, NTSCStr(dtr!et_tipork), NTSCStr(dtr!et_scorpo), lConto, NTSCInt(dtr!et_valuta), False, True, False, 0, False, NTSCInt(dtr!et_magaz), NTSCInt(dtr!et_magaz2), NTSCInt(dtr!et_tipobf))
  End Function

  ''' <summary>The filter of the orders (heads) account lConto may take into the open document.</summary>
  Public Overridable Function GetWhereHltd(ByVal lConto As Integer) As String
    Dim dtr As DataRow = dttET.Rows(0)
    Return oCldDocu.GetWhereHltd(strDittaCorrente, NTSCStr(dtr!et_tipork), False, False, True, False, NTSCInt(dtr!et_valuta), lConto, NTSCStr(dtr!et_scorpo))
  End Function

  ''' <summary>The filter of the documents of kind strTipork, currency nValuta, account lConto the open document may take from.</summary>
  Public Overridable Function GetWhereHltm(ByVal strTipork As String, ByVal nValuta As Integer, ByVal lConto As Integer, ByVal strScorpo As String) As String
    Return oCldDocu.GetWhereHltm(strDittaCorrente, strTipork, nValuta, lConto, strScorpo)
  End Function

  ''' <summary>The company is the master of a group of companies sharing the tables: none is here.</summary>
  Public Overridable Function IsDittaMaster(ByVal strDitta As String) As Boolean
    Return False
  End Function

  ''' <summary>The company takes its tables from a master: none does here.</summary>
  Public Overridable Function IsDittaSlave(ByVal strDitta As String) As Boolean
    Return False
  End Function

  ''' <summary>The company works with sales mandates (agency contracts): the mandates table exists and has rows for it.</summary>
  Public Overridable Function Mandati_IsMandati(ByVal strDitta As String) As Boolean
    Try
      Dim dtt As DataTable = oCldDocu.OpenRecordsetPar("SELECT COUNT(*) AS n FROM information_schema.tables WHERE table_name = 'mandati'", CLE__APP.DBTIPO.DBAZI)
      Return dtt.Rows.Count > 0 AndAlso NTSCInt(dtt.Rows(0)!n) > 0
    Catch
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Reads which side tables of the company are empty, as the callers read the flags (True hides what the table serves):
  ''' bAgentiVuota, the company has no agents (tabcage: the agent and commission fields); bNotePrelVuota, it has no pick
  ''' notes (testprb, whose rows book the orders' rows: an order row's booked quantity, packages and flag).
  ''' </summary>
  Public Overridable Sub TabEmpty(ByVal strDitta As String, ByRef bAgentiVuota As Boolean, ByRef bNotePrelVuota As Boolean)
    bAgentiVuota = ContaRighe("tabcage", strDitta) = 0
    bNotePrelVuota = ContaRighe("testprb", strDitta) = 0
  End Sub

  Protected Function ContaRighe(ByVal strTabella As String, ByVal strDitta As String) As Integer
    Try
      Dim dtt As DataTable = oCldDocu.OpenRecordsetPar("SELECT COUNT(*) AS n FROM " & strTabella & " WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
      Return NTSCInt(dtt.Rows(0)!n)
    Catch
      Return 0
    End Try
  End Function

  ''' <summary>The series strSerie is one of the negative-discount series (setting BSVEBOLL/OPZIONI/SerieNegDisc, series separated by ";").</summary>
  Public Overridable Function VerificaSerieSuNegDisc(ByVal strSerie As String) As Boolean
    Dim strSerieNeg As String = NTSCStr(oCldDocu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "SerieNegDisc", "", " ", ""))
    If strSerieNeg.Trim = "" Then Return False
    Return Array.IndexOf(strSerieNeg.Split(";"c), strSerie) >= 0
  End Function

  ''' <summary>The article strCodart is one whose work the shop-floor system (MES, stubs/MES) handles.</summary>
  Public Overridable Function GestitoMes(ByVal strCodart As String) As Boolean
    Return MES.SistemaMes.ArticoloGestito(strDittaCorrente, strCodart)
  End Function

  ''' <summary>
  ''' The open subcontracting loads of the customer's goods strCodart in warehouse nMagaz (movcla, the data class's
  ''' ApriCarichiClav for the open document), oldest first, each with what is left of it in mc_inquant (those used up left out).
  ''' </summary>
  Public Overridable Function LeggiCarichi(ByVal strCodart As String, ByVal nMagaz As Integer) As DataTable
    Dim dtrT As DataRow = dttET.Rows(0)
    Dim dttCar As DataTable = Nothing
    oCldDocu.ApriCarichiClav(strDittaCorrente, strCodart, nMagaz, NTSCStr(dtrT!et_tipork), NTSCInt(dtrT!et_anno), NTSCStr(dtrT!et_serie), NTSCInt(dtrT!et_numdoc), dttCar)
    dttCar.DefaultView.RowFilter = "xx_inquant > 0"
    dttCar = dttCar.DefaultView.ToTable
    dttCar.Columns("xx_inquant").ColumnName = "mc_inquant"
    Return dttCar
  End Function

  ''' <summary>The documents of the list (the search of the form, table SEDOC): heads of kind strTipork, with the account's name (xx_conto), the destination's (xx_destin:
  ''' of the destination account, else of the document's, as CLEVEBOLL saves it) and the names of the job, payment, kind of document, model and warehouses
  ''' (xx_commeca, xx_codpaga, xx_tipobf, xx_modellidoc, xx_magaz, xx_magaz2), of the company with the filters given.</summary>
  Public Overridable Function ZoomSelezioneDocumenti(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lConto As Integer,
                                                     ByVal strDataDa As String, ByVal strDataA As String, ByVal nTipobf As Integer, ByVal strRiferim As String, ByVal lNumpar As Integer,
                                                     ByVal strCodart As String, ByVal strAltro As String, ByVal htCol As Object, ByVal nMaxRow As Integer, Optional ByVal strNumDocEsteso As String = "") As DataSet
    Dim strSQL As String = "SELECT " & If(nMaxRow > 0, "TOP " & nMaxRow & " ", "") & "testmag.*, an_descr1 AS xx_conto, dd_nomdest AS xx_destin, co_descr1 AS xx_commeca, tb_despaga AS xx_codpaga," &
                           " tb_destpbf AS xx_tipobf, md_descr AS xx_modellidoc, tabmaga.tb_desmaga AS xx_magaz, tabmaga_2.tb_desmaga AS xx_magaz2 FROM testmag LEFT JOIN anagra ON anagra.codditt = testmag.codditt AND an_conto = tm_conto" &
                           " LEFT JOIN destdiv ON destdiv.codditt = testmag.codditt AND dd_conto = ISNULL(NULLIF(tm_contodest, 0), tm_conto) AND dd_coddest = tm_coddest" &
                           " LEFT JOIN commess ON commess.codditt = testmag.codditt AND co_comme = tm_commeca LEFT JOIN tabpaga ON tabpaga.tb_codpaga = tm_codpaga" &
                           " LEFT JOIN tabtpbf ON tabtpbf.codditt = testmag.codditt AND tabtpbf.tb_codtpbf = tm_tipobf LEFT JOIN modellidoc ON modellidoc.codditt = testmag.codditt AND md_codice = tm_modellidoc" &
                           " LEFT JOIN tabmaga ON tabmaga.codditt = testmag.codditt AND tabmaga.tb_codmaga = tm_magaz LEFT JOIN tabmaga AS tabmaga_2 ON tabmaga_2.codditt = testmag.codditt AND tabmaga_2.tb_codmaga = tm_magaz2" &
                           " WHERE testmag.codditt = @p0 AND tm_tipork = @p1"
    Dim lsPar As New List(Of Object)({strDitta, strTipork})
    If nAnno <> 0 Then lsPar.Add(nAnno) : strSQL &= " AND tm_anno = @p" & (lsPar.Count - 1)
    If strSerie.Trim <> "" Then lsPar.Add(strSerie) : strSQL &= " AND tm_serie = @p" & (lsPar.Count - 1)
    If lConto <> 0 Then lsPar.Add(lConto) : strSQL &= " AND tm_conto = @p" & (lsPar.Count - 1)
    If IsDate(strDataDa) Then lsPar.Add(CDate(strDataDa)) : strSQL &= " AND tm_datdoc >= @p" & (lsPar.Count - 1)
    If IsDate(strDataA) Then lsPar.Add(CDate(strDataA)) : strSQL &= " AND tm_datdoc <= @p" & (lsPar.Count - 1)
    If nTipobf <> 0 Then lsPar.Add(nTipobf) : strSQL &= " AND tm_tipobf = @p" & (lsPar.Count - 1)
    If strRiferim <> "" Then lsPar.Add("%" & strRiferim & "%") : strSQL &= " AND tm_riferim LIKE @p" & (lsPar.Count - 1)
    If lNumpar <> 0 Then lsPar.Add(lNumpar) : strSQL &= " AND tm_numpar = @p" & (lsPar.Count - 1)
    If strCodart.Trim <> "" Then lsPar.Add(strCodart) : strSQL &= " AND EXISTS (SELECT 1 FROM movmag WHERE movmag.codditt = testmag.codditt AND mm_tipork = tm_tipork AND mm_anno = tm_anno AND mm_serie = tm_serie AND mm_numdoc = tm_numdoc AND mm_codart = @p" & (lsPar.Count - 1) & ")"
    strSQL &= " ORDER BY tm_anno DESC, tm_serie, tm_numdoc DESC"
    Dim ds As New DataSet
    Dim dtt As DataTable = oCldDocu.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lsPar.ToArray())
    dtt.TableName = "SEDOC"
    ds.Tables.Add(dtt)
    Return ds
  End Function
#End Region

#Region " Side jobs not available here "
  ''' <summary>
  ''' The accessory articles picked in the articles zoom for the row oRiga (dtt: their codes, codart,
  ''' and a quantity, quant, when given: else the row's) added as new rows after the others, each
  ''' saved as the grid saves it. An article that isn't there is told and skipped.
  ''' </summary>
  Public Overridable Function AddArticoli(ByVal oRiga As Object, ByVal dtt As DataTable) As Boolean
    Try
      Dim dQuantRiga As Decimal = If(TypeOf oRiga Is DataRow, NTSCDec(DirectCast(oRiga, DataRow)!ec_quant), 1D)
      For Each dtrAcc As DataRow In dtt.Rows
        If dtrAcc.RowState = DataRowState.Deleted Then Continue For
        Dim strCodart As String = NTSCStr(dtrAcc!codart)
        Dim dttArt As DataTable = Nothing
        If Not oCldDocu.ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", "", dttArt) OrElse dttArt.Rows.Count = 0 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000000596, "Articolo accessorio |" & strCodart & "| inesistente: non aggiunto.")))
          Continue For
        End If
        If Not AggiungiRigaCorpo(True, strCodart) Then Return False
        Dim dQuant As Decimal = If(dtt.Columns.Contains("quant"), NTSCDec(dtrAcc!quant), 0D)
        dttEC.Rows(dttEC.Rows.Count - 1)!ec_quant = If(dQuant <> 0, dQuant, dQuantRiga)
        If Not RecordSalva(dttEC.Rows.Count - 1, False, Nothing) Then Return False
      Next
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
  ''' <summary>The document's exchange rate set to dCambio, and recorded in the rates table (cambi) as currency nValuta's of strData (bAggiorna: in place of one of that day).</summary>
  Public Overridable Sub AggiornaCambio(ByVal nValuta As Integer, ByVal strData As String, ByVal dCambio As Decimal, ByVal bAggiorna As Boolean)
    If dttET Is Nothing OrElse dttET.Rows.Count = 0 Then Return
    If dttET.Columns.Contains("et_cambio") Then dttET.Rows(0)!et_cambio = dCambio
    oCldDocu.AggiornaCambio(nValuta, strData, dCambio, bAggiorna)
  End Sub
  ''' <summary>
  ''' The transport charges of a document from the carriers' charges (spetrasp, edited in 119
  ''' FRMVESPRT) of carrier nVettore and transport mode strPorto: charged by weight (st_addclie P:
  ''' dPeso) or value (V: dTotdoc, the document's total without the charges), the first band whose
  ''' maximum (st_base1..8) holds it gives its value (st_val1..8; above them all st_val9), a
  ''' percentage of dTotdoc when the bands are percentages (st_percval P); the fixed amount
  ''' (st_fisso) is added and the minimum (st_minimo) kept. No charges for them: the operator is
  ''' told and 0 comes back.
  ''' </summary>
  Public Overridable Function CalcSpeTrasp(ByVal strDitta As String, ByVal lConto As Integer, ByVal nDest As Integer, ByVal nVettore As Integer, ByVal strPorto As String, ByVal dPeso As Decimal, ByVal dTotdoc As Decimal, ByVal dTotmerce As Decimal) As Decimal
    Try
      Dim dtt As DataTable = oCldDocu.OpenRecordsetPar("SELECT * FROM spetrasp WHERE codditt = @p0 AND st_codvett = @p1 AND st_codport = @p2", CLE__APP.DBTIPO.DBAZI,
                                                       strDitta, nVettore, NTSCInt(strPorto))
      If dtt.Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000000595, "Nessuna spesa di trasporto definita per il vettore |" & nVettore & "| e il porto |" & strPorto & "|.")))
        Return 0
      End If
      Dim dtr As DataRow = dtt.Rows(0)
      Dim dBase As Decimal = If(NTSCStr(dtr!st_addclie) = "P", dPeso, dTotdoc)
      Dim dVal As Decimal = NTSCDec(dtr!st_val9)
      For i As Integer = 1 To 8
        If NTSCDec(dtr("st_base" & i)) <> 0 AndAlso dBase <= NTSCDec(dtr("st_base" & i)) Then
          dVal = NTSCDec(dtr("st_val" & i))
          Exit For
        End If
      Next
      If NTSCStr(dtr!st_percval) = "P" Then dVal = dTotdoc * dVal / 100
      dVal += NTSCDec(dtr!st_fisso)
      Return Math.Round(Math.Max(dVal, NTSCDec(dtr!st_minimo)), 2, MidpointRounding.AwayFromZero)
    Catch ex As Exception
      GestisciErrore(ex)
      Return 0
    End Try
  End Function
  ''' <summary>The head's packages, gross and net weight (et_totcoll, et_peso, et_pesonetto) from the rows: their packages, and their quantities by the articles' gross and net weights (artico ar_pesolor, ar_pesonet).</summary>
  Public Overridable Sub CalcolaColliPesi()
    If dttET Is Nothing OrElse dttET.Rows.Count = 0 OrElse dttEC Is Nothing Then Return
    Dim dColli As Decimal = 0, dPeso As Decimal = 0, dPesoNetto As Decimal = 0
    For Each dtr As DataRow In dttEC.Rows
      If dtr.RowState = DataRowState.Deleted Then Continue For
      If dttEC.Columns.Contains("ec_colli") Then dColli += NTSCDec(dtr!ec_colli)
      Dim dttArt As DataTable = Nothing
      If NTSCStr(dtr!ec_codart) <> "" AndAlso oCldDocu.ValCodiceDb(NTSCStr(dtr!ec_codart), strDittaCorrente, "ARTICO", "S", "", dttArt) AndAlso dttArt.Rows.Count > 0 Then
        dPeso += NTSCDec(dtr!ec_quant) * NTSCDec(dttArt.Rows(0)!ar_pesolor)
        dPesoNetto += NTSCDec(dtr!ec_quant) * NTSCDec(dttArt.Rows(0)!ar_pesonet)
      End If
    Next
    If dttET.Columns.Contains("et_totcoll") Then dttET.Rows(0)!et_totcoll = dColli
    If dttET.Columns.Contains("et_peso") Then dttET.Rows(0)!et_peso = dPeso
    If dttET.Columns.Contains("et_pesonetto") Then dttET.Rows(0)!et_pesonetto = dPesoNetto
  End Sub
  Public Overridable Sub CalcolaPrezzoIva(ByVal nListino As Integer, ByVal strIvato As String, ByVal dtr As DataRow, ByRef dPrezzo As Decimal)
    If dtr Is Nothing Then Return
    If strIvato = "S" AndAlso dtr.Table.Columns.Contains("ec_preziva") Then dtr!ec_preziva = dPrezzo
  End Sub
  ''' <summary>The warehouses, VAT codes and sales ledger codes kept in memory for the rows (the screen reloads them after a lookup).</summary>
  Public Overridable Sub CaricaTabelleCache()
    oCldDocu.LeggiTabellaSemplice(strDittaCorrente, "tabmaga", dsTabmaga)
    oCldDocu.LeggiTabellaSemplice(strDittaCorrente, "tabciva", dsTabciva)
    oCldDocu.LeggiTabellaSemplice(strDittaCorrente, "tabcove", dsTabcove)
  End Sub
  ''' <summary>
  ''' Writes the rows oRighe (DataRow()) to the file of the export layout aBuf (the pipe-separated
  ''' setting strProg/&lt;key&gt;/Export01): aBuf(3) the file, aBuf(11) the field separator, aBuf(12)
  ''' the decimal separator, aBuf(13) a heading line first when true; a line a row: article,
  ''' quantity, price, description. What can't be written goes to the log.
  ''' </summary>
  Public Overridable Function EsportaRighe(ByRef aBuf As Object, ByVal oRighe As Object, ByVal strProg As String) As Boolean
    Try
      Dim strSep As String = NTSCStr(aBuf(11)), strDec As String = NTSCStr(aBuf(12))
      If strSep = "" Then strSep = ";"
      Dim nfi As Globalization.NumberFormatInfo = DirectCast(Globalization.CultureInfo.InvariantCulture.NumberFormat.Clone, Globalization.NumberFormatInfo)
      If strDec <> "" Then nfi.NumberDecimalSeparator = strDec
      LogStart(strProg, "Esportazione righe")
      Dim lsRighe As New List(Of String)
      If NTSCInt(aBuf(13)) <> 0 Then lsRighe.Add(String.Join(strSep, New String() {"Articolo", "Quantita", "Prezzo", "Descrizione"}))
      For Each dtr As DataRow In DirectCast(oRighe, DataRow())
        lsRighe.Add(String.Join(strSep, New String() {NTSCStr(dtr!ec_codart), NTSCDec(dtr!ec_quant).ToString(nfi), NTSCDec(dtr!ec_prezzo).ToString(nfi),
                                                     NTSCStr(dtr!ec_descr).Replace(strSep, " ")}))
      Next
      IO.File.WriteAllLines(NTSCStr(aBuf(3)).Replace("\", IO.Path.DirectorySeparatorChar), lsRighe.ToArray)
      LogStop()
      Return True
    Catch ex As Exception
      LogWrite("Esportazione non eseguita: " & ex.Message, True)
      Return GestisciErrore(ex)
    End Try
  End Function
  ''' <summary>
  ''' Writes the open document to the cash register's file (the setting BSVEBOLL/RegCassa File that
  ''' 573 FRMVERECA keeps) as the point of sale writes its receipts (455 CLEREGSRE): the receipt
  ''' line, a line a row (description, quantity, VAT-inclusive value), the payment and the total;
  ''' then runs the register's command (RegCassa Comando) when one is set. With no file set the
  ''' operator is told and nothing is written.
  ''' </summary>
  Public Overridable Function FileRegcassa() As Boolean
    Try
      If dttET Is Nothing OrElse dttET.Rows.Count = 0 Then Return False
      Dim strFile As String = NTSCStr(oCldDocu.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "RegCassa", ".", "File", "", " ", "")).Trim.Replace("\", IO.Path.DirectorySeparatorChar)
      Dim strComando As String = NTSCStr(oCldDocu.GetSettingBusDitt(strDittaCorrente, "BSVEBOLL", "RegCassa", ".", "Comando", "", " ", "")).Trim
      If strFile = "" Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000000594, "File del registratore di cassa non impostato: indicarlo in 'Configura registratore di cassa'.")))
        Return False
      End If
      Dim ci As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
      Dim dtrT As DataRow = dttET.Rows(0)
      Dim lst As New List(Of String)
      lst.Add("SCONTRINO;" & NTSCStr(dtrT!et_tipork) & ";" & NTSCInt(dtrT!et_anno) & ";" & NTSCStr(dtrT!et_serie) & ";" & NTSCInt(dtrT!et_numdoc))
      For Each dtr As DataRow In dttEC.Rows
        If dtr.RowState = DataRowState.Deleted OrElse NTSCStr(dtr!ec_codart) = "" Then Continue For
        lst.Add("ART;" & NTSCStr(dtr!ec_descr) & ";" & NTSCDec(dtr!ec_quant).ToString(ci) & ";" &
                CalcolaValoreRiga(dtr, NTSCDec(dtr!ec_preziva), NTSCDec(dtr!ec_quant), "I").ToString(ci))
      Next
      lst.Add("PAG;" & NTSCInt(dtrT!et_codpaga) & ";" & NTSCDec(dtrT!et_pagato).ToString(ci))
      lst.Add("TOT;" & NTSCDec(dtrT!et_totdoc).ToString(ci))
      If IO.Path.GetDirectoryName(strFile) <> "" Then IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(strFile))
      IO.File.AppendAllLines(strFile, lst)
      If strComando <> "" Then
        Using p As Process = Process.Start(strComando)
          p.WaitForExit()
        End Using
      End If
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
  ''' <summary>
  ''' What the shop-floor system (MES) recorded of the work on work row lRigaa of a document's row (FRMVELAVC's detail,
  ''' FRMVEAVME): its events from the MES (stubs/MES), each with the machine's description (tabmacc) and the operator's
  ''' (tabcope, the MES operator code being his), xx_tempo and xx_tottempo for the caller's hours and minutes.
  ''' </summary>
  Public Overridable Function GetAVMES(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lRiga As Integer, ByVal lRigaa As Integer) As DataTable
    Dim dtt As DataTable = MES.SistemaMes.Avanzamenti(strDittaCorrente, strTipork, nAnno, strSerie, lNumdoc, lRiga, lRigaa)
    dtt.Columns.Add("xx_codmacc", GetType(String))
    dtt.Columns.Add("xx_codcope", GetType(String))
    dtt.Columns.Add("xx_tempo", GetType(Decimal))
    dtt.Columns.Add("xx_tottempo", GetType(Decimal))
    For Each dtr As DataRow In dtt.Rows
      Dim strDescr As String = ""
      If ocldBase.ValCodiceDb(NTSCStr(dtr!lcd_codmacc), strDittaCorrente, "TABMACC", "S", strDescr) Then dtr!xx_codmacc = strDescr
      strDescr = ""
      If NTSCInt(dtr!lcd_codcopemes) <> 0 AndAlso ocldBase.ValCodiceDb(NTSCInt(dtr!lcd_codcopemes).ToString, strDittaCorrente, "TABCOPE", "N", strDescr) Then dtr!xx_codcope = strDescr
    Next
    Return dtt
  End Function
  ''' <summary>
  ''' The production progress booked on a document's row (avlavp, the rows FRMDBAVEX posted to it): one a record, its centre,
  ''' phase, operator (and his hourly cost, tabcope), the time taken (base 100) as run or setup time (lce_flattrezz), all of it
  ''' the man's as the machine's, of one operator, not apportioned (100%); Nothing when there is none.
  ''' </summary>
  Public Overridable Function GetCacheDttAVEX(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lRiga As Integer) As DataTable
    Dim dtt As DataTable = oCldDocu.GetAvanzamentiRiga(strDittaCorrente, strTipork, nAnno, strSerie, lNumdoc, lRiga)
    Return If(dtt.Rows.Count = 0, Nothing, dtt)
  End Function
  ''' <summary>InvioAMes with no fourth argument (the forms' calls).</summary>
  Public Overridable Function InvioAMes(ByVal strPar As String, ByVal strTipo As String, ByVal oRiga As Object) As Boolean
    Return InvioAMes(strPar, strTipo, oRiga, Nothing)
  End Function
  ''' <summary>
  ''' The quantity of article strCodart still committed by open customer commitments (ICA: movord rows of type V not
  ''' fulfilled, their quantity less the fulfilled), which the availability box moves from committed to available under
  ''' the option DispImpegnNoICA.
  ''' </summary>
  Public Overridable Sub GetImpIca(ByRef dIca As Decimal, ByVal strCodart As String)
    dIca = NTSCDec(oCldDocu.OpenRecordsetPar("SELECT SUM(mo_quant - COALESCE(mo_quaeva, 0)) FROM movord WHERE codditt = @p0 AND mo_tipork = 'V'" &
                                            " AND mo_codart = @p1 AND mo_flevas <> 'S'", CLE__APP.DBTIPO.DBAZI, strDittaCorrente, strCodart).Rows(0)(0))
  End Sub
  ''' <summary>
  ''' The lines of pick list nLista (movlist, in row order) as rows of the open document, each with its article (filled as a
  ''' typed one) and quantity; a line whose article doesn't exist adds no row. bCancella deletes the document's rows first, as
  ''' the point of sale's ImportaDaLista. The third argument, which FRMVEBOLL passes False, changes nothing here.
  ''' </summary>
  Public Overridable Function ImportaDaLista(ByVal nLista As Integer, ByVal bCancella As Boolean, Optional ByVal bPar3 As Boolean = False) As Boolean
    Try
      If bCancella Then
        For n As Integer = dttEC.Rows.Count - 1 To 0 Step -1
          If Not RecordSalva(n, True) Then Return False
        Next
      End If
      For Each dtrL As DataRow In oCldDocu.OpenRecordsetPar("SELECT ml_codart, ml_quant FROM movlist WHERE codditt = @p0 AND ml_numlist = @p1 ORDER BY ml_riga",
                                                            CLE__APP.DBTIPO.DBAZI, strDittaCorrente, nLista).Rows
        If GetMemDttArti(dtrL!ml_codart).Rows.Count = 0 Then Continue For
        If Not AggiungiRigaCorpo(True, NTSCStr(dtrL!ml_codart)) Then Return False
        dttEC.Rows(dttEC.Rows.Count - 1)!ec_quant = NTSCDec(dtrL!ml_quant)
        If Not RecordSalva(dttEC.Rows.Count - 1) Then Return False
      Next
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
  ''' <summary>
  ''' Adds the rows of the file of the import layout aBuf (the pipe-separated setting
  ''' strProg/&lt;key&gt;/Import01, as EsportaRighe writes it): aBuf(3) the file, aBuf(11) the field
  ''' separator, aBuf(12) the decimal separator, aBuf(13) the first line skipped when true; a line
  ''' a row: article, quantity (1 when missing), price (the article's when missing). A line whose
  ''' article is unknown goes to the log; a missing file stops it with a message.
  ''' </summary>
  Public Overridable Function ImportaRighe(ByRef aBuf As Object, ByVal strProg As String) As Boolean
    Try
      If aBuf.Length <= 13 Then Return False
      Dim strFile As String = NTSCStr(aBuf(3)).Replace("\", IO.Path.DirectorySeparatorChar)
      If Not IO.File.Exists(strFile) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000000591, "File |" & strFile & "| inesistente.")))
        Return False
      End If
      Dim strSep As String = NTSCStr(aBuf(11)), strDec As String = NTSCStr(aBuf(12))
      If strSep = "" Then strSep = ";"
      Dim nfi As Globalization.NumberFormatInfo = DirectCast(Globalization.CultureInfo.InvariantCulture.NumberFormat.Clone, Globalization.NumberFormatInfo)
      If strDec <> "" Then nfi.NumberDecimalSeparator = strDec
      LogStart(strProg, "Importazione righe da " & strFile)
      Dim strRighe() As String = IO.File.ReadAllLines(strFile)
      For i As Integer = If(NTSCInt(aBuf(13)) <> 0, 1, 0) To strRighe.Length - 1
        If strRighe(i).Trim = "" Then Continue For
        Dim v() As String = strRighe(i).Split(New String() {strSep}, StringSplitOptions.None)
        Dim dttArt As DataTable = Nothing
        oCldDocu.ValCodiceDb(v(0).Trim, strDittaCorrente, "ARTICO", "S", "", dttArt)
        If dttArt Is Nothing OrElse dttArt.Rows.Count = 0 Then
          LogWrite("Riga " & (i + 1) & " non importata, articolo inesistente: " & strRighe(i), True)
          Continue For
        End If
        If Not AggiungiRigaCorpo(True, v(0).Trim) Then Return False
        Dim dtr As DataRow = dttEC.Rows(dttEC.Rows.Count - 1)
        Dim d As Decimal = 1D
        If v.Length > 1 AndAlso v(1).Trim <> "" Then d = Decimal.Parse(v(1).Trim, Globalization.NumberStyles.Any, nfi)
        dtr!ec_quant = d
        If v.Length > 2 AndAlso v(2).Trim <> "" Then dtr!ec_prezzo = Decimal.Parse(v(2).Trim, Globalization.NumberStyles.Any, nfi)
        If Not RecordSalva(dttEC.Rows.Count - 1, False, Nothing) Then LogWrite("Riga " & (i + 1) & " non salvata: " & strRighe(i), True)
      Next
      LogStop()
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
  Public Overridable Function ImportaRigheDaOrdDoc(ByVal dtt As DataTable) As Boolean
    NonDisponibile("Importazione righe da ordini") : Return False
  End Function
  ''' <summary>
  ''' The company's options of the documents (InitExt reads them, the screens' reload of the business registry again): the
  ''' check of documents open by several operators (ControllaConcorrenzaOggetti, document locks in doclock).
  ''' </summary>
  Public Overridable Sub LeggiRegistro()
    nControllaConcorrenzaOggetti = NTSCInt(oCldDocu.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "ControllaConcorrenzaOggetti", "0", " ", "0"))
  End Sub
  Public Overridable Sub Leggidisponibilita(ByVal strCodart As String, ByVal nMagaz As Integer, ByVal nFase As Integer, ByVal lCommeca As Integer,
                                            ByRef dDispon As Decimal, ByRef dDispNet As Decimal, ByRef dUltCost As Decimal, ByRef dOrdinato As Decimal,
                                            ByRef dImpegnato As Decimal, ByRef dEsistenza As Decimal, ByRef strGescomm As String, Optional ByVal nTipo As Integer = 0,
                                            Optional ByRef dInarr As Decimal = 0, Optional ByRef dFormula1 As Decimal = 0, Optional ByRef dFormula2 As Decimal = 0)
    ' The stock progressives (artpro, rebuilt by the document procedures) of the article in the warehouse (0: all) and phase.
    Dim dtt As DataTable = oCldDocu.OpenRecordsetPar("SELECT COALESCE(SUM(ap_esist), 0) AS esist, COALESCE(SUM(ap_ordin), 0) AS ordin, COALESCE(SUM(ap_impeg), 0) AS impeg FROM artpro WHERE codditt = @p0 AND ap_codart = @p1 AND (@p2 = 0 OR ap_magaz = @p2) AND ap_fase = @p3", CLE__APP.DBTIPO.DBAZI, strDittaCorrente, strCodart, nMagaz, nFase)
    dEsistenza = NTSCDec(dtt.Rows(0)!esist)
    dOrdinato = NTSCDec(dtt.Rows(0)!ordin) : dImpegnato = NTSCDec(dtt.Rows(0)!impeg)
    dDispon = dEsistenza + dOrdinato - dImpegnato : dDispNet = dEsistenza - dImpegnato
    dInarr = 0 : dUltCost = 0
  End Sub
  ''' <summary>
  ''' Recalculates the commercial conditions of the document, as 132 CLECRGSOF: the account's agents, payment and bank
  ''' read again into the head (setting RECENT/RicalcRileggiDaAnangra of the program, default S), then price and
  ''' discounts (RicalcPrezzi, RicalcPrezziListino, RicalcSconti) of the rows RicalcRigheElab says (C the current row
  ''' dtr, S the selected ones, else all), their values and the totals.
  ''' </summary>
  Public Overridable Function RicalcolaCondizioniDocumento(ByVal dtr As DataRow) As Boolean
    Dim dtrRighe() As DataRow = Nothing
    Dim strProg As String = "BS" & Me.GetType.Name.Substring(3)
    Try
      bRicalcolaValoriRiga = True
      If NTSCStr(oCldDocu.GetSettingBus(strProg, "RECENT", ".", "RicalcRileggiDaAnangra", "S", ".", "S")) = "S" Then
        Dim dttAn As New DataTable
        If oCldDocu.ValCodiceDb(NTSCStr(dttET.Rows(0)!et_conto), strDittaCorrente, "ANAGRA", "N", "", dttAn) AndAlso dttAn.Rows.Count > 0 Then
          With dttET.Rows(0)
            !et_codagen = dttAn.Rows(0)!an_agente
            !et_codagen2 = dttAn.Rows(0)!an_agente2
            ' The payment of the account for the kind of document first, else the account's own.
            !et_codpaga = CType(oCleComm, CLELBMENU).LeggiCodpagaCltipb(strDittaCorrente, NTSCInt(!et_conto), NTSCInt(!et_tipobf))
            If NTSCInt(!et_codpaga) = 0 Then !et_codpaga = dttAn.Rows(0)!an_codpag
            !et_abi = dttAn.Rows(0)!an_abi
            !et_cab = dttAn.Rows(0)!an_cab
            !et_banc1 = dttAn.Rows(0)!an_banc1
            !et_banc2 = dttAn.Rows(0)!an_banc2
          End With
        Else
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130409078765922094, "Conto non valido, i dati di testata non verrano riletti.")))
        End If
      End If
      Select Case NTSCStr(oCldDocu.GetSettingBus(strProg, "RECENT", ".", "RicalcRigheElab", "T", ".", "T"))
        Case "C" : If dtr IsNot Nothing Then dtrRighe = New DataRow() {dtr}
        Case "S" : dtrRighe = dttEC.Select("xx_sel = 'S'")
        Case Else : dtrRighe = dttEC.Select()
      End Select
      If dtrRighe Is Nothing OrElse dtrRighe.Length = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130409085846635801, "Non sono state trovate righe da trattare.")))
        Return False
      End If
      Dim bPrezzi As Boolean = NTSCStr(oCldDocu.GetSettingBus(strProg, "RECENT", ".", "RicalcPrezzi", "S", ".", "S")) = "S" OrElse
                               NTSCStr(oCldDocu.GetSettingBus(strProg, "RECENT", ".", "RicalcPrezziListino", "S", ".", "S")) = "S"
      Dim bSconti As Boolean = NTSCStr(oCldDocu.GetSettingBus(strProg, "RECENT", ".", "RicalcSconti", "S", ".", "S")) = "S"
      If bPrezzi OrElse bSconti Then
        For Each dtrRiga As DataRow In dtrRighe
          SettaCondCommerciali(bPrezzi, bSconti, False, dtrRiga, 0, nClscan, True)
          SettaValoriRiga(dtrRiga)
        Next
      End If
      CalcolaTotali()
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    Finally
      bRicalcolaValoriRiga = False
    End Try
  End Function
  ''' <summary>
  ''' The handlers the entity keeps on the common entity, taken off when the screen closes (as 132's): the document base
  ''' keeps none (its calls of the common entity, as the promotions', join and leave theirs), so nothing to take off.
  ''' </summary>
  Public Overridable Sub RemoveHandlerEntity()
  End Sub
  Public Overridable Sub SeparatePathAndFileName(ByVal strFull As String, ByRef strDir As String, ByRef strFile As String)
    strDir = System.IO.Path.GetDirectoryName(strFull)
    strFile = System.IO.Path.GetFileName(strFull)
  End Sub
  ''' <summary>
  ''' The row dtr split over the lots picked in the lots zoom (dtt, a row a lot: the row's columns it gives, as
  ''' ec_lotto, ec_ubicaz, and the quantity taken of it, ec_quant): the first lot stays in dtr, each
  ''' other one gets a new row, a copy of dtr; the packages follow the quantity when the zoom gives none; each
  ''' row is saved as the grid saves it.
  ''' </summary>
  Public Overridable Function SpezzaRigheDaZoomLotti(ByVal dtt As DataTable, ByVal dtr As DataRow) As Boolean
    Return SpezzaRigheLotti(dtt, dtr, False)
  End Function
  ''' <summary>
  ''' As SpezzaRigheDaZoomLotti, for an article by sizes and colours: the zoom gives each lot's quantities by
  ''' size (ec_quant01 ..), whose sum is the row's quantity; an entity that keeps the rows' sizes (CORPOTC)
  ''' gets them there too, copied for each new row.
  ''' </summary>
  Public Overridable Function SpezzaRigheDaZoomLottiTC(ByVal dtt As DataTable, ByVal dtr As DataRow) As Boolean
    Return SpezzaRigheLotti(dtt, dtr, True)
  End Function
  Protected Overridable Function SpezzaRigheLotti(ByVal dtt As DataTable, ByVal dtr As DataRow, ByVal bTC As Boolean) As Boolean
    Dim aChiave() As String = {"codditt", "ec_tipork", "ec_anno", "ec_serie", "ec_numdoc", "ec_riga"}
    Try
      If dtt Is Nothing OrElse dtr Is Nothing OrElse dtt.Rows.Count = 0 Then Return True
      Dim aOrig() As Object = dtr.ItemArray
      Dim dQuantOrig As Decimal = NTSCDec(dtr!ec_quant), dColliOrig As Decimal = NTSCDec(dtr!ec_colli)
      Dim dtrTcOrig As DataRow = Nothing
      If bTC AndAlso dttECTC IsNot Nothing AndAlso dttECTC.Columns.Contains("ec_riga") Then
        Dim aTc() As DataRow = dttECTC.Select("ec_riga = " & NTSCInt(dtr!ec_riga))
        If aTc.Length > 0 Then dtrTcOrig = aTc(0)
      End If
      Dim aTcOrig() As Object = If(dtrTcOrig Is Nothing, Nothing, dtrTcOrig.ItemArray)
      For i As Integer = 0 To dtt.Rows.Count - 1
        Dim dtrLotto As DataRow = dtt.Rows(i)
        Dim dtrRiga As DataRow = dtr
        Dim dtrTc As DataRow = dtrTcOrig
        If i > 0 Then
          If Not AggiungiRigaCorpo(True, "") Then Return False
          dtrRiga = dttEC.Rows(dttEC.Rows.Count - 1)
          ' The copy of the row as it was, without its hooks (as a row read from a document).
          nInSetFields += 1
          Try
            For Each dc As DataColumn In dttEC.Columns
              If Array.IndexOf(aChiave, dc.ColumnName) < 0 AndAlso Not dc.ReadOnly AndAlso dc.Expression = "" Then dtrRiga(dc) = aOrig(dc.Ordinal)
            Next
          Finally
            nInSetFields -= 1
          End Try
          If aTcOrig IsNot Nothing Then
            ' The sizes' row the new row came with (RigaAggiunta_CORPO) takes the copy.
            Dim aTcNuova() As DataRow = dttECTC.Select("ec_riga = " & NTSCInt(dtrRiga!ec_riga))
            dtrTc = If(aTcNuova.Length > 0, aTcNuova(0), dttECTC.NewRow)
            dtrTc.ItemArray = aTcOrig
            dtrTc!ec_riga = dtrRiga!ec_riga
            If aTcNuova.Length = 0 Then dttECTC.Rows.Add(dtrTc)
          End If
        End If
        For Each dc As DataColumn In dtt.Columns
          If Array.IndexOf(aChiave, dc.ColumnName) >= 0 Then Continue For
          If dttEC.Columns.Contains(dc.ColumnName) Then dtrRiga(dc.ColumnName) = dtrLotto(dc)
          If dtrTc IsNot Nothing AndAlso dttECTC.Columns.Contains(dc.ColumnName) AndAlso dc.ColumnName <> "ec_quant" Then dtrTc(dc.ColumnName) = dtrLotto(dc)
        Next
        If bTC AndAlso Not dtt.Columns.Contains("ec_quant") Then
          Dim dQuant As Decimal = 0
          For nTaglia As Integer = 1 To 24
            If dtt.Columns.Contains("ec_quant" & nTaglia.ToString("00")) Then dQuant += NTSCDec(dtrLotto("ec_quant" & nTaglia.ToString("00")))
          Next
          dtrRiga!ec_quant = dQuant
        End If
        If Not dtt.Columns.Contains("ec_colli") AndAlso dQuantOrig <> 0 Then dtrRiga!ec_colli = dColliOrig * NTSCDec(dtrRiga!ec_quant) / dQuantOrig
        If Not RecordSalva(dtrRiga, False, Nothing) Then Return False
      Next
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
  ''' <summary>The reader of the terminal file's layout (475 CLEMGLSAR, the settings 176 FRMMGTERM edits), made by TerminaleLeggiCheck.</summary>
  Public oCleLsar As CLEMGLSAR
  ''' <summary>
  ''' Reads the terminal file layout strTermKey of program strProg through CLEMGLSAR.TerminaleLeggiCheck
  ''' and takes what the screen uses of it (the file, the command to run first and how, the log).
  ''' </summary>
  Public Overridable Function TerminaleLeggiCheck(ByVal strProg As String) As Boolean
    Try
      If oCleLsar Is Nothing Then
        Dim oEnt As Object = Nothing, strErr As String = ""
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGDOCU", "BEMGLSAR", oEnt, strErr, False, "", "") Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000000592, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|")))
          Return False
        End If
        oCleLsar = CType(oEnt, CLEMGLSAR)
        AddHandler oCleLsar.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) ThrowRemoteEvent(e)
        If Not oCleLsar.Init(oApp, Nothing, oCleLbmenu, "", False, "", "") Then Return False
      End If
      oCleLsar.strTermKey = strTermKey
      If Not oCleLsar.TerminaleLeggiCheck(strProg) Then Return False
      strTermFileName = oCleLsar.strTermFileName
      strTermCommand = oCleLsar.strTermCommand
      bTermExecute = oCleLsar.bTermExecute
      bTermSilent = oCleLsar.bTermSilent
      bTermShowLogErr = oCleLsar.bTermShowLogErr
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
  ''' <summary>
  ''' The lines of the terminal file (strTermFileName, in the layout TerminaleLeggiCheck read) become
  ''' rows (bSostituisci: in place of the rows there are): the article by its code or barcode (as the
  ''' layout says), the quantity read (1 when not in the layout) divided by the layout's divisor, and
  ''' the lot, location and job when the layout has them. A line whose article isn't found goes to the
  ''' log; the file is deleted after when the layout asks. A missing file stops it with a message.
  ''' </summary>
  Public Overridable Function TerminaleLeggiImportaFile(ByVal bSostituisci As Boolean) As Boolean
    Try
      If oCleLsar Is Nothing Then Return False
      Dim o As CLEMGLSAR = oCleLsar
      Dim strFile As String = strTermFileName.Replace("\", IO.Path.DirectorySeparatorChar)
      If Not IO.File.Exists(strFile) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000000593, "File terminale |" & strFile & "| inesistente.")))
        Return False
      End If
      Dim nfi As Globalization.NumberFormatInfo = DirectCast(Globalization.CultureInfo.InvariantCulture.NumberFormat.Clone, Globalization.NumberFormatInfo)
      If o.strTermDecimalSep <> "" Then nfi.NumberDecimalSeparator = o.strTermDecimalSep
      If bSostituisci Then
        For i As Integer = dttEC.Rows.Count - 1 To 0 Step -1
          If dttEC.Rows(i).RowState <> DataRowState.Deleted Then RecordSalva(i, True, Nothing)
        Next
      End If
      LogStart(o.strTermPrgOwner, "Lettura da terminale: " & strFile)
      Dim strRighe() As String = IO.File.ReadAllLines(strFile)
      For i As Integer = If(o.bTermIgnoreFirstRow, 1, 0) To strRighe.Length - 1
        Dim strRiga As String = strRighe(i)
        If strRiga.Trim = "" Then Continue For
        Dim v() As String = strRiga.Split(New String() {o.strTermFieldSep}, StringSplitOptions.None)
        ' A field of the line: by its column (delimited file) or its first and last character (fixed).
        Dim Campo = Function(nPos As Integer, nStart As Integer, nStop As Integer) As String
                      If o.strTermFileType = "F" Then
                        If nStart <= 0 OrElse nStart > strRiga.Length Then Return ""
                        Return Mid(strRiga, nStart, Math.Max(1, nStop - nStart + 1)).Trim
                      End If
                      If nPos <= 0 OrElse nPos > v.Length Then Return ""
                      Return v(nPos - 1).Trim
                    End Function
        Dim strCod As String = Campo(o.nTermCodartPos, o.nTermCodartStart, o.nTermCodartStop)
        Dim strCodart As String = "", nFase As Integer = 0
        Dim dtt As DataTable = Nothing
        If o.strTermTipoArt <> "B" Then
          oCldDocu.ValCodiceDb(strCod, strDittaCorrente, "ARTICO", "S", "", dtt)
          If dtt IsNot Nothing AndAlso dtt.Rows.Count > 0 Then strCodart = strCod
        End If
        If strCodart = "" AndAlso o.strTermTipoArt <> "C" Then
          dtt = oCldDocu.OpenRecordsetPar("SELECT bc_codart, bc_fase FROM barcode WHERE codditt = @p0 AND bc_code = @p1", CLE__APP.DBTIPO.DBAZI, strDittaCorrente, strCod)
          If dtt.Rows.Count > 0 Then strCodart = NTSCStr(dtt.Rows(0)!bc_codart) : nFase = NTSCInt(dtt.Rows(0)!bc_fase)
        End If
        If strCodart = "" Then
          LogWrite("Riga " & (i + 1) & " non importata, articolo inesistente: " & strRiga, True)
          Continue For
        End If
        If o.bTermFase AndAlso Campo(o.nTermFasePos, o.nTermFaseStart, o.nTermFaseStop) <> "" Then nFase = NTSCInt(Campo(o.nTermFasePos, o.nTermFaseStart, o.nTermFaseStop))
        If Not AggiungiRigaCorpo(True, strCodart, nFase) Then Return False
        Dim dtr As DataRow = dttEC.Rows(dttEC.Rows.Count - 1)
        Dim dQuant As Decimal = 1D
        Dim strQta As String = If(o.bTermEsis, Campo(o.nTermEsisPos, o.nTermEsisStart, o.nTermEsisStop), "")
        If strQta <> "" Then dQuant = Decimal.Parse(strQta, Globalization.NumberStyles.Any, nfi) / o.nTermDivEsis
        dtr!ec_quant = dQuant
        If o.bTermLotto AndAlso dttEC.Columns.Contains("ec_lotto") Then dtr!ec_lotto = Campo(o.nTermLottoPos, o.nTermLottoStart, o.nTermLottoStop)
        If o.bTermUbic AndAlso dttEC.Columns.Contains("ec_ubicaz") Then dtr!ec_ubicaz = Campo(o.nTermUbicPos, o.nTermUbicStart, o.nTermUbicStop)
        If o.bTermCom AndAlso dttEC.Columns.Contains("ec_commeca") Then dtr!ec_commeca = NTSCInt(Campo(o.nTermComPos, o.nTermComStart, o.nTermComStop))
        If Not RecordSalva(dttEC.Rows.Count - 1, False, Nothing) Then LogWrite("Riga " & (i + 1) & " non salvata: " & strRiga, True)
      Next
      LogStop()
      If o.bTermDeleteAfter Then IO.File.Delete(strFile)
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
  ''' <summary>
  ''' The work-centre rows (lavcent) of the current row (dtrHT) of a production load, as the dialog
  ''' FRMVELAVC edits them in dsLavc: new rows of dtt take the company strDitta, the document's key
  ''' and the row with its article.
  ''' </summary>
  Public Overridable Function LavcentSetDataTable(ByVal strDitta As String, ByVal dtt As DataTable) As Boolean
    Try
      Dim dtrET As DataRow = dttET.Rows(0)
      For Each o As Object() In New Object()() {New Object() {"codditt", strDitta}, New Object() {"lce_tipork", NTSCStr(dtrET!et_tipork)}, New Object() {"lce_anno", NTSCInt(dtrET!et_anno)},
                                                New Object() {"lce_serie", NTSCStr(dtrET!et_serie)}, New Object() {"lce_numdoc", NTSCInt(dtrET!et_numdoc)},
                                                New Object() {"lce_riga", If(dtrHT Is Nothing, 0, NTSCInt(dtrHT!ec_riga))}, New Object() {"lce_codart", If(dtrHT Is Nothing, "", NTSCStr(dtrHT!ec_codart))}}
        If dtt.Columns.Contains(CStr(o(0))) Then dtt.Columns(CStr(o(0))).DefaultValue = o(1)
      Next
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
  ''' <summary>
  ''' Saves the work-centre row at position nRow of dsLavc: its work centre must exist (tabcent: its
  ''' description, its subcontractor's warehouse and its predominance go on the row, as the save of
  ''' the document reads them, and its counterpart and analytic centre where the row has none) and a
  ''' new row takes the next number of the row's works (lce_rigaa).
  ''' With bDelete the grid has taken the row (dtr) off already. The document is then changed.
  ''' </summary>
  Public Overridable Function LavcentRecordSalva(ByVal nRow As Integer, ByVal bDelete As Boolean, ByVal dtr As DataRow) As Boolean
    Try
      If Not bDelete Then
        Dim dtrs() As DataRow = dsLavc.Tables("LAVCENT").Select()
        If nRow < 0 OrElse nRow >= dtrs.Length OrElse dtrs(nRow).RowState = DataRowState.Unchanged Then Return True
        Dim dtrL As DataRow = dtrs(nRow)
        Dim dttCent As DataTable = oCldDocu.OpenRecordsetPar("SELECT tb_descent, tb_magterz, tb_predomin, tb_ccodcontr, tb_ccodcena FROM tabcent WHERE codditt = @p0 AND tb_codcent = @p1", CLE__APP.DBTIPO.DBAZI, strDittaCorrente, NTSCInt(dtrL!lce_codcent))
        If dttCent.Rows.Count = 0 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000057001, "Riga di lavorazione: centro di lavoro |" & NTSCInt(dtrL!lce_codcent) & "| inesistente.")))
          Return False
        End If
        For Each o As Object() In New Object()() {New Object() {"xx_codcent", NTSCStr(dttCent.Rows(0)!tb_descent)}, New Object() {"xx_magterz", NTSCInt(dttCent.Rows(0)!tb_magterz)}, New Object() {"xx_predomcent", NTSCStr(dttCent.Rows(0)!tb_predomin)}}
          If dtrL.Table.Columns.Contains(CStr(o(0))) Then dtrL(CStr(o(0))) = o(1)
        Next
        If NTSCInt(dtrL!lce_controp) = 0 Then dtrL!lce_controp = NTSCInt(dttCent.Rows(0)!tb_ccodcontr)
        If NTSCInt(dtrL!lce_codcena) = 0 Then dtrL!lce_codcena = NTSCInt(dttCent.Rows(0)!tb_ccodcena)
        If NTSCInt(dtrL!lce_rigaa) = 0 Then
          Dim nMax As Integer = 0
          For Each d As DataRow In dtrs
            nMax = Math.Max(nMax, NTSCInt(d!lce_rigaa))
          Next
          dtrL!lce_rigaa = nMax + 1
        End If
      End If
      SetHasChangesET = True
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
  Public Overridable Function LavcentRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
    Try
      dsLavc.Tables("LAVCENT").Select(strFilter)(nRow).RejectChanges()
      Return True
    Catch
      Return False
    End Try
  End Function
  ''' <summary>
  ''' Whether the work-centre row at position nRow of dsLavc may be deleted: there must be one there;
  ''' one that closes its order's phase (lce_flevas "S") reopens it, so the operator is asked.
  ''' </summary>
  Public Overridable Function LavcentTestPreCancella(ByVal nRow As Integer) As Boolean
    Try
      Dim dtrs() As DataRow = dsLavc.Tables("LAVCENT").Select()
      If nRow < 0 OrElse nRow >= dtrs.Length Then Return False
      If NTSCInt(dtrs(nRow)!lce_ornum) <> 0 AndAlso NTSCStr(dtrs(nRow)!lce_flevas) = "S" Then
        Dim e As New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 500000000000057002, "La lavorazione chiude la fase |" & NTSCInt(dtrs(nRow)!lce_orfase) & "| dell'ordine |" & NTSCInt(dtrs(nRow)!lce_ornum) & "|: cancellarla?"))
        ThrowRemoteEvent(e)
        If e.RetValue = "NO" Then Return False
      End If
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function
#End Region
End Class
