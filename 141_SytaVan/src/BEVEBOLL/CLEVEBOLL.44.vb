' Provides an overridable note-row hook for CLEVEBOLL that simply returns True, so derived classes
' can add their own handling.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Public Class CLEVEBOLL
	Inherits CLEMGDOCU

	'******************************************************
	''' <summary>
	''' Gestione Note del documento
	''' </summary>
	Overridable Public Function ScriviRigaNota_Pers(ByRef dtrNew As DataRow, ByRef dtrOld As DataRow) As Boolean
		Try

			Return True

		Catch ex As Exception
			' After an exception is handed to GestErr, the function ends without a Return and so
			' gives its default False.
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Function

End Class
