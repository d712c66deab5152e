' Drives a form for entering and opening call records. A record lives in table NNCHIAM of dsIchi,
' is bound to the controls through dcIchi, and its data work is handed to oCleIchi. To open a
' record, tlbApri saves any entry in progress, shows FRMCSSELC modally on the same oCleIchi, loads
' the chosen call and then works out view and modify rights, either from the CRM lead or granted
' in full. AbilitaControlli, DisabilitaControlli and ChiamataModificabile then decide what stays
' editable. Save, update-and-open and both print commands need Salva to succeed first, then clear
' the form through tlbNuovo_ItemClick. Most handlers pass exceptions to CLN__STD.GestError instead
' of rethrowing them.
Partial Public Class FRMCSICHI
   Inherits FRM__CHIL

#Region "Variabili Programma"
#End Region

#Region " DataBinding: tlbBar "

#End Region

   Public Overridable Sub tlbApri_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick
      Dim wnd As FRMCSSELC = Nothing
      Dim oWhere As New CLE__CLDP
      Dim cErrore As String = ""


      Try
         ' A save is attempted only when the form holds something: a nonzero lead code, a
         ' non-blank subject or a non-blank article. For example, lead "0" with subject "  " and
         ' an empty article skips Salva and goes straight to selection.
         If CLN__STD.NTSCInt(Me.edOp_codlead.Text) = 0 And Me.edOp_oggetto.Text.Trim = "" And Me.edOp_codart.Text.Trim = "" Then
         Else
            ' A failed save stops the open, so the entry being typed is not replaced by the
            ' selected record.
            If (Salva() = False) Then Exit Sub
         End If

         ' Re-enabling before the selection means a read-only state left by the previous record
         ' does not carry over, even if the selection is then cancelled.
         AbilitaControlli()

         wnd = CType(NTSNewFormModal("FRMCSSELC"), FRMCSSELC)
         wnd.Init(Me.oMenu, oWhere, Me.DittaCorrente, Nothing)
         wnd.InitEntity(Me.oCleIchi)
         wnd.ShowDialog()

         ' When the user cancels the selection window, the handler returns here and leaves the
         ' current data in place.
         If Me.oCleIchi.bSelcAnnullato = True Then Exit Sub
         Me.oCleIchi.Apri(Me.DittaCorrente, Me.dsIchi)

         ' Rights are looked up per lead only when both the CRM module flag and the CRM-user check
         ' hold; the lead comes from op_codlead of the first loaded NNCHIAM row. Any other case
         ' grants both view and modify.
         If Me.oCleIchi.bModuloCRM And Me.oMenu.IsCrmUser(Me.DittaCorrente, False, "", "", "", "") Then
            Me.oCleIchi.bAccvis = Me.oMenu.CercaAccessiCrmDaLead(Me.DittaCorrente, CLN__STD.NTSCInt(Me.dsIchi.Tables("NNCHIAM").Rows(0)("op_codlead")), Me.oCleIchi.bAccmod)
         Else
            Me.oCleIchi.bAccvis = True
            Me.oCleIchi.bAccmod = True
         End If

         ' With no view right, the error is shown and the handler returns before the table is
         ' bound, so the loaded record never appears in the controls.
         If Me.oCleIchi.bAccvis = False Then
            cErrore = "Attenzione!" & vbNewLine & "Impossibile accedere alla chiamata." & vbNewLine & "Accesso negato all'operatore corrente."
            Me.oApp.MsgBoxErr(Me.oApp.Tr(Me, 129488016305898480, cErrore))
            Exit Sub
         ElseIf Me.oCleIchi.bAccmod = False Then
            cErrore = "Attenzione!" & vbNewLine & "Accesso consentito solo in lettura all'operatore corrente."
            Me.oApp.MsgBoxErr(Me.oApp.Tr(Me, 129488016287302826, cErrore))
         End If

         Me.dcIchi.DataSource = Me.dsIchi.Tables("NNCHIAM")
         ' Accepting changes right after loading marks the loaded rows as unchanged, so they do
         ' not count as pending edits.
         Me.dsIchi.AcceptChanges()
         Me.pnBottom.Visible = True
         Me.lbTestata.Text = "N° " & Me.oCleIchi.lSelcCodchia

         ' A CRM read-only user gets every control disabled. Everyone else is re-enabled, and
         ' ChiamataModificabile may still lock the record from its own state.
         If Me.oCleIchi.bModuloCRM And Me.oCleIchi.bAccmod = False Then
            DisabilitaControlli()
         Else
            AbilitaControlli()
            ChiamataModificabile()
         End If


      Catch ex As Exception
         ' The error is reported through GestError and not rethrown, so the form stays open.
         Dim cMessErr As String = CLN__STD.GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile)

      End Try
   End Sub

   Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
      Try
         ' When the save succeeds, the form is cleared for a new entry; nothing is cleared when it
         ' fails.
         If (Me.Salva() = False) Then Exit Sub
         Me.tlbNuovo_ItemClick(Nothing, Nothing)

      Catch ex As Exception
         Dim cMessErr As String = CLN__STD.GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile)

      End Try
   End Sub

   Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
      Dim virtual_bUscitaDaCalled As Boolean = False

      Try
         ' The confirmation defaults to Yes. Only a Yes answer calls Cancella; No or any other
         ' result leaves the record alone.
         Dim nBtnResp As DialogResult = Me.oApp.MsgBoxInfoYesNo_DefYes(Me.oApp.Tr(Me, 127791952085312500, "Cancellare la chiamata?"))
         Select Case nBtnResp
            Case System.Windows.Forms.DialogResult.No
               Exit Sub
            Case System.Windows.Forms.DialogResult.Yes
               Me.oCleIchi.Cancella(Me.dsIchi)
         End Select

      Catch ex As Exception
         If virtual_bUscitaDaCalled = True Then NTSFormAddDataBinding(Me.dcIchi, Me)
         Dim cMessErr As String = CLN__STD.GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile)

      End Try
   End Sub

   Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
      Dim virtual_bUscitaDaCalled As Boolean = False

      Try
         ' The last edited control is validated before the prompt, so its pending value is part of
         ' what gets restored.
         Me.ValidaLastControl()

         Dim nBtnResp As DialogResult

         ' A call from code with no sender skips the question and restores at once; only a toolbar
         ' click asks the user.
         If Not sender Is Nothing Then
            nBtnResp = Me.oApp.MsgBoxInfoYesNo_DefYes(Me.oApp.Tr(Me, 127791952835468750, "Ripristinare le modifiche apportate alla chiamata?"))
         Else
            nBtnResp = System.Windows.Forms.DialogResult.Yes
         End If
         Select Case nBtnResp
            Case System.Windows.Forms.DialogResult.No
               Exit Sub
            Case System.Windows.Forms.DialogResult.Yes
               ' The restore is given the binding's current position and filter, so it works on
               ' the row the user is looking at.
               Me.oCleIchi.Ripristina(Me.dcIchi.Position, Me.dcIchi.Filter)
         End Select

      Catch ex As Exception
         If virtual_bUscitaDaCalled = True Then NTSFormAddDataBinding(Me.dcIchi, Me)
         Dim cMessErr As String = CLN__STD.GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile)

      End Try
   End Sub

   Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
      Try
         ' With no focused control eligible for a zoom, the command does nothing.
         Dim ctlFocused As Control = NTSFindControlForZoom()
         If ctlFocused Is Nothing Then Exit Sub
         Dim oWhere As New CLE__PATB

         ' The three operator fields share the ZOOMORGANIG lookup. opricc and opresp search type
         ' "I" with account 0, while respcl searches type "L" limited to the lead code typed in
         ' edOp_codlead. Each field is overwritten only when the zoom returns a different value.
         If Me.edOp_opricc.Focused Then
            Me.SetFastZoom(Me.edOp_opricc.Text, oWhere)
            NTSZOOM.strIn = Me.edOp_opricc.Text
            oWhere.lContoCF = 0
            oWhere.strTipo = "I"
            NTSZOOM.ZoomStrIn("ZOOMORGANIG", Me.DittaCorrente, oWhere)
            If (NTSZOOM.strIn <> Me.edOp_opricc.Text) Then
               Me.edOp_opricc.Text = NTSZOOM.strIn
            End If
         ElseIf Me.edOp_opresp.Focused Then
            Me.SetFastZoom(Me.edOp_opresp.Text, oWhere)
            NTSZOOM.strIn = Me.edOp_opresp.Text
            oWhere.lContoCF = 0
            oWhere.strTipo = "I"
            NTSZOOM.ZoomStrIn("ZOOMORGANIG", Me.DittaCorrente, oWhere)
            If (NTSZOOM.strIn <> Me.edOp_opresp.Text) Then
               Me.edOp_opresp.Text = NTSZOOM.strIn
            End If
         ElseIf Me.edOp_respcl.Focused Then
            Me.SetFastZoom(Me.edOp_respcl.Text, oWhere)
            NTSZOOM.strIn = Me.edOp_respcl.Text
            oWhere.lContoCF = Me.edOp_codlead.TextInt
            oWhere.strTipo = "L"
            NTSZOOM.ZoomStrIn("ZOOMORGANIG", Me.DittaCorrente, oWhere)
            If (NTSZOOM.strIn <> Me.edOp_respcl.Text) Then
               Me.edOp_respcl.Text = NTSZOOM.strIn
            End If
         Else

            ' Any other focused control falls back to the form's standard zoom.
            Me.NTSCallStandardZoom()

         End If


      Catch ex As Exception
         Dim cMessErr As String = CLN__STD.GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile)

      End Try
   End Sub

   Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
      ' The help command sends an F1 keystroke, so help works exactly as if the user had pressed
      ' the key.
      SendKeys.SendWait("{F1}")
   End Sub

   Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
      Try
         Me.Close()

      Catch ex As Exception
         Dim cMessErr As String = CLN__STD.GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile)

      End Try
   End Sub

   Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
      Try
         ' Printing saves first so the report reads the stored record. This handler passes
         ' destination 1, while tlbStampaVideo passes 0.
         If Me.Salva() = False Then Exit Sub
         Me.Stampa(1)

      Catch ex As Exception
         Dim cMessErr As String = CLN__STD.GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile)

      End Try
   End Sub

   Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
      Try
         If Me.Salva() = False Then Exit Sub
         Me.Stampa(0)

      Catch ex As Exception
         Dim cMessErr As String = CLN__STD.GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile)

      End Try
   End Sub

   Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
      ' Printer setup is fully delegated to oMenu for this form.
      Me.oMenu.ReportImposta(Me)
   End Sub

   Public Overridable Sub tlbSelMatric_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelMatric.ItemClick
      Dim oWhere As New CLE__PATB
      Dim dsMatric As DataSet = Nothing
      Dim dsLeads As DataSet = Nothing
      Dim cMatric() As DataRow
      Dim cArtic As String
      Dim i As Integer

      Dim cCodArtic As String
      Dim cDescriz As String = ""
      Dim cDescrArt As String
      Dim w As DialogResult
      Dim c As String
      Dim lCodchia As Integer
      Dim nLeadCodCli As Integer
      Dim nLeadCodDest As Integer
      Dim cWhere As String
      Dim cmsg As String

      Try

         ' The call code comes from the first NNCHIAM row for a new record and from the selected
         ' code otherwise.
         If Me.oCleIchi.bNew Then
            lCodchia = CLN__STD.NTSCInt(Me.dsIchi.Tables("NNCHIAM").Rows(0)("op_codchia"))
         Else
            lCodchia = Me.oCleIchi.lSelcCodchia
         End If

         cArtic = ""
         cCodArtic = ""
         ' When the lead has no row in LEADS, nLeadCodCli and nLeadCodDest stay at the Integer
         ' default of 0. The filter then becomes "rl_conto = 0 AND rl_coddest = 0".
         Me.oCleIchi.GetLeads(Me.edOp_codlead.Text, dsLeads)
         If dsLeads.Tables("LEADS").Rows.Count > 0 Then
            nLeadCodCli = CLN__STD.NTSCInt(dsLeads.Tables("LEADS").Rows(0)("LE_CONTO"))
            nLeadCodDest = CLN__STD.NTSCInt(dsLeads.Tables("LEADS").Rows(0)("le_coddest"))
         End If
         cWhere = "rl_conto = " & nLeadCodCli & " AND rl_coddest = " & nLeadCodDest
         ' The article condition is added only when an article is typed, with the text quoted by
         ' CStrSQL. For example, account 1200 and destination 3 with article A1 give "rl_conto =
         ' 1200 AND rl_coddest = 3 AND rl_codart = " followed by the quoted A1.
         If Trim(Me.edOp_codart.Text) <> "" Then cWhere = cWhere & " AND rl_codart = " & CLN__STD.CStrSQL(Me.edOp_codart.Text)

         oWhere.strCodart = Me.edOp_codart.Text
         oWhere.lContoCF = nLeadCodCli
         oWhere.strCodPdc = cWhere
         ' The zoom returns the user's choice through oWhere.oParam. Nothing means no selection,
         ' and the handler returns without touching the form.
         NTSZOOM.ZoomStrIn("ZOOMMATRICOLE", "", oWhere)
         dsMatric = CType(oWhere.oParam, DataSet)
         If dsMatric Is Nothing Then Exit Sub

         ' Only rows flagged xx_seleziona = 'S' are taken, sorted by rl_codart, so row 0 carries
         ' the lowest article code among the selected rows.
         cMatric = dsMatric.Tables("NNMATRICS").Select("xx_seleziona = 'S'", "rl_codart")
         ' Row 0 sets the reference article and the matricola; later rows are only checked against
         ' that article. The first mismatch asks the user. No returns with the form unchanged; Yes
         ' leaves the loop and keeps row 0's values. For example, articles A, A, B prompt when the
         ' B row is reached, while A, A, A never prompt.
         For i = 0 To cMatric.Length - 1
            If i = 0 Then
               c = CLN__STD.NTSCStr(cMatric(0).Item("rl_codart"))
               cCodArtic = CLN__STD.NTSCStr(cMatric(0).Item("rl_codart"))
               cArtic = CLN__STD.NTSCStr(cMatric(0).Item("rl_matric"))
            Else
               If c <> CLN__STD.NTSCStr(cMatric(i).Item("rl_codart")) Then
                  If Trim(Me.edOp_codart.Text) <> "" Then
                     cmsg = "Attenzione!" & vbNewLine _
                       & "La selezione delle matricole è stata fatta su articoli diversi." & vbNewLine _
                       & "Pertanto l'importazione delle matricole NON è stata effettuata." & vbNewLine _
                       & "Ripetre la selezione delle matricole?"
                     w = Me.oApp.MsgBoxInfoYesNo_DefYes(Me.oApp.Tr(Me, 129465756401094292, cmsg))
                     If w = Windows.Forms.DialogResult.No Then
                        Exit Sub
                     End If
                  Else
                     cmsg = "Attenzione!" & vbNewLine _
                         & "La selezione delle matricole è stata fatta su articoli diversi." & vbNewLine _
                         & "Pertanto sarà proposto l'articolo '|" & CLN__STD.NTSCStr(cMatric(0).Item("rl_codart")) & "|'." & vbNewLine _
                         & "Confermare la selezione?"
                     w = Me.oApp.MsgBoxInfoYesNo_DefYes(Me.oApp.Tr(Me, 129484492371765241, cmsg))
                     If w = Windows.Forms.DialogResult.No Then
                        Exit Sub
                     End If
                  End If
                  Exit For
               End If
            End If
         Next i

         ' The article is filled from the selection only when the field was empty. If ValCodiceDb
         ' finds no description in ARTICO, the label is set to the empty cDescriz.
         If Trim(Me.edOp_codart.Text) = "" And cCodArtic <> "" Then
            If Me.oMenu.ValCodiceDb(cCodArtic, Me.DittaCorrente, "ARTICO", "S", cDescrArt, Nothing, "", "", "") Then
               cDescriz = cDescrArt
            End If
            Me.edOp_codart.NTSTextDB = cCodArtic
            Me.lbXx_codart.Text = cDescriz
         End If

         ' Only row 0's rl_matric is ever used, and only when it is non-blank.
         If Trim(cArtic) <> "" Then Me.edOp_matric1.NTSTextDB = cArtic

      Catch ex As Exception
         Dim cMessErr As String = CLN__STD.GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile)

      End Try
   End Sub

   Public Overridable Sub tlbAggiornaApri_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAggiornaApri.ItemClick
      Dim cParmChia As String = ""

      Try
         ' The parameter is built before tlbNuovo clears the form, while op_codchia is still
         ' readable. It has the form "APRI;" plus four 9-digit zero-padded fields, with the call
         ' code in the second one. For example, code 457 gives
         ' "APRI;000000000;000000457;000000000;000000000;".
         cParmChia = "APRI;" & "".PadLeft(9, "0"c) & ";" & Microsoft.VisualBasic.Right("".PadLeft(9, "0"c) & CLN__STD.NTSCStr(Me.dsIchi.Tables("NNCHIAM").Rows(0)("op_codchia")), 9) & ";" & "".PadLeft(9, "0"c) & ";" & "".PadLeft(9, "0"c) & ";"
         If Me.Salva() = False Then Exit Sub
         Me.tlbNuovo_ItemClick(Nothing, Nothing)
         ' After a successful save and reset, BSCSGCHI is opened as a child form with the
         ' parameter built above.
         Me.oMenu.RunChild("BSCSGCHI", "CLSCSGCHI", Me.oApp.Tr(Me, 128914275115316975, "Gestione Chiamate"), Me.DittaCorrente, "", "", Nothing, cParmChia, True, True)

      Catch ex As Exception
         Dim cMessErr As String = CLN__STD.GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile)

      End Try
   End Sub

   Public Overridable Sub tlbPropRespRepTec_CheckedChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPropRespRepTec.CheckedChanged
      Try
         ' The setting is stored under BSCSGCHI/RECENT as "0" when checked and "-1" when
         ' unchecked, and oCleIchi.bIgnoraRecentResp is set to match. -1 is the numeric value of
         ' True in VB, so checked means "do not ignore".
         If Me.tlbPropRespRepTec.Checked = True Then
            Me.oMenu.SaveSettingBus("BSCSGCHI", "RECENT", ".", "IgnoraRecentResp", "0", " ", "NS.", "...", "...")
            Me.oCleIchi.bIgnoraRecentResp = False
         Else
            Me.oMenu.SaveSettingBus("BSCSGCHI", "RECENT", ".", "IgnoraRecentResp", "-1", " ", "NS.", "...", "...")
            Me.oCleIchi.bIgnoraRecentResp = True
         End If

      Catch ex As Exception
         Dim cMessErr As String = CLN__STD.GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile)
      End Try
   End Sub

   Public Overridable Sub cbOp_prior_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOp_prior.SelectedValueChanged
      Dim nColore As Decimal
      Try

         nColore = CLN__STD.NTSCDec(Me.cbOp_prior.SelectedValue)

         ' The priority value sets the text colour: 0.5 is green, 1 is orange and 2 is red. Any
         ' other value keeps the previous colour.
         If nColore = CLN__STD.NTSCDec(0.5) Then
            Me.cbOp_prior.ForeColor = Color.Green
         ElseIf nColore = 1 Then
            Me.cbOp_prior.ForeColor = Color.Orange
         ElseIf nColore = 2 Then
            Me.cbOp_prior.ForeColor = Color.Red
         End If

      Catch ex As Exception
         Dim cMessErr As String = CLN__STD.GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile)

      End Try
   End Sub

   Public Overridable Sub Stampa(ByVal nDestin As Integer)
      Dim i As Integer
      Dim lCodchia As Integer
      Dim Report As Object
      Dim nPjob As Integer = 0
      Dim strCrpe As String = ""

      Try
         ' A record not opened through selection takes its code from the first row of
         ' oCleIchi.dsShared; an opened record uses the selected code.
         If Not Me.oCleIchi.bAperto Then
            lCodchia = CLN__STD.NTSCInt(Me.oCleIchi.dsShared.Tables("NNCHIAM").Rows(0)("op_codchia"))
         Else
            lCodchia = Me.oCleIchi.lSelcCodchia
         End If

         ' The selection formula limits the report to the current company and call. For example,
         ' code 457 ends in "And {nnchiam.op_codchia} = 457".
         strCrpe = "{nnchiam.codditt} = " & CLN__STD.CStrSQL(Me.DittaCorrente) & " And {nnchiam.op_codchia} = " & lCodchia
         Report = Me.oMenu.ReportPEInit(Me.oApp.Ditta, Me, "BSCSICHI", "Reports1", " ", 0, nDestin, "BSCSICHI.RPT", False, "Inserimento Chiamate", False)
         If Report Is Nothing Then Exit Sub

         ' The report comes back as a 2-D array whose second dimension lists the jobs, starting
         ' from index 1. For each job, row 0 holds the job handle passed to oMenu, and row 2 holds
         ' the formula template that CrpeResolveFormula merges with strCrpe before the job is run.
         For i = 1 To UBound(CType(Report, Array), 2)
            nPjob = Me.oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(CType(Report, Array).GetValue(0, i)), CrpeResolveFormula(Me, CStr(CType(Report, Array).GetValue(2, i)), strCrpe))
            nPjob = Me.oMenu.ReportPEVai(CLN__STD.NTSCInt(CType(Report, Array).GetValue(0, i)))
         Next

         ' After printing, the form is cleared for a new entry, with Me passed as the sender.
         Me.tlbNuovo_ItemClick(Me, Nothing)

      Catch ex As Exception
         Dim cMessErr As String = CLN__STD.GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile)

      End Try
   End Sub

   Public Overridable Sub AbilitaControlli()
      Dim ctrl As Control

      Try
         ' Every toolbar command that changes or prints the record is enabled again; tlbSelMatric
         ' is not part of this list.
         Me.tlbAggiornaApri.Enabled = True
         Me.tlbSalva.Enabled = True
         Me.tlbCancella.Enabled = True
         Me.tlbRipristina.Enabled = True
         Me.tlbZoom.Enabled = True
         Me.tlbStampa.Enabled = True
         Me.tlbStampaVideo.Enabled = True

         ' Only direct children of the form with a non-empty name are visited, each through
         ' GctlSetVisEnab with False, the same helper ChiamataModificabile uses.
         For Each ctrl In Me.Controls
            If ctrl.Name <> "" Then GctlSetVisEnab(ctrl, False)
         Next

      Catch ex As Exception
         Dim cMessErr As String = CLN__STD.GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile)

      End Try
   End Sub

   Public Overridable Sub DisabilitaControlli()
      Dim ctrl As Control

      Try
         Me.tlbAggiornaApri.Enabled = False
         Me.tlbSalva.Enabled = False
         Me.tlbCancella.Enabled = False
         Me.tlbRipristina.Enabled = False
         Me.tlbZoom.Enabled = False
         Me.tlbStampa.Enabled = False
         Me.tlbStampaVideo.Enabled = False

         For Each ctrl In Me.Controls
            ' Each named direct child is disabled. In WinForms a disabled container also blocks
            ' input to every control inside it.
            If ctrl.Name <> "" Then ctrl.Enabled = False
         Next

      Catch ex As Exception
         Dim cMessErr As String = CLN__STD.GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile)

      End Try
   End Sub

   Public Overridable Sub ChiamataModificabile()
      Dim bModificabile As Boolean
      Dim dsTmp As DataSet = Nothing
      Dim cMsg As String

      Try
         bModificabile = True
         ' A call stays editable only with status "D" and call type 9999, and only when ATTPREVC,
         ' ATTCONSC and NNRICAMBI all return no rows.
         If Me.cbOp_status.SelectedValue <> "D" Then bModificabile = False
         If CLN__STD.NTSCInt(Me.edOp_codtchi.Text) <> 9999 Then bModificabile = False

         ' Each dataset is fetched only while every earlier check has passed, and dsTmp is reused
         ' for each. For example, status "D", type 9999 and one ATTCONSC row make the call locked,
         ' and NNRICAMBI is never read.
         If bModificabile Then
            Me.oCleIchi.GetAttprevc(dsTmp)
            If dsTmp.Tables("ATTPREVC").Rows.Count > 0 Then bModificabile = False
         End If

         If bModificabile Then
            Me.oCleIchi.GetAttconsc(dsTmp)
            If dsTmp.Tables("ATTCONSC").Rows.Count > 0 Then bModificabile = False
         End If

         If bModificabile Then
            Me.oCleIchi.GetNnricambi(dsTmp)
            If dsTmp.Tables("NNRICAMBI").Rows.Count > 0 Then bModificabile = False
         End If

         If bModificabile Then
         Else
            DisabilitaControlli()
         End If

         ' An editable call passes five toolbar items through GctlSetVisEnab. A locked call has
         ' every named control disabled, a warning shown and every update command turned off,
         ' tlbSelMatric and tlbAggiornaApri included.
         If bModificabile Then
            GctlSetVisEnab(Me.tlbSalva, False)
            GctlSetVisEnab(Me.tlbCancella, False)
            GctlSetVisEnab(Me.tlbRipristina, False)
            GctlSetVisEnab(Me.tlbSelMatric, False)
            GctlSetVisEnab(Me.tlbZoom, False)
         Else
            cMsg = "Attenzione!" & vbNewLine & "La Chiamata corrente NON può essere modificata." & vbNewLine & "Saranno, pertanto, disabilitate le funzioni di aggiornamento e cancellazione."
            Me.oApp.MsgBoxErr(Me.oApp.Tr(Me, 129488024617375304, cMsg))
            Me.tlbAggiornaApri.Enabled = False
            Me.tlbSalva.Enabled = False
            Me.tlbCancella.Enabled = False
            Me.tlbRipristina.Enabled = False
            Me.tlbSelMatric.Enabled = False
            Me.tlbZoom.Enabled = False
         End If

      Catch ex As Exception
         Dim cMessErr As String = CLN__STD.GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile)

      End Try
   End Sub

End Class
