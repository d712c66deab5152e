' Keeps a print-setup form's controls consistent. Checkbox handlers flip the Enabled state of the
' controls that depend on them. Validated handlers keep each From/To pair ordered: on a bad pair
' they reset the bound just edited to a fixed default and show a translated message. The Vis*
' methods show or hide whole panels of filters, RiempiDatiMagaz presets the document filters from
' form fields set beforehand, and GestisciEventiEntity writes entity messages into a label. The
' toggles invert the current Enabled value instead of reading Checked, so they stay in step only
' if each dependent control starts in the state that matches its checkbox.
Option Strict Off
Option Explicit On

Partial Public Class FRMMGETTE_F
	Inherits FRM__CHIL
	
	'=========================================================
	'||
	'||   TOGLI ABILITAZIONI PER PARAMETRI DI STAMPA CON PREZZI
	'||
	'=========================================================
  
    Public Overridable Sub ckStampe_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckStampe.CheckedChanged
        Try

            ' Each CheckedChanged event flips these three controls. If one of them started in the
            ' wrong state, it would stay inverted after every click.
            cbOperazione.Enabled = Not (cbOperazione.Enabled)
            edNumMolt.Enabled = Not (edNumMolt.Enabled)
            ckMisura.Enabled = Not (ckMisura.Enabled)

        Catch ex As Exception

            ' As in every handler here, an exception is passed to GestError together with the form
            ' and the application's error-log settings, and is not rethrown.
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub ckPrezzi_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckPrezzi.CheckedChanged
        Try

            edListino.Enabled = Not (edListino.Enabled)
            edValida.Enabled = Not (edValida.Enabled)
            ckValuta.Enabled = Not (ckValuta.Enabled)
            ' Clearing Checked raises ckValuta_CheckedChanged only when the box was ticked, and
            ' that toggles edValuta back. For example, with ckValuta ticked and edValuta enabled,
            ' unticking ckPrezzi disables ckValuta, clears it, and so disables edValuta. If
            ' ckValuta was already clear, no event fires and edValuta keeps its state.
            ckValuta.Checked = False
            ckDatamod.Enabled = Not (ckDatamod.Enabled)
            ' Works the same way as for ckValuta: when ckDatamod was ticked, clearing it cascades
            ' into ckDatamod_CheckedChanged and flips edDatamod.
            ckDatamod.Checked = False

        Catch ex As Exception

            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub ckValuta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckValuta.CheckedChanged
        Try

            edValuta.Enabled = Not (edValuta.Enabled)

        Catch ex As Exception

            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub ckDatamod_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckDatamod.CheckedChanged
        Try

            edDatamod.Enabled = Not (edDatamod.Enabled)

        Catch ex As Exception

            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    '=========================================================
    '||
    '||   UNCHECK BARRA E ABILITA ETICHETTE Solo barra
    '||
    '=========================================================

    Public Overridable Sub ckArtbar_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckArtbar.CheckedChanged
        Try

            ckBarcode.Enabled = Not (ckBarcode.Enabled)
            ' Clearing ckBarcode raises its own CheckedChanged only if it was ticked, and that
            ' handler flips cbSolobar.
            ckBarcode.Checked = False

        Catch ex As Exception

            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub ckBarcode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckBarcode.CheckedChanged
        Try

            ' This runs both on user clicks and when ckArtbar_CheckedChanged clears ckBarcode in
            ' code.
            cbSolobar.Enabled = Not (cbSolobar.Enabled)

        Catch ex As Exception

            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    '=========================================================
    '||
    '||   GESTIONE DEI VALIDS DELLE FINESTRE(Singoli controlli)
    '||
    '=========================================================

    Public Overridable Sub edLista_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edLista.Validated
        Try
            'Valida il codice lista
            If Not oCleEtte.ValidaCodice(edLista.Text, "N", "TABLSAR", lbDesclista.Text) Then
                ' ValidaCodice checks the list code against the TABLSAR table and is also given
                ' the description label. A failed lookup shows the translated error first, and the
                ' field is reset afterwards.
                oApp.MsgBoxErr(oApp.Tr(Me, 128662009224375000, "Codice lista selezionata articoli inesistente"))
                ' An unknown list code falls back to 0. Unlike the currency handler, this one does
                ' not clear the description label.
                edLista.Text = "0"
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edValuta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edValuta.Validated
        Try
            'Valida il codice valuta
            If Not oCleEtte.ValidaCodice(edValuta.Text, "N", "TABVALU", lbDescvalu.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128662009808437500, "Codice valuta inesistente"))
                edValuta.Text = "0"
                ' The description is cleared so that it no longer shows the text of the rejected
                ' currency code.
                lbDescvalu.Text = ""
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edDaclie_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDaclie.Validated
        Try
            ' Both bounds go through NTSCInt before they are compared. For example, Da 500 and A
            ' 100 resets Da to 0 and shows the message.
            If CLN__STD.NTSCInt(edDaclie.Text) > CLN__STD.NTSCInt(edAclie.Text) Then
                edDaclie.Text = "0"
                oApp.MsgBoxErr(oApp.Tr(Me, 128662027642656250, "'Da cliente' deve essere inferiore o uguale a 'A cliente'"))
            End If
            ' A nonzero From customer is copied into To, which narrows the range to one customer.
            ' For example, entering 120 with A at 999999999 makes A 120. Because this runs after
            ' the reset, a rejected From (now 0) leaves A unchanged.
            If CLN__STD.NTSCInt(edDaclie.Text) <> 0 Then
                edAclie.Text = edDaclie.Text
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edAclie_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAclie.Validated
        Try
            If CLN__STD.NTSCInt(edDaclie.Text) > CLN__STD.NTSCInt(edAclie.Text) Then
                ' A bad To bound is widened to 999999999 rather than cleared, so the range becomes
                ' From-onward.
                edAclie.Text = "999999999"
                oApp.MsgBoxErr(oApp.Tr(Me, 128873747568355695, "'Da cliente' deve essere inferiore o uguale ad 'A cliente'"))
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edDadata_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDadata.Validated
        Try
            ' Both fields are converted with NTSCDate, so the dates are compared as dates and not
            ' as text.
            If CLN__STD.NTSCDate(edDadata.Text) > CLN__STD.NTSCDate(edAdata.Text) Then
                ' The fallback is the first day of the current year, built as a day/month/year
                ' string and normalised by IntSetDate.
                edDadata.Text = CLN__STD.IntSetDate("01/01/" & CLN__STD.NTSCStr(Now.Year))
                oApp.MsgBoxErr(oApp.Tr(Me, 128662028961406250, "'Da data' deve essere precedente o uguale ad 'A data'"))
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edAdata_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAdata.Validated
        Try
            If CLN__STD.NTSCDate(edDadata.Text) > CLN__STD.NTSCDate(edAdata.Text) Then
                ' The To date falls back to the last day of the current year. Together with the
                ' From fallback, this gives a default range of one calendar year.
                edAdata.Text = CLN__STD.IntSetDate("31/12/" & CLN__STD.NTSCStr(Now.Year))
                oApp.MsgBoxErr(oApp.Tr(Me, 128873747664444525, "'Da data' deve essere precedente o uguale ad 'A data'"))
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edDaanno_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDaanno.Validated
        Try
            If CLN__STD.NTSCInt(edDaanno.Text) > CLN__STD.NTSCInt(edAanno.Text) Then
                ' The year bounds fall back to the fixed limits 1900 and 2099 instead of the
                ' current year.
                edDaanno.Text = "1900"
                oApp.MsgBoxErr(oApp.Tr(Me, 128662043726093750, "'Da anno' deve essere precedente o uguale ad 'A anno'"))
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edAanno_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAanno.Validated
        Try
            If CLN__STD.NTSCInt(edDaanno.Text) > CLN__STD.NTSCInt(edAanno.Text) Then
                edAanno.Text = "2099"
                oApp.MsgBoxErr(oApp.Tr(Me, 128873747772876473, "'Da anno' deve essere precedente o uguale ad 'A anno'"))
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edDaserie_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDaserie.Validated
        Dim strText As String = ""
        Try
            ' TestSerieMaxLen normalises the series text. The field is rewritten only when that
            ' result differs from what was typed.
            strText = CLN__STD.TestSerieMaxLen(edDaserie.Text, False)
            If strText <> edDaserie.Text Then
                edDaserie.Text = strText
            End If
            ' Series are compared as strings, not as numbers. For example, Da "B" against A "A"
            ' fails, and Da becomes a single space, used here as the lowest series.
            If edDaserie.Text > edAserie.Text Then
                edDaserie.Text = " "
                oApp.MsgBoxErr(oApp.Tr(Me, 128662045694375000, "'Da serie' deve essere minore o uguale ad 'A serie'"))
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edAserie_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAserie.Validated
        Dim strText As String = ""
        Try
            strText = CLN__STD.TestSerieMaxLen(edAserie.Text, False)
            If strText <> edAserie.Text Then
                edAserie.Text = strText
            End If
            If edDaserie.Text > edAserie.Text Then
                ' The upper series bound falls back to "z", the mirror of the space used for the
                ' lower bound.
                edAserie.Text = "z"
                oApp.MsgBoxErr(oApp.Tr(Me, 128873747873965047, "'Da serie' deve essere minore o uguale ad 'A serie'"))
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edDanumero_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDanumero.Validated
        Try
            ' Number order is enforced only when both series are equal, because a range across
            ' series may run from a high number to a low one. For example, series A number 50 to
            ' series B number 10 is accepted. Equals compares the strings case-sensitively.
            If edDaserie.Text.Equals(edAserie.Text) Then
                If CLN__STD.NTSCInt(edDanumero.Text) > CLN__STD.NTSCInt(edAnumero.Text) Then
                    edDanumero.Text = "0"
                    oApp.MsgBoxErr(oApp.Tr(Me, 128662061962187500, "'Da numero' deve essere minore o uguale ad 'A numero', se 'Da serie' è uguale ad 'A serie'"))
                End If
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edAnumero_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAnumero.Validated
        Try
            If edDaserie.Text.Equals(edAserie.Text) Then
                If CLN__STD.NTSCInt(edDanumero.Text) > CLN__STD.NTSCInt(edAnumero.Text) Then
                    ' The rejected To number is widened to 999999999, the same ceiling used for
                    ' customers and rows.
                    edAnumero.Text = "999999999"
                    oApp.MsgBoxErr(oApp.Tr(Me, 128873747957085791, "'Da numero' deve essere minore o uguale ad 'A numero', se 'Da serie' è uguale ad 'A serie'"))
                End If
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edDariga_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDariga.Validated
        Try
            ' Row bounds use the range 0 to 999999999, which RiempiDatiMagaz also sets when no
            ' specific row is given.
            If CLN__STD.NTSCInt(edDariga.Text) > CLN__STD.NTSCInt(edAriga.Text) Then
                edDariga.Text = "0"
                oApp.MsgBoxErr(oApp.Tr(Me, 128662063536093750, "'Da riga' deve essere minore o uguale ad 'A riga'"))
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edAriga_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAriga.Validated
        Try
            If CLN__STD.NTSCInt(edDariga.Text) > CLN__STD.NTSCInt(edAriga.Text) Then
                edAriga.Text = "999999999"
                oApp.MsgBoxErr(oApp.Tr(Me, 128873748047081183, "'Da riga' deve essere minore o uguale ad 'A riga'"))
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdArtico_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdArtico.Click
        Dim clePas As CLE__PATB = Nothing
        Try
            ' The zoom parameters ask for article type "N" with no grid display, and NTSZOOM.strIn
            ' is cleared so that no earlier input carries over into this search.
            clePas = New CLE__PATB
            clePas.bVisGriglia = False
            clePas.strTipoArticolo = "N"
            NTSZOOM.strIn = ""
            NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, clePas)
            ' The trimmed zoom output is kept in the form field strWhereArtico, which is how the
            ' article selection reaches the rest of the form.
            strWhereArtico = clePas.strOut.Trim
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '=========================================================
    '||
    '||   GESTIONE DELLA PANEL-ARTICOLO DI FM001
    '||
    '=========================================================

    Public Overridable Sub VisArticolo(ByVal bValue As Boolean)
        Try

            pnArtico.Visible = bValue
            ' bBD_DaCodarfo decides which article controls go with the panel. When it is false
            ' only cmdArtico is shown or hidden; when it is true, edArtico and lbArtico are. The
            ' other set is not touched.
            If Not bBD_DaCodarfo Then
                cmdArtico.Visible = bValue
            Else
                edArtico.Visible = bValue
                lbArtico.Visible = bValue
            End If

        Catch ex As Exception

            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    '=========================================================
    '||
    '||   GESTIONE DELLA PANEL-LISTA DI FM001
    '||
    '=========================================================

    Public Overridable Sub VisLista(ByVal bValue As Boolean)
        Try

            ' Shows or hides the list-selection panel together with its label, code field,
            ' description and ckNumeti.
            pnLista.Visible = bValue
            lbLista.Visible = bValue
            edLista.Visible = bValue
            lbDesclista.Visible = bValue
            ckNumeti.Visible = bValue

        Catch ex As Exception

            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub VisFiltri(ByVal bValue As Boolean)
        Try

            ' Shows or hides the filter panel together with the label-count and barcode controls.
            pnFiltri.Visible = bValue
            lbEtiche.Visible = bValue
            edEtiche.Visible = bValue
            lbBarcode.Visible = bValue
            cbBarcode.Visible = bValue

        Catch ex As Exception

            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    '=========================================================
    '||
    '||   GESTIONE DELLE PANEL-MAGAZZINO DI FM001
    '||
    '=========================================================
    Public Overridable Sub VisMagazzino(ByVal bValue As Boolean)
        Try

            ' One flag drives the whole document-filter group, including the print-option controls
            ' cbOperazione, edNumMolt and ckMisura that ckStampe_CheckedChanged enables.
            pnDoc.Visible = bValue
            lbTipodoc.Visible = bValue
            cbTipodoc.Visible = bValue
            lbDaclie.Visible = bValue
            edDaclie.Visible = bValue
            lbAclie.Visible = bValue
            edAclie.Visible = bValue
            lbDadata.Visible = bValue
            edDadata.Visible = bValue
            lbAdata.Visible = bValue
            edAdata.Visible = bValue
            lbAserie.Visible = bValue
            edAserie.Visible = bValue
            lbDaserie.Visible = bValue
            edDaserie.Visible = bValue
            lbDanumero.Visible = bValue
            edDanumero.Visible = bValue
            lbAnumero.Visible = bValue
            edAnumero.Visible = bValue
            lbDariga.Visible = bValue
            edDariga.Visible = bValue
            lbAriga.Visible = bValue
            edAriga.Visible = bValue
            lbNumeti.Visible = bValue
            opColli.Visible = bValue
            opQta.Visible = bValue
            fmStampe.Visible = bValue
            cbOperazione.Visible = bValue
            lbPer.Visible = bValue
            edNumMolt.Visible = bValue
            ckMisura.Visible = bValue

        Catch ex As Exception

            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub RiempiDatiMagaz(ByVal strData As String, ByVal strConto As String)
        Try

            ' Each From/To pair gets the same value, which narrows the filters to a single
            ' document. The form fields strTipoDocu, nAnnoDocu, strSerieDocu, lNumDocu and
            ' lRigaDocu must be set before this call. Setting Text in code does not raise
            ' Validated, so the ordering checks above do not run here.
            edDadata.Text = strData
            edAdata.Text = strData
            edDaclie.Text = strConto
            edAclie.Text = strConto
            cbTipodoc.SelectedValue = strTipoDocu
            edDaanno.Text = CLN__STD.NTSCStr(nAnnoDocu)
            edAanno.Text = CLN__STD.NTSCStr(nAnnoDocu)
            edDaserie.Text = CLN__STD.NTSCStr(strSerieDocu)
            edAserie.Text = CLN__STD.NTSCStr(strSerieDocu)
            edDanumero.Text = CLN__STD.NTSCStr(lNumDocu)
            edAnumero.Text = CLN__STD.NTSCStr(lNumDocu)
            ' A positive row number selects that single row. Zero or less selects every row, from
            ' 0 to 999999999.
            If lRigaDocu > 0 Then
                edDariga.Text = CLN__STD.NTSCStr(lRigaDocu)
                edAriga.Text = CLN__STD.NTSCStr(lRigaDocu)
            Else
                edDariga.Text = "0"
                edAriga.Text = "999999999"
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '=========================================================
    '||
    '||   Gestione messaggi custom per stampa
    '||
    '=========================================================
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Dim nStamPerBarcode As Integer = 0
        Dim c As System.Windows.Forms.Control
        Dim s As String() = Nothing
        Dim strMsg As String = ""
        Dim mTop As Boolean
        ' TopMost is switched off while the event is handled, and it is switched back on at both
        ' exits of the method. DoEvents lets pending window messages run after the change.
        mTop = Me.TopMost
        If mTop Then
            Me.TopMost = False
            System.Windows.Forms.Application.DoEvents()
        End If
        ' Events that IsMyThrowRemoteEvent rejects are dropped before the base handler runs.
        ' TopMost is restored first.
        If Not IsMyThrowRemoteEvent() Then
            If mTop Then Me.TopMost = True
            Exit Sub
        End If

        ' The base class handles the event before this form looks at the message.
        MyBase.GestisciEventiEntity(sender, e)

        c = NTSFindControlFocused(Me)

        ' Only messages of type "LABEL" are shown here, in lbAvviso. Refresh repaints the label at
        ' once instead of waiting for the message loop. Empty messages and other event types are
        ' left to the base handler.
        If e.Message <> "" Then
            Select Case e.TipoEvento
                Case "LABEL"
                    lbAvviso.Text = e.Message
                    lbAvviso.Refresh()
            End Select
        End If
        If mTop Then Me.TopMost = True
    End Sub

End Class
