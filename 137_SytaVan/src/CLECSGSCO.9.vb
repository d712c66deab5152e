' Handles column changes on contract renewal rows and checks those rows before a save.
' RinnoviAfterColUpdate runs after a column changes: it consumes one-shot skip markers kept in
' strPrevCelValue, sets bRinnoviHasChanges, raises a GRIAGG remote event and hands off by
' reflection to a per-column method, if one exists. The RinnoviBeforeColUpdate_ handlers can
' reject or normalise a proposed value, fill the matching xx_ description column, or copy or total
' fee amounts from the NNMOVCTRA rows in dsShared. RinnoviTestPreSalva checks the added and
' modified NNRINNOVI rows in dsRinnoviShared against the contract header, which is row 0 of
' NNCONTRAS in dsShared. Every method sends exceptions through GestError, then either throws them
' or raises them as remote events, as GestErrorCallThrow decides.
Option Strict Off
Option Explicit On

Imports System.Web.Services.Protocols
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__DB
Imports SytaVan.CLE__CLN
Imports SytaVan.CLN__STR
Imports SytaVan.NTSCalc
Imports System.Reflection

Partial Public Class CLECSGSCO
    Inherits CLE__BASE

    ' *** DICHIARAZIONE OBJECTS ***
    ' ***                      ***

    Public Overridable Sub RinnoviAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            '***
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If
            '***
            bRinnoviHasChanges = True
            ' The payload is the table name and the column name joined by '§', for example
            ' "NNRINNOVI§nnr_codpaga".
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            e.Row.EndEdit()
            '***
            e.Row.EndEdit()
            '***
            Dim strFuncName As String = "RinnoviAfterColUpdate_" & e.Column.ColumnName.ToLower
            Dim oMyMI As MethodInfo = Me.GetType.GetMethod(strFuncName)
            If Not oMyMI Is Nothing Then
                oMyMI.Invoke(Me, New Object() {sender, e})
            End If
            '***
        Catch ex As Exception
            ' GestErrorCallThrow picks the error path: throw an NTSException to the caller, or
            ' report through a remote event and carry on.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A zero payment code counts as "no payment": the value is stored as 0 and the description is
    ''' cleared. Any other code must exist in TABPAGA for the current company. ValCodiceDb returns
    ''' its description in strTmpCodice, and the code then copies it into xx_codpaga.
    ''' </summary>
    Public Overridable Sub RinnoviBeforeColUpdate_nnr_codpaga(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strTmpCodice As String = ""
        Try
            '***
            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row.Item("xx_codpaga") = ""
                Exit Sub
            End If
            '***
            If Not oCldGsco.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABPAGA", "N", strTmpCodice) Then
                ' While the column is still changing, the row item still holds the old value, so
                ' putting it back into ProposedValue cancels the edit.
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129434470773702569, "Codice pagamento inesistente")))
                Exit Sub
            End If
            '***
            e.Row.Item("xx_codpaga") = strTmpCodice
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the payment code, but the lookup is against TABCAGE and the description goes
    ''' to xx_codcage. Zero clears the description, and an unknown agent keeps the old value.
    ''' </summary>
    Public Overridable Sub RinnoviBeforeColUpdate_nnr_codcage(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strTmpCodice As String = ""
        Try
            '***
            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row.Item("xx_codcage") = ""
                Exit Sub
            End If
            '***
            If Not oCldGsco.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCAGE", "N", strTmpCodice) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129434471352724303, "Agente inesistente")))
                Exit Sub
            End If
            '***
            e.Row.Item("xx_codcage") = strTmpCodice
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub


    ''' <summary>
    ''' The second agent is checked against the same TABCAGE table as the first. Only the target
    ''' column xx_codcage2 and the message differ.
    ''' </summary>
    Public Overridable Sub RinnoviBeforeColUpdate_nnr_codcage2(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strTmpCodice As String = ""
        Try
            '***
            If NTSCInt(e.ProposedValue) = 0 Then
                e.ProposedValue = 0
                e.Row.Item("xx_codcage2") = ""
                Exit Sub
            End If
            '***
            If Not oCldGsco.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCAGE", "N", strTmpCodice) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129434471922059219, "Agente2 inesistente")))
                Exit Sub
            End If
            '***
            e.Row.Item("xx_codcage2") = strTmpCodice
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The fee amount is copied only when the new fee is nonzero and the outgoing fee is still
    ''' zero, so an outgoing fee that is already set is never overwritten. For example, entering 150
    ''' with nnr_canoneac at 0 sets it to 150; with nnr_canoneac at 120, it stays 120.
    ''' </summary>
    Public Overridable Sub RinnoviBeforeColUpdate_nnr_canonean(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            '***
            'copia l'importo del canone in entrata nel canone in uscita
            '***
            If NTSCDec(e.ProposedValue.ToString) <> 0 And NTSCDec(e.Row("nnr_canoneac")) = 0 Then
                e.Row("nnr_canoneac") = e.ProposedValue.ToString
            End If
            '***
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub


    Public Overridable Sub RinnoviBeforeColUpdate_nnr_tpdetcan(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim i As Integer
        Dim decImpcont As Decimal = 0
        Dim decImp As Decimal = 0
        Try
            ' Any value other than "S" means the amounts come from the detail rows, so they are
            ' recomputed here. With "S" the amounts stay as typed, and RinnoviTestPreSalva later
            ' requires both to be nonzero.
            If e.ProposedValue.ToString <> "S" Then
                '***
                'totalizza gli importi
                '***
                For i = 0 To dsShared.Tables("NNMOVCTRA").Rows.Count - 1
                    ' Only NNMOVCTRA rows that belong to the current renewal, nIdRin, are summed.
                    ' For example, two rows with canonean/canone of 100/90 and 50/45 give 150 and
                    ' 135. With no matching rows, both totals are zero.
                    If NTSCInt(dsShared.Tables("NNMOVCTRA").Rows(i).Item("nnr_rinnid")) = nIdRin Then
                        decImpcont += NTSCDec(dsShared.Tables("NNMOVCTRA").Rows(i).Item("nnr_canonean"))
                        decImp += NTSCDec(dsShared.Tables("NNMOVCTRA").Rows(i).Item("nnr_canone"))
                    End If
                Next
                '***
                e.Row("nnr_canonean") = decImpcont
                e.Row("nnr_canoneac") = decImp
                '***
            End If
            '***
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The result stays False unless every checked row passes, so each Exit Function below reports
    ''' failure. Some failures also write a corrected value into the row, so the user can see it and
    ''' save again.
    ''' </summary>
    Public Overridable Function RinnoviTestPreSalva() As Boolean
        '*** 
        Dim i As Integer = 0
        Dim dtTabnntc As New DataTable
        Dim aRows() As DataRow = Nothing
        Dim nPercorr As Integer
        Dim strMsg As String
        Dim strPercorr As String
        Dim strRicorr As String
        Dim nNumgioatt As Integer
        '***
        Try
            '***
            'NNRINNOVI
            '***
            aRows = dsRinnoviShared.Tables("NNRINNOVI").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            '***
            For i = 0 To aRows.Length - 1
                '***
                'codice pagamento
                '***
                If NTSCInt(aRows(i).Item("nnr_codpaga")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129434507907547506, "Indicare un codice pagamento valido.")))
                    Return False
                End If
                '***
                'tipo determinazione canoni
                'Il canone si determina per periodo quando CAMPO = S
                '***
                If NTSCStr(aRows(i).Item("nnr_tpdetcan")) = "S" Then
                    '***
                    'Indicare sempre il canone in uscita
                    '***
                    If NTSCDec(aRows(i).Item("nnr_canonean")) = 0 Or NTSCDec(aRows(i).Item("nnr_canoneac")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130475740282302201, "Indicare l'importo Contratto e l'importo da fatturare.")))
                        Return False
                    End If
                    '***
                End If
                '***
                '*** solo se contratto per rate
                '***
                If NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_fatratei")) = "S" Then
                    '***
                    'il periodo corrente deve coincidere con il periodo impostato nella data scadenza attuale
                    '***
                    nNumgioatt = Year(NTSCDate(aRows(i).Item("nnr_datascad")))
                    strPercorr = NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_durata"))
                    '***
                    If strPercorr = "A" Then
                        nPercorr = 1
                    ElseIf strPercorr = "S" Then
                        nPercorr = NTSCInt(IIf(Month(NTSCDate(aRows(i).Item("nnr_datascad"))) <= 6, 1, 2))
                    ElseIf strPercorr = "Q" Then
                        Select Case Month(NTSCDate(aRows(i).Item("nnr_datascad")))
                            Case Is <= 4
                                nPercorr = 1
                            Case Is <= 8
                                nPercorr = 2
                            Case Else
                                nPercorr = 3
                        End Select
                    ElseIf strPercorr = "T" Then
                        Select Case Month(NTSCDate(aRows(i).Item("nnr_datascad")))
                            Case Is <= 3
                                nPercorr = 1
                            Case Is <= 6
                                nPercorr = 2
                            Case Is <= 9
                                nPercorr = 3
                            Case Else
                                nPercorr = 4
                        End Select
                    ElseIf strPercorr = "B" Then
                        Select Case Month(NTSCDate(aRows(i).Item("nnr_datascad")))
                            Case Is <= 2
                                nPercorr = 1
                            Case Is <= 4
                                nPercorr = 2
                            Case Is <= 6
                                nPercorr = 3
                            Case Is <= 8
                                nPercorr = 4
                            Case Is <= 10
                                nPercorr = 5
                            Case Else
                                nPercorr = 6
                        End Select
                    ElseIf strPercorr = "M" Then
                        nPercorr = Month(NTSCDate(aRows(i).Item("nnr_datascad")))
                    End If
                    '***
                    If NTSCInt(aRows(i).Item("nnr_percorr")) <> nPercorr Then
                        strMsg = "Attenzione!" & vbCrLf & "Il periodo corrente non rientra nel periodo indicato in 'Data scadenza attuale."
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129434510815177301, strMsg)))
                        aRows(i).Item("nnr_percorr") = nPercorr
                        Exit Function
                    End If
                    '***
                    'Anno corrente
                    '***
                    If NTSCInt(aRows(i).Item("nnr_annocorr")) <> nNumgioatt Then
                        strMsg = "Attenzione!" & vbCrLf & "L'anno corrente non rientra nel periodo indicato in 'Data scadenza attuale."
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129434510946397901, strMsg)))
                        aRows(i).Item("nnr_annocorr") = Year(NTSCDate(aRows(i).Item("nnr_datascad")))
                        Exit Function
                    End If
                    '***
                End If
                '***
                strRicorr = NTSCStr(aRows(i).Item("nnr_periodfc"))
                If strRicorr = "U" Then
                    strPercorr = "S"
                ElseIf strRicorr = "R" Then
                    strPercorr = "Q"
                Else
                    strPercorr = NTSCStr(aRows(i).Item("nnr_periodfc"))
                End If
                '***
                If strPercorr <> "X" Then
                    '***
                    'Periodo fatturazione deve essere contenuto nell'anno
                    '***
                    nNumgioatt = 364
                    If System.DateTime.IsLeapYear(NTSCDate(aRows(i).Item("nnr_datadec")).Year) Then
                        If NTSCDate(aRows(i).Item("nnr_datadec")).Month = 1 Or NTSCDate(aRows(i).Item("nnr_datadec")).Month = 2 Then
                            nNumgioatt = 365
                        End If
                    End If
                    If System.DateTime.IsLeapYear(NTSCDate(aRows(i).Item("nnr_datascad")).Year) Then
                        If NTSCDate(aRows(i).Item("nnr_datascad")).Month = 1 Or NTSCDate(aRows(i).Item("nnr_datascad")).Month >= 3 Or (NTSCDate(aRows(i).Item("nnr_datascad")).Month = 2 And NTSCDate(aRows(i).Item("nnr_datascad")).Day = 29) Then
                            nNumgioatt = 365
                        End If
                    End If
                    ' DateDiff counts whole days from nnr_datadec to nnr_datascad. A span of 365
                    ' days passes only when the limit was raised to 365.
                    If DateDiff(DateInterval.Day, NTSCDate(aRows(i).Item("nnr_datadec")), NTSCDate(aRows(i).Item("nnr_datascad"))) > nNumgioatt Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130985517808717115, "Attenzione!" & vbCrLf & "Se il 'Periodo fatturazione' del rinnovo" & vbCrLf & "è diverso da 'Rata unica'" & vbCrLf & "il periodo compreso fra data inizio e data fine rinnovo" & vbCrLf & "non può superare l'anno.")))
                        Exit Function
                    End If
                End If
                '***
                'fatturato fino al, solo se la durata periodicità canone è <> dal campo periodo fatturazione
                'e se questo è <> X
                '***
                If NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_durata")) <> strPercorr And strPercorr <> "X" Then
                    '***
                    'controllo data decorrenza attuale
                    '***
                    If Trim(NTSCStr(aRows(i).Item("nnr_dtfcultf"))) = "" Then
                        strMsg = "Attenzione!" & vbCrLf & "La data indicata in 'Fatturato fino al' è obbligatoria" & vbCrLf & "se il 'Periodo fatturazione canone' del rinnovo" & vbCrLf & "è diverso dalla 'Durata periodicità canone' di testata." & vbCrLf & "(Se non è stata fatta ancora nessuna fatturazione, indicare la data di inizio rinnovo meno un giorno)"
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129434512018501446, strMsg)))
                        Exit Function
                    End If
                    '***
                    If Trim(NTSCStr(aRows(i).Item("nnr_datadec"))) = "" Then
                        strMsg = "Attenzione!" & vbCrLf & "Indicare la 'Data decorrenza attuale'" & vbCrLf & "prima di inserire la 'Data fine competenza ultima fatturazione eseguita'."
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129434512103638621, strMsg)))
                        Exit Function
                    End If
                    '***
                    If DateTime.Compare(NTSCDate(aRows(i).Item("nnr_dtfcultf")), DateAdd("d", -1, NTSCDate(aRows(i).Item("nnr_datadec")))) < 0 Then
                        strMsg = "Attenzione!" & vbCrLf & "La data presente in 'Fatturato fino al'" & vbCrLf & "non può essere inferiore alla 'Durata periodicità canone' di testata meno un giorno."
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129434512199867061, strMsg)))
                        aRows(i).Item("nnr_dtfcultf") = DateAdd("d", -1, NTSCDate(aRows(i).Item("nnr_datadec")))
                        Exit Function
                    End If
                    '***
                End If
                '***

                Dim strGescontat As String = "N"

                ' The contract type's meter-cost flag is read from TABNNTC, with the row returned
                ' in dtTabnntc. When the type code is zero or not found, the flag stays "N" and
                ' the next check passes.
                If NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_codnntc")) <> 0 Then
                    If oCldGsco.ValCodiceDb(NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_codnntc")), strDittaCorrente, "TABNNTC", "N", , dtTabnntc) Then
                        strGescontat = NTSCStr(dtTabnntc.Rows(0).Item("tb_gescontat"))
                    End If
                End If

                ' A contract type that manages meter costs needs the fee to be determined on the
                ' lines, which is tpdetcan "A". Any other value blocks the save.
                If strGescontat = "S" And NTSCStr(aRows(i).Item("nnr_tpdetcan")) <> "A" Then
                    strMsg = "Attenzione!" & vbCrLf & "Il tipo di contratto indicato in testata prevede una gestione del costo dei contatori," & vbCrLf & "mentre il 'Tipo determinazione canoni' del rinnovo che si vuole salvare NON è 'Sulle righe'." & vbCrLf & "Aggiornamento rinnovo non possibile."
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129434516943179321, strMsg)))
                    Exit Function
                End If
                '***
            Next
            '***
            'Fine controlli
            '***
            RinnoviTestPreSalva = True
            '***
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
                ' When the error is reported rather than thrown, the save is refused.
                RinnoviTestPreSalva = False
            End If
        End Try
    End Function
End Class
