Option Strict Off
Option Explicit On

''' <summary>What a compiled script or script DLL implements (CLE__APP.MakeScript).</summary>
Public Interface INT__SCRIPT
  Function Exec(ByVal strCommand As String, ByRef oApp As Object, ByRef oIn As Object, ByRef oParam As Object) As Object
End Interface
