Option Strict Off
Option Explicit On
Imports System.Reflection

''' <summary>
''' The document entity: head (TESTA, dttET), rows (CORPO, dttEC) and foot of a stock/sales
''' document on testmag/movmag, its numbering, rows and totals. The document programs (CLEVEBOLL
''' ...) inherit it: they load the DataSet through their data class (ApriDoc) and hand it to
''' ApriDocumento, which binds the tables and joins the column hooks.
''' </summary>
<Serializable()>
Partial Public Class CLEMGDOCU
  Inherits CLE__BASN

  ''' <summary>The data class as CLDMGDOCU (the heirs keep their own typed one too).</summary>
  Public oCldDocu As CLDMGDOCU

  ''' <summary>Head (TESTA), its extension (TESTAC), rows (CORPO), committed rows (CORPOIMP) and the side tables of the open document.</summary>
  Public dttET As DataTable
  Public dttETC As DataTable
  Public dttEC As DataTable
  Public dttECIMP As DataTable = New DataTable
  ''' <summary>The rows' sizes (CORPOTC) with the sizes-and-colours module, else Nothing (as the screens test it).</summary>
  Public dttECTC As DataTable
  Public dttMOVMATR As DataTable = New DataTable
  Public dttMOVCLA As DataTable = New DataTable
  Public dttMOVCONA As DataTable = New DataTable
  Public dttLAVCENT As DataTable = New DataTable

  ''' <summary>The open document is new (not yet in testmag).</summary>
  Public bNew As Boolean = False
  ''' <summary>The head was changed since it was opened or saved.</summary>
  Public bHasChangesET As Boolean = False
  ''' <summary>Skips CalcolaTotali while rows are loaded in bulk.</summary>
  Public bNoCalcolaTotali As Boolean = False

  Public Enum ControllaConcorrenzaOggetti
    NonControllare = 0
    Avvisa = 1
    Blocca = 2
  End Enum

  Public Enum ControlloMagazClav
    DARICERCARE = -1
    NON_GESTIRE = 0
    GESTIRE = 1
  End Enum

  Public Enum SuModuliExt
    isFECONS_INIZIALIZZATO = 1
  End Enum

  ''' <summary>Marks the head changed (or not): the form asks bHasChangesET and RecordIsChanged.</summary>
  Public WriteOnly Property SetHasChangesET() As Boolean
    Set(ByVal value As Boolean)
      bHasChangesET = value
      bHasChanges = value
    End Set
  End Property

  Public Overrides ReadOnly Property RecordIsChanged() As Boolean
    Get
      If bHasChangesET OrElse bHasChanges Then Return True
      If dttEC IsNot Nothing AndAlso dttEC.GetChanges IsNot Nothing Then Return True
      Return False
    End Get
  End Property

  ''' <summary>SetDbVersionNeeded with the build number of the program (the build is not checked).</summary>
  Public Overloads Sub SetDbVersionNeeded(ByVal nMajor As Integer, ByVal nMinor As Integer, ByVal nBuild As Integer)
    MyBase.SetDbVersionNeeded(nMajor, nMinor)
  End Sub

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String,
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDMGDOCU"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldDocu = DirectCast(ocldBase, CLDMGDOCU)
    Return True
  End Function

  ''' <summary>An unexpected error: thrown where the program wants it so, otherwise told to the form; False.</summary>
  Protected Function GestisciErrore(ByVal ex As Exception) As Boolean
    If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    Return False
  End Function

  ''' <summary>
  ''' The company's second supplementary module mask (nesting bit 2, shipments bit 16). The activation key holds four
  ''' masks (ModuliDittaDitt, ModuliExtDittaDitt, ModuliSupDittaDitt, ModuliSupExtDittaDitt: MES is bit 2 of the last, so
  ''' this is none of them) and no such one: its modules are off.
  ''' </summary>
  Public Overridable Function ModuliSup2DittaDitt(ByVal strDitta As String) As Integer
    Return 0
  End Function

  ''' <summary>A new parameter object of the type asked.</summary>
  Public Function NTSIstanziaDTO(Of T As New)() As T
    Return New T
  End Function

#Region " Documento: nuovo, apertura, ripristino "
  ''' <summary>While NuovoDocumento runs: the document it binds is new.</summary>
  Private bInNuovoDocumento As Boolean = False

  ''' <summary>Clears the state of the last document.</summary>
  Public Overridable Function ResetVar() As Boolean
    bNew = False
    bHasChangesET = False
    bHasChanges = False
    bNoCalcolaTotali = False
    Return True
  End Function

  ''' <summary>
  ''' Binds the DataSet the heir loaded (ApriDoc): TESTA, TESTAC, CORPO and the side tables, with
  ''' the column hooks of head and rows joined; computes the totals. The last document's state is
  ''' cleared first (ResetVar), unless a new document (NuovoDocumento, which cleared it) binds it.
  ''' </summary>
  Public Overridable Function ApriDocumento(ByRef ds As DataSet) As Boolean
    Try
      If Not bInNuovoDocumento Then ResetVar()
      If dsShared IsNot Nothing Then RimuoviHandler()
      dsShared = ds
      dttET = ds.Tables("TESTA")
      dttEC = ds.Tables("CORPO")
      dttETC = If(ds.Tables.Contains("TESTAC"), ds.Tables("TESTAC"), New DataTable("TESTAC"))
      If ds.Tables.Contains("CORPOIMP") Then dttECIMP = ds.Tables("CORPOIMP")
      If ds.Tables.Contains("CORPOTC") Then dttECTC = ds.Tables("CORPOTC")
      If ds.Tables.Contains("MOVMATR") Then dttMOVMATR = ds.Tables("MOVMATR")
      If ds.Tables.Contains("MOVCLA") Then dttMOVCLA = ds.Tables("MOVCLA")
      If ds.Tables.Contains("MOVCONA") Then dttMOVCONA = ds.Tables("MOVCONA")
      If ds.Tables.Contains("LAVCENT") Then dttLAVCENT = ds.Tables("LAVCENT")
      AddHandler dttET.ColumnChanging, AddressOf BeforeColUpdate_TESTA
      AddHandler dttET.ColumnChanged, AddressOf AfterColUpdate_TESTA
      AddHandler dttETC.ColumnChanging, AddressOf BeforeColUpdate_TESTAC
      AddHandler dttETC.ColumnChanged, AddressOf AfterColUpdate_TESTAC
      AddHandler dttEC.ColumnChanging, AddressOf BeforeColUpdate_CORPO
      AddHandler dttEC.ColumnChanged, AddressOf AfterColUpdate_CORPO
      AddHandler dttEC.TableNewRow, AddressOf NuovaRiga_CORPO
      AddHandler dttEC.RowChanged, AddressOf RigaAggiunta_CORPO
      If dttET.Rows.Count > 0 AndAlso Not bNew Then CalcolaTotali()
      bHasChangesET = False
      bHasChanges = False
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  Protected Sub RimuoviHandler()
    If dttET IsNot Nothing Then
      RemoveHandler dttET.ColumnChanging, AddressOf BeforeColUpdate_TESTA
      RemoveHandler dttET.ColumnChanged, AddressOf AfterColUpdate_TESTA
    End If
    If dttETC IsNot Nothing Then
      RemoveHandler dttETC.ColumnChanging, AddressOf BeforeColUpdate_TESTAC
      RemoveHandler dttETC.ColumnChanged, AddressOf AfterColUpdate_TESTAC
    End If
    If dttEC IsNot Nothing Then
      RemoveHandler dttEC.ColumnChanging, AddressOf BeforeColUpdate_CORPO
      RemoveHandler dttEC.ColumnChanged, AddressOf AfterColUpdate_CORPO
      RemoveHandler dttEC.TableNewRow, AddressOf NuovaRiga_CORPO
      RemoveHandler dttEC.RowChanged, AddressOf RigaAggiunta_CORPO
    End If
  End Sub

  ''' <summary>A new row of the rows (the screen's grid adds it empty) takes the key of the head and the next row number.</summary>
  Protected Overridable Sub NuovaRiga_CORPO(ByVal sender As Object, ByVal e As DataTableNewRowEventArgs)
    If dttET Is Nothing OrElse dttET.Rows.Count = 0 Then Exit Sub
    Dim nRiga As Integer = 0
    For Each r As DataRow In dttEC.Rows
      If r.RowState <> DataRowState.Deleted AndAlso NTSCInt(r!ec_riga) > nRiga Then nRiga = NTSCInt(r!ec_riga)
    Next
    nInSetFields += 1
    Try
      e.Row!codditt = strDittaCorrente
      e.Row!ec_tipork = dttET.Rows(0)!et_tipork
      e.Row!ec_anno = dttET.Rows(0)!et_anno
      e.Row!ec_serie = dttET.Rows(0)!et_serie
      e.Row!ec_numdoc = dttET.Rows(0)!et_numdoc
      e.Row!ec_riga = nRiga + 1
    Finally
      nInSetFields -= 1
    End Try
  End Sub

  ''' <summary>
  ''' A new document: in the DataSet the screen opened once (ApriDoc of a new document, bound to its
  ''' controls), emptied, or else in the empty tables the heir's ApriDoc (reached late bound: it is the
  ''' heir's, with its data class) loads; then a head row with the key, today's date and the next
  ''' number of the numerator (lNumdoc 0), and an empty TESTAC row.
  ''' </summary>
  Public Overridable Function NuovoDocumento(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal strModello As String) As Boolean
    Dim ds As DataSet = dsShared
    Dim oMe As Object = Me
    Try
      ' ResetVar sets bNew to False, so it runs before bNew is set.
      ResetVar()
      bInNuovoDocumento = True
      strDittaCorrente = strDitta
      bNew = True
      If ds IsNot Nothing AndAlso ds.Tables.Contains("TESTA") Then
        ds.Clear()
      Else
        ds = New DataSet
        If Not CBool(oMe.ApriDoc(strDitta, True, strTipoDoc, nAnno, strSerie, lNumdoc, ds)) Then Return False
      End If
      If lNumdoc = 0 Then lNumdoc = LegNuma(TipoNuma(strTipoDoc), strSerie, nAnno)
      RimuoviHandler()
      Dim dtr As DataRow = dttET.NewRow
      dtr!codditt = strDitta
      dtr!et_tipork = strTipoDoc
      dtr!et_anno = nAnno
      dtr!et_serie = strSerie
      dtr!et_numdoc = lNumdoc
      If dttET.Columns.Contains("et_datdoc") Then dtr!et_datdoc = Date.Today
      ' Not yet posted to accounts, nor its agents' commissions extracted.
      For Each strFlag As String In New String() {"et_flcont", "et_flprov"}
        If dttET.Columns.Contains(strFlag) Then dtr(strFlag) = "N"
      Next
      dttET.Rows.Add(dtr)
      If dttETC.Columns.Contains("tm_tipork") AndAlso dttETC.Rows.Count = 0 Then
        Dim dtrC As DataRow = dttETC.NewRow
        dtrC!codditt = strDitta
        dtrC!tm_tipork = strTipoDoc
        dtrC!tm_anno = nAnno
        dtrC!tm_serie = strSerie
        dtrC!tm_numdoc = lNumdoc
        dttETC.Rows.Add(dtrC)
      End If
      bNew = True
      If Not ApriDocumento(dsShared) Then Return False
      bNew = True
      SetHasChangesET = True
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    Finally
      bInNuovoDocumento = False
    End Try
  End Function

  ''' <summary>Drops the edits of head and rows since the document was opened or saved.</summary>
  Public Overridable Function RipristinaDocumento() As Boolean
    If dsShared IsNot Nothing Then dsShared.RejectChanges()
    bHasChangesET = False
    bHasChanges = False
    If dttET IsNot Nothing AndAlso dttET.Rows.Count > 0 Then CalcolaTotali()
    Return True
  End Function
