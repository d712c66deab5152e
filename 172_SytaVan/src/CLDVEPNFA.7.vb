' Lets a custom implementation take over registration creation before the standard path runs. All
' arguments are packed into one positional list and handed to CheckInvokeCustomFunction with the
' current method's metadata. If that call reports a custom handler ran, every by-reference table,
' row, error string and dataset is read back from the list, and the custom Boolean result is
' returned. Otherwise the call goes to the CreaRegistrazione overload with one extra trailing
' Boolean.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

Partial Public Class CLDVEPNFA
	Inherits CLD__BASE
	
	Public Overridable Function CreaRegistrazione(ByVal strDitta As String, ByRef dttPN As DataTable, ByRef dttMO As DataTable, ByRef dttSC As DataTable, ByRef dttCA As DataTable, ByVal strDatreg As String, ByRef dtrTm As DataRow, ByVal strInt As String, ByVal strDatregfOld As String, ByVal lNumregfOld As Integer, ByVal strDatreginOld As String, ByVal lNumreginOld As Integer, ByVal strDatregomOld As String, ByVal lNumregomOld As Integer, ByVal bGestStanziamenti As Boolean, ByVal lContOld As Integer, ByVal nAnnoOld As Integer, ByVal strSerieOld As String, ByVal lNumdocOld As Integer, ByVal bStornaStanziamenti As Boolean, ByVal lNumregStanziamenti As Integer, ByVal nCauststanz As Integer, ByVal strCausaleStornoStanz As String, ByRef strErr As String, ByVal nAnnoDoc As Integer, ByVal strAlfdoc As String, ByVal lNumdoc As Integer, ByVal bAggProtP As Boolean, ByVal strAlfdocP As String, ByVal lNumdocP As Integer, ByVal bAggProtP2 As Boolean, ByVal strAlfdocP2 As String, ByVal lNumdocP2 As Integer, ByVal strTipoNumerazVendPerAcqIntra As String, ByRef dttCa2 As DataTable, ByVal bCa2 As Boolean, ByRef dttTmOrig As DataTable, ByVal bProfes As Boolean, ByVal strFattRevCharge As String, ByRef dttScadRielab As DataTable, ByVal bGiroEffettiNoChisCli As Boolean, ByVal lContoEff As Integer, ByVal bModDII As Boolean, ByVal bCollegaMG_DI As Boolean, ByRef dsCove As DataSet, ByVal nAggControp As Integer) As Boolean
		Try
			Dim oUserParam As Object = Nothing
			' The list order must match the parameter order exactly, because the read-back below
			' uses fixed indexes, for example strErr at 23 and dsCove at 44; adding or moving a
			' parameter shifts every later index.
			Dim oCustomParams As New ArrayList(New Object() {strDitta, dttPN, dttMO, dttSC, dttCA, strDatreg, dtrTm, strInt, strDatregfOld, lNumregfOld, strDatreginOld, lNumreginOld, strDatregomOld, lNumregomOld, bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, bStornaStanziamenti, lNumregStanziamenti, nCauststanz, strCausaleStornoStanz, strErr, nAnnoDoc, strAlfdoc, lNumdoc, bAggProtP, strAlfdocP, lNumdocP, bAggProtP2, strAlfdocP2, lNumdocP2, strTipoNumerazVendPerAcqIntra, dttCa2, bCa2, dttTmOrig, bProfes, strFattRevCharge, dttScadRielab, bGiroEffettiNoChisCli, lContoEff, bModDII, bCollegaMG_DI, dsCove, nAggControp})
			If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, oCustomParams, oUserParam) Then
				' Only ByRef arguments are copied back; changes a handler makes to ByVal entries
				' in the list are dropped.
				dttPN = CType(oCustomParams(1), DataTable)
				dttMO = CType(oCustomParams(2), DataTable)
				dttSC = CType(oCustomParams(3), DataTable)
				dttCA = CType(oCustomParams(4), DataTable)
				dtrTm = CType(oCustomParams(6), DataRow)
				strErr = NTSCStr(oCustomParams(23))
				dttCa2 = CType(oCustomParams(34), DataTable)
				dttTmOrig = CType(oCustomParams(36), DataTable)
				dttScadRielab = CType(oCustomParams(39), DataTable)
				dsCove = CType(oCustomParams(44), DataSet)
				' The handler's result comes back through oUserParam, so a Nothing value becomes
				' False through CBool.
				Return CBool(oUserParam)
			End If
			
			' Reached only when no custom handler ran; passes False as the extra final argument to
			' the longer overload.
			Return CreaRegistrazione(strDitta, dttPN, dttMO, dttSC, dttCA, strDatreg, dtrTm, strInt, strDatregfOld, lNumregfOld, strDatreginOld, lNumreginOld, strDatregomOld, lNumregomOld, bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, bStornaStanziamenti, lNumregStanziamenti, nCauststanz, strCausaleStornoStanz, strErr, nAnnoDoc, strAlfdoc, lNumdoc, bAggProtP, strAlfdocP, lNumdocP, bAggProtP2, strAlfdocP2, lNumdocP2, strTipoNumerazVendPerAcqIntra, dttCa2, bCa2, dttTmOrig, bProfes, strFattRevCharge, dttScadRielab, bGiroEffettiNoChisCli, lContoEff, bModDII, bCollegaMG_DI, dsCove, nAggControp, False)
		Catch ex As Exception
			' Any exception, from the handler or the overload, is passed to GestError and rethrown
			' as an NTSException.
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
		End Try
	End Function
	
End Class
