Imports SytaVan.CLN__STD

Partial Class FRMMGELAR_F
    Inherits FRM__CHIL

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)

        Dim i As Integer
        'Gestisco gli eventi inviati dalle entity instanziate all'interno della classe instanziata
        'REMOTE
        If Not IsMyThrowRemoteEvent() Then
            ' This return comes before the base handler, so events that fail the check reach
            ' neither the base class nor this form.
            Exit Sub
        End If
        MyBase.GestisciEventiEntity(sender, e)
        Try

            ' The length check covers only the whole string. Each segment split out below must
            ' also have at least 10 characters, or Substring throws and the Catch ends processing
            ' of the remaining segments.
            If e.TipoEvento.Length < 10 Then Exit Sub
            Dim strs() As String = e.TipoEvento.Split("|"c)

            ' One event can carry several tags separated by "|", and they are handled in the order
            ' given.
            For i = 0 To strs.Length - 1
                ' Only the first 10 characters, including the colon, pick the action. Anything
                ' after them in a segment is ignored.
                Select Case strs(i).Substring(0, 10)
                    Case "STATUSBAR:"
                        lbStatus.Text = e.Message
                        Refresh()
                    Case "SALTALIST:"
                        Salta() : Refresh()
                    Case "VISRISULT:"
                        visRisult()
                End Select
            Next i

        Catch ex As Exception

            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub
    Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", _
                Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        'Chiamata necessaria per la gestione dell'inizializzazione
        InitializeComponent()

        'Assegno la dimensione INIZIALE della form. Il movimento o il ridimensionamento, invece,
        'tengono automaticamente conto della dimensione MINIMA
        Me.MinimumSize = Me.Size

        'Istanzio l'entity relativa alla form 
        Dim strErrore As String = ""
        Dim o As Object = Nothing
        ' On failure the function returns before oCleElar is set, so the caller must not use the
        ' form.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGELAR", "BEMGELAR", _
                     o, strErrore, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128050437330625000, _
                        "ERRORE in fase di creazione Entity:" & vbCrLf & _
                        "|" & strErrore & "|"))
            Return False
        End If

        'Cast dell'oggetto nella classe entity specifica
        oCleElar = CType(o, CLEMGELAR)

        '@IMPORTANTE Gestione REMOTE per gli oggetti NT2004
        bRemoting = Menu.Remoting("BNMGELAR", strRemoteServer, strRemotePort)

        'Gestione eventi Entity lanciati
        AddHandler oCleElar.RemoteEvent, AddressOf Me.GestisciEventiEntity

        ' The RemoteEvent handler is attached before this call, so status messages raised during
        ' entity Init already reach the form.
        If Not oCleElar.Init(oApp, NTSScript, oMenu.oCleComm, "tabanaz", bRemoting, strRemoteServer, strRemotePort) Then Return False
        ' The run reads and writes the lists of the form's company.
        oCleElar.strDittaCorrente = DittaCorrente

        Return True

    End Function

End Class
