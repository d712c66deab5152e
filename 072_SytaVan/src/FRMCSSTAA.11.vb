' Event handlers for the filter check boxes of a selection form. Each check box gates a group of
' input fields, a picker button or, for renewals, a whole panel of options. When a box is checked,
' its handler passes the dependent controls to GctlSetVisEnab with False, seeds range fields with
' wide default bounds and moves focus to the first field. When it is unchecked, the handler resets
' those fields to neutral text and sets Enabled to False directly. The handlers share only the
' form's controls, and ckRinnovi_CheckedChanged can trigger ckNnr_SelezionaPeriodo_CheckedChanged
' by clearing that box.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__CFG
Imports SytaVan.CLS_FIDO
Imports SytaVan.CLS_DAGD
Imports System.Data.SqlClient
Imports COM_VB6
Imports SytaVan.CLS_RZ
Imports SytaVan.CLS_MP
Imports SytaVan.CLS_CLIFO
Imports SytaVan.CLS_PCON
Imports SytaVan.CLS_LEADS.bridge_LEADS
Imports SytaVan.CLS_ATPROJECT
Imports SytaVan.CLS_NOTEVARIE
Partial Public Class FRMCSSTAA
    Inherits FRM__CHIL

    ''' <summary>
    ''' Gates the cmdFiltriLeads button. Checking hands the button to GctlSetVisEnab, and unchecking
    ''' sets its Enabled to False. No filter value is reset here, so whatever the button collected
    ''' earlier is left as it was.
    ''' </summary>
    Public Overridable Sub ckSelFiltriLeads_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckSelFiltriLeads.CheckedChanged
        Try

            If ckSelFiltriLeads.Checked Then
                GctlSetVisEnab(cmdFiltriLeads, False)
            Else
                cmdFiltriLeads.Enabled = False
            End If

        Catch ex As Exception
            ' The exception is not rethrown. GestError receives the form, an empty string,
            ' oApp.InfoError, oApp.ErrorLogFile and True, and its returned string in sTypeError is
            ' never read. A failure part-way through leaves the controls changed before it in
            ' their new state.
            Dim oErr As System.Exception = ex
            Dim sTypeError As String = GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Gates the single code field edCoddest. Unlike the range handlers, unchecking writes "0"
    ''' rather than an empty string, so later code reading the field gets a numeric-looking value
    ''' whichever state the box is in.
    ''' </summary>
    Public Overridable Sub ckCoddest_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckCoddest.CheckedChanged
        Try

            If ckCoddest.Checked Then
                GctlSetVisEnab(edCoddest, False)
                ' Control.Focus has no effect, and returns False, when the control cannot take
                ' focus at that moment. Focus therefore lands here only if the preceding
                ' GctlSetVisEnab call leaves edCoddest focusable.
                edCoddest.Focus()
            Else
                edCoddest.Text = "0"
                ' Clearing lbXx_coddest keeps the label from still showing text tied to a code
                ' that has just been reset to "0".
                lbXx_coddest.Text = ""
                edCoddest.Enabled = False
            End If

        Catch ex As Exception
            Dim oErr As System.Exception = ex
            Dim sTypeError As String = GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Gates a start/end pair of fields with their labels. Checking fills both through IntSetDate
    ''' with an earliest and a latest bound, so the range starts out covering every date and the
    ''' user only needs to narrow it. Unchecking empties both fields and disables them and their
    ''' labels.
    ''' </summary>
    Public Overridable Sub ckOp_Datchiu_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckOp_Datchiu.CheckedChanged
        Try

            If ckOp_Datchiu.Checked Then
                GctlSetVisEnab(edOp_Datchiuini, False)
                GctlSetVisEnab(lbOp_Datchiuini, False)
                ' The start field is seeded before Focus is called, so it already holds the
                ' default when the cursor arrives. The end field is handled afterwards and does
                ' not take focus.
                edOp_Datchiuini.Text = IntSetDate("01/01/1900")
                edOp_Datchiuini.Focus()
                GctlSetVisEnab(edOp_Datchiufin, False)
                GctlSetVisEnab(lbOp_Datchiufin, False)
                edOp_Datchiufin.Text = IntSetDate("31/12/2099")
            Else
                ' In the unchecked state the fields hold empty text, not the bounds. Code reading
                ' them while the box is off sees "" rather than a date.
                edOp_Datchiuini.Text = ""
                edOp_Datchiufin.Text = ""
                edOp_Datchiuini.Enabled = False
                edOp_Datchiufin.Enabled = False
                lbOp_Datchiuini.Enabled = False
                lbOp_Datchiufin.Enabled = False
            End If

        Catch ex As Exception
            Dim oErr As System.Exception = ex
            Dim sTypeError As String = GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Same start/end pattern as ckOp_Datchiu_CheckedChanged, applied to the Datscad fields and
    ''' labels.
    ''' </summary>
    Public Overridable Sub ckOp_Datscad_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckOp_Datscad.CheckedChanged
        Try

            If ckOp_Datscad.Checked Then
                GctlSetVisEnab(edOp_Datscadini, False)
                GctlSetVisEnab(lbOp_Datscadini, False)
                edOp_Datscadini.Text = IntSetDate("01/01/1900")
                edOp_Datscadini.Focus()
                GctlSetVisEnab(edOp_Datscadfin, False)
                GctlSetVisEnab(lbOp_Datscadfin, False)
                edOp_Datscadfin.Text = IntSetDate("31/12/2099")
            Else
                edOp_Datscadini.Text = ""
                edOp_Datscadfin.Text = ""
                edOp_Datscadini.Enabled = False
                edOp_Datscadfin.Enabled = False
                lbOp_Datscadini.Enabled = False
                lbOp_Datscadfin.Enabled = False
            End If

        Catch ex As Exception
            Dim oErr As System.Exception = ex
            Dim sTypeError As String = GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Gates a numeric start/end pair instead of dates. Both branches write the same text, "0" to
    ''' the start field and "999999999" to the end field. Whichever way the box goes, the pair spans
    ''' the same values, and only enabling and focus differ.
    ''' </summary>
    Public Overridable Sub ckOp_Apcomm1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckOp_Apcomm1.CheckedChanged
        Try

            If ckOp_Apcomm1.Checked Then
                GctlSetVisEnab(edOp_Commecaini, False)
                GctlSetVisEnab(lbOp_Commecaini, False)
                edOp_Commecaini.Text = "0"
                edOp_Commecaini.Focus()
                GctlSetVisEnab(edOp_Commecafin, False)
                GctlSetVisEnab(lbOp_Commecafin, False)
                edOp_Commecafin.Text = "999999999"
            Else
                ' Unlike the date handlers, unchecking restores the bounds instead of blanking the
                ' fields. A reader of edOp_Commecaini and edOp_Commecafin therefore always finds
                ' two numeric strings.
                edOp_Commecaini.Text = "0"
                edOp_Commecafin.Text = "999999999"
                edOp_Commecaini.Enabled = False
                edOp_Commecafin.Enabled = False
                lbOp_Commecaini.Enabled = False
                lbOp_Commecafin.Enabled = False
            End If

        Catch ex As Exception
            Dim oErr As System.Exception = ex
            Dim sTypeError As String = GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Same start/end pattern as ckOp_Datchiu_CheckedChanged for the Dataprev pair. In the
    ''' unchecked branch each field is cleared and disabled together with its own label before the
    ''' next field is handled.
    ''' </summary>
    Public Overridable Sub ckAp_Dataprev_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckAp_Dataprev.CheckedChanged
        Try

            If ckAp_Dataprev.Checked Then
                GctlSetVisEnab(edAp_Dataprevini, False)
                GctlSetVisEnab(lbAp_Dataprevini, False)
                edAp_Dataprevini.Text = IntSetDate("01/01/1900")
                edAp_Dataprevini.Focus()
                GctlSetVisEnab(edAp_Dataprevfin, False)
                GctlSetVisEnab(lbAp_Dataprevfin, False)
                edAp_Dataprevfin.Text = IntSetDate("31/12/2099")
            Else
                edAp_Dataprevini.Text = ""
                edAp_Dataprevini.Enabled = False
                lbAp_Dataprevini.Enabled = False
                edAp_Dataprevfin.Text = ""
                edAp_Dataprevfin.Enabled = False
                lbAp_Dataprevfin.Enabled = False
            End If

        Catch ex As Exception
            Dim oErr As System.Exception = ex
            Dim sTypeError As String = GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Same start/end pattern as ckAp_Dataprev_CheckedChanged, applied to the Dataesec fields and
    ''' labels.
    ''' </summary>
    Public Overridable Sub ckAc_Dataesec_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckAc_Dataesec.CheckedChanged
        Try

            If ckAc_Dataesec.Checked Then
                GctlSetVisEnab(edAc_Dataesecini, False)
                GctlSetVisEnab(lbAc_Dataesecini, False)
                edAc_Dataesecini.Text = IntSetDate("01/01/1900")
                edAc_Dataesecini.Focus()
                GctlSetVisEnab(edAc_Dataesecfin, False)
                GctlSetVisEnab(lbAc_Dataesecfin, False)
                edAc_Dataesecfin.Text = IntSetDate("31/12/2099")
            Else
                edAc_Dataesecini.Text = ""
                edAc_Dataesecini.Enabled = False
                lbAc_Dataesecini.Enabled = False
                edAc_Dataesecfin.Text = ""
                edAc_Dataesecfin.Enabled = False
                lbAc_Dataesecfin.Enabled = False
            End If

        Catch ex As Exception
            Dim oErr As System.Exception = ex
            Dim sTypeError As String = GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Same button pattern as ckSelFiltriLeads_CheckedChanged, here for cmdRl_Selcodart.
    ''' </summary>
    Public Overridable Sub ckRl_SelCodart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckRl_SelCodart.CheckedChanged
        Try

            If ckRl_SelCodart.Checked Then
                GctlSetVisEnab(cmdRl_Selcodart, False)
            Else
                cmdRl_Selcodart.Enabled = False
            End If

        Catch ex As Exception
            Dim oErr As System.Exception = ex
            Dim sTypeError As String = GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Same button pattern as ckSelFiltriLeads_CheckedChanged, here for cmdRl_Estensioni.
    ''' </summary>
    Public Overridable Sub ckRl_Estensioni_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckRl_Estensioni.CheckedChanged
        Try

            If ckRl_Estensioni.Checked Then
                GctlSetVisEnab(cmdRl_Estensioni, False)
            Else
                cmdRl_Estensioni.Enabled = False
            End If

        Catch ex As Exception
            Dim oErr As System.Exception = ex
            Dim sTypeError As String = GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Same start/end pattern as ckAp_Dataprev_CheckedChanged, applied to the Dtrilascio fields and
    ''' labels.
    ''' </summary>
    Public Overridable Sub ckRl_Dtrilascio_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckRl_Dtrilascio.CheckedChanged
        Try

            If ckRl_Dtrilascio.Checked Then
                GctlSetVisEnab(edRl_Dtrilascioini, False)
                GctlSetVisEnab(lbRl_Dtrilascioini, False)
                edRl_Dtrilascioini.Text = IntSetDate("01/01/1900")
                edRl_Dtrilascioini.Focus()
                GctlSetVisEnab(edRl_Dtrilasciofin, False)
                GctlSetVisEnab(lbRl_Dtrilasciofin, False)
                edRl_Dtrilasciofin.Text = IntSetDate("31/12/2099")
            Else
                edRl_Dtrilascioini.Text = ""
                edRl_Dtrilascioini.Enabled = False
                lbRl_Dtrilascioini.Enabled = False
                edRl_Dtrilasciofin.Text = ""
                edRl_Dtrilasciofin.Enabled = False
                lbRl_Dtrilasciofin.Enabled = False
            End If

        Catch ex As Exception
            Dim oErr As System.Exception = ex
            Dim sTypeError As String = GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Same start/end pattern as ckAp_Dataprev_CheckedChanged for the Datman1 pair. It is
    ''' independent of the Datman2 pair handled next.
    ''' </summary>
    Public Overridable Sub ckRl_Datman1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckRl_Datman1.CheckedChanged
        Try

            If ckRl_Datman1.Checked Then
                GctlSetVisEnab(edRl_Datman1ini, False)
                GctlSetVisEnab(lbRl_Datman1ini, False)
                edRl_Datman1ini.Text = IntSetDate("01/01/1900")
                edRl_Datman1ini.Focus()
                GctlSetVisEnab(edRl_Datman1fin, False)
                GctlSetVisEnab(lbRl_Datman1fin, False)
                edRl_Datman1fin.Text = IntSetDate("31/12/2099")
            Else
                edRl_Datman1ini.Text = ""
                edRl_Datman1ini.Enabled = False
                lbRl_Datman1ini.Enabled = False
                edRl_Datman1fin.Text = ""
                edRl_Datman1fin.Enabled = False
                lbRl_Datman1fin.Enabled = False
            End If

        Catch ex As Exception
            Dim oErr As System.Exception = ex
            Dim sTypeError As String = GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Same start/end pattern as ckAp_Dataprev_CheckedChanged, applied to the Datman2 fields and
    ''' labels.
    ''' </summary>
    Public Overridable Sub ckRl_Datman2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckRl_Datman2.CheckedChanged
        Try

            If ckRl_Datman2.Checked Then
                GctlSetVisEnab(edRl_Datman2ini, False)
                GctlSetVisEnab(lbRl_Datman2ini, False)
                edRl_Datman2ini.Text = IntSetDate("01/01/1900")
                edRl_Datman2ini.Focus()
                GctlSetVisEnab(edRl_Datman2fin, False)
                GctlSetVisEnab(lbRl_Datman2fin, False)
                edRl_Datman2fin.Text = IntSetDate("31/12/2099")
            Else
                edRl_Datman2ini.Text = ""
                edRl_Datman2ini.Enabled = False
                lbRl_Datman2ini.Enabled = False
                edRl_Datman2fin.Text = ""
                edRl_Datman2fin.Enabled = False
                lbRl_Datman2fin.Enabled = False
            End If

        Catch ex As Exception
            Dim oErr As System.Exception = ex
            Dim sTypeError As String = GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Same start/end pattern as ckAp_Dataprev_CheckedChanged, applied to the Dtacqf fields and
    ''' labels. Note that the check box name uses a lower-case dtacqf.
    ''' </summary>
    Public Overridable Sub ckRl_dtacqf_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckRl_dtacqf.CheckedChanged
        Try

            If ckRl_dtacqf.Checked Then
                GctlSetVisEnab(edRl_Dtacqfini, False)
                GctlSetVisEnab(lbRl_Dtacqfini, False)
                edRl_Dtacqfini.Text = IntSetDate("01/01/1900")
                edRl_Dtacqfini.Focus()
                GctlSetVisEnab(edRl_Dtacqffin, False)
                GctlSetVisEnab(lbRl_Dtacqffin, False)
                edRl_Dtacqffin.Text = IntSetDate("31/12/2099")
            Else
                edRl_Dtacqfini.Text = ""
                edRl_Dtacqfini.Enabled = False
                lbRl_Dtacqfini.Enabled = False
                edRl_Dtacqffin.Text = ""
                edRl_Dtacqffin.Enabled = False
                lbRl_Dtacqffin.Enabled = False
            End If

        Catch ex As Exception
            Dim oErr As System.Exception = ex
            Dim sTypeError As String = GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Same start/end pattern as ckAp_Dataprev_CheckedChanged, applied to the Dtdisin fields and
    ''' labels.
    ''' </summary>
    Public Overridable Sub ckRl_Dtdisin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckRl_Dtdisin.CheckedChanged
        Try

            If ckRl_Dtdisin.Checked Then
                GctlSetVisEnab(edRl_Dtdisinini, False)
                GctlSetVisEnab(lbRl_Dtdisinini, False)
                edRl_Dtdisinini.Text = IntSetDate("01/01/1900")
                edRl_Dtdisinini.Focus()
                GctlSetVisEnab(edRl_Dtdisinfin, False)
                GctlSetVisEnab(lbRl_Dtdisinfin, False)
                edRl_Dtdisinfin.Text = IntSetDate("31/12/2099")
            Else
                edRl_Dtdisinini.Text = ""
                edRl_Dtdisinini.Enabled = False
                lbRl_Dtdisinini.Enabled = False
                edRl_Dtdisinfin.Text = ""
                edRl_Dtdisinfin.Enabled = False
                lbRl_Dtdisinfin.Enabled = False
            End If

        Catch ex As Exception
            Dim oErr As System.Exception = ex
            Dim sTypeError As String = GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Gates two linked text fields, edRl_Codartp and edRl_Matricp, plus the lbXx_codartp label. It
    ''' sets no default bounds and moves no focus.
    ''' </summary>
    Public Overridable Sub ckRl_Codartp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckRl_Codartp.CheckedChanged
        Try

            If ckRl_Codartp.Checked Then
                ' The reset runs only when edRl_Codartp is currently disabled. A Checked event
                ' raised while the field is already active therefore leaves any code or value the
                ' user typed untouched. The clearing happens only on the transition from the
                ' inactive state.
                If Not edRl_Codartp.Enabled Then
                    GctlSetVisEnab(edRl_Codartp, False)
                    GctlSetVisEnab(lbRl_Codartp, False)
                    edRl_Codartp.Text = ""
                    GctlSetVisEnab(edRl_Matricp, False)
                    GctlSetVisEnab(lbRl_Matricp, False)
                    edRl_Matricp.Text = ""
                    lbXx_codartp.Text = ""
                End If
            Else
                ' Unchecking clears both fields and the label unconditionally, whatever their
                ' enabled state, then disables the fields and their labels.
                edRl_Codartp.Text = ""
                edRl_Matricp.Text = ""
                lbXx_codartp.Text = ""
                edRl_Codartp.Enabled = False
                lbRl_Codartp.Enabled = False
                edRl_Matricp.Enabled = False
                lbRl_Matricp.Enabled = False
            End If

        Catch ex As Exception
            Dim oErr As System.Exception = ex
            Dim sTypeError As String = GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Gates the whole renewal block: the status boxes, the period boxes, the two Codcage fields
    ''' and the two date check boxes. Checking passes each control, including the containers
    ''' fmStatuts4 and fmPeriodoFatturazione, to GctlSetVisEnab. Unchecking puts every option back
    ''' to a fixed default and disables it.
    ''' </summary>
    Public Overridable Sub ckRinnovi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckRinnovi.CheckedChanged
        Try

            If ckRinnovi.Checked Then
                GctlSetVisEnab(fmStatuts4, False)
                GctlSetVisEnab(fmPeriodoFatturazione, False)
                GctlSetVisEnab(lbNnr_Codcage, False)
                GctlSetVisEnab(lbNnr_Codcage2, False)
                GctlSetVisEnab(ckNnr_Statusp0, False)
                GctlSetVisEnab(ckNnr_Statusp1, False)
                GctlSetVisEnab(ckNnr_Statusp2, False)
                GctlSetVisEnab(ckNnr_SelezionaPeriodo, False)
                GctlSetVisEnab(ckNnr_Periodfc0, False)
                GctlSetVisEnab(ckNnr_Periodfc1, False)
                GctlSetVisEnab(ckNnr_Periodfc2, False)
                GctlSetVisEnab(ckNnr_Periodfc3, False)
                GctlSetVisEnab(ckNnr_Periodfc4, False)
                GctlSetVisEnab(ckNnr_Periodfc5, False)
                GctlSetVisEnab(edNnr_Codcage, False)
                GctlSetVisEnab(edNnr_Codcage2, False)
                GctlSetVisEnab(ckNnr_Datadec, False)
                GctlSetVisEnab(ckNnr_Datascad, False)
                ' Both Codcage fields are set to "0" in this branch and again in the unchecked
                ' branch, so they never carry a value across a toggle of ckRinnovi.
                edNnr_Codcage.Text = "0"
                edNnr_Codcage2.Text = "0"
                ' Focus goes to the first status box, subject to the same rule as any
                ' Control.Focus call: it does nothing if the box cannot take focus yet.
                ckNnr_Statusp0.Focus()
            Else
                ' The default state has all three status boxes checked and all six Periodfc boxes
                ' checked and disabled. This is the widest selection, so switching renewals off
                ' and on again starts from every status and period included.
                ckNnr_Statusp0.Checked = True
                ckNnr_Statusp1.Checked = True
                ckNnr_Statusp2.Checked = True
                ' Setting Checked to False raises ckNnr_SelezionaPeriodo_CheckedChanged only when
                ' the box was checked. That handler then writes period "1" and the current year
                ' and disables those fields. If the box was already unchecked, no event fires and
                ' those fields keep whatever state they had.
                ckNnr_SelezionaPeriodo.Checked = False
                ckNnr_Periodfc0.Checked = True
                ckNnr_Periodfc0.Enabled = False
                ckNnr_Periodfc1.Checked = True
                ckNnr_Periodfc1.Enabled = False
                ckNnr_Periodfc2.Checked = True
                ckNnr_Periodfc2.Enabled = False
                ckNnr_Periodfc3.Checked = True
                ckNnr_Periodfc3.Enabled = False
                ckNnr_Periodfc4.Checked = True
                ckNnr_Periodfc4.Enabled = False
                ckNnr_Periodfc5.Checked = True
                ckNnr_Periodfc5.Enabled = False
                edNnr_Codcage.Text = "0"
                ' Both lbXx_codcage labels are cleared alongside their codes, which matches the
                ' lbXx_coddest handling in ckCoddest_CheckedChanged.
                lbXx_codcage.Text = ""
                edNnr_Codcage2.Text = "0"
                lbXx_codcage2.Text = ""
                ckNnr_Datadec.Checked = False
                ckNnr_Datascad.Checked = False
                ' The containers are disabled and each child is also disabled one by one. The
                ' children's Enabled properties are therefore False in their own right, not only
                ' through their parents.
                fmStatuts4.Enabled = False
                fmPeriodoFatturazione.Enabled = False
                lbNnr_Codcage.Enabled = False
                lbNnr_Codcage2.Enabled = False
                ckNnr_Statusp0.Enabled = False
                ckNnr_Statusp1.Enabled = False
                ckNnr_Statusp2.Enabled = False
                ckNnr_SelezionaPeriodo.Enabled = False
                edNnr_Codcage.Enabled = False
                edNnr_Codcage2.Enabled = False
                ckNnr_Datadec.Enabled = False
                ckNnr_Datascad.Enabled = False
            End If

        Catch ex As Exception
            Dim oErr As System.Exception = ex
            Dim sTypeError As String = GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Gates the period number and year fields. Both branches write the same text: "1" for the
    ''' period and the current year from Year(Now), turned into a string by NTSCStr. After either
    ''' transition the fields hold a valid period-1-of-this-year pair, and the branches differ only
    ''' in enabling and focus.
    ''' </summary>
    Public Overridable Sub ckNnr_SelezionaPeriodo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckNnr_SelezionaPeriodo.CheckedChanged
        Try

            If ckNnr_SelezionaPeriodo.Checked Then
                GctlSetVisEnab(lbNnr_Percorr, False)
                GctlSetVisEnab(lbNnr_Annocorr, False)
                GctlSetVisEnab(edNnr_Percorr, False)
                GctlSetVisEnab(edNnr_Annocorr, False)
                edNnr_Percorr.Text = "1"
                ' Year(Now) reads the local clock, so the default year follows the machine's date
                ' at the moment the box is toggled, not the moment the form opened.
                edNnr_Annocorr.Text = NTSCStr(Year(Now))
                edNnr_Percorr.Focus()
            Else
                edNnr_Percorr.Text = "1"
                edNnr_Annocorr.Text = NTSCStr(Year(Now))
                ' This branch also runs when ckRinnovi_CheckedChanged clears the box. The period
                ' fields are therefore reset and disabled as part of switching renewals off.
                lbNnr_Percorr.Enabled = False
                lbNnr_Annocorr.Enabled = False
                edNnr_Percorr.Enabled = False
                edNnr_Annocorr.Enabled = False
            End If

        Catch ex As Exception
            Dim oErr As System.Exception = ex
            Dim sTypeError As String = GestError(oErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