#End Region

''' <summary>LogWrite counting the message.</summary>
  Public Overloads Function LogWrite(ByVal strMsg As String) As Boolean
    Return LogWrite(strMsg, True)
  End Function

  ''' <summary>The authorization level of the operator on a program among the company modules (no levels here: nDefault, full).</summary>
  Public Overridable Function nLivelloAutSW(ByVal strModuli As Object, ByVal strProg As Object, ByVal nDefault As Object) As Integer
    Return NTSCInt(nDefault)
  End Function

  ''' <summary>
  ''' The plant check of a production load's save: when the company keeps stock by plant and the operator works on one
  ''' (CheckStabMaga, as OkTestata checks the head), the warehouses of its rows and of its unloads (CORPOIMP) must belong
  ''' to the operator's plant (tabmaga.tb_codstab); a row on another plant's is refused with its number. A warehouse
  ''' without a TABMAGA row is not checked, as OkTestata's.
  ''' </summary>
  Public Overridable Function TestPreSalvaSTD_CheckMultiStab() As Boolean
    Try
      If Not CheckStabMaga(dttET.Rows(0), "C") Then Return True
      For Each dtt As DataTable In New DataTable() {dttEC, dttECIMP}
        If dtt Is Nothing OrElse Not dtt.Columns.Contains("ec_magaz") Then Continue For
        For Each dtr As DataRow In dtt.Rows
          If dtr.RowState = DataRowState.Deleted Then Continue For
          For Each strCol As String In New String() {"ec_magaz", "ec_magaz2"}
            If Not dtt.Columns.Contains(strCol) OrElse NTSCInt(dtr(strCol)) = 0 Then Continue For
            Dim dtrMaga As DataRow = GetTabmagaRow(NTSCInt(dtr(strCol)))
            If dtrMaga Is Nothing OrElse NTSCInt(dtrMaga!tb_codstab) = dtoGestStab.nCodStab Then Continue For
            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000000701, "Impossibile emettere documento: la riga |" & NTSCInt(dtr!ec_riga) & "| è sul magazzino |" &
                                                  NTSCInt(dtr(strCol)) & "| associato allo stabilimento |" & NTSCInt(dtrMaga!tb_codstab) & "|.")))
            Return False
          Next
        Next
      Next
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

