' A child form that lists earlier closings within a date range, optionally filtered by operator
' and by this PC, and hands back the one the user picks. Init stores the menu, application and
' company, and InitEntity attaches the oCleChic entity; both must run before the form loads,
' because Load runs a search through oCleChic. On load, InitControls labels the controls, the
' dates default to the last seven days, window and font settings are applied, and the read-only
' grid is filled. cmdCerca passes a one-row filter table to oCleChic.Cerca, which fills dttZoom,
' and dttZoom is bound to the grid through dcZoom. Confirming a row copies its progressive, date
' and time into public fields and closes the form, so the caller reads them afterwards.
Partial Public Class FRMREAPRC
    Inherits FRM__CHIL

    Public oCallParams As CLE__CLDP
    Public oCleChic As CLERECHIC
    ''' <summary>
    ''' Table that oCleChic.Cerca fills on each search; it is shown in grZoom through dcZoom.
    ''' </summary>
    Public dttZoom As DataTable
    Public dcZoom As New BindingSource

    ''' <summary>
    ''' Only cmdOk_Click sets this, so it stays 0 when the form is closed with cmdEsci or with no
    ''' current row.
    ''' </summary>
    Public lProgr As Integer = 0 ' progressivo chiusura da aprire
    ''' <summary>
    ''' Filled from the same grid row as lProgr, in cc_dachiu and cc_orachiu.
    ''' </summary>
    Public dtDataChiusura As Date
    Public dOraChiusura As Decimal

    ''' <summary>
    ''' There is no Try here, so an exception from InitializeComponent reaches the caller; otherwise
    ''' it returns True.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta falls back to the application's current company.
        If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta

        InitializeComponent()
        ' Set after InitializeComponent, so the designer size becomes the smallest size the user
        ' can shrink the form to.
        MinimumSize = Size

        Return True

    End Function

    ''' <summary>
    ''' Events raised by the entity are routed to GestisciEventiEntity. This must run before Load,
    ''' whose first search calls oCleChic.Cerca.
    ''' </summary>
    Public Overridable Sub InitEntity(ByVal cleGsre As CLERECHIC)

        Try
            oCleChic = cleGsre
            AddHandler oCleChic.RemoteEvent, AddressOf GestisciEventiEntity
        Catch exc As Exception
            Dim sNameProc As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub InitControls()

        ' The begin call sits outside the Try and is paired with the end call after the Catch, so
        ' the end call runs even when setup fails and the error is logged.
        InitControlsBeginEndInit(Me, False)

        Try
            ' The first image that cannot be loaded skips the remaining images, but captions and
            ' formats below are still applied.
            Try
                cmdSx.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\arrow_left.gif")
                cmdSu.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\arrow_up.gif")
                cmdGiu.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\arrow_down.gif")
                cmdDx.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\arrow_right.gif")
                cmdCerca.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\RETAIL_cerca.gif")
                cmdOk.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\open.gif")
                cmdEsci.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\exit.gif")

            Catch exc As Exception
                'Avviene quando la directory delle immagini non è accessibile
            End Try

            ' Each caption goes through oApp.Tr together with its default text.
            grvZoom.NTSSetParam(oMenu, oApp.Tr(Me, 129422410035292231, "Griglia"))
            cc_dachiu.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129494051317238222, "Data"), True)
            ' Times use the "00.00" numeric format, matching the decimal hour read into
            ' dOraChiusura.
            cc_orachiu.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129494051317394476, "Ora"), "00.00", 15)
            cc_opnome.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129494051317550730, "Operatore"), 0, True)
            cc_codrepc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129494051317706984, "Postazione"), 0, True)
            cc_totfattim.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129494051317863238, "Tot. fatt. imm."), oApp.FormatImporti, 15)
            cc_totfatricfi.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129494051318019492, "Tot. fatt. ric. fisc."), oApp.FormatImporti, 15)
            cc_totcorr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129494051318175746, "Tot. corr."), oApp.FormatImporti, 15)
            cc_totricfis.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129494051318488254, "Tot. ric. fisc."), oApp.FormatImporti, 15)
            cc_totnotaccr.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129494051318644508, "Tot. note accr."), oApp.FormatImporti, 15)

            ' The checkboxes are set up with the values S and N.
            ckOperatCorr.NTSSetParam(oMenu, oApp.Tr(Me, 129494051328488510, "dall'operatore corrente"), "S", "N")
            ckQuestoPc.NTSSetParam(oMenu, oApp.Tr(Me, 129494051328644764, "con questo PC"), "S", "N")
            edAData.NTSSetParam(oMenu, oApp.Tr(Me, 129494051328801018, "A data"), False)
            edDaData.NTSSetParam(oMenu, oApp.Tr(Me, 129494051328957272, "Da data"), False)

            xx_datapertura.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129953878936493218, "Data"), True)
            xx_orapertura.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129953878944305968, "Ora"), "00.00", 15)

            ' The form is passed as Object to the script hook registered under the name
            ' InitControls.
            Dim x As Object = Me
            NTSScriptExec("InitControls", x, Nothing)
        Catch ex As Exception
            Dim sNameProc As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        'Operazioni di fine inizializzazione controlli 
        InitControlsBeginEndInit(Me, True)

    End Sub


#Region "Eventi della form: (solo FORM_LOAD)"

    ''' <summary>
    ''' The order matters: controls are set up before the dates are filled, and the dates are filled
    ''' before the first search, so that search covers the last seven days.
    ''' </summary>
    Public Overridable Sub FRMRETEST_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'ATTENZIONE ALLA STRUTTURA DELL'HANDLE DELLA FORM: LOAD

        Try
            'Gestione della stampa ad errore della TouchMaschere
            bTouchModeManual = True

            InitControls()

            'Popolo le date
            edDaData.Text = Now.AddDays(-7).ToShortDateString()
            ' From-date is seven days before today and to-date is today, both as short-date text
            ' read back by cmdCerca.
            edAData.Text = Now.ToShortDateString()

            ImpostaMascheraRetail()
            ModificaMaschera()

            ' The grid only displays results; rows cannot be edited, added or deleted.
            grvZoom.NTSAllowDelete = False
            grvZoom.NTSAllowUpdate = False
            grvZoom.NTSAllowInsert = False

            ' Calls the search handler directly to fill the grid on opening.
            cmdCerca_Click(Me, Nothing)

            GctlSetRoules()

            'Operazione distruttiva, non voglio usssare le caselle senza saperlo...
            ckQuestoPc.Checked = True
            ' From here on, every search passes QuestoPC as checked, and the user cannot change
            ' it.
            ckQuestoPc.Visible = False

            ' In IsBis mode the four arrow navigation buttons are hidden.
            If CLN__STD.IsBis() Then
                cmdSx.Visible = False
                cmdSu.Visible = False
                cmdGiu.Visible = False
                cmdDx.Visible = False
            End If


        Catch exc As Exception
            Dim sNameProc As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

#End Region

#Region "Settaggi di Visualizzazione"

    ''' <summary>
    ''' Reads two BSREMENU settings. The defaults "0" and "-1" convert through CBool to False and
    ''' True, so by default the title bar stays and the window is maximized.
    ''' </summary>
    Public Overridable Sub ImpostaMascheraRetail()

        Try
            Dim bCheckImpostazione As Boolean

            'Nascondo la barra del titolo
            bCheckImpostazione = CBool(oMenu.GetSettingBus("BSREMENU", "OPZIONI", ".", "NascondiBarraTitolo", "0", ".", "0"))

            ' Removing the border also maximizes the window, whatever the second setting says.
            If bCheckImpostazione = True Then
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                Me.WindowState = FormWindowState.Maximized
            End If

            bCheckImpostazione = CBool(oMenu.GetSettingBus("BSREMENU", "OPZIONI", ".", "SempreTuttoSchermo", "-1", ".", "-1"))
            If bCheckImpostazione = True Then
                Me.WindowState = FormWindowState.Maximized
            End If

        Catch ex As Exception
            Dim sNameProc As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Reads the user font size and name and applies them only when they differ from the defaults.
    ''' For example, size 10 with Tahoma leads to ImpostaFont(Me, "Tahoma", 10).
    ''' </summary>
    Public Overridable Function ModificaMaschera() As Boolean

        Try
            Dim Dimensioni As Decimal

            Dimensioni = CLN__STD.NTSCDec(oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "DimFont", "8,25", ".", "8,25"))
            Dim FontName As String = oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")

            If (Dimensioni <> 8.25) Or (FontName <> "Tahoma") Then Call ImpostaFont(Me, FontName, Dimensioni)
        Catch exc As Exception
            Dim sNameProc As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    ''' <summary>
    ''' Recursively restyles a control and all its children. Only the first of bold, italic,
    ''' strikeout and underline is kept, so bold italic becomes bold. Returns True on success, or
    ''' the default False after an error is logged.
    ''' </summary>
    Public Overridable Function ImpostaFont(ByVal oControl As Control, ByVal strFontName As String, ByVal dFont As Decimal) As Boolean

        Try
            Dim oNewF As System.Drawing.FontStyle
            Dim dFonSize As Single
            Dim i As Integer

            oNewF = Drawing.FontStyle.Regular
            If oControl.Font.Bold Then
                oNewF = Drawing.FontStyle.Bold
            ElseIf oControl.Font.Italic Then
                oNewF = Drawing.FontStyle.Italic
            ElseIf oControl.Font.Strikeout Then
                oNewF = Drawing.FontStyle.Strikeout
            ElseIf oControl.Font.Underline Then
                oNewF = Drawing.FontStyle.Underline
            End If

            ' Only controls still at the default size 8.25 take the new size. For example, with
            ' dFont 10 a control at 8.25 becomes 10, while one at 12 stays at 12.
            If oControl.Font.Size = 8.25 Then
                dFonSize = CType(dFont, Single)
            Else
                dFonSize = oControl.Font.Size
            End If

            ' The match is on the full type name string, so subclasses of these editors fall to
            ' the last branch.
            If oControl.GetType.ToString = "SytaVan.NTSComboBox" _
            Or oControl.GetType.ToString = "SytaVan.NTSTextBoxNum" _
            Or oControl.GetType.ToString = "SytaVan.NTSTextBoxStr" _
            Or oControl.GetType.ToString = "SytaVan.NTSTextBoxData" _
            Or oControl.GetType.ToString = "SytaVan.NTSMemoBox" Then

                oControl.Font = New System.Drawing.Font(strFontName, dFonSize, oNewF)

            ElseIf oControl.GetType.ToString = "SytaVan.NTSGrid" Then

                ' For grids the font is set on the main view's row and header appearance rather
                ' than on the control itself.
                CType(CType(oControl, SytaVan.NTSGrid).MainView, SytaVan.NTSGridView).Appearance.Row.Font = New System.Drawing.Font(strFontName, dFonSize, oNewF)
                CType(CType(oControl, SytaVan.NTSGrid).MainView, SytaVan.NTSGridView).Appearance.HeaderPanel.Font = New System.Drawing.Font(strFontName, dFonSize, oNewF)

            Else
                ' Every other control changes only its font family and style and keeps its current
                ' size.
                oControl.Font = New System.Drawing.Font(strFontName, oControl.Font.Size, oNewF)
            End If

            ' Children receive the original dFont, not this control's size, so each child decides
            ' its own size against 8.25.
            For i = 0 To oControl.Controls.Count - 1
                Call ImpostaFont(oControl.Controls(i), strFontName, dFont)
            Next i

            Return True
        Catch exc As Exception
            Dim sNameProc As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    Public Overridable Sub cmdCerca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCerca.Click

        ' A throwaway filter table, rebuilt on every click.
        Dim dt As New DataTable '(tale variabile temporanea mi serve come filtro di ricerca)

        Try
            'Creo tabella per ricerca su dati
            dt.Columns.Add("DaData")
            ' Columns added without a type are strings, so the checkbox Booleans below are stored
            ' as "True" or "False" text.
            dt.Columns.Add("AData")
            dt.Columns.Add("QuestoPC")
            dt.Columns.Add("OperatCorrente")

            dt.Rows.Add()

            'Carico i valori nella riga creata
            dt.Rows(0).Item("DaData") = edDaData.Text
            dt.Rows(0).Item("AData") = edAData.Text
            dt.Rows(0).Item("QuestoPC") = ckQuestoPc.Checked()
            dt.Rows(0).Item("OperatCorrente") = ckOperatCorr.Checked()

            'Ricerco e riempio la tabella del gruppo
            If oCleChic.Cerca(dt, dttZoom) = False Then Exit Sub

            ' Reached only when Cerca returns True; on False the grid keeps its previous binding.
            dcZoom.DataSource = dttZoom
            Me.grZoom.DataSource = dcZoom

        Catch exc As Exception
            Dim sNameProc As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub cmdEsci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEsci.Click

        Try
            ' Closing without confirming leaves lProgr at its current value.
            Me.Close()
        Catch exc As Exception
            Dim sNameProc As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

