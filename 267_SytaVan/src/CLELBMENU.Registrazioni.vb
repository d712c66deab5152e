Option Strict Off
Option Explicit On

Partial Public Class CLELBMENU

  ''' <summary>
  ''' Whether registration lNumreg of strDatreg (internal journal strPnInt) can be deleted: it must
  ''' exist, not be printed on the journal (pn_flst S) and have no settled due date. With bMsg the
  ''' reason goes into strMsg.
  ''' </summary>
  Public Overridable Function TestPreCancellaRegistrazione(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer,
                                                           ByVal strPnInt As String, ByVal bMsg As Boolean, ByRef strMsg As String) As Boolean
    Try
      strMsg = ""
      Dim strReg As String = "|" & NTSCDate(strDatreg).ToShortDateString & "| n. |" & lNumreg.ToString & "|"
      Dim dtt As DataTable = oCldLbme.LeggiRegistrazione(strDitta, NTSCDate(strDatreg), lNumreg, strPnInt)
      If dtt.Rows.Count = 0 Then
        If bMsg Then strMsg = oApp.Tr(Me, 130100000000267030, "Registrazione del " & strReg & " inesistente.")
        Return False
      End If
      For Each dtr As DataRow In dtt.Rows
        If NTSCStr(dtr!pn_flst) = "S" Then
          If bMsg Then strMsg = oApp.Tr(Me, 130100000000267031, "Registrazione del " & strReg & " già stampata sul giornale: non cancellabile.")
          Return False
        End If
      Next
      If oCldLbme.ContaScadenzeSaldate(strDitta, NTSCDate(strDatreg), lNumreg, strPnInt) > 0 Then
        If bMsg Then strMsg = oApp.Tr(Me, 130100000000267032, "Registrazione del " & strReg & " con scadenze saldate: non cancellabile.")
        Return False
      End If
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>Deletes registration lNumreg of strDatreg (internal journal strPnInt) with its VAT, analytical rows and due dates.</summary>
  Public Overridable Function CancellaRegistrazione(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal strPnInt As String) As Boolean
    Try
      Return oCldLbme.CancellaRegistrazione(strDitta, NTSCDate(strDatreg), lNumreg, strPnInt)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
