''' <summary>
''' A filter dialog that collects from/to ranges for operator, closing date, order date, order
''' number, row and phase, plus an order series and a minimum duration, and passes them to a
''' CLEDBAVEX object. Init stores the menu, application and company and builds the components, and
''' InitEntity attaches the CLEDBAVEX object and subscribes to its RemoteEvent. Load then runs
''' InitControls and fills the defaults. OK validates the last control, hands every field's text to
''' CaricaQuery and closes. Cancel empties strQyerySelect and closes.
''' </summary>
Public Class FRMSEBOLL
    Inherits SytaVan.FRM__CHIL

    Public oCleAvex As CLEDBAVEX

    ''' <summary>
    '''  Classe contenete i parametri di CallParams 
    ''' </summary>
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' Each field gets a label, a format and a range: the integer fields allow as many digits as
    ''' their upper bound, so 4 digits gives 0 to 9999, and the duration allows 7 digits with four
    ''' decimals. The script hook runs after the standard setup. The end-init call sits outside the
    ''' Try, so it still runs after an error is logged.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim ctlParent As Control = Me

        InitControlsBeginEndInit(ctlParent, False)

        Try

            edDurata.NTSSetParam(oMenu, oApp.Tr(Me, 128844365341185480, "Durata maggiore di"), "#,####0.0000", 7, 0, 9999999)                  '@@1
            edSerie.NTSSetParam(oMenu, oApp.Tr(Me, 128844365341497114, "Serie ordine"), SytaVan.CLN__STD.SerieMaxLen)                   '@@1
            edFasea.NTSSetParam(oMenu, oApp.Tr(Me, 128844365341652931, "A fase"), "0", 4, 0, 9999)                    '@@1
            edFaseda.NTSSetParam(oMenu, oApp.Tr(Me, 128844365341964565, "Da fase"), "0", 4, 0, 9999)        '@@1
            edRigaa.NTSSetParam(oMenu, oApp.Tr(Me, 128844365342276199, "A riga"), "0", 4, 0, 9999)              '@@1
            edRigada.NTSSetParam(oMenu, oApp.Tr(Me, 128844365342587833, "Da riga"), "0", 4, 0, 9999)       '@@1
            edNumorda.NTSSetParam(oMenu, oApp.Tr(Me, 128844365342899467, "A numero ordine"), "0", 9, 0, 999999999)       '@@1
            edNumordda.NTSSetParam(oMenu, oApp.Tr(Me, 128844365343211101, "Da numero ordine"), "0", 9, 0, 999999999)       '@@1
            edDtorda.NTSSetParam(oMenu, oApp.Tr(Me, 128844365343678552, "A data ordine"), False)        '@@1
            edDtordda.NTSSetParam(oMenu, oApp.Tr(Me, 128844365343990186, "Da data ordine"), False)     '@@1
            edDtchiusa.NTSSetParam(oMenu, oApp.Tr(Me, 128844365344301820, "A data chiusura"), False) '@@1
            edDtchiusda.NTSSetParam(oMenu, oApp.Tr(Me, 128844365344613454, "Da data chiusura"), False)  '@@1
            edOpea.NTSSetParam(oMenu, oApp.Tr(Me, 128844365344769271, "A operatore"), "0", 4, 0, 9999)  '@@1
            edOpeda.NTSSetParam(oMenu, oApp.Tr(Me, 128844365345080905, "Da operatore"), "0", 4, 0, 9999)  '@@2

            ' Both operator bounds share one lookup, so F5 on either field opens the same operator
            ' zoom.
            edOpeda.NTSSetParamZoom("ZOOMTABCOPE")
            edOpea.NTSSetParamZoom("ZOOMTABCOPE")

            NTSScriptExec("InitControls", Me, Nothing)
        Catch Ex As Exception
            Dim strErr As String = CLN__STD.GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

    ''' <summary>
    ''' Must be called before the form loads, because Load reads bVersato and OK calls CaricaQuery
    ''' on this object.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleAvex As CLEDBAVEX)
        oCleAvex = cleAvex
        AddHandler oCleAvex.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    ''' <summary>
    ''' An empty Ditta means the application's current company is used. MinimumSize is read after
    ''' InitializeComponent, so the form cannot shrink below its designed size.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        ' Setto per gestione lanciata tramite script 
        oCallParams = Param

        If Ditta = "" Then
            DittaCorrente = oApp.Ditta
        Else
            DittaCorrente = Ditta
        End If

        GctlTipoDoc = ""
        InitializeComponent()
        MinimumSize = Me.Size

        Return True


    End Function


    ''' <summary>
    ''' ValidaLastControl comes first so a value still being typed is committed before the texts are
    ''' read. If CaricaQuery throws, Close is skipped and the dialog stays open.
    ''' </summary>
    Public Overridable Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try

            ValidaLastControl()
            oCleAvex.CaricaQuery(Me.edOpeda.Text, Me.edOpea.Text, Me.edDtchiusda.Text, Me.edDtchiusa.Text, Me.edDtordda.Text, Me.edDtorda.Text, Me.edNumordda.Text, Me.edNumorda.Text, Me.edRigada.Text, Me.edRigaa.Text, Me.edFaseda.Text, Me.edFasea.Text, Me.edSerie.Text, Me.edDurata.Text)
            Me.Close()

        Catch Ex As Exception
            Me.Cursor = Cursors.Default
            Dim strErr As String = CLN__STD.GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' An empty strQyerySelect is the state Cancel leaves behind.
    ''' </summary>
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        oCleAvex.strQyerySelect = ""
        Me.Close()
    End Sub

    Public Overridable Sub FRMSEBOLL_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Try


            ' Only plain F5 is handled. Ctrl, Alt or Shift combinations fall through, and setting
            ' Handled stops any further key processing.
            If e.KeyCode = Keys.F5 _
               And Not e.Control _
               And Not e.Alt _
               And Not e.Shift Then

                Zoom()
                e.Handled = True
                Exit Sub

            End If


        Catch Ex As Exception
            Dim strErr As String = CLN__STD.GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' The defaults span each field's whole range, so untouched bounds exclude nothing. For
    ''' example, operators run from 0 to 9999, closing dates from yesterday, and order dates from 1
    ''' January of the current year.
    ''' </summary>
    Public Overridable Sub FRMSEBOLL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            InitControls()
            edOpeda.Text = "0"
            edOpea.Text = "9999"
            edDtchiusda.Text = DateAdd(DateInterval.Day, -1, Now).ToShortDateString
            edDtchiusa.Text = "31/12/2099"
            edDtordda.Text = "01/01/" & Year(Now)
            edDtorda.Text = "31/12/2099"
            edNumordda.Text = "0"
            edNumorda.Text = "999999999"
            edRigada.Text = "0"
            edRigaa.Text = "9999"
            edFaseda.Text = "0"
            edFasea.Text = "9999"
            edSerie.Text = " "
            edDurata.Text = Format("0", "0.0000")
            ' When bVersato is False, the lower date bounds widen to 1900 and the title changes.
            If oCleAvex.bVersato = False Then
                edDtchiusda.Text = "01/01/1900"
                edDtordda.Text = "31/12/2099"
                edDtordda.Text = "01/01/1900"
                Me.Text = "Seleziona righe non versate"
            End If
            ' The query is emptied before the rule and default-value routines run. Those routines
            ' come after the hard-coded values, so they can replace them.
            oCleAvex.strQyerySelect = ""
            GctlSetRoules()
            GctlApplicaDefaultValue(False)
            Me.Cursor = Cursors.Default
        Catch Ex As Exception
            Me.Cursor = Cursors.Default
            Dim strErr As String = CLN__STD.GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub Zoom()
        Try

            Dim c As Control
            Dim oTmpPash As CLE__PATB

            ' When no zoom target is found, the method returns without opening anything.
            c = NTSFindControlForZoom()
            If c Is Nothing Then Exit Sub
            oTmpPash = New CLE__PATB

            NTSCallStandardZoom()

        Catch Ex As Exception
            Dim strErr As String = CLN__STD.GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub edSerie_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edSerie.Validated
        Dim strNewVal As String = ""
        Try
            ' The text is rewritten only when TestSerieMaxLen returns something different from
            ' what the user typed.
            strNewVal = CLN__STD.TestSerieMaxLen(edSerie.Text, False)
            If strNewVal <> edSerie.Text Then
                edSerie.Text = strNewVal
            End If
        Catch Ex As Exception
            Dim strErr As String = CLN__STD.GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
