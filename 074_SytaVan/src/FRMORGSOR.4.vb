' Declares the toolbar menu items and the editors, labels, combo box, panel and grid columns of
' the form FRMORGSOR as public WithEvents fields in one part of the partial class. Because the
' class is partial, every field here belongs to the single compiled FRMORGSOR, so code in any part
' can read, assign or handle these controls, and no other part may declare a field with the same
' name. Each field holds Nothing until some code assigns a control to it. Its Handles-bound
' handlers run only after that assignment.
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__CPL
Imports SytaVan.CLS__STD
Imports DevExpress.Utils
Imports System.ComponentModel

Partial Public Class FRMORGSOR
    Inherits FRM__CHIL


#Region "Component Outlook Bar/Menu"
    '--------------------------------------------------------------------------------
    Public WithEvents tlbNumerazioni As NTSBarMenuItem
    '--------------------------------------------------------------------------------
    Public WithEvents tlbTabBolli As NTSBarMenuItem
    '--------------------------------------------------------------------------------
    Public WithEvents tlbZoomBanche As NTSBarMenuItem
    '--------------------------------------------------------------------------------
    Public WithEvents tlbZoomRigheOff As NTSBarMenuItem
    '--------------------------------------------------------------------------------

    Public WithEvents tlbCopiaRiga As NTSBarMenuItem
    '--------------------------------------------------------------------------------

    Public WithEvents tlbIncollaRiga As NTSBarMenuItem
    '--------------------------------------------------------------------------------

    Public WithEvents tlbSeleziona As NTSBarSubItem
    ''' <summary>
    ''' tlbSeleziona above is the only NTSBarSubItem in this region. The items from here on are
    ''' plain NTSBarMenuItem fields, and each is a separate WithEvents binding.
    ''' </summary>
    Public WithEvents tlbSelezDaTerm As NTSBarMenuItem
    '--------------------------------------------------------------------------------
    Public WithEvents tlbSelezArtAcc As NTSBarMenuItem
    '--------------------------------------------------------------------------------
    Public WithEvents tlbSelezArtSucc As NTSBarMenuItem
    '--------------------------------------------------------------------------------

    Public WithEvents tlbImpCollegati As NTSBarMenuItem
    '--------------------------------------------------------------------------------

    Public WithEvents tlbLavCollegate As NTSBarMenuItem
    '--------------------------------------------------------------------------------

    Public WithEvents tlbApriDB As NTSBarMenuItem
    '--------------------------------------------------------------------------------

    Public WithEvents tlbDettQtaDate As NTSBarMenuItem
    '----------------------------------------------------------------------
    Public WithEvents tlbPrecMov As NTSBarMenuItem
    '--------------------------------------------------------------------------------

    Public WithEvents tlbPrecOrd As NTSBarMenuItem
    '--------------------------------------------------------------------------------

    Public WithEvents tlbVisDispComm As NTSBarMenuItem
    '--------------------------------------------------------------------------------
    Public WithEvents tlbVisDispVariante As NTSBarMenuItem
    '--------------------------------------------------------------------------------

    Public WithEvents tlbGenNumComm As NTSBarMenuItem
    '--------------------------------------------------------------------------------

    Public WithEvents tlbRicalcolaListini As NTSBarMenuItem
    '--------------------------------------------------------------------------------
    Public WithEvents tlbSalvaCondPart As NTSBarMenuItem
    '--------------------------------------------------------------------------------

    Public WithEvents tlbVisDettTCO As NTSBarMenuItem
    '----------------------------------------------------------------------
    Public WithEvents tlbInsRiga As NTSBarMenuItem
    '----------------------------------------------------------------------
    Public WithEvents tlbNavigazDoc As NTSBarMenuItem
    '----------------------------------------------------------------------
#End Region

