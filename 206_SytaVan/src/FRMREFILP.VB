#Region "Imports"
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__BASE
Imports SytaVan.CLNFNZSTR
Imports DevExpress.XtraBars

#End Region

Public Class FRMREFILP
    Inherits FRM__CHIL

    Public oClePuca As CLEREPUCA
    Public oCallParams As CLE__CLDP
    Public dttFilp As DataTable
    Public dcFilp As New BindingSource
    Public lCodrepr As Integer

#Region " Windows Form Designer generated code "

    Public Overloads Function Init(ByRef Menu As CLE__MENU, _
                                   ByRef Param As CLE__CLDP, _
                            Optional ByVal Ditta As String = "", _
                            Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        InitializeComponent()

        MinimumSize = Size
        Return True

    End Function

#End Region

#Region "Codice Entità"
    Public Overridable Sub InitEntity(ByRef ClePuca As CLEREPUCA)
        oClePuca = ClePuca
        AddHandler oClePuca.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub

#End Region

#Region "Init Controls and Load"

    Public Overridable Sub InitControls()

        InitControlsBeginEndInit(Me, False)

        Try

            Try
                Me.tlbZoom.GlyphPath = oApp.ChildImageDir + "\zoom.gif"
                Me.tlbNuovo.GlyphPath = oApp.ChildImageDir + "\new.gif"
                Me.tlbCancella.GlyphPath = oApp.ChildImageDir + "\delete.gif"
                Me.tlbSalva.GlyphPath = oApp.ChildImageDir + "\save.gif"
                Me.tlbRipristina.GlyphPath = oApp.ChildImageDir + "\restore.gif"
                Me.tlbAiuto.GlyphPath = oApp.ChildImageDir + "\help.gif"
                Me.tlbEsci.GlyphPath = oApp.ChildImageDir + "\exit.gif"
            Catch ex As Exception
            End Try

            '------------
            ' Inizializzazione del ToolTip Automatic
            tlbMain.NTSSetToolTip()

            '--------------- Init grid
            grvSelez.NTSSetParam(oMenu, oApp.Tr(Me, 128517787751994000, "Selezione Pagamenti abilitati"))

            Me.pp_codpaga.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129955496685306119, "Pagamento"), 215)
            Me.xx_codpaga.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129955496693431327, "Descr. pagamento"), 0, True)

            Me.pp_contrinc.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129979807790891012, "Contropartita Incasso"), 127)
            Me.xx_contrinc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129979807791047173, "Descr. Contropartita Incasso"), 0, True)

            Me.pp_codpaga.NTSSetRichiesto()
            Me.pp_contrinc.NTSSetRichiesto()

            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

    Public Overridable Sub FRMREFILP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '---------- Load form
            InitControls()

            oClePuca.ApriFilp(Me.oCallParams.strPar1, dttFilp)
            dcFilp.DataSource = dttFilp
            grSelez.DataSource = dcFilp
            GctlSetRoules()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMREFILP_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        If Not Salva() Then e.Cancel = True

    End Sub

#End Region

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick

        Try
            If Not Salva() Then Exit Sub
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick

        Try
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129955556013991170, "Ripristinare la riga corrente?")) = DialogResult.Yes Then
                grvSelez.NTSGetCurrentDataRow.RejectChanges()

            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Try

            NTSCallStandardZoom()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick

        Try

            Me.grvSelez.NTSNuovo("")


        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick

        Try

            If grvSelez.NTSGetCurrentDataRow() Is Nothing Then Exit Sub

            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129955556498697282, "Cancellare la riga selezionata?")) = DialogResult.Yes Then grvSelez.NTSGetCurrentDataRow.Delete()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick

        Try
            Close()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub grvSelez_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvSelez.NTSBeforeRowUpdate
        Try

            If Not Salva() Then
                e.Allow = False
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Function Salva() As Boolean

        Try
            ValidaLastControl()
            Return oClePuca.SalvaFilp(False)

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Function


End Class
