Option Strict Off
Option Explicit On

Partial Public Class CLN__STD
    ''' <summary>
    ''' The kinds of a lot quality field (alv_tipcamp in vallotti, ct_tipcamp in campqua): 7 keeps
    ''' its value in alv_valdouble, 8 in alv_valdata, 10 in alv_valtext, 20 in alv_valcombo.
    ''' </summary>
    Public Enum Valletipocampo As Integer
        DOUBLE_ = 7
        DATE_ = 8
        MEMO_ = 10
        COMBO_ = 20
    End Enum
End Class
