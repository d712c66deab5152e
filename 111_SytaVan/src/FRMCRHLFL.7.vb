' Gathers search conditions for one of several record kinds, chosen by oCallParams.strTipo (LEADS,
' OPPORTUN, CRACT, TESTOFF, ORGANIG), and returns them to the caller as a WHERE fragment in
' oCallParams.strOut. Conditions come from kind-specific fields plus a grid of name/value pairs
' held in dsFiltri table FILTRI1, which CreaDatatableFiltri builds and seeds from the saved
' "Filtri1_" setting for the kind. F5 opens a lookup for the focused grid cell or control. Enter
' or OK builds the filters and closes, while Annulla closes with CANCELZOOM set. Closing by any
' route calls SalvaRecent to store the recent filters.
Partial Public Class FRMCRHLFL
    Inherits FRM__CHIL

#Region " Dichiarazione Controlli "
#End Region

#Region " Zoom Tasti e OK Annulla "
    ''' <summary>
    ''' Every handler in this form reports exceptions through GestError and swallows them, so a
    ''' failure never escapes to the caller.
    ''' </summary>
    Public Overridable Sub FRMCRHLFL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim MyctlFocused As Control = Nothing

        Try
            Select Case e.KeyCode
                Case Keys.F5
                    ' F5 opens a lookup only with no Ctrl, Alt or Shift held. It is then marked
                    ' handled so the key goes no further.
                    If Not e.Control AndAlso Not e.Alt AndAlso Not e.Shift Then
                        Me.Zoom()
                        e.Handled = True
                    End If

                Case Keys.Enter
                    ' Enter acts as OK, but not while frmAuto is visible.
                    If Not frmAuto.Visible Then
                        Me.cmdOk_Click(cmdOk, Nothing)
                    End If
            End Select
        Catch Err As System.Exception
            Dim StrResult As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every close, including the ones triggered by cmdOk_Click and cmdAnnulla_Click.
    ''' Recent filters are therefore stored whichever way the form is left.
    ''' </summary>
    Public Overridable Sub FRMCRHLFL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            'Salvataggio della combo dei filtri + recenti 
            Me.SalvaRecent()
        Catch Err As System.Exception
            Dim StrResult As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds FILTRI1 with columns xx_nome and xx_valore and eleven placeholder rows, then overlays
    ''' them with the saved string for the current kind. Returns True on success. If anything
    ''' throws, the error is reported and the function ends without a Return, which yields False.
    ''' </summary>
    Public Overridable Function CreaDatatableFiltri() As Boolean
        Dim MyRow As DataRow() = Nothing
        Dim i As Integer
        Dim strSelFiltriRecent As String = ""
        Dim strAppoggio() As String = Nothing
        Dim strAppoggioNomeValor() As String = Nothing

        i = 0

        Try
            dsFiltri.Tables.Add("FILTRI1")
            dsFiltri.Tables("FILTRI1").Columns.Add("xx_nome", GetType(System.String))
            dsFiltri.Tables("FILTRI1").Columns.Add("xx_valore", GetType(System.String))

            i = 0
            ' The loop runs 0 to 10 inclusive, giving eleven rows. Each row takes its name from
            ' the dttCampi row whose cb_nomcampo is ".", so dttCampi must already contain that
            ' row. A name of "." marks an empty slot, which Zoom ignores.
            For i = 0 To 10
                MyRow = dttCampi.Select("cb_nomcampo = '.'")
                dsFiltri.Tables("FILTRI1").Rows.Add(New Object() {MyRow(0).Item("cb_nomcampo").ToString, ""})
            Next

            ' Marks the placeholder rows as unchanged before any saved values are written.
            dsFiltri.AcceptChanges()

            ' The saved setting holds entries separated by ";", each as "name|value". For example,
            ' "A|x;.|;B|y" fills row 0 with A/x, leaves row 1 as a placeholder and fills row 2
            ' with B/y.
            strSelFiltriRecent = NTSCStr(oMenu.GetSettingBus("BNCRHLFL", "RECENT", ".", "Filtri1_" & Me.oCallParams.strTipo, "", " ", ""))

            If strSelFiltriRecent.Trim.Length > 0 Then
                strAppoggio = strSelFiltriRecent.Split(";"c)

                ' Entry i always goes to row i, so positions are kept. Blank entries and "."
                ' entries leave their row untouched.
                For i = 0 To strAppoggio.Length - 1
                    If strAppoggio(i).Trim <> "" Then
                        strAppoggioNomeValor = strAppoggio(i).Split("|"c)

                        If strAppoggioNomeValor(0) <> "." Then
                            dsFiltri.Tables("FILTRI1").Rows(i)("xx_nome") = strAppoggioNomeValor(0)
                            dsFiltri.Tables("FILTRI1").Rows(i)("xx_valore") = strAppoggioNomeValor(1)
                        End If
                    End If

                    ' The check comes after the entry is applied, so entry 10 is still used. The
                    ' loop then stops before index 11, matching the eleven rows created above.
                    If i > 9 Then
                        Exit For
                    End If
                Next
            End If

            dsFiltri.AcceptChanges()

            Return True
        Catch Err As System.Exception
            Dim StrResult As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Chooses between a field lookup for the filter grid and the standard lookup for any other
    ''' focused control. Does nothing when no control has focus.
    ''' </summary>
    Public Overridable Sub Zoom()
        Dim MyctlFocused As Control = Nothing
        Dim strStrIn As String = ""
        Dim MyPar As New CLE__PATB

        Try
            MyctlFocused = NTSFindControlFocused(Me)
            If MyctlFocused Is Nothing Then Exit Sub

            ' In the grid, the current row's field name picks the lookup, and placeholder rows
            ' named "." get none.
            If grFiltri1.ContainsFocus Then
                If NTSCStr(grvFiltri1.NTSGetCurrentDataRow()("xx_nome")) = "." Then
                    Exit Sub
                End If

                strStrIn = NTSCStr(grvFiltri1.NTSGetCurrentDataRow()("xx_valore"))
                Call ApriZoomTabella(strStrIn, NTSCStr(grvFiltri1.NTSGetCurrentDataRow()("xx_nome")))
            Else
                NTSCallStandardZoom()
            End If

            ' Focus goes back to the control that had it before the lookup opened.
            MyctlFocused.Focus()
        Catch Err As System.Exception
            Dim StrResult As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Exits silently when NTSFindControlForZoom finds no control. The lookup name comes from
    ''' TrovaNomeZoomHlvl for the field, and the starting value is read from grvFiltri1.EditingValue
    ''' rather than from strIn.
    ''' </summary>
    Public Overridable Sub ApriZoomTabella(ByRef strIn As String, ByVal strCampo As String)
        Dim MyControl As Control = NTSFindControlForZoom()

        If MyControl Is Nothing Then
            Exit Sub
        End If

        Dim MyPar As New CLE__PATB
        Dim strNomeZoom As String = ""

        Try
            strNomeZoom = CType(oMenu.oCleComm, CLELBMENU).TrovaNomeZoomHlvl(strCampo)

            ' An empty lookup name shows a translated error naming the field, and no lookup opens.
            If strNomeZoom = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, _
                        128586809070468750, _
                        "Zoom per campo |'" & strCampo & "'| non trovato (TrovaNomeZoomHlvl)"))
                Exit Sub
            ElseIf strNomeZoom = "ZOOMHLVL" Then
                MyPar.strTipo = Me.oCallParams.strTipo
                MyPar.strDescr = strCampo 'Passa il nome del campo che selezionato
                NTSZOOM.strIn = NTSCStr(grvFiltri1.EditingValue)
                NTSZOOM.ZoomStrIn("ZOOMHLVL", DittaCorrente, MyPar)

                ' The cell is written only when the lookup's result differs from the value being
                ' edited. An unchanged result leaves the cell alone.
                If NTSZOOM.strIn <> NTSCStr(grvFiltri1.EditingValue) Then grvFiltri1.SetFocusedValue(NTSZOOM.strIn)
            Else
                SetFastZoom(NTSCStr(grvFiltri1.EditingValue), MyPar)
                NTSZOOM.strIn = NTSCStr(grvFiltri1.EditingValue)
                NTSZOOM.ZoomStrIn(strNomeZoom, DittaCorrente, MyPar)

                If NTSZOOM.strIn <> NTSCStr(grvFiltri1.EditingValue) Then grvFiltri1.SetFocusedValue(NTSZOOM.strIn)
            End If
        Catch Err As System.Exception
            Dim StrResult As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Turns user text into an SQL pattern through CStrSQL. A trailing "*" is dropped only when the
    ''' text is longer than one character. With bApplicaPerc, "%" is appended, and it is also
    ''' prepended when ckOttimistico is checked. Example: "RO*SS*" with bApplicaPerc True and
    ''' ckOttimistico off becomes "RO*SS", CStrSQL receives "RO*SS%", and the replacement then gives
    ''' RO%SS%. On error the result is "''".
    ''' </summary>
    Public Overridable Function CampoTesto(ByVal strTesto As String, ByVal bApplicaPerc As Boolean) As String
        Dim strAppoggio As String = ""
        Dim strPerc As String = ""

        Try
            If bApplicaPerc Then
                strPerc = "%"
            End If

            If strTesto.Length > 1 Then
                If strTesto.EndsWith("*") Then
                    strTesto = strTesto.Substring(0, strTesto.Length - 1)
                End If
            End If

            If ckOttimistico.Checked Then
                strAppoggio = CStrSQL(strPerc & strTesto & strPerc)
            Else
                strAppoggio = CStrSQL(strTesto & strPerc)
            End If

            ' These replacements run on CStrSQL's output: "?" becomes "_" and each remaining "*"
            ' becomes "%". A lone "*" input survives the trim above and ends up as "%".
            strAppoggio = strAppoggio.Replace("?", "_").Replace("*", "%")

            Return strAppoggio
        Catch Err As System.Exception
            Dim StrResult As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return "''"
        End Try
    End Function

    Public Overridable Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim bVerDittaCorrente As Boolean = False

        ' bVerDittaCorrente is true only when fmSelezioneDitta is shown and opCorrente is chosen.
        ' The same flag is passed to whichever kind-specific builder runs.
        If fmSelezioneDitta.Visible AndAlso opCorrente.Checked Then
            bVerDittaCorrente = True
        End If

        Try
            ' Opportunities need at least one status box ticked. Otherwise a message appears and
            ' the form stays open with its outputs unchanged.
            If oCallParams.strTipo = "OPPORTUN" Then
                If Not (ckOppoStatusD.Checked OrElse ckOppoStatusA.Checked OrElse ckOppoStatusO.Checked OrElse ckOppoStatusS.Checked OrElse ckOppoStatusC.Checked OrElse _
                ckOppoStatusZ.Checked) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, _
                    130138668069967418, _
                    "Attenzione!" & vbCrLf & _
                    "Selezionare almeno uno 'Status' Opportunità."))
                    Exit Sub
                End If
            End If

            ' strDescr is set to "T" on OK just as on cancel.
            oCallParams.strDescr = "T"
            ' Grid filters go into strWhereOut first, then the kind-specific ones. A kind not
            ' listed below gets only the grid filters.
            AggiungiFiltriGriglia()

            Select Case oCallParams.strTipo
                Case "LEADS"
                    AggiungiFiltriLeads(bVerDittaCorrente)
                Case "OPPORTUN"
                    AggiungiFiltriOpportun(bVerDittaCorrente)
                Case "CRACT"
                    AggiungiFiltriCract(bVerDittaCorrente)
                Case "TESTOFF"
                    AggiungiFiltriTestoff(bVerDittaCorrente)
                Case "ORGANIG"
                    AggiungiFiltriOrganig(bVerDittaCorrente)
            End Select

            ' The last character of the accumulated strWhereOut is dropped and the rest trimmed
            ' before hand-over. An empty string is passed on as is.
            If strWhereOut <> "" Then
                strWhereOut = strWhereOut.Substring(0, strWhereOut.Length - 1).Trim
            End If

            oCallParams.strOut = strWhereOut
            ' CANCELZOOM False tells the caller to use strOut. Close then raises FormClosed, which
            ' saves the recent filters.
            oCallParams.CANCELZOOM = False

            Me.Close()
        Catch Err As System.Exception
            Dim StrResult As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Leaves strOut empty and sets CANCELZOOM True. The caller can therefore tell a cancel apart
    ''' from an OK with no conditions.
    ''' </summary>
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            oCallParams.strOut = ""
            oCallParams.strDescr = "T"
            oCallParams.CANCELZOOM = True
            Me.Close()
        Catch Err As System.Exception
            Dim StrResult As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " Selezione Leads "
    ''' <summary>
    ''' Opens ZOOMLEADS with bVisGriglia False and bLiv2 True. Its strOut, trimmed, is kept in
    ''' strWhereLeadsEx as an extra lead condition.
    ''' </summary>
    Public Overridable Sub cmdSelLeads_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelLeads.Click
        Dim MyPar As New CLE__PATB

        Try
            ' Clearing first means a lookup that throws leaves no earlier selection behind.
            strWhereLeadsEx = ""
            MyPar.bVisGriglia = False
            MyPar.bLiv2 = True

            NTSZOOM.strIn = ""
            NTSZOOM.ZoomStrIn("ZOOMLEADS", DittaCorrente, MyPar)
            strWhereLeadsEx = MyPar.strOut.Trim

            ' A cancelled lookup discards whatever strOut held.
            If MyPar.CANCELZOOM Then strWhereLeadsEx = ""
        Catch Err As System.Exception
            Dim StrResult As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " Lock Filtri "
    ''' <summary>
    ''' Each click flips whether xx_nome can be edited. Focus then returns to the grid.
    ''' </summary>
    Public Overridable Sub cmdLock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLock.Click
        Try
            xx_nome.Enabled = Not xx_nome.Enabled
            grvFiltri1.Focus()
        Catch Err As System.Exception
            Dim StrResult As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " Carica Filtri Salvati "
    ''' <summary>
    ''' Reloads the grid from the stored recent filters via CaricaRecent, replacing the current
    ''' values.
    ''' </summary>
    Public Overridable Sub cmdCaricaFiltri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCaricaFiltri.Click
        Try
            CaricaRecent()
        Catch Err As System.Exception
            Dim StrResult As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " Azzera Filtri (Condizioni) "
    ''' <summary>
    ''' Resets the current kind's fields to neutral values. Combos become "T", code fields "0", text
    ''' fields empty, and date ranges span 01/01/1900 to 31/12/2099 via IntSetDate.
    ''' </summary>
    Public Overridable Sub cmdAzzeraFiltri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAzzeraFiltri.Click
        Dim i As Integer = 0

        Try
            Select Case oCallParams.strTipo
                Case "LEADS"
                    cbLeadTipo.SelectedValue = "T"
                    edLeadRagsoc.Text = ""
                    edLeadSiglaric.Text = ""
                    edLeadCitta.Text = ""
                    edLeadProv.Text = ""
                    cbLeadStatus.SelectedValue = "T"
                    cbLeadContattati.SelectedValue = "T"
                    cbLeadInteressati.SelectedValue = "T"
                    cbLeadPrivacy.SelectedValue = "T"
                    edLeadOpnome.Text = ""
                    edLeadContatto.Text = ""
                    edLeadInlavoraz.Text = ""
                    edLeadCampagna.Text = "0"
                    edLeadCapogruppo.Text = "0"
                    edLeadStatusComm.Text = "0"
                    strWhereLeadsEx = ""

                Case "OPPORTUN"
                    edOppOggetto.Text = ""
                    ' Ticking a status box that was clear raises its CheckedChanged event. For C
                    ' and Z, that runs the date-field rules below.
                    ckOppoStatusD.Checked = True
                    ckOppoStatusA.Checked = True
                    ckOppoStatusO.Checked = True
                    ckOppoStatusS.Checked = True
                    ckOppoStatusC.Checked = True
                    ckOppoStatusZ.Checked = True
                    edOppArticolo.Text = ""
                    edOppLead.Text = "0"
                    edOppDataDa.Text = IntSetDate("01/01/1900")
                    edOppDataA.Text = IntSetDate("31/12/2099")
                    edOppDataDacreaz.Text = IntSetDate("01/01/1900")
                    edOppDataAcreaz.Text = IntSetDate("31/12/2099")

                Case "CRACT"
                    edCractOggetto.Text = ""
                    cbCractStatus.SelectedValue = "T"
                    edCractTipatt.Text = "0"
                    edCractLead.Text = "0"
                    edCractOpportun.Text = "0"
                    edCractCampagna.Text = "0"
                    edCractDtprevDa.Text = IntSetDate("01/01/1900")
                    edCractDtprevA.Text = IntSetDate("31/12/2099")
                    edCractDtesecDa.Text = IntSetDate("01/01/1900")
                    edCractDtesecA.Text = IntSetDate("31/12/2099")
                    cbCractPartecipa.SelectedValue = "T"

                Case "TESTOFF"
                    edOffOggetto.Text = ""
                    edOffLead.Text = "0"
                    edOffOpportun.Text = "0"
                    edOffCampagna.Text = "0"
                    edOffDtoffDa.Text = IntSetDate("01/01/1900")
                    edOffDtoffA.Text = IntSetDate("31/12/2099")
                    edOffDtscadDa.Text = IntSetDate("01/01/1900")
                    edOffDtscadA.Text = IntSetDate("31/12/2099")
                    cbOffEvaso.SelectedValue = "T"
                    cbOffAnnullato.SelectedValue = "T"
                    cbOffConfermato.SelectedValue = "T"
                    cbOffRilasciato.SelectedValue = "T"
                    cbOffChiuso.SelectedValue = "T"
                    cbOffRifiutato.SelectedValue = "T"

                ' For ORGANIG, edPersStatus is reset to "0" and every other person field is
                ' cleared.
                Case "ORGANIG"
                    edPersStatus.Text = "0"

                    edPersProv.Text = ""
                    edPersCitta.Text = ""
                    edPersCAP.Text = ""
                    edPersFax.Text = ""
                    edPersEmail.Text = ""
                    edPersCellulare.Text = ""
                    edPersTelefono.Text = ""
                    edPersReparto.Text = ""
                    edPersDivisione.Text = ""
                    edPersSede.Text = ""
                    edPersCognome.Text = ""
                    edPersRuolo.Text = ""
                    edPersNome.Text = ""
            End Select

            ' Every grid row's value is cleared but its field name is kept, so the chosen fields
            ' stay in place.
            For i = 0 To dsFiltri.Tables("FILTRI1").Rows.Count - 1
                dsFiltri.Tables("FILTRI1").Rows(i)("xx_valore") = ""
            Next
        Catch Err As System.Exception
            Dim StrResult As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " Gestione Contattati "
    ''' <summary>
    ''' Boxes C and Z share the opportunity date range. Ticking either passes both date fields to
    ''' GctlSetVisEnab with False. Clearing one resets the range to 01/01/1900 to 31/12/2099 and
    ''' disables the fields only when the other box is also clear.
    ''' </summary>
    Public Overridable Sub ckOppoStatusC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckOppoStatusC.CheckedChanged
        Try
            If ckOppoStatusC.Checked Then
                GctlSetVisEnab(edOppDataDa, False)
                GctlSetVisEnab(edOppDataA, False)
            Else
                If Not ckOppoStatusZ.Checked Then
                    edOppDataDa.Text = IntSetDate("01/01/1900")
                    edOppDataA.Text = IntSetDate("31/12/2099")
                    edOppDataDa.Enabled = False
                    edOppDataA.Enabled = False
                End If
            End If
        Catch Err As System.Exception
            Dim StrResult As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors ckOppoStatusC_CheckedChanged with the roles of C and Z swapped. The date fields are
    ''' reset only once both boxes are clear.
    ''' </summary>
    Public Overridable Sub ckOppoStatusZ_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckOppoStatusZ.CheckedChanged
        Try
            If ckOppoStatusZ.Checked Then
                GctlSetVisEnab(edOppDataDa, False)
                GctlSetVisEnab(edOppDataA, False)
            Else
                If Not ckOppoStatusC.Checked Then
                    edOppDataDa.Text = IntSetDate("01/01/1900")
                    edOppDataA.Text = IntSetDate("31/12/2099")
                    edOppDataDa.Enabled = False
                    edOppDataA.Enabled = False
                End If
            End If
        Catch Err As System.Exception
            Dim StrResult As String = GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

End Class
