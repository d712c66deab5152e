' A child window shows the rows of the LAVCENTD table from a dataset supplied by its caller in a
' read-only grid, with a toolbar for zoom and exit. The caller is expected to call Init first,
' which sets the menu, application, parameters and company and builds the designer components, and
' then InitEntity, which stores the entity and the dataset and subscribes to the entity's
' RemoteEvent. Loading the form configures the controls and binds the grid to the dataset through
' a BindingSource. On close, the event subscription is removed and the binding source and the
' entity's dsImpe are disposed.
Partial Public Class FRMVEAVME
    Inherits FRM__CHIL

    ''' <summary>
    ''' Holds the parameter object passed to Init.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Sits between the LAVCENTD table and the grid; Load sets its DataSource and FormClosed
    ''' disposes it.
    ''' </summary>
    Public dcAvme As New BindingSource()
    ''' <summary>
    ''' Set by InitEntity and read in Load, so it must be assigned before the form is shown; if it
    ''' is still Nothing, Load raises an exception that GestErr handles and the grid stays unbound.
    ''' </summary>
    Public dsAvme As DataSet = Nothing

    Public frmParent As FRMVEBOLL
    ''' <summary>
    ''' Set by InitEntity; FormClosed unsubscribes from its RemoteEvent and disposes its dsImpe.
    ''' </summary>
    Public oCleBoll As CLEVEBOLL

    Public dtrLavcent As DataRow

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        'Setto il menu chiamante
        oMenu = Menu
        'Setto il puntatore all'applicazione
        oApp = oMenu.App
        oCallParams = Param

        'Se non passo una ditta come parametro, allora prendo quella in sessione
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        'Inizializzo le variabili
        GctlTipoDoc = ""

        Me.InitializeComponent()

        ' Set after InitializeComponent, so the form cannot shrink below its designer size.
        Me.MinimumSize = Me.Size

        Return True

    End Function
    Public Overridable Sub InitEntity(ByRef cleBoll As CLEVEBOLL, ByRef ds As DataSet)

        oCleBoll = cleBoll
        dsAvme = ds

        ' The cast to CLE__BASN exposes RemoteEvent; the matching RemoveHandler is in FormClosed.
        AddHandler CType(oCleBoll, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntity

    End Sub

    Public Overridable Sub InitControls()

        ' Paired with the call at the end of the method, which passes True once setup is done.
        Me.InitControlsBeginEndInit(Me, False)

        Dim dt As New DataTable

        Try

            ' A missing glyph file is ignored, so the remaining setup still runs.
            Try
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.png"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.png"
            Catch ex As Exception

            End Try

            tlbMain.NTSSetToolTip()

            ' Builds the lookup for the lcd_tipo combo, which shows the "val" column and stores
            ' the "cod" column, for example "MS" displayed as "Setup Macchina".
            dt.Columns.Add("cod", GetType(String))
            dt.Columns.Add("val", GetType(String))
            dt.Rows.Add("ME", "Esecuzione Macchina")
            dt.Rows.Add("MS", "Setup Macchina")
            dt.Rows.Add("UE", "Esecuzione Uomo")
            dt.Rows.Add("US", "Setup Uomo")
            dt.AcceptChanges()

            grvRighe.NTSSetParam(oMenu, oApp.Tr(Me, 128230023247061922, "Griglia righe avanzamento MES"))
            ' Whole numbers from 0 to 999999999, with up to 9 digits and no decimals.
            lcd_rigad.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132757508410649205, "Progr."), "0", 9, 0, 999999999)
            lcd_day.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179716728556, "Giorno"), 0, True)
            lcd_shiftdescription.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055179715728556, "Descriz. Turno"), 0, True)
            lcd_eventdate.NTSSetParamDATA(oMenu, oApp.Tr(Me, 133252669574659932, "Data/ora stop"), True, "X", CLN__STD.NTSCDate("01/01/1900 00:00:00"), CLN__STD.NTSCDate("31/12/2099 00:00:00"))
            lcd_shiftstarttime.NTSSetParamDATA(oMenu, oApp.Tr(Me, 133252669574659942, "Inizio Turno"), True, "X", CLN__STD.NTSCDate("01/01/1900 00:00:00"), CLN__STD.NTSCDate("31/12/2099 00:00:00"))
            lcd_shiftendtime.NTSSetParamDATA(oMenu, oApp.Tr(Me, 133252669574659952, "Fine Turno"), True, "X", CLN__STD.NTSCDate("01/01/1900 00:00:00"), CLN__STD.NTSCDate("31/12/2099 00:00:00"))
            lcd_codmacc.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129055180612192033, "Cod. Macchina"), 422, False)
            xx_codmacc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180643934940, "Descr. Macchina"), 0)
            lcd_codcopemes.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180612192043, "Cod. Operaio MES"), 50)
            xx_codcope.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129055180643934040, "Descr. Operaio"), 0)
            lcd_tipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129055179500095705, "Tipo tempo"), dt, "val", "cod")
            lcd_totqta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179002529547, "Tot. Q.tà prodotta"), oApp.FormatQta, 13)
            lcd_qta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129055179002529557, "Q.tà prodotta"), oApp.FormatQta, 13)
            ' The time fields use four decimals and accept values from 0 to 9999999.
            lcd_tottempo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132757573415214407, "Tot. Tempo (base 100)"), "#,##0.0000", 7, 0, 9999999)
            xx_tottempo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132757573380578634, "Tot. Tempo"), "#,##0.0000", 7, 0, 9999999)
            lcd_tempo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132757573415214507, "Tempo (base 100)"), "#,##0.0000", 7, 0, 9999999)
            xx_tempo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 132757573380578734, "Tempo"), "#,##0.0000", 7, 0, 9999999)

            ' With update, insert and delete all disabled, the grid is display-only.
            grvRighe.NTSAllowUpdate = False
            grvRighe.NTSAllowInsert = False
            grvRighe.NTSAllowDelete = False

            ' Runs the customisation script for InitControls after the standard setup, inside the
            ' same error handler.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

        ' Placed outside the Try, so the closing init call runs even when setup fails.
        Me.InitControlsBeginEndInit(Me, True)

    End Sub

    Public Overridable Sub FRMVEAVME_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            InitControls()

            ' Binds through dcAvme rather than directly to the table.
            dcAvme.DataSource = dsAvme.Tables("LAVCENTD")

            grRighe.DataSource = dcAvme
            ' Called only after the grid has its data source.
            GctlSetRoules()

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

    Public Overridable Sub FRMVEAVME_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        Try

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Exit Sub
        End Try
    End Sub

    Public Overridable Sub FRMVEAVME_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        Try
            ' Any error during cleanup, such as oCleBoll being Nothing, is swallowed by the bare
            ' Catch.
            RemoveHandler CType(oCleBoll, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntity
            dcAvme.Dispose()
            oCleBoll.dsImpe.Dispose()
        Catch

        End Try
    End Sub


    Public Overridable Sub tlbZoom_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick


        Dim ctl As System.Windows.Forms.Control = Nothing
        Dim oCleClpm As New CLE__CLDP
        Dim dt As New DataTable()

        Try

            'Cerco il controllo su GctlFocusedActiveChild del frm corrente e lo zoomma
            ctl = Me.NTSFindControlForZoom()

            If ctl Is Nothing Then
                Exit Sub
            End If

            ' Zoom applies only when the focused control's type name contains "NTSGrid".
            If ctl.GetType().ToString().IndexOf("NTSGrid") > -1 Then
                ' Passes the grid cell's current editing value, converted to a string, together
                ' with a new CLE__CLDP before the standard zoom is called.
                SetFastZoom(CLN__STD.NTSCStr(grvRighe.EditingValue), oCleClpm)
                'CALL NTSZoom
                NTSCallStandardZoom()
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            dt.Clear()
            dt.Dispose()
        End Try

    End Sub

    'Pulsante Uscita
    Public Overridable Sub tlbEsci_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick

        Try
            ' Closing raises FormClosing and FormClosed, where the cleanup runs.
            Me.Close()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Sub

End Class
