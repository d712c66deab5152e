' Handles the activity form's toolbar, field and grid events. These cover opening linked objects,
' the e-mail console, help and close; zooms that open the lead and opportunity forms and read a
' new code back through a shared CLE__CLDP parameter object; permission checks when a lead or
' opportunity code changes; and enabling of planned versus executed date fields from the activity
' type and status. Salva saves through oCleCrac after a confirmation, then RichiestaEmail handles
' the rows in oCleCrac.dttEmail, either through the e-mail composition form or through a sender
' object loaded at run time. Except for the help button, each method routes exceptions to
' GestError instead of letting them escape.
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class FRMCRCRAC
  Inherits FRM__CHIL

  Public Overridable Sub tlbOle_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOle.ItemClick

    Dim cStrApp As String = ""

    Try

      ' Linked objects are keyed by the saved activity, so unsaved edits block the button rather
      ' than being silently ignored.
      If oCleCrac.bHasChanges Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128909263905450825, "Salvare l'attività prima di accedere agli oggetti associati"))
        Return
      End If

      ' The command string passed to the child ends with the lead code exactly as typed in the
      ' field.
      cStrApp = "APRI§R§0§" & edCa_codlead.Text

      oMenu.RunChild("BS__AOLE", "CLS__AOLE", oApp.Tr(Me, 128909265623788110, "Oggetti associati"), DittaCorrente, "", "", Nothing, cStrApp, True, True)

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick

    ' Simulates the F1 key, so help opens through the same path as pressing the key.
    SendKeys.Send("{F1}")

  End Sub

  Public Overridable Sub tlbEmail_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEmail.ItemClick

    Dim oCleObj As New CLE__CLDP

    Try

      ' The console receives the current activity code in dPar1. A non-numeric code field yields 0
      ' through NTSCInt.
      oCleObj.strPar2 = "^"
      oCleObj.dPar1 = NTSCInt(edCa_codcrac.Text)

      oMenu.RunChild("SytaVan", "FRMEMCMAI", oApp.Tr(Me, 129048283640958247, "Console e-mail"), DittaCorrente, "", "BNEMCMAI", oCleObj, "", True, False)

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick

    Try

      ' Any exception raised while the form closes is reported through GestError rather than
      ' propagated.
      Me.Close()

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub edCa_codoppo_NTSZoomGest(ByVal sender As System.Object, ByRef e As NTSEventArgs) Handles edCa_codoppo.NTSZoomGest

    Dim oCleObj As CLE__CLDP

    Try
      ValidaLastControl()
      ' Marks the zoom as handled so the default zoom behaviour does not run as well.
      e.ZoomHandled = True

      ' Opening an empty code has nothing to show, so only a new-record request can proceed when
      ' the field is zero.
      If e.TipoEvento = "OPEN" And NTSCInt(edCa_codoppo.Text) = 0 Then Exit Sub

      oCleObj = New CLE__CLDP

      ' An opportunity is always tied to a lead, so the lead code must be set before the
      ' opportunity form is opened.
      If NTSCInt(edCa_codlead.Text) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 130008408070363885, "Prima indicare il codice lead"))
        Exit Sub
      End If

      ' dPar1 is cleared before the call, so a nonzero value afterwards can only have been written
      ' by the child form.
      oCleObj.dPar1 = 0

      If e.TipoEvento = "NEW" Then
        ' The parameter is "opportunity;lead;" with each code zero-padded to nine digits. For
        ' example, opportunity 42 and lead 7 give "000000042;000000007;", while a new request
        ' sends nine zeros as the opportunity.
        oCleObj.strParam = "000000000" & ";" & edCa_codlead.Text.ToString.PadLeft(9, "0"c) & ";"
      Else
        oCleObj.strParam = Strings.Right("000000000" & NTSCInt(edCa_codoppo.Text), 9) & ";" & edCa_codlead.Text.ToString.PadLeft(9, "0"c) & ";"
      End If

      oMenu.RunChild("SytaVan", "FRMCROPPO", oApp.Tr(Me, 128908408070363886, "Gestione Opportunità"), DittaCorrente, "", _
                     "BNCROPPO", oCleObj, "", True, True)

      If e.TipoEvento = "NEW" Then
        ' After a new request, a nonzero dPar1 is the code created in the child form and is
        ' written into the field. A zero leaves the field unchanged.
        If oCleObj.dPar1 <> 0 Then edCa_codoppo.NTSTextDB = NTSCStr(oCleObj.dPar1)
      End If

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub edCa_codlead_NTSZoomGest(ByVal sender As System.Object, ByRef e As NTSEventArgs) Handles edCa_codlead.NTSZoomGest

    Dim oCleObj As CLE__CLDP

    Try

      ValidaLastControl()
      e.ZoomHandled = True

      ' Same pattern as the opportunity zoom, but the parameter holds only the nine-digit lead
      ' code, for example 7 becomes "000000007".
      If e.TipoEvento = "OPEN" And NTSCInt(edCa_codlead.Text) = 0 Then Exit Sub

      oCleObj = New CLE__CLDP

      oCleObj.dPar1 = 0
      If e.TipoEvento = "NEW" Then
        oCleObj.strParam = "000000000"
      Else
        oCleObj.strParam = Strings.Right("000000000" & NTSCInt(edCa_codlead.Text), 9)
      End If

      oMenu.RunChild("SytaVan", "FRMCRLEAD", oApp.Tr(Me, 128908408070363888, "Gestione Leads"), DittaCorrente, "", _
                     "BNCRLEAD", oCleObj, "", True, True)

      If e.TipoEvento = "NEW" Then
        If oCleObj.dPar1 <> 0 Then edCa_codlead.NTSTextDB = NTSCStr(oCleObj.dPar1)
      End If

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Returns True when the caller may go on (nothing to save, saved, or changes discarded while
  ''' exiting) and False otherwise. If an exception occurs, GestError reports it and the function
  ''' returns its default, False.
  ''' </summary>
  Public Overridable Function Salva(ByVal bExit As Boolean) As Boolean

    Dim bRes As Boolean = False
    Dim msgRes As DialogResult

    Try
      ValidaLastControl()

      ' With no activity row loaded there is nothing to save.
      If dsCrac.Tables("CRACT").Rows.Count = 0 Then
        Salva = True
        Exit Function
      End If

      If oCleCrac.RecordIsChanged Then
        ' A failed control check stops the save before the user is even asked.
        If Not GctlControllaOutNotEqual() Then
          Salva = False
          Exit Function
        End If

        msgRes = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128909155565285430, "Salvo l'attività?"))
        If msgRes = Windows.Forms.DialogResult.Cancel Then
          Salva = False
          Exit Function
        ElseIf msgRes = Windows.Forms.DialogResult.Yes Then
          ' Only after a successful save are participants offered the e-mail notice.
          ' RichiestaEmail's result does not affect the return value.
          If Not oCleCrac.Salva(False) Then
            Salva = False
            Exit Function
          End If

          RichiestaEmail()
        ElseIf msgRes = Windows.Forms.DialogResult.No Then
          ' Declining to save is accepted only when leaving. Otherwise False keeps the unsaved
          ' record in place.
          If bExit Then
            Salva = True
            Exit Function
          Else
            Salva = False
            Exit Function
          End If
        End If
      End If

      Salva = True

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Function

  Public Overridable Sub edCa_codlead_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCa_codlead.ValidatedAndChanged

    Dim bEnabled As Boolean = False

    Try
      If NTSCInt(edCa_codlead.Text) = 0 Then
        Exit Sub
      End If

      ' bEnabled starts False and is read after the call to decide whether the operator may work
      ' with this lead.
      oMenu.CercaAccessiCrmDaLead(DittaCorrente, NTSCInt(edCa_codlead.Text), bEnabled)

      If Not bEnabled Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128910722695957930, "Operatore non autorizzato ad operare in modifica con il lead impostato"))
        ' An unauthorised lead is not kept: the field is reset to zero.
        edCa_codlead.NTSTextDB = "0"
      End If

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub edCa_codoppo_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCa_codoppo.ValidatedAndChanged

    Dim bEnabled As Boolean = False

    Try

      If NTSCInt(edCa_codoppo.Text) = 0 Then
        Exit Sub
      End If

      ' Same check as for the lead, applied to the opportunity code.
      oMenu.CercaAccessiCrmDaOpportun(DittaCorrente, NTSCInt(edCa_codoppo.Text), bEnabled)

      If Not bEnabled Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128910718962681250, "Operatore non autorizzato ad operare in modifica con l'oportunità impostata"))
        edCa_codoppo.NTSTextDB = "0"
      End If

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Not bound to an event, so it must be called explicitly after the activity type changes. A zero
  ''' type skips the table lookup and takes the second branch.
  ''' </summary>
  Public Overridable Sub edCacodtacoValidatedAndChanged()

    Dim bResp As Boolean = False

    Try
      If NTSCInt(edCa_codtaco.Text) = 0 Then
        bResp = False
      Else
        bResp = AbilitaDisabilitaCractopp()
      End If

      ' True means the type's tb_prevcons is "N". The planned-date fields and the status are then
      ' disabled and focus jumps to the execution date.
      If bResp Then
        edCa_dataprev.Enabled = False
        edXx_oraprev.Enabled = False
        edXx_temppr.Enabled = False
        cbCa_status.Enabled = False
        edCa_dataes.Focus()
      Else
        GctlSetVisEnab(edCa_dataprev, False)
        GctlSetVisEnab(edXx_oraprev, False)
        GctlSetVisEnab(edXx_temppr, False)
        GctlSetVisEnab(cbCa_status, False)
        cbCa_status.Focus()
      End If

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub cbCa_status_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCa_status.SelectedValueChanged

    Try

      ' Mirrors the activity-type logic. Status "E" routes the execution date and time through
      ' GctlSetVisEnab and disables the planned fields; any other status does the reverse.
      If cbCa_status.SelectedValue = "E" Then
        GctlSetVisEnab(edCa_dataes, False)
        GctlSetVisEnab(edXx_oraes, False)
        edCa_dataprev.Enabled = False
        edXx_oraprev.Enabled = False
        edXx_temppr.Enabled = False
      Else
        edCa_dataes.Enabled = False
        edXx_oraes.Enabled = False
        GctlSetVisEnab(edCa_dataprev, False)
        GctlSetVisEnab(edXx_oraprev, False)
        GctlSetVisEnab(edXx_temppr, False)
      End If

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub grvCractop_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvCractop.NTSBeforeRowUpdate

    Dim row() As DataRow = Nothing
    Dim i As Integer = 0

    Try
      ' Collects rows added or modified since the last AcceptChanges. A single row with a blank
      ' cap_opcrmincpr cancels the row update.
      row = dsCrac.Tables("CRACTOPP").Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
      For i = 0 To row.Length - 1
        If NTSCStr(row(i)("cap_opcrmincpr")).Trim = "" Then
          e.Allow = False
          Exit Sub
        End If
      Next i
      ' Accepting the changes resets the row states, so the next check only looks at rows edited
      ' after this point.
      dsCrac.Tables("CRACTOPP").AcceptChanges()

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub ckCreaNota_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckCreaNota.CheckedChanged

    Try

      If ckCreaNota.Checked Then

        fmCractopp.Visible = False
        lbCa_luogo.Visible = False
        edCa_luogo.Visible = False

        ' The grid frame is hidden, and the panel grows by its height plus 23. Unticking subtracts
        ' the same amount, so toggling restores the original height as long as the frame height
        ' has not changed.
        pnPage2.Height += fmCractopp.Height + 23

        ' A note takes the default note activity type. If none is returned (zero), focus goes to
        ' the type field so the user can choose one.
        edCa_codtaco.NTSTextDB = NTSCStr(oCleCrac.RitornaAttivitaNotaDefault())

        If NTSCInt(edCa_codtaco.Text) = 0 Then
          edCa_codtaco.Focus()
        Else
          edCa_note.Focus()
        End If

      Else

        pnPage2.Height -= fmCractopp.Height + 23

        fmCractopp.Visible = True
        lbCa_luogo.Visible = True
        edCa_luogo.Visible = True

        ' Unticking clears the activity type, so the user has to pick a regular type again.
        edCa_codtaco.NTSTextDB = "0"

        edCa_codtaco.Focus()

      End If

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  ''' <summary>
  ''' Returns True when there is nothing to send, the user declines, or the loop finishes. It
  ''' returns False only when the sender object cannot be loaded. If an exception occurs, GestError
  ''' reports it and the default, False, is returned.
  ''' </summary>
  Public Overridable Function RichiestaEmail() As Boolean

    Dim row As DataRow
    Dim oCleObj As CLE__CLDP
    Dim oCleInt As CLE__SEND
    Dim strErrore As String = ""

    Try
      If oCleCrac.dttEmail.Rows.Count = 0 Then
        Return True
      End If

      If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128968918423750000, "Si desidera avvisare per e-mail i partecipanti?")) = Windows.Forms.DialogResult.Yes Then
        For Each row In oCleCrac.dttEmail.Rows
          ' The composition form is used when bit 32 of the company module flags is set, or when
          ' the UsaEmailIntegrata setting (default "0", which is False) is on. Otherwise the
          ' message is sent directly.
          If (oCleCrac.ModuliSupDittaDitt(DittaCorrente) And 32) <> 0 OrElse CBool(oMenu.GetSettingBus("OPZIONI", ".", ".", "UsaEmailIntegrata", "0", ".", "0")) Then
            oCleObj = New CLE__CLDP
            oCleObj.bPar1 = True
            oCleObj.bPar2 = True
            oCleObj.bPar3 = True
            oCleObj.bPar4 = True
            oCleObj.bPar5 = True
            oCleObj.strParam = "InvitoEvento"
            ' Title and body travel in one string, separated by the marker "<!-- DIVISIONE -->".
            oCleObj.strPar3 = NTSCStr(row("Titolo")) & "<!-- DIVISIONE -->" & NTSCStr(row("Messaggio"))
            oCleObj.strPar4 = NTSCStr(row("Destinatari"))

            If dsCrac.Tables("CRACT").Rows.Count > 0 Then oCleObj.dPar2 = NTSCInt(dsCrac.Tables("CRACT").Rows(0)("ca_codcrac"))

            oMenu.RunChild("SytaVan", "FRMEMWMAI", oApp.Tr(Me, 128968924280468750, "Composizione e-mail"), DittaCorrente, "", _
                           "BNEMWMAI", oCleObj, "", True, True)
          Else
            Dim objTmp As Object = Nothing
            ' A load failure shows any error text and stops the loop, so the remaining rows are
            ' not sent.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BESSSUPP", "BE__SEND", objTmp, strErrore, False, "", "") Then
              If strErrore <> "" Then oApp.MsgBoxErr(strErrore)
              Return False
            End If
            oCleInt = CType(objTmp, CLE__SEND)
            ' A new sender instance, with its event handler, is created for each row.
            AddHandler oCleInt.RemoteEvent, New NTSEventHandler(AddressOf GestisciEventiEntity)
            oCleInt.Init(oApp, Nothing, Nothing, "", False, "", "")
            ' Line-break tags in the body are turned into CRLF, because the direct sender receives
            ' plain text.
            oCleInt.InviaMail(DittaCorrente, NTSCStr(row("Destinatari")), "", "", _
                              NTSCStr(row("Titolo")), Nothing, False, "", strErrore, NTSCStr(row("Messaggio")).Replace("<BR>", vbCrLf).Replace("<br>", vbCrLf), 0, 0, "BNCRCRAC", _
                              False, "-", 0, " ", 0, 0, 0, 0, 0)
            If strErrore.Trim <> "" Then oApp.MsgBoxErr(strErrore)
          End If
        Next
        ' strLog is read from oCleCrac and is not filled by this method. When it is not empty, its
        ' text is listed after all rows have been processed.
        If oCleCrac.strLog <> "" Then
          oApp.MsgBoxInfo(oApp.Tr(Me, 128969575393125000, "Non è stato possibile inviare alcune e-mail a causa dei seguenti problemi:|" & vbCrLf & _
                                  oCleCrac.strLog & "|"))
        End If
      End If

      Return True

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Function

  ''' <summary>
  ''' Looks up the activity type in TABTACO. It returns True when tb_prevcons is "N", and False when
  ''' it is not or when the type is not found. In the not-found case the grid is left untouched.
  ''' </summary>
  Public Overridable Function AbilitaDisabilitaCractopp() As Boolean

    Dim bDisabilitaGriglia As Boolean = False
    Dim dt2 As New DataTable
    Dim strErrore As String = ""

    Dim cTipoLc As String

    Try
      oMenu.ValCodiceDb(NTSCInt(edCa_codtaco.Text).ToString, DittaCorrente, "TABTACO", "N", strErrore, dt2, "", "", "")

      If dt2.Rows.Count > 0 Then
        If NTSCStr(dt2.Rows(0)("tb_prevcons")) = "N" Then
          bDisabilitaGriglia = True
        End If

        cTipoLc = NTSCStr(dt2.Rows(0)("tb_tipolc"))

        ' Types S, C, U and N disable the grid directly. Any other type sends it through
        ' GctlSetVisEnab.
        If cTipoLc = "S" Or cTipoLc = "C" Or cTipoLc = "U" Or cTipoLc = "N" Then
          grCractop.Enabled = False
        Else
          GctlSetVisEnab(grCractop, False)
        End If
      End If

      AbilitaDisabilitaCractopp = bDisabilitaGriglia

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Function

  Public Overridable Sub edCa_note_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCa_note.Validated

    Dim strPrimaRigaNota As String

    Try
      ' Only for notes with an empty subject. The subject is then taken from the trimmed note
      ' text, and an existing subject is never overwritten.
      If edCa_oggetto.Text.Trim = "" And ckCreaNota.Checked Then
        strPrimaRigaNota = edCa_note.Text.Trim

        If strPrimaRigaNota = "" Then
          Exit Sub
        ElseIf strPrimaRigaNota.Length > 50 Then
          strPrimaRigaNota = strPrimaRigaNota.Substring(0, 47) & "..."
        End If

        edCa_oggetto.NTSTextDB = strPrimaRigaNota
      End If

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

  Public Overridable Sub NumeroPost()

    Dim par_cpr As CLE__CLDP
    Dim dttColegatedef As DataTable

    Try
      ceColl.Visible = False

      ' The name field takes over the space of the hidden control plus a 5-pixel gap. The 240
      ' threshold keeps repeated calls from widening it again once it is wide.
      If edCa_opnomeinc.Width < 240 Then
        edCa_opnomeinc.Width += ceColl.Width + 5
      End If

      ' Only for users whose SocialUser is "I" and only when the activity row is not newly added,
      ' since a new row's code may not be final.
      If oApp.User.SocialUser = "I" AndAlso Not dsCrac.Tables("CRACT").Rows(0).RowState = DataRowState.Added Then
        par_cpr = New CLE__CLDP

        dttColegatedef = New DataTable()
        dttColegatedef.Columns.Add("codditt")
        dttColegatedef.Columns.Add("spd_tipo")
        dttColegatedef.Columns.Add("spd_int1")
        ' The parameter table holds one row: the company, type "Y", and the code of the activity
        ' at the binding position.
        dttColegatedef.Rows.Add(DittaCorrente, "Y", NTSCInt(dsCrac.Tables("CRACT").Rows(dcCrac.Position)("ca_codcrac")))
        par_cpr.ctlPar1 = dttColegatedef
        ceColl.NTSSetParam(oMenu, "", "BNCRCRAC", par_cpr)

        ' Gives back the width taken earlier, so that there is room for ceColl again.
        If edCa_opnomeinc.Width >= 240 Then
          edCa_opnomeinc.Width -= ceColl.Width + 5
        End If
      End If

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try

  End Sub

End Class
