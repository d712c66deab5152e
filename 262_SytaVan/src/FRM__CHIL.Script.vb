Option Strict Off
Option Explicit On

''' <summary>348: the script engine under the name the older screens (061, 062, 076) hand to their entity's Init.</summary>
Partial Public Class FRM__CHIL
  Public Property oScript() As INT__SCRIPT
    Get
      Return NTSScript
    End Get
    Set(ByVal value As INT__SCRIPT)
      NTSScript = value
    End Set
  End Property
End Class
