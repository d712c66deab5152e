' Declares the form's controls for this part of the partial class FRMDBNMRP, which inherits
' FRM__CHIL, as public WithEvents fields, and adds six read-only Integer properties. The controls
' are grid columns, one NTSGrid with one NTSGridView, panels, labels, a horizontal and a vertical
' scroll bar, and toolbar button and menu items. Each property returns the field with the same
' name plus the suffix _P, so callers can read those values but cannot assign them through the
' properties.
Imports System.Drawing

Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Imports DevExpress.XtraBars

Imports DevExpress.XtraEditors

Imports bnMRP.MRP.BNModuloMrp

Imports SytaVan.BENMRP

Partial Public Class FRMDBNMRP
    Inherits FRM__CHIL

#Region "Controlli"
    ''' <summary>
    ''' Declaring these WithEvents lets methods of this class use Handles clauses on them. Assigning
    ''' a different control to one of these fields moves those handlers to the new control and drops
    ''' them from the old one.
    ''' </summary>
    Public WithEvents itta_codmaga As NTSGridColumn
    ''' <summary>
    ''' Column names keep their prefixes as they stand (itta_, ixx_, oxx_ or a bare o), and nothing
    ''' in these declarations attaches a column to a grid view.
    ''' </summary>
    Public WithEvents itta_commeca As NTSGridColumn
    Public WithEvents ixx_dstipork As NTSGridColumn
    Public WithEvents ixx_canc As NTSGridColumn
    Public WithEvents ixx_ident As NTSGridColumn
    Public WithEvents ixx_qtaord As NTSGridColumn
    Public WithEvents ixx_qtares As NTSGridColumn
    Public WithEvents ixx_codmaga As NTSGridColumn
    Public WithEvents ixx_commeca As NTSGridColumn
    Public WithEvents ixx_datcons As NTSGridColumn
    Public WithEvents ixx_datord As NTSGridColumn
    Public WithEvents ixx_conto As NTSGridColumn
    Public WithEvents ixx_desconto As NTSGridColumn
    ''' <summary>
    ''' grOrd and grvOrd are separate fields for a grid and a grid view, so replacing one leaves the
    ''' other unchanged.
    ''' </summary>
    Public WithEvents grOrd As NTSGrid
    Public WithEvents grvOrd As NTSGridView
    Public WithEvents oxx_tipork As NTSGridColumn
    Public WithEvents oxx_ident As NTSGridColumn
    Public WithEvents oxx_qtaord As NTSGridColumn
    Public WithEvents oxx_quaeva As NTSGridColumn
    Public WithEvents omo_flevas As NTSGridColumn
    Public WithEvents oxx_qtapre As NTSGridColumn
    Public WithEvents omo_flevapre As NTSGridColumn
    Public WithEvents oxx_qtares As NTSGridColumn
    Public WithEvents ocodmaga As NTSGridColumn
    Public WithEvents oxx_codmaga As NTSGridColumn
    Public WithEvents ocommeca As NTSGridColumn
    Public WithEvents oxx_descomme As NTSGridColumn
    Public WithEvents odatcons As NTSGridColumn
    Public WithEvents odatord As NTSGridColumn
    Public WithEvents oconto As NTSGridColumn
    Public WithEvents oxx_desconto As NTSGridColumn
    Public WithEvents otctaglia As NTSGridColumn
    Public WithEvents ocodart As NTSGridColumn
    Public WithEvents oar_descr As NTSGridColumn
    Public WithEvents ofase As NTSGridColumn
    Public WithEvents oaf_descr As NTSGridColumn
    ''' <summary>
    ''' pnFldo and pnNodi are distinct NTSPanel fields, so a Handles clause that names one does not
    ''' fire for the other.
    ''' </summary>
    Public WithEvents pnFldo As NTSPanel

    Public WithEvents pnNodi As NTSPanel


    Public WithEvents lbMemo As NTSLabel

    ''' <summary>
    ''' A Handles clause must use these exact spellings, HScrool and VScrool.
    ''' </summary>
    Public WithEvents HScrool As NTSHScrollBar
    Public WithEvents VScrool As NTSVScrollBar
    ''' <summary>
    ''' Toolbar entries mix NTSBarButtonItem and NTSBarMenuItem fields, and a field's type decides
    ''' which events a Handles clause can name on it.
    ''' </summary>
    Public WithEvents tlbLivPrec As NTSBarButtonItem
    Public WithEvents tlbLivSucc As NTSBarButtonItem
    Public WithEvents tlbApriDoc As NTSBarMenuItem
    Public WithEvents tlbAutoCreaGrafico As NTSBarMenuItem
    Public WithEvents tlbCreaGrafico As NTSBarButtonItem
    Public WithEvents lbCaption As NTSLabel

    Public WithEvents tlbImpostaStampante As NTSBarMenuItem
    Public WithEvents tlbStampa As NTSBarButtonItem
    Public WithEvents tlbStampaVideo As NTSBarButtonItem
#End Region

#Region " Parametri comunicati dal programma chiamante "

#Region " Variabili relative ai reports "
    ''' <summary>
    ''' Regions only group code, so dxx_visto is an ordinary WithEvents column field even though it
    ''' sits under the report-variables region.
    ''' </summary>
    Public WithEvents dxx_visto As NTSGridColumn

#End Region
#End Region

#Region "Proprieta' "
    ''' <summary>
    ''' Each getter returns its field unchanged, with no check or computation.
    ''' </summary>
    Public ReadOnly Property Moduli() As Integer
        Get
            ' The getter reads Moduli_P on every call, so it returns the field's current value
            ' rather than a copy taken when the form was built.
            Return Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property
#End Region

End Class
