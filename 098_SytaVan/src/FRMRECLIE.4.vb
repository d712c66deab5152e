' Customer master-data screen logic: opening an account, saving it, editing its other delivery
' addresses and launching related programs. Apri finds the account through the new-account dialog,
' the retail lookup or the call parameters, loads it into dsClie through oCleClie, binds the
' controls and applies defaults. Salva checks the record, asks for confirmation and passes the
' save to oCleClie.Salva. Shared state is held in dsClie, oCleClie, oCallParams, lTessera and
' bNoModifica. Apri calls Salva first when a record is shown, and it ends by calling cmdDestDiv
' when the caller asked for a new destination.
Imports DevExpress.XtraEditors
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLN__SQL
Imports SytaVan.CLE__BASE
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__MENU
Imports SytaVan.CLERECORE
Imports SytaVan.CLE__EVNT
Partial Public Class FRMRECLIE
    Inherits FRM__CHIL

    'Oggetti

    Public Overridable Sub cmdDestDiv()

        ' tmpDs holds only the destinations the dialog may edit, and it starts from a clone of the
        ' DESTDIV schema.
        Dim tmpDs As New DataSet
        Dim oFrmSedeAz As FRM__DESG = Nothing
        Dim i As Integer = 0

        Try

            Me.Cursor = Cursors.WaitCursor

            tmpDs.Tables.Add(dsClie.Tables("DESTDIV").Clone)

            ' Rows whose dd_coddest equals one of the four codes kept on oCleClie (lDestdomf,
            ' lDestsedel, lDestresan, lDestcorr) stay in dsClie. Every other row is copied to
            ' tmpDs and deleted from dsClie. For example, if lDestdomf is 1 and the rows have
            ' codes 1, 2 and 3, then rows 2 and 3 move.
            For i = 0 To dsClie.Tables("DESTDIV").Rows.Count - 1
                If (NTSCInt(dsClie.Tables("DESTDIV").Rows(i).Item("dd_coddest")) <> oCleClie.lDestdomf) And (NTSCInt(dsClie.Tables("DESTDIV").Rows(i).Item("dd_coddest")) <> oCleClie.lDestsedel) And (NTSCInt(dsClie.Tables("DESTDIV").Rows(i).Item("dd_coddest")) <> oCleClie.lDestresan) And (NTSCInt(dsClie.Tables("DESTDIV").Rows(i).Item("dd_coddest")) <> oCleClie.lDestcorr) Then
                    tmpDs.Tables("DESTDIV").ImportRow(dsClie.Tables("DESTDIV").Rows(i))
                    dsClie.Tables("DESTDIV").Rows(i).Delete()
                End If
            Next

            ' AcceptChanges removes the deleted rows, so while the dialog is open dsClie holds
            ' only the four reserved destinations and no pending deletion is left.
            dsClie.Tables("DESTDIV").AcceptChanges()

            oFrmSedeAz = NTSNewFormModal("FRM__DESG")

            Dim oParams As New CLE__CLDP

            ' Apertura con valori preimpostati
            If Not oCallParams Is Nothing AndAlso oCallParams.strPar1 = "NUOVA_DESTINAZIONE" Then
                ' A caller's request for a new destination becomes bPar1 for the dialog. strPar1
                ' is cleared so the request is used only once.
                oParams.bPar1 = True

                oCallParams.strPar1 = ""
            End If
            oParams.strPar1 = "Altri indirizzi"

            oFrmSedeAz.Init(oMenu, oParams, DittaCorrente, Nothing)

            ' The dialog edits tmpDs, not dsClie, so its changes reach the customer only through
            ' the merge loop below.
            oFrmSedeAz.InitEntity(oCleClie, tmpDs, 0)

            ' A non-zero an_codanag on the current row disables the delete button of the dialog.
            If NTSCInt(dsClie.Tables("ANAGRA").Rows(oCleClie.nCurRow).Item("an_codanag")) <> 0 Then
                oFrmSedeAz.tlbCancella.Enabled = False
            End If

            oFrmSedeAz.ShowDialog()

            ' Rows the dialog did not delete and whose dd_coddest is greater than zero are copied
            ' back. Rows with code 0 or less are dropped.
            For i = 0 To tmpDs.Tables("DESTDIV").Rows.Count - 1
                If tmpDs.Tables("DESTDIV").Rows(i).RowState <> DataRowState.Deleted Then
                    If NTSCInt(tmpDs.Tables("DESTDIV").Rows(i).Item("dd_coddest")) > 0 Then
                        dsClie.Tables("DESTDIV").ImportRow(tmpDs.Tables("DESTDIV").Rows(i))
                    End If
                End If
            Next
            tmpDs.Tables.Clear()

            ' After AcceptChanges the merged rows are Unchanged, so the change is recorded through
            ' bHasChanges, SetModified on the ANAGRA row and bRiscriviDestdiv.
            dsClie.Tables("DESTDIV").AcceptChanges()

            oCleClie.bHasChanges = True

            ' DataRow.SetModified is only valid on an Unchanged row, which is why the state is
            ' checked first.
            If dsClie.Tables("ANAGRA").Rows(oCleClie.nCurRow).RowState = DataRowState.Unchanged Then
                dsClie.Tables("ANAGRA").Rows(oCleClie.nCurRow).SetModified()
            End If

            oCleClie.bRiscriviDestdiv = True

        Catch ex As Exception

            Dim strError As String
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

            ' Disposing in Finally releases the modal form even after an error.
            If Not oFrmSedeAz Is Nothing Then
                oFrmSedeAz.Dispose()
            End If

        End Try

    End Sub

    Public Overridable Sub cmdCalcolaCodFisc()
        Try

            ' Committing the control being edited first makes sure the fields read below hold
            ' their latest values. The tax code is built from surname, name, sex, birth date,
            ' birth town code and description, province and state.
            Me.ValidaLastControl()

            edAn_codfis.NTSTextDB = oMenu.CalcolaCodFiscEx(edAn_cognome.Text, edAn_nome.Text, cbAn_sesso.SelectedValue, edAn_datnasc.Text, edAn_codcomn.Text, lbXx_codcomn.Text, edAn_pronasc.Text, edAn_stanasc.Text)

        Catch ex As Exception

            Dim strError As String
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub cmdSchedaCliente()

        Dim oParams As New CLE__CLDP
        Dim strError As String

        Try
            ' The account number from edAn_conto is passed in dPar1 to the FRMRESCCL child
            ' program.
            oParams.dPar1 = NTSCInt(edAn_conto.Text)

            oMenu.RunChild("SytaVan", "FRMRESCCL", "", DittaCorrente, "", "BNRESCCL", oParams, "", True, True)

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when RunChild finishes without an exception. Otherwise GestError reports
    ''' the error and the result stays False.
    ''' </summary>
    Public Overridable Function AvviaProgrammaPunti(ByVal strProgramma As String) As Boolean
        Dim oParams As New CLE__CLDP
        Dim strError As String

        Try
            ' A card number kept from the lookup in Apri takes precedence over an_conto of the
            ' first ANAGRA row.
            If Me.lTessera <> 0 Then
                oParams.dPar1 = Me.lTessera
            Else
                oParams.dPar1 = NTSCInt(dsClie.Tables("ANAGRA").Rows(0).Item("an_conto"))
            End If

            ' The form name is the program name with its first two characters replaced by "FRM",
            ' so "BNRESCCL" gives "FRMRESCCL". A name shorter than two characters raises an
            ' exception that is handled below.
            oMenu.RunChild("SytaVan", "FRM" + strProgramma.Substring(2), "", DittaCorrente, "", strProgramma, oParams, "", True, True)

            AvviaProgrammaPunti = True

        Catch ex As Exception
            strError = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    ''' <summary>
    ''' Returns True only after the account has been loaded and bound. Any early return or exception
    ''' leaves it False.
    ''' </summary>
    Public Overridable Function Apri(ByVal bNew As Boolean) As Boolean

        'Gestione apertura movimento in base alla modalit di ingresso

        Dim strError As String, nNumMastro As Integer
        Dim bPrivato As Boolean = False
        Dim strStato As Integer

        Dim strStatoCli As String = ""
        Dim oFrmInsNuovoConto As FRMRENUOV = Nothing
        Dim dtTmp As New DataTable

        Dim nConto As Integer, lIdX As Integer

        Try
            ' While edAn_descr1 is visible, the current record goes through Salva first. A refusal
            ' or a failure stops the opening.
            If edAn_descr1.Visible Then
                If Salva() = False Then
                    Return False
                End If
            End If

            ' Call parameters force document type "C". A strParam starting with "NUOV;" means
            ' account 0. Otherwise the account is read from character 6 onward, or from character
            ' 8 when that gives 0.
            If Not oCallParams Is Nothing Then
                GctlTipoDoc = "C"
                oCleClie.strTipoConto = "C"
                GctlSetRoules()

                If Strings.Left(oCallParams.strParam, 5) = "NUOV;" Then
                    nConto = 0
                Else
                    nConto = NTSCInt(Mid$(oCallParams.strParam, 6))
                    If nConto = 0 Then nConto = NTSCInt(Mid$(oCallParams.strParam, 8))
                    ' Unless a new customer is requested, skips the picker and the reset of bNuovoContoProposto.
                    If Not bNew Then GoTo linefrmproposto
                End If

            End If

            oCleClie.bNuovoContoProposto = False

            If bNew Then

                strStatoCli = ""
                nConto = 0

                ' The new-account dialog shares oCleClie with this form. Closing it without bOk
                ' aborts the opening.
                oFrmInsNuovoConto = NTSNewFormModal("FRMRENUOV")
                oFrmInsNuovoConto.Init(oMenu, Nothing, DittaCorrente, Nothing)

                oFrmInsNuovoConto.oCleClie = oCleClie

                oFrmInsNuovoConto.ShowDialog()
                If oFrmInsNuovoConto.bOk = False Then
                    Return False
                End If
                lTessera = 0
                oCleClie.bNuovoContoProposto = oFrmInsNuovoConto.bNewCodProposto

                ' The account number combines master and progressive number. If lContoProgrMoltip
                ' were 10000, master 12 and progressive 35 would give 120035.
                nConto = NTSCInt(oFrmInsNuovoConto.edMastro.Text) * oCleClie.lContoProgrMoltip + NTSCInt(oFrmInsNuovoConto.edProgr.Text)

                bPrivato = oFrmInsNuovoConto.opAn_privatoS.Checked

            Else

                Dim oParamPatb As New CLE__PATB

                Dim dtTmp1 As New DataTable

                ' strIn is preset to "0", so leaving the zoom without a choice leaves 0, which is
                ' tested below.
                NTSZOOM.strIn = "0"

                ' aggiunto controllo per passaggio parametro azienda per identificare quale
                ' valore caricare come default per la modalit proposta
                oParamPatb.bTipoProposto = False


                NTSZOOM.ZoomStrIn("ZOOMRETAILANAGRA", DittaCorrente, oParamPatb)

                If NTSCInt(NTSZOOM.strIn) = 0 Then

                    ' l'utente ha cliccato Esci

                    Return False
                End If
                ' The chosen value is first checked as a card. On a match, both the card code and
                ' its account come from dtTmp1. Otherwise the value itself is the account and no
                ' card is kept.
                If oCleClie.ValidaTessera(NTSZOOM.strIn, dtTmp1) Then

                    lTessera = NTSCInt(dtTmp1.Rows(0).Item("ret_codtes"))
                    nConto = NTSCInt(NTSCInt(dtTmp1.Rows(0).Item("ret_conto")))

                Else

                    nConto = NTSCInt(NTSZOOM.strIn)
                    lTessera = 0
                End If

                GctlTipoDoc = "C"
                GctlSetRoules()

                oCleClie.bNuovoContoProposto = True

                strStatoCli = ""

            End If

