' Handles the header-side events of the FRMVEBOLL_F document form. Order rows dropped onto the
' form are fulfilled into the document, and the form picks the lookup table used for account
' autocomplete. The remaining handlers keep the header fields consistent as they are edited: year,
' series, number, account, payment, currency, exchange rate, weights, the scorpo and flscdb flags
' and the document type. Most handlers read or change state on oCleBoll and in the TESTA and CORPO
' tables of dsBoll, and switch controls on or off through GctlSetVisEnab. Every handler that has a
' Try block passes its exceptions to GestError. Changing the year, series or type resets the
' document number to 0.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__STD
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils

Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL

#Region "Drag & Drop"
    ''' <summary>
    ''' Expects text of the form "BNDKKONS:Ordini|elem|elem...", where each elem is a ';'-separated
    ''' list: type code, account, then five values for EvadiRigaOrdineDkkons. For example,
    ''' "BNDKKONS:Ordini|R;1001;a;b;c;d;e" gives one element, with type "R" and account 1001.
    ''' </summary>
    Public Overridable Sub FRMVEBOLL_T_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop

        '<drag&drop solo su Top grid righe>

        Dim strStringa_Drag As String = ""
        Dim strArg() As String = Nothing
        Dim strELEMENTO() As String = Nothing
        Dim n As Integer = 0

        Try
            ' Any drop whose text is blank, or whose first '|' field is not exactly the BNDKKONS
            ' header, returns before the cursor or the document is touched.
            strStringa_Drag = CLN__STD.NTSCStr(e.Data.GetData(DataFormats.Text))

            If strStringa_Drag.Trim = "" Then
                Exit Sub
            End If

            strArg = strStringa_Drag.Split("|"c)
            If Not strArg(0) = "BNDKKONS:Ordini" Then
                Exit Sub
            End If

            ' Every Exit Sub below still passes through Finally, so the wait cursor is always
            ' reset, even when a check rejects the drop.
            Me.Cursor = Cursors.WaitCursor

            For n = 1 To strArg.Length - 1

                strELEMENTO = strArg(n).Split(";"c)

                ' The type and account checks run only on the first element. Later elements go
                ' straight to EvadiRigaOrdineDkkons with the document already validated for the
                ' first one.
                If n = 1 Then
                    ' Each order type allows only certain cbTipoDoc values. An unknown type code
                    ' matches no Case and passes without a check.
                    Select Case strELEMENTO(0)
                        Case "R" ' Ordine Cliente
                            If Not cbTipoDoc.SelectedValue = "A" And Not cbTipoDoc.SelectedValue = "B" And Not cbTipoDoc.SelectedValue = "C" And Not cbTipoDoc.SelectedValue = "F" And Not cbTipoDoc.SelectedValue = "S" Then
                                oApp.MsgBoxErr(oApp.Tr(Me, 129684164561060173, "Per evadere degli 'Impegni cliente' è necessario che il tipo documento sia 'DDT emesso o Fattura immediata emessa o Corrispettivo o Ric.Fiscale Emessa o Fatt.Ric.Fisc. Emessa'"))
                                Exit Sub
                            End If
                        Case "O" ' Ordine Fornitore
                            If Not cbTipoDoc.SelectedValue = "M" And Not cbTipoDoc.SelectedValue = "L" Then
                                oApp.MsgBoxErr(oApp.Tr(Me, 129684148420877812, "Per evadere degli 'Ordini fornitore' è necessario che il tipo documento sia 'DDT ricevuto o Fattura immediata ricevuta'"))
                                Exit Sub
                            End If
                        Case "H" ' Ordine di produzone
                            If Not cbTipoDoc.SelectedValue = "T" Then
                                oApp.MsgBoxErr(oApp.Tr(Me, 129684147930936943, "Per evadere degli 'Ordini di produzione' è necessario che il tipo documento sia 'Carico da produzione'"))
                                Exit Sub
                            End If
                        Case "X" ' Ordini di trasferimento
                            If Not cbTipoDoc.SelectedValue = "B" And Not cbTipoDoc.SelectedValue = "Z" Then
                                oApp.MsgBoxErr(oApp.Tr(Me, 129684157440145655, "Per evadere degli 'Impegni di trasferimento' è necessario che il tipo documento sia 'DDT emesso o Bolla di movim. interna'"))
                                Exit Sub
                            End If
                    End Select

                    ' A visible pnCorpo is taken to mean a document is already open, so its
                    ' et_conto must match the dragged account. Otherwise a new document is started
                    ' and given that account before any row is added.
                    If pnCorpo.Visible Then
                        If NTSCInt(dsBoll.Tables("TESTA").Rows(0)("et_conto")) <> NTSCInt(strELEMENTO(1)) Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 129684160866751675, "L'intestatario del documento e' diverso da quello delle righe da evadere"))
                            Exit Sub
                        End If
                    Else
                        'E' un nuovo documento (SOLO SE SONO IN NUOVO)
                        tlbNuovo_ItemClick(tlbNuovo, Nothing)
                        'imposto l'intestatario del documento con quello delle righe da evadere
                        dsBoll.Tables("TESTA").Rows(0)("et_conto") = NTSCInt(strELEMENTO(1))
                    End If

                    ' Switches to the rows tab and focuses the article column only when OkTestata
                    ' accepts the header. The rows are still passed on either way.
                    If (oCleBoll.OkTestata()) Then
                        Me.tsBoll.SelectedTabPageIndex = 1
                        grRighe.Focus()
                        grvRighe.FocusedColumn = ec_codart
                    End If
                End If

                ' Fields 2, 4 and 5 go through NTSCInt, field 3 stays a string and field 6 goes
                ' through NTSCDec. An element with fewer than seven fields throws, which ends the
                ' loop in Catch, and elements already processed stay fulfilled.
                oCleBoll.EvadiRigaOrdineDkkons(strELEMENTO(0), _
                                               NTSCInt(strELEMENTO(2)), _
                                               strELEMENTO(3), _
                                               NTSCInt(strELEMENTO(4)), _
                                               NTSCInt(strELEMENTO(5)), _
                                               NTSCDec(strELEMENTO(6)))
            Next

        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            '<ripristinato puntatore del mouse>
            Me.Cursor = Cursors.Default
            '</ripristinato puntatore del mouse>
        End Try

        '</drag&drop solo su Top grid righe>
    End Sub
#End Region

#Region "Scrittura documenti"

    ''' <summary>
    ''' Overrides the table name only while the account field has focus. Other fields pass
    ''' strTabName through unchanged. Because the Catch has no Return, an exception makes the
    ''' function return False, the Boolean default.
    ''' </summary>
    Public Overrides Function NTSGetDataAutocompletamento(ByVal strTabName As String, ByVal strDescr As String, ByVal IsCrmUser As Boolean, ByRef dsOut As DataSet) As Boolean

        Try

            ' Issued documents look up customers and received ones look up suppliers. The
            ' bAutoCompleteIgnoraCF setting then replaces either choice with ANAGRACF.
            If Me.edEt_conto.ContainsFocus Then
                If oCleBoll.bDocEmesso Then
                    strTabName = "ANAGRA_CLI"
                Else
                    strTabName = "ANAGRA_FOR"
                End If

                If oApp.oGvar.bAutoCompleteIgnoraCF Then
                    strTabName = "ANAGRACF"
                End If

            End If

            Return MyBase.NTSGetDataAutocompletamento(strTabName, strDescr, IsCrmUser, dsOut)

        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Function

