' Hosts the price-list control ceListini for one box code (strLiscCodcas) of an entity. Init
' stores the menu, application, parameters and Ditta value, then builds the components. InitEntity
' must run before the form loads, because Load reads the entity's codes and its shared DataSet. On
' Load, InitControls sets up the control, then the entity's values are passed to it and the lists
' are opened. Plain F5 triggers the control's zoom, and closing is cancelled when the control's
' Salva returns False.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms.Control
Imports System.Drawing.Color

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__BTN
Imports SytaVan.CLE__LOG

Public Class FRMCPLISC
    Inherits FRM__CHIL

    Public oCleLisc As SytaVan.CLECPIMCO
    Public oCallParams As CLE__CLDP
    Public dsLisc As DataSet
    Public dcLisc As New BindingSource

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta falls back to the application's own Ditta.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        InitializeComponent()

        ' Runs after InitializeComponent, so the designed size becomes the smallest size the form
        ' can take.
        MinimumSize = Size

        Return True

    End Function

    Public Overridable Sub InitEntity(ByRef cleLisc As SytaVan.CLECPIMCO)
        oCleLisc = cleLisc
        AddHandler oCleLisc.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()

        ' The matching call with True below still runs when an error has been caught and logged.
        InitControlsBeginEndInit(Me, False)

        Try

            ceListini.NTSSetParam(oMenu, "Listini", "BNCPIMCO", Nothing)

            ceListini.tlbListEsci.Enabled = True

            '*** Definizioni filtro
            ceListini.LcTipo = " "
            ' These are defaults only; Load later replaces LcCodart with the entity's
            ' configuration article code.
            ceListini.LcCodart = ""
            ceListini.LcConto = 0


            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception

            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

    Public Overridable Sub FRMCPLISC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            InitControls()

            lbCasella.Text = oApp.Tr(Me, 130990768898700751, "Casella:") & "   " & oCleLisc.strLiscCodcas & "   " & oCleLisc.strLiscDescas
            ceListini.strCodcas = oCleLisc.strLiscCodcas

            ceListini.LcCodart = oCleLisc.strSe2pCodconf

            ceListini.dsListConfiguratore = Me.oCleLisc.dsShared
            ' Box code, article code and DataSet must all be set before this call, since it opens
            ' the lists from them.
            ceListini.ApriListiniConfiguratore()

            GctlSetRoules()

        Catch ex As Exception

            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub FRMCPLISC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            ' Only a bare F5 is handled; marking it Handled stops further processing of the key.
            If e.KeyCode = Keys.F5 And Not e.Control And Not e.Alt And Not e.Shift Then

                ceListini.tlbListZoom_Click(sender, Nothing)
                e.Handled = True

            End If

        Catch ex As Exception

            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub FRMCPLISC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' A False result from Salva keeps the form open.
            If Not ceListini.Salva Then
                e.Cancel = True
            End If

        Catch ex As Exception

            GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub FRMCPLINC_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Try

            'chiusura oggetti e variabili globali
            dcLisc.Dispose()
            dsLisc.Dispose()

        Catch ex As Exception

        End Try

    End Sub
End Class
