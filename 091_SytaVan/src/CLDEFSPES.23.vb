' Maintains staging data for an elaboration, kept per company (codditt) and elaboration id
' (idelab) in the header table sptestate and the detail table sprighe. One method realigns the
' tabnuma counter with the highest id still stored. Others delete an elaboration or check whether
' its header exists, and another looks for registrations in moviva of a given year that the
' elaboration's sprighe rows do not cover. CreaTestate works in memory instead, building an
' SPTESTATE table of totals per sp_quadro and sp_idencf from an SPRIGHE table already in a
' DataSet. Database access goes through the inherited OpenRecordset and Execute, and failures
' inside each Try are rethrown as NTSException built by CLN__STD.GestError.
Option Explicit On
Imports System.Data.Common

Partial Public Class CLDEFSPES
    Inherits CLD__BASE

    '-------------------------------------------------------------------------------------------
    ' Azzera il numeratore per l'archivio SPRIGHE (da eseguire se non esistono dati)
    'in caso di sp_idelab troppo avanzato
    '-------------------------------------------------------------------------------------------
    Public Function AzzeraNumeratore(ByVal strDitta As String) As Boolean
        ' Sets tb_numprog of the tabnuma row with tb_numtipo '$$' for the company. It becomes 0
        ' when neither sptestate nor sprighe holds any row of that company, and otherwise the
        ' highest idelab found in either table. It returns True on success.
        Dim b_esistonoSPTESTATE As Boolean = False 'Controlla che non ci siano più estrazioni in archivio
        Dim b_esistonoSPRIGHE As Boolean = False 'Controlla che non ci siano più dati
        Dim lIdelab As Integer = 0
        Dim strSQL As String = ""
        Dim myTab As DataTable = New DataTable

        Try

            'Prima controllo se esistono DATI in archivi' SPTESTATE e SPRIGHE
            strSQL = "SELECT TOP 1 spt_idelab FROM sptestate WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            ' TOP 1 is enough here because only the presence of a row matters, not how many there
            ' are.
            myTab = OpenRecordset(strSQL)
            b_esistonoSPTESTATE = IIf(myTab.Rows.Count > 0, True, False)

            'Ora cancello la tabella
            myTab.Clear()
            myTab.Dispose()

            strSQL = "SELECT TOP 1 sp_idelab FROM sprighe WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            myTab = OpenRecordset(strSQL)
            ' The two presence flags are computed separately so the reset happens only when both
            ' tables are empty for the company.
            b_esistonoSPRIGHE = IIf(myTab.Rows.Count > 0, True, False)

            'Ora cancello la tabella
            myTab.Clear()
            myTab.Dispose()

            'SE NON ESISTONO PIU DATI: AZZERA IL NUMERATORE
            If b_esistonoSPTESTATE = False And b_esistonoSPRIGHE = False Then
                'AZZERA BENE
                strSQL = "UPDATE tabnuma SET tb_numprog = 0 WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tb_numtipo = '$$'"
                ' The WHERE limits the reset to this company's counter row; counters of other
                ' companies are untouched.
                Execute(strSQL)
            Else
                'NON AZZERA PER PRENDERE LA MASSIMA TRA RECORD IN TESTATE(0) E RECORD IN DETTAGLI
                strSQL = "SELECT MAX(spt_idelab) AS Idelab FROM sptestate WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
                ' MAX without GROUP BY always yields exactly one row, so Rows.Count is 1 even when
                ' sptestate has no rows for the company.
                myTab = OpenRecordset(strSQL)
                If myTab.Rows.Count > 0 Then
                    lIdelab = CLN__STD.NTSCInt(myTab.Rows(0).Item("Idelab"))
                End If

                myTab.Clear()
                myTab.Dispose()

                strSQL = "SELECT MAX(sp_idelab) AS Idelab FROM sprighe WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
                myTab = OpenRecordset(strSQL)
                ' The sprighe maximum replaces the sptestate one only when it is strictly larger.
                ' Example: maxima 12 in sptestate and 15 in sprighe give 15, while 20 and 15 keep
                ' 20.
                If myTab.Rows.Count > 0 And lIdelab < CLN__STD.NTSCInt(myTab.Rows(0).Item("Idelab")) Then
                    lIdelab = CLN__STD.NTSCInt(myTab.Rows(0).Item("Idelab"))
                End If

                myTab.Clear()
                myTab.Dispose()

                ' The counter ends equal to the larger maximum, so the next id taken from it
                ' follows the highest one still stored.
                strSQL = "UPDATE tabnuma SET tb_numprog = " & lIdelab & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tb_numtipo = '$$'"
                Execute(strSQL)
            End If

            Return True

        Catch Err As Exception

            ' strSQL holds the last statement built, so GestError receives the query that was
            ' running when the error occurred.
            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))

        Finally
            ' Runs on every exit path, also after the work table was already cleared and disposed
            ' inside the Try.
            myTab.Clear()
            myTab.Dispose()
        End Try
    End Function

    '-------------------------------------------------------------------------------------------
    ' Cancella la elaborazioni rifatta sulle tabelle di appoggio
    '-------------------------------------------------------------------------------------------
    Public Overridable Function CancellaElaborazione(ByVal strDitta As String, ByVal lIdelab As Integer) As Boolean
        ' Deletes one elaboration of a company from both staging tables: first the sprighe rows,
        ' then the sptestate rows with the same id. The deletes are separate Execute calls, so if
        ' the second fails after the first succeeded, the header rows remain while the details are
        ' gone. The NTSException then carries the sptestate statement.
        Dim strSQL As String = ""

        Try
            'Cancello gli archivi di appoggio
            strSQL = "DELETE FROM sprighe WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND sp_idelab = " & lIdelab
            Execute(strSQL)
            strSQL = "DELETE FROM sptestate WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND spt_idelab = " & lIdelab
            Execute(strSQL)

            Return True

        Catch Err As Exception

            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))

        End Try
    End Function


    '-------------------------------------------------------------------------------------------
    ' Cancella la elaborazioni rifatta sulle tabelle di appoggio
    '-------------------------------------------------------------------------------------------
    Public Overridable Function CancellaSPTESTATE_Annullamento(ByVal strDitta As String, ByVal lIdelab As Integer) As Boolean
        ' Removes only the sptestate rows of the elaboration. The sprighe rows with the same
        ' sp_idelab stay in place, unlike CancellaElaborazione, which deletes both.
        Dim strSQL As String = ""

        Try
            'Cancello gli archivi di appoggio
            strSQL = "DELETE FROM sptestate WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND spt_idelab = " & lIdelab
            Execute(strSQL)

            Return True

        Catch Err As Exception

            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))

        End Try
    End Function

    '----------------------------------------------------------------------------------------------
    ' Controlla che esitano i dati nella tabella SPTESTATE per l'elaborazione associata al link
    '----------------------------------------------------------------------------------------------
    Public Overridable Function CheckEsistenzaDati(ByVal strDitta As String, ByVal lIdelab As Integer, ByRef strDescriz As String) As Boolean
        ' Returns True when sptestate has at least one row for the company and elaboration, and
        ' passes back in strDescriz the spt_descriz of the first row returned. It returns False
        ' otherwise.
        Dim strSQL As String = ""
        Dim myTab As DataTable = New DataTable

        Try
            ' Reset before the query so a False result always leaves strDescriz empty instead of
            ' keeping the caller's previous text.
            strDescriz = ""

            strSQL = "SELECT spt_descriz FROM sptestate WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND spt_idelab = " & lIdelab
            myTab = OpenRecordset(strSQL)
            If myTab.Rows.Count = 0 Then
                Return False
            Else
                ' Only the first row's description is used, even if several rows share the same
                ' id.
                strDescriz = CLN__STD.NTSCStr(myTab.Rows(0).Item("spt_descriz"))
            End If

            Return True

        Catch Err As Exception

            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))

        Finally
            myTab.Clear()
            myTab.Dispose()
        End Try
    End Function

    '----------------------------------------------------------------------------------------------
    ' Controlla che ci siano Registrazioni Escluse
    '----------------------------------------------------------------------------------------------
    Public Overridable Function CheckEsistenzaRegEscluse(ByVal strDitta As String, ByVal lIdelab As Integer, ByVal nAnno As Integer) As Boolean
        ' Returns True when moviva holds at least one registration of year nAnno that meets the
        ' filter but has no matching sprighe row in this elaboration, and False when every such
        ' registration is covered.
        Dim strSQL As String = ""
        Dim myTab As DataTable = New DataTable

        Try
            'Controllo che esistano registrazioni escluse
            strSQL = "SELECT TOP 1 mi_datreg FROM moviva LEFT JOIN tabcauc ON moviva.mi_causale = tabcauc.tb_codcauc " & _
                     "WHERE moviva.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND YEAR(mi_datreg) = " & nAnno & " AND (mi_tregiva = 'A' OR (mi_tregiva = 'V' AND tb_tipreg2 = ' ') OR mi_tregiva = 'C') AND mi_tipoivaed <> 'P' " & _
                     "AND CONVERT(varchar(8), mi_datreg, 112) + CAST(mi_numreg AS varchar(10)) NOT IN " & _
                     "(SELECT CONVERT(varchar(8), sp_datregpn, 112) + CAST(sp_numregpn AS varchar(10)) FROM sprighe WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND sp_idelab = " & lIdelab & " AND sp_datregpn IS NOT NULL)"
            ' Registrations qualify on register A or C, or on V when the causal's tb_tipreg2 is
            ' blank, and mi_tipoivaed must not be 'P'. With the LEFT JOIN, a causal missing from
            ' tabcauc gives a NULL tb_tipreg2, so such V rows fail the blank test. Each
            ' registration is keyed by its date in style 112, always 8 characters, followed by its
            ' number. Example: 15 January 2023 with number 42 gives "2023011542"; the fixed date
            ' width keeps keys of different dates apart. The IS NOT NULL filter keeps undated
            ' sprighe rows out of the NOT IN list, where a NULL would make the test match nothing.
            myTab = OpenRecordset(strSQL)
            If myTab.Rows.Count = 0 Then
                Return False
            End If

            Return True

        Catch Err As Exception

            Throw New NTSException(CLN__STD.GestError(Err, Me, strSQL, oApp.InfoError))

        Finally
            myTab.Clear()
            myTab.Dispose()
        End Try
    End Function

    'Creazione del DatSet con le varie tabelle
    Public Overridable Function CreaTestate(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        ' Adds to ds a new SPTESTATE table with one row per distinct sp_quadro and sp_idencf pair
        ' in the SPRIGHE table, which ds must already contain. Adding fails if ds already holds a
        ' table named SPTESTATE. Each row takes its identity fields from the first SPRIGHE row of
        ' its pair, amounts and counts from group-bys over the pair's rows, and descriptions from
        ' anagra and tabstat. It returns True on success.
        Dim CumulaDatiIvaAnnuali As Boolean = True
        Dim CumulaSoltanto_DatiTerzi As Boolean = False 'Cumula soltanto DatiTerzi
        ' State code that drives the xx_desstat lookup; 0 means no lookup is made.
        Dim nStat As Integer = 0

        Dim strSQL As String = ""
        Dim strRagg_SQL As String = ""
        Dim strTipoDoc As String = ""
        Dim thisDA As DataRow()
        Dim dtQuadri, dtOpAttPass, dtOperazioni, dtSpTestate, dtTabStat As DataTable

        ' gblTOT__00 builds the list of pairs, and gblTOT__01 computes every per-pair aggregate in
        ' the loop.
        Dim gblTOT__00 As CLEGROUPBY = Nothing
        Dim gblTOT__01 As CLEGROUPBY = Nothing
        Dim gblTOT__02 As CLEGROUPBY = Nothing
        Dim gblDIS__02 As CLEGROUPBY = Nothing

        dtQuadri = New DataTable
        dtOpAttPass = New DataTable
        dtOperazioni = New DataTable
        dtSpTestate = New DataTable
        dtTabStat = New DataTable

        Try
            'Creo la tabella e le  colonne
            ds.Tables.Add("SPTESTATE")
            With ds.Tables("SPTESTATE").Columns
                .Add("codditt", GetType(String))
                .Add("spt_quadro", GetType(String))
                .Add("spt_idencf", GetType(String))
                .Add("spt_tipoconto", GetType(String))
                .Add("spt_conto", GetType(Integer))
                .Add("xx_conto", GetType(String))
                .Add("spt_pariva", GetType(String))
                .Add("spt_codfis", GetType(String))
                .Add("spt_cognome", GetType(String))
                .Add("spt_nome", GetType(String))
                .Add("spt_ragsoc", GetType(String))
                .Add("spt_datnasc", GetType(String))
                .Add("spt_comuest", GetType(String))
                .Add("spt_provest", GetType(String))
                .Add("spt_statestnasc", GetType(Integer))
                .Add("spt_cittest", GetType(String))
                .Add("spt_statest", GetType(Integer))
                .Add("spt_indirest", GetType(String))
                .Add("spt_idiva", GetType(String))
                .Add("spt_nolleas", GetType(String))
                .Add("spt_imponibatt", GetType(Decimal))
                .Add("spt_impostaatt", GetType(Decimal))
                .Add("spt_ivanonespatt", GetType(Decimal))
                .Add("spt_impserv", GetType(Decimal))
                .Add("spt_imponibvaratt", GetType(Decimal))
                .Add("spt_impvaratt", GetType(Decimal))
                .Add("spt_imponibpass", GetType(Decimal))
                .Add("spt_impostapass", GetType(Decimal))
                .Add("spt_ivanonesppass", GetType(Decimal))
                .Add("spt_imponibvarpass", GetType(Decimal))
                .Add("spt_impvarpass", GetType(Decimal))
                .Add("spt_tipopbl", GetType(String))
                .Add("xx_opattive", GetType(Integer))
                .Add("xx_oppassive", GetType(Integer))
                .Add("xxx_sel", GetType(String))
                .Add("spt_picfok", GetType(String))
                .Add("xx_desstat", GetType(String))
                .Add("xx_opattiveman", GetType(Integer))
                .Add("xx_oppassiveman", GetType(Integer))

            End With
            ds.AcceptChanges()

            'Preparo la GROUPBY
            'Primo livello
            gblTOT__00 = New CLEGROUPBY

            'Secondo livello
            gblTOT__01 = New CLEGROUPBY

            'Terzo livello
            gblTOT__02 = New CLEGROUPBY

            'Questo mi server per i dati di dettaglio
            gblDIS__02 = New CLEGROUPBY

            dtQuadri.Clear()
            dtQuadri.Dispose()

            dtOpAttPass.Clear()
            dtOpAttPass.Dispose()

            dtOperazioni.Clear()
            dtOperazioni.Dispose()

            dtSpTestate.Clear()
            dtSpTestate.Dispose()

            ' Groups SPRIGHE by sp_quadro and sp_idencf into dtQuadri, one row per pair. If the
            ' call returns False, no header rows are created and the method still returns True.
            If gblTOT__00.NTSGroupBy(ds.Tables("SPRIGHE"), dtQuadri, "sp_quadro, sp_idencf", "", "sp_quadro, sp_idencf") = True Then

                For lRow As Integer = 0 To dtQuadri.Rows.Count - 1
                    ' Rows.Add with no values appends a row with default values. The With block
                    ' then fills the last row, which is the one just added.
                    ds.Tables("SPTESTATE").Rows.Add()

                    With ds.Tables("SPTESTATE").Rows(ds.Tables("SPTESTATE").Rows.Count - 1)
                        .Item("codditt") = strDitta
                        .Item("spt_quadro") = CLN__STD.NTSCStr(dtQuadri.Rows(lRow).Item("sp_quadro"))
                        .Item("spt_idencf") = CLN__STD.NTSCStr(dtQuadri.Rows(lRow).Item("sp_idencf"))

                        'I dati di intestazione vengono recuperati dal primo movimento
                        thisDA = ds.Tables("SPRIGHE").Select("sp_quadro = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtQuadri.Rows(lRow).Item("sp_quadro"))) & _
                                                         " AND sp_idencf = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtQuadri.Rows(lRow).Item("sp_idencf"))))

                        ' When no detail row matches, the header keeps only company, quadro and
                        ' idencf, and its amounts and counts stay unset.
                        If thisDA.Length > 0 Then
                            .Item("spt_tipoconto") = CLN__STD.NTSCStr(thisDA(0).Item("sp_tipoconto"))
                            .Item("spt_conto") = CLN__STD.NTSCInt(thisDA(0).Item("sp_conto"))

                            ' The anagra name goes into xx_conto only for a positive account
                            ' number; otherwise xx_conto stays unset.
                            If CLN__STD.NTSCInt(thisDA(0).Item("sp_conto")) > 0 Then
                                'Recupero la ragione sociale del conto
                                strSQL = "SELECT an_descr1 FROM anagra " & _
                                        "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND an_conto = " & CLN__STD.NTSCInt(thisDA(0).Item("sp_conto"))
                                dtTabStat = OpenRecordset(strSQL)

                                If dtTabStat.Rows.Count > 0 Then
                                    .Item("xx_conto") = CLN__STD.NTSCStr(dtTabStat.Rows(0).Item("an_descr1"))
                                End If
                                dtTabStat.Clear()
                                dtTabStat.Dispose()
                            End If

                            .Item("spt_pariva") = CLN__STD.NTSCStr(thisDA(0).Item("sp_pariva"))
                            .Item("spt_codfis") = CLN__STD.NTSCStr(thisDA(0).Item("sp_codfis"))
                            .Item("spt_cognome") = CLN__STD.NTSCStr(thisDA(0).Item("sp_cognome"))
                            .Item("spt_nome") = CLN__STD.NTSCStr(thisDA(0).Item("sp_nome"))
                            .Item("spt_ragsoc") = CLN__STD.NTSCStr(thisDA(0).Item("sp_ragsoc"))

                            ' A blank birth date leaves spt_datnasc unset instead of storing
                            ' spaces.
                            If CLN__STD.NTSCStr(thisDA(0).Item("sp_datanasc")).Trim <> "" Then
                                .Item("spt_datnasc") = CLN__STD.NTSCStr(thisDA(0).Item("sp_datanasc"))
                            End If
                            .Item("spt_comuest") = CLN__STD.NTSCStr(thisDA(0).Item("sp_comuest"))
                            .Item("spt_provest") = CLN__STD.NTSCStr(thisDA(0).Item("sp_provest"))

                            ' The birth state wins over the residence state. Example:
                            ' sp_statestnasc 0 with sp_statest 35 gives nStat 35, while
                            ' sp_statestnasc 12 gives 12 whatever sp_statest holds. Both raw codes
                            ' are still copied below; nStat only feeds the xx_desstat lookup.
                            nStat = 0

                            'Se mi arriva almeno lo stato estero di nascita oppure lo stato estero di residenza, 
                            'allora andrò a mettere nel dataset tale valore, facendo in modo che si possa stampare.
                            If CLN__STD.NTSCInt(thisDA(0).Item("sp_statestnasc")) > 0 Then
                                nStat = CLN__STD.NTSCInt(thisDA(0).Item("sp_statestnasc"))
                            Else
                                If CLN__STD.NTSCInt(thisDA(0).Item("sp_statest")) > 0 Then
                                    nStat = CLN__STD.NTSCInt(thisDA(0).Item("sp_statest"))
                                End If
                            End If

                            .Item("spt_statestnasc") = CLN__STD.NTSCInt(thisDA(0).Item("sp_statestnasc"))
                            .Item("spt_cittest") = CLN__STD.NTSCStr(thisDA(0).Item("sp_cittest"))
                            .Item("spt_statest") = CLN__STD.NTSCInt(thisDA(0).Item("sp_statest"))
                            .Item("spt_indirest") = CLN__STD.NTSCStr(thisDA(0).Item("sp_indirest"))

                            .Item("spt_idiva") = CLN__STD.NTSCStr(thisDA(0).Item("sp_idiva"))
                            .Item("spt_nolleas") = CLN__STD.NTSCStr(thisDA(0).Item("sp_nolleas"))

                            ' Zeroing first means a pair whose group-by fails or returns no row
                            ' shows 0 amounts instead of unset values.
                            .Item("spt_imponibatt") = 0
                            .Item("spt_impostaatt") = 0
                            .Item("spt_ivanonespatt") = 0
                            .Item("spt_impserv") = 0
                            .Item("spt_imponibvaratt") = 0
                            .Item("spt_impvaratt") = 0
                            .Item("spt_imponibpass") = 0
                            .Item("spt_impostapass") = 0
                            .Item("spt_ivanonesppass") = 0
                            .Item("spt_imponibvarpass") = 0
                            .Item("spt_impvarpass") = 0

                            ' Sums the six active and five passive amounts of this pair's SPRIGHE
                            ' rows. The filter and grouping on the pair limit the result to one
                            ' row, which is read at index 0.
                            If gblTOT__01.NTSGroupBy(ds.Tables("SPRIGHE"), dtOpAttPass, _
                                                     "SUM(sp_imponibatt) AS imponibatt, SUM(sp_impostaatt) AS impostaatt, SUM(sp_ivanonespatt) AS ivanonespatt, SUM(sp_impserv) AS impserv, " & _
                                                     "SUM(sp_imponibvaratt) AS imponibvaratt, SUM(sp_impvaratt) AS impvaratt, " & _
                                                     "SUM(sp_imponibpass) AS imponibpass, SUM(sp_impostapass) AS impostapass, SUM(sp_ivanonesppass) AS ivanonesppass, SUM(sp_imponibvarpass) AS imponibvarpass, " & _
                                                     "SUM(sp_impvarpass) AS impvarpass", _
                                                                "sp_quadro = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtQuadri.Rows(lRow).Item("sp_quadro"))) & _
                                                                    " AND sp_idenCF = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtQuadri.Rows(lRow).Item("sp_idenCF"))), _
                                                        "sp_quadro, sp_idenCF") = True Then

                                'IMPONIBILI
                                If dtOpAttPass.Rows.Count > 0 Then
                                    .Item("spt_imponibatt") = CLN__STD.NTSCDec(dtOpAttPass.Rows(0).Item("imponibatt"))
                                    .Item("spt_impostaatt") = CLN__STD.NTSCDec(dtOpAttPass.Rows(0).Item("impostaatt"))
                                    .Item("spt_ivanonespatt") = CLN__STD.NTSCDec(dtOpAttPass.Rows(0).Item("ivanonespatt"))
                                    .Item("spt_impserv") = CLN__STD.NTSCDec(dtOpAttPass.Rows(0).Item("impserv"))
                                    .Item("spt_imponibvaratt") = CLN__STD.NTSCDec(dtOpAttPass.Rows(0).Item("imponibvaratt"))
                                    .Item("spt_impvaratt") = CLN__STD.NTSCDec(dtOpAttPass.Rows(0).Item("impvaratt"))
                                    .Item("spt_imponibpass") = CLN__STD.NTSCDec(dtOpAttPass.Rows(0).Item("imponibpass"))
                                    .Item("spt_impostapass") = CLN__STD.NTSCDec(dtOpAttPass.Rows(0).Item("impostapass"))
                                    .Item("spt_ivanonesppass") = CLN__STD.NTSCDec(dtOpAttPass.Rows(0).Item("ivanonesppass"))
                                    .Item("spt_imponibvarpass") = CLN__STD.NTSCDec(dtOpAttPass.Rows(0).Item("imponibvarpass"))
                                    .Item("spt_impvarpass") = CLN__STD.NTSCDec(dtOpAttPass.Rows(0).Item("impvarpass"))
                                End If
                            End If
                            dtOpAttPass.Clear()
                            dtOpAttPass.Dispose()

                            .Item("xxx_sel") = "N"    'Non è mai selezionabile

                            'Il numero delle operazioni viene bloccato soltanto dopo la generazione del File.
                            .Item("xx_opattive") = 0
                            ' CumulaDatiIvaAnnuali is set to True above and never changed, so the
                            ' Else filter applies. A row counts as an active operation only when
                            ' its six active amounts add up to non-zero. Example: an imponibile of
                            ' 100 with a variation of -100 and nothing else sums to 0 and is not
                            ' counted.
                            If CumulaDatiIvaAnnuali = False And strTipoDoc = "A" And CumulaSoltanto_DatiTerzi = True Then
                                strRagg_SQL = " AND ((sp_tipmov = 'A' AND sp_tipdoc = 'N') OR (sp_tipmov = 'V' AND sp_tipdoc IN ('F', 'D')) OR (sp_tipmov = 'C' AND sp_tipdoc = 'C'))"
                            Else
                                strRagg_SQL = " AND (sp_imponibatt + sp_impostaatt + sp_ivanonespatt + sp_impserv + sp_imponibvaratt + sp_impvaratt) <> 0"
                            End If

                            ' Counts the pair's rows that pass the filter; the count goes into
                            ' xx_opattive.
                            If gblTOT__01.NTSGroupBy(ds.Tables("SPRIGHE"), dtOperazioni, _
                                                        "COUNT(codditt) AS operazioniattive", _
                                                                "sp_quadro = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtQuadri.Rows(lRow).Item("sp_quadro"))) & _
                                                                    " AND sp_idenCF = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtQuadri.Rows(lRow).Item("sp_idenCF"))) & strRagg_SQL, _
                                                        "sp_quadro, sp_idenCF") = True Then

                            End If

                            If dtOperazioni.Rows.Count > 0 Then
                                .Item("xx_opattive") = CLN__STD.NTSCInt(dtOperazioni.Rows(0).Item("operazioniattive"))
                            End If

                            dtOperazioni.Clear()
                            dtOperazioni.Dispose()

                            'Il numero delle operazioni viene bloccato soltanto dopo la generazione del File.
                            .Item("xx_oppassive") = 0
                            ' Same rule for passive operations, applied to the five passive
                            ' amounts, with the count going into xx_oppassive.
                            If CumulaDatiIvaAnnuali = False And strTipoDoc = "A" And CumulaSoltanto_DatiTerzi = True Then
                                strRagg_SQL = " AND ((sp_tipmov = 'V' AND sp_tipdoc = 'N') OR (sp_tipmov = 'A' AND sp_tipdoc IN ('F', 'D')))"
                            Else
                                strRagg_SQL = " AND (sp_imponibpass + sp_impostapass + sp_ivanonesppass + sp_imponibvarpass + sp_impvarpass) <> 0"
                            End If

                            If gblTOT__01.NTSGroupBy(ds.Tables("SPRIGHE"), dtOperazioni, _
                                                        "COUNT(codditt) AS operazionipassive", _
                                                                "sp_quadro = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtQuadri.Rows(lRow).Item("sp_quadro"))) & _
                                                                    " AND sp_idenCF = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtQuadri.Rows(lRow).Item("sp_idenCF"))) & strRagg_SQL, _
                                                        "sp_quadro, sp_idenCF") = True Then
                                If dtOperazioni.Rows.Count > 0 Then
                                    .Item("xx_oppassive") = CLN__STD.NTSCInt(dtOperazioni.Rows(0).Item("operazionipassive"))
                                End If
                            End If

                            'Inserisco i dati sulle operazioni manuali
                            .Item("xx_opattiveman") = 0
                            .Item("xx_oppassiveman") = 0

                            ' Manual operation counts are plain sums of sp_opattiveman and
                            ' sp_oppassiveman over the pair, without the non-zero amount filter
                            ' used for the counts above.
                            If gblTOT__01.NTSGroupBy(ds.Tables("SPRIGHE"), dtOperazioni, _
                                                        "SUM(sp_opattiveman) AS opattiveman, SUM(sp_oppassiveman) AS oppassiveman", _
                                                                "sp_quadro = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtQuadri.Rows(lRow).Item("sp_quadro"))) & _
                                                                    " AND sp_idenCF = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtQuadri.Rows(lRow).Item("sp_idenCF"))), _
                                                        "sp_quadro, sp_idenCF") = True Then
                                If dtOperazioni.Rows.Count > 0 Then
                                    .Item("xx_opattiveman") = CLN__STD.NTSCInt(dtOperazioni.Rows(0).Item("opattiveman"))
                                    .Item("xx_oppassiveman") = CLN__STD.NTSCInt(dtOperazioni.Rows(0).Item("oppassiveman"))
                                End If
                            End If
                            dtOperazioni.Clear()
                            dtOperazioni.Dispose()

                            'Pulisco
                            dtSpTestate.Clear()
                            dtSpTestate.Dispose()

                            'Tipo operazione B/L
                            Select Case CLN__STD.NTSCStr(thisDA(0).Item("sp_tipopbl")).Trim
                                Case "A"
                                    .Item("spt_tipopbl") = "Black List"
                                Case "B"
                                    .Item("spt_tipopbl") = "Con soggetti non residenti"
                                Case "C"
                                    .Item("spt_tipopbl") = "Acquisti di servizi da non residenti"
                            End Select

                            ' The flag is copied from the first detail row as it stands.
                            .Item("spt_picfok") = CLN__STD.NTSCStr(thisDA(0).Item("sp_picfok"))
                        End If

                        ' Looks up the state description by tb_cod770. When several tabstat rows
                        ' match, TOP 1 with ORDER BY tb_codstat takes the one with the lowest
                        ' tb_codstat, and a blank description leaves xx_desstat unset.
                        If nStat > 0 Then
                            strSQL = "SELECT TOP 1 tb_desstat FROM tabstat " & _
                               "WHERE tb_cod770 = " & nStat & " ORDER BY tb_codstat"
                            dtTabStat = OpenRecordset(strSQL)

                            If dtTabStat.Rows.Count > 0 Then
                                If CLN__STD.NTSCStr(dtTabStat.Rows(0).Item("tb_desstat")).Trim <> "" Then
                                    .Item("xx_desstat") = CLN__STD.NTSCStr(dtTabStat.Rows(0).Item("tb_desstat"))
                                End If
                            End If

                            dtTabStat.Clear()
                            dtTabStat.Dispose()
                        End If

                    End With
                Next
            End If
            ' AcceptChanges marks every added row as Unchanged, so SPTESTATE carries no pending
            ' additions when the caller gets ds back.
            ds.AcceptChanges()

            Return True
        Catch Err As Exception
            Throw New NTSException(CLN__STD.GestError(Err, Me, , oApp.InfoError))
        Finally
            ' Releases all five work tables on both success and failure.
            dtQuadri.Clear()
            dtQuadri.Dispose()

            dtOpAttPass.Clear()
            dtOpAttPass.Dispose()

            dtOperazioni.Clear()
            dtOperazioni.Dispose()

            dtSpTestate.Clear()
            dtSpTestate.Dispose()

            dtTabStat.Clear()
            dtTabStat.Dispose()
        End Try
    End Function



End Class
