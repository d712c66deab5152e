' Shows a child form whose four buttons each close it and leave a code in nReturn for the caller
' to read afterwards. Init must run before the form loads, because it stores the menu, application
' and call parameters, sets the company code and builds the controls, and the load handler and
' InitControls read oApp. On load, the button images and script hook are applied, then role
' settings.
#Region " Imports "
Option Explicit On
Imports SytaVan.CLN__STD
#End Region

Partial Public Class FRMRESTCO
    Inherits SytaVan.FRM__CHIL

    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Stays 0 when the form closes by cmdAnnulla or any path other than the save and print
    ''' buttons.
    ''' </summary>
    Public nReturn As Integer = 0

#Region " Init "
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' Leaving out Ditta or passing "" both fall back to the application's company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        InitializeComponent()
        ' Taken after InitializeComponent, so the designer size becomes the smallest size the user
        ' can shrink to.
        Me.MinimumSize = Me.Size

        Return True
    End Function
#End Region

#Region " InitControls "
    Public Overridable Sub InitControls()

        InitControlsBeginEndInit(Me, False)

        Try
            ' Any image load error is swallowed, and the remaining images after the failing one
            ' are skipped, leaving those buttons without icons.
            Try
                cmdAnnulla.Image = Image.FromFile(oApp.ChildImageDir & "\exit.gif")
                cmdStampaAVideo.Image = Image.FromFile(oApp.ChildImageDir & "\prnscreen.gif")
                cmdSalva.Image = Image.FromFile(oApp.ChildImageDir & "\save.gif")
                cmdStampa.Image = Image.FromFile(oApp.ChildImageDir & "\print.gif")
            Catch ex As Exception
            End Try

            NTSScriptExec("InitControls", Me, Nothing)

        Catch Err As Exception

            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

        ' The outer Try catches everything, so this closing call is always reached.
        InitControlsBeginEndInit(Me, True)

    End Sub
#End Region

#Region " Form Events "
    Public Overridable Sub FRMRESTCO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            pnAll.Visible = False
            bTouchModeManual = True
            pnAll.Visible = True

            Me.InitControls()
            GctlSetRoules()

        Catch Err As Exception

            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
#End Region

#Region " Buttons "
    Public Overridable Sub cmdSalva_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSalva.Click
        Try
            ' Codes are 1 here, 2 for cmdStampa and 3 for cmdStampaAVideo.
            nReturn = 1
            Me.Close()
        Catch Err As Exception
            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdStampaAVideo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdStampaAVideo.Click
        Try
            nReturn = 3
            Me.Close()
        Catch Err As Exception
            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
        Try
            Me.Close()
        Catch Err As Exception
            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdStampa_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdStampa.Click
        Try
            nReturn = 2
            Me.Close()
        Catch Err As Exception
            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

End Class
