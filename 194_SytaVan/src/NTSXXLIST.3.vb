' Hosts a grid of price lists (listini) for an article, customer or supplier, backed by a
' CLEXXLIST entity that does the loading. NTSSetParam must run first, with the control already
' placed on a FRM__CHIL form: it stores the menu, application and parent form, creates and
' initialises the entity, sets the calling child name, then runs InitControls and fills the
' unit-of-measure combo. The Lc* properties read and write filter values held on the entity, and
' the Lc* getters return defaults until NTSSetParam has set strNomeCampo. ApriListini loads rows
' through the entity's Apri into dsList. ApriListiniConfiguratore instead filters rows already
' held in dsListConfiguratore. Both then bind the result to grList through dcList.
Imports SytaVan.CLN__STD

Partial Public Class NTSXXLIST
    Inherits NTSUserControl


    ''' <summary>
    ''' The designer size becomes the minimum, so the host form can never shrink the control below
    ''' its designed layout.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.MinimumSize = Me.Size
    End Sub

    ''' <summary>
    ''' Receives the entity's RemoteEvent (hooked in NTSSetParam) and hands it to the parent form; e
    ''' is ByRef so changes made by the parent reach the entity, and any exception is logged here
    ''' instead of going back into the entity.
    ''' </summary>
    Public Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Dim cSender As Control = Nothing

        Try
            Me.oParent.GestisciEventiEntity(sender, e)

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Called from NTSSetParam once oApp, oMenu, oParent and oCleList are set, since every line
    ''' below uses them; the begin/end init pair brackets all setup, and the closing call sits
    ''' outside the Try so it still runs when setup throws.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim dttListino As DataTable
        Dim ex As Exception
        Dim errMessage As String

        oParent.InitControlsBeginEndInit(Me, False)
        Try

            'Immagini per la toolbar dei dettagli
            Try
                tlbListNuovo.GlyphPath = oApp.ChildImageDir + "\recnew.gif"
                tlbListSalva.GlyphPath = oApp.ChildImageDir + "\recagg.gif"
                tlbListCancella.GlyphPath = oApp.ChildImageDir + "\recdelete.gif"
                tlbListRipristina.GlyphPath = oApp.ChildImageDir + "\recrestore.gif"
                tlbListZoom.GlyphPath = oApp.ChildImageDir + "\zoom.gif"
                tlbListEsci.GlyphPath = oApp.ChildImageDir + "\exit.gif"
            Catch ex
            End Try

            ' Source table for the list-type combo: " " generic, "C" customer-specific, "F"
            ' supplier-specific; the "F" row is left out when the caller is BNCPIMCO, which relies
            ' on NTSSetParam setting strChildParent before calling this method.
            dttListino = New DataTable
            dttListino.Columns.Add("cod", GetType(String))
            dttListino.Columns.Add("val", GetType(String))
            dttListino.Rows.Add(New Object() {" ", "Generico"})
            dttListino.Rows.Add(New Object() {"C", "Specifico cliente"})
            If oCleList.strChildParent <> "BNCPIMCO" Then
                dttListino.Rows.Add(New Object() {"F", "Specifico fornitore"})
            End If
            dttListino.AcceptChanges()

            cbTipolistino.DataSource = dttListino
            cbTipolistino.ValueMember = "cod"
            cbTipolistino.DisplayMember = "val"

            ' Each label goes through oApp.Tr with a numeric key and the fallback text shown, so
            ' the caption can be translated.
            grvList.NTSSetParam(oMenu, oApp.Tr(Me, 128448857602376000, "Griglia listini"))
            cbTipolistino.NTSSetParam(oApp.Tr(Me, 128448891663990000, "Tipo listino"))
            edCodvalu.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128448891664302000, "Valuta"), 301)

            ' These option values ("A", "E", "D", "T") are what the option controls carry;
            ' ApriListini reads only their Checked state.
            opValAltro.NTSSetParam(oMenu, oApp.Tr(Me, 128448891664458000, "Altro"), "A")
            opValEur.NTSSetParam(oMenu, oApp.Tr(Me, 128448891664614000, "Euro"), "E")

            ckPromo.NTSSetParam(oMenu, oApp.Tr(Me, 128802055933292720, "Prezzi in promozione"), "S", "N")

            edDtval.NTSSetParam(oMenu, oApp.Tr(Me, 128448891664770000, "Data validità listino"), False)
            opValDay.NTSSetParam(oMenu, oApp.Tr(Me, 128448891664926000, "Valido il"), "D")
            opValTutti.NTSSetParam(oMenu, oApp.Tr(Me, 128448891665082000, "Tutti"), "T")

            lc_codart.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 128802056783303600, "Cod. articolo"), 1, False)
            xx_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128802056054700524, "Descr. articolo"), 0, True)

            lc_fase.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128802056090169728, "Fase"), 2)
            ' Ties the phase column to the article column through ArtiPerFase, as lc_coddest is
            ' tied to lc_conto through CliePerDestdiv below.
            lc_fase.ArtiPerFase = lc_codart
            xx_fase.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128802056104701164, "Descr. fase"), 0, True)

            lc_codlavo.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128802056161108136, "Cod.lav."), 190)
            xx_codlavo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128802056181108392, "Descr.lav."), 0, True)

            lc_conto.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128802056194702316, "Cliente/forn."), 3)
            xx_conto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128802056209390004, "Descrizione"), 0, True)

            lc_coddest.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130584381926511480, "Destinazione diversa"), 8)
            lc_coddest.CliePerDestdiv = lc_conto
            xx_coddest.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130584381905755382, "Descrizione destinazione diversa"), 0, True)

            lc_tipo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128802056220796400, "Tipo"), 1, False)
            lc_codvalu.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128802056234702828, "Valuta"), 301)
            xx_codvalu.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128802056247515492, "Descr.valuta"), 0, True)

            lc_listino.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128802056260796912, "Listino"), 193)
            lc_prezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128802056295641108, "Prezzo"), oApp.FormatPrzUn, 15)
            lc_daquant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128802056306891252, "Da quantità"), oApp.FormatQta, 15)
            lc_aquant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128802056320016420, "A quantità"), oApp.FormatQta, 15)
            ' Both date columns are limited to the range 01/01/1900 to 31/12/2099; they differ
            ' only in the third argument, False for lc_datagg and True for lc_datscad.
            lc_datagg.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128802056350329308, "Data aggiorn."), False, "D", _
                NTSCDate(IntSetDate("01/01/1900")), NTSCDate(IntSetDate("31/12/2099")))
            lc_datscad.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128802056362048208, "Data scad."), True, "D", _
                NTSCDate(IntSetDate("01/01/1900")), NTSCDate(IntSetDate("31/12/2099")))
            lc_codtpro.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128802056377673408, "Cod. promoz."), 288)
            xx_codtpro.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128802056391267332, "Descr. promoz."), 0, True)
            xx_codarfo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128802056405173760, "Cod.art.cli/for"), 0, True)

            lc_perqta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128802056417517668, "Q.tà prezzo"), "#,##0", 15)

            lc_netto.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128802056464237016, "Prezzo netto"), "S", "N")

            lc_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128802056507206316, "Note"), 255, True, True)
            xx_listino.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128802056535175424, "Descr. listino"), 0, True)
            xx_desint.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128802056553300656, "Descr. interna art."), 0, True)
            '------------------------------------

        Catch ex
            ' The error is logged and shown, and execution carries on so the end-init call below
            ' still runs.
            errMessage = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        Me.oParent.InitControlsBeginEndInit(Me, True)

    End Sub

    ''' <summary>
    ''' Entry point that wires the control; the order matters because later steps read what earlier
    ''' ones set (oApp before any Tr call, oParent before the remoting settings, strChildParent
    ''' before InitControls).
    ''' </summary>
    Public Sub NTSSetParam(ByRef Menu As CLE__MENU, ByVal NomeCampo As String, _
            ByVal ChildChiamante As String, ByRef Param As CLE__CLDP)

        Dim errMessage As String
        Dim strRiga As String
        Dim arrRighe() As String
        Dim objEnt As Object

        Dim strErrore As String

        Try
            '-------------------------------------------------------------
            'Set dell'Oggetto Menu. Ci servirà set Connection e tutte le altre
            'proprietà per la gestione della connessione
            '-------------------------------------------------------------
            oMenu = Menu
            oApp = oMenu.oApp
            Me.strNomeCampo = NomeCampo

            Me.oCallParams = Param

            ' oParent is used on the following lines, so the control must already sit on a
            ' FRM__CHIL form when this runs.
            Me.oParent = CType(Me.FindForm(), FRM__CHIL)

            '-------------------------------------------------------------
            'Gestione creazione dell'entity
            '-------------------------------------------------------------

            strErrore = ""
            objEnt = Nothing

            ' If the entity cannot be created, an error box is shown and the method exits with
            ' oCleList still Nothing, so the Lc* properties fall back to their default returns.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNXXLIST", "BEXXLIST", _
                   objEnt, strErrore, False, "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128271029889882656, "ERRORE in fase di creazione Entity:" & vbCrLf) & strErrore)
                Exit Sub
            End If

            oCleList = CType(objEnt, CLEXXLIST)

            ' Remoting settings are read before Init because Init receives bRemoting, the server
            ' and the port.
            Me.oParent.bRemoting = Menu.Remoting("BNXXLIST", Me.oParent.strRemoteServer, _
                    Me.oParent.strRemotePort)

            ' The handler is attached before Init, so events the entity raises while initialising
            ' already reach the parent form.
            AddHandler oCleList.RemoteEvent, AddressOf GestisciEventiEntity

            ' A failed Init exits quietly: InitControls and the unit-of-measure combo are then
            ' never set up.
            If Not Me.oCleList.Init(Me.oApp, Me.oParent.NTSScript, Me.oMenu.oCleComm, "LISTINI", Me.oParent.bRemoting, Me.oParent.strRemoteServer, Me.oParent.strRemotePort) Then
                Exit Sub
            End If

            oCleList.strChildParent = ChildChiamante

            InitControls()

            'Valorizzazione della combobox Unita di misura
            dttUm.Columns.Add("tb_codumis")

            ' The entity returns units joined by "§"; for example "PZ§KG" gives two rows, PZ and
            ' KG, while an empty string still gives one row with an empty code, because Split
            ' always returns at least one element.
            strRiga = oCleList.GetArticoUnMis("D")
            arrRighe = strRiga.Split("§"c)
            dttUm.Clear()
            For Each strRiga In arrRighe
                dttUm.Rows.Add()
                dttUm.Rows(dttUm.Rows.Count - 1)("tb_codumis") = strRiga
            Next
            dttUm.AcceptChanges()

            ' The unit combo uses tb_codumis as both its value and its display text.
            lc_unmis.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128708025253792763, "U.M."), dttUm, "tb_codumis", "tb_codumis")


        Catch ex As Exception

            ' Debug builds rethrow after logging; other builds only log and show the error.
            errMessage = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
#If DEBUG Then
            Throw ex
#End If
        End Try

    End Sub

    ''' <summary>
    ''' The getter returns "" until NTSSetParam has set strNomeCampo, and " " (the generic type)
    ''' when the entity is missing; the setter stores the type on the entity and rebuilds the grid
    ''' columns for it.
    ''' </summary>
    Public Property LcTipo() As String
        Get
            If strNomeCampo = "" Then Return ""
            If oCleList Is Nothing Then Return " "

            Return oCleList.strTipork
        End Get
        Set(ByVal Value As String)
            If strNomeCampo = "" Then Exit Property
            If oCleList Is Nothing Then Exit Property

            oCleList.strTipork = Value
            ImpostaColonneGriglia()
        End Set
    End Property

    ''' <summary>
    ''' Unlike the getter, the setter checks only for the entity; setting 0 resets the filters to
    ''' promotions off, prices valid today, and the currency from the ValutaAttiva setting.
    ''' </summary>
    Public Property LcConto() As Integer
        Get
            If strNomeCampo = "" Then Return 0
            If oCleList Is Nothing Then Return 0
            Return Me.oCleList.lConto
        End Get
        Set(ByVal Value As Integer)
            If oCleList Is Nothing Then Exit Property
            Me.oCleList.lConto = Value
            If Value = 0 Then
                ckPromo.Checked = False
                opValDay.Checked = True
                edDtval.Text = Date.Now.ToShortDateString()
                ' The setting defaults to "0", and CBool("0") is False, so Euro is chosen unless
                ' the setting is non-zero; with "Altro" the currency code comes from
                ' CodiceValutaAttiva, otherwise it is "0".
                If CBool(Me.oMenu.GetSettingBus("BSXXLIST", "RECENT", ".", "ValutaAttiva", "0", ".", "0")) = False Then
                    opValEur.Checked = True
                Else
                    opValAltro.Checked = True
                End If
                If opValAltro.Checked = True Then
                    edCodvalu.Text = Me.oMenu.GetSettingBus("BSXXLIST", "RECENT", ".", "CodiceValutaAttiva", "0", ".", "0")
                Else
                    edCodvalu.Text = "0"
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same filter reset as LcConto, applied when the article code stored on the entity ends up
    ''' empty.
    ''' </summary>
    Public Property LcCodart() As String
        Get
            If strNomeCampo = "" Then Return ""
            If oCleList Is Nothing Then Return ""
            Return oCleList.strCodart
        End Get
        Set(ByVal Value As String)
            If oCleList Is Nothing Then Exit Property

            oCleList.strCodart = Value

            If Me.oCleList.strCodart = "" Then
                ckPromo.Checked = False
                opValDay.Checked = True
                edDtval.Text = Date.Now.ToShortDateString()
                If CBool(Me.oMenu.GetSettingBus("BSXXLIST", "RECENT", ".", "ValutaAttiva", "0", ".", "0")) = False Then
                    opValEur.Checked = True
                Else
                    opValAltro.Checked = True
                End If
                If opValAltro.Checked = True Then
                    edCodvalu.Text = Me.oMenu.GetSettingBus("BSXXLIST", "RECENT", ".", "CodiceValutaAttiva", "0", ".", "0")
                Else
                    edCodvalu.Text = "0"
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Plain pass-through to the entity, with the same default returns as the other getters.
    ''' </summary>
    Public Property LcCodartRoot() As String
        Get
            If strNomeCampo = "" Then Return ""
            If oCleList Is Nothing Then Return ""
            Return oCleList.strCodartRoot
        End Get
        Set(ByVal Value As String)
            If oCleList Is Nothing Then Exit Property

            oCleList.strCodartRoot = Value
        End Set
    End Property

    Public Property LcFaseArticolo() As Integer
        Get
            If strNomeCampo = "" Then Return 0
            If oCleList Is Nothing Then Return 0
            Return Me.oCleList.nFase
        End Get
        Set(ByVal Value As Integer)
            If oCleList Is Nothing Then Exit Property
            Me.oCleList.nFase = Value
        End Set
    End Property

    ''' <summary>
    ''' Reloads the grid from the entity; the function returns False when Apri fails and also when
    ''' an exception is caught, because the result is never assigned on that path, and Finally
    ''' always restores the cursor.
    ''' </summary>
    Public Overridable Function ApriListini() As Boolean
        Dim errMessage As String
        Try
            Dim strChild As String
            Me.tlbMain.NTSSetToolTip()

            If Me.tlbListEsci.Enabled = False Then
                Me.tlbListEsci.Visible = False
            End If

            ' The old tables are dropped and the grid unbound first, so Apri fills an empty dsList
            ' and the grid never points at a cleared table.
            If Me.dsList.Tables.Count > 0 Then
                Me.dsList.Tables.Clear()
                Me.grList.DataSource = Nothing
                Me.dsList.AcceptChanges()
            End If
            Me.Cursor = Cursors.WaitCursor

            strChild = Me.oCleList.strChildParent
            ' Only for these article callers, and only when an article code is set, the list type
            ' chosen in the combo replaces strTipork before loading.
            If strChild = "BNMGARTI" _
               OrElse strChild = "BNMGARTV" _
               OrElse strChild = "BNTCARTV" Then
                'Specificato articolo: aggiorno con tipore di listini
                If oCleList.strCodart <> "" Then
                    oCleList.strTipork = Me.cbTipolistino.SelectedValue
                End If
            End If

            ' The second argument is True unless "Altro" is checked; the currency is 0 for Euro
            ' and otherwise edCodvalu parsed, for example "Altro" with "5" passes False and 5; the
            ' last argument tells Apri whether the customer/supplier article-code column is
            ' visible.
            If oCleList.Apri(oParent.DittaCorrente, Not Me.opValAltro.Checked, _
                    NTSCInt(IIf(Me.opValEur.Checked, 0, NTSCInt(Me.edCodvalu.Text))), _
                    ckPromo.Checked, Me.opValTutti.Checked, _
                    Me.edDtval.Text, Me.dsList, xx_codarfo.Visible) = False Then

                ApriListini = False
                Exit Function

            End If

            Me.dcList.DataSource = Me.dsList.Tables("LISTINI")
            Me.dsList.AcceptChanges()

            ' Promotion code columns are shown only when promotion prices were requested.
            If ckPromo.Checked Then
                Me.oParent.GctlSetVisEnab(Me.lc_codtpro, True)
                Me.oParent.GctlSetVisEnab(Me.xx_codtpro, True)
            Else
                Me.lc_codtpro.Visible = False
                Me.xx_codtpro.Visible = False
            End If

            ' The grid is bound only after dcList points at the new LISTINI table, then moved to
            ' its first cell before column visibility is applied.
            Me.grList.DataSource = Me.dcList

            Me.grvList.NTSMoveFirstRowColunn()

            SettaVisibilitaColonne()

            ' When FRIENDLY is set, the quantity-range columns are forced visible after
            ' SettaVisibilitaColonne.
            If FRIENDLY Then
                oParent.GctlSetVisEnab(Me.lc_daquant, True)
                oParent.GctlSetVisEnab(Me.lc_aquant, True)
            End If

            ApriListini = True

        Catch ex As Exception
            errMessage = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Builds the grid from the configurator data already held in dsListConfiguratore instead of
    ''' loading it through Apri, then lets the entity complete the rows through
    ''' ApriListiniConfiguratore's call to ApriListiniConf.
    ''' </summary>
    Public Overridable Function ApriListiniConfiguratore() As Boolean
        Dim arrRows() As DataRow
        Dim strFiltro As String = ""
        Dim errMessage As String

        Try
            Me.tlbMain.NTSSetToolTip()

            If Me.tlbListEsci.Enabled = False Then
                Me.tlbListEsci.Visible = False
            End If

            If Me.dsList.Tables.Count > 0 Then
                Me.dsList.Tables.Clear()
                Me.grList.DataSource = Nothing
                Me.dsList.AcceptChanges()
            End If
            Me.Cursor = Cursors.WaitCursor

            ' Every configurator row is renumbered from 1 in xx_progr, leaving nCount one past the
            ' last number; with 3 rows xx_progr becomes 1, 2, 3 and nCount ends at 4.
            oCleList.nCount = 1
            arrRows = dsListConfiguratore.Tables("LISTINI").Select("")
            For Each dr As DataRow In arrRows
                dr.Item("xx_progr") = oCleList.nCount
                oCleList.nCount += 1
            Next
            ' The entity keeps a reference to the whole configurator data set, not only the
            ' filtered copy built below.
            oCleList.dsListConf = dsListConfiguratore

            ' Clone copies only the LISTINI columns, so dsList starts with an empty table that has
            ' the same schema.
            dsList.Tables.Add(dsListConfiguratore.Tables("LISTINI").Clone)

            CostruisciFiltro(strFiltro)

            ' Rows matching the filter built by CostruisciFiltro are imported grouped by job code,
            ' account, list, currency and promotion, with the most recent lc_datagg first and then
            ' ascending lc_daquant.
            arrRows = dsListConfiguratore.Tables("LISTINI").Select(strFiltro, "lc_codlavo, lc_conto, lc_listino, lc_codvalu, lc_codtpro, lc_datagg DESC, lc_daquant")
            For Each dr As DataRow In arrRows
                dsList.Tables("LISTINI").ImportRow(dr)
            Next

            ' List type "C" is passed as "J" and every other type as "K"; the currency and
            ' promotion arguments follow the same rules as in ApriListini.
            If Not oCleList.ApriListiniConf(Me.oParent.DittaCorrente, LcCodart, strCodcas, NTSCStr(IIf(Me.cbTipolistino.SelectedValue = "C", "J", "K")), Not Me.opValAltro.Checked, NTSCInt(IIf(Me.opValEur.Checked, 0, NTSCInt(Me.edCodvalu.Text))), ckPromo.Checked, dsList) Then

                Return False

            End If

            Me.dcList.DataSource = Me.dsList.Tables("LISTINI")
            Me.dsList.AcceptChanges()

            If ckPromo.Checked Then
                Me.oParent.GctlSetVisEnab(Me.lc_codtpro, True)
                Me.oParent.GctlSetVisEnab(Me.xx_codtpro, True)
            Else
                Me.lc_codtpro.Visible = False
                Me.xx_codtpro.Visible = False
            End If

            Me.grList.DataSource = Me.dcList

            Me.grvList.NTSMoveFirstRowColunn()

            ' Unlike ApriListini, this path calls neither SettaVisibilitaColonne nor the FRIENDLY
            ' quantity-column step before returning.
            Return True

        Catch ex As Exception
            errMessage = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

End Class
