' Exposes six integer values as read-only properties that shadow any same-named base members of
' FRM__CHIL, each returning its own _P backing field.
Partial Public Class FRMICSDAT
    Inherits SytaVan.FRM__CHIL

#Region "Dichiarazioni pubbliche"
    ''' <summary>
    ''' Because of Shadows, a caller holding this form as FRM__CHIL reaches the base member, not
    ''' this getter.
    ''' </summary>
    Public Shadows ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    Public Shadows ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    Public Shadows ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    ''' <summary>
    ''' Getters only read their fields and change no state.
    ''' </summary>
    Public Shadows ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    Public Shadows ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    Public Shadows ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property
#End Region

End Class
