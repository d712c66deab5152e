' Drives the form for editing or creating one CRM activity (table CRACT) and its linked operator
' rows (CRACTOPP), with the business object oCleCrac doing the loading, saving, restoring and
' deleting. The Load handler decodes the caller's parameter string, opens the activity, checks the
' user's access, then either prepares a new row or locks the form read-only for other users'
' activities. The toolbar handlers then drive saving, deleting, restoring and lookup zooms through
' oCleCrac, tlbSalva.Enabled and the row state. FormClosing saves only while tlbSalva is enabled,
' so code that disables it controls whether closing triggers a save.
Imports DevExpress.XtraBars
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.Controls
Imports SytaVan.CLN__STD

Partial Public Class FRMCRCRAC
    Inherits FRM__CHIL

    ''' <summary>
    ''' Fills dsCrac through oCleCrac.ApriCract, closing the form when loading fails or an access
    ''' check fails. Afterwards, bNoupdate is True when the activity is new and False when an
    ''' existing one was loaded. Errors go to GestError instead of being raised.
    ''' </summary>
    Public Overridable Sub FRMCRCRAC_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

        Dim nProgr As Integer = 0
        Dim bTrovato As Boolean = False
        Dim sParams() As String
        Dim sCODCRACT_Param As String = ""
        Dim UltCA_CODCRACT() As String
        Dim sDataStart As String = ""
        Dim bNoupdate As Boolean = False


        Try

            InitControls()

            ' Any nonzero setting value turns the option on, so "0" or a missing setting leaves it
            ' off.
            oCleCrac.bUsaLeadApertura = Val(oMenu.GetSettingBus("BSCRCRAC", "OPZIONI", ".", "UsaLeadApertura", "0", ".", "0")) <> 0



            If oCallParams Is Nothing Then
                oCallParams = New CLE__CLDP()
            Else
                ' Long parameters use fixed-width fields: activity at 0–8, lead at 10–18,
                ' opportunity at 20–28, ddMMyyyy start date at 30–37 and hhmm time at 39–42. For
                ' example "1430" becomes 14.3 in dtOraStart.
                If oCallParams.strParam.Length > 40 OrElse oCallParams.strNomProg = "BNXXWMAI" Then
                    nProgr = NTSCInt(oCallParams.strParam.Substring(0, 9))
                    lCodlead = NTSCInt(oCallParams.strParam.Substring(10, 9))
                    lCodoppo = NTSCInt(oCallParams.strParam.Substring(20, 9))

                    sDataStart = oCallParams.strParam.Substring(30, 8)
                    oCleCrac.strDataStart = IntSetDate(sDataStart.Substring(0, 2) & "/" & sDataStart.Substring(2, 2) & "/" & sDataStart.Substring(4, 4))
                    oCleCrac.dtOraStart = NTSCDec(oCallParams.strParam.Substring(39, 4)) / 100

                    ' The padding to 60 characters lets Substring(44, 8) run even when the string
                    ' is shorter than 52 characters. A caller marker there turns on bNoCrm.
                    oCallParams.strParam = oCallParams.strParam.PadRight(60)
                    If oCallParams.strParam.Substring(44, 8).Trim = "BNXXCMAI" Then oCleCrac.bNoCrm = True

                    sCODCRACT_Param = oCallParams.strPar2
                Else
                    ' Short parameters are split on semicolons, and the activity number is the
                    ' second field. With one field or none, nProgr stays 0, which means a new
                    ' activity.
                    sParams = oCallParams.strParam.Split(CChar(";"))
                    If sParams.Length > 1 Then
                        nProgr = NTSCInt(sParams(1))
                    Else
                        nProgr = 0
                    End If
                End If
            End If
            ' Binding, the access checks and every later reference to Rows(0) all depend on
            ' ApriCract having filled dsCrac.
            If Not oCleCrac.ApriCract(DittaCorrente, nProgr, dsCrac) Then
                Me.Close()
                Return
            End If

            dcCrac.DataSource = dsCrac.Tables("CRACT")
            dcCracOpp.DataSource = dsCrac.Tables("CRACTOPP")

            dsCrac.AcceptChanges()


            If Not oCleCrac.bNoCrm Then
                If Not oMenu.IsCrmUser(DittaCorrente, False, "", "", "", "") Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128836724092064000, "Accesso non consentito : operatore non definito come utente CRM nella cract degli operatori e/o nell'anagrafica ditta -> ditte abilitate per operatore"))
                    Me.Close()
                    Return
                End If
                ' When the activity was requested but no row came back, the operator is refused
                ' access. In CRM mode this check is skipped for parameter strings longer than 50
                ' characters.
                If oCallParams.strParam.Length <= 50 And nProgr <> 0 And dsCrac.Tables("CRACT").Rows.Count = 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129538333831601563, "Accesso non consentito : operatore non autorizzato ad operare in modifica dell'attività '|" & nProgr & "|'"))
                    Me.Close()
                    Return
                End If
            Else
                If nProgr <> 0 And dsCrac.Tables("CRACT").Rows.Count = 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129095769679314681, "Accesso non consentito : operatore non autorizzato ad operare in modifica dell'attività '|" & nProgr & "|'"))
                    Me.Close()
                    Return
                End If
            End If


            If nProgr <> 0 And dsCrac.Tables("CRACT").Rows.Count <> 0 Then

                ' VB's And does not short-circuit, so CercaAccessiCrmDaCract runs even when the
                ' user owns the activity. A user who is not the owner and lacks CRM access may
                ' still work on it if listed as cap_opcrmincpr in CRACTOPP, which also switches on
                ' lead-based opening.
                If NTSCStr(dsCrac.Tables("CRACT").Rows(0)("ca_opnome")).ToUpper <> oApp.User.Nome.ToUpper And Not oMenu.CercaAccessiCrmDaCract(DittaCorrente, nProgr, bTrovato) Then
                    If dsCrac.Tables("CRACTOPP").Select("cap_opcrmincpr = " & CStrSQL(oApp.User.Nome)).Length > 0 Then
                        oCleCrac.bUsaLeadApertura = True
                    Else
                        oApp.MsgBoxErr(oApp.Tr(Me, 128909043540209400, "Accesso non consentito : operatore non autorizzato ad operare in modifica dell'attività '|" & nProgr & "|'"))
                        Me.Close()
                        Return
                    End If
                End If

                If oCleCrac.bUsaLeadApertura Then
                    ' With lead-based opening, the lead and opportunity come from the loaded
                    ' activity and replace any values taken from the parameters.
                    lCodlead = NTSCInt(dsCrac.Tables("CRACT").Rows(0)("ca_codlead"))
                    lCodoppo = NTSCInt(dsCrac.Tables("CRACT").Rows(0)("ca_codoppo"))
                End If
            End If

            Bindcontrols()
            grCractop.DataSource = dcCracOpp

            GctlSetRoules()

            Me.BringToFront()

            'Se non vengono selezionate attività
            If dsCrac.Tables("CRACT").Rows.Count = 0 Then
                ' No row means a new activity. Nuovo is expected to add the row that Rows(0)
                ' refers to below, and nProgr is kept as its code.
                bNoupdate = True
                oCleCrac.lCodCract = nProgr
                oCleCrac.Nuovo()

                dsCrac.Tables("CRACT").Rows(0)("ca_codlead") = lCodlead
                dsCrac.Tables("CRACT").Rows(0)("ca_organig") = oCallParams.dPar1
                dsCrac.Tables("CRACT").Rows(0)("ca_codoppo") = lCodoppo
                dsCrac.Tables("CRACT").Rows(0)("ca_codcamp") = oCleCrac.RitornaCampagnaDaOpportun(lCodoppo)

                ' More than six semicolon fields let the caller preset the opportunity and offer
                ' reference (fields 5–9), the subject (10), the notes (11) and autosave (12). Each
                ' field is read only if present, so a 7-field string sets just the opportunity and
                ' year. Notes use § for semicolons, which are turned back into ";" because ";" is
                ' the separator.
                UltCA_CODCRACT = oCallParams.strParam.Split(CChar(";"))
                If UltCA_CODCRACT.Length > 6 Then
                    dsCrac.Tables("CRACT").Rows(0)("ca_codoppo") = CStr(UltCA_CODCRACT(5))
                    dsCrac.Tables("CRACT").Rows(0)("ca_tdanno") = CStr(UltCA_CODCRACT(6))
                    If UltCA_CODCRACT.Length > 7 Then dsCrac.Tables("CRACT").Rows(0)("ca_tdserie") = CStr(UltCA_CODCRACT(7))
                    If UltCA_CODCRACT.Length > 8 Then dsCrac.Tables("CRACT").Rows(0)("ca_tdnumord") = CStr(UltCA_CODCRACT(8))
                    If UltCA_CODCRACT.Length > 9 Then dsCrac.Tables("CRACT").Rows(0)("ca_tdvers") = CStr(UltCA_CODCRACT(9))
                    If UltCA_CODCRACT.Length > 10 Then dsCrac.Tables("CRACT").Rows(0)("ca_oggetto") = CStr(UltCA_CODCRACT(10))
                    If UltCA_CODCRACT.Length > 11 Then dsCrac.Tables("CRACT").Rows(0)("ca_note") = CStr(UltCA_CODCRACT(11)).Replace("§"c, ";"c)
                    If UltCA_CODCRACT.Length > 12 Then bAutosave = CType(UltCA_CODCRACT(12), Boolean)
                End If

                dcCrac.MoveLast()
                If nProgr <> 0 Then
                    oCleCrac.AttivitEmailDefault()

                    ' An automatic save needs an activity type, so when the default e-mail setup
                    ' leaves ca_codtaco at 0, autosave is cancelled and the user must save by
                    ' hand.
                    If bAutosave And NTSCInt(dsCrac.Tables("CRACT").Rows(0)("ca_codtaco")) = 0 Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129615050397535125, "Non è stato definito un tipo di attività di default per l'invio delle e-mail." & vbCrLf & _
                                          "Impossibile procedere con la generazione automatica dell'attività." & vbCrLf & _
                                          "Completare i dati mancanti e salvare manualmente."))
                        bAutosave = False
                    End If
                End If
                GctlApplicaDefaultValue(False)


            Else
                bNoupdate = False
                ckCreaNota.Visible = False

                ' Accepting the loaded row and clearing bHasChanges means that binding and
                ' initialisation edits are not counted as user changes.
                dsCrac.Tables("CRACT").AcceptChanges()
                oCleCrac.bHasChanges = False
            End If

            dcCrac.ResetBindings(False)
            dcCrac.MoveFirst()

            tsCrac.SelectedTabPageIndex = 0


            ' An existing activity opened by someone who is neither its owner nor granted access
            ' through bTrovato becomes read-only. Disabling tlbSalva also stops FormClosing from
            ' trying to save.
            If Not bNoupdate And Not bTrovato And NTSCStr(dsCrac.Tables("CRACT").Rows(0)("ca_opnome")).ToUpper <> oApp.User.Nome.ToUpper Then
                CType(edCa_oggetto, Control).Enabled = False

                CType(edCa_codlead, Control).Enabled = False
                CType(edCa_codoppo, Control).Enabled = False
                CType(edCa_codcamp, Control).Enabled = False

                CType(edCa_opnomeinc, Control).Enabled = False
                CType(edCa_codtaco, Control).Enabled = False
                CType(cbCa_modoppo, Control).Enabled = False
                CType(cbCa_status, Control).Enabled = False
                CType(edCa_luogo, Control).Enabled = False
                CType(edCa_persona, Control).Enabled = False
                CType(edCa_altrep, Control).Enabled = False
                edCa_note.Enabled = False

                CType(edCa_dataes, Control).Enabled = False
                CType(edXx_oraes, Control).Enabled = False
                CType(edCa_dataprev, Control).Enabled = False
                CType(edXx_oraprev, Control).Enabled = False

                CType(edXx_temppr, Control).Enabled = False

                grvCractop.Enabled = False

                tlbSalva.Enabled = False
                tlbSalvaEsci.Enabled = False
                tlbSalvaNuovo.Enabled = False
                tlbRipristina.Enabled = False
                tlbCancella.Enabled = False
                tlbZoom.Enabled = False
                tlbRecRestore.Enabled = False
                tlbRecDelete.Enabled = False
                tlbEmail.Enabled = False
                tlbOle.Enabled = False

            End If

            ' For a new activity the key fields go through GctlSetVisEnab and defaults are applied
            ' again. For an existing one the lead and activity type are simply locked.
            If bNoupdate Then
                GctlSetVisEnab(edCa_codlead, False)
                GctlSetVisEnab(edCa_codoppo, False)
                GctlSetVisEnab(edCa_codcamp, False)
                GctlSetVisEnab(edCa_codtaco, False)

                GctlApplicaDefaultValue(False)
            Else
                CType(edCa_codlead, Control).Enabled = False
                CType(edCa_codtaco, Control).Enabled = False
            End If

            ' A non-CRM caller whose user is not a CRM user cannot change the lead, opportunity,
            ' campaign or organisation links.
            If oCleCrac.bNoCrm And Not oMenu.IsCrmUser(DittaCorrente, False, "", "", "", "") Then
                CType(edCa_codlead, Control).Enabled = False
                CType(edCa_codoppo, Control).Enabled = False
                CType(edCa_codcamp, Control).Enabled = False
                CType(edCa_organig, Control).Enabled = False
            End If

            ' The operator passed in strPar2 is written to the first CRACTOPP row.
            If sCODCRACT_Param <> "" Then dsCrac.Tables("CRACTOPP").Rows(0)("cap_opcrmincpr") = sCODCRACT_Param

            'Salvataggio automatico.
            If bAutosave Then
                ' tlbSalva is disabled before Close so that FormClosing does not save a second
                ' time. If the save fails, the form stays open.
                If Not oCleCrac.Salva(False) Then Exit Sub
                Call RichiestaEmail()
                tlbSalva.Enabled = False
                Me.Close()
            End If

            AbilitaDisabilitaCractopp()
            NumeroPost()

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub

    ''' <summary>
    ''' Recursively sets Dock to None on the control and all its descendants, depth first.
    ''' </summary>
    Public Overridable Sub RimuoviDock(ByVal oParent As Control)
        Try
            oParent.Dock = System.Windows.Forms.DockStyle.None

            For Each oCtl As Control In oParent.Controls
                RimuoviDock(oCtl)
            Next

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Closing is cancelled when the form's Salva(True) fails. When tlbSalva is disabled, as in
    ''' read-only mode or after autosave, the form closes without saving.
    ''' </summary>
    Public Overridable Sub FRMCRCRAC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If tlbSalva.Enabled Then
                If Not Salva(True) Then
                    e.Cancel = True
                End If
            End If


        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMCRCRAC_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' Releases the binding sources and the dataset. Exceptions are swallowed, because the
            ' form is already closed.
            dcCrac.Dispose()
            dcCracOpp.Dispose()
            dsCrac.Dispose()

        Catch ex As Exception
        End Try

    End Sub


