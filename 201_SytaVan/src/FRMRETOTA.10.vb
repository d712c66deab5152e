' Binds the form's controls to columns of the TESTA data source and, when the return tab is
' enabled, to the REPRATRESI data source. It also handles the on-screen keypad, the document-type
' and refund-type radio buttons, and the keyboard panel toggle. The keypad buttons pass keystroke
' strings such as "1", "," or "{BACKSPACE}" to SendKey, which hands them to NTSSendKeys.SendWait.
' The document-type radios set which header fields are visible and then call the refresh routines.
' The refund radios pick a document type, which re-enters the document-type handler. Every routine
' traps its own exceptions and reports them through GestError instead of propagating them.
Imports SytaVan.CLN__STD

Partial Public Class FRMRETOTA
    Inherits FRM__CHIL

#Region " Ancillary Code "

    ''' <summary>
    ''' Rebuilds all data bindings in three steps: clear the existing ones, set each control's
    ''' NTSDbField, then call NTSFormAddDataBinding once for dcTesta and, only when tpReso is
    ''' enabled, once for dcPratReso. Because of the clear at the start, calling it again starts
    ''' from scratch instead of stacking bindings.
    ''' </summary>
    Public Overridable Sub Bindcontrols()

        Try

            ' Clearing first means a second call does not leave controls bound twice or bound to a
            ' stale source.
            NTSFormClearDataBinding(Me)

            ' Codes come in pairs: the edit box takes the et_ column and the matching label takes
            ' the xx_ column of the same name, e.g. edEt_codcli with et_codcli and lbXx_codcli
            ' with xx_codcli.
            lbXx_tipobf.NTSDbField = "TESTA.xx_tipobf"

            '------------- Legami campi testata
            edSerieDoc.NTSDbField = "TESTA.et_serie"
            edEt_tipobf.NTSDbField = "TESTA.et_tipobf"
            edEt_scopag.NTSDbField = "TESTA.et_scopag"
            edEt_pagato.NTSDbField = "TESTA.et_pagato"
            edEt_abbuono.NTSDbField = "TESTA.et_abbuono"
            edXx_dapagare.NTSDbField = "TESTA.xx_dapagare"
            edEt_pagato2.NTSDbField = "TESTA.et_pagato2"
            edEt_pagato2v.NTSDbField = "TESTA.et_pagato2v"
            ' All nine document-type radio buttons point at the same et_tipork column, so together
            ' they edit a single header value.
            opDDT.NTSText.NTSDbField = "TESTA.et_tipork"
            opCorrispettivo.NTSText.NTSDbField = "TESTA.et_tipork"
            opFattRicFis.NTSText.NTSDbField = "TESTA.et_tipork"
            opNotaAcc.NTSText.NTSDbField = "TESTA.et_tipork"
            opPreventivo.NTSText.NTSDbField = "TESTA.et_tipork"
            opImpClie.NTSText.NTSDbField = "TESTA.et_tipork"
            opBollaMov.NTSText.NTSDbField = "TESTA.et_tipork"
            opFattura.NTSText.NTSDbField = "TESTA.et_tipork"
            opRicFisc.NTSText.NTSDbField = "TESTA.et_tipork"
            ' Check boxes, like the radio buttons, bind through their NTSText sub-control rather
            ' than the control itself.
            ckEt_flboll.NTSText.NTSDbField = "TESTA.et_flboll"
            ckEt_flspinc.NTSText.NTSDbField = "TESTA.et_flspinc"
            ckEt_scorpo.NTSText.NTSDbField = "TESTA.et_scorpo"
            lbXx_codstag.NTSDbField = "TESTA.xx_codstag"
            edEt_annotco.NTSDbField = "TESTA.et_annotco"
            edEt_codstag.NTSDbField = "TESTA.et_codstag"
            edEt_orpromo.NTSDbField = "TESTA.et_orpromo"
            edEt_datpromo.NTSDbField = "TESTA.et_datpromo"
            edEt_datcom.NTSDbField = "TESTA.et_datcom"
            lbXx_codagen.NTSDbField = "TESTA.xx_codagen"
            lbXx_magaz.NTSDbField = "TESTA.xx_magaz"
            lbXx_contfatt.NTSDbField = "TESTA.xx_contfatt"
            lbXx_controp.NTSDbField = "TESTA.xx_controp"
            lbXx_causale.NTSDbField = "TESTA.xx_causale"
            lbXx_magaz2.NTSDbField = "TESTA.xx_magaz2"
            lbXx_codese.NTSDbField = "TESTA.xx_codese"
            edEt_riferim.NTSDbField = "TESTA.et_riferim"
            edEt_magaz2.NTSDbField = "TESTA.et_magaz2"
            edEt_listino.NTSDbField = "TESTA.et_listino"
            edEt_magaz.NTSDbField = "TESTA.et_magaz"
            edEt_contfatt.NTSDbField = "TESTA.et_contfatt"
            edEt_causale.NTSDbField = "TESTA.et_causale"
            edEt_controp.NTSDbField = "TESTA.et_controp"
            edEt_codese.NTSDbField = "TESTA.et_codese"
            edEt_codagen.NTSDbField = "TESTA.et_codagen"
            lbXx_porto.NTSDbField = "TESTA.xx_porto"
            edEt_porto.NTSDbField = "TESTA.et_porto"
            lbXx_vettor.NTSDbField = "TESTA.xx_vettor"
            edEt_vettor.NTSDbField = "TESTA.et_vettor"
            edEt_datcons.NTSDbField = "TESTA.et_datcons"
            lbXx_codbanc.NTSDbField = "TESTA.xx_codbanc"
            edEt_codbanc.NTSDbField = "TESTA.et_codbanc"
            edEt_banc2.NTSDbField = "TESTA.et_banc2"
            edEt_banc1.NTSDbField = "TESTA.et_banc1"
            edEt_cab.NTSDbField = "TESTA.et_cab"
            edEt_abi.NTSDbField = "TESTA.et_abi"
            edEt_speacc.NTSDbField = "TESTA.et_speacc"
            edEt_speimb.NTSDbField = "TESTA.et_speimb"
            edEt_speinc.NTSDbField = "TESTA.et_speinc"
            edEt_bolli.NTSDbField = "TESTA.et_bolli"
            edxx_totimpon.NTSDbField = "TESTA.xx_totimpon"
            edXx_totiva.NTSDbField = "TESTA.xx_totiva"
            edEt_note.NTSDbField = "TESTA.et_note"
            edEt_scont2.NTSDbField = "TESTA.et_scont2"
            edXx_totspese.NTSDbField = "TESTA.xx_totspese"
            edEt_scont1.NTSDbField = "TESTA.et_scont1"
            lbXx_codcli.NTSDbField = "TESTA.xx_codcli"
            edEt_codcli.NTSDbField = "TESTA.et_codcli"

            lbXx_coddivi.NTSDbField = "TESTA.xx_coddivi"
            edEt_coddivi.NTSDbField = "TESTA.et_coddivi"
            edEt_subcommeca.NTSDbField = "TESTA.et_subcommeca"
            lbXx_commeca.NTSDbField = "TESTA.xx_commeca"
            lbXx_codcena.NTSDbField = "TESTA.xx_codcena"
            edEt_codcena.NTSDbField = "TESTA.et_codcena"

            edEt_commeca.NTSDbField = "TESTA.et_commeca"
            edEt_codaspe.NTSDbField = "testa.et_codaspe"
            edEt_aspetto.NTSDbField = "TESTA.et_aspetto"
            cbEt_acuradi.NTSDbField = "TESTA.et_acuradi"

            edEt_codrsta.NTSDbField = "TESTA.et_codrsta"
            edEt_codport.NTSDbField = "TESTA.et_codport"
            edEt_codntra.NTSDbField = "TESTA.et_codntra"
            lbXx_codrsta.NTSDbField = "TESTA.xx_codrsta"
            lbXx_codport.NTSDbField = "TESTA.xx_codport"
            lbXx_codntra.NTSDbField = "TESTA.xx_codntra"
            ckXx_przbol.NTSText.NTSDbField = "TESTA.xx_przbol"

            edEt_totcoll.NTSDbField = "TESTA.et_totcoll"
            lbXx_totquant.NTSDbField = "TESTA.xx_totquant"
            edEt_pesonetto.NTSDbField = "TESTA.et_pesonetto"
            edEt_peso.NTSDbField = "TESTA.et_peso"

            lbXx_scostp.NTSDbField = "TESTA.xx_scostp"

            ' These three field assignments depend on oCleGsre.strTipo. Start date and start time
            ' are bound for every type except "O", et_soloasa for every type except "D", and
            ' et_flevas only for "O". Controls skipped here keep no TESTA column. They are set
            ' before the dcTesta binding call, like the unconditional fields above.
            If Not oCleGsre.strTipo = "O" Then
                edEt_dtiniz.NTSDbField = "TESTA.et_dtiniz"
                edEt_oriniz.NTSDbField = "TESTA.et_oriniz"
            End If

            If Not oCleGsre.strTipo = "D" Then
                ckEt_soloasa.NTSText.NTSDbField = "TESTA.et_soloasa"
            End If


            If oCleGsre.strTipo = "O" Then
                ckEt_flevas.NTSText.NTSDbField = "TESTA.et_flevas"
            End If

            ' Binds every control whose NTSDbField names a TESTA column to dcTesta, so all TESTA
            ' field names must be set above this call.
            NTSFormAddDataBinding(dcTesta, Me)

            '------------- Legami campi buono reso
            If tpReso.Enabled Then
                ' Return-practice fields are bound only while the return tab is enabled; otherwise
                ' dcPratReso is never attached to the form.
                edPr_imposta.NTSDbField = "REPRATRESI.pr_imposta"
                edPr_imponibile.NTSDbField = "REPRATRESI.pr_imponibile"
                edPr_totpratica.NTSDbField = "REPRATRESI.pr_totpratica"
                edPr_progr.NTSDbField = "REPRATRESI.pr_progr"
                edPr_datpratica.NTSDbField = "REPRATRESI.pr_datpratica"
                edPr_fax.NTSDbField = "REPRATRESI.pr_fax"
                edPr_email.NTSDbField = "REPRATRESI.pr_email"
                edPr_telef.NTSDbField = "REPRATRESI.pr_telef"
                edPr_prov.NTSDbField = "REPRATRESI.pr_prov"
                edPr_cap.NTSDbField = "REPRATRESI.pr_cap"
                edPr_codfis.NTSDbField = "REPRATRESI.pr_codfis"
                edPr_cognome.NTSDbField = "REPRATRESI.pr_cognome"
                edPr_nome.NTSDbField = "REPRATRESI.pr_nome"
                edPr_citta.NTSDbField = "REPRATRESI.pr_citta"
                edPr_ragsoc.NTSDbField = "REPRATRESI.pr_ragsoc"
                edPr_indir.NTSDbField = "REPRATRESI.pr_indir"
                edPr_pariva.NTSDbField = "REPRATRESI.pr_pariva"
                ' The three refund-type radios share pr_tiporeso, the same pattern the
                ' document-type radios use with et_tipork.
                opContanti.NTSText.NTSDbField = "REPRATRESI.pr_tiporeso"
                opBuono.NTSText.NTSDbField = "REPRATRESI.pr_tiporeso"
                opTessera.NTSText.NTSDbField = "REPRATRESI.pr_tiporeso"
                lbXx_barcodebuono.NTSDbField = "REPRATRESI.xx_barcodebuono"

                NTSFormAddDataBinding(dcPratReso, Me)
            End If

        Catch ex As Exception

            ' The exception is logged and shown through GestError; the returned text is not used,
            ' and the method ends with whatever bindings were made before the failure.
            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

