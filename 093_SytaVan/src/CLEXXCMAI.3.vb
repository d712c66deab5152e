' Keeps two shared e-mail grids in step with a message list gathered on a background thread, and
' builds a list of upcoming activities coloured by how close they are. AggiornaGriglia works on
' dsShared table EMAILS or EMAILSI against dttTutteThread: it adds missing messages fetched
' through oCldCmai, removes grid rows the list no longer has, then copies changed status fields.
' bInAgg is raised while it runs, and bStop makes it return at once. AggiornaListaAttivit loads
' activities through oCldCmai, prefixes each with its date and time, and marks today's ones red or
' green. Errors in both go through GestError, either thrown or raised as a remote event.
Imports SytaVan.CLN__STD

Partial Public Class CLEXXCMAI
    Inherits CLE__BASE
#Region " Costanti "
#End Region

#Region " Variabili Membro "

    '' Inserito un booleano che indica se un Thread è in grado di poter accedere. 09/08/2011
    '' Questa flag viene utilizzata per capire se è in corso un aggiornamento con il thread. 09/08/2011
#End Region

#Region " Aggiornamento griglia da elaborazione in thread separato"
    ' Inserito il booleano bInAgg che mi indica se il thread può accedere. 09/08/2011
    Public Overridable Sub AggiornaGriglia(ByVal bCmai As Boolean, ByVal strDitta As String, ByVal strUser As String, ByVal strFolder As String)
        Dim rRowAdd As DataRow
        Dim rowsFnd() As DataRow
        Dim dttTempo As DataTable = New DataTable
        Try
            ' Exit Sub inside the Try still runs the Finally block, so bInAgg ends False even on
            ' this early return.
            If bStop Then Exit Sub
            ' Stays True for the whole run; the Finally block clears it on every exit path, errors
            ' included.
            bInAgg = True
            ' bCmai selects table EMAILS with em_ columns, otherwise EMAILSI with emi_ columns;
            ' thread rows always use em_ names.
            If bCmai Then
                For i As Integer = 0 To dttTutteThread.Rows.Count - 1
                    ' Only this branch filters by folder, comparing em_cartella with strFolder
                    ' case-insensitively.
                    If CLN__STD.NTSCStr(dttTutteThread.Rows(i)("em_cartella")).ToLower <> strFolder.ToLower Then
                        Continue For
                    End If
                    ' The filter text is built from the integer id, e.g. em_id 42 gives "em_id =
                    ' 42".
                    rowsFnd = dsShared.Tables("EMAILS").Select("em_id = " & CLN__STD.NTSCInt(dttTutteThread.Rows(i)("em_id")))
                    If rowsFnd.Length = 0 Then
                        ' For a message not yet in the grid, ControlloNuoveMail fills
                        ' dttAggThread, with lUltimiMesi passed along; a False result ends the
                        ' whole update, so later messages and the removal pass are not processed.
                        If oCldCmai.ControlloNuoveMail(CLN__STD.NTSCInt(dttTutteThread.Rows(i)("em_id")), lUltimiMesi, dttAggThread) = False Then
                            Exit Sub
                        End If
                        ' Only the first row of dttAggThread is copied; if it is empty the message
                        ' is skipped.
                        If dttAggThread.Rows.Count > 0 Then
                            rRowAdd = dsShared.Tables("EMAILS").NewRow
                            ' Copying by ItemArray relies on dttAggThread having the same column
                            ' order as the grid table.
                            rRowAdd.ItemArray = dttAggThread.Rows(0).ItemArray
                            ' Inserted at index 0 so new messages appear at the top.
                            dsShared.Tables("EMAILS").Rows.InsertAt(rRowAdd, 0)
                        End If
                    End If
                Next i
            Else
                For i As Integer = 0 To dttTutteThread.Rows.Count - 1
                    rowsFnd = dsShared.Tables("EMAILSI").Select("emi_id = " & CLN__STD.NTSCInt(dttTutteThread.Rows(i)("em_id")))
                    If rowsFnd.Length = 0 Then
                        If oCldCmai.ControlloNuoveMail(CLN__STD.NTSCInt(dttTutteThread.Rows(i)("em_id")), lUltimiMesi, dttAggThread) = False Then
                            Exit Sub
                        End If
                        If dttAggThread.Rows.Count > 0 Then
                            rRowAdd = dsShared.Tables("EMAILSI").NewRow
                            rRowAdd.ItemArray = dttAggThread.Rows(0).ItemArray
                            dsShared.Tables("EMAILSI").Rows.InsertAt(rRowAdd, 0)
                        End If
                    End If
                Next i
            End If

            Dim rRowsDel As DataRow
            If bCmai Then
                ' Runs backwards because each removal shifts later indices; going forwards would
                ' skip the row after each removed one.
                For jj As Integer = dsShared.Tables("EMAILS").Rows.Count - 1 To 0 Step -1
                    rRowsDel = dsShared.Tables("EMAILS").Rows(jj)
                    rowsFnd = dttTutteThread.Select("em_id = " & CLN__STD.NTSCInt(rRowsDel("em_id")))
                    If rowsFnd.Length = 0 Then
                        ' Delete followed by AcceptChanges takes the row out of the table; any
                        ' error from AcceptChanges is ignored and the loop goes on.
                        rRowsDel.Delete()
                        Try
                            rRowsDel.AcceptChanges()
                        Catch ex As Exception

                        End Try
                        Continue For
                    End If
                    ' Each tracked field is written only when it differs, compared as text or as
                    ' integer, so null and 0 count as equal for integer fields.
                    If CLN__STD.NTSCStr(rowsFnd(0)("em_letta")) <> CLN__STD.NTSCStr(rRowsDel("em_letta")) Then rRowsDel("em_letta") = rowsFnd(0)("em_letta")
                    If CLN__STD.NTSCStr(rowsFnd(0)("em_inoltrrepl")) <> CLN__STD.NTSCStr(rRowsDel("em_inoltrrepl")) Then rRowsDel("em_inoltrrepl") = rowsFnd(0)("em_inoltrrepl")
                    If CLN__STD.NTSCStr(rowsFnd(0)("em_meeting")) <> CLN__STD.NTSCStr(rRowsDel("em_meeting")) Then rRowsDel("em_meeting") = rowsFnd(0)("em_meeting")
                    If CLN__STD.NTSCStr(rowsFnd(0)("em_tipork")) <> CLN__STD.NTSCStr(rRowsDel("em_tipork")) Then rRowsDel("em_tipork") = rowsFnd(0)("em_tipork")
                    If CLN__STD.NTSCStr(rowsFnd(0)("em_serie")) <> CLN__STD.NTSCStr(rRowsDel("em_serie")) Then rRowsDel("em_serie") = rowsFnd(0)("em_serie")
                    If CLN__STD.NTSCInt(rowsFnd(0)("em_anno")) <> CLN__STD.NTSCInt(rRowsDel("em_anno")) Then rRowsDel("em_anno") = rowsFnd(0)("em_anno")
                    If CLN__STD.NTSCInt(rowsFnd(0)("em_numord")) <> CLN__STD.NTSCInt(rRowsDel("em_numord")) Then rRowsDel("em_numord") = rowsFnd(0)("em_numord")
                    If CLN__STD.NTSCInt(rowsFnd(0)("em_vers")) <> CLN__STD.NTSCInt(rRowsDel("em_vers")) Then rRowsDel("em_vers") = rowsFnd(0)("em_vers")
                    If CLN__STD.NTSCInt(rowsFnd(0)("em_codchia")) <> CLN__STD.NTSCInt(rRowsDel("em_codchia")) Then rRowsDel("em_codchia") = rowsFnd(0)("em_codchia")
                    If CLN__STD.NTSCInt(rowsFnd(0)("em_numcontr")) <> CLN__STD.NTSCInt(rRowsDel("em_numcontr")) Then rRowsDel("em_numcontr") = rowsFnd(0)("em_numcontr")
                    If CLN__STD.NTSCInt(rowsFnd(0)("em_numrata")) <> CLN__STD.NTSCInt(rRowsDel("em_numrata")) Then rRowsDel("em_numrata") = rowsFnd(0)("em_numrata")
                    If CLN__STD.NTSCInt(rowsFnd(0)("em_contomitt")) <> CLN__STD.NTSCInt(rRowsDel("em_contomitt")) Then rRowsDel("em_contomitt") = rowsFnd(0)("em_contomitt")
                    If CLN__STD.NTSCInt(rowsFnd(0)("em_codoppo")) <> CLN__STD.NTSCInt(rRowsDel("em_codoppo")) Then rRowsDel("em_codoppo") = rowsFnd(0)("em_codoppo")
                Next
            Else
                For jj As Integer = dsShared.Tables("EMAILSI").Rows.Count - 1 To 0 Step -1
                    ' Grid emi_id is matched against the thread's em_id.
                    rowsFnd = dttTutteThread.Select("em_id = " & CLN__STD.NTSCInt(dsShared.Tables("EMAILSI").Rows(jj)("emi_id")))
                    rRowsDel = dsShared.Tables("EMAILSI").Rows(jj)
                    If rowsFnd.Length = 0 Then
                        rRowsDel.Delete()
                        Try
                            rRowsDel.AcceptChanges()
                        Catch ex As Exception

                        End Try
                        Continue For
                    End If
                    ' Same field update as the EMAILS branch, mapping each em_ column onto its
                    ' emi_ counterpart.
                    If CLN__STD.NTSCStr(rowsFnd(0)("em_letta")) <> CLN__STD.NTSCStr(rRowsDel("emi_letta")) Then rRowsDel("emi_letta") = rowsFnd(0)("em_letta")
                    If CLN__STD.NTSCStr(rowsFnd(0)("em_inoltrrepl")) <> CLN__STD.NTSCStr(rRowsDel("emi_inoltrrepl")) Then rRowsDel("emi_inoltrrepl") = rowsFnd(0)("em_inoltrrepl")
                    If CLN__STD.NTSCStr(rowsFnd(0)("em_meeting")) <> CLN__STD.NTSCStr(rRowsDel("emi_meeting")) Then rRowsDel("emi_meeting") = rowsFnd(0)("em_meeting")
                    If CLN__STD.NTSCStr(rowsFnd(0)("em_tipork")) <> CLN__STD.NTSCStr(rRowsDel("emi_tipork")) Then rRowsDel("emi_tipork") = rowsFnd(0)("em_tipork")
                    If CLN__STD.NTSCStr(rowsFnd(0)("em_serie")) <> CLN__STD.NTSCStr(rRowsDel("emi_serie")) Then rRowsDel("emi_serie") = rowsFnd(0)("em_serie")
                    If CLN__STD.NTSCInt(rowsFnd(0)("em_anno")) <> CLN__STD.NTSCInt(rRowsDel("emi_anno")) Then rRowsDel("emi_anno") = rowsFnd(0)("em_anno")
                    If CLN__STD.NTSCInt(rowsFnd(0)("em_numord")) <> CLN__STD.NTSCInt(rRowsDel("emi_numord")) Then rRowsDel("emi_numord") = rowsFnd(0)("em_numord")
                    If CLN__STD.NTSCInt(rowsFnd(0)("em_vers")) <> CLN__STD.NTSCInt(rRowsDel("emi_vers")) Then rRowsDel("emi_vers") = rowsFnd(0)("em_vers")
                    If CLN__STD.NTSCInt(rowsFnd(0)("em_codchia")) <> CLN__STD.NTSCInt(rRowsDel("emi_codchia")) Then rRowsDel("emi_codchia") = rowsFnd(0)("em_codchia")
                    If CLN__STD.NTSCInt(rowsFnd(0)("em_numcontr")) <> CLN__STD.NTSCInt(rRowsDel("emi_numcontr")) Then rRowsDel("emi_numcontr") = rowsFnd(0)("em_numcontr")
                    If CLN__STD.NTSCInt(rowsFnd(0)("em_numrata")) <> CLN__STD.NTSCInt(rRowsDel("emi_numrata")) Then rRowsDel("emi_numrata") = rowsFnd(0)("em_numrata")
                    If CLN__STD.NTSCInt(rowsFnd(0)("em_contomitt")) <> CLN__STD.NTSCInt(rRowsDel("emi_contomitt")) Then rRowsDel("emi_contomitt") = rowsFnd(0)("em_contomitt")
                    If CLN__STD.NTSCInt(rowsFnd(0)("em_codoppo")) <> CLN__STD.NTSCInt(rRowsDel("emi_codoppo")) Then rRowsDel("emi_codoppo") = rowsFnd(0)("em_codoppo")
                Next
            End If

        Catch ex As Exception
            ' When GestErrorCallThrow is True the error is rethrown as NTSException; otherwise it
            ' is raised through ThrowRemoteEvent and the method returns normally.
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally
            bInAgg = False
        End Try

    End Sub
