' Forwards two lookups to oCldM770 using strDittaCorrente, and mails the file named in
' strNomeFileCU to up to two recipient strings through oCleSend. Each method handles exceptions
' the same way: it throws an NTSException or raises a remote event, depending on
' GestErrorCallThrow.
Option Strict Off
Option Explicit On


Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP.CLCEnum
Imports SytaVan.CLE__CLDBASE
Imports SytaVan.CLE__BASE
Imports SytaVan.CLS__LOG

Partial Public Class CLEPEM770
	Inherits CLE__BASN

	Public Overridable Function RitornaCURIGHE_D(ByVal dtrT As DataRow, ByRef dttOut As DataTable) As Boolean
		Try
			RitornaCURIGHE_D = oCldM770.RitornaCURIGHE_D(strDittaCorrente, dtrT, dttOut)
		Catch ex As Exception
			' If the error is raised as an event instead of thrown, the function returns its
			' default value, False.
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me,, oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me,, oApp.InfoError)))
			End If
		End Try
	End Function

	Public Overridable Function RitornaAnnoIDElaborazione(ByVal lIDElab As Integer) As Integer
		Try
			RitornaAnnoIDElaborazione = oCldM770.RitornaAnnoIDElaborazione(Me.strDittaCorrente, lIDElab)
		Catch ex As Exception
			' On the event path the result is the Integer default, 0.
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me,, oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me,, oApp.InfoError)))
			End If
		End Try
	End Function

	Public Overridable Function InviaEmail(ByVal strOggetto As String, _
												ByVal strTesto As String, _
												ByRef strSendErrors As String) As Boolean
		Dim vsplit() As String

		Try
			' When both recipient strings are blank, nothing is sent and the method reports
			' success.
			If strDatiEmail1.Trim = "" And strDatiEmail2.Trim = "" Then
				InviaEmail = True
				Exit Function
			End If

			If bDatiZipFile Then
				' The field itself is changed, so "a.cur" becomes "a.cur|a.zip" and keeps that
				' value.
				strNomeFileCU = strNomeFileCU & "|" & strNomeFileCU.Replace(".cur", ".zip")
			End If
			vsplit = strNomeFileCU.Split("|"c)

			If strDatiEmail1.Trim <> "" Then
				' A failed send only raises an event with strSendErrors. It does not skip the
				' second send or change the True result.
				If Not oCleSend.InviaMail(strDittaCorrente, strDatiEmail1, "", "", strOggetto, vsplit, _
																False, strTesto, strSendErrors) Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129357501467157052, _
										strSendErrors)))
				End If
			End If

			If strDatiEmail2.Trim <> "" Then
				If Not oCleSend.InviaMail(strDittaCorrente, strDatiEmail2, "", "", strOggetto, vsplit, _
																False, strTesto, strSendErrors) Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129357501679125907, _
										strSendErrors)))
				End If
			End If

			InviaEmail = True
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me,, oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me,, oApp.InfoError)))
			End If
		End Try
	End Function

End Class
