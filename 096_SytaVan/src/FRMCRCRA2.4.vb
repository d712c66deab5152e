' Edits one CRM activity held in the CRACT table, together with its participant rows in CRACTOPP.
' oCleCrac.ApriCract loads both into dsCrac, and the dcCrac and dcCracOpp binding sources show
' them. The Load handler decodes the caller's parameters, opens the activity and runs access
' checks that close the form when they fail. It then either builds a new prefilled record or marks
' the loaded one as unchanged, and disables the fields this operator may not edit. Toolbar
' handlers save, delete, restore, zoom and open associated objects, several of them saving through
' oCleCrac.Salva and then calling RichiestaEmail. Closing passes through Me.Salva(True), which can
' veto the close, and FormClosed then disposes the data objects.
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__BASE
Imports SytaVan.CLC__ENTITY
Imports SytaVan.CLE__CLDP
Imports SytaVan.NTSZOOM
Imports SytaVan.CLE__PATB
Imports SytaVan.CLE__MENU
Imports SytaVan.CLNUTIL
Imports DevExpress.XtraBars
Imports System.Drawing


Partial Public Class FRMCRCRA2

    Inherits FRM__CHIL

#Region " Dichiarazioni "

#End Region ' Dichiarazioni

#Region " Events "

    ''' <summary>
    ''' Order matters here: controls are initialised before the data is opened, bindings are made
    ''' only after the access checks pass, and the new-or-existing choice depends on whether
    ''' ApriCract returned a CRACT row. lCodCrac stays 0 when the caller gives no activity code, so
    ''' the row count is zero and a new activity is opened. UsaLeadApertura is on for any nonzero
    ''' value of the BSCRCRAC/OPZIONI setting, and bModCRM is set from the company's CRM module bit.
    ''' </summary>
    Public Overridable Sub FRMCRCRAC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lCodCrac As Integer = 0
        Dim bNuovo As Boolean = False
        Dim sParams() As String
        Dim sDataYYYYMMDD As String = ""
        Dim sCallerID As String = ""
        Dim bModifica As Boolean = False
        Try
            InitControls()

            'Setto il fatto che le attività di CRM non richiedono la compilazione dell'organigramma CRM
            oCleCrac.bUsaLeadApertura = Val(oMenu.GetSettingBus("BSCRCRAC", "OPZIONI", ".", "UsaLeadApertura", "0", ".", "0")) <> 0

            'Ticket# 2016061710000761 - verifo se la cracrm deve richiedere l'organigramma CRM
            bModCRM = (oMenu.ModuliExtDittaDitt(DittaCorrente) And CLE__MENU.EnMExt.Crm) <> 0

            'Ticket# 2014052110000020 - Inserimento automatico partecipante attività
            If oCallParams.strPar1.Trim <> "" Then
                ' A participant name in strPar1 takes priority over the other parameter forms.
                ' lCodCrac stays 0, so a new activity is created and the name is appended as a
                ' participant further down. A BN__MENU caller also sets bNoCrm, which moves the
                ' access checks to the non-CRM branch.
                strPartencipante = oCallParams.strPar1
                If oCallParams.strPar2 = "BN__MENU" Then
                    oCleCrac.bNoCrm = True
                End If
            Else
                ' Fixed-width form, used when strParam is longer than 40 characters or the caller
                ' is BNXXWMAI. The fields are the activity code at 0-8, lead at 10-18, opportunity
                ' at 20-28, an 8-character date at 30-37, a 4-digit time at 39-42, the caller
                ' program at 44-51 and the duration from 53 on, each followed by one separator
                ' character.
                If oCallParams.strParam.Length > 40 OrElse oCallParams.strNomProg = "BNXXWMAI" Then
                    'Ticket#2018111510000946
                    lCodCrac = NTSCInt(oCallParams.strParam.Substring(0, 9))
                    lCodlead = NTSCInt(oCallParams.strParam.Substring(10, 9))
                    lCodoppo = NTSCInt(oCallParams.strParam.Substring(20, 9))
                    sDataYYYYMMDD = oCallParams.strParam.Substring(30, 8)
                    ' The eight date characters are split 2/2/4 and joined with slashes, so
                    ' "15032020" becomes "15/03/2020" before IntSetDate.
                    oCleCrac.strDataStart = IntSetDate(sDataYYYYMMDD.Substring(0, 2) & "/" & sDataYYYYMMDD.Substring(2, 2) & "/" & sDataYYYYMMDD.Substring(4, 4))
                    ' The time is read as hundredths, so "0930" gives 9.3.
                    oCleCrac.dtOraStart = NTSCDec(oCallParams.strParam.Substring(39, 4)) / 100
                    ' Padding to 60 keeps the caller and duration Substring calls in range when
                    ' the string ends right after the time. The time read above still needs at
                    ' least 43 characters.
                    oCallParams.strParam = oCallParams.strParam.PadRight(60)
                    If oCallParams.strParam.Substring(44, 8).Trim = "BNXXCMAI" Or oCallParams.strParam.Substring(44, 8).Trim = "BN__MENU" Then
                        oCleCrac.bNoCrm = True
                    End If
                    ' The duration takes everything from position 53 to the padded end, trailing
                    ' blanks included, before NTSCDec converts it.
                    oCleCrac.dDurata = NTSCDec(oCallParams.strParam.Substring(53))
                    'End #2018111510000946
                    sCallerID = oCallParams.strPar2
                Else
                    'Ticket# 2014011310000031 - gestione autocall
                    sParams = oCallParams.strParam.Split(CChar(";"))
                    ' Semicolon form: the activity code is the second element, so "X;125" opens
                    ' activity 125. A string without a semicolon gives 0 and therefore a new
                    ' activity.
                    If sParams.Length > 1 Then
                        lCodCrac = NTSCInt(sParams(1))
                    Else
                        lCodCrac = 0
                    End If
                End If
            End If
            'End #2014052110000020 - Inserimento automatico partecipante attività

            If oCleCrac.ApriCract(DittaCorrente, lCodCrac, dsCrac) = False Then
                ' When ApriCract returns False, the load ends with the form closed before anything
                ' is bound.
                Me.Close()
                Exit Sub
            End If

            dcCrac.DataSource = dsCrac.Tables("CRACT") 'Ticket# 2014052110000020
            dcCracOpp.DataSource = dsCrac.Tables("CRACTOPP")

            ' Accepting the freshly loaded dataset makes the rows read from storage count as
            ' unchanged, so later row states reflect only the user's edits.
            dsCrac.AcceptChanges()

            'Ticket# 2016053010001228 - accesso alla cract (ed al cr) solo in modifica per gli operatori CRM
            If oCleCrac.bNoCrm = False Then
                ' With bNoCrm False the operator must be a CRM user at all. Beyond that, a
                ' requested code that produced no row is treated as a refusal of permission.
                If Not oMenu.IsCrmUser(DittaCorrente, False, "", "", "", "") Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128836724092064000, "Accesso non consentito : operatore non definito come utente CRM nella cract degli operatori e/o nell'anagrafica ditta -> ditte abilitate per operatore"))
                    Me.Close()
                    Exit Sub
                Else
                    ' Testing length <= 40 lets the fixed-width form through even when its code
                    ' matched no row, so that path goes on to create the activity with the
                    ' requested code.
                    If oCallParams.strParam.Length <= 40 And lCodCrac <> 0 And dsCrac.Tables("CRACT").Rows.Count = 0 Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129538333831601563, "Accesso non consentito : operatore non autorizzato ad operare in modifica dell'attività '|" & lCodCrac & "|'"))
                        Me.Close()
                        Exit Sub
                    End If
                End If
            Else
                ' With bNoCrm True the same refusal applies whatever the parameter form.
                If lCodCrac <> 0 And dsCrac.Tables("CRACT").Rows.Count = 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129095769679314681, "Accesso non consentito : operatore non autorizzato ad operare in modifica dell'attività '|" & lCodCrac & "|'"))
                    Me.Close()
                    Exit Sub
                End If
            End If
            ' For an existing activity owned by someone else without CercaAccessiCrmDaCract's
            ' approval, access is kept only when the current user is listed in cap_opcrmincpr, and
            ' that case also turns on bUsaLeadApertura. The owner comparison ignores case, and
            ' CStrSQL quotes the name for the Select filter.
            If lCodCrac <> 0 And dsCrac.Tables("CRACT").Rows.Count <> 0 Then
                If NTSCStr(dsCrac.Tables("CRACT").Rows(0).Item("ca_opnome")).ToUpper <> oApp.User.Nome.ToUpper And oMenu.CercaAccessiCrmDaCract(DittaCorrente, lCodCrac, bModifica) = False Then
                    If dsCrac.Tables("CRACTOPP").Select("cap_opcrmincpr = " & CStrSQL(oApp.User.Nome)).Length > 0 Then
                        oCleCrac.bUsaLeadApertura = True
                    Else
                        oApp.MsgBoxErr(oApp.Tr(Me, 128909043540209400, "Accesso non consentito : operatore non autorizzato ad operare in modifica dell'attività '|" & lCodCrac & "|'"))
                        Me.Close()
                        Exit Sub
                    End If
                End If
                'Ticket#2016082410001584 altrimenti la comboclienti non viene visualizzata su barra 'Prospetto cliente' in automatico compressa
                'Ticket# 2013120410000193 - la longclienti viene visualizzata su barra 'Prospetto cliente' 
                If oCleCrac.bUsaLeadApertura Then
                    ' With bUsaLeadApertura on, lead and opportunity come from the stored
                    ' activity, replacing any decoded from the parameters, so a later save-and-new
                    ' reuses them.
                    lCodlead = NTSCInt(dsCrac.Tables("CRACT").Rows(0).Item("ca_codlead"))
                    lCodoppo = NTSCInt(dsCrac.Tables("CRACT").Rows(0).Item("ca_codoppo"))
                End If
            End If

            Bindcontrols()

            grCractop.DataSource = dcCracOpp

            GctlSetRoules()

            ' Tolgo un difetto della 5.3.0 (non si posizionava al primo controllo focusabile)
            Me.BringToFront()

            ' No CRACT row means a new activity: either no code was given, or the fixed-width path
            ' asked for one that does not exist yet.
            If dsCrac.Tables("CRACT").Rows.Count = 0 Then
                'Nuovo record

                bNuovo = True

                ' The requested code, or 0, is handed to oCleCrac before Nuovo creates the row.
                oCleCrac.lCodCract = lCodCrac

                oCleCrac.Nuovo()
                ' These assignments address Rows(0), so Nuovo must leave the new row at index 0.
                ' The campaign is derived from the opportunity code through
                ' RitornaCampagnaDaOpportun.
                dsCrac.Tables("CRACT").Rows(0).Item("ca_codlead") = lCodlead     'Ticket# 2014011410000043
                dsCrac.Tables("CRACT").Rows(0).Item("ca_codoppo") = lCodoppo     'Ticket# 2014011410000043
                dsCrac.Tables("CRACT").Rows(0).Item("ca_codcamp") = oCleCrac.RitornaCampagnaDaOpportun(lCodoppo) 'Ticket# 2018031910000668
                ' The parameter is split again so that a semicolon list with more than 7 elements
                ' can prefill the record. Elements 5 to 7 set the opportunity and the linked
                ' document's year and series, and each further element up to 11 fills the next
                ' field: number, version, subject, notes.
                sParams = oCallParams.strParam.Split(CChar(";")) 'Ticket#2013120310000046
                If sParams.Length > 7 Then 'Ticket#2013120310000046
                    ' This replaces the ca_codoppo set from lCodoppo above, while ca_codcamp stays
                    ' as derived from lCodoppo.
                    dsCrac.Tables("CRACT").Rows(0).Item("ca_codoppo") = sParams(5)
                    dsCrac.Tables("CRACT").Rows(0).Item("ca_tdanno") = sParams(6)
                    dsCrac.Tables("CRACT").Rows(0).Item("ca_tdserie") = sParams(7)
                    If sParams.Length > 8 Then dsCrac.Tables("CRACT").Rows(0).Item("ca_tdnumord") = sParams(8)
                    If sParams.Length > 9 Then dsCrac.Tables("CRACT").Rows(0).Item("ca_tdvers") = sParams(9)
                    If sParams.Length > 10 Then dsCrac.Tables("CRACT").Rows(0).Item("ca_oggetto") = sParams(10)
                    ' Notes cannot carry the semicolon separator, so callers send § instead and it
                    ' is turned back into ; here.
                    If sParams.Length > 11 Then dsCrac.Tables("CRACT").Rows(0).Item("ca_note") = sParams(11).Replace(CChar("§"), CChar(";"))
                    ' Element 12 sets bAutosave, which makes Load save, issue the e-mail request
                    ' and close at its end. CBool accepts "True"/"False" or a numeric string.
                    If sParams.Length > 12 Then bAutosave = CBool(sParams(12))
                End If

                dcCrac.MoveLast()

                ' A new activity with a nonzero code is reached only through the fixed-width path
                ' with bNoCrm False, since every other such combination was refused above. That
                ' path takes the e-mail activity defaults from AttivitEmailDefault.
                If lCodCrac <> 0 Then
                    oCleCrac.AttivitEmailDefault()
                    ' An autosave without an activity type (ca_codtaco = 0) is cancelled with a
                    ' message, leaving the form open for manual completion and saving.
                    If bAutosave And NTSCInt(dsCrac.Tables("CRACT").Rows(0).Item("ca_codtaco")) = 0 Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129615050397535125, "Non è stato definito un tipo di attività di default per l'invio delle e-mail." & vbCrLf & _
                                                                       "Impossibile procedere con la generazione automatica dell'attività." & vbCrLf & _
                                                                       "Completare i dati mancanti e salvare manualmente."))

                        bAutosave = False
                    End If
                End If

                GctlApplicaDefaultValue(False)

            Else
                bNuovo = False
                ' The existing record starts with no pending changes and bHasChanges False.
                dsCrac.Tables("CRACT").AcceptChanges()
                oCleCrac.bHasChanges = False
            End If

            ' ResetBindings refreshes the controls after values were written straight into the
            ' table, and MoveFirst puts dcCrac back on row 0.
            dcCrac.ResetBindings(False)
            dcCrac.MoveFirst()

            ' Read-only view: an existing activity owned by another operator, with the CRM module
            ' active and bModifica False, gets every editing field disabled, along with the save,
            ' delete, restore, zoom, e-mail and object buttons.
            If bNuovo = False And bModifica = False And bModCRM = True And _
                NTSCStr(dsCrac.Tables("CRACT").Rows(0).Item("ca_opnome")).ToUpper <> oApp.User.Nome.ToUpper Then
                'Ticket# 2015011610001076 - disabilitare i campi impostati per screenpart (opzional)
                edCa_oggetto.Enabled = False
                edCa_codlead.Enabled = False
                edCa_codoppo.Enabled = False
                cbCa_codtaco.Enabled = False
                cbCa_status.Enabled = False
                edCa_luogo.Enabled = False
                edCa_codcamp.Enabled = False
                edCa_persona.Enabled = False
                edCa_altrep.Enabled = False
                edCa_note.Enabled = False
                edCa_dataes.Enabled = False
                edXx_oraes.Enabled = False
                edCa_dataprev.Enabled = False
                edXx_oraprev.Enabled = False
                edXx_temppr.Enabled = False
                grvCractop.Enabled = False
                tlbSalvaEsci.Enabled = False
                tlbRipristina.Enabled = False
                tlbCancella.Enabled = False
                tlbZoom.Enabled = False
                tlbRecRestore.Enabled = False
                tlbRecDelete.Enabled = False
                tlbEmail.Enabled = False
                tlbOle.Enabled = False
            End If
            ' For new activities, GctlSetVisEnab decides the state of lead, opportunity, type and
            ' campaign. Existing ones keep lead and type disabled.
            If bNuovo Then
                GctlSetVisEnab(edCa_codlead, False)
                GctlSetVisEnab(edCa_codoppo, False)
                GctlSetVisEnab(cbCa_codtaco, False)
                GctlSetVisEnab(edCa_codcamp, False)
                GctlApplicaDefaultValue(False)
            Else
                edCa_codlead.Enabled = False 'Ticket# 2014012210000219
                cbCa_codtaco.Enabled = False
            End If

            'Ticket# 2016053010001228 - accesso alla cract (ed al cr) solo in modifica per gli operatori CRM
            If oMenu.IsCrmUser(DittaCorrente, False, "", "", "", "") = False Or (oMenu.ModuliExtDittaDitt(DittaCorrente) And CLE__MENU.EnMExt.Crm) = 0 Then
                ' Without CRM user rights or without the CRM module, the CRM link fields are
                ' disabled, tlbStrumenti is hidden, and the minimum and current height shrink by
                ' 57 pixels.
                edCa_codlead.Enabled = False
                edCa_codoppo.Enabled = False
                edCa_codcamp.Enabled = False
                edCa_organig.Enabled = False
                tlbStrumenti.Visible = False
                MinimumSize = New Size(MinimumSize.Width, MinimumSize.Height - 57)
                Size = MinimumSize
            End If

            'Ticket# 2014052110000020 - Inserimento automatico partecipante attività
            If strPartencipante <> "" Then
                ' Rows.Add() with no arguments appends an empty row, which is the last row of
                ' CRACTOPP.
                dsCrac.Tables("CRACTOPP").Rows.Add() 'Ticket# 2017091310001703
                ' The appended participant row receives the name passed in strPar1.
                dsCrac.Tables("CRACTOPP").Rows(dsCrac.Tables("CRACTOPP").Rows.Count - 1).Item("cap_opcrmincpr") = strPartencipante
            End If

            'Ticket# 2014061910000117 - Valorizzazione dell'operatore intestatario (supporto) quando viene generato l'inbound da cdr o mediante interfaccia CRM
            If sCallerID <> "" Then
                ' A caller ID from the fixed-width call replaces the participant in the first
                ' CRACTOPP row, which must already exist at this point.
                dsCrac.Tables("CRACTOPP").Rows(0).Item("cap_opcrmincpr") = sCallerID
            End If

            ' Autosave goes through oCleCrac.Salva directly. If it fails the form stays open;
            ' otherwise the e-mail request runs, and Close then triggers Me.Salva(True) in
            ' FormClosing.
            If bAutosave Then
                If oCleCrac.Salva(False) = False Then Exit Sub
                RichiestaEmail()
                Me.Close()
            End If

        Catch ex As Exception
            Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Every close, including those issued from Load and the toolbar handlers, runs Me.Salva(True).
    ''' A False result sets e.Cancel and keeps the form open.
    ''' </summary>
    Public Overridable Sub FRMCRCRAC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            If Me.Salva(True) = False Then
                e.Cancel = True
            End If

        Catch ex As Exception
            Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub FRMCRCRAC_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            ' The binding sources are disposed before the dataset they read from, and any
            ' exception is ignored because the form is already closed.
            dcCrac.Dispose()
            dcCracOpp.Dispose()
            dsCrac.Dispose()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' The form closes only when Me.Salva(False) succeeds, and that close runs Me.Salva(True) again
    ''' in FormClosing.
    ''' </summary>
    Public Overridable Sub tlbSalvaEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalvaEsci.ItemClick

        Try

            If Me.Salva(False) = False Then Exit Sub

            Me.Close()

        Catch ex As Exception
            Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Saves, then starts another new activity with the same lead, opportunity and field defaults,
    ''' following the same steps Load uses for a new record.
    ''' </summary>
    Public Overridable Sub tlbSalvaNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

        Try

            If Me.Salva(False) = False Then Exit Sub

            ' Bindings are removed while CRACT is emptied and Nuovo builds the new row, then
            ' reattached to dcCrac, so no control stays attached to a removed row.
            NTSFormClearDataBinding(Me)

            dsCrac.Tables("CRACT").Clear()
            dsCrac.Tables("CRACT").AcceptChanges()
            oCleCrac.Nuovo()

            NTSFormAddDataBinding(dcCrac, Me)

            dsCrac.Tables("CRACT").Rows(0).Item("ca_codlead") = lCodlead     'Ticket# 2014011410000043
            dsCrac.Tables("CRACT").Rows(0).Item("ca_codoppo") = lCodoppo     'Ticket# 2014011410000043
            ' lCodlead and lCodoppo still hold their values from Load, so every record started
            ' this way links to the same lead and opportunity.
            dsCrac.Tables("CRACT").Rows(0).Item("ca_codcamp") = oCleCrac.RitornaCampagnaDaOpportun(lCodoppo)
            dcCrac.MoveLast()

            GctlApplicaDefaultValue(False)

            dcCrac.ResetBindings(False)
            dcCrac.MoveFirst()

            ' Each control that Load may have disabled for a read-only view is passed again
            ' through GctlSetVisEnab.
            GctlSetVisEnab(edCa_oggetto, False)
            GctlSetVisEnab(edCa_codlead, False)
            GctlSetVisEnab(edCa_codoppo, False)
            GctlSetVisEnab(cbCa_codtaco, False)
            GctlSetVisEnab(cbCa_status, False)
            GctlSetVisEnab(edCa_codcamp, False)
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
            GctlSetVisEnab(tlbSalvaEsci, False)
            GctlSetVisEnab(tlbRipristina, False)
            GctlSetVisEnab(tlbCancella, False)
            GctlSetVisEnab(tlbZoom, False)
            GctlSetVisEnab(tlbRecRestore, False)
            GctlSetVisEnab(tlbRecDelete, False)
            GctlSetVisEnab(tlbOle, False)

            GctlApplicaDefaultValue(False)

            edCa_codlead.Focus()

        Catch ex As Exception
            Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

        Try

            ' The Salva result is ignored, so the form stays open whether or not the save
            ' succeeded.
            Me.Salva(False)

        Catch ex As Exception
            Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick

        Try

            ' The prompt defaults to Yes. On Yes, oCleCrac.Salva(True) runs, and only when it
            ' succeeds are the e-mail request issued and the form closed. No leaves everything as
            ' it was.
            Select Case oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 127791952085312500, "Cancellare l'attività?"))
                Case DialogResult.Yes

                    If oCleCrac.Salva(True) = False Then Exit Sub

                    RichiestaEmail()

                    Me.Close()

                Case DialogResult.No

            End Select

        Catch ex As Exception
            Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick

        Try
            Dim vResult As DialogResult

            ValidaLastControl()

            ' A call with sender Nothing skips the question and restores at once.
            If Not sender Is Nothing Then
                vResult = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128909151560239035, "Ripristinare le modifiche apportate?"))
            Else
                vResult = DialogResult.Yes
            End If

            Select Case vResult
                Case DialogResult.Yes
                    ' An unsaved new record (RowState Added) is discarded by accepting its row,
                    ' clearing bHasChanges and closing the form. A stored record is reloaded by
                    ' Ripristina at the current position and filter.
                    If dsCrac.Tables("CRACT").Rows(0).RowState = DataRowState.Added Then
                        dsCrac.Tables("CRACT").Rows(0).AcceptChanges()
                        oCleCrac.bHasChanges = False
                        Me.Close()
                    Else
                        oCleCrac.Ripristina(dcCrac.Position, dcCrac.Filter)
                    End If
                Case DialogResult.No
            End Select

        Catch ex As Exception
            Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim oPatb As New CLE__PATB 'Ticket# 2018061810000817
        Dim tbTestOff As DataTable 'Ticket# 2018061810000817
        Dim tbOrganig As DataTable
        Try
            'Ticket# 2018080710000528 - organigramma CRM
            If edCa_codoppo.Focused Then
                ' The opportunity zoom is filtered by the lead in lContoCF and writes back only
                ' when a different code was picked.
                NTSZOOM.strIn = edCa_codoppo.Text
                oPatb.lContoCF = NTSCInt(edCa_codlead.Text)

                NTSZOOM.ZoomStrIn("ZOOMOPPORTUN", DittaCorrente, oPatb)
                If NTSZOOM.strIn <> edCa_codoppo.Text Then
                    edCa_codoppo.NTSTextDB = NTSZOOM.strIn
                End If

            ElseIf edCa_organig.Focused Then
                Dim iCodOperatore As Integer

                ' ValCodiceDb fills tbOrganig when the lead code is valid in LEADS. A nonzero
                ' le_conto there switches the zoom to type "I" with that account; otherwise it
                ' uses type "L" with the lead code itself.
                tbOrganig = New DataTable
                'cerco prima per la persona di contatto codice identiv. lead
                If NTSCInt(edCa_codlead.Text) > 0 AndAlso oMenu.ValCodiceDb(NTSCStr(edCa_codlead.Text), DittaCorrente, "LEADS", "N", "", tbOrganig, "", "", "") Then
                    iCodOperatore = NTSCInt(tbOrganig.Rows(0).Item("le_conto"))
                End If
                'Ticket# 2018030510001073
                SetFastZoom("", oPatb)

                If iCodOperatore <> 0 Then
                    oPatb.lContoCF = iCodOperatore
                    oPatb.strTipo = "I"
                Else
                    oPatb.lContoCF = NTSCInt(edCa_codlead.Text)
                    oPatb.strTipo = "L"
                End If

                NTSZOOM.ZoomStrIn("ZOOMORGANIG", DittaCorrente, oPatb)
                edCa_organig.NTSTextDB = NTSZOOM.strIn
                ' Validates the value the zoom has just written into edCa_organig.
                ValidaLastControl()

            ElseIf edCa_tdnumord.Focused Then
                ' A fresh CLE__PATB carries a td_codlead filter, and the chosen row comes back in
                ' oParam. Its year, series, number and version are copied into the four document
                ' fields only when a row was returned.
                oPatb = New CLE__PATB
                oPatb.strDescr = " td_codlead = " & NTSCInt(edCa_codlead.Text)
                oPatb.lContoCF = NTSCInt(edCa_codlead.Text)
                oPatb.strIntegr = ""
                NTSZOOM.ZoomStrIn("ZOOMTESTOFF", DittaCorrente, oPatb)
                tbTestOff = oPatb.oParam
                If Not tbTestOff Is Nothing AndAlso tbTestOff.Rows.Count > 0 Then
                    edCa_tdanno.NTSTextDB = NTSCStr(tbTestOff.Rows(0).Item("td_anno"))
                    edCa_tdserie.NTSTextDB = NTSCStr(tbTestOff.Rows(0).Item("td_serie"))
                    edCa_tdnumord.NTSTextDB = NTSCStr(tbTestOff.Rows(0).Item("td_numord"))
                    edCa_tdvers.NTSTextDB = NTSCStr(tbTestOff.Rows(0).Item("td_vers"))
                End If
            Else
                NTSCallStandardZoom()
            End If

        Catch ex As Exception
            Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRecRestore_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecRestore.ItemClick

        Try

            ' The restore runs in two steps around the grid view. If the first declines nothing
            ' changes; otherwise the second runs and CRACTOPP's changes are accepted.
            If grvCractop.NTSRipristinaRigaCorrenteBefore(dcCracOpp, True) = False Then
                Exit Sub
            End If

            grvCractop.NTSRipristinaRigaCorrenteAfter()

            dsCrac.Tables("CRACTOPP").AcceptChanges()

        Catch ex As Exception
            Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbRecDelete_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecDelete.ItemClick
        Try

            ' Deleting a participant saves the whole activity at once and issues the e-mail
            ' request. A declined delete or a failed save stops before AcceptChanges.
            If grvCractop.NTSDeleteRigaCorrente(dcCracOpp, True, Nothing) = False Then
                Exit Sub
            End If

            If oCleCrac.Salva(False) = False Then Exit Sub

            RichiestaEmail()

            dsCrac.Tables("CRACTOPP").AcceptChanges()
        Catch ex As Exception
            Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbOle_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOle.ItemClick

        Dim sParArgomento As String = ""

        Try

            ' Associated objects open only for an activity with no unsaved changes. The argument
            ' passed to the BS__AOLE child is "APRI§R§0§" followed by the lead code.
            If oCleCrac.bHasChanges = True Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128909263905450825, "Salvare l'attività prima di accedere agli oggetti associati"))
                Exit Sub
            End If

            sParArgomento = "APRI" & "§" & _
                            "R" & "§" & _
                            "0" & "§" & _
                            edCa_codlead.Text

            oMenu.RunChild("BS__AOLE", _
                               "CLS__AOLE", _
                               oApp.Tr(Me, 128909265623788110, "Oggetti associati"), _
                               DittaCorrente, "", "", Nothing, sParArgomento, True, True)

        Catch ex As Exception
            Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

#End Region ' Events

End Class