''' <summary>
  ''' The below-cost check of a row, as 132 CLECRGSOF's: the price net of the row's discounts (ec_scontp too, and the value
  ''' discount ec_scontv by unit), the head's and the payment's, against the cost of kind strTestSottoCostoTipo (SottoCosto)
  ''' with the minimum markup. Below it, mode A warns (with bTestFinale it asks whether to go on), P asks the password until
  ''' it fits (none given refuses), B refuses. strUnmis: the unit the price is by (Nothing the main one).
  ''' </summary>
  Public Overridable Function TestSottoCostoSTD(ByVal strCodart As String, ByVal nFase As Integer, ByVal dQuant As Decimal, ByVal dPrezzo As Decimal, ByVal dtDatdoc As Date, ByVal nCodValu As Integer,
                                                ByVal dSc1 As Decimal, ByVal dSc2 As Decimal, ByVal dSc3 As Decimal, ByVal dSc4 As Decimal, ByVal dSc5 As Decimal, ByVal dSc6 As Decimal,
                                                ByVal dSt1 As Decimal, ByVal dSt2 As Decimal, ByVal dScPag As Decimal, ByVal strTKit As String, ByVal strTestSottoPWD As String,
                                                ByVal strTestSottoCosto As String, ByVal strTestSottoCostoTipo As String, ByVal strTestSottoCostoZero As String, ByVal strTestSottoCostoQuando As String,
                                                ByVal bTestFinale As Boolean, ByVal dTestSottoCostoRicaricoMinimo As Decimal, ByVal bTestSottoCostoOscuraCosto As Boolean, ByVal nRiga As Integer,
                                                ByVal nCodtpro As Integer, ByVal strPrzNet As String, Optional ByVal dScontp As Decimal = 0, Optional ByVal dScontv As Decimal = 0,
                                                Optional ByVal strUnmis As String = Nothing) As Boolean
    Dim dNetto As Decimal = 0, dCosto As Decimal = 0
    Dim strMsg As String = ""
    Try
      If strTestSottoCosto <> "A" AndAlso strTestSottoCosto <> "P" AndAlso strTestSottoCosto <> "B" Then Return True
      If strTestSottoCostoQuando <> "A" AndAlso strTestSottoCostoQuando <> "B" AndAlso strTestSottoCostoQuando <> "C" Then Return True
      If Not SottoCosto(strCodart, nFase, dQuant, dPrezzo, dtDatdoc, nCodValu, New Decimal() {dSc1, dSc2, dSc3, dSc4, dSc5, dSc6, dSt1, dSt2, dScPag, dScontp}, dScontv,
                        strTestSottoCostoTipo, strTestSottoCostoZero, dTestSottoCostoRicaricoMinimo, strUnmis, dNetto, dCosto, strMsg) Then Return True
      Dim strAvviso As String = oApp.Tr(Me, 128913656303904860, "Attenzione! Il prezzo di vendita, al netto degli sconti, dell'articolo |'" & strCodart & "' (" & dNetto & ")| sulla riga |" & nRiga.ToString &
                                        "| è inferiore al listino costo |" & strMsg & "| (|" & If(bTestSottoCostoOscuraCosto, "*********", dCosto.ToString(oApp.FormatPrzUn)) & "|).")
      Select Case strTestSottoCosto
        Case "A"
          If bTestFinale Then
            Dim oEvt As New NTSEventArgs("MSG_YESNO", strAvviso & ControlChars.CrLf & ControlChars.CrLf & oApp.Tr(Me, 128526609851280000, "Continuare il controllo?"))
            ThrowRemoteEvent(oEvt)
            If oEvt.RetValue = "NO" Then Return False
          Else
            ThrowRemoteEvent(New NTSEventArgs("", strAvviso))
          End If
        Case "P"
          Dim oEventPwd As New NTSEventArgs("INPUTPWD", strAvviso & ControlChars.CrLf & ControlChars.CrLf & oApp.Tr(Me, 127794831301770525, "Inserire la Password per sbloccare le vendite sotto-costo:"))
          Do
            ThrowRemoteEvent(oEventPwd)
            If NTSCStr(oEventPwd.RetValue) = "" Then Return False
            If UCase(oEventPwd.RetValue) = UCase(strTestSottoPWD) Then Exit Do
          Loop
        Case "B"
          ThrowRemoteEvent(New NTSEventArgs("", strAvviso & oApp.Tr(Me, 127791222092343750, " Impossibile continuare.")))
          Return False
      End Select
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' Whether a row sells below cost: its price net of the discounts in cascade (aSconti) and of the value discount by unit
  ''' (dScontv / dQuant), against the cost of kind strTipo (U list 0, the last cost; M list -2, the average, both of the
  ''' article's progressives, RitornaPrezzoPerCalcoloRic_Marg; S tabpeac's standard cost list; 1-9999 that list, through the
  ''' commercial conditions, CercaCondCommerciali; strMsg names it) raised by the minimum markup. A net price of 0 is below
  ''' cost only when strZero is S.
  ''' </summary>
  Protected Overridable Function SottoCosto(ByVal strCodart As String, ByVal nFase As Integer, ByVal dQuant As Decimal, ByVal dPrezzo As Decimal, ByVal dtDatdoc As Date, ByVal nCodValu As Integer,
                                            ByVal aSconti() As Decimal, ByVal dScontv As Decimal, ByVal strTipo As String, ByVal strZero As String, ByVal dRicarico As Decimal,
                                            ByVal strUnmis As String, ByRef dNetto As Decimal, ByRef dCosto As Decimal, ByRef strMsg As String) As Boolean
    Dim dVal As Decimal = dPrezzo
    For Each dSc As Decimal In aSconti
      dVal = dVal * (100 - dSc) / 100
    Next
    If dScontv <> 0 AndAlso dQuant <> 0 Then dVal -= dScontv / dQuant
    dNetto = CDec(ArrDbl(dVal, oApp.NDecPrzUn))
    If strZero <> "S" AndAlso dNetto = 0 Then Return False
    Dim nListino As Integer = 0
    Select Case strTipo
      Case "U" : nListino = 0 : strMsg = "l'ultimo costo di acquisto"
      Case "M" : nListino = -2 : strMsg = " medio "
      Case "S"
        If dttPeac IsNot Nothing AndAlso dttPeac.Rows.Count > 0 AndAlso dttPeac.Columns.Contains("tb_listcstd") Then nListino = NTSCInt(dttPeac.Rows(0)!tb_listcstd)
        strMsg = " standard " & nListino
      Case Else
        If Not IsNumeric(strTipo) OrElse NTSCInt(strTipo) < 1 OrElse NTSCInt(strTipo) > 9999 Then Return False
        nListino = NTSCInt(strTipo)
        strMsg = " listino " & nListino.ToString
    End Select
    If nListino <= 0 Then
      ' The last cost (0) and the average one (-2) of the article's progressives, as the markup of the rows reads them.
      dCosto = oCldDocu.RitornaPrezzoPerCalcoloRic_Marg(strDittaCorrente, strCodart, 0, 0, nListino, nCodValu, 0, dtDatdoc.ToShortDateString, dQuant, nFase, If(strUnmis, ""))
      If dRicarico <> 0 Then dCosto = CDec(ArrDbl(dCosto + dCosto * dRicarico / 100, oCldDocu.TrovaNdecSuPrzUn(0)))
      Return dNetto < dCosto
    End If
    If Not SettaCondCommerciali_IstanziaNTSCondCommerciali() Then Return False
    Dim oCond As NTSCondCommerciali = CType(oCondCommerciali, NTSCondCommerciali)
    oCond.bCalcolaPrezzo = True
    oCond.bCalcolaSconti = False
    oCond.bCalcolaProvvigioni = False
    With oCond.Input
      .strDitta = strDittaCorrente
      .strCodart = strCodart
      .nFase = nFase
      .strTipoval = "P"
      .bConspromo = True
      .dtDatdoc = dtDatdoc
      .nCodvalu = nCodValu
      .dQuant = dQuant
      .nListino = nListino
      If strUnmis IsNot Nothing Then
        .strUnmis = strUnmis
        .bPrezziPerUnmis = True
      End If
    End With
    CType(oCleComm, CLELBMENU).CercaCondCommerciali(oCond)
    dCosto = oCond.OutputPrezzo.dPrezzo
    If dRicarico <> 0 Then dCosto = CDec(ArrDbl(dCosto + dCosto * dRicarico / 100, oCldDocu.TrovaNdecSuPrzUn(0)))
    Return dNetto < dCosto
  End Function

#Region " Numerazione "
  ''' <summary>The numerator a document type counts on (invoices and their notes share "A", ...).</summary>
  Public Overridable Function TipoNuma(ByVal strTipork As String) As String
    Select Case strTipork
      Case "D", "E", "N", "£" : Return "A"
      Case "K", "J", "(" : Return "L"
      Case "I" : Return "F"
    End Select
    Return strTipork
  End Function

  ''' <summary>The next number of numerator strTipo/strSerie/nAnno (tabnuma), as a new document takes it.</summary>
  Public Overridable Function LegNuma(ByVal strTipo As Object, ByVal strSerie As Object, Optional ByVal nAnno As Object = 0) As Integer
    Return ocldBase.LegNuma(strDittaCorrente, NTSCStr(strTipo), NTSCStr(strSerie), NTSCInt(nAnno), True)
  End Function

  ''' <summary>Moves numerator strTipo/strSerie/nAnno up to lNumdoc (a saved document's number).</summary>
  Public Overridable Function AggNuma(ByVal strTipo As String, ByVal strSerie As String, ByVal nAnno As Integer, ByVal lNumdoc As Integer) As Boolean
    Dim strErr As String = ""
    ocldBase.AggNuma(strDittaCorrente, strTipo, strSerie, nAnno, lNumdoc, True, True, strErr)
    If strErr <> "" Then
      ThrowRemoteEvent(New NTSEventArgs("", strErr))
      Return False
    End If
    Return True
  End Function
#End Region

#Region " Opzioni, descrizioni "
  ''' <summary>An option of the document type from the table GetSettingBusDitt filled (rd_nomprop / rd_valprop), else strDefault.</summary>
  Public Overridable Function RitornaValoreOpzioneDaDatatable(ByVal dtt As DataTable, ByVal strNomprop As String, ByVal strDefault As String) As String
    If dtt Is Nothing OrElse Not dtt.Columns.Contains("rd_nomprop") Then Return strDefault
    For Each dtr As DataRow In dtt.Rows
      If String.Compare(NTSCStr(dtr!rd_nomprop), strNomprop, True) = 0 Then Return NTSCStr(dtr!rd_valprop)
    Next
    Return strDefault
  End Function

  ''' <summary>The name of a document type (tipork).</summary>
  Public Overridable Function DescrTipork(ByVal strTipork As Object) As String
    Select Case NTSCStr(strTipork)
      Case "A" : Return "Fattura immediata emessa"
      Case "B" : Return "DDT emesso"
      Case "C" : Return "Corrispettivo emesso"
      Case "D" : Return "Fattura differita emessa"
      Case "E" : Return "Nota di addebito emessa"
      Case "F" : Return "Ricevuta fiscale emessa"
      Case "I" : Return "Riemissione ricevuta fiscale"
      Case "N" : Return "Nota di accredito emessa"
      Case "S" : Return "Fattura/ricevuta fiscale emessa"
      Case "T" : Return "Carico da produzione"
      Case "W" : Return "Nota di prelievo"
      Case "Z" : Return "Bolla di movimentazione interna"
      Case "(" : Return "Nota di accredito ricevuta"
      Case "J" : Return "Nota di accredito ricevuta"
      Case "K" : Return "Fattura differita ricevuta"
      Case "L" : Return "Fattura immediata ricevuta"
      Case "M" : Return "DDT ricevuto"
    End Select
    Return NTSCStr(strTipork)
  End Function

  ''' <summary>The name of an order type (ec_ortipo).</summary>
  Public Overridable Function DescrTiporkOr(ByVal strTipork As Object) As String
    Select Case NTSCStr(strTipork)
      Case "R" : Return "Impegno cliente"
      Case "O" : Return "Ordine fornitore"
      Case "H" : Return "Ordine di produzione"
      Case "Q" : Return "Preventivo"
      Case "V" : Return "Impegno di commessa"
      Case "X" : Return "Impegno di trasferimento"
      Case "Y" : Return "Impegno di produzione"
      Case "$" : Return "Impegno di commessa"
    End Select
    Return DescrTipork(strTipork)
  End Function

  ''' <summary>Checks code e.ProposedValue in the table of code strTabella ("CAUM": tabcaum, ValCodiceDb): a message and False when unknown; the description goes to strCampoDescr of the row.</summary>
  Public Overridable Function ValCodice(ByVal e As DataColumnChangeEventArgs, ByVal strTabella As String, ByVal strCampoDescr As String, ByVal strMsg As String,
                                        ByVal strTipo As String, Optional ByRef dttOut As DataTable = Nothing) As Boolean
    Dim strDescr As String = ""
    If dttOut Is Nothing Then dttOut = New DataTable
    If NTSCStr(e.ProposedValue).Trim = "" OrElse (strTipo = "N" AndAlso NTSCInt(e.ProposedValue) = 0) Then
      If strCampoDescr <> "" AndAlso e.Row.Table.Columns.Contains(strCampoDescr) Then e.Row(strCampoDescr) = ""
      Return True
    End If
    If Not ocldBase.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, "TAB" & strTabella, strTipo, strDescr, dttOut, "", "", "") Then
      ThrowRemoteEvent(New NTSEventArgs("", strMsg))
      e.ProposedValue = e.Row(e.Column.ColumnName)
      Return False
    End If
    If strCampoDescr <> "" AndAlso e.Row.Table.Columns.Contains(strCampoDescr) Then e.Row(strCampoDescr) = strDescr
    Return True
  End Function
#End Region
End Class
