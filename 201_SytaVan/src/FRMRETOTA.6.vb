' Sets up a child form: Init stores the menu, application and call parameters, picks the company
' code and builds the controls, then InitEntity attaches an entity whose remote events go to
' GestisciEventiEntity.
Imports SytaVan.CLN__STD
Imports SytaVan.CLNAppCZOO

Partial Public Class FRMRETOTA 
    Inherits FRM__CHIL

    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        InitializeComponent()

        'Imposto la minima grandezza della maschera
        Me.MinimumSize = Me.Size

        strResto = oApp.Tr(Me, 129412205591713788, "Resto")
        strRimanenza = oApp.Tr(Me, 129412205444369108, "Rimanenza")

        Return True

    End Function

    Public Overridable Overloads Sub InitEntity(ByVal cleGsre As CLEREGSRE)


        Try

            oCleGsre = cleGsre
            'Inizializzo gli eventi dell'oggetto CLE Gsre
            ' perché siano gestiti dalle maschere figlie
            AddHandler oCleGsre.RemoteEvent, AddressOf GestisciEventiEntity

        Catch ex As Exception
            ' Exceptions are logged through GestError, not rethrown.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

End Class
