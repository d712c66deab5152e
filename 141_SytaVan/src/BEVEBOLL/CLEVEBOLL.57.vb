' Defines an overridable hook on order rows, taking the new and old DataRow, that reports success
' and that derived classes can override.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLDTrace
Imports SytaVan.CLN_SQL
Imports SytaVan.CLE__CLI
Imports SytaVan.CLE_Bridge
Imports SytaVan.CLN__STR
Imports SytaVan.CLN_DATE

Partial Public Class CLEVEBOLL
	Inherits CLEMGDOCU

#Region "Funzioni/procedure per la gestione di nuovi campi personalizzati sulle righe ordine"
	''' <summary>
	''' Leaves both rows unchanged and returns True; if an exception reaches the Catch, GestErr
	''' handles it and the result keeps its default False.
	''' </summary>
	Public Overridable Function ScriviRigaOrd_Pers(ByRef dtrNew As DataRow, ByRef dtrOld As DataRow) As Boolean
		Try
			ScriviRigaOrd_Pers = True
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function
#End Region

End Class
