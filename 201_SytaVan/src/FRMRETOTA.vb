Partial Public Class FRMRETOTA
    Inherits FRM__CHIL

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer










    Friend WithEvents NtsPanel2 As NTSPanel

    ''------------------------------------------------------------------------------
    ''Parametri che ci vengono passati dal chiamante
    Public oCallParams As CLE__CLDP
    ''------------------------------------------------------------------------------
    Public oCleGsre As CLEREGSRE
    ''' <summary>
    ''' bNuovaComanda defaults to False until it is set. The form therefore starts with that option
    ''' off unless the caller turns it on before use.
    ''' </summary>
    Public bNuovaComanda As Boolean
    ''' <summary>
    ''' bBloccoTotali defaults to False, so the option stays off unless it is set explicitly.
    ''' </summary>
    Public bBloccoTotali As Boolean
    ''' <summary>
    ''' frmParent is Nothing until assigned. Nothing in this declaration ties it to the form's Owner
    ''' or Parent property.
    ''' </summary>
    Public frmParent As FRMREGSRE

    ''' <summary>
    ''' Until assigned, the value is Nothing rather than an empty string. A comparison with = ""
    ''' treats the two as equal, but calling a String method on Nothing throws an exception.
    ''' </summary>
    Public strResto As String         'Per dire se il resto è in contanti o in bancomat
    Public strRimanenza As String     'Per dire se la cifra rimanente è in contanti o in bancomat

    ''' <summary>
    ''' Both values are 32-bit Integers that start at 0. A zero here means the value has not been
    ''' set yet, not a stored position.
    ''' </summary>
    Public lPagato2Left As Integer
    Public lPagato2Width As Integer

    ''Dataset e Binding Source della testata


End Class
