' Maintains the lot master records (table ANALOTTI) of one article in a child form: it builds a
' CLEMGANLO entity, lets the user pick or create an article/lot through the FRMMGSELO dialog, and
' shows the entity's rows in grid grvAnlo. Data flows from the entity's Apri or Nuovo into dsAnlo,
' then through the binding source dcAnlo into grAnlo, and every save goes back through Salva to
' the entity. SetStato0 and SetStato1 switch between the empty state and the record-loaded state,
' and the visibility of pnDescrizioneArticolo is used as the flag that a record is open. When
' started by another program, oCallParams.strParam carries the article and lot in, and Salva
' writes the new lot number back to it.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR
Imports System.Data.OleDb

Partial Public Class FRMMGANLO
    Inherits FRM__CHIL

    '---------------------------------------------------------------------------------------
    'Dichiarazione variabili
    '---------------------------------------------------------------------------------------
    Public oCleAnlo As CLEMGANLO
    ''' <summary>
    ''' Call parameters from another program; Nothing when the form is opened from the menu. Their
    ''' strParam starts with a five-character prefix, "NUOV;" meaning create a lot, and carries the
    ''' article code from position 6 and the lot number from position 25.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Filled by the entity's Apri or Nuovo; stays Nothing until a record is loaded, which the Try
    ''' blocks in ChiudiDs and FormClosed absorb.
    ''' </summary>
    Public dsAnlo As DataSet
    ''' <summary>
    ''' Binds grAnlo to the ANALOTTI table; its Position and Filter are passed to the entity when a
    ''' row is restored.
    ''' </summary>
    Public dcAnlo As BindingSource = New BindingSource
    ''' <summary>
    ''' Set to True after a restore; no method shown here reads it or sets it back to False.
    ''' </summary>
    Public bAfterRipristina As Boolean = False
    Public bPrimo As Boolean = True
    ''' <summary>
    ''' True after a record is created through tlbNuovo, False after one is opened through the
    ''' selection dialog in tlbApri.
    ''' </summary>
    Public bNew As Boolean

    ''' <summary>
    ''' Fixed module values exposed through the read-only properties below; only Moduli_P is
    ''' non-zero and none of them change at run time.
    ''' </summary>
    Private Moduli_P As Integer = 134217760
    Private ModuliExt_P As Integer = 0
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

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
    ''' <summary>
    ''' Must run before the form is shown: it builds the controls and the entity that the Load
    ''' handler and every toolbar command use. It returns False when the entity cannot be created or
    ''' initialised, and the caller should then not show the form.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        '----------------------------------------------------------------------------------------
        'Dichiarazioni
        '----------------------------------------------------------------------------------------
        Dim oretObj As Object
        Dim sError As String

        '----------------------------------------------------------------------------------------
        'Init della maschera di menu
        '----------------------------------------------------------------------------------------
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta means the form works on the application's current company.
        If Not Ditta = "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""
        Call InitializeComponent()
        ' The size set by the designer becomes the smallest size the user can resize the form to.
        MinimumSize = Size

        '----------------------------------------------------------------------------------------
        'Istanzio ed inizializzo Entity
        '----------------------------------------------------------------------------------------
        sError = ""
        oretObj = Nothing
        ' The entity is loaded dynamically from BNMGANLO/BEMGANLO; on failure sError holds the
        ' reason, which is shown between bars in the error message.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGANLO", "BEMGANLO", oretObj, sError, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128565280057686734, "ERRORE in fase di creazione Entity:" & Chr(13) & Chr(10) & "|" & sError & "|"))
            Return False
        End If
        oCleAnlo = oretObj
        ' Remoting returns whether the entity runs remotely and fills in the server and port that
        ' are then passed to the entity's Init.
        bRemoting = Menu.Remoting("BNMGANLO", strRemoteServer, strRemotePort)
        AddHandler oCleAnlo.RemoteEvent, AddressOf GestisciEventiEntity
        If Not oCleAnlo.Init(oApp, oScript, oMenu.oCleComm, "ANALOTTI", bRemoting, strRemoteServer, strRemotePort) Then Return False
        ' The entity works on the form's company (its Apri/Nuovo take none).
        oCleAnlo.strDittaCorrente = DittaCorrente

        Return True
    End Function

    ''' <summary>
    ''' Sets captions, lengths, ranges and required flags on every bound control, then runs the
    ''' customisation script, so a script can override these settings. The BeginEndInit pair
    ''' brackets the whole setup.
    ''' </summary>
    Public Overridable Sub InitControls()

        Dim oExcAs As System.Exception
        Dim oExc As System.Exception
        Dim sErr As String

        InitControlsBeginEndInit(Me, False)
        Try
            'ICONE
            Try
                tlbNuovo.GlyphPath = oApp.ChildImageDir & "\new.gif"
                tlbApri.GlyphPath = oApp.ChildImageDir & "\open.gif"
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\recagg.gif"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\recrestore.gif"
                tlbCancella.GlyphPath = oApp.ChildImageDir & "\recdelete.gif"
                tlbOle.GlyphPath = oApp.ChildImageDir & "\ole_1.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbParametri.GlyphPath = oApp.ChildImageDir & "\ordini.gif"
                tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch oExcAs
            End Try

            'ToolTip AZZURRI
            tlbMain.NTSSetToolTip()

            'DESCRIZIONE MASCHERA - Campi che forzano l'inserimento
            grvAnlo.NTSSetParam(oMenu, oApp.Tr(Me, 128715581046690858, "Griglia Anagrafica Lotti"))
            grvAnlo.NTSAllowInsert = False ' DA NON TOGLIERE : viene utilizzata la BeforeRowUpdate dell'oggetto Entity per il salvataggio del record

            '------------------------------------------------
            'FINO A QUI IL CODICE E' ANCORA ENTITY INDIPENDENT
            '------------------------------------------------
            alo_lotto.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128715581274347108, "Lotto"), "0", 9, 0, 999999999)
            alo_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128715581539034608, "Descrizione"), 40, True)
            alo_codalf.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128715582406387733, "ID lotto alfanumerico"), 18, False)
            alo_dtprep.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128715583044043983, "Data preparazione/produzione"), True)
            alo_dtscad.NTSSetParamDATA(oMenu, oApp.Tr(Me, 128715583632168983, "Data scadenza"), False)
            alo_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 128715878637136736, "Note"), 0, True)
            alo_codpqua.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129376509206271846, "C. parametro qualità lotto"), 226)
            xx_codpqua.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129376509727678096, "Descr. par. qualità lotto"), 0)
            alo_lottox.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129512458216599975, "Lotto"), 50, False)
            alo_nazorig.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129512458216687860, "Naz. origine"), 3, True)
            alo_nazprov.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129512458216697625, "Naz. proven."), 3, True)
            alo_descr2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129512458216707390, "Descriz. interna"), 40, True)
            alo_note2.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129512458216717155, "Note 2"), 255, True)
            alo_ultagg.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129512458216726920, "Dt. ult. agg."), True)
            alo_dtlibera.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129512458216736685, "Dt. libera"), True)
            alo_codlotx.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 129512458216756215, "cod. mod. creaz. lotto"), 357)
            xx_codlotx.NTSSetParamSTR(oMenu, oApp.Tr(Me, 129512458216765980, "Des. mod. creaz. lotto"), 0, True)
            ' --- Data primo carico in bus ---
            alo_dtcarbus.NTSSetParamDATA(oMenu, oApp.Tr(Me, 129527706460546875, "Data primo carico in Bus"), False)
            '------------------------------------------------
            NTSScriptExec("InitControls", Me, Nothing)
        Catch oExc
            ' Any error during setup is logged and shown, and the form still continues to load.
            sErr = CLN__STD.GestError(oExc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' Prepares the form in the empty state, reads the lot options into the entity, and, when
    ''' opened by another program, jumps straight into creating or opening a lot.
    ''' </summary>
    Public Overridable Sub FRMMGANLO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Exc As System.Exception
        Dim sErr As String
        Dim nMagda As Integer = 0
        Dim dt As New DataTable

        Try

            InitControls()
            SetStato0()

            ' The GenNumLotto option defaults to "N" when it is not configured.
            oCleAnlo.strGenNumLotto = NTSCStr(oMenu.GetSettingBus("BSMGANLO", "OPZIONI", ".", "GenNumLotto", "N", " ", "N"))

            oMenu.ValCodiceDb(DittaCorrente, DittaCorrente, "ANADITAC", "S", "", dt, "", "", "")
            ' The company setting ac_lotti2 = "S" switches the entity to alphanumeric lots; Salva
            ' then returns alo_lottox instead of alo_lotto to the caller.
            If dt.Rows.Count > 0 Then oCleAnlo.bLottoNew = IIf(NTSCStr(dt.Rows(0)("ac_lotti2")) = "S", True, False)
            dt.Clear()

            oCleAnlo.bLottoUnivoco = oMenu.GetSettingBus("OPZIONI", ".", ".", "LottoUnivoco", "0", " ", "0")

            GctlSetRoules()

            ' A caller-driven form never lets the user start another record, so New and Open are
            ' disabled.
            If Not oCallParams Is Nothing Then
                tlbNuovo.Enabled = False
                tlbApri.Enabled = False
                ' For example, strParam "NUOV;ABC" starts a new lot for article ABC. Any other
                ' parameter opens a record only when something follows position 5, because Mid
                ' from position 6 of a shorter string is empty.
                If Microsoft.VisualBasic.Left(oCallParams.strParam, 5) = "NUOV;" Then
                    tlbNuovo_ItemClick(Me, Nothing)
                Else
                    If Mid(oCallParams.strParam, 6) <> "" Then tlbApri_ItemClick(Me, Nothing)
                End If
            End If


        Catch Exc
            sErr = CLN__STD.GestError(Exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs even after an error, so the company lookup table is always emptied.
            dt.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' The Try absorbs the error when no record was ever loaded and dsAnlo is still Nothing.
    ''' </summary>
    Public Overridable Sub FRMMGANLO_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            dcAnlo.Dispose()
            dsAnlo.Dispose()
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Asks about unsaved changes before closing. Cancel keeps the form open, No discards the
    ''' changes, and Yes saves and keeps the form open only if the save fails.
    ''' </summary>
    Public Overridable Sub FRMMGANLO_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim oExc As System.Exception
        Dim sErr As String

        Try
            If oCleAnlo.RecordIsChanged Then
                Select Case oApp.MsgBoxInfoYesNoCancel_DefYes(oApp.Tr(Me, 130089597464870975, "Salvare le eventuali modifiche prima di uscire?"))
                    Case Windows.Forms.DialogResult.Cancel
                        e.Cancel = True
                    Case Windows.Forms.DialogResult.No
                        Try
                            ' Clearing strParam tells the calling program that nothing was
                            ' created; the empty Catch covers a form opened from the menu, where
                            ' oCallParams is Nothing.
                            oCallParams.strParam = ""
                        Catch
                        End Try
                    Case Windows.Forms.DialogResult.Yes
                        If Not Salva() Then e.Cancel = True
                End Select
            End If
        Catch oExc
            sErr = CLN__STD.GestError(oExc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The grid's row commit is routed through Salva, so a row that fails validation or saving
    ''' stays in edit mode because e.Allow is False.
    ''' </summary>
    Public Overridable Sub grvAnlo_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvAnlo.NTSBeforeRowUpdate
        Dim sErr As String

        Try
            If Not Salva() Then e.Allow = False
        Catch Exc As Exception
            sErr = CLN__STD.GestError(Exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvAnlo_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvAnlo.NTSFocusedRowChanged
        Dim sErr As String


        Try

            '-------------------------------------------------------------
            'CODICE NORMALMENTE AGGIUNTO PER LE TABELLE MULTISOTTOSCHEDA
            '-------------------------------------------------------------

        Catch Exc As Exception
            sErr = CLN__STD.GestError(Exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Closes any open record after saving it, asks for an article/lot through FRMMGSELO in new
    ''' mode, then asks the entity for a new row and puts the grid on it.
    ''' </summary>
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick

        Dim oFrmChild As FRMMGSELO = Nothing
        Dim oExc As System.Exception
        Dim sErr As String

        Try
            If pnDescrizioneArticolo.Visible Then
                ' A failed or cancelled save of the current record aborts the whole command, so
                ' pending edits are never lost.
                If Not Salva() Then Exit Sub
                ChiudiDs()
                SetStato0()
            End If
            oFrmChild = NTSNewFormModal("FRMMGSELO")
            oFrmChild.bNew = True
            oFrmChild.Init(oMenu, Nothing, DittaCorrente, Nothing)
            oFrmChild.Text = oApp.Tr(Me, 129376615091681782, "Nuova Anagrafica Articolo/Lotto")

            If Not oCallParams Is Nothing Then
                oFrmChild.bDaProgramma = True
                ' With call parameters the article code is taken from strParam starting at
                ' position 6, trimmed, up to CodartMaxLen characters.
                oFrmChild.strCodart = Mid(oCallParams.strParam, 6, CodartMaxLen).Trim
            End If


            oFrmChild.InitEntity(oCleAnlo)
            oFrmChild.ShowDialog(Me)
            ' A cancelled dialog simply ends the command from the menu; when another program
            ' opened the form, it clears the result and closes the form.
            If oFrmChild.bAnnullato Then
                If oCallParams Is Nothing Then
                    Exit Sub
                Else
                    oCallParams.strParam = ""
                    Me.Close()
                End If
                Exit Sub
            End If

            bNew = True
            ' The new row is created from the entity's strCodart and lLotto as they stand after
            ' the dialog closes.
            If Not oCleAnlo.Nuovo(oCleAnlo.strCodart, oCleAnlo.lLotto, dsAnlo) Then Exit Sub
            dcAnlo.DataSource = dsAnlo.Tables("ANALOTTI")
            ' Marking the loaded rows as unchanged before NTSNuovo means only the row added next
            ' shows as Added, which is what Salva checks to allow the insert.
            dsAnlo.AcceptChanges()
            dcAnlo.MoveFirst()
            grAnlo.DataSource = dcAnlo
            SettaDescrizioni()
            grvAnlo.Focus()
            grvAnlo.NTSNuovo("")
            oCleAnlo.ImpostaNuovaRiga()
            ' Default values are applied after the entity has set up the new row, so configured
            ' defaults take precedence over the entity's values.
            GctlApplicaDefaultValueGrid(grvAnlo)

            SetStato1()
        Catch oExc
            sErr = CLN__STD.GestError(oExc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            If Not oFrmChild Is Nothing Then oFrmChild.Dispose()
            oFrmChild = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Opens the lots of an article, either chosen in the FRMMGSELO dialog or, when called by
    ''' another program, read straight from strParam.
    ''' </summary>
    Public Overridable Sub tlbApri_ItemClick(ByVal Sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick

        Dim oFrmChild As FRMMGSELO = Nothing
        Dim oExc As System.Exception
        Dim sErr As String

        Try
            If pnDescrizioneArticolo.Visible Then
                If Not Salva() Then Exit Sub
                ChiudiDs()
                SetStato0()
            End If

            If oCallParams Is Nothing Then
                oFrmChild = NTSNewFormModal("FRMMGSELO")
                oFrmChild.bNew = False
                oFrmChild.Init(oMenu, Nothing, DittaCorrente, Nothing)
                oFrmChild.Text = oApp.Tr(Me, 129376614990282022, "Apri Anagrafica Articolo/Lotto")
                oFrmChild.InitEntity(oCleAnlo)
                oFrmChild.ShowDialog(Me)
                If oFrmChild.bAnnullato Then Exit Sub
                bNew = False
            Else
                ' The article is taken from position 6 and the lot from the 9 characters starting
                ' at position 25; for example "000000042" there gives lot 42.
                oCleAnlo.strCodart = Mid(oCallParams.strParam, 6, CodartMaxLen).Trim
                oCleAnlo.lLotto = NTSCInt(Mid(oCallParams.strParam, 25, 9))
            End If

            If Not oCleAnlo.Apri(oCleAnlo.strCodart, oCleAnlo.lLotto, dsAnlo) Then Exit Sub
            dcAnlo.DataSource = dsAnlo.Tables("ANALOTTI")
            dsAnlo.AcceptChanges()
            dcAnlo.MoveFirst()
            grAnlo.DataSource = dcAnlo
            ' Here SetStato1 runs before SettaDescrizioni, whereas tlbNuovo calls them in the
            ' opposite order; in both cases the grid receives focus last.
            SetStato1()
            SettaDescrizioni()
            grvAnlo.Focus()

        Catch oExc
            sErr = CLN__STD.GestError(oExc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            If Not oFrmChild Is Nothing Then oFrmChild.Dispose()
            oFrmChild = Nothing
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick

        Dim sErr As String

        Try
            Salva()
        Catch Exc As Exception
            sErr = CLN__STD.GestError(Exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Dim Exc As Exception
        Dim sErr As String

        Try

            ' The Before call may ask for confirmation and returns False to leave the row
            ' untouched; the entity then reloads the row at the binding position.
            If Not grvAnlo.NTSRipristinaRigaCorrenteBefore(dcAnlo, True) Then Exit Sub
            bAfterRipristina = True
            oCleAnlo.Ripristina(dcAnlo.Position, dcAnlo.Filter)
            grvAnlo.NTSRipristinaRigaCorrenteAfter()
            ' If restoring removes the only row, which can happen with a row that was never saved,
            ' the form returns to the empty state.
            If grvAnlo.RowCount = 0 Then SetStato0()

        Catch Exc
            sErr = CLN__STD.GestError(Exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the current row as deleted in the dataset, then has the entity write the deletion at
    ''' once.
    ''' </summary>
    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Dim Exc As Exception
        Dim sErr As String

        Try
            If Not grvAnlo.NTSDeleteRigaCorrente(dcAnlo, True, Nothing) Then Exit Sub
            If Not oCleAnlo.Salva(True) Then
                ' On failure every pending change in ANALOTTI is rejected, not only the deletion,
                ' so the grid matches the database again.
                dsAnlo.Tables("ANALOTTI").RejectChanges()
                Exit Sub
            End If
            If grvAnlo.RowCount = 0 Then SetStato0()
        Catch Exc
            sErr = CLN__STD.GestError(Exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the entity's bulk removal of unused lot records after a confirmation whose default
    ''' answer is No, then closes the form.
    ''' </summary>
    Public Overridable Sub tlbDeleteEx_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDeleteEx.ItemClick
        Try

            Dim Exc As Exception
            Dim sErr As String

            Try
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 129526920654179687, "Confermi la cancellazione delle anagrafiche lotti inutilizzate e/o create per errore?" & Chr(13) & Chr(10) & _
                                                    "(Nessuno deve lavorare in Magazzino/Ordini/Proposte d'ordine/Liste selezionate articoli/Liste di produzione/Progressivi articoli/Picking)")) = Windows.Forms.DialogResult.No Then Exit Sub

                Me.Cursor = Cursors.WaitCursor

                oCleAnlo.DeleteAnalotti()

                oApp.MsgBoxInfo(oApp.Tr(Me, 129526920353388671, "Elaborazione completata"))

                Me.Close()

            Catch Exc
                sErr = CLN__STD.GestError(Exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            End Try

        Finally
            ' The outer Finally restores the cursor on every exit path, including the early Exit
            ' Sub and any error.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Opens the associated-objects form keyed on the current article and lot, after saving first
    ''' so the lot exists in the database.
    ''' </summary>
    Public Overridable Sub tlbOle_ItemClick(ByVal Sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbOle.ItemClick
        Dim sCommessa As String
        Dim nRiga As String
        Dim strDatiChiave As String
        Dim Exc As System.Exception
        Dim sErr As String

        strDatiChiave = ""

        Try
            If Not Salva() Then Exit Sub

            If grvAnlo.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            sCommessa = oCleAnlo.strCodart
            nRiga = NTSCStr(grvAnlo.NTSGetCurrentDataRow("alo_lotto"))

            If sCommessa.Trim <> "" Then
                ' For example, article "ART1" with lot 12 produces the key "APRI§L§0§ART1§12"; a
                ' blank article code opens nothing.
                strDatiChiave = "APRI§L§0§" & sCommessa & "§" & nRiga
                oMenu.RunChild("BS__AOLE", "CLS__AOLE", oApp.Tr(Me, 128575012873982601, "Oggetti associati"), DittaCorrente, "", "", Nothing, strDatiChiave, True, True)
            End If

        Catch Exc
            sErr = CLN__STD.GestError(Exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends F1 to the form, so help is handled by the same key handling as a user pressing F1.
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Dim sErr As String
        Try
            Me.Close()
        Catch Exc As Exception
            sErr = CLN__STD.GestError(Exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the quality-value entry for the current lot. It requires a non-zero quality parameter
    ''' code, a successful save and the entity's VerificaCampqua check, in that order.
    ''' </summary>
    Public Overridable Sub tlbParametri_ItemClick(ByVal Sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbParametri.ItemClick
        Dim oFrmChild As FRMSQVALO = Nothing
        Dim oExc As System.Exception
        Dim sErr As String

        Try

            If grvAnlo.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            If NTSCInt(grvAnlo.NTSGetCurrentDataRow("alo_codpqua")) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129376523548771846, "Indicare un codice parametro qualità valido prima di passare all'inserimento dei valori."))
                Exit Sub
            End If

            If Not Salva() Then Exit Sub
            'Marzo 2023
            If Not oCleAnlo.VerificaCampqua(NTSCInt(grvAnlo.NTSGetCurrentDataRow("alo_codpqua"))) Then
                Exit Sub
            End If
            oFrmChild = NTSNewFormModal("FRMSQVALO")
            If Not oFrmChild.Init(oMenu, Nothing, DittaCorrente, Nothing) Then Exit Sub
            oFrmChild.InitEntity(oCleAnlo)
            oFrmChild.strValoCodart = NTSCStr(grvAnlo.NTSGetCurrentDataRow("alo_codart"))
            oFrmChild.lValoLotto = NTSCInt(grvAnlo.NTSGetCurrentDataRow("alo_lotto"))
            oFrmChild.nValoCodpqua = NTSCInt(grvAnlo.NTSGetCurrentDataRow("alo_codpqua"))
            oFrmChild.bValoAnnulla = False
            oFrmChild.ShowDialog()
            ' If the value form is cancelled, the entity removes the lot's quality values;
            ' otherwise the parameter code is locked so it cannot be changed once values exist.
            If oFrmChild.bValoAnnulla Then
                If Not oCleAnlo.CancellaVallotti(NTSCStr(grvAnlo.NTSGetCurrentDataRow("alo_codart")), NTSCInt(grvAnlo.NTSGetCurrentDataRow("alo_lotto"))) Then Exit Sub
            Else
                alo_codpqua.Enabled = False
            End If

        Catch oExc
            sErr = CLN__STD.GestError(oExc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            If Not oFrmChild Is Nothing Then oFrmChild.Dispose()
            oFrmChild = Nothing
        End Try
    End Sub

    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal Sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        oMenu.ReportImposta(Me)
    End Sub

    ''' <summary>
    ''' Destination 1 sends the report to the printer, while tlbStampaVideo passes 0 to show it on
    ''' screen.
    ''' </summary>
    Public Overridable Sub tlbStampa_ItemClick(ByVal Sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Dim sErr As String

        Try
            Stampa(1)
        Catch Exc As Exception
            sErr = CLN__STD.GestError(Exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal Sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Dim sErr As String

        Try
            Stampa(0)
        Catch Exc As Exception
            sErr = CLN__STD.GestError(Exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Empties the grid data only when the grid is visible, that is, when a record is open; any
    ''' error is ignored.
    ''' </summary>
    Public Overridable Sub ChiudiDs()
        Try
            If grAnlo.Visible Then
                dcAnlo.Clear()
                dsAnlo.Clear()
            End If

        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Commits the current grid row and saves it through the entity, returning True when the record
    ''' was saved, discarded or left unchanged. An exception ends it with the default False.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Dim oResult As System.Windows.Forms.DialogResult
        Dim sErr As String
        Dim nNumlotto As Integer

        Try
            ' Pushes the value still being typed into the focused editor into the row before the
            ' save, so it is not lost.
            ValidaLastControl()
            grvAnlo.NTSMoveFirstColunn()
            ' Inserts are allowed only while a newly added row is being committed, and are turned
            ' off again right after the call.
            If oCleAnlo.RecordIsChanged Then If dsAnlo.Tables("ANALOTTI").Select("", "", DataViewRowState.Added).Length > 0 Then grvAnlo.NTSAllowInsert = True
            ' The result decides what follows: Yes saves, No restores the row and still returns
            ' True, and Cancel returns False and leaves the form unchanged.
            oResult = grvAnlo.NTSSalvaRigaCorrente(dcAnlo, oCleAnlo.RecordIsChanged, False)
            grvAnlo.NTSAllowInsert = False
            Select Case oResult
                Case Windows.Forms.DialogResult.Yes
                    ' An output-control check failing stops the save before the entity is asked to
                    ' write anything.
                    If Not GctlControllaOutNotEqual() Then Salva = False : Exit Function
                    If Not oCleAnlo.Salva(False) Then Salva = False : Exit Function
                    If Not oCallParams Is Nothing Then
                        ' In create mode the new lot is handed back to the caller through
                        ' strParam, and the form closes on its own.
                        If Microsoft.VisualBasic.Left(oCallParams.strParam, 5) = "NUOV;" Then
                            If oCleAnlo.bLottoNew Then
                                oCallParams.strParam = NTSCStr(grvAnlo.NTSGetCurrentDataRow("alo_lottox")).ToString
                            Else
                                nNumlotto = NTSCInt(grvAnlo.NTSGetCurrentDataRow("alo_lotto"))
                                oCallParams.strParam = nNumlotto.ToString
                            End If
                            Me.Close()
                            Salva = True
                            Exit Function
                        End If
                    End If
                Case System.Windows.Forms.DialogResult.Cancel
                    Salva = False : Exit Function
                Case System.Windows.Forms.DialogResult.No
                    oCleAnlo.Ripristina(dcAnlo.Position, dcAnlo.Filter)
            End Select

            Salva = True

        Catch Exc As Exception
            sErr = CLN__STD.GestError(Exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Empty state: both panels are hidden, and every command that needs a loaded record is
    ''' disabled, leaving New and Open available.
    ''' </summary>
    Public Overridable Sub SetStato0()
        pnDescrizioneArticolo.Visible = False
        pnGriglia.Visible = False
        tlbSalva.Enabled = False
        tlbRipristina.Enabled = False
        tlbCancella.Enabled = False
        tlbParametri.Enabled = False
        tlbStrumenti.Enabled = False
        tlbStampa.Enabled = False
        tlbStampaVideo.Enabled = False
    End Sub

    ''' <summary>
    ''' Record-loaded state: panels and toolbar commands are set visible and enabled through
    ''' GctlSetVisEnab, so the form's role rules can still limit them.
    ''' </summary>
    Public Overridable Sub SetStato1()

        GctlSetVisEnab(pnGriglia, True)
        GctlSetVisEnab(pnDescrizioneArticolo, True)
        GctlSetVisEnab(tlbSalva, False)
        GctlSetVisEnab(tlbRipristina, False)
        GctlSetVisEnab(tlbCancella, False)
        GctlSetVisEnab(tlbParametri, False)
        GctlSetVisEnab(tlbStrumenti, False)
        GctlSetVisEnab(tlbStampa, False)
        GctlSetVisEnab(tlbStampaVideo, False)
        grAnlo.Focus()

    End Sub

    ''' <summary>
    ''' Shows the article code and, when not blank, its description, for example "Articolo: 'ART1' -
    ''' Bolt M6". Any error leaves the label as it was.
    ''' </summary>
    Public Overridable Sub SettaDescrizioni()
        Try
            'SETTA DESCRIZIONE STRUMENTO
            lbDescrizioneArticolo.Text = oApp.Tr(Me, 130421079763252512, "Articolo: '|" + oCleAnlo.strCodart + "|'")
            If oCleAnlo.strDescodart.Trim <> "" Then
                lbDescrizioneArticolo.Text += " - " & oCleAnlo.strDescodart
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Builds a selection on the current company and article, then applies it to each report
    ''' returned by ReportPEInit and runs it. Nothing is printed when no report is configured.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        Dim nLastErrorNumber As Integer = 0
        Dim sCriteri As String = ""
        Dim appFormule As Object

        Dim oExc As System.Exception
        Dim sErr As String

        Try

            sCriteri = "{ANALOTTI.codditt} = " & ConvStrRpt(DittaCorrente) & " And {ANALOTTI.alo_codart} = " & ConvStrRpt(oCleAnlo.strCodart)
            appFormule = oMenu.ReportPEInit(oApp.Ditta, Me, "BSMGANLO", "Reports1", " ", 0, nDestin, "BSMGANLO.RPT", False, "Anagrafica Lotti", False)
            If appFormule Is Nothing Then Exit Sub

            ' appFormule is a two-dimensional array: for each column from 1 up, row 0 holds the
            ' report handle and row 2 holds the base selection formula that the criteria are
            ' merged into.
            For K As Integer = 1 To UBound(appFormule, 2)
                nLastErrorNumber = oMenu.PESetSelectionFormula(NTSCInt(appFormule.GetValue(0, K)), CrpeResolveFormula(Me, CStr(appFormule.GetValue(2, K)), sCriteri))
                nLastErrorNumber = oMenu.ReportPEVai(NTSCInt(appFormule.GetValue(0, K)))
            Next K

        Catch oExc
            sErr = CLN__STD.GestError(oExc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
