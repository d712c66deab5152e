' Toolbar handlers for an order document form: deleting and restoring body rows, importing orders
' or offers picked from a zoom, editing size-and-colour quantities, printing in several ways, and
' exiting. All of them work through the shared entity oCleGsor, whose dttET table holds the header
' (row 0) and whose dttEC table holds the body rows. dcGsorRighe.Position is used directly as the
' row index into dttEC, and grvRighe is the grid showing those rows. The print handlers share one
' sequence: refuse a new document when saving is not allowed, save, print, restore the interface
' unless the document is to be reopened, then optionally start a new document.
Imports System.Data.OleDb
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP

Partial Public Class FRMORGSOR
    Inherits FRM__CHIL

#Region "Dichiarazione di oggetti e variabili NO visual"
    '**************************
    '* DICHIARAZIONE VARIABILI PRIVATE:
    '============================================================================================
    ' Variabili GENERALI: (valide per tutte le gestioni)
    ' ===========================================================================================

    ' ============================================================================================
    ' Variabili specifiche per questa gestione (da personalizzare):
    ' ============================================================================================

    '============================================================================================
    ' Dichiarazione di oggetti utilizzati nelle varie maschere della gestione
    ' (e loro variabili correlate):
    ' ===========================================================================================
    'SOLO SE LA GESTIONE Fà USO DI UN DATASET --> DichiaraDataSet 
    'SOLO SE LA GESTIONE Fà USO DI BindingSources clorrelati al DataSrt DichiaraBindingSource

    '******************************
