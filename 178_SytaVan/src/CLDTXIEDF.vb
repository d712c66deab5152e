' Reads accounts, instalments, deferred-VAT data and withholding data into DataSets, and imports
' collections and payments from a fixed-width text file into the accounting tables. The import
' runs in a fixed order. ImportaIncassiPagamenti prepares empty PRINOT, PRIANA, PRIANA2,
' PRIANAFULL, PRIANA2FULL, RITENUT and PAGCOMP tables. ImportaIncassiPagamentiLeggiFile then adds
' one PRINOT row per file line. SalvaDatiImportati writes those rows and creates, settles or
' splits instalments in scaden, all inside one transaction. CheckDittaFile screens the file's
' company codes beforehand, AggiornaOperatDopoStampa clears the print marker afterwards, and most
' methods pass failures to GestError and rethrow them as NTSException.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.Common
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP


Public Class CLDTXIEDF
    Inherits CLD__BASE

    ''' <summary>
    '''  Carica tutti i PDC vedi funzione analoga in classe CLDTXINTC
    ''' </summary>
    ''' <param name="dsIedf"></param>
    ''' <param name="strDittaCorrente"></param>
    ''' <param name="bAllPDC"></param>
    ''' <param name="dateDataAgg"></param>
    ''' <remarks></remarks>
    Public Overridable Function LeggiContiPDC(ByRef dsIedf As DataSet, ByVal strDittaCorrente As String, ByVal bAllPDC As Boolean, ByVal dateDataAgg As Date) As Boolean

        Dim strSQL As String = ""

        Try

            ' Loads the company's anagra accounts, each with its bank's document code and report
            ' type and the ISO code of its country. The LEFT JOINs keep accounts that have no bank
            ' or no country, with those columns left null.
            strSQL = "SELECT anagra.*, tabbanc.tb_codbdoc, tabbanc.tb_tiporapdf, tabstat.tb_siglaiso " & _
            "FROM (anagra LEFT JOIN tabbanc ON (anagra.codditt = tabbanc.codditt) AND (anagra.an_codbanc = tabbanc.tb_codbanc)) " & _
            "LEFT JOIN tabstat ON anagra.an_stato = tabstat.tb_codstat " & _
            "WHERE anagra.codditt=" & CStrSQL(strDittaCorrente)

            ' When bAllPDC is False, only accounts updated on or after dateDataAgg are read. If
            ' dateDataAgg is the empty Date (CDate of midnight is the minimum Date) or the 1900
            ' sentinel, no date filter is added and all accounts are loaded, as if bAllPDC were
            ' True.
            If Not bAllPDC Then
                If Not (dateDataAgg = CDate("00:00:00") Or dateDataAgg = NTSCDate("01/01/1900")) Then
                    strSQL = strSQL + " AND an_ultagg>=" + CDataSQL(dateDataAgg)
                End If
            End If

            ' The result goes into table PDC of dsIedf. The method either returns True or throws;
            ' it never returns False.
            OpenRecordset(strSQL, DBTIPO.DBAZI, "PDC", dsIedf)

            Return True

        Catch ex As Exception

            ' A failure is not reported as False: GestError formats it and the error is rethrown
            ' as NTSException.
            Throw New NTSException(GestError(ex, Me, ""))

        End Try

    End Function

    ''' <summary>
    ''' Restituisce codice BIC/SWIFT a partire dal codice ABI
    ''' </summary>
    ''' <param name="strABI">Codice ABI</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function TrovaBicDaAbi(ByVal strABI As String) As String
        Dim dttBic As DataTable = New DataTable
        Dim strSQL As String = ""

        Try
            ' Looks up the ABI table by ABI code and returns AbiCodalf from the first row
            ' returned. An unknown code yields an empty string rather than an error.
            strSQL = "SELECT AbiCodalf FROM ABI WHERE AbiAbi = " & CStrSQL(strABI)
            dttBic = OpenRecordset(strSQL, DBTIPO.DBAZI)

            If dttBic.Rows.Count > 0 Then
                Return NTSCStr(dttBic.Rows(0).Item("AbiCodalf"))
            Else
                Return ""
            End If
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, ""))

        End Try


    End Function

    ''' <summary>
    ''' Carica gli scadenziari
    ''' </summary>
    ''' <param name="dsIedf"></param>
    ''' <param name="strDittaCorrente"></param>
    ''' <param name="bTestAutorizzato">se è impostata a false non verruanno caricate le bloccate e quelle senza fornitori valorizzati</param>
    ''' <remarks></remarks>
    Public Overridable Function LeggiScaden(ByRef dsIedf As DataSet, ByVal strDittaCorrente As String, ByVal bTestAutorizzato As Boolean, ByVal bBO As Boolean, ByVal bOR As Boolean) As Boolean
        Dim strSQL As String = ""

        Try

            ' Base query: instalments of the company, with name, IBAN, ABI and SWIFT from anagra.
            ' The payment type comes both from the subtype (xx_tippagas) and from the payment code
            ' (xx_tippaga). There are two bank joins: the instalment's own bank, and the bank on
            ' the account record under the alias tabbanc_an.
            strSQL = "SELECT scaden.*, an_swift, an_abi, an_trating, tabstpg.tb_tippaga as xx_tippagas, tabpaga.tb_tippaga as xx_tippaga, tb_desvalu, an_descr1, an_descr2, an_codvfde, tabbanc.tb_codbdoc, tabbanc.tb_tiporapdf, tabbanc_an.tb_codbdoc as tb_codbdoc_an, tabbanc_an.tb_tiporapdf as tb_tiporapdf_an, an_abi, an_iban, tb_flpagab " & _
            "FROM ((((((scaden LEFT JOIN tabstpg ON scaden.sc_codstpg = tabstpg.tb_codstpg) LEFT JOIN tabvalu ON scaden.sc_codvalu = tabvalu.tb_codvalu) LEFT JOIN anagra ON (scaden.sc_conto = anagra.an_conto) AND (scaden.codditt = anagra.codditt)) LEFT JOIN tabbanc ON (scaden.sc_codbanc = tabbanc.tb_codbanc) AND (scaden.codditt = tabbanc.codditt)) LEFT JOIN tabnaut ON scaden.sc_codnaut = tabnaut.tb_codnaut) LEFT JOIN tabpaga ON scaden.sc_codpaga = tabpaga.tb_codpaga) LEFT JOIN tabbanc as tabbanc_an ON anagra.an_codbanc = tabbanc_an.tb_codbanc AND anagra.codditt = tabbanc_an.codditt WHERE scaden.codditt=" & CStrSQL(strDittaCorrente)


            ' With bTestAutorizzato True the query keeps open, non-zero instalments. Type-2
            ' payments are kept only while not yet assigned to a distinta (year and number both
            ' 0), and every instalment of any other payment type is kept.
            If bTestAutorizzato Then
                strSQL = strSQL + " and sc_flsaldato = 'N' and sc_importoda <> 0 and " + _
                        "(((sc_tippaga = 2) and (sc_anndist = 0) and (sc_numdist = 0)) OR " + _
                        "((sc_tippaga <> 2)))"
            Else

                ' With bTestAutorizzato False, the type-2 rule depends on the account type.
                ' Accounts not of type 'S' keep only unassigned type-2 instalments. Type 'S'
                ' accounts keep only type-2 instalments already in a distinta and flagged sc_fldis
                ' 'S'. Because an_tipo comes from a LEFT JOIN, a type-2 instalment with no anagra
                ' match satisfies neither branch.
                strSQL = strSQL + " and sc_flsaldato = 'N' and sc_importoda <> 0 and " + _
                        "(((sc_tippaga = 2) and (sc_anndist = 0) and (sc_numdist = 0) and (an_tipo <> 'S')) OR " + _
                        "((sc_tippaga = 2) and (sc_fldis = 'S') and (sc_anndist <> 0) and (sc_numdist <> 0) and (an_tipo = 'S')) OR " + _
                        "((sc_tippaga <> 2)))"
            End If

            ' Table SCA is filled first. SCAEC is added only when bBO or bOR is set.
            OpenRecordset(strSQL, DBTIPO.DBAZI, "SCA", dsIedf)

            If bBO Or bOR Then
                ' Uses the same column list and joins over scadenec, so SCA and SCAEC share one
                ' layout. Here bTestAutorizzato adds only the sc_fldis = 'S' filter, with no
                ' settled, amount or payment-type conditions.
                strSQL = "SELECT scadenec.*, an_swift, an_abi, an_trating, tabstpg.tb_tippaga as xx_tippagas, tabpaga.tb_tippaga as xx_tippaga, tb_desvalu, an_descr1, an_descr2, an_codvfde, tabbanc.tb_codbdoc, tabbanc.tb_tiporapdf, tabbanc_an.tb_codbdoc as tb_codbdoc_an, tabbanc_an.tb_tiporapdf as tb_tiporapdf_an, an_abi, an_iban, tb_flpagab " & _
                "FROM ((((((scadenec LEFT JOIN tabstpg ON scadenec.sc_codstpg = tabstpg.tb_codstpg) LEFT JOIN tabvalu ON scadenec.sc_codvalu = tabvalu.tb_codvalu) LEFT JOIN anagra ON (scadenec.sc_conto = anagra.an_conto) AND (scadenec.codditt = anagra.codditt)) LEFT JOIN tabbanc ON (scadenec.sc_codbanc = tabbanc.tb_codbanc) AND (scadenec.codditt = tabbanc.codditt)) LEFT JOIN tabnaut ON scadenec.sc_codnaut = tabnaut.tb_codnaut) LEFT JOIN tabpaga ON scadenec.sc_codpaga = tabpaga.tb_codpaga) LEFT JOIN tabbanc as tabbanc_an ON anagra.an_codbanc = tabbanc_an.tb_codbanc AND anagra.codditt = tabbanc_an.codditt WHERE scadenec.codditt=" & CStrSQL(strDittaCorrente)

                If bTestAutorizzato Then
                    strSQL += " and sc_fldis = 'S'"
                End If

                ' Origin filter: with both flags set every origin is read (the empty branch). bOR
                ' alone keeps origins 'O' and 'R'; bBO alone keeps every other origin.
                If bBO And bOR Then
                ElseIf bOR Then
                    strSQL += " and (sc_origine = 'O' or sc_origine = 'R')"
                ElseIf bBO Then
                    strSQL += " and (sc_origine <> 'O' and sc_origine <> 'R')"
                End If

                ' Results go into SCAEC of the same dsIedf, next to SCA.
                OpenRecordset(strSQL, DBTIPO.DBAZI, "SCAEC", dsIedf)
            End If

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, ""))

        End Try

    End Function

    ''' <summary>
    ''' Importa gli scadenziari in base ai parametri specificati.
    ''' </summary>
    ''' <param name="dsIedf"></param>
    ''' <param name="strDittaCorrente"></param>
    ''' <remarks></remarks>
    Public Overridable Function LeggiScadenContoEffetti(ByRef dsIedf As DataSet, ByVal strDittaCorrente As String, ByVal nContoEffetti As Integer) As Boolean

        Dim strSQL As String = ""

        Try

            ' Unlike LeggiScaden, anagra is joined on sc_controp with an INNER JOIN. Only
            ' instalments whose counter-account exists in anagra are returned, and the an_ columns
            ' describe that counter-account rather than the main account.
            strSQL = "SELECT scaden.*, an_swift, an_abi, an_trating, tabstpg.tb_tippaga as xx_tippagas, tabpaga.tb_tippaga as xx_tippaga, tb_desvalu, an_descr1, an_descr2, an_codvfde, tabbanc.tb_codbdoc, tabbanc.tb_tiporapdf, tabbanc_an.tb_codbdoc as tb_codbdoc_an, tabbanc_an.tb_tiporapdf as tb_tiporapdf_an, an_abi, an_iban, tb_flpagab " & _
            "FROM ((((((scaden LEFT JOIN tabstpg ON scaden.sc_codstpg = tabstpg.tb_codstpg) LEFT JOIN tabvalu ON scaden.sc_codvalu = tabvalu.tb_codvalu) INNER JOIN anagra ON (scaden.sc_controp = anagra.an_conto) AND (scaden.codditt = anagra.codditt)) LEFT JOIN tabbanc ON (scaden.sc_codbanc = tabbanc.tb_codbanc) AND (scaden.codditt = tabbanc.codditt)) LEFT JOIN tabnaut ON scaden.sc_codnaut = tabnaut.tb_codnaut) LEFT JOIN tabpaga ON scaden.sc_codpaga = tabpaga.tb_codpaga)  LEFT JOIN tabbanc as tabbanc_an ON anagra.an_codbanc = tabbanc_an.tb_codbanc AND anagra.codditt = tabbanc_an.codditt WHERE scaden.codditt=" & CStrSQL(strDittaCorrente)

            ' Applies the same open, non-zero and type-2 conditions as LeggiScaden with
            ' bTestAutorizzato False.
            strSQL = strSQL + " and sc_flsaldato = 'N' and sc_importoda <> 0 and " + _
            "(((sc_tippaga = 2) and (sc_anndist = 0) and (sc_numdist = 0) and (an_tipo <> 'S')) OR " + _
            "((sc_tippaga = 2) and (sc_fldis = 'S') and (sc_anndist <> 0) and (sc_numdist <> 0) and (an_tipo = 'S')) OR " + _
            "((sc_tippaga <> 2)))"

            ' A non-zero nContoEffetti restricts the result to that main account. Zero instead
            ' requires a counter-account, so every matching instalment with a non-zero sc_controp
            ' is read into SCAEFF.
            If nContoEffetti <> 0 Then

                strSQL = strSQL + " AND scaden.sc_conto=" & nContoEffetti

            Else

                strSQL = strSQL + " AND scaden.sc_controp<>0"

            End If

            OpenRecordset(strSQL, DBTIPO.DBAZI, "SCAEFF", dsIedf)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, ""))

        End Try

    End Function

    ''' <summary>
    ''' Verifica se la scadenza in questione è associata ad un movimento di IVA differita
    ''' </summary>
    ''' <param name="strDitta"></param>
    ''' <param name="nCaus"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function CheckScadenInIvadiff(ByVal strDitta As String, ByVal nCaus As Integer) As Boolean

        Dim strSQL As String = ""
        Dim dtt As DataTable = New DataTable

        Try

            ' Returns True when causale nCaus exists in tabcauc with tb_tipmov 'O'. The same 'O'
            ' test marks deferred-VAT registrations in ControllaSeIvaEsigibilitàDifferita and
            ' GetDatiPerStornoIvaEsigibilitaDifferita.
            strSQL = "SELECT tb_tipmov FROM tabcauc WHERE tb_tipmov = 'O' AND tb_codcauc = " & nCaus
            dtt = OpenRecordset(strSQL)

            If dtt.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        Finally
            ' The Finally empties the table after the row count has been read, so the Boolean
            ' result is already decided by then.
            dtt.Clear()
        End Try

    End Function

    ''' <summary>
    ''' Builds the empty working tables that the file import and the save depend on. It must run
    ''' before ImportaIncassiPagamentiLeggiFile, which adds rows to PRINOT, and before
    ''' SalvaDatiImportati, which reads PRINOT, PRIANAFULL, PRIANA2FULL and PAGCOMP.
    ''' </summary>
    Public Overridable Function ImportaIncassiPagamenti(ByVal strDittaCorrente As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try

            'prima nota
            strSQL = "SELECT TOP 1 PRINOT.*, ' ' as xx_conto, 'N' as xx_creascadenza, ' ' as xx_flci, 'N' as xx_accperi, ' ' as xx_flagritenuta, ' ' as xx_ivadifferita, ' ' as xx_flagnotula, ' ' as xx_line, " & _
            "' ' as xx_errore, 0 as xx_codcacad, 0 as xx_codcacaa,  'N' as xx_spezzascad" & _
            " FROM PRINOT"
            ' TOP 1 followed by Rows.Clear gives PRINOT the real prinot columns plus the extra xx_
            ' work columns, with no data. xx_line later holds the raw file line, and a non-blank
            ' xx_errore makes SalvaDatiImportati skip the row.
            OpenRecordset(strSQL, DBTIPO.DBAZI, "PRINOT", ds)
            ds.Tables("PRINOT").Rows.Clear()

            'la variabile xx_flagnota indica se l'incasso/pagamento sia collegato ad una nota credito

            'coolgestione
            strSQL = "SELECT TOP 1 priana.*, anagca.ac_descr1 as xx_conto, tb_descena as xx_codcena, tb_descfam as xx_codcfam, " & _
            " co_descr1 as xx_commeca, anagracontrop.an_descr1 as xx_controp, " & _
            " tsk_descr as xx_taskid, " & _
            " 0.0 as xx_pmqtares, 0.0 as xx_pmqtarim, 0.0 as xx_pmvalres, 0.0 as xx_pmvalrim, " & _
            "  0.0 as xx_pmqtadisda, 0.0 as xx_pmvaldisda, '' as xx_gestcost, '' as xx_prevgrup " & _
            " FROM ((((((priana INNER JOIN anagca ON priana.codditt = anagca.codditt AND priana.pa_conto = anagca.ac_conto) " & _
            " INNER JOIN prinot ON priana.codditt = prinot.codditt AND priana.pa_datreg = prinot.pn_datreg AND priana.pa_numreg = prinot.pn_numreg AND priana.pa_riga = prinot.pn_riga) " & _
            " LEFT JOIN tabcena ON priana.codditt = tabcena.codditt AND priana.pa_codcena = tabcena.tb_codcena) " & _
            " LEFT JOIN tabcfam ON priana.codditt = tabcfam.codditt AND priana.pa_codcfam = tabcfam.tb_codcfam) " & _
            " LEFT JOIN commess ON priana.codditt = commess.codditt AND priana.pa_commeca = commess.co_comme) " & _
            " LEFT JOIN anagra as anagracontrop ON priana.codditt = anagracontrop.codditt AND priana.pa_controp = anagracontrop.an_conto) " & _
            " LEFT JOIN tasks ON priana.codditt = tasks.codditt AND priana.pa_commeca = tasks.tsk_commeca and priana.pa_pmtaskid = tasks.tsk_taskid " & _
            " WHERE priana.codditt = " & CStrSQL(strDittaCorrente) & _
            " ORDER BY pa_riga, pa_progr "

            ' PRIANA is prepared the same way. It carries description columns for the analytic
            ' account, centre, family, job, counter-account and task, plus zeroed quantity and
            ' value fields.
            OpenRecordset(strSQL, DBTIPO.DBAZI, "PRIANA", ds)
            ds.Tables("PRIANA").Rows.Clear()

            'inserito qua in modo tale che anche se le coolgestione vengono importati in un altro modo hanno almeno i default descritti qua sotto
            SetTableDefaultValueFromDB("PRIANA", ds)

            ' PRIANAFULL is an empty copy of the PRIANA layout, defaults included. AggPriana later
            ' selects its rows by registration date, number and line and inserts them into priana,
            ' so whatever fills it must use the pa_ column names.
            Dim dttPrianaFULL As DataTable = ds.Tables("PRIANA").Clone()
            dttPrianaFULL.TableName = "PRIANAFULL"
            ds.Tables.Add(dttPrianaFULL)

            'duplice contabile
            strSQL = strSelectPriana2 & " INNER JOIN prinot ON priana2.codditt = prinot.codditt AND priana2.pa2_datreg = prinot.pn_datreg AND priana2.pa2_numreg = prinot.pn_numreg AND priana2.pa2_riga = prinot.pn_riga " & _
            " WHERE 1=0 AND priana2.codditt = " & CStrSQL(strDittaCorrente) & _
            " ORDER BY pa2_riga, pa2_progr "

            ' WHERE 1=0 gives PRIANA2 the column layout with no rows.
            OpenRecordset(strSQL, DBTIPO.DBAZI, "PRIANA2", ds)
            ds.Tables("PRIANA2").Rows.Clear()

            'inserito qua in modo tale che anche se le coolgestione vengono importati in un altro modo hanno almeno i default descritti qua sotto
            SetTableDefaultValueFromDB("PRIANA2", ds)
            ' These explicit defaults are set after SetTableDefaultValueFromDB, so they replace
            ' anything it assigned to these columns. New PRIANA2 rows start with zero quantities
            ' and values, xx_gestcost '1' and xx_prevgrup 'N'. Each named column must already
            ' exist in the layout, because Columns(name) returns Nothing for a missing column and
            ' the assignment then throws.
            ds.Tables("PRIANA2").Columns("xx_pmqtares").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xx_pmqtarim").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xx_pmvalres").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xx_pmvalrim").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xx_pmqtadisda").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xx_pmvaldisda").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xx_pmtemprim").DefaultValue = 0
            ds.Tables("PRIANA2").Columns("xx_gestcost").DefaultValue = "1"
            ds.Tables("PRIANA2").Columns("xx_prevgrup").DefaultValue = "N"

            ' The description columns are added only when the select did not already supply them,
            ' so PRIANA2 always ends up with all five.
            If Not ds.Tables("PRIANA2").Columns().Contains("xx_codcena") Then ds.Tables("PRIANA2").Columns.Add("xx_codcena", GetType(String))
            If Not ds.Tables("PRIANA2").Columns().Contains("xx_codcfam") Then ds.Tables("PRIANA2").Columns.Add("xx_codcfam", GetType(String))
            If Not ds.Tables("PRIANA2").Columns().Contains("xx_coddivi") Then ds.Tables("PRIANA2").Columns.Add("xx_coddivi", GetType(String))
            If Not ds.Tables("PRIANA2").Columns().Contains("xx_codstab") Then ds.Tables("PRIANA2").Columns.Add("xx_codstab", GetType(String))
            If Not ds.Tables("PRIANA2").Columns().Contains("xx_codvalu") Then ds.Tables("PRIANA2").Columns.Add("xx_codvalu", GetType(String))

            ' PRIANA2FULL is cloned after the extra columns and defaults are in place, so it
            ' inherits them. AggPriana2 inserts its rows into priana2.
            Dim dttPriana2FULL As DataTable = ds.Tables("PRIANA2").Clone()
            dttPriana2FULL.TableName = "PRIANA2FULL"
            ds.Tables.Add(dttPriana2FULL)

            'ritenute
            If Not Apri_Carica_Ritenute(ds, strDittaCorrente) Then Return False

            ' AcceptChanges marks every table as unchanged, so only rows added afterwards appear
            ' as new.
            ds.AcceptChanges()

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        End Try

    End Function

    Public Overridable Function ImportaIncassiPagamentiLeggiFile(ByVal strDittaCorrente As String, ByVal strFileName As String, ByRef ds As DataSet, ByVal bStampa As Boolean) As Boolean

        Dim dtCurrentCausale As Date
        Dim dtCreaINCDIFF As Date
        Dim strLine As String = "" 'valori a posizione fissa
        Dim nCurrentNumreg As Integer
        Dim nPn_progr As Integer
        Dim nPn_riga As Integer
        Dim sr As StreamReader = Nothing

        ' Captured once, so every row read from one file gets the same pn_ultagg.
        dtCreaINCDIFF = Now()

        nPn_riga = 0
        nCurrentNumreg = 0
        nPn_progr = 0

        Try

            ' The starting values (progressive 0 and the 1900 date) differ from those of an
            ' ordinary first line, so that line opens a new registration.
            dtCurrentCausale = NTSCDate("01/01/1900")

            sr = New StreamReader(strFileName)
            strLine = sr.ReadLine()

            While Not strLine Is Nothing

                ' Rows.Add() with no arguments appends a row filled with column defaults. The last
                ' row of PRINOT is then the one being populated.
                ds.Tables("PRINOT").Rows.Add()
                Dim rowsPrinot As DataRow
                rowsPrinot = ds.Tables("PRINOT").Rows(ds.Tables("PRINOT").Rows.Count - 1)

                rowsPrinot("xx_line") = strLine

                ' codditt comes from the current company, not from the file; the file's own
                ' company code is compared in CheckDittaFile.
                rowsPrinot("codditt") = strDittaCorrente

                ' Characters 34-41 are read as day, month and year (two, two and four digits) and
                ' joined with slashes for NTSCDate. pn_dtcomplaf copies the resulting date.
                rowsPrinot("pn_datreg") = NTSCDate(strLine.Substring(34, 2) & "/" & strLine.Substring(36, 2) & "/" & strLine.Substring(38, 4))
                rowsPrinot("pn_dtcomplaf") = rowsPrinot("pn_datreg")

                rowsPrinot("pn_tipacq") = " "

                If nPn_progr <> NTSCLng(Trim(strLine.Substring(18, 10))) Or Not dtCurrentCausale = NTSCDate(rowsPrinot("pn_datreg")) Then
                    nPn_progr = NTSCInt(Trim(strLine.Substring(18, 10)))
                    dtCurrentCausale = NTSCDate(rowsPrinot("pn_datreg"))

                    nPn_riga = 0

                    ' A registration number is requested from LegAggRegcDitt for the company and
                    ' date only when a new group starts, so all lines of a group share pn_numreg.
                    ' pn_riga restarts at 0 and is incremented to 1 on the next statement.
                    nCurrentNumreg = LegAggRegcDitt(NTSCStr(rowsPrinot("codditt")), NTSCStr(rowsPrinot("pn_datreg")))

                End If

                nPn_riga = nPn_riga + 1

                rowsPrinot("pn_numreg") = nCurrentNumreg

                rowsPrinot("pn_riga") = nPn_riga

                ' Characters 180-195 hold the account. They are trimmed and converted to a number,
                ' and the same number drives the anagra lookup below.
                rowsPrinot("pn_conto") = NTSCLng(Trim(strLine.Substring(180, 16)))

                Dim dttTmp As DataTable

                dttTmp = New DataTable

                Dim strAccperi As String = "N"
                ' ValCodiceDb fills dttTmp with the account's anagra row. From it the row takes
                ' the partite and scadenze flags, the description (xx_conto), the accrual flag,
                ' and the analytic flag xx_flci, which SalvaDatiImportati tests to decide whether
                ' analytic rows are written.
                ValCodiceDb(NTSCStr(NTSCLng(Trim(strLine.Substring(180, 16)))), NTSCStr(rowsPrinot("codditt")), "ANAGRA", "N", "", dttTmp)

                If dttTmp.Rows.Count > 0 Then

                    rowsPrinot("pn_partite") = dttTmp.Rows(0).Item("an_partite")
                    rowsPrinot("pn_scadenz") = dttTmp.Rows(0).Item("an_scaden")
                    'copiare la descrizione del conto su priana.xx_conto che poi verrà copiata sulla descr. del movimento di coge...

                    rowsPrinot("xx_conto") = dttTmp.Rows(0).Item("an_descr1")

                    strAccperi = NTSCStr(dttTmp.Rows(0).Item("an_accperi"))
                    rowsPrinot("xx_accperi") = dttTmp.Rows(0).Item("an_accperi")
                    rowsPrinot("xx_flci") = dttTmp.Rows(0).Item("an_flci")

                Else
                    ' Unknown account: no partite or scadenze, a blank analytic flag and accrual
                    ' 'N'. SalvaDatiImportati then neither touches scaden nor writes analytic rows
                    ' for this line, and the VAT dates below fall back to the registration date.
                    rowsPrinot("pn_partite") = "N"
                    rowsPrinot("pn_scadenz") = "N"
                    rowsPrinot("xx_conto") = " "
                    rowsPrinot("xx_flci") = " "
                    rowsPrinot("xx_accperi") = "N"

                End If

                ' Characters 62-65 are the causale, stored as text. Its description is fetched
                ' from TABCAUC through ValCodiceDb, using the numeric form of the code.
                rowsPrinot("pn_causale") = strLine.Substring(62, 4)

                Dim strDescauc As String = ""
                ValCodiceDb(NTSCStr(NTSCLng(Trim(strLine.Substring(62, 4)))), NTSCStr(rowsPrinot("codditt")), "TABCAUC", "N", strDescauc, Nothing)
                rowsPrinot("pn_descauc") = strDescauc

                ' Characters 128-167 are the 40-character movement description, copied without
                ' trimming.
                rowsPrinot("pn_descr") = strLine.Substring(128, 40)

                ' Character 98 is the sign and characters 99-119 are the digits. '+' gives dare
                ' and any other character gives avere. pn_importo is parsed from all 22
                ' characters, sign included. Example: '+' followed by the digits of 100 sets
                ' pn_darave 'D', pn_dare 100 and pn_avere 0. A sign that is neither '+' nor '-'
                ' gives 'A' with both dare and avere 0.
                rowsPrinot("pn_darave") = IIf(strLine.Substring(98, 1) = "+", "D", "A")

                rowsPrinot("pn_importo") = NTSCDec(strLine.Substring(98, 22))
                rowsPrinot("pn_dare") = NTSCDec(IIf(strLine.Substring(98, 1) = "+", strLine.Substring(99, 21), 0))
                rowsPrinot("pn_avere") = NTSCDec(IIf(strLine.Substring(98, 1) = "-", strLine.Substring(99, 21), 0))

                '********anno esercizio********
                rowsPrinot("pn_annpar") = Year(NTSCDate(rowsPrinot("pn_datreg")))

                '10/01/07 se per caso viene indicato l'anno esercizio su cui mettere l'effetto lo imposto
                If IsNumeric(strLine.Substring(217, 4)) Then
                    'mi arriva uno '0000' in casi normali, comunque forzo a che sia un anno ragionevole
                    If NTSCInt(strLine.Substring(217, 4)) >= 1900 And NTSCInt(strLine.Substring(217, 4)) <= 2099 Then
                        ' Characters 217-220 override the partita year only when they are numeric
                        ' and between 1900 and 2099. '0000' or text keeps the year of the
                        ' registration date.
                        rowsPrinot("pn_annpar") = strLine.Substring(217, 4)
                    End If
                End If

                ' Character 221 is the partita letter and characters 222-230 the partita number. A
                ' non-numeric number leaves the fallback 9999.
                rowsPrinot("pn_alfpar") = strLine.Substring(221, 1)

                '******numero partita*******
                rowsPrinot("pn_numpar") = 9999
                If IsNumeric(strLine.Substring(222, 9)) Then

                    rowsPrinot("pn_numpar") = strLine.Substring(222, 9)

                End If

                '******valuta di origine corrente*********
                Dim numannoesc As Integer
                ' pn_escomp starts as the calendar year of the registration date. It is passed
                ' ByRef to EscompFromDate, and whatever value it holds afterwards is stored.
                numannoesc = Year(NTSCDate(rowsPrinot("pn_datreg")))
                EscompFromDate(NTSCStr(rowsPrinot("codditt")), NTSCDate(rowsPrinot("pn_datreg")), numannoesc, Nothing)
                rowsPrinot("pn_escomp") = numannoesc

                Dim strSiglaCee As String = ""

                ' Characters 66-70 hold the currency description. RitornaSiglaCEE maps 'EUR' to
                ' code 0 and looks other descriptions up in tabvalu. When no code is found, the
                ' row gets code 0 and an xx_errore message, which makes SalvaDatiImportati skip
                ' it.
                If RitornaSiglaCEE(strLine.Substring(66, 5), strSiglaCee) Then

                    rowsPrinot("pn_codvalu") = strSiglaCee

                Else

                    '26/08/2013 inserito flag errore in modo tale che nell'elenco dei dati letti, venga specificata la non importazione
                    rowsPrinot("pn_codvalu") = 0
                    rowsPrinot("xx_errore") = "errore - descr. '" & strLine.Substring(66, 5).Trim() & "' non trovata in tabella valute impossibile attribuire un codice valuta"

                End If

                ' Currency fields are filled only for a non-zero currency code. Characters 71-92
                ' hold the signed currency amount: character 71 is the sign and 72-92 the digits,
                ' with the same sign rule as the main amount.
                If NTSCDec(strSiglaCee) <> 0 Then
                    rowsPrinot("pn_impval") = NTSCDec(strLine.Substring(71, 22))
                    rowsPrinot("pn_dareval") = NTSCDec(IIf(strLine.Substring(71, 1) = "+", strLine.Substring(72, 21), 0))
                    rowsPrinot("pn_avereval") = NTSCDec(IIf(strLine.Substring(71, 1) = "-", strLine.Substring(72, 21), 0))

                    Try
                        ' The exchange rate is |currency amount| divided by |amount|, rounded to
                        ' nine decimals; e.g. 110 over 100 gives 1.1. A zero amount makes the
                        ' Decimal division throw, and the rate falls back to 0 instead of aborting
                        ' the read.
                        rowsPrinot("pn_cambio") = Math.Round(Math.Abs(NTSCDec(rowsPrinot("pn_impval"))) / Math.Abs(NTSCDec(rowsPrinot("pn_importo"))), 9)
                    Catch ex As Exception
                        rowsPrinot("pn_cambio") = 0
                    End Try

                End If

                rowsPrinot("pn_integr") = "N"
                ' Character 233 is the integr flag. The character is copied only when it is 's' or
                ' 'S'; anything else leaves 'N'.
                If UCase(strLine.Substring(233, 1)) = "S" Then
                    rowsPrinot("pn_integr") = strLine.Substring(233, 1)
                End If


                'DATE COMPETENZA IVA
                If Not strAccperi = "N" Then
                    ' Accounts whose an_accperi is not 'N' take the VAT competence, value, start
                    ' and end dates from characters 120-127 (day, month, year). Other accounts use
                    ' the registration date for all four.
                    rowsPrinot("pn_dtcomiva") = NTSCDate(strLine.Substring(120, 2) & "/" & strLine.Substring(122, 2) & "/" & strLine.Substring(124, 4))
                    rowsPrinot("pn_dtvaluta") = NTSCDate(strLine.Substring(120, 2) & "/" & strLine.Substring(122, 2) & "/" & strLine.Substring(124, 4))
                    rowsPrinot("pn_datini") = NTSCDate(strLine.Substring(120, 2) & "/" & strLine.Substring(122, 2) & "/" & strLine.Substring(124, 4))
                    rowsPrinot("pn_datfin") = NTSCDate(strLine.Substring(120, 2) & "/" & strLine.Substring(122, 2) & "/" & strLine.Substring(124, 4))
                Else
                    rowsPrinot("pn_dtcomiva") = rowsPrinot("pn_datreg")
                    rowsPrinot("pn_dtvaluta") = rowsPrinot("pn_datreg")
                    rowsPrinot("pn_datini") = rowsPrinot("pn_datreg")
                    rowsPrinot("pn_datfin") = rowsPrinot("pn_datreg")
                End If

                ' Only the date part of the start time is stored.
                rowsPrinot("pn_ultagg") = NTSCDate(dtCreaINCDIFF).Date

                'obbligo utilizzo stampante nel caso di ritenute
                If bStampa Then

                    ' With bStampa, the row is marked with the print-pending operator name.
                    ' AggiornaOperatDopoStampa later rewrites every row carrying that name to the
                    ' plain one.
                    rowsPrinot("pn_opnome") = "STDOCFIN"
                Else
                    rowsPrinot("pn_opnome") = "DOCFIN"
                End If

                rowsPrinot = Nothing

                strLine = sr.ReadLine()

            End While

            sr.Close()

            ' AcceptChanges makes the new rows Unchanged. SalvaDatiImportati still processes them,
            ' because it loops over PRINOT by index.
            ds.AcceptChanges()

            Return True

        Catch ex As Exception

            ' The reader is closed before rethrowing. A failure while closing is ignored, so the
            ' original error is the one reported.
            Try

                If Not sr Is Nothing Then
                    sr.Close()
                End If

            Catch ex1 As Exception

            End Try

            Throw New NTSException(GestError(ex, Me, ""))

        End Try

    End Function


    ''' <summary>
    ''' Writes the imported PRINOT rows and their side effects on one connection inside a single
    ''' transaction. Each error-free row is inserted into prinot; then its instalment is created,
    ''' settled or split; then its analytic rows are inserted. Finally all PAGCOMP rows are written.
    ''' Any failure rolls back the whole import, including rows already written.
    ''' </summary>
    Public Overridable Function SalvaDatiImportati(ByVal strDittaCorrente As String, ByRef ds As DataSet, ByVal bCa2 As Boolean, ByVal bRitenuteIntegrate As Boolean) As Boolean

        Dim cn As DbConnection
        Dim strQI As String = "", strWrk As String = "", strSQL As String = ""
        Dim nCodStpg As Integer
        ' Instalments created here get payment type 5 and the lowest subtype code defined for that
        ' type (0 if none exists).
        Dim nCodTipoPagamento As Integer = 5

        Try

            'serve per trovare il codice sottotipo pagamento più basso
            nCodStpg = TrovaSottotipoPagamento(nCodTipoPagamento)

            'inizia la prima nota
            cn = ApriDB(DBTIPO.DBAZI)

            ' The transaction must be open before any Execute on cn. The same cn is passed to
            ' every helper below, so all of them take part in it.
            ApriTrans(cn)

            ' The prinot column list is built once from the pn_ columns of PRINOT and combined
            ' with each row's values.
            strQI = "INSERT INTO prinot " & GetQueryInsertField(ds.Tables("PRINOT"), "pn_", "")

            'INIZIO CREAZIONE MOVIMENTO
            For j As Integer = 0 To ds.Tables("PRINOT").Rows.Count - 1

                ' Rows with a non-blank xx_errore, such as an unknown currency, are skipped
                ' entirely: no prinot row, no instalment and no analytic rows.
                If Trim(NTSCStr(ds.Tables("PRINOT").Rows(j).Item("xx_errore"))) = "" Then

                    strWrk = GetQueryInsertValue(ds.Tables("PRINOT"), ds.Tables("PRINOT").Rows(j), "pn_", "")
                    strSQL = strQI & " VALUES " & strWrk

                    Execute(strSQL, , cn)

                    With ds.Tables("PRINOT").Rows(j)

                        ' Instalment handling applies only to accounts with scadenze 'S'. First
                        ' the key (account, year, letter, number, integr) and the instalment
                        ' number nNumrataNew are chosen; then one of three actions runs: create,
                        ' settle or split.
                        If NTSCStr(.Item("pn_scadenz")) = "S" Then

                            Dim nNumrataNew As Integer = 0

                            Dim strAnnparSCAD As String
                            Dim strAlfparSCAD As String
                            Dim strNumparSCAD As String
                            Dim strContocgSCAD As String
                            Dim strIntegr As String

                            ' xx_creascadenza 'S' means a new instalment, numbered one past the
                            ' highest existing number for the same key; e.g. existing instalments
                            ' 1 to 3 give 4.
                            If NTSCStr(.Item("xx_creascadenza")) = "S" Then

                                strContocgSCAD = NTSCStr(.Item("pn_conto"))
                                strAnnparSCAD = NTSCStr(.Item("pn_annpar"))
                                strAlfparSCAD = NTSCStr(.Item("pn_alfpar"))
                                strNumparSCAD = NTSCStr(.Item("pn_numpar"))
                                strIntegr = NTSCStr(.Item("pn_integr"))

                                Dim dttScadenzaNumrata As DataTable = New DataTable

                                strSQL = "SELECT max(sc_numrata) as xx_maxnumrata FROM scaden " & _
                                " WHERE codditt = " & CStrSQL(.Item("codditt")) & _
                                " AND sc_conto = " & NTSCInt(strContocgSCAD) & _
                                " AND sc_annpar = " & NTSCInt(strAnnparSCAD) & _
                                " AND sc_alfpar = " & CStrSQL(strAlfparSCAD) & _
                                " AND sc_numpar = " & NTSCInt(strNumparSCAD) & _
                                " AND sc_integr = " & CStrSQL(strIntegr)

                                ' The query runs on cn, so instalments created earlier in this
                                ' same transaction count toward the maximum.
                                dttScadenzaNumrata = OpenRecordset(strSQL, , cn)

                                If dttScadenzaNumrata.Rows.Count > 0 Then
                                    nNumrataNew = NTSCInt(dttScadenzaNumrata.Rows(0).Item("xx_maxnumrata"))
                                End If

                                nNumrataNew = nNumrataNew + 1

                            Else

                                ' Rows without a file line take the key from their own fields and
                                ' search for a matching open instalment.
                                If NTSCStr(.Item("xx_line")) = "" Then

                                    strContocgSCAD = NTSCStr(.Item("pn_conto"))
                                    strAnnparSCAD = NTSCStr(.Item("pn_annpar"))
                                    strAlfparSCAD = NTSCStr(.Item("pn_alfpar"))
                                    strNumparSCAD = NTSCStr(.Item("pn_numpar"))

                                    nNumrataNew = 0
                                    strIntegr = NTSCStr(.Item("pn_integr"))

                                    .Item("xx_spezzascad") = "N"

                                    'NB se è una ritenuta sarebbe meglio che questa non sia soggetta a spezzatura, mentre se è un incasso/pagamento normale
                                    Dim dttScadenzaNumrataP As New DataTable
                                    ' Numrata '0' reads every instalment of the partita on cn.
                                    ' Open ones are scanned from the highest number down, and the
                                    ' first whose negated sc_importo covers pn_importo is chosen.
                                    ' Example: instalments 3 (-150) and 2 (-80) with a payment of
                                    ' 100: instalment 3 qualifies because 150 ≥ 100, and since 150
                                    ' > 100, xx_spezzascad becomes 'S'. If none qualifies,
                                    ' nNumrataNew stays 0.
                                    If LeggiScadenPerTestDati(NTSCStr(.Item("codditt")), NTSCStr(.Item("pn_conto")), NTSCStr(.Item("pn_annpar")), NTSCStr(.Item("pn_alfpar")), NTSCStr(.Item("pn_numpar")), "0", NTSCStr(.Item("pn_integr")), dttScadenzaNumrataP, cn) Then

                                        Dim rowsscadP() As DataRow

                                        ' Select with a sort expression returns the open
                                        ' instalments ordered from the highest number to the
                                        ' lowest.
                                        rowsscadP = dttScadenzaNumrataP.Select("sc_flsaldato='N'", "sc_numrata desc")

                                        For i1 As Integer = 0 To rowsscadP.Length - 1

                                            Dim rowsIteration As DataRow
                                            rowsIteration = rowsscadP(i1)

                                            If NTSCStr(rowsIteration.Item("sc_flsaldato")) = "S" Then
                                                'scadenza già saldata, salta non considerare
                                                Exit For
                                            ElseIf -1 * NTSCDec(rowsIteration.Item("sc_importo")) >= NTSCDec(.Item("pn_importo")) Then

                                                ' The first qualifying instalment is used, and
                                                ' lower-numbered instalments are not examined. An
                                                ' exact match settles the instalment without
                                                ' splitting it.
                                                nNumrataNew = NTSCInt(rowsIteration.Item("sc_numrata"))

                                                If -1 * NTSCDec(rowsIteration.Item("sc_importo")) > NTSCDec(.Item("pn_importo")) Then
                                                    .Item("xx_spezzascad") = "S"
                                                End If

                                                Exit For

                                            Else
                                                'altrimenti si va alla scadenza non saldata precedente con importo minore o uguale a xx_totdoc
                                            End If

                                        Next

                                    End If

                                Else

                                    ' Rows from the file take the key from fixed positions of the
                                    ' stored line: account 208-216, year 217-220, letter 221,
                                    ' number 222-230, instalment 231-232 and integr 233.
                                    ' xx_spezzascad is not set on this path.
                                    strContocgSCAD = .Item("xx_line").ToString.Substring(208, 9)
                                    strAnnparSCAD = .Item("xx_line").ToString.Substring(217, 4)
                                    strAlfparSCAD = .Item("xx_line").ToString.Substring(221, 1)
                                    strNumparSCAD = .Item("xx_line").ToString.Substring(222, 9)
                                    nNumrataNew = NTSCInt(.Item("xx_line").ToString.Substring(231, 2))
                                    strIntegr = .Item("xx_line").ToString.Substring(233, 1)

                                End If

                            End If

                            ' Not split: the row either creates the new instalment or marks the
                            ' chosen one as settled, using this registration's date and number.
                            If NTSCStr(.Item("xx_spezzascad")) <> "S" Then

                                If NTSCStr(.Item("xx_creascadenza")) = "S" Then

                                    ' TOP 0 gives an empty SCADEN table with scaden's columns. The
                                    ' database defaults then fill every column not set below.
                                    strSQL = "SELECT TOP 0 * FROM scaden"

                                    Dim ds_scaden As New DataSet
                                    OpenRecordset(strSQL, , "SCADEN", ds_scaden, cn)
                                    SetTableDefaultValueFromDB("SCADEN", ds_scaden)
                                    'setto campi non gestiti
                                    ds_scaden.Tables("SCADEN").Rows.Add()
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("codditt") = .Item("codditt")
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_conto") = strContocgSCAD
                                    ' Fixed description text identifies instalments created by
                                    ' this import.
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_descr") = "creata da docfinance"
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_annpar") = strAnnparSCAD
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_alfpar") = strAlfparSCAD
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_numpar") = strNumparSCAD
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_numrata") = nNumrataNew
                                    ' Due date, registration date, expected date and original due
                                    ' date all take the registration date. Amounts keep
                                    ' pn_importo's sign, while the _da columns and sc_impfat hold
                                    ' absolute values.
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_datsca") = .Item("pn_datreg")
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_causale") = .Item("pn_causale")
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_darave") = .Item("pn_darave")
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_importo") = .Item("pn_importo")
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_importoda") = Math.Abs(NTSCDec(.Item("pn_importo")))
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_codvalu") = .Item("pn_codvalu")
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_cambio") = .Item("pn_cambio")
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_impval") = .Item("pn_impval")
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_impvalda") = Math.Abs(NTSCDec(.Item("pn_impval")))
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_impfat") = Math.Abs(NTSCDec(.Item("pn_importo")))
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_datreg") = .Item("pn_datreg")
                                    ' The document date falls back to the registration date when
                                    ' pn_datdoc is blank.
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_datdoc") = IIf(NTSCStr(.Item("pn_datdoc")).Trim = "", .Item("pn_datreg"), .Item("pn_datdoc"))
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_numreg") = .Item("pn_numreg")
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_integr") = strIntegr
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_dtprevip") = .Item("pn_datreg")
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_datscadorig") = .Item("pn_datreg")
                                    ' New instalments get payment type 5 and the subtype found at
                                    ' the start. They start unsettled: no settlement date, and
                                    ' settlement registration 0.
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_tippaga") = nCodTipoPagamento
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_codstpg") = nCodStpg
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_salcon") = " "
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_dtsaldato") = DBNull.Value
                                    ds_scaden.Tables("SCADEN").Rows(ds_scaden.Tables("SCADEN").Rows.Count - 1).Item("sc_rgsaldato") = 0

                                    ' On a write failure the DataSet changes are rejected, the
                                    ' transaction is rolled back and an exception is thrown, which
                                    ' the outer Catch wraps again.
                                    If Not ScriviTabellaSemplice(.Item("codditt").ToString, "SCADEN", ds_scaden.Tables("SCADEN"), , , , cn) Then

                                        ds.RejectChanges()

                                        AnnullaTrans()

                                        Throw New NTSException(GestError(New System.SystemException, Me, "Errore in fase di creazione scadenze da docfinance"))

                                    End If

                                Else

                                    ' Settles one instalment by its full key and records the date
                                    ' and number of the settling registration.
                                    strSQL = "UPDATE scaden SET sc_flsaldato = 'S', sc_dtsaldato = " & CDataSQL(NTSCDate(.Item("pn_datreg"))) & ", sc_rgsaldato = " & NTSCInt(.Item("pn_numreg")) & _
                                   " WHERE codditt = " & CStrSQL(.Item("codditt")) & _
                                   " AND sc_conto = " & NTSCInt(strContocgSCAD) & _
                                   " AND sc_annpar = " & NTSCInt(strAnnparSCAD) & _
                                   " AND sc_alfpar = " & CStrSQL(strAlfparSCAD) & _
                                   " AND sc_numpar = " & NTSCInt(strNumparSCAD) & _
                                   " AND sc_numrata = " & nNumrataNew & _
                                   " AND sc_integr = " & CStrSQL(strIntegr)

                                    Execute(strSQL, , cn)

                                End If

                            Else

                                ' Split path: reads the chosen instalment on cn, so that its open
                                ' amount can be divided between a remaining part and a settled
                                ' part.
                                strSQL = "SELECT * FROM scaden " & _
                                    " WHERE codditt = " & CStrSQL(.Item("codditt")) & _
                                    " AND sc_conto = " & NTSCInt(strContocgSCAD) & _
                                    " AND sc_annpar = " & NTSCInt(strAnnparSCAD) & _
                                    " AND sc_alfpar = " & CStrSQL(strAlfparSCAD) & _
                                    " AND sc_numpar = " & NTSCInt(strNumparSCAD) & _
                                    " AND sc_numrata = " & nNumrataNew & _
                                    " AND sc_integr = " & CStrSQL(strIntegr)

                                Dim dttScad As New DataTable
                                dttScad = OpenRecordset(strSQL, , cn)

                                If dttScad.Rows.Count > 0 Then

                                    Dim dResiduoImp As Decimal = 0
                                    Dim dResiduoIva As Decimal = 0
                                    Dim dImporto As Decimal = 0
                                    Dim dIva As Decimal = 0

                                    ' Currency amounts are divided only when the instalment has a
                                    ' non-zero currency open amount. The paid part is |pn_impval|,
                                    ' and the rest of sc_impvalda stays open.
                                    If Not NTSCDec(dttScad.Rows(0).Item("sc_impvalda")) = 0 Then
                                        dResiduoImp = Math.Abs(NTSCDec(.Item("pn_impval")))
                                        dResiduoIva = NTSCDec(dttScad.Rows(0).Item("sc_impvalda")) - dResiduoImp
                                    End If
                                    ' dIva is the paid amount and dImporto what remains open.
                                    ' Example: sc_importoda 500 and pn_importo 200 give 200 paid
                                    ' and 300 open. A zero remainder simply settles the
                                    ' instalment.
                                    dIva = Math.Abs(NTSCDec(.Item("pn_importo")))
                                    dImporto = NTSCDec(dttScad.Rows(0).Item("sc_importoda")) - dIva

                                    If dImporto = 0 Then

                                        strSQL = "UPDATE scaden SET sc_flsaldato = 'S', sc_dtsaldato = " & CDataSQL(NTSCDate(.Item("pn_datreg"))) & ", sc_rgsaldato = " & NTSCInt(.Item("pn_numreg")) & _
                                        " WHERE codditt = " & CStrSQL(.Item("codditt")) & _
                                        " AND sc_conto = " & NTSCInt(strContocgSCAD) & _
                                        " AND sc_annpar = " & NTSCInt(strAnnparSCAD) & _
                                        " AND sc_alfpar = " & CStrSQL(strAlfparSCAD) & _
                                        " AND sc_numpar = " & NTSCInt(strNumparSCAD) & _
                                        " AND sc_numrata = " & nNumrataNew & _
                                        " AND sc_integr = " & CStrSQL(strIntegr)

                                        Execute(strSQL, , cn)

                                    Else

                                        ' For an avere instalment, all four parts are negated to
                                        ' match the sign convention of sc_importo and sc_impval.
                                        If NTSCStr(dttScad.Rows(0).Item("sc_darave")) = "A" Then
                                            dImporto = dImporto * -1
                                            dResiduoIva = dResiduoIva * -1
                                            dIva = dIva * -1
                                            dResiduoImp = dResiduoImp * -1
                                        End If

                                        Dim dttScadenzaNumrata As DataTable = New DataTable

                                        Dim nNumrataSpezza As Integer = 0

                                        strSQL = "SELECT max(sc_numrata) as xx_maxnumrata FROM scaden " & _
                                        " WHERE codditt = " & CStrSQL(.Item("codditt")) & _
                                        " AND sc_conto = " & NTSCInt(strContocgSCAD) & _
                                        " AND sc_annpar = " & NTSCInt(strAnnparSCAD) & _
                                        " AND sc_alfpar = " & CStrSQL(strAlfparSCAD) & _
                                        " AND sc_numpar = " & NTSCInt(strNumparSCAD) & _
                                        " AND sc_integr = " & CStrSQL(strIntegr)

                                        ' The split-off part takes the next free instalment number
                                        ' for the key, counted on cn so that rows added earlier in
                                        ' this import are included.
                                        dttScadenzaNumrata = OpenRecordset(strSQL, , cn)

                                        If dttScadenzaNumrata.Rows.Count > 0 Then
                                            nNumrataSpezza = NTSCInt(dttScadenzaNumrata.Rows(0).Item("xx_maxnumrata")) + 1
                                        End If

                                        ' A new row is added to dttScad. Every column not listed
                                        ' in the cases below is copied from the original row.
                                        dttScad.Rows.Add()

                                        Dim dC As DataColumn
                                        For Each dC In dttScad.Columns
                                            Const sKSCNUM As String = "sc_numrata"
                                            Const sKSCImporto As String = "sc_importo"
                                            Const sKSCImportoDa As String = "sc_importoda"
                                            Const sKSCImpVal As String = "sc_impval"
                                            Const sKSCImpValDa As String = "sc_impvalda"
                                            Const sKSCFlSaldato As String = "sc_flsaldato"
                                            Const sKSCDtSaldato As String = "sc_dtsaldato"
                                            Const sKSCRgSaldato As String = "sc_rgsaldato"
                                            Select Case dC.ColumnName
                                                Case sKSCNUM
                                                    ' The original row keeps its own number, settled
                                                    ' flag, settlement date and settlement registration.
                                                    dttScad.Rows(0).Item(dC.ColumnName) = dttScad.Rows(0).Item(dC.ColumnName)
                                                    dttScad.Rows(dttScad.Rows.Count - 1).Item(dC.ColumnName) = nNumrataSpezza
                                                Case sKSCImporto
                                                    ' The original row keeps the open remainder; the new
                                                    ' row takes the paid part and is marked settled by
                                                    ' this registration. Continuing the example for a
                                                    ' dare instalment: the original becomes 300 open and
                                                    ' the new instalment 200 settled.
                                                    dttScad.Rows(0).Item(dC.ColumnName) = dImporto
                                                    dttScad.Rows(dttScad.Rows.Count - 1).Item(dC.ColumnName) = dIva
                                                Case sKSCImportoDa
                                                    dttScad.Rows(0).Item(dC.ColumnName) = Math.Abs(dImporto)
                                                    dttScad.Rows(dttScad.Rows.Count - 1).Item(dC.ColumnName) = Math.Abs(dIva)
                                                Case sKSCImpVal
                                                    dttScad.Rows(0).Item(dC.ColumnName) = dResiduoIva
                                                    dttScad.Rows(dttScad.Rows.Count - 1).Item(dC.ColumnName) = dResiduoImp
                                                Case sKSCImpValDa
                                                    dttScad.Rows(0).Item(dC.ColumnName) = Math.Abs(dResiduoIva)
                                                    dttScad.Rows(dttScad.Rows.Count - 1).Item(dC.ColumnName) = Math.Abs(dResiduoImp)
                                                Case sKSCFlSaldato
                                                    dttScad.Rows(0).Item(dC.ColumnName) = dttScad.Rows(0).Item(dC.ColumnName)
                                                    dttScad.Rows(dttScad.Rows.Count - 1).Item(dC.ColumnName) = "S"
                                                Case sKSCDtSaldato
                                                    dttScad.Rows(0).Item(dC.ColumnName) = dttScad.Rows(0).Item(dC.ColumnName)
                                                    dttScad.Rows(dttScad.Rows.Count - 1).Item(dC.ColumnName) = NTSCDate(.Item("pn_datreg"))
                                                Case sKSCRgSaldato
                                                    dttScad.Rows(0).Item(dC.ColumnName) = dttScad.Rows(0).Item(dC.ColumnName)
                                                    dttScad.Rows(dttScad.Rows.Count - 1).Item(dC.ColumnName) = NTSCInt(.Item("pn_numreg"))
                                                Case Else
                                                    ' Case Else copies key, account, dates and every
                                                    ' other column into the new row, so both rows belong
                                                    ' to the same partita.
                                                    dttScad.Rows(dttScad.Rows.Count - 1).Item(dC.ColumnName) = dttScad.Rows(0).Item(dC.ColumnName)
                                            End Select
                                        Next


                                        ' dttScad, now holding the updated original and the new
                                        ' row, is passed to ScriviTabellaSemplice on cn. A failure
                                        ' rolls back the whole import.
                                        If Not ScriviTabellaSemplice(.Item("codditt").ToString, "SCADEN", dttScad, , , , cn) Then

                                            ds.RejectChanges()

                                            AnnullaTrans()

                                            Throw New NTSException(GestError(New System.SystemException, Me, "Errore in fase di spezza scadenze"))

                                        End If


                                    End If

                                End If

                            End If

                        End If

                        ' Analytic rows are posted only when the account's xx_flci is not blank.
                        ' bCa2 selects the priana2 layout (AggPriana2) instead of priana
                        ' (AggPriana); both match rows on this row's date, number and line.
                        If Not .Item("xx_flci").ToString = " " Then

                            If bCa2 Then
                                'serve per importare centri con flag agg2

                                If Not AggPriana2(cn, ds, NTSCDate(.Item("pn_datreg")), NTSCInt(.Item("pn_numreg")), NTSCInt(.Item("pn_riga"))) Then

                                    ds.RejectChanges()
                                    AnnullaTrans()
                                    Throw New NTSException(GestError(New System.SystemException, Me, "Errore in fase di aggiornamento CADC"))

                                End If

                            Else

                                If Not AggPriana(cn, ds, NTSCDate(.Item("pn_datreg")), NTSCInt(.Item("pn_numreg")), NTSCInt(.Item("pn_riga"))) Then
                                    ds.RejectChanges()
                                    AnnullaTrans()
                                    Throw New NTSException(GestError(New System.SystemException, Me, "Errore in fase di aggiornamento CA"))

                                End If

                            End If

                        End If

                    End With


                End If

            Next

            'SERVE PER AGGIORNARE L'ESIGIBILITà DELLA TABELLA DELLA RITENUTA E IMPORTARLA
            If Not AggiornaRegRitenute(ds, strDittaCorrente, cn) Then
                ' The withholding payments are inserted after all prinot rows. A failure here
                ' still rolls back the entire import.
                ds.RejectChanges()
                AnnullaTrans()
                Throw New NTSException(GestError(New System.SystemException, Me, "Errore in fase di aggiornamento ritenute"))
            End If

            ' The commit happens only after every row, instalment, analytic row and withholding
            ' payment has been written. Closing cn follows the commit.
            ChiudiTrans()

            cn.Close()

            Return True

        Catch ex As Exception

            Try

                ' The rollback runs only if a transaction is still open, because the inner failure
                ' paths call AnnullaTrans before they throw.
                If IsInTrans Then
                    AnnullaTrans()
                End If

            Catch ex1 As Exception

            End Try

            Throw New NTSException(GestError(ex, Me, strSQL))

        End Try

    End Function

    Public Overridable Function CheckDittaFile(ByVal strDittaCorrente As String, ByVal strFileName As String) As Boolean

        'controlla che il codice ditta indicato sia lo stesso di quello su cui si sta importando la prima nota, se codice ditta sbagliato impossibile importare
        Dim sr As StreamReader = Nothing
        Dim strLine As String = ""
        Dim strCodditt As String = ""

        Try

            ' The expected company code comes from the BSTXIEDF/OPZIONI setting for the current
            ' company. A blank setting means the file must carry the current company's code.
            strCodditt = GetSettingBus("BSTXIEDF", "OPZIONI", ".", strDittaCorrente, "", " ", "")
            If strCodditt.Trim = "" Then
                strCodditt = strDittaCorrente
            End If

            sr = New StreamReader(strFileName)
            ' The first ten characters of each line, trimmed, must equal that code; the first
            ' mismatch closes the file and returns False. Reading stops at end of file or at the
            ' first empty line, so lines after a blank one are never checked, and an empty file
            ' passes. A non-empty line shorter than ten characters makes Substring throw, which
            ' surfaces as NTSException.
            Do

                strLine = sr.ReadLine()

                If Not (strLine Is Nothing Or strLine = "") Then
                    If Not Trim(strLine.Substring(0, 10)) = strCodditt Then
                        sr.Close()
                        Return False
                    End If
                End If

            Loop Until strLine Is Nothing Or strLine = ""

            sr.Close()

            Return True

        Catch ex As Exception

            Try

                If Not sr Is Nothing Then
                    sr.Close()
                End If

            Catch ex1 As Exception

            End Try

            Throw New NTSException(GestError(ex, Me, ""))

        End Try


    End Function

    Public Overridable Function TrovaSottotipoPagamento(ByVal nCodiceTipoPagamento As Integer) As Integer

        Dim nRetCode As Integer = 0
        Dim dttTmp As DataTable
        Dim strSQL As String = ""

        Try

            ' Ordered by code, so the first row is the lowest subtype for the payment type. When
            ' no subtype is defined, the result stays 0.
            strSQL = "SELECT tb_codstpg FROM tabstpg WHERE tb_tippaga=" & nCodiceTipoPagamento & " ORDER BY tb_codstpg"

            dttTmp = New DataTable
            dttTmp = OpenRecordset(strSQL)

            If Not dttTmp Is Nothing Then
                If dttTmp.Rows.Count > 0 Then
                    nRetCode = NTSCInt(dttTmp.Rows(0).Item("tb_codstpg"))
                End If
            End If

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        End Try

        Return nRetCode

    End Function

#Region "Lettura dati salvati in PrimaNota"

    ''' <summary>
    ''' Reads the instalments of a partita into dttTmp. sc_controp is compared with sc_conto, not
    ''' with the counter-account column.
    ''' </summary>
    Public Overridable Function LeggiScadenPerTestDati(ByVal codditt As String, _
                                                        ByVal sc_controp As String, _
                                                        ByVal sc_annpar As String, _
                                                        ByVal sc_alfpar As String, _
                                                        ByVal sc_numpar As String, _
                                                        ByVal sc_numrata As String, _
                                                        ByVal sc_integr As String, _
                                                        ByRef dttTmp As DataTable, _
                                                        ByVal dbConn As DbConnection) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM scaden " & _
                    " WHERE codditt = " & CStrSQL(codditt) & _
                    " AND sc_conto = " & NTSCInt(sc_controp) & _
                    " AND sc_annpar = " & NTSCInt(sc_annpar) & _
                    " AND sc_alfpar = " & CStrSQL(sc_alfpar) & _
                    " AND sc_numpar = " & NTSCInt(sc_numpar) & _
                    " AND sc_integr = " & CStrSQL(sc_integr)

            ' A numrata of 0, or any text that NTSCInt turns into 0, returns every instalment of
            ' the partita.
            If Not NTSCInt(sc_numrata) = 0 Then
                strSQL = strSQL & " AND sc_numrata = " & NTSCInt(sc_numrata)
            End If

            ' A supplied connection lets the read run inside the caller's transaction and see the
            ' rows already written there, as in SalvaDatiImportati.
            If dbConn Is Nothing Then
                dttTmp = OpenRecordset(strSQL)
            Else
                dttTmp = OpenRecordset(strSQL, , dbConn)
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL))
        End Try

    End Function

    Public Overridable Function TestDatiImportati(ByVal strDittaCorrente As String, ByRef ds As DataSet) As Boolean


        ' No checks are made here; the method returns True for any input.
        Return True


    End Function

#End Region

    Public Overridable Function AggiornaOperatDopoStampa() As Boolean
        Dim strSQL As String = ""
        Try

            ' The update covers every prinot row of every company that still carries the
            ' print-pending operator name, not only the rows of the last import.
            strSQL = "UPDATE prinot SET pn_opnome = 'DOCFIN' WHERE pn_opnome = 'STDOCFIN'"

            Execute(strSQL)
            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        End Try

    End Function

    Public Overridable Function ControllaSeRitenuta(ByVal strDitta As String, ByVal sc_controp As String, ByVal sc_annpar As String, ByVal sc_alfpar As String, ByVal sc_numpar As String, ByVal sc_numrata As String, ByVal sc_integr As String) As Boolean

        Try
            Dim dttTmpRit As New DataTable
            ' Delegates to the overload with a throwaway table, for callers that need only the
            ' Boolean.
            Return ControllaSeRitenuta(strDitta, sc_controp, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_integr, dttTmpRit)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, ""))
        End Try

    End Function

    Public Overridable Function ControllaSeRitenuta(ByVal strDitta As String, ByVal sc_controp As String, ByVal sc_annpar As String, ByVal sc_alfpar As String, ByVal sc_numpar As String, ByVal sc_numrata As String, ByVal sc_integr As String, ByRef dttTmpRit As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            Dim oRes As Object = Nothing

            ' Parameters are packed in call order, so a custom implementation can read them and
            ' write the result table back at index 7.
            Dim aParameters As New ArrayList(New Object() {strDitta, sc_controp, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_integr, dttTmpRit})

            ' If CheckInvokeCustomFunction reports that a custom implementation handled the call,
            ' its table and result replace the standard query.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), aParameters, oRes) Then
                dttTmpRit = CType(aParameters(7), DataTable)
                Return CBool(oRes)
            End If

            ' Finds ritenut rows of registrations that posted to the same partita (account, year,
            ' letter, number, integr). The instalment number restricts only the scaden side. The
            ' method returns True when at least one withholding exists and False otherwise.
            strSQL = "SELECT ritenut.* FROM (scaden INNER JOIN prinot ON (scaden.sc_integr = prinot.pn_integr) AND (scaden.sc_numpar = prinot.pn_numpar) AND (scaden.sc_alfpar = prinot.pn_alfpar) AND (scaden.sc_annpar = prinot.pn_annpar) AND (scaden.sc_conto = prinot.pn_conto) AND (scaden.codditt = prinot.codditt)) INNER JOIN ritenut ON (prinot.pn_numreg = ritenut.rt_numreg) AND (prinot.pn_datreg = ritenut.rt_datreg) AND (prinot.codditt = ritenut.codditt) " & _
                    "WHERE scaden.codditt = " & CStrSQL(strDitta) & " AND sc_conto = " & NTSCInt(sc_controp) & " AND sc_annpar = " & NTSCInt(sc_annpar) & " AND sc_alfpar = " & CStrSQL(sc_alfpar) & " AND sc_numpar = " & NTSCInt(sc_numpar) & " AND sc_numrata = " & NTSCInt(sc_numrata) & " AND sc_integr = " & CStrSQL(sc_integr)

            dttTmpRit = OpenRecordset(strSQL)

            If dttTmpRit.Rows.Count > 0 Then Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL))
        End Try

        Return False

    End Function

    Public Overridable Function AggPriana(ByRef dbConn As DbConnection, ByRef ds As DataSet, ByVal nPn_datreg As Date, ByVal nPn_numreg As Integer, ByVal nPn_riga As Integer) As Boolean

        Dim strSQLpa1 As String = ""
        Dim strSQLScad As String = ""
        Dim nContoCAColl() As DataRow = Nothing
        Dim i As Integer = 0
        Dim nRetCode As Integer = 0

        Try
            ' The column list comes from the pa_ columns of PRIANAFULL and is shared by every
            ' insert.
            strSQLpa1 = "INSERT INTO priana " & GetQueryInsertField(ds.Tables("PRIANAFULL"), "pa_", "")

            ' Selects the analytic rows of one prinot line by date, number and line. When none
            ' match, nothing is written and True is returned.
            nContoCAColl = ds.Tables("PRIANAFULL").Select("pa_datreg = " + CDataSQL(nPn_datreg) + " AND pa_numreg = " & nPn_numreg & " AND pa_riga = " & nPn_riga)

            For i = 0 To nContoCAColl.Length - 1

                strSQLScad = GetQueryInsertValue(ds.Tables("PRIANAFULL"), nContoCAColl(i), "pa_", "")

                nRetCode = Execute(strSQLpa1 & " VALUES " & strSQLScad, , dbConn)

                ' An Execute result of -1 counts as a failed insert and aborts with a translated
                ' message; in SalvaDatiImportati this leads to a rollback.
                If nRetCode = -1 Then
                    Throw New NTSException(oApp.Tr(Me, 128002674798136128, "Attenzione non aggiornata la tabella dei mov. di C.A."))
                End If
            Next

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQLpa1))

        End Try

    End Function

    Public Overridable Function AggPriana2(ByRef dbConn As DbConnection, ByRef ds As DataSet, ByVal nPn_datreg As Date, ByVal nPn_numreg As Integer, ByVal nPn_riga As Integer) As Boolean
        Dim strSQLpa1 As String = ""
        Dim strSQls As String = ""
        Dim strSQLScad As String = ""
        Dim nContoCAColl() As DataRow = Nothing
        Dim i As Integer = 0
        Dim nRetCode As Integer = 0

        Try

            ' Same insertion as AggPriana, but from PRIANA2FULL into priana2 using the pa2_
            ' columns.
            strSQLpa1 = "INSERT INTO priana2 " & GetQueryInsertField(ds.Tables("PRIANA2FULL"), "pa2_", "")

            nContoCAColl = ds.Tables("PRIANA2FULL").Select("pa2_datreg = " & CDataSQL(nPn_datreg) & " AND pa2_numreg = " & nPn_numreg & " AND pa2_riga = " & nPn_riga)

            For i = 0 To nContoCAColl.Length - 1

                strSQLScad = GetQueryInsertValue(ds.Tables("PRIANA2FULL"), nContoCAColl(i), "pa2_", "")

                strSQls = strSQLpa1 & " VALUES " & strSQLScad

                nRetCode = Execute(strSQls, , dbConn)

                If nRetCode = -1 Then
                    Throw New NTSException(oApp.Tr(Me, 129230791789277344, "Si è verificato un errore in fase di scrittura nella tabella della contabilità analitica duplice contabile."))
                End If
            Next

            'duplechiavecentricosto
            'alla fine del salvataggio dei dati della contabilità analitica duplice contabile cerco di unire i movimenti che hanno gli stessi dati all'interno                
            nContoCAColl = ds.Tables("PRIANA2FULL").Select("pa2_datreg = " & CDataSQL(nPn_datreg) & " AND pa2_numreg = " & nPn_numreg & " AND pa2_riga = " & nPn_riga & " AND pa2_rigarg = 1")

            For i = 0 To nContoCAColl.Length - 1

                ' The command text passes the quoted company, the row's pa2_progr twice, and the
                ' decimals returned by TrovaNdec(0).
                strSQls = "bussp_aggpria2comp " & CStrSQL(nContoCAColl(i).Item("codditt")) & ", " & NTSCInt(nContoCAColl(i).Item("pa2_progr")).ToString & ", " & NTSCInt(nContoCAColl(i).Item("pa2_progr")).ToString & ", " & TrovaNdec(0)

                Execute(strSQls, , dbConn)

            Next

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQls))

        End Try

    End Function

    ''' <summary>
    ''' Scopo della funzione è ritornare il partite e scaden associati ad un codice COGE/CONTO
    ''' </summary>
    ''' <param name="strDittaCorrente">Ditta in uso</param>
    ''' <param name="strConto">Codice Conto COGE</param>
    ''' <param name="strPartite">output del valore</param>
    ''' <param name="strScaden">output del valore</param>
    ''' <returns>true in caso di successo oppure false</returns>
    ''' <remarks>La funzione ricerca sulla tabella anagra,</remarks>
    Public Overridable Function RitornaInfoConto(ByVal strDittaCorrente As String, ByVal strConto As String, ByRef strPartite As String, ByRef strScaden As String) As Boolean

        Dim dttTmp As DataTable = New DataTable

        Dim strSQL As String = ""

        Try
            ' Missing accounts default both flags to 'N', and the method returns True either way.
            strSQL = "SELECT an_partite, an_scaden, an_descr FROM anagra WHERE an_conto = " & CStrSQL(strConto) & " AND codditt = " & CStrSQL(strDittaCorrente)

            dttTmp = OpenRecordset(strSQL)

            If dttTmp.Rows.Count > 0 Then
                strPartite = NTSCStr(dttTmp.Rows(0).Item("an_partite"))
                strScaden = NTSCStr(dttTmp.Rows(0).Item("an_scaden"))
            Else
                strPartite = "N"
                strScaden = "N"
            End If

            Return True
        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, ""))

        End Try

    End Function


    ''' <summary>
    ''' Ritorna lo stato estero
    ''' </summary>
    ''' <param name="strStato"></param>
    ''' <param name="strSiglaStato"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function RitornaSiglaCEE(ByVal strStato As String, ByRef strSiglaStato As String) As Boolean

        Dim dttTmp As DataTable = New DataTable

        Dim strSQL As String = ""

        Try


            ' 'EUR' in any letter case, after trimming, maps to currency code 0 without a query.
            If Trim(strStato).ToUpper = "EUR" Then
                strSiglaStato = "0"
                Return True
            End If

            'prendo il codice della valuta cercando l'abbinamento sulla tabella della valuta sulla descrizione
            strSQL = "SELECT tb_codvalu FROM tabvalu WHERE tb_desvalu = " & CStrSQL(Trim(strStato))
            dttTmp = OpenRecordset(strSQL)

            ' Matches by currency description, and the first row returned wins. When nothing
            ' matches, the function ends without Return, yields False and leaves strSiglaStato as
            ' passed.
            If dttTmp.Rows.Count > 0 Then
                strSiglaStato = NTSCStr(dttTmp.Rows(0).Item("tb_codvalu"))
                Return True
            End If

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        End Try

    End Function

#Region "Gestione robe per le ritenute"

    Public Overridable Function Apri_Carica_Ritenute(ByRef ds As DataSet, ByVal strDitta As String) As Boolean

        Dim strSQL As String = ""

        Try

            ' RITENUT gets its layout from RitenutQueryLoadRitenut, restricted to the company.
            ' Because of TOP 1, at most one row is read before being cleared.
            strSQL = RitenutQueryLoadRitenut() & " WHERE ritenut.codditt = " & CStrSQL(strDitta)
            OpenRecordset(strSQL, , "RITENUT", ds)

            'fare richieste di pagamenti
            strSQL = "SELECT top 1 codditt, rtp_progr, rtp_numrata, rtp_imppag, rtp_datpag, " & _
            "rtp_impritenut, rtp_prritendit, rtp_prritenper, rtp_datscad, rtp_prdatscad, rtp_flcont, " & _
            "rtp_datreg, rtp_numreg, rtp_rigareg, rtp_7tipo, rtp_7prost, rtp_7procb, rtp_7seqfil, " & _
            "rtp_7annoc, rtp_7indep, rtp_7annop, rtp_7verra, rtp_7cdcau, rtp_7cdtri, rtp_7alicom, " & _
            "rtp_7totfat, rtp_iva, rtp_nonsogg, rtp_nonsoggiva, rtp_compens, rtp_altriprev, " & _
            "rtp_7noncon, rtp_7quopro, rtp_7ritsos, rtp_7impenp, rtp_7altsom, rtp_7regtra, rtp_7regsos, " & _
            "rtp_7impopr, rtp_7ritpre, rtp_7imppre, rtp_7alipre, rtp_7codage, rtp_7impage, rtp_7cdstra, " & _
            "rtp_7contra, rtp_7cdstpr, rtp_7contpr, rtp_tipomov, rtp_perrite, rtp_percomp, rtp_prperritedit, rtp_prperriteper, rtp_prpercomp, rtp_conto " & _
            "FROM pagcomp " & _
            "WHERE codditt = " & CStrSQL(strDitta)

            OpenRecordset(strSQL, , "PAGCOMP", ds)

            'pulisco le tabelle fittiziamente
            ds.Tables("RITENUT").Rows.Clear()
            ' Both tables are emptied, keeping only their columns for the rows built during the
            ' import.
            ds.Tables("PAGCOMP").Rows.Clear()

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL))
        End Try

    End Function

    Public Overridable Function RitenutQueryLoadRitenut() As String

        Dim strSQL As String = ""

        Try


            ' Returns only SELECT and FROM; callers append their own WHERE. Because of TOP 1,
            ' every caller of this query receives at most one row. xx_nettoimp is the net taxable
            ' amount: e.g. total 1000 less VAT 200, non-taxable 50, non-taxable VAT 0 and quota 0
            ' gives 750, rounded to two decimals.
            strSQL = "SELECT top 1 codditt, rt_progr, rt_conto, rt_annpar, rt_alfpar, rt_numpar, rt_codtpco, " & _
            "rt_compens, rt_nonsogg, rt_iva, rt_ritenut, rt_prritenutdit, rt_prritenutper, rt_altriprev, rt_totdoc, " & _
            "rt_perrite, rt_percomp, rt_prperritedit, rt_prperriteper, rt_prpercomp, rt_datdoc, rt_flcont, rt_datreg, " & _
            "rt_numreg, rt_codpaga, rt_codcena, rt_codcfam, rt_commeca, rt_subcommeca, rt_nonsoggiva, rt_alfdoc, rt_numdoc, " & _
            "rt_avvparc, rt_ricfatt, rt_7tipo, rt_7seqfil, rt_7annoc, rt_7numnot, rt_7alfnot, rt_7datnot, rt_7alicom, " & _
            "rt_7noncon, rt_7quopro, rt_7ritsos, rt_7impenp, rt_7altsom, rt_7regtra, rt_7regsos, rt_7impopr, rt_7ritpre, " & _
            "rt_7abbuo, rt_7codass, rt_7iniatt, rt_7finatt, rt_7imppre, rt_7alipre, rt_rigareg, rt_7totfat, rt_7cdtri, " & _
            "tb_destpco as xx_codtpco, tb_destrib as xx_7cdtri, " & _
            "round(rt_7totfat - rt_iva - rt_nonsogg - rt_nonsoggiva - rt_7quopro, 2) as xx_nettoimp " & _
            "FROM ((ritenut LEFT JOIN tabtpco ON ritenut.rt_codtpco = tabtpco.tb_codtpco) LEFT JOIN tabtrib ON ritenut.rt_7cdtri = tabtrib.tb_codtrib) "

            Return strSQL

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        End Try

    End Function

    Public Overridable Function RitenuteGetCodPercipiente(ByVal strDitta As String, ByVal bAnagen As Boolean, ByVal lContoCF As Integer, Optional ByRef dttD7Percip As DataTable = Nothing) As Integer

        Dim strSQL As String = ""
        Dim dtt As New DataTable
        Dim nConto As Integer = 0
        Dim nCodanag As Integer = 0

        Try

            ' A caller-supplied table is emptied first, so it stays empty when no percipient is
            ' found.
            If Not dttD7Percip Is Nothing Then
                dttD7Percip.Clear()
            End If

            ' With bAnagen, the percipient is found through the account's general registry code;
            ' otherwise it is found directly by account. In both cases the lowest pe_7codperc
            ' wins. A missing account in bAnagen mode returns 0 at once.
            If bAnagen Then

                strSQL = "SELECT an_codanag FROM anagra WHERE codditt = " & CStrSQL(strDitta) & " AND an_conto = " & lContoCF.ToString

                dtt = OpenRecordset(strSQL)

                If dtt.Rows.Count > 0 Then
                    nCodanag = NTSCInt(dtt.Rows(0).Item("an_codanag"))
                Else
                    Return nConto
                End If

                dtt.Clear()
                strSQL = "SELECT top 1 * FROM d7percip WHERE codditt = " & CStrSQL(strDitta) & " AND pe_7codanag = " & nCodanag.ToString & " ORDER BY pe_7codperc"

            Else

                strSQL = "SELECT top 1 * FROM d7percip WHERE codditt = " & CStrSQL(strDitta) & " AND pe_7conto = " & lContoCF.ToString & " ORDER BY pe_7codperc"

            End If

            dtt = OpenRecordset(strSQL)

            If dtt.Rows.Count > 0 Then

                ' The value returned is pe_7codperc, not the account number.
                nConto = NTSCInt(dtt.Rows(0).Item("pe_7codperc"))

                If Not dttD7Percip Is Nothing Then

                    ' The caller's table is replaced by a one-row copy of the percipient record.
                    dttD7Percip = dtt.Clone

                    dttD7Percip.ImportRow(dtt.Rows(0))

                End If

            End If

            dtt.Clear()

            ' A percipient is returned only for accounts of type 'F'; any other type gives 0. If
            ' ValCodiceDb cannot read the account, the code found is returned unchanged.
            If nConto <> 0 Then

                Dim dttAnagra As New DataTable

                If ValCodiceDb(NTSCStr(lContoCF), strDitta, "ANAGRA", "N", "", dttAnagra) Then

                    If Not dttAnagra Is Nothing AndAlso dttAnagra.Rows.Count > 0 Then

                        Dim drAnagra As DataRow = dttAnagra.Rows(0)

                        If NTSCStr(drAnagra("an_tipo")) <> "F" Then
                            Return 0
                        End If


                        drAnagra = Nothing

                    End If

                End If

            End If

            Return nConto

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        End Try

    End Function

    Public Overridable Function GetSaldiFattureRitenute(ByVal strDitta As String, ByVal lCodPerc As Integer, ByVal strSegnoImportoIn As String, ByRef ds As DataSet, ByVal dImporto As Decimal, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal nRigareg As Integer, ByVal bIsCliIn As Boolean, ByVal bIsRegIVA As Boolean, ByVal bIsNotaCred As Boolean) As Boolean

        Dim strSQL As String = ""
        Dim dttRit() As DataRow = Nothing
        Dim dttPay() As DataRow = Nothing
        Dim nRit As Integer = 0
        Dim nPay As Integer = 0

        Try

            ' IVA-registration branch (not a credit note): SALDI takes its column layout from a
            ' ritenut query. It is then filled from the in-memory RITENUT rows of this import
            ' whose rt_totdoc reaches dImporto, with the residual equal to the document total.
            If bIsRegIVA And Not bIsNotaCred Then

                Dim row As DataRow

                strSQL = "SELECT rt_datreg as rx_datreg, rt_numreg as rx_numreg, rt_rigareg as rx_rigareg, rt_datdoc as rx_datdoc, rt_alfdoc as rx_alfdoc, rt_numdoc as rx_numdoc, rt_totdoc as rx_netto, rt_totdoc as rx_residuo, rt_progr FROM ritenut WHERE codditt = 'x-1'"

                OpenRecordset(strSQL, , "SALDI", ds)

                ' Rows are filtered on RITENUT's rt_conto against the percipient code, so the
                ' in-memory rows must carry that code in rt_conto.
                dttRit = ds.Tables("RITENUT").Select("rt_conto = " & lCodPerc.ToString & " AND rt_totdoc >= " & CDblSQL(dImporto.ToString))

                For nRit = 0 To dttRit.Length - 1

                    ds.Tables("SALDI").Rows.Add(ds.Tables("SALDI").NewRow)

                    row = ds.Tables("SALDI").Rows(ds.Tables("SALDI").Rows.Count - 1)

                    row("rx_datreg") = dttRit(nRit).Item("rt_datreg")
                    row("rx_numreg") = dttRit(nRit).Item("rt_numreg")
                    row("rx_rigareg") = dttRit(nRit).Item("rt_rigareg")
                    row("rx_datdoc") = dttRit(nRit).Item("rt_datdoc")
                    row("rx_alfdoc") = dttRit(nRit).Item("rt_alfdoc")
                    row("rx_numdoc") = dttRit(nRit).Item("rt_numdoc")
                    row("rx_netto") = dttRit(nRit).Item("rt_totdoc")
                    row("rx_residuo") = dttRit(nRit).Item("rt_totdoc")

                    row = Nothing

                Next
                ds.Tables("SALDI").AcceptChanges()

                Return True
            Else

                ' Database branch, first part: documents with no payment, or with payments only
                ' outside the current registration. The residual is the total minus those
                ' payments, and rx_residuofatt is the same calculation on the invoice total.
                ' HAVING keeps documents still open or never paid.
                strSQL = "SELECT rt_progr, rt_datreg as rx_datreg, rt_numreg as rx_numreg, rt_rigareg as rx_rigareg, rt_datdoc as rx_datdoc, rt_alfdoc as rx_alfdoc, rt_numdoc as rx_numdoc, rt_totdoc as rx_netto, " & _
                "rt_totdoc - isnull(sum(rtp_imppag), 0) as rx_residuo, " & _
                "rt_7totfat - isnull(sum(rtp_7totfat), 0) as rx_residuofatt" & _
                " FROM ritenut LEFT JOIN pagcomp ON ritenut.codditt  = pagcomp.codditt AND ritenut.rt_progr = pagcomp.rtp_progr" & _
                " WHERE ritenut.codditt = " & CStrSQL(strDitta) & " AND rt_conto = " & lCodPerc.ToString & _
                " AND (not (rtp_datreg = " & CDataSQL(strDatreg) & " AND rtp_numreg = " & lNumreg.ToString & ") OR rtp_datreg is null) "

                ' Sign filter on rt_7totfat: a dare amount selects negative totals for customers
                ' and positive ones for suppliers; an avere amount does the reverse.
                If strSegnoImportoIn = "D" Then
                    strSQL += IIf(bIsCliIn, " AND rt_7totfat < 0 ", " AND rt_7totfat > 0 ").ToString
                Else
                    strSQL += IIf(bIsCliIn, " AND rt_7totfat > 0 ", " AND rt_7totfat < 0 ").ToString
                End If

                strSQL += "GROUP BY rt_progr, rt_datreg, rt_numreg, rt_rigareg, rt_datdoc, rt_alfdoc, rt_numdoc, rt_totdoc, rt_conto, rt_7totfat " & _
                        "HAVING rt_totdoc - sum(rtp_imppag) > 0 OR sum(rtp_imppag) is null "

                ' The second part adds documents already paid within the current registration, so
                ' they stay selectable when that registration is processed again. UNION removes
                ' duplicate rows between the two parts.
                strSQL += "UNION "

                strSQL += "SELECT rt_progr, rt_datreg, rt_numreg, rt_rigareg, rt_datdoc, rt_alfdoc, rt_numdoc, rt_totdoc, rt_totdoc - isnull(sum(rtp_imppag), 0), rt_7totfat - isnull(sum(rtp_7totfat), 0) " & _
                        "FROM ritenut INNER JOIN pagcomp ON ritenut.codditt  = pagcomp.codditt AND ritenut.rt_progr = pagcomp.rtp_progr" & _
                        " WHERE ritenut.codditt = " & CStrSQL(strDitta) & " AND rt_conto = " & lCodPerc.ToString & _
                        " AND rtp_datreg = " & CDataSQL(strDatreg) & " AND rtp_numreg = " & lNumreg.ToString

                If strSegnoImportoIn = "D" Then
                    strSQL += IIf(bIsCliIn, " AND rt_7totfat < 0 ", " AND rt_7totfat > 0 ").ToString
                Else
                    strSQL += IIf(bIsCliIn, " AND rt_7totfat > 0 ", " AND rt_7totfat < 0 ").ToString
                End If

                strSQL += "GROUP BY rt_progr, rt_datreg, rt_numreg, rt_rigareg, rt_datdoc, rt_alfdoc, rt_numdoc, rt_totdoc, rt_conto, rt_7totfat "

                OpenRecordset(strSQL, , "SALDI", ds)

                'VALUTO IL PAGAMENTO E LA RITENUTA
                dttPay = ds.Tables("PAGCOMP").Select("rtp_conto = " & lCodPerc.ToString & " AND rtp_datreg = " & CDataSQL(strDatreg) & " AND rtp_numreg = " & lNumreg.ToString & " AND rtp_rigareg <> " & nRigareg.ToString)

                For nPay = 0 To dttPay.Length - 1

                    dttRit = ds.Tables("SALDI").Select("rt_progr = " & dttPay(nPay).Item("rtp_progr").ToString)

                    For nRit = 0 To dttRit.Length - 1
                        dttRit(nRit).Item("rx_residuo") = NTSCDec(dttRit(nRit).Item("rx_residuo")) - NTSCDec(dttPay(nPay).Item("rtp_imppag"))
                    Next

                Next

                ' Drops documents whose residual (the invoice residual for credit notes) is below
                ' dImporto. Example: total 1000, with 300 paid in other registrations and 200 on
                ' another line of this one, leaves 500; an amount of 600 removes the document.
                For nRit = 0 To ds.Tables("SALDI").Rows.Count - 1
                    If bIsNotaCred Then
                        If NTSCDec(ds.Tables("SALDI").Rows(nRit).Item("rx_residuofatt")) < dImporto Then
                            ds.Tables("SALDI").Rows(nRit).Delete()
                        End If
                    Else
                        If NTSCDec(ds.Tables("SALDI").Rows(nRit).Item("rx_residuo")) < dImporto Then
                            ds.Tables("SALDI").Rows(nRit).Delete()
                        End If
                    End If

                Next
                ' AcceptChanges removes the rows marked deleted. Deleting inside the index loop
                ' keeps the indexes valid, because marked rows stay in the collection until this
                ' call.
                ds.Tables("SALDI").AcceptChanges()

                Return True

            End If


        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        End Try

    End Function

    Public Overridable Function RitenuteGetMaxNumrataPag(ByVal strDitta As String, ByVal lRitProgr As Integer) As Integer

        Dim strSQL As String = ""
        Dim dtt As New DataTable
        Dim lRata As Integer = 0

        Try

            ' Returns the highest instalment number recorded in pagcomp for the withholding,
            ' converted through NTSCInt.
            strSQL = "SELECT max(rtp_numrata) as RATA FROM pagcomp WHERE codditt = " & CStrSQL(strDitta) & " AND rtp_progr = " & lRitProgr.ToString
            dtt = OpenRecordset(strSQL)

            If dtt.Rows.Count > 0 Then
                lRata = NTSCInt(dtt.Rows(0).Item("RATA"))
            End If

            dtt.Clear()

            Return lRata

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        End Try

    End Function

    Public Overridable Function RitenuteGetSummPagatoNoRegCorr(ByVal strDitta As String, ByVal lRitProgr As Integer, ByVal strDatreg As String, ByVal lNumreg As Integer, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            ' Returns one aggregate row that sums every payment field of the withholding,
            ' excluding payments booked in the given registration.
            strSQL = "SELECT sum(rtp_imppag) as PAGATO, sum(rtp_compens) as compens, " & _
                        "sum(rtp_nonsogg) as nonsogg, sum(rtp_iva) as iva, sum(rtp_impritenut) as ritenut, " & _
                        "sum(rtp_prritendit) as prritenutdit, sum(rtp_prritenper) as prritenutper, sum(rtp_altriprev) as altriprev, " & _
                        "sum(rtp_nonsoggiva) as nonsoggiva, " & _
                        "sum(rtp_7noncon) as noncon, sum(rtp_7quopro) as quopro, sum(rtp_7ritsos) as ritsos, sum(rtp_7impenp) as impenp, " & _
                        "sum(rtp_7altsom) as altsom, sum(rtp_7regtra) as regtra, sum(rtp_7regsos) as regsos, sum(rtp_7impopr) as impopr, " & _
                        "sum(rtp_7ritpre) as ritpre, sum(rtp_7imppre) as imppre, sum(rtp_7totfat) as totfat " & _
                        "FROM pagcomp " & _
                        "WHERE codditt = " & CStrSQL(strDitta) & " AND rtp_progr = " & CStr(lRitProgr) & " AND NOT (rtp_datreg = " & CDataSQL(strDatreg) & " AND rtp_numreg = " & lNumreg.ToString & ") "

            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        End Try

    End Function

    Public Overridable Function RitenuteLegRitenutaRkAll(ByVal strDitta As String, ByVal nRtProgr As Integer, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            ' Reuses the shared ritenut query, with the progressive and the company as the WHERE
            ' clause.
            strSQL = Me.RitenutQueryLoadRitenut & " WHERE rt_progr = " & nRtProgr.ToString & _
            " AND ritenut.codditt = " & CStrSQL(strDitta)

            dttOut = Me.OpenRecordset(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        End Try

    End Function

    Public Overridable Function RitenuteGetMgsboxPagamentiAssociati(ByVal strDitta As String, ByVal lProgr As Integer) As String

        Dim strSQL As String = ""
        Dim dtt As New DataTable
        Dim strRet As String = ""
        Dim i As Integer = 0

        Try

            strSQL = "SELECT rtp_datreg, rtp_numreg, rtp_imppag FROM pagcomp WHERE rtp_progr = " & lProgr.ToString & _
            " AND codditt = " & CStrSQL(strDitta)

            dtt = OpenRecordset(strSQL)

            If dtt.Rows.Count > 0 Then

                ' Builds a translated header followed by one line per payment.
                strRet = oApp.Tr(Me, 128127492642174507, "Elenco incassi/pagamenti (data/numero reg./importo):") & vbNewLine

                For i = 0 To dtt.Rows.Count - 1

                    With dtt.Rows(i)
                        ' Each line holds the date, the registration number right-aligned to 5
                        ' characters and the amount right-aligned to 12. Right on a space-padded
                        ' string turns 42 into three spaces then 42; a longer value keeps only its
                        ' last characters.
                        strRet = strRet & NTSCDate(.Item("rtp_datreg")).ToShortDateString & " - " & Right("     " & .Item("rtp_numreg").ToString, 5) & " - " & Right("            " & NTSCDec(.Item("rtp_imppag")).ToString(oApp.FormatImporti), 12) & vbNewLine
                    End With

                Next

                Return strRet

            Else

                ' When there are no payments, a translated notice is returned instead of the list.
                Return oApp.Tr(Me, 128794499732314000, "Per la fattura selezionata non risultano incassi/pagamenti")

            End If

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        End Try

    End Function

    Public Overridable Function GetRitenutDaContabilizzare(ByVal nProgRite As Integer, ByRef dttOut As DataTable, ByVal strDitta As String) As Boolean

        Dim strSQL As String = ""

        Try


            ' Joins the withholding with tabcaus on year (rt_7annoc) and code, through tabtpco. A
            ' withholding with no causale row for its year returns no rows.
            strSQL = "SELECT DISTINCT * " & _
            "FROM ritenut INNER JOIN (tabtpco INNER JOIN tabcaus ON tabtpco.tb_codtpco = tabcaus.tb_codtpco) ON " & _
            " (ritenut.rt_7annoc = tabcaus.tb_anno) AND (ritenut.rt_codtpco = tabcaus.tb_codcaus) " & _
            "WHERE rt_progr = " & nProgRite & " AND ritenut.codditt = " & CStrSQL(strDitta)
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        End Try

    End Function

    Public Overridable Function VerificaEsistenzaContoNellElencoContiUsatiInPrinotDellaRegistrIndicataSuRitenut(ByVal nProgRite As Integer, ByVal nConto As Integer, ByVal strDitta As String) As Boolean

        Dim strSQL As String = ""
        Dim dttExist As New DataTable

        Try

            ' Returns True when the registration linked to the withholding has a prinot line on
            ' nConto. Otherwise the function ends without Return and yields False.
            strSQL = "SELECT DISTINCT pn_conto FROM ritenut INNER JOIN prinot ON ritenut.codditt = prinot.codditt AND ritenut.rt_datreg = prinot.pn_datreg AND ritenut.rt_numreg = prinot.pn_numreg WHERE rt_progr = " & nProgRite & " AND pn_conto=" & nConto & " AND ritenut.codditt = " & CStrSQL(strDitta)

            dttExist = OpenRecordset(strSQL)

            If dttExist.Rows.Count > 0 Then
                Return True
            End If

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        End Try

    End Function

    Public Overridable Function AggiornaRegRitenute(ByRef ds As DataSet, ByVal strDitta As String, ByRef dbConn As DbConnection) As Boolean

        Dim i As Integer = 0
        Dim strSQL As String = ""
        Dim strWrk11 As String = ""


        Try

            ' Inserts every row of PAGCOMP, whatever its RowState, on the caller's connection, so
            ' the inserts join the import transaction.
            strSQL = "INSERT INTO pagcomp " & GetQueryInsertField(ds.Tables("PAGCOMP"), "rtp_", "")

            For i = 0 To ds.Tables("PAGCOMP").Rows.Count - 1

                strWrk11 = GetQueryInsertValue(ds.Tables("PAGCOMP"), ds.Tables("PAGCOMP").Rows(i), "rtp_", "")

                Execute(strSQL & " VALUES " & strWrk11, , dbConn)


            Next

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        End Try

    End Function

    Public Overridable Function LeggiDataScadenzaINCDIFF(ByVal strDitta As String, ByVal nCodiceINCDIFF As Integer, ByRef dateDataScadenza As Date) As Boolean

        Dim dttINCDIFF As New DataTable
        Dim strSQL As String = ""

        Try

            ' Sets dateDataScadenza and returns True only when the code exists. Otherwise the
            ' output is left as passed and False is returned.
            strSQL = "SELECT in_datscad FROM incdiff " & _
                                " WHERE incdiff.codditt = " & CStrSQL(strDitta) & _
                                " AND in_codincdiff = " & nCodiceINCDIFF

            dttINCDIFF = OpenRecordset(strSQL)

            If dttINCDIFF.Rows.Count > 0 Then
                dateDataScadenza = NTSCDate(dttINCDIFF.Rows(0).Item("in_datscad"))
                Return True
            End If

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        End Try

    End Function

    Public Overridable Function ControllaSeIvaEsigibilitàDifferita(ByVal strDitta As String, _
                                                                    ByVal sc_controp As String, _
                                                                    ByVal sc_annpar As String, _
                                                                    ByVal sc_alfpar As String, _
                                                                    ByVal sc_numpar As String, _
                                                                    ByVal sc_numrata As String, _
                                                                    ByVal sc_integr As String, _
                                                                    ByRef dttTmpIvaEsigibilitàDifferita As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            ' Links the instalment to the registration that created it (sc_datreg, sc_numreg).
            ' Returns that registration's prinot lines when its causale has tb_tipmov 'O'.
            strSQL = "SELECT prinot.* " & _
                  "FROM scaden INNER JOIN prinot ON scaden.codditt = prinot.codditt " & _
                  "AND scaden.sc_datreg = prinot.pn_datreg " & _
                  "AND scaden.sc_numreg = prinot.pn_numreg INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc " & _
                  "WHERE scaden.codditt = " & CStrSQL(strDitta) & " AND sc_conto = " & NTSCInt(sc_controp) & " AND sc_annpar = " & NTSCInt(sc_annpar) & " AND sc_alfpar = " & CStrSQL(sc_alfpar) & " AND sc_numpar = " & NTSCInt(sc_numpar) & " AND sc_numrata = " & NTSCInt(sc_numrata) & " AND sc_integr = " & CStrSQL(sc_integr) & " AND tb_tipmov = 'O'"

            dttTmpIvaEsigibilitàDifferita = OpenRecordset(strSQL)

            If dttTmpIvaEsigibilitàDifferita.Rows.Count > 0 Then
                Return True
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL))
        End Try

    End Function

    Public Overridable Function GetSaldiIvaDiff(ByVal strDitta As String, ByVal lConto As Integer, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal strSegnoImporto As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""
        Dim instID As Integer = 0

        Try

            ' Work rows in ttprfatt are scoped by an instance id. The id is obtained and reset
            ' before use, and reset again on failure.
            instID = GetTblInstId("TTPRFATT")
            ResetTblInstId("TTPRFATT", , instID)

            ' Creates one work row per referenced original registration (pn_ieddatregr, number and
            ' line) of account lConto, excluding the current registration. The net amount is the
            ' absolute sum of pn_importo, and the document fields start blank.
            strSQL = "INSERT INTO ttprfatt (instid, codditt, rx_datreg, rx_numreg, rx_rigareg, rx_conto, rx_tipork, " & _
                        "rx_alfdoc, rx_numdoc, rx_datdoc, rx_codrtac, rx_totdoc, rx_netto, rx_compens, rx_nonsogg, rx_iva, " & _
                        "rx_ritenut, rx_perrite, rx_percomp, rx_flsta, rx_7annoc, rx_flchiu, rx_nettoinc) SELECT " & _
                        CStr(instID) & ", " & CStrSQL(strDitta) & ", pn_ieddatregr, pn_iednumregr, pn_iedrigaregr, " & _
                        "pn_conto, 1, ' ', 0, " & CDataSQL(IntSetDate("01/01/1900")) & ", 0, 0, abs(sum(pn_importo)), 0, 0, 0, 0, 0, 0, 'N', 0, 'N', 0 FROM prinot " & _
                        "WHERE codditt = " & CStrSQL(strDitta) & " AND pn_iednumregr <> 0 AND pn_conto = " & CStr(lConto) & " AND NOT(pn_datreg = " & CDataSQL(strDatreg) & " AND pn_numreg = " & lNumreg.ToString & ")" & _
                        "GROUP BY pn_ieddatregr, pn_iednumregr, pn_iedrigaregr, pn_conto HAVING "

            ' Keeps only groups whose sum has the required sign: a dare import looks for negative
            ' balances, an avere import for positive ones.
            If strSegnoImporto = "D" Then
                strSQL = strSQL + " sum(pn_importo) < 0"
            Else
                strSQL = strSQL + " sum(pn_importo) > 0"
            End If

            Execute(strSQL)

            ' Copies document number, letter and date from moviva lines that reference the same
            ' original registration with mi_iedrigaregr 1 and mi_tipoivaed 'F'. Rows without such
            ' a line keep the blank values.
            strSQL = "UPDATE ttprfatt SET " & _
                    "rx_alfdoc = mi_alfdoc, rx_numdoc = mi_numdoc, rx_datdoc = mi_datdoc " & _
                    "FROM ttprfatt INNER JOIN moviva ON ttprfatt.rx_datreg = moviva.mi_ieddatregr " & _
                    "AND ttprfatt.rx_numreg = moviva.mi_iednumregr " & _
                    "AND ttprfatt.rx_rigareg = moviva.mi_iedrigaregr " & _
                    "AND ttprfatt.rx_conto = moviva.mi_contocf " & _
                    "WHERE mi_iedrigaregr = 1 AND mi_tipoivaed = 'F' " & _
                    "AND moviva.codditt = " & CStrSQL(strDitta) & " AND instid = " & CStr(instID)
            Execute(strSQL)

            ' rx_nettoinc was inserted as 0, so rx_residuo equals rx_netto here. Zero nets are
            ' excluded, and rows are ordered by document date, letter, number and amount.
            strSQL = "SELECT rx_datreg, rx_numreg, rx_rigareg, rx_datdoc, rx_alfdoc, rx_numdoc, rx_netto, " & _
                    " round(rx_netto - rx_nettoinc, 2) as rx_residuo " & _
                    " FROM ttprfatt WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND rx_conto = " & CStr(lConto) & " AND instid = " & CStr(instID) & _
                    " AND rx_netto <> 0 " & _
                    " ORDER BY rx_datdoc, rx_alfdoc, rx_numdoc, rx_netto"

            OpenRecordset(strSQL, , "SALDI", ds)

            Return True

        Catch ex As Exception
            ResetTblInstId("TTPRFATT", , instID)
            Throw New NTSException(GestError(ex, Me, strSQL))
        End Try

    End Function

    Public Overridable Function GetDatiPerStornoIvaEsigibilitaDifferita(ByVal strDitta As String, _
                                                                        ByVal sc_controp As String, _
                                                                        ByVal sc_annpar As String, _
                                                                        ByVal sc_alfpar As String, _
                                                                        ByVal sc_numpar As String, _
                                                                        ByVal sc_numrata As String, _
                                                                        ByVal sc_integr As String, _
                                                                        ByRef dResiduo As Decimal, _
                                                                        ByRef nContoSospes As Integer, _
                                                                        ByRef dImportoIvaSospes As Decimal, _
                                                                        ByRef dImportoFatt As Decimal, _
                                                                        ByRef dResiduoImpIvaSos As Decimal) As Boolean

        Dim strSQL As String = ""
        Dim dttTmpIvaEsigibilitàDifferita As Data.DataTable

        Try

            ' Open balance of the partita: the sum of sc_importo over all its unsettled
            ' instalments, not only instalment sc_numrata.
            strSQL = "SELECT sum(sc_importo) as residuo FROM scaden " & _
                "WHERE scaden.codditt = " & CStrSQL(strDitta) & " AND sc_conto = " & NTSCInt(sc_controp) & " AND sc_annpar = " & NTSCInt(sc_annpar) & " AND sc_alfpar = " & CStrSQL(sc_alfpar) & " AND sc_numpar = " & NTSCInt(sc_numpar) & " AND sc_integr = " & CStrSQL(sc_integr) & " AND sc_flsaldato = 'N'"

            dttTmpIvaEsigibilitàDifferita = OpenRecordset(strSQL)

            If dttTmpIvaEsigibilitàDifferita.Rows.Count > 0 Then
                dResiduo = NTSCDec(dttTmpIvaEsigibilitàDifferita.Rows(0).Item("residuo"))
            End If

            ' Suspended VAT: the sum of the moviva amounts of the registration that created the
            ' instalment, when its causale is type 'O'. The lowest VAT account found becomes
            ' nContoSospes, which the next two queries use, so this order must be kept.
            strSQL = "SELECT sum(mi_importo) as importoivasos, min(mi_conto) as contoivasos " & _
                    "FROM (scaden " & _
                    "INNER JOIN prinot ON scaden.codditt = prinot.codditt AND scaden.sc_datreg = prinot.pn_datreg AND scaden.sc_numreg = prinot.pn_numreg " & _
                    "INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc) " & _
                    "INNER JOIN moviva ON prinot.codditt = moviva.codditt and pn_datreg =  mi_datreg and pn_numreg = mi_numreg and pn_riga = mi_riga " & _
                    "WHERE scaden.codditt = " & CStrSQL(strDitta) & " AND sc_conto = " & NTSCInt(sc_controp) & " AND sc_annpar = " & NTSCInt(sc_annpar) & " AND sc_alfpar = " & CStrSQL(sc_alfpar) & " AND sc_numpar = " & NTSCInt(sc_numpar) & " AND sc_numrata = " & NTSCInt(sc_numrata) & " AND sc_integr = " & CStrSQL(sc_integr) & " AND tb_tipmov = 'O'"

            dttTmpIvaEsigibilitàDifferita = OpenRecordset(strSQL)

            If dttTmpIvaEsigibilitàDifferita.Rows.Count > 0 Then
                dImportoIvaSospes = NTSCDec(dttTmpIvaEsigibilitàDifferita.Rows(0).Item("importoivasos"))
                nContoSospes = NTSCInt(dttTmpIvaEsigibilitàDifferita.Rows(0).Item("contoivasos"))
            End If

            ' Invoice amount: the sum of pn_dare over all lines of that same creating
            ' registration.
            strSQL = "SELECT sum(pn_dare) as importofatt " & _
                     "FROM (scaden " & _
                     "INNER JOIN prinot ON scaden.codditt = prinot.codditt AND scaden.sc_datreg = prinot.pn_datreg AND scaden.sc_numreg = prinot.pn_numreg " & _
                     "INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc) " & _
                     "WHERE scaden.codditt = " & CStrSQL(strDitta) & " AND sc_conto = " & NTSCInt(sc_controp) & " AND sc_annpar = " & NTSCInt(sc_annpar) & " AND sc_alfpar = " & CStrSQL(sc_alfpar) & " AND sc_numpar = " & NTSCInt(sc_numpar) & " AND sc_numrata = " & NTSCInt(sc_numrata) & " AND sc_integr = " & CStrSQL(sc_integr) & " AND tb_tipmov = 'O'"

            dttTmpIvaEsigibilitàDifferita = OpenRecordset(strSQL)

            If dttTmpIvaEsigibilitàDifferita.Rows.Count > 0 Then
                dImportoFatt = NTSCDec(dttTmpIvaEsigibilitàDifferita.Rows(0).Item("importofatt"))
            End If

            ' Amount posted on the suspended account within the creating registration.
            strSQL = "SELECT sum(pn_importo) as dResiduoImpIvaSos " & _
                     "FROM (scaden " & _
                     "INNER JOIN prinot ON scaden.codditt = prinot.codditt AND scaden.sc_datreg = prinot.pn_datreg AND scaden.sc_numreg = prinot.pn_numreg " & _
                     "INNER JOIN tabcauc ON prinot.pn_causale = tabcauc.tb_codcauc) " & _
                     "WHERE scaden.codditt = " & CStrSQL(strDitta) & " AND sc_conto = " & NTSCInt(sc_controp) & " AND sc_annpar = " & NTSCInt(sc_annpar) & " AND sc_alfpar = " & CStrSQL(sc_alfpar) & " AND sc_numpar = " & NTSCInt(sc_numpar) & " AND sc_numrata = " & NTSCInt(sc_numrata) & " AND sc_integr = " & CStrSQL(sc_integr) & " AND pn_conto = " & nContoSospes & " AND tb_tipmov = 'O'"

            dttTmpIvaEsigibilitàDifferita = OpenRecordset(strSQL)

            If dttTmpIvaEsigibilitàDifferita.Rows.Count > 0 Then
                dResiduoImpIvaSos = NTSCDec(dttTmpIvaEsigibilitàDifferita.Rows(0).Item("dResiduoImpIvaSos"))
            End If

            ' Adds what the settling registrations (sc_dtsaldato, sc_rgsaldato) of any instalment
            ' of the partita posted on the suspended account. Output parameters are assigned only
            ' when a row comes back; otherwise they keep the caller's values.
            strSQL = "SELECT sum(pn_importo) as dResiduoImpIvaSos " & _
                     "FROM scaden " & _
                     "INNER JOIN prinot ON scaden.codditt = prinot.codditt AND scaden.sc_dtsaldato = prinot.pn_datreg AND scaden.sc_rgsaldato = prinot.pn_numreg " & _
                     "WHERE scaden.codditt = " & CStrSQL(strDitta) & " AND sc_conto = " & NTSCInt(sc_controp) & " AND sc_annpar = " & NTSCInt(sc_annpar) & " AND sc_alfpar = " & CStrSQL(sc_alfpar) & " AND sc_numpar = " & NTSCInt(sc_numpar) & " AND sc_integr = " & CStrSQL(sc_integr) & " AND pn_conto = " & nContoSospes

            dttTmpIvaEsigibilitàDifferita = OpenRecordset(strSQL)

            If dttTmpIvaEsigibilitàDifferita.Rows.Count > 0 Then
                dResiduoImpIvaSos = dResiduoImpIvaSos + NTSCDec(dttTmpIvaEsigibilitàDifferita.Rows(0).Item("dResiduoImpIvaSos"))
            End If

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        End Try

    End Function

#End Region

    Public Overridable Function GetAnacent2(ByVal strDitta As String, ByVal lContoCG As Integer, ByRef dttOut As DataTable) As Boolean
        ' LEGGI ANACENT2 COMPLETO DI CENTRI
        Dim strSQL As String = ""

        Try

            ' Returns every anacent2 row configured for the account, with its centres, unordered.
            strSQL = "SELECT * FROM anacent2 WHERE codditt = " & CStrSQL(strDitta) & " AND anc2_conto = " & lContoCG.ToString

            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        End Try

    End Function

    Public Overridable Function GetAnacent(ByVal strDitta As String, ByVal lContocg As Integer, ByRef dttAnacent As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            ' The INNER JOIN with anagca adds the accrual flag of each analytic account. anacent
            ' rows whose analytic account is missing from anagca are dropped.
            strSQL = "SELECT anacent.*, anagca.ac_accperi FROM " & _
            " ANACENT INNER JOIN anagca ON anagca.codditt = anacent.codditt and anagca.ac_conto = anacent.anc_contoca " & _
            " WHERE anagca.codditt = " & CStrSQL(strDitta) & " and anc_conto = " & lContocg.ToString
            dttAnacent = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL))

        End Try

    End Function

End Class
