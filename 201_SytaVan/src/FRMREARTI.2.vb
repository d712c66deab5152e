' Code-behind for a child form that shows one article's stock, its linked articles, price lists,
' promotions, per-store stock and an editable body row, driven by a CLEREGSRE entity. The caller
' runs Init first to store the menu, application, call parameters and company, then InitEntity to
' attach the entity and subscribe to its remote events, then InitControls and Bindcontrols. Those
' last two read oCleGsre (dttReparto, FormatQta, dttEt), so the entity must be set before either
' runs. Events raised later by the entity arrive in GestisciEventiEntity, which enables or
' disables the price field.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLEREGSRE
Imports SytaVan.CLERECORE

Partial Public Class FRMREARTI
    Inherits FRM__CHIL

    ''' <summary>
    ''' Stores the menu, its application object and the call parameters, and picks the company for
    ''' this form. It then builds the designer controls. It returns True on every path;
    ''' SharedControls is not read here.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty or omitted Ditta falls back to the application's current company, so the form
        ' opens on oApp.Ditta unless a caller names another one.
        If Ditta = "" Then
            DittaCorrente = oApp.Ditta
        Else
            DittaCorrente = Ditta
        End If
        InitializeComponent()
        ' Set after InitializeComponent, so the size built by the designer becomes the smallest
        ' size the user can shrink the form to.
        Me.MinimumSize = Me.Size
        Return True
    End Function

    ''' <summary>
    ''' Keeps the entity that InitControls, Bindcontrols and the event handler read. Any exception
    ''' here is passed to GestError for reporting and logging, not rethrown, so the caller carries
    ''' on with whatever was assigned before the failure.
    ''' </summary>
    Public Overridable Sub InitEntity(ByVal cleGsre As CLEREGSRE)
        Try
            oCleGsre = cleGsre

            ' Each call adds one subscription, so every remote event from this entity reaches
            ' GestisciEventiEntity.
            AddHandler oCleGsre.RemoteEvent, AddressOf Me.GestisciEventiEntity
        Catch ex As Exception
            Dim Errore As String = CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the code/text tables for the combo columns, sets caption, format and lookup
    ''' parameters on every grid column and edit control, makes all five grids read-only and finally
    ''' runs the form script. An exception in the main block is reported through GestError and the
    ''' remaining setup in that block is skipped.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim ErrResult As String
        ' Each of the four combo tables has a "cod" column with the stored code and a "val" column
        ' with its label; both column names are passed to NTSSetParamCMB below.
        Dim dttSiNo As New DataTable
        Dim dttCla As New DataTable
        Dim dttSpe As New DataTable
        Dim dttSpu As New DataTable
        ' Opens the init bracket that the call at the end closes. The closing call sits outside
        ' the Try, so it still runs when setup fails partway.
        InitControlsBeginEndInit(Me, False)
        Try


            'imposta immagini dei bottoni (da file)
            Try
                ' All seven images share one Try with an empty handler. If a file is missing, the
                ' assignments after it are skipped silently and the form opens without those
                ' images.
                cmdSx.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_left.gif")
                cmdSu.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_up.gif")
                cmdGiu.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_down.gif")
                cmdDx.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_right.gif")
                cmdTastiera.Image = Image.FromFile(oApp.ChildImageDir & "\RETAIL_tastiera.gif")
                cmdConferma.Image = Image.FromFile(oApp.ChildImageDir & "\recagg.gif")
                cmdEsci.Image = Image.FromFile(oApp.ChildImageDir & "\exit.gif")

            Catch ex As Exception

            End Try

            'Combo box del tipo dei collegati
            dttSiNo.Columns.Add("cod", GetType(System.String))
            dttSiNo.Columns.Add("val", GetType(System.String))

            dttSiNo.Rows.Add(New Object() {"A", "Accessorio"})
            dttSiNo.Rows.Add(New Object() {"S", "Succedaneo"})
            ' AcceptChanges marks the added rows as unchanged, so the table reaches the combo with
            ' no pending inserts. The same is done for the other three tables.
            dttSiNo.AcceptChanges()

            'Combo box dei tipi di sconto / listino
            dttSpe.Columns.Add("cod", GetType(System.String))
            dttSpe.Columns.Add("val", GetType(System.String))

            dttSpe.Rows.Add(New Object() {"C", "Speciale cliente\fornitore"})
            dttSpe.Rows.Add(New Object() {"A", "Speciale articolo"})
            dttSpe.Rows.Add(New Object() {"X", "Classe articolo"})
            ' Reads the first row of dttReparto, so that table needs at least one row; otherwise
            ' the exception goes to the outer handler. Only the labels of codes K and J depend on
            ' this flag. With tb_flpresco = "R", K shows "Classe reparto"; any other value shows
            ' the client/supplier class text. The stored code is the same in both cases.
            If NTSCStr(oCleGsre.dttReparto.Rows(0).Item("tb_flpresco")) = "R" Then
                dttSpe.Rows.Add(New Object() {"K", "Classe reparto"})
            Else
                dttSpe.Rows.Add(New Object() {"K", "Classe cliente\fonitore"})
            End If
            dttSpe.Rows.Add(New Object() {"S", "Specifico Articolo-cliente\forn."})
            If NTSCStr(oCleGsre.dttReparto.Rows(0).Item("tb_flpresco")) = "R" Then
                dttSpe.Rows.Add(New Object() {"J", "Per classe art.\classe reparto"})
            Else
                dttSpe.Rows.Add(New Object() {"J", "Per classe art.\classe cliente\forn."})
            End If
            dttSpe.AcceptChanges()

            'Combo box del tipodi promozione
            dttCla.Columns.Add("cod", GetType(System.String))
            dttCla.Columns.Add("val", GetType(System.String))
            dttCla.Rows.Add(New Object() {"V", "Accumulo punti per valore"})
            dttCla.Rows.Add(New Object() {"Q", "Accumulo punti per quantità"})
            dttCla.Rows.Add(New Object() {"P", "Sconto di riga a percentuale"})
            dttCla.Rows.Add(New Object() {"L", "Applica listino di riga"})
            dttCla.Rows.Add(New Object() {"T", "Sconto di piede a percentuale"})
            dttCla.Rows.Add(New Object() {"U", "Sconto di piede a valore"})
            dttCla.Rows.Add(New Object() {"M", "MxN sullo stesso articolo"})
            dttCla.Rows.Add(New Object() {"N", "MxN su articoli misti"})
            dttCla.Rows.Add(New Object() {"F", "Articolo omaggio raggiunto un valore di spesa"})
            dttCla.Rows.Add(New Object() {"A", "Articolo omaggio se acquistati determinati articoli"})
            dttCla.AcceptChanges()

            'Combo box dei tipi di listino
            dttSpu.Columns.Add("cod", GetType(System.String))
            dttSpu.Columns.Add("val", GetType(System.String))
            dttSpu.Rows.Add(New Object() {"C", "Speciale Cliente"})
            ' The generic price list is stored as a single space, not an empty string, so it stays
            ' a distinct code among the combo values.
            dttSpu.Rows.Add(New Object() {" ", "Generico"})
            dttSpu.Rows.Add(New Object() {"0", "Ultimo costo"})
            dttSpu.Rows.Add(New Object() {"1", "Ultimo costo + oneri acc"})
            dttSpu.Rows.Add(New Object() {"2", "Costo medio"})
            dttSpu.AcceptChanges()

            'Assegnazione tabelle alle columns
            grvGiac.NTSSetParam(oMenu, oApp.Tr(Me, 129430333798665750, "Giacenza"))
            ap_magaz.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129430333798821995, "Magazzino"), "0", 4, 0, 9999)
            xx_magaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129430333798978240, "Descr. mag."), 0, True)
            ap_esist.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129430333799134485, "Esistenza"), oCleGsre.FormatQta, 15)
            xx_disp.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129430333799290730, "Disponibilità"), oCleGsre.FormatQta, 15)
            xx_dispnetta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129430333799446975, "Disp. netta"), oCleGsre.FormatQta, 15)
            ap_prenot.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129430333799603220, "Prenotato"), oCleGsre.FormatQta, 15)
            ap_ordin.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129430333799759465, "Ordinato"), oCleGsre.FormatQta, 15)
            ap_impeg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129430333799915710, "Impegnato"), oCleGsre.FormatQta, 15)

            grvColl.NTSSetParam(oMenu, oApp.Tr(Me, 129430333800228200, "Articoli succedanei\accessori"))
            apa_codartas.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 129430333800384445, "Articolo"), 355, True)
            xx_codartas.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129430333800540690, "Descr. articolo"), 0, True)
            apa_tipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129430333800696935, "Tipo"), dttSiNo, "val", "cod")
            apa_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129430333800853180, "Note"), 0, True)
            xx_sel.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129557981761718750, "Seleziona"), "S", "N")

            grvScon.NTSSetParam(oMenu, oApp.Tr(Me, 129430333801478160, "Listini"))
            xx_tipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129430333801634405, "Tipo"), dttSpe, "val", "cod")

            grvProm.NTSSetParam(oMenu, oApp.Tr(Me, 129430333802884365, "Promozioni"))

            edEc_codart.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129430333808509185, "Articolo"), 355, True)
            edEc_valore.NTSSetParam(oMenu, oApp.Tr(Me, 129430333808665430, "Iva esclusa"), oApp.FormatImporti)
            edEc_prezzo.NTSSetParam(oMenu, oApp.Tr(Me, 129430333809446655, "Prezzo"), oApp.FormatPrzUn)
            edEc_quant.NTSSetParam(oMenu, oApp.Tr(Me, 129430333809602900, "Quantità"), oCleGsre.FormatQta)
            edEc_scont1.NTSSetParam(oMenu, oApp.Tr(Me, 129430333810071635, "Sconto 1"), oApp.FormatSconti)
            edEc_scontv.NTSSetParam(oMenu, oApp.Tr(Me, 129430333810227880, "Sconto a valore"), oApp.FormatPrzUn)
            edEc_scont2.NTSSetParam(oMenu, oApp.Tr(Me, 129430333810696615, "Sconto 2"), oApp.FormatSconti)

            tb_codrepr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129436172292425929, "Promozione"), "0", 9, 0, 999999999)
            tb_desrepr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129436172292582180, "Descr. promozione"), 0, True)
            tb_tipopr.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129436172292738431, "Tipo"), dttCla, "val", "cod")
            tb_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129436172292894682, "Note"), 0, True)

            tb_codstab.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129612682569974711, "Negozio"), "0", 9, 0, 999999999)
            xx_desstab.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129612682570130917, "Descr. neg."), 0, True)
            xx_proprio.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129612682571536771, "xx_proprio"), 0, True)
            xx_esist.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129612682576691569, "Esistenza"), oCleGsre.FormatQta, 15)
            xx_dispo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129612682576847775, "Disponibilità"), oCleGsre.FormatQta, 15)
            xx_disponetta.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129612682577003981, "Dispo. netta"), oCleGsre.FormatQta, 15)
            xx_prenot.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129612682577160187, "Prenotato"), oCleGsre.FormatQta, 15)
            xx_ordin.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129612682577316393, "Ordinato"), oCleGsre.FormatQta, 15)
            xx_impeg.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129612682577472599, "Impegnato"), oCleGsre.FormatQta, 15)
            so_unmis.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129612682582002573, "Un. mis."), 3, True)
            so_daquant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129612682582158779, "Da quant."), oCleGsre.FormatQta, 15)
            so_aquant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129612682582314985, "A quant."), oCleGsre.FormatQta, 15)
            so_scont1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129612682582471191, "Sconto 1"), oApp.FormatSconti, 15)
            so_scont2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129612682582627397, "Sconto 2"), oApp.FormatSconti, 15)
            so_scont3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129612682582783603, "Sconto 3"), oApp.FormatSconti, 15)
            so_scont4.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129612682582939809, "Sconto 4"), oApp.FormatSconti, 15)
            so_scont5.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129612682583096015, "Sconto 5"), oApp.FormatSconti, 15)
            so_scont6.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129612682583252221, "Sconto 6"), oApp.FormatSconti, 15)

            grvList.NTSSetParam(oMenu, oApp.Tr(Me, 129624673823512500, "Listini"))
            lc_tipo.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129624673823668750, "Tipo Listino"), dttSpu, "val", "cod")
            lc_listino.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129624673823825000, "Listino"), 193)
            lc_codtpro.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129624673823981250, "Promozione"), 288)
            xx_codtpro.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129624673824137500, "Descr. Promozione"), 0, True)
            lc_prezzo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129624673824293750, "Prezzo"), oApp.FormatPrzUn, 15)
            lc_unmis.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129624673824450000, "Un. mis."), 3, True)
            lc_daquant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129624673824606250, "Da quant."), oCleGsre.FormatQta, 15)
            lc_aquant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129624673824762500, "A quant."), oCleGsre.FormatQta, 15)
            lc_datscad.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129624673824918750, "Scadenza"), True)
            'rowbackcolor
            grvColl.AddColumnBackColor("backcolor_row")
            ' Registers the "backcolor_row" column on these four grids only; grvProm gets none.
            grvGiac.AddColumnBackColor("backcolor_row")
            grvList.AddColumnBackColor("backcolor_row")
            grvScon.AddColumnBackColor("backcolor_row")

            'Finiti i grid per ora disabilitati insert-update-delete
            grvGiac.NTSAllowDelete = False
            ' Insert, update and delete are switched off on every grid, so the grids only display
            ' data and edits go through the edit controls bound in Bindcontrols.
            grvGiac.NTSAllowUpdate = False
            grvGiac.NTSAllowInsert = False
            grvColl.NTSAllowDelete = False
            grvColl.NTSAllowUpdate = False
            grvColl.NTSAllowInsert = False
            grvProm.NTSAllowDelete = False
            grvProm.NTSAllowUpdate = False
            grvProm.NTSAllowInsert = False
            grvScon.NTSAllowDelete = False
            grvScon.NTSAllowUpdate = False
            grvScon.NTSAllowInsert = False
            grvList.NTSAllowDelete = False
            grvList.NTSAllowUpdate = False
            grvList.NTSAllowInsert = False
            ' Caricamento dei controlli e parametri dal file .kme
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            ' Runs after every default above is set, so settings applied by the script are not
            ' overwritten by this method.
            ErrResult = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
        ' Closes the bracket opened at the start of the method.
        InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' Rebinds the edit controls and labels to fields of the CORPO table and then attaches them to
    ''' dcArti. The binding for value and price depends on the first row of dttEt, so Bindcontrols
    ''' must run again if et_scorpo changes.
    ''' </summary>
    Public Overridable Sub Bindcontrols()
        Dim ErrResult As String
        Try
            ' Existing bindings are removed first, so a second call replaces the bindings instead
            ' of adding to them.
            NTSFormClearDataBinding(Me)

            edEc_codart.NTSDbField = "CORPO.ec_codart"
            ' With et_scorpo = "N", the value and price controls bind to ec_valore and ec_prezzo.
            ' Any other value, including an empty one, binds them to xxo_valoreiva and ec_preziva.
            ' The other controls bind to the same fields in both cases.
            If NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_scorpo")) = "N" Then
                edEc_valore.NTSDbField = "CORPO.ec_valore"
                edEc_prezzo.NTSDbField = "CORPO.ec_prezzo"
            Else
                edEc_valore.NTSDbField = "CORPO.xxo_valoreiva"
                edEc_prezzo.NTSDbField = "CORPO.ec_preziva"
            End If
            edEc_quant.NTSDbField = "CORPO.ec_quant"
            edEc_scont1.NTSDbField = "CORPO.ec_scont1"
            edEc_scontv.NTSDbField = "CORPO.ec_scontv"
            edEc_scont2.NTSDbField = "CORPO.ec_scont2"
            lbEc_descr.NTSDbField = "CORPO.ec_descr"
            lbEc_tctaglia.NTSDbField = "CORPO.ec_tctaglia"

            ' Runs after every NTSDbField is set, so each control is attached with its final field
            ' name.
            NTSFormAddDataBinding(dcArti, Me)
        Catch ex As Exception
            ErrResult = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Reacts only to events raised by this form's own entity, hands them to the base handler, and
    ''' then matches the first nine characters of the event type. Errors are logged through
    ''' GestError and not rethrown.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        ' Events that did not come from this form's own throw are ignored before any processing.
        If Not IsMyThrowRemoteEvent() Then Return
        ' An event with no type is dropped before the base handler when the entity's bNoMsgTpbf
        ' flag is set. Without the flag, it still reaches the base handler.
        If e.TipoEvento = "" And oCleGsre.bNoMsgTpbf Then Return
        MyBase.GestisciEventiEntity(sender, e)
        Dim oPar As New CLE__CLDP
        Dim ErrMsg As String
        Try
            ' Types shorter than nine characters are handled only by the base class, which keeps
            ' the Substring below in range.
            If e.TipoEvento.Length < 9 Then Exit Sub
            ' Only the prefix is compared, so a type such as "BLOCCAPRZ" followed by extra text
            ' still disables edEc_prezzo. "SBLOCCPRZ" enables it again. Any other prefix leaves
            ' the price field as it is.
            Select Case e.TipoEvento.Substring(0, 9)
                Case "SBLOCCPRZ"
                    edEc_prezzo.Enabled = True
                Case "BLOCCAPRZ"
                    edEc_prezzo.Enabled = False
            End Select
        Catch ex As Exception
            ErrMsg = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub
End Class
