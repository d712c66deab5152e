' Manages an editing screen whose grid shows the TTPRIANAX table of dsAvut through dcAvut, with
' oCleAvut holding the settings, the operator rates and the load, save and delete logic. The Load
' handler reads company modules and options into oCleAvut and obtains three table instance ids,
' which FormClosing hands back. Nuovo and Apri first show the FRMPMSEOM dialog on the same
' oCleAvut, then bind the loaded table to the grid and switch to SetStato1, while Salva, Cancella
' and Ripristina end with SetStato0. Rows removed one at a time are collected in dttDeleted until
' the full save passes them to FileSalva. Remote events coded DOAUTS___: open the FRMPMAUTS child
' and report the outcome through e.RetValue.
Partial Public Class FRMPMAVUT
    Inherits FRM__CHIL

    ' Cleave

    ' DataSet

    ' DataContainer

    'Variabile che viene settata a true al termine del codice della funzione Ripristina

    'Datatable che contine le righe cancellate dall'utente

    Public Overrides Sub GestisciEventiEntity(ByVal sender As System.Object, ByRef e As NTSEventArgs)
        Dim nIdx As Integer = 0
        Dim nCnt As Integer = 0
        Dim cleMenu As CLE__CLDP = Nothing
        Dim nSql As String = ""

        ' Only events aimed at this form are handled, and the base class sees each one before the
        ' local processing below.
        If Not IsMyThrowRemoteEvent() Then Exit Sub
        MyBase.GestisciEventiEntity(sender, e)
        Try
            ' A type string shorter than ten characters cannot hold even one event code, so
            ' nothing is done.
            If e.TipoEvento.Trim.Length < 10 Then Exit Sub

            ' TipoEvento may carry several events joined by '|', and each is recognised by its
            ' first ten characters, for example 'DOAUTS___:'.
            Dim aEvnt() As String = e.TipoEvento.Split("|"c)

            ' Analizzo tutti gli N eventi ricevuti.
            For nIdx = 0 To aEvnt.Length - 1

                Select Case aEvnt(nIdx).Substring(0, 10)
                    Case "DOAUTS___:"
                        ' e.Message is read as four ';'-separated fields: two integers, one
                        ' decimal and a string. For example '12;3;7;ABC' gives dPar1 = 12, dPar2 =
                        ' 3, dPar3 = 7 and strPar1 = 'ABC'. With fewer than four fields the index
                        ' error goes to GestError in the Catch.
                        Dim aMess() As String = e.Message.Split(";"c)
                        cleMenu = New CLE__CLDP
                        cleMenu.dPar1 = NTSCInt(aMess(0))
                        cleMenu.dPar2 = NTSCInt(aMess(1))
                        cleMenu.dPar3 = NTSCDec(aMess(2))
                        cleMenu.strPar1 = aMess(3)
                        'AUTOSEGN
                        oMenu.RunChild("SytaVan", "FRMPMAUTS", "", DittaCorrente, "", "BNPMAUTS", cleMenu, "", True, True)
                        ' The child gets the same cleMenu instance, and RetValue is set to 'OK'
                        ' only when bPar1 is True after the call; otherwise RetValue is left
                        ' untouched.
                        If cleMenu.bPar1 Then e.RetValue = "OK"

                End Select
            Next nIdx

        Catch ex As Exception
            Dim strErrorMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub FRMPMAVUT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dttDitta As New DataTable

        Try

            ' The And with 131072 keeps only the bits shared with that mask, and CBool turns any
            ' nonzero result into True.
            Me.oCleAvut.bModPM = CBool(oMenu.ModuliDittaDitt(Me.DittaCorrente) And 131072)
            ' GetSettingBus results are assigned straight to Boolean fields, so the '0' default
            ' reads as False.
            oCleAvut.bGestTabcont = oMenu.GetSettingBus("OPZIONI", ".", ".", "GestTabcont", "0", " ", "0")
            oCleAvut.bConsentiCambioOperaio = oMenu.GetSettingBus("BSPMAVUT", "OPZIONI", ".", "Consenti_cambio_operaio", "0", " ", "0")
            ' Controls are initialised and the form is put in its idle state before the entity
            ' fields below are filled.
            InitControls()
            Call SetStato0()
            oCleAvut.strPnint = "N"
            ' The company record is read into dttDitta, and the next line needs at least one row,
            ' otherwise the index error goes to the Catch.
            oMenu.ValCodiceDb(DittaCorrente, DittaCorrente, "TABANAZ", "S", "", dttDitta, "", "", "")
            oCleAvut.nEscomp = NTSCInt(dttDitta.Rows(0).Item("tb_escomp"))

            ' These three instance ids are handed back with ResetTblInstId in
            ' FRMPMAVUT_FormClosing, so any id added here needs a matching release there.
            oCleAvut.lIITTPrianax = oMenu.GetTblInstId("TTPRIANAX", False)
            oCleAvut.lIIttproesebappo = oMenu.GetTblInstId("TTPROESEC", False)
            oCleAvut.lIItttasks = oMenu.GetTblInstId("TTTASKS", False)

            ' nCodOperaio is copied into nSeomCodcope by tlbNuovo and tlbApri each time the
            ' selection dialog opens.
            oCleAvut.nCodOperaio = NTSCInt(oMenu.GetSettingBus("BSPMAVUT", "OPZIONIUT", ".", "CodcopeUtente", "0", " ", "0"))
            oCleAvut.bPMSoloTaskRilasciatiOM = oMenu.GetSettingBus("OPZIONI", ".", ".", "PMSoloTaskRilasciatiOM", "0", " ", "0")
            oCleAvut.bPMControllaBaseCostOM = oMenu.GetSettingBus("OPZIONI", ".", ".", "PMControllaBaseCostOM", "0", " ", "0")
            ' This option is passed '1' as its default, unlike the flags above, which default to
            ' '0'.
            oCleAvut.bPMEscludiAnnullati = oMenu.GetSettingBus("BSPMAVUT", "OPZIONI", ".", "EscludiPrevAnnullati", "1", " ", "1")
            oCleAvut.strA = " "
            GctlSetRoules()
            ' The operator field is handled in two ways: with the option on, GctlSetVisEnab is
            ' called on it, and with it off the field is simply disabled.
            If oCleAvut.bConsentiCambioOperaio Then
                GctlSetVisEnab(Me.pa_codcope, False)
            Else
                Me.pa_codcope.Enabled = False
            End If
        Catch ex As Exception
            Dim strErrorMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub FRMPMAVUT_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            'Chiudo i Data Container e il DataSet e libero le risorse
            dcAvut.Dispose()
            dsAvut.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub FRMPMAVUT_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Releases the instance ids taken in the Load handler, while oCleAvut is still
            ' available.
            oMenu.ResetTblInstId("TTTASKS", False, CType(oCleAvut, CLEPMAVUT).lIItttasks)
            oMenu.ResetTblInstId("TTPRIANAX", False, CType(oCleAvut, CLEPMAVUT).lIITTPrianax)

            oMenu.ResetTblInstId("TTPROESEC", False, oCleAvut.lIIttproesebappo)

        Catch ex As Exception
            Dim strErrorMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvAvut_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvAvut.NTSBeforeRowUpdate
        Try
            ' When Salva fails, Allow = False stops the grid from committing the row, so the user
            ' stays on it to correct it.
            If Not Salva() Then e.Allow = False
        Catch ex As Exception
            Dim strErrorMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub grvAvut_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvAvut.NTSFocusedRowChanged
        Dim strFlci As String = ""
        Dim strUnmis As String = ""
        Dim dtaTable As New DataTable


        Try

            ' An empty grid has no current row, so nothing is shown.
            If grvAvut.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            ' The account is looked up only when pa_conto is positive, and a failed lookup blanks
            ' the description and sets the flag to ' '.
            If NTSCInt(grvAvut.NTSGetCurrentDataRow("pa_conto")) > 0 Then
                If oMenu.ValCodiceDb(NTSCStr(grvAvut.NTSGetCurrentDataRow("pa_conto")), DittaCorrente, "ANAGCA", "N", "", dtaTable, "", "", "") Then
                    strFlci = NTSCStr(dtaTable.Rows(0).Item("ac_flci"))
                    Me.edDesconto.Text = NTSCStr(dtaTable.Rows(0).Item("ac_descr1"))
                    strUnmis = NTSCStr(dtaTable.Rows(0).Item("ac_unmis"))
                Else
                    strFlci = " "
                    Me.edDesconto.Text = ""
                    strUnmis = ""
                End If
            End If

            ' The account flag picks the label, so '1' to '4' select the four handling texts and '
            ' ' the no-handling text. Any other value, including the empty string left when
            ' pa_conto is not positive, keeps the previous text.
            Select Case strFlci
                Case "1"
                    Me.edDesgestione.Text = "GESTIONE CONTO : CENTRO"
                Case "2"
                    Me.edDesgestione.Text = "GESTIONE CONTO : CENTRO E COMMESSA"
                Case "3"
                    Me.edDesgestione.Text = "GESTIONE CONTO : CENTRO E LINEA"
                Case "4"
                    Me.edDesgestione.Text = "GESTIONE CONTO : CENTRO/LINEA/COMMESSA"
                Case " "
                    Me.edDesgestione.Text = "NESSUNA GESTIONE CONTO"
            End Select

            If strUnmis = "" Then
                strUnmis = " "
            End If

            ' These description boxes come straight from fields already on the grid row, so no
            ' lookup is needed for them.
            Me.edDescfam.Text = NTSCStr(grvAvut.NTSGetCurrentDataRow("pa_descfam"))
            Me.edDescena.Text = NTSCStr(grvAvut.NTSGetCurrentDataRow("pa_descena"))
            Me.edDeslavo.Text = NTSCStr(grvAvut.NTSGetCurrentDataRow("pa_deslavo"))
            Me.edDescontrop.Text = NTSCStr(grvAvut.NTSGetCurrentDataRow("pa_descontrop"))
            Me.edDescommeca.Text = NTSCStr(grvAvut.NTSGetCurrentDataRow("pa_descomme"))
            Me.edDestask.Text = NTSCStr(grvAvut.NTSGetCurrentDataRow("pa_destask"))


            ' The operator's cost and price rates are read from TABCOPE into oCleAvut, field by
            ' field. When the code is not found, every rate, including dOpCosora and dOpPrzora, is
            ' set to 0.
            If NTSCInt(grvAvut.NTSGetCurrentDataRow("pa_CODCOPE")) > 0 Then
                If oMenu.ValCodiceDb(NTSCStr(grvAvut.NTSGetCurrentDataRow("pa_codcope")), DittaCorrente, "TABCOPE", "N", "", dtaTable, "", "", "") Then
                    oCleAvut.dOpCosoran = NTSCDec(dtaTable.Rows(0).Item("tb_ocosora"))
                    oCleAvut.dOpPrzoran = NTSCDec(dtaTable.Rows(0).Item("tb_oprzora"))
                    oCleAvut.dOpCosoras = NTSCDec(dtaTable.Rows(0).Item("tb_ocosoras"))
                    oCleAvut.dOpPrzoras = NTSCDec(dtaTable.Rows(0).Item("tb_oprzoras"))
                    oCleAvut.dOpCosoraf = NTSCDec(dtaTable.Rows(0).Item("tb_ocosoraf"))
                    oCleAvut.dOpPrzoraf = NTSCDec(dtaTable.Rows(0).Item("tb_oprzoraf"))
                    oCleAvut.dOpCosorao = NTSCDec(dtaTable.Rows(0).Item("tb_ocosorao"))
                    oCleAvut.dOpPrzorao = NTSCDec(dtaTable.Rows(0).Item("tb_oprzorao"))
                    oCleAvut.dOpCosorag = NTSCDec(dtaTable.Rows(0).Item("tb_ocosorag"))
                    oCleAvut.dOpPrzorag = NTSCDec(dtaTable.Rows(0).Item("tb_oprzorag"))
                    oCleAvut.dOpCosorax = NTSCDec(dtaTable.Rows(0).Item("tb_ocosorax"))
                    oCleAvut.dOpPrzorax = NTSCDec(dtaTable.Rows(0).Item("tb_oprzorax"))
                    oCleAvut.dOpCosoray = NTSCDec(dtaTable.Rows(0).Item("tb_ocosoray"))
                    oCleAvut.dOpPrzoray = NTSCDec(dtaTable.Rows(0).Item("tb_oprzoray"))
                    oCleAvut.dOpCosorat = NTSCDec(dtaTable.Rows(0).Item("tb_ocosorat"))
                    oCleAvut.dOpPrzorat = NTSCDec(dtaTable.Rows(0).Item("tb_oprzorat"))
                    oCleAvut.dOpCosoraq = NTSCDec(dtaTable.Rows(0).Item("tb_ocosoraq"))
                    oCleAvut.dOpPrzoraq = NTSCDec(dtaTable.Rows(0).Item("tb_oprzoraq"))
                    oCleAvut.dOpCosorau = NTSCDec(dtaTable.Rows(0).Item("tb_ocosorau"))
                    oCleAvut.dOpPrzorau = NTSCDec(dtaTable.Rows(0).Item("tb_oprzorau"))
                    oCleAvut.dOpCosorav = NTSCDec(dtaTable.Rows(0).Item("tb_ocosorav"))
                    oCleAvut.dOpPrzorav = NTSCDec(dtaTable.Rows(0).Item("tb_oprzorav"))
                Else
                    oCleAvut.dOpCosora = 0
                    oCleAvut.dOpPrzora = 0
                    oCleAvut.dOpCosoran = 0
                    oCleAvut.dOpPrzoran = 0
                    oCleAvut.dOpCosoras = 0
                    oCleAvut.dOpPrzoras = 0
                    oCleAvut.dOpCosoraf = 0
                    oCleAvut.dOpPrzoraf = 0
                    oCleAvut.dOpCosorao = 0
                    oCleAvut.dOpPrzorao = 0
                    oCleAvut.dOpCosorag = 0
                    oCleAvut.dOpPrzorag = 0
                    oCleAvut.dOpCosorax = 0
                    oCleAvut.dOpPrzorax = 0
                    oCleAvut.dOpCosoray = 0
                    oCleAvut.dOpPrzoray = 0
                    oCleAvut.dOpCosorat = 0
                    oCleAvut.dOpPrzorat = 0
                    oCleAvut.dOpCosoraq = 0
                    oCleAvut.dOpPrzoraq = 0
                    oCleAvut.dOpCosorau = 0
                    oCleAvut.dOpPrzorau = 0
                    oCleAvut.dOpCosorav = 0
                    oCleAvut.dOpPrzorav = 0
                End If
            End If
            Me.edDestask.Text = NTSCStr(grvAvut.NTSGetCurrentDataRow("pa_destask"))
        Catch ex As Exception
            Dim strErrorMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Dim frmSeom As FRMPMSEOM = Nothing

        ' The dialog is created before the Try so that the Finally below always disposes it, even
        ' after an early Exit Try.
        frmSeom = CType(NTSNewFormModal("FRMPMSEOM"), FRMPMSEOM)
        Try

            ' tlbSalva_ItemClick later reads bSeomNuovo to choose between the insert and the
            ' update confirmation.
            oCleAvut.bSeomNuovo = True
            oCleAvut.nSeomCodcope = oCleAvut.nCodOperaio
            'se è la prima richiesta memorizzo
            If oCleAvut.nSeomEscomp = 0 Then oCleAvut.nSeomEscomp = oCleAvut.nEscomp

            ' InitEntity hands the dialog the same oCleAvut that Nuovo uses right after it.
            frmSeom.Init(oMenu, Nothing, DittaCorrente, Nothing)
            frmSeom.InitEntity(oCleAvut)
            frmSeom.ShowDialog()
            ' If the dialog is cancelled or Nuovo fails, the grid and the form state are left as
            ' they were.
            If frmSeom.bAnnullato Then Exit Try

            If Not oCleAvut.Nuovo(dsAvut) Then Exit Try
            dcAvut.DataSource = dsAvut.Tables("TTPRIANAX")
            ' AcceptChanges marks the freshly loaded rows as unchanged, so only later edits in the
            ' grid count as modifications.
            dsAvut.AcceptChanges()
            grAvut.DataSource = dcAvut
            grvAvut.Focus()
            ' A blank row is opened at once for entry, and then the form moves to its editing
            ' state.
            grvAvut.NTSNuovo("")
            SetStato1()
        Catch ex As Exception
            Dim strErrorMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not frmSeom Is Nothing Then frmSeom.Dispose()
            frmSeom = Nothing
        End Try
    End Sub

    Public Overridable Sub tlbApri_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApri.ItemClick
        Dim frmSeom As FRMPMSEOM = Nothing

        frmSeom = CType(NTSNewFormModal("FRMPMSEOM"), FRMPMSEOM)
        Try

            ' The same sequence as tlbNuovo_ItemClick, but bSeomNuovo is False, so tlbSalva later
            ' asks the update question and Apri is called instead of Nuovo.
            oCleAvut.bSeomNuovo = False

            oCleAvut.nSeomCodcope = oCleAvut.nCodOperaio
            'se è la prima richiesta memorizzo
            If oCleAvut.nSeomEscomp = 0 Then oCleAvut.nSeomEscomp = oCleAvut.nEscomp

            frmSeom.Init(oMenu, Nothing, DittaCorrente, Nothing)
            frmSeom.InitEntity(oCleAvut)
            frmSeom.ShowDialog()

            If frmSeom.bAnnullato Then Exit Try
            If Not oCleAvut.Apri(dsAvut) Then Exit Try
            dcAvut.DataSource = dsAvut.Tables("TTPRIANAX")
            dsAvut.AcceptChanges()
            grAvut.DataSource = dcAvut
            SetStato1()
            'Appena visualizzo la schermata mi posizioni sul primo elemento
            dcAvut.MoveFirst()
            grvAvut.Focus()
        Catch ex As Exception
            Dim strErrorMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not frmSeom Is Nothing Then frmSeom.Dispose()
            frmSeom = Nothing
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Dim strConferma As String = ""


        Try
            ' The current row is saved before the confirmation. If it fails, the save stops.
            If Not Salva() Then Exit Sub
            ' The wording depends on how the set was started: Nuovo sets bSeomNuovo True and Apri
            ' sets it False.
            If oCleAvut.bSeomNuovo Then
                strConferma = "Si conferma l'inserimento dei dati ?"
            Else
                strConferma = "Aggiornare interamente le modifiche ?"
            End If

            ' Answering No leaves the form in its editing state with nothing written.
            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129609785659550298, strConferma)) = Windows.Forms.DialogResult.No Then Exit Sub

            ' FileSalva receives dttDeleted, the rows collected by tlbRecordCancella_ItemClick,
            ' and SetStato0 then returns the form to its idle state.
            oCleAvut.FileSalva(dttDeleted)
            Call SetStato0()
        Catch ex As Exception
            Dim strErrorMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick

        Dim strConferma As String = ""
        Try
            strConferma = "Si conferma la cancellazione dei dati?"
            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129609840512524327, strConferma)) = Windows.Forms.DialogResult.No Then Exit Sub
            ' FileCancella works on the set held by oCleAvut, and the form then goes back to its
            ' idle state.
            oCleAvut.FileCancella()
            SetStato0()
        Catch ex As Exception
            Dim strErrorMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick

        Dim strMsg As String = ""

        Try
            strMsg = "Ripristinare interamente le modifiche?"

            If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129610042949502844, strMsg)) = Windows.Forms.DialogResult.No Then Exit Sub

            ' No save method is called here, so leaving the edits is entirely up to SetStato0.
            SetStato0()

        Catch ex As Exception
            Dim strErrorMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub tlbRecordNuovo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordNuovo.ItemClick
        Try
            grvAvut.NTSNuovo("")
        Catch ex As Exception
            Dim strErrorMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRecordSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordSalva.ItemClick
        Try
            ' The result of Salva is ignored here, and a row that fails stays as it is in the
            ' grid.
            Salva()
        Catch ex As Exception
            Dim strErrorMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRecordRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordRipristina.ItemClick
        Try
            ' The grid asks for confirmation first, and the restore only goes ahead when it
            ' returns True.
            If Not grvAvut.NTSRipristinaRigaCorrenteBefore(dcAvut, True) Then Exit Sub

            ' bAfterRipristina is raised before Ripristina is called, not after it returns.
            bAfterRipristina = True

            ' The row to restore is identified by its position within the container's current
            ' filter.
            oCleAvut.Ripristina(dcAvut.Position, dcAvut.Filter)
            grvAvut.NTSRipristinaRigaCorrenteAfter()
        Catch ex As Exception
            Dim strErrorMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbRecordCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordCancella.ItemClick
        Dim dtrDeleted As DataRow = Nothing

        Try

            ' dtrDeleted receives the removed row, and the method exits when the grid declines the
            ' delete.
            If Not grvAvut.NTSDeleteRigaCorrente(dcAvut, True, dtrDeleted) Then Exit Sub

            ' The delete is first committed through Salva(True). Only if that succeeds is the row
            ' copied into dttDeleted, which is cloned from the source table's schema on first use,
            ' for the later full save.
            If oCleAvut.Salva(True) Then
                If dttDeleted Is Nothing Then
                    dttDeleted = dtrDeleted.Table.Clone
                End If
                dttDeleted.ImportRow(dtrDeleted)
                dttDeleted.AcceptChanges()
            End If
        Catch ex As Exception
            Dim strErrorMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbInt_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbInt.ItemClick
        Try
            ' strPnint follows the toggle, 'S' when pressed and 'N' otherwise, matching the 'N'
            ' set in the Load handler.
            If tlbInt.Down Then
                oCleAvut.strPnint = "S"
            Else
                oCleAvut.strPnint = "N"
            End If
        Catch ex As Exception
            Dim strErrorMessage As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


End Class
