' Posts a non-deductible VAT transfer for a journal registration and records used-goods movements,
' writing through insert and update statements on the given connection. RegStornoInded scales the
' VAT by a percentage and spreads it over the cost accounts flagged for non-deductible VAT in the
' in-memory PRINOT table. It then inserts one balancing row under causale 9999 and one row per
' account, and can copy the analytic rows of PRIANA or PRIANA2 onto the new rows before saving
' them through AggPriana or AggPriana2. It reads and advances the gnCrighe row counter in place,
' and takes new progressives from LegNuma and AggNuma. AggiornaRegMargine inserts each MOVUSAT row
' and copies its xx_ceduto value to tabusat.
Imports SytaVan.CLN__STD
Imports System.Data.Common
Imports System.Data.SqlTypes
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__STR

Partial Public Class CLDCGPRIN
    Inherits CLD__BASE

    ''' <summary>
    ''' Returns True after writing all rows. When a custom override handles the call, its result is
    ''' returned along with the connection and dataset it set. dImporto and dImpval are the VAT in
    ''' base and foreign currency, reduced below by dPerc. ds must contain PRINOT, and also PRIANA2
    ''' (when bCa2) or PRIANA whenever bAggevregstorniinded is set.
    ''' </summary>
    Public Overridable Function RegStornoInded(ByRef dbConn As System.Data.Common.DbConnection, ByVal strDitta As String, ByRef ds As System.Data.DataSet, ByVal dImporto As Decimal, ByVal dImpval As Decimal, ByVal dPerc As Decimal, ByVal nCodvalu As Integer, ByVal bAggevregstorniinded As Boolean, ByVal lRigaevregstorn As Integer, ByVal dImportorigaevstorn As Decimal, ByVal strSegnoContoCf As String, ByVal bCa2 As Boolean) As Boolean
        Dim strQuery As String = ""
        Dim strInsert As String = ""
        Dim strValues As String = ""
        Dim datRegNew As System.Data.DataTable = New System.Data.DataTable
        Dim datRigaMovTmp As System.Data.DataTable = New System.Data.DataTable
        Dim drPriana() As System.Data.DataRow = Nothing
        Dim drPriana2() As System.Data.DataRow = Nothing
        Dim nRiga As Integer = 0
        Dim dRapporto As Decimal = 0
        Dim dTotDareIva As Decimal = 0
        Dim dTotDare As Decimal = 0
        Dim dTmpImporto As Decimal = 0
        Dim dTmpIva As Decimal = 0
        Dim nProgr As Integer = 0
        Dim Segno As String = ""
        Dim SegnoCa2 As String = ""
        Dim bCaMovModuloMargine As Boolean = False
        ' One row per account that receives a share of the VAT: source PRINOT riga, its importo
        ' used as weight, the computed iva and ivaval shares, and the period dates copied onto
        ' later rows.
        Dim datPrianaTmp As System.Data.DataTable = New DataTable
        Dim dTotImporto As Decimal = 0
        Dim datRegNewCa2 As System.Data.DataTable = New DataTable
        Dim drPrinot As System.Data.DataRow = Nothing
        Dim dTotIva As Decimal = 0
        Dim dTotIvaval As Decimal = 0

        Try
            Dim oRet As Object = Nothing
            Dim oParam As New ArrayList(New Object() {dbConn, strDitta, ds, dImporto, dImpval, dPerc, nCodvalu, bAggevregstorniinded, _
                                                      lRigaevregstorn, dImportorigaevstorn, strSegnoContoCf, bCa2})
            ' The parameters travel in a list so a custom implementation can replace the
            ' connection and dataset; both are copied back before its result is returned.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oParam, oRet) Then
                dbConn = CType(oParam(0), System.Data.Common.DbConnection)
                ds = CType(oParam(2), System.Data.DataSet)
                Return CBool(oRet)
            End If

            datPrianaTmp.Columns.Add("conto", GetType(System.Int32))
            datPrianaTmp.Columns.Add("importo", GetType(System.Decimal))
            datPrianaTmp.Columns.Add("riga", GetType(System.Int32))
            datPrianaTmp.Columns.Add("iva", GetType(System.Decimal))
            datPrianaTmp.Columns.Add("ivaval", GetType(System.Decimal))
            datPrianaTmp.Columns.Add("datini", GetType(System.DateTime))
            datPrianaTmp.Columns.Add("datfin", GetType(System.DateTime))
            datPrianaTmp.AcceptChanges()
            ' Column list built once from PRINOT and reused for every prinot insert below, so each
            ' VALUES list must come from a table with PRINOT's schema.
            strInsert = "INSERT INTO prinot " & GetQueryInsertField(ds.Tables("PRINOT"), "pn_", "")
            'Verifica se esiste la causale 9999
            strQuery = "SELECT * FROM tabcauc WHERE tb_codcauc = 9999"
            ' Causale 9999 is created on first use so every row inserted below can reference it.
            datRegNew = OpenRecordset(strQuery, DBTIPO.DBAZI, dbConn)
            If datRegNew.Rows.Count = 0 Then
                strQuery = "INSERT INTO tabcauc (tb_codcauc, tb_descauc) VALUES (9999, 'Giroconto Iva Inded')"
                Execute(strQuery, DBTIPO.DBAZI, dbConn)
            End If

            datRegNew.Clear()

            ' Example: dImporto 200 and dPerc 40 give 80. Negative amounts are rounded on their
            ' absolute value and then negated, so -80.125 and 80.125 get the same magnitude;
            ' dImpval uses the decimals of currency nCodvalu, dImporto those of code 0.
            dImporto = (dImporto * dPerc) / 100
            dImpval = (dImpval * dPerc) / 100
            If (dImporto < 0) Then
                dImporto = (ArrDblEcc(Math.Abs(dImporto), TrovaNdec(0))) * -1
                dImpval = (ArrDblEcc(Math.Abs(dImpval), TrovaNdec(nCodvalu))) * -1
            Else
                dImporto = ArrDblEcc(dImporto, TrovaNdec(0))
                dImpval = ArrDblEcc(dImpval, TrovaNdec(nCodvalu))
            End If

            'Verifica se il campo an_ivainded (Iva Indetraibile) esiste
            strQuery = "SELECT top 1 * FROM anagra"
            ' Only the column set matters here: the flag depends on whether anagra has an_ivainded
            ' at all, not on any row's value.
            datRegNew = OpenRecordset(strQuery, DBTIPO.DBAZI, dbConn)
            If datRegNew.Columns.Contains("an_ivainded") Then
                bCaMovModuloMargine = True
            End If
            datRegNew.Clear()
            datRegNew.Columns.Clear()

            If (bCaMovModuloMargine) Then
                ' Candidates are PRINOT rows with nonzero account and amount on the side opposite
                ' strSegnoContoCf (A selects D rows, any other value selects A rows); each is kept
                ' only if its account has an_ivainded = S for this company.
                For Each drRigaCf As System.Data.DataRow In ds.Tables("PRINOT").Select("pn_conto <> 0 AND pn_importo <> 0 AND pn_darave = " & CStrSQL(IIf(strSegnoContoCf = "A", "D", "A").ToString()))
                    strQuery = "SELECT an_conto FROM anagra WHERE codditt = " & CStrSQL(strDitta) & _
                                " AND an_ivainded = 'S' AND an_conto = " & drRigaCf("pn_conto").ToString()
                    datRegNew = OpenRecordset(strQuery, DBTIPO.DBAZI, dbConn)
                    If datRegNew.Rows.Count > 0 Then
                        datPrianaTmp.Rows.Add(drRigaCf("pn_conto"), drRigaCf("pn_importo"), drRigaCf("pn_riga"), 0, 0, drRigaCf("pn_datini"), drRigaCf("pn_datfin"))
                    End If
                    datRegNew.Clear()
                Next

            End If

            'Bisogna comunque aggiornare almeno la prima riga
            If datPrianaTmp.Rows.Count = 0 Then
                ' With no flagged account, the first PRINOT row with pn_riga > 0 takes the whole
                ' amount, so at least one such row must exist.
                datPrianaTmp.Rows.Add(ds.Tables("PRINOT").Select("pn_riga > 0")(0)("pn_conto"), ds.Tables("PRINOT").Select("pn_riga > 0")(0)("pn_importo"), ds.Tables("PRINOT").Select("pn_riga > 0")(0)("pn_riga"), 0, 0, ds.Tables("PRINOT").Select("pn_riga > 0")(0)("pn_datini"), ds.Tables("PRINOT").Select("pn_riga > 0")(0)("pn_datfin"))
            End If
            datPrianaTmp.AcceptChanges()

            ' dTotImporto is the weight total; with two or more rows it must be nonzero for the
            ' division below.
            For Each drPrianaTmp As System.Data.DataRow In datPrianaTmp.Rows
                dTotImporto += NTSCDec(drPrianaTmp("importo"))
            Next

            'calcolo iva e ivaval
            For nRiga = 0 To datPrianaTmp.Rows.Count - 2
                ' Each row but the last gets amount * importo / dTotImporto, rounded; ivaval is
                ' also rounded with the base-currency decimals. Example: dImporto 100 with weights
                ' 300 and 700 gives the first row iva 30.
                datPrianaTmp.Rows(nRiga)("iva") = ArrDbl(((dImporto / dTotImporto) * NTSCDec(datPrianaTmp.Rows(nRiga)("importo"))), TrovaNdec(0))
                datPrianaTmp.Rows(nRiga)("ivaval") = ArrDbl(((dImpval / dTotImporto) * NTSCDec(datPrianaTmp.Rows(nRiga)("importo"))), TrovaNdec(0))
                dTotIva += NTSCDec(datPrianaTmp.Rows(nRiga)("iva"))
                dTotIvaval += NTSCDec(datPrianaTmp.Rows(nRiga)("ivaval"))
            Next

            'rettifico l'ultimo valore
            datPrianaTmp.Rows(datPrianaTmp.Rows.Count - 1)("iva") = dImporto - dTotIva
            ' The last row takes the remainder so the shares add up exactly to dImporto and
            ' dImpval: in the example 100 - 30 = 70. A single row receives the whole amount.
            datPrianaTmp.Rows(datPrianaTmp.Rows.Count - 1)("ivaval") = dImpval - dTotIvaval
            datPrianaTmp.AcceptChanges()

            'datRegNew contiene il rigo di prinot originale che poi verrà modificato 
            datRegNew = ds.Tables("PRINOT").Clone
            ' The last PRINOT row is the template for every new row, so any field not overwritten
            ' below is inherited from it.
            datRegNew.ImportRow(ds.Tables("PRINOT").Rows(ds.Tables("PRINOT").Rows.Count - 1))

            ' gnCrighe holds the highest row number used; incrementing it before each insert gives
            ' every new prinot row its own pn_riga.
            gnCrighe = gnCrighe + 1
            datRegNew.Rows(0)("pn_riga") = gnCrighe
            datRegNew.Rows(0)("pn_causale") = 9999
            datRegNew.Rows(0)("pn_descauc") = "Giroconto Iva Inded"

            ' The balancing row goes on the side opposite the template: A becomes D with positive
            ' pn_importo and the amount in pn_dare; otherwise it becomes A with negative
            ' pn_importo and the amount in pn_avere.
            If (datRegNew.Rows(0)("pn_darave").ToString() = "A") Then
                datRegNew.Rows(0)("pn_darave") = "D"
                datRegNew.Rows(0)("pn_importo") = dImporto
                datRegNew.Rows(0)("pn_dare") = dImporto
                datRegNew.Rows(0)("pn_dareval") = dImpval
                datRegNew.Rows(0)("pn_impval") = dImpval
                datRegNew.Rows(0)("pn_avere") = 0
                datRegNew.Rows(0)("pn_avereval") = 0
            Else
                datRegNew.Rows(0)("pn_darave") = "A"
                datRegNew.Rows(0)("pn_importo") = dImporto * -1
                datRegNew.Rows(0)("pn_avere") = dImporto
                datRegNew.Rows(0)("pn_avereval") = dImpval
                datRegNew.Rows(0)("pn_impval") = dImpval * -1
                datRegNew.Rows(0)("pn_dare") = 0
                datRegNew.Rows(0)("pn_dareval") = 0
            End If

            ' The share loop leaves nRiga at Rows.Count - 1 (0 with one row, where its body never
            ' runs), so the counter-account is the last datPrianaTmp account.
            datRegNew.Rows(0)("pn_controp") = datPrianaTmp.Rows(nRiga)("conto")
            datRegNew.Rows(0)("pn_contocf") = 0
            ' The VAT-register fields are reset so this row carries no register number, VAT code,
            ' rate or taxable amount.
            datRegNew.Rows(0)("pn_tregiva") = " "
            datRegNew.Rows(0)("pn_nregiva") = 0
            datRegNew.Rows(0)("pn_codiva") = 0
            datRegNew.Rows(0)("pn_aliqiva") = 0
            datRegNew.Rows(0)("pn_indetr") = 0
            datRegNew.Rows(0)("pn_imponib") = 0
            datRegNew.Rows(0)("pn_imponibval") = 0
            datRegNew.Rows(0)("pn_tipacq") = " "
            datRegNew.Rows(0)("pn_rigaiva") = 0

            strValues = Me.GetQueryInsertValue(datRegNew, datRegNew.Rows(0), "pn_", "")
            strQuery = strInsert & " VALUES " & strValues
            Execute(strQuery, DBTIPO.DBAZI, dbConn)

            ' The row just written, with its flipped side, is kept as the template; each
            ' per-account row starts from a fresh copy of it.
            datRegNewCa2 = datRegNew.Copy

            'Aggiorno a tutti gli effetti il rigo di iva inded
            For Each drPrianaTmp As System.Data.DataRow In datPrianaTmp.Rows
                ' The source PRINOT row is looked up by riga for its cost account and period
                ' dates, so it must still be present in ds.
                drPrinot = ds.Tables("PRINOT").Select("pn_riga = " & drPrianaTmp("riga").ToString())(0)
                gnCrighe = gnCrighe + 1
                'sostituisco il conto di costo nella riga di iva
                datRegNew = datRegNewCa2.Copy()
                datRegNew.Rows(0)("pn_riga") = gnCrighe
                ' Accounts are swapped: the template's pn_conto becomes the counter-account and
                ' the flagged cost account becomes pn_conto.
                datRegNew.Rows(0)("pn_controp") = datRegNew.Rows(0)("pn_conto")
                datRegNew.Rows(0)("pn_conto") = drPrinot("pn_conto")
                datRegNew.Rows(0)("pn_contodef") = drPrinot("pn_contodef")

                ' Flipping the template's side again puts each share opposite the balancing row,
                ' and the shares sum to dImporto, so the entries balance. Example: template A,
                ' balancing row D 100, share rows A 30 and A 70.
                If (datRegNew.Rows(0)("pn_darave").ToString() = "A") Then
                    datRegNew.Rows(0)("pn_darave") = "D"
                    datRegNew.Rows(0)("pn_importo") = NTSCDec(drPrianaTmp("iva"))
                    datRegNew.Rows(0)("pn_impval") = NTSCDec(drPrianaTmp("ivaval"))

                    datRegNew.Rows(0)("pn_dare") = drPrianaTmp("iva")
                    datRegNew.Rows(0)("pn_dareval") = drPrianaTmp("ivaval")

                    datRegNew.Rows(0)("pn_avere") = 0
                    datRegNew.Rows(0)("pn_avereval") = 0
                Else
                    datRegNew.Rows(0)("pn_darave") = "A"
                    datRegNew.Rows(0)("pn_importo") = NTSCDec(drPrianaTmp("iva")) * -1
                    datRegNew.Rows(0)("pn_impval") = NTSCDec(drPrianaTmp("ivaval")) * -1
                    datRegNew.Rows(0)("pn_avere") = drPrianaTmp("iva")
                    datRegNew.Rows(0)("pn_avereval") = drPrianaTmp("ivaval")
                    datRegNew.Rows(0)("pn_dare") = 0
                    datRegNew.Rows(0)("pn_dareval") = 0
                End If

                ' These flags and codes get the same fixed values on every share row, whatever the
                ' source row held.
                datRegNew.Rows(0)("pn_flcee") = "M"
                datRegNew.Rows(0)("pn_flrsm1") = "O"
                datRegNew.Rows(0)("pn_flrsm2") = "N"
                datRegNew.Rows(0)("pn_rivend") = "N"
                datRegNew.Rows(0)("pn_mista") = "N"
                datRegNew.Rows(0)("pn_codforf") = 0
                datRegNew.Rows(0)("pn_codagr") = 0
                datRegNew.Rows(0)("pn_topagr") = 0
                datRegNew.Rows(0)("pn_rigaiva") = 0
                datRegNew.Rows(0)("pn_datini") = NTSCDate(drPrinot("pn_datini"))
                datRegNew.Rows(0)("pn_datfin") = NTSCDate(drPrinot("pn_datfin"))

                strValues = Me.GetQueryInsertValue(datRegNew, datRegNew.Rows(0), "pn_", "")
                strQuery = strInsert & " VALUES " & strValues
                Execute(strQuery, DBTIPO.DBAZI, dbConn)

                ' When requested, the analytic rows tied to the source riga are copied onto row
                ' gnCrighe with amounts scaled to the share, then saved; if either save routine
                ' returns False, the method returns False and later accounts are not processed.
                If bAggevregstorniinded Then
                    dTotDareIva = 0
                    If bCa2 Then
                        drPriana2 = ds.Tables("PRIANA2").Select("pa2_riga = " & drPrianaTmp("riga").ToString())
                        'aggiornamento rigo iva padre
                        For nRiga = 0 To drPriana2.Length - 1
                            If NTSCInt(drPriana2(nRiga)("pa2_rigarg")) = 1 Then
                                ' Only rows with pa2_rigarg = 1 recompute the amount and take a
                                ' new PX progressive; other rows reuse dTmpImporto and nProgr from
                                ' the previous iteration. The ratio is the absolute value of iva /
                                ' importo for the share, e.g. 30 / 300 = 0.1.
                                dRapporto = Math.Abs((NTSCDec(drPrianaTmp("iva")) / NTSCDec(drPrianaTmp("importo"))))
                                ' The row at index Length - 2 receives iva minus what earlier rows
                                ' received, rather than a scaled amount.
                                If nRiga = drPriana2.Length - 2 Then
                                    'è l'ultimo rigo storniato
                                    dTmpImporto = NTSCDec(drPrianaTmp("iva")) - dTotDareIva
                                    dTotDareIva = dTotDareIva + dTmpImporto
                                Else
                                    ' Rounding works on the absolute value and restores the sign,
                                    ' as in the percentage step above.
                                    If ((NTSCDec(drPriana2(nRiga)("pa2_importoda")) * dRapporto) < 0) Then
                                        dTmpImporto = ArrDblEcc(Math.Abs(NTSCDec(drPriana2(nRiga)("pa2_importoda")) * dRapporto), TrovaNdec(0)) * -1
                                    Else
                                        dTmpImporto = ArrDblEcc((NTSCDec(drPriana2(nRiga)("pa2_importoda")) * dRapporto), TrovaNdec(0))
                                    End If
                                    dTotDareIva = dTotDareIva + dTmpImporto
                                End If

                                ' The PX progressive is read and then advanced through the
                                ' numbering routines; the value returned by AggNuma becomes
                                ' pa2_progr.
                                nProgr = LegNuma(strDitta, "PX", " ", 0, True, dbConn)
                                nProgr = AggNuma(strDitta, "PX", " ", 0, nProgr, True, True, "", dbConn)
                            End If
                            datRigaMovTmp = ds.Tables("PRIANA2").Clone
                            datRigaMovTmp.ImportRow(drPriana2(nRiga))
                            With datRigaMovTmp.Rows(datRigaMovTmp.Rows.Count - 1)
                                .Item("pa2_progr") = nProgr
                                .Item("pa2_riga") = gnCrighe
                                ' pa2_importo is negated for rows not on D, while pa2_importoda
                                ' keeps dTmpImporto as computed.
                                If NTSCStr(.Item("pa2_darave")) = "D" Then
                                    .Item("pa2_importo") = dTmpImporto
                                    .Item("pa2_importoda") = dTmpImporto
                                Else
                                    .Item("pa2_importo") = dTmpImporto * -1
                                    .Item("pa2_importoda") = dTmpImporto
                                End If
                                .Item("pa2_impval") = 0
                                .Item("pa2_impolist") = 0
                                .Item("pa2_impvalda") = 0
                                .Item("pa2_impolistda") = 0
                                .Item("pa2_datini") = NTSCDate(drPrianaTmp("datini"))
                                .Item("pa2_datfin") = NTSCDate(drPrianaTmp("datfin"))
                            End With
                            ' Copies are added to the dataset only; AggPriana2 is called with
                            ' gnCrighe once every copy for this share is in.
                            ds.Tables("PRIANA2").ImportRow(datRigaMovTmp.Rows(datRigaMovTmp.Rows.Count - 1))
                        Next nRiga
                        If Not AggPriana2(dbConn, ds, gnCrighe) Then
                            Return False
                        End If
                    Else
                        'CaMov
                        'Aggiornamento rigo padre
                        drPriana = ds.Tables("PRIANA").[Select]("pa_riga = " & drPrianaTmp("riga").ToString())
                        'aggiornamento rigo iva padre
                        For nRiga = 0 To drPriana.Length - 1
                            ' Here the ratio is signed and based on dImportorigaevstorn, not on
                            ' the share's weight. Example: iva 30, dImportorigaevstorn 300 and
                            ' pa_importoda 120 give 12; with two rows the last gets 30 - 12 = 18.
                            dRapporto = NTSCDec(drPrianaTmp("iva")) / dImportorigaevstorn
                            If nRiga = drPriana.Length - 1 Then
                                'è l'ultimo rigo storniato
                                dTmpImporto = NTSCDec(drPrianaTmp("iva")) - dTotDareIva
                                dTotDareIva = dTotDareIva + dTmpImporto
                            Else
                                If ((NTSCDec(drPriana(nRiga)("pa_importoda")) * dRapporto) < 0) Then
                                    dTmpImporto = ArrDblEcc(Math.Abs(NTSCDec(drPriana(nRiga)("pa_importoda")) * dRapporto), TrovaNdec(0)) * -1
                                Else
                                    dTmpImporto = ArrDblEcc((NTSCDec(drPriana(nRiga)("pa_importoda")) * dRapporto), TrovaNdec(0))
                                End If
                                dTotDareIva = dTotDareIva + dTmpImporto
                            End If
                            ' pa_importo is dTmpImporto when strSegnoContoCf is A and its negation
                            ' otherwise; pa_importoda keeps dTmpImporto as computed.
                            If strSegnoContoCf = "A" Then
                                dTmpIva = dTmpImporto
                            Else
                                dTmpIva = dTmpImporto * -1
                            End If

                            'scelta di che segno impostare
                            Segno = drPriana(nRiga)("pa_darave").ToString()
                            ' A row already on strSegnoContoCf's side is moved to the other side;
                            ' e.g. with strSegnoContoCf A an A row becomes D, while a D row stays
                            ' D.
                            If strSegnoContoCf = "A" And drPriana(nRiga)("pa_darave").ToString() = "A" Then
                                'segno primanota nullo e prianat movimento contabile allo specifico segno D
                                Segno = "D"
                            End If
                            If strSegnoContoCf = "D" And drPriana(nRiga)("pa_darave").ToString() = "D" Then
                                'segno primanota nullo e prianat movimento contabile allo specifico segno A
                                Segno = "A"
                            End If

                            datRigaMovTmp = ds.Tables("PRIANA").Clone
                            datRigaMovTmp.ImportRow(drPriana(nRiga))

                            ' Every PRIANA copy takes a new PA progressive, unlike the PRIANA2
                            ' branch, which advances PX only on pa2_rigarg = 1 rows.
                            nProgr = LegNuma(strDitta, "PA", " ", 0, True, dbConn)
                            nProgr = AggNuma(strDitta, "PA", " ", 0, nProgr, True, True, "", dbConn)

                            With datRigaMovTmp.Rows(datRigaMovTmp.Rows.Count - 1)
                                .Item("pa_progr") = nProgr
                                .Item("pa_riga") = gnCrighe
                                .Item("pa_darave") = Segno

                                .Item("pa_importo") = dTmpIva
                                .Item("pa_impval") = 0
                                .Item("pa_impolist") = 0
                                .Item("pa_importoda") = dTmpImporto
                                .Item("pa_impvalda") = 0
                                .Item("pa_impolistda") = 0
                                ' Each copy is marked with origin C, loses its document references
                                ' and takes the share's period dates.
                                .Item("pa_origine") = "C"
                                .Item("pa_mmtipork") = DBNull.Value
                                .Item("pa_mmanno") = 0
                                .Item("pa_mmserie") = DBNull.Value
                                .Item("pa_mmnumdoc") = 0
                                .Item("pa_datini") = NTSCDate(drPrianaTmp("datini"))
                                .Item("pa_datfin") = NTSCDate(drPrianaTmp("datfin"))
                            End With
                            ds.Tables("PRIANA").ImportRow(datRigaMovTmp.Rows(datRigaMovTmp.Rows.Count - 1))
                        Next nRiga
                        If Not AggPriana(dbConn, ds, gnCrighe) Then
                            Return False
                        End If
                    End If
                End If
            Next
            datRegNew.Clear()
            Return True
        Catch ex As Exception
            ' Any failure is rethrown as NTSException with the last SQL text in strQuery; this
            ' method does not roll back statements already executed on dbConn.
            Throw New NTSException(GestError(ex, Me, strQuery, oApp.InfoError, "", False))
        End Try
    End Function


    ''' <summary>
    ''' Writes each MOVUSAT row to movusat and then sets tb_ceduto of the matching tb_codusat in
    ''' this company to that row's xx_ceduto. An empty MOVUSAT table writes nothing and returns
    ''' True.
    ''' </summary>
    Public Overridable Function AggiornaRegMargine(ByVal strDitta As String, ByRef ds As System.Data.DataSet, ByRef dbConn As System.Data.Common.DbConnection) As Boolean
        Dim strQuery As String = ""
        Dim nRiga As Integer = 0
        Dim strInsert As String = ""
        Dim strValues As String = ""

        Try
            ' Column list built once from MOVUSAT and reused for every row's insert.
            strInsert = "INSERT INTO movusat " & GetQueryInsertField(ds.Tables("MOVUSAT"), "mu_", "")

            For nRiga = 0 To ds.Tables("MOVUSAT").Rows.Count - 1
                strValues = Me.GetQueryInsertValue(ds.Tables("MOVUSAT"), ds.Tables("MOVUSAT").Rows(nRiga), "mu_", "")
                strQuery = strInsert & " VALUES " & strValues
                Execute(strQuery, DBTIPO.DBAZI, dbConn)
                ' mu_codusat is concatenated without quotes, so it must hold a numeric code;
                ' xx_ceduto is quoted through CStrSQL.
                strQuery = "UPDATE tabusat SET tb_ceduto = " & CStrSQL(ds.Tables("MOVUSAT").Rows(nRiga)("xx_ceduto").ToString()) & _
                            " WHERE codditt = " & CStrSQL(strDitta) & " AND tb_codusat = " & ds.Tables("MOVUSAT").Rows(nRiga)("mu_codusat").ToString()
                Execute(strQuery, DBTIPO.DBAZI, dbConn)
            Next
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strQuery, oApp.InfoError, "", False))
        End Try
    End Function

End Class