#Region "inizializza e valida codice"

    ''' <summary>
    ''' Any year change forgets the chosen number, so the user must pick or open a document number
    ''' again for the new year.
    ''' </summary>
    Public Overridable Sub edAnnoDoc_ValidatedAndChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edAnnoDoc.ValidatedAndChanged
        Try

            '<Svuotare tabella numeri documenti esistenti gia aperti>

            edNumDoc.Text = "0"
            dttOpens.Clear()

            '</Svuotare tabella numeri documenti esistenti gia aperti>

        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Keeps the series from ever being empty. Setting the text to " " raises TextChanged again,
    ''' but the second pass finds it non-empty and stops.
    ''' </summary>
    Public Overridable Sub edAlfdoc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edSerieDoc.TextChanged
        Try

            If edSerieDoc.Text = "" Then
                edSerieDoc.Text = " "
            End If

        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub


    ''' <summary>
    ''' The series is upper-cased first, then cut or adjusted by TestSerieMaxLen, and each is
    ''' written back only when it differs. The number is reset because it belongs to the old series.
    ''' </summary>
    Public Overridable Sub edAlfdoc_ValidatedAndChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edSerieDoc.ValidatedAndChanged
        Dim strSerie As String = ""

        Try

            If Not edSerieDoc.Text = edSerieDoc.Text.ToUpper Then
                edSerieDoc.Text = edSerieDoc.Text.ToUpper
            End If

            strSerie = TestSerieMaxLen(edSerieDoc.Text, False)
            If Not strSerie = edSerieDoc.Text Then
                edSerieDoc.Text = strSerie
            End If

            edNumDoc.Text = "0"

        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Val reads leading digits, so "15x" opens number 15, while "", "0" or "abc" give 0 and do
    ''' nothing. With And, all three conditions are evaluated every time.
    ''' </summary>
    Public Overridable Sub edNumDoc_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edNumDoc.KeyDown
        Try

            If e.KeyCode = Keys.Enter And Val(edNumDoc.Text) > 0 And Me.tlbApri.Enabled Then
                Me.tlbApri_ItemClick(Me, Nothing)
                Me.NTSKeyDownEnterNotEmulateTabNow()
            End If

        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub edEt_coddest_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs) Handles edEt_coddest.NTSZoomGest
    End Sub

    Public Overridable Sub edEt_coddest2_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs) Handles edEt_coddest2.NTSZoomGest
    End Sub

    ''' <summary>
    ''' Skipped while bInLoadDoc is set, so loading a saved document does not re-run the access
    ''' checks or reopen the private registry.
    ''' </summary>
    Public Overridable Sub edEt_conto_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edEt_conto.Validated
        Try

            If oCleBoll Is Nothing Then Exit Sub
            If bInLoadDoc Then
                Exit Sub
            End If

            ' The access check runs only for a nonzero account that was changed, for CRM users
            ' whose header has a type. A denied user gets the account reset to 0 and its label
            ' cleared.
            If NTSCInt(edEt_conto.Text) <> NTSCInt(edEt_conto.NTSOldValue) And dsBoll.Tables("TESTA").Rows.Count > 0 And NTSCInt(edEt_conto.Text) <> 0 Then
                If oCleBoll.bModuloCRM And oCleBoll.bIsCRMUser And NTSCStr(dsBoll.Tables("TESTA").Rows(0)("xx_tipo")).Trim <> "" Then
                    ' Customers are checked through CercaAccessiCrmDaLead on oCleBoll.lLead.
                    ' Suppliers are checked only against oCleBoll.bAmm.
                    If NTSCStr(dsBoll.Tables("TESTA").Rows(0)("xx_tipo")) = "C" Then 'Clienti
                        oCleBoll.bAccvis = oMenu.CercaAccessiCrmDaLead(DittaCorrente, oCleBoll.lLead, oCleBoll.bAccmod)
                        If Not oCleBoll.bAccvis Then
                            oCleBoll.bNonValidare = False
                            edEt_conto.Text = "0"
                            lbXx_conto.Text = ""
                            oApp.MsgBoxErr(oApp.Tr(Me, 128776114797006000, "L'utente |'" & oApp.User.Nome & "'| NON è abilitato alla visualizzazione dei dati relativi al Cliente di questo documento."))
                        End If
                    Else 'Fornitori
                        If Not oCleBoll.bAmm Then
                            oCleBoll.bNonValidare = False
                            edEt_conto.Text = "0"
                            lbXx_conto.Text = ""
                            oApp.MsgBoxErr(oApp.Tr(Me, 128520466482044000, "L'utente |'" & oApp.User.Nome & "'| NON è abilitato alla visualizzazione dei dati relativi ai fornitori."))
                        End If
                    End If
                End If

            End If

            ' Runs on every validation, changed or not, but only for document types C, F and I.
            If NTSCInt(edEt_conto.Text) = oCleBoll.lConclpriv And (cbTipoDoc.SelectedValue = "C" Or cbTipoDoc.SelectedValue = "F" Or cbTipoDoc.SelectedValue = "I") Then
                'Lo apro solo se è il conto predefinito in PT
                ApriAnagraficaPrivata(oCleBoll.bApriAnagraficaPrivata)
            End If

            'standard sulle valute
            If NTSCInt(edEt_valuta.Text) = 0 Then
                edEt_cambio.Enabled = False
            Else
                GctlSetVisEnab(edEt_cambio, False)
            End If
            SettaCampiValuta()

        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub edEt_codese_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edEt_codese.Validated
    End Sub

    ''' <summary>
    ''' The payment date can be enabled only when GetTipoPag returns 4. Code 0 and every other
    ''' payment type leave it disabled.
    ''' </summary>
    Public Overridable Sub edEt_codpaga_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edEt_codpaga.Validated
        Try

            If oCleBoll Is Nothing Then Exit Sub

            If NTSCInt(edEt_codpaga.Text) = 0 Then
                edEt_datapag.Enabled = False
            Else
                If oCleBoll.GetTipoPag(edEt_codpaga.Text) = 4 Then
                    GctlSetVisEnab(edEt_datapag, False)
                Else
                    edEt_datapag.Enabled = False
                End If
            End If
        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Guarded on oCleBoll because validation events can fire before the business object exists.
    ''' </summary>
    Public Overridable Sub edEt_valuta_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edEt_valuta.Validated
        Try

            If oCleBoll Is Nothing Then Exit Sub

            SettaCampiValuta()

        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Acts only on a non-zero rate that differs from the value on entry, with a currency set. For
    ''' example, currency 2 with the rate changed from 1.10 to 1.12 prompts, while the same 1.10 or
    ''' a rate of 0 does not.
    ''' </summary>
    Public Overridable Sub edEt_cambio_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edEt_cambio.Leave
        Try

            If NTSCDec(edEt_cambio.Text) <> Decimal.Zero And NTSCDec(edEt_cambio.Text) <> NTSCDec(edEt_cambio.NTSOldValue) And NTSCInt(edEt_valuta.Text) <> 0 Then

                ' Moves the row grid to its first column before the dialog, and only when CORPO
                ' has rows.
                If dsBoll.Tables("CORPO").Rows.Count > 0 Then
                    grvRighe.NTSMoveFirstColunn()
                End If

                If Me.oApp.MsgBoxInfoYesNo_DefYes(Me.oApp.Tr(Me, 128521436577992000, "Inserire il cambio indicato nella tabella dei CAMBI per la valuta '|" & edEt_valuta.Text & "|'")) = System.Windows.Forms.DialogResult.Yes Then
                    ' The date is passed as text from ToShortDateString, so its format follows the
                    ' current culture.
                    oCleBoll.AggiornaCambio(NTSCInt(edEt_valuta.Text), NTSCDate(edet_datdoc.Text).ToShortDateString, NTSCDec(edEt_cambio.Text), True)
                End If
            End If

        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub edEt_totcoll_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edEt_totcoll.KeyPress
        If Not e.KeyChar = ChrW(13) Then
            'se ha premuto ENTER NON lo escludo dal calcolo...
            oCleBoll.bCalcolaColli = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule as for colli: any key except Enter (ChrW(13)) sets bCalcolaPesoNetto to False.
    ''' </summary>
    Public Overridable Sub edEt_pesonetto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edEt_pesonetto.KeyPress
        If Not e.KeyChar = ChrW(13) Then
            oCleBoll.bCalcolaPesoNetto = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the gross weight flag bCalcolaPesoLordo.
    ''' </summary>
    Public Overridable Sub edEt_peso_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles edEt_peso.KeyPress
        If Not e.KeyChar = ChrW(13) Then
            oCleBoll.bCalcolaPesoLordo = False
        End If
    End Sub

    ''' <summary>
    ''' Enter-as-Tab is off while the notes field has focus and back on when it loses focus, so the
    ''' Enter and Leave handlers must stay paired.
    ''' </summary>
    Public Overridable Sub edEt_note_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edEt_note.Enter
        Try

            Me.NTSDisableEnterComeTab()

        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub edEt_note_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edEt_note.Leave
        Try

            Me.NTSEnableEnterComeTab()

        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' The doc type, causale and warehouse validators all share MagazzinoSecondario, so a change to
    ''' any of the three re-evaluates it.
    ''' </summary>
    Public Overridable Sub edEt_tipobf_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edEt_tipobf.Validated
        Try

            MagazzinoSecondario()

        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub edEt_causale_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edEt_causale.Validated
        Try

            MagazzinoSecondario()

        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub edEt_magaz_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edEt_magaz.Validated
        Try

            MagazzinoSecondario()

        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The two branches are mirror images: a checked box shows ec_preziva and xxo_valoreiva and
    ''' locks ec_prezzo, and an unchecked box does the reverse.
    ''' </summary>
    Public Overridable Sub ckEt_scorpo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckEt_scorpo.CheckedChanged
        If ckEt_scorpo.Checked Then
            'ABILITO PREZZO SENZA IVA E LO RENDO VISIBILE
            xxo_valoreiva.Visible = True
            GctlSetVisEnab(ec_preziva, False)
            ec_preziva.Visible = True
            'DISABILITO PREZZO CON IVA
            ec_prezzo.Enabled = False
        Else
            'DISABILITO PREZZO SENZA IVA E NE DISABILITO LA VISIBILITA'
            ec_preziva.Visible = False
            ec_preziva.Enabled = False
            xxo_valoreiva.Visible = False
            'ABILITO PREZZO CON IVA
            GctlSetVisEnab(ec_prezzo, False)
        End If
    End Sub

    ''' <summary>
    ''' Checked makes the three amount fields available, plus their currency twins only when a
    ''' currency is set. Unchecked disables all six, whatever the currency.
    ''' </summary>
    Public Overridable Sub ckEt_flscdb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckEt_flscdb.CheckedChanged
        Try

            If ckEt_flscdb.Checked Then
                GctlSetVisEnab(edEt_speinc, False)
                GctlSetVisEnab(edEt_bolli, False)
                GctlSetVisEnab(edEt_totomag, False)
                If NTSCInt(edEt_valuta.Text) <> 0 Then
                    GctlSetVisEnab(edEt_speincv, False)
                    GctlSetVisEnab(edEt_bolliv, False)
                    GctlSetVisEnab(edEt_totomagv, False)
                End If
            Else
                edEt_speinc.Enabled = False
                edEt_bolli.Enabled = False
                edEt_totomag.Enabled = False
                edEt_speincv.Enabled = False
                edEt_bolliv.Enabled = False
                edEt_totomagv.Enabled = False
            End If

        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Like the year, a type change drops the chosen number and clears dttOpens. A SelectedIndex of
    ''' -1 is forced to 0, so a type is always selected below.
    ''' </summary>
    Public Overridable Sub cbTipoDoc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTipoDoc.SelectedIndexChanged
        Dim strSoloSerie As String = ""

        Try
            edNumDoc.Text = "0"
            dttOpens.Clear()

            If cbTipoDoc.SelectedIndex = -1 Then
                cbTipoDoc.SelectedIndex = 0
            End If

            ' "?" is used as the fallback value, and a "?" result means no fixed series for this
            ' type. An empty setting becomes " " to match the rule that the series field is never
            ' "".
            strSoloSerie = oMenu.GetSettingBusDitt(DittaCorrente, "BSVEBOLL", "OpzioniDocUt", ".", "SoloSerie", "?", cbTipoDoc.SelectedValue.ToString, "?")
            If strSoloSerie = "" Then
                strSoloSerie = " "
            End If

            ' A fixed series is written upper-cased and the field is locked. For example, setting
            ' "a" gives "A", disabled. Without a fixed series the field is left editable.
            If Not strSoloSerie = "?" Then
                'serie settata e campo non editabile
                If Not strSoloSerie.ToUpper = edSerieDoc.Text Then
                    edSerieDoc.Text = strSoloSerie.ToUpper
                End If
                edSerieDoc.Enabled = False
            Else
                'se la serie non è settata, abilito il campo alla modifica
                edSerieDoc.Enabled = True
            End If

            ' The rules are recomputed through GctlSetRoules only when edNumDoc has a strNomeCampo
            ' and the type really changed.
            If Not edNumDoc.strNomeCampo = "" Then
                If Not GctlTipoDoc = cbTipoDoc.SelectedValue Then
                    GctlTipoDoc = cbTipoDoc.SelectedValue
                    GctlSetRoules()
                End If
            End If
            ' Stores the type for later autocomplete requests.
            NTSGetDataAutocompletamentoTipork = cbTipoDoc.SelectedValue

        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
#End Region

#Region "Scadenze"

    Public Overridable Sub cmdModifScad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdModifScad.Click
        Try

            ApriScadenze()

        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

#End Region

#Region "Ultime Spese"
    Public Overridable Sub cmdUltSpese_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUltSpese.Click
        Dim oFrmVESPEX As FRMVESPEX = Nothing

        Try

            ' Extra expenses are refused for issued documents before any form is created.
            If oCleBoll.bDocEmesso Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128669121521875000, "Spese ulteriori inseribili solo su documenti ricevuti."))
                Exit Sub
            End If
            oFrmVESPEX = Nothing
            oFrmVESPEX = CType(NTSNewFormModal("FRMVESPEX"), FRMVESPEX)
            oFrmVESPEX.Init(Me.oMenu, Nothing, Me.DittaCorrente, Nothing)
            ' The modal form gets this form's oCleBoll, so whatever it changes applies to the
            ' document being edited. It is disposed once ShowDialog returns.
            oFrmVESPEX.oCleBoll = Me.oCleBoll
            oFrmVESPEX.ShowDialog()
            oFrmVESPEX.Dispose()
            oFrmVESPEX = Nothing
        Catch ex As Exception
            Dim strRet As String = ""

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try


    End Sub
#End Region

End Class
