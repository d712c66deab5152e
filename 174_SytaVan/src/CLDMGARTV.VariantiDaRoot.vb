Option Strict Off
Option Explicit On

Imports System.Data.Common

Partial Public Class CLDMGARTV

	''' <summary>
	''' The columns of artico that a variant takes from its parent when the parent is saved: the
	''' structure of artico less the columns that make each variant itself (company, code, root,
	''' variant codes, descriptions, the modified mark). Used as the dttDest of GetQueryUpdate, so
	''' only these columns are written.
	''' </summary>
	Public Overridable Function GetColonneSpecificheArticolo(ByRef dttOut As DataTable) As Boolean
		Dim strPropri() As String = {"codditt", "ar_codart", "ar_codroot", "ar_codvar1", "ar_codvar2", "ar_codvar3", _
		                             "ar_descr", "ar_desint", "ar_tipoopz"}
		Try
			GetTableStructure("ARTICO", True, dttOut)
			For Each strCol As String In strPropri
				If dttOut.Columns.Contains(strCol) Then dttOut.Columns.Remove(strCol)
			Next
			Return True
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
		End Try
	End Function

	''' <summary>
	''' Called for each variant article written from its root (strCodart), in the transaction of
	''' dbConn, with the data set of the root: the point where the variant's classes, technical
	''' features and stores, and the data of other applications, are brought in line with the
	''' root. The standard program keeps no such data apart from artico; a custom class answers
	''' through CustomAggiornaArticoliDaArticoloRoot.
	''' </summary>
	Public Overridable Function AggiornaArticoliDaArticoloRoot(ByVal strCodart As String, ByVal ds As DataSet, ByVal dbConn As DbConnection) As Boolean
		Try
			Dim objRet As Object = Nothing
			Dim listOfParamValues As New ArrayList(New Object() {strCodart, ds, dbConn})
			If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), listOfParamValues, objRet) Then
				Return CBool(objRet)
			End If
			Return True
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
		End Try
	End Function

End Class
