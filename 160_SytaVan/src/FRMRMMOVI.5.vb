' Partial form class behind a warehouse movement screen. On load it sets panel docking, fills the
' two warehouse combos, and copies option and recent settings into the business object oCleMovi
' and into checkboxes. It then prepares a one-row working table and opens the movement dataset
' whose MOVUBIC table feeds the grid. After load the form refuses to close until bPuoiUscire is
' set, which the cancel and suspend handlers do once oCleMovi succeeds, as do load failures.
' Warehouse codes come either from the combos or from text boxes, depending on ckMaga, and keys
' reaching the form are redirected to the active entry field.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports System.Data.SqlClient


Partial Public Class FRMRMMOVI
  Inherits FRM__CHIL


#Region " Codice generato dalla Gestione Form "

#Region " Variabili Locali "

#End Region

#Region " Routine Specifiche Moduli Aziendali "

#Region " Caricamenti "
#Region " CaricaCombo "
  ''' <summary>
  ''' Loads the warehouse list once and binds that same DataTable to both combos, using "cod" as the
  ''' value and "val" as the shown text. Returns False when oCleMovi.CaricaMaga fails, leaving the
  ''' combos unbound. On an exception GestError reports it, and Exit Function returns the default
  ''' False, which Load treats as a read failure.
  ''' </summary>
  Public Overridable Function CaricaCombo() As Boolean
    Dim dtbMaga As New DataTable

    Try

      If Not oCleMovi.CaricaMaga(dtbMaga) Then
        Return (False)
      End If

      cbMagaPar.DataSource = dtbMaga
      cbMagaPar.ValueMember = "cod"
      cbMagaPar.DisplayMember = "val"

      cbMagaDest.DataSource = dtbMaga
      cbMagaDest.ValueMember = "cod"
      cbMagaDest.DisplayMember = "val"


      Return (True)

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Exit Function
    End Try
  End Function
#End Region ' CaricaCombo
#End Region