#End Region


    ''' <summary>
    ''' Deletes the focused body row. It first checks that the grid has focus, then asks the entity
    ''' whether the row may go, removes it from the grid, and finally lets RecordSalva persist the
    ''' deletion. Any failing step ends the handler without the later ones.
    ''' </summary>
    Overridable Sub tlbRecordCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordCancella.ItemClick
        Dim cRowDel As DataRow = Nothing
        Dim nPosCurr As Integer = 0

        Try
            ' bInDeleteRow is raised for the whole handler and lowered in Finally, which also runs
            ' on every Exit Sub inside the Try. So the flag, and the wait cursor set below, are
            ' reset however the handler ends.
            bInDeleteRow = True

            If grvRighe.Focused = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048478756291475, "Posizionarsi prima nella griglia e selezionare la riga da cancellare"))
                Exit Sub
            End If
            Cursor = Cursors.WaitCursor

            ' CorpoTestPreCancella gets the current position and can veto the delete by returning
            ' False, before anything in the grid is touched.
            If oCleGsor.CorpoTestPreCancella(dcGsorRighe.Position) = False Then
                Exit Sub
            End If

            ' The position is captured before the row is removed, so RecordSalva receives the
            ' index the deleted row had, not whatever position the binding source moves to
            ' afterwards.
            nPosCurr = dcGsorRighe.Position

            ' cRowDel starts as Nothing and is handed to NTSDeleteRigaCorrente and then to
            ' RecordSalva together with the saved index and True.
            If Me.grvRighe.NTSDeleteRigaCorrente(Me.dcGsorRighe, True, cRowDel) = False Then
                Exit Sub
            End If
            oCleGsor.RecordSalva(nPosCurr, True, cRowDel)

            ' Once the last body row is gone, the header currency and tax-inclusive fields are
            ' re-evaluated. This is so the header can be set up again as for a document with no
            ' rows.
            If oCleGsor.dttEC.Rows.Count = 0 Then
                'ri-gestico la disponibilità delle colonne di testa:
                'riiniziliazzazioni richieste per l'eventuale cambio doc.
                '30/09/2005 modificato per includere gestione modificabilita edEt_valuta e ckEt_scorpo
                If ckEt_scorpo.Checked = False Then
                    ' When the tax-inclusive box is unchecked, edEt_valuta is disabled except when
                    ' bModPM is on and the document type is "H". In that case the empty branch
                    ' leaves the header fields as they were. The And does not short-circuit, so
                    ' dttET row 0 is read even when bModPM is False.
                    If oCleGsor.bModPM And oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" Then
                        'lasciare attivi i cmp di testa che sarebbero stati attivitivi dal salvataggio.
                    Else
                        GctlSetVisEnab(edEt_valuta, False)
                    End If
                End If
                ' A currency text of "0" disables the tax-inclusive box. This test runs whether or
                ' not the box is checked.
                If edEt_valuta.Text = "0" Then
                    GctlSetVisEnab(ckEt_scorpo, False)
                End If
            End If
            '27/09/2010 DEA#3164
            Me.grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)
            ' After the row-change logic has run, the grid is scrolled fully left. Focus goes to
            ' the serial-number column when it is visible, otherwise to the article code column.
            grvRighe.LeftCoord = 0
            If ec_matric.Visible Then
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If
        Catch ex As Exception
            ' Exceptions are passed to GestError with the application's error info and log file
            ' and are not rethrown, so the handler simply stops.
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            bInDeleteRow = False
            Cursor = Cursors.Default
        End Try

    End Sub


    ''' <summary>
    ''' Restores the focused body row. The second argument of NTSRipristinaRigaCorrenteBefore is
    ''' True when the toolbar raised the event and False when code calls the handler with e as
    ''' Nothing.
    ''' </summary>
    Overridable Sub tlbRecordRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordRipristina.ItemClick
        Try
            If grvRighe.Focused = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115937500, "Posizionarsi prima nella griglia e selezionare la riga da ripristinare"))
                Exit Sub
            End If

            If grvRighe.NTSRipristinaRigaCorrenteBefore(Me.dcGsorRighe, IIf(e Is Nothing, False, True)) = False Then
                Exit Sub
            End If
            ' RecordRipristina works on the current position and the binding source's filter. The
            ' grid's After step runs only when the entity reports success.
            If oCleGsor.RecordRipristina(dcGsorRighe.Position, dcGsorRighe.Filter) Then
                grvRighe.NTSRipristinaRigaCorrenteAfter()
            End If
            ' GestisciGrigliaTCO runs once the Before step has passed, whether or not the entity
            ' restore succeeded.
            GestisciGrigliaTCO()

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Imports lines from existing orders or commitments chosen in the ZOOMMOVORD zoom. It accepts
    ''' only header types "R", "O" and "#", and the header must pass OkTestata.
    ''' </summary>
    Overridable Sub tlbSelOFA_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelOFA.ItemClick

        'evento richiamabile singolarmente
        Dim nQta As Decimal = 0
        Dim nFase As Integer = 0
        Dim strCodart As String = ""

        Dim CurrForm As New CLE__PATB

        Try
            If Not oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "R" And Not oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "O" And Not oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "#" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128582456087343750, "Funzione utilizzabile solo con Impegni clienti, Impegno di commessa e Ordini fornitore"))
                Exit Sub
            End If

            If oCleGsor.OkTestata() = False Then
                tsGsor.Focus()
                Exit Sub
            End If

            If grvRighe.NTSGetCurrentDataRow() IsNot Nothing Then
                ' A row that is Added or Unchanged is left alone here. Any other state, such as
                ' Modified, is saved first, and a failed save aborts the import.
                If oCleGsor.dttEC.Rows(dcGsorRighe.Position).RowState = DataRowState.Added Then
                ElseIf oCleGsor.dttEC.Rows(dcGsorRighe.Position).RowState = DataRowState.Unchanged Then

                Else
                    If oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then Exit Sub
                End If
            End If

            ' A header account equal to lConclpriv is refused before the zoom opens.
            If oCleGsor.lConclpriv = NTSCInt(oCleGsor.dttET.Rows(0).Item("et_conto")) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128582475572812500, "Impossibile acquisire ordini/impegni per un cliente generico privato."))
                Exit Sub
            End If


            ' The current row's article, phase and quantity are read only when grRighe has focus.
            ' Otherwise they keep their defaults of "", 0 and 0. When the focused column is
            ' ec_codart, the grid first moves to the next column.
            If grRighe.Focused Then
                'sarà eventualmente l' articolo del documento da cui sto zoomando
                If grvRighe.NTSGetCurrentDataRow() IsNot Nothing Then
                    If grvRighe.FocusedColumn.Name = "ec_codart" Then
                        grvRighe.NTSMoveNextColunn()
                    End If
                    strCodart = NTSCStr(grvRighe.NTSGetCurrentDataRow!ec_codart)
                    nFase = NTSCInt(grvRighe.NTSGetCurrentDataRow!ec_fase)
                    nQta = NTSCDec(grvRighe.NTSGetCurrentDataRow!ec_quant)
                End If
            End If

            ' These fields are the zoom's input: the where clause from GetWhereHlmoOfa, the
            ' document type and account from header row 0, and the article, phase and quantity
            ' taken from the row. oParam is cleared so that a value found afterwards can only have
            ' come from the zoom.
            CurrForm.strDescr = oCleGsor.GetWhereHlmoOfa(False) 'passo la where della testata di db  dttEC
            CurrForm.strTipo = oCleGsor.dttET.Rows(0).Item("et_tipork").ToString ' se documento N, Q, X, K o H
            CurrForm.lContoCF = NTSCInt(oCleGsor.dttET.Rows(0).Item("et_conto"))
            CurrForm.strCodart = strCodart
            CurrForm.nFase = nFase
            CurrForm.dImporto = nQta
            CurrForm.bFlag1 = False
            CurrForm.nTipologia = 2
            CurrForm.oParam = Nothing
            ' nMastro is 3 when an article code was read and 1 otherwise. For example, with
            ' strCodart "" the value is 1.
            CurrForm.nMastro = NTSCInt(IIf(Not strCodart = "", 3, 1))

            NTSZOOM.ZoomStrIn("ZOOMMOVORD", Me.DittaCorrente, CurrForm)

            ' The zoom leaves oParam as Nothing when the user cancels. A DataTable with zero rows
            ' means the user confirmed without selecting anything. Both cases end without changes.
            If CurrForm.oParam Is Nothing Then
                ' Utente = Annulla
                Exit Sub
            End If

            If CType(CurrForm.oParam, DataTable).Rows.Count = 0 Then
                ' Utente = Nessuna selez/ con conferma
                Exit Sub
            End If

            Cursor = Cursors.WaitCursor

            ' A current row still in the Added state is restored through RecordRipristina before
            ' the import, so that unsaved row is not left alongside the imported ones.
            If Not grvRighe.NTSGetCurrentDataRow() Is Nothing Then
                If oCleGsor.dttEC.Rows(dcGsorRighe.Position).RowState = DataRowState.Added Then
                    oCleGsor.RecordRipristina(dcGsorRighe.Position, dcGsorRighe.Filter)
                End If
            End If

            ' ImportaOrdini receives the selected rows as a DataTable and an empty string. On
            ' False the handler stops, and the Finally block still resets the cursor.
            If oCleGsor.ImportaOrdini(CType(CurrForm.oParam, DataTable), "") = False Then Exit Sub

            'se aggiunti righe rispetto a oPadre.oBody
            If oCleGsor.bModPM And oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" Then
                'non serve aggiornare i totali del piede perchè importato solo prpa.
            End If

            ' NTSNuovo("") is called on the grid after a successful import.
            grvRighe.NTSNuovo("")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Imports offers picked in the ZOOMTESTOFF zoom. Either the CRM module or the customer-service
    ''' module must be enabled, and only header types "R" and "#" are accepted.
    ''' </summary>
    Overridable Sub tlbSelOfferta_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelOfferta.ItemClick
        Dim lCODLEA As Integer = 0
        Dim CurrForm As New CLE__PATB

        Try

            If Not (oCleGsor.bModuloCRM Or oCleGsor.bModuloAS) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776135669788000, "Impossibile utilizzare questa funzionalità:" + Chr(13) + Chr(10) + "nè il modulo C.R.M., nè il modulo Customer Service," + Chr(13) + Chr(10) + "sono abilitati per la ditta corrente," + Chr(13) + Chr(10) + "oppure non sono presenti nella chiave di attivazione" + Chr(13) + Chr(10) + "fra i moduli acquistati."))
                Exit Sub
            End If

            If Not oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "R" And Not oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "#" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128580996931875000, "Funzione utilizzabile solo con Impegni clienti e Impegno di commessa"))
                Exit Sub
            End If


            If oCleGsor.OkTestata() = False Then
                tsGsor.Focus()
                Exit Sub
            End If

            ' Unlike the order import, the current row is saved here whatever its state. The save
            ' happens before the private-customer check, so a row is saved even when that check
            ' then refuses the import.
            If oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) = False Then
                Exit Sub
            End If

            'test obbligo su cliente ad impedirne l'acq. delle offerte.
            If oCleGsor.lConclpriv = NTSCInt(oCleGsor.dttET.Rows(0).Item("et_conto")) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128580982002656250, "Impossibile acquisire offerte per un cliente generico privato."))
                Exit Sub
            End If

            ' The lead code is looked up from the header account and the destination code typed in
            ' edEt_coddest. NTSCInt converts that text, so an empty field is passed through the
            ' same conversion.
            lCODLEA = oCleGsor.CercaLeadDaConto(NTSCInt(oCleGsor.dttET.Rows(0).Item("et_conto")), NTSCInt(edEt_coddest.Text))

            ' The zoom filter is built from the lead code and the numeric currency, and the lead
            ' code also replaces the account in lContoCF. strIntegr carries the entity's
            ' strSoloConfermate setting into the zoom.
            CurrForm.strDescr = oCleGsor.GetWhereHlof(lCODLEA, NTSCInt(Me.edEt_valuta.Text))
            CurrForm.lContoCF = lCODLEA 'passo il codice LEAD tratto dal conto della testata di DB dttET
            CurrForm.strIntegr = oCleGsor.strSoloConfermate
            'modifica del 20/01/2011
            NTSZOOM.ZoomStrIn("ZOOMTESTOFF", DittaCorrente, CurrForm)

            ' As in the order import, Nothing means cancelled and an empty table means nothing was
            ' selected.
            If CurrForm.oParam Is Nothing Then
                ' Utente = Annulla
                Exit Sub
            End If

            If CType(CurrForm.oParam, DataTable).Rows.Count = 0 Then
                ' Utente = Nessuna selez/ con conferma
                Exit Sub
            End If
            Cursor = Cursors.WaitCursor
            ' ImportaOfferte gets the selected rows. If it returns False, the grid's NTSNuovo call
            ' is skipped.
            If oCleGsor.ImportaOfferte(CType(CurrForm.oParam, DataTable)) = False Then Exit Sub
            'se aggiunti righe rispetto a oPadre.oBody
            If oCleGsor.bModPM And oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" Then
                'non serve aggiornare i totali del piede perchè importato solo prpa.
            End If

            grvRighe.NTSNuovo("")
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Opens the size-and-colour quantity dialog for the current row and writes the total of its
    ''' quantities back into ec_quant. It does nothing unless bModTCO is on and a current row
    ''' exists.
    ''' </summary>
    Overridable Sub tlbDettaglioTCO_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDettaglioTCO.ItemClick
        Dim dblQta As Decimal = 0
        Dim i As Integer = 0
        Dim RowsC() As DataRow = Nothing
        Dim nPosQ As FRMORDQTA = Nothing
        Try
            If oCleGsor.bModTCO = False Then Exit Sub
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            ' GetMemDttArti loads the article of the current row into dttArti. An empty table ends
            ' the handler silently. A nonzero ar_codtagl is what enables the dialog; otherwise an
            ' error message is shown.
            oCleGsor.GetMemDttArti(grvRighe.NTSGetCurrentDataRow("ec_codart").ToString)
            If oCleGsor.dttArti.Rows.Count = 0 Then Exit Sub
            If NTSCInt(oCleGsor.dttArti.Rows(0).Item("ar_codtagl")) <> 0 Then
                ' When focus is on ec_quant, the grid moves to the next column before the dialog
                ' opens. The code then writes ec_quant itself after the dialog closes.
                If grvRighe.FocusedColumn.Name = "ec_quant" Then
                    grvRighe.NTSMoveNextColunn()
                End If

                ' The dialog works on the same entity, the current row and the same dsGsor
                ' dataset. That is how its edits reach the CORPOTC table read below.
                nPosQ = NTSNewFormModal("FRMORDQTA")
                nPosQ.Init(oMenu, Nothing, Me.DittaCorrente, Nothing)
                nPosQ.InitEntity(oCleGsor, grvRighe.NTSGetCurrentDataRow)
                nPosQ.dsGsor = dsGsor
                nPosQ.bVisDoc = False
                nPosQ.ShowDialog()

                ' The first CORPOTC row with the same ec_riga is taken. Its 24 quantity columns
                ' are summed; PadLeft builds their names, so i = 7 gives "ec_quant07" and i = 24
                ' gives "ec_quant24".
                RowsC = dsGsor.Tables("CORPOTC").Select("ec_riga = " & NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_riga")).ToString)
                For i = 1 To 24
                    dblQta += NTSCDec(RowsC(0).Item("ec_quant" & i.ToString.PadLeft(2, "0"c)))
                Next
                grvRighe.NTSGetCurrentDataRow.Item("ec_quant") = dblQta
                GestisciGrigliaTCO()
            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 128716713542669829, "Articolo non gestito a Taglie e Colori"))
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The modal form is disposed in Finally, so it is released even when the summing step
            ' throws.
            If nPosQ IsNot Nothing Then nPosQ.Dispose()
            nPosQ = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Saves and prints with mode 1. A new document cannot be printed when the save button is
    ''' disabled, because it was never stored.
    ''' </summary>
    Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Dim bRetrieveData As Boolean = False

        Try
            If (Not tlbSalva.Enabled) And oCleGsor.bNew Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776135727040000, "Impossibile stampare un nuovo ordine non possedendo i privilegi di salvataggio."))
                Exit Sub
            End If

            ' bNew is captured before Salva, so the test at the end reflects whether the document
            ' was new when printing began.
            bRetrieveData = oCleGsor.bNew

            If tlbSalva.Enabled Then
                If Me.Salva(1, False) = False Then Exit Sub
            End If

            Stampa(1)
            ' The interface is restored only when CheckRiapriDocSuSalva returns False.
            If Not CheckRiapriDocSuSalva() Then
                RipristinaInterfaccia()
            End If

            ' When the document was new and the "save and new" toggle is checked, a new document
            ' is started by calling the New handler with e as Nothing.
            If bRetrieveData And CType(tlbSalvanuovo, DevExpress.XtraBars.BarCheckItem).Checked Then
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The same flow as tlbStampa but with mode 0 for both Salva and Stampa.
    ''' </summary>
    Overridable Sub tlbStampaVideo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Dim bRetrieveData As Boolean = False

        Try
            If (Not tlbSalva.Enabled) And oCleGsor.bNew Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776135739052000, "Impossibile stampare un nuovo ordine non possedendo i privilegi di salvataggio."))
                Exit Sub
            End If

            bRetrieveData = oCleGsor.bNew

            If tlbSalva.Enabled Then
                If Me.Salva(0, False) = False Then Exit Sub
            End If

            Me.Stampa(0)

            If Not CheckRiapriDocSuSalva() Then
                RipristinaInterfaccia()

                ' Each entry of oMenu.lReportsForm is cast to an IntPtr window handle and brought
                ' to the foreground, so the report windows appear over this form.
                For Each nForm As Integer In oMenu.lReportsForm
                    SetForegroundWindow(CType(nForm, IntPtr))
                Next
            End If

            If bRetrieveData And CType(tlbSalvanuovo, DevExpress.XtraBars.BarCheckItem).Checked Then
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Saves, builds a query with GetQueryStampaWord and hands it to the FRM__STW3 child through a
    ''' CLE__CLDP parameter object. An empty query stops the handler after the save has already
    ''' happened.
    ''' </summary>
    Overridable Sub tlbStampaWord_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaWord.ItemClick
        Dim CurrForm As SytaVan.CLE__CLDP = Nothing
        Dim strQuery As String = ""

        Dim bRetrieveData As Boolean = False

        Try
            If (Not tlbSalva.Enabled) And oCleGsor.bNew Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776135749972000, "Impossibile stampare un nuovo ordine non possedendo i privilegi di salvataggio."))
                Exit Sub
            End If

            bRetrieveData = oCleGsor.bNew

            If tlbSalva.Enabled Then
                If Not Salva(-1, False) Then Exit Sub
            End If

            'costruzione query:
            strQuery = oCleGsor.GetQueryStampaWord()

            If strQuery = "" Then
                Exit Sub
            End If

            CurrForm = New CLE__CLDP()
            CurrForm.Ditta = Me.DittaCorrente
            CurrForm.strPar1 = "BNORGSOR"
            'passo la query
            CurrForm.strPar2 = strQuery

            'Passo il tipo documento
            CurrForm.strPar3 = cbTipoDoc.SelectedValue

            ' bPar5 is set False before RunChild and read afterwards. Only when the child sets it
            ' to True is the document marked printed, both in the entity and in ckEt_flstam.
            CurrForm.bPar5 = False

            CurrForm.bPar1 = False 'se true in questo caso significa stampa VideoScrittura

            oMenu.RunChild("SytaVan", "FRM__STW3", "", DittaCorrente, "", "BN__STWO", CurrForm, "", True, True)

            If CurrForm.bPar5 Then
                oCleGsor.AggiornaFlagStampato()
                ckEt_flstam.Checked = True
            End If

            If Not CheckRiapriDocSuSalva() Then RipristinaInterfaccia()

            If bRetrieveData And CType(tlbSalvanuovo, DevExpress.XtraBars.BarCheckItem).Checked Then
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Saves, then runs the FRMPDGENP child with a CLE__CLDP parameter object carrying the report
    ''' queries, this form and an empty four-column table. The child's flags bPar5 (mark printed)
    ''' and bPar4 (also run Stampa(1)) are read after it returns.
    ''' </summary>
    Overridable Sub tlbStampaPdf_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaPdf.ItemClick
        Dim CurrForm As SytaVan.CLE__CLDP = Nothing
        Dim strQueryF As String = ""
        Dim strQueryP As String = ""
        Dim strQueryCriter As String = ""
        Dim strQueryDett As String = ""
        Dim dttRows As New DataTable

        Dim bRetrieveData As Boolean = False

        Try
            If (Not tlbSalva.Enabled) And oCleGsor.bNew Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222116250000, "Impossibile stampare un nuovo ordine non possedendo i privilegi di salvataggio."))
                Exit Sub
            End If

            bRetrieveData = oCleGsor.bNew

            If tlbSalva.Enabled Then
                If Not Salva(-1, False) Then Exit Sub
            End If

            'costruzione query:
            strQueryF = oCleGsor.GetQueryStampaPdf()
            ' strQueryDett is a copy of strQueryF, so the emptiness test below effectively checks
            ' strQueryF alone.
            strQueryDett = strQueryF

            If strQueryF = "" Or strQueryDett = "" Then
                Exit Sub
            End If

            ' The name, num, str and data columns get null defaults, and AcceptChanges leaves the
            ' table empty with no pending changes before it is passed as ctlPar2.
            dttRows.Columns.Add("name", GetType(System.String))
            dttRows.Columns.Add("num", GetType(System.Decimal))
            dttRows.Columns.Add("str", GetType(System.String))
            dttRows.Columns.Add("data", GetType(System.DateTime))
            dttRows.Columns("name").DefaultValue = Nothing
            dttRows.Columns("num").DefaultValue = Nothing
            dttRows.Columns("str").DefaultValue = Nothing
            dttRows.Columns("data").DefaultValue = Nothing
            dttRows.AcceptChanges()

            ' The selection formula uses {TABLE.field} references and the placeholders |anno|,
            ' |numero|, |serie| and |tipork|. It keeps MOVORD rows of the current company whose
            ' mo_stasino is not 'N' and whose td_magaz2 differs from ko_magaz. The same text is
            ' also sent as the criteria string.
            strQueryP = "{MOVORD.codditt} = '" & Me.DittaCorrente & "' AND {MOVORD.mo_stasino} <> 'N' AND {TESTORD.td_magaz2} <> {KEYORD.ko_magaz} AND {MOVORD.mo_anno} = |anno| AND {MOVORD.mo_numord} = |numero| AND {MOVORD.mo_serie} = |serie| AND {MOVORD.mo_tipork} = |tipork|"
            strQueryCriter = strQueryP

            CurrForm = New CLE__CLDP()
            CurrForm.Ditta = Me.DittaCorrente
            CurrForm.strPar1 = "BSORGSOR"
            CurrForm.strPar2 = strQueryP
            CurrForm.strPar3 = strQueryCriter
            CurrForm.strPar4 = strQueryF
            CurrForm.strPar5 = strQueryDett
            CurrForm.strParam = "Stampa ordini"

            CurrForm.ctlPar1 = Me
            CurrForm.ctlPar2 = dttRows

            CurrForm.bPar5 = False
            CurrForm.bPar4 = False

            oMenu.RunChild("SytaVan", "FRMPDGENP", "", DittaCorrente, "", "BNPDGENP", CurrForm, "", True, True)

            If CurrForm.bPar5 Then
                oCleGsor.AggiornaFlagStampato()
                ckEt_flstam.Checked = True
            End If

            If CurrForm.bPar4 Then
                Stampa(1)
            End If

            If Not CheckRiapriDocSuSalva() Then RipristinaInterfaccia()

            If bRetrieveData And CType(tlbSalvanuovo, DevExpress.XtraBars.BarCheckItem).Checked Then
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Sends an F1 keystroke, which triggers the help handling for whichever control has focus.
    ''' </summary>
    Overridable Sub tlbGuida_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        System.Windows.Forms.SendKeys.Send("{F1}")
    End Sub

    'tlbEsci
    Overridable Sub tlbEsci_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        ' When saving is allowed, Salva(-1, True) runs and the interface is then restored.
        ' Otherwise RipristinaDocumento must succeed. A False result from either keeps the form
        ' open.
        Try
            If tlbSalva.Enabled Then
                If Me.Salva(-1, True) = False Then Exit Sub
                Me.RipristinaInterfaccia()
            Else
                If Me.RipristinaDocumento = False Then Exit Sub
            End If

            'setto stato chiusura --> chiusura correct
            Call SetStato(0, False)
            ' SetStato(0, False) runs before Close, so the closing logic sees the normal-exit
            ' state.
            Me.Close()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#Region "Gestione Eventi Comuni alle Maschere"

#End Region

End Class
