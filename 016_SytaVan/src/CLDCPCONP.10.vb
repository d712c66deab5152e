' Loads a fixed set of named variables into a Microsoft Script Control engine so that script code
' run afterwards can read them. Each variable becomes one assignment statement that is added as
' code to the engine. The statement is built as a quoted string literal, a bare Boolean keyword,
' or a number, depending on which of the three helpers is used. nMsScriptControl selects the
' target: 1 routes through MsScriptCP_AddCode and 2 through MsScriptCP2_AddCode.
' RiempiVariabiliPredefinite first assigns the article, pricing and instance values, then reads a
' row by lCasid to decide the case-related variables.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports BDLBMENU.CLMENU
Imports System.Data.Odbc
Imports MSScriptControl

Partial Public Class CLDCPCONP
    Inherits CLD__BASE

    '*******************************************
    Public Overridable Sub RiempiVariabiliPredefinite(ByVal nMsScriptControl As Integer, ByRef oMsScriptCp As MSScriptControl.ScriptControl, ByVal lInstidTTCompcax As Integer, ByVal strDitta As String, ByVal strCodart As String, ByVal strCombin As String, ByVal bSpeciale As Boolean, _
                                                    ByVal nGruppo As Integer, ByVal nSottoGruppo As Integer, ByVal strDesart As String, ByVal strUnmis As String, _
                                                        ByVal nUltfase As Integer, ByVal dtDataValListini As Date, ByVal lConto As Integer, _
                                                            ByVal nListino As Integer, ByVal nValuta As Integer, ByVal dQuant As Decimal, _
                                                                ByVal lCasid As Integer, ByVal strSelez As String, ByVal dMisura As Decimal, ByVal strDescompcas As String, ByVal dPrezzo As Decimal, _
                                                                    ByVal strCodconfPadre As String, ByVal strIstanza As String, ByVal strComponente As String, _
                                                                        ByVal nLingua As Integer, ByVal strDesartL As String, ByVal dCoeff As Decimal, ByVal dCoeffUM As Decimal, _
                                                                            ByVal strNewCodart As String, ByVal dTempoAttr As Decimal, ByVal dTempoEsec As Decimal)
        ' Filled by LeggiTTCompcaxCasid below; only its first row is ever read.
        Dim oDT As New DataTable

        ' Any exception from a helper or from the lookup is caught here and rethrown as an
        ' NTSException built through GestError, so callers see a single exception type.
        Try
            '******************
            ScriptAssegnaVariabile(nMsScriptControl, "Z_CODART", strCodart, oMsScriptCp)
            ScriptAssegnaVariabile(nMsScriptControl, "Z_COMBIN", strCombin, oMsScriptCp)
            ' The flag is passed as the string "S" or "N", so the script gets a quoted text value
            ' here, unlike Z_SELCAS, which is assigned as a real Boolean.
            ScriptAssegnaVariabile(nMsScriptControl, "Z_SPECIALE", NTSCStr(IIf(bSpeciale, "S", "N")), oMsScriptCp)
            ' Integer inputs go through the Decimal helper; they widen without loss and are
            ' written as unquoted numbers via CDblSQL.
            ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_GRUPPO", nGruppo, oMsScriptCp)
            ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_SOTTOGRUPPO", nSottoGruppo, oMsScriptCp)
            ScriptAssegnaVariabile(nMsScriptControl, "Z_DESART", strDesart, oMsScriptCp)
            ScriptAssegnaVariabile(nMsScriptControl, "Z_UNMIS", strUnmis, oMsScriptCp)
            ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_FASE", nUltfase, oMsScriptCp)
            ' The date is turned into text by NTSCStr and passed as a string literal, so the
            ' script sees whatever text form NTSCStr produces rather than a script date value.
            ScriptAssegnaVariabile(nMsScriptControl, "Z_DATAVALLISTINO", NTSCStr(dtDataValListini), oMsScriptCp)
            ' The account number lConto is exposed to scripts under the name Z_CLIENTE.
            ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_CLIENTE", lConto, oMsScriptCp)
            ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_LISTINO", nListino, oMsScriptCp)
            ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_VALUTA", nValuta, oMsScriptCp)
            ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_QUANT", dQuant, oMsScriptCp)
            ScriptAssegnaVariabile(nMsScriptControl, "Z_NEUTROPAD", strCodconfPadre, oMsScriptCp)
            ScriptAssegnaVariabile(nMsScriptControl, "Z_ISTANZA", strIstanza, oMsScriptCp)
            ScriptAssegnaVariabile(nMsScriptControl, "Z_COMPONENTE", strComponente, oMsScriptCp)
            ' The same instance id is also the first key of the lookup performed below when lCasid
            ' is positive.
            ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_INSTIDTTCOMPCAX", lInstidTTCompcax, oMsScriptCp)
            ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_COEFFICIENTE", dCoeff, oMsScriptCp)
            ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_COEFFICIENTE_UM", dCoeffUM, oMsScriptCp)

            ScriptAssegnaVariabile(nMsScriptControl, "Z_NEWCODART", strNewCodart, oMsScriptCp)

            ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_TEMPOATTR", dTempoAttr, oMsScriptCp)
            ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_TEMPOESEC", dTempoEsec, oMsScriptCp)

            ' Z_LINGUA and Z_DESARTL are assigned in every call, whether or not the case lookup
            ' below runs.
            ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_LINGUA", nLingua, oMsScriptCp)
            ScriptAssegnaVariabile(nMsScriptControl, "Z_DESARTL", strDesartL, oMsScriptCp)
            '******************
            If lCasid > 0 Then
                ' When the lookup reports failure, the sub returns at once and none of the
                ' case-related variables (Z_CODCAS, Z_SELCAS, Z_MISURA, Z_TESTO, Z_PREZZO,
                ' Z_DESCAS, Z_DESRIDCAS) are assigned by this call.
                If LeggiTTCompcaxCasid(lInstidTTCompcax, strDitta, lCasid, oDT) = False Then Exit Sub
                ' A lookup that succeeds but returns no rows falls to the default branch, which
                ' assigns empty or zero values.
                If oDT.Rows.Count <> 0 Then
                    ' The caller's selection, measure, text and price are passed on only when the
                    ' first row carries a non-empty case code; a row with an empty code is treated
                    ' like no row at all.
                    If NTSCStr(oDT.Rows(0).Item("cca_codcas")) <> "" Then
                        ScriptAssegnaVariabile(nMsScriptControl, "Z_CODCAS", NTSCStr(oDT.Rows(0).Item("cca_codcas")), oMsScriptCp)

                        ' The comparison is exact, so only an uppercase "S" gives True; "s", "" or
                        ' any other text gives False.
                        ScriptAssegnaVariabileBoolean(nMsScriptControl, "Z_SELCAS", IIf(strSelez = "S", True, False), oMsScriptCp)
                        ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_MISURA", dMisura, oMsScriptCp)
                        ScriptAssegnaVariabile(nMsScriptControl, "Z_TESTO", strDescompcas, oMsScriptCp)
                        ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_PREZZO", dPrezzo, oMsScriptCp)
                        ScriptAssegnaVariabile(nMsScriptControl, "Z_CODCAS", NTSCStr(oDT.Rows(0).Item("cca_codcas")), oMsScriptCp)
                        ' Description fields come from the looked-up row, while measure, text and
                        ' price come from the parameters.
                        ScriptAssegnaVariabile(nMsScriptControl, "Z_DESCAS", NTSCStr(oDT.Rows(0).Item("cca_descase")), oMsScriptCp)
                        ScriptAssegnaVariabile(nMsScriptControl, "Z_DESRIDCAS", NTSCStr(oDT.Rows(0).Item("cca_desridot")), oMsScriptCp)
                    Else
                        ' Defaults used by all three fallback branches: empty strings, False and
                        ' zero, so every case variable always exists for the script once the
                        ' lookup has not failed.
                        ScriptAssegnaVariabile(nMsScriptControl, "Z_CODCAS", "", oMsScriptCp)
                        ScriptAssegnaVariabileBoolean(nMsScriptControl, "Z_SELCAS", False, oMsScriptCp)
                        ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_MISURA", 0, oMsScriptCp)
                        ScriptAssegnaVariabile(nMsScriptControl, "Z_TESTO", "", oMsScriptCp)
                        ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_PREZZO", 0, oMsScriptCp)
                        ScriptAssegnaVariabile(nMsScriptControl, "Z_DESCAS", "", oMsScriptCp)
                        ScriptAssegnaVariabile(nMsScriptControl, "Z_DESRIDCAS", "", oMsScriptCp)
                    End If
                Else
                    ' No row was found for the given lCasid.
                    ScriptAssegnaVariabile(nMsScriptControl, "Z_CODCAS", "", oMsScriptCp)
                    ScriptAssegnaVariabileBoolean(nMsScriptControl, "Z_SELCAS", False, oMsScriptCp)
                    ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_MISURA", 0, oMsScriptCp)
                    ScriptAssegnaVariabile(nMsScriptControl, "Z_TESTO", "", oMsScriptCp)
                    ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_PREZZO", 0, oMsScriptCp)
                    ScriptAssegnaVariabile(nMsScriptControl, "Z_DESCAS", "", oMsScriptCp)
                    ScriptAssegnaVariabile(nMsScriptControl, "Z_DESRIDCAS", "", oMsScriptCp)
                End If
            Else
                ' An lCasid of zero or below means there is no case to look up, so the defaults
                ' are assigned without querying.
                ScriptAssegnaVariabile(nMsScriptControl, "Z_CODCAS", "", oMsScriptCp)
                ScriptAssegnaVariabileBoolean(nMsScriptControl, "Z_SELCAS", False, oMsScriptCp)
                ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_MISURA", 0, oMsScriptCp)
                ScriptAssegnaVariabile(nMsScriptControl, "Z_TESTO", "", oMsScriptCp)
                ScriptAssegnaVariabileDouble(nMsScriptControl, "Z_PREZZO", 0, oMsScriptCp)
                ScriptAssegnaVariabile(nMsScriptControl, "Z_DESCAS", "", oMsScriptCp)
                ScriptAssegnaVariabile(nMsScriptControl, "Z_DESRIDCAS", "", oMsScriptCp)
            End If
        Catch ex As Exception
            Dim oCall As Object = Me
            ' oCall passes this instance to GestError as the calling object.
            Throw New NTSException(GestError(ex, oCall, "", oApp.InfoError, "", False))
        End Try
    End Sub

    '*****************************************************************************************
    Public Overridable Function ScriptAssegnaVariabile(ByVal nMsScriptControl As Integer, ByVal strVariabile As String, ByVal strValore As String, ByRef oMsScriptCp As MSScriptControl.ScriptControl) As Boolean
        ' Builds a statement of the form name = "value" and adds it to the engine chosen by
        ' nMsScriptControl.
        Try

            ' Aggiunta funzione di assegnazione variabile con costante stringa in codice script
            Select Case nMsScriptControl
                Case 1
                    ' Embedded double quotes are doubled so the value stays a single string
                    ' literal; for example, the value 5"x yields Z_TESTO = "5""x". The error text
                    ' shows the raw value, not the escaped one.
                    MsScriptCP_AddCode(strVariabile + " = """ + Replace(strValore, """", """""") + """", "Errore assegnando il valore '" + strValore + "' alla variabile di scripting '" + strVariabile + "'", oMsScriptCp)
                ' Same statement, but sent to the second engine through MsScriptCP2_AddCode.
                Case 2
                    MsScriptCP2_AddCode(strVariabile + " = """ + Replace(strValore, """", """""") + """", "Errore assegnando il valore '" + strValore + "' alla variabile di scripting '" + strVariabile + "'", oMsScriptCp)
            End Select

            ' Reached for any nMsScriptControl, including values other than 1 or 2, which add no
            ' code; failures throw instead of returning False.
            Return True

        Catch ex As Exception
            Dim oCall As Object = Me
            Throw New NTSException(GestError(ex, oCall, "", oApp.InfoError, "", False))
        End Try
    End Function

    '*****************************************************************************************
    Public Overridable Function ScriptAssegnaVariabileBoolean(ByVal nMsScriptControl As Integer, ByVal strVariabile As String, ByVal bValore As Boolean, ByRef oMsScriptCp As MSScriptControl.ScriptControl) As Boolean
        Dim strBoolean As String
        Try

            ' The literal keywords True and False are written without quotes, so the script
            ' variable holds a Boolean rather than text.
            If bValore = True Then
                strBoolean = "True"
            Else
                strBoolean = "False"
            End If
            Select Case nMsScriptControl
                Case 1
                    ' The statement uses strBoolean, while the error message uses CStr(bValore)
                    ' only for display.
                    MsScriptCP_AddCode(strVariabile + " = " + strBoolean, "Errore assegnando il valore '" + CStr(bValore) + "' alla variabile di scripting '" + strVariabile + "'", oMsScriptCp)
                Case 2
                    MsScriptCP2_AddCode(strVariabile + " = " + strBoolean, "Errore assegnando il valore '" + CStr(bValore) + "' alla variabile di scripting '" + strVariabile + "'", oMsScriptCp)
            End Select


            ' As with the string helper, an nMsScriptControl other than 1 or 2 does nothing and
            ' still returns True.
            Return True

        Catch ex As Exception
            Dim oCall As Object = Me
            Throw New NTSException(GestError(ex, oCall, "", oApp.InfoError, "", False))
        End Try
    End Function

    '*****************************************************************************************
    Public Overridable Function ScriptAssegnaVariabileDouble(ByVal nMsScriptControl As Integer, ByVal strVariabile As String, ByVal dValore As Decimal, ByRef oMsScriptCp As MSScriptControl.ScriptControl) As Boolean
        ' The value is appended unquoted, so the script variable holds a number. Its text comes
        ' from CDblSQL, while the error message uses CStr.
        Try
            Select Case nMsScriptControl
                Case 1
                    MsScriptCP_AddCode(strVariabile + " = " + CDblSQL(dValore), "Errore assegnando il valore '" + CStr(dValore) + "' alla variabile di scripting '" + strVariabile + "'", oMsScriptCp)
                Case 2
                    ' Same numeric assignment, directed to the second engine through
                    ' MsScriptCP2_AddCode.
                    MsScriptCP2_AddCode(strVariabile + " = " + CDblSQL(dValore), "Errore assegnando il valore '" + CStr(dValore) + "' alla variabile di scripting '" + strVariabile + "'", oMsScriptCp)
            End Select

            ' Returns True after the assignment; any error raised while adding the code is
            ' converted by the handler below instead of producing False.
            Return True

        Catch ex As Exception
            Dim oCall As Object = Me
            Throw New NTSException(GestError(ex, oCall, "", oApp.InfoError, "", False))
        End Try
    End Function

End Class
