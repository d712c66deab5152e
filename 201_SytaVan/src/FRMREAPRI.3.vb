' Sets up a search form for reopening documents. It has one checkbox per document type, a
' read-only grid, detail fields and filter fields, and it keeps the user's checkbox choices
' between sessions in the settings bus under BSREGSRE/RECENT. Init must run first, because it
' stores the menu, the application object and the company that every later method uses for
' settings and error logging. InitEntity attaches the entity and subscribes to its RemoteEvent.
' The Load handler configures the controls, applies the window and font options, restores the
' saved checkboxes and fills in default filters. FormClosing writes the same checkbox keys back,
' so a key renamed in one place must be renamed in the other.
Imports System.Windows

Imports SytaVan.CLN__STD


Partial Public Class FRMREAPRI

    Inherits FRM__CHIL


    '-----------------------------------------------------------------------------------------------
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "" _
                         , Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        '-----------------------------------------------------------------------------------------------
        oMenu = Menu
        ' oApp is read through the menu, so Menu must not be Nothing; a Nothing menu throws here,
        ' and Init has no handler to catch it.
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta means the application's current company; any non-empty value overrides it
        ' for this form only.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        ' Chiamata richiesta dalle form generate alla classe di default
        InitializeComponent()

        ' La più piccola per contenere tutti i controlli
        MinimumSize = Size

        ' Init has no Try, so a failure in InitializeComponent reaches the caller as an exception,
        ' and the method only ever returns True.
        Return True

    End Function

    '----------------------------------------------------------------------------------------
    Public Overridable Sub InitEntity(cleGsre As CLEREGSRE)
        '----------------------------------------------------------------------------------------

        Try

            ' Entità in uso da GSRE
            oCleGsre = cleGsre

            ' The cast requires the entity to derive from CLE__BASN; if it does not, the
            ' InvalidCastException is logged below, leaving oCleGsre set but with no handler. Each
            ' call adds one more subscription, so calling this twice on the same entity runs
            ' GestisciEventiEntity twice per event.
            AddHandler CType(Me.oCleGsre, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntity

        Catch ex As Exception
            ' GestError reports and logs the failure, and the method then returns normally to its
            ' caller.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    '------------------------------------------------------------------------------------------
    Public Overridable Sub InitControls()
        '------------------------------------------------------------------------------------------
        Dim oTbTipoCorri As DataTable = New DataTable
        ' intErr only gives the image-loading catch something to assign.
        Dim intErr As Integer

        ' Called with False here and with True after the Try at the end. The closing call sits
        ' outside the Try, so it runs even when the setup fails partway.
        InitControlsBeginEndInit(Me, False)

        Try
            ' A missing or unreadable image file makes Image.FromFile throw. This inner catch
            ' swallows the error so the rest of the setup still runs, but buttons after the
            ' failing one get no image.
            Try
                cmdSelTutti.Image = Image.FromFile(oApp.ChildImageDir & "\ckon.gif")
                cmdDeselTutti.Image = Image.FromFile(oApp.ChildImageDir & "\ckoff.gif")
                cmdCerca.Image = Image.FromFile(oApp.ChildImageDir & "\RETAIL_cerca.gif")
                cmdOk.Image = Image.FromFile(oApp.ChildImageDir & "\open.gif")
                cmdEsci.Image = Image.FromFile(oApp.ChildImageDir & "\exit.gif")
            Catch ex As Exception
                intErr = 0
            End Try

            '-----------------------------------------------------------------------------------
            oTbTipoCorri.Columns.Add("cod", GetType(System.String))
            oTbTipoCorri.Columns.Add("val", GetType(System.String))

            oTbTipoCorri.Rows.Add(New String() {"A", "Fattura immediata emessa"})
            oTbTipoCorri.Rows.Add(New String() {"B", "DDT emesso"})
            oTbTipoCorri.Rows.Add(New String() {"C", "Corrispettivo"})
            oTbTipoCorri.Rows.Add(New String() {"F", "Ricevuta fiscale emessa"})
            oTbTipoCorri.Rows.Add(New String() {"N", "Nota di accredito emessa"})
            oTbTipoCorri.Rows.Add(New String() {"Q", "Preventivo"})
            oTbTipoCorri.Rows.Add(New String() {"R", "Impegno cliente"})
            oTbTipoCorri.Rows.Add(New String() {"S", "Fattura ricevuta fiscale emessa"})
            oTbTipoCorri.Rows.Add(New String() {"Z", "Bolla di movimentazione interna"})
            ' Comanda's code is a single space, not an empty string, so comparing codes must not
            ' trim it.
            oTbTipoCorri.Rows.Add(New String() {" ", "Comanda"})

            '----------------------------------------------------------------------------------------
            grvZoom.NTSSetParam(oMenu, oApp.Tr(Me, 129422410035292231, "Griglia"))

            ' The detail number fields accept 0 to 999999999. et_anno allows 0 to 9999, while the
            ' year filter edAnno at 125 is limited to 1900 to 2099.
            et_conto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129422410035448407, "Cliente"), "0", 9, 0, 999999999)
            xx_conto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129422410035604583, "Des. cliente"), 0, True)
            et_datcom.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129422410035760759, "Data"), True)
            et_opnome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129422410035916935, "Operatore"), 12, True)
            et_codrepc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129422410036073111, "Postazione"), 12, True)
            xx_codrepc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129422410036229287, "Des. postazione"), 0, True)
            et_tipork.NTSSetParamCMB(oMenu, oApp.Tr(Me, 129422410036385463, "Tipo"), oTbTipoCorri, "val", "cod")
            et_anno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129422410036541639, "Anno"), "0", 4, 0, 9999)
            ' The detail serie and the filter serie at 123 share SerieMaxLen, so their lengths
            ' stay equal.
            et_serie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129422410036697815, "Serie"), SerieMaxLen, True)
            et_numcom.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129422411661311208, "Numero"), "0", 9, 0, 999999999)

            ' The "#,##0.00" format shows grouping and two decimals, so 1234.5 appears as
            ' 1,234.50, with separators following the current culture.
            et_totdoc.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129533845003667761, "Tot. doc."), "#,##0.00", 15)

            et_tipobf.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129657532279062500, "Tipo B\F"), 283)
            xx_tipobf.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129657532279218750, "Des. Tipo B\F"), 0, True)

            et_datsco.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129713670717580139, "Data scontrino"), True)
            et_orasco.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129713670717736355, "Ora scontrino"), "0.00", 15)
            et_numsco.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129713670717892571, "Num. scontrino"), "0", 9, 0, 999999999)

            ' The checkbox values are "S" and "N". The filter checkboxes below use the same pair,
            ' which differs from the "-1"/"0" strings used when persisting their state.
            et_flevas.NTSSetParamCHK(oMenu, oApp.Tr(Me, 129750037363674949, "Evaso"), "S", "N")

            et_andescr1.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130299382787031779, "Descr. 1 doc."), 0, True)
            et_andescr2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130299382787041784, "Descr. 2 doc."), 0, True)

            grvZoom.AddColumnBackColor("backcolor_row")

            ckOperatCorr.NTSSetParam(oMenu, oApp.Tr(Me, 129533845016949436, "dall'operatore corrente"), "S", "N")
            ckQuestoPc.NTSSetParam(oMenu, oApp.Tr(Me, 129533845017105691, "con questo PC"), "S", "N")

            edAData.NTSSetParam(oMenu, oApp.Tr(Me, 129422410041851623, "A data"), False)
            edDaData.NTSSetParam(oMenu, oApp.Tr(Me, 129422410042007799, "Da data"), False)
            edSerie.NTSSetParam(oMenu, oApp.Tr(Me, 129422410042163975, "Serie"), SerieMaxLen)
            edNum.NTSSetParam(oMenu, oApp.Tr(Me, 129422410042320151, "Numero"), "0", 9, 0, 999999999)
            edAnno.NTSSetParam(oMenu, oApp.Tr(Me, 129422410042476327, "Anno"), "0", 4, 1900, 2099)
            edCliente.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129422410042632503, "Cliente"), 4)
            ckComanda.NTSSetParam(oMenu, oApp.Tr(Me, 129422410044818967, "Comanda"), "S", "N")
            ckBollaMov.NTSSetParam(oMenu, oApp.Tr(Me, 129422410044975143, "Bolla di movimentazione interna"), "S", "N")
            ckFattRicFis.NTSSetParam(oMenu, oApp.Tr(Me, 129422410045131319, "Fattura ricevuta fiscale emessa"), "S", "N")
            ckRicFisc.NTSSetParam(oMenu, oApp.Tr(Me, 129422410045287495, "Ricevuta fiscale emessa"), "S", "N")
            ckNotaAcc.NTSSetParam(oMenu, oApp.Tr(Me, 129422410045443671, "Nota di accredito emessa"), "S", "N")
            ckImpClie.NTSSetParam(oMenu, oApp.Tr(Me, 129422410045599847, "Impegno cliente"), "S", "N")
            ckPreventivo.NTSSetParam(oMenu, oApp.Tr(Me, 129422410045756023, "Preventivo"), "S", "N")
            ckFattura.NTSSetParam(oMenu, oApp.Tr(Me, 129422410045912199, "Fattura immediata emessa"), "S", "N")
            ckDDT.NTSSetParam(oMenu, oApp.Tr(Me, 129422410046068375, "D.D.T. emesso"), "S", "N")
            ckCorrispettivo.NTSSetParam(oMenu, oApp.Tr(Me, 129422410046224551, "Corrispettivo"), "S", "N")

            edNumSco.NTSSetParam(oMenu, oApp.Tr(Me, 129667152912822400, "Numero scontrino"), "0", 9, 0, 999999999)

            ' The script hook runs only after every control is configured, so a script sees, and
            ' can override, the settings made above.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub
    '------------------------------------------------------------------------------
    Public Overridable Sub FRMRETEST_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '------------------------------------------------------------------------------

        Try

            pnAll.Visible = False

            bTouchModeManual = True
            InitControls()

            ' The font pass in ModificaMaschera runs after InitControls, so the controls it walks
            ' already have their final setup.
            ImpostaMascheraRetail()
            ModificaMaschera()

            ' The values are "-1" or "0" strings; CBool turns "-1" into True and "0" into False,
            ' matching what FormClosing writes. Comanda defaults to "-1", so it is checked on
            ' first use, while the other types start unchecked.
            ckBollaMov.Checked = CBool(oMenu.GetSettingBus("BSREGSRE", "RECENT", ".", "BollaMov", "0", ".", "0"))
            ckComanda.Checked = CBool(oMenu.GetSettingBus("BSREGSRE", "RECENT", ".", "Comanda", "-1", ".", "-1"))
            ckCorrispettivo.Checked = CBool(oMenu.GetSettingBus("BSREGSRE", "RECENT", ".", "Corrispettivo", "0", ".", "0"))
            ckDDT.Checked = CBool(oMenu.GetSettingBus("BSREGSRE", "RECENT", ".", "DDT", "0", ".", "0"))
            ckFattRicFis.Checked = CBool(oMenu.GetSettingBus("BSREGSRE", "RECENT", ".", "FattRicFis", "0", ".", "0"))
            ckFattura.Checked = CBool(oMenu.GetSettingBus("BSREGSRE", "RECENT", ".", "Fattura", "0", ".", "0"))
            ckImpClie.Checked = CBool(oMenu.GetSettingBus("BSREGSRE", "RECENT", ".", "ImpClie", "0", ".", "0"))
            ckNotaAcc.Checked = CBool(oMenu.GetSettingBus("BSREGSRE", "RECENT", ".", "NotaAcc", "0", ".", "0"))
            ckPreventivo.Checked = CBool(oMenu.GetSettingBus("BSREGSRE", "RECENT", ".", "Preventivo", "0", ".", "0"))
            ckRicFisc.Checked = CBool(oMenu.GetSettingBus("BSREGSRE", "RECENT", ".", "RicFisc", "0", ".", "0"))
            ckQuestoPc.Checked = CBool(oMenu.GetSettingBus("BSREGSRE", "RECENT", ".", "QuestoPC", "0", ".", "0"))

            ckOperatCorr.Checked = CBool(oMenu.GetSettingBus("BSREGSRE", "RECENT", ".", "OperatCorr", "0", ".", "0"))

            ' The start date defaults to today and the end date is left empty; the year filter
            ' defaults to the current year at 183.
            edDaData.Text = Now.ToShortDateString

            ' The grid only displays results; deleting, editing and inserting rows are all turned
            ' off.
            grvZoom.NTSAllowDelete = False
            grvZoom.NTSAllowUpdate = False
            grvZoom.NTSAllowInsert = False

            edAnno.Text = NTSCStr(Now.Year)

            ' Runs after the defaults are set and before the panel becomes visible.
            GctlSetRoules()

            pnAll.Visible = True

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    '------------------------------------------------------------------------------
    Public Overridable Sub FRMREAPRI_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        '------------------------------------------------------------------------------

        Try

            ' Salvo le variabili di stato (checkbox) sul settings.
            oMenu.SaveSettingBus("BSREGSRE", "RECENT", ".", "BollaMov", IIf(ckBollaMov.Checked, "-1", "0").ToString(), ".", "NS.", "NS.", "NNN")
            ' Each key here must match the key read at Load. "-1" is written for checked so that
            ' CBool restores True. IIf returns Object, hence the ToString.
            oMenu.SaveSettingBus("BSREGSRE", "RECENT", ".", "Comanda", IIf(ckComanda.Checked, "-1", "0").ToString(), ".", "NS.", "NS.", "NNN")
            oMenu.SaveSettingBus("BSREGSRE", "RECENT", ".", "Corrispettivo", IIf(ckCorrispettivo.Checked, "-1", "0").ToString(), ".", "NS.", "NS.", "NNN")
            oMenu.SaveSettingBus("BSREGSRE", "RECENT", ".", "DDT", IIf(ckDDT.Checked, "-1", "0").ToString(), ".", "NS.", "NS.", "NNN")
            oMenu.SaveSettingBus("BSREGSRE", "RECENT", ".", "FattRicFis", IIf(ckFattRicFis.Checked, "-1", "0").ToString(), ".", "NS.", "NS.", "NNN")
            oMenu.SaveSettingBus("BSREGSRE", "RECENT", ".", "Fattura", IIf(ckFattura.Checked, "-1", "0").ToString(), ".", "NS.", "NS.", "NNN")
            oMenu.SaveSettingBus("BSREGSRE", "RECENT", ".", "ImpClie", IIf(ckImpClie.Checked, "-1", "0").ToString(), ".", "NS.", "NS.", "NNN")
            oMenu.SaveSettingBus("BSREGSRE", "RECENT", ".", "NotaAcc", IIf(ckNotaAcc.Checked, "-1", "0").ToString(), ".", "NS.", "NS.", "NNN")
            oMenu.SaveSettingBus("BSREGSRE", "RECENT", ".", "Preventivo", IIf(ckPreventivo.Checked, "-1", "0").ToString(), ".", "NS.", "NS.", "NNN")
            oMenu.SaveSettingBus("BSREGSRE", "RECENT", ".", "RicFisc", IIf(ckRicFisc.Checked, "-1", "0").ToString(), ".", "NS.", "NS.", "NNN")
            oMenu.SaveSettingBus("BSREGSRE", "RECENT", ".", "QuestoPC", IIf(ckQuestoPc.Checked, "-1", "0").ToString(), ".", "NS.", "NS.", "NNN")

            ' All the saves share one Try, so an exception in any SaveSettingBus call skips every
            ' save after it.
            oMenu.SaveSettingBus("BSREGSRE", "RECENT", ".", "OperatCorr", IIf(ckOperatCorr.Checked, "-1", "0").ToString(), ".", "NS.", "NS.", "NNN")

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    '--------------------------------------------------------------------------------------------------------
    Public Overridable Sub ImpostaMascheraRetail()
        ' Questa funzione imposta la maschera sulla modalita necessaria per retail.
        '--------------------------------------------------------------------------------------------------------
        Dim blnVal As Boolean
        Dim strErr As String
        Try
            ' Non e la BIS
            If IsBis() Then Exit Sub

            ' Togliere la barra di comando dalla maschera?
            blnVal = CBool(oMenu.GetSettingBus("BSREMENU", "OPZIONI", ".", "NascondiBarraTitolo", "0", ".", "0"))
            ' Reached only when IsBis() is False. Hiding the title bar also removes the border and
            ' maximizes the window, because a borderless form is meant to fill the screen.
            If blnVal Then
                Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
                Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
            End If

            ' Tutto schermo?
            blnVal = CBool(oMenu.GetSettingBus("BSREMENU", "OPZIONI", ".", "SempreTuttoSchermo", "-1", ".", "-1"))
            ' SempreTuttoSchermo defaults to "-1", so without a saved setting the form opens
            ' maximized even when the title bar is kept.
            If blnVal Then Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '------------------------------------------------------------------------------------
    Public Overridable Function ModificaMaschera() As Boolean
        '------------------------------------------------------------------------------------
        Dim dblFont As Decimal
        Dim strFont As String
        Dim strErr As String
        Try
            ' Forza le modifiche dopo l'inizializzazione dei controlli
            dblFont = NTSCDec(oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "DimFont", "8,25", ".", "8,25"))
            strFont = oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")
            If dblFont <> 8.25 Or strFont <> "Tahoma" Then
                ImpostaFont(Me, strFont, dblFont)
            End If
            ' On success the function returns True. After an exception it falls through to End
            ' Function and returns the Boolean default, False.
            Return True

        Catch ex As Exception
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    '--------------------------------------------------------------------------------------------------------------------------------
    Public Overridable Function ImpostaFont(ByVal oControl As Control, ByVal strFontName As String, ByVal dFont As Decimal) As Boolean
        '--------------------------------------------------------------------------------------------------------------------------------
        Dim i As Integer
        Dim dFontSize As Single
        Dim NewStyle As System.Drawing.FontStyle = Nothing

        Try

            ' Select Case False picks the first Case whose expression is False, which is the first
            ' style the current font has. A bold and italic font therefore becomes Bold only, and
            ' at most one style survives.
            NewStyle = FontStyle.Regular
            Select Case False
                Case Not oControl.Font.Bold
                    NewStyle = FontStyle.Bold
                Case Not oControl.Font.Italic
                    NewStyle = FontStyle.Italic
                Case Not oControl.Font.Strikeout
                    NewStyle = FontStyle.Strikeout
                Case Not oControl.Font.Underline
                    NewStyle = FontStyle.Underline
            End Select

            ' Only controls still at exactly 8.25 take the new size; for example, a 12pt control
            ' keeps 12. dFontSize is used only by the input controls and grids below.
            If oControl.Font.Size = 8.25 Then
                dFontSize = CSng(dFont)
            Else
                dFontSize = oControl.Font.Size
            End If

            ' Controls are matched by full type name. Input controls get the new name and size,
            ' grids get it on their row and header appearance, and every other control keeps its
            ' own size but takes the new font name and style.
            If oControl.GetType.ToString = "SytaVan.NTSComboBox" _
                    Or oControl.GetType.ToString = "SytaVan.NTSTextBoxNum" _
                    Or oControl.GetType.ToString = "SytaVan.NTSTextBoxStr" _
                    Or oControl.GetType.ToString = "SytaVan.NTSTextBoxData" _
                    Or oControl.GetType.ToString = "SytaVan.NTSMemoBox" _
                    Then
                oControl.Font = New Font(strFontName, dFontSize, NewStyle)
            ElseIf oControl.GetType.ToString = "SytaVan.NTSGrid" Then
                CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.Row.Font = New Font(strFontName, dFontSize, NewStyle)
                CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.HeaderPanel.Font = New Font(strFontName, dFontSize, NewStyle)
            Else
                oControl.Font = New Font(strFontName, oControl.Font.Size, NewStyle)
            End If

            ' Recursion passes the original dFont, not the computed size, so each child decides
            ' independently from its own current size.
            For i = 0 To oControl.Controls.Count - 1
                ImpostaFont(oControl.Controls(i), strFontName, dFont)
            Next
            ' Every level has its own catch, so an error on one child is logged and that call
            ' returns False, while the parent's loop carries on with the next child.
            ImpostaFont = True

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function


End Class
