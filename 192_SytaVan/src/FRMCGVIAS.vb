' Child form that collects the details of a bank cheque: ABI and CAB codes, bank and branch
' descriptions, and cheque number. The caller runs Init before the form loads; loading then sets
' up the edit controls, applies the form's rules and fills default values. When oClescad has been
' assigned, leaving the ABI or CAB field checks the code through it and either fills the matching
' description or restores the previous value. F5 opens a lookup, and the OK and Cancel buttons
' record the outcome in bOk before closing.
Imports BaseFrm.clsBase
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__SQL
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__CLST
Imports SytaVan.CLN__CLN
Imports SytaVan.CLE__EVNT
Imports SytaVan.CLE__PATB
Imports SytaVan.CLN__FIL

Public Class FRMCGVIAS
    Inherits FRM__CHIL

    ''' <summary>
    ''' Parameters handed over by the caller in Init; kept for the form's lifetime.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Validation object for the ABI and CAB fields; while it is Nothing, both Validated handlers
    ''' return without checking anything.
    ''' </summary>
    Public oClescad As CLECGSCAD
    ''' <summary>
    ''' Starts False and becomes True only when OK passes every check, so a form closed any other
    ''' way reports that it was not confirmed.
    ''' </summary>
    Public bOk As Boolean = False

    ''' <summary>
    ''' Always returns True; the menu must be valid because the application object is read from it.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, _
                         ByRef Param As CLE__CLDP, _
                         Optional ByVal Ditta As String = "", _
                         Optional ByRef SharedControls As CLE__EVNT = Nothing _
                         ) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty company code falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        Me.GctlTipoDoc = ""

        InitializeComponent()

        ' Set after InitializeComponent so the designed size becomes the minimum; set earlier, it
        ' would take the form's default size instead.
        Me.MinimumSize = Me.Size

        Return True
    End Function

    Public Sub InitControls()

        ' The control setup runs between two InitControlsBeginEndInit calls, False before and True
        ' after, and the closing call sits outside the Try so it runs even when setup fails.
        Me.InitControlsBeginEndInit(Me, False)
        Try
            edAbi.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128254312165768697, "Codice ABI"), 48)

            edCab.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128254312310692697, "Codice CAB"), 49)

            edBanc1.NTSSetParam(oMenu, oApp.Tr(Me, 128254312325512697, "Descr. banca"), 35, False)

            edBanc2.NTSSetParam(oMenu, oApp.Tr(Me, 128254312342516697, "Descr. filiale"), 35, False)

            edNum.NTSSetParam(oMenu, oApp.Tr(Me, 128254312358272697, "Numereo assegno"), 70, False)

            ' Runs after the fields are configured, so the script sees them already set up.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub FRMCGVIAS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.InitControls()
            ' Rules and defaults are applied after InitControls, once the fields have their
            ' parameters.
            Me.GctlSetRoules()
            Me.GctlApplicaDefaultValue(False)
        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMCGVIAS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim c As Control = Nothing

        Try
            ' Only a bare F5 opens the lookup; with Ctrl, Alt or Shift held the key passes through
            ' unhandled.
            If e.KeyCode = Keys.F5 And Not e.Control And Not e.Alt And Not e.Shift Then
                Me.Zoom()
                e.Handled = True
            End If
        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            ' Checks run in field order and stop at the first failure, so the user sees one
            ' message at a time; a code whose integer value is 0 counts as missing.
            If NTSCInt(edAbi.Text) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128254321209254697, "Indicare il codice ABI"))
                Exit Sub
            End If

            If NTSCInt(edCab.Text) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128254321374302697, "Indicare il codice CAB"))
                Exit Sub
            End If

            If edBanc1.Text = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128254321392710697, "Indicare la descrizione della banca"))
                Exit Sub
            End If

            If edBanc2.Text = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128254322064134697, "Indicare la descrizione della filiale"))
                Exit Sub
            End If

            If edNum.Text = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128254322080358697, "Indicare il numero dell'assegno"))
                Exit Sub
            End If

            bOk = True
            Me.Close()

        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            bOk = False
            Me.Close()
        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Remembers the focused control and gives focus back to it after the lookup; if no control has
    ''' focus, nothing happens.
    ''' </summary>
    Public Overridable Sub Zoom()
        Dim c As Control = Nothing
        Dim FormPatb As New CLE__PATB

        Try
            c = NTSFindControlFocused(Me)
            If c Is Nothing Then Exit Sub

            If edCab.Focused Then
                SetFastZoom(edCab.Text, FormPatb)

                ' The CAB lookup gets the current CAB as input and the ABI as its description
                ' argument, so a CAB is searched within its ABI.
                NTSZOOM.strIn = Me.edCab.Text
                FormPatb.strDescr = Me.edAbi.Text
                NTSZOOM.ZoomStrIn("ZOOMABICAB", Me.DittaCorrente, FormPatb)

                ' Leaves the field alone when the lookup returns an empty result or the same
                ' value.
                If NTSZOOM.strIn <> Me.edCab.Text And NTSZOOM.strIn <> "" Then
                    Me.edCab.Text = NTSZOOM.strIn
                End If
            Else
                Me.NTSCallStandardZoom()
            End If

            c.Focus()

        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edAbi_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edAbi.Validated
        Dim sOutput As String = ""

        Try
            If oClescad Is Nothing Then
                Exit Sub
            End If

            ' On failure the field goes back to its previous value; for example, an ABI typed over
            ' a valid one that fails the check restores the old code, and the bank description is
            ' left unchanged.
            If oClescad.edAbi_Validated(NTSCInt(Me.edAbi.Text), sOutput) = False Then
                Me.edAbi.Text = NTSCStr(Me.edAbi.OldEditValue)
            Else
                Me.edBanc1.Text = sOutput
            End If

        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edCab_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edCab.Validated
        Dim sOutput As String = ""

        Try
            If oClescad Is Nothing Then
                Exit Sub
            End If

            ' The ABI is passed as well, so a CAB is checked against the ABI currently entered;
            ' changing the ABI later does not recheck the CAB.
            If oClescad.edCab_Validated(NTSCInt(Me.edAbi.Text), NTSCInt(Me.edCab.Text), sOutput) = False Then
                Me.edCab.Text = NTSCStr(Me.edCab.OldEditValue)
            Else
                Me.edBanc2.Text = sOutput
            End If

        Catch ex As Exception
            Dim sErr As String
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
