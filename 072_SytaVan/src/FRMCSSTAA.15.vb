' Switches off the controls of two tab pages of this form and maps the chosen print option to a
' report key and an .RPT file name. Matricole handles NtsTabPage7 and Contratti handles
' NtsTabPage8, each taking a flag. False sets the tab page's Enable to False, runs that tab's
' reset click handler and sets Enabled = False on the listed controls one by one; True instead
' passes each control to GctlSetVisEnab with False. SelReports and SelReport test the option
' buttons opTipoStampa0 to opTipoStampa12 in the same order, so one checked option yields a
' matching pair such as "Reports5" and "BSCSSTA5.RPT".
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLD__STD
Imports SytaVan.CLS__STD
Imports DevExpress.XtraEditors

Partial Public Class FRMCSSTAA
    Inherits FRM__CHIL

#Region " Codice generato da Progettazione Schede "

    ''' <summary>
    ''' Declared WithEvents so handler methods of this partial class can attach to their events with
    ''' a Handles clause; each of these controls is switched off by Contratti in both of its
    ''' branches.
    ''' </summary>
    Public WithEvents ckNnc_Flag11 As SytaVan.NTSCheckBox
    Public WithEvents ckNnc_Flag10 As SytaVan.NTSCheckBox
    Public WithEvents cmdReset7 As SytaVan.NTSButton
    Public WithEvents fmAssistenzaBloccata As SytaVan.NTSGroupBox
    Public WithEvents ckNnc_Assbloc1 As SytaVan.NTSCheckBox
    Public WithEvents ckNnc_Assbloc0 As SytaVan.NTSCheckBox

#End Region

    ''' <summary>
    ''' Overridable, so a derived form can replace how the NtsTabPage7 controls are switched off;
    ''' the result is True when every step ran and False when an exception was logged.
    ''' </summary>
    Public Overridable Function Matricole(ByVal bAbilita As Boolean) As Boolean

        ' With this constant set to True, Case Not bENABLE_TAB matches bAbilita = False and Case
        ' bENABLE_TAB matches True, so exactly one of the two branches runs for any Boolean
        ' argument.
        Const bENABLE_TAB As Boolean = True

        Try
            Select Case bAbilita
                Case Not bENABLE_TAB
                    NtsTabPage7.Enable = False
                    ' The reset click handler runs first, while its controls are still enabled,
                    ' and is reached with Nothing as its event arguments, so it has to work
                    ' without them.
                    cmdReset6_Click(Me, Nothing)

                    lbRl_Codart.Enabled = False
                    lbRl_Matricini.Enabled = False
                    lbRl_Matricfin.Enabled = False
                    lbRl_Incarass.Enabled = False

                    fmStatus2.Enabled = False

                    fmTipoMatricola.Enabled = False

                    ckRl_SelCodart.Enabled = False

                    ckRl_Estensioni.Enabled = False

                    edRl_Codart.Enabled = False
                    edRl_Matricini.Enabled = False
                    edRl_Matricfin.Enabled = False

                    edRl_Incarass.Enabled = False

                    ckRl_Dtrilascio.Enabled = False
                    ckRl_dtacqf.Enabled = False
                    ckRl_Datman1.Enabled = False
                    ckRl_Datman2.Enabled = False
                    ckRl_Dtdisin.Enabled = False
                    ckRl_Status0.Enabled = False
                    ckRl_Status1.Enabled = False
                    ckRl_Status2.Enabled = False
                    ckRl_Status3.Enabled = False
                    ckRl_Status4.Enabled = False
                    ckRl_Tipomatr0.Enabled = False
                    ckRl_Tipomatr1.Enabled = False
                    ckRl_Codartp.Enabled = False

                    cmdRl_Selcodart.Enabled = False
                    cmdRl_Estensioni.Enabled = False

                    cmdReset6.Enabled = False

                ' This branch does not run the reset handler and hands the tab page itself to
                ' GctlSetVisEnab instead of setting its Enable property.
                Case bENABLE_TAB

                    GctlSetVisEnab(NtsTabPage7, False)

                    GctlSetVisEnab(ckRl_SelCodart, False)
                    GctlSetVisEnab(ckRl_Estensioni, False)

                    GctlSetVisEnab(lbRl_Codart, False)
                    GctlSetVisEnab(lbRl_Matricini, False)
                    GctlSetVisEnab(lbRl_Matricfin, False)
                    GctlSetVisEnab(lbRl_Incarass, False)

                    GctlSetVisEnab(fmStatus2, False)
                    GctlSetVisEnab(fmTipoMatricola, False)

                    GctlSetVisEnab(edRl_Codart, False)
                    GctlSetVisEnab(edRl_Matricini, False)
                    GctlSetVisEnab(edRl_Matricfin, False)

                    GctlSetVisEnab(edRl_Incarass, False)

                    GctlSetVisEnab(ckRl_Dtrilascio, False)
                    GctlSetVisEnab(ckRl_dtacqf, False)
                    GctlSetVisEnab(ckRl_Datman1, False)
                    GctlSetVisEnab(ckRl_Datman2, False)
                    GctlSetVisEnab(ckRl_Dtdisin, False)
                    GctlSetVisEnab(ckRl_Status0, False)
                    GctlSetVisEnab(ckRl_Status1, False)
                    GctlSetVisEnab(ckRl_Status2, False)
                    GctlSetVisEnab(ckRl_Status3, False)
                    GctlSetVisEnab(ckRl_Status4, False)
                    GctlSetVisEnab(ckRl_Tipomatr0, False)
                    GctlSetVisEnab(ckRl_Tipomatr1, False)
                    GctlSetVisEnab(ckRl_Codartp, False)

                    GctlSetVisEnab(cmdReset6, False)

            End Select

            ' Reached only when no statement above threw.
            Return True

        Catch Ex As Exception

            ' The error is passed to GestError with the application's error info and log file;
            ' because no Return follows, the function ends and Visual Basic returns the Boolean
            ' default, False.
            Dim sResult As String = GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as Matricole, applied to NtsTabPage8 and its contract-range editors, frames and
    ''' paired option check boxes; Overridable so a derived form can change which controls are
    ''' switched off.
    ''' </summary>
    Public Overridable Function Contratti(ByVal bAbilita As Boolean) As Boolean

        ' As in Matricole, bAbilita = False selects the first Case and True selects the second.
        Const bENABLE_TAB As Boolean = True

        Try
            Select Case bAbilita
                Case Not bENABLE_TAB
                    NtsTabPage8.Enable = False
                    ' The reset7 click handler is called directly with Nothing as its event
                    ' arguments, before any control on the tab is disabled.
                    cmdReset7_Click(Me, Nothing)

                    lbNnc_Numcontrini.Enabled = False
                    lbNnc_Numcontrfin.Enabled = False
                    lbNnc_Codnntc.Enabled = False
                    lbNnc_Datastipini.Enabled = False
                    lbNnc_Datastipfin.Enabled = False
                    lbNnc_Datadec1ini.Enabled = False
                    lbNnc_Datadec1fin.Enabled = False
                    lbNnc_Datascanini.Enabled = False
                    lbNnc_Datascanfin.Enabled = False
                    lbNnc_Codcena.Enabled = False
                    lbNnc_Opabit.Enabled = False

                    fmStatuts3.Enabled = False
                    fmTipoContratto.Enabled = False

                    ' The frame and both of its check boxes, ckNnc_Assbloc0 and ckNnc_Assbloc1
                    ' below, are each disabled separately, since the controls are set one at a
                    ' time rather than through their container.
                    fmAssistenzaBloccata.Enabled = False

                    fmFlag1.Enabled = False

                    fmFlag2.Enabled = False

                    fmTipoSoggetto.Enabled = False

                    fmTipoContratto2.Enabled = False
                    fmStatuts4.Enabled = False
                    fmPeriodoFatturazione.Enabled = False
                    fmSelezionaPeriodo.Enabled = False
                    fmDataDecorrenza.Enabled = False
                    fmDataScadenza.Enabled = False

                    edNnc_Numcontrini.Enabled = False
                    edNnc_Numcontrfin.Enabled = False
                    edNnc_Codnntc.Enabled = False
                    edNnc_Datastipini.Enabled = False
                    edNnc_Datastipfin.Enabled = False
                    edNnc_Datadec1ini.Enabled = False
                    edNnc_Datadec1fin.Enabled = False
                    edNnc_Datascanini.Enabled = False
                    edNnc_Datascanfin.Enabled = False
                    edNnc_Codcena.Enabled = False
                    edNnc_Opabit.Enabled = False

                    ckNnc_Status0.Enabled = False
                    ckNnc_Status1.Enabled = False
                    ckNnc_Status2.Enabled = False
                    ckNnc_Status3.Enabled = False
                    ckNnc_Status4.Enabled = False
                    ckNnc_Status5.Enabled = False
                    ckNnc_Tipocon0.Enabled = False
                    ckNnc_Tipocon1.Enabled = False
                    ckNnc_Tipocon2.Enabled = False
                    ckNnc_Assbloc0.Enabled = False
                    ckNnc_Flag10.Enabled = False
                    ckNnc_Flag20.Enabled = False
                    ckNnc_Clifor0.Enabled = False
                    ckNnc_Assnol0.Enabled = False
                    ckNnc_Assbloc1.Enabled = False
                    ckNnc_Flag11.Enabled = False
                    ckNnc_Flag21.Enabled = False
                    ckNnc_Clifor1.Enabled = False
                    ckNnc_Assnol1.Enabled = False
                    ckRinnovi.Enabled = False

                    cmdReset7.Enabled = False

                ' Unlike the False branch, no reset handler runs here; every control listed there,
                ' from the tab page down to cmdReset7, is passed to GctlSetVisEnab with False.
                Case bENABLE_TAB

                    GctlSetVisEnab(NtsTabPage8, False)

                    GctlSetVisEnab(lbNnc_Numcontrini, False)
                    GctlSetVisEnab(lbNnc_Numcontrfin, False)
                    GctlSetVisEnab(lbNnc_Codnntc, False)
                    GctlSetVisEnab(lbNnc_Datastipini, False)
                    GctlSetVisEnab(lbNnc_Datastipfin, False)
                    GctlSetVisEnab(lbNnc_Datadec1ini, False)
                    GctlSetVisEnab(lbNnc_Datadec1fin, False)
                    GctlSetVisEnab(lbNnc_Datascanini, False)
                    GctlSetVisEnab(lbNnc_Datascanfin, False)
                    GctlSetVisEnab(lbNnc_Codcena, False)
                    GctlSetVisEnab(lbNnc_Opabit, False)

                    GctlSetVisEnab(fmStatuts3, False)
                    GctlSetVisEnab(fmTipoContratto, False)

                    GctlSetVisEnab(fmAssistenzaBloccata, False)

                    GctlSetVisEnab(fmFlag1, False)

                    GctlSetVisEnab(fmFlag2, False)

                    GctlSetVisEnab(fmTipoSoggetto, False)

                    GctlSetVisEnab(fmTipoContratto2, False)
                    GctlSetVisEnab(fmStatuts4, False)
                    GctlSetVisEnab(fmPeriodoFatturazione, False)
                    GctlSetVisEnab(fmSelezionaPeriodo, False)
                    GctlSetVisEnab(fmDataDecorrenza, False)
                    GctlSetVisEnab(fmDataScadenza, False)

                    GctlSetVisEnab(edNnc_Numcontrini, False)
                    GctlSetVisEnab(edNnc_Numcontrfin, False)
                    GctlSetVisEnab(edNnc_Codnntc, False)
                    GctlSetVisEnab(edNnc_Datastipini, False)
                    GctlSetVisEnab(edNnc_Datastipfin, False)
                    GctlSetVisEnab(edNnc_Datadec1ini, False)
                    GctlSetVisEnab(edNnc_Datadec1fin, False)
                    GctlSetVisEnab(edNnc_Datascanini, False)
                    GctlSetVisEnab(edNnc_Datascanfin, False)
                    GctlSetVisEnab(edNnc_Codcena, False)
                    GctlSetVisEnab(edNnc_Opabit, False)

                    GctlSetVisEnab(ckNnc_Status0, False)
                    GctlSetVisEnab(ckNnc_Status1, False)
                    GctlSetVisEnab(ckNnc_Status2, False)
                    GctlSetVisEnab(ckNnc_Status3, False)
                    GctlSetVisEnab(ckNnc_Status4, False)
                    GctlSetVisEnab(ckNnc_Status5, False)
                    GctlSetVisEnab(ckNnc_Tipocon0, False)
                    GctlSetVisEnab(ckNnc_Tipocon1, False)
                    GctlSetVisEnab(ckNnc_Tipocon2, False)
                    GctlSetVisEnab(ckNnc_Assbloc0, False)
                    GctlSetVisEnab(ckNnc_Flag10, False)
                    GctlSetVisEnab(ckNnc_Flag20, False)
                    GctlSetVisEnab(ckNnc_Clifor0, False)
                    GctlSetVisEnab(ckNnc_Assnol0, False)
                    GctlSetVisEnab(ckNnc_Assbloc1, False)
                    GctlSetVisEnab(ckNnc_Flag11, False)
                    GctlSetVisEnab(ckNnc_Flag21, False)
                    GctlSetVisEnab(ckNnc_Clifor1, False)
                    GctlSetVisEnab(ckNnc_Assnol1, False)
                    GctlSetVisEnab(ckRinnovi, False)

                    GctlSetVisEnab(cmdReset7, False)

            End Select

            ' True means every control above was processed; on an exception the Catch block runs
            ' and the function returns the default False.
            Return True

        Catch Ex As Exception

            ' The error is logged through GestError and execution falls out of the Try, so the
            ' caller sees False.
            Dim sResult As String = GestError(Ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    ''' <summary>
    ''' Returns the report key for the checked print option; the If chain tests opTipoStampa0 first,
    ''' so if more than one were checked the lowest index would win.
    ''' </summary>
    Public Overridable Function SelReports() As String

        Try

            ' Each option maps to its index plus one: for example opTipoStampa4 gives "Reports5"
            ' and opTipoStampa12 gives "Reports13".
            If opTipoStampa0.Checked Then
                Return "Reports1"
            ElseIf opTipoStampa1.Checked Then
                Return "Reports2"
            ElseIf opTipoStampa2.Checked Then
                Return "Reports3"
            ElseIf opTipoStampa3.Checked Then
                Return "Reports4"
            ElseIf opTipoStampa4.Checked Then
                Return "Reports5"
            ElseIf opTipoStampa5.Checked Then
                Return "Reports6"
            ElseIf opTipoStampa6.Checked Then
                Return "Reports7"
            ElseIf opTipoStampa7.Checked Then
                Return "Reports8"
            ElseIf opTipoStampa8.Checked Then
                Return "Reports9"
            ElseIf opTipoStampa9.Checked Then
                Return "Reports10"
            ElseIf opTipoStampa10.Checked Then
                Return "Reports11"
            ElseIf opTipoStampa11.Checked Then
                Return "Reports12"
            ElseIf opTipoStampa12.Checked Then
                Return "Reports13"
            Else
                ' No option checked yields an empty string, the same value returned after an
                ' error, so callers cannot tell the two cases apart from the result.
                Return ""
            End If

        Catch Ex As Exception

            ' Any exception reading the options is logged through GestError and turned into an
            ' empty key.
            Dim sResult As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return ""

        End Try

    End Function

    ''' <summary>
    ''' Returns the .RPT file name for the checked print option, testing the options in the same
    ''' order as SelReports, so both functions agree on the chosen index.
    ''' </summary>
    Public Overridable Function SelReport() As String

        Try

            ' Only options 0 and 10 read an extra check box; every other option maps to one fixed
            ' file, BSCSSTA followed by the option index plus one.
            If opTipoStampa0.Checked Then
                ' With ckReportBSCSGCHI unchecked option 0 gives "BSCSSTA1.RPT"; checked, it gives
                ' "BSCSCHIA.RPT" instead.
                If Not ckReportBSCSGCHI.Checked Then
                    Return "BSCSSTA1.RPT"
                Else
                    Return "BSCSCHIA.RPT"
                End If
            ElseIf opTipoStampa1.Checked Then
                Return "BSCSSTA2.RPT"
            ElseIf opTipoStampa2.Checked Then
                Return "BSCSSTA3.RPT"
            ElseIf opTipoStampa3.Checked Then
                Return "BSCSSTA4.RPT"
            ElseIf opTipoStampa4.Checked Then
                Return "BSCSSTA5.RPT"
            ElseIf opTipoStampa5.Checked Then
                Return "BSCSSTA6.RPT"
            ElseIf opTipoStampa6.Checked Then
                Return "BSCSSTA7.RPT"
            ElseIf opTipoStampa7.Checked Then
                Return "BSCSSTA8.RPT"
            ElseIf opTipoStampa8.Checked Then
                Return "BSCSSTA9.RPT"
            ElseIf opTipoStampa9.Checked Then
                Return "BSCSSTA10.RPT"
            ElseIf opTipoStampa10.Checked Then
                ' With ckCoddest checked, option 10 gives "BSCSSTA11_A.RPT" in place of
                ' "BSCSSTA11.RPT".
                If Not ckCoddest.Checked Then
                    Return "BSCSSTA11.RPT"
                Else
                    Return "BSCSSTA11_A.RPT"
                End If
            ElseIf opTipoStampa11.Checked Then
                Return "BSCSSTA12.RPT"
            ElseIf opTipoStampa12.Checked Then
                Return "BSCSSTA13.RPT"
            Else
                ' No option checked yields an empty file name.
                Return ""
            End If

        Catch Ex As Exception

            ' As in SelReports, the error is logged and an empty file name returned.
            Dim sResult As String = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return ""

        End Try

    End Function

End Class
