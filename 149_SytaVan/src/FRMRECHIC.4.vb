' Gives the partial FRMRECHIC form, which inherits FRM__CHIL, six read-only Integer properties,
' each handing back its matching _P field.
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports System.Data.SqlClient
Imports SytaVan.NTSDocumento


Partial Public Class FRMRECHIC
    Inherits FRM__CHIL


#Region " Dichiarazioni"
#End Region

#Region " Proprieta'"

    ''' <summary>
    ''' Get-only, so other code can check which modules are enabled but can never change them
    ''' through the form.
    ''' </summary>
    Public ReadOnly Property Moduli() As Integer
        Get
            ' Returns the field as it stands, with no check or conversion, so the value is
            ' whatever was last written to Moduli_P.
            Return Moduli_P
        End Get
    End Property
    ''' <summary>
    ''' Follows the same pattern as Moduli: there is no setter, so any change has to be written to
    ''' the _P field itself.
    ''' </summary>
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
    ''' <summary>
    ''' Follows the same pattern, paired with ModuliPtnExt.
    ''' </summary>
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


#Region "Controls variables Dichiarazioni"

#End Region


End Class
