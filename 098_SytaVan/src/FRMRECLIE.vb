' Holds the declaration half of a child form, derived from FRM__CHIL, for viewing and editing a
' customer record. It declares private integer settings and public fields that carry the record's
' data: a CLERECLIE object, a DataSet and a BindingSource. It also declares call and return
' parameter objects, mode flags, and the WithEvents controls for personal, birth, address,
' contact, privacy and note fields plus the action buttons. No logic runs here beyond construction
' and disposal. The fields are public, so other parts of the partial class and outside callers can
' read and set them.
Imports SytaVan.CLE__CLDP
Partial Public Class FRMRECLIE
  Inherits SytaVan.FRM__CHIL

#Region " Dichiarazioni "
  '--- Variabili private ---
  Private Moduli_P As Integer = 0
  ''' <summary>
  ''' Private integer settings kept out of callers' reach; every one starts at 0 except ModuliSup_P,
  ''' which starts at 4096.
  ''' </summary>
  Private ModuliExt_P As Integer = 0
  Private ModuliSup_P As Integer = 4096
  Private ModuliSupExt_P As Integer = 0
  Private ModuliPtn_P As Integer = 0
  Private ModuliPtnExt_P As Integer = 0
  '--- Variabili pubbliche ---
  Public oCleClie As CLERECLIE ' Classe per la gestione dei dati
  ''' <summary>
  ''' dsClie, oCallParams and oParamsReturn are declared without New, so each is Nothing until
  ''' assigned and must be set before it is dereferenced.
  ''' </summary>
  Public dsClie As DataSet ' Dataset
  Public oCallParams As CLE__CLDP
  Public oParamsReturn As CLE__CLDP
  ''' <summary>
  ''' Created by its field initializer before the constructor body runs, so this BindingSource
  ''' exists for the whole life of the form, even while it has no data source attached.
  ''' </summary>
  Public dcClie As New BindingSource 'Data Controller per i dati del cliente selezionato
  ''' <summary>
  ''' All three mode flags start False, so the default is ordinary editing. Being public, they can
  ''' be changed from outside the form.
  ''' </summary>
  Public bAccmod As Boolean = False 'serve per la gestione della funzione in modalità accredito/addebito
  Public bGestAnaext As Boolean = False 'serve per capire se l'azienda ha i dati aggiuntivi attivi
  Public bNoModifica As Boolean = False 'Se TRUE solo consultazione, no modifiche e inserimenti (per tabelle ATECO, ACCOUNT)
  ''' <summary>
  ''' Kept as text rather than Boolean, so only the exact string "S" carries the commented meaning;
  ''' it starts as "N".
  ''' </summary>
  Public strVis_Note_Conto As String = "N" 'vale S se devo visualizzare le note dell'anagrafico
  ''' <summary>
  ''' Has no initializer, so lTessera starts at 0.
  ''' </summary>
  Public lTessera As Integer
#End Region 'Dichiarazioni

#Region "Windows Form Designer generated code "
  ''' <summary>
  ''' Only runs the base-class constructor. The control fields declared below are not created here
  ''' and remain Nothing until assigned.
  ''' </summary>
  <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
    MyBase.New()
  End Sub
  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    ' When disposing is False the call comes from finalization, so the managed components
    ' container is left untouched and only the base class cleans up.
    If disposing Then
      If Not components Is Nothing Then
        components.Dispose()
      End If
    End If
    ' Reached on every call, whether or not components existed, so the FRM__CHIL cleanup always
    ' runs.
    MyBase.Dispose(disposing)
  End Sub
  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer
	''' <summary>
	''' Public WithEvents fields: any Handles clause on one of them attaches to whatever instance is
	''' assigned, and assigning a new instance moves those handlers off the old control. Each ed
	''' field pairs with the lb label that has the same suffix.
	''' </summary>
	Public WithEvents lbAn_conto As SytaVan.NTSLabel
	Public WithEvents edAn_conto As SytaVan.NTSTextBoxNum
	Public WithEvents lbAn_descr1 As SytaVan.NTSLabel
	Public WithEvents edAn_descr1 As SytaVan.NTSTextBoxStr
	Public WithEvents edAn_descr2 As SytaVan.NTSTextBoxStr
	Public WithEvents pnTop As SytaVan.NTSPanel
	Public WithEvents pnMain As SytaVan.NTSPanel
	Public WithEvents lbXx_codmast As SytaVan.NTSLabel
	Public WithEvents lbMastroLabel As SytaVan.NTSLabel
	Public WithEvents edAn_titolo As SytaVan.NTSTextBoxStr
	Public WithEvents lbAn_titolo As SytaVan.NTSLabel
	Public WithEvents lbAn_sesso As SytaVan.NTSLabel
	Public WithEvents edAn_cognome As SytaVan.NTSTextBoxStr
	Public WithEvents lbAn_cognome As SytaVan.NTSLabel
	Public WithEvents edAn_nome As SytaVan.NTSTextBoxStr
	Public WithEvents cbAn_sesso As SytaVan.NTSComboBox
	Public WithEvents lbAn_nome As SytaVan.NTSLabel
	Public WithEvents fmNascita As SytaVan.NTSGroupBox
	Public WithEvents lbXx_stanasc As SytaVan.NTSLabel
	Public WithEvents lbXx_codcomn As SytaVan.NTSLabel
	Public WithEvents lbAn_datnasc As SytaVan.NTSLabel
	Public WithEvents edAn_datnasc As SytaVan.NTSTextBoxData
	Public WithEvents lbAn_pronasc As SytaVan.NTSLabel
	Public WithEvents lbAn_citnasc As SytaVan.NTSLabel
	Public WithEvents edAn_pronasc As SytaVan.NTSTextBoxStr
	Public WithEvents edAn_citnasc As SytaVan.NTSTextBoxStr
	Public WithEvents lbAn_codcomn As SytaVan.NTSLabel
	Public WithEvents edAn_codcomn As SytaVan.NTSTextBoxStr
	Public WithEvents lbAn_stanasc As SytaVan.NTSLabel
	Public WithEvents edAn_stanasc As SytaVan.NTSTextBoxStr
	Public WithEvents pnPag1Dx As SytaVan.NTSPanel
	Public WithEvents lbAn_cell As SytaVan.NTSLabel
	Public WithEvents edAn_cell As SytaVan.NTSTextBoxStr
	Public WithEvents ckAn_omocodice As SytaVan.NTSCheckBox
	Public WithEvents cbAn_usaem As SytaVan.NTSComboBox
	Public WithEvents lbAn_usaem As SytaVan.NTSLabel
	Public WithEvents edAn_email As SytaVan.NTSTextBoxStr
	Public WithEvents edAn_pariva As SytaVan.NTSTextBoxStr
	Public WithEvents lbAn_faxtlx As SytaVan.NTSLabel
	Public WithEvents lbAn_email As SytaVan.NTSLabel
	Public WithEvents edAn_faxtlx As SytaVan.NTSTextBoxStr
	Public WithEvents edAn_telef As SytaVan.NTSTextBoxStr
	Public WithEvents lbAn_pariva As SytaVan.NTSLabel
	Public WithEvents edAn_codfis As SytaVan.NTSTextBoxStr
	Public WithEvents lbAn_codfis As SytaVan.NTSLabel
	Public WithEvents lbAn_telef As SytaVan.NTSLabel
	Public WithEvents pnPag1All As SytaVan.NTSPanel
	Public WithEvents lbAn_tpsogiva As SytaVan.NTSLabel
	Public WithEvents lbAn_statofed As SytaVan.NTSLabel
	Public WithEvents edAn_statofed As SytaVan.NTSTextBoxStr
	Public WithEvents cbAn_tpsogiva As SytaVan.NTSComboBox
	Public WithEvents lbXx_stato As SytaVan.NTSLabel
	Public WithEvents lbXx_codcomu As SytaVan.NTSLabel
	Public WithEvents lbAn_codcomu As SytaVan.NTSLabel
	Public WithEvents edAn_codcomu As SytaVan.NTSTextBoxStr
	Public WithEvents lbAn_citta As SytaVan.NTSLabel
	Public WithEvents edAn_citta As SytaVan.NTSTextBoxStr
	Public WithEvents edAn_indir As SytaVan.NTSTextBoxStr
	Public WithEvents lbAn_stato As SytaVan.NTSLabel
	Public WithEvents lbAn_cap As SytaVan.NTSLabel
	Public WithEvents edAn_stato As SytaVan.NTSTextBoxStr
	Public WithEvents lbAn_indir As SytaVan.NTSLabel
	Public WithEvents edAn_cap As SytaVan.NTSTextBoxStr
	Public WithEvents edAn_prov As SytaVan.NTSTextBoxStr
	Public WithEvents lbAn_prov As SytaVan.NTSLabel
	Public WithEvents pn1Sx As SytaVan.NTSPanel
	Public WithEvents pnBottom As SytaVan.NTSPanel
	Public WithEvents pnBLeft As SytaVan.NTSPanel
	Public WithEvents pnBRight As SytaVan.NTSPanel
	Public WithEvents fmNote As SytaVan.NTSGroupBox
	Public WithEvents edAn_note2 As SytaVan.NTSMemoBox
	Public WithEvents pnPulsanti As SytaVan.NTSPanel
	Public WithEvents cmdZoom As SytaVan.NTSButton
	Public WithEvents cmdRipristina As SytaVan.NTSButton
	Public WithEvents cmdEsci As SytaVan.NTSButton
	Public WithEvents cmdSalva As SytaVan.NTSButton
	Public WithEvents cmdNuovo As SytaVan.NTSButton
	Public WithEvents fmAbita As SytaVan.NTSGroupBox
	Public WithEvents fmAltreInfo As SytaVan.NTSGroupBox
	''' <summary>
	''' Two radio buttons whose names differ only by the N/S suffix, the same S/N text convention
	''' that strVis_Note_Conto uses.
	''' </summary>
	Public WithEvents opAn_privatoN As SytaVan.NTSRadioButton
	Public WithEvents opAn_privatoS As SytaVan.NTSRadioButton
	Public WithEvents cbAn_privacy As SytaVan.NTSComboBox
	Public WithEvents lbAn_privacy As SytaVan.NTSLabel
	Public WithEvents edAn_dtricdati As SytaVan.NTSTextBoxData
	Public WithEvents lbAn_dtricdati As SytaVan.NTSLabel
	Public WithEvents cmdApri As SytaVan.NTSButton
	Public WithEvents cmdCreaTessera As SytaVan.NTSButton
	Public WithEvents edAn_siglaric As SytaVan.NTSTextBoxStr
	Public WithEvents lbAn_siglaric As SytaVan.NTSLabel
	Public WithEvents cmdStrumenti As SytaVan.NTSButton
	Public WithEvents lbAn_destin As SytaVan.NTSLabel
	Public WithEvents lbXx_destin As SytaVan.NTSLabel
	Public WithEvents edAn_destin As SytaVan.NTSTextBoxNum
	Public WithEvents fmAltro As SytaVan.NTSGroupBox
	Public WithEvents lbAn_codpag As SytaVan.NTSLabel
	Public WithEvents lbXx_codpag As SytaVan.NTSLabel
	Public WithEvents edAn_codpag As SytaVan.NTSTextBoxNum
	Public WithEvents ckAn_soggresi As SytaVan.NTSCheckBox
	''' <summary>
	''' Last of the control fields. Like the rest it is Nothing until assigned, so touching it
	''' earlier raises a NullReferenceException.
	''' </summary>
	Public WithEvents cmdPromozioni As SytaVan.NTSButton
#End Region

End Class
