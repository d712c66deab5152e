Imports System.Data.SqlTypes
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars

Imports SytaVan.CLN__STD


Partial Public Class FRMORGSOR_T
    Inherits FRM__CHIL

    ' Property per gestire il dependency con la tabella corpo


    Public Overridable Sub tlbRecordCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordCancella.ItemClick
        Dim dtrCurrent As DataRow = Nothing
        Dim riga As Integer = 0

        Try
            ' The flag is set before any early exit. Finally clears it on every path, including
            ' the exits after the focus and pre-delete checks.
            bInDeleteRow = True

            If Not grvRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129048478756291475, "Posizionarsi prima nella griglia e selezionare la riga da cancellare"))
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            If Not oCleGsor.CorpoTestPreCancella(dcGsorRighe.Position) Then
                Exit Sub
            End If

            ' The position is read before the delete because removing the row moves the binding
            ' position. RecordSalva needs the index the deleted row had.
            riga = dcGsorRighe.Position

            If Not grvRighe.NTSDeleteRigaCorrente(dcGsorRighe, True, dtrCurrent) Then
                Exit Sub
            End If

            ' Esegue tutte le azioni finali di post cancellazione
            oCleGsor.RecordSalva(riga, True, dtrCurrent)

            ' MasterDetail intercetto la cancelazione e gestisco lo scorporo sdoganamento
            If oCleGsor.dttEC.Rows.Count = 0 Then
                If Not ckEt_scorpo.Checked Then
                    ' And evaluates both sides, so dttET must have a header row even when bModPM
                    ' is False.
                    If oCleGsor.bModPM And oCleGsor.dttET.Rows(0).Item("et_tipork").ToString() = "H" Then
                        ' Non disabito niente ma devo verificare perchè non si può fare uno scorporo legato a prima nota
                    Else
                        GctlSetVisEnab(edEt_valuta, False)
                    End If
                End If
                ' This runs only when the last line was removed. A currency of "0" leaves nothing
                ' to separate out, so the checkbox is disabled too.
                If edEt_valuta.Text = "0" Then GctlSetVisEnab(ckEt_scorpo, False)
            End If

            ' The focused-row handler is called by hand so the controls follow the row that is
            ' current after the delete.
            grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)

            ' The grid scrolls back to the first column before the starting column is focused.
            grvRighe.LeftCoord = 0

            If ec_matric.Visible Then
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If

        Catch Err As Exception
            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            bInDeleteRow = False
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Public Overridable Sub tlbRecordRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordRipristina.ItemClick
        Try

            If Not grvRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222115937500, "Posizionarsi prima nella griglia e selezionare la riga da ripristinare"))
                Exit Sub
            End If

            ' True is passed only when the handler runs from a real toolbar click. Calls from code
            ' that pass Nothing for e get False.
            If Not grvRighe.NTSRipristinaRigaCorrenteBefore(dcGsorRighe, IIf(e Is Nothing, False, True)) Then Exit Sub

            ' The grid finishes its restore only when the entity has restored the row.
            If oCleGsor.RecordRipristina(dcGsorRighe.Position, dcGsorRighe.Filter) Then grvRighe.NTSRipristinaRigaCorrenteAfter()

            ' Disabilitmao bottone Dettaglio Taglie Colori
            GestisciGrigliaTCO()

        Catch Err As Exception
            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbSelOFA_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelOFA.ItemClick
        Dim peparm As New CLE__PATB
        Dim dDaImp As Decimal = 0
        Dim codart As String = ""
        Dim fase As Integer = 0

        Try
            ' Only types R, O and # are accepted, read from the single header row.
            If Not oCleGsor.dttET.Rows(0).Item("et_tipork").ToString() = "R" And _
                    Not oCleGsor.dttET.Rows(0).Item("et_tipork").ToString() = "O" And _
                    Not oCleGsor.dttET.Rows(0).Item("et_tipork").ToString() = "#" Then

                oApp.MsgBoxErr(oApp.Tr(Me, 128582456087343750, "Funzione utilizzabile solo con Impegni clienti, Impegno di commessa e Ordini fornitore"))
                Exit Sub
            End If

            If Not oCleGsor.OkTestata() Then
                tsGsor.Focus()
                Exit Sub
            End If

            If Not grvRighe.NTSGetCurrentDataRow() Is Nothing Then

                ' Only a modified row is saved here. A row that is Added or Unchanged is left
                ' alone, and a failed save stops the import.
                If oCleGsor.dttEC.Rows(dcGsorRighe.Position).RowState = DataRowState.Added Then
                    ' Non devo salvare se il record è nuovo
                ElseIf oCleGsor.dttEC.Rows(dcGsorRighe.Position).RowState = DataRowState.Unchanged Then
                    ' Non devo salvare se il record è un record nella afterposition
                Else
                    ' Prima di uscire salvo il record
                    If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then
                        Exit Sub
                    End If
                End If

            End If

            ' The generic private customer account cannot take imported orders.
            If oCleGsor.lConclpriv = NTSCInt(oCleGsor.dttET.Rows(0).Item("et_conto")) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128582475572812500, "Impossibile acquisire ordini/impegni per un cliente generico privato."))
                Exit Sub
            End If

            If grRighe.Focused Then
                If Not grvRighe.NTSGetCurrentDataRow() Is Nothing Then
                    If grvRighe.FocusedColumn.Name = "ec_codart" Then
                        grvRighe.NTSMoveNextColunn()
                    End If

                    codart = NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_codart"))
                    fase = NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_fase"))
                    dDaImp = NTSCDec(grvRighe.NTSGetCurrentDataRow().Item("ec_quant"))

                End If
            End If

            ' Sarebbe più corretto che il params 1 contenga una struttura in formato stringa, ricevuta 
            ' dallo zoom stesso, asseganta dall'entity e rituornata allo zoom.
            peparm.strDescr = oCleGsor.GetWhereHlmoOfa(False)
            peparm.strTipo = oCleGsor.dttET.Rows(0).Item("et_tipork").ToString()
            peparm.lContoCF = NTSCInt(oCleGsor.dttET.Rows(0).Item("et_conto"))
            peparm.strCodart = codart
            peparm.nFase = fase
            peparm.dImporto = dDaImp
            peparm.bFlag1 = False       ' Utilizzato per determinare se uno zoom effettua selezione singola o multipla (False multipla, True=singola)
            peparm.nTipologia = 2       ' 0 = Zoom Ordini "HLMO"
            ' 1 = Zoom "Ordini di fornitura"
            ' 2 = Zoom Ordini/Impegni
            peparm.oParam = Nothing     ' Valore di ritorno dello zoom
            ' With no article code, nMastro is 1. With a code from the focused row, it is 3.
            peparm.nMastro = NTSCInt(IIf(codart <> "", 3, 1)) ' Serve per poter leggere o no i dati del mastro o dell'analitica

            NTSZOOM.ZoomStrIn("ZOOMMOVORD", DittaCorrente, peparm)

            ' A cancelled zoom or an empty selection ends here, before the wait cursor is set.
            If peparm.oParam Is Nothing Then Exit Sub
            If CType(peparm.oParam, DataTable).Rows.Count = 0 Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' Se l'ultimo record è nuovo lo devo rimuovere prima di acquisire le nuove righe
            If Not (grvRighe.NTSGetCurrentDataRow() Is Nothing) Then
                If oCleGsor.dttEC.Rows(dcGsorRighe.Position).RowState = DataRowState.Added Then
                    oCleGsor.RecordRipristina(dcGsorRighe.Position, CType(dcGsorRighe, BindingSource).Filter)
                End If
            End If

            ' If the import fails, no new row is appended.
            If Not oCleGsor.ImportaOrdini(CType(peparm.oParam, DataTable), "") Then Exit Sub

            ' MasterDetail intercetto la modifica e gestisco lo scorporo sdoganamento
            If oCleGsor.bModPM And oCleGsor.dttET.Rows(0).Item("et_tipork").ToString() = "H" Then
                ' Non disabito niente ma devo verificare perchè non si può fare uno scorporo legato a prima nota
            End If

            ' Mi metto in inserimento appendendo una nuova riga
            grvRighe.NTSNuovo("")

        Catch Err As Exception
            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbSelOfferta_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelOfferta.ItemClick
        Dim peparm As New CLE__PATB
        Dim lnContoCli As Integer = 0

        Try
            ' At least one of the two modules must be enabled.
            If oCleGsor.bModuloCRM = False And oCleGsor.bModuloAS = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776135669788000, "Impossibile utilizzare questa funzionalità:" + vbCrLf + _
                        "nè il modulo C.R.M., nè il modulo Customer Service," + vbCrLf + _
                        "sono abilitati per la ditta corrente," + vbCrLf + _
                        "oppure non sono presenti nella chiave di attivazione" + vbCrLf + _
                        "fra i moduli acquistati."))
                Exit Sub
            End If

            If Not oCleGsor.dttET.Rows(0).Item("et_tipork").ToString() = "R" And _
                Not oCleGsor.dttET.Rows(0).Item("et_tipork").ToString() = "#" Then

                oApp.MsgBoxErr(oApp.Tr(Me, 128580996931875000, "Funzione utilizzabile solo con Impegni clienti e Impegno di commessa"))
                Exit Sub
            End If

            If Not oCleGsor.OkTestata() Then
                tsGsor.Focus()
                Exit Sub
            End If

            ' Prima di uscire salvo il record
            If Not oCleGsor.RecordSalva(dcGsorRighe.Position, False, Nothing) Then
                Exit Sub
            End If

            If oCleGsor.lConclpriv = NTSCInt(oCleGsor.dttET.Rows(0).Item("et_conto")) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128580982002656250, "Impossibile acquisire offerte per un cliente generico privato."))
                Exit Sub
            End If

            ' Offers are looked up by the lead found from the account and the destination, not by
            ' the account itself.
            lnContoCli = oCleGsor.CercaLeadDaConto(NTSCInt(oCleGsor.dttET.Rows(0).Item("et_conto")), NTSCInt(edEt_coddest.Text))

            ' Sarebbe più corretto che il params 1 contenga una struttura in formato stringa, ricevuta 
            ' dallo zoom stesso, asseganta dall'entity e rituornata allo zoom.
            peparm.strDescr = oCleGsor.GetWhereHlof(lnContoCli, NTSCInt(edEt_valuta.Text))
            peparm.lContoCF = lnContoCli
            peparm.strIntegr = oCleGsor.strSoloConfermate

            NTSZOOM.ZoomStrIn("ZOOMTESTOFF", DittaCorrente, peparm)

            If peparm.oParam Is Nothing Then Exit Sub
            If CType(peparm.oParam, DataTable).Rows.Count = 0 Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            If Not oCleGsor.ImportaOfferte(CType(peparm.oParam, DataTable)) Then Exit Sub
            ' MasterDetail intercetto la modifica e gestisco lo scorporo sdoganamento
            If oCleGsor.bModPM And oCleGsor.dttET.Rows(0).Item("et_tipork").ToString() = "H" Then
                ' Non disabito niente ma devo verificare perchè non si può fare uno scorporo legato a prima nota
            End If

            ' Mi metto in inserimento appendendo una nuova riga
            grvRighe.NTSNuovo("")

        Catch Err As Exception
            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Public Overridable Sub tlbDettaglioTCO_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDettaglioTCO.ItemClick
        Dim i As Integer = 0
        Dim nQuant As Decimal = 0
        Dim dr As DataRow() = Nothing
        Dim myForm As FRMORDQTA = Nothing

        Try
            ' Without the size/colour module, nothing happens and no message is shown.
            If oCleGsor.bModTCO = False Then
                Exit Sub
            End If

            If grvRighe.NTSGetCurrentDataRow() Is Nothing Then
                Exit Sub
            End If

            oCleGsor.GetMemDttArti(grvRighe.NTSGetCurrentDataRow().Item("ec_codart").ToString())

            If oCleGsor.dttArti.Rows.Count = 0 Then
                Exit Sub
            End If

            ' A size table code of 0 marks an article without sizes and colours.
            If NTSCInt(oCleGsor.dttArti.Rows(0).Item("ar_codtagl")) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128716713542669829, "Articolo non gestito a Taglie e Colori"))
                Exit Sub
            End If

            ' Focus leaves ec_quant before the dialog, because that cell is rewritten from the
            ' dialog's result.
            If grvRighe.FocusedColumn.Name = "ec_quant" Then
                grvRighe.NTSMoveNextColunn()
            End If

            myForm = CType(NTSNewFormModal("FRMORDQTA"), FRMORDQTA)
            myForm.Init(oMenu, Nothing, DittaCorrente, Nothing)

            myForm.InitEntity(oCleGsor, grvRighe.NTSGetCurrentDataRow())

            ' Passo il dataset contenente anche i corpi tagliecolori
            myForm.dsGsor = dsGsor

            myForm.bVisDoc = False

            myForm.ShowDialog()


            ' Ricerco la riga da elaborare
            dr = dsGsor.Tables("CORPOTC").Select("ec_riga = " & NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_riga")).ToString())

            ' Sommo le 24 quantità taglie e forzo la qta sulla griglia.
            For i = 1 To 24
                ' The size columns are ec_quant01 to ec_quant24. For example, i = 7 reads
                ' "ec_quant07".
                nQuant += NTSCDec(dr(0)("ec_quant" & i.ToString().PadLeft(2, "0"c)))
            Next i

            ' The grid quantity is replaced by the total of the size quantities. For example, 2 +
            ' 3 + 5 in three sizes gives 10, whatever was typed before.
            grvRighe.NTSGetCurrentDataRow().Item("ec_quant") = nQuant

            ' Disabilito/Abilito bottone Dettaglio Taglie Colori
            GestisciGrigliaTCO()

        Catch Err As Exception
            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The dialog is disposed on every path, including errors.
            If Not myForm Is Nothing Then myForm.Dispose()
            myForm = Nothing
        End Try
    End Sub

    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Dim bNew As Boolean = False

        Try
            ' A new order must be saved before it can print. Without save rights that cannot
            ' happen, so printing is refused.
            If Not tlbSalva.Enabled And oCleGsor.bNew Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776135727040000, "Impossibile stampare un nuovo ordine non possedendo i privilegi di salvataggio."))
                Exit Sub
            End If

            ' bNew is read before Salva, so the state before saving decides whether a new order
            ' starts after printing.
            bNew = oCleGsor.bNew

            If tlbSalva.Enabled Then
                ' The same code goes to Salva and to Stampa.
                If Not Salva(1, False) Then Exit Sub
            End If

            Stampa(1)

            ' The interface is reset only when the saved document is not reopened.
            If Not CheckRiapriDocSuSalva() Then
                RipristinaInterfaccia()
            End If

            ' When "save and new" is checked, printing a new order is followed by a blank one.
            If bNew And tlbSalvanuovo.Checked Then
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If

        Catch Err As Exception
            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Dim bNew As Boolean = False
        Dim nForm As Integer

        Try
            If Not tlbSalva.Enabled And oCleGsor.bNew Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776135739052000, "Impossibile stampare un nuovo ordine non possedendo i privilegi di salvataggio."))
                Exit Sub
            End If

            bNew = oCleGsor.bNew

            If tlbSalva.Enabled Then
                If Not Salva(0, False) Then Exit Sub
            End If

            Stampa(0)

            If Not CheckRiapriDocSuSalva() Then
                RipristinaInterfaccia()
                ' Each lReportsForm entry is passed as a window handle, so the report previews
                ' come back in front after the reset.
                For Each nForm In oMenu.lReportsForm
                    SetForegroundWindow(nForm)
                Next
            End If

            If bNew And tlbSalvanuovo.Checked Then
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If

        Catch Err As Exception
            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbStampaWord_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaWord.ItemClick
        Dim myRet As CLE__CLDP = Nothing
        Dim strParPass As String = ""
        Dim bNew As Boolean

        bNew = False

        Try
            If Not tlbSalva.Enabled And oCleGsor.bNew Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776135749972000, "Impossibile stampare un nuovo ordine non possedendo i privilegi di salvataggio."))
                Exit Sub
            End If

            bNew = oCleGsor.bNew

            If tlbSalva.Enabled Then
                If Not Salva(-1, False) Then Exit Sub
            End If

            strParPass = oCleGsor.GetQueryStampaWord()
            ' The order may already be saved at this point. An empty query only skips the Word
            ' output.
            If strParPass = "" Then Exit Sub

            myRet = New CLE__CLDP

            myRet.Ditta = DittaCorrente
            ' Mi serve per determinare il ritorno dalla maschera documento
            myRet.strPar1 = "BNORGSOR"

            myRet.strPar2 = strParPass
            myRet.strPar3 = cbTipoDoc.SelectedValue
            myRet.bPar5 = False   'restituisce se è stata effettuata la stampa
            myRet.bPar1 = False

            oMenu.RunChild("SytaVan", "FRM__STW3", "", DittaCorrente, "", "BN__STWO", myRet, "", True, True)

            ' The printed flag is updated only when the Word window reports that it printed.
            If myRet.bPar5 Then oCleGsor.AggiornaFlagStampato()

            If bNew And tlbSalvanuovo.Checked Then
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If

        Catch Err As Exception
            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbStampaPdf_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaPdf.ItemClick
        Dim myRet As CLE__CLDP = Nothing
        Dim strWhereBase As String = ""
        Dim strWhere As String = ""
        Dim strLayout As String = ""
        Dim strLayoutBase As String = ""
        Dim bNew As Boolean

        Dim dt As New DataTable

        bNew = False

        Try
            If Not tlbSalva.Enabled And oCleGsor.bNew Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222116250000, "Impossibile stampare un nuovo ordine non possedendo i privilegi di salvataggio."))
                Exit Sub
            End If

            bNew = oCleGsor.bNew

            If tlbSalva.Enabled Then
                If Not Salva(-1, False) Then Exit Sub
            End If

            ' Recupero il Layout da utilizzare
            strLayout = oCleGsor.GetQueryStampaPdf()
            strLayoutBase = strLayout

            ' strLayoutBase is a copy of strLayout, so this test only checks for an empty layout.
            If strLayout = "" Or strLayoutBase = "" Then Exit Sub

            ' Definisco i parametri del documento da passare alla finestra per la stampa pdf
            ' I parametri possono essere prelevati dal SQL o popolati del programma

            ' =================================================================================
            ' ==================== PARAMETRI DOCUMENTO  =======================================
            ' =================================================================================
            ' Creo una tabella temporanea che mi conterrà tutti i parametri come campi (nome, valore)
            dt.Columns.Add("name", GetType(String))
            dt.Columns.Add("num", GetType(Decimal))
            dt.Columns.Add("str", GetType(String))
            dt.Columns.Add("data", GetType(DateTime))

            ' The table is handed over with its columns but no rows.
            dt.Columns("name").DefaultValue = Nothing
            dt.Columns("num").DefaultValue = Nothing
            dt.Columns("str").DefaultValue = Nothing
            dt.Columns("data").DefaultValue = Nothing
            dt.AcceptChanges()

            ' Where base, contiene tutti i parametri che non dipendono dal ciclo di presentazione dell'utente
            strWhereBase = "{MOVORD.codditt} = '" & DittaCorrente & "' AND " & _
                            "{MOVORD.mo_stasino} <> 'N' AND " & _
                            "{TESTORD.td_magaz2} <> {KEYORD.ko_magaz} AND " & _
                            "{MOVORD.mo_anno} = |anno| AND " & _
                            "{MOVORD.mo_numord} = |numero| AND " & _
                            "{MOVORD.mo_serie} = |serie| AND " & _
                            "{MOVORD.mo_tipork} = |tipork|"

            ' Here the working filter is the same as the base filter.
            strWhere = strWhereBase
            myRet = New CLE__CLDP

            myRet.Ditta = DittaCorrente

            ' Mi serve per determinare il ritorno dalla maschera documento
            myRet.strPar1 = "BSORGSOR"

            ' Definisco il where base della query da cui parte la stampa del documento
            myRet.strPar2 = strWhereBase

            ' Variabile passata in input ai layout da stampare in modo che possano avere
            ' intelligenze differenti a seconda dei chi li richiama.
            myRet.strPar3 = strWhere

            ' Layout definito in manutenzione documenti abbinato al tipo documento
            ' corrente nella maschera
            myRet.strPar4 = strLayout

            ' Layout di base del documento
            myRet.strPar5 = strLayoutBase

            ' Descrizione del tipo di documento da stampare
            myRet.strParam = "Stampa ordini"

            ' Control Panel da inserire nei parametri di stampa
            ' Qusto oggetto vuole una datatable contenente i campi 
            myRet.ctlPar1 = Me

            ' Tabella dei dati contenente i parmetri di stampa
            myRet.ctlPar2 = dt

            myRet.bPar5 = False   'restituisce se è stata effettuata la stampa
            myRet.bPar4 = False   'restituisce se devo ristampare il documento. Solo in casi eccezionali è sotto il diretto controllo di funzional.

            oMenu.RunChild("SytaVan", "FRMPDGENP", "", DittaCorrente, "", "BNPDGENP", myRet, "", True, True)

            If myRet.bPar5 Then oCleGsor.AggiornaFlagStampato()

            ' A reprint request from the PDF window goes to the printer through Stampa(1).
            If myRet.bPar4 Then Stampa(1)

            If Not CheckRiapriDocSuSalva() Then
                RipristinaInterfaccia()
            End If

            If bNew And tlbSalvanuovo.Checked Then
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If

        Catch Err As Exception
            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help opens by sending an F1 keystroke to whichever control has focus.
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            ' Exit saves when saving is allowed, and otherwise restores the document. If either
            ' step fails, the form stays open.
            If tlbSalva.Enabled Then
                If Not Salva(-1, True) Then Exit Sub
                RipristinaInterfaccia()
            Else
                If Not RipristinaDocumento() Then Exit Sub
            End If

            ' The state is reset before closing.
            SetStato(0, False)
            Close()

        Catch Err As Exception
            GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

End Class