#End Region

#Region " Controls Events "

    ''' <summary>
    ''' Each digit button sends its own character through SendKey, so the digit lands in whichever
    ''' control receives the simulated keystroke.
    ''' </summary>
    Public Overridable Sub cmd1_Click( _
                                        ByVal sender As Object, _
                                        ByVal e As System.EventArgs _
                                      ) Handles cmd1.Click

        Try

            SendKey("1")

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmd2_Click( _
                                        ByVal sender As Object, _
                                        ByVal e As System.EventArgs _
                                      ) Handles cmd2.Click

        Try

            SendKey("2")

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmd3_Click( _
                                        ByVal sender As Object, _
                                        ByVal e As System.EventArgs _
                                      ) Handles cmd3.Click

        Try

            SendKey("3")

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmd4_Click( _
                                        ByVal sender As Object, _
                                        ByVal e As System.EventArgs _
                                      ) Handles cmd4.Click

        Try

            SendKey("4")

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmd5_Click( _
                                        ByVal sender As Object, _
                                        ByVal e As System.EventArgs _
                                      ) Handles cmd5.Click

        Try

            SendKey("5")

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmd6_Click( _
                                        ByVal sender As Object, _
                                        ByVal e As System.EventArgs _
                                      ) Handles cmd6.Click

        Try

            SendKey("6")

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmd7_Click( _
                                        ByVal sender As Object, _
                                        ByVal e As System.EventArgs _
                                      ) Handles cmd7.Click

        Try

            SendKey("7")

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmd8_Click( _
                                        ByVal sender As Object, _
                                        ByVal e As System.EventArgs _
                                      ) Handles cmd8.Click

        Try

            SendKey("8")

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmd9_Click( _
                                        ByVal sender As Object, _
                                        ByVal e As System.EventArgs _
                                      ) Handles cmd9.Click

        Try

            SendKey("9")

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmdPunto_Click( _
                                            ByVal sender As Object, _
                                            ByVal e As System.EventArgs _
                                         ) Handles cmdPunto.Click

        Try

            ' The decimal-point button sends a comma, not a period, so numbers are typed with a
            ' comma separator.
            SendKey(",")

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmd0_Click( _
                                        ByVal sender As Object, _
                                        ByVal e As System.EventArgs _
                                     ) Handles cmd0.Click

        Try

            SendKey("0")

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmd00_Click( _
                                        ByVal sender As Object, _
                                        ByVal e As System.EventArgs _
                                      ) Handles cmd00.Click

        Try

            ' Two separate "0" keystrokes are sent, so typing 5 and then 00 gives 500.
            SendKey("0")
            SendKey("0")

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmdC_Click( _
                                        ByVal sender As Object, _
                                        ByVal e As System.EventArgs _
                                      ) Handles cmdC.Click

        Try

            ' The clear button sends one backspace, so it removes a single character rather than
            ' emptying the field.
            SendKey("{BACKSPACE}")

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Unlike the other keypad buttons, this one sends no key. It moves focus to the
    ''' rounding-allowance field (edEt_abbuono) so the next digits go there.
    ''' </summary>
    Public Overridable Sub cmdX_Click( _
                                        ByVal sender As Object, _
                                        ByVal e As System.EventArgs _
                                     ) Handles cmdMeno.Click

        Try

            edEt_abbuono.Focus()

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmdScn_Click( _
                                         ByVal sender As Object, _
                                         ByVal e As System.EventArgs _
                                       ) Handles cmdScn.Click

        Try

            ' Moves focus to the first discount field so keypad digits that follow are typed into
            ' it.
            edEt_scont1.Focus()

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmdOk_Click( _
                                         ByVal sender As Object, _
                                         ByVal e As System.EventArgs _
                                       ) Handles cmdOk.Click

        Try

            ' ENTER goes to the control that has focus at this moment, before any focus change
            ' below.
            SendKey("{ENTER}")
            If edEt_pagato.Focused Then
                edEt_pagato2.Focus()
            Else
                edEt_pagato.Focus()
            End If
            ' This last Focus call runs on both branches, so the handler always finishes with
            ' focus on edEt_pagato.
            edEt_pagato.Focus()

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Returns True once SendWait completes. If it throws, GestError reports the exception and the
    ''' function ends without a Return, so the Boolean default False comes back. The keypad handlers
    ''' ignore the result.
    ''' </summary>
    Public Overridable Function SendKey(ByVal strKey As String) As Boolean
        Try

            NTSSendKeys.SendWait(0, strKey)

            Return True

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Function

    ''' <summary>
    ''' Fires for both the button being unchecked and the one being checked. The colour is updated
    ''' for each, but the layout logic below runs only for the newly checked button.
    ''' </summary>
    Public Overridable Sub RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opNotaAcc.CheckedChanged, opImpClie.CheckedChanged, opPreventivo.CheckedChanged, opFattura.CheckedChanged, opDDT.CheckedChanged, opCorrispettivo.CheckedChanged, opBollaMov.CheckedChanged, opFattRicFis.CheckedChanged, opRicFisc.CheckedChanged
        Dim dtFatture As New DataTable
        Try

            CambiaColoreRadio(CType(sender, NTSRadioButton))
            ' Exiting for the unchecked button keeps the visibility logic and refresh calls from
            ' running twice per change.
            If Not CType(sender, NTSRadioButton).Checked Then Exit Sub

            ' The delivery-date field appears only for opImpClie.
            edEt_datcons.Visible = opImpClie.Checked
            lbEt_datcons.Visible = opImpClie.Checked

            ' Start date and start time are hidden when opImpClie or opPreventivo is selected and
            ' shown for every other type.
            lbEt_dtiniz.Visible = Not (opImpClie.Checked Or opPreventivo.Checked)
            edEt_dtiniz.Visible = Not (opImpClie.Checked Or opPreventivo.Checked)
            lbEt_oriniz.Visible = Not (opImpClie.Checked Or opPreventivo.Checked)
            edEt_oriniz.Visible = Not (opImpClie.Checked Or opPreventivo.Checked)

            lbGeneraAcconto.Visible = opImpClie.Checked
            edAccontoOrdine.Visible = opImpClie.Checked
            ckEt_soloasa.Visible = opImpClie.Checked Or opPreventivo.Checked
            ' et_flevas is visible only for type "O", the same case in which Bindcontrols binds
            ' it, and can be edited only when opPreventivo is also selected.
            ckEt_flevas.Visible = oCleGsre.strTipo = "O"
            ckEt_flevas.Enabled = oCleGsre.strTipo = "O" And opPreventivo.Checked



            '---*** aggiunto per scontrino di acconto ***
            ckAcconto.Visible = (opCorrispettivo.Checked Or opFattura.Checked Or opRicFisc.Checked Or opFattRicFis.Checked Or oCleGsre.bBlocchiAcconto) And (Not oCleGsre.lClienteGenerico = NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_conto")))
            ' A hidden check box is also cleared, so its value cannot carry over from an earlier
            ' document type.
            If Not ckAcconto.Visible Then ckAcconto.Checked = False

            ckXx_przbol.Visible = opDDT.Checked

            ' These refresh calls run after the visibility flags above are set, and only for the
            ' newly checked button.
            VerificaAttivazioneScontrino()

            AggCodPaga()

            AbilitaStampaNonFiscale()

            AbilitaFatturaFigurativa()

            ' Over-packaging is editable only for opFattura, opDDT or opImpClie.
            ckSovraccollo.Enabled = opFattura.Checked Or opDDT.Checked Or opImpClie.Checked

            AggiornaPulsanteGenera()


        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' While the return tab is enabled, the refund type decides the document type. Voucher selects
    ''' opBollaMov. Cash or card selects opCorrispettivo if that button is enabled, otherwise
    ''' opRicFisc. Setting Checked raises RadioButton_CheckedChanged for those buttons, which redoes
    ''' the header layout.
    ''' </summary>
    Public Overridable Sub RadioButtonReso_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opContanti.CheckedChanged, opBuono.CheckedChanged, opTessera.CheckedChanged
        Try

            ' This handler runs for both the button losing its check and the one gaining it, and
            ' the branch reads the current Checked states, not the sender. Both runs therefore
            ' pick the same document type.
            If tpReso.Enabled Then

                If opBuono.Checked Then
                    opBollaMov.Checked = True
                Else

                    If opCorrispettivo.Enabled Then

                        opCorrispettivo.Checked = True

                    Else

                        opRicFisc.Checked = True

                    End If

                End If

                If opContanti.Checked Then

                    ' The receipt-printed box is shown only for cash refunds, and only when
                    ' ckPrnScontrinoReso is visible, enabled and unchecked. Example: if the print
                    ' box is visible and enabled but checked, the expression inside Not is True
                    ' and the box is hidden.
                    ckScontrinoStampatoReso.Visible = Not (ckPrnScontrinoReso.Checked OrElse Not ckPrnScontrinoReso.Enabled OrElse Not ckPrnScontrinoReso.Visible)

                Else
                    ckScontrinoStampatoReso.Visible = False
                End If
            End If

            ' With a Nothing sender the colour update is skipped, but the scontrino check below
            ' still runs.
            If Not sender Is Nothing Then

                CambiaColoreRadio(CType(sender, NTSRadioButton))

            End If
            ' Runs after any document-type change above, so it sees the newly selected type.
            VerificaAttivazioneScontrino()

        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Re-applies the colour when focus leaves any of the twelve radios, covering the three refund
    ''' buttons too.
    ''' </summary>
    Public Overridable Sub NTSRadioButton_Leave( _
                                                  ByVal sender As Object, _
                                                  ByVal e As System.EventArgs _
                                                ) Handles opNotaAcc.Leave, opImpClie.Leave, opPreventivo.Leave, opFattura.Leave, opDDT.Leave, opCorrispettivo.Leave, opBollaMov.Leave, opFattRicFis.Leave, opRicFisc.Leave, opContanti.Leave, opBuono.Leave, opTessera.Leave

        Try

            CambiaColoreRadio(CType(sender, NTSRadioButton))

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' A checked radio gets a pale green background with a simple border. An unchecked one gets a
    ''' lemon background with a hot-flat border, so the selected option stands out.
    ''' </summary>
    Public Overridable Sub CambiaColoreRadio(ByVal opRadio As NTSRadioButton)

        Try

            If opRadio.Checked Then
                opRadio.BackColor = Color.PaleGreen
                opRadio.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
            Else
                opRadio.BackColor = Color.LemonChiffon
                opRadio.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
            End If

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub ckPrnDoc_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckPrnDoc.CheckedChanged
        Try


        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Cancel and the three exit buttons all close the form through this one handler.
    ''' </summary>
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click, cmdEsci2.Click, cmdEsciTraspo.Click, cmdResoEsci.Click
        Try

            Close()

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the keyboard panel by moving 227 pixels of height between pnKeyb and pnTouch,
    ''' so their combined height stays the same. Example: with pnTouch at 500 and pnKeyb at 0,
    ''' opening gives pnTouch 273 and pnKeyb 227, and closing restores 500 and 0.
    ''' </summary>
    Public Overridable Sub cmdTastiera_Click( _
                                              ByVal sender As Object, _
                                              ByVal e As System.EventArgs _
                                            ) Handles cmdTastiera.Click

        Dim ctrl As Object

        Try

            ctrl = NTSFindControlByName(Me, "pnKeyb")
            ' If pnKeyb is not found, nothing changes. If pnTouch is not found, the exception is
            ' thrown before pnKeyb is resized, so neither panel changes.
            If ctrl IsNot Nothing Then
                ' Only a height of exactly 0 counts as closed, so any other height is treated as
                ' open and closes the panel.
                If CType(ctrl, NTSPanel).Height = 0 Then
                    CType(NTSFindControlByName(Me, "pnTouch"), NTSPanel).Height -= 227
                    CType(ctrl, NTSPanel).Height = 227
                Else
                    CType(NTSFindControlByName(Me, "pnTouch"), NTSPanel).Height += 227
                    CType(ctrl, NTSPanel).Height = 0
                End If
            End If

        Catch ex As Exception

            Dim strErrore As String = GestError(ex, Me, String.Empty, oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

#End Region

End Class
