' Lets the user browse and edit the rows of the TABTPRO table in a grid. Rows reach the grid
' through dsProm and the dcProm binding source, and all loading, saving, restoring and pre-delete
' checks go through the CLEMGPROM entity held in oCleProm. Init must run before the form loads,
' because Load uses the entity, the company code and the call parameters that Init stores. The
' toolbar buttons, row changes and closing the form all go through Salva, which asks the grid
' about the current row and then commits through the entity. AbilitaTlbSecondoGriglia keeps the
' toolbar buttons in step with the row count and with the entity's RecordIsChanged flag.
Partial Public Class FRMMGPROM
    Inherits FRM__CHIL

    ''' <summary>
    ''' These fixed values are returned unchanged by the read-only properties below, and nothing in
    ''' this class assigns them again.
    ''' </summary>
    Private Moduli_P As Integer = 36
    Private ModuliExt_P As Integer = 4096
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' Created and initialised in Init, then shared with the FRMMGARPR form through InitEntity, so
    ''' both forms work on the same entity instance.
    ''' </summary>
    Public oCleProm As CLEMGPROM
    '--
    Public dsProm As DataSet
    '--
    Public dcProm As New BindingSource
    '--
    Public oCallParams As CLE__CLDP

    Public ReadOnly Property Moduli() As Integer
        Get
            Moduli = Moduli_P
        End Get
    End Property
    Public ReadOnly Property ModuliExt() As Integer
        Get
            ModuliExt = ModuliExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliSup() As Integer
        Get
            ModuliSup = ModuliSup_P
        End Get
    End Property
    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            ModuliSupExt = ModuliSupExt_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property

    ''' <summary>
    ''' Richiama metodi inizializzazione variabili pubbliche 
    ''' e inizializzazione idc della maschera
    ''' </summary>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, _
                                   ByRef Param As CLE__CLDP, _
                          Optional ByVal Ditta As String = "", _
                          Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        ' These are stored before InitializeComponent so that later setup, including the entity
        ' creation, can reach oApp and oMenu.
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' When no company code is passed, the application's own Ditta is used; DittaCorrente is
        ' what Load later hands to Apri and what the details form receives.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        ' MinimumSize is set after InitializeComponent, so the designed size becomes the smallest
        ' size the user can shrink the form to.
        Call InitializeComponent()
        '---------------------------------------------- 
        Me.MinimumSize = Me.Size
        '-
        '------------------------------------------------------------
        ' INIZIALIZZO I CONTROLLI
        '------------------------------------------------------------
        '--
        Dim strErore As String = ""
        Dim objEnt As Object = Nothing
        ' Creates the entity object by its library and class names into objEnt. On failure the
        ' error text is shown between pipe characters and Init returns False.
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGPROM", "BEMGPROM", objEnt, strErore) Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128182574024687500, "ERRORE in fase di creazione Entity:" & ChrW(13) & ChrW(10) & "|" & strErore & "|"))
            Return False
        End If
        '--
        oCleProm = CType(objEnt, CLEMGPROM)
        '--
        bRemoting = oMenu.Remoting("BNMGPROM", strRemoteServer, strRemotePort)
        '--
        AddHandler oCleProm.RemoteEvent, AddressOf GestisciEventiEntity
        ' The RemoteEvent handler is attached before the entity's Init, so any event raised from
        ' that point on reaches GestisciEventiEntity. "TABTPRO" is the same table name that Load
        ' later reads from dsProm.
        If Not oCleProm.Init(oApp, NTSScript, oMenu.oCleComm, "TABTPRO", bRemoting, _
                                     strRemoteServer, strRemotePort) Then
            Return False
        End If

        Return True

    End Function

    Public Overridable Sub InitControls()
        ' The setup calls are bracketed by InitControlsBeginEndInit(False) and (True). Because the
        ' Try catches every exception, the closing call still runs when a control fails to
        ' configure.
        InitControlsBeginEndInit(Me, False)
        '------------------------------------------------------------
        ' INIZIALIZZO I CONTROLLI
        '------------------------------------------------------------
        Try
            '--
            Call LoadImage()
            '--
            tlbMain.NTSSetToolTip()
            '--
            grvProm.NTSSetParam(oMenu, oApp.Tr(Me, 128438294955000000, "Griglia Promozioni Articoli"))
            '--
            tb_codtpro.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128510226882500000, "Codice"), 288)
            tb_destpro.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128510226953593750, "Descrizione"), 20, False)
            ' For the numeric fields the last two arguments bound the accepted value. For example,
            ' tb_classe accepts 0 to 999 and is shown with the "#,##0" pattern.
            tb_classe.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128510227005937500, "Classe"), "#,##0", 3, 0, 999)
            tb_enne.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128510227149531250, "N"), "#,##0", 8, 0, 99999999)
            tb_emme.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128510227192656250, "M"), "#,##0", 8, 0, 99999999)
            tb_valsco.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128510227244375000, "Sconto valore"), "#,##0.00", 11, 0, 99999999)
            tb_perc1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128510227278125000, "% Sconto 1"), "#,##0.00", 9, 0, 999999)
            tb_perc2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128510227328593750, "% Sconto 2"), "#,##0.00", 9, 0, 999999)
            tb_qtasco.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128510227367343750, "Pezzi in sconto"), "#,##0.000", 12, 0, 99999999)
            ' tb_implim is the only field here whose range allows negative values.
            tb_implim.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128510227420937500, "Cifra limite"), "#,##0.00", 15, -99999999999, 99999999999)
            tb_qtalim.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128510227458906250, "N. Pezzi limite"), "#,##0.000", 12, 0, 99999999)
            tb_datagg.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128510227490937500, "Data inizio validità"), True)
            tb_datscad.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128510227530781250, "Data fine validità"), True)
            tb_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128510227585156250, "Note"))
            '--
            tb_codtpro.NTSSetParamZoom("")
            '--
            tb_codtpro.NTSSetRichiesto()
            tb_destpro.NTSSetRichiesto()
            '--
            NTSScriptExec("InitControls", Me, Nothing)
            '--
        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub LoadImage()
        ' Each glyph is loaded in its own Try, so a missing or unreadable image leaves only that
        ' button without an icon and does not stop the rest.
        Try
            tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
        Catch ex As Exception
        End Try
        Try
            tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
        Catch ex As Exception
        End Try
        Try
            tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
        Catch ex As Exception
        End Try
        Try
            tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
        Catch ex As Exception
        End Try
        Try
            tlbDettagli.GlyphPath = oApp.ChildImageDir & "\prngrid.gif"
        Catch ex As Exception
        End Try
        Try
            tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
        Catch ex As Exception
        End Try
        Try
            tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
        Catch ex As Exception
        End Try
        Try
            tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
        Catch ex As Exception
        End Try
        Try
            tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
        Catch ex As Exception
        End Try
        Try
            tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub FRMMGPROM_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' The binding source is released before the dataset it points to. dsProm is checked
            ' for Nothing because Apri may never have filled it.
            dcProm.Dispose()
            '---
            If Not dsProm Is Nothing Then
                dsProm.Dispose()
            End If
        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub FRMMGPROM_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Salva(True) may ask the user whether to save. A False result, from Cancel, a failed
            ' check or a failed save, keeps the form open.
            If Not Salva(True) Then
                e.Cancel = True
            End If
        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' InitControls must run before the data is bound. If Apri fails, the form closes itself
    ''' instead of showing an empty grid.
    ''' </summary>
    Public Overridable Sub FRMMGPROM_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            '------------------------------------------------------------
            ' INIZIALIZZO I CONTROLLI
            '------------------------------------------------------------
            InitControls()
            '--
            If oCleProm.Apri(DittaCorrente, dsProm) Then
                ' Imposto i datasource
                dcProm.DataSource = dsProm.Tables("TABTPRO")
                ' Accepting changes right after the binding marks the freshly loaded rows as
                ' unchanged, so nothing counts as pending when the form opens.
                dsProm.AcceptChanges()
                grProm.DataSource = dcProm
                '--
                GctlSetRoules()
                AbilitaTlbSecondoGriglia()
                ' These two buttons are forced off after AbilitaTlbSecondoGriglia, whatever
                ' RecordIsChanged reports at load time.
                tlbSalva.Enabled = False
                tlbRipristina.Enabled = False
                If Not oCallParams Is Nothing Then
                    ' A new row is started only if the grid allows inserts; otherwise the "NUOV;"
                    ' request is ignored.
                    If Strings.Left(oCallParams.strParam, 5) = "NUOV;" Then
                        If grvProm.NTSAllowInsert Then
                            grvProm.NTSNuovo()
                        End If
                    Else
                        ' Mid from position 6 skips a five-character prefix. For example,
                        ' "ABCD;17" yields "17", which is compared as text with each row's
                        ' tb_codtpro. The first match becomes the current row, and if nothing
                        ' matches the position stays where it was.
                        If Mid(oCallParams.strParam, 6) <> "" Then
                            For nCnt As Integer = 0 To Me.dcProm.List.Count - 1
                                If CType(dcProm.Item(nCnt), DataRowView).Item("tb_codtpro").ToString = Mid(oCallParams.strParam, 6) Then
                                    dcProm.Position = nCnt
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            Else
                Me.Close()
            End If

        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub grvProm_NTSFocusedRowChanged(ByVal sender As Object, _
                                                        ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvProm.NTSFocusedRowChanged
        Try
            ' A non-zero code means the row already has a key, so the code field is locked. A zero
            ' or empty code is handed to GctlSetVisEnab instead.
            If CLN__STD.NTSCInt(grvProm.GetFocusedRowCellValue(tb_codtpro).ToString.Trim) <> 0 Then
                tb_codtpro.Enabled = False
            Else
                GctlSetVisEnab(tb_codtpro, False)
            End If
            ' For row handle -999998, delete and details are switched off. The other branch also
            ' re-enables New, which grvProm_NTSNewRow had switched off.
            If grvProm.FocusedRowHandle = -999998 Then
                tlbCancella.Enabled = False
                tlbDettagli.Enabled = False
            Else
                tlbCancella.Enabled = True
                tlbNuovo.Enabled = True
                tlbDettagli.Enabled = True
            End If
        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub grvProm_NTSBeforeRowUpdate(ByVal sender As Object, _
                                                      ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvProm.NTSBeforeRowUpdate
        Try
            ' Leaving an edited row commits it through Salva(False). When that fails, the grid
            ' update is refused and the row keeps its edits.
            If Not Salva(False) Then
                e.Allow = False
            End If

        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub grvProm_CellValueChanging(ByVal sender As Object, _
                                                     ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles grvProm.CellValueChanging
        Try
            ' Save and restore become available as soon as a cell starts changing, before the new
            ' value is committed.
            tlbRipristina.Enabled = True
            tlbSalva.Enabled = True
        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub grvProm_NTSNewRow(ByVal sender As Object, ByVal e As System.EventArgs) Handles grvProm.NTSNewRow
        Try
            ' While a new row is being entered, delete, new and details stay off. They come back
            ' through the focus-change handler or AbilitaTlbSecondoGriglia.
            tlbCancella.Enabled = False
            tlbNuovo.Enabled = False
            tlbDettagli.Enabled = False
        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            grvProm.NTSNuovo()
        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            Call Salva(False)
        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Dim Msg As String = ""
        Try
            If Not grvProm.NTSGetCurrentDataRow Is Nothing Then
                ' A False result from TestPreCancella means the row has details, so a warning that
                ' they will be deleted too is placed in front of the confirmation question.
                If Not oCleProm.TestPreCancella(grvProm.NTSGetCurrentDataRow) Then
                    Msg = oApp.Tr(Me, 128510849243281250, _
                                "Attenzione!" & ChrW(13) & ChrW(10) & _
                                "Esistono dei dettagli per questa promozione articolo, procedendo con la cancellazione" & ChrW(13) & ChrW(10) & _
                                "della promozione verranno cancellati anche suddetti dettaglio!" & ChrW(13) & ChrW(10) & ChrW(13) & ChrW(10))
                End If
                If oApp.MsgBoxInfoYesNo_DefYes(Msg & oApp.Tr(Me, 128514428272500000, "Vuoi procedere con la cancellazione del record?")) = Windows.Forms.DialogResult.Yes Then
                    ' The row is removed through the binding source first, and then
                    ' oCleProm.Salva(True) writes the deletion before the buttons are refreshed.
                    If grvProm.NTSDeleteRigaCorrente(dcProm) Then
                        oCleProm.Salva(True)
                        AbilitaTlbSecondoGriglia()
                    End If
                End If
            End If
        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            ' Salva calls this handler with sender set to Nothing when the user answers No, and
            ' that passes False to the check here. A False result from the check leaves the row
            ' untouched.
            If Not grvProm.NTSRipristinaRigaCorrenteBefore(dcProm, CBool(IIf(sender Is Nothing, False, True))) Then Exit Sub
            oCleProm.Ripristina(dcProm.Position, dcProm.Filter)
            grvProm.NTSRipristinaRigaCorrenteAfter()
            AbilitaTlbSecondoGriglia()
        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbDettagli_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDettagli.ItemClick
        Dim oParDettagli As New CLE__CLDP
        Dim oDetGiac As FRMMGARPR = Nothing
        Try
            ' The row is saved first so the details form opens on committed data. The current
            ' DataRow travels in ctlPar1, and the form shares this oCleProm.
            If Not Salva(False) Then
                Exit Sub
            End If
            If grvProm.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            oParDettagli.ctlPar1 = grvProm.NTSGetCurrentDataRow
            oDetGiac = Me.NTSNewFormModal("FRMMGARPR")
            oDetGiac.Init(oMenu, oParDettagli, DittaCorrente)
            oDetGiac.InitEntity(oCleProm)
            oDetGiac.ShowDialog()
        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' The modal form is disposed in Finally, so it is released even when Init or
            ' ShowDialog throws.
            If Not oDetGiac Is Nothing Then oDetGiac.Dispose()
            oDetGiac = Nothing
        End Try
    End Sub

    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try
            ' The print button passes 1 and the screen-print button passes 0; Stampa forwards this
            ' value unchanged to ReportPEInit as nDestin.
            Call Stampa(1)
        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Try
            Call Stampa(0)
        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends an F1 keystroke, so help opens the same way as when the user presses the key.
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        Try
            oMenu.ReportImposta(Me)
        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the caller may go on. It returns False when the user cancels or a check or
    ''' save fails, and also after a logged exception, because the function's default value is
    ''' False.
    ''' </summary>
    Public Overridable Function Salva(ByVal bEsci As Boolean) As Boolean
        Dim nResponse As DialogResult
        Try
            ' The focused editor is validated first, so a value still being typed is part of the
            ' row before the grid decides whether it changed.
            Call ValidaLastControl()
            nResponse = grvProm.NTSSalvaRigaCorrente(dcProm, oCleProm.RecordIsChanged)
            ' Only on exit, and only after the grid answers Yes, is the user asked again with
            ' Yes/No/Cancel. The wording depends on whether the row is new (Added) or modified.
            If bEsci = True Then
                If nResponse = Windows.Forms.DialogResult.Yes Then
                    If grvProm.NTSGetCurrentDataRow.RowState = DataRowState.Added Then
                        nResponse = oApp.MsgBoxInfoYesNoCancel_DefYes(oApp.Tr(Me, 128511037688750000, "Salvare la nuova lista promozione prima di uscire?"))
                    Else
                        nResponse = oApp.MsgBoxInfoYesNoCancel_DefYes(oApp.Tr(Me, 128511039167656250, "Salvare le modifiche apportate alla promozione prima di uscire?"))
                    End If
                End If
            End If
            ' The cases are DialogResult values: 6 is Yes, 7 is No, 2 is Cancel and 3 is Abort.
            Select Case nResponse
                ' On Yes the field check must pass before the entity saves. The code is then
                ' locked because the row now exists.
                Case 6
                    If Not GctlControllaOutNotEqual() Then
                        Return False
                    End If
                    If Not oCleProm.Salva(False) Then
                        Return False
                    End If
                    AbilitaTlbSecondoGriglia()
                    tb_codtpro.Enabled = False
                ' On No the pending edits are discarded through the restore handler, and Salva
                ' still returns True.
                Case 7
                    tlbRipristina_ItemClick(Nothing, Nothing)
                ' On Cancel, False stops the caller: closing is cancelled, the row update is
                ' refused, and print or details are not opened.
                Case 2
                    Return False
                Case 3
            End Select
            ' Abort, and any value not listed above, also reach this line and return True without
            ' saving.
            Salva = True
            Exit Function
        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
            Exit Function
        End Try
    End Function

    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        Dim i As Integer
        Dim sForm As Object
        Dim ret As Integer = 0
        Try
            ' Pending edits are saved first, so the report reads committed data.
            If Not Salva(False) Then
                Exit Sub
            End If
            ' ReportPEInit returns Nothing when there is nothing to print, or else a
            ' two-dimensional array that has one column per report.
            sForm = oMenu.ReportPEInit(oApp.Ditta, Me, "BSMGPROM", "Reports1", " ", 0, nDestin, "BSMGPROM.RPT", False, "PROMOZIONI ARTICOLI", False)
            If sForm Is Nothing Then Exit Sub
            'ATTIVO LE FORMULE
            For i = LBound(sForm, 2) To UBound(sForm, 2)
                ' In each column, element 0 is the report handle and element 2 is a formula
                ' string. The formula is resolved through CrpeResolveFormula, set as the selection
                ' formula, and then that report is run.
                ret = oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(CType(sForm, Array).GetValue(0, i)), _
                                                  CrpeResolveFormula(Me, CStr(CType(sForm, Array).GetValue(2, i)), ""))
                ret = oMenu.ReportPEVai(CLN__STD.NTSCInt(CType(sForm, Array).GetValue(0, i)))
            Next
        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub AbilitaTlbSecondoGriglia()
        Try
            ' With no rows in the table, details, both print buttons and delete are disabled, and
            ' with rows they are enabled. Save and restore follow RecordIsChanged, and New is
            ' enabled in every case.
            If dsProm.Tables("TABTPRO").Rows.Count = 0 Then
                tlbDettagli.Enabled = False
                tlbStampa.Enabled = False
                tlbStampaVideo.Enabled = False
                tlbCancella.Enabled = False
            Else
                tlbDettagli.Enabled = True
                tlbStampa.Enabled = True
                tlbStampaVideo.Enabled = True
                tlbCancella.Enabled = True
            End If
            If oCleProm.RecordIsChanged Then
                tlbRipristina.Enabled = True
                tlbSalva.Enabled = True
            Else
                tlbRipristina.Enabled = False
                tlbSalva.Enabled = False
            End If
            tlbNuovo.Enabled = True
        Catch ex As Exception
            Dim strErrore As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

End Class
