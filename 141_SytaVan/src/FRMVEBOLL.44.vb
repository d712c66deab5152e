' Sets which header fields, toolbar buttons and grid columns of the FRMVEBOLL form are shown,
' enabled or locked, based on the loaded document and the program's settings. Each routine reads
' state held by oCleBoll (flags such as bModCE, bClavMan, bsModIMD and the first row of dttET or
' dttETC) or the TESTA row of dsBoll. Some routines also check a code against a lookup table
' through oMenu.ValCodiceDb. They then turn controls on through GctlSetVisible, GctlSetEnable or
' GctlSetVisEnab, or turn them off by setting Visible or Enabled to False. Every routine catches
' its own exceptions and hands them to GestErr, so a failure stops partway, and the functions then
' return False.
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Partial Public Class FRMVEBOLL
    Inherits FRM__CHIL
    ''' <summary>
    ''' Shows the ec_/xx_ codcesp and codcamc column pairs only when oCleBoll.bModCE is set and the
    ''' header's et_tipork is a one-character code found in "-LMT" (for example "L" or "T"). The ec_
    ''' columns are hidden and also disabled, while the xx_ columns are only hidden. The method
    ''' reads dttET.Rows(0), so a header row must already be loaded.
    ''' </summary>
    Public Overridable Sub VisualizzaColonneCespite()
        Try

            If oCleBoll.bModCE AndAlso "-LMT".Contains(NTSCStr(oCleBoll.dttET.Rows(0).Item("et_tipork"))) Then
                GctlSetVisEnab(ec_codcesp, True)
                GctlSetVisEnab(xx_codcesp, True)

                GctlSetVisEnab(ec_codcamc, True)
                GctlSetVisEnab(xx_codcamc, True)
            Else
                ec_codcesp.Visible = False : ec_codcesp.Enabled = False
                xx_codcesp.Visible = False

                ec_codcamc.Visible = False : ec_codcamc.Enabled = False
                xx_codcamc.Visible = False
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    Public Overridable Sub VisualizzaNascondiDettaglioClav()
        Try
            ' Hidden first, so every path that fails a check below leaves the button hidden.
            tlbDettClav.Visible = False
            ' NTSCInt of the causale is used as a Boolean, so any nonzero causale passes and 0
            ' stops here before the table lookup.
            If oCleBoll.bClavMan AndAlso NTSCInt(edEt_causale.Text) Then
                Dim dttTMP As New DataTable()
                If oMenu.ValCodiceDb(edEt_causale.Text, DittaCorrente, "tabcaum", "N", , dttTMP) Then
                    ' Only causali whose tb_tipcaum is "E" or "F" bring the button back.
                    If dttTMP.Rows(0).Item("tb_tipcaum").ToString() = "E" OrElse dttTMP.Rows(0).Item("tb_tipcaum").ToString() = "F" Then
                        GctlSetVisible(tlbDettClav)
                    End If
                End If
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' For documents of type "B" or "M", shows the tlbIpcl buttons when the warehouse involved has
    ''' tb_gestipcl different from "N". The causale's tb_esist value decides which warehouse field
    ''' is used.
    ''' </summary>
    Public Overridable Sub VisualizzaNascondiDettaglioClPassDaIP()
        Dim dtbTemp As New DataTable

        Try
            ' Hidden up front so that the early Exit Sub paths below leave it hidden.
            tlbIpcl.Visible = False

            If "BM".Contains(cbTipoDoc.SelectedValue) Then
                ' Magazzino 1 is the default; the two cases below switch to Magazzino 2.
                Dim nMag As Integer = edEt_magaz.TextInt
                oMenu.ValCodiceDb(edEt_causale.Text, DittaCorrente, "TABCAUM", "N", , dtbTemp)
                ' The return value of ValCodiceDb is not used; an empty result table is what stops
                ' the method.
                If dtbTemp.Rows.Count = 0 Then
                    Exit Sub
                End If
                ' Example: a "B" document whose causale has tb_esist = -1 takes edEt_magaz2, and
                ' an "M" document with tb_esist = 1 also takes edEt_magaz2. Only B with 1, or M
                ' with -1, stays on edEt_magaz.
                If cbTipoDoc.SelectedValue = "B" AndAlso NTSCInt(dtbTemp.Rows(0).Item("tb_esist")) <> 1 Then
                    nMag = edEt_magaz2.TextInt
                ElseIf cbTipoDoc.SelectedValue = "M" AndAlso NTSCInt(dtbTemp.Rows(0).Item("tb_esist")) <> -1 Then
                    nMag = edEt_magaz2.TextInt
                End If

                ' dtbTemp is reused for the warehouse lookup in TABMAGA, so the row read below
                ' comes from this second call.
                oMenu.ValCodiceDb(nMag.ToString(), DittaCorrente, "TABMAGA", "N", , dtbTemp)
                If dtbTemp.Rows.Count = 0 OrElse NTSCStr(dtbTemp.Rows(0).Item("tb_gestipcl")) = "N" Then
                    Exit Sub
                End If

                GctlSetVisible(tlbIpcl)
                ' Exactly one of the two sub-buttons is shown: row selection for "B" and assigned
                ' rows for "M". The other one is hidden so a type change does not leave it behind.
                If NTSCStr(cbTipoDoc.SelectedValue) = "B" Then
                    tlbIpclRigheAssegnate.Visible = False
                    GctlSetVisible(tlbIpclSelRighe)
                Else
                    tlbIpclSelRighe.Visible = False
                    GctlSetVisible(tlbIpclRigheAssegnate)
                End If
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' A single check of oCleBoll.GestRitenuteAttive shows or hides all eight withholding controls
    ''' together, so they never appear partly.
    ''' </summary>
    Public Overridable Sub MostraNascondiCampiRitenuta()
        Try
            If oCleBoll.GestRitenuteAttive() Then
                GctlSetVisible(lbEt_ritenut)
                GctlSetVisible(edEt_ritenut)
                GctlSetVisible(lbEt_baserit)
                GctlSetVisible(edEt_baserit)
                GctlSetVisible(lbEt_altriprev)
                GctlSetVisible(edEt_altriprev)
                GctlSetVisible(ckEt_enasman)
                GctlSetVisible(fmRitenute)
            Else
                lbEt_ritenut.Visible = False
                edEt_ritenut.Visible = False
                lbEt_baserit.Visible = False
                edEt_baserit.Visible = False
                lbEt_altriprev.Visible = False
                edEt_altriprev.Visible = False
                ckEt_enasman.Visible = False
                fmRitenute.Visible = False
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' Runs only when oCleBoll.bsModIMD is set; otherwise the status label and the two buttons keep
    ''' their current state.
    ''' </summary>
    Public Overridable Sub DatiMagazzinoAutomatico()
        Try
            If Not oCleBoll.bsModIMD Then
                Exit Sub
            End If
            ' Status "I", "E" or "C" each set their own translated text and background colour. Any
            ' other value, including blank, hides the label.
            Select Case oCleBoll.StatusTrasferimentoMga()
                Case "I"
                    lbStatoMga.Text = oApp.Tr(Me, 131660376889162203, "Inviato al magazzino automatico")
                    lbStatoMga.BackColor = Color.GreenYellow
                    lbStatoMga.Visible = True
                Case "E"
                    lbStatoMga.Text = oApp.Tr(Me, 131660377032200767, "In elaborazione sul magazzino automatico")
                    lbStatoMga.BackColor = Color.Crimson
                    lbStatoMga.Visible = True
                Case "C"
                    lbStatoMga.Text = oApp.Tr(Me, 131660377044359610, "Completato sul magazzino automatico")
                    lbStatoMga.BackColor = Color.Gold
                    lbStatoMga.Visible = True
                Case Else
                    lbStatoMga.Visible = False
            End Select

            ' These two lines can only hide a button, never show one. The first stays visible only
            ' when et_mgastato is blank, the second only when it is not, so at most one of the two
            ' remains visible.
            tlbApriDocTrasfMga.Visible = tlbApriDocTrasfMga.Visible AndAlso String.IsNullOrWhiteSpace(NTSCStr(oCleBoll.dttET.Rows(0).Item("et_mgastato")))
            tlbApriDocOriginaleDaTrasfMGA.Visible = tlbApriDocOriginaleDaTrasfMGA.Visible AndAlso Not String.IsNullOrWhiteSpace(NTSCStr(oCleBoll.dttET.Rows(0).Item("et_mgastato")))
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' For types "W" and ")" the controls are only disabled, so they stay on screen greyed out. For
    ''' every other type, the same fourteen controls go through GctlSetVisEnab with False instead.
    ''' </summary>
    Public Overridable Sub SetBlocchiNP()
        Try
            If cbTipoDoc.SelectedValue = "W" OrElse cbTipoDoc.SelectedValue = ")" Then
                tlbCarichiProdAperti.Enabled = False
                tlbBolleCtoLav.Enabled = False
                tlbApriBollaCtoLavcollegata.Enabled = False
                ec_cltipo.Enabled = False
                ec_clanno.Enabled = False
                ec_clserie.Enabled = False
                ec_clnum.Enabled = False
                ec_clriga.Enabled = False
                tlbBolleCtoVis.Enabled = False
                ec_cvanno.Enabled = False
                ec_cvnum.Enabled = False
                ec_cvriga.Enabled = False
                ec_cvserie.Enabled = False
                ec_cvtipo.Enabled = False
            Else
                GctlSetVisEnab(tlbCarichiProdAperti, False)
                GctlSetVisEnab(tlbBolleCtoLav, False)
                GctlSetVisEnab(tlbApriBollaCtoLavcollegata, False)
                GctlSetVisEnab(ec_cltipo, False)
                GctlSetVisEnab(ec_clanno, False)
                GctlSetVisEnab(ec_clserie, False)
                GctlSetVisEnab(ec_clnum, False)
                GctlSetVisEnab(ec_clriga, False)
                GctlSetVisEnab(tlbBolleCtoVis, False)
                GctlSetVisEnab(ec_cvanno, False)
                GctlSetVisEnab(ec_cvnum, False)
                GctlSetVisEnab(ec_cvriga, False)
                GctlSetVisEnab(ec_cvserie, False)
                GctlSetVisEnab(ec_cvtipo, False)
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' With bReset True, puts the form back to its editable layout and returns. With bReset False,
    ''' applies locks when the loaded document has tm_retail "S" or when bCa2InCG is set. Every path
    ''' that completes returns True; bRetail only decides whether the locks are applied. On an
    ''' exception, the function returns False.
    ''' </summary>
    Public Overridable Function SetBlocchiRetail(ByVal bReset As Boolean) As Boolean
        Dim bRetail As Boolean = False
        Try
            If bReset Then
                ' *** Resetto il contenuto della configurazione dei campi della griglia
                GctlSetConfigGrid()
                ' Cleared here so that a flag left over from a previous document cannot keep
                ' header fields locked after the reset.
                bCa2InCG = False

                GctlSetVisEnab(tlbRettificaTotdoc, False)

                ' *** ricalcolo colli e quantita da codice a barre
                GctlSetVisEnab(tlbRicalcolaColliQta, False)
                GctlSetVisEnab(tlbInsRiga, False)

                GctlSetVisEnab(tlbNotaPrel, False)
                GctlSetVisEnab(tlbSelOrdini, False)
                GctlSetVisEnab(tlbSelRigheOrdini, False)
                GctlSetVisEnab(tlbRigheOrdBarcode, False)
                ' *** Lotti e Ubicazioni ***
                GctlSetVisEnab(tlbSelezLottoUbicaz, False)
                ' For types "W" and ")", these three buttons are left as SetBlocchiNP handled
                ' them.
                If cbTipoDoc.SelectedValue <> "W" AndAlso cbTipoDoc.SelectedValue <> ")" Then
                    GctlSetVisEnab(tlbBolleCtoLav, False)
                    GctlSetVisEnab(tlbBolleCtoVis, False)
                    GctlSetVisEnab(tlbCarichiProdAperti, False)
                End If
                GctlSetVisEnab(tlbSelezAcconti, False)
                ' *** Dettaglio CONAI ***
                GctlSetVisEnab(tlbDaDettConai, False)
                GctlSetVisEnab(tlbScaricaMagaz, False)
                GctlSetVisEnab(tlbIntegraRighe, False)
                GctlSetVisEnab(tlbSelezArtAcc, False)
                GctlSetVisEnab(tlbSelezArtSucc, False)
                GctlSetVisEnab(tlbSelezDaTerm, False)

                GctlSetVisEnab(tlbDaLista, False)
                GctlSetVisEnab(tlbImport, False)
                ' *** Riga piede da figlio DB ***
                GctlSetVisEnab(tlbInsRigheDaFigliDB, False)

                GctlSetVisEnab(tlbSelectDeselect, False)

                GctlSetVisEnab(tlbGiub, False)
                GctlSetVisEnab(tlbSiub, False)

                GctlSetVisEnab(edet_datdoc, False)
                GctlSetVisEnab(edEt_conto, False)
                GctlSetVisEnab(edEt_codpaga, False)
                GctlSetVisEnab(edEt_scopag, False)
                GctlSetVisEnab(edEt_scopagaf, False)
                GctlSetVisEnab(edEt_datapag, False)
                GctlSetVisEnab(edEt_scopag, False)
                GctlSetVisEnab(edEt_scont1, False)
                GctlSetVisEnab(edEt_scont2, False)
                GctlSetVisEnab(ckEt_scorpo, False)
                GctlSetVisEnab(ckEt_flspinc, False)
                GctlSetVisEnab(ckEt_flboll, False)
                GctlSetVisEnab(edEt_codese, False)
                GctlSetVisEnab(edEt_listino, False)
                GctlSetVisEnab(edEt_speacc, False)
                GctlSetVisEnab(edEt_speaccv, False)

                ' *** spese di trasporto
                DisabilitaSpeseTras()

                GctlSetVisEnab(edEt_speimb, False)
                GctlSetVisEnab(edEt_speimbv, False)
                GctlSetVisEnab(edEt_abbuono, False)
                GctlSetVisEnab(edEt_abbuonov, False)
                GctlSetVisEnab(edEt_pagato, False)
                GctlSetVisEnab(edEt_pagatov, False)

                ' Row insertion in the grid is allowed again here, which undoes the lock set
                ' further down in the non-reset branch.
                grvRighe.NTSAllowInsert = True

                GctlSetVisEnab(fmCa, False)
                GctlSetVisEnab(edEt_tipobf, False)
                GctlSetVisEnab(edEt_causale, False)

                ' *** causale di copertura e le possibilita di modificare i magazzini
                GctlSetVisEnab(edEt_causcap, False)

                GctlSetVisEnab(edEt_magaz, False)
                GctlSetVisEnab(edEt_magaz2, False)
                GctlSetVisEnab(edEt_magimp, False)
                GctlSetEnable(fmContratti)
                GctlSetEnable(fmPromozioni)

                ' The row columns are re-enabled only when dttETC exists, has a row and that row's
                ' tm_retail is "S", or when bCa2InCG is set. Otherwise the columns keep whatever
                ' GctlSetConfigGrid left.
                If Not (oCleBoll.dttETC Is Nothing OrElse oCleBoll.dttETC.Rows.Count <= 0 OrElse NTSCStr(oCleBoll.dttETC.Rows(0).Item("tm_retail")) <> "S") OrElse bCa2InCG Then
                    ' *** Rigacolonna
                    GctlSetEnable(ec_codart)
                    GctlSetEnable(ec_fase)
                    GctlSetEnable(ec_unmis)
                    GctlSetEnable(ec_colli)
                    GctlSetEnable(ec_quant)
                    GctlSetEnable(ec_prezzo)
                    GctlSetEnable(ec_preziva)
                    GctlSetEnable(ec_prezvalc)
                    GctlSetEnable(ec_scont1)
                    GctlSetEnable(ec_scont2)
                    GctlSetEnable(ec_scont3)
                    GctlSetEnable(ec_scont4)
                    GctlSetEnable(ec_scont5)
                    GctlSetEnable(ec_scont6)
                    GctlSetEnable(ec_codiva)
                    GctlSetEnable(ec_stasino)
                    If bCa2InCG Then
                        GctlSetEnable(ec_datini)
                        GctlSetEnable(ec_datfin)
                        GctlSetEnable(ec_codcena)
                        GctlSetEnable(ec_codcfam)
                        GctlSetEnable(ec_commeca)
                        GctlSetEnable(ec_subcommeca)
                        GctlSetEnable(ec_coddivi)
                    End If
                End If
                ' The reset branch always hides the retail frame and returns without running the
                ' checks below.
                fmGPV.Visible = False
                Return True
            End If

            ' With no dttETC row, no retail check is possible, so the form stays unlocked and the
            ' method reports success.
            If oCleBoll.dttETC.Rows.Count = 0 Then
                Return True
            End If

            ' Bit mask test: for example, 130 And 128 = 128 runs the check, while 127 And 128 = 0
            ' skips it and bCa2InCG stays as it was.
            If (oCleBoll.lModuliSupDittaDitt And 128) <> 0 Then
                ' bCa2InCG is passed in here and read straight after, so this call decides the
                ' extra header locks applied further down.
                oCleBoll.TestPreCancellaTestmag_CheckCa2(True, True, bCa2InCG)
                If bCa2InCG Then
                    bRetail = True
                End If
            End If

            ' Documents marked "S" always get the warning, the retail frame and the locks,
            ' whatever bCa2InCG holds.
            If NTSCStr(oCleBoll.dttETC.Rows(0).Item("tm_retail")) = "S" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129588241428593750, "Attenzione!" & vbCrLf & "Il documento selezionato è stato creato con il programma" & vbCrLf & "'Gestione punto vendita'." & vbCrLf & "Non sarà possibile modificare tutto ciò che potrebbe influire " & vbCrLf & "sulla determinazione dei valori del documento." & vbCrLf & "Alcune informazione specifiche del retail non saranno visualizzate"), True)
                GctlSetVisible(fmGPV)

                ' *** Scontrino
                fmScontrino.Visible = False

                bRetail = True
            Else
                fmGPV.Visible = False
                ' A document not made at the till gets the locks below only when bCa2InCG is set
                ' just above.
                bRetail = bCa2InCG
            End If

            ' Locks the totals, row-import buttons, payment, discount and expense fields, and
            ' blocks new grid rows. These are the controls the message above says cannot change
            ' because they would alter the document's values.
            If bRetail Then
                ' *** pannello principale
                tlbRettificaTotdoc.Enabled = False

                ' *** ricalcolo colli e quantita da codice a barre
                tlbRicalcolaColliQta.Enabled = False
                tlbInsRiga.Enabled = False

                tlbNotaPrel.Enabled = False
                tlbSelOrdini.Enabled = False
                tlbSelRigheOrdini.Enabled = False
                tlbRigheOrdBarcode.Enabled = False
                ' *** Lotti e Ubicazioni ***
                tlbSelezLottoUbicaz.Enabled = False

                tlbBolleCtoLav.Enabled = False
                tlbBolleCtoVis.Enabled = False
                tlbCarichiProdAperti.Enabled = False

                tlbSelezAcconti.Enabled = False

                ' *** Dettaglio CONAI ***
                tlbDaDettConai.Enabled = False
                tlbScaricaMagaz.Enabled = False

                tlbIntegraRighe.Enabled = False
                tlbSelezArtAcc.Enabled = False
                tlbSelezArtSucc.Enabled = False
                tlbSelezDaTerm.Enabled = False

                tlbDaLista.Enabled = False
                tlbImport.Enabled = False
                ' *** Riga piede da figlio DB ***
                tlbInsRigheDaFigliDB.Enabled = False
                tlbGiub.Enabled = False
                tlbSiub.Enabled = False

                edet_datdoc.Enabled = False
                edEt_conto.Enabled = False
                edEt_codpaga.Enabled = False
                edEt_scopag.Enabled = False
                edEt_scopagaf.Enabled = False
                edEt_datapag.Enabled = False
                edEt_scopag.Enabled = False
                edEt_scont1.Enabled = False
                edEt_scont2.Enabled = False
                ckEt_scorpo.Enabled = False
                ckEt_flspinc.Enabled = False

                ckEt_flboll.Enabled = False

                edEt_codese.Enabled = False
                edEt_listino.Enabled = False
                edEt_speacc.Enabled = False
                edEt_speaccv.Enabled = False
                edEt_speimb.Enabled = False
                edEt_speimbv.Enabled = False
                edEt_abbuono.Enabled = False
                edEt_abbuonov.Enabled = False
                edEt_pagato.Enabled = False
                edEt_pagatov.Enabled = False

                grvRighe.NTSAllowInsert = False
                fmContratti.Enabled = False
                fmPromozioni.Enabled = False

                ' Only bCa2InCG also freezes the header frame, type, causale and warehouse fields.
                ' A till document without that flag keeps these editable.
                If bCa2InCG Then
                    ' *** Intestazione solo in visualizzazione e alcuni campi in testata
                    fmCa.Enabled = False
                    edEt_tipobf.Enabled = False
                    edEt_causale.Enabled = False

                    ' *** causale di copertura e le possibilita di modificare i magazzini
                    edEt_causcap.Enabled = False

                    edEt_magaz.Enabled = False
                    edEt_magaz2.Enabled = False
                    edEt_magimp.Enabled = False

                    tlbRicalcPrzScnPro.Enabled = False
                End If
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Shows the cycle columns only for header type "T", then applies the global options afterwards
    ''' so they always win. For example, a "T" document with CicliEsterni off ends with both cycle
    ''' columns hidden. ec_disbas is disabled in every case.
    ''' </summary>
    Public Overridable Sub AbilitaColonneDistintaBase()
        Try
            If NTSCStr(dsBoll.Tables("TESTA").Rows(0).Item("et_tipork")) = "T" Then
                GctlSetVisible(ec_ciclo)
                GctlSetEnable(ec_ciclo)
                GctlSetVisible(ec_ciclovers)
                GctlSetEnable(ec_ciclovers)
            Else
                ec_ciclo.Visible = False
                ec_ciclo.Enabled = False
                ec_ciclovers.Visible = False
                ec_ciclovers.Enabled = False
            End If
            ec_disbas.Enabled = False
            ' Version columns are hidden for every document type when version handling is off,
            ' including ec_disbasvers, which this method never shows.
            If Not oApp.oGvar.UsaVersioneDistinta Then
                ec_ciclovers.Visible = False
                ec_ciclovers.Enabled = False
                ec_disbasvers.Visible = False
                ec_disbasvers.Enabled = False
            End If
            If Not oApp.oGvar.CicliEsterni Then
                ec_ciclo.Visible = False
                ec_ciclo.Enabled = False
                ec_ciclovers.Visible = False
                ec_ciclovers.Enabled = False
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' Starts from the default labels with Magazzino 2 disabled, so a causale without a second
    ''' causale (tb_causec) cannot keep labels from a previous document. Returns True unless an
    ''' exception occurs.
    ''' </summary>
    Public Overridable Function MagazzinoSecondario() As Boolean
        Dim dtbTemp As New DataTable
        Try
            lbEt_magaz.Text = oApp.Tr(Me, 128657082841250000, "Magazzino 1")
            lbEt_magaz2.Text = oApp.Tr(Me, 128657082900156250, "Magazzino 2")
            edEt_magaz2.Enabled = False
            ' Integer And Boolean: a True comparison converts to -1, so with causale 5 and type
            ' "B" the result is 5 And -1 = 5 (True). Type "T" gives 0 (False) and skips the
            ' lookup.
            If NTSCInt(edEt_causale.Text) And (cbTipoDoc.SelectedValue <> "T") Then
                If oMenu.ValCodiceDb(NTSCInt(edEt_causale.Text).ToString, DittaCorrente, "TABCAUM", "N", , dtbTemp) Then
                    If NTSCInt(dtbTemp.Rows(0).Item("tb_causec")) > 0 Then
                        GctlSetVisEnab(edEt_magaz2, False)
                        ' tb_esist = 1 labels Magazzino 1 as the loading warehouse and Magazzino 2
                        ' as the unloading one; any other value swaps the two labels.
                        If NTSCInt(dtbTemp.Rows(0).Item("tb_esist")) = 1 Then
                            lbEt_magaz.Text = oApp.Tr(Me, 128776118168912000, "Magaz. carico")
                            lbEt_magaz2.Text = oApp.Tr(Me, 128776118237590000, "Magaz. scarico")
                        Else
                            lbEt_magaz2.Text = oApp.Tr(Me, 128776118182328000, "Magaz. carico")
                            lbEt_magaz.Text = oApp.Tr(Me, 128776118249914000, "Magaz. scarico")
                        End If
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' When bAutoOpen is True, copies the header's address fields into a CLE__CLDP argument and
    ''' runs FRMMGANPR as a child. The fields are written back only if the child sets bPar1 to True.
    ''' Returns True when the window is not requested or after the round trip, and False on an
    ''' exception.
    ''' </summary>
    Public Overridable Function ApriAnagraficaPrivata(ByVal bAutoOpen As Boolean) As Boolean
        Dim objNewArg As CLE__CLDP = Nothing
        Try
            If Not bAutoOpen Then
                Return True
            End If

            objNewArg = New CLE__CLDP
            objNewArg.Ditta = DittaCorrente
            objNewArg.strNomProg = "BSVEBOLL"

            With oCleBoll.dttET.Rows(0)
                ' bPar1 starts as False so that only the child can turn it into the signal that
                ' the data was confirmed.
                objNewArg.bPar1 = False
                objNewArg.strPar1 = NTSCStr(.Item("et_andescr1"))
                objNewArg.strPar2 = NTSCStr(.Item("et_andescr2"))
                objNewArg.strPar3 = NTSCStr(.Item("et_anindir"))
                objNewArg.strPar4 = NTSCStr(.Item("et_ancitta"))
                objNewArg.strPar5 = NTSCStr(.Item("et_ancap"))
                ' strParam carries et_anprov and strOpen carries et_ancodfis; the write-back below
                ' uses the same pairing.
                objNewArg.strParam = NTSCStr(.Item("et_anprov"))
                objNewArg.strOpen = NTSCStr(.Item("et_ancodfis"))
            End With

            oMenu.RunChild("SytaVan", "FRMMGANPR", "", DittaCorrente, "", "BNMGDOCU", objNewArg, "", True, True)

            If objNewArg.bPar1 Then
                With oCleBoll.dttET.Rows(0)
                    objNewArg.bPar1 = False
                    .Item("et_andescr1") = objNewArg.strPar1
                    .Item("et_andescr2") = objNewArg.strPar2
                    .Item("et_anindir") = objNewArg.strPar3
                    .Item("et_ancitta") = objNewArg.strPar4
                    .Item("et_ancap") = objNewArg.strPar5
                    .Item("et_anprov") = objNewArg.strParam
                    .Item("et_ancodfis") = objNewArg.strOpen
                End With
                ' Rebuilds the display text from the TESTA row. For example, descr1 "D1", descr2
                ' "D2", address "I", postcode "P", city "C" and province "V" give "D1 D2", then
                ' "I", then "P C (V)" on three lines.
                dsBoll.Tables("TESTA").Rows(0).Item("xx_conto") = dsBoll.Tables("TESTA").Rows(0).Item("et_andescr1").ToString & " " & dsBoll.Tables("TESTA").Rows(0).Item("et_andescr2").ToString & vbCrLf & dsBoll.Tables("TESTA").Rows(0).Item("et_anindir").ToString & vbCrLf & dsBoll.Tables("TESTA").Rows(0).Item("et_ancap").ToString & " " & dsBoll.Tables("TESTA").Rows(0).Item("et_ancitta").ToString & " (" & dsBoll.Tables("TESTA").Rows(0).Item("et_anprov").ToString & ")"
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
            Exit Function
        End Try
    End Function
End Class
