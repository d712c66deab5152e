' Exposes six read-only integer values, each returned unchanged from its matching _P field;
' because they are declared Shadows, code holding this form through a FRM__CHIL reference gets any
' base members of these names instead.
Partial Public Class FRMCRCRAC
    Inherits FRM__CHIL

#Region " Properties "

    ''' <summary>
    ''' With no setters, these values change only when the class writes its _P fields, and read 0
    ''' before then.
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
