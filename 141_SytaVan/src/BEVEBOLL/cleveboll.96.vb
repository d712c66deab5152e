' Builds and adjusts the data behind zoom lists and pre-save checks for the rows of a document
' held in dttET (header, row 0), dttEC (rows) and dttECIMP. Two builders ask ApriSaldiClavEx,
' ApriSaldiClavExRESO or ApriSaldiClavProd for a balance table, rename its Saldo and Datdoc
' columns, add display columns and fill each balance row through oCldBoll lookups. ScorporaPrezzo
' rewrites a row price without VAT. AssegnaUbicazioneDefault fills a blank location from the
' warehouse record. The pre-save check marks component rows linked to orders and then calls
' AggDisimpegno once.
Imports SytaVan.CLN__STD
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports DevExpress.Utils

Partial Public Class CLEVEBOLL
	Inherits CLEMGDOCU

    ''' <summary>
    ''' Returns True only after dttMcla is built and filled; a rejected check returns False, and an
    ''' exception goes to GestErr and leaves the default False. nMagaz and dttMcla are outputs for
    ''' the caller.
    ''' </summary>
    Overridable Function CreaSalClPerZoom(ByRef dtrEc As DataRow, ByRef dttMcla As DataTable, ByRef nMagaz As Integer) As Boolean
        Dim dtrM As DataRow
        Dim dttDep As New DataTable
        Dim bCliente As Boolean = False
        Dim bOvunq As Boolean = False
        Dim dtrecDep As DataRow()
        Dim dttCauMag As New DataTable
        Try
            bCliente = False

            ' nMagaz starts as the first warehouse. It moves to ec_magaz2 only when a second
            ' warehouse is set, its flag is C, F or X, and xxo_esist2 is -1.
            nMagaz = NTSCInt(dtrEc("ec_magaz"))

            If dtrEc("xxo_flclavo").ToString = "C" Or dtrEc("xxo_flclavo").ToString = "X" Then
                bCliente = True
            End If
            If NTSCInt(dtrEc("ec_magaz2")) <> 0 Then
                ' Example: first flag "C" and second flag "F" with ec_magaz2 = 5 and xxo_esist2 =
                ' -1 gives bCliente False and nMagaz 5. With any other second flag, bCliente keeps
                ' the value from the first flag.
                If dtrEc("xxo_flclavo2").ToString = "C" Or dtrEc("xxo_flclavo2").ToString = "F" Or dtrEc("xxo_flclavo2").ToString = "X" Then
                    If dtrEc("xxo_flclavo2").ToString = "C" Or dtrEc("xxo_flclavo2").ToString = "X" Then
                        bCliente = True
                    Else 'FORNITORE
                        bCliente = False
                    End If
                    'ultimo magazzino
                    If NTSCInt(dtrEc("xxo_esist2")) = -1 Then
                        nMagaz = NTSCInt(dtrEc("ec_magaz2"))
                    End If
                End If
            End If
            If NTSCInt(dtrEc("ec_fase")) <> 0 And bCliente = True Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128798556640804000, "Impossibile attivare questa funzione per articoli gestiti a fase, in magazzini di tipo merce altrui.")))
                Return False
            End If
            ' Only when this option is off is a row of type "U" checked through its parent row.
            ' The parent is found in dttEC by the ec_pr* reference fields, and only the first
            ' match is tested.
            If bAttribRifCLavAttSuScarProdArtFasi = False Then
                If NTSCStr(dtrEc("ec_tipork")) = "U" Then
                    dtrecDep = dttEC.Select("ec_tipork = " & CStrSQL(dtrEc("ec_prtipo")) & " AND ec_anno = " & NTSCInt(dtrEc("ec_pranno")).ToString & _
                                        " AND ec_serie = " & CStrSQL(dtrEc("ec_prserie")) & " AND ec_numdoc = " & NTSCInt(dtrEc("ec_prnum")).ToString & _
                                        " AND ec_riga = " & NTSCInt(dtrEc("ec_prriga")).ToString)
                    If dtrecDep.Length > 0 Then
                        If NTSCInt(dtrecDep(0)("ec_fase")) <> 0 And bCliente = True Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129077028827900390, "Impossibile attivare questa funzione quando l'articolo padre è gestiti a fase, in magazzini di tipo merce altrui (conto/lavoro attivo).")))
                            Return False
                        End If
                    End If
                End If
            End If

            ' dttDep now holds the article record, and ar_gescomm is read from it below before the
            ' table is reused in the loop.
            oCldBoll.ValCodiceDb(NTSCStr(dtrEc("ec_codart")), strDittaCorrente, "ARTICO", "S", "", dttDep)

            oCldBoll.ValCodiceDb(NTSCStr(dtrEc("ec_causale")), strDittaCorrente, "TABCAUM", "N", "", dttCauMag)
            ' A causal of type "F" routes to the RESO variant, and every other type routes to
            ' ApriSaldiClavEx with the same arguments. The row's commessa is passed only when the
            ' article has ar_gescomm = "S", otherwise 0.
            If NTSCStr(dttCauMag.Rows(0)("tb_tipcaum")) <> "F" Then
                If ApriSaldiClavEx(dttET.Rows(0), NTSCStr(dtrEc("ec_codart")), NTSCInt(dtrEc("ec_fase")), nMagaz, dttMcla, NTSCInt(IIf(NTSCStr(dttDep.Rows(0)("ar_gescomm")) = "S", NTSCInt(dtrEc("ec_commeca")), 0)), bTMclav, lTmNumIT, False, NTSCInt(dtrEc("ec_lotto"))) = False Then Return False
            Else
                If ApriSaldiClavExRESO(dttET.Rows(0), NTSCStr(dtrEc("ec_codart")), NTSCInt(dtrEc("ec_fase")), nMagaz, dttMcla, NTSCInt(IIf(NTSCStr(dttDep.Rows(0)("ar_gescomm")) = "S", NTSCInt(dtrEc("ec_commeca")), 0)), bTMclav, lTmNumIT, False, NTSCInt(dtrEc("ec_lotto"))) = False Then Return False
            End If

            ' These columns start empty and are filled per row below. The renames that follow need
            ' the balance table to come back with columns named Saldo and Datdoc.
            dttMcla.Columns.Add("xx_riferim", GetType(String))
            dttMcla.Columns.Add("xx_annpar", GetType(Integer))
            dttMcla.Columns.Add("xx_alfpar", GetType(String))
            dttMcla.Columns.Add("xx_numpar", GetType(Integer))
            dttMcla.Columns.Add("xx_datpar", GetType(Date))
            dttMcla.Columns.Add("xx_prznet", GetType(Decimal))
            dttMcla.Columns.Add("mm_commeca", GetType(Integer))
            dttMcla.Columns.Add("xx_commeca", GetType(String))
            dttMcla.Columns.Add("mm_subcommeca", GetType(String))
            dttMcla.Columns.Add("xx_lottox", GetType(String))
            dttMcla.Columns.Add("xx_conto", GetType(Integer))
            dttMcla.Columns.Add("xx_desconto", GetType(String))
            dttMcla.Columns.Add("mm_descr", GetType(String))
            dttMcla.Columns.Add("mm_desint", GetType(String))
            dttMcla.Columns.Add("mm_note", GetType(String))

            dttMcla.Columns("Saldo").ColumnName = "xx_saldo"
            dttMcla.Columns("Datdoc").ColumnName = "xx_datdoc"

            For Each dtrM In dttMcla.Rows
                ' The movement is found by type, year, series, number and line. Its fields are
                ' copied only when a row comes back, so unmatched balance rows keep nulls in these
                ' columns.
                oCldBoll.ClavGetTmDatdoc(strDittaCorrente, dtrM("mm_cltipo").ToString, NTSCInt(dtrM("mm_clanno")), dtrM("mm_clserie").ToString, NTSCInt(dtrM("mm_clnum")), NTSCInt(dtrM("mm_clriga")), dttDep)
                If dttDep.Rows.Count > 0 Then
                    dtrM("mm_commeca") = dttDep.Rows(0)("mm_commeca")
                    dtrM("xx_commeca") = dttDep.Rows(0)("xx_commeca")
                    dtrM("mm_subcommeca") = dttDep.Rows(0)("mm_subcommeca")
                    dtrM("xx_lottox") = dttDep.Rows(0)("xx_lottox")
                    dtrM("xx_riferim") = dttDep.Rows(0)("tm_riferim")
                    dtrM("xx_annpar") = dttDep.Rows(0)("tm_annpar")
                    dtrM("xx_alfpar") = dttDep.Rows(0)("tm_alfpar")
                    dtrM("xx_numpar") = dttDep.Rows(0)("tm_numpar")
                    dtrM("xx_datpar") = dttDep.Rows(0)("tm_datpar")
                    dtrM("xx_conto") = dttDep.Rows(0)("tm_conto")
                    dtrM("xx_desconto") = dttDep.Rows(0)("xx_desconto")
                    dtrM("mm_descr") = dttDep.Rows(0)("mm_descr")
                    dtrM("mm_desint") = dttDep.Rows(0)("mm_desint")
                    dtrM("mm_note") = dttDep.Rows(0)("mm_note")
                End If
                ' dttDep is shared across iterations, so it is emptied before the next lookup
                ' writes into it.
                dttDep.Clear()
                ' The net price is set for every balance row, whether or not the lookup above
                ' found anything.
                dtrM("xx_prznet") = oCldBoll.GetPrezzoNetto(strDittaCorrente, dtrM("mm_cltipo").ToString, NTSCInt(dtrM("mm_clanno")), dtrM("mm_clserie").ToString, NTSCInt(dtrM("mm_clnum")), NTSCInt(dtrM("mm_clriga")))
            Next
            ' Marks all filled values as unchanged, so the table reaches the zoom with no pending
            ' edits.
            dttMcla.AcceptChanges()
            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            dttDep.Clear()
        End Try
    End Function
    ''' <summary>
    ''' Handles production loads: the warehouse flag must be "C", the warehouse causal type must be
    ''' "E", and the item must not be phased. Failing any check raises a message and returns False.
    ''' On success nMagaz is always ec_magaz.
    ''' </summary>
    Overridable Function CreaSalCPPerZoom(ByRef dtrEc As DataRow, ByRef dttMcla As DataTable, ByRef nMagaz As Integer) As Boolean
        Dim dtrM As DataRow
        Dim dttDep As New DataTable
        Try
            If dtrEc("xxo_flclavo").ToString <> "C" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128699410970468750, "Il magazzino deve essere di tipo 'Merce altrui' per selezionare carichi di produzione (conto lavoro attivo).")))
                Return False
            End If
            If dtrEc("xxo_tipcaum").ToString <> "E" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128699411727031250, "La causale di magazzino deve essere di tipo 'E' (Reso lavorato con trasf. su conto lavoro attivo) per selezionare carichi di produzione.")))
                Return False
            End If
            If NTSCInt(dtrEc("ec_fase")) <> 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128699412109375000, "Impossibile attivare questa funzione per articoli gestiti a fase.")))
                Return False
            End If

            nMagaz = NTSCInt(dtrEc("ec_magaz"))

            ' Because ec_fase was checked above, the phase passed here is always 0.
            If ApriSaldiClavProd(dttET.Rows(0), NTSCStr(dtrEc("ec_codart")), NTSCInt(dtrEc("ec_fase")), NTSCInt(dtrEc("ec_magaz")), dttMcla) = False Then Return False

            dttMcla.Columns.Add("xx_riferim", GetType(String))
            dttMcla.Columns.Add("xx_annpar", GetType(Integer))
            dttMcla.Columns.Add("xx_alfpar", GetType(String))
            dttMcla.Columns.Add("xx_numpar", GetType(Integer))
            dttMcla.Columns.Add("xx_datpar", GetType(Date))
            dttMcla.Columns.Add("xx_prznet", GetType(Decimal))
            dttMcla.Columns.Add("mm_commeca", GetType(Integer))
            dttMcla.Columns.Add("xx_commeca", GetType(String))
            dttMcla.Columns.Add("mm_subcommeca", GetType(String))
            dttMcla.Columns.Add("xx_lottox", GetType(String))

            dttMcla.Columns("Saldo").ColumnName = "xx_saldo"
            dttMcla.Columns("Datdoc").ColumnName = "xx_datdoc"

            For Each dtrM In dttMcla.Rows
                ' This lookup uses only type, year, series and number, with no line, and Rows(0)
                ' is read without a row-count test.
                oCldBoll.ClavGetTmDatdoc(strDittaCorrente, dtrM("mm_cltipo").ToString, NTSCInt(dtrM("mm_clanno")), dtrM("mm_clserie").ToString, NTSCInt(dtrM("mm_clnum")), dttDep)
                oCldBoll.ClavGetTmDatdoc(strDittaCorrente, dtrM("mm_cltipo").ToString, NTSCInt(dtrM("mm_clanno")), dtrM("mm_clserie").ToString, NTSCInt(dtrM("mm_clnum")), dttDep)
                dtrM("xx_riferim") = dttDep.Rows(0)("tm_riferim")
                dtrM("xx_annpar") = dttDep.Rows(0)("tm_annpar")
                dtrM("xx_alfpar") = dttDep.Rows(0)("tm_alfpar")
                dtrM("xx_numpar") = dttDep.Rows(0)("tm_numpar")
                dtrM("xx_datpar") = dttDep.Rows(0)("tm_datpar")
                dttDep.Clear()
                dtrM("xx_prznet") = oCldBoll.GetPrezzoNetto(strDittaCorrente, dtrM("mm_cltipo").ToString, NTSCInt(dtrM("mm_clanno")), dtrM("mm_clserie").ToString, NTSCInt(dtrM("mm_clnum")), NTSCInt(dtrM("mm_clriga")))

                ' Commessa, sub-commessa and lot are copied only when the line lookup returns
                ' True. Otherwise those columns stay null for this balance row.
                If oCldBoll.ClavGetDatiRiga(strDittaCorrente, dtrM("mm_cltipo").ToString, NTSCInt(dtrM("mm_clanno")), dtrM("mm_clserie").ToString, NTSCInt(dtrM("mm_clnum")), NTSCInt(dtrM("mm_clriga")), dttDep) Then
                    dtrM("mm_commeca") = dttDep.Rows(0)("mm_commeca")
                    dtrM("xx_commeca") = dttDep.Rows(0)("xx_commeca")
                    dtrM("mm_subcommeca") = dttDep.Rows(0)("mm_subcommeca")
                    dtrM("xx_lottox") = dttDep.Rows(0)("xx_lottox")
                End If
                dttDep.Clear()

            Next
            dttMcla.AcceptChanges()
            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            dttDep.Clear()
        End Try
    End Function
    ''' <summary>
    ''' Replaces ec_prezzo with its price net of VAT. The VAT code is the row's ec_codiva unless the
    ''' header conditions below pick the article's code.
    ''' </summary>
    Overridable Function ScorporaPrezzo(ByRef dtrC As DataRow) As Boolean
        Dim lCodiv As Integer = 0
        Dim dPrzUni As Decimal = 0
        Dim dImponib As Decimal = 0

        Dim dttDep As New DataTable

        Try
            lCodiv = NTSCInt(dtrC("ec_codiva"))

            'le modifiche in ZOOM sui prezzi validi solamente per ordini
            If dttET.Rows(0)("et_tipork").ToString <> "T" And dttET.Rows(0)("et_scorpo").ToString = "N" And NTSCInt(dttET.Rows(0)("et_codese")) <> 0 And NTSCInt(dttET.Rows(0)("et_listino")) <> 0 Then
                'Scorporo sempre, in caso di bolla o fattura doc ordine riportate in Zoom
                oCldBoll.ValCodiceDb(NTSCInt(dttET.Rows(0)("et_codese")).ToString, strDittaCorrente, "TABCIVA", "N", "", dttDep)
                If dttDep.Rows.Count > 0 Then
                    If NTSCDec(dttDep.Rows(0)("tb_aliq")) = 0 Then
                        dttDep.Clear()
                        oCldBoll.ValCodiceDb(dttET.Rows(0)("et_listino").ToString, strDittaCorrente, "TABLIST", "N", "", dttDep)
                        If dttDep.Rows.Count > 0 Then
                            If dttDep.Rows(0)("tb_ivato").ToString = "S" Then
                                dttDep.Clear()
                                oCldBoll.ValCodiceDb(dtrC("ec_codart").ToString, strDittaCorrente, "ARTICO", "S", "", dttDep)
                                If dttDep.Rows.Count > 0 Then
                                    If NTSCInt(dttDep.Rows(0)("ar_codiva")) <> 0 Then
                                        lCodiv = NTSCInt(dttDep.Rows(0)("ar_codiva"))
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                dttDep.Clear()
            End If
            ' Runs in every case, not only when the branch above applies. The unit-price decimals
            ' from TrovaNdecSuPrzUn(0) are used both for the split and for rounding the stored
            ' result.
            oCldBoll.Scorporo(NTSCDec(dtrC("ec_prezzo")), lCodiv, dPrzUni, dImponib, oCldBoll.TrovaNdecSuPrzUn(0))
            dtrC("ec_prezzo") = ArrDbl(dPrzUni, oCldBoll.TrovaNdecSuPrzUn(0))

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            dttDep.Clear()
        End Try
    End Function
    ''' <summary>
    ''' oUbic is written only when the article code and warehouse are both set, oUbic is blank, the
    ''' article's ar_gesubic is not "N", and the warehouse's tb_gestubi is not "S". Errors go to
    ''' GestErr and leave oUbic unchanged.
    ''' </summary>
    Overridable Sub AssegnaUbicazioneDefault(ByVal strCodart As String, ByVal lMaga As Integer, ByRef oUbic As Object)
        Dim dttGetUbi As New DataTable
        Try
            If Not (strCodart.Trim <> "" AndAlso lMaga <> 0) Then Exit Sub
            If NTSCStr(oUbic).Trim <> "" Then Exit Sub

            ' Overwrites the class field dttArti, so other code reading that field afterwards sees
            ' this article.
            dttArti = GetMemDttArti(strCodart)

            If NTSCStr(dttArti.Rows(0)("ar_gesubic")) = "N" Then Exit Sub


            oCldBoll.ValCodiceDb(lMaga.ToString, strDittaCorrente, "TABMAGA", "N", "", dttGetUbi)

            If NTSCStr(dttGetUbi.Rows(0)("tb_gestubi")) = "S" Then Exit Sub

            ' The warehouse's tb_dubicaz value is assigned as it is stored in the warehouse
            ' record.
            oUbic = dttGetUbi.Rows(0)("tb_dubicaz")
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Acts only on documents of type "T" when bEvadiImpCompSeRigaOrdEvasa is set, and returns True
    ''' in every other case. Returns False if AggDisimpegno fails or an exception occurs.
    ''' </summary>
    Overridable Function TestPreSalvaTestmag_CheckEvasioneSaldoComp() As Boolean
        Dim lRiga As Decimal
        Dim drwEC As DataRow() = Nothing
        Dim drwAppoEC As DataRow() = Nothing
        Dim dQtaMagMaxEvadScomp As Decimal = 0
        Dim dQtaElimMaxEvadScomp As Decimal = 0
        Try
            If dttET.Rows(0)("et_tipork").ToString <> "T" Then Return True

            If bEvadiImpCompSeRigaOrdEvasa Then

                ' Only rows already flagged ec_salcon = 'S' and linked to an order number drive
                ' the marking of their component rows.
                drwEC = dttEC.Select("ec_salcon = 'S' AND ec_ornum > 0 ")
                For Each drwRigBoll In drwEC

                    lRiga = NTSCDec(drwRigBoll("ec_riga"))
                    Dim oGroup As New CLEGROUPBY
                    Dim dttTemp As New DataTable
                    ' Component rows whose ec_prriga equals this row's line are grouped by order
                    ' key, taking the maximum ec_salcon of each group. Only groups whose maximum
                    ' is 'C' are processed below.
                    oGroup.NTSGroupBy(dttECIMP, dttTemp, "MAX(ec_salcon) as ec_salcon, ec_ortipo, ec_oranno, ec_orserie, ec_ornum, ec_orriga", "ec_ornum > 0 and ec_prriga = " & lRiga, "ec_ortipo, ec_oranno, ec_orserie, ec_ornum, ec_orriga")
                    For Each drwOMAX In dttTemp.Select("ec_salcon ='C'")
                        With drwOMAX
                            drwAppoEC = dttECIMP.Select("ec_ortipo = " & CStrSQL(.Item("ec_ortipo")) & _
                                                    " and ec_oranno = " & CStr(NTSCInt(.Item("ec_oranno"))) & _
                                                    " and ec_orserie = " & CStrSQL(.Item("ec_orserie")) & _
                                                    " and ec_ornum =  " & CStr(NTSCInt(.Item("ec_ornum"))) & _
                                                    " and ec_orriga = " & CStr(NTSCInt(.Item("ec_orriga"))), "ec_riga DESC")
                        End With
                        If drwAppoEC.Length > 0 Then drwAppoEC(0)("ec_salcon") = "S"
                    Next

                Next

                ' Called once after every parent row is processed, so all the flag changes made
                ' above are in dttECIMP when it runs.
                If AggDisimpegno("U", dttECIMP) = False Then Return False

            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        End Try
    End Function
End Class
