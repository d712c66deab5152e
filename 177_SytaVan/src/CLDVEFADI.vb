' Builds and runs the SQL queries for deferred invoicing of warehouse documents (testmag,
' testmagc, movmag and anagra). It loads the documents to choose from, groups delivery documents
' into invoice heads, builds the print and export queries, deletes generated invoices and saves
' lists of selected accounts. CalcolaWhere is the shared filter builder: each loader appends its
' fragment right after its own "WHERE testmag.codditt = ..." clause. GetTestateNewDoc returns
' grouping rows whose xx_ columns (xx_tipork, xx_conto, xx_tipoconto, xx_tipobf, xx_datapag,
' xx_coddest, xx_contfatt) are the same columns GetTestateDDTfattura reads from the DataRow it
' receives to pick the documents of one invoice. Several methods first pass their arguments to
' CheckInvokeCustomFunction and return its result instead of running their own SQL when it reports
' True. Writes that span several statements open their own connection and transaction and roll
' back on failure.
Imports System.Reflection
Imports BasicFunct
Imports CLN__STD
Imports SytaVan.CLN__STD
Imports System.Collections.Generic

''' <summary>
''' Data-access class for deferred invoicing. It only builds SQL strings and hands them to the
''' inherited OpenRecordset and Execute helpers, so every method has the same shape: build the text,
''' run it, and wrap any exception in an NTSException that carries the SQL built so far.
''' </summary>
Public Class CLDVEFADI
    Inherits CLD__BASE


    ''' <summary>
    ''' Base SELECT for the selectable document list (DataSet/table "FADI"). Besides every testmag
    ''' column it adds constant columns: xx_seleziona 'S', xx_rielab 'N', and xx_conto taken from
    ''' an_descr1. GetQueryStampaPDF and GetTestmagMovmagPerFileConad later keep only the rows whose
    ''' xx_seleziona is still 'S'. The INNER JOIN drops any document whose tm_conto has no anagra
    ''' row for the same codditt.
    ''' </summary>
    Public strSelectFadi As String = "SELECT testmag.*, an_descr1 as xx_conto, 'S' as xx_seleziona, 'N' as xx_rielab FROM testmag " & _
                                      "INNER JOIN anagra ON testmag.codditt = anagra.codditt AND testmag.tm_conto = anagra.an_conto "


