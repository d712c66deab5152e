' A maintenance form for the TABCAGE agent codes table of the current company, with a commission
' grid (ceProvv) for the agent being shown. Init creates the oCleCage entity and prepares it. Load
' fills the combos, sets up the controls, opens dsCage through the entity, binds every editor to
' dcCage and then positions itself according to oCallParams. New, print, navigation and closing
' all pass through Salva first. Salva asks whether to save pending edits, reverts them if the
' answer is No, and then saves the grid. ApriGriglia reloads the grid for the current agent code,
' and hides and disables it while a new, unsaved record is being edited.
Option Strict Off
Option Explicit On

Imports System.Data

Partial Public Class FRMPRCAGE_F
    Inherits FRM__CHIL

#Region " Dichiarazioni "
    ''' <summary>
    ''' Entity object created in Init from the BNPRCAGE library. Loading, saving, reverting,
    ''' deleting and code lookups all go through it, and its RemoteEvent is routed to
    ''' GestisciEventiEntity.
    ''' </summary>
    Public WithEvents oCleCage As CLEPRCAGE
    ''' <summary>
    ''' Parameters given to Init. Load reads strParam: a "NUOV;" prefix opens a new record, and
    ''' otherwise any text from the sixth character on is an agent code to position on.
    ''' </summary>
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' Filled by oCleCage.Apri in Load; its TABCAGE table is the data source of dcCage.
    ''' </summary>
    Public dsCage As DataSet
    ''' <summary>
    ''' Every editor is bound through this BindingSource, and its Position is the record shown on
    ''' screen. It is disposed in FormClosed.
    ''' </summary>
    Public dcCage As New BindingSource
    Public bNuovo As Boolean
    Private Moduli_P As Integer
    Private ModuliExt_P As Integer
    Private ModuliSup_P As Integer
    Private ModuliSupExt_P As Integer
    Private ModuliPtn_P As Integer
    Private ModuliPtnExt_P As Integer

    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property
#End Region