#End Region


#Region " Lista delle attivita "
    ''' <summary>
    ''' Returns False when ListaProssimeAttivit fails, and also when an error is reported rather
    ''' than thrown, since the function then ends without a Return.
    ''' </summary>
    Public Overridable Function AggiornaListaAttivit(ByVal strDitta As String, ByRef dttAttivit As DataTable) As Boolean
        Try
            Dim hourDecimal As Decimal
            Dim hourIntegerPart As Decimal
            Dim hourDecimalPart As Decimal
            Dim strOraFormattata As String
            Dim strDataFormattata As String
            ' The current time is built as hours with two-digit minutes, e.g. 14:05 gives "14,05",
            ' and passed through ConvOra60Ora100 with oApp.NDecSuTempiDiba before being sent to
            ' the query.
            If oCldCmai.ListaProssimeAttivit(strDitta, oApp.User.Nome, ConvOra60Ora100(NTSCDec(Now.Hour & "," & NTSCStr(Now.Minute).PadLeft(2, "0"c)), oApp.NDecSuTempiDiba), dttAttivit) = False Then
                Return False
            End If
            ' Typed String, so the ARGB integers assigned below are stored as text.
            dttAttivit.Columns.Add("backcolor_row", GetType(String))
            For ii As Integer = 0 To dttAttivit.Rows.Count - 1
                With dttAttivit.Rows(ii)
                    ' ca_oraprev goes through ConvOra100Ora60 and is split into whole hours and
                    ' two-digit minutes, e.g. 9.05 gives 9 and 5, shown as "9.05".
                    hourDecimal = ConvOra100Ora60(NTSCDec(.Item("ca_oraprev")))
                    hourIntegerPart = NTSCInt(Math.Truncate(hourDecimal))
                    hourDecimalPart = NTSCInt((hourDecimal - NTSCInt(Math.Truncate(hourDecimal))) * 100)
                    strOraFormattata = hourIntegerPart & "." & NTSCStr(hourDecimalPart).PadLeft(2, "0"c)
                    ' Short date in the current culture; it is compared as a string with today's
                    ' short date below.
                    strDataFormattata = NTSCDate(.Item("ca_dataprev")).ToShortDateString
                    .Item("attivit") = " " & strDataFormattata & " " & strOraFormattata & ": " & NTSCStr(.Item("attivit"))
                    ' Only today's activities get a colour; other rows keep whatever colore holds
                    ' and an empty backcolor_row.
                    If strDataFormattata = Now.ToShortDateString Then
                        'Attività del giorno odierno
                        If Now.ToShortDateString = Now.AddHours(Convert.ToDouble(-hourIntegerPart)).AddMinutes(Convert.ToDouble(-hourDecimalPart + 30)).ToShortDateString Then
                            'Attività scaduta o in scadenza entro mezz'ora
                            .Item("colore") = "R"
                            ' Marks the row red for an activity that is past or due within half an
                            ' hour.
                            .Item("backcolor_row") = Drawing.Color.Salmon.ToArgb
                        Else
                            'Attività dl giorno odierno
                            .Item("colore") = "G"
                            ' Marks the row green for an activity later today.
                            .Item("backcolor_row") = Drawing.Color.PaleGreen.ToArgb
                        End If
                    End If
                End With
            Next
            ' Reached only after every row has been formatted.
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New SytaVan.NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally
        End Try

    End Function
#End Region

End Class
