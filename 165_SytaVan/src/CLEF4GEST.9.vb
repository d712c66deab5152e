' These members wrap calls into oCldGest and pass along the current company, strDittaCorrente, and
' in one case the bNew flag. They turn the results into booleans, strings or numbers for the
' caller, and ByRef parameters carry looked-up data back. Every method catches any exception and
' passes it to GestError, then either rethrows it as an NTSException or raises it through
' ThrowRemoteEvent, depending on GestErrorCallThrow. On the non-throwing path the function falls
' through and returns its type default (False, 0 or Nothing), except TogliSeparatoreDecimale,
' which presets "". The validation methods accept a zero or empty code and report an unknown code
' with a translated message before returning False.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STD.Automazione

Partial Public Class CLEF4GEST
    Inherits CLE__BASN
    Public Overridable Function RegistrazioneOk(ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer) As Boolean
        Try
            ' The result comes straight from oCldGest for the company, the bNew flag and the year,
            ' month and number, so the caller sees only that layer's answer or False after a
            ' swallowed error.
            Return oCldGest.RegistrazioneOk(strDittaCorrente, bNew, nAnno, nMese, lNum)
        Catch ex As Exception
            ' Error handling repeated in every method: rethrow when GestErrorCallThrow is set,
            ' otherwise raise the formatted error as a remote event and let the function return
            ' its default.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    Public Overridable Function ProgressivoGiaEsistente(ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer) As Boolean
        Try
            ' Existing records skip the check and get False, so only a new record can be reported
            ' as clashing.
            If bNew = False Then ProgressivoGiaEsistente = False : Exit Function
            If oCldGest.ProgressivoGiaEsistente(strDittaCorrente, nAnno, nMese, lNum) = True Then
                ' The message says the progressive will be raised by one, but this method changes
                ' nothing; it only returns True so the caller can act on it.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128955758668662620, "Per l'anno/mese impostato il progressivo è già stato utilizzato. Verrà incrementato di una unità.")))
                ProgressivoGiaEsistente = True : Exit Function
            End If
            ProgressivoGiaEsistente = False
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    Public Overridable Function RitornaCreditoCompensabile(ByVal nAnno As Integer, ByVal nMese As Integer, ByVal nNum As Integer, ByRef dCrivacomp As Decimal, ByRef dCrivanew As Decimal, ByRef dUsiva As Decimal, ByRef dUsf24 As Decimal, ByRef dCredEstromis As Decimal) As Boolean
        Try
            ' All five amounts are filled ByRef by oCldGest, so True means only that the call did
            ' not throw, not that any credit exists.
            oCldGest.RitornaCreditoCompensabile(strDittaCorrente, nAnno, nMese, nNum, dCrivacomp, dCrivanew, dUsiva, dUsf24, dCredEstromis)
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    Public Overridable Function RitornaDatiComune(ByVal strCodcomu As String, ByRef strDenom As String, ByRef strProv As String, ByRef strCap As String) As Boolean
        Try
            Return oCldGest.RitornaDatiComune(strCodcomu, strDenom, strProv, strCap)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    Public Overridable Function RitornaProgressivo(ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer, ByVal strCodtrib As String, ByRef strProgrOld As String) As Boolean
        Try
            ' strProgrOld is filled ByRef for the given tax code and period; True again means only
            ' that no exception occurred.
            Call oCldGest.RitornaProgressivo(strDittaCorrente, nAnno, nMese, lNum, strCodtrib, strProgrOld)
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    Public Overridable Function TogliSeparatoreDecimale(ByVal strValoreInInput As String) As String
        ' This "" is what comes back if an exception is swallowed below.
        TogliSeparatoreDecimale = ""
        Try
            ' A value that NTSCDec reads as zero is returned as given, so strings such as "0,00"
            ' keep their decimals.
            If NTSCDec(strValoreInInput) = 0 Then TogliSeparatoreDecimale = strValoreInInput : Exit Function
            If InStr(1, strValoreInInput, strSeparatoreDecimale, CompareMethod.Binary) = 0 Then TogliSeparatoreDecimale = strValoreInInput : Exit Function
            ' The string is cut at the first separator without rounding; with
            ' strSeparatoreDecimale set to "," the input "12,75" gives InStr 3, and Mid takes 2
            ' characters, "12".
            TogliSeparatoreDecimale = Mid(strValoreInInput, 1, InStr(1, strValoreInInput, strSeparatoreDecimale, CompareMethod.Binary) - 1)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    Public Overridable Function TrovaProgr(ByVal nAnno As Integer, ByVal nMese As Integer) As Integer
        Try
            ' The caller gets 0 if the lookup fails and the error is not rethrown.
            Return oCldGest.TrovaProgr(strDittaCorrente, nAnno, nMese)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    Public Overridable Function edAbi_Validated(ByVal lAbi As Integer, ByRef strBanc As String) As Boolean
        Try
            ' An ABI of zero means no bank: the description is cleared and the value accepted
            ' without a lookup.
            If lAbi = 0 Then
                strBanc = "" : Return True
            ElseIf oCldGest.CheckAbi(lAbi, strBanc) = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128941065803905085, "Codice Abi |'" & CStr(lAbi) & "'| inesistente.")))
                Return False
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    Public Overridable Function edCab_Validated(ByVal lAbi As Integer, ByVal lCab As Integer, ByRef strBanc As String) As Boolean
        Try
            ' A zero CAB is accepted and clears the description; otherwise CheckCab is given the
            ' ABI too, so the CAB is checked as part of that pair.
            If lCab = 0 Then
                strBanc = "" : Return True
            ElseIf oCldGest.CheckCab(lAbi, lCab, strBanc) = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128941072992995735, "Codice CAb |'" & CStr(lCab) & "'| inesistente.")))
                Return False
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    Public Overridable Function edCodtrib_Validated(ByVal strCod As String) As Boolean
        Try
            ' An empty tax code is accepted without a lookup; otherwise it must exist in TABTRIB
            ' for the current company.
            If strCod = "" Then Return True
            If oCldGest.ValCodiceDb(strCod, strDittaCorrente, "TABTRIB", "S") = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128940448465937660, "Codice Tributo |'" & strCod & "'| inesistente")))
                Return False
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
    Public Overridable Function edConto_Validated(ByVal lConto As Integer, ByRef strDescr As String, ByRef lAbi As Integer, ByRef lCab As Integer, ByRef strBanc1 As String, ByRef strBanc2 As String) As Boolean
        Try
            ' The description starts as strCaption, so a zero account leaves the caption in place,
            ' while lAbi, lCab and the two bank strings keep whatever the caller passed in.
            strDescr = strCaption
            If lConto = 0 Then
                Return True
            ElseIf oCldGest.CheckConto(strDittaCorrente, lConto, strDescr, lAbi, lCab, strBanc1, strBanc2) = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128941087644020900, "Codice Conto |'" & CStr(lConto) & "'| inesistente.")))
                ' The caption is restored after a failed lookup so the caller never sees a partial
                ' description that CheckConto may have written through the ByRef argument.
                strDescr = strCaption
                Return False
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function
End Class
