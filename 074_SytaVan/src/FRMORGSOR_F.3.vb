' Declares one part of the partial form class FRMORGSOR_F, which inherits FRM__CHIL. The part
' holds public WithEvents fields for its toolbar items, grid columns, a check box, a combo box, a
' panel, numeric text boxes and labels. Because the fields are WithEvents, methods in other parts
' of the class can bind to their events with Handles clauses. Nothing in this part creates or
' assigns the controls, so each field stays Nothing until other code sets it.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports System.String

Partial Public Class FRMORGSOR_F
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Each field is Public, so code outside the form can read or replace it. Assigning a new
    ''' object to a WithEvents field unhooks the Handles-bound handlers from the old object and
    ''' hooks them to the new one.
    ''' </summary>
    Public WithEvents tlbIncollaRiga As SytaVan.NTSBarMenuItem
    Public WithEvents tlbSeleziona As SytaVan.NTSBarSubItem
    Public WithEvents tlbSelezDaTerm As SytaVan.NTSBarMenuItem
    Public WithEvents tlbImpCollegati As SytaVan.NTSBarMenuItem
    Public WithEvents tlbLavCollegate As SytaVan.NTSBarMenuItem
    Public WithEvents tlbApriDB As SytaVan.NTSBarMenuItem
    Public WithEvents tlbPrecMov As SytaVan.NTSBarMenuItem
    Public WithEvents tlbPrecOrd As SytaVan.NTSBarMenuItem
    Public WithEvents tlbSalvaCondPart As SytaVan.NTSBarMenuItem
    Public WithEvents tlbInsRiga As SytaVan.NTSBarMenuItem
    Public WithEvents tlbNavigazDoc As SytaVan.NTSBarMenuItem
    Public WithEvents ckEt_flstam As SytaVan.NTSCheckBox
    Public WithEvents cbEt_blocco As SytaVan.NTSComboBox
    Public WithEvents ec_flprznet As SytaVan.NTSGridColumn
    Public WithEvents ec_oqtipo As SytaVan.NTSGridColumn
    Public WithEvents ec_oqanno As SytaVan.NTSGridColumn
    Public WithEvents ec_oqserie As SytaVan.NTSGridColumn
    Public WithEvents ec_oqnum As SytaVan.NTSGridColumn
    Public WithEvents ec_oqvers As SytaVan.NTSGridColumn
    Public WithEvents ec_oqriga As SytaVan.NTSGridColumn
    Public WithEvents ec_oqsalcon As SytaVan.NTSGridColumn
    Public WithEvents ec_codtpro As SytaVan.NTSGridColumn
    Public WithEvents xxo_codtpro As SytaVan.NTSGridColumn
    Public WithEvents ec_datini As SytaVan.NTSGridColumn
    Public WithEvents ec_datfin As SytaVan.NTSGridColumn
    Public WithEvents tlbVisDettEvasione As SytaVan.NTSBarMenuItem
    Public WithEvents tlbApriOrdineCollegato As SytaVan.NTSBarMenuItem
    Public WithEvents tlbApriOffertaCollegata As SytaVan.NTSBarMenuItem
    Public WithEvents pnPage3 As SytaVan.NTSPanel
    Public WithEvents tlbSchedatrasporto As SytaVan.NTSBarMenuItem
    Public WithEvents edOrdinato As SytaVan.NTSTextBoxNum
    Public WithEvents edImpegnato As SytaVan.NTSTextBoxNum
    Public WithEvents lbOrdinImpegn As SytaVan.NTSLabel
    ''' <summary>
    ''' Unlike the NTSBarMenuItem fields, tlbOrdinaRighe and tlbSeleziona are NTSBarSubItem fields.
    ''' </summary>
    Public WithEvents tlbOrdinaRighe As SytaVan.NTSBarSubItem
    Public WithEvents tlbOrdinaRigheDescrizione As SytaVan.NTSBarButtonItem
    Public WithEvents tlbOrdinaRigheRiga As SytaVan.NTSBarButtonItem
    Public WithEvents tlbOrdinaRigheCodiceArticolo As SytaVan.NTSBarButtonItem
    Public WithEvents lbXx_totquant As SytaVan.NTSLabel
    Public WithEvents tlbSalvanuovo As SytaVan.NTSBarMenuItem
    Public WithEvents tlbRiapriDopoSalva As SytaVan.NTSBarMenuItem
    Public WithEvents tlbExport As SytaVan.NTSBarButtonItem
    Public WithEvents tlbImport As SytaVan.NTSBarButtonItem
    Public WithEvents tlbSelectDeselect As SytaVan.NTSBarButtonItem
    Public WithEvents tlbDaLista As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRiordinarighe As SytaVan.NTSBarMenuItem
    ''' <summary>
    ''' ec_coddivi and xxo_coddivi share a suffix, as ec_codtpro and xxo_codtpro do above.
    ''' </summary>
    Public WithEvents ec_coddivi As SytaVan.NTSGridColumn
    Public WithEvents xxo_coddivi As SytaVan.NTSGridColumn
    Public WithEvents lbOfferta As SytaVan.NTSLabel

#End Region

End Class
