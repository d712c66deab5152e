' Code-behind for an order-row grid form. Init must run right after the form is created: it stores
' the menu, application, parameters and company in fields, builds the designer controls, then
' loads the BNORHLMO/BEORHLMO entity and subscribes to its remote events. InitControls runs
' afterwards and depends on oMenu and oApp being set. It configures the filter controls, the grid
' and its columns, including 24 numbered quantity column groups, while form drawing is suspended,
' and ends with a script hook.
Imports PC = DevExpress.Utils
Imports GI = DevExpress.XtraGrid.Views.Grid
Imports NS = DevExpress.XtraGrid.Columns
Imports GS = DevExpress.XtraGrid
Imports DV = DevExpress.XtraEditors

Imports SytaVan.CLN__STD

Partial Public Class FRMORHLMO
    Inherits SytaVan.FRM__CHIL

    ' --------------------------------------------------------------------------------
    ' Init da chiamare dopo aver creato la Maschera
    ' --------------------------------------------------------------------------------
    Public Function Init(ByRef Menu As CLE__MENU, ByVal NomeZoom As String, ByRef Param As CLE__PATB, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Dim oIstanziaEntity As Object
        Dim ErrLog As String

        oMenu = Menu
        oApp = oMenu.App

        ' When no company is passed, the application's current company is used, so an empty Ditta
        ' never becomes DittaCorrente.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        If Ditta <> "" Then
            DittaCorrente = Ditta
        End If

        oParam = Param

        InitializeComponent()

        ' This runs after InitializeComponent so the designer size is already applied, and the
        ' form can never be shrunk below its designed layout.
        Me.MinimumSize = Me.Size

        Me.MinimizeBox = False
        ErrLog = ""
        oIstanziaEntity = Nothing
        ' The entity is created dynamically from the named assemblies. On failure the error text
        ' is wrapped in pipes, shown to the user, and Init returns False with oCleHlmo still
        ' unset, so callers must check the result before using the form.
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNORHLMO", "BEORHLMO", oIstanziaEntity, ErrLog, False, "", "") = False Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128581693271641409, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & ErrLog & "|"))
            Return False
        End If
        ' CType raises an exception if the loaded object is not a CLEORHLMO, so the assembly names
        ' above must match this entity type.
        oCleHlmo = CType(oIstanziaEntity, CLEORHLMO)
        ' begin preso in automatico___________________________________
        bRemoting = Menu.Remoting("BNORHLMO", strRemoteServer, strRemotePort)

        ' The remoting flag, server and port were filled by the preceding Menu.Remoting call, so
        ' that call must stay before this Init.
        oCleHlmo.Init(oApp, oScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort)

        ' The DirectCast requires the entity to derive from CLE__BASN; its RemoteEvent is then
        ' routed to GestisciEventiEntity for the form's lifetime.
        AddHandler DirectCast(oCleHlmo, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntity
        ' end preso in automatico_____________________________________

        Return True
    End Function

    ' --------------------------------------------------------------------------------
    ' --------------------------------------------------------------------------------
    Public Overridable Sub InitControls()
        ' lng is reused as the 1 to 24 counter for the numbered grid columns below.
        Dim lng As Integer
        Dim dt As DataTable

        Dim err As Exception
        Dim errore As String
        ' begin preso in automatico__________________________________________________

        InitControlsBeginEndInit(Me, False) ' spengo il disegno del form

        lng = 0

        Try

            ' This in-memory table supplies the choices for the mo_tipork grid column. Each row
            ' pairs a one-character code in "cod" with its description in "val", and both column
            ' names are passed to NTSSetParamCMB.
            dt = New System.Data.DataTable()
            dt.Columns.Add("cod", GetType(System.String))
            dt.Columns.Add("val", GetType(System.String))
            dt.Rows.Add(New Object() {"R", "Impegno cliente"})
            dt.Rows.Add(New Object() {"O", "Ordine fornitore"})
            dt.Rows.Add(New Object() {"H", "Ordine di produzione"})
            dt.Rows.Add(New Object() {"X", "Impegno Trasferimento"})
            dt.Rows.Add(New Object() {"Q", "Preventivo"})
            dt.Rows.Add(New Object() {"#", "Impegno di commessa"})
            dt.Rows.Add(New Object() {"V", "Impegno cliente aperto"})
            dt.Rows.Add(New Object() {"$", "Ordine fornitore aperto"})
            dt.Rows.Add(New Object() {"Y", "Impegno di produzione"})


            ' Each filter checkbox is given the strings "S" and "N" as its two states.
            ckArticolo.NTSSetParam(oMenu, oApp.Tr(Me, 128582589738125000, "Filtro articolo"), "S", "N")
            ckConfermato.NTSSetParam(oMenu, oApp.Tr(Me, 128582589848750000, "Solo righe confermate"), "S", "N")
            ckCommeca.NTSSetParam(oMenu, oApp.Tr(Me, 128583591414375000, "Filtro Commessa"), "S", "N")
            ckAppro.NTSSetParam(oMenu, oApp.Tr(Me, 128583591400468750, "Filtro Approvvigionatore"), "S", "N")


            ' gestisco i controlli relativi ai filtri
            edCommeca.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128582590327500000, "Commessa"), 10)
            ' The table numbers 10 and 57 match those later given to the mo_commeca and xx_codappr
            ' grid columns, so each filter and its column look up the same table.
            edAppro.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128582590320312500, "Approvvigionatore"), 57)

            edSerie.NTSSetParam(oMenu, oApp.Tr(Me, 130409913201007699, "Serie"), CLN__STD.SerieMaxLen, True)

            ' The year field accepts 4 digits, limited to 1900 through 2099, unlike the grid's
            ' year columns, which allow 0 to 9999.
            edAnno.NTSSetParam(oMenu, oApp.Tr(Me, 130409913201017704, "Anno"), "0", 4, 1900, 2099)
            cbTipoRk.NTSSetParam(oApp.Tr(Me, 130409913201027712, "Tipo Documento"))

            grvHlmo.NTSSetParam(oMenu, oApp.Tr(Me, 128230023157574793, "Griglia righe d'ordine"))
            ' Rows can only be edited in place; the grid never adds or removes order rows.
            grvHlmo.NTSAllowDelete = False
            grvHlmo.NTSAllowUpdate = True
            grvHlmo.NTSAllowInsert = False


            ' The selection column uses "S"/"N" like the filter checkboxes.
            xx_seleziona.NTSSetParamCHK(oMenu, oApp.Tr(Me, 128582558793906250, "Seleziona"), "S", "N")
            xx_conto.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129548496142080079, "Conto"), 3)
            mo_codart.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129548496152724610, "Articolo"), 1, True)
            mo_magaz.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129548496167675782, "Magazzino"), 200)
            mo_fase.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129548496179921875, "Fase"), 2)
            ' Linking the phase column to the article column makes the phase lookup depend on the
            ' article in the same row.
            mo_fase.ArtiPerFase = mo_codart
            mo_tipork.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129548496191123047, "tipo ord."), dt, "val", "cod")
            mo_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496206162110, "Anno ord."), "0", 4, 0, 9999)
            mo_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548496217919922, "Serie ord."), CLN__STD.SerieMaxLen, True)
            ' Nine digits with a 0 to 999999999 range are used for the order number and the row
            ' number alike.
            mo_numord.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496229521485, "Num. ord."), "0", 9, 0, 999999999)
            mo_riga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496241035157, "Riga ord."), "0", 9, 0, 999999999)
            xx_datord.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129548496252236329, "Data ord."), True)
            mo_datcons.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129548496263515625, "Data cons."), True)
            mo_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496275439454, "Qta ordin."), oApp.FormatQta, 15)
            mo_quapre.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496287685547, "Qta pren."), oApp.FormatQta, 15)
            mo_quaeva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496298476563, "Qta evasa"), oApp.FormatQta, 15)
            ' Only the quantity-to-fulfil column has explicit bounds: it cannot go negative and is
            ' capped at fifteen nines, matching its 15-digit width.
            xx_quadaeva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496309521485, "Qta da evadere"), oApp.FormatQta, 15, 0, 999999999999999D)
            ' Unlike the other check columns, this one toggles between "S" and "C" instead of "S"
            ' and "N".
            xx_flevasdaeva.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129548496321298829, "Evaso C/S"), "S", "C")
            xx_qtares.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496333037110, "Qta resid."), oApp.FormatQta, 15)
            mo_valore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496343515625, "Valore resid."), oApp.FormatQta, 15)
            xx_desconto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548495548251954, "Descr. Conto"), 0, True)
            mo_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548496072089844, "Descr. Articolo"), 0, True)
            xx_magaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548495563291016, "Descr. magazzino"), 0, True)
            xx_annpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548495588085938, "Anno P."), "0", 4, 0, 9999)
            xx_alfpar.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548495599531250, "Serie P."), CLN__STD.SerieMaxLen, True)
            xx_numpar.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548495611464844, "Num. P."), "0", 9, 0, 999999999)
            xx_riferim.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128584227240937500, "Riferimenti"), 0, True)
            mo_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548495640576172, "Note riga"), 0, True)
            mo_prezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548495656572266, "Prezzo unitario"), oApp.FormatPrzUn, 15)
            mo_scont1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548495668408204, "Sc. 1"), oApp.FormatSconti, 6)
            mo_scont2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548495679609375, "Sc. 2"), oApp.FormatSconti, 6)
            mo_scont3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548495735849610, "Sc. 3"), oApp.FormatSconti, 6)
            mo_scont4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548495711533204, "Sc. 4"), oApp.FormatSconti, 6)
            mo_scont5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548495750742188, "Sc. 5"), oApp.FormatSconti, 6)
            mo_scont6.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548495761445313, "Sc. 6"), oApp.FormatSconti, 6)
            xx_prezzonetto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496474873047, "Prezzo netto"), oApp.FormatPrzUn, 15)
            mo_commeca.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129548495772724610, "Commessa"), 10)
            mo_subcommeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548495796972657, "S. comm."), 0, True)
            xx_commeca.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548495808486329, "Descr. commessa"), 0, True)
            xx_articopadre.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129548495819365235, "Articolo padre"), 1, True)
            xx_desarticopadre.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548495837529297, "Descr. articolo padre"), 0, True)
            xx_agente.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129548495849609375, "Agente"), 69)
            xx_desagente.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548495860566407, "Descr. agente"), 0, True)
            xx_codappr.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129548495872001954, "Approvvig."), 57)
            xx_desappr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548495883125000, "Descr. approvvig."), 0, True)
            mo_desint.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129548495893925782, "Descr. interna art"), 0, True)
            xx_codalt.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129403329411312354, "Cod. alternativo articolo"), 0, True)

            ' The 24 numbered columns take a two-digit suffix. For example, lng = 3 gives
            ' "mo_quant03", "mo_quaeva03", "mo_quapre03" and "xx_quadaeva03", captioned "Q.O.03",
            ' "Q.E.03" and so on. Each name must exist in grvHlmo; any failure lands in the Catch
            ' below.
            For lng = 1 To 24
                DirectCast(grvHlmo.Columns("mo_quant" & lng.ToString.PadLeft(2, "0"c)), NTSGridColumn).NTSSetParamNUM(oMenu, oApp.Tr(Me, 129548496354394532, "Q.O.") & lng.ToString.PadLeft(2, "0"c), oApp.FormatQta, 15)
                DirectCast(grvHlmo.Columns("mo_quaeva" & lng.ToString.PadLeft(2, "0"c)), NTSGridColumn).NTSSetParamNUM(oMenu, oApp.Tr(Me, 128583575696250000, "Q.E.") & lng.ToString.PadLeft(2, "0"c), oApp.FormatQta, 15)
                DirectCast(grvHlmo.Columns("mo_quapre" & lng.ToString.PadLeft(2, "0"c)), NTSGridColumn).NTSSetParamNUM(oMenu, oApp.Tr(Me, 128583575707656250, "Q.P.") & lng.ToString.PadLeft(2, "0"c), oApp.FormatQta, 15)
                ' The numbered to-fulfil columns reuse the non-negative, fifteen-nines bounds of
                ' xx_quadaeva.
                DirectCast(grvHlmo.Columns("xx_quadaeva" & lng.ToString.PadLeft(2, "0"c)), NTSGridColumn).NTSSetParamNUM(oMenu, oApp.Tr(Me, 128583575719531250, "Q.D.") & lng.ToString.PadLeft(2, "0"c), oApp.FormatQta, 15, 0, 999999999999999D)
            Next


            ' The script hook runs last inside the Try, so it sees fully configured controls, and
            ' its errors are handled like the others.
            Me.NTSScriptExec("InitControls", Me, Nothing)

        Catch err
            ' An exception skips the rest of the configuration but is handled here rather than
            ' propagated. The form may therefore open with some controls not yet set up.
            errore = SytaVan.CLN__STD.GestError(err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        ' Because this call sits outside the Try, drawing is turned back on even after an error,
        ' balancing the earlier call that turned it off.
        InitControlsBeginEndInit(Me, True) ' riaccendo il disegno del form
    End Sub
End Class
