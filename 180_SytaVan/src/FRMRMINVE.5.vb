' Drives a list-entry screen in steps. It loads the warehouse combo, then opens an existing list
' or creates a new one through oCleInve into dsInve and binds its "LISTSAR" table to grInve. After
' that it reads an article code, then lot and other values, from edit boxes. dttDati is shared
' state: a one-row table that edArtico_KeyDown resets, that the lot, phase and size handlers fill,
' and that is handed to ProssimaRichiesta after each step. A list must be opened or created before
' articles are entered, because the list handlers are what fill dsInve. Every handler catches its
' own exceptions and passes them to GestError, so a failure never leaves the event.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__APP
Imports SytaVan.CLSDOCUMENTOTESTATA
Imports SytaVan.CLSDOCUMENTO


Partial Public Class FRMRMINVE
  Inherits FRM__CHIL

#Region "  Enter & Exit"

  ''' <summary>
  ''' Sends a key pressed anywhere on the form to the edit box of the visible panel. The list
  ''' sub-panels are checked in a fixed order, and pnInformazioni only when pnLista is hidden. If
  ''' the target box already has focus the method exits, so the box's own KeyDown handles the key
  ''' and it is not processed twice.
  ''' </summary>
  Public Overridable Sub FRMRMINVE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
    Try
      If pnLista.Visible Then
        If pnArtico.Visible Then
          If edArtico.Focused Then
            Exit Sub
          End If
          edArtico.Focus()
          ' A key name of one character, such as Keys.A giving "A", is replayed as text into the
          ' newly focused box.
          If e.KeyCode.ToString.Length = 1 Then
            NTSSendKeys.SendWait(&H0, e.KeyCode.ToString)
          ElseIf e.KeyCode.ToString.Length = 2 AndAlso e.KeyCode.ToString.StartsWith("D") Then
            NTSSendKeys.SendWait(&H0, e.KeyCode.ToString.Substring(1))
          Else
            ' Keys with longer names, such as Enter, are passed straight to the box's handler, so
            ' Enter here confirms the article as if typed in the box.
            edArtico_KeyDown(Me, e)
          End If
        ElseIf pnLotto.Visible Then
          If edLotto.Focused Then
            Exit Sub
          End If
          edLotto.Focus()
          ' DoEvents lets the pending focus change be processed before keys are sent, so they
          ' reach edLotto and not the previous control.
          Application.DoEvents()
          If e.KeyCode.ToString.Length = 1 Then
            NTSSendKeys.SendWait(&H0, e.KeyCode.ToString)
          Else
            edLotto_KeyDown(Me, e)
          End If
        ElseIf pnComm.Visible Then
          If edComm.Focused Then
            Exit Sub
          End If
          edComm.Focus()
          Application.DoEvents()
          If e.KeyCode.ToString.Length = 1 Then
            NTSSendKeys.SendWait(&H0, e.KeyCode.ToString)
          Else
            edComm_KeyDown(Me, e)
          End If
        ElseIf pnMatr.Visible Then
          If edMatr.Focused Then
            Exit Sub
          End If
          edMatr.Focus()
          Application.DoEvents()
          If e.KeyCode.ToString.Length = 1 Then
            NTSSendKeys.SendWait(&H0, e.KeyCode.ToString)
          Else
            edMatr_KeyDown(Me, e)
          End If
        ElseIf pnUbicaz.Visible Then
          If edUbic.Focused Then
            Exit Sub
          End If
          edUbic.Focus()
          Application.DoEvents()
          If e.KeyCode.ToString.Length = 1 Then
            NTSSendKeys.SendWait(&H0, e.KeyCode.ToString)
          Else
            edUbic_KeyDown(Me, e)
          End If
        End If
      ElseIf pnInformazioni.Visible Then
        If edArtiDett.Focused Then
          Exit Sub
        End If
        edArtiDett.Focus()
        Application.DoEvents()
        If e.KeyCode.ToString.Length = 1 Then
          NTSSendKeys.SendWait(&H0, e.KeyCode.ToString)
        Else
          edArtiDett_KeyDown(Me, e)
        End If
      End If
    Catch ex As System.Exception
      Dim sMsg As String = ""
      ' The returned message is not shown here; GestError receives the flag True along with the
      ' form and the log settings.
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region