#Region "Component Tecnologici"
    ''' <summary>
    ''' WithEvents lets Handles clauses in this class bind to these controls. Assigning a new
    ''' instance to a field moves those handlers to the new control, and assigning Nothing unhooks
    ''' them, so replace a control only through its field.
    ''' </summary>
    Public WithEvents edEt_controp As SytaVan.NTSTextBoxNum
    ''' <summary>
    ''' Being Public, this field and the ones below can also be reached and reassigned from outside
    ''' the class. Such an assignment moves their handlers just as an assignment inside the class
    ''' would.
    ''' </summary>
    Public WithEvents ckEt_flstam As SytaVan.NTSCheckBox
    Public WithEvents lbEt_controp As SytaVan.NTSLabel
    Public WithEvents lbXx_controp As SytaVan.NTSLabel
    Public WithEvents lbEt_codchia As SytaVan.NTSLabel
    Public WithEvents lbEt_codattp As SytaVan.NTSLabel
    ''' <summary>
    ''' lbEt_codattpLabel and lbEt_codchiaLabel are distinct fields from lbEt_codattp and
    ''' lbEt_codchia, so each pair is two separate controls. Renaming one affects only the Handles
    ''' clauses that name that exact field.
    ''' </summary>
    Public WithEvents lbEt_codattpLabel As SytaVan.NTSLabel
    Public WithEvents lbEt_codchiaLabel As SytaVan.NTSLabel
    ''' <summary>
    ''' Here, and again for contfatt below, an lbXx_ label, an edEt_ editor and an lbEt_ label share
    ''' one suffix. Each of the three is still a separate field with its own bindings.
    ''' </summary>
    Public WithEvents lbXx_codcfam As SytaVan.NTSLabel
    Public WithEvents edEt_codcfam As SytaVan.NTSTextBoxStr
    Public WithEvents lbEt_codcfam As SytaVan.NTSLabel
    Public WithEvents lbXx_contfatt As SytaVan.NTSLabel
    Public WithEvents edEt_contfatt As SytaVan.NTSTextBoxNum
    Public WithEvents lbEt_contfatt As SytaVan.NTSLabel
    Public WithEvents lbXx_codstag As SytaVan.NTSLabel
    ''' <summary>
    ''' This is the only combo box field. A Handles clause naming cbEt_blocco stops compiling if the
    ''' field is renamed or removed.
    ''' </summary>
    Public WithEvents cbEt_blocco As SytaVan.NTSComboBox
    ''' <summary>
    ''' Setting this panel field to Nothing unhooks only the panel's own handlers. Controls placed
    ''' on it keep theirs, because their bindings come from their own fields.
    ''' </summary>
    Public WithEvents pnTCO As SytaVan.NTSPanel

    ''' <summary>
    ''' The grid columns are WithEvents like the other controls, so the same rule on reassigning a
    ''' field applies to them.
    ''' </summary>
    Public WithEvents ec_flprznet As SytaVan.NTSGridColumn
    ''' <summary>
    ''' The seven oq-named columns from here to ec_oqsalcon are separate fields. Each column's
    ''' handlers are bound independently, so replacing one column leaves the bindings of the others
    ''' unchanged.
    ''' </summary>
    Public WithEvents ec_oqtipo As SytaVan.NTSGridColumn
    Public WithEvents ec_oqanno As SytaVan.NTSGridColumn
    Public WithEvents ec_oqserie As SytaVan.NTSGridColumn
    Public WithEvents ec_oqnum As SytaVan.NTSGridColumn
    Public WithEvents ec_oqvers As SytaVan.NTSGridColumn
    Public WithEvents ec_oqriga As SytaVan.NTSGridColumn
    Public WithEvents ec_oqsalcon As SytaVan.NTSGridColumn
    Public WithEvents ec_codtpro As SytaVan.NTSGridColumn
    ''' <summary>
    ''' xxo_codtpro and ec_codtpro share the codtpro suffix but are different fields with different
    ''' prefixes, so a Handles clause must name the exact one it means.
    ''' </summary>
    Public WithEvents xxo_codtpro As SytaVan.NTSGridColumn



#End Region

End Class
