Option Strict Off
Option Explicit On

Partial Public Class CLDSQCOLL

    ''' <summary>
    ''' The kinds of a collection field (alv_tipcamp), as the other programs read them: 7 holds
    ''' its value in alv_valdouble, 8 in alv_valdata, 10 in alv_valtext, 20 in alv_valcombo (a
    ''' value of the field's list in comtcon).
    ''' </summary>
    Public Enum eTipcamp As Integer
        TYPEcampDOUBLE = 7
        TYPEcampDATE = 8
        TYPEcampSTRING = 10
        TYPEcampCOMBO = 20
    End Enum

End Class