#Region "  Pannello Iniziale"

  ''' <summary>
  ''' Binds cbMaga to the table filled by oCleInve.CaricaMaga, using column "cod" as the value and
  ''' "val" as the text. It returns False when the loader fails, and also after an exception, since
  ''' a Function with no Return yields False.
  ''' </summary>
  Public Overridable Function CaricaCombo() As Boolean
    Dim dttTmp As New DataTable
    Try
      If Not oCleInve.CaricaMaga(dttTmp) Then Return False
      cbMaga.DataSource = dttTmp
      cbMaga.ValueMember = "cod"
      cbMaga.DisplayMember = "val"
      Return True
    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Function

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
    Try
      ' The flag is set before Close so it already holds True when the closing events run.
      bPuoiUscire = True
      Me.Close()
    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region

#Region "  Apri Liste"

  ''' <summary>
  ''' Loads the lists into grApri. An empty filter is passed when ckAltriOp is checked, otherwise
  ''' the current user's name. A new BindingSource is created each time, so the grid is rebound and
  ''' does not keep the old data.
  ''' </summary>
  Public Overridable Sub cmdApri_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdApri.Click
    Dim dtaApri As New DataTable
    Dim bsApri As New BindingSource
    Try

      If Not oCleInve.ApriElencoListe(NTSCStr(IIf(ckAltriOp.Checked, "", oApp.User.Nome)), dtaApri) Then Exit Sub
      bsApri.DataSource = dtaApri
      grApri.DataSource = bsApri

      If ckBestfit.Checked Then
        grvApri.BestFitColumns()
      End If

      PannelloVisibile("apri")

    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdNuovo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNuovo.Click
    Try
      ' The title is the translated text with the user name inside it, followed by today's date in
      ' short format.
      edTitoloLista.Text = oApp.Tr(Me, 128879068252097500, "Lista di |" & oApp.User.Nome & "| del ") & Now.ToShortDateString
      PannelloVisibile("nuov")

    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnullaApri_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnullaApri.Click
    Try
      PannelloVisibile("iniz")
    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Opens the row selected in grApri. The full list of lists is read again with an empty filter to
  ''' check the chosen tb_codlsar is still present. If it is missing, the user is told another
  ''' operator has taken it and the grid is reloaded. Otherwise oCleInve.ApriInve fills dsInve.
  ''' </summary>
  Public Overridable Sub cmdConfermaApri_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConfermaApri.Click
    Dim dttApri As New DataTable
    Try
      If grvApri.RowCount = 0 Then Exit Sub

      If Not oCleInve.ApriElencoListe("", dttApri) Then Exit Sub
      ' DataTable.Select filters on the selected code. For code 12 the expression is "tb_codlsar =
      ' 12", and no matching rows means the list is no longer available.
      If dttApri.Select("tb_codlsar = " & NTSCInt(grvApri.NTSGetCurrentDataRow()("tb_codlsar"))).Length = 0 Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 128970609260468750, "La lista è stata presa in carico da un altro operatore"))
        ' Called with Nothing arguments only to refresh the grid with the current operator filter.
        cmdApri_Click(Me, Nothing)
        Exit Sub
      End If

      If Not oCleInve.ApriInve(NTSCInt(grvApri.NTSGetCurrentDataRow()("tb_codlsar")), dsInve) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128817723880781250, "Errore in fase di caricamento dei dati"))
        Exit Sub
      End If
      ' AcceptChanges marks the loaded rows as Unchanged, so later edits are the only pending
      ' changes in dsInve.
      dsInve.AcceptChanges()
      dcInve.DataSource = dsInve.Tables("LISTSAR")
      grInve.DataSource = dcInve

      MostraColonneEssenziali()

      If ckBestfit.Checked Then
        grvInve.BestFitColumns()
      End If

      PannelloVisibile("list")

    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' These four buttons move grvApri's focused row up or down and its focused column left or right.
  ''' </summary>
  Public Overridable Sub cmdSuApri_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSuApri.Click
    Try
      grvApri.MovePrev()
    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdGiuApri_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGiuApri.Click
    Try
      grvApri.MoveNext()
    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdSxApri_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSxApri.Click
    Try
      grvApri.NTSMovePreviousColunn()
    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdDxApri_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDxApri.Click
    Try
      grvApri.NTSMoveNextColunn()
    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Toggling the checkbox raises ckAltriOp_CheckedChanged, which reloads grApri with the new
  ''' filter.
  ''' </summary>
  Public Overridable Sub lbOperatori_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      ckAltriOp.Checked = Not ckAltriOp.Checked
    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Repeats the loading done by cmdApri_Click without calling PannelloVisibile, so the user stays
  ''' on the current panel while the filter changes.
  ''' </summary>
  Public Overridable Sub ckAltriOp_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckAltriOp.CheckedChanged
    Dim dttApri As New DataTable
    Dim bsApri As New BindingSource
    Try

      If Not oCleInve.ApriElencoListe(NTSCStr(IIf(ckAltriOp.Checked, "", oApp.User.Nome)), dttApri) Then Exit Sub
      bsApri.DataSource = dttApri
      grApri.DataSource = bsApri

      If ckBestfit.Checked Then
        grvApri.BestFitColumns()
      End If

    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region