#Region " Eventi Movimentazione "
#Region " Eventi Controlli "

  ''' <summary>
  ''' Asks for confirmation with No as the default button, then has oCleMovi.CancellaMovi discard
  ''' the document data. If that fails, an error is shown and the form stays open.
  ''' </summary>
  Public Overridable Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
    Try
      If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 130084451094336336, "Attenzione!" & vbCrLf & "Sei sicuro di voler cancellare TUTTI i dati presenti nel documento?")) = Windows.Forms.DialogResult.No Then
        Exit Sub
      End If

      If Not oCleMovi.CancellaMovi() Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128817736136406250, "Errore durante la cancellazione dei dati. Impossibile continuare."))
        Exit Sub
      End If

      ' Must be set before Close, because once bAvviato is True FormClosing cancels any close
      ' while bPuoiUscire is False.
      bPuoiUscire = True
      Me.Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Exit Sub
    End Try
  End Sub

  ''' <summary>
  ''' Fills a fresh table through oCleMovi.ApriOperat and binds it to grApri through a new
  ''' BindingSource, fitting the columns only when ckBestfit is checked. The "apri" panel is shown
  ''' only if ApriOperat returns True; otherwise nothing on screen changes.
  ''' </summary>
  Public Overridable Sub cmdApri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApri.Click
    Dim dttApri As New DataTable
    Dim dcApri As New BindingSource
    Try
      If Not oCleMovi.ApriOperat(dttApri) Then
        Exit Sub
      End If

      dcApri.DataSource = dttApri
      grApri.DataSource = dcApri
      If ckBestfit.Checked Then grvApri.BestFitColumns()

      PannelloVisibile("apri")
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Exit Sub
    End Try
  End Sub

  ''' <summary>
  ''' Saves the document through oCleMovi.Sospendi and closes only if the save succeeds, following
  ''' the same bPuoiUscire rule as cmdAnnulla.
  ''' </summary>
  Public Overridable Sub cmdSospendi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSospendi.Click
    Try
      If Not oCleMovi.Sospendi() Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128817733468906250, "Errore durante il salvataggio dei dati. Impossibile sospendere il documento"))
        Exit Sub
      End If

      bPuoiUscire = True
      Me.Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Exit Sub
    End Try
  End Sub

  ''' <summary>
  ''' Switches between combo entry and typed entry of warehouses. When checked, the combos are
  ''' visible and enabled. When unchecked, the text boxes and their description labels take their
  ''' place. Load also calls it directly to apply the initial state.
  ''' </summary>
  Public Overridable Sub ckMaga_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckMaga.CheckedChanged
    Try
      cbMagaPar.Visible = ckMaga.Checked
      cbMagaPar.Enabled = ckMaga.Checked
      cbMagaDest.Visible = ckMaga.Checked
      cbMagaDest.Enabled = ckMaga.Checked

      If ckMaga.Checked Then
        ' The text boxes carry the codes in both modes, so on switching to combos they take the
        ' combos' current values.
        edMagapar.Text = cbMagaPar.SelectedValue
        edMagaDest.Text = cbMagaDest.SelectedValue
      End If

      edMagapar.Visible = Not ckMaga.Checked
      edMagapar.Enabled = Not ckMaga.Checked
      edMagaDest.Visible = Not ckMaga.Checked
      edMagaDest.Enabled = Not ckMaga.Checked
      lbMagapar.Visible = Not ckMaga.Checked
      lbMagadest.Visible = Not ckMaga.Checked
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Exit Sub
    End Try
  End Sub

  ''' <summary>
  ''' Keeps the start-warehouse text box equal to the combo, including when Load sets SelectedValue
  ''' from the saved current warehouse.
  ''' </summary>
  Public Overridable Sub cbMagaPar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMagaPar.SelectedIndexChanged
    Try
      edMagapar.Text = cbMagaPar.SelectedValue
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Exit Sub
    End Try
  End Sub

  ''' <summary>
  ''' Same synchronisation for the destination warehouse.
  ''' </summary>
  Public Overridable Sub cbMagaDest_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMagaDest.SelectedIndexChanged
    Try
      edMagaDest.Text = cbMagaDest.SelectedValue
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Exit Sub
    End Try
  End Sub

  ''' <summary>
  ''' "0" stands for no destination warehouse, so the label is cleared and no lookup is made.
  ''' </summary>
  Public Overridable Sub edMagaDest_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edMagaDest.Validated
    Try
      If edMagaDest.Text = "0" Then
        lbMagadest.Text = ""
        Exit Sub
      End If

      ' Checks the code against TABMAGA for the current company, passing lbMagadest.Text as an
      ' argument. If the lookup fails, the field falls back to "0" and the label is cleared, so an
      ' unknown code does not stay in the field.
      If Not oMenu.ValCodiceDb(edMagaDest.Text, DittaCorrente, "TABMAGA", "N", lbMagadest.Text, Nothing, "", "", "") Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128814136996849464, "Magazzino inesistente"))
        edMagaDest.Text = "0"
        lbMagadest.Text = ""
      End If
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Exit Sub
    End Try
  End Sub

#End Region

#Region " Eventi Griglie Movimenti "

#End Region
#End Region

#Region " Movimenti "

#End Region

#End Region

#Region " Routine Generate dalla Gestione Form "

