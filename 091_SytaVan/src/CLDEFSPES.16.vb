' Builds the "TU" rows of the SPRIGHE table from VAT movements, and prepares the stored rows of
' one processing run (company code plus run id) for display. EstraiDatiTU extends the caller's
' extraction query with TU filters and keeps only movements that have a matching scadenza. It
' merges consecutive lines of the same registration, appends one SPRIGHE row per document numbered
' with the caller's counter, and finally drops rows whose amounts fall outside the thresholds.
' ApriDati rewrites credit-note variations and purges stale rows in the database, then reloads
' SPRIGHE into the DataSet and calls CreaTestate. The database release (first two characters,
' compared with 21) decides the query shape and some fields.
Imports SytaVan.CLN__STR
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLUTIdeClient
Imports System.Data.OleDb
Imports System.Collections.Generic

Partial Public Class CLDEFSPES
    Inherits CLD__BASE

    '*****************************************************
    '*****************************************************
    '*****************************************************
    '           CLASSE PER INIZIALIZZARE SPESOMETRO DA CENTRO
    '*****************************************************
    '*****************************************************
    '*****************************************************


    '****************************************************
    '*  ESTRAZIONE DATI QUADRO "TU"                     *
    '****************************************************
    '* In ingresso:                                     *
    '* in strQueryEstrazione la query per l'estrazione  *
    '* dei movimenti IVA                                *
    '****************************************************
    Public Overridable Function EstraiDatiTU(ByVal strDitta As String, ByVal lIdelab As Integer, ByVal strQueryEstrazione As String, _
                                ByVal bConsentiPIeCFNulli As Boolean, ByVal bModuloANG As Boolean, _
                                ByVal bAggiornaDaANASTO As Boolean, ByVal dSogliaMinima As Decimal, _
                                ByVal dSogliaMassima As Decimal, ByVal nUsa As Integer, _
                                ByVal strPartitaIvaAzienda As String, ByVal strCodiceFiscaleAzienda As String, _
                                ByRef lProgr As Integer, _
                                ByRef ds As DataSet) As Boolean

        Dim index As Integer = 0
        ' Index of the last movement that produced or updated a SPRIGHE row; -1 means no row has
        ' been written yet by this call, so the first movement can never be merged.
        Dim nPrec As Integer = -1
        Dim dttMovimenti As New DataTable
        Dim dttVerifica As New DataTable
        Dim rowNew As DataRow
        Dim strFiltro As String = ""
        Dim strQuery As String = ""
        Dim strTipoDoc As String
        Dim strFlagCEE As String

        Try

            ' TU filter: subjects with an_tpsogiva 'E', an_persfg 'F' and VAT document types 1, 3
            ' or 4, on registers C or V. A nation code 'S' or a scol code 'EORI' excludes the
            ' subject unless scol is 'PRBL', and 'EORI' is excluded in every case.
            strFiltro = " AND an_tpsogiva = 'E' AND tb_tdociva IN (1, 3, 4) AND ((an_tpsogiva = 'E' AND " & _
                        "(tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S') AND (an_codnscol IS NULL OR an_codnscol <> 'EORI')) OR " & _
                        "(an_tpsogiva = 'E' AND an_codnscol = 'PRBL')) AND (an_codnscol IS NULL OR an_codnscol <> 'EORI') AND mi_tregiva IN ('C', 'V') " & _
                        "AND an_persfg = 'F'"

            ' nUsa 0 excludes VAT codes of type 4 and 8, and nUsa 1 excludes codes with
            ' tb_estrdat2 '6'; any other value adds no extra filter.
            Select Case nUsa
                ' SPE yy
                Case 0
                    strFiltro = strFiltro & " AND tabciva.tb_tipiva NOT IN (4, 8)"
                    ' CER
                Case 1
                    strFiltro = strFiltro & " AND (tabciva.tb_estrdat2 IS NULL OR tabciva.tb_estrdat2 <> '6')"
            End Select

            ' Before release 21 the extraction query is a single SELECT, so the filter is simply
            ' appended at its end.
            If NTSCInt(Left(oApp.Db.Release.ToString, 2)) < 21 Then
                strQuery = strQueryEstrazione & strFiltro

            Else

                ' From release 21 the query is expected to contain " UNION ": the text is cut
                ' there, and the same TU filter is appended to both SELECTs so that each half is
                ' restricted. The offset +7 skips the seven characters of " UNION ".
                strQuery = Mid(strQueryEstrazione, 1, InStr(1, strQueryEstrazione, " UNION ") - 1) & strFiltro & _
                    " UNION " & Mid(strQueryEstrazione, InStr(1, strQueryEstrazione, " UNION ") + 7) & " AND an_tpsogiva = 'E' AND tb_tdociva IN (1, 3, 4) AND ((an_tpsogiva = 'E' AND " & _
                    "(tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S') AND (an_codnscol IS NULL OR an_codnscol <> 'EORI')) OR " & _
                    "(an_tpsogiva = 'E' AND an_codnscol = 'PRBL')) AND (an_codnscol IS NULL OR an_codnscol <> 'EORI') AND mi_tregiva IN ('C', 'V') " & _
                    "AND an_persfg = 'F'"

                Select Case nUsa
                    ' SPE yy
                    Case 0
                        strQuery = strQuery & " AND tabciva.tb_tipiva NOT IN (4, 8)"
                        ' CER
                    Case 1
                        strQuery = strQuery & " AND (tabciva.tb_estrdat2 IS NULL OR tabciva.tb_estrdat2 <> '6')"
                End Select
            End If

            ' strOrderBy is a class member not set here. Its ordering matters because the merge
            ' below only joins a movement with the one processed just before it.
            strQuery = strQuery & strOrderBy

            ' Apro il recordset dei movimenti
            dttMovimenti = OpenRecordset(strQuery)

            ' Scorro i movimenti per inserimento effettivo
            For index = 0 To dttMovimenti.Rows.Count - 1

                ' For each movement, look for at least one scadenza on the same account and
                ' partita (year, alpha, number, integration) whose payment type has tb_tipincecr
                ' 'C'.
                With dttMovimenti.Rows(index)
                    ' Apro la query di verifica
                    strQuery = "SELECT " & _
                        "TOP 1 sc_conto " & _
                        "FROM scaden " & _
                        "INNER JOIN tabpaga ON scaden.sc_codpaga = tabpaga.tb_codpaga " & _
                        "WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
                        "sc_conto = " & NTSCInt(.Item("mi_contocf")) & " AND " & _
                        "sc_annpar = " & NTSCInt(.Item("pn_annpar")) & " AND " & _
                        "sc_alfpar = " & CStrSQL(NTSCStr(.Item("pn_alfpar"))) & " AND " & _
                        "sc_numpar = " & NTSCInt(.Item("pn_numpar")) & " AND " & _
                        "sc_integr = " & CStrSQL(NTSCStr(.Item("pn_integr"))) & " AND " & _
                        "tb_tipincecr = 'C'"

                    dttVerifica = OpenRecordset(strQuery)

                    ' Se non trovo scadenze aperte su questo movimento IVA lo salto
                    If dttVerifica.Rows.Count = 0 Then

                        ' Chiudo subito il dttVerifica per liberare memoria
                        dttVerifica.Clear()
                        dttVerifica.Dispose()

                        ' Continue For jumps past the nextrecord label, so nPrec keeps pointing at
                        ' the last movement actually written or merged.
                        Continue For

                    End If

                    ' Chiudo subito il dttVerifica per liberare memoria
                    dttVerifica.Clear()
                    dttVerifica.Dispose()

                    ' Verifico se si tratta dello stesso documento
                    ' (ad esempio registrazione IVA DIFFERITA): in tal caso
                    ' sommo gli importi sul record precedente
                    If nPrec >= 0 AndAlso _
                        (NTSCDate(dttMovimenti.Rows(nPrec).Item("mi_datreg")) = NTSCDate(dttMovimenti.Rows(index).Item("mi_datreg")) And _
                        NTSCInt(dttMovimenti.Rows(nPrec).Item("mi_numreg")) = NTSCInt(dttMovimenti.Rows(index).Item("mi_numreg")) And _
                        NTSCStr(dttMovimenti.Rows(nPrec).Item("xx_ftfig")) = NTSCStr(dttMovimenti.Rows(index).Item("xx_ftfig"))) Then

                        ' Aggiorno il record indietro con i dati del record in analisi
                        With ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)

                            ' Same registration date, number and xx_ftfig as the previous kept
                            ' movement: the amounts go onto the last SPRIGHE row instead of a new
                            ' one. For example, taxable amounts 100 and 50 on registration 42 give
                            ' one row with 150, and the tax is summed the same way.
                            .Item("sp_imponibatt") = NTSCDec(.Item("sp_imponibatt")) + NTSCDec(dttMovimenti.Rows(index).Item("mi_imponib"))
                            .Item("sp_impostaatt") = NTSCDec(.Item("sp_impostaatt")) + NTSCDec(dttMovimenti.Rows(index).Item("mi_importo"))

                        End With

                        ' Skips row creation but still reaches nextrecord, so nPrec moves to this
                        ' movement and a third line of the same document merges too.
                        GoTo nextrecord

                    End If

                    ' lProgr is ByRef, so the caller's progressive keeps growing across calls and
                    ' rows added for other quadri get no duplicate numbers.
                    lProgr += 1

                    ' Adds an empty row and takes it back as the last row of the table, which the
                    ' merge branch later relies on as "the previous document".
                    ds.Tables("SPRIGHE").Rows.Add()

                    rowNew = ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)

                    rowNew.Item("codditt") = strDitta
                    rowNew.Item("sp_progr") = lProgr
                    rowNew.Item("sp_idelab") = lIdelab
                    rowNew.Item("sp_quadro") = "TU"

                    'TIPO MOVIMENTO
                    rowNew.Item("sp_tipmov") = NTSCStr(dttMovimenti.Rows(index).Item("mi_tregiva"))

                    ' TIPO DOCUMENTO
                    strTipoDoc = NTSCStr(dttMovimenti.Rows(index).Item("tb_tdociva"))

                    ' Maps the VAT document type to a letter; for example, 3 becomes "D". Values
                    ' outside 1 to 4 leave sp_tipdoc unset.
                    Select Case strTipoDoc

                        ' FATTURA
                        Case "1"
                            rowNew.Item("sp_tipdoc") = "F"

                            ' NOTA DI CREDITO
                        Case "2"
                            rowNew.Item("sp_tipdoc") = "N"

                            ' DIFFERITA
                        Case "3"
                            rowNew.Item("sp_tipdoc") = "D"

                            ' DIFFERITA DI NOTA DI CREDITO
                        Case "4"
                            rowNew.Item("sp_tipdoc") = "C"

                    End Select

                    ' CF o PI
                    rowNew.Item("sp_idenCF") = NTSCStr(dttMovimenti.Rows(index).Item("an_conto"))

                    ' Tipo conto anagrafico
                    rowNew.Item("sp_tipoconto") = NTSCStr(dttMovimenti.Rows(index).Item("an_tipo"))

                    ' CODICE CONTO
                    rowNew.Item("sp_conto") = NTSCInt(dttMovimenti.Rows(index).Item("an_conto"))

                    ' DESCRIZIONE
                    rowNew.Item("xx_descr1") = NTSCStr(dttMovimenti.Rows(index).Item("an_descr1"))

                    ' PICFOK
                    rowNew.Item("sp_picfok") = "S"

                    'STATO ESTERO nascita
                    rowNew.Item("sp_statestnasc") = 0

                    ' STATO ESTERO RESIDENZA
                    rowNew.Item("sp_statest") = 0

                    ' COGNOME
                    rowNew.Item("sp_cognome") = NTSCStr(dttMovimenti.Rows(index).Item("an_cognome"))

                    ' NOME
                    rowNew.Item("sp_nome") = NTSCStr(dttMovimenti.Rows(index).Item("an_nome"))

                    ' DATA NASCITA
                    If NTSCStr(dttMovimenti.Rows(index).Item("an_datnasc")).Trim <> "" Then
                        ' The birth date is copied only when present, otherwise the column keeps
                        ' its default value.
                        rowNew.Item("sp_datanasc") = NTSCStr(dttMovimenti.Rows(index).Item("an_datnasc"))
                    End If

                    'COMUNE E PROVICIA NASCITA
                    rowNew.Item("sp_comuest") = NTSCStr(dttMovimenti.Rows(index).Item("an_citnasc"))
                    rowNew.Item("sp_provest") = NTSCStr(dttMovimenti.Rows(index).Item("an_pronasc"))

                    ' COMUNE RESIDENZA
                    rowNew.Item("sp_cittest") = NTSCStr(dttMovimenti.Rows(index).Item("an_citta"))

                    ' STATO ESTERO RESIDENZA da codice 770
                    If NTSCStr(dttMovimenti.Rows(index).Item("tb_cod770")) <> "" Then rowNew.Item("sp_statest") = NTSCInt(dttMovimenti.Rows(index).Item("tb_cod770"))

                    ' INDIRIZZO tronco a 50 caratteri (richiesta Posta Telematica)
                    If NTSCInt(Left(oApp.Db.Release.ToString, 2)) < 21 Then
                        ' Older releases truncate the address here; for example, a 60-character
                        ' address keeps its first 50 characters.
                        rowNew.Item("sp_indirest") = IIf(NTSCStr(dttMovimenti.Rows(index).Item("an_indir")).Length > 50, Left(NTSCStr(dttMovimenti.Rows(index).Item("an_indir")), 50), NTSCStr(dttMovimenti.Rows(index).Item("an_indir"))).ToString

                        ' INDIRIZZO completo - BISOGNA TRONCARE A 50 SOLO IN XMLFILE
                    Else
                        rowNew.Item("sp_indirest") = NTSCStr(dttMovimenti.Rows(index).Item("an_indir"))
                    End If

                    ' PARTITA IVA ESTERA
                    rowNew.Item("sp_idiva") = ""

                    ' DATA DOCUMENTO
                    If NTSCStr(dttMovimenti.Rows(index).Item("mi_datdoc")).Trim <> "" Then rowNew.Item("sp_datdoc") = NTSCStr(dttMovimenti.Rows(index).Item("mi_datdoc"))

                    ' DATA REGISTRAZIONE
                    rowNew.Item("sp_datreg") = NTSCStr(dttMovimenti.Rows(index).Item("mi_datreg3"))

                    ' ALFA E NUM DOC
                    If NTSCStr(dttMovimenti.Rows(index).Item("tb_tipreg2")) <> " " Then
                        ' When tb_tipreg2 is anything other than a single space, the partita alpha
                        ' and number identify the document; exactly " " uses the document's own
                        ' alpha and number.
                        rowNew.Item("sp_alfdoc") = NTSCStr(dttMovimenti.Rows(index).Item("mi_alfpar"))
                        rowNew.Item("sp_numdoc") = NTSCInt(dttMovimenti.Rows(index).Item("mi_numpar"))
                    Else
                        rowNew.Item("sp_alfdoc") = NTSCStr(dttMovimenti.Rows(index).Item("mi_alfdoc"))
                        rowNew.Item("sp_numdoc") = NTSCInt(dttMovimenti.Rows(index).Item("mi_numdoc"))
                    End If

                    ' NOLEGGIO / LEASING
                    strFlagCEE = NTSCStr(dttMovimenti.Rows(index).Item("mi_flcee"))
                    ' Flag values M and S are stored as a blank rental/leasing code; any other
                    ' value of mi_flcee is copied unchanged.
                    If strFlagCEE = "M" Or strFlagCEE = "S" Then
                        rowNew.Item("sp_nolleas") = " "
                    Else
                        rowNew.Item("sp_nolleas") = NTSCStr(dttMovimenti.Rows(index).Item("mi_flcee"))
                    End If

                    ' IVA ANNOTATA COME NON ESPLICITA
                    rowNew.Item("sp_ivanonesp") = "N"

                    ' REVERSE CHARGE
                    rowNew.Item("sp_revcharge") = "N"

                    ' AUTOFATTURA
                    rowNew.Item("sp_autfatt") = "N"

                    'IMPONIBILE E IMPOSTA
                    rowNew.Item("sp_imponibatt") = NTSCDec(dttMovimenti.Rows(index).Item("mi_imponib"))
                    ' TU rows carry only active-side amounts; every passive and variation amount
                    ' below is zero.
                    rowNew.Item("sp_impostaatt") = NTSCDec(dttMovimenti.Rows(index).Item("mi_importo"))

                    ' IVA NON ESPOSTA ATTIVA
                    rowNew.Item("sp_ivanonespatt") = 0

                    rowNew.Item("sp_impserv") = 0

                    'IMPONIBILI E IMPOSTE VARIATE
                    rowNew.Item("sp_imponibvaratt") = 0
                    rowNew.Item("sp_impvaratt") = 0

                    rowNew.Item("sp_imponibpass") = 0
                    rowNew.Item("sp_impostapass") = 0
                    rowNew.Item("sp_ivanonesppass") = 0
                    rowNew.Item("sp_imponibvarpass") = 0
                    rowNew.Item("sp_impvarpass") = 0

                    ' TIPO OPERAZIONE BLACK LIST
                    rowNew.Item("sp_tipopbl") = " "

                    ' DATA PN
                    rowNew.Item("sp_datregpn") = NTSCStr(dttMovimenti.Rows(index).Item("mi_datreg"))

                    rowNew.Item("sp_numregpn") = NTSCInt(dttMovimenti.Rows(index).Item("mi_numreg"))

                    ' INSERIMENTO MANUALE
                    rowNew.Item("sp_insmanuale") = "N"

                    ' OPERAZIONI ATTIVE MANUALI
                    rowNew.Item("sp_opattiveman") = 0

                    ' OPERAZIONI PASSIVE MANUALI
                    rowNew.Item("sp_oppassiveman") = 0

                    ' RIEPILOGATIVO
                    rowNew.Item("sp_riepilogativo") = "N"

                    ' DARE AVERE
                    rowNew.Item("xx_darave") = NTSCStr(dttMovimenti.Rows(index).Item("mi_darave"))

                    ' The sp_ftfg column is filled only from release 21, where xx_ftfig is part of
                    ' the merge key.
                    If NTSCInt(Left(oApp.Db.Release.ToString, 2)) >= 21 Then
                        rowNew.Item("sp_ftfg") = NTSCStr(dttMovimenti.Rows(index).Item("xx_ftfig"))
                    End If

                End With

