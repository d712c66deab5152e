' Holds the state of a form derived from FRM__CHIL. Six module values sit in private fields and
' are exposed through read-only properties, so other code can read them but only this class can
' change them. It also has public data objects that other code can set.
Partial Class FRM__SPAR
    Inherits FRM__CHIL

#Region " Dichiarazioni "

    ''' <summary>
    ''' 1073741823 is 2^30 - 1: the low 30 bits are set and the sign bit is clear, and the same
    ''' value is used for ModuliExt_P.
    ''' </summary>
    Private Moduli_P As Integer = 1073741823 ' tutti i moduli più l'envelope di sviluppo
    Private ModuliExt_P As Integer = 1073741823 ' tutti i moduli più l'envelope di sviluppo
    ''' <summary>
    ''' The supplementary and partner values start at zero, so their properties return 0 until this
    ''' class assigns them.
    ''' </summary>
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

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

    Public dsSpar As Data.DataSet
    Public oCleSpar As CLE__SPAR
    '
    Public oCallParams As CLE__CLDP
    '
    Public dcSpar As New BindingSource
    '
    Private components As System.ComponentModel.IContainer
    'Properties dei Controls
    Public bAnagen As Boolean
#End Region

End Class
