' Turns the values in a filter form's controls into SQL conditions and appends each one to
' strWhereOut, ending every condition with "§" as a separator. One routine reads generic
' name/value rows and uses field metadata to choose numeric, date or text matching. The others
' cover leads, opportunities, activities (cract) and offers (testoff), and can optionally restrict
' results to the current company. A few inputs are not added to the WHERE text and are stored in
' oCallParams (strCin, strDescr, strIntegr) for later use. Every routine only appends, so the
' caller must prepare strWhereOut first; errors are logged and swallowed.
#Region "Imports"
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Math
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports System.Drawing
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports SytaVan.CLN__STD
#End Region

Partial Public Class FRMCRHLFL
    Inherits FRM__CHIL

    'Restituiscono le condizioni Where sulle tabelle

    ''' <summary>
    ''' Aggiunge i filtri personalizzati alla query della griglia
    ''' </summary>
    ''' <remarks></remarks>
    Overridable Sub AggiungiFiltriGriglia()

        ' If any step throws, including a field name with no match in dttCampi, the conditions
        ' appended before the failure stay in strWhereOut.
        Try

            'Si presuppone che la stringa sql_where sia già stata impostata con i filtri automatici

            Dim x As Integer = 0
            Dim sCampo As String
            Dim sValore As String
            Dim detaglioCampo As DataRow()

            ' Each row of FILTRI1 is a name/value pair; a row is skipped when its name is "." or
            ' its value is blank.
            For x = 0 To dsFiltri.Tables("FILTRI1").Rows.Count - 1

                'Carica la prima colonna (nome campo)
                sCampo = NTSCStr(dsFiltri.Tables("FILTRI1").Rows(x).Item("xx_nome")).Trim

                'Carica la seconda colonna (valore campo)
                sValore = NTSCStr(dsFiltri.Tables("FILTRI1").Rows(x).Item("xx_valore"))

                'Se il nome del campo o il valore sono vuoti esce
                If Not sCampo = "." And Not sValore.Trim = "" Then

                    ' Looks up the field's metadata row by name, with CStrSQL quoting the name for
                    ' the DataTable.Select expression; only the first match is used below.
                    detaglioCampo = dttCampi.Select("cb_nomcampo = " & CStrSQL(sCampo))

                    'Concatena nel where in funzione del tipo di campo
                    Select Case NTSCInt(detaglioCampo(0)("cb_tipocampo").ToString)
                        ' Types 3 to 7 are treated as numeric: the text becomes a Decimal through
                        ' NTSCDec, is formatted by CDblSQL and is matched by equality.
                        Case 3 To 7
                            strWhereOut = strWhereOut & sCampo & " = " & CDblSQL((NTSCDec(sValore))) & "§"
                        ' Type 8 is a date: the value is parsed with NTSCDate and formatted by
                        ' CDataSQL.
                        Case 8
                            strWhereOut = strWhereOut & sCampo & " = " & CDataSQL((NTSCDate(sValore))) & "§"
                        ' Any other type is matched as text with like; CampoTesto gets True here,
                        ' as it does in every like condition in these routines.
                        Case Else
                            strWhereOut = strWhereOut & sCampo & " like " & CampoTesto(NTSCStr(sValore), True) & "§"
                    End Select

                End If

            Next

        Catch ex As Exception
            ' GestError reports the exception using oApp's error info and log file; the routine
            ' then returns normally with whatever was appended.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Appends lead filters; when bFiltroDitta is True, the last condition limits rows to
    ''' DittaCorrente.
    ''' </summary>
    Overridable Sub AggiungiFiltriLeads(ByVal bFiltroDitta As Boolean)

        Try
            ' The extra condition in strWhereLeadsEx is added unchanged, ahead of the form's own
            ' filters.
            If strWhereLeadsEx <> "" Then strWhereOut = strWhereOut + strWhereLeadsEx + "§"

            If edLeadRagsoc.Text <> "" Then
                ' If the typed text has no dots or spaces, both are stripped from the column
                ' before comparing, so a stored "A.B.C. SRL" is compared as "ABCSRL" and typing
                ' "ABCSRL" can find it.
                If edLeadRagsoc.Text.Contains(".") = False And edLeadRagsoc.Text.Contains(" ") = False Then
                    strWhereOut = strWhereOut + "REPLACE(REPLACE(leads.le_descr1, ' ', ''), '.', '') like " & CampoTesto(edLeadRagsoc.Text, True) & "§"
                Else
                    strWhereOut = strWhereOut + "leads.le_descr1 like " & CampoTesto(edLeadRagsoc.Text, True) & "§"
                End If
            End If

            If edLeadSiglaric.Text <> "" Then
                ' Same dot/space rule as the company name, applied to le_siglaric.
                If edLeadSiglaric.Text.Contains(".") = False And edLeadSiglaric.Text.Contains(" ") = False Then
                    strWhereOut = strWhereOut + "REPLACE(REPLACE(leads.le_siglaric, ' ', ''), '.', '') like " & CampoTesto(edLeadSiglaric.Text, True) & "§"
                Else
                    strWhereOut = strWhereOut + "leads.le_siglaric like " & CampoTesto(edLeadSiglaric.Text, True) & "§"
                End If
            End If

            If edLeadCitta.Text <> "" Then
                strWhereOut = strWhereOut + "leads.le_citta like " & CampoTesto(edLeadCitta.Text, True) & "§"
            End If

            If edLeadProv.Text <> "" Then
                strWhereOut = strWhereOut + "leads.le_prov like " & CampoTesto(edLeadProv.Text, True) & "§"
            End If

            If edLeadInlavoraz.Text <> "" Then
                ' "T", in either case, selects every lead whose le_inlavoraz is not empty; any
                ' other text is matched with like.
                If edLeadInlavoraz.Text.ToUpper = "T" Then
                    'Lead in lavorazione
                    strWhereOut += "leads.le_inlavoraz <> ''§"
                Else
                    strWhereOut = strWhereOut + "leads.le_inlavoraz like " & CampoTesto(edLeadInlavoraz.Text, True) & "§"
                End If
            End If

            ' In these combos "T" means no filter; any other value is matched exactly.
            If cbLeadStatus.SelectedValue <> "T" Then
                strWhereOut = strWhereOut + "leads.le_status = " & CampoTesto(cbLeadStatus.SelectedValue, False) & "§"
            End If

            If cbLeadContattati.SelectedValue <> "T" Then
                strWhereOut = strWhereOut + "leads.le_contattato = " & CampoTesto(cbLeadContattati.SelectedValue, False) & "§"
            End If

            If cbLeadInteressati.SelectedValue <> "T" Then
                ' This condition is inverted: the selected value is excluded from le_nonint
                ' instead of required.
                strWhereOut = strWhereOut + "leads.le_nonint <> " & CampoTesto(cbLeadInteressati.SelectedValue, False) & "§"
            End If

            ' "C" keeps rows with le_coddest = 0 and "D" keeps rows where it is non-zero; other
            ' values add nothing.
            Select Case cbLeadTipo.SelectedValue
                Case "C" 'Solo Clienti
                    strWhereOut += "leads.le_coddest = 0§"
                Case "D" 'Solo destinatari
                    strWhereOut += "leads.le_coddest <> 0§"
                Case Else
                    ' non filtra
            End Select

            If cbLeadPrivacy.SelectedValue <> "T" Then
                strWhereOut = strWhereOut + "leads.le_privacy = " & CampoTesto(cbLeadPrivacy.SelectedValue, False) & "§"
            End If

            If edLeadContatto.Text <> "" Then
                ' The contact text is not added to the WHERE string; it is passed on through
                ' oCallParams.strCin.
                oCallParams.strCin = edLeadContatto.Text
            End If

            ' A code filter applies only when TextInt is non-zero, and the editor's Text is then
            ' put into the SQL as it is.
            If edLeadCampagna.TextInt <> 0 Then
                strWhereOut = strWhereOut + "leads.le_codcamp = " & edLeadCampagna.Text & "§"
            End If

            If edLeadCapogruppo.TextInt <> 0 Then
                strWhereOut = strWhereOut + "leads.le_capogruppo = " & edLeadCapogruppo.Text & "§"
            End If

            If edLeadStatusComm.TextInt <> 0 Then
                strWhereOut = strWhereOut + "leads.le_codstco = " & edLeadStatusComm.Text & "§"
            End If

            ' strDescr is set on every call, even to an empty string, so it replaces any earlier
            ' value.
            oCallParams.strDescr = edLeadOpnome.Text.Trim

            'Aggiunge la condizione per escludere dal risultato i dati di una ditta differente da quella corrente
            strWhereOut += IIf(bFiltroDitta, "leads.codditt = " & CStrSQL(DittaCorrente) & "§", "").ToString

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Appends opportunity filters; sStatusOpp collects the quoted status codes for an IN list.
    ''' </summary>
    Overridable Sub AggiungiFiltriOpportun(ByVal bFiltroDitta As Boolean)
        Dim sStatusOpp As String = ""

        Try

            If edOppOggetto.Text <> "" Then
                strWhereOut = strWhereOut + "opportun.op_oggetto like " & CampoTesto(edOppOggetto.Text, True) & "§"
            End If

            ' The IN clause is built only when at least one status box is checked, so the list is
            ' never empty.
            If ckOppoStatusD.Checked OrElse ckOppoStatusA.Checked OrElse ckOppoStatusO.Checked OrElse ckOppoStatusS.Checked OrElse ckOppoStatusC.Checked OrElse ckOppoStatusZ.Checked Then
                sStatusOpp = ""
                If ckOppoStatusD.Checked = True Then
                    sStatusOpp += "'D', "
                End If
                If ckOppoStatusA.Checked = True Then
                    sStatusOpp += "'A', "
                End If
                If ckOppoStatusO.Checked = True Then
                    sStatusOpp += "'O', "
                End If
                If ckOppoStatusS.Checked = True Then
                    sStatusOpp += "'S', "
                End If
                If ckOppoStatusC.Checked = True Then
                    sStatusOpp += "'C', "
                End If
                If ckOppoStatusZ.Checked = True Then
                    sStatusOpp += "'Z', "
                End If
                ' Drops the trailing ", ": with D and S checked, "'D', 'S', " becomes "'D', 'S'".
                sStatusOpp = Mid(sStatusOpp, 1, sStatusOpp.Length - 2)
                strWhereOut = strWhereOut + "opportun.op_status IN (" & sStatusOpp & ")§"
            End If

            If edOppArticolo.Text <> "" Then
                strWhereOut = strWhereOut + "opportun.op_codart like " & CampoTesto(edOppArticolo.Text, True) & "§"
            End If

            ' The lead code goes to oCallParams.strIntegr rather than into the WHERE string.
            If NTSCInt(edOppLead.Text) <> 0 Then
                oCallParams.strIntegr = edOppLead.Text
            End If

            ' The creation-date range is added only when a bound differs from its default
            ' (01/01/1900 or 31/12/2099); both bounds are then written, so a default bound still
            ' appears as a limit.
            If edOppDataDacreaz.Text <> IntSetDate("01/01/1900") Or edOppDataAcreaz.Text <> IntSetDate("31/12/2099") Then
                strWhereOut = strWhereOut + "opportun.op_datopp >= " & CDataSQL(edOppDataDacreaz.Text) & "§"
                strWhereOut = strWhereOut + "opportun.op_datopp <= " & CDataSQL(edOppDataAcreaz.Text) & "§"
            End If

            ' Same rule for the closing date op_datchiu.
            If edOppDataDa.Text <> IntSetDate("01/01/1900") Or edOppDataA.Text <> IntSetDate("31/12/2099") Then
                strWhereOut = strWhereOut + "opportun.op_datchiu >= " & CDataSQL(edOppDataDa.Text) & "§"
                strWhereOut = strWhereOut + "opportun.op_datchiu <= " & CDataSQL(edOppDataA.Text) & "§"
            End If

            If NTSCInt(edOppConcorrente.Text) <> 0 Then
                strWhereOut = strWhereOut + "opportun.op_codcptr = " & edOppConcorrente.Text & "§"
            End If

            'Aggiunge la condizione per escludere dal risultato i dati di una ditta differente da quella corrente
            strWhereOut += IIf(bFiltroDitta, "opportun.codditt = " & CStrSQL(DittaCorrente) & "§", "").ToString

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Appends activity filters; numeric codes are passed through NTSCInt before being
    ''' concatenated.
    ''' </summary>
    Overridable Sub AggiungiFiltriCract(ByVal bFiltroDitta As Boolean)

        Try
            If edCractOggetto.Text <> "" Then
                strWhereOut = strWhereOut + "cract.ca_oggetto like " & CampoTesto(edCractOggetto.Text, True) & "§"
            End If

            If cbCractStatus.SelectedValue <> "T" Then
                strWhereOut = strWhereOut + "cract.ca_status = " & CampoTesto(cbCractStatus.SelectedValue, False) & "§"
            End If

            If NTSCInt(edCractTipatt.Text) <> 0 Then
                strWhereOut = strWhereOut + "cract.ca_codtaco = " & NTSCInt(edCractTipatt.Text).ToString & "§"
            End If

            If NTSCInt(edCractLead.Text) <> 0 Then
                ' A non-zero lead code is stored in oCallParams.strIntegr rather than added as a
                ' condition.
                oCallParams.strIntegr = edCractLead.Text
            End If

            If NTSCInt(edCractOpportun.Text) <> 0 Then
                strWhereOut = strWhereOut + "cract.ca_codoppo = " & NTSCInt(edCractOpportun.Text).ToString & "§"
            End If

            If NTSCInt(edCractCampagna.Text) <> 0 Then
                strWhereOut = strWhereOut + "cract.ca_codcamp = " & NTSCInt(edCractCampagna.Text).ToString & "§"
            End If

            ' Planned-date and execution-date ranges follow the same default-bounds rule as the
            ' opportunity dates.
            If edCractDtprevDa.Text <> IntSetDate("01/01/1900") Or edCractDtprevA.Text <> IntSetDate("31/12/2099") Then
                strWhereOut = strWhereOut + "cract.ca_dataprev >= " & CDataSQL(edCractDtprevDa.Text) & "§"
                strWhereOut = strWhereOut + "cract.ca_dataprev <= " & CDataSQL(edCractDtprevA.Text) & "§"
            End If

            If edCractDtesecDa.Text <> IntSetDate("01/01/1900") Or edCractDtesecA.Text <> IntSetDate("31/12/2099") Then
                strWhereOut = strWhereOut + "cract.ca_dataes >= " & CDataSQL(edCractDtesecDa.Text) & "§"
                strWhereOut = strWhereOut + "cract.ca_dataes <= " & CDataSQL(edCractDtesecA.Text) & "§"
            End If

            ' The participation choice is passed through oCallParams.strDescr, not as a condition,
            ' and is set on every call.
            oCallParams.strDescr = cbCractPartecipa.SelectedValue

            'Aggiunge la condizione per escludere dal risultato i dati di una ditta differente da quella corrente
            strWhereOut += IIf(bFiltroDitta, "cract.codditt = " & CStrSQL(DittaCorrente) & "§", "").ToString

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Appends offer filters on the testoff columns.
    ''' </summary>
    Overridable Sub AggiungiFiltriTestoff(ByVal bFiltroDitta As Boolean)

        Try
            If edOffOggetto.Text <> "" Then
                strWhereOut = strWhereOut + "td_oggetto like " & CampoTesto(edOffOggetto.Text, True) & "§"
            End If

            If NTSCInt(edOffLead.Text) <> 0 Then
                oCallParams.strIntegr = edOffLead.Text
            End If

            If NTSCInt(edOffOpportun.Text) <> 0 Then
                strWhereOut = strWhereOut + "td_codoppo = " & NTSCInt(edOffOpportun.Text).ToString & "§"
            End If

            If NTSCInt(edOffCampagna.Text) <> 0 Then
                strWhereOut = strWhereOut + "td_codcamp = " & NTSCInt(edOffCampagna.Text).ToString & "§"
            End If

            If edOffDtoffDa.Text <> IntSetDate("01/01/1900") Or edOffDtoffA.Text <> IntSetDate("31/12/2099") Then
                strWhereOut = strWhereOut + "testoff.td_datord >= " & CDataSQL(edOffDtoffDa.Text) & "§"
                strWhereOut = strWhereOut + "testoff.td_datord <= " & CDataSQL(edOffDtoffA.Text) & "§"
            End If

            'Data scadenza
            If edOffDtscadDa.Text <> IntSetDate("01/01/1900") Or edOffDtscadA.Text <> IntSetDate("31/12/2099") Then
                ' The expiry date is worked out in SQL as td_datord plus td_validgg days; an offer
                ' dated 10 January with 30 days of validity expires on 9 February.
                strWhereOut = strWhereOut + "DateAdd(day, td_validgg, td_datord)  >= " & CDataSQL(edOffDtscadDa.Text) & "§"
                strWhereOut = strWhereOut + "DateAdd(day, td_validgg, td_datord)  <= " & CDataSQL(edOffDtscadA.Text) & "§"
            End If

            ' Choosing "S" adds only "<> 'N'" and choosing "N" adds only "<> 'S'". Any value other
            ' than T, S or N adds both conditions.
            If cbOffEvaso.SelectedValue <> "T" Then
                If cbOffEvaso.SelectedValue <> "S" Then
                    strWhereOut += "testoff.td_flevas <> 'S'§"
                End If

                If cbOffEvaso.SelectedValue <> "N" Then
                    strWhereOut += "testoff.td_flevas <> 'N'§"
                End If
            End If

            ' The remaining flag combos use "T" for no filter and otherwise require an exact
            ' match.
            If cbOffAnnullato.SelectedValue <> "T" Then
                strWhereOut = strWhereOut + "testoff.td_annull = " & CampoTesto(cbOffAnnullato.SelectedValue, False) & "§"
            End If

            If cbOffConfermato.SelectedValue <> "T" Then
                strWhereOut = strWhereOut + "testoff.td_confermato = " & CampoTesto(cbOffConfermato.SelectedValue, False) & "§"
            End If

            If cbOffRilasciato.SelectedValue <> "T" Then
                strWhereOut = strWhereOut + "testoff.td_rilasciato = " & CampoTesto(cbOffRilasciato.SelectedValue, False) & "§"
            End If

            If cbOffChiuso.SelectedValue <> "T" Then
                strWhereOut = strWhereOut + "testoff.td_chiuso = " & CampoTesto(cbOffChiuso.SelectedValue, False) & "§"
            End If

            If cbOffRifiutato.SelectedValue <> "T" Then
                strWhereOut = strWhereOut + "testoff.td_abband = " & CampoTesto(cbOffRifiutato.SelectedValue, False) & "§"
            End If

            'Aggiunge la condizione per escludere dal risultato i dati di una ditta differente da quella corrente
            strWhereOut += IIf(bFiltroDitta, "testoff.codditt = " & CStrSQL(DittaCorrente) & "§", "").ToString

        Catch ex As Exception
            ' As in the other routines, the error is logged and execution continues with the
            ' partial filter.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

#Region "Designer"

#End Region

End Class
