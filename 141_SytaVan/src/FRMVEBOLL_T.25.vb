Imports System.Data.OleDb
Imports System.ComponentModel
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports DevExpress.Utils.Win
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_00STR
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__COMP


Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL

#Region "Designer Items"


#Region "Testata"

#End Region

#Region "ToolBar"

#End Region

#Region "Griglia"

#End Region

#End Region

    Public Overridable Sub tlbRecordCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordCancella.ItemClick
        Dim dtrCorrente As DataRow = Nothing
        ' Holds the position read before the delete. Once the row leaves the BindingSource its
        ' Position points to another row, so RecordSalva needs this old index together with the
        ' deleted row to redo the totals.
        Dim nPosCorrente As Integer = 0

        Try

            ' Raised before any check so that it covers the whole delete. The Finally block always
            ' clears it, also on the early Exit Sub paths.
            bInDeleteRow = True

            ' verifico la posizione del documento
            If Not grvRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129055183334459246, "Posizionarsi prima nella griglia e selezionare la riga da cancellare"))
                Exit Sub
            End If

            Cursor = Cursors.WaitCursor

            ' controllo il pre-cancella 
            '---------------------------
            If Not oCleBoll.CorpoTestPreCancella(dcBollRighe.Position) Then Exit Sub

            ' Se il documento è vuoto non devo salvarlo ma cancellarlo fisicamente. 
            '----------------------------------------------------------------------- 
            nPosCorrente = dcBollRighe.Position

            ' cancello la riga corrente altrimenti 
            '-----------------------------------
            If Not grvRighe.NTSDeleteRigaCorrente(dcBollRighe, True, dtrCorrente) Then Exit Sub

            ' rieseguo tutti i calcoli sul documento
            '------------------------------------------
            oCleBoll.RecordSalva(nPosCorrente, True, dtrCorrente)

            ' se non esiste un corpo abilito gli elementi di testata 
            '-------------------------------------------------------
            If dsBoll.Tables("CORPO").Rows.Count = 0 Then

                ' se non è Scorporo
                '----------------------
                If Not ckEt_scorpo.Checked Then
                    ' se è modallita pi-mi ed è una fattura non abilito il campo valuta 
                    '------------------------------------------------------------------
                    If oCleBoll.bModPM And oCleBoll.dttET.Rows(0).Item("et_tipork").ToString() = "T" Then
                    Else
                        ' Reached unless PM mode is on and the type is "T"; that pair leaves
                        ' edEt_valuta as it is. The And evaluates dttET.Rows(0) in every case, so
                        ' a header row must exist.
                        GctlSetVisEnab(edEt_valuta, False)
                    End If
                End If

                '  se non sono impostati articoli nella valuta disabilito lo scorporo 
                '------------------------------------------------------------------
                If edEt_valuta.Text = "0" Then GctlSetVisEnab(ckEt_scorpo, False)

            End If

            ' sposto la position sulla prima riga disponibile 
            '-----------------------------------------------
            grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)
            ' Scrolls the grid back to its left edge so that the column focused below is in view.
            grvRighe.LeftCoord = 0

            ' mi riposiziono sulla prima colonna visibile 
            '--------------------------------------------
            If ec_matric.Visible Then
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If

        Catch ex As Exception
            Dim sErrorMsg As String
            sErrorMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            bInDeleteRow = False
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Restores the focused row. The grid's Before step must succeed first, and its After step runs
    ''' only when the entity restored the row too. Position is an index into the filtered view of
    ''' dcBollRighe, so the Filter travels with it.
    ''' </summary>
    Public Overridable Sub tlbRecordRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordRipristina.ItemClick

        Try
            ' verifico la posizione del documento
            If Not grvRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115937500, "Posizionarsi prima nella griglia e selezionare la riga da ripristinare"))
                Exit Sub
            End If

            ' In caso di errore ripristino il valore della riga precedente 
            '-------------------------------------------------------------
            If Not grvRighe.NTSRipristinaRigaCorrenteBefore(dcBollRighe, True) Then Exit Sub

            ' lancio l'evento di ripristino 
            '------------------------------
            If oCleBoll.RecordRipristina(dcBollRighe.Position, dcBollRighe.Filter) Then grvRighe.NTSRipristinaRigaCorrenteAfter()

            ' Gestione oggetti taglie e colori 
            '---------------------------------
            GestisciGrigliaTCO()

        Catch ex As Exception
            Dim sErrorMsg As String
            sErrorMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbNotaPrel_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNotaPrel.ItemClick
        Dim nPosCorrente As Integer = 0
        Dim oParam As New CLE__PATB
        Dim dttImporta As DataTable

        Try


            ' Controllo se il tipo di documento permette la selezione delle note di prelievo.
            ' 		   1-Ordini              2-D.d.t.    3-Fatture        4-PreForm.Spedizione    5-Cassa Lavoro
            '          6-Buoni Prelievo      7-Annullati 8-Proforma       9-Preventivo            A-Fuori Fatt
            '          B-Prenotazioni        C-Pagamenti E-Corrispettivi  F-Ric.Fiscale          S-Sospesi
            '          T-Documenti
            '------------------------------------------------------------------------------------------
            If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString() <> "B" And
               oCleBoll.dttET.Rows(0).Item("et_tipork").ToString() <> "A" And
               oCleBoll.dttET.Rows(0).Item("et_tipork").ToString() <> "Z" And
               oCleBoll.dttET.Rows(0).Item("et_tipork").ToString() <> "C" And
               oCleBoll.dttET.Rows(0).Item("et_tipork").ToString() <> "F" And
               oCleBoll.dttET.Rows(0).Item("et_tipork").ToString() <> "S" Then
                ' Only types B, A, Z, C, F and S may import picking notes. Any other et_tipork
                ' stops here, before anything is saved.
                oApp.MsgBoxErr(oApp.Tr(Me, 128699962913593750, "Questo tipo di documento non consente di selezionare Note di prelievo."))
                Exit Sub
            End If

            ' Prima di ricercare le note di prelievo effettua i controlli per salvare con successo il documento
            '-------------------------------------------------------------------------------------------------
            If NTSCInt(edEt_conto.Text) = 0 Then
            Else
                ' The header is checked only when an account is set; with account zero the save
                ' below runs without OkTestata. The save also comes before the private-customer
                ' and proforma checks, so when those refuse the import the document has already
                ' been saved.
                If Not oCleBoll.OkTestata() Then
                    tsBoll.Focus()
                    Exit Sub
                End If
            End If

            ' salvo il record corrente 
            '---------------------------
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub

            ' Non è possibile acquisire note per un cliente generico privato 
            '------------------------------------------------------------------
            If oCleBoll.lConclpriv = CLN__STD.NTSCInt(oCleBoll.dttET.Rows(0).Item("et_conto")) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128699963031250000, "Impossibile acquisire note per un cliente generico privato."))
                Exit Sub
            End If

            ' Non posso importare le note su documento proforma 
            '-----------------------------------------------------
            If ckEt_proforma.Checked Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128699963436093750, "Impossibile acquisire note di prelievo su un documento di tipo 'Proforma'."))
                Exit Sub
            End If

            ' Valorizzo dati per fare zoom su note di prelievo 
            ''--------------------------------------------------
            oParam.strDescr = oCleBoll.GetWhereHltm("W", NTSCInt(edEt_valuta.Text), NTSCInt(edEt_conto.Text), oCleBoll.dttET.Rows(0).Item("et_scorpo").ToString())
            ' The lookup filter is built from currency, account and et_scorpo, so only notes
            ' matching the current header are offered.
            oParam.nTipologia = 1
            oParam.strTipo = "W"

            ' lancio lo zoom interno per scelta auto 
            '------------------------------------------
            NTSZOOM.ZoomStrIn("ZOOMTESTMAG", DittaCorrente, oParam)

            ' nessuna auto selezionata 
            '-------------------------
            If oParam.oParam Is Nothing Then Exit Sub
            ' The zoom hands the chosen rows back in oParam.oParam. Nothing or an empty table
            ' means nothing was picked and the document is not touched.
            If DirectCast(oParam.oParam, DataTable).Rows.Count = 0 Then Exit Sub

            ' setto il cursore di attesa 
            '---------------------------
            Cursor = Cursors.WaitCursor

            ' imposto il bImporta e chiamo la routine di salvataggio 
            '-------------------------------------------------------
            dttImporta = DirectCast(oParam.oParam, DataTable)
            If Not oCleBoll.ImportaNote(dttImporta) Then Exit Sub

            ' mi posiziono nella griglia sulla prima colonna visibile
            '-------------------------------------------------------
            grvRighe.NTSNuovo("")

            ' Unlike the delete handler, ec_matric gets focus only when barcode decoding is also
            ' enabled.
            If ec_matric.Visible And Not oCleBoll.bDisabilitaDecodificaBarcode Then
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If

        Catch ex As Exception
            Dim sErrorMsg As String
            sErrorMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Fills a figurative invoice from selected receipts. The body must be empty, the account set
    ''' and the header valid, and the document is saved before the selection is shown.
    ''' </summary>
    Public Overridable Sub tlbAggCorrFF_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbAggCorrFF.ItemClick
        Dim oParam As New CLE__PATB


        Try

            '-------------------------------------------------------------------------------------------
            ' La routine è da utilizzare per un documento F.F. senza righe nel corpo. Se il corpo è già
            ' valorizzato significa che è una F.F. già aggiornata e non posso utilizzare l'importazione 
            ' massiva delle note di vendita
            '-------------------------------------------------------------------------------------------
            If dsBoll.Tables("CORPO").Rows.Count > 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130628666260755831, "Per utilizzare questa funzionalità non devono essere presenti righe nel corpo."))
                Exit Sub
            End If

            ' Prima di ricercare devo avere il cliente.
            '------------------------------------------
            If edEt_conto.TextInt = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130628667279030573, "Prima indicare il conto."))
                Exit Sub
            End If

            ' controllo se i campi di testata sono avvalorati 
            '------------------------------------------------
            If Not oCleBoll.OkTestata() Then
                tsBoll.Focus()
                Exit Sub
            End If

            ' salavo il record corrente prima di propore le note di vendita 
            '-----------------------------------------------------------------
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub

            ' predispongo Query per selezione note di vendita 
            '-----------------------------------------------------------------
            oParam.strDescr = oCleBoll.GetWhereHltmFatturaFigurativa()
            oParam.nTipologia = 1
            oParam.strTipo = "C"

            ' lancio lo zoom interno per scelta auto 
            '------------------------------------------
            NTSZOOM.ZoomStrIn("ZOOMTESTMAG", DittaCorrente, oParam)

            ' nessuna auto selezionata 
            '-------------------------
            If oParam.oParam Is Nothing Then Exit Sub
            If DirectCast(oParam.oParam, DataTable).Rows.Count = 0 Then Exit Sub

            ' setto il cursore di attesa 
            '---------------------------
            Cursor = Cursors.WaitCursor

            ' Creo la F.F. e ricarico la F.F. corrente .
            '---------------------------------------------------------
            If Not oCleBoll.ImportaCorrispettivoInFatFigurativa(DirectCast(oParam.oParam, DataTable)) Then Exit Sub

            ' Bisogna mettere la F.F. in readonly perchè non dobbiamo modificarla.
            '-----------------------------------------------------------------------------------------
            grvRighe.NTSAllowInsert = False
            ' After a successful import the grid, row insertion and row deletion stay disabled,
            ' and this handler never turns them back on. When the import fails they are left as
            ' they were.
            grvRighe.Enabled = False
            tlbRecordCancella.Enabled = False
            oCleBoll.bInEvasioneDaFattFigurativa = True

        Catch ex As Exception
            Dim sErrorMsg As String
            sErrorMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Public Overridable Sub tlbSelOrdini_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelOrdini.ItemClick
        Try

            ' After the selection, availability is reloaded for the focused article. When the
            ' focused row has no article, the row at RowCount - 2 is used instead, e.g. handle 3
            ' when RowCount is 5. With fewer than two rows nothing is read.
            SelezionaOrdini("T")
            ' Ricarico la disponiblita dell'articolo
            '----------------------------------------
            If NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)) <> "" Then
                LeggiDisponibilitaArticolo(grvRighe.GetFocusedRowCellValue(ec_codart).ToString, NTSCInt(grvRighe.GetFocusedRowCellValue(ec_magaz).ToString), NTSCInt(grvRighe.GetFocusedRowCellValue(ec_fase).ToString), NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca).ToString), "?")
            Else
                ' Se è una nuova riga prendo i dati della precedente.
                '-----------------------------------------------------
                If grvRighe.RowCount >= 2 Then LeggiDisponibilitaArticolo(NTSCStr(grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_codart)), NTSCInt(grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_magaz)), NTSCInt(grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_fase)), NTSCInt(grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_commeca)), "?")
            End If

            grvRighe.NTSNuovo("")

            If ec_matric.Visible And Not oCleBoll.bDisabilitaDecodificaBarcode Then
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If

        Catch ex As Exception
            Dim sErrorMsg As String
            sErrorMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbSelRigheOrdini_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelRigheOrdini.ItemClick
        Try

            ' Same follow-up as tlbSelOrdini_ItemClick, with "R" passed to SelezionaOrdini instead
            ' of "T".
            SelezionaOrdini("R")
            '_____________________________________________________________________
            ' Ricarico la disponiblita dell'articolo
            If NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)) <> "" Then
                LeggiDisponibilitaArticolo(grvRighe.GetFocusedRowCellValue(ec_codart).ToString, NTSCInt(grvRighe.GetFocusedRowCellValue(ec_magaz).ToString), NTSCInt(grvRighe.GetFocusedRowCellValue(ec_fase).ToString), NTSCInt(grvRighe.GetFocusedRowCellValue(ec_commeca).ToString), "?")
            Else
                ' Se è una nuova riga prendo i dati della precedente.
                If grvRighe.RowCount >= 2 Then LeggiDisponibilitaArticolo(NTSCStr(grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_codart)), NTSCInt(grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_magaz)), NTSCInt(grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_fase)), NTSCInt(grvRighe.GetRowCellValue(grvRighe.RowCount - 2, ec_commeca)), "?")
            End If
            '_____________________________________________________________________

            grvRighe.NTSNuovo("")

            If ec_matric.Visible And Not oCleBoll.bDisabilitaDecodificaBarcode Then
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If

        Catch ex As Exception
            Dim sErrorMsg As String
            sErrorMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the size/colour quantity dialog for the focused row, only in TCO mode and for an
    ''' article with a non-zero ar_codtagl. On return ec_quant is set to the sum of the 24 size
    ''' quantities.
    ''' </summary>
    Public Overridable Sub tlbDettaglioTCO_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDettaglioTCO.ItemClick
        Dim nCicCorrente As Integer = 0
        Dim dcReturn As Decimal = 0
        Dim drListino() As DataRow = Nothing
        Dim oDettQuant As FRMVEDQTA = Nothing

        Try
            ' --------------------------------------------------------------------
            ' In questa sub apro la form TCO da cui posso valorizzare la quantità
            ' --------------------------------------------------------------------

            ' Controllo se il parametro che gestive la modalita TCO è stato settato.
            '-------------------------------------------------------------------------
            If Not oCleBoll.bModTCO Then Exit Sub

            ' setto il flag e controllo se ho almeno una riga su cui leggere il prezzo 
            '-------------------------------------------------------------------------
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            ' An article code with no match leaves dttArti empty and the handler stops without
            ' opening anything.
            oCleBoll.GetMemDttArti(grvRighe.NTSGetCurrentDataRow.Item("ec_codart").ToString)
            If oCleBoll.dttArti.Rows.Count = 0 Then Exit Sub

            ' Controllo se l'articolo è gestito a TCO.
            '---------------------------------------------
            If NTSCInt(oCleBoll.dttArti.Rows(0).Item("ar_codtagl")) <> 0 Then

                ' Setto E.C.Quant perchè nella gestione TCO non passa il focusecolumn per questa colonna 
                '---------------------------------------------------------------------------------------
                If grvRighe.FocusedColumn.Name = "ec_quant" Then grvRighe.NTSMoveNextColunn()

                ' Crea la new form e la visualizzo specifico che è una form modale. 
                '------------------------------------------------------------------
                oDettQuant = NTSNewFormModal("FRMVEDQTA")
                oDettQuant.Init(oMenu, Nothing, DittaCorrente, Nothing)
                ' The dialog gets the same DataSet instance, so the quantities it writes into
                ' CORPOTC are what the sum below reads.
                oDettQuant.InitEntity(oCleBoll, grvRighe.NTSGetCurrentDataRow)
                oDettQuant.dsBoll = dsBoll
                oDettQuant.bVisDoc = False
                oDettQuant.ShowDialog()

                ' Totalizzo la quantita della riga selezionata.
                '--------------------------------------------------
                drListino = dsBoll.Tables("CORPOTC").Select("ec_riga = " & NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_riga")).ToString)
                nCicCorrente = 1
                While nCicCorrente <= 24
                    ' Builds the names ec_quant01 to ec_quant24 by zero-padding the counter. For
                    ' example, 2, 3 and 0 in the first three columns and zero in the rest give an
                    ' ec_quant of 5. If CORPOTC holds no row for this ec_riga, drListino(0)
                    ' throws, the Catch block takes over and ec_quant keeps its old value.
                    dcReturn += NTSCDec(drListino(0).Item("ec_quant" & nCicCorrente.ToString.PadLeft(2, "0"c)))
                    nCicCorrente += 1
                End While
                ' Carico la colonna della quantita della griglia. 
                '-----------------------------------------------
                grvRighe.NTSGetCurrentDataRow.Item("ec_quant") = dcReturn

                GestisciGrigliaTCO()

            Else
                oApp.MsgBoxErr(oApp.Tr(Me, 128716713542669829, "Articolo non gestito a Taglie e Colori"))
            End If

        Catch ex As Exception
            Dim sErrorMsg As String
            sErrorMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' A form shown with ShowDialog is not disposed on close, so it is released here, also
            ' when an error occurs.
            If Not oDettQuant Is Nothing Then oDettQuant.Dispose()
            oDettQuant = Nothing
        End Try

    End Sub

    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        ' Captured before Salva runs, so the later save-and-new decision reflects whether the
        ' document was new when printing started.
        Dim bNewDocument As Boolean = False

        Try

            ' A new document must be saved before it can be printed, so without save rights the
            ' print is refused. An existing document can still be printed.
            If Not tlbSalva.Enabled And oCleBoll.bNew Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776115307634000, "Impossibile stampare un nuovo documento non possedendo i privilegi di salvataggio."))
                Exit Sub
            End If

            ' Verifico se il documento su cui sto stampando è nuovo o in Modifica
            '------------------------------------------------------------------------
            bNewDocument = oCleBoll.bNew

            ' Se il documento da stampare è un documento nuovo lo salvo automaticamente
            ' se invece in modifica controllo che non sia stato modificato prima di stamparlo.
            '-------------------------------------------------------------------------------
            If tlbSalva.Enabled Then
                ' Solo in caso Ricevimento fiscale con importo figurativo salvo oppure continuo
                '------------------------------------------------------------------------------
                If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString() = "F" And oCleBoll.bNew And Not oCleBoll.IsRFsalvabile() Then
                Else
                    ' Skipped only for a new type "F" document that IsRFsalvabile rejects; that
                    ' document is then printed without being saved. A failed save stops the print.
                    If Not Salva(-1, False) Then Exit Sub
                End If
            End If

            ' richiamo la stampa su stampante 
            '----------------------------------------------------------------------
            Stampa(1)

            If Not CheckRiapriDocSuSalva() Then
                RipristinaInterfaccia()
            End If

            ' Production load creation takes precedence: when bCreaCarProd is set, save-and-new is
            ' skipped even with tlbSalvanuovo checked.
            If bCreaCarProd Then
                CreaCaricoProduzione()
            Else
                If bNewDocument And tlbSalvanuovo.Checked Then tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If

        Catch ex As Exception
            Dim sErrorMsg As String
            sErrorMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as tlbStampa_ItemClick, but prints to screen with Stampa(0) and then brings the
    ''' report windows to the front.
    ''' </summary>
    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Dim bNewDocument As Boolean = False

        Try

            If Not tlbSalva.Enabled And oCleBoll.bNew Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776115324170000, "Impossibile stampare un nuovo documento non possedendo i privilegi di salvataggio."))
                Exit Sub
            End If
            ' Verifico se il documento su cui sto stampando è nuovo o in Modifica
            '------------------------------------------------------------------------
            bNewDocument = oCleBoll.bNew
            ' Se il documento da stampare è un documento nuovo lo salvo automaticamente
            ' se invece in modifica controllo che non sia stato modificato prima di stamparlo.
            '-------------------------------------------------------------------------------
            If tlbSalva.Enabled Then
                ' Solo in caso Ricevimento fiscale con importo figurativo salvo oppure continuo
                '------------------------------------------------------------------------------
                If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString() = "F" And oCleBoll.bNew And Not oCleBoll.IsRFsalvabile() Then
                Else
                    If Not Salva(-1, False) Then Exit Sub
                End If
            End If
            ' richiamo la stampa del oitem it 0 cioè stampa su video 
            '---------------------------------------------------------
            Stampa(0)

            If Not CheckRiapriDocSuSalva() Then
                RipristinaInterfaccia()
                ' Ripeto il focus alle finestre di stampa
                For Each nHanlde As Integer In oMenu.lReportsForm
                    SetForegroundWindow(nHanlde)
                Next
            End If
            If bCreaCarProd Then
                CreaCaricoProduzione()
            Else
                If bNewDocument And tlbSalvanuovo.Checked Then tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If

        Catch ex As Exception
            Dim sErrorMsg As String
            sErrorMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
End Class