linefrmproposto:
            ' Bindings are cleared before oCleClie.Apri refills dsClie.
            NTSFormClearDataBinding(Me)

            Me.Cursor = Cursors.WaitCursor

            ' A failed load runs cmdRipristina_Click and aborts the opening.
            If oCleClie.Apri(DittaCorrente, bNew, nConto, strStatoCli, dsClie) = False Then
                cmdRipristina_Click(Me, Nothing)
                Return False
            End If

            If bNew Then
                ' When bNew is set, the code always passes through the new-account dialog, so
                ' oFrmInsNuovoConto is set here. NuovoAnagra fills the first ANAGRA row using the
                ' master number chosen in that dialog.
                If oCleClie.NuovoAnagra(nConto, NTSCInt(oFrmInsNuovoConto.edMastro.Text), 0, 0, oFrmInsNuovoConto.lbMastro.Text, dsClie.Tables("ANAGRA").Rows(0)) = False Then
                    cmdRipristina_Click(Me, Nothing)
                    Return False
                End If

                ' an_privato is stored as "S" or "N".
                dsClie.Tables("ANAGRA").Rows(0).Item("an_privato") = IIf(bPrivato, "S", "N")
            Else

                ' Edit permission for an existing account is read from ClieModAnagra for private
                ' customers and from ClieModAziende otherwise. bNoModifica is the negated val, and
                ' when set it disables the save button and makes Salva refuse.
                If NTSCStr(dsClie.Tables("ANAGRA").Rows(0).Item("an_privato")) = "S" Then
                    If oCleClie.LeggiPers("ClieModAnagra", dtTmp) Then
                        bNoModifica = Not CBool(dtTmp.Rows(0).Item("val"))
                    End If
                Else
                    If oCleClie.LeggiPers("ClieModAziende", dtTmp) Then
                        bNoModifica = Not CBool(dtTmp.Rows(0).Item("val"))
                    End If
                End If

                If bNoModifica Then
                    cmdSalva.Enabled = False
                End If

            End If

            dcClie.DataSource = dsClie.Tables("ANAGRA")

            ' AcceptChanges makes the loaded row start Unchanged. A new record is instead flagged
            ' through bHasChanges below.
            dsClie.AcceptChanges()
            dcClie.ResetBindings(False)
            dcClie.MoveFirst()

            Bindcontrols()

            ' State 1 marks a new record and state 2 an existing one. Salva also switches to 2
            ' after a save.
            If bNew Then
                SetStato(1)
            Else
                SetStato(2)
            End If

            Me.CaricaColonneUnbound(CType(dcClie.Current, DataRowView).Row)

            If bNew Then
                oCleClie.bHasChanges = True
                ' After the generic defaults, the default payment code comes from
                ' RetailDefPagaClie for private customers and from RetailDefPagaAzi otherwise.
                GctlApplicaDefaultValue(False)

                If bPrivato Then
                    If oCleClie.LeggiPers("RetailDefPagaClie", dtTmp) Then
                        edAn_codpag.NTSTextDB = NTSCStr(dtTmp.Rows(0).Item("val"))
                    End If
                Else
                    If oCleClie.LeggiPers("RetailDefPagaAzi", dtTmp) Then
                        edAn_codpag.NTSTextDB = NTSCStr(dtTmp.Rows(0).Item("val"))
                    End If
                End If

                ' A DataTable passed in ctlPar1 prefills the new customer from its first row.
                ' bCambiaClieGPV makes Salva return the saved account in oParamsReturn.dPar5.
                If Not oCallParams Is Nothing AndAlso Not oCallParams.ctlPar1 Is Nothing Then
                    oCleClie.bCambiaClieGPV = True

                    dtTmp = oCallParams.ctlPar1
                    'Ragione sociale
                    If opAn_privatoS.Checked Then
                        If Not NTSCStr(dtTmp.Rows(0).Item("et_andescr1")).Trim = "" Then
                            edAn_cognome.NTSTextDB = NTSCStr(dtTmp.Rows(0).Item("et_andescr1"))
                        End If
                        If Not NTSCStr(dtTmp.Rows(0).Item("et_andescr2")).Trim = "" Then
                            edAn_nome.NTSTextDB = NTSCStr(dtTmp.Rows(0).Item("et_andescr2"))
                        End If
                    Else
                        If Not NTSCStr(dtTmp.Rows(0).Item("et_andescr1")).Trim = "" Then
                            edAn_descr1.NTSTextDB = NTSCStr(dtTmp.Rows(0).Item("et_andescr1"))
                        End If
                        If Not NTSCStr(dtTmp.Rows(0).Item("et_andescr2")).Trim = "" Then
                            edAn_descr2.NTSTextDB = NTSCStr(dtTmp.Rows(0).Item("et_andescr2"))
                        End If
                    End If
                    If Not NTSCStr(dtTmp.Rows(0).Item("et_ancitta")).Trim = "" Then
                        edAn_citta.NTSTextDB = NTSCStr(dtTmp.Rows(0).Item("et_ancitta"))
                    End If
                    If Not NTSCStr(dtTmp.Rows(0).Item("et_ancap")).Trim = "" Then
                        edAn_cap.NTSTextDB = NTSCStr(dtTmp.Rows(0).Item("et_ancap"))
                    End If
                    If Not NTSCStr(dtTmp.Rows(0).Item("et_anprov")).Trim = "" Then
                        edAn_prov.NTSTextDB = NTSCStr(dtTmp.Rows(0).Item("et_anprov"))
                    End If
                    If Not NTSCStr(dtTmp.Rows(0).Item("et_anindir")).Trim = "" Then
                        edAn_indir.NTSTextDB = NTSCStr(dtTmp.Rows(0).Item("et_anindir"))
                    End If
                    ' A numeric et_ancodfis goes to the VAT field, cut to its first 11 characters,
                    ' so a 13-digit value keeps its first 11. A non-numeric value goes to the tax
                    ' code field.
                    If IsNumeric(NTSCStr(dtTmp.Rows(0).Item("et_ancodfis"))) Then
                        If NTSCStr(dtTmp.Rows(0).Item("et_ancodfis")).Length > 11 Then
                            edAn_pariva.NTSTextDB = NTSCStr(dtTmp.Rows(0).Item("et_ancodfis")).Substring(0, 11)
                        Else
                            edAn_pariva.NTSTextDB = NTSCStr(dtTmp.Rows(0).Item("et_ancodfis"))
                        End If
                    Else
                        edAn_codfis.NTSTextDB = NTSCStr(dtTmp.Rows(0).Item("et_ancodfis"))
                    End If


                End If
            End If

            ' The CliePagaEnab setting controls whether the payment code can be edited, for both
            ' new and existing accounts.
            If oCleClie.LeggiPers("CliePagaEnab", dtTmp) Then
                edAn_codpag.Enabled = CBool(dtTmp.Rows(0).Item("val"))
            End If

            edAn_descr1.Focus()

            'apre form destinazioni
            If Not oCallParams Is Nothing AndAlso oCallParams.strPar1 = "NUOVA_DESTINAZIONE" Then
                cmdDestDiv()
            End If

            Apri = True

        Catch Ex As Exception

            strError = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

            If Not oFrmInsNuovoConto Is Nothing Then
                oFrmInsNuovoConto.Dispose()
            End If
            oFrmInsNuovoConto = Nothing

            ' Resetting the cursor in Finally covers every return path.
            Me.Cursor = Cursors.Default

        End Try

    End Function

    ''' <summary>
    ''' Returns True when nothing changed or the save succeeded. It returns False on failed
    ''' validation, missing permission, a No answer, a failed oCleClie.Salva or an exception.
    ''' </summary>
    Public Overridable Function Salva() As Boolean

        Dim strError As String
        Try
            ValidaLastControl()

            If oCleClie.RecordIsChanged Then

                ' Validation runs before the permission check, so a user without permission can
                ' still be stopped by a validation error first.
                If Not GctlControllaOutNotEqual() Then
                    Return False
                End If

                If bNoModifica Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129633973250779184, "Non si dispongono delle autorizzazioni necessarie per modificare l'anagrafica del cliente."))
                    Return False
                End If

                Dim MyRis As System.Windows.Forms.DialogResult
                MyRis = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128271029890350656, "Confermi il salvataggio?"))

                If MyRis = vbNo Then
                    Return False
                ElseIf MyRis = vbYes Then

                    Me.Cursor = Cursors.WaitCursor

                    If oCleClie.Salva = False Then
                        Return False
                    End If

                    'gestione frm zoom
                    If oCleClie.bCambiaClieGPV Then
                        ' The saved account number is returned to the caller that requested the
                        ' customer change, and the flag is cleared so it is returned only once.
                        oParamsReturn.dPar5 = NTSCInt(edAn_conto.Text)
                        oCleClie.bCambiaClieGPV = False
                    End If

                    ' After a successful save the record is no longer new and the form switches to
                    ' the existing-record state.
                    oCleClie.bNew = False
                    SetStato(2)

                End If
            End If

            Return True
        Catch Ex As Exception

            strError = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

End Class
