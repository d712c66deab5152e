' Saves an accounting registration by turning dataset rows into one INSERT per row on the prinot,
' moviva and pnnote tables, run on the given connection. A custom handler can take over the whole
' call first. Otherwise, for VAT registrations the header row from dttTprin is written first, then
' each usable PRINOT counter-entry row after its accounts and debit/credit signs are normalised,
' then one generated PRINOT row plus its MOVIVA row for each VAT line. Notes and the optional
' sub-updates follow. The shared counter gnCrighe numbers the generated rows after the existing
' ones. A failure rejects the dataset changes and either returns False or throws.
Imports System.Data.Common
Imports SytaVan.CLN__STD

Partial Public Class CLDCGPRIN
    Inherits CLD__BASE


#Region " Variables "

#End Region

#Region " Procedures "

    ''' <summary>
    ''' Aggiornamento registrazione
    ''' </summary>
    ''' <remarks>Funziona anche per i giroconti</remarks>
    Public Overridable Function AggiornaReg(ByRef dbConn As DbConnection, ByVal strDitta As String, _
                                   ByRef ds As DataSet, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal bRegistrazIva As Boolean, _
                                   ByVal bNew As Boolean, ByRef dttTprin As DataTable, ByVal strPnint As String, ByVal bProfessionista As Boolean, _
                                   ByVal bRitenute As Boolean, ByVal bCespiti As Boolean, ByVal strMargine As String, ByVal bNoGiroContiSospesi As Boolean, ByVal bGiroAutom As Boolean, _
                                   ByVal lModuliAbilitatiDitta As Integer, _
                                   ByVal lCurContiva2 As Integer, ByVal strSegnoContiva2 As String, ByVal strTregiva2 As String, ByVal nRegiva2 As Integer, ByVal lNumpro2 As Integer, ByVal strAlfpro2 As String, _
                                   ByVal nIvaDiff As Integer, ByVal strDescauc As String, _
                                   ByVal nCodCcos As Integer, ByRef strErr As String, ByVal bCa2 As Boolean, ByVal bGestPrincomp As Boolean, ByVal lContoClientiCRB As Integer, ByVal bModDII As Boolean) As Boolean

        ' Declared outside the Try so that the Catch can pass the last statement built to
        ' GestError for the error report.
        Dim strSQL As String = ""
        Dim strSQLInsert As String = ""
        Dim strSQLInsertIVA As String = ""
        Dim strSQLValues As String = ""
        Dim lRet As Integer = 0
        Dim lRowCount As Integer = 0
        Dim lContoCliente As Integer = 0
        Dim lContoCliCosto As Integer = 0
        Dim lContoClienteC As Integer = 0
        Dim strDatapromYear As String = ""
        Dim strDatapromMonth As String = ""
        Dim bFoundReverseCharge As Boolean = False

        ' This and lContropartiteRevChrage record only the first counter-entry row whose account
        ' matches the customer accounts. Both are handed to RegStornoInded, together with
        ' bFoundReverseCharge.
        Dim dImportoIndeduciblePromiscuo As Decimal = 0
        Dim lContropartiteRevChrage As Integer = 0
        Dim drPrincomp As DataRow = Nothing
        Dim drIva As DataRow = Nothing
        Dim oGroupBy As New CLEGROUPBY
        Dim dttIvatmp As New DataTable
        Dim dttTempIva As New DataTable
        ' Stays "N" unless some MOVIVA row is flagged "S". The value is then stamped on the
        ' header, on every counter-entry row and on every generated VAT row.
        Dim strVidim As String = "N"
        ' Left at Date.MinValue when no flagged row carries a date. The checks before each row is
        ' written treat that value as "no date to copy".
        Dim dtmVidimDate As Date

        Try

            Dim oRet As Object = Nothing
            ' The arguments must stay in declaration order, because the copy-back below reads
            ' positions 0, 2, 7 and 25, which are dbConn, ds, dttTprin and strErr.
            Dim oPar As New ArrayList(New Object() {dbConn, strDitta, ds, strDatreg, lNumreg, bRegistrazIva, _
                                                    bNew, dttTprin, strPnint, bProfessionista, _
                                                    bRitenute, bCespiti, strMargine, bNoGiroContiSospesi, bGiroAutom, lModuliAbilitatiDitta, _
                                                    lCurContiva2, strSegnoContiva2, strTregiva2, nRegiva2, lNumpro2, strAlfpro2, nIvaDiff, _
                                                    strDescauc, nCodCcos, strErr, bCa2, bGestPrincomp, lContoClientiCRB, bModDII})
            ' When a custom implementation handles the call, the ByRef arguments are refreshed
            ' from the array and its result is returned. None of the standard logic below runs.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oPar, oRet) Then
                dbConn = CType(oPar(0), DbConnection)
                ds = CType(oPar(2), DataSet)
                dttTprin = CType(oPar(7), DataTable)
                strErr = CLN__STD.NTSCStr(oPar(25))
                Return CBool(oRet)
            End If
            strErr = ""

            'Aggiornamento registrazione
            strSQLInsert = "INSERT INTO prinot " & GetQueryInsertField(ds.Tables("PRINOT"), "pn_", "")
            If bRegistrazIva Then
                strSQLInsertIVA = "INSERT INTO moviva " & GetQueryInsertField(ds.Tables("MOVIVA"), "mi_", "")
            End If

            If bRegistrazIva Then

                ' A single flagged MOVIVA row is enough to mark the whole registration.
                If ds.Tables("MOVIVA").Select("xx_rsmvidim = 'S'").Length > 0 Then
                    strVidim = "S"
                End If

                If ds.Tables("MOVIVA").Select("xx_rsmvidim = 'S' AND NOT xx_rsmdtvidim is null").Length > 0 Then
                    ' The date comes from the first flagged row that has a non-null date.
                    dtmVidimDate = CLN__STD.NTSCDate(ds.Tables("MOVIVA").Select("xx_rsmvidim = 'S' AND NOT xx_rsmdtvidim is null")(0)("xx_rsmdtvidim"))
                End If

                ' The header counts as row 1. Counter-entry rows raise gnCrighe to their highest
                ' pn_riga, and the generated VAT rows are numbered after it.
                gnCrighe = 1

                ' Counts only rows actually written, header included. A value below 2 later means
                ' no counter-entry row was written.
                lRowCount += 1
                ' The flags go on the header row before its VALUES list is built, so they reach
                ' the database.
                dttTprin.Rows(0).Item("pn_rsmvidim") = strVidim
                If Not dtmVidimDate = Date.MinValue Then
                    dttTprin.Rows(0).Item("pn_rsmdtvidim") = dtmVidimDate
                End If

                strSQLValues = GetQueryInsertValue(dttTprin, dttTprin.Rows(0), "pn_", "")
                strSQL = strSQLInsert & " VALUES " & strSQLValues

                ' Execute returning -1 counts as failure. The dataset is rolled back and an
                ' exception is thrown, which the Catch below wraps again. RejectChanges only
                ' restores the in-memory dataset; statements already executed are not undone by
                ' it.
                lRet = Execute(strSQL, , dbConn)

                If lRet = -1 Then
                    ds.RejectChanges()
                    Throw New NTSException(oApp.Tr(Me, 128001810033333808, "Si è verificato un errore in fase di scrittura riga Cliente/Fornitore in registrazione IVA: registrazione non salvata"))
                End If

                ' Due-date handling runs right after each row is inserted, using that same row. A
                ' False result stops the save.
                If Not AggScaden(dbConn, strDitta, dttTprin.Rows(0), strPnint, ds, lContoClientiCRB) Then
                    ds.RejectChanges()
                    Return False
                End If
            End If


            ' The loop walks only the rows already present. The generated VAT rows are appended
            ' later, in the second loop.
            For lRow As Integer = 0 To ds.Tables("PRINOT").Rows.Count - 1
                ' Rows with a negative pn_riga are skipped. So are rows with no account or with
                ' both amounts zero, and none of these is counted in lRowCount.
                If CLN__STD.NTSCInt(ds.Tables("PRINOT").Rows(lRow).Item("pn_riga")) < 0 Then
                    Continue For
                Else
                    'if importo contropartita = 0 // SALTO DIRETTAMENTE (OK)
                    If CLN__STD.NTSCInt(ds.Tables("PRINOT").Rows(lRow).Item("pn_conto")) = 0 Or _
                        (CLN__STD.NTSCDec(ds.Tables("PRINOT").Rows(lRow).Item("xx_importoda")) = 0 And CLN__STD.NTSCDec(ds.Tables("PRINOT").Rows(lRow).Item("xx_impvalda")) = 0) Then
                        Continue For
                    End If
                End If


                lRowCount += 1

                drPrincomp = ds.Tables("PRINOT").Rows(lRow)

                ' Only the first row sets the customer accounts and dates. If row 0 was skipped
                ' above, lContoCliente and lContoCliCosto stay 0.
                If lRow = 0 Then
                    ' Example: pn_conto 4001, pn_contodef 5001, IVA registration with suspended
                    ' giroconti allowed gives lContoCliente 5001 and lContoCliCosto 4001. In every
                    ' other case lContoCliente is pn_conto and lContoCliCosto is 0.
                    lContoCliente = CLN__STD.NTSCInt(IIf(CLN__STD.NTSCInt(drPrincomp("pn_contodef")) <> 0 And Not bNoGiroContiSospesi And bRegistrazIva, drPrincomp("pn_contodef"), drPrincomp("pn_conto")))
                    lContoCliCosto = CLN__STD.NTSCInt(IIf(CLN__STD.NTSCInt(drPrincomp("pn_contodef")) <> 0 And Not bNoGiroContiSospesi And bRegistrazIva, drPrincomp("pn_conto"), 0))
                    strDatapromYear = CLN__STD.NTSCDate(drPrincomp("pn_datini")).ToShortDateString
                    strDatapromMonth = CLN__STD.NTSCDate(drPrincomp("pn_datfin")).ToShortDateString
                End If

                If gnCrighe < CLN__STD.NTSCInt(drPrincomp("PN_RIGA")) Then
                    gnCrighe = CLN__STD.NTSCInt(drPrincomp("PN_RIGA"))
                End If

                'drPrincomp("pn_conto") = sottoconto definitivo
                'drPrincomp("pn_contodef") = sottoconto nominativo
                lContoClienteC = CLN__STD.NTSCInt(drPrincomp("pn_conto"))
                ' The original pn_conto was saved just above because this line overwrites it. The
                ' next line then tests pn_contodef, which is still unchanged. Example: conto 4001
                ' with contodef 5001 becomes conto 5001 with contodef 4001. When the condition
                ' fails, contodef is zeroed.
                drPrincomp("pn_conto") = IIf(CLN__STD.NTSCInt(drPrincomp("pn_contodef")) <> 0 And Not bNoGiroContiSospesi And bRegistrazIva, drPrincomp("pn_contodef"), drPrincomp("pn_conto"))
                drPrincomp("pn_contodef") = IIf(CLN__STD.NTSCInt(drPrincomp("pn_contodef")) <> 0 And Not bNoGiroContiSospesi And bRegistrazIva, lContoClienteC, 0)


                ' The side is chosen by a non-zero debit in either currency. pn_importo is signed:
                ' positive for "D", negative for "A". Example: avere 100 and dare 0 give darave
                ' "A" and importo -100.
                If CLN__STD.NTSCDec(drPrincomp("pn_dare")) <> 0 Or _
                    CLN__STD.NTSCDec(drPrincomp("PN_DAREVAL")) <> 0 Then
                    drPrincomp("pn_darave") = "D"
                    drPrincomp("pn_importo") = drPrincomp("pn_dare")
                    drPrincomp("pn_dare") = drPrincomp("pn_dare")
                    drPrincomp("PN_DAREVAL") = drPrincomp("PN_DAREVAL")
                    drPrincomp("PN_AVERE") = 0
                    drPrincomp("pn_avereval") = 0
                Else
                    drPrincomp("pn_darave") = "A"
                    drPrincomp("pn_importo") = CLN__STD.NTSCDec(drPrincomp("PN_AVERE")) * -1
                    drPrincomp("PN_AVERE") = drPrincomp("PN_AVERE")
                    drPrincomp("pn_avereval") = drPrincomp("PN_AVEREVAL")
                    drPrincomp("pn_dare") = 0
                    drPrincomp("PN_DAREVAL") = 0
                End If

                ' An empty document date on the header is stored as DBNull rather than as an empty
                ' value.
                If CLN__STD.NTSCStr(dttTprin.Rows(0).Item("pn_datdoc")) = "" Then
                    drPrincomp("pn_datdoc") = DBNull.Value
                Else
                    drPrincomp("pn_datdoc") = dttTprin.Rows(0).Item("pn_datdoc")
                End If
                ' A blank partita letter is replaced by a single space, the same way as for the
                ' generated rows.
                If CLN__STD.NTSCStr(drPrincomp("PN_ALFPAR")) = "" Then
                    drPrincomp("PN_ALFPAR") = " "
                End If

                ' For VAT registrations every counter-entry row takes the header's protocol number
                ' and letter.
                If bRegistrazIva Then
                    drPrincomp("pn_numpro") = dttTprin.Rows(0).Item("pn_numpro")
                    drPrincomp("pn_alfpro") = dttTprin.Rows(0).Item("pn_alfpro")
                End If
                ' The currency amount follows the same sign rule as pn_importo: positive for a
                ' debit, negated credit otherwise.
                If CLN__STD.NTSCDec(drPrincomp("PN_DAREVAL")) <> 0 Then
                    drPrincomp("pn_impval") = drPrincomp("PN_DAREVAL")
                Else
                    drPrincomp("pn_impval") = CLN__STD.NTSCDec(drPrincomp("PN_AVEREVAL")) * -1
                End If

                'GESTIONE CONTO CLIENTE/FORNITORE
                '--------------------------------
                drPrincomp("pn_contocf") = IIf(bProfessionista And CLN__STD.NTSCInt(drPrincomp("pn_contodef")) <> 0 And Not bNoGiroContiSospesi And bRegistrazIva, dttTprin.Rows(0).Item("pn_conto"), 0)
                '--------------------------------

                drPrincomp("pn_ultagg") = CLN__STD.NTSCDate(Date.Now.ToShortDateString)
                ' The user name and the pn_ultagg stamp just above record who saved the row and on
                ' which day.
                drPrincomp("pn_opnome") = oApp.User.Nome
                drPrincomp("pn_codccos") = nCodCcos


                ' Same vidimation values that were put on the header row.
                drPrincomp("pn_rsmvidim") = strVidim
                If Not dtmVidimDate = Date.MinValue Then
                    drPrincomp("pn_rsmdtvidim") = dtmVidimDate
                End If

                ' The declaration year and number copied here are the ones tested at the end when
                ' bModDII is set.
                drPrincomp("pn_dianno") = dttTprin.Rows(0).Item("pn_dianno")
                drPrincomp("pn_dinumero") = dttTprin.Rows(0).Item("pn_dinumero")

                ' Values are built from the row after all the changes above, so the normalised
                ' accounts and signs are what reach the database.
                strSQLValues = GetQueryInsertValue(ds.Tables("PRINOT"), ds.Tables("PRINOT").Rows(lRow), "pn_", "")
                strSQL = strSQLInsert & " VALUES " & strSQLValues

                lRet = Execute(strSQL, , dbConn)

                If lRet = -1 Then
                    ds.RejectChanges()
                    Throw New NTSException(oApp.Tr(Me, 128794499540434000, "Si è verificato un errore in fase di scrittura della riga numero |" & drPrincomp("pn_riga").ToString & "|: registrazione non salvata"))
                End If

                ' Due dates are updated per written row, after its insert.
                If Not AggScaden(dbConn, strDitta, ds.Tables("PRINOT").Rows(lRow), strPnint, ds, lContoClientiCRB) Then
                    ds.RejectChanges()
                    Return False
                End If

                'Registrazione IVA
                If drPrincomp("xx_flci").ToString() <> " " Then
                    ' With bCa2 set, analytic posting always uses AggPriana2. Otherwise AggPriana
                    ' runs only when bit 128 of lModuliAbilitatiDitta is set; without it, no
                    ' analytic posting and no customer-account match happen.
                    If bCa2 Then
                        If Not AggPriana2(dbConn, ds, CLN__STD.NTSCInt(ds.Tables("PRINOT").Rows(lRow).Item("pn_riga"))) Then
                            ds.RejectChanges()
                            Return False
                        End If

                        ' The test uses pn_conto after the swap above. A row posted on either
                        ' customer account sets the flag, but only the first match is recorded.
                        If lContoCliente = CLN__STD.NTSCInt(drPrincomp("pn_conto")) Or lContoCliCosto = CLN__STD.NTSCInt(drPrincomp("pn_conto")) Then
                            bFoundReverseCharge = True
                            If lContropartiteRevChrage = 0 Then
                                lContropartiteRevChrage = CLN__STD.NTSCInt(drPrincomp("PN_RIGA"))
                                ' Net signed amount of the row. Example: dare 0 and avere 50 give
                                ' -50.
                                dImportoIndeduciblePromiscuo = CLN__STD.NTSCDec(drPrincomp.Item("pn_dare")) + (CLN__STD.NTSCDec(drPrincomp.Item("pn_avere")) * -1)
                            End If
                        End If
                    Else
                        ' Same match and capture as in the bCa2 branch, reached only through the
                        ' module bit.
                        If (lModuliAbilitatiDitta And 128) <> 0 Then
                            If Not AggPriana(dbConn, ds, CLN__STD.NTSCInt(ds.Tables("PRINOT").Rows(lRow).Item("pn_riga"))) Then
                                ds.RejectChanges()
                                Return False
                            End If

                            If lContoCliente = CLN__STD.NTSCInt(drPrincomp("pn_conto")) Or lContoCliCosto = CLN__STD.NTSCInt(drPrincomp("pn_conto")) Then
                                bFoundReverseCharge = True
                                If lContropartiteRevChrage = 0 Then
                                    lContropartiteRevChrage = CLN__STD.NTSCInt(drPrincomp("PN_RIGA"))
                                    dImportoIndeduciblePromiscuo = CLN__STD.NTSCDec(drPrincomp.Item("pn_dare")) + (CLN__STD.NTSCDec(drPrincomp.Item("pn_avere")) * -1)
                                End If
                            End If

                        End If
                    End If
                End If

                ' Clears the reference so no later step touches the last processed row by mistake.
                drPrincomp = Nothing
            Next

            'Secondo ciclo per le righe iva
            If bRegistrazIva Then

                ' Each MOVIVA line becomes a new PRINOT row, inserted first. The MOVIVA line is
                ' then updated to point at that row and inserted afterwards.
                For lRow As Integer = 0 To ds.Tables("MOVIVA").Rows.Count - 1

                    ' Raises 0 to 1 so that the first VAT row is at least 2. Example:
                    ' counter-entries up to riga 3 give the first VAT row number 4.
                    If gnCrighe = 0 Then
                        gnCrighe = 1
                    End If
                    gnCrighe += 1
                    drIva = ds.Tables("MOVIVA").Rows(lRow)

                    ' Key fields, document data and currency come from the header. Amounts, VAT
                    ' code and register come from the MOVIVA line.
                    drPrincomp = ds.Tables("PRINOT").NewRow
                    With drPrincomp
                        .Item("codditt") = dttTprin.Rows(0).Item("codditt")
                        .Item("pn_datreg") = dttTprin.Rows(0).Item("pn_datreg")
                        .Item("pn_numreg") = dttTprin.Rows(0).Item("pn_numreg")
                        .Item("pn_causale") = dttTprin.Rows(0).Item("pn_causale")
                        .Item("pn_partite") = "N"
                        .Item("pn_riga") = gnCrighe
                        ' Keeps the MOVIVA line's original mi_riga, before mi_riga is overwritten
                        ' with this row's new pn_riga further down.
                        .Item("pn_rigaiva") = drIva.Item("mi_riga")
                        .Item("pn_conto") = drIva.Item("mi_conto")
                        ' Mirrors the counter-entry sign rule. A credit line negates importo,
                        ' impval, imponib and imponibval, while avere and avereval keep the
                        ' unsigned amounts.
                        If drIva.Item("mi_darave").ToString = "D" Then
                            .Item("pn_darave") = "D"
                            .Item("pn_importo") = drIva.Item("mi_importo")
                            .Item("pn_dare") = drIva.Item("mi_importo")
                            .Item("pn_dareval") = drIva.Item("mi_impval")
                            .Item("pn_impval") = drIva.Item("mi_impval")
                            .Item("pn_avere") = 0
                            .Item("pn_avereval") = 0
                            .Item("pn_imponib") = drIva.Item("mi_imponib")
                            .Item("pn_imponibval") = drIva.Item("mi_imponibval")

                        Else
                            .Item("pn_darave") = "A"
                            .Item("pn_importo") = CLN__STD.NTSCDec(drIva.Item("mi_importo")) * -1
                            .Item("pn_avere") = drIva.Item("mi_importo")
                            .Item("pn_avereval") = drIva.Item("mi_impval")
                            .Item("pn_impval") = CLN__STD.NTSCDec(drIva.Item("mi_impval")) * -1
                            .Item("pn_dare") = 0
                            .Item("pn_dareval") = 0
                            .Item("pn_imponib") = CLN__STD.NTSCDec(drIva.Item("mi_imponib")) * -1
                            .Item("pn_imponibval") = CLN__STD.NTSCDec(drIva.Item("mi_imponibval")) * -1
                        End If
                        If CLN__STD.NTSCStr(dttTprin.Rows(0).Item("pn_datdoc")) = "" Then
                            .Item("pn_datdoc") = DBNull.Value
                        Else
                            .Item("pn_datdoc") = dttTprin.Rows(0).Item("pn_datdoc")
                        End If
                        .Item("pn_alfdoc") = dttTprin.Rows(0).Item("pn_alfdoc")
                        .Item("pn_numdoc") = dttTprin.Rows(0).Item("pn_numdoc")
                        .Item("pn_annpar") = dttTprin.Rows(0).Item("pn_annpar")
                        .Item("pn_alfpar") = IIf(dttTprin.Rows(0).Item("pn_alfpar").ToString = "", " ", dttTprin.Rows(0).Item("pn_alfpar"))
                        .Item("pn_numpar") = dttTprin.Rows(0).Item("pn_numpar")
                        .Item("pn_descr") = dttTprin.Rows(0).Item("pn_descr")
                        ' The contra account of a generated VAT row is the header account.
                        .Item("pn_controp") = dttTprin.Rows(0).Item("pn_conto")

                        .Item("pn_scadenz") = "N"

                        .Item("pn_escomp") = dttTprin.Rows(0).Item("pn_escomp")
                        .Item("pn_fllg") = " "
                        .Item("pn_flri") = " "
                        .Item("pn_flst") = " "

                        '---------------------------------------------------------------
                        If CLN__STD.NTSCInt(drIva.Item("mi_conto")) = lCurContiva2 Then
                            'attenzione: il flag della cl/fo nel piano è opposto al flag IVA
                            If drIva.Item("mi_darave").ToString = strSegnoContiva2 Then
                                ' rigane la stessa
                                .Item("pn_tregiva") = strTregiva2
                                ' When the line is on lCurContiva2 with the sign strSegnoContiva2,
                                ' the register, protocol number and letter come from the *2
                                ' parameters. In every other case they come from the MOVIVA line.
                                .Item("pn_nregiva") = nRegiva2
                                .Item("pn_numpro") = lNumpro2
                                .Item("pn_alfpro") = strAlfpro2
                            Else
                                ' cl/fo che genera iva se associaata ad altra riga IVA
                                .Item("pn_tregiva") = drIva.Item("mi_tregiva")
                                .Item("pn_nregiva") = drIva.Item("mi_nregiva")
                                .Item("pn_numpro") = drIva.Item("mi_numpro")
                                .Item("pn_alfpro") = drIva.Item("mi_alfpro")
                            End If
                        Else
                            .Item("pn_tregiva") = drIva.Item("mi_tregiva")
                            .Item("pn_nregiva") = drIva.Item("mi_nregiva")
                            .Item("pn_numpro") = drIva.Item("mi_numpro")
                            .Item("pn_alfpro") = drIva.Item("mi_alfpro")
                        End If
                        '-----------------
                        .Item("pn_codiva") = drIva.Item("mi_codiva")
                        .Item("pn_aliqiva") = drIva.Item("mi_aliqiva")
                        .Item("pn_indetr") = drIva.Item("mi_indetr")
                        .Item("pn_tipacq") = drIva.Item("mi_tipacq")
                        .Item("pn_codvalu") = dttTprin.Rows(0).Item("pn_codvalu")
                        .Item("pn_cambio") = dttTprin.Rows(0).Item("pn_cambio")
                        .Item("pn_codccos") = 0
                        .Item("pn_ultdesc") = " "

                        .Item("pn_integr") = dttTprin.Rows(0).Item("pn_integr")
                        .Item("pn_spunta") = "N"
                        .Item("pn_chiusecb") = "N"

                        '--------------------
                        .Item("pn_contocf") = dttTprin.Rows(0).Item("pn_conto")
                        '--------------------
                        .Item("pn_dtvaluta") = dttTprin.Rows(0).Item("pn_datreg")
                        ' Value date, start date and end date are all set to the registration
                        ' date.
                        .Item("pn_datini") = dttTprin.Rows(0).Item("pn_datreg")
                        .Item("pn_datfin") = dttTprin.Rows(0).Item("pn_datreg")

                        .Item("pn_ultagg") = CLN__STD.NTSCDate(Date.Now.ToShortDateString)
                        .Item("pn_opnome") = oApp.User.Nome
                        .Item("pn_codccos") = nCodCcos
                        ' The VAT and plafond competence dates are taken from the MOVIVA line.
                        .Item("pn_dtcomiva") = drIva.Item("mi_dtcomiva")
                        .Item("pn_dtcomplaf") = drIva.Item("mi_dtcomplaf")
                        ' Fixed defaults for a generated row.
                        .Item("pn_csriga") = 0
                        .Item("pn_movincp") = "0"
                        .Item("pn_movcron") = "0"
                        .Item("pn_descauc") = strDescauc

                        'Gestione del Richiamo Saldaconto
                        .Item("pn_codstsa") = 0
                        ' Saldaconto references are cleared on generated rows.
                        .Item("pn_tipmovr") = 0
                        .Item("pn_tipmovc") = 0

                        .Item("pn_ieddatregr") = DBNull.Value
                        .Item("pn_iednumregr") = 0
                        .Item("pn_iedrigaregr") = 0

                        ' The EC, RSM, resale, mixed, flat-rate and agricultural flags are copied
                        ' field for field from the MOVIVA line.
                        .Item("pn_flcee") = drIva.Item("mi_flcee")
                        .Item("pn_flrsm1") = drIva.Item("mi_flrsm1")
                        .Item("pn_flrsm2") = drIva.Item("mi_flrsm2")
                        .Item("pn_rivend") = drIva.Item("mi_rivend")
                        .Item("pn_mista") = drIva.Item("mi_mista")
                        .Item("pn_codforf") = drIva.Item("mi_codforf")
                        .Item("pn_codagr") = drIva.Item("mi_codagr")
                        .Item("pn_topagr") = drIva.Item("mi_topagr")
                        .Item("pn_nospes") = drIva.Item("mi_nospes")

                        ' Vidimation flags are applied as on the other rows.
                        .Item("pn_rsmvidim") = strVidim
                        If Not dtmVidimDate = Date.MinValue Then
                            .Item("pn_rsmdtvidim") = dtmVidimDate
                        End If

                        .Item("pn_dinumero") = dttTprin.Rows(0).Item("pn_dinumero")
                        .Item("pn_dianno") = dttTprin.Rows(0).Item("pn_dianno")
                    End With

                    ' Adding the row makes it the last one in PRINOT, which the insert below and
                    ' the re-read further down rely on. A later RejectChanges removes it again.
                    ds.Tables("PRINOT").Rows.Add(drPrincomp)

                    ' Scrivi riga Iva
                    strSQLValues = GetQueryInsertValue(ds.Tables("PRINOT"), ds.Tables("PRINOT").Rows(ds.Tables("PRINOT").Rows.Count - 1), "pn_", "")
                    strSQL = strSQLInsert & " VALUES " & strSQLValues

                    lRet = Execute(strSQL, , dbConn)

                    If lRet = -1 Then
                        ds.RejectChanges()
                        Throw New NTSException(oApp.Tr(Me, 128002304577672160, "Si è verificato un errore in fase di scrittura della riga numero |" & drPrincomp("pn_riga").ToString & "|: registrazione non salvata"))
                    End If

                    ' Clears the reference before the row is fetched again below.
                    drPrincomp = Nothing

                    'Movimento IVA
                    drIva = ds.Tables("MOVIVA").Rows(lRow)
                    ' The row just added is the last one in the table, so the MOVIVA line can copy
                    ' its final numbering, sign and amounts from it.
                    drPrincomp = ds.Tables("PRINOT").Rows(ds.Tables("PRINOT").Rows.Count - 1)
                    With drIva
                        ' Renumbers the MOVIVA line to the generated PRINOT row. Its previous
                        ' number is kept in pn_rigaiva.
                        .Item("mi_riga") = drPrincomp.Item("pn_riga")
                        .Item("mi_datmast") = drPrincomp.Item("pn_datreg")
                        .Item("mi_alfmast") = " "
                        .Item("mi_nummast") = drPrincomp.Item("pn_numreg")
                        .Item("mi_causale") = drPrincomp.Item("pn_causale")
                        .Item("mi_tregiva") = CLN__STD.NTSCStr(drPrincomp.Item("pn_tregiva"))
                        .Item("mi_nregiva") = CLN__STD.NTSCInt(drPrincomp.Item("pn_nregiva"))
                        .Item("mi_numpro") = CLN__STD.NTSCInt(drPrincomp.Item("pn_numpro"))
                        .Item("mi_alfpro") = CLN__STD.NTSCStr(drPrincomp.Item("pn_alfpro"))
                        If drPrincomp.Item("pn_tregiva").ToString = "A" Or drPrincomp.Item("pn_tregiva").ToString = "T" Then
                            'Se è un acquisto o un rev. Charge : uso il campo MI_ALFDOC3 come documento di riferimento
                            .Item("mi_alfdoc3") = " "
                        Else
                            .Item("mi_alfdoc3") = drPrincomp.Item("pn_alfdoc")
                        End If
                        .Item("mi_datdoc") = drPrincomp.Item("pn_datdoc")
                        .Item("mi_alfdoc") = drPrincomp.Item("pn_alfdoc")
                        .Item("mi_numdoc") = drPrincomp.Item("pn_numdoc")
                        ' A blank partita letter is again replaced by a single space.
                        .Item("mi_alfpar") = IIf(CLN__STD.NTSCStr(drPrincomp.Item("pn_alfpar")) = "", " ", drPrincomp.Item("pn_alfpar"))
                        .Item("mi_annpar") = drPrincomp.Item("pn_annpar")
                        .Item("mi_numpar") = drPrincomp.Item("pn_numpar")
                        .Item("mi_escomp") = drPrincomp.Item("pn_escomp")
                        .Item("mi_contocf") = drPrincomp.Item("pn_contocf")
                        .Item("mi_darave") = drPrincomp.Item("pn_darave")
                        ' mi_importo now gets the signed value. Example: a credit line of 22
                        ' becomes -22 here.
                        .Item("mi_importo") = drPrincomp.Item("pn_importo")
                        .Item("mi_imponib") = drPrincomp.Item("pn_imponib")

                        ' Contra account is zero on the IVA record.
                        .Item("mi_controp") = 0
                        .Item("mi_tipacq") = drPrincomp.Item("pn_tipacq")
                        .Item("mi_codvalu") = drPrincomp.Item("pn_codvalu")
                        .Item("mi_impval") = drPrincomp.Item("pn_impval")
                        .Item("mi_cambio") = drPrincomp.Item("pn_cambio")

                        .Item("mi_imponibval") = drPrincomp.Item("pn_imponibval")
                        .Item("mi_dtorael") = DBNull.Value
                        .Item("mi_ultagg") = CLN__STD.NTSCDate(Date.Now.ToShortDateString)

                        ' Deferred-VAT handling. With nIvaDiff of 0 or below, nothing is
                        ' referenced. With 1, type "F" points to this registration, row 1. Any
                        ' larger value gives type "N" and points to the header's ied date, number
                        ' and row.
                        If nIvaDiff <= 0 Then
                            .Item("mi_rigareg") = 0
                            .Item("mi_tipoivaed") = " "
                            .Item("mi_ieddatregr") = DBNull.Value
                            .Item("mi_iednumregr") = 0
                            .Item("mi_iedrigaregr") = 0
                        ElseIf nIvaDiff = 1 Then
                            .Item("mi_rigareg") = 1
                            .Item("mi_tipoivaed") = "F"
                            .Item("mi_ieddatregr") = dttTprin.Rows(0).Item("pn_datreg")
                            .Item("mi_iednumregr") = dttTprin.Rows(0).Item("pn_numreg")
                            .Item("mi_iedrigaregr") = 1
                        Else
                            .Item("mi_rigareg") = 1
                            .Item("mi_tipoivaed") = "N"
                            .Item("mi_ieddatregr") = dttTprin.Rows(0).Item("pn_ieddatregr")
                            .Item("mi_iednumregr") = dttTprin.Rows(0).Item("pn_iednumregr")
                            .Item("mi_iedrigaregr") = dttTprin.Rows(0).Item("pn_iedrigaregr")
                        End If

                    End With

                    ' Values come from the MOVIVA line after the updates above, so the inserted
                    ' record carries the new numbering.
                    strSQLValues = GetQueryInsertValue(ds.Tables("MOVIVA"), ds.Tables("MOVIVA").Rows(lRow), "mi_", "")
                    strSQL = strSQLInsertIVA & " VALUES " & strSQLValues

                    lRet = Execute(strSQL, , dbConn)

                    If lRet = -1 Then
                        ds.RejectChanges()
                        Throw New NTSException(oApp.Tr(Me, 128002342951050368, "Si è verificato un errore in fase di scrittura della riga IVA numero |" & drPrincomp("pn_riga").ToString & "|: registrazione non salvata"))
                    End If

                    'GESTIONE "APPENDICE" ITEM INDETRAIBILITA'
                    '-----------------------------------------
                    If CLN__STD.NTSCDec(drIva("mi_indetr")) <> 0 And bGiroAutom And drIva.Item("mi_tregiva").ToString = "A" Then

                        ' Runs only for purchase register "A" lines with non-zero indeductibility
                        ' when bGiroAutom is set. It needs at least one written counter-entry row
                        ' besides the header, or the user is asked to post the reversal by hand.
                        If lRowCount < 2 Then
                            ds.RejectChanges()
                            strErr = oApp.Tr(Me, 128002336344450544, "ATTENZIONE: dovrebbe essere eseguito in automatico un giroconto per la parte di iva indeducibile, ma nel castelletto contropartite non sono presenti righe con sottoconto ed importo diversi da 0. " & vbCrLf & _
                                            "Effettuare manualmente lo storno dell'IVA indeducibile")
                            Return False
                        End If

                        ' Inserisce prima storno iva intedetraibile
                        If drIva.Item("mi_darave").ToString = "D" Then
                            ' Example: a debit line of 22 is passed as 22. A credit line, already
                            ' negated to -22 above, is negated again below and also passed as 22.
                            If Not RegStornoInded(dbConn, strDitta, ds, CLN__STD.NTSCDec(drIva.Item("mi_importo")), CLN__STD.NTSCDec(drIva.Item("mi_impval")), _
                                                  CLN__STD.NTSCDec(drIva.Item("mi_indetr")), CLN__STD.NTSCInt(dttTprin.Rows(0).Item("pn_codvalu")), bFoundReverseCharge, lContropartiteRevChrage, dImportoIndeduciblePromiscuo, CLN__STD.NTSCStr(dttTprin.Rows(0).Item("pn_darave")), bCa2) Then
                                ds.RejectChanges()
                                Return False
                            End If
                        Else
                            If Not RegStornoInded(dbConn, strDitta, ds, CLN__STD.NTSCDec(drIva.Item("mi_importo")) * -1, CLN__STD.NTSCDec(drIva.Item("mi_impval")) * -1, _
                                                                CLN__STD.NTSCDec(drIva.Item("mi_indetr")), CLN__STD.NTSCInt(dttTprin.Rows(0).Item("pn_codvalu")), bFoundReverseCharge, lContropartiteRevChrage, dImportoIndeduciblePromiscuo, CLN__STD.NTSCStr(dttTprin.Rows(0).Item("pn_darave")), bCa2) Then
                                ds.RejectChanges()
                                Return False
                            End If
                        End If
                    End If

                Next

            End If

            'NOTE
            If ds.Tables("PNNOTE").Rows.Count > 0 Then
                ' Only the first PNNOTE row is inserted. The shared insert variable is reused here
                ' because the PRINOT inserts are finished.
                strSQLInsert = "INSERT INTO pnnote " & GetQueryInsertField(ds.Tables("PNNOTE"), "py_", "")
                strSQLValues = " VALUES " & GetQueryInsertValue(ds.Tables("PNNOTE"), ds.Tables("PNNOTE").Rows(0), "py_", "")
                strSQL = strSQLInsert & strSQLValues

                lRet = Execute(strSQL, , dbConn)
                If lRet = -1 Then
                    ds.RejectChanges()
                    Return False
                End If
            End If


            'RICALCOLO PROMISCUO
            '-------------------
            If bGestPrincomp Then
                ' Calls the stored procedure with the company, the registration date and number,
                ' and the decimal count returned by TrovaNdec(0).
                strSQL = "bussp_aggprincomp " & CLN__STD.CStrSQL(strDitta) & ", " & CLN__STD.CDataSQL(strDatreg) & ", " & lNumreg.ToString & ", " & CStr(TrovaNdec(0))
                lRet = Execute(strSQL, , dbConn)
            End If

            'Aggiornamento registrazione di tipo Professionista
            If (bProfessionista) Then
                ' The sub-updates run only after all main rows are written. Any False result
                ' rejects the dataset changes and stops the save.
                If Not AggiornaRegProfess(strDitta, ds, bRegistrazIva, dttTprin, strDatreg, lNumreg, strDescauc, nCodCcos, dbConn) Then
                    ds.RejectChanges()
                    Return False
                End If
            End If

            'Aggiornamento registrazione Ritenute
            If bRitenute Then
                ' Withholding data is written from the same dataset and header row.
                If Not AggiornaRegRitenute(ds, dttTprin, bRegistrazIva, strDitta, strDatreg, lNumreg, dbConn) Then
                    ds.RejectChanges()
                    Return False
                End If
            End If

            'Aggiornamento registrazione Margine
            If (strMargine <> "N") And bRegistrazIva Then
                ' Margin data is written only for VAT registrations whose strMargine is not "N".
                If Not AggiornaRegMargine(strDitta, ds, dbConn) Then
                    ds.RejectChanges()
                    Return False
                End If
            End If

            'Aggiornamento registrazione Cespiti
            If bCespiti Then
                ' Asset data is written last among the optional updates.
                If Not AggiornaRegCespiti(ds, dbConn) Then
                    ds.RejectChanges()
                    Return False
                End If
            End If


            ' The closing flag is set with mode "I" only when the header has both a non-zero
            ' declaration year and a non-zero declaration number.
            If bModDII Then
                If CLN__STD.NTSCInt(dttTprin.Rows(0).Item("pn_dianno")) <> 0 And _
                    CLN__STD.NTSCInt(dttTprin.Rows(0).Item("pn_dinumero")) <> 0 Then

                    If Not GestisciFlagChiusura("I", CLN__STD.NTSCStr(dttTprin.Rows(0).Item("codditt")), CLN__STD.NTSCStr(dttTprin.Rows(0).Item("xx_tipo")), _
                                                CLN__STD.NTSCInt(dttTprin.Rows(0).Item("pn_dianno")), CLN__STD.NTSCInt(dttTprin.Rows(0).Item("pn_dinumero")), dbConn) Then
                        If IsInTrans Then
                            AnnullaTrans()
                        End If
                        dbConn.Close()
                        ds.RejectChanges()
                        Return False

                    End If
                End If
            End If

            ' Dataset changes are accepted only after every write succeeded. Every earlier failure
            ' path rejects them, and the declaration-flag failure above also cancels
            ' the transaction and closes the connection.
            ds.AcceptChanges()

            Return True

        Catch ex As Exception
            ' The dataset changes are rejected and the error is rethrown together with the last
            ' SQL statement built.
            ds.RejectChanges()
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function


#End Region

#Region " Events "

#End Region

End Class
