''' <summary>
''' Child form for searching and choosing a budget schema. Init stores the menu, application and
''' parameters, sets the working company and builds the controls; InitEntity must then supply the
''' CLECXBUDG entity before the form loads, because Load reads its dtrSchema row. On load the type
''' combo is filled, the filters are pre-set from that row, and Apri has the entity fill dsNual,
''' whose CASCHEBUT table reaches the read-only grid through dcNual. Confirming or double-clicking
''' stores the current grid row in dtrSelRow, sets bOk and closes the form, so the caller reads
''' those two fields afterwards.
''' </summary>
Public Class FRMCXNUAL
    Inherits FRM__CHIL

    ''' <summary>
    ''' Budget entity that runs the schema query and whose dtrSchema row gives the initial filter
    ''' values; assigned only by InitEntity.
    ''' </summary>
    Public oCleBudg As CLECXBUDG
    ''' <summary>
    ''' Receives the query result; Apri reads its CASCHEBUT table.
    ''' </summary>
    Public dsNual As New DataSet
    ''' <summary>
    ''' Sits between the CASCHEBUT table and the grid, and is re-pointed on every Apri call.
    ''' </summary>
    Public dcNual As New BindingSource
    Public oPar As New CLE__CLDP
    ''' <summary>
    ''' Row chosen by the user, set only when confirming found a current grid row.
    ''' </summary>
    Public dtrSelRow As DataRow
    ''' <summary>
    ''' Stays False unless confirmation found a selected row, so callers should test it before using
    ''' dtrSelRow.
    ''' </summary>
    Public bOk As Boolean

    ''' <summary>
    ''' On an exception the error is handled by GestError and the function ends without Return, so
    ''' it yields the Boolean default False.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Try
            oMenu = Menu
            oApp = oMenu.App
            oPar = Param

            'assegnazione ditta
            If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta

            InitializeComponent()

            ' Taken after InitializeComponent so the designed size becomes the smallest size the
            ' user can resize to.
            MyBase.MinimumSize = MyBase.Size

            Return True
        Catch Excp As Exception
            CLN__STD.GestError(Excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
        End Try

    End Function

    Public Overridable Sub InitEntity(ByRef CleBudg As CLECXBUDG)
        oCleBudg = CleBudg
        ' Entity events are routed to GestisciEventiEntity for as long as the form lives.
        AddHandler oCleBudg.RemoteEvent, AddressOf GestisciEventiEntity
        Return
    End Sub

    Public Overridable Sub InitControls()
        ' The begin/end init pair brackets the setup; the closing call sits outside the Try so it
        ' runs even when a control fails to configure.
        Call InitControlsBeginEndInit(Me, False)
        Try

            edPbt_codgrua.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023231132276, "Gruppo aziende"), 175)
            cbPbt_tipork.NTSSetParam(oApp.Tr(Me, 128759950892728722, "Tipo budget"))
            edPbt_escompg.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129132921061417635, "Esercizio"), 334)
            ' Revision field takes 0 to 999 and starts at "0".
            edPbt_rev.NTSSetParam(oMenu, oApp.Tr(Me, 129132937610700210, "Revisione"), "0", 3, 0, 999)
            edPbt_codtcdc.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129132942089788530, "Tipologia entità"), 329)
            edPbt_coddica.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129273767961856378, "Codice aggregazione budget"), 328, True)
            edPbt_descr.NTSSetParam(oMenu, oApp.Tr(Me, 129284942445353824, "Descrizione"), 0)


            ' Unlike CaricaCombo, this table lists every type code without checking module flags,
            ' so the grid's type column can show a label for any stored value.
            Dim dtbMain As New DataTable
            dtbMain.Columns.Add("cod", GetType(System.String))
            dtbMain.Columns.Add("val", GetType(System.String))
            With dtbMain.Rows
                .Add("*", "--- Tutti ---")
                .Add("E", "Centri di Costo")
                .Add("L", "Linee/Prodotti")
                .Add("C", "Commesse")
                .Add("D", "Divisioni")
                .Add("S", "Stabilimenti/Filiali/Negozi")
                .Add("A", "Articolo/Fase")
                .Add("K", "Cliente")
                .Add("X", "Gruppo")
                .Add("Y", "Ditta")
                .Add("Z", "Aggregazione budget")
            End With
            ' Marks the rows as unchanged so the lookup table starts with no pending edits.
            dtbMain.AcceptChanges()

            grvSchb.NTSSetParam(oMenu, oApp.Tr(Me, 129283376152351669, "Schemi budget"))
            pbt_codgrua.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129283376152507982, "Gruppo aziende"), "0", 4, 0, 9999)
            pbt_tipork.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129283376152664295, "Tipo budget"), dtbMain, "val", "cod")
            pbt_coddica.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129283376152820608, "Cod. Aggreg."), 0, True)
            pbt_codtcdc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129283376152976921, "Tipologia entità"), "0", 4, 0, 9999)
            pbt_escompg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129283376153133234, "Esercizio"), "0", 4, 0, 9999)
            pbt_rev.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129283376153289547, "Revisione"), "0", 4, 0, 9999)
            pbt_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129283376153445860, "Descrizione"), 0, True)
            pbt_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129283376153602173, "Note"), 0, True)
            xx_codgrua.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129283380521756143, "Descr. gruppo aziende"), 0, True)
            xx_coddica.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129283380522224944, "Descr. cod. aggregazione"), 0, True)
            xx_codtcdc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129283380522537478, "Descr. tipologia entità"), 0, True)
            xx_escompg.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129283380522850012, "Descr."), 0, True)

            ckRevisione.NTSSetParam(oMenu, oApp.Tr(Me, 129283376156415807, "Revisione"), "S", "N")

            'Setto a False i permessi sulla griglia
            grvSchb.NTSAllowDelete = False
            grvSchb.NTSAllowUpdate = False
            grvSchb.NTSAllowInsert = False

            'gestione eventi su chiamata alle procedure del designer
            NTSScriptExec("InitControls", Me, Nothing)
        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        Call InitControlsBeginEndInit(Me, True)

    End Sub

    Public Overridable Sub FRMXXNUAL_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Blocco As String = ""
        Try
            InitControls()

            CaricaCombo()
            ' CaricaCombo must run first because SelectedValue can only match a code once the
            ' combo has its data source.
            cbPbt_tipork.SelectedValue = CLN__STD.NTSCStr(oCleBudg.dtrSchema("pbt_tipork"))
            edPbt_codtcdc.Text = CLN__STD.NTSCStr(oCleBudg.dtrSchema("pbt_codtcdc"))
            edPbt_coddica.Text = CLN__STD.NTSCStr(oCleBudg.dtrSchema("pbt_coddica"))
            ' Only for type "X" may the user choose the company group; for every other type the
            ' group comes from the schema row and is locked.
            If cbPbt_tipork.SelectedValue = "X" Then
                edPbt_codgrua.Enabled = True
            Else
                edPbt_codgrua.Text = CLN__STD.NTSCStr(oCleBudg.dtrSchema("pbt_codgrua"))
                edPbt_codgrua.Enabled = False
            End If

            ' Runs the first search with the pre-set filters, then GctlSetRoules is called.
            Apri()
            GctlSetRoules()

        Catch Excp As Exception
            CLN__STD.GestError(Excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
        End Try

    End Sub

    Public Overridable Sub CaricaCombo()
        Dim dtbMain As New DataTable
        Dim isAccPrev As Boolean = False
        Try
            ' Bit 256 of the company's supplementary module flags decides whether types D, S, A,
            ' K, X and Z are offered; E, L, C, Y and the "*" entry are always present.
            isAccPrev = (oMenu.ModuliSupDittaDitt(DittaCorrente) And 256) <> 0

            dtbMain.Columns.Add("cod", GetType(System.String))
            dtbMain.Columns.Add("val", GetType(System.String))
            With dtbMain.Rows
                .Add("*", "--- Tutti ---")
                .Add("E", "Centri di Costo")
                .Add("L", "Linee/Prodotti")
                .Add("C", "Commesse")
                If isAccPrev Then .Add("D", "Divisioni")
                If isAccPrev Then .Add("S", "Stabilimenti/Filiali/Negozi")
                If isAccPrev Then .Add("A", "Articolo/Fase")
                If isAccPrev Then .Add("K", "Cliente")
                If isAccPrev Then .Add("X", "Gruppo")
                .Add("Y", "Ditta")
                If isAccPrev Then .Add("Z", "Aggregazione budget")
            End With
            dtbMain.AcceptChanges()

            ' The data source is assigned before ValueMember and DisplayMember.
            cbPbt_tipork.DataSource = dtbMain
            cbPbt_tipork.ValueMember = "cod"
            cbPbt_tipork.DisplayMember = "val"

        Catch Excp As Exception
            CLN__STD.GestError(Excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
        End Try
    End Sub

    Public Overridable Function Apri() As Boolean


        Try
            ' Every filter is read from the form: numeric fields go through NTSCInt, the
            ' aggregation code and description go as raw text, and the revision number is passed
            ' together with the checkbox state. The result is written into dsNual.
            oCleBudg.ListaSchema(CLN__STD.NTSCInt(edPbt_codgrua.Text), cbPbt_tipork.SelectedValue, CLN__STD.NTSCInt(edPbt_codtcdc.Text), CLN__STD.NTSCInt(edPbt_escompg.Text), edPbt_coddica.Text, ckRevisione.Checked, CLN__STD.NTSCInt(edPbt_rev.Text), edPbt_descr.Text, DittaCorrente, False, 0, "", False, dsNual)
            ' Rebinding on each call makes the grid show the latest CASCHEBUT table.
            dcNual.DataSource = dsNual.Tables("CASCHEBUT")
            grSchb.DataSource = dcNual
            Return True
        Catch Excp As Exception
            CLN__STD.GestError(Excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
        End Try
    End Function

    Public Overridable Sub edPbt_codtcdc_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPbt_codtcdc.Validated
        Dim Blocco As String = ""
        Try
            ' A code that converts to 0 counts as no filter and only clears the description label;
            ' any nonzero code is checked against TABTCDC.
            If CLN__STD.NTSCInt(edPbt_codtcdc.Text) Then
                ' When the code exists, the text ValCodiceDb leaves in Blocco becomes the
                ' description label. Otherwise focus returns to the field, an error is shown, and
                ' both the field and the label are reset.
                If oMenu.ValCodiceDb(edPbt_codtcdc.Text, DittaCorrente, "TABTCDC", "N", Blocco, Nothing, "", "", "") = False Then
                    edPbt_codtcdc.Focus()
                    oApp.MsgBoxErr(oApp.Tr(Me, 129273043606227514, "Tipologia entità inesistente."))
                    edPbt_codtcdc.Text = "0"
                    lbXx_codtcdc.Text = ""
                Else
                    lbXx_codtcdc.Text = Blocco
                End If
            Else
                lbXx_codtcdc.Text = ""
            End If
        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edPbt_codgrua_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPbt_codgrua.Validated
        Dim Blocco As String = ""
        Try
            ' Same pattern as the entity-type check, applied to the company group table TABGRUA;
            ' zero means no filter.
            If CLN__STD.NTSCInt(edPbt_codgrua.Text) Then
                If oMenu.ValCodiceDb(edPbt_codgrua.Text, DittaCorrente, "TABGRUA", "N", Blocco, Nothing, "", "", "") = False Then
                    edPbt_codgrua.Focus()
                    oApp.MsgBoxErr(oApp.Tr(Me, 129133944140796615, "Codice Gruppo Aziende inesistente."))
                    edPbt_codgrua.Text = "0"
                    lbXx_codgrua.Text = ""
                Else
                    lbXx_codgrua.Text = Blocco
                End If
            Else
                lbXx_codgrua.Text = ""
            End If
        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edPbt_escompg_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPbt_escompg.Validated
        Dim Blocco As String = ""
        Try
            ' Same pattern for the fiscal-year table TABESCG; zero means no filter.
            If CLN__STD.NTSCInt(edPbt_escompg.Text) Then
                If oMenu.ValCodiceDb(edPbt_escompg.Text, DittaCorrente, "TABESCG", "N", Blocco, Nothing, "", "", "") = False Then
                    edPbt_escompg.Focus()
                    oApp.MsgBoxErr(oApp.Tr(Me, 129133944484026600, "Codice Esercizio inesistente."))
                    edPbt_escompg.Text = "0"
                    lbXx_escompg.Text = ""
                Else
                    lbXx_escompg.Text = Blocco
                End If
            Else
                lbXx_escompg.Text = ""
            End If
        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edPbt_coddica_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPbt_coddica.Validated
        Dim Blocco As String = ""
        Try
            ' This code is alphanumeric, so the test is for blank text rather than zero, and on
            ' failure it resets to "" instead of "0".
            If edPbt_coddica.Text.Trim <> "" Then
                If oMenu.ValCodiceDb(edPbt_coddica.Text, DittaCorrente, "TABDICA", "S", Blocco, Nothing, "", "", "") = False Then
                    edPbt_coddica.Focus()
                    oApp.MsgBoxErr(oApp.Tr(Me, 129273896348957843, "Codice aggregazione budget inesistente."))
                    edPbt_coddica.Text = ""
                    lbXx_coddica.Text = ""
                Else
                    lbXx_coddica.Text = Blocco
                End If
            Else
                lbXx_coddica.Text = ""
            End If
        Catch Exc As Exception
            CLN__STD.GestError(Exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbPbt_tipork_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPbt_tipork.SelectedValueChanged
        Try
            ' Type "Z" passes the aggregation-code field to GctlSetVisEnab; every other type
            ' simply disables it.
            If cbPbt_tipork.SelectedValue = "Z" Then
                GctlSetVisEnab(edPbt_coddica, False)
            Else
                edPbt_coddica.Enabled = False
            End If
        Catch Excp As Exception
            CLN__STD.GestError(Excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub ckRevisione_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckRevisione.CheckedChanged
        Try
            ' The revision number can only be edited while the revision checkbox is ticked.
            edPbt_rev.Enabled = ckRevisione.Checked
        Catch Excp As Exception
            CLN__STD.GestError(Excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        ' Closing without confirming leaves bOk and dtrSelRow untouched.
        Me.Close()
    End Sub

    Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConferma.Click

        Try
            ' With no current row the form still closes, but bOk and dtrSelRow stay as they were.
            If grvSchb.NTSGetCurrentDataRow() IsNot Nothing Then
                dtrSelRow = grvSchb.NTSGetCurrentDataRow
                bOk = True
            End If
            Me.Close()
        Catch Excp As Exception
            CLN__STD.GestError(Excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
        End Try
    End Sub

    Public Overridable Sub cmdRicerca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRicerca.Click
        Try
            ' Re-runs the search with whatever filters are on screen now.
            Apri()
        Catch Excp As Exception
            CLN__STD.GestError(Excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
        End Try
    End Sub

    Public Overridable Sub grvSchb_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grvSchb.DoubleClick
        Try
            ' Double-clicking a row follows the same path as the confirm button.
            cmdConferma_Click(Me, Nothing)
        Catch Excp As Exception
            CLN__STD.GestError(Excp, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally

        End Try
    End Sub

End Class
