' Partial form code that sets up a totals and payment screen: which document-type options are
' offered, who the operator is, which refund options appear, whether amounts are shown, and which
' fonts are used. Most choices come from personalization settings read with oCleGsre.LeggiPers.
' That call fills a DataTable and returns whether the setting exists, and the value is taken from
' column "val". The document header comes from oCleGsre.dttEt row 0 and the lines from
' oCleGsre.dttEc. VerificaPraticheDisponibili reads the Enabled state of the document options that
' VerificaDocumentiAbilitati sets. Every method hands any exception to GestError, and the Boolean
' functions then return their default False.
Imports DevExpress.Utils.Win
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL



Partial Public Class FRMRETOTA
    Inherits FRM__CHIL

#Region "Controlli e variabili definiti dall'utente"

#End Region

    ''' <summary>
    ''' Only switches options on, or hides them afterwards, so any option that no branch touches
    ''' keeps whatever Enabled and Visible state it already had.
    ''' </summary>
    Public Overridable Sub VerificaDocumentiAbilitati()
        Try
            Dim strDocum As String
            Dim i As Integer

            ' Outside the till flow (strTipo other than "C"), the single type in header et_tipork
            ' enables exactly one option; for example, "B" shows only opDDT, and an unlisted code
            ' enables nothing.
            If oCleGsre.strTipo <> "C" Then
                'Flusso di gestione ordine                
                strDocum = NTSCStr(oCleGsre.dttEt.Rows(0).Item("et_tipork"))
                Select Case strDocum
                    Case "A"
                        opFattura.Enabled = True
                        opFattura.Visible = True
                    Case "B"
                        opDDT.Enabled = True
                        opDDT.Visible = True
                    Case "C"
                        opCorrispettivo.Enabled = True
                        opCorrispettivo.Visible = True
                    Case "F"
                        opRicFisc.Enabled = True
                        opRicFisc.Visible = True
                    Case "N"
                        opNotaAcc.Enabled = True
                        opNotaAcc.Visible = True
                    Case "Q"
                        opPreventivo.Enabled = True
                        opPreventivo.Visible = True
                    Case "R"
                        opImpClie.Enabled = True
                        opImpClie.Visible = True
                    Case "S"
                        opFattRicFis.Enabled = True
                        opFattRicFis.Visible = True
                    Case "Z"
                        opBollaMov.Enabled = True
                        opBollaMov.Visible = True
                End Select
            Else
                'Gestione flusso di fatturazione punto cassa
                'Leggo la variabile personalizzata per la gestione delle operazioni abilitate su ogni tipo di documento.
                Dim bAttivaScontrino As Boolean
                VerificaAttivazioneScontrino()

                Dim dttDocum As New DataTable
                ' When the setting exists, dttDocum holds one row per allowed document code; when
                ' it is missing, no option is enabled from the setting.
                bAttivaScontrino = oCleGsre.LeggiPers("RetailDocAbilitati", dttDocum)
                If bAttivaScontrino Then
                    ' With exactly one allowed code, the header type is overwritten with it, so
                    ' the document type is forced; with several codes the header is left as it
                    ' was.
                    If dttDocum.Rows.Count = 1 Then
                        'E' stato definito un solo documento di vendita punto cassa, imposto quello.
                        oCleGsre.dttEt.Rows(0).Item("et_tipork") = dttDocum.Rows(0).Item("val")
                    End If
                    For i = 0 To dttDocum.Rows.Count - 1
                        strDocum = NTSCStr(dttDocum.Rows(i).Item("val"))
                        If strDocum = "A" Then
                            opFattura.Enabled = True
                            opFattura.Visible = True

                        ElseIf strDocum = "B" Then
                            ' During a gift card sale, the DDT, credit note, quote and customer
                            ' order options stay hidden and disabled even when the setting allows
                            ' them.
                            opDDT.Enabled = Not oCleGsre.bInVenditaGiftCard
                            opDDT.Visible = Not oCleGsre.bInVenditaGiftCard
                        ElseIf strDocum = "C" Then
                            opCorrispettivo.Enabled = True
                            opCorrispettivo.Visible = True
                        ElseIf strDocum = "F" Then
                            opRicFisc.Enabled = True
                            opRicFisc.Visible = True
                        ElseIf strDocum = "N" Then
                            opNotaAcc.Enabled = Not oCleGsre.bInVenditaGiftCard
                            opNotaAcc.Visible = Not oCleGsre.bInVenditaGiftCard
                        ElseIf strDocum = "Q" Then
                            ' Quote and customer order also need bModOR; when it is False these
                            ' options are left untouched rather than hidden.
                            If oCleGsre.bModOR Then
                                opPreventivo.Enabled = Not oCleGsre.bInVenditaGiftCard
                                opPreventivo.Visible = Not oCleGsre.bInVenditaGiftCard
                            End If
                        ElseIf strDocum = "R" Then
                            If oCleGsre.bModOR Then
                                opImpClie.Enabled = Not oCleGsre.bInVenditaGiftCard
                                opImpClie.Visible = Not oCleGsre.bInVenditaGiftCard
                            End If
                        ElseIf strDocum = "S" Then
                            opFattRicFis.Enabled = True
                            opFattRicFis.Visible = True
                        ElseIf strDocum = "Z" Then
                            opBollaMov.Enabled = True
                            opBollaMov.Visible = True
                        End If
                    Next i
                End If
                'Se il cliente generico non è prepagato pulisco tutti i tipi documento possibili! 
                'Gestione del caso in cui cambio cliente diventando generico. Assegno all'ordine il tipo documento corrispettivo.
                If oCleGsre.lClienteGenerico = NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_conto")) Then
                    opFattura.Enabled = False
                    opFattura.Visible = False
                    opDDT.Enabled = False
                    opDDT.Visible = False
                    opNotaAcc.Enabled = False
                    opNotaAcc.Visible = False
                    opPreventivo.Enabled = False
                    opPreventivo.Visible = False
                    opImpClie.Enabled = False
                    opImpClie.Visible = False
                    opFattRicFis.Enabled = False
                    opFattRicFis.Visible = False
                End If
            End If

            'Se il tipo documento inserito è un R, disabilito tutti i tipi documento che comportano creazione del documento
            If oCleGsre.dttEc.Select("ec_ortipo = 'R'").Length > 0 Then
                opPreventivo.Visible = False
                opImpClie.Visible = False
            End If
            'Lo stesso per i preventivi
            If oCleGsre.dttEc.Select("ec_ortipo = 'Q'").Length > 0 Then
                opPreventivo.Visible = False
            End If
            ' An automatic down-payment document leaves just invoice, corrispettivo, ricevuta
            ' fiscale, invoice with ricevuta fiscale and any option this block does not touch.
            If oCleGsre.bGenerazioneDocumentoAccontoAutomatica Then
                opDDT.Enabled = False
                opDDT.Visible = False
                opPreventivo.Enabled = False
                opPreventivo.Visible = False
                opImpClie.Enabled = False
                opImpClie.Visible = False
                opNotaAcc.Enabled = False
                opNotaAcc.Visible = False
                opBollaMov.Enabled = False
                opBollaMov.Visible = False
            End If
        Catch ex As Exception
            ' The error is reported and the method returns normally, so any options changed before
            ' the failure keep their new state.
            Dim strRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub AbilitaGestioneOperatore()
        Dim dttPers As New DataTable
        Dim bRes As Boolean
        Dim bCambiato As Boolean
        Try
            ' The Boolean in the first row drives all four operator fields together; if the
            ' setting is missing, their visibility is left unchanged.
            bRes = oCleGsre.LeggiPers("RetailCambioUtente", dttPers)
            If bRes Then
                lbOperat.Visible = CBool(dttPers.Rows(0).Item("val"))
                edOperat.Visible = CBool(dttPers.Rows(0).Item("val"))
                lbResoOperat.Visible = CBool(dttPers.Rows(0).Item("val"))
                edResoOperat.Visible = CBool(dttPers.Rows(0).Item("val"))
            End If
            bCambiato = oCleGsre.LeggiPers("RetailCambioUtenteObbligo", dttPers)
            If bCambiato Then
                ' When the change of operator is mandatory, edOperat always takes strOperatore,
                ' even if it is blank. Otherwise a blank operator falls back to the logged-in
                ' user; for example, strOperatore "  " gives oApp.User.Nome.
                bCambiato = CBool(dttPers.Rows(0).Item("val"))
                If bCambiato Then
                    edOperat.Text = oCleGsre.strOperatore
                Else
                    If oCleGsre.strOperatore.Trim <> "" Then
                        edOperat.Text = oCleGsre.strOperatore
                    Else
                        edOperat.Text = oApp.User.Nome
                    End If
                End If
            Else
                If oCleGsre.strOperatore.Trim <> "" Then
                    edOperat.Text = oCleGsre.strOperatore
                Else
                    edOperat.Text = oApp.User.Nome
                End If
            End If
            ' The return operator always mirrors the operator chosen above.
            edResoOperat.Text = edOperat.Text
        Catch ex As Exception
            Dim strRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub VerificaPraticheDisponibili()
        Try
            ' When the return tab is disabled, nothing changes and the radio handler at the end is
            ' not run either.
            If Not tpReso.Enable Then Exit Sub
            If oCleGsre.strTipo = "C" Then 'Gestione resi per scontrini fiscali.
                ' Cash and card refunds depend on the document options set by
                ' VerificaDocumentiAbilitati: they are hidden when neither corrispettivo nor
                ' ricevuta fiscale is enabled.
                If Not opCorrispettivo.Enabled AndAlso Not opRicFisc.Enabled Then
                    opContanti.Visible = False
                    opTessera.Visible = False
                End If
                If Not opBollaMov.Enabled Then
                    opBuono.Visible = False
                End If
                'Verifico la correttezza del tipo iva
                If oCleGsre.dttEc.Select("ec_codiva = " & NTSCInt(oCleGsre.dttEc.Rows(0).Item("ec_codiva"))).Length < oCleGsre.dttEc.Rows.Count Then
                    opBuono.Visible = False
                End If
                'Tessera non movimentata o non prepagata
                If oCleGsre.dttTessera Is Nothing OrElse oCleGsre.dttTessera.Rows.Count = 0 OrElse NTSCStr(oCleGsre.dttTessera.Rows(0).Item("tb_prepagata")) = "N" Then
                    opTessera.Visible = False
                End If
            Else 'Gestione del reso per ordini o resi gestiti da ordine
                ' For returns handled through an order, each refund option is visible only if it
                ' is already checked, so only the chosen method is shown.
                opContanti.Visible = opContanti.Checked
                opBuono.Visible = opBuono.Checked
                opTessera.Visible = opTessera.Checked
                If opBuono.Checked Then
                    lbBuonoGenerato.Visible = True
                    lbXx_barcodebuono.Visible = True
                End If
            End If
            ' Runs the radio-button change handler directly, with no sender or event data, so it
            ' acts on the visibility just set.
            RadioButtonReso_CheckedChanged(Nothing, Nothing)
        Catch ex As Exception
            Dim strRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Hides every amount, payment and change control on this form, then asks the parent form to
    ''' hide its own prices.
    ''' </summary>
    Public Overridable Function BloccaVisPrezzi() As Boolean
        Try
            edxx_totimpon.Visible = False
            edXx_totiva.Visible = False
            edPercAbbuono.Visible = False
            edXx_dapagare.Visible = False
            edEt_pagato.Visible = False
            edEt_pagato2.Visible = False
            edEt_resto.Visible = False
            edEt_abbuono.Visible = False
            edEt_scopag.Visible = False
            lbEt_scopag.Visible = False
            lbTotale.Visible = False
            lbXx_totiva.Visible = False
            lbAbbuono.Visible = False
            imgArrow.Visible = False
            lbDaPagare.Visible = False
            cmdPaga1.Visible = False
            cmdPaga2.Visible = False
            lbResto.Visible = False
            lbBarra2.Visible = False
            lbRiga2.Visible = False
            cmdSalda.Visible = False
            frmParent.BloccaVisPrezzi()
            Return True
        Catch ex As Exception
            Dim strRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Undoes BloccaVisPrezzi for the same set of controls, passing each one to GctlSetVisEnab with
    ''' True, and then unblocks the parent form as well.
    ''' </summary>
    Public Overridable Function SbloccaVisPrezzi() As Boolean
        Try
            GctlSetVisEnab(edxx_totimpon, True)
            GctlSetVisEnab(edXx_totiva, True)
            GctlSetVisEnab(edPercAbbuono, True)
            GctlSetVisEnab(edXx_dapagare, True)
            GctlSetVisEnab(edEt_pagato, True)
            GctlSetVisEnab(edEt_pagato2, True)
            GctlSetVisEnab(edEt_resto, True)
            GctlSetVisEnab(edEt_abbuono, True)
            GctlSetVisEnab(edEt_scopag, True)
            GctlSetVisEnab(lbEt_scopag, True)
            GctlSetVisEnab(lbTotale, True)
            GctlSetVisEnab(lbXx_totiva, True)
            GctlSetVisEnab(lbAbbuono, True)
            GctlSetVisEnab(imgArrow, True)
            GctlSetVisEnab(lbDaPagare, True)
            GctlSetVisEnab(cmdPaga1, True)
            GctlSetVisEnab(cmdPaga2, True)
            GctlSetVisEnab(lbResto, True)
            GctlSetVisEnab(lbBarra2, True)
            GctlSetVisEnab(lbRiga2, True)
            GctlSetVisEnab(cmdSalda, True)
            frmParent.SbloccaVisPrezzi()
            Return True
        Catch ex As Exception
            Dim strRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function


    Public Overridable Function ModificaMaschera() As Boolean
        Try
            Dim dttAbilita As New DataTable
            Dim bRis As Boolean

            Dim strFontName As String
            Dim dFont As Decimal
            ' Each setting changes one control's Enabled state only when the setting exists;
            ' otherwise the control keeps its designer state.
            bRis = oCleGsre.LeggiPers("RetailSerieEnab", dttAbilita)
            If bRis = True Then edSerieDoc.Enabled = CBool(dttAbilita.Rows(0).Item("val"))
            bRis = oCleGsre.LeggiPers("RetailTpbfEnab", dttAbilita)
            If bRis = True Then edEt_tipobf.Enabled = CBool(dttAbilita.Rows(0).Item("val"))
            bRis = oCleGsre.LeggiPers("RetailScorpoEnab", dttAbilita)
            If bRis = True Then ckEt_scorpo.Enabled = CBool(dttAbilita.Rows(0).Item("val"))
            bRis = oCleGsre.LeggiPers("RetailPaga1Enab", dttAbilita)
            If bRis = True Then cmdPaga2.Enabled = CBool(dttAbilita.Rows(0).Item("val"))
            bRis = oCleGsre.LeggiPers("RetailPaga2Enab", dttAbilita)
            If bRis = True Then cmdPaga1.Enabled = CBool(dttAbilita.Rows(0).Item("val"))
            bRis = oCleGsre.LeggiPers("RetailAltreInfoEnab", dttAbilita)
            If bRis = True Then pnInfo.Enabled = CBool(dttAbilita.Rows(0).Item("val"))
            bRis = oCleGsre.LeggiPers("RetailCAEnab", dttAbilita)
            If bRis = True Then fmCa.Enabled = CBool(dttAbilita.Rows(0).Item("val"))

            ' Font size and name come from menu options, with defaults "8,25" and "Tahoma". The
            ' whole control tree is walked only when either value differs from 8.25 or Tahoma.
            dFont = NTSCDec(oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "DimFont", "8,25", ".", "8,25"))
            strFontName = oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")
            'L'estetica consigliata è tahoma 8.25 senza grassetti
            If dFont <> 8.25 Or strFontName <> "Tahoma" Then
                ImpostaFont(Me, strFontName, dFont)
            End If
            'Gestione validità CA/CI
            If Not (oCleGsre.bModCAE Or oCleGsre.bModCI) Then fmCa.Enabled = False
            Return True
        Catch ex As Exception
            Dim strRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function ImpostaFont(ByVal oControl As Control, ByVal strFontName As String, ByVal dFont As Decimal) As Boolean
        Try
            'Verifico il font del controllo.
            Dim styleFont As System.Drawing.FontStyle
            Dim dimFont As System.Single
            Dim i As Integer

            ' Only one style is kept, in the order Bold, Italic, Strikeout, Underline; for
            ' example, a bold italic font becomes plain bold.
            styleFont = FontStyle.Regular
            If oControl.Font.Bold Then
                styleFont = FontStyle.Bold
            ElseIf oControl.Font.Italic Then
                styleFont = FontStyle.Italic
            ElseIf oControl.Font.Strikeout Then
                styleFont = FontStyle.Strikeout
            ElseIf oControl.Font.Underline Then
                styleFont = FontStyle.Underline
            End If
            ' Only controls still at 8.25 take the requested size, so a control sized 10 keeps 10.
            If oControl.Font.Size = 8.25 Then
                '8.25 è il limite minimo possibile ed è pure il font che non ha grassetti
                dimFont = CSng(dFont)
            Else
                dimFont = oControl.Font.Size
            End If
            'Il setting del font tahoma e dimensione 8 va imposto su tutti i
            'componenti coinvolti solo nel caso in cui non sia stato impostato nessun font
            'sul component stesso
            If oControl.GetType.ToString = "SytaVan.NTSComboBox" Or oControl.GetType.ToString = "SytaVan.NTSTextBoxNum" Or _
                oControl.GetType.ToString = "SytaVan.NTSTextBoxStr" Or oControl.GetType.ToString = "SytaVan.NTSTextBoxData" _
                Or oControl.GetType.ToString = "SytaVan.NTSMemoBox" _
                Then
                oControl.Font = New Font(strFontName, dimFont, styleFont)
            ElseIf oControl.GetType.ToString = "SytaVan.NTSGrid" Then
                'Parte che dovrebbe regolare i font di griglia e intestazioni di griglia. 
                DirectCast(DirectCast(oControl, SytaVan.NTSGrid).MainView, SytaVan.NTSGridView).Appearance.Row.Font = New Font(strFontName, dimFont, styleFont)
                DirectCast(DirectCast(oControl, SytaVan.NTSGrid).MainView, SytaVan.NTSGridView).Appearance.HeaderPanel.Font = New Font(strFontName, dimFont, styleFont)
            Else
                oControl.Font = New Font(strFontName, oControl.Font.Size, styleFont)
            End If
            ' Recurses into the children with the original dFont, so each child makes its own 8.25
            ' size check.
            For i = 0 To oControl.Controls.Count - 1
                ImpostaFont(oControl.Controls(i), strFontName, dFont)
            Next
            Return True
        Catch ex As Exception
            Dim strRis As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

End Class
