Option Strict Off
Option Explicit On

''' <summary>
''' The social entity, as the mail receiver (CLEEMGMAI) uses it to turn social commands received
''' by e-mail into comments and files of a post: it stores them through CLDXXSOCI.
''' </summary>
Public Class CLEXXSOCI
  Inherits CLE__BASN

  Public oCldSoci As CLDXXSOCI

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String,
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDXXSOCI"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldSoci = CType(ocldBase, CLDXXSOCI)
    Return True
  End Function

  ''' <summary>Stores the comment of dsCommento (table SUPOSTCO, one row) on its post, dated now when it has no date.</summary>
  Public Overridable Function SalvaCommento(ByRef dsCommento As DataSet) As Boolean
    Try
      With dsCommento.Tables("SUPOSTCO").Rows(0)
        If NTSCInt(.Item("spc_postid")) = 0 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130000000000000001, "Post non indicato: impossibile salvare il commento.")))
          Return False
        End If
        If .Item("spc_dtorcomm") Is DBNull.Value Then .Item("spc_dtorcomm") = Now
      End With
      Return oCldSoci.SalvaCommento(dsCommento)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>Links the file of dtrFile (SUPOSTDO row) to the post lPostId.</summary>
  Public Overridable Function AggiungiFileAPost(ByVal lPostId As Integer, ByVal dtrFile As DataRow) As Boolean
    Try
      Return oCldSoci.AggiungiFileAPost(lPostId, dtrFile)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