#Region " Init "
    ''' <summary>
    ''' Returns False when the entity library cannot be created or the entity's own Init fails. In
    ''' either case the form has no working oCleCage and should not be shown.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As [SytaVan].CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta argument means the application's current company is used.
        If Not Ditta = "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        InitializeComponent()

        ' Taken right after InitializeComponent, so the form cannot be shrunk below its designed
        ' size.
        MinimumSize = Size

        Dim strerrore As String = ""
        Dim oObject As Object = Nothing


        ' On failure strerrore receives the error text, which is shown between bars in the message
        ' box.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNPRCAGE", "BEPRCAGE", oObject, strerrore) Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128626743371406250, "ERRORE in fase di creazione Entity:" & ControlChars.NewLine & "|" & strerrore & "|"))
            Return False
        Else
            oCleCage = CType(oObject, CLEPRCAGE)
        End If
        ' The server and port returned here are passed on to the entity's Init together with the
        ' remoting flag.
        bRemoting = Menu.Remoting("BNPRCAGE", strRemoteServer, strRemotePort)
        ' The handler is attached before the entity's Init runs, so events raised during Init
        ' already reach the form.
        AddHandler oCleCage.RemoteEvent, AddressOf Me.GestisciEventiEntity
        If Not oCleCage.Init(oApp, oScript, oMenu.oCleComm, "TABCAGE", bRemoting, strRemoteServer, strRemotePort) Then
            Return False
        End If

        Return True
    End Function
#End Region

#Region " InitControls "
    ''' <summary>
    ''' Sets toolbar images, labels and limits of each editor and prepares the commission grid, then
    ''' runs the script hook. All of this is enclosed between InitControlsBeginEndInit(Me, False)
    ''' and InitControlsBeginEndInit(Me, True).
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim s As String
        Dim objErr As Exception

        InitControlsBeginEndInit(Me, False)
        Try
            ' Image errors are swallowed by this inner Try, so a missing glyph file only leaves a
            ' button without an image and the rest of the setup still runs.
            Try
                tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbPrimo.GlyphPath = oApp.ChildImageDir & "\movefirst.gif"
                tlbPrecedente.GlyphPath = oApp.ChildImageDir & "\moveprevious.gif"
                tlbSuccessivo.GlyphPath = oApp.ChildImageDir & "\movenext.gif"
                tlbUltimo.GlyphPath = oApp.ChildImageDir & "\movelast.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
            Catch objErr
            End Try
            tlbMain.NTSSetToolTip()

            cbTb_tippro.NTSSetParam(oApp.Tr(Me, 128726175105141790, "Mod. corresponsione"))
            cbTb_tiptab.NTSSetParam(oApp.Tr(Me, 128726175105297556, "Percentuali riferite a"))

            edTb_giorni.NTSSetParam(oMenu, oApp.Tr(Me, 128726175105609088, "Decorrenza matur. provv. (gg)"), "0", 3, 0, 999)
            edTb_codforn.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128726175105920620, "Codice anagrafico"), 5)
            edTb_descage.NTSSetParam(oMenu, oApp.Tr(Me, 128726175106076386, "Nominativo"), 50)
            edTb_descage.NTSForzaVisZoom = True
            ' The agent code is the record key. Load, New, Save and Delete enable this editor only
            ' while a new, unsaved record is being edited.
            edTb_codcage.NTSSetParam(oMenu, oApp.Tr(Me, 128726175106232152, "Codice Agente"), "0", 4, 0, 9999)

            ' The grid's own exit button is disabled, so the grid is closed only together with the
            ' form.
            ceProvv.NTSSetParam(oMenu, "Provvigioni", "BNPRCAGE", Nothing)
            ceProvv.tlbProvEsci.Enabled = False

            ' Called with True here, the grid is hidden and opened with code 0 before any data is
            ' loaded; Load calls ApriGriglia again once the real record is known.
            ApriGriglia(True)

            ' The script hook runs after the default setup, so a script sees the controls already
            ' configured.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch objErr
            ' Errors are reported through GestError and the form still opens.
            s = GestError(objErr, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub
#End Region

#Region " Bindcontrols "

    ''' <summary>
    ''' Clears any existing bindings before setting each editor's table.column and binding the form
    ''' to dcCage, so calling it again does not stack duplicate bindings.
    ''' </summary>
    Public Overridable Sub Bindcontrols()
        Dim s As String

        Try

            NTSFormClearDataBinding(Me)
            '*** bind TABCAGE controls
            cbTb_tippro.NTSDbField = "tabcage.tb_tippro"
            cbTb_tiptab.NTSDbField = "tabcage.tb_tiptab"
            edTb_giorni.NTSDbField = "tabcage.tb_giorni"
            edTb_codforn.NTSDbField = "tabcage.tb_codforn"
            edTb_descage.NTSDbField = "tabcage.tb_descage"
            edTb_codcage.NTSDbField = "tabcage.tb_codcage"
            NTSFormAddDataBinding(dcCage, Me)

        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

#End Region

#Region " Form "
    ''' <summary>
    ''' The order matters: the combos need their lists before InitControls and Bindcontrols, and the
    ''' bindings need dcCage to already point at the loaded table.
    ''' </summary>
    Public Overridable Sub FRMPRCAGE_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim s As String
        Dim i As Integer

        Try
            CaricaCombo()
            InitControls()

            ' If Apri fails the method leaves early, and the form stays open with no data source
            ' and no bindings.
            If Not oCleCage.Apri(DittaCorrente, dsCage) Then Exit Sub
            dcCage.DataSource = dsCage.Tables("TABCAGE")
            ' Loaded rows start in the Unchanged state, so only later edits show up as pending
            ' changes.
            dsCage.AcceptChanges()

            '*** sistemo il databinding
            Bindcontrols()

            If dsCage.Tables("TABCAGE").Rows.Count > 0 Then
                edTb_codcage.Enabled = False
            End If

            ' With an empty table a first new row is created at once, so the bound editors always
            ' have a row to show.
            If dsCage.Tables("TABCAGE").Rows.Count = 0 Then
                '*** Se non esistono ancora records prepara il primo nuovo
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If

            ' ResetBindings refreshes the editors with the loaded values before the form moves to
            ' the first row.
            dcCage.ResetBindings(False)
            dcCage.MoveFirst()

            If Not oCallParams Is Nothing Then
                ' Example: strParam "NUOV;" saves any pending edits, adds a row, moves to it and
                ' unlocks the code. A parameter whose text from the sixth character on is "12"
                ' scans the rows for the agent whose code text is "12". A parameter shorter than
                ' six characters gives an empty Mid result and leaves the position unchanged.
                If Strings.Left(oCallParams.strParam, 5) = "NUOV;" Then
                    If Not Salva() Then Exit Sub
                    oCleCage.Nuovo()
                    dcCage.MoveLast() ' punta sulla nuova riga
                    edTb_codcage.Enabled = True
                Else
                    If Not Mid(oCallParams.strParam, 6) = "" Then
                        For i = 0 To dcCage.List.Count - 1
                            ' The match is on text, so "12" matches a code value of 12, but "012"
                            ' does not.
                            If CType(dcCage.Item(i), DataRowView).Item("tb_codcage").ToString = Mid(oCallParams.strParam, 6) Then
                                dcCage.Position = i
                                ' Moving the position programmatically does not run Validated, so
                                ' the description of the customer/supplier code is filled in here.
                                DecodAfterPosition()
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If

            ' The enabled state of the code editor tells whether a new record is being shown; for
            ' a new record the grid is opened hidden with code 0.
            ApriGriglia(edTb_codcage.Enabled)

            GctlSetRoules()

        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Closing is cancelled whenever Salva returns False: a failed check, a failed save, or an
    ''' error caught inside Salva. Answering No reverts the edits and lets the form close.
    ''' </summary>
    Public Overridable Sub FRMPRCAGE_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Not Salva() Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Disposal errors are ignored because the form is already closed.
    ''' </summary>
    Public Overridable Sub FRMPRCAGE_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            dcCage.Dispose()
            dsCage.Dispose()
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region " CaricaCombo "
    ''' <summary>
    ''' Fixed code/description lists. The "cod" column is the value written to tb_tiptab and
    ''' tb_tippro through the bindings, and "val" is the text shown to the user.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim s As String

        Dim dtCombo As New DataTable
        Dim dtCombo1 As New DataTable

        Try
            dtCombo.Columns.Add("cod", GetType(String))
            dtCombo.Columns.Add("val", GetType(String))
            ' These codes drive cbTb_tiptab_SelectedValueChanged: "A" and "T" set the grid
            ' reference to "A", and "C" sets it to "C".
            dtCombo.Rows.Add(New Object() {"A", "Articolo"})
            dtCombo.Rows.Add(New Object() {"C", "Cliente"})
            dtCombo.Rows.Add(New Object() {"T", "Sconti/provv."})
            dtCombo.AcceptChanges()

            cbTb_tiptab.DataSource = dtCombo
            cbTb_tiptab.ValueMember = "cod"
            cbTb_tiptab.DisplayMember = "val"

            dtCombo1.Columns.Add("cod", GetType(String))
            dtCombo1.Columns.Add("val", GetType(String))
            dtCombo1.Rows.Add(New Object() {"F", "Fatturato"})
            dtCombo1.Rows.Add(New Object() {"I", "Incassato"})
            dtCombo1.Rows.Add(New Object() {"M", "Maturato"})
            dtCombo1.Rows.Add(New Object() {"T", "Incassato totale"})
            dtCombo1.AcceptChanges()

            cbTb_tippro.DataSource = dtCombo1
            cbTb_tippro.ValueMember = "cod"
            cbTb_tippro.DisplayMember = "val"

        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub
#End Region

#Region " Gestione Toolbar "

    ''' <summary>
    ''' Pending edits are saved or reverted first, and nothing happens if Salva fails. MoveLast
    ''' relies on the row added by Nuovo being the last one in dcCage. Aggiorna(True) hides the grid
    ''' because the new agent has no stored code yet.
    ''' </summary>
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Dim s As String

        Try

            If Not Salva() Then Exit Sub
            oCleCage.Nuovo()
            dcCage.MoveLast() ' punta sulla nuova riga

            edTb_codcage.Enabled = True

            Aggiorna(True)

        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' After a successful save the key is locked, and ApriGriglia(False) reopens the grid using the
    ''' code now shown in edTb_codcage.
    ''' </summary>
    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Dim s As String

        Try

            If Salva() Then
                edTb_codcage.Enabled = False
                ApriGriglia(False)
            End If

        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The result of Cancella is not checked, so Aggiorna runs even when the user answers No or the
    ''' deletion fails.
    ''' </summary>
    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Dim i As Integer = 0
        Dim s As String

        Try
            Cancella()
            Aggiorna(False)
        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' A sender of Nothing means the call comes from code (Salva after a No), so no confirmation is
    ''' asked.
    ''' </summary>
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Dim nAns As MsgBoxResult
        Dim s As String
        Dim bSingleNew As Boolean = False
        Try
            ValidaLastControl()
            If Not sender Is Nothing Then
                nAns = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128589410346250000, "Ripristinare le modifiche apportate al record?"))
            Else
                nAns = MsgBoxResult.Yes
            End If
            Select Case nAns
                Case MsgBoxResult.No
                    Exit Sub
                Case MsgBoxResult.Yes
                    ' A lone Added row would leave the table empty after the revert. So the
                    ' bindings are removed first, and afterwards a blank new row is created and
                    ' the bindings are restored, keeping the editors bound to a row.
                    If dsCage.Tables("TABCAGE").Rows.Count = 1 AndAlso dsCage.Tables("TABCAGE").Rows(0).RowState = DataRowState.Added Then bSingleNew = True
                    If bSingleNew Then
                        bSingleNew = True
                        NTSFormClearDataBinding(Me)
                    End If
                    oCleCage.Ripristina(dcCage.Position, dcCage.Filter)
                    If bSingleNew Then
                        tlbNuovo_ItemClick(tlbNuovo, Nothing)
                        NTSFormAddDataBinding(dcCage, Me)
                        bSingleNew = False
                        edTb_codcage.Enabled = True
                    Else
                        edTb_codcage.Enabled = False
                    End If

                    ' The grid's pending changes are reverted as well as the table row.
                    ceProvv.Ripristina()

                    Aggiorna(False)
            End Select
        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' What the lookup does depends on the focused editor. The nominativo field looks up agents and
    ''' moves to the chosen one. The code anagrafico field looks up customer/supplier records of
    ''' type "F" and writes the chosen code. Any other editor gets the standard lookup.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim s As String
        Dim CleClient As New CLE__PATB
        Dim i As Integer

        Try
            i = 0

            If edTb_descage.Focused Then
                ' Commits the value still being typed before the current code is read.
                ValidaLastControl()

                NTSZOOM.strIn = edTb_codcage.Text
                NTSZOOM.ZoomStrIn("ZOOMTABCAGE", DittaCorrente, CleClient)
                ' An unchanged strIn means nothing new was chosen. A chosen code missing from
                ' dcCage leaves the position where it was, but Aggiorna still runs.
                If NTSZOOM.strIn <> edTb_codcage.Text Then
                    For i = 0 To dcCage.List.Count - 1
                        If CType(dcCage.Item(i), DataRowView).Item("tb_codcage").ToString = NTSZOOM.strIn Then
                            dcCage.Position = i
                            Exit For
                        End If
                    Next
                    Aggiorna(False)
                End If

            ElseIf edTb_codforn.Focused Then
                SetFastZoom(edTb_codforn.Text, CleClient)
                NTSZOOM.strIn = edTb_codforn.Text
                CleClient.bVisGriglia = True
                CleClient.strTipo = "F"
                CleClient.bTipoProposto = False
                NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, CleClient)
                If NTSZOOM.strIn <> edTb_codforn.Text Then
                    ' Writing through NTSTextDB updates the bound field, so the choice becomes a
                    ' pending change of the record.
                    edTb_codforn.NTSTextDB = NTSZOOM.strIn
                End If
            Else
                NTSCallStandardZoom()
            End If
        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#Region " Stampa "
    ''' <summary>
    ''' nDestin reaches ReportPEInit: the print button passes 1 and the print-to-screen button
    ''' passes 0.
    ''' </summary>
    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Dim s As String

        Try
            If Not Salva() Then Exit Sub
            Stampa(1)
        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Dim s As String

        Try
            If Not Salva() Then Exit Sub
            Stampa(0)

        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help is opened by simulating the F1 key on the focused control.
        SendKeys.Send("{F1}")

    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub

    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        oMenu.ReportImposta(Me)
    End Sub

    ''' <summary>
    ''' Each navigation button moves only after Salva succeeds, so leaving a record with unsaved
    ''' edits always asks first and stays put on failure.
    ''' </summary>
    Public Overridable Sub tlbPrimo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrimo.ItemClick
        Dim s As String

        Try

            If Not Salva() Then Exit Sub
            dcCage.MoveFirst()
            Aggiorna(False)

        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbPrecedente_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecedente.ItemClick
        Dim s As String

        Try

            If Not Salva() Then Exit Sub
            dcCage.MovePrevious()
            Aggiorna(False)

        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbSuccessivo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSuccessivo.ItemClick
        Dim s As String

        Try

            If Not Salva() Then Exit Sub
            dcCage.MoveNext()
            Aggiorna(False)

        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbUltimo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbUltimo.ItemClick
        Dim s As String

        Try

            If Not Salva() Then Exit Sub
            dcCage.MoveLast()
            Aggiorna(False)

        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " Salva / Cancella / Stampa "
    ''' <summary>
    ''' Returns True when nothing is pending, when the save succeeds, or when the user answers No
    ''' and the edits are reverted. Returns False when GctlControllaOutNotEqual or the entity save
    ''' fails. An exception caught here also leaves the result False. The final result comes from
    ''' ceProvv.Salva, so grid changes are saved even when the table row is unchanged.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Dim s As String
        Dim nAns As MsgBoxResult

        Try
            ' Commits the focused editor's value first, so an edit still inside an editor is
            ' counted as a change.
            ValidaLastControl()
            If oCleCage.RecordIsChanged Then
                If Not GctlControllaOutNotEqual() Then Return False
                nAns = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128589412364687500, "Salvo la tabella codici agenti?"))
                If nAns = MsgBoxResult.Yes Then
                    ' False selects the ordinary save; Cancella calls Salva(True) after removing
                    ' the row.
                    If Not oCleCage.Salva(False) Then Return False
                    If dsCage.Tables("TABCAGE").Rows.Count > 0 Then edTb_codcage.Enabled = False
                End If

                ' On No the record is reverted without a second question, and the method returns
                ' True without saving the grid.
                If nAns = MsgBoxResult.No Then
                    tlbRipristina_ItemClick(Nothing, Nothing)
                    Salva = True
                    Exit Function
                End If
            End If
            Salva = ceProvv.Salva()
        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Asks for confirmation, removes the current row and stores the removal, then deletes that
    ''' agent's commissions. When the deleted row was the only one, a new blank row is created so
    ''' the editors stay bound. Returns False on No, on a failed save, or on an error.
    ''' </summary>
    Public Overridable Function Cancella() As Boolean
        Dim s As String
        Dim nAns As MsgBoxResult
        Dim bSingleNew As Boolean = False
        Dim nCodcage As Integer

        Try

            nAns = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128589410075156250, "Confermare la cancellazione del record?"))
            Select Case nAns
                Case MsgBoxResult.No
                    Return False
                Case MsgBoxResult.Yes
                    ' Unlike the revert, this single-row case ignores the row state: any last
                    ' remaining row is treated this way.
                    If dsCage.Tables("TABCAGE").Rows.Count = 1 Then bSingleNew = True
                    If bSingleNew Then
                        bSingleNew = True
                        NTSFormClearDataBinding(Me)
                    End If
                    ' The agent code is read from the text box before RemoveAt moves the position
                    ' to another row; its commissions are deleted once the removal is stored.
                    nCodcage = NTSCInt(edTb_codcage.Text)
                    dcCage.RemoveAt(dcCage.Position)
                    If Not oCleCage.Salva(True) Then
                        ' RejectChanges undoes every pending change of TABCAGE, which brings back
                        ' the removed row.
                        dsCage.Tables("TABCAGE").RejectChanges()
                        If bSingleNew Then NTSFormAddDataBinding(dcCage, Me)
                        Return False
                    End If
                    oCleCage.CancellaProv(nCodcage)

                    If bSingleNew Then
                        tlbNuovo_ItemClick(tlbNuovo, Nothing)
                        NTSFormAddDataBinding(dcCage, Me)
                        bSingleNew = False
                        edTb_codcage.Enabled = True
                    Else
                        edTb_codcage.Enabled = False
                    End If
            End Select
            Return True
        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Prints the agent codes report for the current company. ReportPEInit returns Nothing when
    ''' there is nothing to run. Otherwise, for each entry of the returned array, element 0 is the
    ''' number passed to the selection and run calls, and element 2 is the formula text resolved
    ''' with strSql.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        Dim s As String
        Dim strSql As String
        Dim rpt As Object
        Dim i As Integer
        Dim nRet As Integer

        nRet = 0
        strSql = ""

        Try

            ' Example: with DittaCorrente "AZ1" the filter becomes {TABCAGE.codditt} = 'AZ1'.
            strSql = "{TABCAGE.codditt} = '" & DittaCorrente & "'"

            rpt = oMenu.ReportPEInit(oApp.Ditta, Me, "BSPRCAGE", "Reports1", " ", 0, nDestin, "BSPRCAGE.RPT", False, "Codici agenti", False)

            If rpt Is Nothing Then
                Exit Sub
            End If

            For i = LBound(rpt, 2) To UBound(rpt, 2)

                ' The return codes in nRet are stored but not checked.
                nRet = oMenu.PESetSelectionFormula(NTSCInt(rpt.GetValue(0, i)), CrpeResolveFormula(Me, CStr(rpt.GetValue(2, i)), strSql))
                nRet = oMenu.ReportPEVai(NTSCInt(rpt.GetValue(0, i)))
            Next i

            Exit Sub

        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' A code of "0" means no customer/supplier, so the label is emptied. A code that ValCodiceDB
    ''' does not find in ANAGRA gives an error message and is reset to "0" with an empty label.
    ''' </summary>
    Public Overridable Sub edTb_codforn_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edTb_codforn.Validated
        Dim s As String
        Try
            If edTb_codforn.Text = "0" Then lbDesAnag.Text = ""

            '*** controllo il codice anagrafico inserito                    
            If oCleCage.ValCodiceDB(edTb_codforn.Text, "N", "ANAGRA", lbDesAnag.Text) = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129472396764093093, "Codice anagrafico inesistente"))
                edTb_codforn.Text = "0"
                lbDesAnag.Text = ""
            End If

        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Sets which reference the commission grid uses: "A" for tiptab "A" or "T", "C" for tiptab
    ''' "C". Any other value leaves strRifer unchanged. The grid's own handler is then called
    ''' directly so it reloads with the new reference.
    ''' </summary>
    Public Overridable Sub cbTb_tiptab_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTb_tiptab.SelectedValueChanged
        Dim s As String
        Dim stmp As String

        Try

            stmp = cbTb_tiptab.SelectedValue()
            'STABILISCO SE CARICARE I CLIENTI SULLA GRIGLIA DEL FORM OPPURE NO
            If stmp = "A" Or stmp = "T" Then
                ceProvv.strRifer = "A"
            ElseIf stmp = "C" Then
                ceProvv.strRifer = "C"
            End If
            ceProvv.cbTipoProv_SelectedIndexChanged(Me, Nothing)

        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


