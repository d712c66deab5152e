' Forwards reads, saves, deletions and file generation for records keyed by year, month and a
' progressive number to the oCldGest data-access object, and always puts strDittaCorrente in front
' of the caller's arguments. Every method shares one error path. GestErrorCallThrow decides
' whether a failure is rethrown as an NTSException or only reported through ThrowRemoteEvent; in
' the second case a Boolean function ends without assigning a value and so returns False. Two of
' the three FileAggiorna overloads first offer the call to CheckInvokeCustomFunction and skip the
' data layer when it handles it. The shorter FileAggiorna and GeneraCBI forms fill their missing
' trailing arguments with defaults.
Imports System.Data.OleDb
Imports SytaVan.CLN__STD
Imports System.Data.Sql

Partial Public Class CLEF4GEST
    Inherits CLE__BASN

    ''' <summary>
    ''' Passes year, month and strTmp to the data layer together with strDittaCorrente. dttTabanaz
    ''' is ByRef, so the data layer can hand back a different DataTable instance, which the caller
    ''' then holds.
    ''' </summary>
    Public Overridable Function DatiPagcomp(nAnno As Integer, nMese As Integer, strTmp As String, ByRef dttTabanaz As DataTable) As Boolean
        Try
            ' Assigning through the function name sets the result only after the data call
            ' returns. If that call throws, DatiPagcomp keeps its default of False.
            DatiPagcomp = oCldGest.DatiPagcomp(strDittaCorrente, nAnno, nMese, strTmp, dttTabanaz)
        Catch ex As Exception
            ' When GestErrorCallThrow returns True, the text built by GestError is wrapped in an
            ' NTSException and rethrown, so the next line never runs and the caller must handle
            ' the exception.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ' Otherwise the error is raised as a remote event, with an empty first argument,
            ' instead of an exception. Execution then falls past End Try and the Boolean result is
            ' False.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function
    ''' <summary>
    ''' nAnnoTributo, nMeseTributo and lProgrTributo are outputs that the data layer fills for the
    ''' record identified by lProgr. Their values on entry are passed along as they are.
    ''' </summary>
    Public Overridable Function DatiTributo(lProgr As Integer, ByRef nAnnoTributo As Integer, ByRef nMeseTributo As Integer, ByRef lProgrTributo As Integer) As Boolean
        Try
            ' The Boolean from the data layer becomes the result. The three ByRef outputs reach
            ' the caller through the references, with whatever values the data layer wrote.
            DatiTributo = oCldGest.DatiTributo(strDittaCorrente, lProgr, nAnnoTributo, nMeseTributo, lProgrTributo)
        Catch ex As Exception
            ' Same rethrow rule as the other methods. When it applies, the caller gets an
            ' NTSException and no Boolean at all.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ' When the error is only reported, the function returns False, and the ByRef outputs
            ' must not be trusted.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Acts as a check before saving. True means the data layer found deleghe of year nAnno, with a
    ''' month before nMese, that are not printed as definitive. In that case the user has already
    ''' been told why the save with the 'Definitiva' flag cannot go ahead.
    ''' </summary>
    Public Overridable Function DeleghePrecedentiDefinitive(ByVal nAnno As Integer, ByVal nMese As Integer) As Boolean
        Try
            ' The data layer performs the lookup for the current strDittaCorrente. This method
            ' only turns its answer into a message and a result.
            Dim bEsiste As Boolean = oCldGest.DeleghePrecedentiDefinitive(strDittaCorrente, nAnno, nMese)
            If bEsiste Then
                ' The text goes through oApp.Tr with a fixed numeric key so it can be translated.
                ' nAnno and nMese are spliced in between pipe characters. For nMese = 5, the
                ' message speaks of deleghe of the same year with a month below 5.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128955772622816863, "Impossibile salvare la delega con flag 'Definitiva' impostato. " & vbCrLf & _
                                       "Esistono delle deleghe relative all'anno |" & nAnno.ToString() & _
                                       "| e con mese minore di |" & nMese.ToString() & "| non stampate in definitivo.")))
                ' True is returned only after the message event has been raised, so a caller only
                ' needs to stop on True and does not have to report anything again.
                Return True
            Else
                ' False means the data layer reported no earlier non-definitive deleghe for that
                ' year and month.
                Return False
            End If
        Catch ex As Exception
            ' A failure that is reported by event rather than rethrown also ends in False. That is
            ' the same result as when nothing blocks the save, so callers cannot tell the two
            ' apart from the return value.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ' The event carries the formatted error text. Control then leaves the method with the
            ' default False.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Shortest save form. It passes every argument unchanged to the data layer's FileAggiorna,
    ''' adding 0 in the nCodbanca position and an empty string in the strIOperatore position. It
    ''' calls oCldGest directly rather than the longer overloads, so CheckInvokeCustomFunction is
    ''' never consulted on this path.
    ''' </summary>
    Public Overridable Function FileAggiorna(ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lProgr As Integer, _
                                    ByVal strDatscad As String, ByVal strDatpag As String, ByVal dTotale As Decimal, _
                                    ByVal lAbi As Integer, ByVal lCab As Integer, ByVal strBanc1 As String, ByVal strBanc2 As String, _
                                    ByVal lAbibon As Integer, ByVal lCabbon As Integer, ByVal strCcbon As String, _
                                    ByVal strFirma As String, ByVal strImpnonsol As String, ByVal strErede As String, _
                                    ByVal strDefinitiva As String, ByVal lConto As Integer, _
                                    ByVal strCferede As String, ByVal strIderede As String, ByVal strEuff As String, _
                                    ByVal strEatto As String, ByVal strEtrib() As String, ByVal strErate() As String, _
                                    ByVal nEanno() As Integer, ByVal dEdeb() As Decimal, ByVal dEcred() As Decimal, ByVal lEProgr() As Integer, _
                                    ByVal strEnote() As String, ByVal strIsede() As String, ByVal strItrib() As String, ByVal strImatr() As String, _
                                    ByVal nIannoDA() As Integer, ByVal strIannoA() As String, ByVal dIdeb() As Decimal, ByVal dIcred() As Decimal, _
                                    ByVal lIProgr() As Integer, ByVal strInote() As String, _
                                    ByVal strRreg() As String, ByVal strRtrib() As String, ByVal strRrate() As String, ByVal nRanno() As Integer, _
                                    ByVal dRdeb() As Decimal, ByVal dRcred() As Decimal, ByVal lRProgr() As Integer, ByVal strRnote() As String, _
                                    ByVal strLente() As String, ByVal strLrav() As String, ByVal strLvar() As String, ByVal strLacc() As String, _
                                    ByVal strLsaldo() As String, ByVal nLimm() As Integer, ByVal strLtrib() As String, ByVal strLrate() As String, _
                                    ByVal nLanno() As Integer, ByVal dLdeb() As Decimal, ByVal dLcred() As Decimal, ByVal lLProgr() As Integer, _
                                    ByVal strLnote() As String, ByVal dLdetr As Decimal, _
                                    ByVal strNtrib() As String, ByVal strNsede() As String, ByVal strNnumpos() As String, ByVal strNcc() As String, _
                                    ByVal strNnum() As String, ByVal strNcaus() As String, ByVal dNdeb() As Decimal, ByVal dNcred() As Decimal, _
                                    ByVal lNProgr() As Integer, ByVal strNnote() As String, _
                                    ByVal strPente As String, ByVal strPsede() As String, ByVal strPtrib() As String, ByVal strPpos() As String, _
                                    ByVal nPannoDA() As Integer, ByVal nPannoA() As Integer, ByVal dPdeb() As Decimal, ByVal dPcred() As Decimal, _
                                    ByVal lPProgr() As Integer, ByVal strPnote() As String, ByVal strEwhere() As String) As Boolean
        Try
            ' The argument order must match the data-layer signature exactly. The groups of arrays
            ' with E, I, R, L, N and P in their names are passed by position, so swapping two
            ' arrays of the same type would still compile but would store data in the wrong
            ' fields.
            Return oCldGest.FileAggiorna(strDittaCorrente, nAnno, nMese, lProgr, strDatscad, strDatpag, dTotale, lAbi, lCab, _
                                         strBanc1, strBanc2, lAbibon, lCabbon, strCcbon, strFirma, strImpnonsol, _
                                         strErede, strDefinitiva, lConto, _
                                         strCferede, strIderede, strEuff, strEatto, _
                                         strEtrib, strErate, nEanno, dEdeb, dEcred, lEProgr, strEnote, strIsede, strItrib, strImatr, nIannoDA, strIannoA, dIdeb, dIcred, lIProgr, strInote, strRreg, strRtrib, strRrate, nRanno, dRdeb, dRcred, lRProgr, strRnote, strLente, strLrav, strLvar, strLacc, strLsaldo, nLimm, strLtrib, strLrate, nLanno, dLdeb, dLcred, lLProgr, strLnote, dLdetr, strNtrib, strNsede, strNnumpos, strNcc, strNnum, strNcaus, dNdeb, dNcred, lNProgr, strNnote, strPente, strPsede, strPtrib, strPpos, nPannoDA, nPannoA, dPdeb, dPcred, lPProgr, strPnote, strEwhere, 0, "")
        Catch ex As Exception
            ' An exception raised in the data layer during the save surfaces here. Whether it
            ' propagates depends only on GestErrorCallThrow.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ' In the reporting case the save result is False, the same value the data layer would
            ' return for an unsuccessful save.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function
    ''' <summary>
    ''' Middle form. It works like the full form but has no operator parameter; after the custom
    ''' hook, it calls the data layer with an empty strIOperatore.
    ''' </summary>
    Public Overridable Function FileAggiorna(ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lProgr As Integer, _
                                    ByVal strDatscad As String, ByVal strDatpag As String, ByVal dTotale As Decimal, _
                                    ByVal lAbi As Integer, ByVal lCab As Integer, ByVal strBanc1 As String, ByVal strBanc2 As String, _
                                    ByVal lAbibon As Integer, ByVal lCabbon As Integer, ByVal strCcbon As String, _
                                    ByVal strFirma As String, ByVal strImpnonsol As String, ByVal strErede As String, _
                                    ByVal strDefinitiva As String, ByVal lConto As Integer, _
                                    ByVal strCferede As String, ByVal strIderede As String, ByVal strEuff As String, _
                                    ByVal strEatto As String, ByVal strEtrib() As String, ByVal strErate() As String, _
                                    ByVal nEanno() As Integer, ByVal dEdeb() As Decimal, ByVal dEcred() As Decimal, ByVal lEProgr() As Integer, _
                                    ByVal strEnote() As String, ByVal strIsede() As String, ByVal strItrib() As String, ByVal strImatr() As String, _
                                    ByVal nIannoDA() As Integer, ByVal strIannoA() As String, ByVal dIdeb() As Decimal, ByVal dIcred() As Decimal, _
                                    ByVal lIProgr() As Integer, ByVal strInote() As String, _
                                    ByVal strRreg() As String, ByVal strRtrib() As String, ByVal strRrate() As String, ByVal nRanno() As Integer, _
                                    ByVal dRdeb() As Decimal, ByVal dRcred() As Decimal, ByVal lRProgr() As Integer, ByVal strRnote() As String, _
                                    ByVal strLente() As String, ByVal strLrav() As String, ByVal strLvar() As String, ByVal strLacc() As String, _
                                    ByVal strLsaldo() As String, ByVal nLimm() As Integer, ByVal strLtrib() As String, ByVal strLrate() As String, _
                                    ByVal nLanno() As Integer, ByVal dLdeb() As Decimal, ByVal dLcred() As Decimal, ByVal lLProgr() As Integer, _
                                    ByVal strLnote() As String, ByVal dLdetr As Decimal, _
                                    ByVal strNtrib() As String, ByVal strNsede() As String, ByVal strNnumpos() As String, ByVal strNcc() As String, _
                                    ByVal strNnum() As String, ByVal strNcaus() As String, ByVal dNdeb() As Decimal, ByVal dNcred() As Decimal, _
                                    ByVal lNProgr() As Integer, ByVal strNnote() As String, _
                                    ByVal strPente As String, ByVal strPsede() As String, ByVal strPtrib() As String, ByVal strPpos() As String, _
                                    ByVal nPannoDA() As Integer, ByVal nPannoA() As Integer, ByVal dPdeb() As Decimal, ByVal dPcred() As Decimal, _
                                    ByVal lPProgr() As Integer, ByVal strPnote() As String, ByVal strEwhere() As String, ByVal nCodbanca As Integer) As Boolean
        Try
            ' oOut stays Nothing unless a custom implementation stores its result in it.
            Dim oOut As Object = Nothing
            ' ParArray mirrors the method's parameters in order, with strDittaCorrente prepended,
            ' so a custom implementation receives the same values the data layer would. Adding or
            ' reordering a parameter requires the same change here, or the custom code will read
            ' the wrong positions.
            Dim ParArray As New ArrayList(New Object() {strDittaCorrente, nAnno, nMese, lProgr, strDatscad, strDatpag, dTotale, _
                                    lAbi, lCab, strBanc1, strBanc2, lAbibon, lCabbon, strCcbon, _
                                    strFirma, strImpnonsol, strErede, strDefinitiva, lConto, _
                                    strCferede, strIderede, strEuff, strEatto, strEtrib, strErate, _
                                    nEanno, dEdeb, dEcred, lEProgr, strEnote, _
                                    strIsede, strItrib, strImatr, nIannoDA, strIannoA, dIdeb, dIcred, _
                                    lIProgr, strInote, strRreg, strRtrib, strRrate, nRanno, dRdeb, dRcred, lRProgr, strRnote, _
                                    strLente, strLrav, strLvar, strLacc, strLsaldo, nLimm, strLtrib, strLrate, _
                                    nLanno, dLdeb, dLcred, lLProgr, strLnote, dLdetr, strNtrib, strNsede, strNnumpos, strNcc, strNnum, strNcaus, dNdeb, dNcred, lNProgr, strNnote, _
                                     strPente, strPsede, strPtrib, strPpos, nPannoDA, nPannoA, dPdeb, dPcred, lPProgr, strPnote, _
                                    strEwhere, nCodbanca})
            ' CheckInvokeCustomFunction is given the current method so it can look for a matching
            ' implementation on CustomClass. When it returns True, its outcome in oOut replaces
            ' the data-layer call entirely.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, ParArray, oOut) Then
                ' CBool converts the custom result. A value that cannot be converted to Boolean
                ' raises an exception, which the Catch below handles like any other failure.
                Return CBool(oOut)
            End If
            ' Reached only when no custom implementation handled the call. The empty last argument
            ' is the operator value that this overload does not take.
            Return oCldGest.FileAggiorna(strDittaCorrente, nAnno, nMese, lProgr, strDatscad, strDatpag, dTotale, _
                                                      lAbi, lCab, strBanc1, strBanc2, lAbibon, lCabbon, strCcbon, _
                                                      strFirma, strImpnonsol, strErede, strDefinitiva, lConto, _
                                                      strCferede, strIderede, strEuff, strEatto, _
                                                      strEtrib, strErate, nEanno, dEdeb, dEcred, lEProgr, strEnote, _
                                                      strIsede, strItrib, strImatr, nIannoDA, strIannoA, dIdeb, dIcred, _
                                                      lIProgr, strInote, strRreg, strRtrib, strRrate, nRanno, dRdeb, dRcred, lRProgr, strRnote, _
                                                      strLente, strLrav, strLvar, strLacc, strLsaldo, nLimm, strLtrib, strLrate, _
                                                      nLanno, dLdeb, dLcred, lLProgr, strLnote, dLdetr, strNtrib, strNsede, strNnumpos, strNcc, strNnum, strNcaus, dNdeb, dNcred, lNProgr, strNnote, _
                                                      strPente, strPsede, strPtrib, strPpos, nPannoDA, nPannoA, dPdeb, dPcred, lPProgr, strPnote, _
                                                      strEwhere, nCodbanca, "")
        Catch ex As Exception
            ' Failures from the custom hook, from the CBool conversion or from the data layer all
            ' arrive here and follow the same rethrow rule.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ' The reported error leaves the function returning False.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Full form, which carries strIOperatore through to both the custom hook and the data layer.
    ''' The middle overload is equivalent to calling this one with an empty operator.
    ''' </summary>
    Public Overridable Function FileAggiorna(ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lProgr As Integer, _
                                    ByVal strDatscad As String, ByVal strDatpag As String, ByVal dTotale As Decimal, _
                                    ByVal lAbi As Integer, ByVal lCab As Integer, ByVal strBanc1 As String, ByVal strBanc2 As String, _
                                    ByVal lAbibon As Integer, ByVal lCabbon As Integer, ByVal strCcbon As String, _
                                    ByVal strFirma As String, ByVal strImpnonsol As String, ByVal strErede As String, _
                                    ByVal strDefinitiva As String, ByVal lConto As Integer, _
                                    ByVal strCferede As String, ByVal strIderede As String, ByVal strEuff As String, _
                                    ByVal strEatto As String, ByVal strEtrib() As String, ByVal strErate() As String, _
                                    ByVal nEanno() As Integer, ByVal dEdeb() As Decimal, ByVal dEcred() As Decimal, ByVal lEProgr() As Integer, _
                                    ByVal strEnote() As String, ByVal strIsede() As String, ByVal strItrib() As String, ByVal strImatr() As String, _
                                    ByVal nIannoDA() As Integer, ByVal strIannoA() As String, ByVal dIdeb() As Decimal, ByVal dIcred() As Decimal, _
                                    ByVal lIProgr() As Integer, ByVal strInote() As String, _
                                    ByVal strRreg() As String, ByVal strRtrib() As String, ByVal strRrate() As String, ByVal nRanno() As Integer, _
                                    ByVal dRdeb() As Decimal, ByVal dRcred() As Decimal, ByVal lRProgr() As Integer, ByVal strRnote() As String, _
                                    ByVal strLente() As String, ByVal strLrav() As String, ByVal strLvar() As String, ByVal strLacc() As String, _
                                    ByVal strLsaldo() As String, ByVal nLimm() As Integer, ByVal strLtrib() As String, ByVal strLrate() As String, _
                                    ByVal nLanno() As Integer, ByVal dLdeb() As Decimal, ByVal dLcred() As Decimal, ByVal lLProgr() As Integer, _
                                    ByVal strLnote() As String, ByVal dLdetr As Decimal, _
                                    ByVal strNtrib() As String, ByVal strNsede() As String, ByVal strNnumpos() As String, ByVal strNcc() As String, _
                                    ByVal strNnum() As String, ByVal strNcaus() As String, ByVal dNdeb() As Decimal, ByVal dNcred() As Decimal, _
                                    ByVal lNProgr() As Integer, ByVal strNnote() As String, _
                                    ByVal strPente As String, ByVal strPsede() As String, ByVal strPtrib() As String, ByVal strPpos() As String, _
                                    ByVal nPannoDA() As Integer, ByVal nPannoA() As Integer, ByVal dPdeb() As Decimal, ByVal dPcred() As Decimal, _
                                    ByVal lPProgr() As Integer, ByVal strPnote() As String, ByVal strEwhere() As String, ByVal nCodbanca As Integer, ByVal strIOperatore As String) As Boolean

        Try
            ' oOut remains Nothing when no custom implementation runs; it is read only when the
            ' hook reports that it handled the call.
            Dim oOut As Object = Nothing
            ' Same layout as in the middle overload, with strIOperatore added as the last element.
            ' Custom code written for one overload therefore sees one more element in this one.
            Dim ParArray As New ArrayList(New Object() {strDittaCorrente, nAnno, nMese, lProgr, strDatscad, strDatpag, dTotale, _
                                    lAbi, lCab, strBanc1, strBanc2, lAbibon, lCabbon, strCcbon, _
                                    strFirma, strImpnonsol, strErede, strDefinitiva, lConto, _
                                    strCferede, strIderede, strEuff, strEatto, strEtrib, strErate, _
                                    nEanno, dEdeb, dEcred, lEProgr, strEnote, _
                                    strIsede, strItrib, strImatr, nIannoDA, strIannoA, dIdeb, dIcred, _
                                    lIProgr, strInote, strRreg, strRtrib, strRrate, nRanno, dRdeb, dRcred, lRProgr, strRnote, _
                                    strLente, strLrav, strLvar, strLacc, strLsaldo, nLimm, strLtrib, strLrate, _
                                    nLanno, dLdeb, dLcred, lLProgr, strLnote, dLdetr, strNtrib, strNsede, strNnumpos, strNcc, strNnum, strNcaus, dNdeb, dNcred, lNProgr, strNnote, _
                                     strPente, strPsede, strPtrib, strPpos, nPannoDA, nPannoA, dPdeb, dPcred, lPProgr, strPnote, _
                                    strEwhere, nCodbanca, strIOperatore})
            ' The current method handle is this overload's own, so the custom implementation is
            ' looked up for the signature that includes strIOperatore.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, ParArray, oOut) Then
                ' The custom outcome becomes the save result without touching oCldGest.
                Return CBool(oOut)
            End If
            ' Default path. Every value, including nCodbanca and strIOperatore, is handed to the
            ' data layer unchanged.
            Return oCldGest.FileAggiorna(strDittaCorrente, nAnno, nMese, lProgr, strDatscad, strDatpag, dTotale, _
                                                      lAbi, lCab, strBanc1, strBanc2, lAbibon, lCabbon, strCcbon, _
                                                      strFirma, strImpnonsol, strErede, strDefinitiva, lConto, _
                                                      strCferede, strIderede, strEuff, strEatto, _
                                                      strEtrib, strErate, nEanno, dEdeb, dEcred, lEProgr, strEnote, _
                                                      strIsede, strItrib, strImatr, nIannoDA, strIannoA, dIdeb, dIcred, _
                                                      lIProgr, strInote, strRreg, strRtrib, strRrate, nRanno, dRdeb, dRcred, lRProgr, strRnote, _
                                                      strLente, strLrav, strLvar, strLacc, strLsaldo, nLimm, strLtrib, strLrate, _
                                                      nLanno, dLdeb, dLcred, lLProgr, strLnote, dLdetr, strNtrib, strNsede, strNnumpos, strNcc, strNnum, strNcaus, dNdeb, dNcred, lNProgr, strNnote, _
                                                      strPente, strPsede, strPtrib, strPpos, nPannoDA, nPannoA, dPdeb, dPcred, lPProgr, strPnote, _
                                                      strEwhere, nCodbanca, strIOperatore)
        Catch ex As Exception
            ' Errors from the hook or the data layer are rethrown here when GestErrorCallThrow
            ' allows it.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ' Otherwise they are only reported, and the function returns False.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Loads one record by year, month and lNum into two tables. Both are ByRef, so the data layer
    ''' may replace the caller's DataTable objects rather than fill the existing ones.
    ''' </summary>
    Public Overridable Sub FileApri(ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer, ByRef dttTestf24 As DataTable, ByRef dttMovf24 As DataTable)
        Try
            ' Nothing is returned. A caller learns of a failure only through the rethrown
            ' exception or the remote event.
            oCldGest.FileApri(strDittaCorrente, nAnno, nMese, lNum, dttTestf24, dttMovf24)
        Catch ex As Exception
            ' When rethrown, the NTSException replaces the original exception, carrying
            ' GestError's formatted text.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ' When only reported, the Sub returns normally, so the caller continues with whatever
            ' tables it holds.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the record identified by nAnno, nMese and lProgr. bPerSalva and strIdDeleted are
    ''' passed through unchanged; how they change the delete is decided in the data layer.
    ''' </summary>
    Public Overridable Sub FileCancella(ByVal bPerSalva As Boolean, ByVal strIdDeleted As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lProgr As Integer)
        Try
            ' Like the other methods, it scopes the delete to the current strDittaCorrente; the
            ' caller cannot name another one.
            oCldGest.FileCancella(strDittaCorrente, bPerSalva, strIdDeleted, nAnno, nMese, lProgr)
        Catch ex As Exception
            ' A failed delete is rethrown when GestErrorCallThrow allows it.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ' Otherwise it is only reported, and the Sub ends normally with no signal in its
            ' return.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Convenience form that delegates to the GeneraCBI overload with one more trailing string,
    ''' passing an empty string for it. The strlb arguments are typed as String, so totals and
    ''' balances arrive as text, not as Decimal values.
    ''' </summary>
    Public Overridable Function GeneraCBI(ByVal strNomeFile As String, ByVal strDf24NomeFile As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer, ByVal strSia As String, ByVal lAbibon As Integer, ByVal lCabbon As Integer, ByVal strCcbon As String, ByVal strCCNonIntestato As String, ByVal strCin As String, ByVal bErede As Boolean, _
                                ByVal strlbEtotdeb As String, ByVal strlbEtotcred As String, ByVal strlbEsaldo As String, _
                                ByVal strlbItotdeb As String, ByVal strlbItotcred As String, ByVal strlbIsaldo As String, _
                                ByVal strlbRtotdeb As String, ByVal strlbRtotcred As String, ByVal strlbRsaldo As String, _
                                ByVal strlbLtotdeb As String, ByVal strlbLtotcred As String, ByVal strlbLsaldo As String, _
                                ByVal strlbNtotdeb As String, ByVal strlbNtotcred As String, ByVal strlbNsaldo As String, _
                                ByVal strlbPtotdeb As String, ByVal strlbPtotcred As String, ByVal strlbPsaldo As String, _
                                ByVal strlbTotale As String) As Boolean
        Try
            ' The call goes to the overload on Me, so if a derived class overrides that overload,
            ' the override is what runs here.
            Return GeneraCBI(strNomeFile, strDf24NomeFile, nAnno, nMese, lNum, strSia, lAbibon, lCabbon, strCcbon, strCCNonIntestato, strCin, bErede, _
                             strlbEtotdeb, strlbEtotcred, strlbEsaldo, _
                             strlbItotdeb, strlbItotcred, strlbIsaldo, _
                             strlbRtotdeb, strlbRtotcred, strlbRsaldo, _
                             strlbLtotdeb, strlbLtotcred, strlbLsaldo, _
                             strlbNtotdeb, strlbNtotcred, strlbNsaldo, _
                             strlbPtotdeb, strlbPtotcred, strlbPsaldo, _
                             strlbTotale, "")
        Catch ex As Exception
            ' Errors from the delegated overload can also surface here if that overload rethrows
            ' them. The same failure may then pass through GestError a second time.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ' In the reporting case GeneraCBI returns False, so callers see an unsuccessful
            ' generation.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

End Class
