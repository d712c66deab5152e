' Saves a delivery document through three obsolete SalvaDocumento overloads that form a chain,
' each adding trailing parameters and forwarding to the next with fixed defaults. Before
' forwarding, each overload packs all of its arguments into an ArrayList and offers the call to
' CheckInvokeCustomFunction, keyed by the running method's MethodInfo. If that hook handles the
' call, the ByRef values are read back from the list and its return value is used. Otherwise the
' list is dropped and the chain continues. Errors in any overload go to GestErr and end in a False
' result.
Imports System.Drawing
Imports SytaVan.CLN__STD
Imports SytaVan.CLNF_STD
Imports SytaVan.CLNS_SQLClient
Imports SytaVan.CLNS_FuncSincro
Imports SytaVan.CLNT_STORICI
Imports SytaVan.CLN__CFG
Imports SytaVan.CLNT_NEXTMG
Imports SytaVan.COLLSELC
Imports SytaVan.CLNLN_LETTERE
Imports SytaVan.CLNUTIENV
Imports System.Runtime.InteropServices
Imports SytaVan.CLNSECUR

Partial Public Class CLDVEBOLL
	Inherits CLDMGDOCU

    ''' <summary>
    ''' Shortest overload, with 27 parameters. Only ds and strError are returned to the caller. It
    ''' forwards with False as the extra trailing argument, so the overload declared below receives
    ''' bDatiFiscaliCambiati as False.
    ''' </summary>
    <Obsolete()>
    Public Overridable Function SalvaDocumento(ByRef ds As System.Data.DataSet, _
                                    ByVal strState As String, _
                                    ByVal bModPM As Boolean, _
                                    ByVal bModTCO As Boolean, _
                                    ByVal bProgrCambiato As Boolean, _
                                    ByVal bNuovoDaImportExport As Boolean, _
                                    ByVal dtInizEser As Date, _
                                    ByVal bCarichiProdDaAvmg As Boolean, _
                                    ByVal bAggnumprot As Boolean, _
                                    ByRef strError As String, _
                                    ByVal bCa2 As Boolean, _
                                    ByVal bModSQ As Boolean, _
                                    ByVal bTerzista As Boolean, _
                                    ByVal strNetProDB As String, _
                                    ByVal bFlagRielabFattDiffSuVariazioneDDT As Boolean, _
                                    ByVal bModDII As Boolean, _
                                    ByVal bCollegaMG_DI As Boolean, _
                                    ByVal arQueryWorkFlow As System.Collections.ArrayList, _
                                    ByVal bModCS As Boolean, _
                                    ByVal oFirma As Image, _
                                    ByVal strDesFirma As String, _
                                    ByVal bClavMan As Boolean, _
                                    ByVal bNes As Boolean, _
                                    ByVal nMagNesting As Integer, _
                                    ByVal strProgrChiamante As String, _
                                    ByVal bDocEmesso As Boolean, _
                                    ByVal dtrNufeFT As DataRow) As Boolean
        '---------------------------------------------------------------------
        Dim f As Boolean

        ' Any exception, whether from the hook or from the forwarded call, is passed to GestErr
        ' and not rethrown. In that case f keeps the False it started with, unless the hook
        ' already assigned it.
        Try

            Dim ReturnValue As Object = Nothing
            ' The list's order must match the parameter order exactly, because ByRef results are
            ' read back by position. Counting from ds at 0, strError lands at index 9.
            Dim args As New System.Collections.ArrayList(New Object() {ds, strState, bModPM, bModTCO, bProgrCambiato, bNuovoDaImportExport, dtInizEser, bCarichiProdDaAvmg, bAggnumprot, strError, bCA2, bModSQ, bTerzista, strNetProDB, bFlagRielabFattDiffSuVariazioneDDT, bModDII, bCollegaMG_DI, arQueryWorkFlow, bModCS, oFirma, strDesFirma, bClavMan, bNes, nMagNesting, strProgrChiamante, bDocEmesso, dtrNufeFT})
            ' When the hook reports True, the custom implementation has replaced this method
            ' entirely and the standard chain below never runs.
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod(), args, ReturnValue) Then
                ds = CType(args(0), DataSet)
                ' Only the ByRef parameters are copied back. Changes the hook makes to any other
                ' list entry have no effect on the caller.
                strError = CType(args(9), String)
                f = CType(ReturnValue, Boolean)
                Return f
            End If
            ' The literal False is passed to a ByRef parameter. Visual Basic passes a temporary
            ' copy, so any value the callee writes to bDatiFiscaliCambiati is discarded here.
            f = SalvaDocumento(ds, strState, bModPM, bModTCO, bProgrCambiato, bNuovoDaImportExport, dtInizEser, bCarichiProdDaAvmg, bAggnumprot, strError, bCa2, bModSQ, bTerzista, strNetProDB, bFlagRielabFattDiffSuVariazioneDDT, bModDII, bCollegaMG_DI, arQueryWorkFlow, bModCS, oFirma, strDesFirma, bClavMan, bNes, nMagNesting, strProgrChiamante, bDocEmesso, dtrNufeFT, False)

        Catch EX As Exception
            'Personalizzare la gestione errore.
            GestErr(Ex, Me, "")

        End Try

        ' The result is either the forwarded call's result, or False after an exception raised
        ' before f was assigned.
        Return f

    End Function

    ''' <summary>
    ''' Adds bDatiFiscaliCambiati as a ByRef output. It returns both that flag and the ds and
    ''' strError values to its own caller.
    ''' </summary>
    <Obsolete()>
    Public Overridable Function SalvaDocumento(ByRef ds As System.Data.DataSet, _
                                    ByVal strState As String, _
                                    ByVal bModPM As Boolean, _
                                    ByVal bModTCO As Boolean, _
                                    ByVal bProgrCambiato As Boolean, _
                                    ByVal bNuovoDaImportExport As Boolean, _
                                    ByVal dtInizEser As Date, _
                                    ByVal bCarichiProdDaAvmg As Boolean, _
                                    ByVal bAggnumprot As Boolean, _
                                    ByRef strError As String, _
                                    ByVal bCa2 As Boolean, _
                                    ByVal bModSQ As Boolean, _
                                    ByVal bTerzista As Boolean, _
                                    ByVal strNetProDB As String, _
                                    ByVal bFlagRielabFattDiffSuVariazioneDDT As Boolean, _
                                    ByVal bModDII As Boolean, _
                                    ByVal bCollegaMG_DI As Boolean, _
                                    ByVal arQueryWorkFlow As System.Collections.ArrayList, _
                                    ByVal bModCS As Boolean, _
                                    ByVal oFirma As Image, _
                                    ByVal strDesFirma As String, _
                                    ByVal bClavMan As Boolean, _
                                    ByVal bNes As Boolean, _
                                    ByVal nMagNesting As Integer, _
                                    ByVal strProgrChiamante As String, _
                                    ByVal bDocEmesso As Boolean, _
                                    ByVal dtrNufeFT As DataRow, _
                                    ByRef bDatiFiscaliCambiati As Boolean) As Boolean
        '---------------------------------------------------------------------
        Dim f As Boolean

        Try

            Dim ReturnValue As Object = Nothing
            Dim args As New System.Collections.ArrayList(New Object() {ds, strState, bModPM, bModTCO, bProgrCambiato, bNuovoDaImportExport, dtInizEser, bCarichiProdDaAvmg, bAggnumprot, strError, bCA2, bModSQ, bTerzista, strNetProDB, bFlagRielabFattDiffSuVariazioneDDT, bModDII, bCollegaMG_DI, arQueryWorkFlow, bModCS, oFirma, strDesFirma, bClavMan, bNes, nMagNesting, strProgrChiamante, bDocEmesso, dtrNufeFT, bDatiFiscaliCambiati})
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod(), args, ReturnValue) Then
                ds = CType(args(0), DataSet)
                strError = CType(args(9), String)
                ' bDatiFiscaliCambiati is the 28th list entry, at index 27, directly after
                ' dtrNufeFT at 26. Inserting a parameter before it would shift this index.
                bDatiFiscaliCambiati = CType(args(27), Boolean)
                f = CType(ReturnValue, Boolean)
                Return f
            End If
            ' Forwards to the 32-parameter overload with the Intrastat inputs set to False, 0, ""
            ' and 0. The real bDatiFiscaliCambiati variable is passed ByRef, so the callee's value
            ' reaches this overload's caller.
            f = SalvaDocumento(ds, strState, bModPM, bModTCO, bProgrCambiato, bNuovoDaImportExport, dtInizEser, bCarichiProdDaAvmg, bAggnumprot, strError, bCA2, bModSQ, bTerzista, strNetProDB, bFlagRielabFattDiffSuVariazioneDDT, bModDII, bCollegaMG_DI, arQueryWorkFlow, bModCS, oFirma, strDesFirma, bClavMan, bNes, nMagNesting, strProgrChiamante, bDocEmesso, dtrNufeFT, bDatiFiscaliCambiati, False, 0, "", 0)

        Catch EX As Exception
            'Personalizzare la gestione errore.
            GestErr(Ex, Me, "")

        End Try

        Return f

    End Function

    ''' <summary>
    ''' Adds four Intrastat inputs: bIntrastat, nIntraEstraiAncheOmaggi, strIntra_CodiciIva and
    ''' nIntra_UsaContoFatt. They are by value, so the ByRef outputs are still only ds, strError and
    ''' bDatiFiscaliCambiati.
    ''' </summary>
    <Obsolete()>
    Public Overridable Function SalvaDocumento(ByRef ds As System.Data.DataSet, _
                                    ByVal strState As String, _
                                    ByVal bModPM As Boolean, _
                                    ByVal bModTCO As Boolean, _
                                    ByVal bProgrCambiato As Boolean, _
                                    ByVal bNuovoDaImportExport As Boolean, _
                                    ByVal dtInizEser As Date, _
                                    ByVal bCarichiProdDaAvmg As Boolean, _
                                    ByVal bAggnumprot As Boolean, _
                                    ByRef strError As String, _
                                    ByVal bCa2 As Boolean, _
                                    ByVal bModSQ As Boolean, _
                                    ByVal bTerzista As Boolean, _
                                    ByVal strNetProDB As String, _
                                    ByVal bFlagRielabFattDiffSuVariazioneDDT As Boolean, _
                                    ByVal bModDII As Boolean, _
                                    ByVal bCollegaMG_DI As Boolean, _
                                    ByVal arQueryWorkFlow As System.Collections.ArrayList, _
                                    ByVal bModCS As Boolean, _
                                    ByVal oFirma As Image, _
                                    ByVal strDesFirma As String, _
                                    ByVal bClavMan As Boolean, _
                                    ByVal bNes As Boolean, _
                                    ByVal nMagNesting As Integer, _
                                    ByVal strProgrChiamante As String, _
                                    ByVal bDocEmesso As Boolean, _
                                    ByVal dtrNufeFT As DataRow, _
                                    ByRef bDatiFiscaliCambiati As Boolean, _
                                    ByVal bIntrastat As Boolean, _
                                    ByVal nIntraEstraiAncheOmaggi As Integer, _
                                    ByVal strIntra_CodiciIva As String, _
                                    ByVal nIntra_UsaContoFatt As Integer) As Boolean
        '---------------------------------------------------------------------
        Dim f As Boolean

        Try

            Dim ReturnValue As Object = Nothing
            ' The four Intrastat values are appended after bDatiFiscaliCambiati, at indexes 28 to
            ' 31. Because they come last, indexes 0, 9 and 27 read back below are unchanged.
            Dim args As New System.Collections.ArrayList(New Object() {ds, strState, bModPM, bModTCO, bProgrCambiato, bNuovoDaImportExport, dtInizEser, bCarichiProdDaAvmg, bAggnumprot, strError, bCA2, bModSQ, bTerzista, strNetProDB, bFlagRielabFattDiffSuVariazioneDDT, bModDII, bCollegaMG_DI, arQueryWorkFlow, bModCS, oFirma, strDesFirma, bClavMan, bNes, nMagNesting, strProgrChiamante, bDocEmesso, dtrNufeFT, bDatiFiscaliCambiati, bIntrastat, nIntraEstraiAncheOmaggi, strIntra_CodiciIva, nIntra_UsaContoFatt})
            If CheckInvokeCustomFunction(Me.CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod(), args, ReturnValue) Then
                ds = CType(args(0), DataSet)
                strError = CType(args(9), String)
                bDatiFiscaliCambiati = CType(args(27), Boolean)
                f = CType(ReturnValue, Boolean)
                Return f
            End If
            ' Forwards all 32 arguments plus a trailing False to the next overload in the chain.
            ' ds, strError and bDatiFiscaliCambiati are passed ByRef, so that overload's results
            ' flow back to this one's caller.
            f = SalvaDocumento(ds, strState, bModPM, bModTCO, bProgrCambiato, bNuovoDaImportExport, dtInizEser, bCarichiProdDaAvmg, bAggnumprot, strError, bCA2, bModSQ, bTerzista, strNetProDB, bFlagRielabFattDiffSuVariazioneDDT, bModDII, bCollegaMG_DI, arQueryWorkFlow, bModCS, oFirma, strDesFirma, bClavMan, bNes, nMagNesting, strProgrChiamante, bDocEmesso, dtrNufeFT, bDatiFiscaliCambiati, bIntrastat, nIntraEstraiAncheOmaggi, strIntra_CodiciIva, nIntra_UsaContoFatt, False)

        Catch EX As Exception
            'Personalizzare la gestione errore.
            GestErr(Ex, Me, "")

        End Try

        ' Returns the hook's or the forwarded call's result, or False when GestErr handled an
        ' exception before f was set.
        Return f

    End Function

End Class