#Region "  Inizio Lista"

  Public Overridable Sub cmdAnnullaNuovo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnullaNuovo.Click
    Try
      PannelloVisibile("iniz")
    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Creates a new list with the typed title and warehouse. The text "0" is refused before
  ''' oCleInve.CreaLista is called. On success "LISTSAR" is bound to grInve and its changes are
  ''' accepted, so the new rows start as Unchanged.
  ''' </summary>
  Public Overridable Sub cmdConfermaNuovo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConfermaNuovo.Click
    Try

      If edMaga.Text = "0" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128878165040132388, "Speficifare un magazzino!"))
        Exit Sub
      End If
      If Not oCleInve.CreaLista(edTitoloLista.Text, NTSCInt(edMaga.Text), dsInve) Then Exit Sub

      dcInve.DataSource = dsInve.Tables("LISTSAR")
      grInve.DataSource = dcInve
      dsInve.Tables("LISTSAR").AcceptChanges()

      PannelloVisibile("list")

    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdCancTitolo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancTitolo.Click
    Try
      edTitoloLista.Text = ""
      edTitoloLista.Focus()
    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Switches warehouse entry between the combo and the code box with its description label. Only
  ''' one is visible and enabled at a time, and the two are kept in step by
  ''' cbMaga_SelectedIndexChanged and edMaga_Validated.
  ''' </summary>
  Public Overridable Sub ckMaga_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckMaga.CheckedChanged
    Try
      cbMaga.Visible = ckMaga.Checked
      cbMaga.Enabled = ckMaga.Checked
      edMaga.Visible = Not ckMaga.Checked
      edMaga.Enabled = Not ckMaga.Checked
      lbMaga.Visible = Not ckMaga.Checked
    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cbMaga_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMaga.SelectedIndexChanged
    Try
      ' The combo's "cod" value is copied into edMaga, which is the field cmdConfermaNuovo and
      ' edArtico_KeyDown read.
      edMaga.Text = cbMaga.SelectedValue
    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Checks the typed warehouse code. "0" just clears the description. A code that ValCodiceDb does
  ''' not find in "TABMAGA" shows an error and resets the box to "0", so cmdConfermaNuovo will then
  ''' refuse it.
  ''' </summary>
  Public Overridable Sub edMaga_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edMaga.Validated
    Try

      If edMaga.Text = "0" Then
        lbMaga.Text = ""
        Exit Sub
      End If

      If Not oMenu.ValCodiceDb(edMaga.Text, DittaCorrente, "TABMAGA", "N", lbMaga.Text, Nothing, "", "", "") Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128814131234661964, "Magazzino inesistente"))
        edMaga.Text = "0"
        lbMaga.Text = ""
        Exit Sub
      End If

      ' Selects the same code in cbMaga. This can raise SelectedIndexChanged, which writes the
      ' same value back to edMaga.
      cbMaga.SelectedValue = edMaga.Text

    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub edMaga_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edMaga.KeyDown
    Try
      ' Enter runs the check at once, without waiting for focus to leave the box.
      If e.KeyCode = Keys.Enter Then edMaga_Validated(Me, Nothing)
    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region

#Region "  Lista"

  ''' <summary>
  ''' Handles article entry. When IsBis() is false, each key's name plus a "§" separator is added to
  ''' oCleInve.strEAN128Barcode. This includes the final Enter, since the append comes before the
  ''' Enter test. On Enter with non-blank text, dttDati is reset and the article is checked by
  ''' oCleInve.VerificaArticolo. The buffer is cleared whether the check succeeds or fails.
  ''' </summary>
  Public Overridable Sub edArtico_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edArtico.KeyDown
    Dim dtAnart As New DataTable
    Dim dtUnmi As New DataTable
    Dim dtFasi As New DataTable
    Dim dtTagl As New DataTable
    Dim dtUbic As New DataTable
    Dim nFasi As Integer
    Try
      lbArtico.BackColor = Color.Transparent
      If Not IsBis() Then
        oCleInve.strEAN128Barcode += e.KeyCode.ToString & "§"
      End If

      If e.KeyCode <> Keys.Enter Then Exit Sub

      If edArtico.Text.Trim = "" Then Exit Sub
      ' dttDati always holds exactly one row for the entry in progress. Clearing it first drops
      ' the values of the previous article.
      dttDati.Clear()
      dttDati.Rows.Add()
      ' Each field that later steps may fill starts with a neutral value, so the row is complete
      ' even when a step is never requested.
      dttDati.Rows(0)("lsa_fase") = 0
      dttDati.Rows(0)("lsa_commeca") = 0
      dttDati.Rows(0)("xx_lottox") = ""
      dttDati.Rows(0)("lsa_ubicaz") = ""
      dttDati.Rows(0)("lsa_matric") = ""
      dttDati.Rows(0)("lsa_tcindtagl") = 0
      dttDati.Rows(0)("lsa_tctaglia") = " "

      If Not oCleInve.VerificaArticolo(edArtico.Text, NTSCInt(edMaga.Text), dtAnart, dttDati, dtUnmi, dtFasi, dtTagl, dtUbic, nFasi) Then
        ' On a failed check the label turns red, the error sound plays, and both the box and the
        ' barcode buffer are emptied, so the next scan starts fresh.
        lbArtico.BackColor = Color.Red
        SuonoErrore()
        edArtico.Text = ""
        oCleInve.strEAN128Barcode = ""
        Exit Sub
      End If
      oCleInve.strEAN128Barcode = ""

      cbUm.DataSource = dtUnmi
      cbUm.ValueMember = "cod"
      cbUm.DisplayMember = "val"
      cbUm.Enabled = True
      ' The unit is preselected only when "ump" is not blank; otherwise the combo keeps its
      ' default selection.
      If NTSCStr(dttDati.Rows(0)("ump")).Trim <> "" Then cbUm.SelectedValue = NTSCStr(dttDati.Rows(0)("ump"))

      cbFase.DataSource = dtFasi
      cbFase.ValueMember = "cod"
      cbFase.DisplayMember = "val"
      ' cbFase values are strings, so the phase number returned in nFasi is converted to match,
      ' for example 2 becomes "2".
      cbFase.SelectedValue = NTSCStr(nFasi)

      cbTagl.DataSource = dtTagl
      cbTagl.ValueMember = "cod"
      cbTagl.DisplayMember = "val"

      ' Rows.Count is used as a Boolean, so any nonzero count is True. Locations take priority:
      ' when dtUbic has rows the next request is "ubic", otherwise an article row leads to the
      ' default next step.
      If dtUbic.Rows.Count Then
        edArtico.Text = ""
        ProssimaRichiesta("ubic", dttDati.Rows(0))
      ElseIf dtAnart.Rows.Count Then
        edArtico.Text = ""
        ProssimaRichiesta("", dttDati.Rows(0))
      Else
        lbArtico.BackColor = Color.Red  'Articolo errato
        Exit Sub
      End If

      MostraColonneEssenziali()

    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      ' After an exception, RejectChanges undoes every uncommitted change in dsInve, not only
      ' those made by this entry.
      dsInve.RejectChanges()
    End Try
  End Sub

  Public Overridable Sub edArtico_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edArtico.Validated
    Try
      ' When IsBis() is true, leaving the box acts as pressing Enter. In that mode the keystroke
      ' buffer is not filled.
      If IsBis() Then edArtico_KeyDown(edArtico, New KeyEventArgs(Keys.Enter))
    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdFaseok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFaseok.Click
    Try
      lbFase.BackColor = Color.Transparent
      ' Stores the chosen phase in the shared row before asking for the next value.
      dttDati.Rows(0)("lsa_fase") = cbFase.SelectedValue
      ProssimaRichiesta("", dttDati.Rows(0))
      MostraColonneEssenziali()
    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdTaglok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTaglok.Click
    Try
      lbFase.BackColor = Color.Transparent
      dttDati.Rows(0)("lsa_tctaglia") = cbTagl.SelectedValue
      ProssimaRichiesta("", dttDati.Rows(0))
      MostraColonneEssenziali()
    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Handles lot entry for the current article. VerificaLotto turns the typed text into the lot
  ''' number nLotto, and a failure colours the label red, plays the error sound and clears the box.
  ''' The lot is then looked up in "ANALOTTI" for the article. If a row is found its alo_lottox
  ''' replaces the typed text; otherwise the typed text is kept.
  ''' </summary>
  Public Overridable Sub edLotto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edLotto.KeyDown
    Dim nLotto As Integer = 0
    Dim dttTmp As New DataTable
    Try
      lbLotto.BackColor = Color.Transparent

      If e.KeyCode <> Keys.Enter Then Exit Sub
      If edLotto.Text.Trim = "" Then Exit Sub

      If Not oCleInve.VerificaLotto(edLotto.Text, NTSCStr(dttDati.Rows(0)("lsa_codart")), nLotto) Then
        lbLotto.BackColor = Color.Red 'Lotto errato
        SuonoErrore()
        edLotto.Text = ""
        Exit Sub
      End If

      oMenu.ValCodiceDb(nLotto.ToString, DittaCorrente, "ANALOTTI", "N", "", dttTmp, NTSCStr(dttDati.Rows(0)("lsa_codart")), "", "")
      If dttTmp.Rows.Count > 0 Then
        edLotto.Text = NTSCStr(dttTmp.Rows(0)("alo_lottox"))
      End If
      ' Both forms are kept: the number in lsa_lotto and the text in xx_lottox. The box is then
      ' cleared for the next entry.
      dttDati.Rows(0)("lsa_lotto") = nLotto
      dttDati.Rows(0)("xx_lottox") = edLotto.Text
      edLotto.Text = ""
      ProssimaRichiesta("", dttDati.Rows(0))
      MostraColonneEssenziali()

    Catch ex As System.Exception
      Dim sMsg As String = ""
      sMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

#End Region

End Class