#Region " Opzioni Schermo "

  ''' <summary>
  ''' Runs the screen setup in order. Controls are initialised, and oCleMovi is initialised and
  ''' given the company before CaricaCombo and ApriMovi call into it. Then come layout, settings,
  ''' the working table, and the movement dataset.
  ''' </summary>
  Public Overridable Sub FRMRMMOVI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      Dim intMaga As Integer

      InitControls()

      oCleMovi.InitExt()
      oCleMovi.PassaDitta(DittaCorrente)
      CaratteriGrandi()

      ' With "O", the menu docks left and the function, movement, info and tool strips dock right.
      ' Otherwise the menu docks top and the strips dock bottom. The content panels below fill the
      ' remaining space.
      If strVersoSchermo = "O" Then
        pnMenu.Dock = DockStyle.Left
        pnFunz.Dock = DockStyle.Right
        pnMovi.Dock = DockStyle.Right
        pnInfo.Dock = DockStyle.Right
        pnStrum.Dock = DockStyle.Right
      Else
        pnMenu.Dock = DockStyle.Top
        pnFunz.Dock = DockStyle.Bottom
        pnMovi.Dock = DockStyle.Bottom
        pnInfo.Dock = DockStyle.Bottom
        pnStrum.Dock = DockStyle.Bottom
      End If

      pnInizio.Dock = DockStyle.Fill
      pnUbic.Dock = DockStyle.Fill
      pnPiede.Dock = DockStyle.Fill
      pnApri.Dock = DockStyle.Fill

      pnInformazioni.Dock = DockStyle.Fill

      PannelloVisibile("iniz")

      pnFunz.BringToFront()

      pnMovi.BringToFront()
      pnInfo.BringToFront()

      pnInformazioni.BringToFront()

      NTSDisableEnterComeTab()

      If Not CaricaCombo() Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128813509643488051, "Errore in fase di lettura dei magazzini, impossibile continuare"))
        ' Lets FormClosing accept this close, since a failed warehouse read leaves the screen
        ' unusable.
        bPuoiUscire = True
        Me.Close()
      End If
      ' Called directly because CheckedChanged does not fire for the checkbox's initial state.
      ckMaga_CheckedChanged(Me, Nothing)

      ' Length read as text, defaulting to "9", and stored minus one. For example, the default 9
      ' gives lUdC = 8.
      oCleMovi.lUdC = NTSCInt(oMenu.GetSettingBus("BSRMRICM", "OPZIONI", ".", "LunghezzaUdC", "9", "", "9")) - 1
      oCleMovi.bUsaUbicConFigli = CType(oMenu.GetSettingBus("BSRMRICM", "OPZIONI", ".", "UsaUbicConFigli", "0", "", "0"), Boolean)

      ' CType turns the stored strings into Booleans: "0" gives False and "-1" gives True.
      oCleMovi.bNonAccettareCodArt = CType(oMenu.GetSettingBus("BSRMMOVI", "OPZIONI", ".", "NonAccettareCodArt", "0", "", "0"), Boolean)
      oCleMovi.bControllaEsistenzaUbic = CType(oMenu.GetSettingBus("BSRMMOVI", "OPZIONI", ".", "ControllaEsistenzaUbicazione", "0", " ", "0"), Boolean)

      ' Per-user option; the default 0 means no warehouse is preselected below.
      intMaga = NTSCInt(oMenu.GetSettingBus("BSRMMOVI", "OPZIONIUT", ".", "MagazzinoCorrente", "0", "", "0"))
      ' Val accepts any numeric text, so any nonzero value such as "-1" or "1" turns the option
      ' on.
      bSelezionaUbicDaGiacenza = Val(oMenu.GetSettingBus("BSRMMOVI", "OPZIONI", ".", "SelezionaUbicDaGiacenza", "0", "", "0")) <> 0

      oCleMovi.bGeneraPallet = CType(oMenu.GetSettingBus("BSRMMOVI", "OPZIONI", ".", "GeneraPallet", "0", "", "0"), Boolean)
      ' Pallet printing takes effect only when pallet generation is also on, because the two flags
      ' are combined with And.
      oCleMovi.bStampaPallet = oCleMovi.bGeneraPallet And CType(oMenu.GetSettingBus("BSRMMOVI", "OPZIONI", ".", "StampaPallet", "0", "", "0"), Boolean)

      ' Restores the last-used checkbox states that FormClosing writes back. AutoDimCol defaults
      ' to "-1", so column best-fit starts on.
      ckPrelColl.Checked = CType(oMenu.GetSettingBus("BSRMMOVI", "RECENT", ".", "PrelEColl", "0", " ", "0"), Boolean)
      ckCollvel.Checked = CType(oMenu.GetSettingBus("BSRMMOVI", "RECENT", ".", "CollocaVeloce", "0", " ", "0"), Boolean)
      ckBestfit.Checked = CType(oMenu.GetSettingBus("BSRMMOVI", "RECENT", ".", "AutoDimCol", "-1", " ", "-1"), Boolean)
      ckCommecaa.Checked = CType(oMenu.GetSettingBus("BSRMMOVI", "RECENT", ".", "ChiediComm", "0", " ", "0"), Boolean)

      oCleMovi.bConsideraMovInCorso = CType(oMenu.GetSettingBus("BSRMPICK", "OPZIONI", ".", "ConsideraMovimentiInCorso", "0", " ", "0"), Boolean)
      oCleMovi.bControllaEsistenzaLotti = CType(oMenu.GetSettingBus("BSRMMOVI", "OPZIONI", ".", "ControllaEsistenzaLotti", "0", " ", "0"), Boolean)

      If oCleMovi.bNonAccettareCodArt Then
        ' With article codes refused, the article field is labelled for barcode input instead.
        lbArtico.Text = oApp.Tr(Me, 129242779362500000, "Barcode")
      End If

      ' And combines the company's extended-module value with the Ubicazioni flag. The branch runs
      ' when that combination is nonzero; otherwise, location entry on the start panel is
      ' disabled.
      If oMenu.ModuliExtDittaDitt(DittaCorrente) And CLN__STD.ModuliExtUbic.Ubicazioni Then
        oCleMovi.bExtended = True
      Else
        edUbicaz.Enabled = False
      End If

      ' Preselects both combos only when the saved warehouse still exists in TABMAGA. The value is
      ' passed as a string to match the "cod" column.
      If intMaga > 0 Then
        If oMenu.ValCodiceDb(NTSCStr(intMaga), DittaCorrente, "TABMAGA", "N", "", Nothing, "", "", "") Then
          cbMagaPar.SelectedValue = NTSCStr(intMaga)
          cbMagaDest.SelectedValue = NTSCStr(intMaga)
        End If
      End If

      cbMagaDest.Properties.DropDownRows = 7
      cbMagaPar.Properties.DropDownRows = 7
      cbFase.Properties.DropDownRows = 7
      cbTagl.Properties.DropDownRows = 7

      ' dttDati holds per-article handling flags and defaults as untyped columns. A single empty
      ' row is added to hold these values.
      dttDati.Columns.Add("gescomm")
      dttDati.Columns.Add("geslotto")
      dttDati.Columns.Add("gesmatri")
      dttDati.Columns.Add("gesfase")
      dttDati.Columns.Add("gestco")
      dttDati.Columns.Add("gesubic")
      dttDati.Columns.Add("gesubicdest")
      dttDati.Columns.Add("gesubicart")
      dttDati.Columns.Add("deflotto")
      dttDati.Columns.Add("defmatri")
      dttDati.Columns.Add("llotto")
      dttDati.Columns.Add("strlotto")
      dttDati.Rows.Add()

      ' Loads the current user's movements into dsMovi. AcceptChanges then marks the loaded rows
      ' as unchanged, so only later edits count as changes.
      If Not oCleMovi.ApriMovi(oApp.User.Nome, dsMovi) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128814329901631860, "Errore in fase di caricamento dei dati, impossibile continuare"))
        bPuoiUscire = True
        Me.Close()
      End If
      dsMovi.AcceptChanges()

      dcMovi.DataSource = dsMovi.Tables("MOVUBIC")
      grMovi.DataSource = dcMovi
      ImpostaColoriGriglia()

      MostraColonneEssenziali()

      ' Set only after load gets this far. If an exception stops load earlier, bAvviato stays
      ' False and FormClosing does not block the close.
      bAvviato = True

      GctlSetRoules()
      GctlApplicaDefaultValue(False)

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Exit Sub
    End Try
  End Sub

  ''' <summary>
  ''' Sizes the window on first activation. Outside handheld mode, STD and BIGCHAR input modes get a
  ''' fixed 640x480 window. Handheld mode gets a borderless, full-screen window at 0,0. The overlay
  ''' panels then take pnInizio's size and place, and the side strips are moved to pnFunz's parent
  ''' with its size, so they share one slot.
  ''' </summary>
  Public Overridable Sub FRMRMMOVI_ActivatedFirst(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
    Dim pntPiani As Point
    Try
      If Not IsPalmare Then
        If oApp.strInputMode = "STD" Or oApp.strInputMode = "BIGCHAR" Then
          Me.Height = 480
          Me.Width = 640
          Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
          Me.MinimumSize = New System.Drawing.Size(640, 480)
        End If
      Else
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Height = Screen.PrimaryScreen.Bounds.Height
        Me.Width = Screen.PrimaryScreen.Bounds.Width
        Me.Top = 0
        Me.Left = 0
        Me.MinimumSize = New System.Drawing.Size(100, 100)
      End If

      pnUbic.Size = pnInizio.Size
      pnUbic.Size = pnInizio.Size
      pnPiede.Size = pnInizio.Size
      pnAbba.Size = pnInizio.Size

      pnPiede.Location = pnInizio.Location
      pnUbic.Location = pnInizio.Location

      pnInfo.Parent = pnFunz.Parent
      pnInfo.Size = pnFunz.Size

      pnStrum.Parent = pnFunz.Parent
      pnStrum.Size = pnFunz.Size

      pnMovi.Parent = pnFunz.Parent
      pnMovi.Size = pnFunz.Size

      ' pntPiani is the point just past the menu panel: across by its width in the "O" layout,
      ' otherwise down by its height, minus 1 in both cases. For example, a menu 80 wide with
      ' pnArtico at X=5 gives X=84. The info and open panels grow by the function strip's size so
      ' they also cover that strip.
      If strVersoSchermo = "O" Then
        pntPiani = New Point(pnArtico.Location.X + pnMenu.Size.Width - 1, pnArtico.Location.Y)
        pnInformazioni.Size = pnInizio.Size
        pnApri.Size = pnInizio.Size

        pnInformazioni.Width = pnInformazioni.Width + pnFunz.Width
        pnApri.Width = pnApri.Width + pnFunz.Width
      Else
        pntPiani = New Point(pnArtico.Location.X, pnArtico.Location.Y + pnMenu.Size.Height - 1)

        pnInformazioni.Size = pnInizio.Size
        pnApri.Size = pnInizio.Size

        pnInformazioni.Height = pnInformazioni.Height + pnFunz.Height
        pnApri.Height = pnApri.Height + pnFunz.Height
      End If


      ' Every entry panel gets the same point and pnArtico's size, so which one shows is decided
      ' only by visibility.
      pnFase.Location = pntPiani
      pnFase.Size = pnArtico.Size

      pnComm.Location = pntPiani
      pnComm.Size = pnArtico.Size

      pnLotto.Location = pntPiani
      pnLotto.Size = pnArtico.Size

      pnMatr.Location = pntPiani
      pnMatr.Size = pnArtico.Size

      pnTagl.Location = pntPiani
      pnTagl.Size = pnArtico.Size

      pnQta.Location = pntPiani
      pnQta.Size = pnArtico.Size

      pnUbicaz.Location = pntPiani
      pnUbicaz.Size = pnArtico.Size

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Exit Sub
    End Try
  End Sub

  ''' <summary>
  ''' Cancels the close while loading has finished and no handler has set bPuoiUscire; for example,
  ''' the window's close button after load leaves the form open. The checkbox states are saved even
  ''' when the close is cancelled, as "-1" or "0", which matches how Load reads them.
  ''' </summary>
  Public Overridable Sub FRMRMMOVI_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    Try

      If bAvviato And Not bPuoiUscire Then
        e.Cancel = True
      End If

      oMenu.SaveSettingBus("BSRMMOVI", "RECENT", ".", "PrelEColl", IIf(ckPrelColl.Checked, "-1", "0").ToString, " ", "NS.", "...", "...")
      oMenu.SaveSettingBus("BSRMMOVI", "RECENT", ".", "CollocaVeloce", IIf(ckCollvel.Checked, "-1", "0").ToString, " ", "NS.", "...", "...")
      oMenu.SaveSettingBus("BSRMMOVI", "RECENT", ".", "AutoDimCol", IIf(ckBestfit.Checked, "-1", "0").ToString, " ", "NS.", "...", "...")
      oMenu.SaveSettingBus("BSRMMOVI", "RECENT", ".", "ChiediComm", IIf(ckCommecaa.Checked, "-1", "0").ToString, " ", "NS.", "...", "...")

    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Exit Sub
    End Try
  End Sub

  ''' <summary>
  ''' Releases the movement dataset and its binding source. Any exception during disposal is
  ''' ignored.
  ''' </summary>
  Public Overridable Sub FRMRMMOVI_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    Try
      dsMovi.Dispose()

      dcMovi.Dispose()
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Redirects keys that reach the form instead of an entry field. Nothing is done while the open,
  ''' footer or information panel is visible. On the ubic panel, the first entry panel that is
  ''' visible and enabled wins, in this order: article, lot, commessa, matricola, quantity,
  ''' location. That panel's field gets focus unless it already has it.
  ''' </summary>
  Public Overridable Sub FRMRMMOVI_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    Try

      If pnApri.Visible Then
        Exit Sub
      End If
      If pnPiede.Visible Then
        Exit Sub
      End If
      If pnInformazioni.Visible Then
        Exit Sub
      End If

      If pnUbic.Visible Then
        If pnArtico.Visible And pnArtico.Enabled Then
          If edArtico.Focused And pnArtico.Enabled Then
            Exit Sub
          End If
          edArtico.Focus()
          ' A one-character key name such as "A" is re-sent as typed text. For the article field,
          ' a digit key named like "D5" is sent as "5". Any other key goes to the field's own
          ' KeyDown handler.
          If e.KeyCode.ToString.Length = 1 Then
            NTSSendKeys.SendWait(0, e.KeyCode.ToString)
          ElseIf e.KeyCode.ToString.Length = 2 AndAlso e.KeyCode.ToString.StartsWith("D") Then
            NTSSendKeys.SendWait(0, e.KeyCode.ToString.Substring(1))
          Else
            edArtico_KeyDown(Me, e)
          End If
        ElseIf pnLotto.Visible And pnLotto.Enabled Then
          If edLotto.Focused Then
            Exit Sub
          End If
          edLotto.Focus()
          ' Unlike the article field, digit keys such as "D5" are not re-sent here and go to
          ' edLotto_KeyDown instead, as they do for the fields below.
          If e.KeyCode.ToString.Length = 1 Then
            NTSSendKeys.SendWait(0, e.KeyCode.ToString)
          Else
            edLotto_KeyDown(Me, e)
          End If
        ElseIf pnComm.Visible And pnComm.Enabled Then
          If edComm.Focused Then
            Exit Sub
          End If
          edComm.Focus()
          If e.KeyCode.ToString.Length = 1 Then
            NTSSendKeys.SendWait(0, e.KeyCode.ToString)
          Else
            edComm_KeyDown(Me, e)
          End If
        ElseIf pnMatr.Visible And pnMatr.Enabled Then
          If edMatr.Focused Then
            Exit Sub
          End If
          edMatr.Focus()
          If e.KeyCode.ToString.Length = 1 Then
            NTSSendKeys.SendWait(0, e.KeyCode.ToString)
          Else
            edMatr_KeyDown(Me, e)
          End If
        ElseIf pnQta.Visible And pnQta.Enabled Then
          If edQta.Focused Then
            Exit Sub
          End If
          edQta.Focus()
          If e.KeyCode.ToString.Length = 1 Then
            NTSSendKeys.SendWait(0, e.KeyCode.ToString)
          Else
            edQta_KeyDown(Me, e)
          End If
        ElseIf pnUbic.Visible And pnUbic.Enabled And edUbic.Visible Then
          If edUbic.Focused Then
            Exit Sub
          End If
          edUbic.Focus()
          If e.KeyCode.ToString.Length = 1 Then
            NTSSendKeys.SendWait(0, e.KeyCode.ToString)
          Else
            edUbic_KeyDown(Me, e)
          End If
        End If
      End If

      If pnInizio.Visible And pnInizio.Enabled Then
        ' On the start panel, keys are redirected to the location field only in combo-box
        ' warehouse mode, and only when it is open: a closed one takes no focus, so the key came back here.
        If Not edUbicaz.Focused And ckMaga.Checked And edUbicaz.Enabled Then
          edUbicaz.Focus()
          If e.KeyCode.ToString.Length = 1 Then
            NTSSendKeys.SendWait(0, e.KeyCode.ToString)
          Else
            edUbicaz_KeyDown(Me, e)
          End If
        End If
      End If
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Exit Sub
    End Try
  End Sub

#End Region

#Region " Opzioni Pannello "
#End Region

#Region " Opzioni Toolbar "
#End Region

#Region " Opzioni Treeview "

#End Region

#Region " Opzioni Menu di Pannello "

#End Region

#End Region

#Region "NS-Controls"

#End Region

#Region "Gestione Cursori"

#End Region

#Region "Gestione Controlli"

#End Region

#End Region

End Class
