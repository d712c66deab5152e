' Prepares the child form: Init stores the menu, application and parameter objects, chooses the
' company code and builds the controls, and InitEntity links the budget entity so its remote
' events reach the form's handler.
Imports SytaVan.CLN__STD
Imports System.Data.OleDb
Imports SytaVan.CLN__CMN
Imports SytaVan.CLE__BASE

Partial Public Class FRMCXSESC
	Inherits FRM__CHIL

	' ** Parametri

       Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
           ' Stays False unless every step finishes; any exception is reported through GestError
           ' instead of being raised.
           Init = False
           Try
               ' ** Recupera parametri
               oMenu = Menu
               oApp = oMenu.App
               oPar = Param

               ' ** Imposta ditta
               If Ditta <> "" Then
                   ' An empty Ditta falls back to the application's company.
                   DittaCorrente = Ditta
               Else : DittaCorrente = oApp.Ditta
               End If

               ' ** Inizializza controlli
               InitializeComponent()

               ' ** A parte: ridimensiona form
               Me.MinimumSize = New Size(Me.Size.Width, Me.Size.Height)

               Init = True

           Catch ex As Exception
               CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
           End Try
       End Function

       Public Overridable Sub InitEntity(ByRef CleBudg As CLECXBUDG)
           oCleBudg = CleBudg
           AddHandler oCleBudg.RemoteEvent, AddressOf GestisciEventiEntity
       End Sub

   End Class
