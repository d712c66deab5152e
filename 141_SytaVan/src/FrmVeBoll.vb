Partial Public Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL
    
#Region " Codice generato dalla finestra di progettazione "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' The FRM__CHIL constructor runs first, and the field initializers below run only after it
        ' returns, so the base constructor sees every field here at its default value of Nothing,
        ' False or 0.
        MyBase.New()
    End Sub

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call. On the finalizer path,
        ' where disposing is False, they are left alone.
        If disposing Then
            ' components stays Nothing when the designer added no component, so this check avoids
            ' a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base class is disposed on both paths, after the components, so its cleanup runs
        ' last.
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

#End Region

    Public WithEvents cmdAcconti As SytaVan.NTSButton
    
    Public WithEvents fmOSS As SytaVan.NTSGroupBox
    Public WithEvents edEt_aliqest As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_aliqest As SytaVan.NTSLabel
    Public WithEvents fmIcy As SytaVan.NTSGroupBox
    Public WithEvents edXx_iytipo As SytaVan.NTSTextBoxStr
    Public WithEvents edEt_iycodditt As SytaVan.NTSTextBoxStr
    Public WithEvents cbEt_iystato As SytaVan.NTSComboBox
    Public WithEvents edEt_iyanno As SytaVan.NTSTextBoxNum
    Public WithEvents edEt_iyserie As SytaVan.NTSTextBoxStr
    Public WithEvents edEt_iynumero As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_iyserie As SytaVan.NTSLabel
    Public WithEvents lbEt_iynumero As SytaVan.NTSLabel
    Public WithEvents lbEt_iyanno As SytaVan.NTSLabel
    Public WithEvents lbEt_iystato As SytaVan.NTSLabel
    Public WithEvents lbEt_iytipo As SytaVan.NTSLabel
    Public WithEvents lbEt_iycodditt As SytaVan.NTSLabel
    Public WithEvents ec_imponiboss As SytaVan.NTSGridColumn
    Public WithEvents ec_iosspaeorig As SytaVan.NTSGridColumn
    Public WithEvents ec_aliqoss As SytaVan.NTSGridColumn
    Public WithEvents edTm_di2importo As SytaVan.NTSTextBoxNum
    Public WithEvents lbTm_di2importo As SytaVan.NTSLabel
    Public WithEvents lbTm_di2numero As SytaVan.NTSLabel
    Public WithEvents edTm_di2anno As SytaVan.NTSTextBoxNum
    Public WithEvents edTm_di2numero As SytaVan.NTSTextBoxNum
    Public WithEvents lbTm_di2anno As SytaVan.NTSLabel
    Public WithEvents lbSecondaDichint As SytaVan.NTSLabel
    Public WithEvents edTm_diimporto As SytaVan.NTSTextBoxNum
    Public WithEvents lbTm_diimporto As SytaVan.NTSLabel
    Public WithEvents tlbStampaEtichetteFinaleAutomatica As SytaVan.NTSBarMenuItem
    
    Public WithEvents tlbStampaEtichette As SytaVan.NTSBarButtonItem
    
    Public WithEvents tlbStampaEtichetteSovracAutomatica As SytaVan.NTSBarMenuItem
    
    Public WithEvents tlbMenuEtichette As SytaVan.NTSBarSubItem
    Public WithEvents lbEt_datordpa As SytaVan.NTSLabel
    Public WithEvents edEt_datordpa As SytaVan.NTSTextBoxData
    Public WithEvents edTextTEMP As SytaVan.NTSTextBoxStr
    Public WithEvents ec_paeorigv As SytaVan.NTSGridColumn
    Public WithEvents tm_numprot As SytaVan.NTSGridColumn
    Public WithEvents tm_alfpro As SytaVan.NTSGridColumn
    Public WithEvents ec_statusmes As SytaVan.NTSGridColumn
    Public WithEvents ec_trattato As SytaVan.NTSGridColumn
    Public WithEvents ec_qtaorig As SytaVan.NTSGridColumn
    Public WithEvents ec_magorig As SytaVan.NTSGridColumn
    Public WithEvents ec_lottof As SytaVan.NTSGridColumn
    Public WithEvents ec_sublottof As SytaVan.NTSGridColumn
    Public WithEvents ec_tiporkcar As SytaVan.NTSGridColumn
    Public WithEvents ec_annocar As SytaVan.NTSGridColumn
    Public WithEvents ec_seriecar As SytaVan.NTSGridColumn
    Public WithEvents ec_numcar As SytaVan.NTSGridColumn
    Public WithEvents ec_rigacar As SytaVan.NTSGridColumn
    Public WithEvents tlbLogAtt As SytaVan.NTSBarMenuItem
    Public WithEvents ec_codcesp As SytaVan.NTSGridColumn
    Public WithEvents xx_codcesp As SytaVan.NTSGridColumn
    Public WithEvents ec_codcamc As SytaVan.NTSGridColumn
    Public WithEvents xx_codcamc As SytaVan.NTSGridColumn
    Public WithEvents lbEt_dtprevarr As SytaVan.NTSLabel
    Public WithEvents edEt_dtprevarr As SytaVan.NTSTextBoxData
    Public WithEvents ckEt_arrivata As SytaVan.NTSCheckBox
    Public WithEvents ec_inarqtadis As SytaVan.NTSGridColumn
    Public WithEvents ec_inarcoldis As SytaVan.NTSGridColumn
    Public WithEvents ec_inarvaldis As SytaVan.NTSGridColumn
    Public WithEvents ec_inarcoleva As SytaVan.NTSGridColumn
    Public WithEvents ec_inarquaeva As SytaVan.NTSGridColumn
    Public WithEvents ec_inarflevas As SytaVan.NTSGridColumn
    Public WithEvents lbNomecol2 As SytaVan.NTSLabel
    Public WithEvents edFormulacol2 As SytaVan.NTSTextBoxNum
    Public WithEvents lbNomecol1 As SytaVan.NTSLabel


    Public Moduli_P As Integer = 36
    Public ModuliExt_P As Integer = 4096
    Public ModuliSup_P As Integer = 0
    Public ModuliSupExt_P As Integer = 0
    Public ModuliPtn_P As Integer = 0
    Public ModuliPtnExt_P As Integer = 0
    Public Modulo_CG_P As Integer = 1

    ''' <summary>
    ''' Each BindingSource is created without a DataSource, so it exposes no items until one is
    ''' bound.
    ''' </summary>
    Public dcBoll As New BindingSource         'datacontenitore della testata delle bolle di deposito
    Public dcSedo As New BindingSource         'datacontenitore delle sedi diverse
    Public dcBollc As New BindingSource        'datacontenitore della testata delle bolle d'acquisto di conto lavorazione
    Public dcBollRighe As New BindingSource    'datacontenitore del DataTable delle  Righe documento   
    Public dcPromozioni As New BindingSource   'datacontenitore del DataTable delle  promozioni
    ''' <summary>
    ''' This stays Nothing until assigned, so readers must check it before use.
    ''' </summary>
    Public dttUm As DataTable = Nothing        'datatable delle unita' di misura delle righe del documento

    '--Gestione della griglia riepilogativa dei titoli --
    Public dsGrvTCO As New DataSet      'dataset delle tabelle delle righe della griglia riepilogativa dei Titoli riga del documento 
    Public dcBollTCO As New BindingSource      'datacontenitore dei Titoli riga del documento cassonetto 
    '--------------------------------------------------------------------------

    Public DtCspEcdb As DataTable                 'datatable del codice serbatoio di ENINC->Serbatoio della vendita
    Public DtColfEcdb As DataTable                'datatable del codice tipologia di colorazione del Serbatoio della vendita

    ''' <summary>
    ''' This stays Nothing until the caller assigns it.
    ''' </summary>
    Public frmParent As FRM__BASE_DOC = Nothing  'form che richiama la costruzione della form corrente
    Public bInLoadDoc As Boolean = False         'variabile che indica se è in esecuzione la procedura di caricamento del documento
    Public bInClosing As Boolean = False         'indica se il controllo è in chisura
    Public bInDuplicazioneDoc As Boolean = False 'indica se è in esecuzione la duplicazione di un documento 
    ''' <summary>
    ''' This has no initializer, but a Boolean field still starts False like the other flags.
    ''' </summary>
    Public bInimportAccontidaOrdClie As Boolean 'indica se è in esecuzione l'importazione degli acconti da ordini clienti di vendita
    Public lRigaCopiata As Long = 0              ' numero di riga copaito nella sessione corrente
    Public strLastColEdited As String = ""       ' nome dell'ultima colonna editata e deselezionata
    Public bInCambioTab As Boolean = False       'indica se specifica che e' attivato il passaggio da un Tab ad un altro

    Public dttOpens As New DataTable                       'datatable dove vengono tenute le Bolle aperte
    ''' <summary>
    ''' The last-document fields start empty or zero, so no earlier key is held when the form opens.
    ''' </summary>
    Public strLastTipork As String = ""
    Public nLastAnno As Integer = 0
    Public strLastSerie As String = ""
    Public lLastNumdoc As Long = 0
    Public lContoProposto As Long = 0
    Public bCa2InCG As Boolean = False
    ''' <summary>
    ''' This is set to the local time when the form is built, not to a real key press, so the first
    ''' interval measured from it covers the time since construction.
    ''' </summary>
    Public dtLastCellKeyPress As DateTime = DateTime.Now
    Public nCarProdInVendita As Integer = 0
    Public bCreaCarProd As Boolean = False

    ''' <summary>
    ''' This has no initializer, so it holds Nothing rather than "". The VB = "" comparison treats
    ''' both alike, but member calls such as Length would throw.
    ''' </summary>
    Public strSerSoloEffetto As String

    Public strLastTiporktmp As String = ""
    Public strLastPrezzoInbolla As String = "N"

    Public bInDeleteRow As Boolean = False               'variabile d'istanza che indica se è alla cancellazione di una riga da parte dell'utente
    Public bContoCambiato As Boolean = False
    Public nUltContoZoom As Long = 0
    Public bNoResetDttOpens As Boolean = False
    Public bNoLayoutGrid As Boolean = False
    Public bNoWing As Boolean = False
    Public bMandati As Boolean = False
    ''' <summary>
    ''' This has no initializer, so it starts at 0.
    ''' </summary>
    Public nSoggEserc As Integer
    Public nFiltMaxRow As Integer = 20
    Public bInFormActivateFirst As Boolean = False       'flag che indica se siamo sull'evento ActivatedFirst della form
    Public bInInizializzazioneDate As Boolean = False
    Public bVisWorkFlowModale As Boolean = False
    ''' <summary>
    ''' This defaults to True, unlike the other flags here, which start False.
    ''' </summary>
    Public bBarcodeInCellMatric As Boolean = True
    Public bInModificaChiaveDocumento As Boolean = False 'indica che è in elaborazione l'utente ha cambiato la chiave del documento 
    Public nDocCorrente As Integer = 0                   'valore che ha lo stato del documento
    Public nStatoForm As Integer = 0
    Public lNumRigQualit As Long = 0
    Public bNoCambioModelloDaDkkons As Boolean = False
    Public bStampaAnnullata As Boolean = False           ' Serve ad annullare una stampa in caso l'utente non confermi il documento.
    Public bSalvaSilent As Boolean = False               ' Serve in caso di salvataggio automatico da DataCollection (disattiva win messages sulla procedura di salvataggio)
    Public bNoLeaveGrRigheOutNotEqual As Boolean = False

End Class
