' Sets up the data-entry form: Init stores the menu, application and call parameters, picks the
' working company and builds the controls, while InitEntity attaches the document entity and sends
' its remote events to the form's handler.
Imports SytaVan.CLN__STD
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraTab
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD.MSExcel.Constants
Imports DevExpress.Data
Imports SytaVan.CLN_SQL
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Utils
Imports SytaVan.CLN__STD.CLE__DATO

Partial Public Class FRMVENUFE
    Inherits FRM__CHIL

#Region " Inizializzazione e accesso al dataentry "
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                                   Optional ByVal Ditta As String = "" _
                                , Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta argument falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        InitializeComponent()

        ' Read after InitializeComponent, so the designer size becomes the smallest size the form
        ' can shrink to.
        MinimumSize = Size
        Return True
    End Function

    Public Overridable Sub InitEntity(ByRef cleBoll As CLEVEBOLL)
        oCleBoll = cleBoll
        ' GestisciEventiEntity then handles each RemoteEvent the stored entity raises.
        AddHandler oCleBoll.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

#End Region

End Class
