Option Strict Off
Option Explicit On

Partial Public Class CLE__MENU
  ''' <summary>
  ''' Opens a zoom window, a program of its own (class SytaVan.strClasse of part strAssembly, e.g.
  ''' FRM__HLDI of BN__HLDI, the companies), modal on company strDitta, as RunChild opens programs.
  ''' oParam (a CLE__CLDP) goes to its Init; the zoom gives the choice back in it (FRM__HLDI: Ditta).
  ''' False when the window could not be opened.
  ''' </summary>
  Public Overridable Function RunZoomNet(ByVal strNamespace As String, ByVal strClasse As String, ByVal strRemoteNamespace As String, _
                                         ByVal strAssembly As String, ByVal strDescr As String, ByVal strDitta As String, _
                                         ByRef oParam As Object) As Boolean
    Return RunChild(strNamespace, strClasse, strDescr, strDitta, strRemoteNamespace, strAssembly, oParam, "", True)
  End Function
End Class
