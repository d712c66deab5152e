Option Strict Off
Option Explicit On

''' <summary>What an entity tells its form: the kind of event ("" a message, "GRIAGG" a cell to refresh...) and its text; the form may answer in RetValue.</summary>
Public Class NTSEventArgs
  Inherits EventArgs

  Public TipoEvento As String = ""
  Public Message As String = ""
  Public RetValue As String = ""
  ''' <summary>The value an INPUTBOX event proposes.</summary>
  Public InputValue As String = ""

  Public Sub New(Optional ByVal strTipoEvento As String = "", Optional ByVal strMessage As String = "")
    TipoEvento = strTipoEvento
    Message = strMessage
  End Sub
End Class

Public Delegate Sub NTSEventHandler(ByVal sender As Object, ByRef e As NTSEventArgs)
