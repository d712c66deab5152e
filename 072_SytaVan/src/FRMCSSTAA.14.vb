' Part of a child form that checks whether any rows exist for the chosen print type and switches
' off groups of filter controls on its tab pages. CheckEsistenzaDati asks oCleStaa, passing
' DittaCorrente, and on a negative answer shows a message for every checked opTipoStampa option
' before returning False. Chiamate, Ricambi, Attprevc and Attconsc each take a flag. With False,
' each turns off one tab page (3 to 6), runs that tab's reset button handler and disables its
' labels, frames, edits and check boxes one at a time. With True, each passes the same controls to
' GctlSetVisEnab instead. Every method catches exceptions, hands them to CLN__STD.GestError and
' then returns False.
Partial Public Class FRMCSSTAA
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Returns True when oCleStaa reports data for DittaCorrente. When it reports none, the message
    ''' for the checked print-type option is shown and False is returned, so a caller can stop
    ''' before printing. A False result means either no data or a caught exception, and the return
    ''' value alone cannot tell the two apart.
    ''' </summary>
    Public Overridable Function CheckEsistenzaDati() As Boolean
        Try
            ' Only DittaCorrente is passed here. The thirteen option checks below do not change
            ' what is asked; they only pick which message to show.
            If oCleStaa.CheckEsistenzaDati(DittaCorrente) = False Then
                ' These are independent If blocks, not ElseIf. With only opTipoStampa0 checked,
                ' one message appears. If two options were checked at once, two boxes would
                ' appear, in order from 0 to 12. If none is checked, no message is shown, but
                ' False is still returned.
                If opTipoStampa0.Checked = True Then
                    ' The text goes through oApp.Tr with its own numeric key and the Italian text,
                    ' then to oApp.MsgBoxErr. A new print option needs its own If block and its
                    ' own key.
                    Call oApp.MsgBoxErr(oApp.Tr(Me, 129457974292676430, "Non esistono Chiamate" & vbCrLf & "da stampare con queste caratteristiche."))
                End If
                If opTipoStampa1.Checked = True Then
                    Call oApp.MsgBoxErr(oApp.Tr(Me, 129457974292676431, "Non esistono Chiamate + Ricambi" & vbCrLf & "da stampare con queste caratteristiche."))
                End If
                If opTipoStampa2.Checked = True Then
                    Call oApp.MsgBoxErr(oApp.Tr(Me, 129457974292676432, "Non esistono Chiamate + Attività da svolgere" & vbCrLf & "da stampare con queste caratteristiche."))
                End If
                If opTipoStampa3.Checked = True Then
                    Call oApp.MsgBoxErr(oApp.Tr(Me, 129457974292676433, "Non esistono Chiamate + Attività eseguite" & vbCrLf & "da stampare con queste caratteristiche."))
                End If
                If opTipoStampa4.Checked = True Then
                    Call oApp.MsgBoxErr(oApp.Tr(Me, 129457974292676434, "Non esistono Chiamate + Attività da svolgere + Ricambi" & vbCrLf & "da stampare con queste caratteristiche."))
                End If
                If opTipoStampa5.Checked = True Then
                    Call oApp.MsgBoxErr(oApp.Tr(Me, 129457974292676435, "Non esistono Chiamate + Attività eseguite + Ricambi" & vbCrLf & "da stampare con queste caratteristiche."))
                End If
                If opTipoStampa6.Checked = True Then
                    Call oApp.MsgBoxErr(oApp.Tr(Me, 129457974292676436, "Non esistono Matricole per articolo" & vbCrLf & "da stampare con queste caratteristiche."))
                End If
                If opTipoStampa7.Checked = True Then
                    Call oApp.MsgBoxErr(oApp.Tr(Me, 129457974292676437, "Non esistono Matricole per cliente" & vbCrLf & "da stampare con queste caratteristiche."))
                End If
                If opTipoStampa8.Checked = True Then
                    Call oApp.MsgBoxErr(oApp.Tr(Me, 129457974292676438, "Non esistono Matricole + Chiamate relative" & vbCrLf & "da stampare con queste caratteristiche."))
                End If
                If opTipoStampa9.Checked = True Then
                    Call oApp.MsgBoxErr(oApp.Tr(Me, 129457974292676439, "Non esistono Matricole + Attività eseguite" & vbCrLf & "da stampare con queste caratteristiche."))
                End If
                If opTipoStampa10.Checked = True Then
                    Call oApp.MsgBoxErr(oApp.Tr(Me, 129457974292676440, "Non esistono Contratti" & vbCrLf & "da stampare con queste caratteristiche."))
                End If
                If opTipoStampa11.Checked = True Then
                    Call oApp.MsgBoxErr(oApp.Tr(Me, 129457974292676441, "Non esistono Matricole + Contratti" & vbCrLf & "da stampare con queste caratteristiche."))
                End If
                If opTipoStampa12.Checked = True Then
                    ' The longest message is joined with & and line continuations, but it is still
                    ' a single string argument to oApp.Tr.
                    Call oApp.MsgBoxErr(oApp.Tr(Me, 129457974292676442, "Non esistono Ricambi + Attività eseguite " & _
                        "+ Chiamate + Movimenti di magazzino" & vbCrLf & _
                        "da stampare con queste caratteristiche."))
                End If
                ' This line is reached after the option checks whichever option is set, so False
                ' here always follows a negative answer from oCleStaa.
                Return False
            End If

            ' The positive answer skips every message.
            Return True
        Catch ex As Exception
            ' Any exception, whether from oCleStaa, oApp.Tr or the message box, is passed to
            ' CLN__STD.GestError together with the form, oApp.InfoError and oApp.ErrorLogFile.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            ' Exit Function leaves the Boolean result at its default value, so an error reads as
            ' False, the same as missing data.
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Sets the Op_ filter controls on NtsTabPage3 according to the flag. Both branches list the
    ''' same controls in the same order, so a control added to one branch belongs in the other too.
    ''' Returns True once either branch completes, and False after a caught exception.
    ''' </summary>
    Public Overridable Function Chiamate(ByVal bAbilita As Boolean) As Boolean
        Try
            ' bAbilita is a Boolean, so exactly one of the two Case arms runs.
            Select Case bAbilita
                Case False

                    ' The tab page is turned off through its Enable property before its child
                    ' controls are disabled one at a time.
                    NtsTabPage3.Enable = False

                    ' The reset handler is called directly, with Me as sender and Nothing as event
                    ' arguments. It runs before the controls below are disabled, so whatever it
                    ' changes happens while they are still enabled.
                    Call cmdReset2_Click(Me, Nothing)

                    ' Controlli
                    lbOp_Codart.Enabled = False
                    lbOp_Matric1.Enabled = False
                    lbOp_Oggetto.Enabled = False
                    lbOp_Opresp.Enabled = False
                    lbOp_Opinc.Enabled = False
                    lbOp_Opricc.Enabled = False
                    lbOp_Datchiaini.Enabled = False
                    lbOp_Datchiafin.Enabled = False
                    lbOp_Numcontr.Enabled = False
                    lbOp_Idprepag.Enabled = False
                    lbOp_Numcontrp.Enabled = False

                    ' The frames that group the paired check boxes are disabled here; the check
                    ' boxes inside them are handled separately further down.
                    fmStatus.Enabled = False
                    fmArrivatoCLav.Enabled = False
                    fmRestituitoCLav.Enabled = False
                    fmResoMerce.Enabled = False
                    fmAssegnato.Enabled = False
                    fmPriorità.Enabled = False
                    fmAperturaCommessa.Enabled = False

                    edOp_Codart.Enabled = False
                    edOp_Matric1.Enabled = False
                    edOp_Oggetto.Enabled = False
                    edOp_Opresp.Enabled = False
                    edOp_Opinc.Enabled = False
                    edOp_Opricc.Enabled = False
                    edOp_Datchiaini.Enabled = False
                    edOp_Datchiafin.Enabled = False
                    edOp_Numcontr.Enabled = False
                    edOp_Idprepag.Enabled = False
                    edOp_Numcontrp.Enabled = False

                    ' Status boxes 0 to 11 and the 0/1 pairs of each frame lose Enabled only. This
                    ' method never changes their Checked values.
                    ckOp_Status0.Enabled = False
                    ckOp_Status1.Enabled = False
                    ckOp_Status2.Enabled = False
                    ckOp_Status3.Enabled = False
                    ckOp_Status4.Enabled = False
                    ckOp_Status5.Enabled = False
                    ckOp_Status6.Enabled = False
                    ckOp_Status7.Enabled = False
                    ckOp_Status8.Enabled = False
                    ckOp_Status9.Enabled = False
                    ckOp_Status10.Enabled = False
                    ckOp_Status11.Enabled = False
                    ckOp_Arrmat0.Enabled = False
                    ckOp_Restmat0.Enabled = False
                    ckOp_Rma0.Enabled = False
                    ckOp_Assegnato0.Enabled = False
                    ckOp_Apcomm0.Enabled = False
                    ckOp_Arrmat1.Enabled = False
                    ckOp_Restmat1.Enabled = False
                    ckOp_Rma1.Enabled = False
                    ckOp_Assegnato1.Enabled = False
                    ckOp_Apcomm1.Enabled = False
                    ckOp_Prior0.Enabled = False
                    ckOp_Prior1.Enabled = False
                    ckOp_Prior2.Enabled = False
                    ckOp_Datchiu.Enabled = False
                    ckOp_Datscad.Enabled = False

                    ' The two Commeca range edits have no label in the lists above and are handled
                    ' on their own.
                    edOp_Commecaini.Enabled = False
                    edOp_Commecafin.Enabled = False
                    ' The reset button is disabled last, after its handler has already run at the
                    ' top of this branch.
                    cmdReset2.Enabled = False

                ' The True branch neither sets Enabled directly nor calls the reset handler. Each
                ' control, the tab page included, is passed to GctlSetVisEnab with False as the
                ' second argument, so the resulting state depends on that helper.
                Case True

                    ' The tab page goes through the same helper as its children, rather than
                    ' through the Enable property used in the False branch.
                    GctlSetVisEnab(NtsTabPage3, False)

                    ' Controlli
                    GctlSetVisEnab(lbOp_Codart, False)
                    GctlSetVisEnab(lbOp_Matric1, False)
                    GctlSetVisEnab(lbOp_Oggetto, False)
                    GctlSetVisEnab(lbOp_Opresp, False)
                    GctlSetVisEnab(lbOp_Opinc, False)
                    GctlSetVisEnab(lbOp_Opricc, False)
                    GctlSetVisEnab(lbOp_Datchiaini, False)
                    GctlSetVisEnab(lbOp_Datchiafin, False)
                    GctlSetVisEnab(lbOp_Numcontr, False)
                    GctlSetVisEnab(lbOp_Idprepag, False)
                    GctlSetVisEnab(lbOp_Numcontrp, False)

                    GctlSetVisEnab(fmStatus, False)
                    GctlSetVisEnab(fmArrivatoCLav, False)
                    GctlSetVisEnab(fmRestituitoCLav, False)
                    GctlSetVisEnab(fmResoMerce, False)
                    GctlSetVisEnab(fmAssegnato, False)
                    GctlSetVisEnab(fmPriorità, False)
                    GctlSetVisEnab(fmAperturaCommessa, False)

                    GctlSetVisEnab(edOp_Codart, False)
                    GctlSetVisEnab(edOp_Matric1, False)
                    GctlSetVisEnab(edOp_Oggetto, False)
                    GctlSetVisEnab(edOp_Opresp, False)
                    GctlSetVisEnab(edOp_Opinc, False)
                    GctlSetVisEnab(edOp_Opricc, False)
                    GctlSetVisEnab(edOp_Datchiaini, False)
                    GctlSetVisEnab(edOp_Datchiafin, False)
                    GctlSetVisEnab(edOp_Numcontr, False)
                    GctlSetVisEnab(edOp_Idprepag, False)
                    GctlSetVisEnab(edOp_Numcontrp, False)

                    GctlSetVisEnab(ckOp_Status0, False)
                    GctlSetVisEnab(ckOp_Status1, False)
                    GctlSetVisEnab(ckOp_Status2, False)
                    GctlSetVisEnab(ckOp_Status3, False)
                    GctlSetVisEnab(ckOp_Status4, False)
                    GctlSetVisEnab(ckOp_Status5, False)
                    GctlSetVisEnab(ckOp_Status6, False)
                    GctlSetVisEnab(ckOp_Status7, False)
                    GctlSetVisEnab(ckOp_Status8, False)
                    GctlSetVisEnab(ckOp_Status9, False)
                    GctlSetVisEnab(ckOp_Status10, False)
                    GctlSetVisEnab(ckOp_Status11, False)
                    GctlSetVisEnab(ckOp_Arrmat0, False)
                    GctlSetVisEnab(ckOp_Restmat0, False)
                    GctlSetVisEnab(ckOp_Rma0, False)
                    GctlSetVisEnab(ckOp_Assegnato0, False)
                    GctlSetVisEnab(ckOp_Apcomm0, False)
                    GctlSetVisEnab(ckOp_Arrmat1, False)
                    GctlSetVisEnab(ckOp_Restmat1, False)
                    GctlSetVisEnab(ckOp_Rma1, False)
                    GctlSetVisEnab(ckOp_Assegnato1, False)
                    GctlSetVisEnab(ckOp_Apcomm1, False)
                    GctlSetVisEnab(ckOp_Prior0, False)
                    GctlSetVisEnab(ckOp_Prior1, False)
                    GctlSetVisEnab(ckOp_Prior2, False)
                    GctlSetVisEnab(ckOp_Datchiu, False)
                    GctlSetVisEnab(ckOp_Datscad, False)

                    GctlSetVisEnab(edOp_Commecaini, False)
                    GctlSetVisEnab(edOp_Commecafin, False)
                    GctlSetVisEnab(cmdReset2, False)

            End Select
            ' Reached after either arm. A True result only means no exception was raised while
            ' setting the controls.
            Return True
        Catch ex As Exception
            ' Errors are logged the same way as in CheckEsistenzaDati, and Exit Function then
            ' yields False.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as Chiamate, applied to the Ri_ controls on NtsTabPage4, with cmdReset3 as the
    ''' reset handler. Both branches cover the same five frames, two labels, seventeen check boxes,
    ''' two edits and the reset button.
    ''' </summary>
    Public Overridable Function Ricambi(ByVal bAbilita As Boolean) As Boolean
        Try
            Select Case bAbilita
                Case False

                    ' The page is turned off first; the reset below still runs on its controls.
                    NtsTabPage4.Enable = False

                    ' cmdReset3_Click is invoked with Nothing as event arguments, before any Ri_
                    ' control is disabled.
                    Call cmdReset3_Click(Me, Nothing)

                    fmTipoAddebito.Enabled = False
                    fmGeneratoImpegno.Enabled = False
                    fmFatturato.Enabled = False
                    fmScaricato.Enabled = False
                    fmOfferta.Enabled = False

                    lbRi_Codart.Enabled = False
                    lbRi_Codmaga.Enabled = False

                    ' Tipoadde boxes 0 to 8 and the 0/1 pairs for the four other frames lose
                    ' Enabled only, not their Checked state.
                    ckRi_Tipoadde0.Enabled = False
                    ckRi_Tipoadde1.Enabled = False
                    ckRi_Tipoadde2.Enabled = False
                    ckRi_Tipoadde3.Enabled = False
                    ckRi_Tipoadde4.Enabled = False
                    ckRi_Tipoadde5.Enabled = False
                    ckRi_Tipoadde6.Enabled = False
                    ckRi_Tipoadde7.Enabled = False
                    ckRi_Tipoadde8.Enabled = False
                    ckRi_Genimp0.Enabled = False
                    ckRi_Fatturato0.Enabled = False
                    ckRi_Scamat0.Enabled = False
                    ckRi_Conferm0.Enabled = False
                    ckRi_Genimp1.Enabled = False
                    ckRi_Fatturato1.Enabled = False
                    ckRi_Scamat1.Enabled = False
                    ckRi_Conferm1.Enabled = False

                    edRi_Codart.Enabled = False
                    edRi_Codmaga.Enabled = False

                    ' The reset button is disabled after its handler has already run.
                    cmdReset3.Enabled = False

                ' As in Chiamate, the True arm skips the reset and sends every control through
                ' GctlSetVisEnab with False.
                Case True

                    GctlSetVisEnab(NtsTabPage4, False)

                    GctlSetVisEnab(fmTipoAddebito, False)
                    GctlSetVisEnab(fmGeneratoImpegno, False)
                    GctlSetVisEnab(fmFatturato, False)
                    GctlSetVisEnab(fmScaricato, False)
                    GctlSetVisEnab(fmOfferta, False)

                    GctlSetVisEnab(lbRi_Codart, False)
                    GctlSetVisEnab(lbRi_Codmaga, False)

                    GctlSetVisEnab(ckRi_Tipoadde0, False)
                    GctlSetVisEnab(ckRi_Tipoadde1, False)
                    GctlSetVisEnab(ckRi_Tipoadde2, False)
                    GctlSetVisEnab(ckRi_Tipoadde3, False)
                    GctlSetVisEnab(ckRi_Tipoadde4, False)
                    GctlSetVisEnab(ckRi_Tipoadde5, False)
                    GctlSetVisEnab(ckRi_Tipoadde6, False)
                    GctlSetVisEnab(ckRi_Tipoadde7, False)
                    GctlSetVisEnab(ckRi_Tipoadde8, False)
                    GctlSetVisEnab(ckRi_Genimp0, False)
                    GctlSetVisEnab(ckRi_Fatturato0, False)
                    GctlSetVisEnab(ckRi_Scamat0, False)
                    GctlSetVisEnab(ckRi_Conferm0, False)
                    GctlSetVisEnab(ckRi_Genimp1, False)
                    GctlSetVisEnab(ckRi_Fatturato1, False)
                    GctlSetVisEnab(ckRi_Scamat1, False)
                    GctlSetVisEnab(ckRi_Conferm1, False)

                    GctlSetVisEnab(edRi_Codart, False)
                    GctlSetVisEnab(edRi_Codmaga, False)

                    GctlSetVisEnab(cmdReset3, False)
            End Select
            ' True only signals that no exception occurred.
            Return True
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Same pattern for the Ap_ controls on NtsTabPage5, with cmdReset4 as the reset handler.
    ''' Unlike Chiamate and Ricambi, the False branch also resets the date filter itself. The True
    ''' branch does not cover the two date edits.
    ''' </summary>
    Public Overridable Function Attprevc(ByVal bAbilita As Boolean) As Boolean
        Try
            Select Case bAbilita
                Case False

                    ' The page is turned off before the reset and the per-control changes.
                    NtsTabPage5.Enable = False

                    ' cmdReset4_Click runs first, with Nothing as event arguments.
                    Call cmdReset4_Click(Me, Nothing)

                    lbAp_Commeca.Enabled = False
                    lbAp_Codtaco.Enabled = False
                    lbAp_Oggetto.Enabled = False
                    lbAp_Opinc.Enabled = False
                    lbAp_Codcena.Enabled = False
                    lbAp_Codtchi.Enabled = False
                    lbAp_Idprepag.Enabled = False

                    ' The two date frames and the two date labels are disabled together with the
                    ' other labels.
                    fmDataPrevista.Enabled = False
                    fmStatusChiusura.Enabled = False
                    lbAp_Dataprevini.Enabled = False
                    lbAp_Dataprevfin.Enabled = False

                    edAp_Commeca.Enabled = False
                    edAp_Codtaco.Enabled = False
                    edAp_Oggetto.Enabled = False
                    edAp_Opinc.Enabled = False
                    edAp_Codcena.Enabled = False
                    edAp_Codtchi.Enabled = False
                    edAp_Idprepag.Enabled = False

                    ' cbAp_confermato is a combo box and is disabled like the check boxes.
                    cbAp_confermato.Enabled = False
                    ckAp_Flevas0.Enabled = False
                    ckAp_Flevas1.Enabled = False
                    ' ckAp_Dataprev is unchecked before it is disabled, and both date edits are
                    ' emptied. This leaves no date range and an unchecked box behind disabled
                    ' controls, whatever the reset handler did.
                    ckAp_Dataprev.Checked = False
                    ckAp_Dataprev.Enabled = False
                    ' Both texts are cleared on one line; an empty Text is the blank state for
                    ' these date edits.
                    edAp_Dataprevini.Text = "" : edAp_Dataprevfin.Text = ""
                    edAp_Dataprevini.Enabled = False
                    edAp_Dataprevfin.Enabled = False

                    cmdReset4.Enabled = False

                ' The True arm again skips the reset and routes the controls through
                ' GctlSetVisEnab with False.
                Case True

                    GctlSetVisEnab(NtsTabPage5, False)

                    GctlSetVisEnab(lbAp_Commeca, False)
                    GctlSetVisEnab(lbAp_Codtaco, False)
                    GctlSetVisEnab(lbAp_Oggetto, False)
                    GctlSetVisEnab(lbAp_Opinc, False)
                    GctlSetVisEnab(lbAp_Codcena, False)
                    GctlSetVisEnab(lbAp_Codtchi, False)
                    GctlSetVisEnab(lbAp_Idprepag, False)

                    GctlSetVisEnab(fmDataPrevista, False)
                    GctlSetVisEnab(fmStatusChiusura, False)
                    GctlSetVisEnab(lbAp_Dataprevini, False)
                    GctlSetVisEnab(lbAp_Dataprevfin, False)

                    GctlSetVisEnab(edAp_Commeca, False)
                    GctlSetVisEnab(edAp_Codtaco, False)
                    GctlSetVisEnab(edAp_Oggetto, False)
                    GctlSetVisEnab(edAp_Opinc, False)
                    GctlSetVisEnab(edAp_Codcena, False)
                    GctlSetVisEnab(edAp_Codtchi, False)
                    GctlSetVisEnab(edAp_Idprepag, False)

                    GctlSetVisEnab(cbAp_confermato, False)
                    GctlSetVisEnab(ckAp_Flevas0, False)
                    GctlSetVisEnab(ckAp_Flevas1, False)
                    ' edAp_Dataprevini and edAp_Dataprevfin are not passed to GctlSetVisEnab in
                    ' this arm. Their enabled state is whatever the False branch or other code
                    ' last set.
                    GctlSetVisEnab(ckAp_Dataprev, False)
                    GctlSetVisEnab(cmdReset4, False)
            End Select
            ' Reached after either arm when no exception was raised.
            Return True
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Same pattern for the Ac_ controls on NtsTabPage6, with cmdReset5 as the reset handler. Like
    ''' Attprevc, it empties its two date edits in the False branch and leaves them out of the True
    ''' branch.
    ''' </summary>
    Public Overridable Function Attconsc(ByVal bAbilita As Boolean) As Boolean
        Try
            Select Case bAbilita
                Case False

                    ' The tab page is turned off before its controls.
                    NtsTabPage6.Enable = False

                    ' cmdReset5_Click runs with Nothing as event arguments, while the Ac_ controls
                    ' are still enabled.
                    Call cmdReset5_Click(Me, Nothing)

                    lbAc_Codattp.Enabled = False
                    lbAc_Commeca.Enabled = False
                    lbAc_Codtaco.Enabled = False
                    lbAc_Oggetto.Enabled = False
                    lbAc_Opinc.Enabled = False
                    lbAc_Codcena.Enabled = False
                    lbAc_Codtchi.Enabled = False
                    lbAc_Idprepag.Enabled = False

                    ' Three frames are disabled here, matching the three frames passed to
                    ' GctlSetVisEnab in the True arm.
                    fmDataEsecuzione.Enabled = False
                    fmEvasione.Enabled = False
                    fmFatturatoAc.Enabled = False

                    edAc_Codattp.Enabled = False
                    edAc_Commeca.Enabled = False
                    edAc_Codtaco.Enabled = False
                    edAc_Oggetto.Enabled = False
                    edAc_Opinc.Enabled = False
                    edAc_Codcena.Enabled = False
                    edAc_Codtchi.Enabled = False
                    edAc_Idprepag.Enabled = False

                    ' Salcon and Fatturato pairs 0/1 lose Enabled only; their Checked values stay
                    ' as the reset left them.
                    ckAc_Salcon0.Enabled = False
                    ckAc_Fatturato0.Enabled = False
                    ckAc_Salcon1.Enabled = False
                    ckAc_Fatturato1.Enabled = False
                    ' Unlike ckAp_Dataprev in Attprevc, ckAc_Dataesec is only disabled and its
                    ' Checked value is kept, while both Dataesec edits are still emptied.
                    ckAc_Dataesec.Enabled = False
                    edAc_Dataesecini.Text = "" : edAc_Dataesecfin.Text = ""
                    edAc_Dataesecini.Enabled = False
                    edAc_Dataesecfin.Enabled = False

                    ' The reset button is disabled last, after its handler has run.
                    cmdReset5.Enabled = False

                ' The True arm passes every control except the two Dataesec edits to
                ' GctlSetVisEnab with False.
                Case True

                    GctlSetVisEnab(NtsTabPage6, False)

                    GctlSetVisEnab(lbAc_Codattp, False)
                    GctlSetVisEnab(lbAc_Commeca, False)
                    GctlSetVisEnab(lbAc_Codtaco, False)
                    GctlSetVisEnab(lbAc_Oggetto, False)
                    GctlSetVisEnab(lbAc_Opinc, False)
                    GctlSetVisEnab(lbAc_Codcena, False)
                    GctlSetVisEnab(lbAc_Codtchi, False)
                    GctlSetVisEnab(lbAc_Idprepag, False)

                    GctlSetVisEnab(fmDataEsecuzione, False)
                    GctlSetVisEnab(fmEvasione, False)
                    GctlSetVisEnab(fmFatturatoAc, False)

                    GctlSetVisEnab(edAc_Codattp, False)
                    GctlSetVisEnab(edAc_Commeca, False)
                    GctlSetVisEnab(edAc_Codtaco, False)
                    GctlSetVisEnab(edAc_Oggetto, False)
                    GctlSetVisEnab(edAc_Opinc, False)
                    GctlSetVisEnab(edAc_Codcena, False)
                    GctlSetVisEnab(edAc_Codtchi, False)
                    GctlSetVisEnab(edAc_Idprepag, False)

                    GctlSetVisEnab(ckAc_Salcon0, False)
                    GctlSetVisEnab(ckAc_Fatturato0, False)
                    GctlSetVisEnab(ckAc_Salcon1, False)
                    GctlSetVisEnab(ckAc_Fatturato1, False)
                    ' As in Attprevc, edAc_Dataesecini and edAc_Dataesecfin are not included, so
                    ' this arm does not change their state.
                    GctlSetVisEnab(ckAc_Dataesec, False)

                    GctlSetVisEnab(cmdReset5, False)
            End Select
            ' True only signals that no exception was raised.
            Return True
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Function
        End Try

    End Function

End Class
