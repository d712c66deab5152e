' Sets up this child form by storing the menu, its application and the call parameters, choosing
' the company code and building the controls; the form's initial size then becomes its minimum.
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_CFGCLN
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CFG
Imports SytaVan.CLE__CLN
Imports SytaVan.CLE__CZOO
Imports SytaVan.CLE__MENU
Imports SytaVan.CLN_FUNZIONI
Imports SytaVan.CLN_IMPORTA
Imports SytaVan.CLN_MSG
Imports SytaVan.CLN_STRINGHE
Imports SytaVan.CLN_DATE
Imports SytaVan.CLN_DB_FUNCTIONS
Imports System.Runtime.InteropServices
Partial Public Class FRMCSHLPG
    Inherits FRM__CHIL
#Region "Dichiarazioni"


#End Region
#Region "Standardistica"
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                              Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        '    'Formula la chiave primaria della form
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            ' An empty Ditta argument falls back to the application's own company code.
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""

        InitializeComponent()

        ' This runs after InitializeComponent, so the designer size is the smallest the user can
        ' shrink the form to.
        MinimumSize = Size
        Return True

    End Function

#End Region

  
End Class
