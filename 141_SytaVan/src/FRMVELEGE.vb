' Form that stores the menu, application and active company, builds its designer controls, runs
' the "InitControls" script on load, and closes on OK.
Option Explicit On 
Partial Public Class FRMVELEGE
    Inherits SytaVan.FRM__CHIL

    Public Function Init(ByRef Menu As CLE__MENU, _
                  ByRef Param As CLE__CLDP, _
                  Optional ByVal Ditta As String = "", _
                  Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App
            ' An empty Ditta falls back to the application's company.
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If

            InitializeComponent()
            ' Set after InitializeComponent so the designed size is the smallest allowed.
            Me.MinimumSize = Me.Size

            ' Stays False if any earlier step throws.
            Init = True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)

        Try
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

        ' Reached even when the script throws, since that error is caught above.
        InitControlsBeginEndInit(Me, True)
    End Sub
    Public Overridable Sub FRMVELEGE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            InitControls()


        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            ' OK only closes the form; nothing is saved.
            Me.Close()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

End Class