nextrecord:
                ' Commits each new or merged row, so the later Delete marks rows as Deleted rather
                ' than discarding pending additions.
                ds.Tables("SPRIGHE").AcceptChanges()
                ' Runs both after a new row and after a merge, but not after a skipped movement.
                nPrec = index

            Next index

            ' Walks backwards over the whole table, so TU rows already present in ds before this
            ' call are filtered as well.
            For index = ds.Tables("SPRIGHE").Rows.Count - 1 To 0 Step -1
                With ds.Tables("SPRIGHE").Rows(index)
                    ' The measure is |taxable| plus |tax|. With a minimum of 3000, taxable -2000
                    ' and tax -440 give 2440, so the row is removed; equality with either
                    ' threshold keeps it.
                    If NTSCStr(.Item("sp_quadro")) = "TU" And _
                    (Math.Abs(NTSCDec(.Item("sp_imponibatt"))) + Math.Abs(NTSCDec(.Item("sp_impostaatt"))) < dSogliaMinima _
                      Or _
                    Math.Abs(NTSCDec(.Item("sp_imponibatt"))) + Math.Abs(NTSCDec(.Item("sp_impostaatt"))) > dSogliaMassima) Then
                        .Delete()
                    End If
                End With

            Next


            ' Removes the rows marked as deleted from the table for good.
            ds.Tables("SPRIGHE").AcceptChanges()
            Return True

        Catch ex As Exception

            ' The wrapped error carries the last query text built, which may be the check query of
            ' the current movement.
            Throw New NTSException(GestError(ex, Me, "EstraiDatiTU" & vbNewLine & strQuery, oApp.InfoError))

        Finally

            dttMovimenti.Clear()
            dttMovimenti.Dispose()
            dttVerifica.Clear()
            dttVerifica.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' Prepares one run: loads its header into dttTestata, fixes credit notes and stale rows
    ''' directly in the database, then loads every row of the run into ds and builds the headers.
    ''' Returns False when the run has no rows.
    ''' </summary>
    Public Overridable Function ApriDati(ByVal strDitta As String, ByVal lIdelab As Integer, ByRef dttTestata As DataTable, ByRef ds As DataSet) As Boolean

        Dim strSql As String = ""
        Dim dttSprighe As New DataTable

        Try

            ' Carico la testata
            strSql = "SELECT * FROM sptestate WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND spt_idelab = " & lIdelab
            ' Header rows of the run, returned ByRef; no check is made that one exists.
            dttTestata = OpenRecordset(strSql)

            ' Correzione delle note di credito di vendita con importi variati sul lato attivo
            strSql = "SELECT TOP 1 * FROM sprighe WHERE sprighe.codditt = " & CStrSQL(strDitta) & " AND " & _
                     "sp_idelab = " & lIdelab & " AND sp_tipdoc = 'N' AND sp_tipmov = 'V' AND " & _
                     "(sp_imponibvaratt <> 0 OR sp_impvaratt <> 0)"

            ' The TOP 1 probe only decides whether the UPDATE is needed; when no matching row
            ' exists the statement is not run.
            dttSprighe = OpenRecordset(strSql)

            If dttSprighe.Rows.Count > 0 Then

                ' Sales credit notes must not keep variations on the active side: they move to the
                ' passive side with their sign inverted. For example, sp_imponibvaratt 100 becomes
                ' sp_imponibvarpass -100 and the active value becomes 0.
                strSql = "UPDATE sprighe SET sp_imponibvarpass = sp_imponibvaratt * -1, sp_impvarpass = sp_impvaratt * -1, " & _
                         "sp_imponibvaratt = 0, sp_impvaratt = 0 WHERE sprighe.codditt = " & CStrSQL(strDitta) & _
                         " AND sp_idelab = " & lIdelab & " AND sp_tipdoc = 'N' AND sp_tipmov = 'V' AND " & _
                         "(sp_imponibvaratt <> 0 OR sp_impvaratt <> 0)"

                Execute(strSql)

            End If

            dttSprighe.Clear()
            dttSprighe.Dispose()

            ' Correzione delle note di credito di acquisto con importi variati sul lato passivo
            strSql = "SELECT TOP 1 * FROM sprighe WHERE sprighe.codditt = " & CStrSQL(strDitta) & " AND " & _
                     "sp_idelab = " & lIdelab & " AND sp_tipdoc = 'N' AND sp_tipmov = 'A' AND " & _
                     "(sp_imponibvarpass <> 0 OR sp_impvarpass <> 0)"

            dttSprighe = OpenRecordset(strSql)

            If dttSprighe.Rows.Count > 0 Then

                ' Mirror case for purchase credit notes: passive variations move, negated, to the
                ' active side and the passive fields are zeroed.
                strSql = "UPDATE sprighe SET sp_imponibvaratt = sp_imponibvarpass * -1, sp_impvaratt = sp_impvarpass * -1, " & _
                         "sp_imponibvarpass = 0, sp_impvarpass = 0 WHERE sprighe.codditt = " & CStrSQL(strDitta) & _
                         " AND sp_idelab = " & lIdelab & " AND sp_tipdoc = 'N' AND sp_tipmov = 'A' AND " & _
                         "(sp_imponibvarpass <> 0 OR sp_impvarpass <> 0)"

                Execute(strSql)

            End If

            dttSprighe.Clear()
            dttSprighe.Dispose()

            ' Se escono importi su FN o in SE cancello (in caso di reimport possibile se sono cambate le opzioni)
            strSql = "SELECT TOP 1 * FROM sprighe WHERE sprighe.codditt = " & CStrSQL(strDitta) & " AND " & _
                         "sp_idelab = " & lIdelab & " AND sp_tipdoc IN ('N', 'D') AND sp_quadro IN ('FN', 'SE')"
            dttSprighe = OpenRecordset(strSql)

            If dttSprighe.Rows.Count > 0 Then

                ' Credit notes and deferred documents in quadri FN or SE are deleted, since only
                ' other quadri may keep them.
                strSql = "DELETE FROM sprighe WHERE sprighe.codditt = " & CStrSQL(strDitta) & " AND " & _
                         "sp_idelab = " & lIdelab & " AND sp_tipdoc IN ('N', 'D') AND sp_quadro IN ('FN', 'SE')"

                Execute(strSql)

            End If

            dttSprighe.Clear()
            dttSprighe.Dispose()

            ' Se escono dati in BL tipo B o C cancello (in caso di reimport possibile se sono cambate le opzioni)
            strSql = "SELECT TOP 1 * FROM sprighe WHERE sprighe.codditt = " & CStrSQL(strDitta) & " AND " & _
                    "sp_idelab = " & lIdelab & " AND sp_tipdoc IN ('N', 'D') AND sp_quadro = 'BL' AND sp_tipopbl IN ('B', 'C')"

            dttSprighe = OpenRecordset(strSql)

            If dttSprighe.Rows.Count > 0 Then

                ' Same cleanup for BL rows of document type N or D whose black-list operation type
                ' is B or C.
                strSql = "DELETE FROM sprighe WHERE sprighe.codditt = " & CStrSQL(strDitta) & " AND " & _
                        "sp_idelab = " & lIdelab & " AND sp_tipdoc IN ('N', 'D') AND sp_quadro = 'BL' AND sp_tipopbl IN ('B', 'C')"

                Execute(strSql)

            End If

            dttSprighe.Clear()
            dttSprighe.Dispose()

            ' Carico le sprighe
            strSql = "SELECT sprighe.*, '' AS xx_sel, an_descr1 AS xx_descr1 FROM sprighe LEFT JOIN anagra ON sprighe.codditt = anagra.codditt" & _
                " AND sprighe.sp_conto = anagra.an_conto WHERE sprighe.codditt = " & CStrSQL(strDitta) & " AND " & _
                    "sp_idelab = " & lIdelab

            ' Apro il recordset 
            ds = OpenRecordset(strSql, , "SPRIGHE", Nothing)

            ' Se non trovo piu' alcun record torno alla maschera precedente
            If ds.Tables("SPRIGHE").Rows.Count = 0 Then Return False

            ' Runs only once SPRIGHE holds at least one row, and receives the freshly loaded
            ' DataSet.
            CreaTestate(strDitta, ds)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSql, oApp.InfoError))


        Finally
            dttSprighe.Clear()
            dttSprighe.Dispose()

        End Try

    End Function

    Public Overridable Function SelezionaDati(ByVal strDitta As String, ByVal bSelPeriodo As Boolean, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal bQuadroFA As Boolean, ByVal bQuadroSA As Boolean, _
                                   ByVal bQuadroBL As Boolean, ByVal bQuadroFE As Boolean, ByVal bQuadroFR As Boolean, ByVal bQuadroNE As Boolean, _
                                   ByVal bQuadroNR As Boolean, ByVal bQuadroDF As Boolean, ByVal bQuadroFN As Boolean, ByVal bQuadroSE As Boolean, _
                                   ByRef ds As DataSet) As Boolean

        Try

            ' Forwards to the longer overload, passing False for its extra argument and the same
            ' DataSet by reference.
            Return SelezionaDati(strDitta, bSelPeriodo, nAnno, nMese, bQuadroFA, bQuadroSA, bQuadroBL, bQuadroFE, bQuadroFR, _
                          bQuadroNE, bQuadroNR, bQuadroDF, bQuadroFN, bQuadroSE, False, ds)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try

    End Function

End Class
