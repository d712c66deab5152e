' Sets up and runs the life cycle of an inventory list form: it loads button images, configures
' grids and editors with translated captions, reads stored user and menu settings, and lays out
' its panels for the screen orientation and device. The order is fixed: Load calls InitControls,
' then initialises oCleInve and passes it the current company. Load then builds the single-row
' dttDati table. ActivatedFirst sizes the window and sets bAvviato, which FormClosing combines
' with bPuoiUscire to decide whether a close is cancelled. Checkbox states read in Load under
' "RECENT" are written back in FormClosing with the same "-1"/"0" encoding. Entity events named
' SELEZRIGA move the focus in grvInve to the row whose lsa_riga matches the message.
Imports System.Math
Imports SytaVan.CLN__STD
Imports DevExpress.XtraGrid.Views.Base
Imports SytaVan.CLE__APP

Partial Public Class FRMRMINVE
    Inherits SytaVan.FRM__CHIL

    Overridable Sub InitControls()
        ' Paired with the call passing True at the end; that closing call sits outside the Try, so
        ' it runs even when setup fails partway.
        InitControlsBeginEndInit(Me, False)

        Dim DTMP As New DataTable
        Dim ex As Exception
        Dim strErr As String

        Try
            ' Image.FromFile throws on a missing or unreadable file; the inner Catch swallows it,
            ' so the images after the failing one stay unset while the rest of the setup still
            ' runs.
            Try
                'Pulsanti con immagine 
                Me.cmdEsci.Image = Image.FromFile(oApp.ChildImageDir & "\exit.gif")
                Me.cmdNuovo.Image = Image.FromFile(oApp.ChildImageDir & "\new.gif")
                Me.cmdApri.Image = Image.FromFile(oApp.ChildImageDir & "\open.gif")
                Me.cmdCancTitolo.Image = Image.FromFile(oApp.ChildImageDir & "\rubber.gif")

                ' Every back-navigation button shares prev.gif, and the forward buttons below
                ' share next.gif.
                Me.cmdAnnullaNuovo.Image = Image.FromFile(oApp.ChildImageDir & "\prev.gif")
                Me.cmdAnnullaApri.Image = Image.FromFile(oApp.ChildImageDir & "\prev.gif")
                Me.cmdIndinve.Image = Image.FromFile(oApp.ChildImageDir & "\prev.gif")
                Me.cmdIndstrum.Image = Image.FromFile(oApp.ChildImageDir & "\prev.gif")
                Me.cmdIndinfo.Image = Image.FromFile(oApp.ChildImageDir & "\prev.gif")
                Me.cmdIndOpz.Image = Image.FromFile(oApp.ChildImageDir & "\prev.gif")

                Me.cmdConfermaNuovo.Image = Image.FromFile(oApp.ChildImageDir & "\next.gif")
                Me.cmdConfermaApri.Image = Image.FromFile(oApp.ChildImageDir & "\next.gif")
                Me.cmdOpz.Image = Image.FromFile(oApp.ChildImageDir & "\next.gif")

                ' Each of the three grid panes (Apri, Inve, Info) gets its own set of up, down,
                ' right and left arrow buttons.
                Me.cmdSuApri.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_up.gif")
                Me.cmdSuInve.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_up.gif")
                Me.cmdSuInfo.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_up.gif")

                Me.cmdGiuApri.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_down.gif")
                Me.cmdGiuInve.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_down.gif")
                Me.cmdGiuInfo.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_down.gif")

                Me.cmdDxApri.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_right.gif")
                Me.cmdDxInve.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_right.gif")
                Me.cmdDxInfo.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_right.gif")

                Me.cmdSxApri.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_left.gif")
                Me.cmdSxInve.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_left.gif")
                Me.cmdSxInfo.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_left.gif")
            Catch ex
            End Try

            ' The stored text, "0" by default, is converted by CBool: "0" gives False and a
            ' nonzero number such as "-1" gives True. A value CBool cannot convert throws, and the
            ' outer Catch then skips all remaining setup.
            Dim bShowIndicator As Boolean = CBool(oMenu.GetSettingBus("BSRMMENU", "OPZIONI", ".", "MostraBarraSinistraGriglie", "0", " ", "0"))
            Me.grvApri.OptionsView.ShowIndicator = bShowIndicator
            Me.grvInve.OptionsView.ShowIndicator = bShowIndicator
            Me.grvInfo.OptionsView.ShowIndicator = bShowIndicator

            Me.ckMaga.NTSSetParam(oMenu, oApp.Tr(Me, 128814127964349464, "Carica magazzini"), "S", "N")
            Me.cbUm.NTSSetParam(oApp.Tr(Me, 128817758982282635, "Unità di misura"))
            Me.cbTagl.NTSSetParam(oApp.Tr(Me, 128817758983844955, "Taglia"))
            Me.cbFase.NTSSetParam(oApp.Tr(Me, 128817758984313651, "Fase"))

            Me.edUbic.NTSSetParam(oMenu, oApp.Tr(Me, 128816746554244554, "Ubicazione"), 18)
            Me.edQta.NTSSetParam(oMenu, oApp.Tr(Me, 128816746554400808, "Quantità"), oApp.FormatQta, 9, 0, 999999999)
            Me.edMatr.NTSSetParam(oMenu, oApp.Tr(Me, 128816746554869570, "Matricola"), 18)
            Me.edComm.NTSSetParam(oMenu, oApp.Tr(Me, 128816746555025824, "Commessa"), "0", 18, 0, 999999999)
            Me.edLotto.NTSSetParam(oMenu, oApp.Tr(Me, 128816746555494586, "Lotto"), 50)
            Me.edArtico.NTSSetParam(oMenu, oApp.Tr(Me, 128816746557682142, "Articolo"), 0)
            Me.ckBestfit.NTSSetParam(oMenu, oApp.Tr(Me, 128818488408591178, "Dimensione automatica col."), "S", "N")

            Me.grvApri.NTSSetParam(oMenu, oApp.Tr(Me, 128816746531743978, "Apri altro operatore"))
            Me.tb_codlsar.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128816746531900232, "Codice"), 0, True)
            Me.tb_deslsar.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128816746532056486, "Descrizione"), True)
            Me.tb_dtcomp.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128878809891468703, "Data"), True)
            Me.tb_opnomest.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128878809891624960, "Operatore"), 0, True)

            Me.grvInve.NTSSetParam(oMenu, oApp.Tr(Me, 128819240093913047, "Preleva/Colloca"))
            Me.lsa_ubicaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128819240094069297, "Ubicaz."), 18, False)
            ' lsa_note is captioned as an article code and, like lsa_codart below, is limited to
            ' CLN__STD.CodartMaxLen characters.
            Me.lsa_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128819240094225547, "Cod. Art."), CLN__STD.CodartMaxLen, False)
            Me.xx_desart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128819240094381797, "Descr."), 0, True)
            Me.lsa_fase.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128819240094538047, "Fase"), "0", 4, 0, 9999)
            Me.xx_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128819240094694297, "Lotto"), 50, True)
            Me.lsa_matric.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128819240095006797, "Matric"), 18, True)

            Me.lsa_esist.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128819240095163047, "Qta"), "#,##0.00", 15)
            Me.xx_ump.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128819240095319297, "UMP"), 0, True)
            Me.lsa_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128878809896312540, "Art."), CLN__STD.CodartMaxLen, False)
            Me.lsa_commeca.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128878809896937548, "Comm"), "0", 9, 0, 999999999)

            'Nuovo pannello informazioni
            Me.grvInfo.NTSSetParam(oMenu, oApp.Tr(Me, 128818387281726560, "Informazioni"))
            Me.xx_barcode.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128818387282195472, "Barcode"), 0, True)
            Me.xx_maga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128818388362484230, "Magazzino"), "0", 4, 0, 9999)
            Me.xx_ubicaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128818388362640500, "Ubicazione"), 0, True)
            Me.xx_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128818388362953040, "Quantità"), "#,##0.00", 15)

            Me.edArtiDett.NTSSetParam(oMenu, oApp.Tr(Me, 128878809899125076, "Dettaglio articolo"), CLN__STD.CodartMaxLen)

            Me.edMaga.NTSSetParam(oMenu, oApp.Tr(Me, 128878809903656384, "Magazzino"), "0", 4, 0, 9999)
            Me.cbMaga.NTSSetParam(oApp.Tr(Me, 128878809903812636, "Magazzino"))

            Me.edTitoloLista.NTSSetParam(oMenu, oApp.Tr(Me, 128878809904281392, "Titolo lista"), 50)
            Me.ckAltriOp.NTSSetParam(oMenu, oApp.Tr(Me, 128878809905218904, "Mostra tutti"), "S", "N")

            Me.ckGenera.NTSSetParam(oMenu, oApp.Tr(Me, 128878809909281456, "Genera File (solo art./qta)"), "S", "N")
            Me.ckChiediQta.NTSSetParam(oMenu, oApp.Tr(Me, 128878809909437708, "Chiedi quantità"), "S", "N")
            Me.ckAggiungi.NTSSetParam(oMenu, oApp.Tr(Me, 128878809910062716, "Aggiungi a righe esistenti"), "S", "N")

            ' grvApri is fully locked, so it can only be browsed. grvInve only blocks inserts, so
            ' its existing rows keep the default edit and delete permissions.
            Me.grvApri.NTSAllowDelete = False
            Me.grvApri.NTSAllowInsert = False
            Me.grvApri.NTSAllowUpdate = False

            Me.grvInve.NTSAllowInsert = False

            Me.grvInfo.NTSAllowInsert = False
            Me.grvInfo.NTSAllowInsert = False
            Me.grvInfo.NTSAllowInsert = False

            ' Highlighting the focused row makes the row chosen by a SELEZRIGA event in
            ' GestisciEventiEntity visible to the user.
            Me.grvInve.OptionsSelection.EnableAppearanceFocusedRow = True

            ' The script hook runs after all built-in setup, so a script can override any setting
            ' made above.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex2 As Exception
            ' The error is logged through GestError and control setup stops at the failing step,
            ' but the form itself stays usable.
            strErr = GestError(ex2, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

    Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)

        Dim i As Integer
        Dim strErrore As String

        ' Events not raised for this form are ignored entirely, including the base class handling
        ' below.
        If IsMyThrowRemoteEvent() = False Then Exit Sub

        'lasciare sempre questo perche cosi si gestiscono le cose come calculate ecc..
        MyBase.GestisciEventiEntity(sender, e)
        Try

            ' Event types shorter than 9 characters cannot carry the SELEZRIGA prefix, and
            ' Substring(0, 9) would throw on them. Only the first 9 characters are compared, so a
            ' type with any suffix after SELEZRIGA also matches.
            If e.TipoEvento.Length < 9 Then Exit Sub
            If e.TipoEvento.Substring(0, 9) = "SELEZRIGA" Then
                For i = 0 To Me.grvInve.RowCount - 1
                    ' e.Message carries the row number. For example, with message "12" the scan
                    ' focuses the first visible row whose lsa_riga is 12; if no row matches, the
                    ' focus stays where it was.
                    If NTSCInt(Me.grvInve.GetDataRow(i)("lsa_riga")) = NTSCInt(e.Message) Then
                        Me.grvInve.FocusedRowHandle = i
                        Exit For
                    End If
                Next i
            End If

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub FRMRMINVE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErr As String
        Dim Ex As Exception
        Dim iMaga As Integer
        Try
            ' Controls must be configured before the entity is initialised and given the current
            ' company.
            InitControls()
            Me.oCleInve.InitExt()

            oCleInve.strDittaCorrente = DittaCorrente

            'carica menù caratteri grandi
            CaratteriGrandi()
            ' Orientation "O" docks the function, inventory and tool panels on the right; any
            ' other value docks them at the bottom. The content panels then fill the remaining
            ' space.
            If strVersoSchermo = "O" Then
                pnFunz.Dock = DockStyle.Right
                pnInve.Dock = DockStyle.Right
                pnStrum.Dock = DockStyle.Right
            Else
                pnFunz.Dock = DockStyle.Bottom
                pnInve.Dock = DockStyle.Bottom
                pnStrum.Dock = DockStyle.Bottom
            End If

            pnInizio.Dock = DockStyle.Fill
            pnLista.Dock = DockStyle.Fill
            pnOpz.Dock = DockStyle.Fill
            pnApri.Dock = DockStyle.Fill
            pnNuovo.Dock = DockStyle.Fill
            pnInformazioni.Dock = DockStyle.Fill

            ' pnInve and pnStrum copy pnFunz's position and size so the three overlap in one slot,
            ' and only the one brought to front or made visible shows.
            pnInve.Location = pnFunz.Location
            pnInve.Size = pnFunz.Size

            pnStrum.Location = pnFunz.Location
            pnStrum.Size = pnFunz.Size

            PannelloVisibile("iniz")
            Me.ProssimaRichiesta("art", Nothing)
            Me.pnFunz.BringToFront()
            Me.pnInve.BringToFront()
            Me.pnInformazioni.BringToFront()

            NTSDisableEnterComeTab()

            ' bPuoiUscire is set before Close so that the FormClosing handler does not cancel this
            ' close.
            If CaricaCombo() = False Then
                Me.oApp.MsgBoxErr(oApp.Tr(Me, 128813509643488051, "Errore in fase di lettura dei magazzini, impossibile continuare"))
                Me.bPuoiUscire = True
                Me.Close()
            End If

            ' The handler is invoked directly with Nothing as its arguments, so the current state
            ' of ckMaga is applied once at load.
            Me.ckMaga_CheckedChanged(Me, Nothing)

            'carica impostazioni da MENU: magazzino corrente
            iMaga = NTSCInt(oMenu.GetSettingBus("BSRMINVE", "OPZIONIUT", ".", "MagazzinoCorrente", "0", "", "0"))

            'carica impostazioni da MENU: chiedi nome file
            strChiediNomeFile = NTSCStr(oMenu.GetSettingBus("BSRMINVE", "OPZIONI", ".", "ChiediNomeFile", "N", "", "N"))
            Me.bCancellaLIsta = Me.oMenu.GetSettingBus("BSRMINVE", "OPZIONI", ".", "CancListaDopoGenera", "0", "", "0")
            Me.bBarcode = Me.oMenu.GetSettingBus("BSRMINVE", "OPZIONI", ".", "GeneraConBarcode", "0", "", "0")
            ' With barcode generation on, the checkbox caption says the file holds barcode and
            ' quantity instead of article and quantity.
            If Me.bBarcode Then
                Me.ckGenera.Text = oApp.Tr(Me, 128883175992350159, "Genera File (solo bc/qta)")
            End If

            'carica impostazioni da MENU: misura colonna
            Me.ckBestfit.Checked = oMenu.GetSettingBus("BSRMINVE", "RECENT", ".", "AutoDimCol", "-1", " ", "-1")
            Me.ckAggiungi.Checked = oMenu.GetSettingBus("BSRMINVE", "RECENT", ".", "Aggiungi", "-1", " ", "-1")
            Me.ckChiediQta.Checked = oMenu.GetSettingBus("BSRMINVE", "RECENT", ".", "ChiediQta", "-1", " ", "-1")
            Me.ckGenera.Checked = oMenu.GetSettingBus("BSRMINVE", "RECENT", ".", "GeneraFile", "-1", " ", "-1")

            'carica impostazioni da MENU PRELIEVI OPZIONI
            Me.oCleInve.bConsideraMovInCorso = oMenu.GetSettingBus("BSRMPICK", "OPZIONI", ".", "ConsideraMovimentiInCorso", "0", " ", "0")

            'carica impostazioni da parametri EXT 
            If (oMenu.ModuliExtDittaDitt(DittaCorrente) And 32768) Then
                'prende in memoria  i parametri EXT
                Me.oCleInve.bExtended = True
            End If

            'visualizza magazzino corrente
            If iMaga > 0 Then
                ' The saved warehouse is selected only if ValCodiceDb validates it against TABMAGA
                ' for the current company; otherwise the combo keeps whatever CaricaCombo left
                ' selected.
                If Me.oMenu.ValCodiceDb(NTSCStr(iMaga), DittaCorrente, "TABMAGA", "N", "", Nothing, "", "", "") Then
                    Me.cbMaga.SelectedValue = NTSCStr(iMaga)
                End If
            End If

            ' Limits each dropdown to 7 visible rows.
            Me.cbMaga.Properties.DropDownRows = 7
            Me.cbFase.Properties.DropDownRows = 7
            Me.cbTagl.Properties.DropDownRows = 7

            'Tabella finta per gestire il blocco piattaforma
            Me.dttDati.Columns.Add("gescomm")
            ' Columns.Add with only a name creates String columns, so every value in this table is
            ' held as text.
            Me.dttDati.Columns.Add("geslotto")
            Me.dttDati.Columns.Add("gesmatri")
            Me.dttDati.Columns.Add("gesfase")
            Me.dttDati.Columns.Add("gestco")
            Me.dttDati.Columns.Add("gesubic")
            Me.dttDati.Columns.Add("gesubicart")
            Me.dttDati.Columns.Add("ump")
            Me.dttDati.Columns.Add("codditt")

            Me.dttDati.Columns.Add("lsa_codart")
            Me.dttDati.Columns.Add("lsa_fase")
            Me.dttDati.Columns.Add("xx_lottox")
            Me.dttDati.Columns.Add("lsa_lotto")
            Me.dttDati.Columns.Add("lsa_commeca")
            Me.dttDati.Columns.Add("lsa_matric")
            Me.dttDati.Columns.Add("lsa_esist")

            Me.dttDati.Columns.Add("lsa_riga")
            Me.dttDati.Columns.Add("lsa_codlsar")
            Me.dttDati.Columns.Add("lsa_ubicaz")

            Me.dttDati.Columns.Add("lsa_tcindtagl")
            Me.dttDati.Columns.Add("lsa_tctaglia")
            Me.dttDati.Columns.Add("lsa_barcode")
            ' The single empty row gives controls bound to dttDati a current row to read and
            ' write.
            Me.dttDati.Rows.Add()

            'Aggiunta per evitare che compaia un messaggio di avviso
            'da sistemare più accuratamente se necessario
            Me.GctlSetRoules()
            ' Rules are set before default values are applied.
            Me.GctlApplicaDefaultValue(False)

        Catch ex
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub FRMRMINVE_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Dim Ex As Exception
        Dim strErr As String
        Try

            If IsPalmare = False Then
                ' On a desktop, STD and BIGCHAR input modes force a fixed, non-resizable 640x480
                ' window; other modes keep the designed size.
                If oApp.strInputMode = "STD" Or
                   oApp.strInputMode = "BIGCHAR" Then
                    Me.Height = 480
                    Me.Width = 640
                    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
                    Me.MinimumSize = New Size(640, 480)
                End If
            Else
                ' On a handheld the form is borderless and covers the whole primary screen from
                ' the top-left corner. The minimum size drops to 100x100 so it fits small
                ' displays.
                Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
                Me.Height = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
                Me.Width = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
                Me.Top = 0
                Me.Left = 0
                Me.MinimumSize = New Size(100, 100)
            End If

            If IsBis() Then
                ' Each content panel is placed exactly over pnInizio, and pnGrigliaDett over
                ' pnDettArt, so switching panels swaps content within the same area.
                Me.pnLista.Location = Me.pnInizio.Location
                Me.pnLista.Size = Me.pnInizio.Size

                Me.pnOpz.Location = Me.pnInizio.Location
                Me.pnOpz.Size = Me.pnInizio.Size

                Me.pnApri.Location = Me.pnInizio.Location
                Me.pnApri.Size = Me.pnInizio.Size

                Me.pnNuovo.Location = Me.pnInizio.Location
                Me.pnNuovo.Size = Me.pnInizio.Size

                Me.pnInformazioni.Location = Me.pnInizio.Location
                Me.pnInformazioni.Size = Me.pnInizio.Size

                Me.pnGrigliaDett.Location = Me.pnDettArt.Location
                Me.pnGrigliaDett.Size = Me.pnDettArt.Size
            End If

            ' Set only when first activation finishes without error; FormClosing relies on it to
            ' block closing once the form is running.
            bAvviato = True

        Catch ex
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMRMINVE_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If bAvviato = True And bPuoiUscire = False Then
                ' The close is cancelled while the form is running and no exit is allowed, but the
                ' settings below are still saved on every attempt.
                e.Cancel = True
            End If
            ' IIf returns Object, hence ToString; "-1" and "0" match the encoding Load reads back
            ' into the checkboxes.
            oMenu.SaveSettingBus("BSRMINVE", "RECENT", ".", "AutoDimCol", IIf(Me.ckBestfit.Checked, "-1", "0").ToString, " ", "NS.", "...", "...")

            oMenu.SaveSettingBus("BSRMINVE", "RECENT", ".", "Aggiungi", IIf(Me.ckAggiungi.Checked, "-1", "0").ToString, " ", "NS.", "...", "...")
            oMenu.SaveSettingBus("BSRMINVE", "RECENT", ".", "ChiediQta", IIf(Me.ckChiediQta.Checked, "-1", "0").ToString, " ", "NS.", "...", "...")
            oMenu.SaveSettingBus("BSRMINVE", "RECENT", ".", "GeneraFile", IIf(Me.ckGenera.Checked, "-1", "0").ToString, " ", "NS.", "...", "...")

        Catch ex As Exception
            Dim strErr As String
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMRMINVE_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Errors while disposing the inventory data objects are ignored, so closing never
            ' fails here.
            Me.dsInve.Dispose()
            Me.dcInve.Dispose()

        Catch ex As Exception
        End Try
    End Sub

End Class
