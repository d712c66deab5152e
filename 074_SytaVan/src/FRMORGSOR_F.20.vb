' Four toolbar handlers act on the focused row of grvRighe for the document held in oCleGsor,
' whose header is read from the first row of dttET. One lists the documents that fulfilled the row
' in a message box, and another recomputes ec_colli from ec_quant. A third sends the row's pricing
' to the FRMVECOPA child through a one-row DataTable, and the fourth opens the linked open order
' with an "APRI;..." parameter string. Each handler stops early on failed checks and sends any
' exception to GestError.
Imports SytaVan.CLN__STD

Partial Public Class FRMORGSOR_F
    Inherits FRM__CHIL

#Region " Variabili "

#End Region

#Region " XtraGridpane - Dichiarazioni"




#End Region

    '********************************************************************************************
    Public Overridable Sub tlbVisDettEvasione_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbVisDettEvasione.ItemClick
        'Visualizza il dettaglio delle evasioni (impegni) sulla generazione di altri documenti
        '********************************************************************************************

        Dim dttPar As New DataTable
        Dim strMess As String = ""
        Dim strDesc As String = ""

        Try
            ' The document type comes from the first header row of dttET. Only type "Q" is refused
            ' here, and every other type goes on to the row checks.
            Select Case CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString
                Case "Q"
                    oApp.MsgBoxErr(oApp.Tr(Me, 128613552802187500, "Funzione non abilitata per documenti di tipo 'Preventivo'"))
                    Exit Sub
            End Select

            'Verifico se è posizionato su righe articolo
            If Me.grvRighe.NTSGetCurrentDataRow Is Nothing Then
                ' NTSGetCurrentDataRow gives Nothing when no grid row is focused, so the handler
                ' stops before any later line reads from it.
                oApp.MsgBoxErr(oApp.Tr(Me, 128613043068906250, "Posizionarsi su una riga con codice articolo impostato"))
                Exit Sub
            End If

            'Verifico se è stato trasformato qta evase=qta preev=0
            If NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_quaeva")) = 0 And NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_quapre")) = 0 Then
                ' Both quantities go through NTSCDec before the test, so a DBNull counts as zero.
                ' The row is refused only when both are zero, so ec_quaeva 0 with ec_quapre 3
                ' still passes.
                oApp.MsgBoxErr(oApp.Tr(Me, 128776135108700000, "La riga non è stata evasa con nessun documento"))
                Exit Sub
            End If

            'determino i dettagli di evasione
            If Not oCleGsor.GetDettaglioEvasione(NTSCInt(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_riga")), dttPar) Then
                ' GetDettaglioEvasione is called with the row number ec_riga and dttPar. On False
                ' the handler leaves without showing a message of its own.
                Exit Sub
            End If

            'se non ho trovato un documento evaso esco
            If dttPar.Rows.Count = 0 Then
                ' A successful call can still leave dttPar empty, and this second check covers
                ' that case.
                oApp.MsgBoxErr(oApp.Tr(Me, 128613038545781250, "La riga non è stata evasa con nessun documento"))
                Exit Sub
            End If

            ' The whole header, including the column legend line, is passed to Tr as one default
            ' text.
            strMess = oApp.Tr(Me, 128613039360937500, "Dettaglio evasione riga: " & vbCrLf &
                                                       "Tipo doc/anno/serie/numero/riga/quant." & vbCrLf & vbCrLf)

            Dim rRecord As DataRow
            Dim cTipo As String
            ' Each row of dttPar adds one line to the message, in the order the table holds them.
            For Each rRecord In dttPar.Rows
                cTipo = rRecord.Item("mm_tipork").ToString
                ' The one-character mm_tipork code picks a translated label for the line.
                Select Case cTipo
                    Case "R" : strDesc = oApp.Tr(Me, 128613565975312500, "Impegno cliente")
                    Case "O" : strDesc = oApp.Tr(Me, 128613565998437500, "Ordine fornitore")
                    Case "H" : strDesc = oApp.Tr(Me, 128613566100312500, "Ordine di produzione")
                    Case "X" : strDesc = oApp.Tr(Me, 128613566120468750, "Impegno Trasferimento")
                    Case "Q" : strDesc = oApp.Tr(Me, 128613566135312500, "Preventivo")
                    Case "#" : strDesc = oApp.Tr(Me, 128613566162656250, "Impegno di commessa")
                    Case "V" : strDesc = oApp.Tr(Me, 128613566178437500, "Impegno cliente aperto")
                    Case "$" : strDesc = oApp.Tr(Me, 128613566203437500, "Ordine fornitore aperto")
                    Case "Y" : strDesc = oApp.Tr(Me, 128613566225156250, "Impegno di produzione")
                    Case "A" : strDesc = oApp.Tr(Me, 128613566240781250, "Fatture Imm. emesse")
                    Case "B" : strDesc = oApp.Tr(Me, 128613566254062500, "D.D.T. emessi")
                    Case "C" : strDesc = oApp.Tr(Me, 128613566273281250, "Corrispettivi emessi")
                    Case "D" : strDesc = oApp.Tr(Me, 128613566297968750, "Fatture Diff. emesse")
                    Case "E" : strDesc = oApp.Tr(Me, 128613566317656250, "Note di Addebito emesse")
                    Case "F" : strDesc = oApp.Tr(Me, 128613566333125000, "Ric.Fiscale Emessa")
                    Case "I" : strDesc = oApp.Tr(Me, 128613566347812500, "Riemissione Ric.Fiscali")
                    Case "J" : strDesc = oApp.Tr(Me, 128613566367343750, "Note Accr. ricevute")
                    Case "K" : strDesc = oApp.Tr(Me, 128613566384375000, "Fatture Diff. ricevute")
                    Case "L" : strDesc = oApp.Tr(Me, 128613566446875000, "Fatture Imm. ricevute")
                    Case "M" : strDesc = oApp.Tr(Me, 128613566464218750, "D.D.T. ricevuti")
                    Case "N" : strDesc = oApp.Tr(Me, 128613566478906250, "Note Accr. emesse")
                    Case "P" : strDesc = oApp.Tr(Me, 128613566494375000, "Fatt.Ric.Fisc.Differita")
                    Case "S" : strDesc = oApp.Tr(Me, 128613566508906250, "Fatt.Ric.Fisc. Emessa")
                    Case "T" : strDesc = oApp.Tr(Me, 128613566526718750, "Carico da produz.")
                    Case "U" : strDesc = oApp.Tr(Me, 128613566560625000, "Scarico a produz.")
                    Case "Z" : strDesc = oApp.Tr(Me, 128613566587187500, "Bolle di mov. interna")
                    Case "W" : strDesc = oApp.Tr(Me, 128717324936093750, "Note di prelievo")
                    Case Else
                        ' An unknown code shows as its raw text, so no row of dttPar is dropped
                        ' from the list.
                        strDesc = rRecord.Item("mm_tipork").ToString
                End Select
                ' Each line has the form label/anno/serie/numdoc/riga:   quantity. For example,
                ' code "B", series "A", number 15 and row 3 give "D.D.T. emessi/<anno>/A/15/3:"
                ' followed by mm_qtadisimp formatted with oApp.FormatQta.
                strMess &= strDesc & "/" & rRecord.Item("mm_anno").ToString & "/" & _
                                        rRecord.Item("mm_serie").ToString & "/" & _
                                        rRecord.Item("mm_numdoc").ToString & "/" & _
                                        rRecord.Item("mm_riga").ToString & ":   " & _
                                        NTSCDec(rRecord.Item("mm_qtadisimp")).ToString(oApp.FormatQta) & vbCrLf
            Next

            ' All lines appear in a single info box, so a row fulfilled by many documents gives a
            ' long message.
            oApp.MsgBoxInfo(strMess)

        Catch ex As Exception
            Dim strMsgErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '********************************************************************************************
    Public Overridable Sub tlbRicalcolaColliQta_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicalcolaColliQta.ItemClick
        'Viene ricalcolata la quantità in Colli in base alla quantità
        '********************************************************************************************

        Dim strMess As String = ""
        ' The value passed to ConvQuantUM here is what gets written to ec_colli when the call
        ' returns True.
        Dim dblCalc As Decimal

        Try

            ' With no focused row there is nothing to convert, and the handler exits without a
            ' message.
            If Me.grvRighe.NTSGetCurrentDataRow Is Nothing Then Exit Sub
            ' Rows with a blank article code are skipped silently.
            If NTSCStr(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_codart")).Trim = "" Then Exit Sub

            With Me.grvRighe.NTSGetCurrentDataRow

                ' When ec_codart is "D" or "M", ec_colli is copied straight from ec_quant with no
                ' unit conversion. The Exit Sub then skips the ec_umprz recalculation further
                ' down.
                If NTSCStr(.Item("ec_codart")) = "D" Or NTSCStr(.Item("ec_codart")) = "M" Then
                    ' bInValidazQuant is raised only around the write to ec_colli and lowered
                    ' right after it. The Catch block lowers it too, so an exception cannot leave
                    ' it set.
                    CType(oCleGsor, CLEMGDOCU).bInValidazQuant = True
                    Me.grvRighe.NTSGetCurrentDataRow.Item("ec_colli") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_quant"))
                    CType(oCleGsor, CLEMGDOCU).bInValidazQuant = False
                    Exit Sub
                Else
                    ' The call receives the article, ec_ump, ec_quant, the three measures,
                    ' ec_unmis and oApp.NDecQta decimals. ec_colli is written only when it returns
                    ' True; on False the row keeps its old colli.
                    If CType(CType(oCleGsor, CLE__BASN).oCleComm, CLELBMENU).ConvQuantUM(DittaCorrente, .Item("ec_codart").ToString, .Item("ec_ump").ToString, _
                                                 NTSCDec(.Item("ec_quant")), NTSCDec(.Item("ec_misura1")), NTSCDec(.Item("ec_misura2")), NTSCDec(.Item("ec_misura3")), .Item("ec_unmis").ToString, _
                                                 dblCalc, strMess, oApp.NDecQta, ".", ".", -1, ".", -1, ".", ".") Then
                        CType(oCleGsor, CLEMGDOCU).bInValidazQuant = True
                        .Item("ec_colli") = dblCalc
                        CType(oCleGsor, CLEMGDOCU).bInValidazQuant = False
                        ' strMess is shown even after a successful conversion, once the new value
                        ' is already in place.
                        If strMess <> "" Then
                            oApp.MsgBoxErr(strMess)
                        End If
                    End If
                End If

                ' This step runs whether or not the conversion succeeded. For rows priced on a
                ' unit other than the main one, the commercial conditions are set and then the row
                ' values are recomputed, in that order.
                If .Item("ec_umprz").ToString = "S" Then
                    CType(oCleGsor, CLEMGDOCU).SettaCondCommerciali(True, False, False, Me.grvRighe.NTSGetCurrentDataRow, 0, 0, False)
                    CType(oCleGsor, CLEMGDOCU).SettaValoriRiga(Me.grvRighe.NTSGetCurrentDataRow)
                End If

            End With

        Catch ex As Exception
            ' This resets the flag when the exception came between raising and lowering it.
            CType(oCleGsor, CLEMGDOCU).bInValidazQuant = False
            Dim strMsgErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '********************************************************************************************
    Public Overridable Sub tlbSalvaCondPart_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalvaCondPart.ItemClick
        'Permette di salvare le condizioni particolari effettuando la chiamata al programma Vendite/Acquisti
        '********************************************************************************************

        Dim ClwVave As New CLE__CLDP
        ' This single-row table is the only data carrier handed to the called program, through
        ' ClwVave.ctlPar1.
        Dim dttTabella As New DataTable
        ' It stays 0 unless the document type is "H" and a matching ATTIVIT row exists.
        Dim nCodLavo As Integer = 0
        Dim aCondizioni() As DataRow = Nothing
        Dim dPrezzo As Decimal

        Try

            ' The handler continues only when RigaConArticoloOk(False) returns True.
            If RigaConArticoloOk(False) = False Then Exit Sub

            ' Rows whose price refers to a different unit of measure are refused before any data
            ' is gathered.
            If NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_umprz")).Trim = "S" Then
                'Vi è un prezzo riferito ad una unità di misura diversa dalla principale
                oApp.MsgBoxErr(oApp.Tr(Me, 128776135934832000, "Funzionalità non consentita in presenza di una gestione dei prezzi" & vbCrLf & _
                                             "riferiti ad una unità di misura diversa dalla principale."))
                Exit Sub
            End If

            ' Type "H" is allowed only when bTerzista is set. Documents of any other type pass
            ' this check.
            If CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString = "H" And Not CType(oCleGsor, CLEMGDOCU).bTerzista Then
                'Funzione abilitata solo sui documenti di prod. a terzista
                oApp.MsgBoxErr(oApp.Tr(Me, 128576533131562500, "Funzione abilitata solo su Ordini di produzione a terzisti e non interni."))
                Exit Sub
            End If
            'Devo valorizzare la bLastControl tramite l'evento LostFocus
            'su tutti i campi della griglia del corpo,prima di richiamare la 
            'maschera per le condizioni particolari.
            ValidaLastControl()

            ' The column names and types set here are the whole set of values sent to the called
            ' program.
            With dttTabella
                .Columns.Add("conto", GetType(Integer))
                .Columns.Add("coddest", GetType(Integer))
                .Columns.Add("valuta", GetType(Integer))
                .Columns.Add("agente", GetType(Integer))
                .Columns.Add("agente2", GetType(Integer))
                .Columns.Add("datdoc", GetType(String))
                .Columns.Add("codart", GetType(String))
                .Columns.Add("fase", GetType(Integer))
                .Columns.Add("quant", GetType(Decimal))
                .Columns.Add("prezzo", GetType(Decimal))
                .Columns.Add("prezvalc", GetType(Decimal))
                .Columns.Add("prznet", GetType(String))
                .Columns.Add("perqta", GetType(Integer))
                .Columns.Add("ump", GetType(String))
                .Columns.Add("scont1", GetType(Decimal))
                .Columns.Add("scont2", GetType(Decimal))
                .Columns.Add("scont3", GetType(Decimal))
                .Columns.Add("scont4", GetType(Decimal))
                .Columns.Add("scont5", GetType(Decimal))
                .Columns.Add("scont6", GetType(Decimal))
                .Columns.Add("provv", GetType(Decimal))
                .Columns.Add("provv2", GetType(Decimal))
                .Columns.Add("codlavo", GetType(Integer))
                .Columns.Add("codtpro", GetType(Integer))

                ' For "H" documents, codlavo is taken from the first ATTIVIT row for this ec_riga,
                ' sorted by at_riga and then at_fase. For example, phases 20 and 10 give the
                ' at_codlavo of phase 10.
                If CType(oCleGsor, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString = "H" Then
                    'ricavo codice lavorazione
                    nCodLavo = 0
                    aCondizioni = dsGsor.Tables("ATTIVIT").Select("at_riga = " + Me.grvRighe.NTSGetCurrentDataRow.Item("ec_riga").ToString, "at_riga, at_fase")
                    If aCondizioni.Length > 0 Then
                        nCodLavo = NTSCInt(aCondizioni(0).Item("at_codlavo"))
                    End If
                End If

                ' With ckEt_scorpo checked, ec_preziva is sent as "prezzo"; otherwise ec_prezzo is
                ' sent.
                If CType(Me.ckEt_scorpo, DevExpress.XtraEditors.CheckEdit).Checked Then
                    dPrezzo = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_preziva"))
                Else
                    dPrezzo = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_prezzo"))
                End If

                ' The table is new and empty, so Rows(0) in the next block is the row just added.
                .Rows.Add(.NewRow)
                With .Rows(0)
                    .Item("conto") = NTSCInt(Me.edEt_conto.Text)
                    .Item("coddest") = NTSCInt(Me.edEt_coddest.Text)
                    .Item("valuta") = NTSCInt(Me.edEt_valuta.Text)
                    .Item("agente") = NTSCInt(Me.edEt_codagen.Text)
                    ' agente2 is always sent as 0 and is not read from the form.
                    .Item("agente2") = 0
                    ' The date goes as a short-date string in the current culture, not as a Date
                    ' value.
                    .Item("datdoc") = NTSCDate(Me.edet_datdoc.Text).ToShortDateString
                    .Item("codart") = NTSCStr(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_codart"))
                    .Item("fase") = NTSCInt(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_fase"))
                    .Item("quant") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_quant"))
                    .Item("prezzo") = dPrezzo
                    .Item("prezvalc") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_prezvalc"))
                    .Item("prznet") = NTSCStr(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_flprznet"))
                    .Item("perqta") = NTSCInt(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_perqta"))
                    .Item("ump") = NTSCStr(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_ump"))
                    .Item("scont1") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_scont1"))
                    .Item("scont2") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_scont2"))
                    .Item("scont3") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_scont3"))
                    .Item("scont4") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_scont4"))
                    .Item("scont5") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_scont5"))
                    .Item("scont6") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_scont6"))
                    .Item("provv") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_provv"))
                    .Item("provv2") = NTSCDec(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_provv2"))
                    .Item("codlavo") = nCodLavo
                    .Item("codtpro") = NTSCInt(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_codtpro"))
                End With
            End With

            ' AcceptChanges leaves the single row in the Unchanged state before the table is
            ' handed over.
            dttTabella.AcceptChanges()

            'Uso la proprietà Ditta in quanto fin da subito il BNVECOPA
            'glie la passa.

            ClwVave.Ditta = DittaCorrente
            ' strNomProg names the caller as BNORGSOR, and bPar1 is passed as False next to the
            ' table.
            ClwVave.strNomProg = "BNORGSOR"
            ClwVave.ctlPar1 = dttTabella
            ClwVave.bPar1 = False

            'lancio il programma delle vendite/acquisti
            oMenu.RunChild("SytaVan", "FRMVECOPA", "", DittaCorrente, "", "BNVECOPA", ClwVave, "", True, True)

        Catch ex As Exception
            Dim strMsgErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    '********************************************************************************************
    Public Overridable Sub tlbApriOrdineCollegato_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriOrdineCollegato.ItemClick
        ' Apre l'ordine collegato alla riga selezionata
        '********************************************************************************************

        Dim strPar As String = ""

        Try

            If RigaConArticoloOk(False) = False Then Exit Sub

            ' A zero ec_oanum, including a DBNull turned into 0 by NTSCInt, means the row fulfils
            ' no open order.
            If NTSCInt(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_oanum")) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776135182956000, "La riga su cui si è posizionati non evade ordini aperti"))
                Exit Sub
            Else
                ' The year is padded to 4 digits and the number to 9, each followed by ";". For
                ' example, type "V", year 7, series "A" and number 123 give
                ' "APRI;V;0007;A;000000123;".
                strPar = "APRI;" & Me.grvRighe.NTSGetCurrentDataRow.Item("ec_oatipo").ToString & ";" & _
                          NTSCInt(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_oaanno")).ToString.PadLeft(4, "0"c) & ";" & _
                          Me.grvRighe.NTSGetCurrentDataRow.Item("ec_oaserie").ToString() & ";" & _
                          NTSCInt(Me.grvRighe.NTSGetCurrentDataRow.Item("ec_oanum")).ToString.PadLeft(9, "0"c) & ";"
            End If

            ' The child is opened with strPar as its parameter string and Nothing in place of a
            ' ClwVave object.
            oMenu.RunChild("BSORGSOR", "CLSORGSOR", oApp.Tr(Me, 128589367205937500, "Gestione ordini/impegni"), _
                            DittaCorrente, "", "", Nothing, strPar, True, True)

        Catch ex As Exception
            ' Any exception from the checks or from RunChild is handed to GestError, the same way
            ' as in the other handlers.
            Dim strMsgErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

End Class
