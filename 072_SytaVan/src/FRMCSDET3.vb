' Shows a read-only grid of detail rows for the entity it is handed. Init runs first, storing the
' menu, application, call parameters and company and building the designer controls. InitEntity
' must also run before the form loads, because the Load handler asks that entity to fill dsDett.
' On load the grid columns are set up, the data is fetched and bound through dcDett, and the form
' closes at once if the fetch fails. The toolbar offers zoom, help and exit, and closing the form
' disposes the data objects.
Partial Public Class FRMCSDET3
    Inherits SytaVan.FRM__CHIL

    Public oCleStaa As CLECSSTAA                            'Entità che stò gestendo
    Public oCallParams As CLE__CLDP                         'Parametri x il Get
    ''' <summary>
    ''' Filled by oCleStaa.DettApri during Load, which must supply a table named "TABELLA" for the
    ''' binding to work.
    ''' </summary>
    Public dsDett As New DataSet
    ''' <summary>
    ''' Sits between the grid and the "TABELLA" table, so the grid never binds to the DataSet
    ''' directly.
    ''' </summary>
    Public dcDett As New BindingSource
    Public dttDett As DataTable = Nothing
    Public dtrDett As DataRow() = Nothing

    ''' <summary>
    ''' Returns True once setup finishes; an exception thrown inside propagates to the caller rather
    ''' than yielding False.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, _
                         ByRef Param As CLE__CLDP, _
                  Optional ByVal Ditta As String = "", _
                            Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Init = False
        Me.oMenu = Menu
        Me.oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta means the application's current company is used, so passing "" and
        ' omitting the argument behave the same.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        InitializeComponent()

        'Impedisce di ridurre il form sotto le dimensioni iniziali
        Me.MinimumSize = Me.Size

        ' MinimumSize is taken after InitializeComponent, so the designer size of the form becomes
        ' the smallest size the user can shrink it to.
        Init = True

    End Function

    Public Overridable Sub InitControls()

        ' The False and True calls bracket all control setup. The closing call sits outside the
        ' Try, so it runs even when setup fails and the error is logged.
        InitControlsBeginEndInit(Me, False)

        Try
            'Imposta le immagini della toolbar
            Try
                ' Each glyph path joins the application's child image folder with a file name, for
                ' example a folder C:\img gives C:\img\zoom.gif. A failure here only skips the
                ' remaining images.
                tlbZoom.GlyphPath = (oApp.ChildImageDir & "\zoom.gif")
                tlbStrumenti.GlyphPath = (oApp.ChildImageDir & "\options.gif")
                tlbGuida.GlyphPath = (oApp.ChildImageDir & "\help.gif")
                tlbEsci.GlyphPath = (oApp.ChildImageDir & "\exit.gif")
            Catch ex As Exception
                'Se un'immagine manca resta quella di default
            End Try
            tlbMain.NTSSetToolTip()

            'Imposta le colonne della griglia
            grvDett.NTSSetParam(oMenu, oApp.Tr(Me, 128788386634737149, "Dettaglio"))
            ri_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704606753294, "Articolo"), 0, True)
            ri_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704606909779, "Descr. articolo"), 0, True)
            ri_desint.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704607066264, "Descrizione 2"), 0, True)
            ri_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704607222749, "Note"), 0, True)
            ri_unmis.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704607379234, "U.M."), 0, True)
            ' Numeric columns pass a format mask and a width. Code columns also pass bounds that
            ' match their digit count: 4 digits allow 0 to 9999, and 9 digits allow up to
            ' 999999999.
            ri_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459704607535719, "Quantità"), "#,##0.00", 15)
            ri_prezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459704607692204, "Costo un."), "#,##0.00", 15)
            ri_valore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459704607848689, "Valore"), "#,##0.00", 15)
            ri_tipoadde.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704608005174, "Tipo addebito"), 0, True)
            ri_unmisfa.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704608161659, "U.M. fatt."), 0, True)
            ri_quantfa.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459704608318144, "Qtà fatt."), "#,##0.00", 15)
            ri_prezzofa.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459704608474629, "Prezzo fatt."), "#,##0.00", 15)
            ' The billed value (xx_valore), set up as a text column.
            xx_valore.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704608631114, "Valore fatt."), 0, True)
            ri_codiva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459704608787599, "Codice Iva"), "0", 4, 0, 9999)
            tb_desciva.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704608944084, "Descr. Iva"), 0, True)
            ri_controp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459704609100569, "Contropartita"), "0", 4, 0, 9999)
            tb_descove.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704609257054, "Descr. contropartita"), 0, True)
            ri_causale.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459704609413539, "Causale"), "0", 4, 0, 9999)
            tb_descaum.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704609570024, "Descr. causale"), 0, True)
            ri_codmaga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459704609726509, "Magazzino"), "0", 4, 0, 9999)
            tb_desmaga.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704609882994, "Descr. magazzino"), 0, True)
            ri_conferm.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704610039479, "Offerta"), 0, True)
            ri_genimp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704610195964, "Generato impegno"), 0, True)
            ri_matric.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704610352449, "Matricola"), 0, True)
            ri_codcena.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459704610508934, "Centro CA"), "0", 4, 0, 9999)
            tb_descena.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704610665419, "Descr. centro CA"), 0, True)
            ri_contoca.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459704610821904, "Conto CA"), "0", 9, 0, 999999999)
            ac_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704610978389, "Descr. conto CA"), 0, True)
            ri_codcfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704611134874, "Linea/famiglia"), 0, True)
            tb_descfam.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704611291359, "Descr. linea/famiglia"), 0, True)
            ri_fatturato.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704611447844, "Fatturato"), 0, True)
            ri_scamat.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704611604329, "Scaricato"), 0, True)
            ri_commeca.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459704611760814, "Commessa"), "0", 9, 0, 999999999)
            co_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704611917299, "Descr. commessa"), 0, True)
            xx_tipoimp.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704612073784, "Tipo impegno"), 0, True)
            ri_motipork.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704612230269, "ri_motipork"), 0, True)
            ri_moanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459704612386754, "Anno impegno"), "0", 4, 0, 9999)
            ' The two series columns take their length limit from CLN__STD.SerieMaxLen rather than
            ' a fixed value.
            ri_moserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704612543239, "Serie impegno"), CLN__STD.SerieMaxLen, True)
            ri_monumord.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459704612699724, "Numero impegno"), "0", 9, 0, 999999999)
            ri_moriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459704612856209, "Riga impegno"), "0", 9, 0, 999999999)
            xx_tiposcar.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704613012694, "Tipo scarico"), 0, True)
            ri_mmtipork.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704613169179, "ri_mmtipork"), 0, True)
            ri_mmanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459704613325664, "Anno scarico"), "0", 4, 0, 9999)
            ri_mmserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129459704613482149, "Serie scarico"), CLN__STD.SerieMaxLen, True)
            ri_mmnumdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459704613638634, "Numero scarico"), "0", 9, 0, 999999999)
            ri_mmriga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129459704613795119, "Riga scarico"), "0", 9, 0, 999999999)

            'La griglia è in sola lettura
            grvDett.NTSAllowInsert = False
            ' Insert, update and delete are all refused, and the grid is disabled as well, so rows
            ' can only be viewed.
            grvDett.NTSAllowUpdate = False
            grvDett.NTSAllowDelete = False
            grvDett.Enabled = False

            ' Runs after every column is configured, so any script hooked to "InitControls" sees
            ' the finished setup and can change it.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

    ''' <summary>
    ''' Each call adds another RemoteEvent subscription, so calling it twice makes
    ''' GestisciEventiEntity run twice for every event.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleStaa As CLECSSTAA)

        oCleStaa = cleStaa
        AddHandler oCleStaa.RemoteEvent, AddressOf GestisciEventiEntity

    End Sub

    ''' <summary>
    ''' Order matters here: the columns are configured before any data arrives, the data is bound
    ''' before GctlSetRoules runs, and the cursor is reset on both the success and error paths.
    ''' </summary>
    Public Overridable Sub FRMCSDET3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            'Imposta l'aspetto dei controls del form
            Call InitControls()

            'Carica grid dettaglio
            If Not oCleStaa.DettApri(DittaCorrente, dsDett) Then
                ' When DettApri reports failure the form closes immediately and the grid is never
                ' bound.
                Me.Close()
                Exit Sub
            End If

            ' If DettApri succeeds but produces no table named "TABELLA", the binding source
            ' receives Nothing and the grid stays empty.
            dcDett.DataSource = dsDett.Tables("TABELLA")
            grDett.DataSource = dcDett

            'Abilitazione dei componenti base delle maschere.
            GctlSetRoules()

            Me.Cursor = Cursors.Default

        Catch ex As Exception

            Me.Cursor = Cursors.Default

            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub FRMCSDET3_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            ' Both objects are disposed once the form has closed. Any error raised while disposing
            ' is ignored, so closing never shows an error.
            dcDett.Dispose()
            dsDett.Dispose()

        Catch ex As Exception
        End Try

    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, _
            ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
            Handles tlbZoom.ItemClick

        Dim c As Control = Nothing
        Dim oPATB As New CLE__PATB

        Try

            'Ricava da GotFocus il riferimento al controllo che ha lo zoom attivo
            c = NTSFindControlForZoom()
            ' With no control holding zoom focus, the click does nothing.
            If c Is Nothing Then Exit Sub

            Call NTSCallStandardZoom()

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbGuida_ItemClick( _
            ByVal sender As System.Object, _
            ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
            Handles tlbGuida.ItemClick

        ' Sends the F1 key to the focused control, so help is handled the same way as when the
        ' user presses F1.
        Call SendKeys.Send("{F1}")

    End Sub

    Public Overridable Sub tlbEsci_ItemClick( _
            ByVal sender As Object, _
            ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
            Handles tlbEsci.ItemClick

        ' Closing here raises FormClosed, which disposes the grid's binding source and data set.
        Me.Close()

    End Sub

End Class
