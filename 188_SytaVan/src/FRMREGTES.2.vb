' Sets up a child form over entity CLEREGTES and binds its controls to table REFITES. Init must
' run first: it stores the menu, app and call parameters, picks the current Ditta, builds the
' controls, creates the entity through NTSIstanziaDll, hooks its RemoteEvent and initialises it.
' Bindcontrols then maps edit and label controls to REFITES columns through dcGtes.
' GestisciEventiEntity handles the entity's events, and on CARICAPROMO it reloads the promo data.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.CLE__BASE
Imports SytaVan.CLE__BASN
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP

Partial Public Class FRMREGTES
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Returns False if the entity cannot be created or its own Init fails, so the caller should
    ''' not use the form then.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU,
                         ByRef Param As CLE__CLDP,
                         Optional ByVal Ditta As String = "",
                         Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta argument falls back to oApp.Ditta.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        Me.InitializeComponent()

        ' Taking Size after InitializeComponent stops the form from shrinking below its designed
        ' size.
        MinimumSize = Size

        Dim strE As String = ""
        Dim cEntity As Object = Nothing
        Dim bRet As Boolean
        bRet = NTSIstanziaDll(oApp.ServerDir,
                              oApp.NetDir,
                              "BNREGTES",
                              "BEREGTES",
                              cEntity,
                              strE,
                              False,
                              "",
                              "")
        ' On failure the error text appears between pipes, and the method returns before oCleGtes
        ' is assigned.
        If bRet = False Then
            oApp.MsgBoxErr(oApp.Tr(Me, 129471718030386603, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strE & "|"))
            Return False
        End If
        oCleGtes = CType(cEntity, CLEREGTES)

        bRemoting = Menu.Remoting("BNREGTES", strRemoteServer, strRemotePort)

        ' The handler is attached before oCleGtes.Init, so any RemoteEvent raised during that Init
        ' already reaches GestisciEventiEntity.
        AddHandler DirectCast(oCleGtes, CLE__BASN).RemoteEvent, AddressOf Me.GestisciEventiEntity

        bRet = oCleGtes.Init(oApp, oScript, oMenu.oCleComm, "REFITES", bRemoting, strRemoteServer, strRemotePort)
        If bRet = False Then
            Return False
        End If

        Return True
    End Function

    Public Overridable Sub Bindcontrols()
        Try
            ' Existing bindings are cleared first; the new ones are added only after every
            ' NTSDbField is set.
            NTSFormClearDataBinding(Me)

            edRet_note.NTSDbField = "REFITES.ret_note"
            edRet_dtiniz.NTSDbField = "REFITES.ret_dtiniz"
            edRet_dtscad.NTSDbField = "REFITES.ret_dtscad"
            edRet_coddest.NTSDbField = "REFITES.ret_coddest"
            edRet_tescoll.NTSDbField = "REFITES.ret_tescoll"
            edRet_codrett.NTSDbField = "REFITES.ret_codrett"
            edRet_codtes.NTSDbField = "REFITES.ret_codtes"
            edRet_barcode.NTSDbField = "REFITES.ret_barcode"
            lbXx_coddest.NTSDbField = "REFITES.xx_coddest"
            edRet_intest.NTSDbField = "REFITES.ret_intest"
            lbXx_tescoll.NTSDbField = "REFITES.xx_tescoll"
            lbXx_codrett.NTSDbField = "REFITES.xx_codrett"
            edRet_destes.NTSDbField = "REFITES.ret_destes"
            edRet_contogruppo.NTSDbField = "REFITES.ret_contogruppo"
            edRet_destgruppo.NTSDbField = "REFITES.ret_destgruppo"
            lbXx_contogruppo.NTSDbField = "REFITES.xx_contogruppo"
            lbXx_destgruppo.NTSDbField = "REFITES.xx_destgruppo"

            NTSFormAddDataBinding(dcGtes, Me)
        Catch ex As Exception
            ' Exceptions are passed to GestError and not rethrown, so callers get no failure
            ' signal.
            Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As SytaVan.NTSEventArgs)
        Try
            ' Events that IsMyThrowRemoteEvent rejects get no handling at all, not even the base
            ' one.
            If IsMyThrowRemoteEvent() = False Then
                Exit Sub
            End If

            MyBase.GestisciEventiEntity(sender, e)

            Select Case e.TipoEvento
                ' Other event types get only the base handling.
                Case "CARICAPROMO"
                    dcPromo.DataSource = oCleGtes.dttSharedPromo
                    CaricaUtilizzoTipoTessera()
            End Select

        Catch ex As Exception
            Dim StrErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
