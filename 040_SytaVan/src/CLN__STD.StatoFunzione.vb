Option Strict Off
Option Explicit On

Partial Public Class CLN__STD
  ''' <summary>
  ''' The state a program's window is in (its nStato): reading only, new record, editing. 0 is no
  ''' state set yet, so a fresh window counts as none of them.
  ''' </summary>
  Public Enum statoFunzione
    sLETTURA = 1
    sNUOVO = 2
    sMODIFICA = 3
  End Enum
End Class
