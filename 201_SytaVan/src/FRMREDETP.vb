''' <summary>
''' Shows the promotions, gift items, discounts and gift cards attached to a document held by a
''' CLEREGSRE entity, and lets the user cut gift quantities, remove gift cards or re-run the
''' promotion calculation. Init must run before the form loads, and InitEntity must attach the
''' entity. The Load handler then does the setup: it binds grids to the entity's dttPromo and to the
''' form's own gift and discount tables filled by CompilaDatatable, builds the gift card table from
''' the entity's dttEc, and configures the controls. On confirmation, edited gift rows are written
''' back into dttEc by matching ec_riga, the changes are accepted and the form closes. The entity's
''' dttEc and dttEt are the shared state this form reads and changes.
''' </summary>
Public Class FRMREDETP
    Inherits FRM__CHIL

    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Set only by InitEntity. The Load handler and every action button dereference it, so
    ''' InitEntity must run before the form is shown.
    ''' </summary>
    Public oCleGsre As CLEREGSRE

    ''' <summary>
    ''' Filled by the entity's CompilaDatatable at load. cmdConferma copies each row's ItemArray
    ''' onto the dttEc row with the same ec_riga, so its column order must line up with dttEc's.
    ''' </summary>
    Public dttOmaggi As New DataTable
    Public dttSconti As New DataTable
    Public dcProm As New BindingSource
    Public dcOmaggi As New BindingSource
    Public dcSconti As New BindingSource
    ''' <summary>
    ''' CaricaGiftCard replaces this table with a new instance on each call and rebinds dcGift to
    ''' it.
    ''' </summary>
    Public dttGift As New DataTable
    Public dcGift As New BindingSource

    Public bOk As Boolean = False

    ''' <summary>
    ''' Keeps the menu, application and call parameters that the load and control setup read later,
    ''' then builds the designer controls. The Ditta argument is used when it is non-empty;
    ''' otherwise the application's Ditta applies.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, _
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

        InitializeComponent()
        ' Set after InitializeComponent so that Size holds the designed layout; the user cannot
        ' shrink the form below it.
        Me.MinimumSize = Me.Size
        Return True

    End Function

    ''' <summary>
    ''' Each call adds another RemoteEvent handler, so calling it twice on the same entity makes
    ''' GestisciEventiEntity run twice per event.
    ''' </summary>
    Public Overridable Sub InitEntity(ByVal cleGsre As CLEREGSRE)
        Try
            oCleGsre = cleGsre
            AddHandler oCleGsre.RemoteEvent, AddressOf Me.GestisciEventiEntity
        Catch ex As Exception
            Dim sNome As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' All configuration sits between the two InitControlsBeginEndInit calls. The closing call is
    ''' outside the Try, so it still runs when an error is caught partway through the setup.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim LocErr As Exception, s As String
        InitControlsBeginEndInit(Me, False)
        Dim dttTipoPromo As New DataTable


        Try
            ' The image loads have their own empty Catch, so a missing image file leaves buttons
            ' without icons instead of aborting the rest of the setup.
            Try
                cmdSx.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_left.gif")
                cmdSu.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_up.gif")
                cmdGiu.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_down.gif")
                cmdDx.Image = Image.FromFile(oApp.ChildImageDir & "\arrow_right.gif")
                cmdEsci.Image = Image.FromFile(oApp.ChildImageDir & "\exit.gif")
            Catch LocErr
            End Try

            ' Lookup source for the promotion type combo: cod holds the one-letter code that is
            ' stored, and val holds the text shown, as passed to NTSSetParamCMB below.
            dttTipoPromo.Columns.Add("cod", GetType(String))
            dttTipoPromo.Columns.Add("val", GetType(String))

            dttTipoPromo.Rows.Add("V", "Accumulo punti per valore")
            dttTipoPromo.Rows.Add("Q", "Accumulo punti per quantità")
            dttTipoPromo.Rows.Add("P", "Sconto di riga a %")
            dttTipoPromo.Rows.Add("L", "Applica listino di riga")
            dttTipoPromo.Rows.Add("T", "Sconto di piede a %")
            dttTipoPromo.Rows.Add("U", "Sconto di piede a valore")
            dttTipoPromo.Rows.Add("M", "MxN sullo stesso articolo")
            dttTipoPromo.Rows.Add("N", "MxN su articoli misti")
            dttTipoPromo.Rows.Add("F", "Art. omaggio per valore di spesa")
            dttTipoPromo.Rows.Add("A", "Art. omaggio per acquisti")

            dttTipoPromo.AcceptChanges()


            grvProm.NTSSetParam(oMenu, oApp.Tr(Me, 129442264503129212, "Omaggi"))

            ' Integer field with no decimals, limited to the range 0 to 999999999.
            tb_codrepr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484807561311106, "Codice"), "0", 9, 0, 999999999)
            tb_desrepr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484807561467345, "Descr."), 0, True)
            tb_datfin.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129484807561623584, "Valida fino al"), True)
            tb_orini.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484807561779823, "Dalle"), "#0.00", 15)
            tb_orfin.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484807561936062, "Alle"), "#0.00", 15)
            tb_valmin.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484807562092301, "Valore min. spesa"), oApp.FormatImporti, 15)
            ' Each weekday checkbox stores "S" when checked and "N" when not.
            tb_fllun.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129484807562248540, "Lunedì"), "S", "N")
            tb_flmar.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129484805106483938, "Martedì"), "S", "N")
            tb_flmer.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129484805106640177, "Mercoledì"), "S", "N")
            tb_flgio.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129484805106796416, "Giovedì"), "S", "N")
            tb_flven.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129484805106952655, "Venerdì"), "S", "N")
            tb_flsab.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129484805107108894, "Sabato"), "S", "N")
            tb_fldom.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129484805107265133, "Domenica"), "S", "N")
            tb_tipopr.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129563358098281250, "Tipo promozione"), dttTipoPromo, "val", "cod")


            grvOmaggi.NTSSetParam(oMenu, oApp.Tr(Me, 129484805107890089, "Omaggi"))

            ec_codart.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484805108046328, "Articolo"), CLN__STD.CodartMaxLen, False)
            ec_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129997975928574469, "Descrizione"), 40, True)
            ec_ump.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484805108515045, "Un.mis."), 3, False)
            ec_quant.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484805108671284, "Quantità"), oApp.FormatImporti, 15)


            grvSconti.NTSSetParam(oMenu, oApp.Tr(Me, 129484805108983762, "Sconti"))

            ec_descr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129484805109140001, "Descrizione"), 40, True)
            ec_valore.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129484805109296240, "Valore"), oApp.FormatImporti, 15)
            xxo_valoreiva.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129804382394996186, "Valore con iva"), oApp.FormatImporti, 15)


            grvGift.NTSSetParam(oMenu, oApp.Tr(Me, 129997975937476615, "Gift Card"))


            gf_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129997975937632793, "Descrizione"), 0, True)
            gf_matric.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129997975937788971, "Barcode"), 0, True)
            gf_disponibile.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129997975937945149, "Disponibile"), oApp.FormatImporti, 15)
            gf_inuso.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129997975938101327, "In uso"), oApp.FormatImporti, 15)
            gf_residuo.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129997975938257505, "Residuo"), oApp.FormatImporti, 15)


            ' The promotion, discount and gift card grids are fully read-only. grvOmaggi still
            ' allows updates, and the focus handler below limits editing to its quantity column.
            grvProm.NTSAllowDelete = False
            grvProm.NTSAllowUpdate = False
            grvProm.NTSAllowInsert = False

            grvSconti.NTSAllowDelete = False
            grvSconti.NTSAllowUpdate = False
            grvSconti.NTSAllowInsert = False

            grvOmaggi.NTSAllowDelete = False
            grvOmaggi.NTSAllowInsert = False

            grvGift.NTSAllowDelete = False
            grvGift.NTSAllowUpdate = False
            grvGift.NTSAllowInsert = False
            grvGift.Enabled = False
            ' Runs after all grid and field settings above and inside the same Try, so a script
            ' error is reported through GestError like any other setup error.
            NTSScriptExec("InitControls", Me)

        Catch ex As Exception
            s = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

    ''' <summary>
    ''' Order matters here. The data sources and the gift table are bound before InitControls
    ''' configures the grids, and pnAll stays hidden until every step has run. If an exception
    ''' occurs, the panel is left hidden.
    ''' </summary>
    Public Overridable Sub FRMREDETP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim LocErr As Exception, s As String
        Try
            pnAll.Visible = False

            bTouchModeManual = True

            dcProm.DataSource = oCleGsre.dttPromo
            grProm.DataSource = dcProm
            ' Receives both form tables for the entity to fill before they are bound to their
            ' grids.
            Me.oCleGsre.CompilaDatatable(Me.dttOmaggi, Me.dttSconti)
            dcOmaggi.DataSource = dttOmaggi
            grOmaggi.DataSource = dcOmaggi

            dcSconti.DataSource = dttSconti
            grSconti.DataSource = dcSconti

            CaricaGiftCard()

            InitControls()

            ' Requires at least one row in dttEt. When et_scorpo is "N", the net value column is
            ' shown; any other value shows the VAT-inclusive column instead.
            If (CLN__STD.NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_scorpo"))) = "N" Then
                ec_valore.Visible = True
                xxo_valoreiva.Visible = False
            Else
                ec_valore.Visible = False
                xxo_valoreiva.Visible = True
            End If

            Call ModificaMaschera()


            ' In either of these modes, all four arrow navigation buttons are hidden.
            If CLN__STD.IsBis() Or oMenu.bForzaFormX Then
                cmdSx.Visible = False
                cmdDx.Visible = False

                cmdSu.Visible = False
                cmdGiu.Visible = False
            End If


            GctlSetRoules()


            pnAll.Visible = True

        Catch ex As Exception
            s = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the user's font face and size settings and restyles the whole form only when they
    ''' differ from Tahoma 8.25. An exception is logged and the function then returns the default
    ''' False.
    ''' </summary>
    Public Overridable Function ModificaMaschera() As Boolean
        Try
            Dim decDimFont As Decimal
            Dim sFont As String

            ' The size setting defaults to the text "8,25" before NTSCDec converts it, so the
            ' result depends on how NTSCDec parses that separator.
            decDimFont = CLN__STD.NTSCDec(oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "DimFont", "8,25", ".", "8,25"))
            sFont = oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")

            If decDimFont <> 8.25 Or sFont <> "Tahoma" Then
                ImpostaFont(Me, sFont, decDimFont)
            End If
            Return True


        Catch ex As Exception
            Dim sErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Recursively restyles a control and all its children. Only one style survives, checked in the
    ''' order Bold, Italic, Strikeout, Underline, so a bold italic font becomes bold only. The
    ''' function returns True on success and the default False after a logged exception.
    ''' </summary>
    Public Overridable Function ImpostaFont(ByVal oControl As System.Windows.Forms.Control, ByVal strFontName As String, ByVal dFont As Decimal) As Boolean
        Dim i, sFontDimension As Integer, sFontSize As Single, sFontStyles As FontStyle = Nothing
        Try
            sFontStyles = FontStyle.Regular
            If oControl.Font.Bold Then
                sFontStyles = FontStyle.Bold
            ElseIf oControl.Font.Italic Then
                sFontStyles = FontStyle.Italic
            ElseIf oControl.Font.Strikeout Then
                sFontStyles = FontStyle.Strikeout
            ElseIf oControl.Font.Underline Then
                sFontStyles = FontStyle.Underline
            End If

            ' Only controls still at the default 8.25 take the new size. With dFont 10, a text box
            ' at 8.25 becomes 10, while one at 12 stays 12.
            If oControl.Font.Size = 8.25 Then
                sFontSize = CType(dFont, Single)
            Else
                sFontSize = oControl.Font.Size
            End If

            ' Input controls are recognised by full type name. Controls of other types, including
            ' labels, take the new face but always keep their own current size.
            If oControl.GetType.ToString = "SytaVan.NTSComboBox" Or _
                oControl.GetType.ToString = "SytaVan.NTSTextBoxNum" Or _
                oControl.GetType.ToString = "SytaVan.NTSTextBoxStr" Or _
                oControl.GetType.ToString = "SytaVan.NTSTextBoxData" Or _
                oControl.GetType.ToString = "SytaVan.NTSMemoBox" Then

                oControl.Font = New Font(strFontName, sFontSize, sFontStyles)

            ElseIf oControl.GetType.ToString = "SytaVan.NTSGrid" Then
                ' A grid gets the new font on its row and header appearance of the main view
                ' rather than on the control itself.
                CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.Row.Font = New Font(strFontName, sFontSize, sFontStyles)
                CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.HeaderPanel.Font = New Font(strFontName, sFontSize, sFontStyles)

            Else
                oControl.Font = New Font(strFontName, oControl.Font.Size, sFontStyles)
            End If


            ' Passes the original dFont rather than the computed size, so each child again
            ' compares its own size with 8.25.
            For i = 0 To oControl.Controls.Count - 1
                ImpostaFont(oControl.Controls(i), strFontName, dFont)
            Next

            Return True

        Catch ex As Exception
            Dim sErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the gift card table from every dttEc row whose xxo_gift is not 'N'. When the entity
    ''' is selling a gift card, the table is created but left empty. In-use is the absolute price
    ''' and residue is the available amount plus the signed price: available 50 with ec_prezzo -20
    ''' gives in-use 20 and residue 30.
    ''' </summary>
    Public Overridable Function CaricaGiftCard() As Boolean
        Dim rowsEc() As DataRow
        Dim i As Integer
        Try
            rowsEc = oCleGsre.dttEc.Select("xxo_gift <> 'N'")

            dttGift = New DataTable

            dttGift.Columns.Add("gf_descr", GetType(String))
            dttGift.Columns.Add("gf_matric", GetType(String))
            dttGift.Columns.Add("gf_disponibile", GetType(Decimal))
            dttGift.Columns.Add("gf_residuo", GetType(Decimal))
            dttGift.Columns.Add("gf_inuso", GetType(Decimal))

            If Not oCleGsre.bInVenditaGiftCard Then
                For i = 0 To rowsEc.Length - 1
                    dttGift.Rows.Add()
                    With dttGift.Rows(dttGift.Rows.Count - 1)
                        .Item("gf_descr") = rowsEc(i).Item("ec_descr")
                        .Item("gf_matric") = rowsEc(i).Item("ec_matric")
                        ' Only et_scorpo "S" uses the VAT-inclusive amounts; any other value uses
                        ' the net ones.
                        If CLN__STD.NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_scorpo")) = "S" Then
                            .Item("gf_disponibile") = rowsEc(i).Item("xxo_giftresiva")
                            .Item("gf_inuso") = Math.Abs(CLN__STD.NTSCDec(rowsEc(i).Item("ec_preziva")))
                            .Item("gf_residuo") = CLN__STD.NTSCDec(rowsEc(i).Item("xxo_giftresiva")) + CLN__STD.NTSCDec(rowsEc(i).Item("ec_preziva"))
                        Else
                            .Item("gf_disponibile") = rowsEc(i).Item("xxo_giftres")
                            .Item("gf_inuso") = Math.Abs(CLN__STD.NTSCDec(rowsEc(i).Item("ec_prezzo")))
                            .Item("gf_residuo") = CLN__STD.NTSCDec(rowsEc(i).Item("xxo_giftres")) + CLN__STD.NTSCDec(rowsEc(i).Item("ec_prezzo"))
                        End If

                    End With
                Next
            End If

            ' Marks the rebuilt rows as unchanged before rebinding the grid.
            dttGift.AcceptChanges()
            dcGift.DataSource = dttGift
            grGift.DataSource = dcGift

            Return True
        Catch ex As Exception
            Dim sErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub cmdEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
        Try
            Me.Close()
        Catch ex As Exception
            Dim sErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Checks each gift row against its dttEc row found by ec_riga, and skips rows with no match.
    ''' With an existing quantity of 3, entering 2 copies the whole row over, entering 0 or less
    ''' deletes the dttEc row, and entering 5 shows an error. The error stops the loop with earlier
    ''' rows already written, nothing accepted and the form still open.
    ''' </summary>
    Public Overridable Sub cmdConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Dim i As Integer
        Dim rowID() As DataRow
        Try
            For i = 0 To dttOmaggi.Rows.Count - 1
                rowID = oCleGsre.dttEc.Select("ec_riga = " & CLN__STD.NTSCInt(dttOmaggi.Rows(i).Item("ec_riga")))
                If rowID.Length > 0 Then
                    If CLN__STD.NTSCDec(dttOmaggi.Rows(i).Item("ec_quant")) > 0 Then
                        If CLN__STD.NTSCDec(dttOmaggi.Rows(i).Item("ec_quant")) <= CLN__STD.NTSCDec(rowID(0).Item("ec_quant")) Then
                            rowID(0).ItemArray = dttOmaggi.Rows(i).ItemArray
                        Else
                            oApp.MsgBoxErr(oApp.Tr(Me, 129941603414449401, "La quantità omaggio (|" & CLN__STD.NTSCDec(dttOmaggi.Rows(i).Item("ec_quant")) & "|) non può superare quella precedentemente indicata (|" & CLN__STD.NTSCDec(rowID(0).Item("ec_quant")) & "|)"))
                            Exit Sub
                        End If
                    Else
                        rowID(0).Delete()
                    End If
                End If
            Next
            ' Commits the copied rows and turns the pending deletions into removals before the
            ' form closes.
            oCleGsre.dttEc.AcceptChanges()
            Me.Close()

        Catch ex As Exception
            Dim sErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates promotions in the entity. The grids are not reloaded here: dcProm is bound
    ''' straight to the entity's dttPromo, while the gift and discount tables were filled once at
    ''' load.
    ''' </summary>
    Public Overridable Sub cmdRicalcolaPromo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRicalcolaPromo.Click
        Try
            oCleGsre.CalcolaPromozioni(True, True)

        Catch ex As Exception
            Dim sErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Works only with a selected gift card row and an explicit Yes; No is the default answer. The
    ''' first dttEc row with the same quoted ec_matric is deleted, totals are recalculated, and the
    ''' gift table is rebuilt. Select skips deleted rows, so the removed card no longer appears. The
    ''' deletion stays pending in dttEc, because this handler does not accept changes.
    ''' </summary>
    Public Overridable Sub cmdCancGiftCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancGiftCard.Click
        Dim rowEc() As DataRow
        Try
            If grvGift.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            If Not oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129997983124944353, "Rimuovere la Gift Card dal documento?")) = DialogResult.Yes Then Exit Sub

            rowEc = oCleGsre.dttEc.Select("ec_matric = " & CLN__STD.CStrSQL(grvGift.NTSGetCurrentDataRow.Item("gf_matric")))
            If rowEc.Length > 0 Then
                rowEc(0).Delete()
            End If

            oCleGsre.CalcolaTotali()
            CaricaGiftCard()

        Catch ex As Exception
            Dim sErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' All four arrow buttons move the focus in the promotions grid only, whatever grid the user is
    ''' working in.
    ''' </summary>
    Public Overridable Sub cmdSx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSx.Click
        Try
            grvProm.NTSMovePreviousColunn()

        Catch ex As Exception
            Dim sErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdSu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSu.Click
        Try
            grvProm.MovePrev()

        Catch ex As Exception
            Dim sErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdGiu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGiu.Click
        Try
            grvProm.MoveNext()

        Catch ex As Exception
            Dim sErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdDx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDx.Click
        Try
            grvProm.NTSMoveNextColunn()

        Catch ex As Exception
            Dim sErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The quantity editor is enabled only while the focused column is named "ec_quant", so that is
    ''' the only gift field the user can actually change.
    ''' </summary>
    Public Overridable Sub grvOmaggi_NTSFocusedColumnChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles grvOmaggi.NTSFocusedColumnChanged
        Try
            If e.FocusedColumn.Name = "ec_quant" Then
                ec_quant.Enabled = True
            Else
                ec_quant.Enabled = False
            End If


        Catch ex As Exception
            Dim sErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