#Region " Aggiorna / Decod / Open "
    ''' <summary>
    ''' Runs after new, delete, revert, lookup and navigation. It checks the now-current record's
    ''' customer/supplier code like edTb_codforn_Validated, then reopens the grid. Its bNuovo
    ''' parameter hides the form field of the same name.
    ''' </summary>
    Public Overridable Sub Aggiorna(ByVal bNuovo As Boolean)
        Dim s As String
        Try

            If edTb_codforn.Text = "0" Then lbDesAnag.Text = ""

            '*** controllo il codice anagrafico inserito                    
            If oCleCage.ValCodiceDB(edTb_codforn.Text, "N", "ANAGRA", lbDesAnag.Text) = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128726803304325682, "Codice anagrafico inesistente"))
                edTb_codforn.Text = "0"
                lbDesAnag.Text = ""
            End If
            ApriGriglia(bNuovo)

        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike Aggiorna, shows no message and changes no data. The label is left empty when the code
    ''' is "0" or not found, and is filled only from the description that ValCodiceDB places in
    ''' stmp.
    ''' </summary>
    Public Overridable Sub DecodAfterPosition()
        Dim s As String
        Dim stmp As String

        Try
            stmp = ""
            lbDesAnag.Text = ""

            If edTb_codforn.Text <> "0" Then
                If oCleCage.ValCodiceDB(edTb_codforn.Text, "N", "ANAGRA", stmp) Then
                    lbDesAnag.Text = stmp
                End If
            End If
        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The grid always shows one agent, so its agent code columns are hidden. Example: bNuovo False
    ''' with code text "12" opens the grid for agent 12, enabled and visible. bNuovo True opens it
    ''' for code 0, disables it and hides pnPerprovv.
    ''' </summary>
    Public Overridable Sub ApriGriglia(ByVal bNuovo As Boolean)
        Dim s As String

        Try

            ceProvv.TipoProvv = 6
            ceProvv.per_codcage.Visible = False
            ceProvv.xx_codcage.Visible = False

            If bNuovo = False Then

                ceProvv.PerCodcage = NTSCInt(edTb_codcage.Text)

            Else
                ceProvv.PerCodcage = 0
            End If

            ceProvv.ApriProvvigioni()

            ceProvv.Enabled = Not bNuovo

            pnPerprovv.Visible = Not bNuovo
        Catch ex As Exception
            s = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
#End Region

End Class
