' Declares the fields of a child form derived from FRM__CHIL: a CLE__CLDP parameter object, a
' CLEMGLSAR instance, two public flags and the form's controls. Every field is public, so any code
' holding the form can reach them. The class holds declarations only, with no methods. The
' controls fall into a button panel, a group that chooses between fixed and delimited layouts with
' separator, decimal separator and file name boxes plus a browse button, and a group of numeric
' position and Da/A boxes for seven fields.
Imports SytaVan.CLE__APPLICAZIONE
Imports SytaVan.CLE__RICERCA
Imports SytaVan.CLE_REPORT
Imports SytaVan.CLGLOBALS
Imports DevExpress.XtraEditors
Imports System.io
Imports Sistema.MyDB

Partial Public Class FRMMGTERM
    Inherits FRM__CHIL

#Region "Dichiarazione Variabili"


    'Parametri per richiamo batch 
    Public oCallParams As CLE__CLDP

    ' Classe di lancio impostazioni directory
    Public oCleLsar As CLEMGLSAR

    ''' <summary>
    ''' Both flags start as False, the default for a Boolean field, and nothing in this class sets
    ''' them.
    ''' </summary>
    Public bInLoad As Boolean
    Public bOnLoading As Boolean
#End Region

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These controls are declared WithEvents so that Handles clauses can bind to them. Removing
    ''' WithEvents from a control breaks every handler that names it with Handles.
    ''' </summary>
    Public WithEvents cmdAnnulla As SytaVan.NTSButton
    Public WithEvents ckExecute As NTSCheckBox
    Public WithEvents lbCommand As NTSLabel
    Public WithEvents cmdCommand As NTSButton
    Public WithEvents pnPulsanti As NTSPanel
    Public WithEvents frmTipofile As NTSGroupBox
    Public WithEvents lbDecSep As NTSLabel
    Public WithEvents edSepField As NTSTextBoxStr
    Public WithEvents opDelim As NTSRadioButton
    Public WithEvents opFixed As NTSRadioButton
    Public WithEvents lbNomeFile As NTSLabel
    Public WithEvents edNomeFile As NTSTextBoxStr
    Public WithEvents cmdNomeFile As NTSButton
    Public WithEvents edDecSep As NTSTextBoxStr
    Public WithEvents frmCampi As NTSGroupBox
    ''' <summary>
    ''' ckShowLog, ckIgnore1rk, ckDelFile and ckSilent, together with ckExecute, are five check
    ''' boxes that are not paired with a position box, unlike the six per-field boxes ckUbic through
    ''' ckCom.
    ''' </summary>
    Public WithEvents ckShowLog As NTSCheckBox
    Public WithEvents ckIgnore1rk As NTSCheckBox
    Public WithEvents ckDelFile As NTSCheckBox
    Public WithEvents ckSilent As NTSCheckBox
    ''' <summary>
    ''' opBarcode, opCodart and opCodartBarcodeCodarfo are declared apart from opDelim and opFixed,
    ''' and code reading the choice has to test each of the three.
    ''' </summary>
    Public WithEvents opBarcode As NTSRadioButton
    Public WithEvents opCodart As NTSRadioButton
    Public WithEvents lbPosLotto As NTSLabel
    Public WithEvents lbPosFase As NTSLabel
    Public WithEvents lbPosArt As NTSLabel
    ''' <summary>
    ''' Art, Ubic, Lotto, Fase, Esis, Matr and Com each have a position box and a Da/A pair. All but
    ''' Art also have a check box. Keep these controls in step when adding or removing a field.
    ''' </summary>
    Public WithEvents edPosArt As NTSTextBoxNum
    Public WithEvents edPosUbic As NTSTextBoxNum
    Public WithEvents edPosLotto As NTSTextBoxNum
    Public WithEvents edPosFase As NTSTextBoxNum
    Public WithEvents ckUbic As NTSCheckBox
    Public WithEvents ckLotto As NTSCheckBox
    Public WithEvents ckFase As NTSCheckBox
    Public WithEvents lbCinque As NTSLabel
    Public WithEvents lbQuattro As NTSLabel
    Public WithEvents lbDue As NTSLabel
    Public WithEvents lbUno As NTSLabel
    Public WithEvents lbUbicA As NTSLabel
    Public WithEvents lbUbicDa As NTSLabel
    Public WithEvents edUbicA As NTSTextBoxNum
    Public WithEvents edUbicDa As NTSTextBoxNum
    Public WithEvents lbLottoA As NTSLabel
    Public WithEvents lbLottoDa As NTSLabel
    Public WithEvents edLottoA As NTSTextBoxNum
    Public WithEvents edLottoDa As NTSTextBoxNum
    Public WithEvents lbFaseA As NTSLabel
    Public WithEvents lbFaseDa As NTSLabel
    Public WithEvents edFaseA As NTSTextBoxNum
    Public WithEvents edFaseDa As NTSTextBoxNum
    Public WithEvents lbArtA As NTSLabel
    Public WithEvents lbArtDa As NTSLabel
    Public WithEvents edArtA As NTSTextBoxNum
    Public WithEvents edArtDa As NTSTextBoxNum
    Public WithEvents lbPosUbic As NTSLabel
    Public WithEvents lbEsisA As NTSLabel
    Public WithEvents lbEsisDa As NTSLabel
    Public WithEvents edEsisA As NTSTextBoxNum
    Public WithEvents edEsisDa As NTSTextBoxNum
    Public WithEvents lbPosEsis As NTSLabel
    Public WithEvents edPosEsis As NTSTextBoxNum
    Public WithEvents ckEsis As NTSCheckBox
    Public WithEvents lbSette As NTSLabel
    Public WithEvents lbMatrA As NTSLabel
    Public WithEvents lbMatrDa As NTSLabel
    Public WithEvents edMatrA As NTSTextBoxNum
    Public WithEvents edMatrDa As NTSTextBoxNum
    Public WithEvents lbPosMatr As NTSLabel
    Public WithEvents edPosMatr As NTSTextBoxNum
    Public WithEvents ckMatr As NTSCheckBox
    Public WithEvents lbSei As NTSLabel
    Public WithEvents lbComA As NTSLabel
    Public WithEvents lbComDa As NTSLabel
    Public WithEvents edComA As NTSTextBoxNum
    Public WithEvents edComDa As NTSTextBoxNum
    Public WithEvents lbPosCom As NTSLabel
    Public WithEvents edPosCom As NTSTextBoxNum
    Public WithEvents ckCom As NTSCheckBox
    Public WithEvents lbTre As NTSLabel
    Public WithEvents opCodartBarcodeCodarfo As NTSRadioButton
    ''' <summary>
    ''' pnControlli is the second panel besides pnPulsanti, and both are declared WithEvents like
    ''' the other controls.
    ''' </summary>
    Public WithEvents pnControlli As NTSPanel
    ''' <summary>
    ''' edDivEsis and its label are declared among the Esis controls but have no Da/A pair or check
    ''' box, so they are outside the per-field set and must be kept separately.
    ''' </summary>
    Public WithEvents lbDivEsis As NTSLabel
    Public WithEvents edDivEsis As NTSTextBoxNum
    ''' <summary>
    ''' cbImpostaFile is the only combo box here, and cmdAggiungi, cmdCancella and cmdAggiorna are
    ''' the buttons declared next to it.
    ''' </summary>
    Public WithEvents lbImpostaFile As NTSLabel
    Public WithEvents cbImpostaFile As NTSComboBox
    Public WithEvents cmdAggiungi As NTSButton
    Public WithEvents cmdCancella As NTSButton
    Public WithEvents cmdAggiorna As NTSButton
    ''' <summary>
    ''' cmdOk is the last of seven button fields: cmdAnnulla, cmdCommand, cmdNomeFile, the three
    ''' next to cbImpostaFile, and this one.
    ''' </summary>
    Public WithEvents cmdOk As NTSButton
#End Region

End Class
