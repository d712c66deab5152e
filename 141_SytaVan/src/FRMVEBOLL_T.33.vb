' Toolbar handlers on the document-entry form act on the focused row of grvRighe or on the whole
' document. Most follow one pattern: check the grid focus, the document type or the header, then
' ask oCleBoll to build a parameter table or save the current row. The data goes to a child form
' through oMenu.RunChild with a CLE__CLDP object, whose fields are read back afterwards. When a
' handler writes to the row, it writes reference keys, quantities and lots into the current
' DataRow. Exceptions are handed to GestError.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTab
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors

Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL_T
    Inherits FRM__CHIL

    ''' <summary>
    ''' Links the focused row to a chosen row shown by the FRMMGHLCL child in "SALCL" mode.
    ''' CreaSalClPerZoom fills dtParam and the decimal count for that child. On confirm, the child's
    ''' return values are copied into the ec_cl* key fields, and optionally the lot and the
    ''' quantity.
    ''' </summary>
    Public Overridable Sub tlbBolleCtoLav_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbBolleCtoLav.ItemClick
        '******************************
        Dim nRetCode As Integer = 0
        Dim bRetcode As Boolean

        Dim oCLDP As CLE__CLDP = Nothing
        Dim dtParam As New System.Data.DataTable
        Dim decColli, decQuant As Decimal
        Dim strMsgErr As String = ""
        Dim nNumDecContrib As Integer = 0
        Dim strT() As String = Nothing

        decColli = 0 : decQuant = 0

        Try
            ' Everything below reads or writes grvRighe's current row, so the grid must hold focus
            ' and the row must already have an article code.
            If Not grRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776117885346000, "Posizionarsi prima su una riga di griglia"))
                Exit Sub

            ElseIf NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776117992712000, "Inserire prima il codice articolo"))
                Exit Sub
            End If

            ' A False result ends the handler here without any further message from this code.
            If Not oCleBoll.CreaSalClPerZoom(grvRighe.NTSGetCurrentDataRow, dtParam, nNumDecContrib) Then
                Exit Sub
            End If

            oCLDP = New CLE__CLDP
            oCLDP.Ditta = DittaCorrente

            ' The CLE__CLDP fields are reused in both directions. On the way in, strPar1 holds the
            ' article code and dPar1 the phase (ec_fase). On the way back, the same fields hold
            ' the type and the quantity.
            oCLDP.strNomProg = "BNVEBOLL"
            oCLDP.strPar2 = "SALCL"
            oCLDP.strPar1 = grvRighe.NTSGetCurrentDataRow("ec_codart").ToString
            oCLDP.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_fase"))

            oCLDP.ctlPar1 = dtParam
            oCLDP.dPar2 = nNumDecContrib
            ' bPar1 starts False, so only a child that sets it True counts as a confirmation.
            ' Closing the child any other way leaves the row untouched.
            oCLDP.bPar1 = False

            oMenu.RunChild("SytaVan", "FRMMGHLCL", "", DittaCorrente, "", "BNMGDOCU", oCLDP, "", True, True)
            If Not oCLDP.bPar1 Then
                Exit Sub
            End If

            ' dPar1 now holds the quantity returned by the child, replacing the phase sent in.
            decQuant = oCLDP.dPar1

            ' Type, year, series, number and line of the chosen row are stored as the row's ec_cl*
            ' reference key.
            With grvRighe.NTSGetCurrentDataRow
                .Item("ec_cltipo") = oCLDP.strPar1
                .Item("ec_clanno") = NTSCInt(oCLDP.dPar2)
                .Item("ec_clserie") = oCLDP.strPar2
                .Item("ec_clnum") = NTSCInt(oCLDP.dPar3)
                .Item("ec_clriga") = NTSCInt(oCLDP.dPar4)

                ' Description, internal description and notes are copied from the child only when
                ' this oCleBoll flag is True.
                If oCleBoll.nRiportaDescrNoteDaCaricoCLAV = True Then
                    .Item("ec_descr") = oCLDP.strPar3
                    .Item("ec_desint") = oCLDP.strPar4
                    .Item("ec_note") = oCLDP.strPar5
                End If
            End With

            'AGGIORNA EVENTUALE NUMERO DI LOTTO ----------------
            If oCleBoll.bNonRiportareLottiDaCLav = False Then
                ' A lot is filled in only when the row has none (value 0). It is looked up with
                ' the ec_cl* key just written, so an existing lot is never overwritten.
                If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_lotto")) = 0 Then
                    grvRighe.NTSGetCurrentDataRow("ec_lotto") = oCleBoll.LeggiLottoRiga(grvRighe.NTSGetCurrentDataRow("ec_cltipo").ToString, NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_clanno")), grvRighe.NTSGetCurrentDataRow("ec_clserie").ToString, NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_clnum")), NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_clriga")))
                End If
            End If
            'END AGGIORNA EVENTUALE NUMERO DI LOTTO ----------------


            If NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_quant")) = 0 And decQuant > 0 Then

                ' This branch runs only when the row quantity is 0 and the returned quantity is
                ' positive. When ec_umprz is not "S", the unit becomes ec_ump, the quantity goes
                ' only into ec_colli, and ec_quant stays 0.
                If grvRighe.NTSGetCurrentDataRow("ec_umprz").ToString <> "S" Then

                    grvRighe.NTSGetCurrentDataRow("ec_unmis") = grvRighe.NTSGetCurrentDataRow("ec_ump")
                    grvRighe.NTSGetCurrentDataRow("ec_colli") = decQuant

                Else

                    'controlla se esiste deroga per il calcolo del numero dei colli
                    With grvRighe.NTSGetCurrentDataRow
                        ' ConvQuantUM converts decQuant from ec_ump into ec_unmis using the three
                        ' measures, returning the result in decColli. On failure, any error text
                        ' is shown and ec_colli is set to 0.
                        If Not CType(oCleBoll.oCleComm, CLELBMENU).ConvQuantUM(DittaCorrente, .Item("ec_codart").ToString, .Item("ec_ump").ToString, decQuant, NTSCDec(.Item("ec_misura1")), NTSCDec(.Item("ec_misura2")), _
                                                           NTSCDec(.Item("ec_misura3")), .Item("ec_unmis").ToString, decColli, _
                                                           strMsgErr, 3, ".", ".", -1, ".", -1, ".", ".") Then

                            If strMsgErr <> "" Then oApp.MsgBoxErr(strMsgErr)
                            grvRighe.NTSGetCurrentDataRow("ec_colli") = 0

                        Else

                            grvRighe.NTSGetCurrentDataRow("ec_colli") = decColli

                        End If


                    End With

                    ' In the "S" branch, ec_quant takes the returned quantity whether or not the
                    ' conversion succeeded.
                    grvRighe.NTSGetCurrentDataRow("ec_quant") = decQuant

                End If

            Else
                ' For example, a row quantity of 10 against 8 available gives this warning. The
                ' reference key and lot written above stay in place.
                If NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_quant")) > decQuant Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129055184876238853, "Attenzione: la quantità indicata in riga documento è superiore a quella disponibile per chiusura riga di conto lavorazione !"))
                End If
            End If


        Catch ex As Exception
            ' The text returned by GestError is kept in strMsgErr but not used further.
            strMsgErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' This sits in Finally, so the parameter rows are emptied on every exit path,
            ' including the early Exit Sub calls.
            dtParam.Clear()

        End Try


    End Sub

    ''' <summary>
    ''' Saves the current row, builds a DataSet of balances and opens FRMMGHLCV in "SALCV" mode. On
    ''' confirm, InserisciDaCtoVisione receives the dataset's SALDI table and the selection the
    ''' child returned in ctlPar2.
    ''' </summary>
    Public Overridable Sub tlbBolleCtoVis_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbBolleCtoVis.ItemClick
        Dim dsParam As New System.Data.DataSet
        Dim oCLDP As CLE__CLDP = Nothing
        Dim strMsgErr As String = ""
        Dim bRetcode As Boolean
        Dim nNumDecContrib As Integer = 0

        Try

            If Not grRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129605700226748047, "Posizionarsi prima su una riga di griglia"))
                Exit Sub

            ElseIf Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then
                Exit Sub
            End If

            ' The cursor is reset to Default in Finally, so early exits never leave the wait
            ' cursor on.
            Me.Cursor = Cursors.WaitCursor

            If Not oCleBoll.CreaSaldiCtoVisione(dsParam) Then
                Exit Sub
            End If

            oCLDP = New CLE__CLDP
            oCLDP.Ditta = DittaCorrente

            oCLDP.strNomProg = "BNVEBOLL"
            oCLDP.strPar2 = "SALCV"
            oCLDP.ctlPar1 = dsParam

            oCLDP.bPar1 = False

            oMenu.RunChild("SytaVan", "FRMMGHLCV", "", DittaCorrente, "", "BNMGDOCU", oCLDP, "", True, True)
            If Not oCLDP.bPar1 Then
                Exit Sub
            End If

            ' The wait cursor is set again before the insertion step runs.
            Me.Cursor = Cursors.WaitCursor

            ' ctlPar2 is cast to DataTable; if the child left another type there, the cast throws
            ' and control goes to Catch.
            If Not oCleBoll.InserisciDaCtoVisione(dsParam.Tables("SALDI"), CType(oCLDP.ctlPar2, DataTable)) Then
                Exit Sub
            End If

        Catch ex As Exception
            strMsgErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            dsParam.Clear()
            Me.Cursor = Cursors.Default
        End Try

    End Sub


    ''' <summary>
    ''' Only document type "I" is accepted, and the header must pass OkTestata. The ZOOMTESTMAGRI
    ''' zoom is opened with the filter from GetWhereHlri, and any rows it returns in objParam.oParam
    ''' go to ImportaRicevuteFiscali.
    ''' </summary>
    Public Overridable Sub tlbRicFiscDaRiem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRicFiscDaRiem.ItemClick
        Dim objParam As New CLE__PATB

        Try

            'APRE ZOOM E SELEZIONA SOLO I DA RIEMETTERE
            If cbTipoDoc.SelectedValue <> "I" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128708966090781250, "Questo tipo di documento non consente la selezione delle Ricevute fiscali da riemettere."))
                Exit Sub

            ElseIf Not oCleBoll.OkTestata() Then
                ' When the header check fails, focus moves to the tsBoll control.
                tsBoll.Focus()
                Exit Sub
            End If

            objParam.strDescr = oCleBoll.GetWhereHlri()
            NTSZOOM.ZoomStrIn("ZOOMTESTMAGRI", DittaCorrente, objParam)

            ' A zoom closed without a selection gives Nothing or an empty table, and both end the
            ' handler quietly.
            If objParam.oParam Is Nothing Then Exit Sub
            If CType(objParam.oParam, System.Data.DataTable).Rows.Count = 0 Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            If Not oCleBoll.ImportaRicevuteFiscali(CType(objParam.oParam, System.Data.DataTable)) Then
                Exit Sub
            End If
            ' After a successful import, focus goes back to tsBoll.
            tsBoll.Focus()


        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same flow as tlbBolleCtoLav, but the child runs in "SALCP" mode and the key is
    ''' stored in the ec_cc* fields. Unlike that handler, it copies no description or notes and does
    ''' no unit conversion.
    ''' </summary>
    Public Overridable Sub tlbCarichiProdAperti_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCarichiProdAperti.ItemClick
        '******************************
        Dim nRetCode As Integer = 0
        Dim bRetcode As Boolean

        Dim oCLDP As CLE__CLDP = Nothing
        Dim dtParam As New System.Data.DataTable
        Dim decColli, decQuant As Decimal
        Dim strMsgErr As String = ""
        Dim nNumDecContrib As Integer = 0
        Dim strT() As String = Nothing

        decColli = 0 : decQuant = 0

        Try
            ' Both inequalities must hold to show the error, so only types "A" and "B" get past
            ' this check.
            If cbTipoDoc.SelectedValue <> "A" And cbTipoDoc.SelectedValue <> "B" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128699408289062500, "I riferimenti a documenti di carico di produzione (per conto lavoro attivo non a fasi) sono inseribili solo su documenti di tipo 'D.D.T. emesso' e 'Fattura imm. emessa'."))
                Exit Sub

            ElseIf Not grRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776117899074000, "Posizionarsi prima su una riga di griglia"))
                Exit Sub

            ElseIf NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776118005972000, "Inserire prima il codice articolo"))
                Exit Sub
            End If

            ' CreaSalCPPerZoom fills dtParam and the decimal count; a False result stops the
            ' handler.
            If Not oCleBoll.CreaSalCPPerZoom(grvRighe.NTSGetCurrentDataRow, dtParam, nNumDecContrib) Then
                Exit Sub
            End If

            oCLDP = New CLE__CLDP
            oCLDP.Ditta = DittaCorrente

            oCLDP.strNomProg = "BNVEBOLL"
            oCLDP.strPar2 = "SALCP"
            oCLDP.strPar1 = grvRighe.NTSGetCurrentDataRow("ec_codart").ToString
            oCLDP.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_fase"))

            oCLDP.ctlPar1 = dtParam
            oCLDP.dPar2 = nNumDecContrib
            oCLDP.bPar1 = False

            oMenu.RunChild("SytaVan", "FRMMGHLCL", "", DittaCorrente, "", "BNMGDOCU", oCLDP, "", True, True)
            If Not oCLDP.bPar1 Then
                Exit Sub
            End If

            decQuant = oCLDP.dPar1

            With grvRighe.NTSGetCurrentDataRow

                .Item("ec_cctipo") = oCLDP.strPar1
                .Item("ec_ccanno") = NTSCInt(oCLDP.dPar2)
                .Item("ec_ccserie") = oCLDP.strPar2
                .Item("ec_ccnum") = NTSCInt(oCLDP.dPar3)
                .Item("ec_ccriga") = NTSCInt(oCLDP.dPar4)

            End With

            'AGGIORNA EVENTUALE NUMERO DI LOTTO ----------------
            If oCleBoll.bNonRiportareLottiDaCLav = False Then
                If NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_lotto")) = 0 Then
                    ' The lot is looked up with the ec_cc* key just written, and only when the row
                    ' has no lot yet.
                    grvRighe.NTSGetCurrentDataRow("ec_lotto") = oCleBoll.LeggiLottoRiga(grvRighe.NTSGetCurrentDataRow("ec_cctipo").ToString, NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_ccanno")), grvRighe.NTSGetCurrentDataRow("ec_ccserie").ToString, NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_ccnum")), NTSCInt(grvRighe.NTSGetCurrentDataRow("ec_ccriga")))
                End If
            End If
            'END AGGIORNA EVENTUALE NUMERO DI LOTTO ----------------


            If NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_quant")) = 0 And decQuant > 0 Then

                ' There is no ec_umprz check on this path: the unit comes from ec_ump, ec_colli
                ' gets the quantity, and ec_quant is left as it was.
                grvRighe.NTSGetCurrentDataRow("ec_unmis") = grvRighe.NTSGetCurrentDataRow("ec_ump")
                grvRighe.NTSGetCurrentDataRow("ec_colli") = decQuant

            Else
                ' The warning does not undo the reference or the lot already written.
                If NTSCDec(grvRighe.NTSGetCurrentDataRow("ec_quant")) > decQuant Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128699414018281250, "Attenzione: la quantità indicata in riga documento è superiore a quella disponibile per la chiusura della riga di carico di produzione."))
                End If
            End If


        Catch ex As Exception
            strMsgErr = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            dtParam.Clear()

        End Try


    End Sub

    ''' <summary>
    ''' The last edited control is validated and the row saved before ScriviRigheDaConai(False)
    ''' runs. A failed save skips that call.
    ''' </summary>
    Public Overridable Sub tlbDaDettConai_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDaDettConai.ItemClick
        Dim strRetMsg As String

        Try
            Me.Cursor = Cursors.WaitCursor

            ValidaLastControl()
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub
            oCleBoll.ScriviRigheDaConai(False)


        Catch ex As Exception
            strRetMsg = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public Overridable Sub tlbIntegraRighe_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbIntegraRighe.ItemClick
        Dim oCLDP As CLE__CLDP = Nothing

        Try

            ' Bit 65536 of lModuliDittaDitt must be set. For example, 65537 passes while 1 fails
            ' and shows the message.
            If Not ((CType(oCleBoll, CLEMGDOCU).lModuliDittaDitt And 65536) <> 0) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128705251194531250, "Funzionalità non disponibile quando non è attivo il modulo 'Tentata vendita'."))
                Exit Sub

            ElseIf cbTipoDoc.SelectedValue = "T" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128705207108906250, "Funzionalità non disponibile sui documenti di tipo 'Carico di produzione'."))
                Exit Sub
            End If

            ' Order matters: the last control is validated, then the header checked, then the row
            ' saved, and only then is FRMVEADRG opened.
            ValidaLastControl()
            If Not oCleBoll.OkTestata() Then Exit Sub
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub

            oCLDP = New CLE__CLDP
            oCLDP.Ditta = DittaCorrente
            oCLDP.strNomProg = "BSVEBOLL"
            oCLDP.ctlPar1 = Nothing
            oMenu.RunChild("SytaVan", "FRMVEADRG", "", DittaCorrente, "", "BNMGDOCU", oCLDP, "", True, True)

            ' The child returns the chosen rows in ctlPar1. When it is Nothing or empty, no rows
            ' are integrated.
            If oCLDP.ctlPar1 Is Nothing Then Exit Sub
            If CType(oCLDP.ctlPar1, System.Data.DataTable).Rows.Count = 0 Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            oCleBoll.IntegraRighe(CType(oCLDP.ctlPar1, System.Data.DataTable))
            ' The returned table is emptied once IntegraRighe has used it.
            CType(oCLDP.ctlPar1, System.Data.DataTable).Clear()


        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Public Overridable Sub tlbScaricaMagaz_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbScaricaMagaz.ItemClick
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Same validate, header check and save sequence as tlbIntegraRighe, then ScaricaMagaz;
            ' each failed check ends the handler.
            ValidaLastControl()
            If Not oCleBoll.OkTestata() Then Exit Sub
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub
            oCleBoll.ScaricaMagaz()

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try


    End Sub

    Public Overridable Sub tlbApriConfiguratore_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriConfiguratore.ItemClick
        'visualizza configuratore di prodotto
        Dim strRetMsg As String
        Dim strMsg As String = ""
        Dim lRow As Integer = 0

        Try
            ' The focused row is remembered before validation and saving, because those steps can
            ' move the focus.
            lRow = grvRighe.FocusedRowHandle
            ValidaLastControl()
            If Not oCleBoll.RecordSalva(dcBollRighe.Position, False, Nothing) Then Exit Sub

            ' The grid must have focus with the ec_codart column selected; otherwise only an
            ' information message is shown.
            If Not grRighe.Focused Or grvRighe.FocusedColumn.Name <> "ec_codart" Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128554264182124967, "Per poter aprire il 'Configuratore di Prodotto'" & vbCrLf & _
                              "è necessario posizionarsi sul corpo dell'ordine" & vbCrLf & _
                              "in corrispondenza del campo 'Cod. Articolo'."))
                Exit Sub
            End If

            ' If saving moved the focus, the original row and the code column are selected again.
            If grvRighe.FocusedRowHandle <> lRow Then
                grvRighe.FocusedRowHandle = lRow
                grvRighe.FocusedColumn = ec_codart
            End If

            ' The integer result of the And is used as a Boolean, so any nonzero bit 1 picks the
            ' BSCPCONP path. Otherwise the BSCPCOPR configurator is used.
            If CType(oMenu, CLE__MENU).ModuliExtDittaDitt(DittaCorrente) And 1 Then
                ' The code is left-padded to CodartMaxLen. An empty cell becomes all spaces, so
                ' Trim gives "" and the "NUOVO;" prefix is added.
                strMsg = CLN__STD.NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)).ToString.PadLeft(CLN__STD.CodartMaxLen)

                If strMsg.Trim = "" Then
                    strMsg = "NUOVO;" & strMsg
                    oMenu.RunChild("BSCPCONP", "CLSCPCONP", oApp.Tr(Me, 128776134919278000, "Gestione Configuratore di prodotto"), DittaCorrente, "", "", Nothing, strMsg, True, True)
                    If strMsg <> "" Then
                        grvRighe.SetFocusedValue(strMsg)
                    Else
                        'codice articolo nullo-> esce
                    End If
                Else
                    ' An existing code is sent with the "APRI ;" prefix and the left-padded code.
                    oMenu.RunChild("BSCPCONP", "CLSCPCONP", oApp.Tr(Me, 128776134930666000, "Gestione Configuratore di prodotto"), DittaCorrente, "", "", Nothing, "APRI ;" & strMsg, True, True)
                End If
            Else
                'gestione originale senza modulo MOD_EXTDITT-------------------------------------------------
                strMsg = "APRI;" & CLN__STD.NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)).PadRight(CLN__STD.CodartMaxLen) & ","
                ' After the right-padded code and a comma, the document date is appended as
                ' dd/MM/yyyy, right-aligned in 10 characters.
                strMsg = strMsg & Strings.Right("          " & NTSCDate(CType(edet_datdoc, DevExpress.XtraEditors.TextEdit).Text).ToString("dd/MM/yyyy"), 10)
                oMenu.RunChild("BSCPCOPR", "CLSCPCOPR", oApp.Tr(Me, 128776134942678000, "Configuratore di prodotto"), DittaCorrente, "", "", Nothing, strMsg, True, True)
            End If

        Catch ex As Exception
            ' This handler has no Finally; errors are only passed to GestError.
            strRetMsg = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub

End Class
