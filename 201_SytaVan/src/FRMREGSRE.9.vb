' Handles the first activation, keyboard, closing and mouse events of the FRMREGSRE retail
' register form, a partial class built on FRM__CHIL that delegates its data work to oCleGsre. On
' first activation it runs a chain of role, configuration and cash-opening checks, closing the
' form at the first one that fails, then loads the PC, department and store rows, adapts the
' layout and starts a new order through NuovaComanda. The key handlers move focus between the
' account, article, quantity, price and destination fields. KeyDown sets the shared flag
' bChangeFocusAfter when frmAuto is showing, so that KeyUp finishes the focus move afterwards.
' Closing goes through Salva and can be cancelled, and the mouse handlers tint the totals while
' the total button or a total label is held down.
Imports BEREGSRE
Imports BEVECOPA
Imports BERECORE
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports System.Windows.Forms
Partial Public Class FRMREGSRE
    Inherits FRM__CHIL

    ''' <summary>
    ''' Runs once, on the form's first activation. Each blocking check ends with Me.Close and Exit
    ''' Sub, so nothing after a failed check runs. dttPC serves as a scratch table that several
    ''' calls overwrite in turn.
    ''' </summary>
    Public Overridable Sub FRMREGSRE_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Dim dttPC As New DataTable
        Dim dttUltimo As New DataTable
        Dim nSub As Integer
        Dim nProgr As Integer
        Dim vChiave() As String
        Dim strSer As String
        Dim sTemp As String
        Dim sMsg As String

        Try
            'Per il punto cassa virtuale è necessario modificare il database creato per i 
            'consolidati in modo che possa essere utilizzato automaticamente dai registri degli utenti
            oCleGsre.VerificaPuntoCassaFittizio()
            ' A False role result closes the form with no message from this method.
            If Not oCleGsre.GetRuolo(oApp.User.Nome) Then
                Me.Close()
                Exit Sub
            End If
            If Not oCleGsre.VerificaPCComePuntoCassa(dttPC) Then
                Me.Close()
                Exit Sub
            End If

            ' AndAlso reads Rows(0) only after LeggiPers has returned True. A stored value of 0
            ' blocks the form in the same way as a missing setting.
            If Not (oCleGsre.LeggiPers("RetailDefTipobf", dttPC) AndAlso NTSCInt(dttPC.Rows(0).Item("val")) <> 0) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129751558392874307, "Nella personalizzazione retail, il tipo bolla fattura predefinito per la comanda è 0. Impossibile continuare."))
                Me.Close()
                Exit Sub
            End If

            If Not (oCleGsre.LeggiPers("RetailDefPagaAziende", dttPC) AndAlso (NTSCInt(dttPC.Rows(0).Item("val")) <> 0)) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129763811638713506, "Nella personalizzazione retail, il Secondo codice pagamento proposto per le aziende è 0. Impossibile continuare."))
                Me.Close()
                Exit Sub
            End If

            If Not (oCleGsre.LeggiPers("RetailDefPaga", dttPC) AndAlso (NTSCInt(dttPC.Rows(0).Item("val")) <> 0)) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129763811630276330, "Nella personalizzazione retail, il Secondo codice pagamento proposto per i clienti privati è 0. Impossibile continuare."))
                Me.Close()
                Exit Sub
            End If


            'Se non c'è apertura stampa un messaggio informativo.
            If Not oCleGsre.VerificaApertura(New DataTable) Then
                ' Choosing Yes keeps the form open in the restricted mode the message describes.
                ' It also sets bNoAperturaCassa, which later skips the previous-day opening check.
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129494871869140991, "Apertura di cassa non effettuata!" & vbCrLf & "Si potranno consultare i documenti esistenti, ma NON sarà possibile modificarli o crearne di nuovi." & vbCrLf & "Procedere ugualmente?")) = Windows.Forms.DialogResult.No Then
                    Me.Close()
                    Exit Sub
                Else
                    oCleGsre.bNoAperturaCassa = True
                End If
            End If

            ' These labels start in a fixed state: the counter label is shown and the series, year
            ' and type labels are hidden.
            lbN.Visible = True
            lbEt_serie.Visible = False
            lbEt_anno.Visible = False
            lbXx_tipork.Visible = False

            'Recupero i valori reparto e negozio del PC
            oCleGsre.strNomePc = oCleGsre.GetPcName(False)
            ' Loads the PC row from TABREPC by machine name into oCleGsre.dttPC. The next line
            ' reads its Rows(0) to get the department code.
            oMenu.ValCodiceDb(oCleGsre.strNomePc, DittaCorrente, "TABREPC", "S", , oCleGsre.dttPC)
            oMenu.ValCodiceDb(NTSCStr(oCleGsre.dttPC.Rows(0).Item("tb_codrere")), DittaCorrente, "TABRERE", "N", , oCleGsre.dttReparto)
            ' An unknown department only shows an error. Loading continues with dttNegozio left
            ' unfilled by this method.
            If oCleGsre.dttReparto.Rows.Count > 0 Then
                oMenu.ValCodiceDb(NTSCStr(oCleGsre.dttReparto.Rows(0).Item("tb_codstab")), DittaCorrente, "TABSTAB", "N", , oCleGsre.dttNegozio)
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 129955477934357357, "Reparto non valido o non riconosciuto. Ricontrollare la configurazione"))
            End If

            'Leggo le opzioni di configurazione del registro.
            oCleGsre.LeggiOpzioniRegistro()

            'Leggo le dichairazioni di privacy e marketing...
            oCleGsre.LeggePevePeac()

            'Se bTastierinocomeRegistratore è true nascondo i bottoni numerici
            ' e mostro il pannello del registratore.
            If oCleGsre.bTastierinoComeRegistratore Or IsBis() Then
                ' When the keypad acts as a register, or under IsBis, every numeric and edit
                ' button is hidden and the register panel is shown in their place.
                cmd1.Visible = False
                cmd2.Visible = False
                cmd3.Visible = False
                cmd4.Visible = False
                cmd5.Visible = False
                cmd6.Visible = False
                cmd7.Visible = False
                cmd8.Visible = False
                cmd9.Visible = False
                cmd0.Visible = False
                cmd00.Visible = False

                cmdC.Visible = False
                cmdX.Visible = False
                cmdOk.Visible = False
                cmdPunto.Visible = False
                cmdScn.Visible = False

                pnRegistratore.Visible = True
            End If

            ' Controllo che la cassa sia stata aperta e chiusa correttamente
            ' altrimenti propongo al utente di fare il consolidatomentre
            ' se non lo fa la cassa rimane bloccata
            If oCleGsre.strTestAperturaGiornoPrecedente <> "N" _
                    And Not oCleGsre.bNoAperturaCassa _
                    Then
                ' strTestAperturaGiornoPrecedente selects the reaction. "N" skips the test, "A"
                ' only informs, "B" blocks and closes the form, and any other value passes
                ' silently.
                Call oCleGsre.DatiUltimaApertura(dttUltimo)
                Dim dataGiornoPrec As Date = NTSCDate(dttUltimo.Rows(0).Item("mc_datmov"))
                ' The test fires once a full day has passed since the last opening date. If that
                ' date has no time part, an opening dated yesterday gives today at midnight, which
                ' is already past, so the test fires; an opening dated today gives tomorrow and
                ' does not.
                If dataGiornoPrec.AddDays(1) <= Now Then
                    Select Case oCleGsre.strTestAperturaGiornoPrecedente
                        Case "A"
                            oApp.MsgBoxInfo(oApp.Tr(Me, 130124753643672388, "Attenzione! L'ultima apertura di cassa è stata fatta in data |" & NTSCDate(dttUltimo.Rows(0).Item("mc_datmov")) & "|."))
                        Case "B"
                            oApp.MsgBoxErr(oApp.Tr(Me, 130124753543713988, "Attenzione! L'ultima apertura di cassa è stata fatta in data |" & NTSCDate(dttUltimo.Rows(0).Item("mc_datmov")) & "|." & _
                                                        vbCrLf & "Per poter proseguire è necessario chiudere la cassa ed eseguire una nuova apertura di cassa in data odierna."))
                            Me.Close()
                            Exit Sub
                    End Select
                End If
            End If

            ' bLottoNew stays False unless the company row exists and its ac_lotti2 is "S". dttPC
            ' is emptied afterwards so that no company data remains in the shared table.
            oCleGsre.bLottoNew = False
            oMenu.ValCodiceDb(DittaCorrente, DittaCorrente, "ANADITAC", "S", , dttPC)
            If dttPC.Rows.Count > 0 Then oCleGsre.bLottoNew = IIf(NTSCStr(dttPC.Rows(0).Item("ac_lotti2")) = "S", True, False)
            dttPC.Clear()

            ' Bounds for the width of the customer info label: the minimum is its design width,
            ' and the maximum adds the card button's width. For example, 200 and 40 give 240.
            lMinDescrClie = lbInfoClie.Width
            lMaxDescrClie = lMinDescrClie + cmdTessera.Width

            ' The operator name goes inside the translated text. The PC code and description are
            ' appended after the translation.
            Me.Text = oApp.Tr(Me, 129672257561594237, "Gestione Punti Vendita - Operatore: |" + oApp.User.Nome + "|") + " - " + _
                        NTSCStr(oCleGsre.dttPC.Rows(0).Item("tb_codrepc")) + ": " + NTSCStr(oCleGsre.dttPC.Rows(0).Item("tb_desrepc"))

            'Tastierino visibile solo per il registro GPE.
            If oCleGsre.bModGPE Then
                If oCleGsre.LeggiPers("RetailNoTastierino", dttPC) Then
                    If dttPC.Rows.Count > 0 AndAlso CBool(dttPC.Rows(0).Item("val")) Then
                        pnPulsantiTastierino.Visible = False
                    End If
                End If
            Else
                ' Stretches the detail frame to the top of its container and keeps its bottom edge
                ' in place. For example, Top 40 and Height 300 become Top 0 and Height 340.
                Dim f As NTSGroupBox = fmDettaglio
                f.Height = f.Height + fmDettaglio.Top
                fmDettaglio.Top = 0

                Me.cmdPromo.Enabled = False
                Me.cmdPromo.Visible = False

                Me.cmdPremi.Enabled = False
                Me.cmdPremi.Visible = False

                Me.cmdAttivaGiftCard.Visible = False
                Me.cmdAttivaGiftCard.Enabled = False

                'Tastierino visibile solo per DETAIL
                If oCleGsre.LeggiPers("RetailNoTastierino", dttPC) Then
                    If dttPC.Rows.Count > 0 AndAlso CBool(dttPC.Rows(0).Item("val")) Then
                        pnTastierino.Visible = False
                    End If
                End If
            End If

            If oCleGsre.bVisProgr Then pnProgressivi.Visible = True

            ' Shows the quantity and returns totals. Under IsBis, the amount-due label moves down
            ' by one label height and shrinks by the same amount, so its bottom edge stays where
            ' it was.
            If oCleGsre.bVisTotQtaResi Then
                Call GctlSetVisEnab(lbCalcQta, True)
                Call GctlSetVisEnab(lbCalcResi, True)
                Call GctlSetVisEnab(lbXx_calcqtatot, True)
                Call GctlSetVisEnab(lbXx_calcresitot, True)
                If IsBis() Then
                    lbXx_dapagare.Top = lbXx_dapagare.Top + lbCalcQta.Height
                    lbXx_dapagare.Height = lbXx_dapagare.Height - lbCalcQta.Height
                End If
            End If

            Call oCleGsre.GetRegistratoreCassa()

            ' Without a configured cash register, the drawer button has nothing to open and is
            ' hidden.
            If oCleGsre.dttRegistratore.Rows.Count = 0 Then
                Me.cmdApriCassetto.Visible = False
            End If

            ' The layout routines run after all configuration has been read, because they depend
            ' on the flags set above. The button setup follows them.
            ImpostaMascheraRetail()
            ModificaMaschera()
            GestioneTastieraTouch()

            Me.CaricaConfigurazionePulsanti()

            ' Forces the text colour of the keypad and register keys after the button setup has
            ' run. The register's clear key alone is shown in crimson.
            cmdC.ForeColor = Color.Black
            cmdX.ForeColor = Color.Black
            cmdScn.ForeColor = Color.Black
            cmdOk.ForeColor = Color.Black

            cmdRMagg.ForeColor = Color.Black
            cmdRX.ForeColor = Color.Black
            cmdRSconto.ForeColor = Color.Black
            cmdRAbbuono.ForeColor = Color.Black
            cmdROk.ForeColor = Color.Black
            cmdRC.ForeColor = Color.Crimson

            ' The main panels are shown only once the layout is finished.
            pnTool.Visible = True
            pnInfo.Visible = True
            pnGrid.Visible = True
            pnBottom.Visible = True

            ' If no new order can be started, the form closes before any call parameters are
            ' handled.
            If Not NuovaComanda() Then
                Me.Close()
                Exit Sub
            End If

            ' Gestione dei parametri ricevuti
            If Not oCallParams Is Nothing Then

                ' A parameter such as "APRI;U;0;A;125" is split on semicolons and gives type "T"
                ' (a "U" is mapped to "T"), sub 0, series "A" and number 125. It is acted on only
                ' while cmdApri is visible and enabled.
                If oCallParams.strParam <> "" Then
                    vChiave = oCallParams.strParam.Split(";"c)
                    Select Case vChiave(0)
                        Case "APRI"
                            If Me.cmdApri.Visible And Me.cmdApri.Enabled Then
                                'Apre il documento se gia' presente e passato il tipo.
                                sTemp = IIf(vChiave(1) = "U", "T", vChiave(1)).ToString
                                nSub = NTSCInt(vChiave(2))
                                strSer = vChiave(3)
                                nProgr = NTSCInt(vChiave(4))
                                'Metodo che contollera' se il documento è in uso nel terminale di consultazione.
                                'aprilo se ne sei autorizzato ...
                                Call ApriDocu(sTemp, nSub, strSer, nProgr)
                            End If
                    End Select
                End If
            End If

            Me.edCodart.Focus()


        Catch ex As Exception
            ' Any exception is logged through GestError, and the form stays open in whatever state
            ' it had reached.
            sMsg = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    ''' <summary>
    ''' Keyboard shortcuts for the whole form. Enter is routed by the field that has focus, F5 opens
    ''' the zoom, and Insert starts article insertion.
    ''' </summary>
    Public Overridable Sub FRMREGSRE_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim sMsg As String
        Dim vRc As Boolean
        Dim oZArt As CLE__PATB

        Try

            ' Ctrl+Shift+Alt+H resizes the form to 1024×768.
            If e.KeyCode = Windows.Forms.Keys.H And e.Shift And e.Control And e.Alt Then
                Me.Width = 1024
                Me.Height = 768
            End If

            If e.KeyCode = Windows.Forms.Keys.F7 AndAlso e.Control AndAlso Not e.Shift AndAlso Not e.Alt Then
                cmdLottiAperti()
            End If

            ' Each focus test below reads Focused again, so the branches are checked one after
            ' another rather than as a single choice.
            If e.KeyCode = Windows.Forms.Keys.Enter Then
                vRc = Me.edEt_conto.Focused
                If vRc Then
                    vRc = Me.edEt_conto.Text.Length > 0
                    ' A trailing comma in the account field sends TAB (except under IsBis). Focus
                    ' then returns to the article field, or the move is deferred to KeyUp while
                    ' frmAuto is showing.
                    If vRc Then vRc = Me.edEt_conto.Text.Substring(Me.edEt_conto.Text.Length - 1, 1) = ","
                    If vRc Then
                        vRc = Not IsBis()
                        If vRc Then NTSSendKeys.SendWait(0, "{TAB}")
                    End If
                    If frmAuto.Visible Then
                        bChangeFocusAfter = True
                    Else
                        edCodart.Focus()
                    End If
                End If

                vRc = Me.edCodart.Focused
                If vRc Then
                    vRc = Me.edCodart.Text.Length > 0
                    ' A trailing comma in the article field opens the article zoom, using the text
                    ' without the comma as a description filter ("VITE," searches for "VITE").
                    ' Exit Sub skips the F5 and Insert checks for this key press.
                    If vRc Then vRc = Me.edCodart.Text.EndsWith(",")
                    If vRc Then
                        oZArt = New CLE__PATB
                        oZArt.strDescr = Me.edCodart.Text.Remove(Me.edCodart.Text.Length - 1)
                        Me.edCodart.Text = ""
                        ZoomArticolo(oZArt)
                        Exit Sub
                    End If
                    If frmAuto.Visible Then
                        bChangeFocusAfter = True
                    Else
                        ' Without frmAuto, Enter validates the article code directly: the script
                        ' hook for edCodart_Validated is called around the handler call itself.
                        NTSScriptExec(Me.edCodart.Name.ToString & "_Validated", Me.edCodart, Nothing)
                        edCodart_Validated(edCodart, New EventArgs)
                        NTSScriptExec(Me.edCodart.Name.ToString & "_Validated", Me.edCodart, Nothing)
                    End If
                End If

                ' Enter in quantity, discount, price or rebate returns focus to the article field,
                ' ready for the next line.
                vRc = Me.edQuant.Focused
                If vRc Then
                    Me.edCodart.Focus()
                End If

                vRc = Me.edSconto.Focused
                If vRc Then
                    Me.edCodart.Focus()
                End If

                vRc = Me.edPrezzo.Focused
                If vRc Then
                    Me.edCodart.Focus()
                End If

                vRc = Me.edAbbuono.Focused
                If vRc Then
                    Me.edCodart.Focus()
                End If

                vRc = Me.edEt_coddest.Focused
                If vRc Then
                    vRc = Me.edEt_coddest.Text.Length > 0
                    ' The destination field follows the same trailing-comma rule as the account
                    ' field.
                    If vRc Then vRc = Me.edEt_coddest.Text.Substring(Me.edEt_coddest.Text.Length - 1, 1) = ","
                    If vRc Then
                        vRc = Not IsBis()
                        If vRc Then NTSSendKeys.SendWait(0, "{TAB}")
                    End If
                    If frmAuto.Visible Then
                        bChangeFocusAfter = True
                    Else
                        edCodart.Focus()
                    End If
                End If

            End If

            If e.KeyCode = Windows.Forms.Keys.F5 Then
                cmdZoom_Click(Me, Nothing)
                ' Marks F5 and Insert as handled after running their actions.
                e.Handled = True
            End If

            If e.KeyCode = Windows.Forms.Keys.Insert Then
                Call ModInsArtico(True)
                e.Handled = True
            End If


        Catch ex As Exception
            sMsg = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Completes the focus move that KeyDown deferred while frmAuto was showing. The flag is
    ''' cleared on every pass, so each deferral is acted on only once.
    ''' </summary>
    Public Overridable Sub FRMREGSRE_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Serve per cambiare il focus quando sono in formAuto
        Dim vRc As Boolean
        Dim sMsg As String
        Try
            If Me.bChangeFocusAfter Then
                vRc = Me.edEt_conto.Focused
                If vRc Then Me.edCodart.Focus()
                ' Under IsBis no TAB is sent. Otherwise TAB moves focus off the article field, and
                ' the code then puts it back on that field.
                vRc = Me.edCodart.Focused And Not IsBis()
                If vRc Then
                    NTSSendKeys.SendWait(0, "{TAB}")
                    Me.edCodart.Focus()
                End If
                Me.bChangeFocusAfter = False
            End If
        Catch ex As Exception
            sMsg = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub FRMREGSRE_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' If saving fails or is refused, the close is cancelled. RemoveHandlerEntity
            ' runs only when the close goes ahead.
            If Not Salva(True) Then e.Cancel = True
            If Not e.Cancel Then oCleGsre.RemoveHandlerEntity()
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing in this class. Because it is Overridable, a derived form can add behaviour
    ''' here.
    ''' </summary>
    Public Overridable Sub FRMREGSRE_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
    End Sub

    ''' <summary>
    ''' While the total button is held down, the amount-due and quantity/returns labels turn
    ''' YellowGreen. MouseUp restores GreenYellow.
    ''' </summary>
    Public Overridable Sub cmdTotale_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdTotale.MouseDown
        Try
            lbXx_dapagare.BackColor = Color.YellowGreen
            lbCalcResi.BackColor = Color.YellowGreen
            lbCalcQta.BackColor = Color.YellowGreen
            lbXx_calcqtatot.BackColor = Color.YellowGreen
            lbXx_calcresitot.BackColor = Color.YellowGreen
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdTotale_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdTotale.MouseUp
        Try
            lbXx_dapagare.BackColor = Color.GreenYellow
            lbCalcResi.BackColor = Color.GreenYellow
            lbCalcQta.BackColor = Color.GreenYellow
            lbXx_calcqtatot.BackColor = Color.GreenYellow
            lbXx_calcresitot.BackColor = Color.GreenYellow
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Handles mouse-down on every total and description label and applies the same pressed colour
    ''' as the total button.
    ''' </summary>
    Public Overridable Sub lbTotale_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles lbXx_totiva.MouseDown, lbXx_totimpon.MouseDown, lbDescTotiva.MouseDown, lbDescTotimpon.MouseDown, lbXx_dapagare.MouseDown, _
                lbXx_calcqtatot.MouseDown, lbXx_calcresitot.MouseDown, lbCalcResi.MouseDown, lbCalcQta.MouseDown
        Try
            lbXx_dapagare.BackColor = Color.YellowGreen
            lbCalcResi.BackColor = Color.YellowGreen
            lbCalcQta.BackColor = Color.YellowGreen
            lbXx_calcqtatot.BackColor = Color.YellowGreen
            lbXx_calcresitot.BackColor = Color.YellowGreen
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Also runs on this label's mouse-down, alongside lbTotale_MouseDown, and sets the same colour
    ''' again.
    ''' </summary>
    Public Overridable Sub lbXx_totimpon_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbXx_totimpon.MouseDown
        Try
            lbXx_dapagare.BackColor = Color.YellowGreen
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub lbDescTotimpon_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbDescTotimpon.MouseDown
        Try
            lbXx_dapagare.BackColor = Color.YellowGreen
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub lbXx_totiva_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbXx_totiva.MouseDown
        Try
            lbXx_dapagare.BackColor = Color.YellowGreen
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub lbDescTotiva_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbDescTotiva.MouseDown
        Try
            lbXx_dapagare.BackColor = Color.YellowGreen
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the released colour GreenYellow on the same set of labels that lbTotale_MouseDown
    ''' tints.
    ''' </summary>
    Public Overridable Sub lbTotale_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles lbXx_totiva.MouseUp, lbXx_totimpon.MouseUp, lbDescTotiva.MouseUp, lbDescTotimpon.MouseUp, lbXx_dapagare.MouseUp, _
                lbXx_calcqtatot.MouseUp, lbXx_calcresitot.MouseUp, lbCalcResi.MouseUp, lbCalcQta.MouseUp
        Try
            lbXx_dapagare.BackColor = Color.GreenYellow
            lbCalcResi.BackColor = Color.GreenYellow
            lbCalcQta.BackColor = Color.GreenYellow
            lbXx_calcqtatot.BackColor = Color.GreenYellow
            lbXx_calcresitot.BackColor = Color.GreenYellow
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Runs alongside lbTotale_MouseUp on this label and sets the amount-due label back to
    ''' GreenYellow.
    ''' </summary>
    Public Overridable Sub lbXx_totimpon_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbXx_totimpon.MouseUp
        Try
            lbXx_dapagare.BackColor = Color.GreenYellow
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub lbDescTotimpon_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbDescTotimpon.MouseUp
        Try
            lbXx_dapagare.BackColor = Color.GreenYellow
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub lbXx_totiva_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbXx_totiva.MouseUp
        Try
            lbXx_dapagare.BackColor = Color.GreenYellow
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

End Class
