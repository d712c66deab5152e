' These helpers read the magazzino tables by building SQL text and running it through
' OpenRecordset. Two functions detect whether a proforma has already produced another document in
' testmag, through the tm_protipo/tm_proanno/tm_proserie/tm_pronum link or the tm_proevasa flag.
' The rest read the tb_clavman option, build zoom lists of movcla quantities per article and per
' loading row, sum the quantities other documents moved from a loading row, and list the
' warehouses tied to an account. Errors go to GestErr and the function then returns False, zero or
' an empty DataTable; no function keeps state of its own between calls.
Imports System.Runtime.Serialization.Formatters.Binary
Imports SytaVan.CLN__STD
Imports System.Text.RegularExpressions
Imports SytaVan.CLArticoLite
Imports SytaVan.CLCostanti
Imports DevExpress.Data.PivotGrid

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

    ''' <summary>
    ''' Returns True with a ready message in strError when the proforma keyed by the first row of
    ''' dttEt was already copied or is marked as evaded. An empty dttEt makes Rows(0) throw, which
    ''' the Catch turns into False.
    ''' </summary>
    Public Overridable Function CheckEsist_DocumentoProformaGiaDuplicato(ByVal strDitta As String, ByVal dttEt As DataTable, ByRef strError As String) As Boolean

        Dim sSQL As String = ""
        Dim dttTest As String = ""
        ' Created up front so the Finally block always has a table to clear and dispose, even when
        ' OpenRecordset throws before reassigning it.
        Dim dttFindTestMag As New DataTable

        Try

            With dttEt.Rows(0)
                ' Finds any document whose proforma link fields point back to the et_ key, meaning
                ' the proforma was already duplicated into it.
                sSQL = "SELECT tm_tipork, tm_anno, tm_serie, tm_numdoc FROM testmag " &
                    "WHERE codditt = " & CStrSQL(strDitta) & " AND " &
                    "tm_protipo = " & CStrSQL(NTSCStr(.Item("et_tipork"))) & " AND " &
                    "tm_proanno = " & NTSCInt(.Item("et_anno")) & " AND " &
                    "tm_proserie = " & CStrSQL(NTSCStr(.Item("et_serie"))) & " AND " &
                    "tm_pronum = " & NTSCInt(.Item("et_numdoc"))

                dttFindTestMag = OpenRecordset(sSQL)

                ' Only the first linked row is reported; with no ORDER BY, the database decides
                ' which row comes first when there are several.
                If dttFindTestMag.Rows.Count > 0 Then
                    With dttFindTestMag.Rows(0)
                        ' Turns the type code into a readable name for the message. A code not
                        ' listed here leaves strError with whatever value the caller passed in,
                        ' and that value is embedded below.
                        Select Case NTSCStr(.Item("tm_tipork"))
                            Case "A" 'Fattura Immediata Emessa
                                strError = oApp.Tr(Me, 131947223033649075, "Fattura Immediata Emessa")
                            Case "B" 'D.D.T. Emesso
                                strError = oApp.Tr(Me, 131947223055879492, "D.D.T. Emesso")
                            Case "C" 'Corrispettivo Emesso
                                strError = oApp.Tr(Me, 131947223072278902, "Corrispettivo Emesso")
                            Case "E" 'Nota di Addebito Emessa
                                strError = oApp.Tr(Me, 131947223088520435, "Nota di Addebito Emessa")
                            Case "F" 'Ricevuta Fiscale Emessa
                                strError = oApp.Tr(Me, 131947223105003769, "Ricevuta Fiscale Emessa")
                            Case "I" 'Trasferimento Ricevuta Fiscale
                                strError = oApp.Tr(Me, 131947223121317582, "Riemissione Ricevuta Fiscale")
                            Case "J" 'Nota di Accredito Ricevuta
                                strError = oApp.Tr(Me, 131947223136840016, "Nota di Accredito Ricevuta")
                            Case "L" 'Fattura Immediata Ricevuta
                                strError = oApp.Tr(Me, 131947223165807516, "Fattura Immediata Ricevuta")
                            Case "M" 'DDT Ricevuto
                                strError = oApp.Tr(Me, 131947223183961179, "D.D.T. Ricevuto")
                            Case "N" 'Nota di Accredito Emessa
                                strError = oApp.Tr(Me, 131947223200766344, "Nota di Accredito Emessa")
                            Case "S" 'Fattura/Ricevuta Fiscale N.C. Emessa
                                strError = oApp.Tr(Me, 131947223216847029, "Fattura/Ricevuta Fiscale Emessa")
                            Case "T" 'Carico da Produzione
                                strError = oApp.Tr(Me, 131947223310926466, "Carico da Produzione")
                            Case "W" 'Nota di prel.
                                strError = oApp.Tr(Me, 131947223327407175, "Nota di Prelievo")
                            Case ")" 'Nota di arrivo
                                strError = oApp.Tr(Me, 133159115285054770, "Nota di Arrivo")
                            Case "Z" 'Movimentazione interna
                                strError = oApp.Tr(Me, 131947223343159876, "Bolla di Movimentazione Interna")
                        End Select

                        ' Builds the final message around the type name. The "/|serie|" part is
                        ' added only when tm_serie is not blank, so number 15 with series "B"
                        ' reads "N°|15|/|B|", and with a blank series it reads just "N°|15|".
                        strError = oApp.Tr(Me, 129863799264716232, "Attenzione!" & vbNewLine &
                                    "Il documento 'Proforma' che si vuole duplicare," & vbNewLine &
                                    "è già stato duplicato nel documento:" & vbNewLine &
                                    " . |" & strError & "| N°|" & NTSCStr(.Item("tm_numdoc")) & "|" &
                                    IIf(NTSCStr(.Item("tm_serie")).Trim <> "", "/|" & NTSCStr(.Item("tm_serie")) & "|", "").ToString &
                                    " del |" & NTSCStr(.Item("tm_anno")) & "|" & vbNewLine & "Operazione annullata.")

                        CheckEsist_DocumentoProformaGiaDuplicato = True

                        Exit Function
                    End With
                End If
            End With

            ' Reached only when no derived document exists. It looks up the proforma itself by its
            ' own key and checks whether it is already flagged tm_proevasa = 'S'.
            With dttEt.Rows(0)
                sSQL = "SELECT tm_tipork FROM testmag " &
                    "WHERE codditt = " & CStrSQL(strDitta) & " AND " &
                    "tm_tipork = " & CStrSQL(NTSCStr(.Item("et_tipork"))) & " AND " &
                    "tm_anno = " & NTSCInt(.Item("et_anno")) & " AND " &
                    "tm_serie = " & CStrSQL(NTSCStr(.Item("et_serie"))) & " AND " &
                    "tm_numdoc = " & NTSCInt(.Item("et_numdoc")) & " AND " &
                    "tm_proevasa = 'S'"

                If OpenRecordset(sSQL).Rows.Count > 0 Then
                    strError = oApp.Tr(Me, 131952379317244203, "Attenzione!" & vbNewLine &
                                    "Il documento 'Proforma' che si vuole duplicare," & vbNewLine &
                                    "risulta essere già evaso." & vbNewLine &
                                    "Operazione annullata.")
                    CheckEsist_DocumentoProformaGiaDuplicato = True
                    Exit Function
                End If
            End With

            ' Neither check matched, so the duplication may go ahead.
            CheckEsist_DocumentoProformaGiaDuplicato = False
            Exit Function
        Catch ex As Exception
            ' Any failure, including an empty dttEt, reports False, the same as "not duplicated".
            GestErr(ex, Me)
            CheckEsist_DocumentoProformaGiaDuplicato = False
            Exit Function
        Finally
            ' Runs on every exit, including the Exit Function paths inside the Try.
            dttFindTestMag.Clear()
            dttFindTestMag.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Returns True and leaves dttOut holding the one document generated from the proforma keyed by
    ''' dtrT. When none exists, dttOut is cleared and disposed before False is returned, so the
    ''' caller must not read it in that case.
    ''' </summary>
    Public Overridable Function FatturaProformaEvasa(ByVal strDitta As String, ByVal dtrT As DataRow, ByRef dttOut As DataTable) As Boolean

        Dim sSQL As String = ""

        Try

            'sono sotto documento fattura immediata, controllo se proviene da proforma
            With dtrT
                ' TOP 1 with this ORDER BY picks the same row every time: the lowest tipork, then
                ' anno, serie and numdoc among the linked documents. codditt is already fixed by
                ' the WHERE.
                sSQL = "SELECT TOP 1 tm_tipork, tm_anno, tm_serie, tm_numdoc FROM testmag " &
                       "WHERE codditt = " & CStrSQL(strDitta) & " AND " &
                       "tm_protipo = " & CStrSQL(NTSCStr(.Item("et_tipork"))) & " AND " &
                       "tm_proanno = " & NTSCInt(.Item("et_anno")) & " AND " &
                       "tm_proserie = " & CStrSQL(NTSCStr(.Item("et_serie"))) & " AND " &
                       "tm_pronum = " & NTSCInt(.Item("et_numdoc")) & " ORDER BY codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc"
            End With

            dttOut = OpenRecordset(sSQL)

            If dttOut.Rows.Count = 0 Then
                dttOut.Clear()
                dttOut.Dispose()
            Else
                FatturaProformaEvasa = True
                Exit Function
            End If

            'nessun collegamento, il documento non esiste già
            FatturaProformaEvasa = False
            Exit Function
        Catch ex As Exception
            ' On error dttOut is left as OpenRecordset set it, or untouched if the query itself
            ' failed.
            GestErr(ex, Me)
            FatturaProformaEvasa = False
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' Reads the company's tb_clavman flag from tabpepr into bClavMan. If the company has no row,
    ''' bClavMan keeps the caller's value. Returns True on success; after an exception the function
    ''' falls through and returns the default False.
    ''' </summary>
    Public Overridable Function SetClavMan(ByVal strDitta As String, ByRef bClavMan As Boolean) As Boolean

        Dim sSQL As String = ""

        Try

            sSQL = "SELECT tb_clavman FROM tabpepr " &
                   "WHERE codditt = " & CStrSQL(strDitta)

            With OpenRecordset(sSQL)
                If .Rows.Count > 0 Then
                    ' Only an exact "S" counts as enabled; a null value becomes "" and gives
                    ' False.
                    bClavMan = If(.Rows(0).Item("tb_clavman").ToString = "S", True, False)
                End If
            End With

            SetClavMan = True
            Exit Function

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' Lists, for the zoom, each article with a positive net movcla quantity in the warehouse of
    ''' dtrEC, leaving out articles already present in dttMovcla. Blank strings and zero numbers in
    ''' the optional arguments mean "no filter".
    ''' </summary>
    Public Overridable Function ZoomClavArti(ByVal strDitta As String, ByVal dttMovcla As DataTable, dtrEC As DataRow, ByVal strCodArt As String, ByVal strDesArt As String,
                                            ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal nNumDoc As Integer) As DataTable

        Dim sSQL As String = ""
        ' Starting with '' keeps the NOT IN list valid when dttMovcla is empty. Articles X and Y
        ' give NOT IN ('','X','Y'), with each code quoted by CStrSQL.
        Dim strListArt As String = "''"

        Try

            ' ToTable with distinct True leaves each article code once, so the list has no
            ' repeats.
            Dim dv As New DataView(dttMovcla)
            Dim dt As DataTable = dv.ToTable(True, "mc_incodart")

            For Each dtr As DataRow In dt.Rows
                strListArt = strListArt & "," & CStrSQL(dtr.Item("mc_incodart"))
            Next

            ' The sign factor mc_carscar turns loads and discharges into one signed sum. The CASE
            ' matches a row with mc_carscar = 1 on its incoming warehouse and any other row on its
            ' outgoing one. ec_magaz is inserted unquoted, so it is expected to be numeric.
            sSQL = " SELECT 'N' AS xx_sel, mc_incodart, ar_descr AS xx_desart, SUM(mc_inquant * mc_carscar) AS mc_inquant " &
                    " FROM movcla " &
                    " INNER JOIN artico ON (movcla.codditt = artico.codditt AND mc_incodart = ar_codart) " &
                    " WHERE movcla.codditt = " & CStrSQL(strDitta) & " AND " &
                    "CASE WHEN mc_carscar = 1 THEN mc_incodmaga ELSE mc_oucodmaga " &
                    "END = " & dtrEC.Item("ec_magaz").ToString & " AND " &
                    "mc_incodart NOT IN (" & strListArt & ") "

            If Not String.IsNullOrEmpty(strCodArt.Trim) Then
                sSQL = sSQL & " AND mc_incodart = " & CStrSQL(strCodArt)
            End If

            If Not String.IsNullOrEmpty(strDesArt.Trim) Then
                ' Single quotes are stripped, not escaped, so "dell'acqua" searches for
                ' "dellacqua".
                sSQL = sSQL & " AND ar_descr LIKE '%" & strDesArt.Replace("'", "") & "%'"
            End If

            If Not String.IsNullOrEmpty(strTipoDoc.Trim) Then
                sSQL = sSQL & " AND mc_intipo = " & CStrSQL(strTipoDoc)
            End If

            If nAnno <> 0 Then
                sSQL = sSQL & " AND mc_inanno = " & nAnno.ToString
            End If

            If Not String.IsNullOrEmpty(strSerie.Trim) Then
                sSQL = sSQL & " AND mc_inserie = " & CStrSQL(strSerie)
            End If

            If nNumDoc <> 0 Then
                sSQL = sSQL & " AND mc_innum = " & nNumDoc.ToString
            End If

            ' HAVING keeps only articles with stock left. Loads of 10 and discharges of 4 give 6
            ' and stay; 10 and 10 give 0 and are dropped.
            sSQL = sSQL & " GROUP BY mc_incodart, ar_descr " &
                              " HAVING SUM(mc_inquant * mc_carscar) > 0 " &
                              " ORDER BY mc_incodart"

            Return OpenRecordset(sSQL)

        Catch ex As Exception
            GestErr(ex, Me)
            Return New DataTable
        End Try

    End Function

    ''' <summary>
    ''' Returns the signed quantity moved on the loading row of dtrMovCla (its in-key, row and
    ''' article), leaving out movements whose outgoing document is the current ec_ document. After
    ''' an exception the Decimal default 0 is returned.
    ''' </summary>
    Public Overridable Function GetClavAltriScarichi(ByVal strDitta As String, dtrEc As DataRow, dtrMovCla As DataRow) As Decimal

        Dim sSQL As String = ""

        Try

            ' ISNULL makes the sum 0 when nothing matches, so the query still returns one row in
            ' that case.
            sSQL = " SELECT ISNULL(SUM(mc_inquant * mc_carscar),0) AS xx_somma FROM movcla WHERE codditt = " & CStrSQL(strDitta) & " AND " &
                "mc_intipo = " & CStrSQL(dtrMovCla.Item("mc_intipo")) & " AND " &
                "mc_inanno = " & NTSCStr(dtrMovCla.Item("mc_inanno")) & " AND " &
                "mc_inserie = " & CStrSQL(dtrMovCla.Item("mc_inserie")) & " AND " &
                "mc_innum = " & NTSCStr(dtrMovCla.Item("mc_innum")) & " AND " &
                "mc_inriga = " & CStrSQL(dtrMovCla.Item("mc_inriga")) & " AND " &
                "mc_incodart = " & CStrSQL(dtrMovCla.Item("mc_incodart")) & " AND NOT (" &
                "mc_outipo = " & CStrSQL(dtrEc.Item("ec_tipork")) & " AND " &
                "mc_ouanno = " & NTSCStr(dtrEc.Item("ec_anno")) & " AND " &
                "mc_ouserie = " & CStrSQL(dtrEc.Item("ec_serie")) & " AND " &
                "mc_ounum = " & NTSCStr(dtrEc.Item("ec_numdoc")) & ")"

            With OpenRecordset(sSQL)
                If .Rows.Count = 0 Then Return 0
                Return NTSCDec(.Rows(0).Item("xx_somma"))
            End With

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' Lists open loading rows (mc_carscar = 1, mc_flevas = 'N') of the article in dtrMovCla in the
    ''' warehouse of dtrEC, joined to keymag for km_conto. When nAnno is set, the quantities are
    ''' adjusted against the stored and current movements before the table is returned.
    ''' </summary>
    Public Overridable Function ZoomClavDocu(ByVal strDitta As String, ByVal dttMovcla As DataTable, ByVal dttMovclaOrig As DataTable, dtrEC As DataRow, dtrMovCla As DataRow, ByVal strCodArt As String, ByVal strDesArt As String,
                                             ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal nNumDoc As Integer) As DataTable

        Dim sSQL As String = ""

        Try

            sSQL = " SELECT 'N' AS xx_sel, movcla.*, ar_descr AS xx_desart, keymag.km_conto " &
                    " FROM movcla " &
                    " INNER JOIN artico ON (movcla.codditt = artico.codditt AND mc_incodart = ar_codart) " &
                    " INNER JOIN KEYMAG ON keymag.codditt = movcla.codditt and km_tipork = mc_intipo and km_anno = mc_inanno and km_serie = mc_inserie " &
                    " and km_numdoc = mc_innum and km_riga = mc_inriga " &
                    " WHERE movcla.codditt = " & CStrSQL(strDitta) & " AND mc_flevas = 'N' " &
                    " AND mc_incodmaga = " & dtrEC.Item("ec_magaz").ToString & " AND " &
                    "mc_incodart = " & CStrSQL(dtrMovCla.Item("mc_incodart")) & " AND " &
                    "mc_carscar = 1 "

            If Not String.IsNullOrEmpty(strCodArt.Trim) Then
                ' This filter is added on top of the fixed article of dtrMovCla, so a different
                ' strCodArt gives an empty result.
                sSQL = sSQL & " AND mc_incodart = " & CStrSQL(strCodArt)
            End If

            If Not String.IsNullOrEmpty(strDesArt.Trim) Then
                sSQL = sSQL & " AND ar_descr LIKE '%" & strDesArt.Replace("'", "") & "%'"
            End If

            If Not String.IsNullOrEmpty(strTipoDoc.Trim) Then
                sSQL = sSQL & " AND mc_intipo = " & CStrSQL(strTipoDoc)
            End If

            If nAnno <> 0 Then
                sSQL = sSQL & " AND mc_inanno = " & nAnno.ToString
            End If

            If Not String.IsNullOrEmpty(strSerie.Trim) Then
                sSQL = sSQL & " AND mc_inserie = " & CStrSQL(strSerie)
            End If

            If nNumDoc <> 0 Then
                sSQL = sSQL & " AND mc_innum = " & nNumDoc.ToString
            End If

            'filtra solo le righe che non sono già state evase totalmente
            If CBool(GetSettingBus("BSVEBOLL", "OPZIONI", ".", "HhAbilitaEvasioneManuale", "0", " ", "0")) = True Then
                ' When manual evasion is enabled, hides any loading row that already has a
                ' discharge row (mc_carscar = -1) flagged mc_flevas = 'S'.
                sSQL = sSQL & " AND NOT EXISTS (select m_fleva.mc_ouanno from movcla as m_fleva where m_fleva.codditt = movcla.codditt " &
                              " and m_fleva.mc_intipo = movcla.mc_intipo and m_fleva.mc_inanno = movcla.mc_inanno " &
                              " and m_fleva.mc_inserie = movcla.mc_inserie and m_fleva.mc_innum = movcla.mc_innum " &
                              " and m_fleva.mc_inriga = movcla.mc_inriga and m_fleva.mc_flevas = 'S' and m_fleva.mc_carscar = -1)"
            End If

            sSQL = sSQL & " ORDER BY mc_indatdoc, mc_innum, mc_inriga"

            Dim dttM As DataTable = OpenRecordset(sSQL)

            ' Adjustments run only when a year filter is given.
            If nAnno <> 0 Then
                'sotto documento di carico.

                'devo assilare i movimenti gia memorizzati con quelli vecchi, ad es. perche ho modificato la Q in more o less
                For Each dtr As DataRow In dttMovclaOrig.Rows
                    ' Rows are matched on tipo, anno, serie, num and riga, and only the first
                    ' match is updated. A stored row missing from the query result is imported; a
                    ' matching one gets its stored quantity added back. For example, 4 still open
                    ' plus 6 stored shows 10.
                    Dim dta As DataRow() = dttM.Select("mc_intipo = " & CStrSQL(dtr.Item("mc_intipo")) & " AND mc_inanno = " & dtr.Item("mc_inanno").ToString & " AND " &
                                                       "mc_inserie = " & CStrSQL(dtr.Item("mc_inserie")) & " AND " &
                                                       "mc_innum = " & dtr.Item("mc_innum").ToString & " AND " &
                                                       "mc_inriga = " & dtr.Item("mc_inriga").ToString)

                    If dta.Length = 0 Then
                        dttM.ImportRow(dtr)
                    Else
                        dta(0).Item("mc_inquant") = NTSCDec(dta(0).Item("mc_inquant")) + NTSCDec(dtr.Item("mc_inquant"))
                    End If
                Next

                'devo togliere il movimento corrente, il quale verra ricaricato più avanti
                For Each dtr As DataRow In dttMovcla.Rows
                    ' Subtracts what the current document takes from each loading row. With 10
                    ' available and 7 taken, 3 remain; with 10 taken, the quantity reaches 0 and
                    ' the row is removed.
                    Dim dtrTemp As DataRow() = dttM.Select("mc_intipo = " & CStrSQL(dtr.Item("mc_intipo")) & " AND mc_inanno = " & dtr.Item("mc_inanno").ToString & " AND " &
                                                       "mc_inserie = " & CStrSQL(dtr.Item("mc_inserie")) & " AND " &
                                                       "mc_innum = " & dtr.Item("mc_innum").ToString & " AND " &
                                                       "mc_inriga = " & dtr.Item("mc_inriga").ToString)

                    If dtrTemp.Length > 0 Then
                        dtrTemp(0).Item("mc_inquant") = NTSCDec(dtrTemp(0).Item("mc_inquant")) - NTSCDec(dtr.Item("mc_inquant"))

                        If NTSCDec(dtrTemp(0).Item("mc_inquant")) <= 0 Then
                            dtrTemp(0).Delete()
                            ' Commits the deletion so the row leaves Rows and later Select calls
                            ' cannot match it.
                            dttM.AcceptChanges()
                        End If
                    End If
                Next
            End If

            ' Marks edits and imported rows as unchanged, so the returned table carries no pending
            ' changes.
            dttM.AcceptChanges()

            ' Imported rows were appended at the end, so the default view restores date, number
            ' and row order for whatever binds to it.
            dttM.DefaultView.Sort = "mc_indatdoc, mc_innum, mc_inriga"

            Return dttM

        Catch ex As Exception
            GestErr(ex, Me)
            Return New DataTable
        End Try

    End Function

    ''' <summary>
    ''' Kept for older callers. It forwards with nCoddest 0, which adds no destination filter.
    ''' </summary>
    <Obsolete()>
    Public Overridable Function GetMagazClav(ByVal strDitta As String, ByVal nConto As Integer, ByVal bNoTipoMag As Boolean) As DataTable
        Dim sSQL As String = ""

        Try
            Return GetMagazClav(strDitta, nConto, bNoTipoMag, 0)

        Catch ex As Exception
            GestErr(ex, Me)
            Return New DataTable
        End Try
    End Function

    ''' <summary>
    ''' Lists the warehouses bound to account nConto. A custom override registered through
    ''' CheckInvokeCustomFunction gets the four arguments first, and its result is returned instead
    ''' when it handles the call.
    ''' </summary>
    Public Overridable Function GetMagazClav(ByVal strDitta As String, ByVal nConto As Integer, ByVal bNoTipoMag As Boolean, nCoddest As Integer) As DataTable

        Dim sSQL As String = ""

        Try
            Dim ret As Object = Nothing
            Dim aimp As New ArrayList(New Object() {strDitta, nConto, bNoTipoMag, nCoddest})

            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), aimp, ret) Then
                Return CType(ret, DataTable)
            End If

            ' bNoTipoMag True drops the tb_flclavo = an_tipo match, and nCoddest 0 drops the
            ' destination filter. For example, nConto 5, bNoTipoMag False and nCoddest 2 append
            ' "tb_magconto = 5 AND tb_flclavo = an_tipo AND tb_coddest = 2".
            sSQL = " SELECT tb_codmaga, tb_desmaga FROM tabmaga " &
                   " INNER JOIN anagra On tabmaga.codditt = anagra.codditt And tb_magconto = an_conto " &
                   " WHERE anagra.codditt = " & CStrSQL(strDitta) & " AND tb_magconto = " & nConto.ToString &
                   IIf(bNoTipoMag, "", " AND tb_flclavo = an_tipo").ToString &
                   IIf(nCoddest = 0, "", " AND tb_coddest = " & nCoddest.ToString).ToString

            Return OpenRecordset(sSQL)

        Catch ex As Exception
            GestErr(ex, Me)
            Return New DataTable
        End Try

    End Function

End Class
