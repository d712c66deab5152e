' Event handlers and helpers for a document-entry form, all working on the form's dataset dsBoll
' and its business object oCleBoll, whose header is always row 0 of oCleBoll.dttET. The handlers
' delete flagged body rows, open account zooms and the private-registry, price-list and
' label-printing child programs, and copy a payment schedule back from a modal form. Values go to
' child programs through a CLE__CLDP instance passed to oMenu.RunChild, and the same instance is
' read after the call returns to pick up what the child changed. Every member reports exceptions
' through GestError, and each Boolean function then returns its default False.
#Region "Imports"
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors

#End Region

Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL

#Region " Variabili Locali "

#End Region

    ''' <summary>
    ''' Deletes every body row whose xx_sel is "S", after a confirmation whose default answer is No.
    ''' The loop runs from the last index down to 0, so removing a row never shifts the rows still
    ''' to be visited. For example, with rows 0 to 3 and rows 1 and 3 flagged, row 3 is removed
    ''' first, then row 1.
    ''' </summary>
    Public Overridable Sub tlbCancRigheSel_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancRigheSel.ItemClick

        Dim nRiga As Integer
        Dim drCancella As DataRow = Nothing
        Dim strErrore As String
        
        Try

            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, _
                                                 130390078404355233, _
                                                 "Confermi la cancellazione delle righe selezionate?")) = _
                                                        DialogResult.No Then
                Exit Sub
            End If

            ' Raised only after the user confirms, and cleared in Finally so it cannot stay set
            ' after an exception.
            bInDeleteRow = True
            Me.Cursor = Cursors.WaitCursor

            For nRiga = dsBoll.Tables("CORPO").Rows.Count - 1 To 0 Step -1
                If NTSCStr(dsBoll.Tables("CORPO").Rows(nRiga).Item("xx_sel")) = "S" Then
                    drCancella = dsBoll.Tables("CORPO").Rows(nRiga)
                    ' A flagged row that fails CorpoTestPreCancella is skipped and stays in the
                    ' table.
                    If oCleBoll.CorpoTestPreCancella(nRiga) = False Then Continue For
                    'Azzera e imposta valori colli, packing list e cartoni 
                    oCleBoll.RecordSalva(nRiga, True, drCancella)
                    dsBoll.Tables("CORPO").Rows(nRiga).Delete()
                    ' AcceptChanges removes the deleted row from Rows at once, so the indexes
                    ' below nRiga stay valid for the next iterations. It also commits every other
                    ' pending change in CORPO, not only this deletion.
                    dsBoll.Tables("CORPO").AcceptChanges()
                   
                End If
            Next nRiga

            ' Only when the body has become empty: the currency field is passed to GctlSetVisEnab
            ' with False unless scorporo is checked, and unless bModPM is set with header type
            ' "T". Separately, the scorporo box is passed False when the currency text is "0".
            If dsBoll.Tables("CORPO").Rows.Count = 0 Then
                If Not ckEt_scorpo.Checked Then
                    ' With And, both operands are always evaluated, so header row 0 is read even
                    ' when bModPM is False. The empty branch leaves the currency field as it is.
                    If oCleBoll.bModPM And oCleBoll.dttET.Rows(0).Item("et_tipork").ToString = "T" Then

                    Else
                        GctlSetVisEnab(edEt_valuta, False)
                    End If
                End If
                If edEt_valuta.Text = "0" Then
                    GctlSetVisEnab(ckEt_scorpo, False)
                End If
            End If
            ' Reruns the focused-row logic with Nothing as arguments, because the focused row may
            ' now be a different one.
            grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)

            ' Scrolls the grid fully left and focuses ec_matric when that column is visible,
            ' otherwise ec_codart.
            grvRighe.LeftCoord = 0
            If ec_matric.Visible Then
                grvRighe.FocusedColumn = ec_matric
            Else
                grvRighe.FocusedColumn = ec_codart
            End If


        Catch Ex As Exception
            ' Finally still runs after this, so the flag and the cursor are reset on the error
            ' path too.
            strErrore = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        Finally
            bInDeleteRow = False
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Handles the zoom on the account field and marks it handled, so no other zoom is opened. An
    ''' "OPEN" event with no account loaded does nothing; an "OPEN" with an account loaded opens the
    ''' zoom with bModFoc False, and any other event passes True. The current text travels to the
    ''' zoom on a throwaway Control.
    ''' </summary>
    Public Overridable Sub edEt_conto_NTSZoomGest(ByVal sender As Object, ByRef e As NTSEventArgs) Handles edEt_conto.NTSZoomGest

        Dim strErrore As String
        Dim cleZoom As New CLE__CZOO
        Dim bModFoc As Boolean
        Dim controlPassaggio As New Control
        bModFoc = True

        Try

            ValidaLastControl()

            e.ZoomHandled = True

            If e.TipoEvento = "OPEN" Then
                ' Trace: on an "OPEN" event with dttEt_conto empty, the method returns here
                ' without opening anything.
                If oCleBoll.dttEt_conto.Rows.Count = 0 Then
                    Exit Sub
                End If
                bModFoc = False
            End If

            controlPassaggio.Text = edEt_conto.Text

            ' With no account loaded, bDocEmesso selects ZOOMANAGRAC over ZOOMANAGRAF. With an
            ' account loaded, an an_tipo of "C" selects ZOOMANAGRAC and anything else selects
            ' ZOOMANAGRAF.
            If oCleBoll.dttEt_conto.Rows.Count = 0 Then
                If oCleBoll.bDocEmesso Then
                    NTSZOOM.OpenChildGest(controlPassaggio, "ZOOMANAGRAC", DittaCorrente, bModFoc, Nothing)
                Else
                    NTSZOOM.OpenChildGest(controlPassaggio, "ZOOMANAGRAF", DittaCorrente, bModFoc, Nothing)
                End If
            Else
                If oCleBoll.dttEt_conto.Rows(0).Item("an_tipo").ToString() = "C" Then
                    NTSZOOM.OpenChildGest(controlPassaggio, "ZOOMANAGRAC", DittaCorrente, bModFoc, Nothing)
                Else
                    NTSZOOM.OpenChildGest(controlPassaggio, "ZOOMANAGRAF", DittaCorrente, bModFoc, Nothing)
                End If
            End If
            ' Focus is returned to the account field after the zoom closes.
            edEt_conto.Focus()
        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Always disables ec_riga first. GctlSetVisEnab is then called with False only when
    ''' oCleBoll.AbilitaDisabilitaRigaNum returns True for the current grid row. Returns True on
    ''' success and False after an exception.
    ''' </summary>
    Public Overridable Function AbilitaDisabilitaRigaNum() As Boolean

        Dim strErrore As String
        Try

            ec_riga.Enabled = False
            If oCleBoll.AbilitaDisabilitaRigaNum(grvRighe.NTSGetCurrentDataRow()) Then
                GctlSetVisEnab(ec_riga, False)
            End If
            Return True
        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function


    ''' <summary>
    ''' With bAutoOpen False, returns True without opening anything. Otherwise sends the header's
    ''' delivery name, address, town, postcode, province and fiscal code to FRMMGANPR through Lanci.
    ''' The values are written back only if the child sets bPar1 to True.
    ''' </summary>
    Public Overridable Function ApriAnagraficaPrivata(ByVal bAutoOpen As Boolean) As Boolean

        Dim strErrore As String
        Dim Lanci As CLE__CLDP = Nothing
        Dim drAnPriv As DataRow

        Try

            If Not bAutoOpen Then
                Return True
            End If

            Lanci = New CLE__CLDP
            Lanci.Ditta = DittaCorrente
            Lanci.strNomProg = "BSVEBOLL"


            drAnPriv = oCleBoll.dttET.Rows(0)

            'Indirizzo di consegna
            Lanci.bPar1 = False
            Lanci.strPar1 = NTSCStr(drAnPriv.Item("et_andescr1"))
            Lanci.strPar2 = NTSCStr(drAnPriv.Item("et_andescr2"))
            Lanci.strPar3 = NTSCStr(drAnPriv.Item("et_anindir"))
            Lanci.strPar4 = NTSCStr(drAnPriv.Item("et_ancitta"))
            Lanci.strPar5 = NTSCStr(drAnPriv.Item("et_ancap"))

            ' The province and fiscal code travel in strParam and strOpen, because strPar1 to
            ' strPar5 are already taken.
            Lanci.strParam = NTSCStr(drAnPriv.Item("et_anprov"))
            Lanci.strOpen = NTSCStr(drAnPriv.Item("et_ancodfis"))

            drAnPriv = Nothing

            oMenu.RunChild("SytaVan", "FRMMGANPR", "", DittaCorrente, "", "BNMGDOCU", _
                                Lanci, "", True, True)

            'Stacco - Attacco
            If Lanci.bPar1 Then
                ' Reads the same Lanci fields back in the same order they were sent, then clears
                ' bPar1 again.
                drAnPriv = oCleBoll.dttET.Rows(0)
                Lanci.bPar1 = False
                drAnPriv.Item("et_andescr1") = Lanci.strPar1
                drAnPriv.Item("et_andescr2") = Lanci.strPar2
                drAnPriv.Item("et_anindir") = Lanci.strPar3
                drAnPriv.Item("et_ancitta") = Lanci.strPar4
                drAnPriv.Item("et_ancap") = Lanci.strPar5
                drAnPriv.Item("et_anprov") = Lanci.strParam
                drAnPriv.Item("et_ancodfis") = Lanci.strOpen
                drAnPriv = Nothing

                ' Rebuilds the xx_conto display text. For example, descr1 "D1", descr2 "D2",
                ' address "A", postcode "C", town "T" and province "P" give "D1 D2", a new line,
                ' "A", a new line, and "C T (P)".
                dsBoll.Tables("TESTA").Rows(0).Item("xx_conto") = _
                        dsBoll.Tables("TESTA").Rows(0).Item("et_andescr1").ToString() & " " & _
                        dsBoll.Tables("TESTA").Rows(0).Item("et_andescr2").ToString() & vbCrLf & _
                        dsBoll.Tables("TESTA").Rows(0).Item("et_anindir").ToString() & vbCrLf & _
                        dsBoll.Tables("TESTA").Rows(0).Item("et_ancap").ToString() & " " & _
                        dsBoll.Tables("TESTA").Rows(0).Item("et_ancitta").ToString() & " " & "(" & _
                        dsBoll.Tables("TESTA").Rows(0).Item("et_anprov").ToString() & ")"
            End If

            Return True


        Catch Ex As Exception
            strErrore = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' When nCome is 0, prints labels for the article on the current grid row. Any other value
    ''' prints labels for the whole document, unless the header type is "W".
    ''' </summary>
    Public Overridable Function ApriEtichette(ByVal nCome As Integer) As Boolean

        Dim strErrore As String
        Dim strDocumento As String = ""
        Dim strArticolo As String = ""
        Dim strQta As String = ""
        Dim strTagl As String = ""
        Dim DrModif() As DataRow
        Dim dtROLD As DataTable = New DataTable
        Dim dtTABTAGL As DataTable = New DataTable
        Dim nIndice As Integer
        Dim nTot As Integer
        Dim bOkTaglia As Boolean

        Try


            If nCome = 0 Then

                If Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
                    strArticolo = grvRighe.NTSGetCurrentDataRow().Item("ec_codart").ToString()
                    If strArticolo.Trim <> "" Then
                        ' Forces the code to exactly CodartMaxLen characters. If CodartMaxLen were
                        ' 6, "AB" would become "AB" followed by four spaces, and a longer code
                        ' would be cut to its first 6 characters.
                        strArticolo = strArticolo.PadRight(CodartMaxLen).Substring(0, CodartMaxLen)
                        'Non faccio la SELECT x verificare la coerenza dellarticolo, (in realtà dovrei ma mi basta il controllo con la SELECT in testata)
                        If oMenu.ValCodiceDb(strArticolo, DittaCorrente, "ARTICO", "S", "", dtROLD, "", "", "") Then
                            ' The size route needs three things: the article is found, its
                            ' ar_codtagl is nonzero, and that size table is found in TABTAGL. If
                            ' any of these fails, bOkTaglia stays False and the quantity route
                            ' below is used.
                            If NTSCInt(dtROLD.Rows(0).Item("ar_codtagl")) <> 0 Then
                                If oMenu.ValCodiceDb(NTSCStr(dtROLD.Rows(0).Item("ar_codtagl")), DittaCorrente, "TABTAGL", "N", "", dtTABTAGL, "", "", "") Then
                                    bOkTaglia = True
                                End If
                            End If
                        End If
                        If bOkTaglia Then
                            ' String keys are quoted with CStrSQL, while year, number and row are
                            ' inserted unquoted. If no CORPOTC row matches, DrModif(0) raises an
                            ' exception and the method ends through GestError, returning False.
                            DrModif = dsBoll.Tables("CORPOTC").Select("codditt = " & CStrSQL(DittaCorrente) & _
                                                    " AND ec_tipork = " & CStrSQL(grvRighe.NTSGetCurrentDataRow().Item("ec_tipork")) & _
                                                    " AND ec_anno = " & NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_anno")) & _
                                                    " AND ec_serie = " & CStrSQL(grvRighe.NTSGetCurrentDataRow().Item("ec_serie")) & _
                                                    " AND ec_numdoc = " & NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_numdoc")) & _
                                                    " AND ec_riga = " & NTSCStr(grvRighe.NTSGetCurrentDataRow().Item("ec_riga")))

                            'Creo la stringa  nella quale carico tutte le taglie progressive
                            strDocumento = "ATC" & ";" & strArticolo & ";"
                            ' Builds "ATC;code;" followed by 24 pairs of size description and
                            ' quantity. The index is padded to two digits, so 1 reads tb_dest01
                            ' and ec_quant01, and 12 reads tb_dest12 and ec_quant12.
                            For nIndice = 1 To 24

                                strDocumento = strDocumento & NTSCStr(dtTABTAGL.Rows(0)("tb_dest" & NTSCStr(IIf(nIndice < 10, "0" & nIndice, nIndice)))) & ";"
                                strDocumento = strDocumento & NTSCStr(DrModif(0)("ec_quant" & NTSCStr(IIf(nIndice < 10, "0" & nIndice, nIndice)))) & ";"
                            Next nIndice

                            oMenu.RunChild("BSMGETTE", "CLSMGETTE", oApp.Tr(Me, _
                                                                     130414428662140856, _
                                                                     "Stampa etichette articoli"), DittaCorrente, "", "", Nothing, _
                                                                strDocumento, True, True)

                        Else

                            ' Uses the absolute value, so a quantity of -3 gives 3. A total of 0
                            ' prints nothing.
                            nTot = Math.Abs(NTSCInt(grvRighe.NTSGetCurrentDataRow().Item("ec_quant")))

                            If nTot > 0 Then
                                ' PadLeft then Right always yields exactly 9 characters. 42
                                ' becomes seven spaces followed by "42", and the 10-digit
                                ' 2147483647 keeps only its last nine digits, "147483647".
                                strQta = nTot.ToString.PadLeft(9)
                                strQta = Microsoft.VisualBasic.Right(strQta, 9)

                                strDocumento = "ART" & ";" & strArticolo & ";" & strQta & ";"
                                oMenu.RunChild("BSMGETTE", "CLSMGETTE", oApp.Tr(Me, _
                                                                     128776118486324000, _
                                                                     "Stampa etichette articoli"), DittaCorrente, "", "", Nothing, _
                                                                strDocumento, True, True)
                            End If
                        End If
                    End If

                End If

            Else
                ' Documents of type "W" return True without printing.
                If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString() = "W" Then
                    Return True
                End If
                strQta = NTSCInt(oCleBoll.dttET.Rows(0).Item("et_numdoc")).ToString.PadLeft(9)
                strQta = Microsoft.VisualBasic.Right(strQta, 9)

                ' The resulting string is "DOC;type;year;series;number;" followed by a fixed field
                ' of eight spaces and 0, with the number in the same 9-wide format.
                strDocumento = "DOC" & ";" & oCleBoll.dttET.Rows(0).Item("et_tipork").ToString() & ";" & _
                               NTSCInt(oCleBoll.dttET.Rows(0).Item("et_anno")).ToString & ";" & _
                               oCleBoll.dttET.Rows(0).Item("et_serie").ToString() & ";" & _
                               strQta & ";        0;"

                oMenu.RunChild("BSMGETTE", "CLSMGETTE", oApp.Tr(Me, _
                                                         128776118503328000, _
                                                         "Stampa etichette articoli"), DittaCorrente, "", "", Nothing, _
                                                    strDocumento, True, True)
              
            End If

            Return True

        Catch Ex As Exception
            strErrore = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Lets oCleBoll prepare the schedule, then shows FRMVEDTSC modally with the same business
    ''' object. If either step fails or the user does not confirm, returns False and leaves the
    ''' header untouched. On confirmation, copies instalments 1 to 8 back into the header and sets
    ''' bModifCastScad.
    ''' </summary>
    Public Overridable Function ApriScadenze() As Boolean
        Dim nCont As Integer
        Dim strErrore As String
        Dim fmScadenze As FRMVEDTSC
        nCont = 0
        fmScadenze = Nothing

        Try

            Me.Cursor = Cursors.WaitCursor
            ' The early return still restores the cursor and disposes the form through Finally.
            If Not oCleBoll.ApriScadenze() Then
                Return False
            End If

            Me.Cursor = Cursors.Default

            fmScadenze = CType(NTSNewFormModal("FRMVEDTSC"), FRMVEDTSC)
            fmScadenze.Init(oMenu, Nothing, DittaCorrente, Nothing)
            fmScadenze.ocleDocu = Me.oCleBoll
            fmScadenze.ShowDialog()
            If Not fmScadenze.bOk Then
                Return False
            End If

            ' Controls are found by name with the instalment suffix, so a field edEt_impsca_3 maps
            ' to column et_impsca_3. A missing control yields Nothing, and reading its Text
            ' throws, ending in GestError.
            For nCont = 1 To 8
                oCleBoll.dttET.Rows(0).Item("et_tippaga_" & nCont.ToString) = _
                    NTSCInt(CType(fmScadenze.pnSpese.Controls("cbEt_tippaga_" & nCont.ToString), NTSComboBox).SelectedValue)

                ' An empty date text is stored as DBNull rather than as an empty string.
                If CType(fmScadenze.pnSpese.Controls("edEt_datsca_" & nCont.ToString), NTSTextBoxData).Text = "" Then
                    oCleBoll.dttET.Rows(0).Item("et_datsca_" & nCont.ToString) = System.DBNull.Value
                Else
                    oCleBoll.dttET.Rows(0).Item("et_datsca_" & nCont.ToString) = _
                    CType(fmScadenze.pnSpese.Controls("edEt_datsca_" & nCont.ToString), NTSTextBoxData).Text
                End If

                oCleBoll.dttET.Rows(0).Item("et_impsca_" & nCont.ToString) = _
                     NTSCDec(CType(fmScadenze.pnSpese.Controls("edEt_impsca_" & nCont.ToString), NTSTextBoxNum).Text)

                oCleBoll.dttET.Rows(0).Item("et_impscav_" & nCont.ToString) = _
                     NTSCDec(CType(fmScadenze.pnSpese.Controls("edEt_impscav_" & nCont.ToString), NTSTextBoxNum).Text)

            Next

            '****************************************
            'Per gestire l'ablita della riestrazione delle scadenze
            oCleBoll.bModifCastScad = True
            '****************************************

            fmScadenze.Dispose()
            ' Setting the reference to Nothing after Dispose keeps Finally from disposing the form
            ' a second time.
            fmScadenze = Nothing

            Return True

        Catch Ex As Exception
            strErrore = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally

            If Not fmScadenze Is Nothing Then
                fmScadenze.Dispose()
            End If
            fmScadenze = Nothing
            Me.Cursor = Cursors.Default

        End Try

    End Function

    ''' <summary>
    ''' Runs four guards before opening FRMMGLIST: the grid must have focus, the article code must
    ''' not be blank, ec_umprz must not be "S", and a type "T" header needs bTerzista. The chosen
    ''' price comes back in dPar4, and its currency comes back in dPar5.
    ''' </summary>
    Public Overridable Function ApriVisualizzaListini(ByVal nTipoCol As Integer) As Boolean

        Dim drCurrent As DataRow
        Dim nIndRiga As Integer
        Dim strErrore As String
        Dim Lanci As CLE__CLDP = Nothing
        Dim strpar() As String = Nothing

        nIndRiga = 0

        Try

            If Not grRighe.Focused Then
                oApp.MsgBoxErr(oApp.Tr(Me, _
                                           128776117915766000, _
                                           "Posizionarsi prima su una riga di griglia in una colonna prezzo"))
                Return False
            End If

            If NTSCStr(grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, ec_codart)).Trim = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, _
                                                           128776117974304000, _
                                                           "Inserire prima il codice articolo"))
                Return False
            End If


            If NTSCStr(grvRighe.NTSGetCurrentDataRow.Item("ec_umprz")).Trim = "S" Then
                oApp.MsgBoxErr(oApp.Tr(Me, _
                                           128776115698876000, _
                                           "Funzionalità non consentita in presenza di una gestione dei prezzi" & vbCrLf & _
                                           "riferiti ad una unità di misura diversa dalla principale."))

                Return False
            End If

            ' With And, both sides are evaluated. The check blocks only when the header type is
            ' "T" and bTerzista is False.
            If oCleBoll.dttET.Rows(0).Item("et_tipork").ToString() = "T" And Not oCleBoll.bTerzista Then
                oApp.MsgBoxErr(oApp.Tr(Me, _
                                           128776115762544000, _
                                           "Funzione abilitata solo su carichi da produzione a terzisti e non interni."))

                Return False
            End If


            Lanci = New CLE__CLDP
            Lanci.Ditta = DittaCorrente
            Lanci.strNomProg = "BNVEBOLL"


            Lanci.strPar1 = grvRighe.NTSGetCurrentDataRow.Item("ec_codart").ToString
            Lanci.strPar2 = edet_datdoc.Text

            Lanci.dPar1 = NTSCInt(grvRighe.NTSGetCurrentDataRow.Item("ec_fase"))
            Lanci.dPar3 = NTSCInt(edEt_conto.Text)
            ' dPar4 is set to 0 before the call, so a 0 after RunChild means no price was chosen
            ' and the method returns False.
            Lanci.dPar4 = 0
            Lanci.dPar5 = NTSCInt(edEt_valuta.Text)
            Lanci.ctlPar1 = Nothing

            oMenu.RunChild("SytaVan", "FRMMGLIST", "", DittaCorrente, "", "BNMGDOCU", Lanci, "", True, True)

            If Lanci.dPar4 = 0 Then
                Return False
            End If

            ' Trace: a document in currency 0 with a price returned in currency 3 shows the error
            ' and leaves the row unchanged.
            If NTSCInt(edEt_valuta.Text) <> NTSCInt(Lanci.dPar5) Then
                oApp.MsgBoxErr(oApp.Tr(Me, _
                                           129055185012661690, _
                                           "Non è possibile riportare il prezzo in quanto il prezzo selezionato riporta una valuta (|" & Lanci.dPar5.ToString() & "|) diversa da quella del documento corrente (|" & edEt_valuta.Text & "|)."))
                Return False
            End If


            ' When the child returns its price-list row in ctlPar1, that row's price-type and
            ' net-price flag are copied onto the grid row.
            If Not Lanci.ctlPar1 Is Nothing Then
                drCurrent = CType(Lanci.ctlPar1, DataRow)
                grvRighe.NTSGetCurrentDataRow()("ec_codtpro") = drCurrent.Item("lc_codtpro")
                grvRighe.NTSGetCurrentDataRow()("ec_flprznet") = drCurrent.Item("lc_netto")
            End If


            ' A nonzero document currency stores the price in ec_prezvalc. Otherwise nTipoCol 0
            ' selects ec_prezzo, and any other value selects ec_preziva.
            If NTSCInt(edEt_valuta.Text) <> 0 Then
                grvRighe.NTSGetCurrentDataRow()("ec_prezvalc") = Lanci.dPar4
            Else
                If nTipoCol = 0 Then
                    grvRighe.NTSGetCurrentDataRow()("ec_prezzo") = Lanci.dPar4
                Else
                    grvRighe.NTSGetCurrentDataRow()("ec_preziva") = Lanci.dPar4
                End If
            End If
            ' Moves the grid focus to the next column after the price is written.
            grvRighe.NTSMoveNextColunn()

            Return True

        Catch Ex As Exception
            strErrore = GestError(Ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Function
        End Try
    End Function
End Class
