' Runs a search dialog over serial-numbered items (the NNMATRICS table in dsHlma) and returns the
' user's choice to the caller. The search goes through oCleHlma.Apri, and dcHlma binds the results
' to the grid. FRMCSHLMA_Load restores the filter ticks saved by FRMCSHLMA_FormClosed, then runs a
' first search. Selection marks rows with xx_seleziona = 'S', and cmdSeleziona_Click hands the
' whole dataset back through oParam.oParam. The modal children FRM__HLE3 and FRMCSHLCO share the
' same oCleHlma, so values set on it before ShowDialog, and values it holds afterwards, pass
' between the forms.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Controls
Imports System.ComponentModel
Imports DevExpress.XtraEditors

Partial Public Class FRMCSHLMA
    Inherits SytaVan.FRM__CHIL

#Region " CONTROLS DESCRIPTION "


#End Region

    ''' <summary>
    ''' Saves each filter checkbox as "-1" or "0" under the keys that FRMCSHLMA_Load reads back, so
    ''' the next opening starts with the same ticks. It runs on every close, whether through
    ''' Annulla, Seleziona or the window itself.
    ''' </summary>
    Public Overridable Sub FRMCSHLMA_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        oMenu.SaveSettingBus("BSCSHLMA", "RECENT", ".", "Ottimistico", NTSCStr(IIf(ckOttimistico.Checked, "-1", "0")))
        oMenu.SaveSettingBus("BSCSHLMA", "RECENT", ".", "SelezInUso", NTSCStr(IIf(ckInuso.Checked, "-1", "0")))
        oMenu.SaveSettingBus("BSCSHLMA", "RECENT", ".", "SelezDisinstallata", NTSCStr(IIf(ckDisinstallata.Checked, "-1", "0")))
        oMenu.SaveSettingBus("BSCSHLMA", "RECENT", ".", "SelezPersa", NTSCStr(IIf(ckPersa.Checked, "-1", "0")))
        oMenu.SaveSettingBus("BSCSHLMA", "RECENT", ".", "SelezUsoNoServizi", NTSCStr(IIf(ckUsoNoServizi.Checked, "-1", "0")))
        oMenu.SaveSettingBus("BSCSHLMA", "RECENT", ".", "SelezAltro", NTSCStr(IIf(ckAltro.Checked, "-1", "0")))
        oMenu.SaveSettingBus("BSCSHLMA", "RECENT", ".", "SelezPrincipale", NTSCStr(IIf(ckPrincipale.Checked, "-1", "0")))
        oMenu.SaveSettingBus("BSCSHLMA", "RECENT", ".", "SelezAccessorio", NTSCStr(IIf(ckAccessorio.Checked, "-1", "0")))
    End Sub

    ''' <summary>
    ''' Closes without putting the dataset into oParam.oParam, unlike cmdSeleziona_Click.
    ''' </summary>
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Also reached by a double click on the grid and by Enter on a grid that has rows.
    ''' </summary>
    Public Overridable Sub cmdSeleziona_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSeleziona.Click
        Try
            If dsHlma Is Nothing Then Exit Sub
            If dsHlma.Tables("NNMATRICS") Is Nothing Then Exit Sub
            If dsHlma.Tables("NNMATRICS").Rows.Count > 0 Then
                ' When the user ticked nothing, the row under dcHlma's cursor is marked, so a
                ' non-empty table always returns at least one 'S' row. For example, with three
                ' unmarked rows and the cursor on the second, only the second gets 'S'.
                If dsHlma.Tables("NNMATRICS").Select("xx_seleziona = 'S'").Length = 0 Then dsHlma.Tables("NNMATRICS").Rows(dcHlma.Position).Item("xx_seleziona") = "S"
                ' An empty table closes without setting oParam.oParam, so the caller's value stays
                ' as it was.
                oParam.oParam = dsHlma
            End If
            Me.Close()
        Catch ex As System.Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Runs from the button, from Enter in edDescr, twice on load, and whenever ckCodart changes
    ''' outside loading.
    ''' </summary>
    Public Overridable Sub cmdRicerca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRicerca.Click
        Try
            Dim x As NTSTextBoxStr
            If Not ckPrincipale.Checked And Not ckAccessorio.Checked Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129688540097174426, "Selezionare almeno un tipo matricola."))
                Exit Sub
            End If
            If Not ckInuso.Checked And Not ckDisinstallata.Checked And Not ckPersa.Checked And Not ckUsoNoServizi.Checked And Not ckAltro.Checked Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 130722695554736832, "Attenzione!" & vbNewLine & "Selezionare almeno uno 'Status'."))
                Exit Sub
            End If
            If Not ckPrincipale.Checked And Not ckAccessorio.Checked Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 130722696072336236, "Attenzione!" & vbNewLine & "Selezionare almeno un 'Tipo matricola'."))
                Exit Sub
            End If

            ' Old rows are cleared before the reload, so results of an earlier search never mix
            ' with the new ones.
            dsHlma.Clear()
            ' The box itself is rewritten, not a copy. With the optimistic tick on, "abc" becomes
            ' "*abc*", and an empty box becomes "**", which the next line turns back into empty.
            If ckOttimistico.Checked Then edDescr.Text = "*" & edDescr.Text & "*"
            If edDescr.Text = "**" Then edDescr.Text = ""
            ' Repeated searches would otherwise pile up stars: "*abc*" searched again becomes
            ' "**abc**", which collapses back to "*abc*".
            edDescr.Text = edDescr.Text.Replace("**", "*")
            If edDescr.Text <> "" Then
                ' x is the same control as edDescr, so any non-empty text ends with a star. For
                ' example, "abc" without the optimistic tick becomes "abc*", a prefix search.
                If edDescr.Text.Substring(edDescr.Text.Length - 1) <> "*" Then
                    x = edDescr
                    x.Text &= "*"
                End If
            End If
            ' Stars become % and question marks become _, so "ab?c*" is passed as "ab_c%". The
            ' destination and parent filters are passed as they stand on screen.
            oCleHlma.Apri(dsHlma, DittaCorrente, edDescr.Text.Replace("?", "_").Replace("*", "%"), ckCoddest.Checked, edCoddest.Text, ckPadre.Checked, edPadre.Text, edMatricolaP.Text, edMatrprod.Text)
            dcHlma.DataSource = dsHlma.Tables("NNMATRICS")
            ' Rows are marked unchanged right after loading, so later xx_seleziona edits are the
            ' only changes the table records.
            dsHlma.AcceptChanges()
            grZoom.DataSource = dcHlma
            ' Focus moves to the grid only when something was found; an empty result leaves it
            ' where it was.
            If grvZoom.RowCount > 0 Then grZoom.Focus()
        Catch ex As System.Exception
            ' A search that fails (a condition of the extended fields the database refuses) says why.
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdSelAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSelAll.Click
        Try
            ' Marks every row in the table. With no dataset or no NNMATRICS table, the error is
            ' reported through GestError.
            For Each RowX As System.Data.DataRow In dsHlma.Tables("NNMATRICS").Rows
                RowX.Item("xx_seleziona") = "S"
            Next
        Catch ex As System.Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub cmdDesAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDesAll.Click
        Try
            For Each RowX As System.Data.DataRow In dsHlma.Tables("NNMATRICS").Rows
                ' Mirrors cmdSelAll_Click, setting every row back to 'N'.
                RowX.Item("xx_seleziona") = "N"
            Next
        Catch ex As System.Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Opens FRM__HLE3 modally with strPar1 = "M" and the shared oCleHlma, then rebuilds
    ''' strFxaxWhere from what the dialog leaves in oParam.
    ''' </summary>
    Public Overridable Sub cmdEstensioni_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEstensioni.Click
        Dim oEstensioni As FRM__HLE3 = Nothing
        Try
            Dim oParam As New CLE__CLDP
            oParam.strPar1 = "M"
            oEstensioni = NTSNewFormModal("FRM__HLE3")
            oEstensioni.Init(oMenu, oParam, DittaCorrente)
            oEstensioni.InitEntity(oCleHlma)
            oEstensioni.ShowDialog()
            ' Cleared before reading the result, so a dialog that returns bPar1 false or an empty
            ' strPar1 drops any earlier value.
            oCleHlma.strFxaxWhere = ""
            If oParam.bPar1 And oParam.strPar1 <> "" Then
                ' Keeps the trimmed text without its last character, e.g. " XYZ " gives "XY".
                oCleHlma.strFxaxWhere = Microsoft.VisualBasic.Left(oParam.strPar1.Trim, Len(oParam.strPar1.Trim) - 1)
            End If
        Catch ex As System.Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            If Not oEstensioni Is Nothing Then oEstensioni.Dispose()
            oEstensioni = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Opens FRMCSHLCO for the grid's current row, but only when that row has components.
    ''' </summary>
    Public Overridable Sub cmdComponenti_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdComponenti.Click
        Dim dsComponenti As DataSet = Nothing
        Dim oFrmDati As FRMCSHLCO = Nothing
        Dim oParam As New CLE__CLDP

        Try
            If dsHlma Is Nothing Then Exit Sub
            If dsHlma.Tables("NNMATRICS") Is Nothing Then Exit Sub
            If dsHlma.Tables("NNMATRICS").Rows.Count <= 0 Then Exit Sub
            ' dsComponenti is filled by GetComponenti from the current row's rl_codart and
            ' rl_matric; its table is also named NNMATRICS.
            oCleHlma.GetComponenti(dsComponenti, DittaCorrente, NTSCStr(grvZoom.NTSGetCurrentDataRow("rl_codart")), NTSCStr(grvZoom.NTSGetCurrentDataRow("rl_matric")))
            If dsComponenti.Tables("NNMATRICS").Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129439660336996362, "Nessun componente presente."))
                Exit Sub
            End If

            ' These three fields carry the current row's account, article and serial to FRMCSHLCO,
            ' which reads them from the same oCleHlma given to InitEntity.
            oCleHlma.lHlcoConto = NTSCInt(grvZoom.NTSGetCurrentDataRow("rl_conto"))
            oCleHlma.strHlcoCodart = NTSCStr(grvZoom.NTSGetCurrentDataRow("rl_codart"))
            oCleHlma.strHlcoMatric = NTSCStr(grvZoom.NTSGetCurrentDataRow("rl_matric"))
            oFrmDati = NTSNewFormModal("FRMCSHLCO")
            oFrmDati.Init(oMenu, oParam, DittaCorrente)
            oFrmDati.InitEntity(oCleHlma)
            oFrmDati.ShowDialog()

        Catch ex As System.Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' Disposed in Finally, so the modal form is released even when Init or ShowDialog
            ' fails.
            If Not oFrmDati Is Nothing Then oFrmDati.Dispose()
            oFrmDati = Nothing
        End Try
    End Sub

    Public Overridable Sub FRMCSHLMA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' While true, ckCodart_CheckedChanged ignores the tick changes made below; Finally
            ' clears it again even after an error.
            bOnLoading = True
            InitControls()

            ' The optimistic tick defaults to "0" (off), while the status and type ticks below
            ' default to "-1" (on) when nothing has been saved yet.
            Dim bOttimi As Boolean = oMenu.GetSettingBus("BSCSHLMA", "RECENT", ".", "Ottimistico", "0", " ", "0")
            ckOttimistico.Checked = IIf(bOttimi, True, False)

            Dim bInuso As Boolean = oMenu.GetSettingBus("BSCSHLMA", "RECENT", ".", "SelezInUso", "-1", " ", "-1")
            Dim bDisinst As Boolean = oMenu.GetSettingBus("BSCSHLMA", "RECENT", ".", "SelezDisinstallata", "-1", " ", "-1")
            Dim bPersa As Boolean = oMenu.GetSettingBus("BSCSHLMA", "RECENT", ".", "SelezPersa", "-1", " ", "-1")
            Dim bUsoNoServizi As Boolean = oMenu.GetSettingBus("BSCSHLMA", "RECENT", ".", "SelezUsoNoServizi", "-1", " ", "-1")
            Dim bAltro As Boolean = oMenu.GetSettingBus("BSCSHLMA", "RECENT", ".", "SelezAltro", "-1", " ", "-1")
            Dim bPrinc As Boolean = oMenu.GetSettingBus("BSCSHLMA", "RECENT", ".", "SelezPrincipale", "-1", " ", "-1")
            Dim bAccess As Boolean = oMenu.GetSettingBus("BSCSHLMA", "RECENT", ".", "SelezAccessorio", "-1", " ", "-1")
            ' A search is refused when no status or no type is ticked. So if no saved status or no
            ' saved type is on, all are turned back on rather than opening the form in a state
            ' that can't search.
            If (Not bInuso And Not bDisinst And Not bPersa And Not bUsoNoServizi And Not bAltro) Or (Not bPrinc And Not bAccess) Then
                bInuso = True
                bDisinst = True
                bPersa = True
                bUsoNoServizi = True
                bAltro = True
                bPrinc = True
                bAccess = True
            End If
            ckInuso.Checked = IIf(bInuso, True, False)
            ckDisinstallata.Checked = IIf(bDisinst, True, False)
            ckPersa.Checked = IIf(bPersa, True, False)
            ckUsoNoServizi.Checked = IIf(bUsoNoServizi, True, False)
            ckAltro.Checked = IIf(bAltro, True, False)
            ckPrincipale.Checked = IIf(bPrinc, True, False)
            ckAccessorio.Checked = IIf(bAccess, True, False)

            ' With an article code preset by the caller, ckCodart is ticked and the article
            ' columns are hidden. Without one, ckCodart is unticked and disabled and the columns
            ' go through GctlSetVisEnab.
            If Trim(oCleHlma.strHlmaCodart) <> "" Then
                ckCodart.Checked = True
                GctlSetVisEnab(ckCodart, False)
                rl_codart.Visible = False
                xx_codart.Visible = False
            Else
                ckCodart.Checked = False
                ckCodart.Enabled = False
                GctlSetVisEnab(rl_codart, False)
                GctlSetVisEnab(xx_codart, False)
            End If
            ' Same pattern for the account. Without one, ckCoddest is also unticked and disabled,
            ' so the destination filter cannot be switched on.
            If oCleHlma.lHlmaConto <> 0 Then
                ckConto.Checked = True
                GctlSetVisEnab(ckConto, False)
                rl_conto.Visible = False
                xx_conto.Visible = False
            Else
                ckConto.Checked = False
                ckConto.Enabled = False
                ckCoddest.Checked = False
                ckCoddest.Enabled = False
                GctlSetVisEnab(rl_conto, False)
                GctlSetVisEnab(xx_conto, False)
            End If
            ' The filter boxes always start disabled; the CheckedChanged handlers of ckCoddest and
            ' ckPadre manage them afterwards.
            edCoddest.Enabled = False
            edPadre.Enabled = False
            edMatricolaP.Enabled = False
            edMatrprod.Enabled = False

            ' Cleared before Filtri and the first search, so later events are no longer
            ' suppressed.
            bOnLoading = False

            Filtri()
            cmdRicerca_Click(Me, Nothing)

            ' The search is repeated if applying default values left text in edDescr, so the grid
            ' matches that description.
            GctlSetRoules()
            GctlApplicaDefaultValue(False)
            If edDescr.Text <> "" Then
                cmdRicerca_Click(Me, Nothing)
            End If

            ' A preset query naming rl_conto, rl_coddest or rl_codart (matched as a
            ' case-insensitive substring) locks the matching checkbox.
            If oCleHlma.strHlmaQuery.Trim <> "" Then
                If InStr(oCleHlma.strHlmaQuery.ToLower, "rl_conto") > 0 And ckConto.Enabled Then ckConto.Enabled = False
                If InStr(oCleHlma.strHlmaQuery.ToLower, "rl_coddest") > 0 And ckCoddest.Enabled Then ckCoddest.Enabled = False
                If InStr(oCleHlma.strHlmaQuery.ToLower, "rl_codart") > 0 And ckCodart.Enabled Then ckCodart.Enabled = False
            End If


        Catch ex As System.Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            bOnLoading = False
        End Try
    End Sub

    Public Overridable Sub FRMCSHLMA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Only a bare F5 opens the lookup; F5 with Ctrl, Alt or Shift falls through.
            If e.KeyCode = Keys.F5 And Not e.Control And Not e.Alt And Not e.Shift Then Zoom() : e.Handled = True
            ' Exit Sub ends every Enter here, so Enter never reaches the letter branch below.
            If e.KeyCode = Keys.Enter Then
                If grvZoom.Focused And grvZoom.RowCount > 0 Then
                    e.Handled = True
                    cmdSeleziona_Click(Me, Nothing)
                End If
                If edDescr.Focused Then
                    cmdRicerca_Click(Me, Nothing)
                    NTSKeyDownEnterNotEmulateTabNow()
                End If
                Exit Sub
            End If
            ' Digit, keypad digit and letter keys pressed on the grid start a new description,
            ' replacing the old text.
            If ((e.KeyValue >= 48 And e.KeyValue <= 90) Or (e.KeyValue >= 96 And e.KeyValue <= 105)) And Not e.Alt And Not e.Control And Not e.Shift And grvZoom.Focused Then
                edDescr.Focus()
                edDescr.SelectAll()
                ' Keypad key names are "NumPad0" to "NumPad9", so dropping six characters leaves
                ' the digit.
                If e.KeyValue >= 96 And e.KeyValue <= 105 Then
                    edDescr.Text = e.KeyCode.ToString.Substring(6)
                ElseIf e.KeyValue >= 48 And e.KeyValue <= 57 Then
                    ' Top-row digit key names are "D0" to "D9", so dropping one character leaves
                    ' the digit.
                    edDescr.Text = e.KeyCode.ToString.Substring(1)
                Else
                    ' Letter key names are the upper-case letter itself, so pressing A writes "A".
                    edDescr.Text = e.KeyCode.ToString
                End If
                ' The caret goes to the end so the user can keep typing after the first character.
                edDescr.SelectionStart = edDescr.Text.Length
                e.Handled = True
            End If
        Catch ex As System.Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub grZoom_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grZoom.MouseDoubleClick
        cmdSeleziona_Click(Me, Nothing)
    End Sub

    Public Overridable Sub Zoom()
        Dim edControl As Control = Nothing
        Dim oCleParamZoom As New CLE__PATB
        Try
            ' Only edCoddest has its own lookup, ZOOMDESTDIV, limited to oCleHlma.lHlmaConto
            ' through lContoCF. The box is updated only when the lookup returns a different value;
            ' every other control uses the standard lookup.
            If edCoddest.Focused Then
                SetFastZoom(edCoddest.Text, oCleParamZoom)
                NTSZOOM.strIn = edCoddest.Text
                oCleParamZoom.lContoCF = oCleHlma.lHlmaConto
                NTSZOOM.ZoomStrIn("ZOOMDESTDIV", DittaCorrente, oCleParamZoom)
                If NTSZOOM.strIn <> edCoddest.Text Then edCoddest.Text = NTSZOOM.strIn
            Else
                NTSCallStandardZoom()
            End If
        Catch ex As System.Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub ckCoddest_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckCoddest.CheckedChanged
        Try
            If ckCoddest.Checked Then
                ' When the box is disabled at the moment of ticking, it goes through
                ' GctlSetVisEnab and its value resets to "0".
                If Not edCoddest.Enabled Then
                    GctlSetVisEnab(edCoddest, False)
                    edCoddest.Text = "0"
                End If
            Else
                ' Unticking resets the value to "0", clears the description label and disables the
                ' box. Filtri runs on both branches.
                edCoddest.Text = "0"
                lbXx_coddest.Text = ""
                edCoddest.Enabled = False
            End If
            Filtri()
        Catch ex As System.Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub ckPadre_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckPadre.CheckedChanged
        Try
            ' Follows the ckCoddest pattern for the parent, parent serial and product serial
            ' boxes, but resets them to empty text and does not call Filtri.
            If ckPadre.Checked Then
                If Not edPadre.Enabled Then
                    GctlSetVisEnab(edPadre, False)
                    edPadre.Text = ""
                    GctlSetVisEnab(edMatricolaP, False)
                    edMatricolaP.Text = ""
                    lbXx_padre.Text = ""
                    GctlSetVisEnab(edMatrprod, False)
                    edMatrprod.Text = ""
                End If
            Else
                edPadre.Text = ""
                edMatricolaP.Text = ""
                lbXx_padre.Text = ""
                edMatrprod.Text = ""
                edPadre.Enabled = False
                edMatricolaP.Enabled = False
                edMatrprod.Enabled = False
            End If
        Catch ex As System.Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub ckCodart_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckCodart.CheckedChanged
        Try
            ' The ticks set during FRMCSHLMA_Load are ignored. Any later change reapplies the
            ' filters and searches at once, with no button press.
            If bOnLoading Then Exit Sub
            Filtri()
            cmdRicerca_Click(Me, Nothing)
        Catch ex As System.Exception
            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

End Class
