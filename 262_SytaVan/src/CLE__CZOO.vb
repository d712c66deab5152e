Option Strict Off
Option Explicit On

''' <summary>
''' The zoom entity that the zoom handlers of the forms create before they open a zoom
''' (NTSZOOM.ZoomStrIn / OpenChildGest take their parameters in a CLE__PATB or CLE__CLDP); no
''' form reads a member of it.
''' </summary>
Public Class CLE__CZOO
End Class
