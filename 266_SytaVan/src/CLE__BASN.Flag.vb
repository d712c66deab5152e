Option Strict Off
Option Explicit On

Partial Public Class CLE__BASN
  ''' <summary>A job of the entity wrote errors to its log (the callers then offer to show it).</summary>
  Public LogError As Boolean = False

  Partial Public Class GestStab
    ''' <summary>The operator may work on more plants than its own.</summary>
    Public bAllowMultiStab As Boolean = False
  End Class
End Class
