Option Strict Off
Option Explicit On

''' <summary>
''' The controls and events that a calling window shares with the program it opens (Init's
''' SharedControls). The programs take it and keep it (FRM__CHIL.oSharedControls); none reads a
''' member of it.
''' </summary>
Public Class CLE__EVNT
End Class
