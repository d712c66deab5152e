' Binds a child form to its menu, its application, its call parameters and a company, then routes
' an entity's remote events to the form's handler. The error path in InitEntity reads oApp, which
' Init assigns.
Imports SytaVan.CLN__STD
Imports SytaVan.CLDBETRANS
Imports SytaVan.CLDBETNUM
Imports SytaVan.CLVARGLB
Imports SytaVan.CLNMLINK
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports SytaVan.CLDBENTCOL
Imports SytaVan.CLN__CP
Imports STRUTTURA

Partial Public Class FRMREIMPE
    Inherits FRM__CHIL
#Region "Attributi e oggetti memorizzati"

#End Region

#Region "Eventi Generici delle Form"
#Region "Init"
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        MyBase.oMenu = Menu
        MyBase.oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta falls back to the application's current company.
        If Not Ditta = "" Then
            MyBase.DittaCorrente = Ditta
        Else
            MyBase.DittaCorrente = oApp.Ditta
        End If
        InitializeComponent()
        ' This is set after InitializeComponent, so the designer size becomes the smallest size
        ' the form can be resized to.
        Me.MinimumSize = MyBase.Size
        Return True
    End Function
    Public Overridable Sub InitEntity(ByVal cleGsre As CLEREGSRE)
        Try
            oCleGsre = cleGsre
            ' Removing the handler before adding it leaves one subscription when InitEntity is
            ' called again with the same entity.
            RemoveHandler oCleGsre.RemoteEvent, AddressOf GestisciEventiEntity
            AddHandler oCleGsre.RemoteEvent, AddressOf GestisciEventiEntity
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#End Region

#Region "Altre procedure"
#End Region

End Class
