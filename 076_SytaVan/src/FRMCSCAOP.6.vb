' Shows a grid of operator availability over 15 days, each split into morning and afternoon.
' CaricaGriglia saves the checkbox choice and rebuilds a temporary table from the strDataPrev
' dates. It then labels each day's columns, binds the table's rows to the grid and tags each busy
' time with its count. Ticking or unticking the checkbox reruns that load.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD

Partial Public Class FRMCSCAOP
    Inherits SytaVan.FRM__CHIL

    'Richiesta da Progettazione Windows Form

#Region " Codice mantenuto manualmente  "
    '--------------------------------------------------------------------------------
    ' Dichiarazione variabili
    '--------------------------------------------------------------------------------

    Public oParam As New CLE__PATB
    ''' <summary>
    ''' Binding source between the TTCAOP table of dsCaop and the grid; it is attached to the grid
    ''' only after the rows are edited.
    ''' </summary>
    Public dcCaop As New BindingSource
    Public strField As String = ""
    ''' <summary>
    ''' Holds 16 slots (indexes 0 to 15), but CaricaGriglia reads only indexes 0 to 14, one per
    ''' displayed day.
    ''' </summary>
    Public strDataPrev(15) As String
#Region " Codice generato automaticamente - NON MODIFICARE MAI !!! "
    '--------------------------------------------------------------------------------
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
    End Sub

    'Metodo Dispose sovrascritto per eliminare queste risorse dal proprio elenco.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit dispose, not when called from
        ' finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region
#End Region

    ''' <summary>
    ''' Returns True once the grid is bound; returns False when the temporary table can't be filled
    ''' (the form is closed first) or when an exception is logged by the Catch block.
    ''' </summary>
    Public Overridable Function CaricaGriglia() As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim strFieldName As String
        Dim strDescrizione As String
        Dim docRow As DataRow
        Dim strMessage As String = ""
        Try
            If ckAncheNonConfermati.Checked Then
                oMenu.SaveSettingBus("BSCSCAOP", "RECENT", ".", "ckAncheNonConfermati", "0", " ", "NS.", "...", "...")
            Else
                oMenu.SaveSettingBus("BSCSCAOP", "RECENT", ".", "ckAncheNonConfermati", "-1", " ", "NS.", "...", "...")
            End If

            ' Resets the instance id of the temporary table before it is refilled, so the fill
            ' starts from an empty table.
            oMenu.ResetTblInstId("TTCAOP", False, oCleCaop.lIITtcaop)
            'svuoto ed azzero la tabella temporanea
            'di fatto la ricreo
            If Not oCleCaop.RiempiTmpTable(strDataPrev, ckAncheNonConfermati.Checked) Then
                strMessage = "Attenzione!" & vbCrLf & _
                    "Non esistono operatori disponibili con le caratteristiche richieste." & vbCrLf & _
                    "Zoom disponibilità operatori non eseguibile."
                oApp.MsgBoxErr(oApp.Tr(Me, 129483884111317720, strMessage))
                ' Closing here ends the form, since there is nothing to display.
                Me.Close()
                Return False
            End If
            ' Outer loop runs once per day (0 to 14) and the inner loop once per half day, giving
            ' 30 column captions.
            For i = 0 To 14
                For j = 1 To 2 'ciclo sulle prestazioni mattutine e pomeridiane
                    ' For i = 0 and j = 1 this builds "tt_tempo01m"; for i = 14 and j = 2 it
                    ' builds "tt_tempo15p".
                    strFieldName = "tt_tempo" + Strings.Right("0" + CStr(NTSCInt(i + 1)), 2) + NTSCStr(IIf(j = 1, "m", "p"))
                    ' Day and month are zero-padded to two digits, so day 5 of month 3 gives
                    ' "05/03".
                    strDescrizione = Strings.Right("0" & NTSCStr(NTSCDate(strDataPrev(i)).Day), 2) & "/" & Strings.Right("0" & NTSCStr(Month(NTSCDate(strDataPrev(i)))), 2)
                    ' Weekday with vbSunday returns 1 for Sunday, so subtracting 1 maps Sunday to
                    ' 0 and Monday to 1, matching the cases below. For a Monday morning the
                    ' caption becomes "05/03 lun mat".
                    Dim ngiorno As Integer = Weekday(CDate(strDataPrev(i)), vbSunday) - 1
                    Select Case ngiorno
                        Case 0
                            strDescrizione = strDescrizione + " dom " + NTSCStr(IIf(j = 1, "mat", "pom"))
                        Case 1
                            strDescrizione = strDescrizione + " lun " + NTSCStr(IIf(j = 1, "mat", "pom"))
                        Case 2
                            strDescrizione = strDescrizione + " mar " + NTSCStr(IIf(j = 1, "mat", "pom"))
                        Case 3
                            strDescrizione = strDescrizione + " mer " + NTSCStr(IIf(j = 1, "mat", "pom"))
                        Case 4
                            strDescrizione = strDescrizione + " gio " + NTSCStr(IIf(j = 1, "mat", "pom"))
                        Case 5
                            strDescrizione = strDescrizione + " ven " + NTSCStr(IIf(j = 1, "mat", "pom"))
                        Case 6
                            strDescrizione = strDescrizione + " sab " + NTSCStr(IIf(j = 1, "mat", "pom"))
                    End Select
                    grvCaop.Columns(strFieldName).Caption = strDescrizione
                Next
            Next
            oCleCaop.ApriFilesAzienda(dsCaop)
            dcCaop.DataSource = dsCaop.Tables("TTCAOP")


            ' The count columns are hidden again for each row, so with no rows they stay as they
            ' were.
            For Each docRow In dsCaop.Tables("TTCAOP").Rows
                For i = 1 To 15
                    grvCaop.Columns.Item("tt_nimp" + i.ToString("00") + "m").Visible = False
                    grvCaop.Columns.Item("tt_nimp" + i.ToString("00") + "p").Visible = False
                    ' A nonzero count is appended to the time cell, so a time of "4" with a count
                    ' of 2 shows "4 :2".
                    If NTSCInt(docRow.Item("tt_nimp" + i.ToString("00") + "m")) <> 0 Then
                        docRow.Item("tt_tempo" + i.ToString("00") + "m") = NTSCStr(docRow.Item("tt_tempo" + i.ToString("00") + "m")) + " :" + NTSCStr(docRow.Item("tt_nimp" + i.ToString("00") + "m"))
                    End If
                    If NTSCInt(docRow.Item("tt_nimp" + i.ToString("00") + "p")) <> 0 Then
                        docRow.Item("tt_tempo" + i.ToString("00") + "p") = NTSCStr(docRow.Item("tt_tempo" + i.ToString("00") + "p")) + " :" + NTSCStr(docRow.Item("tt_nimp" + i.ToString("00") + "p"))
                    End If
                Next
                AssegnaColoriGriglia(docRow)
            Next

            ' Accepting changes marks the appended text as the rows' original values, so these
            ' display edits are not left pending in dsCaop.
            dsCaop.AcceptChanges()

            grCaop.DataSource = dcCaop

            Return True
        Catch ex As Exception
            Dim strErr As String
            strErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function


    Public Overridable Sub ckAncheNonConfermati_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckAncheNonConfermati.CheckedChanged
        Dim strErr As String

        Try
            ' Any failure inside CaricaGriglia is already logged there, so this Catch sees only
            ' errors raised outside it.
            CaricaGriglia()

        Catch ex As Exception
            strErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

End Class
