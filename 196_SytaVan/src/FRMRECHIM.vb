''' <summary>
''' Shows a prompt taken from the caller's parameters, lets the user enter a closing reason, and
''' reports confirmation through bOk. Init must run first: it stores the menu, app and parameters,
''' sets DittaCorrente and builds the form. Load then sets up the reason field, fills the label from
''' strPar1 and applies rules. If there are no parameters, Load closes the form at once. Confirm
''' sets bOk and closes, while Cancel only closes.
''' </summary>
Public Class FRMRECHIM

    ''' <summary>
    ''' Stays False unless Confirm is clicked, so the caller reads it after closing to tell
    ''' confirmation from cancel or early close.
    ''' </summary>
    Public bOk As Boolean = False
    Public oCallParams As CLE__CLDP

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta falls back to the application's value.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""
        Me.InitializeComponent()
        ' The designer size becomes the minimum, so the form can grow but not shrink.
        MyBase.MinimumSize = MyBase.Size
        Init = True
    End Function

    Public Overridable Sub FRMREMOVG_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'inizializzo i controlli
            InitControls()

            ' Checked after InitControls, so a form without parameters is set up and then closed.
            If oCallParams Is Nothing Then
                Me.Close()
                Exit Sub
            End If

            lbConfermaChiusura.Text = oCallParams.strPar1

            GctlSetRoules()

        Catch ex As Exception
            Dim szCallStack As String
            szCallStack = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub InitControls()
        Me.InitControlsBeginEndInit(Me, False)
        Try
            ' Caps the reason at 255 characters.
            edMotivazione.NTSSetParam(oMenu, oApp.Tr(Me, 130029741952118264, "Motivo chiusura"), 255)

            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            Dim szCallStack As String
            szCallStack = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        ' Runs even when setup failed, because the catch above swallows the error.
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Try
            bOk = True
            Me.Close()

        Catch ex As Exception
            Dim szCallStack As String
            szCallStack = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            Me.Close()

        Catch ex As Exception
            Dim szCallStack As String
            szCallStack = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
