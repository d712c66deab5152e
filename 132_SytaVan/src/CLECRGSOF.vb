' Holds the working state of a document editor (header table dttET, row table dttEC, option flags
' and settings) and checks and fills its rows. Row edits go through BeforeColUpdate_CORPO, which
' runs only when a value really changes. It gives new rows their defaults through CorpoOnAddNewRow
' and then calls any public method named after the column, such as BeforeColUpdate_CORPO_ec_riga.
' ScriviRigheKit expands a kit row by calling ScriviRigaKit once per component. Each component
' becomes a new dttEC row linked to its parent through ec_ktriga. The flags bNonValidare,
' bInUnload and bInCalcoloPromozioni are shared, and they switch parts of this checking off while
' they are set.
Imports System.Data.SqlClient
Imports System.Math

Imports SytaVan.CLN__STD
Imports SytaVan.CLNP_STD
Imports SytaVan.CLNS_STD
Imports SytaVan.CLNX_STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__STR
Imports SytaVan.CLN_PRSTR

Partial Public Class CLECRGSOF
  Inherits CLE__BASN
  ' --------------------------------------------------------------------------------
  ' PROPRIETA' PERSISTENTI SU DB DELLA FUNZIONE
  ' --------------------------------------------------------------------------------
  
  ' PROPRIETA' LOCALI < -----------------  N O N   T O C C A R E
  ' ------------------------------------------------------------------------
  
  Public oCldGsof As CLDCRGSOF
  Public strLastTiporkRegistroDoc As String = "."
  Public dtTimeStampDocY As Date ' TimeStamp di oNote

  Public nOrdrig As Integer = 0
  
  Public oCleWord As CLE__WORD
  
  Public dsShared As DataSet    ' Contiene la testata e il corpo del documento in aggiornamento
  
  Public dttET As DataTable     ' la tabella ET
  Public dttEC As DataTable     ' la tabella EC
  
  ''' <summary>
  ''' While True, BeforeColUpdate_CORPO returns at once, so no column change is checked or
  ''' defaulted.
  ''' </summary>
  Public bInUnload As Boolean = False
  Public bHasChangesET As Boolean = False
  Public lAgControp As Integer

  Public nClscan As Integer
  Public nClpran As Integer
  Public nTabling As Integer

  Public bNew As Boolean

  Public bNuovoClick As Boolean
  Public bApriClick As Boolean

  Public strOppoDaGest As String = "0"

  Public bEndEditET As Boolean = True
  Public bEndEditEC As Boolean = True

  ''' <summary>
  ''' Declared with New Boolean, so it starts as False. ScriviRigaKit raises it only around the
  ''' ec_colli assignment, and its Catch lowers it again if an exception interrupts that.
  ''' </summary>
  Public bInValidazQuant As New Boolean
  Public bModuloCRM As Boolean
  Public bModuloAS As Boolean  ' modulo assistenza
  Public bModCCC As Boolean  ' modulo coop. cess. cred.
  Public lIITTMovoff As Integer
  ' Sezione gestione prezzi x listini e quantita
  Public bGestionePrezzi As Boolean

  Public nPrperqta As Integer
  Public nScperqta As Integer

  Public strPathImages As String

  ''' <summary>
  ''' When True, BeforeColUpdate_CORPO skips every check and every per-column handler.
  ''' CorpoOnAddNewRow forces it back to False if filling defaults fails.
  ''' </summary>
  Public bNonValidare As Boolean = False

  Public lContoCF As Integer
  Public lCoddest As Integer

  Public bConsentiScontiSuOmaggi As Boolean = False

  Public dttEt_conto As New DataTable
  Public dttArti As New DataTable

  Public bCalcolaColli As Boolean = True
  Public bCalcolaPesoLordo As Boolean = True
  Public bCalcolaPesoNetto As Boolean = True

  Public bDocEmesso As Boolean

  Public dtControllaConcorrenzaOggettiDataLock As Date = Now
  Public bDocumentLockNoSave As Boolean = False
  ' CR: utilizzato nella find per disabilitare il tasto avvisa se la manutenzione avviene da win
  ' e non da crm
  Public bIsCRMUser As Boolean = False
  Public bAmm As Boolean = False

  Public strAccvis As String = ""
  Public strAccmod As String = ""
  Public strRegvis As String = ""
  Public strRegmod As String = ""

  Public bAccvis As Boolean = True
  Public bAccmod As Boolean = True

  Public lCodorgaoperat As Integer
  Public nCodcageoperat As Integer

  Public bAccessiamministr As Boolean

  Public ledConto As Integer
  Public ledCoddest As Integer

  Public nStato As Integer

  Public bInIncollaRiga As Boolean

  ''' <summary>
  ''' Last row number handed out. CorpoOnAddNewRow and BeforeColUpdate_CORPO_ec_riga each add
  ''' nIncremContatoreRiga to it before using it as ec_riga.
  ''' </summary>
  Public lCrighe As Integer

  Public bModCP2 As Boolean

  Public bInInsertArticoDaZoom As Boolean
  Public bNonDisabilita As Boolean
  Public bRicalcolaValoriRiga As Boolean = False
  ' Variabili legate alla tabella PVEN
  Public nPeveIva15 As Integer
  Public nPeveIvaInc As Integer
  Public strPeveIvaInc3Fine As String
  Public nPeveIvaInc2 As Integer
  Public strPeveIvaInc2Fine As String
  Public nPeveIvaInc3 As Integer
  Public nPeveTipobf As Integer
  Public lPeveContro As Integer
  Public nPeveMagazz As Integer
  Public nPeveCaumag As Integer
  Public nPeveListin As Integer
  Public strPeveScorpo As String
  Public nPeveCautra As Integer
  Public strPeveAcurad As String
  Public strPeveDatora As String
  ' Variabili legate al parametro CONCLPRIV
  Public lConclpriv As Integer
  ' Variabili legate alla tabella PACC
  Public nPeacIva15 As Integer
  Public nPeacIvainc As Integer
  Public strPeacIvaInc3Fine As String
  Public nPeacIvaInc2 As Integer
  Public strPeacIvaInc2Fine As String
  Public nPeacIvaInc3 As Integer
  Public nPeacTipobf As Integer
  Public lPeacContro As Integer
  Public nPeacMagazz As Integer
  Public nPeacCaumag As Integer
  Public nPeacListin As Integer
  Public nPeacListinCStd As Integer
  Public nPeacScapro As Integer
  Public strPeacScorpo As String


  Public bMovimQtaLotti As Boolean
  Public bProponiArtSostitutivo As Boolean
  Public nProponiArtSostitutivo As Integer = 0
  ' PWX-1563 modificata gestione prezzi e sconti riferiti a quantita
  Public bForzaLetturaPrezziQta As Boolean
  Public strVisMemList1 As String
  Public bForzaLetturaScontiQta As Boolean
  Public bDisabilitaMsgPrezzoZero As Boolean
  Public bDisabilitaMsgQuantZero As Boolean
  Public bDisabilitaCheckAnnoData As Boolean
  Public strContrFidoInsolinInsOrd As String

  Public bNoCheckFidoSuPrev As Boolean
  Public bApriRecordConQuery As Boolean

  ''' <summary>
  ''' Step between row numbers. With lCrighe at 20 and a step of 10, the next new row gets ec_riga
  ''' 30.
  ''' </summary>
  Public nIncremContatoreRiga As Integer

  Public bDescrAggKitSuNote As Boolean

  Public bChiediDestInTestata As Boolean
  Public bRiportaNote1CF As Boolean
  Public bRiportaNote2CF As Boolean
  Public nVisMemNumList As Integer
  Public strNoteNuoviDocumenti As String

  Public strTestSottoCosto As String
  Public strTestSottoCostoQuando As String
  Public strTestSottoCostoTipo As String
  Public strTestSottoCostoZero As String
  Public strVisNoteConto As String

  Public bNomeDocWordNumero As Boolean
  Public bReprintDoc As Boolean
  Public bUsaCondPagContoFatt As Boolean

  Public nCodpagapredefinito As Integer

  Public strCartella_per_documenti As String = ""

  Public strNomesottocartellaIn As String = ""
  Public strNomesottocartella As String = ""

  Public bAbilitaPromozioni As Boolean
  Public bDeterminaBolliSuOperazEsenti As Boolean
  Public nAltezzaGif As Integer

  Public bEraBloccato As Boolean
  Public bRistampato As Boolean

  Public bRiapriDocSuSalva As Integer = 0
  Public nControllaConcorrenzaOggetti As Integer = 0

  Public bControllaOpIncaricatoAgente1 As Boolean = False
  Public nListinoCalcoloRicaricoMargine As Integer = 0
  Public bMargineValoreUnitario As Boolean = False

  Public strStampaRigaOmaggi As String = ""
  Public lCodivaOmaggi As Integer = 0

  Public strPromoNoStornoResi As String = ""

  Public strOmaggiDesel As String = ""
  Public lCausaleScontiPiede As Integer = 0
  Public bSalvaNuovoDocApplicaPromo As Boolean = False

  Public bInValidazCodart As Boolean
  Public strMsgCambioDatiTestata As String = ""
  Public bInValidaLead As Boolean

  Public lModuliDittaDitt As Integer = 0
  Public lModuliExtDittaDitt As Integer = 0
  Public lModuliSupDittaDitt As Integer = 0
  Public lModuliSupExtDittaDitt As Integer = 0
  Public lModuliPtnDittaDitt As Integer = 0
  Public lModuliPtnExtDittaDitt As Integer = 0
  'Dichiarazioni per integrazioni ANANATURA
  Public dsTabciva As New DataSet
  Public dsAnagra As New DataSet
  Public dsTabmsos As New DataSet

  Public strAccessiCr As String
  
  Public bProgrCambiato As Boolean
  Public strBefColConto As String
  Public strBefColCoddest As String

  Public bNonValidareConfRifCorpo As Boolean = False
  Public strTestSottoCostoModifica As String
  Public strTestSottoPWD As String
  Public dTestSottoCostoRicaricoMinimo As Decimal
  Public bTestSottoCostoOscuraCosto As Boolean

  Public bInSalvataggio As Boolean
  Public bgriRigheAllowAddNew As Boolean
  Public bgriRigheAllowUpdate As Boolean
  Public bgriRigheAllowDelete As Boolean
  Public btbrOptionAGGIORNA As Boolean
  Public btbrOptionCANCELLA As Boolean

  'aggancio|diventa
  Public nAggAnnoIn As Integer
  Public strAggSerieIn As String
  Public lAggNumordIn As Integer
  Public lAggVersIn As Integer
  Public strAggEvaso As String
  Public bAggAnnullato As Boolean
  Public nAggTipoAggiornamento As Integer
  Public lAggVersione As Integer

  Public nAggAnno As Integer
  Public strAggSerie As String
  Public lAggNumord As Integer
  Public lAggVers As Integer
  Public bAggAnnulla As Boolean
  Public bAggAnnullaOk As Boolean
  Public lNumAttrib As Integer

  Public nAnnoComp As Integer

  Public bNuovaOfferta As Boolean
  Public bNuovaRevisione As Boolean

  Public bModTCO As Boolean
  Public bModLEX As Boolean

  Public bNonStampareFigliKitSintetici As Boolean = False
  ''' <summary>
  ''' Set by ScriviRigheKit before the components are written. When False, ScriviRigaKit writes
  ''' ec_stasino "N" on components of a standard ("S") kit.
  ''' </summary>
  Public bSetStasinoSuRigheKit As Boolean = False

  Public dttAccconf As New DataTable ' fix 25058 
  Public nCodtpbfOpen As Integer = 0
  Public nSedoCodageAccdito As Integer = 0
  Public lRiportaMisura1DaArtico As Integer = 0
  Public lRiportaMisura2DaArtico As Integer = 0
  Public lRiportaMisura3DaArtico As Integer = 0
  Public bNoCambioPrezzo As Boolean ' Se attivo è = a NO significa che quando leggo un codart dal cliente non devo mostrare il prezzo di vendita
  Public bNoCambioPrezzoListino As Boolean ' Se attivo è = a NO significa che quando leggo un codart dal cliente non devo mostrare il prezzo di vendita
  Public oCondCommerciali As NTSCondCommerciali
  Public bUsaVecchiaSettaPrezzo As Boolean
  Public bUsaVecchiaSettaSconti As Boolean

  ' Gestione omaggi e promozioni
  Public dttOmaggi As New DataTable
  Public dttPromozioni As DataTable
  Public dsPromozioniOmaggi As DataSet
  ''' <summary>
  ''' While True, BeforeColUpdate_CORPO_ec_riga accepts any proposed row number without the
  ''' duplicate or zero check.
  ''' </summary>
  Public bInCalcoloPromozioni As Boolean
  Public bNoCambioDataContratto As Boolean

  ' 28096 - Modifica in base booleana moduli selezionabili
  Private Moduli_P As Integer = 4096
  Private ModuliExt_P As Integer = 32
  Private ModuliSup_P As Integer = 8
  Private ModuliSupExt_P As Integer = 0
  Private ModuliPtn_P As Integer = 0
  Private ModuliPtnExt_P As Integer = 0

  ' --------------------------------------------------------------------------------
  '     O P E R A Z I O N I  ( G e s t i o n e   C o r p o )
  ' --------------------------------------------------------------------------------

  Public Overloads Overridable Function RecordRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
    ' nRow indexes the rows that match strFilter, not the whole CORPO table. Any failure, such as
    ' an index past the filtered result, is swallowed and the function returns its default False.
    Try
      ' RejectChanges puts the row back to its last accepted values. A row that was only added is
      ' removed from the table.
      dsShared.Tables("CORPO").Select(strFilter)(nRow).RejectChanges()
      Return True
    Catch ex As Exception
    End Try
  End Function

  Public Overridable Function CorpoBeforeUpdate(ByVal nRow As Integer) As Boolean
    ' --
    Dim dtrEC As DataRow
    Dim dtaEC() As DataRow = Nothing
    ' --
    Try
      ' An nRow outside dttEC raises here and goes to the Catch. When the error is sent as a
      ' remote event instead of thrown, the function returns its default False.
      dtrEC = dttEC.Rows(nRow)
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

  Public Overridable Function CorpoAfterUpdate(ByVal nRow As Integer) As Boolean
    ' --
    Dim dtrEC As DataRow
    Dim dtaEC() As DataRow = Nothing
    Dim nErr As Integer = 0
    ' --
    Try
      ' Same pattern as CorpoBeforeUpdate: the row lookup is the only check, so the result is True
      ' unless nRow is not a valid index into dttEC.
      dtrEC = dttEC.Rows(nRow)
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

  Public Overridable Function ScriviRigheKit(ByRef dtrEC As DataRow) As Boolean
    Dim dttKit As New DataTable
    Dim n As Integer = 0
    Try
      ' Loads the component rows of the kit article into dttKit. Returns False only when loading
      ' fails. An empty result is handled just below.
      If oCldGsof.GetArticoFigliKit(strDittaCorrente, dtrEC.Item("ec_codart").ToString, dttKit) = False Then Return False
      If dttKit.Rows.Count = 0 Then
        ' A kit with no components only raises a notice and returns True, so the parent row can
        ' still be saved without components.
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128552539613529952, "Per l'articolo kit '|" & dtrEC.Item("ec_codart").ToString & "|' non sono stati trovati articoli componenti.")))
        ' Inutile fare rollback, le righe non sono ancora state salvate
        ' Se ci hanno inserito righe, è possibile salvare prima il doc,
        ' poi si mette il codice sul kit, e si salva di nuovo. Fix 31247
        Return True
      End If
      bSetStasinoSuRigheKit = True
      ' Components of a standard ("S") kit keep the ec_stasino of the new row when
      ' bNonStampareFigliKitSintetici is set. In every other case ScriviRigaKit writes "N" on
      ' them.
      If bNonStampareFigliKitSintetici And NTSCStr(dtrEC("ec_flkit")) = "S" Then bSetStasinoSuRigheKit = False
      ' The result of ScriviRigaKit is not checked, so one rejected component does not stop the
      ' remaining ones from being written.
      For n = 0 To dttKit.Rows.Count - 1
        ScriviRigaKit(dttKit.Rows(n), dtrEC)
      Next
      dttKit.Clear()
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

  Public Overridable Function ScriviRigaKit(ByRef dtrKit As DataRow, ByRef dtrPadre As DataRow) As Boolean
    Dim dtrEC As DataRow
    Dim strErrors As String = ""
    Dim dblColli As Decimal = 0
    Try
      ' The new row is appended at the end of dttEC. From here on the method, its Catch and
      ' RecordSalva reach it as the last row, Rows.Count - 1.
      dttEC.Rows.Add(dttEC.NewRow)
      dtrEC = dttEC.Rows.Item(dttEC.Rows.Count - 1)
      dtrEC.Item("codditt") = "."
      dtrEC.Item("codditt") = strDittaCorrente
      dtrEC.Item("ec_codart") = dtrKit.Item("ak_codfigli").ToString
      ' The component's kit flag follows the parent: a parent "A" gives "B", and any other parent
      ' value gives "T".
      dtrEC.Item("ec_flkit") = IIf(dtrPadre.Item("ec_flkit").ToString = "A", "B", "T").ToString
      ' Links the component to its parent row through the parent's ec_riga.
      dtrEC.Item("ec_ktriga") = NTSCInt(dtrPadre.Item("ec_riga"))
      If dtrKit.Item("ak_codfigli").ToString = "D" Then
        dtrEC.Item("ec_descr") = NTSCStr(dtrKit("ak_desfigli"))
      End If
      dtrEC.Item("ec_unmis") = NTSCStr(dtrKit("ak_unmis"))
      ' The new row's ec_ump must match the component's ak_ump, ignoring case. On a mismatch the
      ' row is deleted and False is returned, so the component is skipped.
      If dtrEC.Item("ec_ump").ToString.ToUpper <> NTSCStr(dtrKit("ak_ump")).ToUpper Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128553323999837500, "Unità di misura principale '|" & NTSCStr(dtrKit("ak_ump")) & "|' indicata nel componente kit '|" & dtrKit.Item("ak_codfigli").ToString & "|' differisce da quella indicata sulla sua anagrafica.")))
        dtrEC.Delete()
        Return False
      End If
      ' Component quantity is the quantity per kit times the parent quantity. For example, 2 per
      ' kit and 3 kits give 6.
      dtrEC.Item("ec_quant") = NTSCDec(dtrKit("ak_quant")) * NTSCDec(dtrPadre("ec_quant"))
      ' Converts the quantity and the three measures into a number of packages (colli). Any
      ' messages returned in strErrors are raised as a remote event, and the row is still kept.
      If CType(oCleComm, CLELBMENU).ConvQuantUM( _
      strDittaCorrente, _
      dtrEC("ec_codart").ToString, _
      dtrEC("ec_ump").ToString, _
      NTSCDec(dtrEC("ec_quant")), _
      NTSCDec(dtrEC("ec_misura1")), _
      NTSCDec(dtrEC("ec_misura2")), _
      NTSCDec(dtrEC("ec_misura3")), _
      dtrEC("ec_unmis").ToString, _
      dblColli, _
      strErrors, _
      oApp.NDecQta) = True Then
        bInValidazQuant = True
        dtrEC("ec_colli") = dblColli
        bInValidazQuant = False
        If strErrors <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strErrors))
      End If
      ' SE PADRE STANDARD
      If dtrPadre.Item("ec_flkit").ToString = "S" Then
        dtrEC.Item("ec_prezvalc") = 0
        dtrEC.Item("ec_preziva") = 0
        dtrEC.Item("ec_prezzo") = 0
        dtrEC.Item("ec_prelist") = 0
        dtrEC.Item("ec_flprznet") = "N"
        ' GESTIONE SCONTI SU RIGHE NON VALORIZZATE e TOTALMENTE OMAGGIATE ADDEBITARE ALLA TESTATA
        dtrEC.Item("ec_scont1") = 0
        dtrEC.Item("ec_scont2") = 0
        dtrEC.Item("ec_scont3") = 0
        dtrEC.Item("ec_scont4") = 0
        dtrEC.Item("ec_scont5") = 0
        dtrEC.Item("ec_scont6") = 0
        dtrEC.Item("ec_codtpro") = 0
        If bSetStasinoSuRigheKit = False Then dtrEC.Item("ec_stasino") = "N"
      End If
      If bDescrAggKitSuNote Then dtrEC("ec_note") = NTSCStr(dtrKit("ak_desfigli"))
      ' The last row is checked with CorpoCheckRiga in mode 3. If the check fails, the component
      ' is deleted and False is returned.
      If CorpoCheckRiga(3, dttEC.Rows(dttEC.Rows.Count - 1)) = False Then
        dtrEC.Delete()
        Return False
      End If
      ' Prices are worked out from commercial conditions only for non-standard parents, and only
      ' when ec_umprz is "S". The row values are then recalculated from them.
      If dtrEC("ec_umprz").ToString = "S" And dtrPadre("ec_flkit").ToString <> "S" Then
        SettaCondCommerciali(True, True, dttEC.Rows(dttEC.Rows.Count - 1), 0, 0)
        SettaValoriRiga(dttEC.Rows(dttEC.Rows.Count - 1))
      End If
      dtrEC = Nothing
      ' The row is passed to RecordSalva by its index, which is again the last row of dttEC.
      RecordSalva(dttEC.Rows.Count - 1, False, Nothing)
      Return True
    Catch ex As Exception
      ' The quantity flag is lowered so that a failure inside the colli assignment does not leave
      ' it set. Then the row appended by this call is deleted.
      bInValidazQuant = False
      dttEC.Rows.Item(dttEC.Rows.Count - 1).Delete()
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    Finally
      ' Runs on every exit. AcceptChanges commits all pending changes of dttEC, not just this
      ' component. Rows deleted above are dropped for good, and every remaining row is marked
      ' unchanged.
      dttEC.AcceptChanges()
    End Try
  End Function

  Public Overridable Sub BeforeColUpdate_CORPO(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

    Dim strErrCol As String = ""
    Dim mi As Reflection.MethodInfo

    Try

      ' Column changes are ignored while the editor is unloading or while validation is switched
      ' off.
      If bInUnload Then
        Exit Sub
      End If

      If bNonValidare Then
        Exit Sub
      End If

      ' Se non c'è stata una modifica al contenuto della cella, non devo proseguire
      If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
        strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
        Exit Sub
      End If
      ' ec_ultagg is left out because CorpoOnAddNewRow itself writes it. A 1900-01-01 ec_ultagg
      ' marks a row not yet given defaults. Once it is set to Now, the nested column changes
      ' raised by CorpoOnAddNewRow no longer call it again.
      If e.Column.ColumnName <> "ec_ultagg" Then
        ' Gestione valori predefiniti
        If NTSCDate(e.Row("ec_ultagg")) = NTSCDate(IntSetDate("01/01/1900")) Then
          CorpoOnAddNewRow(sender, e)
        End If
      End If

      ' Controlli standard del tracciato
      If CheckCellaShort(e, strErrCol) = False Then
        Throw New NTSException(strErrCol)
      End If

      ' gestione per colonna
      Dim strNomeMetodo As String = "BeforeColUpdate_CORPO_" & e.Column.ColumnName.ToLower
      mi = Me.GetType.GetMethod(strNomeMetodo)
      If Not mi Is Nothing Then
        mi.Invoke(Me, New Object() {sender, e})
      End If

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try

  End Sub

  Public Overridable Sub CorpoOnAddNewRow(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Dim dtrEC() As DataRow = Nothing
    Dim strErrCol As String = ""
    Try
      ' The counter moves forward before it is used, so a new row gets the previous row number
      ' plus the step, never the stored value itself.
      lCrighe = lCrighe + nIncremContatoreRiga
      ' Setting ec_ultagg to Now marks the row as given its defaults, so BeforeColUpdate_CORPO
      ' does not call this method again for the same row.
      e.Row("ec_ultagg") = Now
      e.Row("ec_riga") = lCrighe
      ' The document keys, delivery data and VAT code are copied from the first header row. dttET
      ' must therefore already hold a row when rows are edited.
      e.Row("ec_tipork") = dttET.Rows(0).Item("et_tipork")
      e.Row("ec_anno") = dttET.Rows(0).Item("et_anno")
      e.Row("ec_serie") = dttET.Rows(0).Item("et_serie")
      e.Row("ec_numdoc") = dttET.Rows(0).Item("et_numdoc")
      e.Row("ec_vers") = dttET.Rows(0).Item("et_vers")
      e.Row("ec_codiva") = dttET.Rows(0).Item("et_codese")
      e.Row("ec_datcons") = dttET.Rows(0).Item("et_datcons")
      e.Row("ec_consggconf") = dttET.Rows(0).Item("et_consggconf")
    Catch ex As Exception
      ' A failure while filling defaults also switches validation back on by clearing
      ' bNonValidare.
      bNonValidare = False
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Sub

  Public Overridable Function BeforeColUpdate_CORPO_ec_riga(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
    Try
      If bInCalcoloPromozioni Then Return True
      ' The proposed number is rejected when it is 0 or when another row in the table already has
      ' it. The stored value is not replaced yet when this search runs.
      If e.Row.Table.Select("ec_riga = " & NTSCInt(e.ProposedValue).ToString).Length > 0 _
      Or NTSCInt(e.ProposedValue) = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129774058877079536, "Numero di riga già utilizzato o uguale a 0")))
        ' A new row gets the next counter value instead of the rejected number. For example, with
        ' rows 10 and 20, lCrighe at 20 and a step of 10, typing 20 gives 30. An existing row
        ' keeps its current number.
        If e.Row.RowState = DataRowState.Added Then
          lCrighe = lCrighe + nIncremContatoreRiga
          e.ProposedValue = lCrighe
        Else
          e.ProposedValue = e.Row("ec_riga")
        End If
      End If
      ' True is returned even after the proposed value has been replaced, so a rejected number
      ' only raises a notice.
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
      End If
    End Try
  End Function

End Class
