' Prints the assistance-contract report for the renewal selected in the renewals grid, and applies
' editing rules to the contract and renewal fields of the form. Stampa copies the renewal id from
' the grid's current row into oCleGsco.nIdRin. The report and the later status check in
' cbNnr_statusp therefore refer to the same renewal. The combo and checkbox handlers switch
' dependent fields as their values change. ResolveField lets report parameter descriptions use
' "#NUMCONTR" for the current contract number.
Imports System.Data.sqlClient
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid


Partial Public Class FRMCSGSCO
    Inherits FRM__CHIL

    '===============================================================================
    '   
    '   Classi esterne utilizzate dalla Maschera
    '
    '----------------------------------------
    '   Definizione classe di lavoro
    '----------------------------------------
    '----------------------------------------
    '   Stampa
    '----------------------------------------
    'dataset su cui crea il cursore della maschera a griglia dei rinnovi
    '===============================================================================

    ' Lancia i reports
    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        Dim i As Integer
        Dim c As Integer = 0
        Dim aFile As Object
        Dim Filtro As String = ""
        Try
            ' With no current grid row there is no renewal to print, so the report is never
            ' started.
            If grvRinnovi.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            oCleGsco.nIdRin = NTSCInt(grvRinnovi.NTSGetCurrentDataRow().Item("nnr_rinnid"))
            ' The filter limits the report to the current company, the contract in
            ' oCleGsco.lSecoNumcontr and the selected renewal on both the renewal and
            ' renewal-movement tables. For example, contract 42 and renewal 7 give "...
            ' {nncontras.nnc_numcontr} = 42 And {nnrinnovi.nnr_rinnid} = 7 And
            ' {nnmovctra.nnr_rinnid} = 7".
            Filtro = "{nncontras.codditt} = " & CStrSQL(DittaCorrente) & " And {nncontras.nnc_numcontr} = " & oCleGsco.lSecoNumcontr & " And {nnrinnovi.nnr_rinnid} = " & oCleGsco.nIdRin & " And {nnmovctra.nnr_rinnid} = " & oCleGsco.nIdRin

            aFile = oMenu.ReportPEInit(oApp.Ditta, Me, "BSCSGSCO", "Reports1", " ", 0, nDestin, "BSCSGSCO.RPT", False, "Gestione contratti di assistenza", False)
            'oMenu.ReportPEInit ritorna due dimensioni di cui:
            'la prima per l'identificazione dell'information end la seconda per l'index

            If aFile Is Nothing Then Exit Sub

            ' The loop starts at index 1 of the second dimension, so entry 0 is not processed. For
            ' each entry, the handle in row 0 gets the selection formula built from row 2 and
            ' Filtro, and then that report is run.
            For i = 1 To UBound(aFile, 2)
                c = oMenu.PESetSelectionFormula(NTSCInt(aFile(0, i)), Me.CrpeResolveFormula(Me, aFile(2, i), Filtro))
                c = oMenu.ReportPEVai(NTSCInt(aFile(0, i)))
            Next
        Catch ex As Exception
            ' Errors go to GestError with the form and the application's error log, so a failing
            ' report does not propagate out of the print command.
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    Public Overridable Sub cbNnr_tpdetcan_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbNnr_tpdetcan.SelectedIndexChanged
        Try
            ' Only the value "S" sends both fee fields through GctlSetVisEnab; any other value
            ' simply disables them.
            If cbNnr_tpdetcan.SelectedValue = "S" Then
                GctlSetVisEnab(edNnr_canonean, False)
                GctlSetVisEnab(edNnr_canoneac, False)
            Else
                edNnr_canonean.Enabled = False
                edNnr_canoneac.Enabled = False
            End If
        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub ckNnc_tipocon_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckNnc_tipocon.CheckedChanged
        Try
            ' The same pattern applies here: when checked, the field goes through GctlSetVisEnab;
            ' when unchecked, edNnc_ncontrpr is disabled directly.
            If ckNnc_tipocon.Checked Then
                GctlSetVisEnab(edNnc_ncontrpr, False)
            Else
                edNnc_ncontrpr.Enabled = False
            End If
        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbNnc_status_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbNnc_status.SelectedIndexChanged
        Try
            If cbNnc_status.SelectedValue = "X" Then
                GctlSetVisEnab(edNnc_newcontr, False)
            Else
                edNnc_newcontr.Enabled = False
            End If
        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ' Non permette di selezionare lo status 'C' se sulla griglia esiste
    ' almeno un altro rinnovo con lo stesso status: in tal caso riporta a 'S'
    Public Overridable Sub cbNnr_statusp_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbNnr_statusp.SelectedIndexChanged
        Try
            If cbNnr_statusp.SelectedValue = "C" Then
                ' Without the renewals grid data there is nothing to compare against, so the
                ' choice is accepted as it is.
                If dsGrigliaRinnovi Is Nothing Then Exit Sub
                ' The current renewal is excluded through oCleGsco.nIdRin. For example, with
                ' nIdRin 7 and a row with id 5 already at 'C', the select returns one row and the
                ' combo goes back to 'S'. Resetting to 'S' raises this event again, but the value
                ' is no longer 'C', so the handler stops there.
                If dsGrigliaRinnovi.Tables("NNRINNOVI").Select("nnr_rinnid <> " & oCleGsco.nIdRin & " AND nnr_statusp = 'C'").Length > 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 130722903525821479, "Attenzione!" & vbCrLf & "Esistono altri rinnovi con status 'In corso'." & vbCrLf & "Selezione non possibile."))
                    cbNnr_statusp.SelectedValue = "S"
                End If
            End If
        Catch ex As Exception
            Dim strError As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ' Risolve simboli aggiuntivi relativi al formato per le descrizioni dei parametri della stampa
    Public Overrides Function ResolveField(ByVal strIn As String) As String
        ' strIn must hold at least one character, because Substring(0, 1) throws on an empty
        ' string.
        Dim sTrattam As String = strIn.Substring(0, 1)
        Select Case sTrattam
            Case "#"
                'variabile
                Select Case UCase$(Mid(strIn, 2))
                    Case "NUMCONTR" : Return oCleGsco.lSecoNumcontr.ToString()    'Numero Contratto
                    Case Else : Return "{Variabile '" & Mid(strIn, 2) & "' sconosciuta}"
                End Select

        End Select

        ' Anything that does not start with '#' is left to the base resolver.
        Return MyBase.ResolveField(strIn)

    End Function

End Class
