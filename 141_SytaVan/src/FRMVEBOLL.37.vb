' Toolbar handlers for the document's line grid: each reads the current row of grvRighe, and
' sometimes the header in oCleBoll.dttET or the header edit fields, then checks that the action is
' allowed. Two handlers pack the row's values into a CLE__CLDP and open a child program through
' oMenu.RunChild. One shows the rows returned by oCleBoll.GetDettaglioEvasione in a text box, and
' one recalculates the row in place through oCleBoll. Every handler stops on the first failed
' check after showing a message, and passes any exception to GestErr.
Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL
    Inherits SytaVan.FRM__CHIL

    Public Overridable Sub tlbVisDispVariante_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisDispVariante.ItemClick
        Dim d As New CLE__CLDP
        Try

            ' RigaConArticoloOk decides whether the current row can be used; when it returns False
            ' the handler quits without a message of its own.
            If RigaConArticoloOk(False) = False Then
                Exit Sub
            End If

            ' Both the sizing field xxo_codtagl and the warehouse ec_magaz must be non-zero,
            ' because the parameter string below is built from the row's warehouse.
            If NTSCInt(grvRighe.NTSGetCurrentDataRow("xxo_codtagl")) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128577303104218750, "Articolo non gestito a Taglie e colori"))
                Exit Sub
            End If

            If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_magaz")) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129055184370701726, "Magazzino sulla riga non impostato"))
                Exit Sub
            End If

            d.Ditta = DittaCorrente
            d.strNomProg = "BS--HLAP"
            ' Pipe-separated parameters. The article code and the warehouse number each appear
            ' twice. The fixed pairs run from 12 blanks to 12 'z', from 18 blanks to 18 'z', and
            ' from 0 to 999999999 or 9999. Six 'S' and fourteen 'N' are joined with no pipe
            ' between them. The string ends with the multi-warehouse test type and list held in
            ' oCleBoll.
            d.strParam = "".PadLeft(12) & "|" & "".PadLeft(12, "z"c) & "|" _
                       & NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart")) & "|" _
                       & NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart")) & "|" _
                       & NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_magaz")).ToString & "|" _
                       & NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_magaz")).ToString & "|" _
                       & "".PadLeft(18) & "|" _
                       & "".PadLeft(18, "z"c) & "|" _
                       & "0|999999999|0|999999999|0|9999|ARTPROTC|" _
                       & "".PadLeft(6, "S"c) _
                       & "".PadLeft(14, "N"c) & "|" _
                       & "0|0|" & NTSCStr(oCleBoll.nDispMultiMagTestEsistTipo) & "|" _
                       & oCleBoll.strDispMultiMag
            ' The child form receives the whole request through d.
            oMenu.RunChild("SytaVan", "FRMTCDIPT", "", Me.DittaCorrente, "", "BNTCDIPT", d, "", True, True)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbVisualDettaglioEvasione_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisualDettaglioEvasione.ItemClick
        Dim tb As New DataTable
        Dim sBox As String = ""
        Dim sTipoDoc As String = ""
        Dim dr As System.Data.DataRow
        Try

            ' Row 0 of dttET is the document header; its et_tipork must be "W" or ")", the two
            ' types the message names.
            dr = oCleBoll.dttET.Rows(0)
            If dr("et_tipork").ToString <> "W" AndAlso dr("et_tipork").ToString <> ")" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128613552802187500, _
                                       "Attenzione!" & vbCrLf & _
                                       "Funzione abilitata solo per documenti di tipo 'Nota di Prelievo' e " & _
                                       "'Nota di Arrivo'."))
                Exit Sub
            End If


            ' dr is cleared here and later reused as the loop variable over the detail rows.
            dr = Nothing
            ' A missing current row is reported, not passed on, because its ec_riga is the key for
            ' the lookup below.
            If grvRighe.NTSGetCurrentDataRow() Is Nothing Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128613043068906250, _
                                   "Posizionarsi su una riga con codice articolo impostato"))
                Exit Sub
            End If

            ' When GetDettaglioEvasione returns False the handler exits silently; any message is
            ' left to that method.
            If oCleBoll.GetDettaglioEvasione(NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_riga")), tb) = False Then
                Exit Sub
            End If

            ' An empty result means no document has used the row, which is a different case from a
            ' failed lookup.
            If tb.Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128613038545781250, _
                                   "La riga non è stata evasa con nessun documento"))
                Exit Sub
            End If

            sBox = oApp.Tr(Me, 128613039360937500, _
                          "Dettaglio evasione riga: " & vbCrLf & _
                          "Tipo doc/anno/serie/numero/data doc/riga/riga CP:quant." & vbCrLf & vbCrLf)
            For Each dr In tb.Rows
                ' Maps each mm_tipork code to a translated label; a code not listed is shown as
                ' the raw character.
                Select Case dr("mm_tipork").ToString
                    Case "R" : sTipoDoc = oApp.Tr(Me, 128613565975312500, "Impegno cliente")
                    Case "O" : sTipoDoc = oApp.Tr(Me, 128613565998437500, "Ordine fornitore")
                    Case "H" : sTipoDoc = oApp.Tr(Me, 128613566100312500, "Ordine di produzione")
                    Case "X" : sTipoDoc = oApp.Tr(Me, 128613566120468750, "Impegno Trasferimento")
                    Case "Q" : sTipoDoc = oApp.Tr(Me, 128613566135312500, "Preventivo")
                    Case "#" : sTipoDoc = oApp.Tr(Me, 128613566162656250, "Impegno di commessa")
                    Case "V" : sTipoDoc = oApp.Tr(Me, 128613566178437500, "Impegno cliente aperto")
                    Case "$" : sTipoDoc = oApp.Tr(Me, 128613566203437500, "Ordine fornitore aperto")
                    Case "Y" : sTipoDoc = oApp.Tr(Me, 128613566225156250, "Impegno di produzione")
                    Case "A" : sTipoDoc = oApp.Tr(Me, 128613566240781250, "Fatture Imm. emesse")
                    Case "B" : sTipoDoc = oApp.Tr(Me, 128613566254062500, "D.D.T. emessi")
                    Case "C" : sTipoDoc = oApp.Tr(Me, 128613566273281250, "Corrispettivi emessi")
                    Case "D" : sTipoDoc = oApp.Tr(Me, 128613566297968750, "Fatture Diff. emesse")
                    Case "E" : sTipoDoc = oApp.Tr(Me, 128613566317656250, "Note di Addebito emesse")
                    Case "F" : sTipoDoc = oApp.Tr(Me, 128613566333125000, "Ric.Fiscale Emessa")
                    Case "I" : sTipoDoc = oApp.Tr(Me, 128613566347812500, "Riemissione Ric.Fiscali")
                    Case "J" : sTipoDoc = oApp.Tr(Me, 128613566367343750, "Note Accr. ricevute")
                    Case "K" : sTipoDoc = oApp.Tr(Me, 128613566384375000, "Fatture Diff. ricevute")
                    Case "L" : sTipoDoc = oApp.Tr(Me, 128613566446875000, "Fatture Imm. ricevute")
                    Case "M" : sTipoDoc = oApp.Tr(Me, 128613566464218750, "D.D.T. ricevuti")
                    Case "N" : sTipoDoc = oApp.Tr(Me, 128613566478906250, "Note Accr. emesse")
                    Case "P" : sTipoDoc = oApp.Tr(Me, 128613566494375000, "Fatt.Ric.Fisc.Differita")
                    Case "S" : sTipoDoc = oApp.Tr(Me, 128613566508906250, "Fatt.Ric.Fisc. Emessa")
                    Case "T" : sTipoDoc = oApp.Tr(Me, 128613566526718750, "Carico da produz.")
                    Case "U" : sTipoDoc = oApp.Tr(Me, 128613566560625000, "Scarico a produz.")
                    Case "Z" : sTipoDoc = oApp.Tr(Me, 128613566587187500, "Bolle di mov. interna")
                    Case "W" : sTipoDoc = oApp.Tr(Me, 128717324936093750, "Note di Prelievo")
                    Case ")" : sTipoDoc = oApp.Tr(Me, 133156788676798032, "Note di Arrivo")
                    Case "£" : sTipoDoc = oApp.Tr(Me, 129243489434951172, "Note accred. diff. emesse")
                    Case "(" : sTipoDoc = oApp.Tr(Me, 129243489446386719, "Note accred. diff. ricevute")
                    Case Else
                        sTipoDoc = dr("mm_tipork").ToString
                End Select
                ' Each line has the form type/year/series/number/date/row/CP row: quantity,
                ' matching the header. The date is formatted as dd-MM-yyyy and the quantity with
                ' oApp.FormatQta. For example, code "B", series "A", number 15, row 2, CP row 0
                ' gives "D.D.T. emessi/<year>/A/15/<date>/2/0:   " followed by the quantity.
                sBox &= sTipoDoc & "/" & dr("mm_anno").ToString & "/" & _
                        dr("mm_serie").ToString & "/" & dr("mm_numdoc").ToString & "/" & _
                        NTSCDate(dr("tm_datdoc")).ToString("dd-MM-yyyy") & "/" & dr("mm_riga").ToString & "/" & _
                        dr("mm_prriga").ToString & ":   " & _
                        NTSCDec(dr("mm_quant")).ToString(oApp.FormatQta) & vbCrLf
            Next
            ' The finished text is shown in one big box, not one message per row.
            NTSBigBox(sBox, "", 0, True, True, False)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbRicalcolaColliQta_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicalcolaColliQta.ItemClick
        Dim sMsg As String = ""
        Dim diff As Decimal = 0
        Try
            ' Returns quietly when there is no current row or its article code is blank.
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            If NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart")).Trim = "" Then Exit Sub

            With grvRighe.NTSGetCurrentDataRow()

                ' 3.4.2 in presenza di articolo descrittivo o modello forzo i colli = quantita
                If NTSCStr(.Item("ec_codart")) = "D" Or NTSCStr(.Item("ec_codart")) = "M" Then
                    ' bInValidazQuant is True only while ec_colli is written directly. The catch
                    ' block also resets it, so an exception cannot leave the flag set.
                    oCleBoll.bInValidazQuant = True
                    grvRighe.NTSGetCurrentDataRow()("ec_colli") = NTSCDec(grvRighe.NTSGetCurrentDataRow()("ec_quant"))
                    oCleBoll.bInValidazQuant = False
                    ' This branch leaves early, so the price recalculation below never runs when
                    ' colli are forced to the quantity.
                    Exit Sub
                Else
                    ' RicalcolaColliDaQuant works on the row passed to it and derives the colli
                    ' from the row's current quantity.
                    oCleBoll.RicalcolaColliDaQuant(grvRighe.NTSGetCurrentDataRow())
                End If

                ' When ec_umprz is "S", the new colli can change the row's commercial conditions
                ' and values. SettaCondCommerciali runs first, then SettaValoriRiga recomputes the
                ' row from them.
                If .Item("ec_umprz").ToString = "S" Then
                    oCleBoll.SettaCondCommerciali(True, False, False, grvRighe.NTSGetCurrentDataRow(), 0, 0, False)
                    oCleBoll.SettaValoriRiga(grvRighe.NTSGetCurrentDataRow())
                End If

            End With

        Catch ex As Exception
            oCleBoll.bInValidazQuant = False
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbRicalcolaListini_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicalcolaListini.ItemClick
        Dim dPrezzo As Decimal = 0
        Dim d As New CLE__CLDP
        Try
            ' Documents whose header et_tipork is "T" are refused, and the message shows the type
            ' as read from cbTipoDoc.
            If oCleBoll.dttET.Rows(0)("et_tipork").ToString = "T" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129177144414146805, _
                                       "Attenzione!" & vbCrLf & _
                                       "Funzionalità non consentita in presenza di documenti di tipo:" & vbCrLf & _
                                       " --> |'" & cbTipoDoc.Text & "'|."))
                Exit Sub
            End If

            If RigaConArticoloOk(False) = False Then
                Exit Sub
            End If

            ' Rows priced in a unit other than the main one (ec_umprz = "S") are refused, so the
            ' price passed on is always in the main unit.
            If NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_umprz")).Trim = "S" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776115670172000, "Funzionalità non consentita in presenza di una gestione dei prezzi" & vbCrLf & _
                                               "riferiti ad una unità di misura diversa dalla principale."))
                Exit Sub
            End If

            '' prelevo il prezzo in ec_prezzo o ec_prezvalc a  seconda della valuta di riferimento del documento
            If NTSCInt(edEt_valuta.Text) = 0 Then
                dPrezzo = NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_prezzo"))
            Else
                dPrezzo = NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_prezvalc"))
            End If

            ' 3.4.1 potrebbe variare lo sconto 1 e 2 testata (lo sconto pagamento ??)
            ' 3.5.3 se il prezzo è al netto non devo togliere gli eventuali sconti testata
            If oMenu.GetSettingBus("BSMGRCPR", "OPZIONI", ".", "PrezzoBaseLordo", "0", " ", "0") = True Then

            Else
                ' The row's six discounts and ec_scontp are applied one after another, ec_scontv
                ' is subtracted, and then the header discounts scont1, scont2 and scopag are
                ' applied. Example: price 100, row discount 1 of 10 and ec_scontv 5 gives 100 ×
                ' 0.9 − 5 = 85. A header discount 1 of 10 then gives 76.5, if all other discounts
                ' are zero.
                dPrezzo = (dPrezzo * (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_scont1"))) / 100 _
                                   * (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_scont2"))) / 100 _
                                   * (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_scont3"))) / 100 _
                                   * (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_scont4"))) / 100 _
                                   * (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_scont5"))) / 100 _
                                   * (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_scont6"))) / 100 _
                                   * (100 - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_scontp"))) / 100 _
                                   - CLN__STD.NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_scontv"))) _
                          * (100 - CLN__STD.NTSCDec(edEt_scont1.Text)) / 100 _
                          * (100 - CLN__STD.NTSCDec(edEt_scont2.Text)) / 100 _
                          * (100 - CLN__STD.NTSCDec(edEt_scopag.Text)) / 100
                ' The net price is rounded to the number of price decimals that
                ' oMenu.TrovaNdecSuPrzUn returns for the document's currency.
                dPrezzo = CLN__STD.ArrDbl(dPrezzo, oMenu.TrovaNdecSuPrzUn(CLN__STD.NTSCInt(edEt_valuta.Text)))
            End If

            d.Ditta = DittaCorrente
            d.strNomProg = "BSVEBOLL"
            ' The account, currency, phase and quantity go in the numeric slots. The price
            ' computed above goes in dPar5, gross or net depending on the setting.
            d.dPar1 = NTSCInt(edEt_conto.Text)
            d.dPar2 = NTSCInt(edEt_valuta.Text)
            d.dPar3 = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_fase"))
            d.dPar4 = NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_quant"))
            d.dPar5 = dPrezzo
            d.strPar1 = NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_codart"))
            ' The document date is sent as a short date string; the article, the unit and the
            ' net-price flag go in the text slots.
            d.strPar2 = NTSCDate(edet_datdoc.Text).ToShortDateString
            d.strPar3 = NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_ump"))
            d.strPar4 = NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_flprznet"))
            oMenu.RunChild("SytaVan", "FRMMGRCPR", "", Me.DittaCorrente, "", "BNMGRCPR", d, "", True, True)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

End Class
