' Reads, checks and saves rows of the listini price-list table for one company code (strDitta),
' building each SQL statement as a string and running it through OpenRecordset and Execute.
' GetData resolves an article's lookup code and phase from artico, composes a filtered, ordered
' query over listini joined to its description tables, optionally fills the supplier article code
' row by row through GetCodarfo, and appends up to three computed cost rows. CheckListinoEsistente
' and TrovaListinoEsistente look for another listini row with the same key as a given DataRow; the
' second also matches overlapping validity periods. Salva writes a DataTable back in three passes
' (deletions, insertions, updates), adjusting the end dates of neighbouring rows and calling
' AcceptChanges on each row it writes. Every public method wraps failures in NTSException through
' CLN__STD.GestError, passing the last SQL text where one exists.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Data.OleDb
Imports SytaVan.CLN__TRS
Imports System.Reflection


''' <summary>
''' All public methods are Overridable, so a derived class can replace any of them; GetData also
''' offers a CustomClass hook at run time.
''' </summary>
Public Class CLDXXLIST
    Inherits CLD__BASE

    ''' <summary>
    ''' Overload for callers that do not pass bLeggiCodarfoSingolarmente. It forwards everything to
    ''' the full overload with False, so a requested supplier article code comes from the LEFT JOIN
    ''' on codarfo in the main query rather than from per-row lookups.
    ''' </summary>
    Public Overridable Function GetData(ByVal strDitta As String, ByVal lConto As Int32, _
                                        ByVal strCodart As String, ByVal nFase As Integer, _
                                        ByVal bNoTestCodvalu As Boolean, ByVal nCodvalu As Integer, _
                                        ByVal bInpromo As Boolean, _
                                        ByVal bNoTestValidoil As Boolean, ByVal strValidoil As String, _
                                        ByVal strLctipo As String, ByRef dsList As DataSet, _
                                        ByVal bVisUltcost As Boolean, ByVal bVisUltcostoneri As Boolean, _
                                        ByVal bVisCostomedio As Boolean, ByVal bVisspeciale As Boolean, _
                                        ByVal strListiniAbilitati As String, _
                                        ByVal strListiniDaVisualizzare As String, _
                                        ByVal bEscludiCosti As Boolean, _
                                        ByVal bVisTuttiListiniSpeciali As Boolean, _
                                        ByVal bVisCodarfo As Boolean) As Boolean

        Try
            ' dsList is ByRef in both overloads, so the DataSet produced by the full overload
            ' reaches this caller's variable.
            Return GetData(strDitta, lConto, strCodart, nFase, bNoTestCodvalu, nCodvalu, bInpromo, _
               bNoTestValidoil, strValidoil, strLctipo, dsList, bVisUltcost, bVisUltcostoneri, _
               bVisCostomedio, bVisspeciale, strListiniAbilitati, strListiniDaVisualizzare, _
               bEscludiCosti, bVisTuttiListiniSpeciali, bVisCodarfo, False)

        Catch ex As Exception
            ' The exception is rewrapped with an empty SQL text because no query is built at this
            ' level.
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function
    ''' <summary>
    ''' Fills dsList with a table named "LISTINI" that holds the matching price-list rows plus
    ''' optional cost rows, and returns True; errors surface as NTSException rather than False.
    ''' nFase below zero means take the article's last phase, a blank strCodart means no article
    ''' filter, and lConto 0 drops the account filter.
    ''' </summary>
    Public Overridable Function GetData(ByVal strDitta As String, ByVal lConto As Int32, _
                                        ByVal strCodart As String, ByVal nFase As Integer, _
                                        ByVal bNoTestCodvalu As Boolean, ByVal nCodvalu As Integer, _
                                        ByVal bInpromo As Boolean, _
                                        ByVal bNoTestValidoil As Boolean, ByVal strValidoil As String, _
                                        ByVal strLctipo As String, ByRef dsList As DataSet, _
                                        ByVal bVisUltcost As Boolean, ByVal bVisUltcostoneri As Boolean, _
                                        ByVal bVisCostomedio As Boolean, ByVal bVisspeciale As Boolean, _
                                        ByVal strListiniAbilitati As String, _
                                        ByVal strListiniDaVisualizzare As String, _
                                        ByVal bEscludiCosti As Boolean, _
                                        ByVal bVisTuttiListiniSpeciali As Boolean, _
                                        ByVal bVisCodarfo As Boolean, _
                                        ByVal bLeggiCodarfoSingolarmente As Boolean) As Boolean


        Dim strSQL As String = ""
        Dim dttTemp As New DataTable
        ' ct and ct1 keep Decimal's default of zero when no artprox row is found, so the cost rows
        ' then show 0.
        Dim ct, ct1 As Decimal
        Dim nContaOrd As Integer = 0
        ' This code is used for every lc_codart filter and for the cost lookup. It stays empty
        ' when strCodart is blank, which disables the article filter.
        Dim strCodartRoot As String = ""
        ' Average cost. It stays 0 when both the delivered quantity and the initial stock quantity
        ' are zero.
        Dim mctcm As Decimal = 0
        ' Integer read from ar_perqta; it multiplies the average cost.
        Dim nPerQta As Integer = 0
        ' Supplier accounts from ar_forn and ar_forn2, where zero means not set. They widen the
        ' special-list account filter, and when both are zero bVisTuttiListiniSpeciali is switched
        ' off.
        Dim lContoForn As Integer = 0
        Dim lContoForn2 As Integer = 0

        Try

            Dim oOut As Object = Nothing
            Dim arrList As New ArrayList(New Object() {strDitta, lConto, strCodart, nFase, _
                                bNoTestCodvalu, nCodvalu, bInpromo, _
                                bNoTestValidoil, strValidoil, strLctipo, dsList, bVisUltcost, bVisUltcostoneri, _
                                bVisCostomedio, bVisspeciale, strListiniAbilitati, strListiniDaVisualizzare, _
                                bEscludiCosti, bVisTuttiListiniSpeciali, bVisCodarfo, bLeggiCodarfoSingolarmente})
            ' When a custom implementation handles the call, its result replaces this one
            ' entirely. The argument list is passed so the hook can replace entries.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, arrList, oOut) Then
                ' Index 10 is dsList's position in arrList, so a DataSet set by the hook is copied
                ' back to the ByRef parameter.
                dsList = CType(arrList(10), DataSet)
                Return CBool(oOut)
            End If

            ' The article lookup runs only for a non-blank code; otherwise strCodartRoot stays
            ' empty and no article filter is added.
            If strCodart.Trim <> "" Then
                'Estraggo informazioni dall'articolo
                strCodartRoot = strCodart
                ' One row is expected, keyed on company and article code. If none is found,
                ' strCodartRoot keeps the code as passed in and a negative nFase falls back to 0
                ' below.
                strSQL = "SELECT ar_codart, ar_codroot, ar_codvar1, ar_gesvar, ar_prevar, ar_forn, " & _
                            "ar_forn2, ar_ultfase, ar_perqta FROM artico " & _
                            "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ar_codart = " & CLN__STD.CStrSQL(strCodart)
                dttTemp = OpenRecordset(strSQL)
                If dttTemp.Rows.Count > 0 Then
                    'Valorizzo la fase
                    If nFase < 0 Then nFase = CLN__STD.NTSCInt(dttTemp.Rows(0).Item("ar_ultfase"))


                    'Recupero la percentuale quantitativo
                    nPerQta = CLN__STD.NTSCInt(dttTemp.Rows(0).Item("ar_perqta"))

                    'Leggo i codici dei fornitori dell'articolo
                    lContoForn = CLN__STD.NTSCInt(dttTemp.Rows(0).Item("ar_forn"))
                    lContoForn2 = CLN__STD.NTSCInt(dttTemp.Rows(0).Item("ar_forn2"))

                    ' Only articles with ar_gesvar = "S" have their lookup code remapped. Any
                    ' other ar_prevar value leaves strCodartRoot as the code passed in.
                    If CLN__STD.NTSCStr(dttTemp.Rows(0).Item("ar_gesvar")) = "S" Then
                        ' Example with ar_codroot "ABC" and ar_codvar1 "01": "N" gives "ABC", "S"
                        ' keeps the article's own code, and "1" gives "ABC01".
                        Select Case CLN__STD.NTSCStr(dttTemp.Rows(0).Item("ar_prevar"))
                            Case "N"
                                strCodartRoot = CLN__STD.NTSCStr(dttTemp.Rows(0).Item("ar_codroot"))
                            Case "S"
                                strCodartRoot = CLN__STD.NTSCStr(dttTemp.Rows(0).Item("ar_codart"))
                            Case "1"
                                strCodartRoot = CLN__STD.NTSCStr(dttTemp.Rows(0).Item("ar_codroot")) & _
                                                 CLN__STD.NTSCStr(dttTemp.Rows(0).Item("ar_codvar1"))
                        End Select
                        ' A blank result is replaced by a fixed non-empty marker. This keeps the
                        ' lc_codart condition below in the query; without it, that condition would
                        ' be skipped and every article would be listed.
                        If strCodartRoot = "" Then strCodartRoot = "^§ç°"
                    End If
                End If
                    dttTemp.Clear()

                'Gestisco il valore della fase
                If nFase < 0 Then nFase = 0

                'Estraggo informazioni dal contatto associato
                If lContoForn = 0 And lContoForn2 = 0 Then
                    ' When the article has no supplier, the all-special-lists mode is turned off.
                    ' The lc_tipo and lc_conto filters below can then apply again, and the OR
                    ' group depends only on bVisspeciale or the explicit list.
                    bVisTuttiListiniSpeciali = False
                End If


            End If

            ' Every joined table is a LEFT JOIN, so listini rows with no matching description
            ' still appear, with NULL xx_ columns; xx_codlavo falls back to a fixed label when
            ' lc_codlavo is 0. The xx_codarfo column is always present: it holds caf_codarfo when
            ' the join below is added and an empty string otherwise, which lets the per-row loop
            ' write into it.
            strSQL = "SELECT listini.*, an_descr1 as xx_conto, " & _
                                "dd_nomdest as xx_coddest, " & _
                                "ar_descr as xx_codart, " & _
                                "ar_desint as xx_desint, " & _
                                "CASE WHEN lc_codlavo <> 0 THEN tb_deslavo ELSE 'Acquisto/Cessione' END as xx_codlavo, " & _
                                "tb_desvalu as xx_codvalu, " & _
                                "tb_destpro as xx_codtpro, " & _
                                "af_descr as xx_fase, " & _
                                "tb_deslist as xx_listino," & _
                                (IIf(bVisCodarfo And Not bLeggiCodarfoSingolarmente, " caf_codarfo", " ''")).ToString & " AS xx_codarfo " & _
                        "FROM listini " & _
                            "LEFT JOIN anagra ON listini.codditt = anagra.codditt AND listini.lc_conto = anagra.an_conto " & _
                            "LEFT JOIN destdiv ON listini.codditt = destdiv.codditt AND listini.lc_conto = destdiv.dd_conto AND listini.lc_coddest = destdiv.dd_coddest " & _
                            "LEFT JOIN artico ON listini.codditt = artico.codditt AND listini.lc_codart = artico.ar_codart " & _
                            "LEFT JOIN tabvalu ON listini.lc_codvalu = tabvalu.tb_codvalu " & _
                            "LEFT JOIN tabtpro ON listini.codditt = tabtpro.codditt AND listini.lc_codtpro = tabtpro.tb_codtpro " & _
                            "LEFT JOIN tablist ON listini.codditt = tablist.codditt AND listini.lc_listino = tablist.tb_codlist " & _
                            "LEFT JOIN tablavo ON listini.codditt = tablavo.codditt AND listini.lc_codlavo = tablavo.tb_codlavo " & _
                            "LEFT JOIN artfasi ON listini.codditt = artfasi.codditt " & _
                                               "AND listini.lc_codart = artfasi.af_codart " & _
                                               "AND listini.lc_fase = artfasi.af_fase"

            ' This join must follow the same bVisCodarfo And Not bLeggiCodarfoSingolarmente test
            ' as the column choice above; otherwise the query would name caf_codarfo without its
            ' table.
            If bVisCodarfo And Not bLeggiCodarfoSingolarmente Then
                strSQL &= " LEFT JOIN codarfo ON listini.codditt = codarfo.codditt " & _
                            "AND listini.lc_conto = codarfo.caf_conto " & _
                            "AND listini.lc_codart = codarfo.caf_codart"
            End If

            ' Only rows with a blank lc_codcas are read. The same condition recurs in the lookups
            ' of the other methods.
            strSQL &= " WHERE listini.codditt = " & CLN__STD.CStrSQL(strDitta) & " AND lc_codcas = ' ' "


            'metto la condizione sul tipo solo se non visualizzo i listini speciali
            If Not bVisTuttiListiniSpeciali And Not bVisspeciale And strListiniDaVisualizzare.Trim = "" Then
                ' The type and account filters are used only in the plain case. Any special-list
                ' mode, or an explicit list of lists, replaces them with the OR group built
                ' further down.
                strSQL &= " AND lc_tipo = " & CLN__STD.CStrSQL(strLctipo)
                'metto la condizione sul conto solo se non visualizzo i listini speciali
                If lConto <> 0 Then
                    strSQL &= "AND lc_conto = " & lConto.ToString
                End If

            End If

            'Se il conto è zero viene visualizzato solo l'articolo senza considerare il codice cliente
            If strCodartRoot.Trim <> "" Then
                strSQL &= "AND lc_codart = " & CLN__STD.CStrSQL(strCodartRoot)
            End If

            'controllo il valore Numerico
            If Not bNoTestCodvalu Then
                ' With the currency test active, nCodvalu 0 means any non-zero currency and any
                ' other value means that currency alone. bNoTestCodvalu True instead restricts the
                ' query to lc_codvalu 0.
                If nCodvalu = 0 Then
                    strSQL &= " AND lc_codvalu <> 0"
                Else
                    strSQL &= " AND lc_codvalu = " & nCodvalu.ToString
                End If
            Else
                strSQL &= " AND lc_codvalu = 0"
            End If

            'controllo la data
            If Not bNoTestValidoil Then
                ' Validity is inclusive at both ends: when strValidoil is the last day of a
                ' period, the row still matches.
                strSQL &= " AND lc_datagg <= " & CLN__STD.CDataSQL(strValidoil) & " AND lc_datscad >= " & CLN__STD.CDataSQL(strValidoil)
            End If


            'controllo il prezzo in promozione
            If bInpromo Then
                ' bInpromo selects either promotion rows only (lc_codtpro above 0) or
                ' non-promotion rows only; the two are never mixed.
                strSQL &= " AND lc_codtpro > 0 "
            Else
                strSQL &= " AND lc_codtpro = 0 "
            End If


            'controllo il tipo listino
            'caso clienti/fornitori/promotori: se ho definito i listini abilitati, prendo in considerazione solo questi
            If strLctipo = " " AndAlso strListiniAbilitati.Trim <> "" Then
                ' Enabled lists apply only to type " ". The list text is rebuilt by CListaIntSQL,
                ' so only integers reach the IN clause.
                strSQL &= " AND lc_listino IN (" & CListaIntSQL(strListiniAbilitati) & ")"
            End If

            ' Builds one parenthesised OR group. Example with bVisspeciale True, no explicit list,
            ' lConto 100, ar_forn 200, ar_forn2 0 and costs not excluded: " AND ( lc_listino > 0
            ' OR  (lc_listino = 0 AND lc_conto IN (100, 200)) ) ".
            If bVisTuttiListiniSpeciali Or bVisspeciale Or strListiniDaVisualizzare.Trim <> "" Then
                strSQL &= " AND ("
                If strListiniDaVisualizzare.Trim <> "" Then
                    strSQL &= " lc_listino IN (" & CListaIntSQL(strListiniDaVisualizzare) & ")"
                Else
                    ' With no explicit list, every numbered list (lc_listino above 0) is included;
                    ' lc_listino 0 is where the per-account special rows sit.
                    strSQL &= " lc_listino > 0 "
                End If
                If bVisTuttiListiniSpeciali Or bVisspeciale Then
                    strSQL &= " OR "
                End If
                'rpresentazione del listino speciale per il conto selezionato
                If bVisTuttiListiniSpeciali Or bVisspeciale Then
                    If bVisTuttiListiniSpeciali Then
                        ' All-specials mode takes the special rows of any account, ignoring
                        ' lConto.
                        strSQL &= " (lc_listino = 0 AND lc_conto <> 0)"
                    Else
                        strSQL &= " (lc_listino = 0 AND lc_conto IN (" & lConto.ToString
                        ' When costs are excluded, the article's suppliers are left out of the
                        ' account list, leaving only lConto's special rows.
                        If Not bEscludiCosti Then
                            If lContoForn <> 0 Then strSQL &= ", " & lContoForn.ToString
                            If lContoForn2 <> 0 Then strSQL &= ", " & lContoForn2.ToString
                        End If
                        strSQL &= ")) "
                    End If
                End If
                strSQL &= ") "

            End If


            ' lc_datagg DESC puts the most recent validity start first within each article,
            ' account and list group; quantity tiers follow in ascending order.
            strSQL &= " ORDER BY lc_codart, lc_codlavo, lc_conto, lc_coddest, " & _
                      "lc_listino, lc_codvalu, lc_codtpro, lc_datagg DESC, lc_daquant"

            ' Replaces any DataSet the caller passed in dsList.
            dsList = OpenRecordset(strSQL, , "LISTINI")

            'Aggiorno codice articolo del fornitore nella griglia ...
            If bVisCodarfo And bLeggiCodarfoSingolarmente Then
                ' In per-row mode the main query returned '' for xx_codarfo. Each row with a
                ' non-zero account gets one GetCodarfo query, which costs one extra query per such
                ' row; rows with account 0 keep the empty string.
                For nContaOrd = 0 To dsList.Tables("LISTINI").Rows.Count - 1
                    If CLN__STD.NTSCInt(dsList.Tables("LISTINI").Rows(nContaOrd).Item("lc_conto")) <> 0 Then
                        dsList.Tables("LISTINI").Rows(nContaOrd).Item("xx_codarfo") = GetCodarfo(strDitta, _
                                                                                                 CLN__STD.NTSCStr(dsList.Tables("LISTINI").Rows(nContaOrd).Item("lc_codart")), _
                                                                                                 CLN__STD.NTSCInt(dsList.Tables("LISTINI").Rows(nContaOrd).Item("lc_conto")))
                    End If
                Next
            End If

            'Calcolo dei costi
            If Not bEscludiCosti Then
                'Leggo gli ultimi costi e gli costi medi
                If bVisUltcost Or bVisUltcostoneri Or bVisCostomedio Then
                    ' Cost data are read for the resolved lookup code and the final phase; when
                    ' strCodart is blank, that code is empty.
                    strSQL = "SELECT apx_ultcos, apx_peucos, apx_qtalif, apx_vqtalif, apx_giaini, apx_vgiaini " & _
                                 "FROM artprox WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                                    " AND apx_codart = " & CLN__STD.CStrSQL(strCodartRoot) & _
                                                    " AND apx_fase = " & nFase.ToString

                    dttTemp = OpenRecordset(strSQL)

                    If dttTemp.Rows.Count > 0 Then

                        ct = CLN__STD.NTSCDec(dttTemp.Rows(0).Item("apx_ultcos"))
                        ct1 = CLN__STD.NTSCDec(dttTemp.Rows(0).Item("apx_peucos"))

                        ' Average cost is the value divided by the quantity of deliveries, or of
                        ' initial stock if deliveries are zero, times nPerQta. Example:
                        ' apx_vqtalif 500 and apx_qtalif 100 with ar_perqta 1 give 5. With
                        ' apx_qtalif 0 and apx_giaini 0, mctcm stays 0.
                        If CLN__STD.NTSCDec(dttTemp.Rows(0).Item("apx_qtalif")) <> 0 Then
                            mctcm = (CLN__STD.NTSCDec(dttTemp.Rows(0).Item("apx_vqtalif")) / CLN__STD.NTSCDec(dttTemp.Rows(0).Item("apx_qtalif"))) * nPerQta
                        ElseIf CLN__STD.NTSCDec(dttTemp.Rows(0).Item("apx_giaini")) <> 0 Then
                            mctcm = (CLN__STD.NTSCDec(dttTemp.Rows(0).Item("apx_vgiaini")) / CLN__STD.NTSCDec(dttTemp.Rows(0).Item("apx_giaini"))) * nPerQta
                        End If
                    End If
                    dttTemp.Clear()

                End If

                'Inserisco il costo nel dataset
                If bVisUltcost Then
                    ' Each cost row is appended with a fixed lc_listino marker (0, -1 or -2) and a
                    ' fixed caption, and holds only company, article, price and phase. The
                    ' last-cost row shares lc_listino 0 with the special price rows and is told
                    ' apart by xx_listino.
                    dsList.Tables("LISTINI").Rows.Add(dsList.Tables("LISTINI").NewRow)
                    With dsList.Tables("LISTINI").Rows(dsList.Tables("LISTINI").Rows.Count - 1)
                        .Item("codditt") = strDitta
                        .Item("lc_codart") = strCodartRoot
                        .Item("lc_listino") = 0
                        .Item("lc_prezzo") = ct
                        .Item("xx_listino") = "Ultimo costo"
                        .Item("xx_fase") = nFase
                    End With
                End If

                'Inserisco oneri nel dataset
                If bVisUltcostoneri Then
                    dsList.Tables("LISTINI").Rows.Add(dsList.Tables("LISTINI").NewRow)
                    With dsList.Tables("LISTINI").Rows(dsList.Tables("LISTINI").Rows.Count - 1)
                        .Item("codditt") = strDitta
                        .Item("lc_codart") = strCodartRoot
                        .Item("lc_listino") = -1
                        .Item("lc_prezzo") = ct1
                        .Item("xx_listino") = "Ultimo costo + oneri"
                        .Item("xx_fase") = nFase
                    End With
                End If

                'Inserisco il costo medio nel dataset
                If bVisCostomedio Then
                    dsList.Tables("LISTINI").Rows.Add(dsList.Tables("LISTINI").NewRow)
                    With dsList.Tables("LISTINI").Rows(dsList.Tables("LISTINI").Rows.Count - 1)
                        .Item("codditt") = strDitta
                        .Item("lc_codart") = strCodartRoot
                        .Item("lc_listino") = -2
                        .Item("lc_prezzo") = mctcm
                        .Item("xx_listino") = "Costo medio"
                        .Item("xx_fase") = nFase
                    End With
                End If

                ' Marks every LISTINI row as unchanged, including the appended cost rows and any
                ' xx_codarfo written above. A later selection by DataViewRowState.Added, such as
                ' Salva's, therefore does not treat them as new rows.
                dsList.Tables("LISTINI").AcceptChanges()

            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function
    ''' <summary>
    ''' Turns comma-separated text into an integer list for an SQL IN clause, for example "1, 2 ,10"
    ''' becomes "1, 2, 10". Each item passes through NTSCInt, so only numeric text is emitted.
    ''' </summary>
    Private Function CListaIntSQL(ByVal strLista As String) As String
        'Ricostruisco l'elenco dei listini come soli valori numerici
        Dim strOut As String = ""

        For Each strVal As String In strLista.Split(","c)
            If strOut <> "" Then strOut &= ", "
            strOut &= CLN__STD.NTSCInt(strVal.Trim).ToString
        Next

        Return strOut
    End Function
    ''' <summary>
    ''' Returns a caf_codarfo for the company, account and article, or an empty string when codarfo
    ''' has no such row.
    ''' </summary>
    Public Overridable Function GetCodarfo(ByVal strDitta As String, ByVal strCodart As String, ByVal lConto As Integer) As String

        Dim strSQL As String = ""
        Dim dttTemp As New DataTable
        Dim strCodarfo As String = ""

        Try

            ' The ORDER BY uses only the filtered columns, so when several codarfo rows share this
            ' key, TOP 1 returns any one of them.
            strSQL = "SELECT TOP 1 caf_codarfo FROM codarfo WHERE " & _
                     "codditt = " & CLN__STD.CStrSQL(strDitta) & " AND caf_conto = " & lConto.ToString & _
                     " AND caf_codart = " & CLN__STD.CStrSQL(strCodart) & _
                     " ORDER BY codditt, caf_conto, caf_codart"

            dttTemp = OpenRecordset(strSQL)

            If dttTemp.Rows.Count > 0 Then
                strCodarfo = CLN__STD.NTSCStr(dttTemp.Rows(0).Item("caf_codarfo"))
            End If

            Return strCodarfo

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        Finally
            ' Clears the temporary table on both the return path and the error path; the returned
            ' string has already been copied out.
            dttTemp.Clear()
        End Try

    End Function
    ''' <summary>
    ''' Returns True when another listini row (one with a different lc_progr) has the same full key
    ''' as dtrIn, including the exact lc_datagg start date, quantity threshold, unit and phase.
    ''' Numeric key fields are inserted with ToString, so dtrIn must hold a value in each of them.
    ''' </summary>
    Public Overridable Function CheckListinoEsistente(ByVal strDitta As String, ByRef dtrIn As DataRow) As Boolean
        Dim dtTemp As New DataTable
        Dim strSQL As String = ""

        Try

            ' Excluding dtrIn's own lc_progr lets the check run on a row that is already saved
            ' without matching itself. TOP 1 is enough because only existence matters.
            strSQL = "SELECT TOP 1 lc_listino FROM listini WHERE lc_progr <> " & NTSCInt(dtrIn.Item("lc_progr")).ToString & _
                     " AND codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND lc_codart = " & CLN__STD.CStrSQL(dtrIn.Item("lc_codart").ToString) & _
                     " AND lc_codlavo = " & dtrIn.Item("lc_codlavo").ToString & _
                     " AND lc_conto = " & dtrIn.Item("lc_conto").ToString & _
                     " AND lc_coddest = " & dtrIn.Item("lc_coddest").ToString & _
                     " AND lc_listino = " & dtrIn.Item("lc_listino").ToString & _
                     " AND lc_codvalu = " & dtrIn.Item("lc_codvalu").ToString & _
                     " AND lc_codtpro = " & dtrIn.Item("lc_codtpro").ToString & _
                     " AND lc_datagg = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrIn.Item("lc_datagg"))) & _
                     " AND lc_daquant = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrIn.Item("lc_daquant"))) & _
                     " AND lc_unmis = " & CLN__STD.CStrSQL(dtrIn.Item("lc_unmis").ToString) & _
                     " AND lc_fase = " & dtrIn.Item("lc_fase").ToString & _
                     " AND lc_codcas = ' '"

            dtTemp = OpenRecordset(strSQL)

            If dtTemp.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        Finally
            dtTemp.Clear()
        End Try

    End Function
    ''' <summary>
    ''' Works like CheckListinoEsistente but without the exact start date. It looks for a same-key
    ''' row whose start or end date falls inside dtrIn's lc_datagg to lc_datscad range and returns
    ''' it in dttOut. Example: dtrIn valid from 1 January to 31 March matches an existing row that
    ''' starts on 15 February.
    ''' </summary>
    Public Overridable Function TrovaListinoEsistente(ByVal strDitta As String, _
                                                      ByRef dtrIn As DataRow, _
                                                      ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""


        Try

            strSQL = "SELECT TOP 1 * FROM listini WHERE lc_progr <> " & NTSCInt(dtrIn.Item("lc_progr")).ToString & _
                     " AND codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND lc_codart = " & CLN__STD.CStrSQL(dtrIn.Item("lc_codart").ToString) & _
                     " AND lc_codlavo = " & dtrIn.Item("lc_codlavo").ToString & _
                     " AND lc_conto = " & dtrIn.Item("lc_conto").ToString & _
                     " AND lc_coddest = " & dtrIn.Item("lc_coddest").ToString & _
                     " AND lc_listino = " & dtrIn.Item("lc_listino").ToString & _
                     " AND lc_codvalu = " & dtrIn.Item("lc_codvalu").ToString & _
                     " AND lc_codtpro = " & dtrIn.Item("lc_codtpro").ToString & _
                     " AND lc_daquant = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrIn.Item("lc_daquant"))) & _
                     " AND lc_unmis = " & CLN__STD.CStrSQL(dtrIn.Item("lc_unmis").ToString) & _
                     " AND lc_fase = " & dtrIn.Item("lc_fase").ToString & _
                     " AND lc_codcas = ' ' AND (lc_datagg BETWEEN " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrIn.Item("lc_datagg"))) & _
                            " AND " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrIn.Item("lc_datscad"))) & _
                            "  OR lc_datscad BETWEEN " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrIn.Item("lc_datagg"))) & _
                            " AND " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrIn.Item("lc_datscad"))) & ") "

            ' dttOut is replaced by the query result even when it is empty, so callers should read
            ' Rows(0) only after a True return.
            dttOut = OpenRecordset(strSQL)

            If dttOut.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function
    ''' <summary>
    ''' Writes dttTable back in three passes by row state: deletions, then insertions with end-date
    ''' adjustments, then updates. Each written row gets AcceptChanges at once, so a later pass does
    ''' not pick up a row an earlier pass has already written. Returns False only when ScriviActLog
    ''' refuses an entry.
    ''' </summary>
    Public Overridable Function Salva(ByVal strDitta As String, ByRef dttTable As DataTable, ByVal strActLogProg As String) As Boolean
        Dim strSQL As String = ""
        Dim bStartSalva As Boolean = False
        Dim drrModificati() As DataRow = Nothing
        Dim drrScadenze() As DataRow = Nothing
        Dim nContaOrd As Integer = 0
        Dim strChiave As String = ""
        Dim strValori As String = ""
        Dim strDescrizione As String = ""
        Dim dtbTemp As New DataTable
        Dim nContaRig As Integer

        Try
            ' bStartSalva is True only during the delete pass; the error handler uses it to
            ' restore the row being deleted.
            bStartSalva = True


            '------------------------------
            'Cancellazione dei dati salvati
            '------------------------------


            drrModificati = dttTable.Select(Nothing, Nothing, DataViewRowState.Deleted)
            ' Deleted rows expose only their Original version, so every value in this loop is read
            ' with DataRowVersion.Original.
            For nContaOrd = 0 To drrModificati.Length - 1


                ' The log key is the quoted company code followed by the progressive, for example
                ' a company text and 42 give "<quoted company>, 42".
                strChiave = CLN__STD.CStrSQL(strDitta) & ", " & CLN__STD.NTSCInt(CLN__STD.CDblSQL(drrModificati(nContaOrd).Item("lc_progr", DataRowVersion.Original).ToString))
                strDescrizione = "Cancellazione dati relativi al listino con progressivo '" & CLN__STD.NTSCInt(drrModificati(nContaOrd).Item("lc_progr", DataRowVersion.Original).ToString) & "'"
                ' The log entry is written before the DELETE. If the entry is refused, Salva stops
                ' with the remaining rows still pending.
                If Not ScriviActLog(strDitta, strActLogProg, "listini", "listini", strChiave, "A", "D", strDescrizione, False) Then Return False

                strSQL = "DELETE FROM listini WHERE " & _
                            "codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                            "lc_progr = " & CLN__STD.NTSCInt(drrModificati(nContaOrd).Item("lc_progr", DataRowVersion.Original).ToString)

                Execute(strSQL)

                'Aggiorno i dati di modifica so contatto
                If CLN__STD.NTSCInt(drrModificati(nContaOrd).Item("lc_conto", DataRowVersion.Original)) <> 0 Then
                    ' Every write to a row with a non-zero account also calls UpdateAnagraUltagg
                    ' for that account.
                    UpdateAnagraUltagg(strDitta, CLN__STD.NTSCInt(drrModificati(nContaOrd).Item("lc_conto", DataRowVersion.Original)))
                End If
                ' Calling AcceptChanges on a deleted row removes it from dttTable.
                drrModificati(nContaOrd).AcceptChanges()

            Next

            '-------------------------------
            'Inserimento dei nuovi dati
            '-------------------------------

            bStartSalva = False
            drrModificati = dttTable.Select(Nothing, Nothing, DataViewRowState.Added)
            For nContaOrd = 0 To drrModificati.Length - 1

                strSQL = "INSERT INTO listini " & GetQueryInsertField(dttTable, "lc_", "")
                strValori = GetQueryInsertValue(dttTable, drrModificati(nContaOrd), "lc_", "")
                Execute(strSQL & " VALUES " & strValori)

                'Aggiorno i dati di modifica so contatto
                If CLN__STD.NTSCInt(drrModificati(nContaOrd).Item("lc_conto")) <> 0 Then
                    UpdateAnagraUltagg(strDitta, CLN__STD.NTSCInt(drrModificati(nContaOrd).Item("lc_conto")))
                End If


                'Effettuo la ricerca del progressivo
                strSQL = "SELECT lc_progr FROM listini " & _
                         " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         " AND lc_codart = " & CLN__STD.CStrSQL(drrModificati(nContaOrd).Item("lc_codart")) & _
                         " AND lc_conto = " & drrModificati(nContaOrd).Item("lc_conto").ToString & _
                         " AND lc_coddest = " & drrModificati(nContaOrd).Item("lc_coddest").ToString & _
                         " AND lc_codlavo = " & drrModificati(nContaOrd).Item("lc_codlavo").ToString & _
                         " AND lc_codvalu = " & drrModificati(nContaOrd).Item("lc_codvalu").ToString & _
                         " AND lc_listino = " & drrModificati(nContaOrd).Item("lc_listino").ToString & _
                         " AND lc_codtpro = " & drrModificati(nContaOrd).Item("lc_codtpro").ToString & _
                         " AND lc_datagg = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(drrModificati(nContaOrd).Item("lc_datagg"))) & _
                         " AND lc_daquant = " & CLN__STD.CDblSQL(drrModificati(nContaOrd).Item("lc_daquant").ToString) & _
                         " AND lc_unmis = " & CLN__STD.CStrSQL(drrModificati(nContaOrd).Item("lc_unmis").ToString) & _
                         " AND lc_fase = " & drrModificati(nContaOrd).Item("lc_fase").ToString & _
                         " AND lc_codcas = ' '"

                ' The progressive assigned in the database is found again by the full key and
                ' copied into the row. This relies on the key finding the row just inserted.
                dtbTemp = OpenRecordset(strSQL)
                drrModificati(nContaOrd).Item("lc_progr") = CLN__STD.NTSCInt(dtbTemp.Rows(0).Item("lc_progr"))
                dtbTemp.Clear()
                ' Accepting here clears the Added state before the end-date updates below touch
                ' the row, so the later ModifiedCurrent pass sees only edits made by the caller.
                drrModificati(nContaOrd).AcceptChanges()

                '-------------------------
                'Aggiorno le scadenze
                '-------------------------

                'Aggiorno il record precedente
                strSQL = "UPDATE listini SET lc_datscad = " & CLN__STD.CDataSQL(DateAdd("d", -1, drrModificati(nContaOrd).Item("lc_datagg"))) & _
                        ", lc_ultagg = " & CLN__STD.CDataOraSQL(Date.Now) & _
                        " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                                "lc_codart = " & CLN__STD.CStrSQL(drrModificati(nContaOrd).Item("lc_codart")) & " AND " & _
                                "lc_conto = " & drrModificati(nContaOrd).Item("lc_conto").ToString & " AND " & _
                                "lc_coddest = " & drrModificati(nContaOrd).Item("lc_coddest").ToString & " AND " & _
                                "lc_codlavo = " & drrModificati(nContaOrd).Item("lc_codlavo").ToString & " AND " & _
                                "lc_codvalu = " & drrModificati(nContaOrd).Item("lc_codvalu").ToString & " AND " & _
                                "lc_listino = " & drrModificati(nContaOrd).Item("lc_listino").ToString & " AND " & _
                                "lc_codtpro = " & drrModificati(nContaOrd).Item("lc_codtpro").ToString & " AND " & _
                                "lc_datagg < " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(drrModificati(nContaOrd).Item("lc_datagg"))) & " AND " & _
                                "lc_daquant = " & CLN__STD.CDblSQL(drrModificati(nContaOrd).Item("lc_daquant").ToString) & " AND " & _
                                "lc_datscad >= " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(drrModificati(nContaOrd).Item("lc_datagg"))) & " AND " & _
                                "lc_unmis = " & CLN__STD.CStrSQL(drrModificati(nContaOrd).Item("lc_unmis").ToString) & " AND " & _
                                "lc_fase = " & drrModificati(nContaOrd).Item("lc_fase").ToString & " AND " & _
                                "lc_codcas = ' '"

                ' Closes the period that was open on the new start date: a same-key row that
                ' starts earlier and ends on or after that date gets its end set to the day
                ' before. Example: an existing row valid 1 January to 31 December and a new row
                ' from 1 July leave the existing row ending on 30 June.
                Execute(strSQL)
                'Aggiorno anche i dati in memoria
                drrScadenze = dttTable.Select("codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                                "lc_codart = " & CLN__STD.CStrSQL(drrModificati(nContaOrd).Item("lc_codart")) & " AND " & _
                                "lc_conto = " & drrModificati(nContaOrd).Item("lc_conto").ToString & " AND " & _
                                "lc_coddest = " & drrModificati(nContaOrd).Item("lc_coddest").ToString & " AND " & _
                                "lc_codlavo = " & drrModificati(nContaOrd).Item("lc_codlavo").ToString & " AND " & _
                                "lc_codvalu = " & drrModificati(nContaOrd).Item("lc_codvalu").ToString & " AND " & _
                                "lc_listino = " & drrModificati(nContaOrd).Item("lc_listino").ToString & " AND " & _
                                "lc_codtpro = " & drrModificati(nContaOrd).Item("lc_codtpro").ToString & " AND " & _
                                "lc_datagg < " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(drrModificati(nContaOrd).Item("lc_datagg"))) & " AND " & _
                                "lc_daquant = " & CLN__STD.CDblSQL(drrModificati(nContaOrd).Item("lc_daquant").ToString) & " AND " & _
                                "lc_datscad >= " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(drrModificati(nContaOrd).Item("lc_datagg"))) & " AND " & _
                                "lc_unmis = " & CLN__STD.CStrSQL(drrModificati(nContaOrd).Item("lc_unmis").ToString) & " AND " & _
                                "lc_fase = " & drrModificati(nContaOrd).Item("lc_fase").ToString & " AND " & _
                                "lc_codcas = ' '")

                ' The same end date is written into the matching dttTable rows and accepted,
                ' keeping memory in step with the database without sending those rows to the
                ' update pass.
                For nContaRig = 0 To drrScadenze.Length - 1
                    drrScadenze(nContaRig).Item("lc_datscad") = DateAdd("d", -1, drrModificati(nContaOrd).Item("lc_datagg"))
                    drrScadenze(nContaRig).Item("lc_ultagg") = Date.Now
                    drrScadenze(nContaRig).AcceptChanges()
                Next

                'Verifico se esistono record successivi per aggiornare le scadenze di questi ultimi
                strSQL = "SELECT TOP 1 lc_datagg FROM listini WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                                "lc_codart = " & CLN__STD.CStrSQL(drrModificati(nContaOrd).Item("lc_codart")) & " AND " & _
                                "lc_conto = " & drrModificati(nContaOrd).Item("lc_conto").ToString & " AND " & _
                                "lc_coddest = " & drrModificati(nContaOrd).Item("lc_coddest").ToString & " AND " & _
                                "lc_codlavo = " & drrModificati(nContaOrd).Item("lc_codlavo").ToString & " AND " & _
                                "lc_codvalu = " & drrModificati(nContaOrd).Item("lc_codvalu").ToString & " AND " & _
                                "lc_listino = " & drrModificati(nContaOrd).Item("lc_listino").ToString & " AND " & _
                                "lc_codtpro = " & drrModificati(nContaOrd).Item("lc_codtpro").ToString & " AND " & _
                                "lc_datagg > " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(drrModificati(nContaOrd).Item("lc_datagg"))) & " AND " & _
                                "lc_daquant = " & CLN__STD.CDblSQL(drrModificati(nContaOrd).Item("lc_daquant").ToString) & " AND " & _
                                "lc_unmis = " & CLN__STD.CStrSQL(drrModificati(nContaOrd).Item("lc_unmis").ToString) & " AND " & _
                                "lc_fase = " & drrModificati(nContaOrd).Item("lc_fase").ToString & " AND " & _
                                "lc_codcas = ' '" & _
                         " ORDER BY codditt, lc_codart, lc_conto, lc_coddest, lc_codvalu, lc_codtpro, lc_listino, lc_datagg, lc_daquant, lc_unmis, lc_fase"

                ' Takes the nearest later start date for the same key, because every ORDER BY
                ' column before lc_datagg is fixed by the filter. The new row then ends the day
                ' before it: with a new row from 1 July and the next row from 1 October, the new
                ' row ends on 30 September. With no later row, its own lc_datscad stays as given.
                dtbTemp = OpenRecordset(strSQL)

                If dtbTemp.Rows.Count > 0 Then
                    ' The update targets the new row by the lc_progr read back above, which is why
                    ' that lookup has to come first.
                    strSQL = "UPDATE listini SET lc_datscad = " & CLN__STD.CDataSQL(DateAdd("d", -1, dtbTemp.Rows(0).Item("lc_datagg"))) & _
                           ", lc_ultagg = " & CLN__STD.CDataOraSQL(Date.Now) & _
                             " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                             " AND lc_progr = " & CLN__STD.NTSCInt(drrModificati(nContaOrd).Item("lc_progr")).ToString

                    Execute(strSQL)
                    drrModificati(nContaOrd).Item("lc_datscad") = DateAdd("d", -1, dtbTemp.Rows(0).Item("lc_datagg"))
                    drrModificati(nContaOrd).Item("lc_ultagg") = Date.Now
                    drrModificati(nContaOrd).AcceptChanges()

                End If

                dtbTemp.Clear()

            Next

            '--------------------------------
            'Aggiornamento dei dati modificati
            '--------------------------------
            drrModificati = dttTable.Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)
            ' ModifiedCurrent now holds only rows the caller edited, because the rows touched by
            ' the insert pass have already been accepted.
            For nContaOrd = 0 To drrModificati.Length - 1

                strChiave = CLN__STD.CStrSQL(strDitta) & ", " & CLN__STD.NTSCInt(drrModificati(nContaOrd).Item("lc_progr")).ToString
                strDescrizione = "Modifica dati relativi al listino con progressivo '" & CLN__STD.NTSCInt(drrModificati(nContaOrd).Item("lc_progr")).ToString & "'"
                If Not ScriviActLog(strDitta, strActLogProg, "listini", "listini", strChiave, "M", "D", strDescrizione, False) Then Return False

                ' The update is keyed only on company and lc_progr; GetQueryUpdate builds the SET
                ' list from dttTable and the row.
                strSQL = "UPDATE listini SET " & GetQueryUpdate(dttTable, drrModificati(nContaOrd), "lc_", "") & _
                            " WHERE " & _
                            "codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                            "lc_progr = " & CLN__STD.NTSCInt(drrModificati(nContaOrd).Item("lc_progr")).ToString

                Execute(strSQL)

                'Aggiorno i dati di modifica so contatto
                If CLN__STD.NTSCInt(drrModificati(nContaOrd).Item("lc_conto")) <> 0 Then
                    UpdateAnagraUltagg(strDitta, CLN__STD.NTSCInt(drrModificati(nContaOrd).Item("lc_conto")))
                End If
                drrModificati(nContaOrd).AcceptChanges()

            Next

            Return True

        Catch ex As Exception
            ' Only a failure in the delete pass restores the current row. The inner Try ignores
            ' any error from RejectChanges, so the exception reported is the original one.
            Try
                If bStartSalva Then drrModificati(nContaOrd).RejectChanges()
            Catch
            End Try
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function
    Public Overridable Function UpdateAnagraUltagg(ByVal strDitta As String, ByVal lConto As Int32) As Boolean
        Dim strSQL As String = ""

        Try

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

End Class
