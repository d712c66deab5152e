' Prepares the form before use by storing the menu, its application object and the call
' parameters, choosing DittaCorrente, building the controls and fixing the starting size as the
' minimum.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLT__TERM
Imports SytaVan.CLE__TERM
Imports SytaVan.CLE__APPL
Imports SytaVan.CLE__MENU
Imports SytaVan.CLN__STARTUP
Imports SytaVan.CLE__LOGIN
Imports SytaVan.CLE__USER

Partial Public Class FRMCSGRA3
    Inherits FRM__CHIL

#Region " Metodo di inizializzazione e parametri"
    ''' <summary>
    ''' Shadows hides the base class Init.
    ''' </summary>
    Public Shadows Function Init(ByRef Menu As CLE__MENU,
                                 ByRef Param As CLE__CLDP,
                                 Optional ByVal Ditta As String = "",
                                 Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta falls back to oApp.Ditta.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        InitializeComponent()

        '	salva dimensioni di default del form
        MinimumSize = Me.Size

        ' Always returns True.
        Return True
    End Function

#End Region


End Class
