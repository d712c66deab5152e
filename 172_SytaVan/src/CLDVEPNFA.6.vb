' Five overloads of CreaRegistrazione form a chain in which each shorter signature fills its
' missing trailing arguments with defaults and passes on to a longer one. Before delegating, each
' overload packs every argument into an ArrayList and offers the call to
' CheckInvokeCustomFunction, together with CustomClass and the reflected MethodInfo of that exact
' overload. When that call reports it handled the work, the overload copies the ByRef values back
' from the list and returns its result. Because each overload in the chain repeats this check, a
' custom class can take over at any signature level. Option Strict Off allows the
' Object-to-DataTable and Object-to-Boolean conversions used throughout.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports System
Imports SytaVan.CLN__STD


Partial Public Class CLDVEPNFA
    Inherits CLD__BASE

    ''' <summary>
    ''' Shortest overload, with 34 parameters. It either lets a custom implementation handle the
    ''' call or forwards to the 42-parameter overload with neutral values for the eight extra
    ''' arguments.
    ''' </summary>
    Public Overridable Function CreaRegistrazione(ByVal strDitta As String, _
                                             ByRef dttPN As DataTable, _
                                             ByRef dttMO As DataTable, _
                                             ByRef dttSC As DataTable, _
                                             ByRef dttCA As DataTable, _
                                             ByVal strDatreg As String, _
                                             ByRef dtrTm As DataRow, _
                                             ByVal strInt As String, _
                                             ByVal strDatregfOld As String, _
                                             ByVal lNumregfOld As Integer, _
                                             ByVal strDatreginOld As String, _
                                             ByVal lNumreginOld As Integer, _
                                             ByVal strDatregomOld As String, _
                                             ByVal lNumregomOld As Integer, _
                                             ByVal bGestStanziamenti As Boolean, _
                                             ByVal lContOld As Integer, _
                                             ByVal nAnnoOld As Integer, _
                                             ByVal strSerieOld As String, _
                                             ByVal lNumdocOld As Integer, _
                                             ByVal bStornaStanziamenti As Boolean, _
                                             ByVal lNumregStanziamenti As Integer, _
                                             ByVal nCauststanz As Integer, _
                                             ByVal strCausaleStornoStanz As String, _
                                             ByRef strErr As String, _
                                             ByVal nAnnoDoc As Integer, _
                                             ByVal strAlfdoc As String, _
                                             ByVal lNumdoc As Integer, _
                                             ByVal bAggProtP As Boolean, _
                                             ByVal strAlfdocP As String, _
                                             ByVal lNumdocP As Integer, _
                                             ByVal bAggProtP2 As Boolean, _
                                             ByVal strAlfdocP2 As String, _
                                             ByVal lNumdocP2 As Integer, _
                                             ByVal strTipoNumerazVendPerAcqIntra As String) As Boolean
        ' The Try also wraps the delegated call, so an exception raised anywhere further down the
        ' chain passes through this handler too.
        Try

      ' The list order must match the parameter order exactly, because the copy-back below reads
      ' fixed positions. Counting from zero, dttPN is at 1, dtrTm at 6 and strErr at 23. Inserting
      ' a value anywhere before those positions would shift every index that follows.
      Dim args As New ArrayList(New Object() _
      {strDitta, dttPN, dttMO, dttSC, dttCA, strDatreg, dtrTm, strInt, _
       strDatregfOld, lNumregfOld, strDatreginOld, lNumreginOld, strDatregomOld, _
       lNumregomOld, bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, _
       bStornaStanziamenti, lNumregStanziamenti, nCauststanz, strCausaleStornoStanz, strErr, _
       nAnnoDoc, strAlfdoc, lNumdoc, _
       bAggProtP, strAlfdocP, lNumdocP, bAggProtP2, strAlfdocP2, lNumdocP2, strTipoNumerazVendPerAcqIntra})
      ' Receives the custom implementation's result. It is only used when the check below returns
      ' True.
      Dim ret As Object = Nothing

      ' GetCurrentMethod identifies this 34-parameter overload, not the others, so a custom class
      ' can target this signature on its own. The args list is passed as an object, so the custom
      ' code can replace its elements, and those replacements are then visible here.
      If (CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, args, ret)) Then
        ' DataTable and DataRow elements are copied back so that any table or row the custom code
        ' put into the list reaches the caller's ByRef variables. Under Option Strict Off these
        ' Object-to-DataTable assignments convert at run time.
        dttPN = args(1)
        dttMO = args(2)
        dttSC = args(3)
        dttCA = args(4)
        ' Index 6 holds dtrTm. Index 5 is strDatreg, which is ByVal and is not copied back.
        dtrTm = args(6)
        ' NTSCStr converts the Object at index 23 to a String before assigning it to strErr, so an
        ' error message set by the custom code reaches the caller.
        strErr = NTSCStr(args(23))
        ' ret is an Object, and it is converted to Boolean on return. If the custom code left it
        ' Nothing, the late conversion yields False.
        Return ret
       End If

       ' Here the custom check declined, so the call is forwarded. The eight trailing values fill
       ' dttCa2=Nothing, bCa2=False, dttTmOrig=Nothing, bProfes=False, strFattRevCharge="N",
       ' dttScadRielab=Nothing, bGiroEffettiNoChisCli=False and lContoEff=0. That makes 34+8=42
       ' arguments, which selects the overload declared fourth in this class.
       Return Me.CreaRegistrazione(strDitta, dttPN, dttMO, dttSC, dttCA, strDatreg, dtrTm, strInt, strDatregfOld, lNumregfOld, strDatreginOld, lNumreginOld, strDatregomOld, lNumregomOld, bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, bStornaStanziamenti, lNumregStanziamenti, nCauststanz, strCausaleStornoStanz, strErr, nAnnoDoc, strAlfdoc, lNumdoc, bAggProtP, strAlfdocP, lNumdocP, bAggProtP2, strAlfdocP2, lNumdocP2, strTipoNumerazVendPerAcqIntra, Nothing, False, Nothing, False, "N", Nothing, False, 0)

        Catch Err As Exception
            ' GestError receives the exception, this instance and oApp.InfoError, and its result
            ' is rethrown as an NTSException. An NTSException already raised by a deeper overload
            ' in the chain comes through here as well.
            Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' The 36-parameter overload adds dttCa2 and bCa2 to the first signature. It follows the same
    ''' intercept-or-forward pattern, and its target is also the 42-parameter overload.
    ''' </summary>
    Public Overridable Function CreaRegistrazione(ByVal strDitta As String, _
                                             ByRef dttPN As DataTable, _
                                             ByRef dttMO As DataTable, _
                                             ByRef dttSC As DataTable, _
                                             ByRef dttCA As DataTable, _
                                             ByVal strDatreg As String, _
                                             ByRef dtrTm As DataRow, _
                                             ByVal strInt As String, _
                                             ByVal strDatregfOld As String, _
                                             ByVal lNumregfOld As Integer, _
                                             ByVal strDatreginOld As String, _
                                             ByVal lNumreginOld As Integer, _
                                             ByVal strDatregomOld As String, _
                                             ByVal lNumregomOld As Integer, _
                                             ByVal bGestStanziamenti As Boolean, _
                                             ByVal lContOld As Integer, _
                                             ByVal nAnnoOld As Integer, _
                                             ByVal strSerieOld As String, _
                                             ByVal lNumdocOld As Integer, _
                                             ByVal bStornaStanziamenti As Boolean, _
                                             ByVal lNumregStanziamenti As Integer, _
                                             ByVal nCauststanz As Integer, _
                                             ByVal strCausaleStornoStanz As String, _
                                             ByRef strErr As String, _
                                             ByVal nAnnoDoc As Integer, _
                                             ByVal strAlfdoc As String, _
                                             ByVal lNumdoc As Integer, _
                                             ByVal bAggProtP As Boolean, _
                                             ByVal strAlfdocP As String, _
                                             ByVal lNumdocP As Integer, _
                                             ByVal bAggProtP2 As Boolean, _
                                             ByVal strAlfdocP2 As String, _
                                             ByVal lNumdocP2 As Integer, _
                                             ByVal strTipoNumerazVendPerAcqIntra As String, _
                                             ByRef dttCa2 As DataTable, _
                                             ByVal bCa2 As Boolean) As Boolean
        Try

            ' The same 34 leading positions as the first overload, followed by dttCa2 at index 34
            ' and bCa2 at index 35.
            Dim args As New ArrayList(New Object() _
            {strDitta, dttPN, dttMO, dttSC, dttCA, strDatreg, dtrTm, strInt, _
             strDatregfOld, lNumregfOld, strDatreginOld, lNumreginOld, strDatregomOld, _
             lNumregomOld, bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, _
             bStornaStanziamenti, lNumregStanziamenti, nCauststanz, strCausaleStornoStanz, strErr, _
             nAnnoDoc, strAlfdoc, lNumdoc, _
             bAggProtP, strAlfdocP, lNumdocP, bAggProtP2, strAlfdocP2, lNumdocP2, strTipoNumerazVendPerAcqIntra, dttCa2, bCa2})
            Dim ret As Object = Nothing

            ' The reflected method here is the 36-parameter overload. A custom function registered
            ' for the shorter signature does not match it, and the reverse also holds.
            If (CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, args, ret)) Then
                dttPN = args(1)
                dttMO = args(2)
                dttSC = args(3)
                dttCA = args(4)
                dtrTm = args(6)
                strErr = NTSCStr(args(23))
                ' dttCa2 is the only extra ByRef argument in this signature, so it is the only
                ' extra element copied back. bCa2 at index 35 is ByVal and is ignored.
                dttCa2 = args(34)
                Return ret
            End If

      ' Six defaults complete the 42-argument call: dttTmOrig=Nothing, bProfes=False,
      ' strFattRevCharge="N", dttScadRielab=Nothing, bGiroEffettiNoChisCli=False and lContoEff=0.
      ' The caller's dttCa2 and bCa2 are passed through unchanged.
      Return CreaRegistrazione(strDitta, dttPN, dttMO, dttSC, dttCA, strDatreg, dtrTm, strInt, strDatregfOld, lNumregfOld, strDatreginOld, lNumreginOld, strDatregomOld, lNumregomOld, bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, bStornaStanziamenti, lNumregStanziamenti, nCauststanz, strCausaleStornoStanz, strErr, nAnnoDoc, strAlfdoc, lNumdoc, bAggProtP, strAlfdocP, lNumdocP, bAggProtP2, strAlfdocP2, lNumdocP2, strTipoNumerazVendPerAcqIntra, dttCa2, bCa2, Nothing, False, "N", Nothing, False, 0)

        Catch Err As Exception
            ' The same wrapping applies as in the other overloads, and it covers failures from the
            ' forwarded call too.
            Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' The 39-parameter overload adds dttTmOrig, bProfes and strFattRevCharge. A caller that uses
    ''' it picks its own value for strFattRevCharge instead of the "N" that the shorter overloads
    ''' supply.
    ''' </summary>
    Public Overridable Function CreaRegistrazione(ByVal strDitta As String, _
                                             ByRef dttPN As DataTable, _
                                             ByRef dttMO As DataTable, _
                                             ByRef dttSC As DataTable, _
                                             ByRef dttCA As DataTable, _
                                             ByVal strDatreg As String, _
                                             ByRef dtrTm As DataRow, _
                                             ByVal strInt As String, _
                                             ByVal strDatregfOld As String, _
                                             ByVal lNumregfOld As Integer, _
                                             ByVal strDatreginOld As String, _
                                             ByVal lNumreginOld As Integer, _
                                             ByVal strDatregomOld As String, _
                                             ByVal lNumregomOld As Integer, _
                                             ByVal bGestStanziamenti As Boolean, _
                                             ByVal lContOld As Integer, _
                                             ByVal nAnnoOld As Integer, _
                                             ByVal strSerieOld As String, _
                                             ByVal lNumdocOld As Integer, _
                                             ByVal bStornaStanziamenti As Boolean, _
                                             ByVal lNumregStanziamenti As Integer, _
                                             ByVal nCauststanz As Integer, _
                                             ByVal strCausaleStornoStanz As String, _
                                             ByRef strErr As String, _
                                             ByVal nAnnoDoc As Integer, _
                                             ByVal strAlfdoc As String, _
                                             ByVal lNumdoc As Integer, _
                                             ByVal bAggProtP As Boolean, _
                                             ByVal strAlfdocP As String, _
                                             ByVal lNumdocP As Integer, _
                                             ByVal bAggProtP2 As Boolean, _
                                             ByVal strAlfdocP2 As String, _
                                             ByVal lNumdocP2 As Integer, _
                                             ByVal strTipoNumerazVendPerAcqIntra As String, _
                                             ByRef dttCa2 As DataTable, _
                                             ByVal bCa2 As Boolean, _
                                             ByRef dttTmOrig As DataTable, _
                                             ByVal bProfes As Boolean, _
                                             ByVal strFattRevCharge As String) As Boolean
        Try

            ' The three new values sit at indexes 36, 37 and 38. Only dttTmOrig among them is
            ' ByRef.
            Dim args As New ArrayList(New Object() _
            {strDitta, dttPN, dttMO, dttSC, dttCA, strDatreg, dtrTm, strInt, _
             strDatregfOld, lNumregfOld, strDatreginOld, lNumreginOld, strDatregomOld, _
             lNumregomOld, bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, _
             bStornaStanziamenti, lNumregStanziamenti, nCauststanz, strCausaleStornoStanz, strErr, _
             nAnnoDoc, strAlfdoc, lNumdoc, _
             bAggProtP, strAlfdocP, lNumdocP, bAggProtP2, strAlfdocP2, lNumdocP2, strTipoNumerazVendPerAcqIntra, dttCa2, bCa2, dttTmOrig, bProfes, strFattRevCharge})
            Dim ret As Object = Nothing

            ' This is the interception point for callers of the 39-parameter signature. When it
            ' returns True, nothing below it in the chain runs.
            If (CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, args, ret)) Then
                dttPN = args(1)
                dttMO = args(2)
                dttSC = args(3)
                dttCA = args(4)
                dtrTm = args(6)
                strErr = NTSCStr(args(23))
                dttCa2 = args(34)
                ' dttTmOrig at index 36 is copied back. bProfes at 37 and strFattRevCharge at 38
                ' are passed ByVal, so any change the custom code makes to them is discarded.
                dttTmOrig = args(36)
                Return ret
            End If

      ' Three defaults fill the remaining slots, giving 39+3=42 arguments: dttScadRielab=Nothing,
      ' bGiroEffettiNoChisCli=False and lContoEff=0.
      Return CreaRegistrazione(strDitta, dttPN, dttMO, dttSC, dttCA, strDatreg, dtrTm, strInt, strDatregfOld, lNumregfOld, strDatreginOld, lNumreginOld, strDatregomOld, lNumregomOld, bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, bStornaStanziamenti, lNumregStanziamenti, nCauststanz, strCausaleStornoStanz, strErr, nAnnoDoc, strAlfdoc, lNumdoc, bAggProtP, strAlfdocP, lNumdocP, bAggProtP2, strAlfdocP2, lNumdocP2, strTipoNumerazVendPerAcqIntra, dttCa2, bCa2, dttTmOrig, bProfes, strFattRevCharge, Nothing, False, 0)

        Catch Err As Exception
            ' Exceptions are wrapped exactly as in the shorter overloads.
            Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' The 42-parameter overload is where the first three overloads converge. It adds
    ''' dttScadRielab, bGiroEffettiNoChisCli and lContoEff, and it forwards to the overload taking
    ''' 47 arguments.
    ''' </summary>
    Public Overridable Function CreaRegistrazione(ByVal strDitta As String, _
                                             ByRef dttPN As DataTable, _
                                             ByRef dttMO As DataTable, _
                                             ByRef dttSC As DataTable, _
                                             ByRef dttCA As DataTable, _
                                             ByVal strDatreg As String, _
                                             ByRef dtrTm As DataRow, _
                                             ByVal strInt As String, _
                                             ByVal strDatregfOld As String, _
                                             ByVal lNumregfOld As Integer, _
                                             ByVal strDatreginOld As String, _
                                             ByVal lNumreginOld As Integer, _
                                             ByVal strDatregomOld As String, _
                                             ByVal lNumregomOld As Integer, _
                                             ByVal bGestStanziamenti As Boolean, _
                                             ByVal lContOld As Integer, _
                                             ByVal nAnnoOld As Integer, _
                                             ByVal strSerieOld As String, _
                                             ByVal lNumdocOld As Integer, _
                                             ByVal bStornaStanziamenti As Boolean, _
                                             ByVal lNumregStanziamenti As Integer, _
                                             ByVal nCauststanz As Integer, _
                                             ByVal strCausaleStornoStanz As String, _
                                             ByRef strErr As String, _
                                             ByVal nAnnoDoc As Integer, _
                                             ByVal strAlfdoc As String, _
                                             ByVal lNumdoc As Integer, _
                                             ByVal bAggProtP As Boolean, _
                                             ByVal strAlfdocP As String, _
                                             ByVal lNumdocP As Integer, _
                                             ByVal bAggProtP2 As Boolean, _
                                             ByVal strAlfdocP2 As String, _
                                             ByVal lNumdocP2 As Integer, _
                                             ByVal strTipoNumerazVendPerAcqIntra As String, _
                                             ByRef dttCa2 As DataTable, _
                                             ByVal bCa2 As Boolean, _
                                             ByRef dttTmOrig As DataTable, _
                                             ByVal bProfes As Boolean, _
                                             ByVal strFattRevCharge As String, _
                                             ByRef dttScadRielab As DataTable, _
                                             ByVal bGiroEffettiNoChisCli As Boolean, _
                                             ByVal lContoEff As Integer) As Boolean
        Try

            ' dttScadRielab lands at index 39, bGiroEffettiNoChisCli at 40 and lContoEff at 41.
            Dim args As New ArrayList(New Object() _
            {strDitta, dttPN, dttMO, dttSC, dttCA, strDatreg, dtrTm, strInt, _
             strDatregfOld, lNumregfOld, strDatreginOld, lNumreginOld, strDatregomOld, _
             lNumregomOld, bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, _
             bStornaStanziamenti, lNumregStanziamenti, nCauststanz, strCausaleStornoStanz, strErr, _
             nAnnoDoc, strAlfdoc, lNumdoc, _
             bAggProtP, strAlfdocP, lNumdocP, bAggProtP2, strAlfdocP2, lNumdocP2, strTipoNumerazVendPerAcqIntra, dttCa2, bCa2, dttTmOrig, bProfes, strFattRevCharge, dttScadRielab, bGiroEffettiNoChisCli, lContoEff})
            Dim ret As Object = Nothing

            ' A call entering at any shorter overload also reaches this check after its own check
            ' declined. One request can therefore be offered to custom code up to twice with
            ' different MethodInfo values.
            If (CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, args, ret)) Then
                dttPN = args(1)
                dttMO = args(2)
                dttSC = args(3)
                dttCA = args(4)
                dtrTm = args(6)
                strErr = NTSCStr(args(23))
                dttCa2 = args(34)
                dttTmOrig = args(36)
                ' Only dttScadRielab is ByRef among the three new arguments, so it is the only one
                ' of them read back.
                dttScadRielab = args(39)
                Return ret
            End If

      ' Five trailing values are added here, making 42+5=47 arguments: False, False, Nothing, 0
      ' and False. The first two occupy the positions that the 44-parameter overload names bModDII
      ' and bCollegaMG_DI.
      Return CreaRegistrazione(strDitta, dttPN, dttMO, dttSC, dttCA, strDatreg, dtrTm, strInt, strDatregfOld, lNumregfOld, strDatreginOld, lNumreginOld, strDatregomOld, lNumregomOld, bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, bStornaStanziamenti, lNumregStanziamenti, nCauststanz, strCausaleStornoStanz, strErr, nAnnoDoc, strAlfdoc, lNumdoc, bAggProtP, strAlfdocP, lNumdocP, bAggProtP2, strAlfdocP2, lNumdocP2, strTipoNumerazVendPerAcqIntra, dttCa2, bCa2, dttTmOrig, bProfes, strFattRevCharge, dttScadRielab, bGiroEffettiNoChisCli, lContoEff, False, False, Nothing, 0, False)

        Catch Err As Exception
            ' Wraps failures from the 47-argument call as well as from the custom hook.
            Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
        End Try
    End Function


    ''' <summary>
    ''' The 44-parameter overload adds bModDII and bCollegaMG_DI to the 42-parameter signature.
    ''' Callers use it to set those two flags, which the 42-parameter overload always passes as
    ''' False.
    ''' </summary>
    Public Overridable Function CreaRegistrazione(ByVal strDitta As String, _
                                             ByRef dttPN As DataTable, _
                                             ByRef dttMO As DataTable, _
                                             ByRef dttSC As DataTable, _
                                             ByRef dttCA As DataTable, _
                                             ByVal strDatreg As String, _
                                             ByRef dtrTm As DataRow, _
                                             ByVal strInt As String, _
                                             ByVal strDatregfOld As String, _
                                             ByVal lNumregfOld As Integer, _
                                             ByVal strDatreginOld As String, _
                                             ByVal lNumreginOld As Integer, _
                                             ByVal strDatregomOld As String, _
                                             ByVal lNumregomOld As Integer, _
                                             ByVal bGestStanziamenti As Boolean, _
                                             ByVal lContOld As Integer, _
                                             ByVal nAnnoOld As Integer, _
                                             ByVal strSerieOld As String, _
                                             ByVal lNumdocOld As Integer, _
                                             ByVal bStornaStanziamenti As Boolean, _
                                             ByVal lNumregStanziamenti As Integer, _
                                             ByVal nCauststanz As Integer, _
                                             ByVal strCausaleStornoStanz As String, _
                                             ByRef strErr As String, _
                                             ByVal nAnnoDoc As Integer, _
                                             ByVal strAlfdoc As String, _
                                             ByVal lNumdoc As Integer, _
                                             ByVal bAggProtP As Boolean, _
                                             ByVal strAlfdocP As String, _
                                             ByVal lNumdocP As Integer, _
                                             ByVal bAggProtP2 As Boolean, _
                                             ByVal strAlfdocP2 As String, _
                                             ByVal lNumdocP2 As Integer, _
                                             ByVal strTipoNumerazVendPerAcqIntra As String, _
                                             ByRef dttCa2 As DataTable, _
                                             ByVal bCa2 As Boolean, _
                                             ByRef dttTmOrig As DataTable, _
                                             ByVal bProfes As Boolean, _
                                             ByVal strFattRevCharge As String, _
                                             ByRef dttScadRielab As DataTable, _
                                             ByVal bGiroEffettiNoChisCli As Boolean, _
                                             ByVal lContoEff As Integer, _
                                             ByVal bModDII As Boolean, _
                                             ByVal bCollegaMG_DI As Boolean) As Boolean
        Try

            ' The two new flags are at indexes 42 and 43. Both are ByVal, so the copy-back set
            ' stays the same as in the 42-parameter overload.
            Dim args As New ArrayList(New Object() _
            {strDitta, dttPN, dttMO, dttSC, dttCA, strDatreg, dtrTm, strInt, _
             strDatregfOld, lNumregfOld, strDatreginOld, lNumreginOld, strDatregomOld, _
             lNumregomOld, bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, _
             bStornaStanziamenti, lNumregStanziamenti, nCauststanz, strCausaleStornoStanz, strErr, _
             nAnnoDoc, strAlfdoc, lNumdoc, _
             bAggProtP, strAlfdocP, lNumdocP, bAggProtP2, strAlfdocP2, lNumdocP2, strTipoNumerazVendPerAcqIntra, dttCa2, bCa2, dttTmOrig, bProfes, strFattRevCharge, dttScadRielab, bGiroEffettiNoChisCli, lContoEff, bModDII, bCollegaMG_DI})
            Dim ret As Object = Nothing

            ' The reflected method identifies the 44-parameter overload. A hook matching it fires
            ' only for callers that use this signature directly, because no shorter overload here
            ' forwards to it.
            If (CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, args, ret)) Then
                dttPN = args(1)
                dttMO = args(2)
                dttSC = args(3)
                dttCA = args(4)
                dtrTm = args(6)
                strErr = NTSCStr(args(23))
                dttCa2 = args(34)
                dttTmOrig = args(36)
                ' The copy-back stops at index 39. bModDII and bCollegaMG_DI are not returned to
                ' the caller.
                dttScadRielab = args(39)
                Return ret
            End If

      ' The caller's bModDII and bCollegaMG_DI are forwarded, followed by Nothing, 0 and False.
      ' This reaches the same 47-argument overload that the 42-parameter overload calls, differing
      ' only in those two flags.
      Return CreaRegistrazione(strDitta, dttPN, dttMO, dttSC, dttCA, strDatreg, dtrTm, strInt, strDatregfOld, lNumregfOld, strDatreginOld, lNumreginOld, strDatregomOld, lNumregomOld, bGestStanziamenti, lContOld, nAnnoOld, strSerieOld, lNumdocOld, bStornaStanziamenti, lNumregStanziamenti, nCauststanz, strCausaleStornoStanz, strErr, nAnnoDoc, strAlfdoc, lNumdoc, bAggProtP, strAlfdocP, lNumdocP, bAggProtP2, strAlfdocP2, lNumdocP2, strTipoNumerazVendPerAcqIntra, dttCa2, bCa2, dttTmOrig, bProfes, strFattRevCharge, dttScadRielab, bGiroEffettiNoChisCli, lContoEff, bModDII, bCollegaMG_DI, Nothing, 0, False)

        Catch Err As Exception
            ' Wraps any failure in an NTSException through GestError, like every other overload in
            ' the chain.
            Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
        End Try
    End Function

End Class
