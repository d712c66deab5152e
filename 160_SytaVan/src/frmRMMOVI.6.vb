' Event handlers for a form that loads, builds and completes a movement document whose rows live
' in the MOVUBIC table of dsMovi, with the data work delegated to oCleMovi. The panel buttons set
' the shared strStatus ("P", "C" or "N") and switch panels through PannelloVisibile. Location
' validation and article entry read strStatus to choose their path. Article entry in
' edArtico_KeyDown checks the input through VerificaArticolo when the status is "P" and through
' ArticoloPrelevato otherwise, then fills the phase and size combos and hands the row to
' ProssimaRichiestaPrel or ProssimaRichiestaColl. Opening a document needs an empty MOVUBIC, and
' completing one needs a non-empty MOVUBIC and an explicit Yes; each handler sends exceptions to
' GestError.
#Region " Imports "

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLE__CLDP
Imports System.Data.SqlClient
Imports SytaVan.CLN__STR

#End Region

Partial Public Class FRMRMMOVI
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' A value of "0" clears the description. Otherwise ValCodiceDb looks the code up in TABMAGA
    ''' and writes its description into lbMagapar.Text. An unknown code is reset to "0", so later
    ''' NTSCInt reads of this field give 0.
    ''' </summary>
    Public Overridable Sub edMagapar_Validated( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
            Handles edMagapar.Validated
        Try
            If (edMagapar.Text = "0") Then
                lbMagapar.Text = ""
            Else
                If Not (oMenu.ValCodiceDb(edMagapar.Text, DittaCorrente, "TABMAGA", "N", _
                            lbMagapar.Text)) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128814131234661964, "Magazzino inesistente"))
                    edMagapar.Text = "0"
                    lbMagapar.Text = ""
                    Exit Sub
                End If

                ' A location is checked against the warehouse in edMagapar (see
                ' edUbicaz_Validated), so changing the warehouse discards the old location.
                edUbicaz.Text = ""

            End If
        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' An empty location is accepted without checks. A non-zero warehouse is required first because
    ''' TrascoUbicaz receives NTSCInt(edMagapar.Text).
    ''' </summary>
    Public Overridable Sub edUbicaz_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edUbicaz.Validated
        Try
            If (edUbicaz.Text = "") Then Exit Sub

            If (edMagapar.Text = "" Or edMagapar.Text = "0") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128814157430665000, "Impostare prima un magazzino diverso da 0"))
                Exit Sub
            End If

            ' The third argument is True only while strStatus is "C", so the same check runs
            ' differently during the "C" flow than during "P" or "N".
            If Not (oCleMovi.TrascoUbicaz(edUbicaz.Text, NTSCInt(edMagapar.Text), _
                                          IIf(strStatus = "C", True, False))) Then
                ' On a failed check, the label turns red, the field is emptied and focus returns
                ' so the next scan lands here. The red colour stays until a non-Enter key is
                ' pressed in edUbicaz_KeyDown.
                SuonoErrore()
                lbUbicaz.BackColor = Color.Red
                edUbicaz.Text = ""
                edUbicaz.Focus()
                Exit Sub
            End If

        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub edMagapar_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edMagapar.KeyDown
        Try
            ' Enter runs the validation at once instead of waiting for focus to leave the field.
            ' The EventArgs are passed as Nothing, and the handler does not read them.
            If e.KeyCode = Keys.Enter Then edMagapar_Validated(Me, Nothing)
        Catch ex As System.Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub edUbicaz_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edUbicaz.KeyDown
        Try
            ' Any key other than Enter clears the red error colour left by a failed location
            ' check.
            If e.KeyCode = Keys.Enter Then edUbicaz_Validated(Me, Nothing) Else lbUbicaz.BackColor = Color.Transparent
        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub edMagaDest_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles edMagaDest.KeyDown
        Try
            ' Enter runs the destination warehouse validation at once, in the same way as
            ' edMagapar_KeyDown.
            If e.KeyCode = Keys.Enter Then edMagaDest_Validated(Me, Nothing)
        Catch ex As System.Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdCancUbicaz_Click( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
            Handles cmdCancUbicaz.Click
        Try
            ' Only the location text is cleared and focus set back; lbUbicaz keeps its colour
            ' until the next key press.
            edUbicaz.Text = ""
            edUbicaz.Focus()
        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdAnnullaApri_Click( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
            Handles cmdAnnullaApri.Click
        Try
            ' Returns to the "iniz" panel without changing dsMovi.
            PannelloVisibile("iniz")
        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdConfermaApri_Click( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
            Handles cmdConfermaApri.Click
        ' Filled by ApriOperat with the list used to check that the selected document is still
        ' available.
        Dim dt As New DataTable
        Try

            If (grvApri.RowCount = 0) Then Exit Sub

            If Not (oCleMovi.ApriOperat(dt)) Then Exit Sub
            ' DataTable.Select needs single quotes doubled inside the filter literal, so a value
            ' AB'C becomes xx_opnome = 'AB''C'. If the selected row is missing from the fresh
            ' list, cmdApri_Click is called to refresh it.
            If (dt.Select("xx_opnome = '" & NTSCStr(grvApri.NTSGetCurrentDataRow.Item("xx_opnome")).Replace("'", "''") & "'").Length = 0) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128970635950000000, "Il documento è stato aperto da un altro operatore"))
                cmdApri_Click(Me, Nothing)
                Exit Sub
            End If


            ' A document can be loaded only into an empty MOVUBIC, so rows in progress are never
            ' mixed with a loaded document.
            If (dsMovi.Tables("MOVUBIC").Rows.Count <> 0) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128817723897812500, "Prima di aprire un documento è necessario completare o annullare quello corrente"))
                Exit Sub
            End If

            If Not (oCleMovi.ApriMovi(NTSCStr(grvApri.NTSGetCurrentDataRow.Item("xx_opnome")), dsMovi)) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128817723880781250, "Errore in fase di caricamento dei dati"))
                Exit Sub
            End If

            ' The loaded rows are marked unchanged. A later RejectChanges (see the catch in
            ' edArtico_KeyDown) then rolls back only to this loaded state instead of removing the
            ' loaded rows.
            dsMovi.AcceptChanges()
            ' The binding source is rebound before the grid, and the grid colours are applied
            ' after binding so they act on the new rows.
            dcMovi.DataSource = dsMovi.Tables("MOVUBIC")
            grMovi.DataSource = dcMovi
            ImpostaColoriGriglia()
            PannelloVisibile("prel")
        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    Public Overridable Sub cmdSuApri_Click( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
            Handles cmdSuApri.Click
        Try
            ' Moves the current row of grvApri; cmdConfermaApri_Click reads that row through
            ' NTSGetCurrentDataRow.
            grvApri.MovePrev()

        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdGiuApri_Click( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
            Handles cmdGiuApri.Click
        Try
            ' Same as cmdSuApri_Click but one row down.
            grvApri.MoveNext()
        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdTestata_Click( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
            Handles cmdTestata.Click
        Try
            ' edArtico_KeyDown tests only for "P", so article entry under "N" follows the same
            ' branch as "C".
            strStatus = "N"
            PannelloVisibile("iniz")

        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdPrelievo_Click( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
            Handles cmdPrelievo.Click

        Try

            ' Columns used only when placing rows are hidden while picking. They are shown again
            ' by cmdColloca_Click.
            mu_commecaa.Visible = False
            mu_ubicaza.Visible = False
            mu_magaz2.Visible = False
            xx_ubic.Visible = False
            xx_ubicst.Visible = False
            lbNoColloca.SendToBack()
            lbNoColloca.Visible = False

            ' "P" sends article entry through VerificaArticolo.
            strStatus = "P"

            PannelloVisibile("prel")

        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdColloca_Click( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
            Handles cmdColloca.Click

        Try
            ' The mu_commecaa column is shown only when ckCommecaa is checked. Otherwise it keeps
            ' its current visibility.
            If (ckCommecaa.Checked) Then mu_commecaa.Visible = True

            mu_ubicaza.Visible = True
            mu_magaz2.Visible = True
            xx_ubic.Visible = True
            xx_ubicst.Visible = True

            ' The status is set before the panel switch, so edUbicaz_Validated and
            ' edArtico_KeyDown already see "C".
            strStatus = "C"

            PannelloVisibile("coll")

            ' With ckCollvel checked, the focused-row handler runs at once, so the current row is
            ' handled without moving the grid focus.
            If (ckCollvel.Checked) Then grvMovi_NTSFocusedRowChanged(Me, Nothing)

        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdPiede_Click( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
            Handles cmdPiede.Click

        Try
            ' Same reset as cmdTestata_Click, but opens the "pied" panel.
            strStatus = "N"
            PannelloVisibile("pied")
        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub ckPrelColl_CheckedChanged( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
            Handles ckPrelColl.CheckedChanged
        Try
            ' ckPrelColl and ckCollvel cannot both be checked. Checking ckPrelColl unchecks and
            ' disables ckCollvel, and that change runs ckCollvel_CheckedChanged, which re-enables
            ' edUbic and cmdUbicaz.
            ckCollvel.Enabled = Not (ckPrelColl.Checked)
            If (ckPrelColl.Checked) Then ckCollvel.Checked = False
        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    Public Overridable Sub ckCollvel_CheckedChanged( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
            Handles ckCollvel.CheckedChanged
        Try
            ' Unchecking enables both location controls. Checking disables only cmdUbicaz and
            ' leaves edUbic as it was.
            If Not (ckCollvel.Checked) Then
                edUbic.Enabled = True
                cmdUbicaz.Enabled = True
            Else
                cmdUbicaz.Enabled = False
            End If
        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdCompleta_Click( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
            Handles cmdCompleta.Click
        Dim strNumero As String = ""
        Dim intN As Integer = 0
        Try

            ' An empty document has nothing to complete, so the handler exits without a prompt.
            If (dsMovi.Tables("MOVUBIC").Rows.Count = 0) Then Exit Sub

            ' The question defaults to No, so an accidental Enter does not complete the document.
            If (oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128820195900221438, "ATTENZIONE!" & vbCrLf & "Sei sicuro di voler completare questo documento?" & vbCrLf & _
                                                   "Non potrà più essere modificato tramite questo programma!")) = DialogResult.No) Then _
                Exit Sub

            ' Completa receives dsMovi and fills strNumero and intN by reference.
            If Not (oCleMovi.Completa(dsMovi, strNumero, intN)) Then Exit Sub

            ' The "/ strNumero" suffix is added only when strNumero is not blank. For example,
            ' intN 15 and strNumero "A" give "15 / A", and a blank strNumero gives "15".
            oApp.MsgBoxInfo(oApp.Tr(Me, 128822924750415759, "Documento n° |" & intN & _
             NTSCStr(IIf(strNumero.Trim <> "", " / " & strNumero, "")) & _
             "| generato correttamente"))

            ' The grid is rebound to MOVUBIC after Completa has worked on dsMovi, and then
            ' recoloured before the form goes back to "iniz".
            dcMovi.DataSource = dsMovi.Tables("MOVUBIC")
            grMovi.DataSource = dcMovi

            ImpostaColoriGriglia()

            MostraColonneEssenziali()

            PannelloVisibile("iniz")

        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub edBarcode_Click( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
            Handles edBarcode.Click
        Dim strString As String = ""
        Dim strCod As String = ""
        ' Despite its name, this holds the phase number typed by the user. It stays "0" for
        ' articles whose ar_gesfasi is not "S".
        Dim strMagaz As String = "0"
        Dim dt As New DataTable
        Dim strUm As String = ""
        Dim strRagsoc As String = ""

        Dim strMessaggio As String

        Try

            ' Each prompt that returns an empty string ends the procedure with the same
            ' "cancelled" message.
            strString = oApp.InputBoxNew(oApp.Tr(Me, 128806478243437500, "Inserire il barcode"), "")

            If (strString = "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128807153347967889, "Operazione annullata"))
                Exit Sub
            End If

            ' A barcode that already exists is refused. In that case ValCodiceDb has written the
            ' owning article into strCod, which the message shows.
            If (oMenu.ValCodiceDb(strString, DittaCorrente, "BARCODE", "S", strCod)) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128806492679531250, "Barcode già assegnato all'articolo '|" & CStrSQL(strCod) & "|'"))
                Exit Sub
            End If

            strCod = oApp.InputBoxNew(oApp.Tr(Me, 128807146454374139, "Inserire il codice articolo"), "")

            If (strCod = "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128807152855936639, "Operazione annullata"))
                Exit Sub
            End If

            strRagsoc = ""
            ' On success, dt holds the article row, and the later checks read it as dt.Rows(0).
            If Not (oMenu.ValCodiceDb(strCod, DittaCorrente, "ARTICO", "S", strRagsoc, dt)) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128806527761250000, "Codice articolo inesistente"))
                Exit Sub
            End If

            With dt.Rows(0)
                If (NTSCStr(.Item("ar_gesfasi")) = "S") Then
                    strMagaz = oApp.InputBoxNew(oApp.Tr(Me, 128807146525467889, "Indicare il numero della fase"), "0")
                    ' The phase is asked for only when ar_gesfasi is "S", and a non-numeric answer
                    ' stops the procedure.
                    If Not (IsNumeric(strMagaz)) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128806529419843750, "Numero non valido"))
                        Exit Sub
                    End If
                End If

                ' The prompt lists ar_unmis and then adds ar_unmis2 and ar_confez2 only when they
                ' are not blank. For example, "PZ", "" and "CF" give "PZ, CF". The default answer
                ' is ar_unmis.
                strUm = oApp.InputBoxNew(oApp.Tr(Me, 128807146376874139, _
                                                    "Specificare l'unità di misura (possibili scelte: |" & _
                                                    NTSCStr(.Item("ar_unmis")) & _
                                                    NTSCStr(IIf(NTSCStr(.Item("ar_unmis2")) <> "", ", " & NTSCStr(.Item("ar_unmis2")), "")) & _
                                                    NTSCStr(IIf(NTSCStr(.Item("ar_confez2")) <> "", ", " & NTSCStr(.Item("ar_confez2")), "")) & _
                                                    "|)"), _
                                                    NTSCStr(.Item("ar_unmis")))

                ' This test must stay before the next one, because an empty answer would otherwise
                ' match a blank ar_unmis2 or ar_confez2.
                If (strUm = "") Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128807152574842889, "Operazione annullata"))
                    Exit Sub
                End If

                If (strUm <> NTSCStr(.Item("ar_unmis")) And strUm <> NTSCStr(.Item("ar_unmis2")) And strUm <> NTSCStr(.Item("ar_confez2"))) Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128807152039217889, "L'unità di misura specificata non è associata all'articolo"))
                    Exit Sub
                End If

            End With

            ' The phase is passed as an integer, so articles without phases store 0.
            If Not (oCleMovi.MemorizzaBC(strString, strCod, strUm, NTSCInt(strMagaz))) Then Exit Sub

            oApp.MsgBoxInfo(oApp.Tr(Me, 128807181592186639, "Barcode salvato correttamente"))

        Catch ex As Exception
            strMessaggio = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    Public Overridable Sub edArtico_KeyDown( _
                    ByVal sender As System.Object, _
                    ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles edArtico.KeyDown
        Dim dtBarcode As New DataTable
        Dim dtUm As New DataTable
        Dim dtFasi As New DataTable
        Dim dtTaglie As New DataTable
        Dim bEsci As Boolean = False
        Dim intFase As Integer

        Try
            lbArtico.BackColor = Color.Transparent

            ' When IsBis is false, every key code, Enter included, is appended to strEAN128Barcode
            ' with a "§" separator before the Enter test. Both branches below clear the buffer
            ' after their check.
            If Not (IsBis) Then oCleMovi.strEAN128Barcode = oCleMovi.strEAN128Barcode & e.KeyCode.ToString & "§"

            If Not (e.KeyCode = Keys.Enter) Then Exit Sub

            If (strStatus = "P") Then 'PRELIEVO
                If (edArtico.Text.Trim = "") Then Exit Sub

                If Not (oCleMovi.VerificaArticolo(edArtico.Text, NTSCInt(edMagapar.Text), NTSCInt(edMagaDest.Text), _
                                                ckCommecaa.Checked, dtBarcode, dttDati, dtUm, dtFasi, dtTaglie, intFase, _
                                                bEsci)) Then
                    lbArtico.BackColor = Color.Red
                    SuonoErrore()
                    edArtico.Text = ""
                    oCleMovi.strEAN128Barcode = ""
                    Exit Sub
                Else
                    oCleMovi.strEAN128Barcode = ""
                    cbUm.DataSource = dtUm
                    cbUm.ValueMember = "cod"
                    cbUm.DisplayMember = "val"
                    cbUm.Enabled = True
                    ' If the last MOVUBIC row already has a unit, the combo is set to that unit
                    ' and locked.
                    If Not NTSCStr(dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_unmis")).Trim = "" Then
                        cbUm.SelectedValue = NTSCStr(dsMovi.Tables("MOVUBIC").Rows(dsMovi.Tables("MOVUBIC").Rows.Count - 1).Item("mu_unmis"))
                        cbUm.Enabled = False
                    End If

                    cbFase.DataSource = dtFasi
                    cbFase.ValueMember = "cod"
                    cbFase.DisplayMember = "val"
                    cbFase.SelectedValue = NTSCStr(intFase)
                    cbTagl.DataSource = dtTaglie
                    cbTagl.ValueMember = "cod"
                    cbTagl.DisplayMember = "val"

                    ' bEsci moves straight to the "ubic" request. A barcode match moves to the
                    ' next request with "". Any other result leaves the text in place with a red
                    ' label for correction.
                    If (bEsci) Then
                        edArtico.Text = ""
                        ProssimaRichiestaPrel("ubic", dttDati.Rows(0))
                    ElseIf (dtBarcode.Rows.Count <> 0) Then
                        edArtico.Text = ""
                        ProssimaRichiestaPrel("", dttDati.Rows(0))
                    Else
                        lbArtico.BackColor = Color.Red
                        Exit Sub
                    End If
                End If
            Else 'COLLOCAMENTO
                ' The fields are reset before ArticoloPrelevato fills them by reference. A value
                ' of -1 left in lIDMovUB selects the branch that first fills the phase and size
                ' combos.
                lIDMovUB = -1
                strArtico = ""

                If (edArtico.Text.Trim = "") Then Exit Sub

                If Not (oCleMovi.ArticoloPrelevato(edArtico.Text, NTSCInt(edMagaDest.Text), _
                                                  strArtico, lIDMovUB, dttDati, dtFasi, dtTaglie, intFase, _
                                                  strTaglia)) Then
                    lbArtico.BackColor = Color.Red
                    edArtico.Text = ""
                    SuonoErrore()
                    oCleMovi.strEAN128Barcode = ""
                    Exit Sub
                End If

                oCleMovi.strEAN128Barcode = ""
                ' When a movement row is identified, the next request is "ubic" directly.
                ' Otherwise the combos are refreshed and the next request is "".
                If (lIDMovUB <> -1) Then
                    ProssimaRichiestaColl("ubic", dttDati.Rows(0))
                Else
                    cbFase.DataSource = dtFasi
                    cbFase.ValueMember = "cod"
                    cbFase.DisplayMember = "val"
                    cbFase.SelectedValue = NTSCStr(intFase)
                    cbTagl.DataSource = dtTaglie
                    cbTagl.ValueMember = "cod"
                    cbTagl.DisplayMember = "val"
                    ProssimaRichiestaColl("", dttDati.Rows(0))
                End If

                edArtico.Text = ""
            End If

            ' This runs after either branch, and only after a successful article check, because
            ' each failure path exits earlier.
            MostraColonneEssenziali()

        Catch ex As System.Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
            ' Any dataset change made before the exception is undone back to the last
            ' AcceptChanges.
            dsMovi.RejectChanges()
        End Try
    End Sub
    Public Overridable Sub edArtico_Validated( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) _
            Handles edArtico.Validated
        Try
            ' When IsBis is true, leaving the field acts as Enter. In that mode edArtico_KeyDown
            ' does not build the strEAN128Barcode buffer.
            If IsBis() Then edArtico_KeyDown(edArtico, New KeyEventArgs(Keys.Enter))
        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


End Class