#Region "Funzioni di spostamento"

    ''' <summary>
    ''' The four arrow buttons move the grid's focus by one column or one row.
    ''' </summary>
    Public Overridable Sub cmdSx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSx.Click

        Try
            Me.grvZoom.NTSMovePreviousColunn()
        Catch exc As Exception
            Dim sNameProc As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdSu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSu.Click
        Try
            Me.grvZoom.MovePrev()
        Catch exc As Exception
            Dim sNameProc As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdGiu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGiu.Click
        Try
            Me.grvZoom.MoveNext()
        Catch exc As Exception
            Dim sNameProc As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdDx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDx.Click

        Try
            Me.grvZoom.NTSMoveNextColunn()
        Catch exc As Exception
            Dim sNameProc As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' If there is no current row, nothing is set and the form stays open. Otherwise the row's
    ''' cc_progr, cc_dachiu and cc_orachiu are converted into the public fields before the form
    ''' closes.
    ''' </summary>
    Public Overridable Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            If Me.grvZoom.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            lProgr = CLN__STD.NTSCInt(grvZoom.NTSGetCurrentDataRow().Item("cc_progr"))
            dtDataChiusura = CLN__STD.NTSCDate(grvZoom.NTSGetCurrentDataRow().Item("cc_dachiu"))
            dOraChiusura = CLN__STD.NTSCDec(grvZoom.NTSGetCurrentDataRow().Item("cc_orachiu"))
            Me.Close()
        Catch exc As Exception
            Dim sNameProc As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' A double-click on the grid behaves exactly like pressing OK.
    ''' </summary>
    Public Overridable Sub grvZoom_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grvZoom.DoubleClick

        Try
            Me.cmdOk_Click(Me, Nothing)
        Catch exc As Exception
            Dim sNameProc As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

End Class