#Region "METODI PROPRIETA'"

    ''' <summary>
    ''' Returns a fragment of extra conditions, to be appended after an existing WHERE clause, that
    ''' several queries here share. Every condition it writes itself begins with " AND". An empty
    ''' result means no extra filter. The custom filter texts are passed to TraduciWhere together
    ''' with the string being built.
    ''' </summary>
    Public Overridable Function CalcolaWhere(ByVal strDitta As String, ByVal strWhereTestmag As String, ByVal strWhereAnagra As String, _
                                              ByVal nWhereLista As Integer, ByVal lWhereNumdocDa As Integer, ByVal lWhereNumdocA As Integer, ByVal strWhereSerieDa As String, _
                                              ByVal strWhereSerieA As String) As String

        'Copiata a parte da GetTestateNewDoc x inser17

        Dim strSQLUnion As String = ""
        Dim ex As Exception

        ' Series/number range has three cases. Series " " to "Z" with numbers 0 to 999999999 adds
        ' nothing. The same series at both ends (compared ignoring case) gives a BETWEEN on
        ' tm_numdoc for that series. Different series give three OR branches. Example: from A/100
        ' to C/50 matches series A with number 100 or higher, series C with number 50 or lower,
        ' and every document in series B, since B sorts between A and C.
        Try

            'Where in base alla lista selezionata
            If nWhereLista <> 0 Then
                ' The sign of nWhereLista chooses inclusion or exclusion, and its absolute value
                ' is the list code in listsel. Example: 3 keeps documents whose tm_conto is in
                ' list 3; -3 keeps those whose tm_conto is not in list 3.
                strSQLUnion &= " AND (tm_conto " & IIf(nWhereLista < 0, " NOT ", "").ToString & " IN (SELECT lse_conto FROM listsel WHERE codditt = " & CStrSQL(strDitta) & " AND lse_codlsel = " & Math.Abs(nWhereLista).ToString & "))"
            End If

            'Filtro x numero documento e serie
            If (strWhereSerieDa.ToString = " " And strWhereSerieA.ToString = "Z" And lWhereNumdocDa = 0 And lWhereNumdocA = 999999999) Then
                'Tutti i documenti

            ElseIf (strWhereSerieDa.ToUpper = strWhereSerieA.ToUpper) Then

                'Range solo nell'ambito della stessa serie
                strSQLUnion &= " AND (testmag.tm_numdoc BETWEEN " & lWhereNumdocDa & " AND " & lWhereNumdocA & ") AND testmag.tm_serie = " & CStrSQL(strWhereSerieDa.ToUpper)

            Else

                'Range che parte e termina su serie diverse
                strSQLUnion &= " AND ((testmag.tm_serie = " & CStrSQL(strWhereSerieDa.ToUpper) & " AND testmag.tm_numdoc >= " & lWhereNumdocDa & ") " & _
                               "OR (testmag.tm_serie = " & CStrSQL(strWhereSerieA.ToUpper) & " AND testmag.tm_numdoc <= " & lWhereNumdocA & ") " & _
                               "OR (testmag.tm_serie > " & CStrSQL(strWhereSerieDa.ToUpper) & " AND testmag.tm_serie < " & CStrSQL(strWhereSerieA.ToUpper) & "))"

            End If

            'Where personalizzati sui documenti
            TraduciWhere(strWhereTestmag, strSQLUnion)

            'Where personalizzati sui clienti
            TraduciWhere(strWhereAnagra, strSQLUnion)

            ' The custom document filters run through TraduciWhere first and the anagra filters
            ' second, both after the fixed range conditions.
            CalcolaWhere = strSQLUnion

        Catch ex

            Throw New NTSException(GestError(ex, Me, strSQLUnion, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Overload with no accounting filter: it passes "T" as strContab, which the full overload
    ''' reads as "any tm_flcont".
    ''' </summary>
    Public Overridable Function CaricaDoc(ByVal strDitta As String, ByVal strWhereTestmag As String, ByVal strWhereAnagra As String, _
                                          ByVal nWhereLista As Integer, ByVal lWhereNumdocDa As Integer, ByVal lWhereNumdocA As Integer, ByVal strWhereSerieDa As String, _
                                          ByVal strWhereSerieA As String, ByRef dsOut As DataSet, ByVal bProva As Boolean) As Boolean

        Try
            Return CaricaDoc(strDitta, strWhereTestmag, strWhereAnagra, nWhereLista, lWhereNumdocDa, lWhereNumdocA, strWhereSerieDa, _
                             strWhereSerieA, dsOut, bProva, "T")
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Loads the "FADI" document list into dsOut. A custom override, when one answers, supplies
    ''' both the return value and dsOut. Otherwise the rows come from strSelectFadi, filtered by
    ''' company, by CalcolaWhere (or the test condition) and by accounting status, and sorted by
    ''' document key.
    ''' </summary>
    Public Overridable Function CaricaDoc(ByVal strDitta As String, ByVal strWhereTestmag As String, ByVal strWhereAnagra As String, _
                                          ByVal nWhereLista As Integer, ByVal lWhereNumdocDa As Integer, ByVal lWhereNumdocA As Integer, ByVal strWhereSerieDa As String, _
                                          ByVal strWhereSerieA As String, ByRef dsOut As DataSet, ByVal bProva As Boolean, ByVal strContab As String) As Boolean

        Dim strSQL As String = ""
        Dim arlPassedParams As ArrayList
        Dim objCustRes As Object = Nothing
        Dim ex As Exception

        Try

            'Function Personalizzata
            arlPassedParams = New ArrayList(New Object() {strDitta, strWhereTestmag, strWhereAnagra, nWhereLista, lWhereNumdocDa, lWhereNumdocA, strWhereSerieDa, strWhereSerieA, dsOut, bProva, strContab})
            ' arlPassedParams holds the arguments in declaration order, so slot 8 is dsOut. The
            ' custom function can replace that slot, which is why it is read back before
            ' returning.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, arlPassedParams, objCustRes) Then
                dsOut = DirectCast(arlPassedParams(8), DataSet)
                Return CType(objCustRes, Boolean)
            Else


                strSQL = strSelectFadi & " WHERE testmag.codditt = " & CStrSQL(strDitta)

                ' With bProva set, the only filter after the company is tm_numdoc < 0, replacing
                ' every user filter, so the result has the strSelectFadi column layout with only
                ' negatively numbered documents.
                If bProva Then
                    strSQL &= " AND tm_numdoc < 0 "
                Else
                    strSQL &= CalcolaWhere(strDitta, strWhereTestmag, strWhereAnagra, nWhereLista, lWhereNumdocDa, lWhereNumdocA, strWhereSerieDa, strWhereSerieA)
                End If

                'BISOGNA CONFRONTARE ANCHE LA CONTABILIZZAZIONE
                If strContab <> "T" Then
                    ' Any value other than "T" filters on tm_flcont. For example "S" keeps only
                    ' documents whose tm_flcont is 'S'.
                    strSQL &= " AND tm_flcont = " & CStrSQL(strContab)
                End If

                ' The order tipork, anno, serie, numdoc is the full document key, so documents of
                ' one type and year come out grouped by series and in numeric order.
                strSQL &= " ORDER BY tm_tipork, tm_anno, tm_serie, tm_numdoc "

                'Carica recordset
                dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "FADI", Nothing)

                Return True

            End If

        Catch ex

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Reloads specific documents of one type, year and series for reprocessing. strNumdocSplit is
    ''' a comma-separated list of numbers. The query keeps the strSelectFadi layout, so the result
    ''' fits where CaricaDoc output is expected.
    ''' </summary>
    Public Overridable Function CaricaDocFileNuovoRielab(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, _
                                                         ByVal strNumdocSplit As String, ByRef dsOut As DataSet) As Boolean

        Dim strSQL As String = ""
        Dim strSplitNumdoc() As String = Nothing
        Dim i As Integer = 0
        Dim ex As Exception

        Try

            strSQL = strSelectFadi & _
                     " WHERE testmag.codditt = " & CStrSQL(strDitta) & " AND tm_tipork = " & CStrSQL(strTipork) & _
                              " AND tm_anno = " & nAnno.ToString & " AND tm_serie = " & CStrSQL(strSerie) & " AND ("

            ' Example: "12,15" gives the condition "( tm_numdoc = 12 OR  tm_numdoc = 15)". Each
            ' piece goes through CInt, so an empty string or a non-numeric piece throws before any
            ' SQL runs, and the error is rethrown from the Catch block.
            strSplitNumdoc = strNumdocSplit.Split(","c)

            For i = 0 To strSplitNumdoc.Length - 1
                ' " OR " is written only from the second number on, so no leading OR ever reaches
                ' the SQL.
                If i > 0 Then strSQL &= " OR "
                strSQL &= " tm_numdoc = " & CInt(strSplitNumdoc(i)).ToString
            Next
            strSQL &= ")"

            strSQL &= " ORDER BY tm_tipork, tm_anno, tm_serie, tm_numdoc "

            'Carica recordset
            dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "FADI", Nothing)

            Return True

        Catch ex

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Returns the movmag rows with zero price in the documents that match CalcolaWhere, so they
    ''' can be checked before invoicing. The join text strJoinTestmagMovmag comes from the base
    ''' class. The result holds only row keys, article and description, sorted by document and line.
    ''' </summary>
    Public Overridable Function GetRighePrezziZeroNewDoc(ByVal strDitta As String, ByVal strWhereTestmag As String, ByVal strWhereAnagra As String, _
                                                         ByVal nWhereLista As Integer, ByVal lWhereNumdocDa As Integer, ByVal lWhereNumdocA As Integer, _
                                                         ByVal strWhereSerieDa As String, ByVal strWhereSerieA As String, _
                                                         ByVal strCheckRighe As String, ByRef dttOut As DataTable) As Boolean

        'Copiata a parte da GetTestateNewDoc x inserita17
        'Per poter richiamare tutto insieme il vecchio metodo GetTestateNewDoc

        Dim strSQLUnion As String = ""
        Dim ex As Exception

        Try

            strSQLUnion = "SELECT mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_descr " & _
                                  "FROM ((((" & strJoinTestmagMovmag & ") " & _
                                  "INNER JOIN anagra ON anagra.codditt = testmag.codditt AND anagra.an_conto = testmag.tm_conto) " & _
                                  "INNER JOIN artico ON movmag.codditt = artico.codditt AND movmag.mm_codart = artico.ar_codart)  " & _
                                  "LEFT JOIN tabpaga ON testmag.tm_codpaga = tabpaga.tb_codpaga) " & _
                                  "LEFT JOIN tabtpbf ON testmag.codditt = tabtpbf.codditt AND testmag.tm_tipobf = tabtpbf.tb_codtpbf " & _
                                  "WHERE testmag.codditt = " & CStrSQL(strDitta)


            'Where di controllo x il prezzo
            strSQLUnion &= CalcolaWhere(strDitta, strWhereTestmag, strWhereAnagra, nWhereLista, lWhereNumdocDa, lWhereNumdocA, strWhereSerieDa, strWhereSerieA)

            ' Rows with mm_stasino 'N' or 'B' are never reported, and neither are rows whose
            ' mm_flkit is 'A' or 'T'.
            strSQLUnion &= " AND movmag.mm_prezzo = 0 AND movmag.mm_stasino <> 'N' AND movmag.mm_stasino <> 'B' " & _
                           " AND movmag.mm_flkit NOT IN ('A', 'T')"

            ' strCheckRighe adds at most one extra condition: "1" skips article code 'D', "2"
            ' skips articles whose ar_stainv is 'N', and "3" skips rows with zero quantity. Any
            ' other value adds nothing.
            Select Case strCheckRighe
                Case "1"
                    strSQLUnion &= " AND movmag.mm_codart <> 'D'"
                Case "2"
                    strSQLUnion &= " AND artico.ar_stainv <> 'N'"
                Case "3"
                    strSQLUnion &= " AND movmag.mm_quant <> 0"
            End Select

            strSQLUnion &= " ORDER BY tm_tipork, tm_anno, tm_serie, tm_numdoc, mm_riga "

            dttOut = OpenRecordset(strSQLUnion)

            Return True

        Catch ex

            Throw New NTSException(GestError(ex, Me, strSQLUnion, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Loads the delivery documents that match CalcolaWhere, with descriptive xx_ columns from the
    ''' lookup tables (payment, document type, bank, both agents, VAT exemption, invoice account,
    ''' destination). Here xx_seleziona starts at 'N', unlike strSelectFadi, where it starts at 'S'.
    ''' </summary>
    Public Overridable Function GetDDTDaElab(ByVal strDitta As String, ByVal strWhereTestmag As String, ByVal strWhereAnagra As String, _
                                             ByVal nWhereLista As Integer, ByVal lWhereNumdocDa As Integer, ByVal lWhereNumdocA As Integer, _
                                             ByVal strWhereSerieDa As String, ByVal strWhereSerieA As String, _
                                             ByVal strCheckRighe As String, ByRef dttOut As DataTable) As Boolean

        'Carica i ddt inseriti a mano che non hanno elementi da verificare 

        Dim strSQLUnion As String = ""
        Dim strCampiRotturaPers As String = ""
        Dim ex As Exception

        Try

            ' CampiRotturaPers is a comma-separated list of extra column names from the
            ' Bsvefadi/Opzioni settings. The same value is read in GetTestateNewDoc and
            ' GetTestateDDTfattura, so the extra columns selected here match the extra conditions
            ' applied there.
            strCampiRotturaPers = GetSettingBus("Bsvefadi", "Opzioni", ".", "CampiRotturaPers", "", " ", "").Trim

            'Carica recordset

            strSQLUnion = "SELECT 'N' as xx_seleziona, testmag.*, anagra.an_descr1 as xx_conto, tb_despaga as xx_codpaga, " & _
                                 " tb_destpbf as xx_codtpbf, tb_desbanc as xx_codbanc, tabcage.tb_descage as xx_codagen, " & _
                                 " tabcage2.tb_descage as xx_codagen2, tb_desciva as xx_codese, anagraf.an_descr1 as xx_contfatt, " & _
                                 " dd_nomdest as xx_coddest, tm_cup, tm_cig, tm_riferimpa, tm_dianno, tm_dinumero "

            ' The setting text goes into the column list unchanged, so the names in it must
            ' resolve against the joined tables.
            If strCampiRotturaPers.Trim <> "" Then strSQLUnion &= ", " & strCampiRotturaPers

            strSQLUnion &= " FROM testmag INNER JOIN testmagc ON testmag.codditt = testmagc.codditt AND testmag.tm_tipork = testmagc.tm_tipork AND testmag.tm_anno = testmagc.tm_anno AND testmag.tm_serie = testmagc.tm_serie AND testmag.tm_numdoc = testmagc.tm_numdoc" & _
                                " INNER JOIN anagra ON anagra.codditt = testmag.codditt AND anagra.an_conto = testmag.tm_conto " & _
                                " LEFT JOIN destdiv ON destdiv.codditt = testmag.codditt AND destdiv.dd_conto = testmag.tm_conto AND destdiv.dd_coddest = testmag.tm_coddest " & _
                                " LEFT JOIN anagra as anagraf ON anagraf.codditt = testmag.codditt AND anagraf.an_conto = testmag.tm_contfatt " & _
                                " LEFT JOIN tabpaga ON testmag.tm_codpaga = tabpaga.tb_codpaga " & _
                                " LEFT JOIN tabciva ON testmag.tm_codese = tabciva.tb_codciva " & _
                                " LEFT JOIN tabtpbf ON testmag.codditt = tabtpbf.codditt AND testmag.tm_tipobf = tabtpbf.tb_codtpbf" & _
                                " LEFT JOIN tabcage ON testmag.codditt = tabcage.codditt AND testmag.tm_codagen = tabcage.tb_codcage" & _
                                " LEFT JOIN tabcage as tabcage2 ON testmag.codditt = tabcage2.codditt AND testmag.tm_codagen2 = tabcage2.tb_codcage" & _
                                " LEFT JOIN tabbanc ON testmag.codditt = tabbanc.codditt AND testmag.tm_codbanc = tabbanc.tb_codbanc" & _
                                " WHERE testmag.codditt = " & CStrSQL(strDitta)


            ' anagra is joined twice here (anagra and the alias anagraf), so an unqualified an_
            ' column would be ambiguous. Every "an_" in both custom filters is rewritten as
            ' "anagra.an_", tying them to the document's own account.
            strSQLUnion &= CalcolaWhere(strDitta, strWhereTestmag.Replace("an_", "anagra.an_"), strWhereAnagra.Replace("an_", "anagra.an_"), nWhereLista, lWhereNumdocDa, lWhereNumdocA, strWhereSerieDa, strWhereSerieA)

            dttOut = OpenRecordset(strSQLUnion)

            Return True

        Catch ex

            Throw New NTSException(GestError(ex, Me, strSQLUnion, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Overload that does not force a payment date: it passes False and an empty date to the full
    ''' version.
    ''' </summary>
    Public Overridable Function GetTestateNewDoc(ByVal strDitta As String, ByVal bUsaContoFatt As Boolean, ByVal strUsaContoFattDoc As String, _
                                                 ByVal bIgnoraTipobf As Boolean, ByVal strTipoFatturazione As String, _
                                                 ByVal bOrdinaPerNumdoc As Boolean, ByVal strWhereTestmag As String, ByVal strWhereAnagra As String, _
                                                 ByVal nWhereLista As Integer, ByVal lWhereNumdocDa As Integer, ByVal lWhereNumdocA As Integer, _
                                                 ByVal strWhereSerieDa As String, ByVal strWhereSerieA As String, ByRef dttOut As DataTable) As Boolean

        Try
            Return GetTestateNewDoc(strDitta, bUsaContoFatt, strUsaContoFattDoc, _
                                                 bIgnoraTipobf, strTipoFatturazione, _
                                                 bOrdinaPerNumdoc, strWhereTestmag, strWhereAnagra, _
                                                 nWhereLista, lWhereNumdocDa, lWhereNumdocA, _
                                                 strWhereSerieDa, strWhereSerieA, dttOut, False, "")
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Builds the invoice grouping rows. Each row is one set of head values (account, agents,
    ''' document type, payment, discounts, currency, bank, public-administration references and the
    ''' custom break fields). All the delivery documents that share those values become one invoice.
    ''' Three SELECTs joined by UNION ALL cover the three anagra an_fatt cases.
    ''' </summary>
    Public Overridable Function GetTestateNewDoc(ByVal strDitta As String, ByVal bUsaContoFatt As Boolean, ByVal strUsaContoFattDoc As String, _
                                                 ByVal bIgnoraTipobf As Boolean, ByVal strTipoFatturazione As String, _
                                                 ByVal bOrdinaPerNumdoc As Boolean, ByVal strWhereTestmag As String, ByVal strWhereAnagra As String, _
                                                 ByVal nWhereLista As Integer, ByVal lWhereNumdocDa As Integer, ByVal lWhereNumdocA As Integer, _
                                                 ByVal strWhereSerieDa As String, ByVal strWhereSerieA As String, ByRef dttOut As DataTable, _
                                                 ByVal bForzaDataDiversa As Boolean, ByVal strDataDiversa As String) As Boolean

        Dim strSQLUnion As String = ""
        Dim strContoFattuum As String = ""
        Dim strCampiRotturaPers As String = ""

        Dim arlPassedParams As ArrayList
        Dim objCustRes As Object = Nothing
        Dim ex As Exception

        Try

            ' Read before the custom-function check, so the setting is read even when an override
            ' handles the call.
            strCampiRotturaPers = GetSettingBus("Bsvefadi", "Opzioni", ".", "CampiRotturaPers", "", " ", "").Trim

            'Function Personalizzata
            arlPassedParams = New ArrayList(New Object() {strDitta, bUsaContoFatt, strUsaContoFattDoc, bIgnoraTipobf, strTipoFatturazione, _
                                                          bOrdinaPerNumdoc, strWhereTestmag, strWhereAnagra, nWhereLista, _
                                                          lWhereNumdocDa, lWhereNumdocA, strWhereSerieDa, strWhereSerieA, dttOut, bForzaDataDiversa, _
                                                          strDataDiversa})

            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, arlPassedParams, objCustRes) Then
                ' Slot 13 of arlPassedParams is dttOut, read back because the custom function may
                ' replace it.
                dttOut = DirectCast(arlPassedParams(13), DataTable)
                Return CType(objCustRes, Boolean)
            Else

                ' With bForzaDataDiversa, the documents in range whose payment code has
                ' tb_ggcalend 'A' or 'B' and tb_decpaga 4 get tm_datapag overwritten before the
                ' select runs. That new date then appears in xx_datapag, which shows tm_datapag
                ' only when tb_decpaga is 3 or 4. Execute is called without a connection argument
                ' here, unlike the writes in CancellaFattura.
                If bForzaDataDiversa Then
                    strSQLUnion = "UPDATE testmag SET tm_datapag = " & CDataSQL(strDataDiversa) & " FROM testmag " & _
                                  "INNER JOIN anagra ON testmag.codditt = anagra.codditt AND testmag.tm_conto = anagra.an_conto  " & _
                                  "INNER JOIN tabpaga ON testmag.tm_codpaga = tabpaga.tb_codpaga  " & _
                                  "LEFT JOIN tabtpbf ON testmag.tm_tipobf = tabtpbf.tb_codtpbf AND testmag.codditt = tabtpbf.codditt " & _
                                  "WHERE testmag.codditt = " & CStrSQL(strDitta) & " AND tabpaga.tb_ggcalend IN ('A', 'B')  AND tabpaga.tb_decpaga = 4 " & _
                                  CalcolaWhere(strDitta, strWhereTestmag, strWhereAnagra, nWhereLista, lWhereNumdocDa, lWhereNumdocA, strWhereSerieDa, strWhereSerieA)

                    Execute(strSQLUnion)
                End If

                'Costruzione Select x zoom testate
                If strUsaContoFattDoc = "-1" Or strUsaContoFattDoc = "2" Then
                    strContoFattuum = "CASE WHEN tm_contfatt = 0 THEN tm_conto ELSE tm_contfatt END As xx_conto, " & _
                                      "CASE WHEN tm_contfatt = 0 THEN 'T' ELSE 'A' END AS xx_tipoconto"
                Else
                    If bUsaContoFatt Then
                        strContoFattuum = "CASE WHEN an_contfatt = 0 THEN tm_conto ELSE an_contfatt END As xx_conto, " & _
                                          " CASE WHEN an_contfatt = 0 THEN 'T' ELSE 'A' END AS xx_tipoconto"
                    Else
                        strContoFattuum = "tm_conto As xx_conto, 'T' As xx_tipoconto"
                    End If
                End If

                ' First block: accounts whose an_fatt is neither 'B' nor 'D'. DISTINCT collapses
                ' their documents to one row per combination of head values. The document key
                ' columns are blank or zero, and xx_coddest is -1, so destinations are not split.
                ' Flags are normalised to 'S' or 'N' so that null and blank values group together.
                strSQLUnion = "SELECT DISTINCT " & strContoFattuum & ", tm_codagen, tm_codagen2, " & _
                         IIf(bIgnoraTipobf, "0 as xx_tipobf, ", "tm_tipobf as xx_tipobf, ").ToString & _
                         " tm_codpaga, tm_codpaga2, tm_codese, tm_scont1, tm_scont2, tm_scopag, tm_valuta, tm_cambio, " & _
                         "CASE WHEN tm_scorpo='S' THEN 'S' ELSE 'N' END AS xx_scorpo, " & _
                         "CASE WHEN tb_decpaga<>3 and tb_decpaga<>4 THEN Null ELSE tm_datapag END AS xx_datapag, " & _
                         "CASE WHEN tm_flspinc='S' THEN 'S' ELSE 'N' END AS xx_flspinc, " & _
                         "CASE WHEN tm_flbolli='S' THEN 'S' ELSE 'N' END AS xx_flbolli, "

                strSQLUnion &= "tm_abi, tm_cab, " & _
                               "' ' AS xx_tipork, 0 AS xx_anno, ' ' AS xx_serie, " & _
                               "0 AS xx_numdoc, -1 as xx_coddest, " & _
                               " tm_codbanc As xx_codbanc, " & IIf(strUsaContoFattDoc = "1", "tm_contfatt", "0").ToString & " as xx_contfatt, " & _
                               " tm_cup, tm_cig, tm_riferimpa, tm_dianno, tm_dinumero "

                If strCampiRotturaPers.Trim <> "" Then strSQLUnion &= ", " & strCampiRotturaPers

                strSQLUnion &= " FROM (((anagra INNER JOIN testmag ON anagra.an_conto = testmag.tm_conto AND anagra.codditt = testmag.codditt)" & _
                               " INNER JOIN TESTMAGC ON testmag.codditt = testmagc.codditt AND testmag.tm_tipork = testmagc.tm_tipork" & _
                               " AND testmag.tm_anno = testmagc.tm_anno AND testmag.tm_serie = testmagc.tm_serie AND testmag.tm_numdoc = testmagc.tm_numdoc)  " & _
                               "LEFT JOIN tabpaga ON testmag.tm_codpaga = tabpaga.tb_codpaga)  " & _
                               "LEFT JOIN tabtpbf ON testmag.tm_tipobf = tabtpbf.tb_codtpbf AND testmag.codditt = tabtpbf.codditt" & _
                               " WHERE testmag.codditt = " & CStrSQL(strDitta) & CalcolaWhere(strDitta, strWhereTestmag, strWhereAnagra, nWhereLista, lWhereNumdocDa, lWhereNumdocA, strWhereSerieDa, strWhereSerieA) & _
                               " AND an_fatt <> 'B' AND an_fatt <> 'D' "

                ' UNION ALL matches columns by position. All three blocks must therefore list the
                ' same columns in the same order, including the custom break fields that each of
                ' them appends.
                strSQLUnion &= "UNION ALL "

                ' Second block, without DISTINCT: accounts whose an_fatt equals
                ' strTipoFatturazione get one row per document, with the real tipork, anno, serie
                ' and numdoc in the xx_ key columns. A non-blank xx_tipork is what sends
                ' GetTestateDDTfattura down its single-document branch. Flags are copied as stored
                ' rather than normalised.
                strSQLUnion &= "SELECT " & strContoFattuum & ", tm_codagen, tm_codagen2, " & _
                         IIf(bIgnoraTipobf, "0 as xx_tipobf, ", "tm_tipobf as xx_tipobf, ").ToString & _
                         " tm_codpaga, tm_codpaga2, tm_codese, tm_scont1, tm_scont2, tm_scopag, tm_valuta, tm_cambio, " & _
                         "tm_scorpo AS xx_scorpo, " & _
                         "CASE WHEN tb_decpaga<>3 and tb_decpaga<>4 THEN Null ELSE tm_datapag END AS xx_datapag, " & _
                         "tm_flspinc AS xx_flspinc, tm_flbolli AS xx_flbolli, "

                strSQLUnion &= "tm_abi, tm_cab, " & _
                               "testmag.tm_tipork AS xx_tipork, testmag.tm_anno AS xx_anno, testmag.tm_serie AS xx_serie, " & _
                               " testmag.tm_numdoc AS xx_numdoc, -1 as xx_coddest, tm_codbanc As xx_codbanc, " & IIf(strUsaContoFattDoc = "1", "tm_contfatt", "0").ToString & " as xx_contfatt, " & _
                               " tm_cup, tm_cig, tm_riferimpa, tm_dianno, tm_dinumero "

                If strCampiRotturaPers.Trim <> "" Then strSQLUnion &= ", " & strCampiRotturaPers

                strSQLUnion &= " FROM (((anagra INNER JOIN testmag ON anagra.an_conto = testmag.tm_conto AND anagra.codditt = testmag.codditt)" & _
                               " INNER JOIN TESTMAGC ON testmag.codditt = testmagc.codditt AND testmag.tm_tipork = testmagc.tm_tipork" & _
                               " AND testmag.tm_anno = testmagc.tm_anno AND testmag.tm_serie = testmagc.tm_serie AND testmag.tm_numdoc = testmagc.tm_numdoc)  " & _
                               "LEFT JOIN tabpaga ON testmag.tm_codpaga = tabpaga.tb_codpaga)  " & _
                               "LEFT JOIN tabtpbf ON testmag.tm_tipobf = tabtpbf.tb_codtpbf AND testmag.codditt = tabtpbf.codditt" & _
                               " WHERE testmag.codditt = " & CStrSQL(strDitta) & CalcolaWhere(strDitta, strWhereTestmag, strWhereAnagra, nWhereLista, lWhereNumdocDa, lWhereNumdocA, strWhereSerieDa, strWhereSerieA) & _
                               " AND an_fatt = " & CStrSQL(strTipoFatturazione) & " "

                strSQLUnion &= "UNION ALL "

                ' Third block: accounts with an_fatt 'D' are grouped like the first block, but
                ' with the real tm_coddest in xx_coddest instead of -1, so each delivery
                ' destination becomes its own invoice.
                strSQLUnion &= "SELECT DISTINCT tm_conto AS xx_conto, 'T' As xx_tipoconto, tm_codagen, tm_codagen2, " & _
                     IIf(bIgnoraTipobf, "0 as xx_tipobf, ", "tm_tipobf as xx_tipobf, ").ToString & _
                     " tm_codpaga, tm_codpaga2, tm_codese, tm_scont1, tm_scont2, tm_scopag, tm_valuta, tm_cambio, " & _
                     "CASE WHEN tm_scorpo='S' THEN 'S' ELSE 'N' END AS xx_scorpo, " & _
                     "CASE WHEN tb_decpaga<>3 and tb_decpaga<>4 THEN Null ELSE tm_datapag END AS xx_datapag, " & _
                     "CASE WHEN tm_flspinc='S' THEN 'S' ELSE 'N' END AS xx_flspinc, " & _
                     "CASE WHEN tm_flbolli='S' THEN 'S' ELSE 'N' END AS xx_flbolli, "

                strSQLUnion &= "tm_abi, tm_cab, " & _
                               "' ' AS xx_tipork, 0 AS xx_anno, ' ' AS xx_serie, " & _
                               "0 AS xx_numdoc, tm_coddest as xx_coddest, tm_codbanc As xx_codbanc, " & IIf(strUsaContoFattDoc = "1", "tm_contfatt", "0").ToString & " as xx_contfatt, " & _
                               " tm_cup, tm_cig, tm_riferimpa, tm_dianno, tm_dinumero "

                If strCampiRotturaPers.Trim <> "" Then strSQLUnion &= ", " & strCampiRotturaPers

                strSQLUnion &= " FROM (((anagra INNER JOIN testmag ON anagra.an_conto = testmag.tm_conto AND anagra.codditt = testmag.codditt)" & _
                     " INNER JOIN TESTMAGC ON testmag.codditt = testmagc.codditt AND testmag.tm_tipork = testmagc.tm_tipork" & _
                     " AND testmag.tm_anno = testmagc.tm_anno AND testmag.tm_serie = testmagc.tm_serie AND testmag.tm_numdoc = testmagc.tm_numdoc)  " & _
                     "LEFT JOIN tabpaga ON testmag.tm_codpaga = tabpaga.tb_codpaga)  " & _
                     "LEFT JOIN tabtpbf ON testmag.tm_tipobf = tabtpbf.tb_codtpbf AND testmag.codditt = tabtpbf.codditt" & _
                     " WHERE testmag.codditt = " & CStrSQL(strDitta) & CalcolaWhere(strDitta, strWhereTestmag, strWhereAnagra, nWhereLista, lWhereNumdocDa, lWhereNumdocA, strWhereSerieDa, strWhereSerieA) & _
                     " AND an_fatt = 'D' "

                ' bOrdinaPerNumdoc sorts by the document key first. Grouped rows have anno 0 and a
                ' blank serie, so they come before the per-document rows. Otherwise rows are
                ' sorted by account.
                If bOrdinaPerNumdoc Then
                    strSQLUnion &= "ORDER BY xx_anno, xx_serie, xx_numdoc, xx_conto "
                Else
                    strSQLUnion &= "ORDER BY xx_conto, xx_anno, xx_serie, xx_numdoc "
                End If

                'solo X Conto , Anno, Serie, Numdoc
                dttOut = OpenRecordset(strSQLUnion)

                Return True

            End If

        Catch ex
            Throw New NTSException(GestError(ex, Me, strSQLUnion, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Receives one grouping row from GetTestateNewDoc in dtrFiltri and loads the testmag rows that
    ''' make up its invoice, ordered by document date. A non-blank xx_tipork selects one named
    ''' document that is not yet invoiced. A blank xx_tipork turns every grouping value of the row
    ''' into an equality condition.
    ''' </summary>
    Public Overridable Function GetTestateDDTfattura(ByVal strDitta As String, ByRef dtrFiltri As DataRow, ByVal strUsaContoFattDoc As String, _
                                                     ByVal bIgnoraTipobf As Boolean, _
                                                     ByVal strWhereTestmag As String, ByVal strWhereAnagra As String, _
                                                     ByVal nWhereLista As Integer, ByVal lWhereNumdocDa As Integer, ByVal lWhereNumdocA As Integer, _
                                                     ByVal strWhereSerieDa As String, ByVal strWhereSerieA As String, ByRef dttDDT As DataTable) As Boolean

        'APRE DOCUMENTO PROVENIENTE DALLA SELEZIONE DI UNA O PIU' RIGHE DAL PRIMO ZOOM

        Dim strSQL As String = ""
        Dim strCampiRotturaPers As String = ""
        Dim strCampo As String = ""

        Dim ex As Exception

        Try

            strCampiRotturaPers = GetSettingBus("Bsvefadi", "Opzioni", ".", "CampiRotturaPers", "", " ", "").Trim

            'GESTITE TUTTE LE CONDIZIONI DI RAGGRUPPAMENTO DELLE RIGHE IN FATTURA
            'ANCHE IN SOSTITUZIONE DEI METODI GetTestateDDTDiv e GetTestateDDTSenzaDiv che
            'OLTRE AL CONSUMO DI TEMPO GENERE INCOERENZE DI DATI

            strSQL = " SELECT TESTMAG.*  FROM ((testmag INNER JOIN anagra ON testmag.codditt = anagra.codditt AND testmag.tm_conto = anagra.an_conto)" & _
                     " INNER JOIN testmagc ON testmag.codditt = testmagc.codditt AND testmag.tm_tipork = testmagc.tm_tipork AND testmag.tm_anno = testmagc.tm_anno" & _
                                " AND testmag.tm_serie = testmagc.tm_serie AND testmag.tm_numdoc = testmagc.tm_numdoc)" & _
                                " INNER JOIN tabtpbf ON testmag.codditt = tabtpbf.codditt AND testmag.tm_tipobf = tabtpbf.tb_codtpbf "

            ' The exact document key (tipork, anno, serie, numdoc) is taken from the xx_ columns
            ' filled by the second UNION block of GetTestateNewDoc. tm_flfatt <> 'S' skips a
            ' document that has already been invoiced.
            If dtrFiltri("xx_tipork").ToString <> " " Then

                'Caso Documento A/N/E seleziona riga dallo zoom e riconverte in F/D
                strSQL &= " WHERE testmag.codditt = " & CStrSQL(strDitta) & _
                              " AND tm_flfatt <> 'S' AND testmag.tm_tipork = " & CStrSQL(dtrFiltri("xx_tipork")) & " AND testmag.tm_anno = " & dtrFiltri("xx_anno").ToString & _
                              " AND testmag.tm_serie = " & CStrSQL(dtrFiltri("xx_serie")) & " AND testmag.tm_numdoc = " & dtrFiltri("xx_numdoc").ToString

                strSQL &= CalcolaWhere(strDitta, strWhereTestmag, strWhereAnagra, nWhereLista, lWhereNumdocDa, lWhereNumdocA, strWhereSerieDa, strWhereSerieA)

            Else

                'Caso di seleziona ddt da elaborare

                strSQL &= " WHERE testmag.codditt = " & CStrSQL(strDitta) & _
                              " AND tm_codagen = " & NTSCInt(dtrFiltri("tm_codagen")).ToString & " AND tm_codagen2 = " & NTSCInt(dtrFiltri("tm_codagen2")).ToString & _
                              " AND tm_codpaga = " & NTSCInt(dtrFiltri("tm_codpaga")).ToString & " AND tm_codpaga2 = " & NTSCInt(dtrFiltri("tm_codpaga2")).ToString & _
                              " AND tm_codese = " & NTSCInt(dtrFiltri("tm_codese")).ToString & " AND tm_scont1 = " & CDblSQL(NTSCDec(dtrFiltri("tm_scont1"))) & _
                              " AND tm_scont2 = " & CDblSQL(NTSCDec(dtrFiltri("tm_scont2"))) & _
                              " AND tm_scopag = " & CDblSQL(NTSCDec(dtrFiltri("tm_scopag"))) & " AND tm_valuta = " & NTSCInt(dtrFiltri("tm_valuta")).ToString & _
                              " AND tm_abi = " & NTSCInt(dtrFiltri("tm_abi")).ToString & " AND tm_cab = " & NTSCInt(dtrFiltri("tm_cab")).ToString & _
                              " AND tm_cambio = " & CDblSQL(NTSCDec(dtrFiltri("tm_cambio"))) & " AND tm_codbanc = " & NTSCInt(dtrFiltri("xx_codbanc")).ToString & _
                              " AND isnull(tm_cup, '') = " & CStrSQL(NTSCStr(dtrFiltri("tm_cup"))) & _
                              " AND isnull(tm_cig, '') = " & CStrSQL(NTSCStr(dtrFiltri("tm_cig"))) & _
                              " AND isnull(tm_riferimpa, '') = " & CStrSQL(NTSCStr(dtrFiltri("tm_riferimpa"))) & _
                              " AND tm_dianno = " & NTSCInt(dtrFiltri("tm_dianno")).ToString & _
                              " AND tm_dinumero = " & NTSCInt(dtrFiltri("tm_dinumero")).ToString

                ' Applies the same CampiRotturaPers list that GetTestateNewDoc added as columns.
                ' Names absent from dtrFiltri's table are skipped. The comparison literal depends
                ' on the column's .NET type: strings are quoted with CStrSQL, dates go through
                ' CDataSQL, and everything else goes through CDblSQL. A DBNull value becomes "is
                ' null" instead of an equality.
                If strCampiRotturaPers.Trim <> "" Then

                    For Each strCampo In strCampiRotturaPers.Split(","c)

                        strCampo = strCampo.Trim

                        If strCampo.Trim <> "" And dtrFiltri.Table.Columns.Contains(strCampo) Then

                            Select Case dtrFiltri.Table.Columns(strCampo).DataType.ToString
                                Case "System.String"
                                    If dtrFiltri(strCampo).Equals(DBNull.Value) Then
                                        strSQL &= " AND " & strCampo & " is null"
                                    Else
                                        strSQL &= " AND " & strCampo & " = " & CStrSQL(dtrFiltri(strCampo).ToString)
                                    End If
                                Case "System.DateTime"
                                    If dtrFiltri(strCampo).Equals(DBNull.Value) Then
                                        strSQL &= " AND " & strCampo & " is null"
                                    Else
                                        strSQL &= " AND " & strCampo & " = " & CDataSQL(dtrFiltri(strCampo).ToString)
                                    End If
                                Case Else
                                    If dtrFiltri(strCampo).Equals(DBNull.Value) Then
                                        strSQL &= " AND " & strCampo & " is null"
                                    Else
                                        strSQL &= " AND " & strCampo & " = " & CDblSQL(dtrFiltri(strCampo).ToString)
                                    End If
                            End Select

                        End If

                    Next

                End If

                strSQL &= CalcolaWhere(strDitta, strWhereTestmag, strWhereAnagra, nWhereLista, lWhereNumdocDa, lWhereNumdocA, strWhereSerieDa, strWhereSerieA)

                ' Mirrors the account choice in GetTestateNewDoc. 'T' means xx_conto holds
                ' tm_conto. Otherwise it holds tm_contfatt when strUsaContoFattDoc is "-1" or "2",
                ' and an_contfatt in the remaining cases.
                If dtrFiltri("xx_tipoconto").ToString = "T" Then
                    strSQL &= " AND tm_conto = " & NTSCInt(dtrFiltri("xx_conto")).ToString
                Else
                    If Not (strUsaContoFattDoc = "-1" Or strUsaContoFattDoc = "2") Then
                        strSQL &= " AND an_contfatt = " & NTSCInt(dtrFiltri("xx_conto")).ToString
                    Else
                        strSQL &= " AND tm_contfatt = " & NTSCInt(dtrFiltri("xx_conto")).ToString
                    End If
                End If

                ' A value of 0 here comes from bIgnoraTipobf, and then any document type is
                ' accepted.
                If NTSCInt(dtrFiltri("xx_tipobf")) <> 0 Then
                    strSQL &= " AND tm_tipobf = " & NTSCInt(dtrFiltri("xx_tipobf")).ToString
                End If

                ' The flag was normalised to 'S' or 'N', so 'N' has to match anything that is not
                ' 'S', blanks and other values included.
                If dtrFiltri("xx_scorpo").ToString = "S" Then
                    strSQL &= " AND tm_scorpo = " & "'S'"
                Else
                    strSQL &= " AND tm_scorpo <> " & "'S'"
                End If

                ' xx_datapag is NULL unless the payment code has tb_decpaga 3 or 4, so the payment
                ' date is compared only for those codes.
                If NTSCStr(dtrFiltri("xx_datapag")).Trim <> "" Then
                    strSQL &= " AND tm_datapag = " & CDataSQL(NTSCDate(dtrFiltri("xx_datapag")))
                End If

                If dtrFiltri("xx_flspinc").ToString = "S" Then
                    strSQL &= " AND tm_flspinc = " & "'S'"
                Else
                    strSQL &= " AND tm_flspinc <> " & "'S'"
                End If

                If dtrFiltri("xx_flbolli").ToString = "S" Then
                    strSQL &= " AND tm_flbolli = " & "'S'"
                Else
                    strSQL &= " AND tm_flbolli <> " & "'S'"
                End If

                ' -1 is the "any destination" marker written by the first two UNION blocks. Only
                ' the an_fatt 'D' block carries a real destination to match.
                If NTSCInt(dtrFiltri("xx_coddest")) <> -1 Then
                    strSQL &= " AND tm_coddest = " & NTSCInt(dtrFiltri("xx_coddest")).ToString
                End If

                If strUsaContoFattDoc = "1" Then
                    strSQL &= " AND tm_contfatt = " & NTSCInt(dtrFiltri("xx_contfatt")).ToString
                End If

            End If

            strSQL &= " ORDER BY tm_datdoc, testmag.tm_tipork, testmag.tm_serie, testmag.tm_numdoc "

            'Carica recordset
            dttDDT = OpenRecordset(strSQL)

            Return True

        Catch ex
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Returns the detail query for printing the selected invoices of dttFadi one source document
    ''' per group. Through strQueryGetDocUnico it also returns a query that is grouped only on
    ''' tipork, currency and scorpo. At least one row must have xx_seleziona 'S', otherwise indexing
    ''' the empty Select result throws.
    ''' </summary>
    Public Overridable Function GetQueryStampaPDF(ByVal strDitta As String, ByRef dttFadi As DataTable, ByRef strQueryGetDocUnico As String) As String

        'PER LA STAMPA PDF SPLITTA LE FATTURE PER DOCUMENTO ORIGINARIO

        Dim strSQLGroup As String = ""
        Dim strSQLData As String = ""
        Dim i As Integer = 0
        Dim drwSelectNumdoc() As DataRow = Nothing
        Dim intNumDocDa As Integer = 0, intNumDocA As Integer = 0
        Dim strSerieDa As String = "", strSerieA As String = ""
        Dim ex As Exception

        Try

            ' The four Select calls take the smallest and largest tm_numdoc and tm_serie among the
            ' selected rows, which gives range bounds ahead of the exact OR list. Example:
            ' selected A/5, A/9 and B/2 give numbers 2 to 9 and series A to B, then "(A,5) OR
            ' (A,9) OR (B,2)".
            intNumDocDa = NTSCInt(dttFadi.Select("xx_seleziona = 'S'", "tm_numdoc ASC")(0).Item("tm_numdoc"))
            intNumDocA = NTSCInt(dttFadi.Select("xx_seleziona = 'S'", "tm_numdoc DESC")(0).Item("tm_numdoc"))

            strSerieDa = NTSCStr(dttFadi.Select("xx_seleziona = 'S'", "tm_serie ASC")(0).Item("tm_serie"))
            strSerieA = NTSCStr(dttFadi.Select("xx_seleziona = 'S'", "tm_serie DESC")(0).Item("tm_serie"))

            strSQLData = " SELECT tm_tipork as tipork, tm_anno as anno, tm_serie as serie, tm_numdoc as numero, " & _
                         " tm_conto as conto, tm_valuta as valuta, tm_scorpo as scorpo, tm_codagen as agente, " & _
                         " tm_coddest as destin "
            ' tm_tipork and tm_anno come from the first row of dttFadi, whether or not it is
            ' selected, so all the rows are expected to share type and year.
            strSQLGroup = " FROM testmag WHERE codditt = " & CStrSQL(strDitta) & " AND tm_tipork = " & _
                          CStrSQL(dttFadi.Rows(0).Item("tm_tipork")) & " AND tm_anno = " & dttFadi.Rows(0).Item("tm_anno").ToString & _
                          " AND tm_serie >= " & CStrSQL(strSerieDa) & " AND tm_serie <= " & CStrSQL(strSerieA) & _
                          " AND tm_numdoc >= " & intNumDocDa.ToString & " AND tm_numdoc <= " & intNumDocA.ToString & " AND ("

            drwSelectNumdoc = dttFadi.Select("xx_seleziona = 'S'")

            For i = 0 To drwSelectNumdoc.Length - 1
                If i > 0 Then strSQLGroup &= " OR "
                strSQLGroup &= " (tm_serie = " & CStrSQL(drwSelectNumdoc(i).Item("tm_serie")) & " AND tm_numdoc = " & drwSelectNumdoc(i).Item("tm_numdoc").ToString & ")"
            Next
            strSQLGroup &= ")"

            'x dati generali per impostazione stampa
            strQueryGetDocUnico = " SELECT tm_tipork as tipork, 0 as anno, ' ' as serie, 0 as numero, 0 as conto, " & _
                                  "tm_valuta as valuta, tm_scorpo as scorpo, 0 as agente, " & _
                                  " 0 as destin " & strSQLGroup & " GROUP BY tm_tipork, tm_valuta, tm_scorpo " & _
                                  " ORDER BY tm_tipork, tm_valuta, tm_scorpo "

            'GROUP BY PER RAGGRUPPARE I DOCUMENTI CON RMA DIVERSO PER LA DETRAZIONE FISCALE
            'NO LA STAMPA PERCHE ANDREBBERO AD OCCUPARE 2 RIGHE: NON ENTRANO ALTRI CAMPI NELLO SPAZIO DA PRESCRIVERE!!!!
            strSQLGroup &= " GROUP BY tm_valuta, tm_scorpo, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_codagen, tm_coddest " & _
                           " ORDER BY tm_valuta, tm_scorpo, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_coddest "

            Return strSQLData & strSQLGroup

        Catch ex

            Throw New NTSException(GestError(ex, Me, strSQLGroup, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Loads the lines for the export file of the selected invoices. The invoice (tipork 'D') is
    ''' testmag. The delivery documents that point to it through tm_numfat, tm_alffat, tm_annfat and
    ''' tm_tiporkfat are testmag_1. Their movmag lines come with keymag, VAT data and the supplier
    ''' article code. Year and series are taken from the first row of dttFadi.
    ''' </summary>
    Public Overridable Function GetTestmagMovmagPerFileConad(ByVal strDitta As String, ByRef dttFadi As DataTable, ByVal bEscludiArtD As Boolean, ByRef dttOut As DataTable) As Boolean

        'PER FILE PER CONAD

        Dim strSQLQuery As String = ""
        Dim drwSelectNumdoc() As DataRow = Nothing
        Dim intNumDocDa As Integer = 0, intNumDocA As Integer = 0
        Dim i As Integer = 0

        Dim exMsg As System.Exception

        Try

            intNumDocDa = NTSCInt(dttFadi.Select("xx_seleziona = 'S'", "tm_numdoc ASC")(0).Item("tm_numdoc"))
            intNumDocA = NTSCInt(dttFadi.Select("xx_seleziona = 'S'", "tm_numdoc DESC")(0).Item("tm_numdoc"))

            strSQLQuery = "SELECT testmag.tm_serie, testmag.tm_numdoc, testmag.tm_datdoc, " & _
                            "testmag_1.tm_serie AS AlfBol, testmag_1.tm_numdoc AS NumBol, testmag_1.tm_datdoc AS DatBol, " & _
                            "testmag_1.tm_coddest, movmag.mm_codart, movmag.mm_descr, movmag.mm_quant, " & _
                            "movmag.mm_valore, movmag.mm_codiva, movmag.mm_stasino, movmag.mm_unmis, " & _
                            "anagra.an_note, anagra.an_codnscol, tabciva.tb_tipiva, codarfo.caf_codarfo, " & _
                            "testmag.tm_valuta, testmag.tm_scont1, testmag.tm_scont2, testmag.tm_scopag, " & _
                            "mm_prezvalc, mm_perqta, mm_scont1, mm_scont2, mm_scont3, mm_scont4, " & _
                            "mm_scont5, mm_scont6, tb_aliq FROM ((anagra INNER JOIN (((testmag AS testmag_1 " & _
                            "INNER JOIN testmag ON (testmag_1.codditt = testmag.codditt) " & _
                            "AND (testmag_1.tm_numfat = testmag.tm_numdoc) " & _
                            "AND (testmag_1.tm_alffat = testmag.tm_serie) " & _
                            "AND (testmag_1.tm_annfat = testmag.tm_anno) " & _
                            "AND (testmag_1.tm_tiporkfat = testmag.tm_tipork)) " & _
                            "LEFT JOIN destdiv ON (testmag_1.codditt = destdiv.codditt) " & _
                            "AND (testmag_1.tm_coddest = destdiv.dd_coddest) " & _
                            "AND (testmag_1.tm_conto = destdiv.dd_conto)) " & _
                            "INNER JOIN (movmag LEFT JOIN tabciva ON movmag.mm_codiva = tabciva.tb_codciva) " & _
                            "ON (testmag_1.codditt = movmag.codditt) AND (testmag_1.tm_numdoc = movmag.mm_numdoc) " & _
                            "AND (testmag_1.tm_serie = movmag.mm_serie) AND (testmag_1.tm_anno = movmag.mm_anno) " & _
                            "AND (testmag_1.tm_tipork = movmag.mm_tipork)) " & _
                            "ON anagra.codditt = testmag_1.codditt AND anagra.an_conto = testmag_1.tm_conto) " & _
                            "INNER JOIN keymag ON (movmag.codditt = keymag.codditt) AND (movmag.mm_riga = keymag.km_riga) " & _
                            "AND (movmag.mm_numdoc = keymag.km_numdoc) AND (movmag.mm_serie = keymag.km_serie) " & _
                            "AND (movmag.mm_anno = keymag.km_anno) AND (movmag.mm_tipork = keymag.km_tipork)) " & _
                            "LEFT JOIN codarfo ON (keymag.codditt = codarfo.codditt) AND (keymag.km_codart = codarfo.caf_codart) " & _
                            "AND (keymag.km_conto = codarfo.caf_conto)  " & _
                            "WHERE testmag.codditt = " & CStrSQL(strDitta) & " AND testmag.tm_tipork= 'D' AND testmag.tm_anno = " & _
                            dttFadi.Rows(0).Item("tm_anno").ToString & " AND testmag.tm_serie = " & _
                            CStrSQL(dttFadi.Rows(0).Item("tm_serie")) & " AND testmag.tm_numdoc >= " & intNumDocDa.ToString & _
                            " AND testmag.tm_numdoc <= " & intNumDocA.ToString & _
                            " AND movmag.mm_stasino <> 'N' AND movmag.mm_stasino <> 'B' AND ("

            drwSelectNumdoc = dttFadi.Select("xx_seleziona = 'S'")

            ' Only the numbers of the selected rows are listed here, so the series filter comes
            ' solely from the first row of dttFadi.
            For i = 0 To drwSelectNumdoc.Length - 1
                If i > 0 Then strSQLQuery &= " OR "
                strSQLQuery &= " testmag.tm_numdoc = " & drwSelectNumdoc(i).Item("tm_numdoc").ToString
            Next
            strSQLQuery &= ")"

            If bEscludiArtD Then strSQLQuery &= " AND movmag.mm_codart <> 'D'"

            ' The mm_magaz = km_magaz match is part of the WHERE clause, not of the keymag join.
            strSQLQuery &= " AND movmag.mm_magaz = keymag.km_magaz " & _
                           " ORDER BY testmag.tm_datdoc, testmag_1.tm_serie, testmag_1.tm_numdoc, movmag.mm_riga"

            dttOut = OpenRecordset(strSQLQuery)

            Return True


        Catch exMsg

            Throw New NTSException(GestError(exMsg, Me, strSQLQuery, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Returns a bare condition, with no leading AND, that matches the documents linked to the
    ''' given invoice through the tm_*fat columns. Callers must place it after WHERE or add their
    ''' own AND.
    ''' </summary>
    Public Overridable Function GetWhereHltm(ByVal strTipork As String, ByVal nAnno As Integer, _
                              ByVal strSerie As String, ByVal lNumdoc As Integer) As String

        'Date del documento originale x ciclo di lettura testmag

        Dim strSQLWhere As String = ""
        Dim ex As Exception

        Try

            strSQLWhere = " tm_tiporkfat = " & CStrSQL(strTipork) & _
                          " AND tm_annfat = " & nAnno.ToString & _
                          " AND tm_alffat = " & CStrSQL(strSerie) & _
                          " AND tm_numfat = " & lNumdoc.ToString

            Return strSQLWhere

        Catch ex

            Throw New NTSException(GestError(ex, Me, strSQLWhere, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Returns True when a testmag row exists with exactly this company, type, year, series and
    ''' number. The query selects only tm_tipork, because only the row count is read.
    ''' </summary>
    Public Overridable Function IsInTestmag(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, _
                                 ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean

        'SE IL DOCUMENTO ESISTE GIA' RESTITUISCE  TRUE

        Dim strSQL As String = ""
        Dim dttIsIn As New DataTable
        Dim ex As Exception

        Try

            strSQL = "SELECT tm_tipork FROM testmag " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND tm_anno = " & nAnno.ToString & _
                     " AND tm_serie = " & CStrSQL(strSerie) & _
                     " AND tm_numdoc = " & lNumdoc.ToString & _
                     " AND tm_tipork = " & CStrSQL(strTipork)

            dttIsIn = OpenRecordset(strSQL)

            If dttIsIn.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        Finally
            dttIsIn.Clear()
        End Try

    End Function

    ''' <summary>
    ''' Existence check across a family of types that share one numbering. "D" and "£" are tested
    ''' against A, D, E, N and £, and "P" against S and P. Example: "D" with 2024/A/15 is True if,
    ''' for instance, an 'A' document with that year, series and number exists. Only D, £ and P are
    ''' mapped.
    ''' </summary>
    Public Overridable Function IsInTestmagFatt(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, _
                                               ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean

        'SE IL DOCUMENTO ESISTE GIA' RESTITUISCE  TRUE

        Dim strSQL As String = ""
        Dim dttIsIn As New DataTable
        Dim strWhereTiporkfatt As String = ""
        Dim ex As Exception

        Try

            'Visto che la fattura differita si basa sui ddt che fanno parte dello stesso gruppo di documenti
            Select Case strTipork
                Case "D", "£"
                    strWhereTiporkfatt = "(tm_tipork = 'A' OR tm_tipork = 'D' OR tm_tipork = 'E' OR tm_tipork = 'N' OR tm_tipork = '£')"
                Case "P"
                    strWhereTiporkfatt = "(tm_tipork = 'S' OR tm_tipork = 'P')"
            End Select


            strSQL = "SELECT tm_tipork FROM testmag " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND tm_anno = " & nAnno.ToString & _
                     " AND tm_serie = " & CStrSQL(strSerie) & _
                     " AND tm_numdoc = " & lNumdoc.ToString & _
                     " AND " & strWhereTiporkfatt

            dttIsIn = OpenRecordset(strSQL)

            If dttIsIn.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        Finally
            dttIsIn.Clear()
        End Try

    End Function

    ''' <summary>
    ''' Overload that deletes without rewriting the first-note numbering: it passes bCa2 False and
    ''' key 0.
    ''' </summary>
    Public Overridable Function CancellaFattura(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, _
                                    ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean

        Try
            Return CancellaFattura(strDitta, strTipork, nAnno, strSerie, lNumdoc, False, 0)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Removes a generated invoice so that the procedure can create it again. Inside one
    ''' transaction it optionally rewrites the numbering for each linked delivery document, releases
    ''' those documents, deletes the invoice head from testmag and testmagc, and removes its number
    ''' from the numbering. Success is logged to the activity log only after the commit.
    ''' </summary>
    Public Overridable Function CancellaFattura(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, _
                                    ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal bCa2 As Boolean, ByVal lIITtkeys As Integer) As Boolean

        'Cancella i documenti generati in modo che possano essere ricreati automaticamente dalla procedura

        Dim strSQL As String = "", strTipork2 As String = "", strMessaggio As String = ""
        Dim dbCon As System.Data.Common.DbConnection = Nothing
        Dim dttFadi As New DataTable
        Dim rowFadi As DataRow

        Try

            Dim arlPassedParams As ArrayList
            Dim objCustRes As Object = Nothing

            'Function Personalizzata
            arlPassedParams = New ArrayList(New Object() {strDitta, strTipork, nAnno, strSerie, lNumdoc, bCa2, lIITtkeys})
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, arlPassedParams, objCustRes) Then
                Return CType(objCustRes, Boolean)
            Else


                dbCon = ApriDB()
                ApriTrans(dbCon)

                If bCa2 Then

                    '****************************************************************************************

                    'RISCRIVE NUMERAZIONE PRIMANOTA E SALDACONTI DOPO ANCORA UNA VOLTA LA CANCELLAZIONE

                    'TROVATO PROBLEMA GRAVE: LA RIGENERAZIONE DELLE FATTURE E' AVVENUTA X FILE A SERIE DEL 2008 DI UN CLIENTE
                    'CANCELLANDOLE HO RIGENERATO ANCON UNA VOLTA IL FILE A SERIE DI TUTTE LE FATTURE DEL 2008

                    'CERCANDO IL MOTIVO HO SCOPERTO CHE NON VERRNO PRIMA CANCELLATE LA PRIMANOTA E SALDACON
                    'MA IL PIÙ GRAVE ERA QUELLO: CHE TALE CANCELLAZIONE NN PORTAVA ALL'AGGIORNAMENTO DELLA NUMERAZIONE

                    'RENDENDO IMPOSSIBILE LA RIGENERAZIONE x  non esatta quadratura

                    'SCRIVE LA NUMERAZIONE NEL FILE Tempprim2 X METTERE A POSTO TUTTO

                    strSQL = "SELECT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc " & " FROM testmag WHERE codditt = " & CStrSQL(strDitta) & _
                                           " AND tm_tiporkfat = " & CStrSQL(strTipork) & " AND tm_annfat = " & nAnno & _
                                           " AND tm_alffat = " & CStrSQL(strSerie) & " AND tm_numfat = " & lNumdoc

                    ' Gets the delivery documents still linked to the invoice before the UPDATE
                    ' below resets those links. Run later, this query would find no rows.
                    dttFadi = OpenRecordset(strSQL, , dbCon)

                    For Each rowFadi In dttFadi.Rows
                        ' ScriviPriana2DaTestmag is called once per linked document on the same
                        ' connection and transaction. The first False rolls back, closes the
                        ' connection and returns False, so nothing has been deleted yet.
                        If Not ScriviPriana2DaTestmag(NTSCStr(strDitta), NTSCStr(rowFadi("tm_tipork").ToString), NTSCInt(rowFadi("tm_anno")), _
                                                      NTSCStr(rowFadi("tm_serie").ToString), NTSCInt(rowFadi("tm_numdoc")), NTSCStr(rowFadi("tm_datdoc")), _
                                                      dbCon, lIITtkeys) Then

                            If IsInTrans Then AnnullaTrans()
                            dbCon.Close()
                            Return False

                        End If
                    Next

                    dttFadi.Clear()

                    '****************************************************************************************

                End If


                ' Releases the linked documents by resetting tm_flfatt to 'N' and clearing every
                ' tm_*fat field, which makes them available to invoice again. Only rows with
                ' tm_flfatt 'S' are touched, and tm_ultagg is set to the current time.
                strSQL = "UPDATE testmag SET tm_flfatt = 'N', tm_alffat = ' ', tm_numfat = 0, tm_datfat = Null, tm_annfat = 0, tm_tiporkfat = ' ', tm_ultagg = " & _
                                            CDataOraSQL(DateTime.Now) & "  WHERE codditt = " & CStrSQL(strDitta) & _
                                            " AND tm_flfatt = 'S' AND tm_tiporkfat = " & CStrSQL(strTipork) & " AND tm_annfat = " & nAnno & _
                                            " AND tm_numfat = " & lNumdoc & " AND tm_alffat = " & CStrSQL(strSerie)


                Execute(strSQL, , dbCon)

                strSQL = "DELETE testmag WHERE codditt = " & CStrSQL(strDitta) & " AND tm_tipork = " & CStrSQL(strTipork) & " AND tm_anno = " & _
                          nAnno & " AND tm_numdoc = " & lNumdoc & " AND tm_serie = " & CStrSQL(strSerie)

                Execute(strSQL, , dbCon)

                strSQL = "DELETE testmagc WHERE codditt = " & CStrSQL(strDitta) & " AND tm_tipork = " & CStrSQL(strTipork) & " AND tm_anno = " & _
                          nAnno & " AND tm_numdoc = " & lNumdoc & " AND tm_serie = " & CStrSQL(strSerie)

                Execute(strSQL, , dbCon)


                'CANCELLAZIONE NUMERAZIONE

                strTipork2 = strTipork
                ' The numbering to remove is kept under the base type of the family: D and £
                ' become A, P becomes S, and any other type is used unchanged. This is the same
                ' grouping used in IsInTestmagFatt.
                Select Case strTipork
                    Case "D", "£"
                        strTipork2 = "A"
                    Case "P"
                        strTipork2 = "S"
                End Select


                ' A DelNuma failure rolls back the unlinking and the deletes above as well,
                ' because they all ran on dbCon inside the open transaction.
                If Not DelNuma(strDitta, strTipork2, strSerie, nAnno, lNumdoc, dbCon) Then
                    If IsInTrans Then AnnullaTrans()
                    dbCon.Close()
                    Return False
                End If

                ChiudiTrans()
                dbCon.Close()


                ' The log text names the document type for D, P and £ only. Example: number 15 in
                ' series B gives "15/B del " followed by the year. A blank series drops the "/B"
                ' part.
                strMessaggio = "Cancellazione fattura differita relativa alla ditta '" & strDitta & "'" & vbCrLf & vbCrLf

                Select Case strTipork
                    Case "D"
                        strMessaggio &= " - Fattura differita emessa N° "
                    Case "P"
                        strMessaggio &= " - Fattura/ricevuta fiscale differita N° "
                    Case "£"
                        strMessaggio &= " - Nota accredito differita emessa N° "
                End Select

                strMessaggio &= lNumdoc & IIf(strSerie.Trim <> "", "/" & strSerie, "").ToString & " del " & nAnno.ToString & vbCrLf

                'SCRIVE ACTLOG
                ScriviActLog(strDitta, "BSVEFADI", "BSVEFADI", "", "", "M", "E", strMessaggio)

                Return True

            End If

        Catch ex As Exception

            ' The rollback covers every write on dbCon. The exception is then rethrown wrapped
            ' with the last SQL text.
            If IsInTrans Then AnnullaTrans()

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        Finally
            dttFadi.Clear()

        End Try

    End Function

    ''' <summary>
    ''' Loads the movmag lines of the delivery documents linked to the given invoice, with the
    ''' article's VAT code and rate. Lines with mm_stasino 'X', with quantity zero or below, or
    ''' whose article has VAT code 0 are skipped. tabciva is joined on the article's ar_codiva, so
    ''' tb_aliq is the article's rate, not the line's mm_codiva rate.
    ''' </summary>
    Public Overridable Function GetMovmagDDTCeas(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, _
                                                ByVal strSerie As String, ByVal lNumdoc As Integer, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""
        Dim ex As Exception

        Try

            strSQL = "SELECT mm_prezzo, mm_preziva, mm_prezvalc, mm_quant, mm_colli, " & _
                        "       mm_perqta, mm_scont1, mm_scont2, mm_scont3, mm_scont4, mm_scont5, mm_scont6, mm_scontp, mm_scontv, " & _
                        "       mm_codiva, mm_controp, mm_vprovv, mm_vprovv2, mm_codart, mm_stasino, ar_codiva, tb_aliq, tm_scorpo " & _
                        " FROM testmag  " & _
                        " INNER JOIN movmag ON testmag.codditt = movmag.codditt AND testmag.tm_numdoc = movmag.mm_numdoc AND testmag.tm_serie = movmag.mm_serie " & _
                        "                   AND testmag.tm_anno = movmag.mm_anno AND testmag.tm_tipork = movmag.mm_tipork  " & _
                        " INNER JOIN ARTICO on movmag.codditt = artico.codditt AND movmag.mm_codart = artico.ar_codart  " & _
                        " INNER JOIN TABCIVA on artico.ar_codiva = tabciva.tb_codciva " & _
                        " WHERE testmag.codditt = " & CStrSQL(strDitta) & _
                        "   AND tm_tiporkfat = " & CStrSQL(strTipork) & _
                        "   AND tm_annfat = " & nAnno & _
                        "   AND tm_alffat = " & CStrSQL(strSerie) & _
                        "   AND tm_numfat = " & lNumdoc & _
                        "   AND mm_stasino <> 'X'" & _
                        "   AND mm_quant > 0" & _
                        "   AND ar_codiva <> 0"


            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Writes four VAT slots of one testmag head from dttIVA: row i fills tm_codiva_, tm_imponib_
    ''' and tm_imposta_ with suffix i+5. Example: row 0 writes tm_codiva_5 from codiva, tm_imponib_5
    ''' from imponib and tm_imposta_5 from iva. dttIVA must have at least four rows, and the key is
    ''' taken from dtrTm.
    ''' </summary>
    Public Overridable Function UpdateTestmagCeas(ByRef dtrTm As DataRow, ByRef dttIVA As DataTable) As Boolean

        Dim strSQL As String = "", i As Integer = 0
        Dim ex As Exception

        Try

            strSQL = "UPDATE testmag SET "

            For i = 0 To 3
                strSQL &= "tm_codiva_" & (i + 5).ToString & " = " & CDblSQL(NTSCDec(dttIVA.Rows(i).Item("codiva"))) & ", "
                strSQL &= "tm_imponib_" & (i + 5).ToString & " = " & CDblSQL(NTSCDec(dttIVA.Rows(i).Item("imponib"))) & ", "
                strSQL &= "tm_imposta_" & (i + 5).ToString & " = " & CDblSQL(NTSCDec(dttIVA.Rows(i).Item("iva"))) & ", "
            Next

            ' Cuts the ", " written after the last assignment so that the SET list ends cleanly
            ' before WHERE.
            strSQL = strSQL.Substring(0, strSQL.Length - 2)

            strSQL &= " WHERE codditt = " & CStrSQL(dtrTm.Item("codditt")) & _
                      " AND tm_tipork = " & CStrSQL(dtrTm.Item("tm_tipork")) & _
                      " AND tm_anno = " & dtrTm.Item("tm_anno").ToString & _
                      " AND tm_serie = " & CStrSQL(dtrTm.Item("tm_serie")) & _
                      " AND tm_numdoc = " & dtrTm.Item("tm_numdoc").ToString

            Execute(strSQL)

            Return True

        Catch ex

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Saves a new selection list in one transaction: a tablsel head with code nCodice, then one
    ''' listsel row for each key of dctClienti. CalcolaWhere can later filter documents by that code
    ''' through nWhereLista.
    ''' </summary>
    Public Overridable Function GeneraNuovaListaSelezionata(ByVal strDitta As String, ByVal nCodice As Integer, ByVal strDescr As String, _
                                            ByVal dctClienti As Dictionary(Of Integer, Decimal)) As Boolean

        Dim nRigheAggiornate As Integer = 0, strSQL As String = "", dbCon As System.Data.Common.DbConnection = Nothing
        Dim nContoKey As Integer
        Dim ex As Exception

        Try

            'SALVA LE LISTE SELEZIONATE
            dbCon = ApriDB()
            ApriTrans(dbCon)


            ' The head records the current date, the fixed note and the user's name.
            strSQL = "INSERT INTO tablsel (codditt, tb_codlsel, tb_deslsel, tb_dtcomp, tb_lselnote, tb_opnomeinc) " & _
                        "VALUES( " & CStrSQL(strDitta) & ", " & nCodice & ", " & CStrSQL(strDescr) & ", " & CDataSQL(DateTime.Now) & ", " & _
                        "'Generata da Fatturazione differita', " & CStrSQL(oApp.User.Nome) & ")"

            nRigheAggiornate = Execute(strSQL, , dbCon)

            ' When Execute returns -1 the method returns False at once. The Finally block then
            ' rolls back the still-open transaction and closes the connection.
            If nRigheAggiornate = -1 Then Return False

            '**************************************
            For Each nContoKey In dctClienti.Keys

                'Write dei file selezionati
                strSQL = "INSERT INTO listsel (codditt, lse_codlsel, lse_conto, lse_note) " & _
                            "VALUES( " & CStrSQL(strDitta) & ", " & nCodice & ", " & nContoKey & ", " & CStrSQL(NTSCStr(dctClienti.Item(nContoKey)).PadLeft(20, " "c)) & ")"

                nRigheAggiornate = Execute(strSQL, , dbCon)

                If nRigheAggiornate = -1 Then Return False

            Next
            '**************************************

            ChiudiTrans()
            dbCon.Close()

            Return True

        Catch ex

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        Finally
            ' This runs on every exit path. After a commit IsInTrans is checked first, and the
            ' connection is closed only if it is still open.
            If IsInTrans Then AnnullaTrans()
            If Not dbCon Is Nothing AndAlso dbCon.State = ConnectionState.Open Then dbCon.Close()

        End Try

    End Function

    ''' <summary>
    ''' Returns the highest tb_codlsel stored for the company, or 0 when no row comes back.
    ''' GeneraNuovaListaSelezionata receives its list code from the caller.
    ''' </summary>
    Public Overridable Function GetMaxNumeroListaSel(ByVal strDitta As String) As Integer

        Dim strSQL As String = ""
        Dim dttLista As DataTable = Nothing
        Dim nListaMax As Integer = 0
        Dim ex As Exception

        Try

            strSQL = "SELECT MAX(tb_codlsel) AS maxnum FROM tablsel " & _
                         " WHERE codditt = " & CStrSQL(strDitta)

            'Carica recordset
            dttLista = OpenRecordset(strSQL)

            If Not dttLista Is Nothing AndAlso dttLista.Rows.Count > 0 Then
                nListaMax = NTSCInt(dttLista.Rows(0).Item("maxnum"))
            End If

            Return nListaMax

        Catch ex

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Loads the tabduri rows joined to the IVA movements of one registration (date and number)
    ''' that have a nonzero IVA register number. Only rows whose tb_udatreg and tb_unureg are at or
    ''' after that registration are kept.
    ''' </summary>
    Public Overridable Function GetTabduri(ByVal strDitta As String, ByVal strDatreg As String, _
                                          ByVal lNumreg As Integer, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""
        Dim ex As Exception

        Try

            strSQL = "SELECT DISTINCT tb_utipreg, tb_udatreg, tb_unureg " & _
                     " FROM tabduri INNER JOIN moviva ON tabduri.codditt = moviva.codditt AND" & _
                     " tabduri.tb_utipreg = moviva.mi_tregiva AND tabduri.tb_unumreg = moviva.mi_nregiva AND" & _
                     " tabduri.tb_anno = year(moviva.mi_datreg)" & _
                     " WHERE moviva.codditt = " & CStrSQL(strDitta) & _
                     " AND moviva.mi_datreg = " & CDataSQL(strDatreg) & _
                     " AND moviva.mi_numreg = " & lNumreg.ToString & _
                     " AND moviva.mi_nregiva <> 0"

            ' "At or after" compares the date first and the number second. Example: for date D and
            ' number 40, rows with tb_udatreg after D qualify, and so do rows on D with tb_unureg
            ' 40 or higher.
            strSQL &= " AND (tb_udatreg > " & CDataSQL(strDatreg) & " OR (tb_udatreg = " & CDataSQL(strDatreg) & _
                      " AND tb_unureg >= " & lNumreg.ToString & "))"

            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Loads registration date, registration number and settled flag of the scaden rows for one
    ''' account, one partita (year, series, number) and one instalment number.
    ''' </summary>
    Public Overridable Function GetScadEffetti(ByVal strDitta As String, ByVal lContoEff As Integer, _
                                             ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Integer, _
                                             ByVal nRata As Integer, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""
        Dim ex As Exception

        Try

            strSQL = "SELECT sc_datreg, sc_numreg, sc_flsaldato FROM scaden WHERE codditt = " & CStrSQL(strDitta) & _
                         " AND sc_conto = " & lContoEff.ToString & _
                         " AND sc_annpar = " & nAnnpar.ToString & _
                         " AND sc_alfpar = " & CStrSQL(strAlfpar) & _
                         " AND sc_numpar = " & lNumpar.ToString & _
                         " AND sc_numrata = " & nRata.ToString

            'Carica recordset
            dttOut = OpenRecordset(strSQL)

            Return True

        Catch ex

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

#End Region

End Class
