Option Strict Off
Option Explicit On

''' <summary>
''' What the pieces of CLEXXCMAI call: the account of an operator and the move
''' of messages between the folders of an IMAP account (on the server, through the receiver
''' CLEEMGMAI, and then in the stored messages).
''' </summary>
Partial Public Class CLEXXCMAI

  ''' <summary>
  ''' The first account with a server of the operator strUser (strEmail); False with a message when
  ''' the operator has none.
  ''' </summary>
  Public Overridable Function CercaIndirizzoDaOperat(ByVal strDitta As String, ByVal strUser As String, ByRef strEmail As String) As Boolean
    Dim dtt As New DataTable
    Try
      If Not oCldCmai.CercaIndirizzo(strDitta, strUser, dtt) Then Return False
      If dtt.Rows.Count = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129055316199259257, "Nessun account di posta configurato per l'operatore |'" & strUser & "'|.")))
        Return False
      End If
      strEmail = NTSCStr(dtt.Rows(0)("em_email"))
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End Try
  End Function

  ''' <summary>
  ''' Moves the messages dtrRows of the IMAP account strEmail to the folder strCartella: on the
  ''' server (UID COPY through CLEEMGMAI), then the stored message takes the new folder and the
  ''' id the server gave the copy.
  ''' </summary>
  Public Overridable Function ImapSpostaMails(ByVal strDitta As String, ByVal strEmail As String, ByVal dtrRows() As DataRow, ByVal strCartella As String) As Boolean
    Try
      If Not IstanziaGmai(strEmail) Then Return False
      If Not oCleGmai.Connessione(oCleGmai.strServerGLOB, oCleGmai.lPortaGLOB, oCleGmai.strEmailGLOB, oCleGmai.strPassCriptGLOB, oCleGmai.bSSLGLOB, oCleGmai.bSecurePwdGLOB,
                                  False, oCleGmai.swOut, oCleGmai.srIn, True) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129078556686718751, "Connessione non riuscita a |" & strEmail & "|" & vbCrLf & "(|" & oCleGmai.strLastError & "|)")))
        Return False
      End If
      Try
        For Each dtr As DataRow In dtrRows
          Dim strPref As String = If(dtr.Table.Columns.Contains("em_id"), "em_", "emi_")
          Dim strIdNew As String = ""
          If Not oCleGmai.SpostaEmailDiCartella(NTSCStr(dtr(strPref & "idmsgserver")), NTSCStr(dtr(strPref & "cartella")), strCartella, strIdNew, oCleGmai.swOut, oCleGmai.srIn) Then Return False
          If Not oCldCmai.SpostaEmailCartella(strEmail, strCartella, strDitta, strDitta, NTSCInt(dtr(strPref & "id")), strIdNew) Then Return False
        Next
      Finally
        oCleGmai.Disconnessione()
      End Try
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End Try
  End Function
End Class
