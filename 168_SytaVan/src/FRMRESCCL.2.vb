' Exposes six integer values of the form as read-only properties, each returning its matching
' field with the _P suffix, so outside code can read them but cannot change them.
Partial Public Class FRMRESCCL
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' The getter has no checks or side effects and returns the field's current value, which is
    ''' zero if it was never assigned.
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

    ''' <summary>
    ''' Each property reads only its own field, so the six values are independent of one another.
    ''' </summary>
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
