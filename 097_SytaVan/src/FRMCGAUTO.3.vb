' Adds eleven grid column fields and six read-only integer properties to the form, which inherits
' its base behavior from SytaVan.FRM__CHIL; each property returns one underscore-suffixed backing
' value.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid


Partial Public Class FRMCGAUTO

    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Because these columns are declared WithEvents, methods of this class can handle their events
    ''' with Handles clauses, and reassigning a field moves those handlers to the new column object.
    ''' </summary>
    Public WithEvents sc_prefiban As NTSGridColumn
    Public WithEvents sc_iban As NTSGridColumn
    Public WithEvents sc_numprot As NTSGridColumn
    Public WithEvents sc_swift As NTSGridColumn
    Public WithEvents sc_tiporid As NTSGridColumn
    Public WithEvents sc_tiposeqrid As NTSGridColumn
    Public WithEvents sc_dtmandrid As NTSGridColumn
    Public WithEvents sc_idmandrid As NTSGridColumn
    Public WithEvents sc_cup As NTSGridColumn
    Public WithEvents sc_cig As NTSGridColumn
    Public WithEvents sc_riferimpa As NTSGridColumn

    ''' <summary>
    ''' Each property has only a getter, so outside code can read the value through it but cannot
    ''' assign it.
    ''' </summary>
    Public ReadOnly Property Moduli() As Integer
        Get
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

End Class
