' Groups data-access methods of the document class. Each one builds a SQL statement by
' concatenation, runs it through the inherited OpenRecordset or Execute, and reports the outcome
' as a Boolean, passing rows back through ByRef DataTables. Query-style methods return True as
' soon as the recordset opens, even when it is empty, so callers must check the table themselves.
' Test-style methods return True only when a matching row exists. Every error goes to
' CLN__STD.GestErr and the method then yields False, while the two updating methods work on a
' connection the caller supplies.
Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

#Region " Metodi per documenti derivanti da ordini e lavori "

    ''' <summary>
    ''' Returns every movprb row whose order reference (type, year, series, number, line) matches
    ''' the given order line, plus a computed xx_evaso column. A True result with an empty dttOut
    ''' means no rows matched.
    ''' </summary>
    Public Overridable Function GetNoteDiPrelievoDaOrdine(ByVal strDitta As String, _
                                                           ByVal strOrTipo As String, _
                                                           ByVal lOrAnno As Int32, _
                                                           ByVal strOrSerie As String, _
                                                           ByVal lOrNum As Int32, _
                                                           ByVal lOrRiga As Int32, _
                                                           ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            ' The LEFT JOIN keeps every movprb row. xx_evaso is 'S' when some movmag row points
            ' back to it through the mm_np* columns and 'N' when none does. A movprb line
            ' referenced by several movmag rows appears once per match.
            strSQL = "SELECT movprb.*, " & _
                    "CASE WHEN movmag.codditt IS null THEN 'N' ELSE 'S' END AS xx_evaso " & _
                    "FROM movprb " & _
                    " LEFT JOIN movmag ON movmag.codditt = movprb.codditt " & _
                    "AND movprb.mm_tipork = movmag.mm_nptipo " & _
                    "AND movprb.mm_anno = movmag.mm_npanno " & _
                    " AND movprb.mm_serie = movmag.mm_npserie" & _
                    " AND movprb.mm_numdoc = movmag.mm_npnum" & _
                    " AND movprb.mm_riga = movmag.mm_npriga " & _
                    " WHERE movprb.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND movprb.mm_ortipo = " & CLN__STD.CStrSQL(strOrTipo) & _
                    " AND movprb.mm_oranno = " & lOrAnno & _
                    " AND movprb.mm_orserie = " & CLN__STD.CStrSQL(strOrSerie) & _
                    " AND movprb.mm_ornum = " & lOrNum & _
                    " AND movprb.mm_orriga = " & lOrRiga
            dttOut = Me.OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            ' On error dttOut is not assigned, and with no Return in this branch the function
            ' yields its default False.
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Loads one document, identified by the type, year, series and number in dtoNota. Its testprb
    ''' header goes into dttEtNota and its movprb lines go into dttEcNota.
    ''' </summary>
    Public Overridable Function GetNoteDiPrelievoDaDocumento(ByVal strDitta As String, _
                                                             ByVal dtoNota As DTOMGDOCU_Documento, _
                                                             ByRef dttEcNota As DataTable, _
                                                             ByRef dttEtNota As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            ' The interpolated literal spans several source lines; the line breaks stay inside the
            ' string and SQL treats them as whitespace.
            strSQL = String.Format("SELECT * FROM testprb
                 WHERE testprb.codditt = {0}
                 AND testprb.tm_tipork = {1}
                 AND testprb.tm_anno = {2}
                 AND testprb.tm_serie = {3}
                 AND testprb.tm_numdoc = {4}", _
                            CLN__STD.CStrSQL(strDitta), _
                            CLN__STD.CStrSQL(dtoNota.strTipork), _
                            dtoNota.nAnno, _
                            CLN__STD.CStrSQL(dtoNota.strSerie), _
                            dtoNota.nNum)

            dttEtNota = Me.OpenRecordset(strSQL)

            ' Each line gets xxo_lottox from analotti, matched by company, article and lot. Lines
            ' with no matching lot record are kept with a null xxo_lottox rather than dropped.
            strSQL = String.Format("SELECT movprb.*, analotti.alo_lottox AS xxo_lottox " & _
                 " FROM movprb
                 LEFT JOIN analotti
                  ON analotti.codditt = movprb.codditt
                  AND analotti.alo_codart = movprb.mm_codart
                  AND analotti.alo_lotto = movprb.mm_lotto
                 WHERE movprb.codditt = {0}
                 AND movprb.mm_tipork = {1}
                 AND movprb.mm_anno = {2}
                 AND movprb.mm_serie = {3}
                 AND movprb.mm_numdoc = {4}", _
                            CLN__STD.CStrSQL(strDitta), _
                            CLN__STD.CStrSQL(dtoNota.strTipork), _
                            dtoNota.nAnno, _
                            CLN__STD.CStrSQL(dtoNota.strSerie), _
                            dtoNota.nNum)
            ' The header query runs first. If this second query fails, dttEtNota is already
            ' filled, dttEcNota is left unchanged and the result is False.
            dttEcNota = Me.OpenRecordset(strSQL)

            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Tells whether any intrac row is linked to the given document. TOP 1 limits the read to a
    ''' single row because only existence matters.
    ''' </summary>
    Public Overridable Function CheckDatiIntra(ByVal strDitta As String, ByVal strTipo As String, ByVal nAnno As Int32, ByVal strSerie As String, ByVal lNumdoc As Int32) As Boolean
        Dim strSQL As String = ""
        Dim dttTest As New DataTable

        Try

            strSQL = "SELECT top 1 codditt " & _
                    " FROM intrac " & _
                    " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND ik_tmtipork = " & CLN__STD.CStrSQL(strTipo) & _
                    " AND ik_tmanno = " & nAnno & _
                    " AND ik_tmserie = " & CLN__STD.CStrSQL(strSerie) & _
                    " AND ik_tmnumdoc = " & lNumdoc

            dttTest = Me.OpenRecordset(strSQL)
            If dttTest.Rows.Count > 0 Then
                'Ho trovato intra al 2011
                Return True
            End If

            Return False
        Catch ex As Exception
            ' The Catch has no Return, so once Finally runs the function yields False, the same
            ' value as "not found".
            CLN__STD.GestErr(ex, Me, "")
        Finally
            ' Finally runs on every path, including after the Return True, because the return
            ' value is already set when it executes.
            dttTest.Clear()
        End Try

    End Function

#Region "liquidazioni iva"
    ''' <summary>
    ''' Lists the distinct tabduri entries (register type, date, number) tied to the VAT registers
    ''' used by one journal registration. Only entries dated at or after that registration are kept;
    ''' True only means the query ran.
    ''' </summary>
    Public Overridable Function GetTabduri(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Int32, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            ' The join matches register type and number and also requires tb_anno to equal the
            ' year of mi_datreg, so entries from other years of the same register are ignored.
            ' mi_nregiva <> 0 drops movements with no VAT register number.
            strSQL = "SELECT DISTINCT tb_utipreg, tb_udatreg, tb_unureg " & _
                    " FROM tabduri INNER JOIN moviva" & _
                    " ON tabduri.codditt = moviva.codditt AND tabduri.tb_utipreg = moviva.mi_tregiva AND tabduri.tb_unumreg = moviva.mi_nregiva" & _
                    " AND tabduri.tb_anno = year(moviva.mi_datreg)" & _
                    " WHERE moviva.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND moviva.mi_datreg = " & CLN__STD.CDataSQL(strDatreg) & _
                    " AND moviva.mi_numreg = " & lNumreg.ToString & _
                    " AND moviva.mi_nregiva <> 0"
            ' The appended condition compares (date, number) as a pair. For date D and number 50,
            ' an entry on D numbered 50 or 60 qualifies, one on D numbered 40 does not, and any
            ' entry after D qualifies whatever its number.
            strSQL = strSQL & _
                    " AND (tb_udatreg > " & CLN__STD.CDataSQL(strDatreg) & _
                    " OR (tb_udatreg = " & CLN__STD.CDataSQL(strDatreg) & _
                    " AND tb_unureg >= " & lNumreg.ToString & "))"

            dttOut = Me.OpenRecordset(strSQL)
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function
#End Region

#Region "Effetti"

    ''' <summary>
    ''' Returns registration date, number and settled flag of the scaden rows for one instalment of
    ''' the item identified by account, year, alpha part and number. True only means the query ran,
    ''' not that rows were found.
    ''' </summary>
    Public Overridable Function GetScadEffetti(ByVal strDitta As String, ByVal lContoEff As Int32, ByVal nAnnpar As Int32, ByVal strAlfpar As String, ByVal lNumpar As Int32, ByVal nRata As Int32, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT sc_datreg, sc_numreg, sc_flsaldato FROM scaden" & _
                    " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND sc_conto = " & lContoEff.ToString & _
                    " AND sc_annpar = " & nAnnpar.ToString & _
                    " AND sc_alfpar = " & CLN__STD.CStrSQL(strAlfpar) & _
                    " AND sc_numpar = " & lNumpar.ToString & _
                    " AND sc_numrata = " & nRata.ToString

            dttOut = Me.OpenRecordset(strSQL)
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

#End Region


    ''' <summary>
    ''' Returns True when a dichint row exists for company, type, year and number. An error also
    ''' gives False, so callers cannot tell a failure from absence.
    ''' </summary>
    Public Overridable Function TestDichint(ByVal strDitta As String, ByVal strTipo As String, ByVal nAnno As Int32, ByVal lNumdoc As Int32) As Boolean

        Dim strSQL As String = ""
        Dim dttTest As New DataTable

        Try

            strSQL = " SELECT *" & _
                     " FROM dichint" & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND di_tipo = " & CLN__STD.CStrSQL(strTipo) & _
                     " AND di_anno = " & nAnno & _
                     " AND di_numero = " & lNumdoc

            dttTest = Me.OpenRecordset(strSQL)
            If dttTest.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return False
        Finally
            ' Clears and disposes the local table on both return paths and after errors.
            dttTest.Clear()
            dttTest.Dispose()
        End Try
    End Function


    '### 29/03/2016 - sconto su pagamento a scaglione
    Public Overridable Function RitornaCodicePagamentoPerScaglioni(strDitta As String _
                                                                   , strTipork As String _
                                                                   , nCodtpbf As Integer _
                                                                   , lConto As Integer _
                                                                   , lImportoIn As Decimal _
                                                                   , ByRef lImportoOut As Decimal _
                                                                   , nCodpagaIn As Integer _
                                                                   , ByRef nCodpagaOut As Integer _
                                                                   , ByRef strDespagaOut As String _
                                                                   , ByRef bInferioreAImportoMinimo As Boolean _
                                                                   , ByRef lImportoOut2 As Decimal _
                                                                   , ByRef bInferioreAImportoMassimo As Boolean _
                                                                   , bDocArtDeterior As Boolean _
                                                                   ) As Boolean
#Region "Note"
        'Note : Ritorna true se deve essere applicata la logica del codice pagamento a scaglione 
        '       In questo caso valorizza :
        '             lImportoOut        : Imposta il minimo importo del codice pagamento scaglione se il totale imponibile
        '                                  rientra nell'arco importo del codice pagamento
        '             nCodpagaOut        : Codice pagamento da utilizzare se il totale imponibile
        '                                  rientra nell'arco importo del codice pagamento
        '             strDespagaOut      : Descrizione pagamento da utilizzare se il totale imponibile
        '                                  rientra nell'arco importo del codice pagamento
        '              bInferioreAImportoMinimo : impostata a true se è in arco inferiore all'importo massimo
        '                                      - se vi è solo uno scaglione è sempre true
        '              bInferioreAImportoMassimo : impostata a true se è in arco inferiore al codice pagamento dell'anagrafica
        '                                        - se vi è solo uno scaglione è sempre true
#End Region

        ' Decides whether a tiered payment code should replace nCodpagaIn for account lConto. It
        ' reads three payment codes and two amount thresholds from anagra and tests them in a
        ' fixed order, filling the ByRef outputs and returning True only when a tier applies. On
        ' False the outputs are left as the caller passed them.
        Dim strSQL As String = ""
        Dim strMsgAnag As String = ""
        Dim dttTmp As DataTable

        Try
            '//10/07/2017 - sconto a scaglione non previsto per tipo menabò W, T e U
            '//31/03/2020 - sconto a scaglione non previsto per tipo menabò I
            '//20/07/2020 - sconto a scaglione non previsto per tipo menabò B
            Select Case strTipork
                ' These document types never use tiered payment codes, so the function exits with
                ' False before running any query.
                Case "W", "T", "U", "I", "B", "M", ")", "Z"
                    RitornaCodicePagamentoPerScaglioni = False
                    Exit Function

                ' For type F, tiering is refused only when the tabtpbf row for nCodtpbf has
                ' tb_flresocl = 'N'. A missing tabtpbf row, or any other flag value, lets the
                ' check continue.
                Case "F"
                    '//24/03/2020 - sconto a scaglione gestito in fattura solo per alcuni clienti
                    strSQL = "SELECT tb_flresocl FROM tabtpbf " & _
                             "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
                             "  AND tb_codtpbf = " & nCodtpbf & " " & _
                             "  AND tb_flresocl = 'N'"
                    dttTmp = Me.OpenRecordset(strSQL)
                    If dttTmp.Rows.Count > 0 Then
                        RitornaCodicePagamentoPerScaglioni = False
                        Exit Function
                    End If

            End Select

            ' With bDocArtDeterior the an_codpagadet* columns are read but aliased to the normal
            ' names, so the checks below work the same on either set. The joins below use the same
            ' choice, so each description matches its code.
            If bDocArtDeterior Then
                strMsgAnag = "an_codpagadet AS an_codpag, an_codpagadet2 AS an_codpaga2, an_codpagadet3 AS an_codpaga3,"
            Else
                strMsgAnag = "an_codpag, an_codpaga2, an_codpaga3,"
            End If
            ' Despaga1 describes the code in an_codpaga2 (lower tier), Despaga2 the code in
            ' an_codpaga3 (upper tier) and Despaga the base code. The WHERE drops accounts whose
            ' two thresholds are both zero.
            strSQL = "SELECT " & strMsgAnag & " an_codpagscagl1, an_codpagscagl2,       tabpaga_1.tb_despaga AS Despaga1, tabpaga_2.tb_despaga AS Despaga2, tabpaga_3.tb_despaga AS Despaga " &
                         " FROM anagra  " &
                         " LEFT JOIN tabpaga AS tabpaga_1 ON anagra." & If(bDocArtDeterior, "an_codpagadet2", "an_codpaga2") & " = tabpaga_1.tb_codpaga " &
                         " LEFT JOIN tabpaga AS tabpaga_2 ON anagra." & If(bDocArtDeterior, "an_codpagadet3", "an_codpaga3") & " = tabpaga_2.tb_codpaga " &
                         " LEFT JOIN tabpaga AS tabpaga_3 ON anagra." & If(bDocArtDeterior, "an_codpagadet", "an_codpag") & " = tabpaga_3.tb_codpaga" &
                        " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
                        "  AND an_conto = " & lConto & " " & _
                        "  AND (an_codpagscagl1 <> 0 OR an_codpagscagl2 <> 0)"
            dttTmp = Me.OpenRecordset(strSQL)

            ' No row means the account has no thresholds set, or there is no such account, so no
            ' tier applies.
            If dttTmp.Rows.Count = 0 Then
                RitornaCodicePagamentoPerScaglioni = False
                Exit Function
            Else
                ' Only the first row is used. Each tier is skipped when its code is zero or equals
                ' nCodpagaIn, so a document already using that code falls through to the next
                ' test. And evaluates every operand, not stopping at the first false one.
                With dttTmp.Rows(0)
                    'Se il primo scaglione ha importo e condizione pagam diverso dalla raccolta ordini di selezione
                    'Verifico che il importo del doc sia inferiore all'importo dello scaglione
                    'la validità del primo codice vale sempre se l'importo dell'utente(cliccato calcola rata) è minore del valore scaglione
                    If CLN__STD.NTSCInt(.Item("an_codpaga2")) <> 0 _
                       And CLN__STD.NTSCInt(.Item("an_codpaga2")) <> nCodpagaIn _
                       And CLN__STD.NTSCDec(.Item("an_codpagscagl1")) <> 0 _
                       And lImportoIn <= CLN__STD.NTSCDec(.Item("an_codpagscagl1")) _
                       Then
                        ' Lower tier: the amount is at or below the first threshold. With
                        ' thresholds 1000 and 5000 and amount 800, the result is an_codpaga2,
                        ' lImportoOut 1000, lImportoOut2 0 and both flags True.
                        nCodpagaOut = CLN__STD.NTSCInt(.Item("an_codpaga2"))
                        bInferioreAImportoMinimo = True
                        bInferioreAImportoMassimo = True
                        lImportoOut = CLN__STD.NTSCDec(.Item("an_codpagscagl1"))
                        lImportoOut2 = 0
                        strDespagaOut = CLN__STD.NTSCStr(.Item("Despaga1"))
                        Return True
                    End If

                    'Se il secondo scaglione ha importo e condizione pagam diverso dalla raccolta ordini di selezione
                    'Verifico che il importo del doc sia superiore all'importo dello scaglione
                    If CLN__STD.NTSCInt(.Item("an_codpaga3")) <> 0 _
                       And CLN__STD.NTSCInt(.Item("an_codpaga3")) <> nCodpagaIn _
                       And CLN__STD.NTSCDec(.Item("an_codpagscagl2")) <> 0 _
                       And lImportoIn >= CLN__STD.NTSCDec(.Item("an_codpagscagl2")) _
                    Then
                        ' Upper tier: the amount is at or above the second threshold. With
                        ' thresholds 1000 and 5000 and amount 6000, the result is an_codpaga3 with
                        ' lImportoOut 5000 and both flags False. An amount that meets both tests,
                        ' possible only when the second threshold is not above the first, has
                        ' already taken the lower tier if that tier's code was usable.
                        nCodpagaOut = CLN__STD.NTSCInt(.Item("an_codpaga3"))
                        bInferioreAImportoMinimo = False
                        bInferioreAImportoMassimo = False
                        lImportoOut = CLN__STD.NTSCDec(.Item("an_codpagscagl2"))
                        lImportoOut2 = 0
                        strDespagaOut = CLN__STD.NTSCStr(.Item("Despaga2"))
                        Return True
                    End If

                    ' Middle band: the base code an_codpag applies from the first threshold up to,
                    ' but not including, the second, and only when both thresholds are set. Amount
                    ' 3000 with 1000 and 5000 gives lImportoOut 1000, lImportoOut2 5000, minimum
                    ' flag False and maximum flag True. An amount of exactly 1000 reaches this
                    ' test only if the lower tier was skipped.
                    If CLN__STD.NTSCInt(.Item("an_codpag")) <> 0 _
                       And CLN__STD.NTSCInt(.Item("an_codpag")) <> nCodpagaIn _
                       And CLN__STD.NTSCDec(.Item("an_codpagscagl1")) <> 0 _
                       And lImportoIn >= CLN__STD.NTSCDec(.Item("an_codpagscagl1")) _
                       And CLN__STD.NTSCDec(.Item("an_codpagscagl2")) <> 0 _
                       And lImportoIn < CLN__STD.NTSCDec(.Item("an_codpagscagl2")) _
                    Then
                        nCodpagaOut = CLN__STD.NTSCInt(.Item("an_codpag"))
                        bInferioreAImportoMinimo = False
                        bInferioreAImportoMassimo = True
                        lImportoOut = CLN__STD.NTSCDec(.Item("an_codpagscagl1"))
                        lImportoOut2 = CLN__STD.NTSCDec(.Item("an_codpagscagl2"))
                        strDespagaOut = CLN__STD.NTSCStr(.Item("Despaga"))
                        Return True
                    End If
                End With
                ' Reached when no tier applies, for example an amount in the middle band whose
                ' an_codpag equals nCodpagaIn.
                Return False
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            ' An error also reports False, which callers cannot tell apart from "no tier applies".
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Finds the lines of the document described by header row dtrT (its et_tipork, et_anno,
    ''' et_serie and et_numdoc) whose net unit price differs from the order line they came from.
    ''' Both prices are returned side by side, ordered by document line.
    ''' </summary>
    Public Overridable Function GetRigheMovmagMovord(ByVal strDitta As String, ByVal dtrT As DataRow, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            ' Net price is the price times (100 − discount)/100 for each of the six line discounts
            ' and scontP, rounded to TrovaNdecSuPrzUn(0) decimals. Price 100 with discounts 10 and
            ' 5 gives 100 × 0.90 × 0.95 = 85.5. The expression is repeated in WHERE because a
            ' SELECT alias cannot be used there, and the INNER JOIN drops lines with no order
            ' reference.
            strSQL = "SELECT mm_riga, mm_codart, mm_descr," & _
                    " ROUND(mm_prezzo*(100-mm_scont1)/100*(100-mm_scont2)/100*" & _
                    "(100-mm_scont3)/100*(100-mm_scont4)/100*(100-mm_scont5)/100*" & _
                    "(100-mm_scont6)/100*(100-mm_scontP)/100, " & Me.TrovaNdecSuPrzUn(0) & ") AS PrezzoDoc," & _
                    " mo_riga, mo_codart, mo_descr," & _
                    " ROUND(mo_prezzo*(100-mo_scont1)/100*(100-mo_scont2)/100*" & _
                    "(100-mo_scont3)/100*(100-mo_scont4)/100*(100-mo_scont5)/100*" & _
                    "(100-mo_scont6)/100*(100-mo_scontP)/100, " & Me.TrovaNdecSuPrzUn(0) & ") AS PrezzoOrd " & _
                    "FROM movmag INNER JOIN movord " & _
                    "ON movmag.codditt = movord.codditt " & _
                    "AND movmag.mm_ortipo = movord.mo_tipork " & _
                    "AND movmag.mm_oranno = movord.mo_anno " & _
                    "AND movmag.mm_orserie = movord.mo_serie " & _
                    "AND movmag.mm_ornum = movord.mo_numord " & _
                    "AND movmag.mm_orriga = movord.mo_riga " & _
                    "WHERE movmag.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND mm_tipork = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrT("et_tipork"))) & _
                    " AND mm_anno = " & CLN__STD.NTSCInt(dtrT("et_anno")) & _
                    " AND mm_serie = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrT("et_serie"))) & _
                    " AND mm_numdoc = " & CLN__STD.NTSCInt(dtrT("et_numdoc")) & _
                    " AND ROUND(mm_prezzo*(100-mm_scont1)/100*(100-mm_scont2)/100*" & _
                    "(100-mm_scont3)/100*(100-mm_scont4)/100*(100-mm_scont5)/100*" & _
                    "(100-mm_scont6)/100*(100-mm_scontP)/100, " & Me.TrovaNdecSuPrzUn(0) & ") <> " & _
                    "ROUND(mo_prezzo*(100-mo_scont1)/100*(100-mo_scont2)/100*" & _
                    "(100-mo_scont3)/100*(100-mo_scont4)/100*(100-mo_scont5)/100*" & _
                    "(100-mo_scont6)/100*(100-mo_scontP)/100, " & Me.TrovaNdecSuPrzUn(0) & ") " & _
                    "ORDER BY mm_riga"
            dttOut = Me.OpenRecordset(strSQL)
            ' An empty result is disposed and False is returned, so True guarantees at least one
            ' line whose prices differ.
            If dttOut.Rows.Count = 0 Then
                dttOut.Clear()
                dttOut.Dispose()
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sets or resets the di_chiusa flag of a dichint row whose di_tipodich is '1', running every
    ''' statement on the caller's dbConn. With strState 'C', the flag becomes 'N' only if no prinot
    ''' entry for an account of that type references the same year and number. Any other state sets
    ''' it to 'S'.
    ''' </summary>
    Public Overridable Function GestisciFlagChiusura(ByVal strState As String, ByVal strDitta As String, ByVal strTipo As String, _
                                                     ByVal nAnno As Int32, ByVal nNumero As Int32, ByRef dbConn As Common.DbConnection) As Boolean

        Dim strSQL As String = ""
        Dim dttTest As New DataTable

        Try

            'prima controllo se ho verificato che si tratta di una gestione intra al 2010
            strSQL = " SELECT *" & _
                     " FROM dichint" & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND di_tipo = " & CLN__STD.CStrSQL(strTipo) & _
                     " AND di_anno = " & nAnno & _
                     " AND di_numero = " & nNumero & _
                     " AND di_tipodich = '1'"
            ' With no such dichint row there is nothing to manage, and this counts as success.
            dttTest = Me.OpenRecordset(strSQL, , dbConn)
            If dttTest.Rows.Count = 0 Then
                Return True
            End If

            If strState = "C" Then
                Dim nRitorno As Int32
                ' TOP 1 because only existence matters. The join on anagra limits the check to
                ' accounts whose an_tipo equals strTipo.
                strSQL = " SELECT TOP 1 * " & _
                         " FROM prinot INNER JOIN anagra " & _
                         "ON prinot.codditt = anagra.codditt AND prinot.pn_conto = anagra.an_conto" & _
                         " WHERE prinot.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         " AND an_tipo = " & CLN__STD.CStrSQL(strTipo) & _
                         " AND pn_dianno = " & nAnno & _
                         " AND pn_dinumero = " & nNumero
                dttTest = Me.OpenRecordset(strSQL, , dbConn)
                If dttTest.Rows.Count = 0 Then
                    strSQL = " UPDATE dichint" & _
                      " SET di_chiusa = 'N'" & _
                      " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                      " AND di_tipo = " & CLN__STD.CStrSQL(strTipo) & _
                      " AND di_anno = " & nAnno & _
                      " AND di_numero = " & nNumero
                    nRitorno = Me.Execute(strSQL, , dbConn)
                    ' An update that touches no rows is reported as False. When prinot rows exist,
                    ' no update runs and the result stays True.
                    If nRitorno = 0 Then Return False
                End If
            Else
                Dim nRitorno As Int32
                strSQL = " UPDATE dichint" & _
                      " SET di_chiusa = 'S'" & _
                      " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                      " AND di_tipo = " & CLN__STD.CStrSQL(strTipo) & _
                      " AND di_anno = " & nAnno & _
                      " AND di_numero = " & nNumero
                nRitorno = Me.Execute(strSQL, , dbConn)
                If nRitorno = 0 Then Return False
            End If

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return False
        Finally
            ' Acts on whichever table dttTest last referenced; the prinot query replaces the first
            ' recordset when it runs.
            dttTest.Clear()
            dttTest.Dispose()
        End Try
    End Function

#Region "Evasione documenti da fattura per altro documento"
    ''' <summary>
    ''' Marks referenced testmag documents as invoiced, working through each CORPO line. The invoice
    ''' type, year, series and number come from the line's ec_* fields. The invoice date is
    ''' et_datdoc of the first TESTA row.
    ''' </summary>
    Public Overridable Function EvadiDocConFattFigurativa(ByVal ds As DataSet, ByVal dbConn As Common.DbConnection) As Boolean
        Dim strSQL As String = ""
        Dim Lista() As String

        Try
            'Ormai il datarow della tabella 'Corpo' posso usarlo x ricavare le informazioni necessarie all'update
            For Each dtr_C_m As DataRow In ds.Tables("CORPO").Rows
                ' Parts 0 to 3 give type, year, series and number of the target testmag document,
                ' and the fifth part is not read. A value shaped T|Y|S|N|x updates the document
                ' with type T, year Y, series S and number N.
                Lista = CLN__STD.NTSCStr(dtr_C_m("xx_rifcorr")).Split("|")
                ' References that do not split into exactly five parts are skipped. An empty
                ' reference splits into a single part, so it is skipped too.
                If Lista.Length = 5 Then
                    ' tm_ultagg takes the current time. Several lines pointing at the same
                    ' document each rewrite it, so the invoice fields end up holding the values of
                    ' the last such line.
                    strSQL = "UPDATE testmag SET tm_ultagg = " & CLN__STD.CDataOraSQL(Now) & ", " & _
                       "                   tm_flfatt = 'S', " & _
                       "                   tm_tiporkfat = " & CLN__STD.CStrSQL(dtr_C_m("ec_tipork")) & ", " & _
                       "                   tm_annfat = " & CLN__STD.NTSCInt(dtr_C_m("ec_anno")) & ", " & _
                       "                   tm_alffat = " & CLN__STD.CStrSQL(dtr_C_m("ec_serie")) & ", " & _
                       "                   tm_numfat = " & CLN__STD.NTSCInt(dtr_C_m("ec_numdoc")) & ", " & _
                       "                   tm_datfat = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(ds.Tables("TESTA").Rows(0)("et_datdoc"))) & _
                       " WHERE codditt = " & CLN__STD.CStrSQL(dtr_C_m("codditt")) & _
                       "   AND tm_tipork = " & CLN__STD.CStrSQL(Lista(0)) & _
                       "   AND tm_anno = " & CLN__STD.NTSCInt(Lista(1)) & _
                       "   AND tm_serie = " & CLN__STD.CStrSQL(Lista(2)) & _
                       "   AND tm_numdoc = " & CLN__STD.NTSCInt(Lista(3))
                    ' The affected-row count is not checked, so a reference to a missing document
                    ' changes nothing and the method still returns True.
                    Me.Execute(strSQL, , dbConn)
                End If
            Next

            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            ' An error stops the loop. Updates already executed on dbConn are not undone here.
            Return False
        End Try
    End Function

#End Region

End Class
'END LIBRERIA
