' Event handlers and helpers for a label-printing form that picks its source from cbOrigine and
' shows one group of filter panels for it. The Vis* methods switch panel visibility and are driven
' only by cbOrigine_EditValueChanged. Check boxes enable or disable the controls that depend on
' them by flipping their current Enabled state. Each Validated handler checks one end of a from/to
' range against the other and resets the end just edited to a fixed bound, with a message, when
' the range is inverted. RiempiDatiMagaz preloads the warehouse ranges from document fields kept
' on the form, and every handler sends exceptions to GestError instead of letting them propagate.
Imports SytaVan.CLN__STD

Partial Public Class FRMMGETTE
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Chooses the panels for the selected source: "A" shows the article panel and filters, "L"
    ''' shows the list panel and filters, and "M" hides both and shows only the warehouse-document
    ''' panel. Any other value matches no Case and leaves visibility as it was.
    ''' </summary>
    Public Overridable Sub cbOrigine_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbOrigine.EditValueChanged
        Dim strRet As String
        Dim ex As Exception

        Try

            Select Case cbOrigine.SelectedValue

                Case "A"
                    VisArticolo(True)
                    VisLista(False)
                    VisFiltri(True)
                    VisMagazzino(False)
                Case "L"
                    VisArticolo(False)
                    VisLista(True)
                    VisFiltri(True)
                    VisMagazzino(False)
                Case "M"
                    VisArticolo(False)
                    VisLista(False)
                    VisFiltri(False)
                    VisMagazzino(True)

            End Select

        Catch ex

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Flips the print-operation, multiplier and measure controls rather than copying
    ''' ckStampe.Checked into them. This keeps them in step with the box only if they start in the
    ''' state opposite to its initial check state.
    ''' </summary>
    Public Overridable Sub ckStampe_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckStampe.CheckedChanged

        Try

            cbOperazione.Enabled = Not cbOperazione.Enabled
            edNumMolt.Enabled = Not edNumMolt.Enabled
            ckMisura.Enabled = Not ckMisura.Enabled

        Catch ex As Exception

            Dim strRet As String

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Flips the price-list controls. It also clears the currency and modification-date boxes so
    ''' that no sub-option stays ticked while the group is turned off.
    ''' </summary>
    Public Overridable Sub ckPrezzi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckPrezzi.CheckedChanged

        Try

            edListino.Enabled = Not edListino.Enabled
            edValida.Enabled = Not edValida.Enabled
            ckValuta.Enabled = Not ckValuta.Enabled
            ckValuta.Checked = False
            ckDatamod.Enabled = Not ckDatamod.Enabled
            ckDatamod.Checked = False

            ' Runs after ckDatamod has been flipped, so this box is enabled and disabled together
            ' with the rest of the price group.
            ckPrzNetClasseSconto.Enabled = ckDatamod.Enabled

        Catch ex As Exception

            Dim strRet As String

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Flips the currency code field. Like the other toggles, it relies on the field starting in
    ''' the state opposite to the box.
    ''' </summary>
    Public Overridable Sub ckValuta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckValuta.CheckedChanged

        Try

            edValuta.Enabled = Not edValuta.Enabled

        Catch ex As Exception

            Dim strRet As String

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Flips the modification-date field each time the box changes.
    ''' </summary>
    Public Overridable Sub ckDatamod_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckDatamod.CheckedChanged

        Try

            edDatamod.Enabled = Not edDatamod.Enabled

        Catch ex As Exception

            Dim strRet As String

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Flips barcode selection and unticks it, so barcode options never stay active once the parent
    ''' option is turned off.
    ''' </summary>
    Public Overridable Sub ckArtbar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckArtbar.CheckedChanged

        Try

            ckBarcode.Enabled = Not ckBarcode.Enabled
            ckBarcode.Checked = False

        Catch ex As Exception

            Dim strRet As String

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Flips the barcode-only selector so that it is usable only while ckBarcode is in the matching
    ''' state.
    ''' </summary>
    Public Overridable Sub ckBarcode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckBarcode.CheckedChanged

        Try

            cbSolobar.Enabled = Not cbSolobar.Enabled

        Catch ex As Exception

            Dim strRet As String

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Looks up the typed list code with oCleEtte.ValidaCodice against TABLSAR. When the lookup
    ''' fails, it shows the message and resets the code to "0".
    ''' </summary>
    Public Overridable Sub edLista_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edLista.Validated

        Dim strRet As String
        Dim ex As Exception

        Try

            If Not oCleEtte.ValidaCodice(edLista.Text, "N", "TABLSAR", lbDesclista.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128662009224375000, "Codice lista selezionata articoli inesistente"))
                edLista.Text = "0"
            End If

        Catch ex

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Same lookup against TABVALU for the currency. On failure it also blanks lbDescvalu so that
    ''' no description from an earlier valid code is left on screen.
    ''' </summary>
    Public Overridable Sub edValuta_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edValuta.Validated

        Dim strRet As String
        Dim ex As Exception

        Try

            If Not oCleEtte.ValidaCodice(edValuta.Text, "N", "TABVALU", lbDescvalu.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128662009808437500, "Codice valuta inesistente"))
                edValuta.Text = "0"
                lbDescvalu.Text = ""
            End If

        Catch ex

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub edDaclie_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDaclie.Validated

        Dim strRet As String
        Dim ex As Exception

        Try
            ' Compares the fields as integers, not as text, so "90" is below "100".
            If NTSCInt(edDaclie.Text) > NTSCInt(edAclie.Text) Then
                ' An inverted range resets the lower bound to 0 before the message is shown.
                edDaclie.Text = "0"
                oApp.MsgBoxErr(oApp.Tr(Me, 128662027642656250, "'Da cliente' deve essere inferiore o uguale a 'A cliente'"))
            End If

            ' Any nonzero lower bound is copied into the upper bound, which narrows the range to
            ' one customer. For example, from 200 and to 300 becomes 200 to 200; from 500 and to
            ' 300 becomes 0 to 300, and nothing is copied.
            If NTSCInt(edDaclie.Text) <> 0 Then
                edAclie.Text = edDaclie.Text
            End If

        Catch ex

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Mirrors edDaclie_Validated for the upper bound, but resets it to 999999999, the widest
    ''' value, when it falls below the lower bound.
    ''' </summary>
    Public Overridable Sub edAclie_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAclie.Validated

        Dim strRet As String
        Dim ex As Exception

        Try

            If NTSCInt(edDaclie.Text) > NTSCInt(edAclie.Text) Then
                edAclie.Text = "999999999"
                oApp.MsgBoxErr(oApp.Tr(Me, 128873747568355695, "'Da cliente' deve essere inferiore o uguale ad 'A cliente'"))
            End If

        Catch ex

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub edDadata_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDadata.Validated

        Dim strRet As String
        Dim ex As Exception

        Try

            ' Dates go through NTSCDate, so the comparison is chronological, not textual.
            If NTSCDate(edDadata.Text) > NTSCDate(edAdata.Text) Then

                ' Resets the start to the first day of the current year. The string is built as
                ' day/month/year, for example "01/01/" plus the year, and passed through
                ' IntSetDate.
                edDadata.Text = IntSetDate("01/01/" & NTSCStr(Now.Year))
                oApp.MsgBoxErr(oApp.Tr(Me, 128662028961406250, "'Da data' deve essere precedente o uguale ad 'A data'"))

            End If

        Catch ex

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the start-date check and resets the end date to the last day of the current year.
    ''' </summary>
    Public Overridable Sub edAdata_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAdata.Validated

        Dim strRet As String
        Dim ex As Exception

        Try

            ' Checks the same from/to order as edDadata_Validated, but runs when the end date is
            ' left, so either field can repair the range.
            If NTSCDate(edDadata.Text) > NTSCDate(edAdata.Text) Then
                edAdata.Text = IntSetDate("31/12/" & NTSCStr(Now.Year))
                oApp.MsgBoxErr(oApp.Tr(Me, 128873747664444525, "'Da data' deve essere precedente o uguale ad 'A data'"))
            End If

        Catch ex

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Keeps the from year at or below the to year. An inverted range resets the from year to the
    ''' fixed lower bound 1900.
    ''' </summary>
    Public Overridable Sub edDaanno_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDaanno.Validated

        Dim strRet As String
        Dim ex As Exception

        Try

            If NTSCInt(edDaanno.Text) > NTSCInt(edAanno.Text) Then
                edDaanno.Text = "1900"
                oApp.MsgBoxErr(oApp.Tr(Me, 128662043726093750, "'Da anno' deve essere precedente o uguale ad 'A anno'"))
            End If

        Catch ex

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Resets the to year to the fixed upper bound 2099 when it falls below the from year.
    ''' </summary>
    Public Overridable Sub edAanno_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAanno.Validated

        Dim strRet As String
        Dim ex As Exception

        Try

            If NTSCInt(edDaanno.Text) > NTSCInt(edAanno.Text) Then
                edAanno.Text = "2099"
                oApp.MsgBoxErr(oApp.Tr(Me, 128873747772876473, "'Da anno' deve essere precedente o uguale ad 'A anno'"))
            End If

        Catch ex

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub edDaserie_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDaserie.Validated

        Dim strRet As String = ""
        Dim strErr As String
        Dim ex As Exception

        Try

            'Ritorna la serie corretta
            strRet = TestSerieMaxLen(edDaserie.Text, False)
            'Se il ritorno non è uguale al dato immesso
            If strRet <> edDaserie.Text Then
                'Forza il risultato nel controllo
                edDaserie.Text = strRet
            End If

            ' Series are compared as strings, not numbers, so the order depends on character
            ' order. A failure resets the lower bound to a single space.
            If edDaserie.Text > edAserie.Text Then
                edDaserie.Text = " "
                oApp.MsgBoxErr(oApp.Tr(Me, 128662045694375000, "'Da serie' deve essere minore o uguale ad 'A serie'"))
            End If

        Catch ex

            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Normalizes the upper series through TestSerieMaxLen in the same way as edDaserie_Validated,
    ''' then checks the order.
    ''' </summary>
    Public Overridable Sub edAserie_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAserie.Validated

        Dim strRet As String = ""
        Dim strErr As String
        Dim ex As Exception

        Try

            'Ritorna la serie corretta
            strRet = TestSerieMaxLen(edAserie.Text, False)
            'Se il ritorno non è uguale al dato immesso
            If strRet <> edAserie.Text Then
                'Forza il risultato nel controllo
                edAserie.Text = strRet
            End If

            If edDaserie.Text > edAserie.Text Then
                ' "z" is used as the reset upper bound for series, paired with " " as the lower
                ' one in edDaserie_Validated.
                edAserie.Text = "z"
                oApp.MsgBoxErr(oApp.Tr(Me, 128873747873965047, "'Da serie' deve essere minore o uguale ad 'A serie'"))
            End If

        Catch ex

            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub edDanumero_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDanumero.Validated

        Dim strRet As String
        Dim ex As Exception

        Try

            ' Document numbers are compared only within one series. When the series differ, any
            ' pair of numbers is accepted, because a later series already orders the range.
            If edDaserie.Text.Equals(edAserie.Text) Then
                If NTSCInt(edDanumero.Text) > NTSCInt(edAnumero.Text) Then
                    ' Resets the lower number to 0 and then shows the message.
                    edDanumero.Text = "0"
                    oApp.MsgBoxErr(oApp.Tr(Me, 128662061962187500, "'Da numero' deve essere minore o uguale ad 'A numero', se 'Da serie' è uguale ad 'A serie'"))
                End If
            End If

        Catch ex

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Same check as edDanumero_Validated, resetting the upper number to 999999999 when the series
    ''' match and the numbers are inverted.
    ''' </summary>
    Public Overridable Sub edAnumero_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAnumero.Validated

        Dim strRet As String
        Dim ex As Exception

        Try

            If edDaserie.Text.Equals(edAserie.Text) Then
                If NTSCInt(edDanumero.Text) > NTSCInt(edAnumero.Text) Then
                    edAnumero.Text = "999999999"
                    oApp.MsgBoxErr(oApp.Tr(Me, 128873747957085791, "'Da numero' deve essere minore o uguale ad 'A numero', se 'Da serie' è uguale ad 'A serie'"))
                End If
            End If

        Catch ex

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Keeps the from row at or below the to row. An inverted range resets the from row to 0.
    ''' </summary>
    Public Overridable Sub edDariga_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDariga.Validated

        Dim strRet As String
        Dim ex As Exception

        Try

            If NTSCInt(edDariga.Text) > NTSCInt(edAriga.Text) Then
                edDariga.Text = "0"
                oApp.MsgBoxErr(oApp.Tr(Me, 128662063536093750, "'Da riga' deve essere minore o uguale ad 'A riga'"))
            End If

        Catch ex

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Resets the to row to 999999999 when it falls below the from row, matching the default wide
    ''' row range set in RiempiDatiMagaz.
    ''' </summary>
    Public Overridable Sub edAriga_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAriga.Validated

        Dim strRet As String
        Dim ex As Exception

        Try

            If NTSCInt(edDariga.Text) > NTSCInt(edAriga.Text) Then
                edAriga.Text = "999999999"
                oApp.MsgBoxErr(oApp.Tr(Me, 128873748047081183, "'Da riga' deve essere minore o uguale ad 'A riga'"))
            End If

        Catch ex

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the article zoom and stores the selection it returns in strWhereArtico for later use
    ''' by the form.
    ''' </summary>
    Public Overridable Sub cmdArtico_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdArtico.Click

        Dim oPar As CLE__PATB = Nothing
        Dim strRet As String

        Try

            ' The zoom runs with its grid hidden and is limited to article type "N".
            oPar = New CLE__PATB
            With oPar
                .bVisGriglia = False
                .strTipoArticolo = "N"
            End With

            ' Clears NTSZOOM.strIn so that nothing from an earlier zoom call is passed into this
            ' one.
            NTSZOOM.strIn = ""
            NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, oPar)
            ' The zoom's output is read back from oPar.strOut, and surrounding blanks are trimmed
            ' before it is stored.
            strWhereArtico = oPar.strOut.Trim

        Catch ex As Exception

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Shows or hides the article panel. Inside it, bBD_DaCodarfo picks which controls follow
    ''' bValue: the zoom button when false, the code field and its label when true. The controls not
    ''' picked keep their current visibility.
    ''' </summary>
    Public Overridable Sub VisArticolo(ByVal bValue As Boolean)

        Try

            pnArtico.Visible = bValue
            If Not bBD_DaCodarfo Then
                cmdArtico.Visible = bValue
            Else
                edArtico.Visible = bValue
                lbArtico.Visible = bValue
            End If

        Catch ex As Exception

            Dim strRet As String

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Shows or hides the article-list panel with its code, description and label-count option, all
    ''' as one group.
    ''' </summary>
    Public Overridable Sub VisLista(ByVal bValue As Boolean)

        Try


            pnLista.Visible = bValue
            lbLista.Visible = bValue
            edLista.Visible = bValue
            lbDesclista.Visible = bValue
            ckNumeti.Visible = bValue

        Catch ex As Exception

            Dim strRet As String

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Shows or hides the shared filter panel, which cbOrigine uses for both the "A" and "L"
    ''' sources.
    ''' </summary>
    Public Overridable Sub VisFiltri(ByVal bValue As Boolean)
        Try

            pnFiltri.Visible = bValue
            lbEtiche.Visible = bValue
            edEtiche.Visible = bValue
            lbBarcode.Visible = bValue
            cbBarcode.Visible = bValue
            ' The size field and its label follow bValue only when bModTCO is set. Otherwise they
            ' keep whatever visibility they already have.
            If bModTCO Then
                lbTaglia.Visible = bValue
                edTaglia.Visible = bValue
            End If

        Catch ex As Exception

            Dim strRet As String

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides every warehouse-document control as one group, including the print options
    ''' that ckStampe toggles.
    ''' </summary>
    Public Overridable Sub VisMagazzino(ByVal bValue As Boolean)

        Try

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

            Dim strRet As String

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Preloads the warehouse filters so that each from/to pair holds the same value, which selects
    ''' exactly the one document in the form fields strTipoDocu, nAnnoDocu, strSerieDocu and
    ''' lNumDocu. Setting Text from code does not raise the Validated events, so none of the range
    ''' checks above run here.
    ''' </summary>
    Public Overridable Sub RiempiDatiMagaz(ByVal strData As String, ByVal strConto As String)

        Try

            edDadata.Text = strData
            edAdata.Text = strData
            edDaclie.Text = strConto
            edAclie.Text = strConto
            cbTipodoc.SelectedValue = strTipoDocu
            edDaanno.Text = NTSCStr(nAnnoDocu)
            edAanno.Text = NTSCStr(nAnnoDocu)
            edDaserie.Text = NTSCStr(strSerieDocu)
            edAserie.Text = NTSCStr(strSerieDocu)
            edDanumero.Text = NTSCStr(lNumDocu)
            edAnumero.Text = NTSCStr(lNumDocu)
            ' A positive lRigaDocu narrows the rows to that one row. Zero or a negative value
            ' selects every row, from 0 to 999999999, the same bounds the row validators fall back
            ' to.
            If lRigaDocu > 0 Then
                edDariga.Text = NTSCStr(lRigaDocu)
                edAriga.Text = NTSCStr(lRigaDocu)
            Else
                edDariga.Text = "0"
                edAriga.Text = "999999999"
            End If

        Catch ex As Exception

            Dim strRet As String

            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

End Class