#Region "Toolbar su Form"

    Public Overridable Sub tlbSalvaEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalvaEsci.ItemClick
        Try

            ' The form stays open when the save fails.
            If Not Salva(False) Then Exit Sub

            Me.Close()

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Saves, then reuses the form for a new activity with the same lead and opportunity that were
    ''' kept at load time. Data bindings are removed while CRACT is cleared and the new row is
    ''' created, and only re-added afterwards.
    ''' </summary>
    Public Overridable Sub tlbSalvaNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalvaNuovo.ItemClick
        Dim nTIPOORI As Integer = 0

        Try

            If Not Salva(False) Then Exit Sub

            NTSFormClearDataBinding(Me)
            dsCrac.Tables("CRACT").Clear()
            ' After Clear, AcceptChanges leaves the table with no pending changes before Nuovo
            ' adds the new row.
            dsCrac.Tables("CRACT").AcceptChanges()
            oCleCrac.Nuovo()

            NTSFormAddDataBinding(dcCrac, Me)

            ' Unlike the new-activity path in Load, ca_organig is not set here.
            dsCrac.Tables("CRACT").Rows(0)("ca_codlead") = lCodlead
            dsCrac.Tables("CRACT").Rows(0)("ca_codoppo") = lCodoppo
            dsCrac.Tables("CRACT").Rows(0)("ca_codcamp") = oCleCrac.RitornaCampagnaDaOpportun(lCodoppo)

            dcCrac.MoveLast()
            GctlApplicaDefaultValue(False)

            dcCrac.ResetBindings(False)
            dcCrac.MoveFirst()

            tsCrac.SelectedTabPageIndex = 0

            GctlSetVisEnab(edCa_oggetto, False)

            GctlSetVisEnab(edCa_codlead, False)

            GctlSetVisEnab(edCa_codoppo, False)
            GctlSetVisEnab(edCa_codcamp, False)

            GctlSetVisEnab(edCa_opnomeinc, False)
            GctlSetVisEnab(edCa_codtaco, False)
            GctlSetVisEnab(cbCa_modoppo, False)
            GctlSetVisEnab(cbCa_status, False)
            GctlSetVisEnab(edCa_luogo, False)
            GctlSetVisEnab(edCa_persona, False)
            GctlSetVisEnab(edCa_altrep, False)
            GctlSetVisEnab(edCa_note, False)

            GctlSetVisEnab(edCa_dataes, False)
            GctlSetVisEnab(edXx_oraes, False)
            GctlSetVisEnab(edCa_dataprev, False)

            GctlSetVisEnab(edXx_oraprev, False)
            GctlSetVisEnab(edXx_temppr, False)

            GctlSetVisEnab(grvCractop, False)
            GctlSetVisEnab(tlbSalva, False)
            GctlSetVisEnab(tlbSalvaEsci, False)
            GctlSetVisEnab(tlbSalvaNuovo, False)
            GctlSetVisEnab(tlbRipristina, False)
            GctlSetVisEnab(tlbCancella, False)
            GctlSetVisEnab(tlbZoom, False)
            GctlSetVisEnab(tlbRecRestore, False)
            GctlSetVisEnab(tlbRecDelete, False)
            GctlSetVisEnab(tlbOle, False)

            GctlApplicaDefaultValue(False)

            CType(edCa_codlead, NTSTextBox).Focus()

            NumeroPost()

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try

            ' The result is ignored, because Salva handles its own failure reporting.
            Salva(False)

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Try

            Select Case oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 127791952085312500, "Cancellare l'attività?"))
                Case Windows.Forms.DialogResult.No
                    Exit Sub

                Case Windows.Forms.DialogResult.Yes
                    ' Deletion goes through the business object's Salva with True, whereas the
                    ' save paths pass False. The form closes only if this succeeds.
                    If Not oCleCrac.Salva(True) Then Exit Sub

                    Call RichiestaEmail()

                    Me.Close()
            End Select

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try

            ' Commits the value being edited, so the restore works on current data.
            ValidaLastControl()

            ' When called from code with no sender, the prompt is skipped and treated as Yes.
            Select Case If(sender IsNot Nothing, oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128909151560239035, "Ripristinare le modifiche apportate?")), Windows.Forms.DialogResult.Yes)
                Case Windows.Forms.DialogResult.No
                    Exit Sub

                Case Windows.Forms.DialogResult.Yes
                    'Mi riposiziono sullo stesso record con un refresh della dataview
                    If dsCrac.Tables("CRACT").Rows(0).RowState = DataRowState.Added Then
                        dsCrac.Tables("CRACT").Rows(0).AcceptChanges()
                        oCleCrac.bHasChanges = False
                        Me.Close()
                    Else
                        ' A saved activity is reloaded at the current binding position and filter.
                        oCleCrac.Ripristina(dcCrac.Position, dcCrac.Filter)
                    End If

            End Select

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens a lookup that depends on the focused editor. The opportunity lookup is filtered by
    ''' lead, and the person and organisation lookups go through the lead's account when there is
    ''' one. The offer lookup fills the year, series, number and version, and any other editor gets
    ''' the standard zoom.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim dtRigaSel As New DataTable, oPrm As New CLE__PATB, dtGrigliaOff As DataTable, oPrmOff As CLE__PATB
        Dim lContoAna As Integer

        Try

            If CType(edCa_codoppo, NTSTextBox).Focused Then
                NTSZOOM.strIn = CType(edCa_codoppo, DevExpress.XtraEditors.TextEdit).Text
                oPrm.lContoCF = NTSCInt(CType(edCa_codlead, DevExpress.XtraEditors.TextEdit).Text)
                NTSZOOM.ZoomStrIn("ZOOMOPPORTUN", DittaCorrente, oPrm)
                ' The opportunity is written back only when the lookup changed it, which avoids
                ' raising a change on an identical value.
                If NTSZOOM.strIn <> CType(edCa_codoppo, DevExpress.XtraEditors.TextEdit).Text Then
                    CType(edCa_codoppo, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If

            ElseIf CType(edCa_persona, NTSTextBox).Focused OrElse CType(edCa_organig, NTSTextBox).Focused Then
                ' A valid lead with a linked account switches the organisation lookup to that
                ' account (type "I"). Otherwise the lookup is filtered by the lead code (type
                ' "L").
                If NTSCInt(CType(edCa_codlead, DevExpress.XtraEditors.TextEdit).Text) > 0 AndAlso oMenu.ValCodiceDb(NTSCStr(CType(edCa_codlead, DevExpress.XtraEditors.TextEdit).Text), DittaCorrente, "LEADS", "N", "", dtRigaSel, "", "", "") Then
                    lContoAna = NTSCInt(dtRigaSel.Rows(0)("le_conto"))
                End If

                SetFastZoom(edCa_persona.Text, oPrm)

                If CType(edCa_persona, NTSTextBox).Focused Then
                    NTSZOOM.strIn = CType(edCa_persona, DevExpress.XtraEditors.TextEdit).Text
                End If
                If lContoAna <> 0 Then
                    oPrm.lContoCF = lContoAna
                    oPrm.strTipo = "I"
                Else
                    oPrm.lContoCF = NTSCInt(CType(edCa_codlead, DevExpress.XtraEditors.TextEdit).Text)
                    oPrm.strTipo = "L"
                End If

                NTSZOOM.ZoomStrIn("ZOOMORGANIG", DittaCorrente, oPrm)


                If CType(edCa_persona, NTSTextBox).Focused Then
                    ' For the person field, the chosen contact's two description parts are
                    ' appended, space-separated, to any existing text. For example, "A" plus "B"
                    ' and an empty second part gives "A B".
                    If NTSCInt(NTSZOOM.strIn) > 0 AndAlso oMenu.ValCodiceDb(NTSCStr(NTSZOOM.strIn), DittaCorrente, "ORGANIG", "N", "", dtRigaSel, "", "", "") Then
                        If CType(edCa_persona, DevExpress.XtraEditors.TextEdit).Text <> "" Then CType(edCa_persona, DevExpress.XtraEditors.TextEdit).Text = CType(edCa_persona, DevExpress.XtraEditors.TextEdit).Text & " "
                        CType(edCa_persona, DevExpress.XtraEditors.TextEdit).Text = CType(edCa_persona, DevExpress.XtraEditors.TextEdit).Text & (NTSCStr(dtRigaSel.Rows(0)("og_descont")) & " " & NTSCStr(dtRigaSel.Rows(0)("og_descont2"))).Trim
                    End If
                Else
                    CType(edCa_organig, NTSTextBox).NTSTextDB = NTSZOOM.strIn
                End If
                ValidaLastControl()

            ElseIf CType(edCa_tdnumord, NTSTextBox).Focused Then
                oPrmOff = New CLE__PATB
                ' Limits the offer lookup to offers of the current lead. The selection comes back
                ' as a DataTable in oParam, and only its first row is used.
                oPrmOff.strDescr = " td_codlead = " & CStr(NTSCInt(CType(edCa_codlead, DevExpress.XtraEditors.TextEdit).Text))
                oPrmOff.lContoCF = NTSCInt(CType(edCa_codlead, DevExpress.XtraEditors.TextEdit).Text)
                oPrmOff.strIntegr = ""
                NTSZOOM.ZoomStrIn("ZOOMTESTOFF", DittaCorrente, oPrmOff)
                dtGrigliaOff = CType(oPrmOff.oParam, DataTable)
                If dtGrigliaOff IsNot Nothing AndAlso dtGrigliaOff.Rows.Count > 0 Then
                    CType(edCa_tdanno, NTSTextBox).NTSTextDB = NTSCStr(dtGrigliaOff.Rows(0)("td_anno"))
                    CType(edCa_tdserie, NTSTextBox).NTSTextDB = NTSCStr(dtGrigliaOff.Rows(0)("td_serie"))
                    CType(edCa_tdnumord, NTSTextBox).NTSTextDB = NTSCStr(dtGrigliaOff.Rows(0)("td_numord"))
                    CType(edCa_tdvers, NTSTextBox).NTSTextDB = NTSCStr(dtGrigliaOff.Rows(0)("td_vers"))
                End If
            Else
                NTSCallStandardZoom()
            End If

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRecRestore_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecRestore.ItemClick
        Try

            ' Restores the current operator row. AcceptChanges then marks the table as unchanged.
            If Not grvCractop.NTSRipristinaRigaCorrenteBefore(dcCracOpp, True) Then Exit Sub

            grvCractop.NTSRipristinaRigaCorrenteAfter()
            dsCrac.Tables("CRACTOPP").AcceptChanges()

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRecDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecDelete.ItemClick
        Try

            ' Deleting an operator row saves the whole activity at once and triggers the e-mail
            ' request. Nothing happens if the delete or the save is refused.
            If Not grvCractop.NTSDeleteRigaCorrente(dcCracOpp, True, Nothing) Then Exit Sub

            If Not oCleCrac.Salva(False) Then Exit Sub

            Call RichiestaEmail()

            dsCrac.Tables("CRACTOPP").AcceptChanges()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

End Class
