' Handles the operator's work-reporting form. SetStato resets and enables the input controls for a
' state code and records it in nStato. Esegui checks that state and the field values, then hands
' everything to oCleAvex.EseguiEx and may go on to CreaCaricoDaProd. FileVersa chooses a grid row
' and also calls CreaCaricoDaProd, which runs oCleAvex.Versa. Both paths end in Apri, which
' reloads the AVLAVP table and rebinds the grid. Commands are refused while
' oCleAvex.bGrigliaInRefresh is set, and oCleAvex.bBloccaTimer is raised for the length of each
' command and cleared in its Finally block.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports SytaVan.CLE__CLDB

Partial Public Class FRMDBAVEX
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Runs Versa for progressive lProgr. The Finally block clears bBloccaTimer on every exit,
    ''' including the early Returns, and also when the grid-refresh check refuses the command.
    ''' </summary>
    Public Overridable Sub CreaCaricoDaProd(ByVal lProgr As Integer)
        Dim bApriForm As Boolean
        Try
            If oCleAvex.bGrigliaInRefresh = True Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128834948822227075, "La griglia è in fase di aggiornamento: attendere qualche secondo e ripetere il comando 'Aggiorna/Versa'"))
                Return
            Else
                oCleAvex.bBloccaTimer = True
            End If

            ' In manual mode an empty table first triggers cmdAggiorna to load it. The table is
            ' then tested again, because the refresh may still leave it empty, and in that case
            ' the command is cancelled.
            If dsAvex.Tables("AVLAVP").Rows.Count = 0 And tlbImpostazManuale.Checked Then
                cmdAggiorna_Click(cmdAggiorna, Nothing)
            End If
            If dsAvex.Tables("AVLAVP").Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128834949043964272, "Non esistono dati da versare." & vbCrLf & "Operazione annullata."))
                cmdVersa.Focus()
                Return
            End If
            If oCleAvex.bIdro Then
            End If

            ' lProgr is stored on the business object before Versa is called. bApriForm is only
            ' acted on when Versa returns True, and then focus moves to edIdRiga.
            oCleAvex.lProgr = lProgr
            If oCleAvex.Versa(DittaCorrente, bApriForm) Then
                If bApriForm Then
                    edIdRiga.Focus()
                End If
            End If
            ' Apri reloads the grid after every attempt that gets past the checks, whatever Versa
            ' returned.
            Apri()
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            oCleAvex.bBloccaTimer = False
        End Try
    End Sub
    ''' <summary>
    ''' oCleAvex.bEsegui is cleared here and set True only at the very end, so it is True only when
    ''' every check passed and EseguiEx, the optional load and the reload all completed without an
    ''' exception.
    ''' </summary>
    Public Overridable Sub Esegui()
        Try
            Dim nIndex As Integer, bApriFrmAnag As Boolean, bFormProd As Boolean
            bApriFrmAnag = False

            oCleAvex.bEsegui = False

            If oCleAvex.bGrigliaInRefresh = True Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128834985848894721, "La griglia è in fase di aggiornamento: attendere qualche secondo e ripetere il comando 'Aggiorna'"))
                Return
            Else
                oCleAvex.bBloccaTimer = True
            End If

            ' Only opAzione3 can trigger a load. Without ckModicaMat it is on, but in bIdro mode
            ' it depends on TestVersabile. With ckModicaMat it follows the
            ' CaricoProdModificaScarichi setting (any non-zero value means on), and bIdro always
            ' turns it off.
            If opAzione3.Checked Then
                'CREAZIONE DI CARICO PER UGUALI SCARICHI
                If Not ckModicaMat.Checked Then
                    bFormProd = True
                    If oCleAvex.bIdro Then
                        bFormProd = TestVersabile()
                    End If
                Else
                    bFormProd = CLN__STD.NTSCInt(oMenu.GetSettingBus("BSDBAVMG", "Opzioni", ".", "CaricoProdModificaScarichi", "0")) <> 0 '"Modifica modalità di utilizzo della riga di versamento (deposito al PPF)"
                    If oCleAvex.bIdro Then
                        bFormProd = False
                    End If
                End If
            Else
                bFormProd = False
            End If

            ' The total is recomputed before any check, so the checks below and EseguiEx see it.
            ' For example, good 8 and scrap 2 give 10, formatted with oApp.FormatQta.
            edQtaTotale.Text = CLN__STD.NTSCStr(Format(CLN__STD.NTSCDec(edQtaBuona.Text) + CLN__STD.NTSCDec(edQtaScartata.Text), oApp.FormatQta))

            ' Exit Sub here still passes through Finally, so bBloccaTimer is released.
            If Not CheckSelection() Then Exit Sub

            If edIdRiga.Enabled Then
                ' The row id is normalised first, so " ab1 " becomes "AB1" before the empty test
                ' and before the lookup by row id further down.
                edIdRiga.Text = UCase(Trim(edIdRiga.Text))
                If edIdRiga.Text = "" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128804833513957954, "Indicare l'identificativo della riga di lavorazione."))
                    edIdRiga.Focus()
                    Exit Sub
                End If
            End If
            'prima le gestione errori e poi le informazioni
            If nStato = 2 And CLN__STD.NTSCDec(edQtaTotale.Text) = 0 And opAzione1.Checked = False Then
                If oCleAvex.bIdro = True And oCleAvex.strSerie = "Z" Then
                Else
                    oApp.MsgBoxErr(oApp.Tr(Me, 128804833758950114, "Indicare la quantità prima di procedere."))
                    edQtaBuona.Focus()
                    Exit Sub
                End If
            End If

            '/'GESTIONE LAVORAZIONI AI SUPPORTI
            If nStato = 2 And edCodcope.Text <> edCodcopeSupp.Text And opAzione1.Checked = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128834988875029740, "Impossibile procedere: l'operaio ha avviato la lavorazione come supporto ad un altro: la lavorazione può essere solo sospesa"))
                Exit Sub
            End If


            ' In state 3 a missing time only asks for confirmation, and Yes is the default.
            ' Answering No returns focus to the time field.
            If nStato = 3 And CLN__STD.NTSCDec(edTempoImpiegato.Text) = 0 Then
                If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 130510302520137378, "Non è stato indicato il tempo impiegato (in hh,mmss)." & vbCrLf & "Proseguire ugualmente al salvataggio dell'attività?")) = DialogResult.No Then
                    edTempoImpiegato.Focus()
                    Exit Sub
                End If
            End If

            'Controlli sulla quantità da versare scartato
            If opAzione2.Checked Or opAzione3.Checked Then
                If CLN__STD.NTSCDec(edQtaScartata.Text) <> 0 Then
                    Dim dsTemp As DataSet
                    dsTemp = oCleAvex.RitornaAvlavpDaIDRiga(edIdRiga.Text, edCodcope.Text)
                    If dsTemp.Tables("AVLAVP").Rows.Count > 0 Then
                        If oCleAvex.VerificaRigaMultiplaGetAvlavp(CLN__STD.NTSCInt(dsTemp.Tables("AVLAVP").Rows(0)("lce_progr"))) Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 128834988875029741, "Impossibile procedere: non è possibile indicare una quantità scartata quando si chiude un avvio di lavorazioni multiple"))
                            Exit Sub
                        End If
                    End If
                End If
            End If

            '/'GESTIONE INFORMAZIONI
            oCleAvex.EseguiEx(ckASaldo.Checked, CStr(edQtaBuona.Text), CStr(edQtaScartata.Text), CStr(edQtaTotale.Text), edNote.Text, CStr(edIdRiga.Text), CStr(edCodcope.Text), lbXx_Codcope.Text, nStato, opAzione1.Checked, opAzione0.Checked, tmTimer.Enabled, CStr(edQtaTotale.Text), ckModicaMat.Checked, CLN__STD.NTSCStr(cbCausSosp.SelectedIndex), opAzione2.Checked, bApriFrmAnag, edCodcopeSupp.Text, CLN__STD.NTSCDec(edTempoImpiegato.Text))
            If bApriFrmAnag Then
                edQtaBuona.Focus()
            End If
            ' CreaCaricoDaProd manages bBloccaTimer itself, and its Finally sets it to False, so
            ' the rest of this method runs with the timer unblocked. It also calls Apri, so the
            ' grid is reloaded twice on this path.
            If bFormProd Then
                CreaCaricoDaProd(oCleAvex.lProgr)
            End If
            Apri()
            If Not tlbImpostazManuale.Checked Then
                If edCodcope.Enabled Then
                    edCodcope.Focus()
                End If
            Else
                ' In manual mode the reloaded rows are scanned for the lce_progr just processed,
                ' comparing them as strings. The first match is selected and focused. With no
                ' match, the position restored by Apri stays.
                For nIndex = 0 To dcAvex.List.Count - 1
                    If CType(dcAvex.Item(nIndex), DataRowView).Item("lce_progr").ToString = oCleAvex.lProgr.ToString Then
                        dcAvex.Position = nIndex
                        grAvex.Focus()
                        grvAvex.LeftCoord = 0
                        If lce_start.Visible And lce_start.Enabled Then grvAvex.FocusedColumn = lce_start
                        Exit For
                    End If
                Next
            End If
            oCleAvex.bEsegui = True
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            oCleAvex.bBloccaTimer = False
        End Try
    End Sub

    ''' <summary>
    ''' A non-zero lRiga goes straight to CreaCaricoDaProd. Zero means "ask about the current grid
    ''' row", and that row must pass the checks below.
    ''' </summary>
    Public Overridable Sub FileVersa(ByVal lRiga As Integer)
        Dim Risposta As DialogResult
        Try
            Dim nTipoVers As Integer
            If lRiga = 0 Then
                If dsAvex.Tables("AVLAVP").Rows.Count = 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128835089980002714, "Non esistono dati da versare." & vbCrLf & "Operazione annullata."))
                    cmdVersa.Focus()
                    Exit Sub
                End If
                ' nTipoVers is 0 unless bIdro is on and the current row's lce_tipork is something
                ' other than "H". Any other value cancels the command.
                If Not oCleAvex.bIdro OrElse CLN__STD.NTSCStr(grvAvex.NTSGetCurrentDataRow()("lce_tipork")) = "H" Then
                    nTipoVers = 0
                Else
                    nTipoVers = 1
                End If

                If nTipoVers <> 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 130978422651206324, "Non è possibile versare righe associate a documenti diversi dagli ordini di produzione. Operazione annullata"))
                    Return
                End If

                ' Answering Yes loads the current row, which must have lce_flfinale "S" and
                ' lce_stato "C". Answering No calls CreaCaricoDaProd with 0 and skips the row
                ' checks.
                Risposta = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128835626556039812, "Eseguo il versamento della riga su cui si è posizionati?"))
                If Risposta = DialogResult.Yes Then
                    If CLN__STD.NTSCStr(grvAvex.NTSGetCurrentDataRow()("lce_flfinale")) <> "S" Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128835625559643464, "La riga selezionata non è quella finale. Operazione annullata"))
                        Exit Sub
                    End If
                    If CLN__STD.NTSCStr(grvAvex.NTSGetCurrentDataRow()("lce_stato")) <> "C" Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128835625576986992, "La riga selezionata non ha come status 'completato'. Operazione annullata"))
                        Exit Sub
                    End If
                    If oCleAvex.bIdro Then
                        ' In bIdro mode the order year, series, number and line of the current row
                        ' go to TestVersabileEx, and a False result blocks the load.
                        If Not oCleAvex.TestVersabileEx(False, CLN__STD.NTSCInt(grvAvex.NTSGetCurrentDataRow()("lce_oranno")), CLN__STD.NTSCStr(grvAvex.NTSGetCurrentDataRow()("lce_orserie")), CLN__STD.NTSCInt(grvAvex.NTSGetCurrentDataRow()("lce_ornum")), CLN__STD.NTSCInt(grvAvex.NTSGetCurrentDataRow()("lce_orriga"))) Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 128835090201391960, "La riga selezionata non può essere versata in quanto sono presenti lavorazioni ancora in corso per questa riga d'ordine "))
                            cmdVersa.Focus()
                            Exit Sub
                        End If
                    End If
                    CreaCaricoDaProd(CLN__STD.NTSCInt(grvAvex.NTSGetCurrentDataRow()("lce_progr")))
                Else
                    CreaCaricoDaProd(0)
                End If
            Else
                CreaCaricoDaProd(lRiga)
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Code 0 clears everything, including the operator, row, centre and support fields, and
    ''' applies role limits. Code 4 clears only the action and quantity section. Code 1 is pause,
    ''' and codes 2 and 3 propose quantities. nStato takes every code except 4, so 4 resets the
    ''' controls while keeping the recorded state.
    ''' </summary>
    Public Overridable Sub SetStato(ByVal nSetStato As Integer)
        Dim MyRis As DataSet = Nothing, dQtaAttTotFasePrec As Decimal, dTotAttivitOrdine As Decimal
        Dim nIndex As Integer = 0, dQtaResidua As Decimal, strSeriOrig As String = "", dQtaPossResidua As Decimal, dTempeseprOld As Decimal
        Try
            ' The type-ahead state and the form title are reset on every call, before the Select.
            strTestoEnter = ""
            If strMeText <> "" Then Me.Text = strMeText
            bInTestoEnter = False
            Select Case nSetStato
                Case 0, 4 'nessuna attività
                    If nSetStato = 0 Then
                        oCleAvex.stredIdRigaCheckSupporto = ""
                        ' bNonvalidare is True only while the operator, row, centre and support
                        ' fields are being cleared.
                        bNonvalidare = True
                        oCleAvex.bBloccaTimer = False
                        oCleAvex.dQtaResidua = 0
                        edCodcope.Text = CStr(0)
                        lbXx_Codcope.Text = ""
                        edCodcope.Enabled = True
                        GctlSetVisEnab(tlbImpostazManuale, False)

                        edIdRiga.Text = ""
                        lbDescr.Text = ""
                        edIdRiga.Enabled = False

                        edCentro.Text = CStr(0)
                        lbXx_Centro.Text = ""
                        edCentro.Enabled = False

                        ckSupporto.Checked = False
                        ckSupporto.Enabled = False
                        edCodcopeSupp.Text = CStr(0)
                        lbXx_CodcopeSupp.Text = ""
                        edCodcopeSupp.Enabled = False

                        bNonvalidare = False

                        edTempoImpiegato.Text = CStr(0)
                        edTempoImpiegato.Enabled = False
                    End If
                    fmAzione.Enabled = False
                    opAzione0.Enabled = False
                    opAzione1.Enabled = False
                    opAzione2.Enabled = False
                    opAzione3.Enabled = False
                    opAzione0.Checked = False
                    opAzione1.Checked = False
                    opAzione2.Checked = False
                    opAzione3.Checked = False

                    edQtaBuona.Text = CStr(0)
                    edQtaBuona.Enabled = False

                    edTempoImpiegato.Text = CStr(0)
                    edTempoImpiegato.Enabled = False

                    edQtaScartata.Text = CStr(0)
                    edQtaScartata.Enabled = False

                    edQtaTotale.Text = CStr(0)

                    ckASaldo.Checked = False
                    ckASaldo.Enabled = False

                    ckModicaMat.Checked = False
                    ckModicaMat.Enabled = False

                    cbCausSosp.Enabled = False
                    ' Index 0 is the first row loaded by CaricaCombo, so the combo must already be
                    ' filled when this runs.
                    cbCausSosp.SelectedIndex = 0

                    edNote.Text = ""
                    edNote.Enabled = False

                    cmdElabora.Enabled = False
                    tlbSalva.Enabled = False
                    tlbAvvioMultiplo.Enabled = False

                    If nSetStato = 0 Then
                        If edCodcope.Enabled And grAvex.Focused Then
                            edCodcope.Focus()
                        End If
                        ' Role limits apply only in state 0. A role not listed here keeps its
                        ' controls as they were.
                        Select Case oCleAvex.nRuoloOperatore
                            Case 0 'visitatore
                                GctlSetVisEnab(tlbVersa, False)
                                GctlSetVisEnab(cmdVersa, False)
                                GctlSetVisEnab(tlbSalva, False)
                                GctlSetVisEnab(tlbVisVersato, False)
                            Case 1 'manutentore
                                GctlSetVisEnab(tlbVersa, False)
                                GctlSetVisEnab(cmdVersa, False)
                                GctlSetVisEnab(tlbSalva, False)
                                edCodcope.Enabled = False
                                tlbImpostazManuale.Enabled = False
                                tlbVisVersato.Enabled = False
                                grAvex.Enabled = False
                            Case 2 'Magazziniere
                                grAvex.Enabled = False
                                tlbVisVersato.Enabled = False
                                tlbApriVeboll.Enabled = False
                                tlbApriOrgsor.Enabled = False
                                cmdVersa.Enabled = False
                                tlbVersa.Enabled = False
                        End Select
                    End If
                Case 1 'pause
                    oCleAvex.bBloccaTimer = True

                    GctlSetVisEnab(edCentro, False)
                    tlbVisVersato.Enabled = False
                Case 2, 3 ' disponibile,inLav
                    oCleAvex.bBloccaTimer = True
                    GctlSetVisEnab(edCentro, False)
                    tlbVisVersato.Enabled = False
                    ' MyRis is filled by the business object. If ATTIVIT has no row, the reads
                    ' below throw, and GestError reports the exception.
                    oCleAvex.SetStatoGetAttivit(MyRis)

                    ' For bIdro rows whose type is not "H", the good quantity is zeroed and the
                    ' balance box is ticked.
                    If oCleAvex.bIdro AndAlso oCleAvex.strTipork <> "H" Then
                        edQtaBuona.TextDec = 0
                        ckASaldo.Checked = True
                    Else
                        dTempeseprOld = CLN__STD.NTSCDec(MyRis.Tables("ATTIVIT").Rows(0)("at_tempesepr"))
                        dTotAttivitOrdine = CLN__STD.NTSCDec(MyRis.Tables("ATTIVIT").Rows(0)("at_qtapr"))

                        ' The proposal is the previous phase's quantity. When that is zero or
                        ' negative, it becomes 0 if nIndex > 0, or else the residual from
                        ' QuantitaResidua.
                        dQtaAttTotFasePrec = oCleAvex.QtaTotfaseprec(nIndex, dQtaPossResidua)
                        If dQtaAttTotFasePrec <= 0 Then
                            If nIndex > 0 Then
                                dQtaAttTotFasePrec = 0
                            Else
                                dQtaAttTotFasePrec = oCleAvex.QuantitaResidua(dQtaResidua)
                            End If
                        End If

                        edQtaBuona.Text = CLN__STD.NTSCStr(dQtaAttTotFasePrec)
                        ' Balance is ticked when scrap plus good reaches the proposal. For
                        ' example, a proposal of 10 with scrap 0 and good 10 ticks it, and a
                        ' proposal of 0 also ticks it.
                        ckASaldo.Checked = CLN__STD.NTSCDec(edQtaScartata.Text) + CLN__STD.NTSCDec(edQtaBuona.Text) >= dQtaAttTotFasePrec
                    End If

            End Select

            If nSetStato <> 4 Then
                nStato = nSetStato
            End If

            ' In bIdro mode, with the centre enabled and a type other than "H", the centre is
            ' forced to "3" and validated. The good quantity becomes 1 if it can be edited.
            If oCleAvex.bIdro AndAlso edCentro.Enabled AndAlso oCleAvex.strTipork <> "H" Then
                edCentro.Text = "3"
                CheckCentro(False)
                If edQtaBuona.Enabled Then
                    edQtaBuona.TextInt = 1
                End If
            End If
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' The result starts False and becomes True only after all four tests pass, so an exception
    ''' also yields False. For example, good 5 against a residual of 4 fails. The series must be
    ''' exactly one space.
    ''' </summary>
    Public Overridable Function TestVersabile() As Boolean
        Dim MyRis As DataSet = Nothing
        Try
            TestVersabile = False
            'definisco se il caricoprodotto va creato e verifico che la quantità sia sufficente
            If ckModicaMat.Checked Then
                TestVersabile = False
                Exit Function
            End If
            If CLN__STD.NTSCDec(edQtaBuona.Text) > oCleAvex.dQtaResidua Then
                TestVersabile = False
                Exit Function
            End If
            'Se ho una serie fiscale devo fare il caricoprodotto
            If oCleAvex.strSerie <> " " Then
                TestVersabile = False
                Exit Function
            End If
            'verifico se sono presenti altre attivita senza scarico totale
            If Not oCleAvex.TestVersabile(edIdRiga.Text) Then
                TestVersabile = False
                Exit Function
            End If

            TestVersabile = True

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub CaricaCombo()
        ' Builds the suspension-reason list: eleven fixed rows, codes "0" to "10", in order.
        Dim r As System.Data.DataRow, t As New DataTable, cbItem5 As Object
        Try
            t.Columns.Add("cod", GetType(String))
            t.Columns.Add("val", GetType(String))

            t.Rows.Add(New Object() {"0", "Non impostato"})
            t.Rows.Add(New Object() {"1", "Fine turno"})
            t.Rows.Add(New Object() {"2", "Cambio lavoro"})
            t.Rows.Add(New Object() {"3", "Fine lotto/sottolotto"})
            t.Rows.Add(New Object() {"4", "Fermo macchina per guasto"})
            t.Rows.Add(New Object() {"5", "Mancanza materiale"})
            t.Rows.Add(New Object() {"6", "Mancanza informazioni"})
            t.Rows.Add(New Object() {"7", "Mancanza energia"})
            t.Rows.Add(New Object() {"8", "Motivi sindacali"})
            t.Rows.Add(New Object() {"9", "Pausa panino"})
            t.Rows.Add(New Object() {"10", "Salute / permessi"})

            t.AcceptChanges()
            ' Because the codes follow the row order, the SelectedIndex that Esegui sends as a
            ' string equals the code. For example, index 3 becomes "3", "Fine lotto/sottolotto".
            cbCausSosp.DataSource = t
            cbCausSosp.ValueMember = "cod"
            cbCausSosp.DisplayMember = "val"

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' If the business object fails to load dsAvex, the form closes and the method returns False.
    ''' An exception also ends with False, the default result.
    ''' </summary>
    Public Overridable Function Apri() As Boolean
        Try
            Dim nLastPos As Integer

            If Not oCleAvex.Apri(DittaCorrente, tlbVisVersato.Checked, tmTimer.Enabled, dsAvex) Then
                Close()
                Return False
            End If

            Call AssegnaColoriGriglia()
            ' The old position is saved before a new BindingSource replaces the previous one.
            nLastPos = dcAvex.Position

            dcAvex = New BindingSource
            dcAvex.DataSource = dsAvex.Tables("AVLAVP")

            ' AcceptChanges marks the reloaded rows as unchanged before binding.
            dsAvex.AcceptChanges()
            grAvex.DataSource = dcAvex

            ' The position is restored only while it is still in range. For example, a saved
            ' position of 7 with 5 rows leaves the new source at its default position.
            If nLastPos >= 0 Then
                If dcAvex.Count > nLastPos Then
                    dcAvex.Position = nLastPos
                End If
            End If
            ' The same type-ahead reset as in SetStato, run after each reload.
            strTestoEnter = ""
            If strMeText <> "" Then Me.Text = strMeText
            bInTestoEnter = False
            Return True
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
End Class
