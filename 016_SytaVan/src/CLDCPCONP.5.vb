' Matches a set of configuration selections to an existing composix article, builds the matching
' selection string, writes listini price rows and refreshes an anagra timestamp. SettaDna and
' ArticoloEsistente share one string format: cca_casid and cca_misura pairs separated by ';'.
' SettaDna writes that string, and ArticoloEsistente reads it back from composix.co_codest1, using
' CercaScelta to test one selection at a time. ScriviPrezzo either updates a listini row found by
' its full key or inserts a new one, sets the new row's expiry from the next later row and closes
' earlier rows the day before. UpdateTimeStampConto runs after an update or before an insert
' whenever lc_conto is above zero. Failures are rethrown as NTSException, carrying the SQL text
' where one was built.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Data.Common


Partial Public Class CLDCPCONP
    Inherits CLD__BASE

    ''' <summary>
    ''' Returns True and sets strCodart when a non-special composix row for strCodconf accounts for
    ''' every selection read for lInstidTTCompcax. It returns False when the selections cannot be
    ''' read, there are none, no composix row exists or no row matches. A row matches when
    ''' CercaScelta finds each selection in it and the selection count is at least nScelte, the
    ''' row's pair count plus any selections CercaScelta added.
    ''' </summary>
    Public Overridable Function ArticoloEsistente(ByVal dbConn As DbConnection, _
                                        ByVal strDitta As String, ByVal lInstidTTCompcax As Integer, ByVal strCodconf As String, _
                                        ByRef strCodart As String) As Boolean
        Dim dttTmp As New DataTable
        Dim dttTmp1 As New DataTable
        Dim rowTmp As DataRow
        Dim strSql As String
        Dim nRowTmp As Integer
        Dim nRow As Integer
        Dim nScelte As Integer
        Dim nSel As Integer
        Dim strTmp() As String

        Try

            'recupera scelte fatte
            If Not LeggiTTCompcaxSelez(lInstidTTCompcax, strDitta, dttTmp, dbConn) Then Return False
            ' nRowTmp holds the selection count and serves both as the CercaScelta loop bound and
            ' for the final count check.
            If dttTmp.Rows.Count > 0 Then
                nRowTmp = dttTmp.Rows.Count
            Else
                'se non ci sono scelte esco perchè vuol dire che è tutto già a posto
                Return False
            End If

            ' Only rows with co_speciale = 'N' are candidates; each carries the article code and
            ' its casid;misura string.
            strSql = " SELECT co_codart, co_codest1 " & _
                     " FROM composix " & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND co_codconf = " & CStrSQL(strCodconf) & _
                     " AND co_speciale = 'N'"
            dttTmp1 = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, dbConn)

            ' No candidate composix rows means no existing article can match.
            If dttTmp1.Rows.Count > 0 Then
                Dim bTrovato As Boolean

                bTrovato = False

                For nRow = 0 To dttTmp1.Rows.Count - 1
                    rowTmp = dttTmp1.Rows(nRow)
                    strTmp = New String(0) {}
                    ' The split gives alternating casid and measure entries, so "10;2;20;3" yields
                    ' four elements and nScelte starts at 2 pairs before CercaScelta may raise it.
                    strTmp = Split(NTSCStr(rowTmp("co_codest1")), ";")

                    'COMPOSIX (ARTICOLI LIBERI)
                    nScelte = NTSCInt((UBound(strTmp) - LBound(strTmp) + 1) / 2)

                    ' Every selection must be found in this row; the first miss stops the scan and
                    ' leaves bTrovato False, so the count check below is skipped.
                    For nSel = 0 To nRowTmp - 1
                        Call CercaScelta(strTmp, dttTmp, nSel, bTrovato, nScelte)
                        If Not bTrovato Then
                            Exit For
                        End If
                    Next

                    ' A row that passed every selection is still rejected when there are fewer
                    ' selections than nScelte; for example, 2 selections against 3 pairs fails.
                    ' Exit For keeps nRow on the matching row.
                    If bTrovato Then
                        'controllo che tutte le scelte siano presenti (n° di scelte)
                        If nRowTmp < nScelte Then
                            bTrovato = False
                        Else
                            Exit For
                        End If
                    End If

                    rowTmp = Nothing
                Next

                ' A completed loop leaves nRow equal to Rows.Count, meaning no row matched;
                ' otherwise nRow still indexes the matching row, which is read below for
                ' co_codart.
                If nRow = dttTmp1.Rows.Count Then Return False

            Else
                Return False
            End If

            'articolo trovato
            strCodart = NTSCStr(dttTmp1.Rows(nRow)("co_codart"))
            Return True

        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, strSql, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Sets bTrovato for the selection at row nIndex of dttTmp against the casid;measure pairs in
    ''' strComposix. A selection with cca_conssel = 'S' whose cca_consmis equals cca_misura always
    ''' counts as found, and if its casid is absent from the string, nScelte is raised by one so
    ''' ArticoloEsistente's count check expects one more selection. Any other selection is found
    ''' only when a pair has both the same casid and the same measure.
    ''' </summary>
    Public Overridable Sub CercaScelta(ByVal strComposix() As String, ByVal dttTmp As DataTable, _
                             ByVal nIndex As Integer, ByRef bTrovato As Boolean, ByRef nScelte As Integer)
        Dim nRow As Integer
        Dim nRowTmp As Integer
        Dim bRowOk As Boolean

        Try

            ' Reset first, so a selection that matches nothing reports False.
            bTrovato = False

            If NTSCStr(dttTmp.Rows(nIndex)("cca_conssel")) = "S" And _
                NTSCDec(dttTmp.Rows(nIndex)("cca_consmis")) = NTSCDec(dttTmp.Rows(nIndex)("cca_misura")) Then


                bRowOk = True
                ' Incrementing nRow inside the loop makes it step by two, so only casid positions
                ' are compared; for "10;2;20;3" it checks indexes 0 and 2.
                For nRow = LBound(strComposix) To UBound(strComposix)
                    'riga composix
                    If NTSCInt(strComposix(nRow)) = NTSCInt(dttTmp.Rows(nIndex)("cca_casid")) Then
                        bRowOk = False
                        Exit For
                    End If

                    'salto la misura dell'articolo libero
                    nRow = nRow + 1

                Next
                'riga componente non presente nell'articolo libero composix: incremento # scelte
                If bRowOk Then nScelte = nScelte + 1

                ' Leaves before the exact-match loop, so for these selections the measure stored
                ' in the string is never compared.
                bTrovato = True
                Exit Sub

            End If

            'sia per le scelte che per i componenti fissi
            For nRow = LBound(strComposix) To UBound(strComposix)

                ' Both the casid and the measure right after it must agree; selection 20 with
                ' measure 3 matches indexes 2 and 3 of "10;2;20;3".
                If NTSCInt(strComposix(nRow)) = NTSCInt(dttTmp.Rows(nIndex)("cca_casid")) Then
                    If NTSCDec(strComposix(nRow + 1)) = NTSCDec(dttTmp.Rows(nIndex)("cca_misura")) Then
                        bTrovato = True
                        Exit For
                    End If
                End If

                'salto la misura dell'articolo libero
                nRow = nRow + 1

            Next

        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Sub

    ''' <summary>
    ''' Appends one casid;measure pair per selection to strCoddest1, in the format ArticoloEsistente
    ''' and CercaScelta parse. Whatever strCoddest1 already held is kept and extended.
    ''' </summary>
    Public Overridable Sub SettaDna(ByVal dbConn As DbConnection, _
    ByVal strDitta As String, ByVal lInstidTTCompcax As Integer, ByRef strCoddest1 As String)
        Dim dttTmp As New DataTable
        Dim nRow As Integer
        Dim rowTmp As DataRow

        Try

            ' If the selections cannot be read or none exist, strCoddest1 is left unchanged.
            If Not LeggiTTCompcaxSelez(lInstidTTCompcax, strDitta, dttTmp, dbConn) Then Return

            If dttTmp.Rows.Count > 0 Then
                For nRow = 0 To dttTmp.Rows.Count - 1
                    rowTmp = dttTmp.Rows(nRow)
                    strCoddest1 = strCoddest1 & NTSCInt(rowTmp("cca_casid")) & ";" & NTSCDec(rowTmp("cca_misura")) & ";"
                    rowTmp = Nothing
                Next
                ' Drops the separator added after the last measure, so selections (10, 2) and (20,
                ' 1) give "10;2;20;1".
                strCoddest1 = Left(strCoddest1, Len(strCoddest1) - 1)
            Else
                Exit Sub
            End If

        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Sub

    ''' <summary>
    ''' Writes a price for one listini key (company, article, codlavo, lc_conto, currency, codtpro,
    ''' list, start date, from-quantity, unit, phase, blank lc_codcas) and returns its lc_progr. An
    ''' existing row is returned unchanged or, with bUpdateexistingrk, gets its price and net flag
    ''' updated. Otherwise a new row is inserted with an expiry taken from later rows, earlier rows
    ''' still open on dtDatAgg are closed, and the new lc_progr is read back; 0 is returned if that
    ''' read finds nothing.
    ''' </summary>
    Public Overridable Function ScriviPrezzo(ByVal strDitta As String, ByVal strCodartListino As String, ByVal nFase As Integer, ByVal nCodlavo As Integer, ByVal strTipo As String, ByVal nListino As Integer, ByVal lConto As Integer, ByVal nCodvalu As Integer, ByVal strUnmis As String, ByVal nCodtpro As Integer, ByVal dDaQuant As Decimal, ByVal dtDatAgg As Date, ByVal dPrezzo As Decimal, ByVal dtDatscadPromo As Date, ByVal dPerqta As Decimal, ByVal dAquant As Decimal, ByVal strNote As String, ByVal strNetto As String, ByVal bUpdateexistingrk As Boolean, ByVal strDataScadenzaListino As String, Optional ByVal dbConn As DbConnection = Nothing) As Integer
        Dim nProgr As Integer
        Dim strSql As String = ""
        Dim strDatScadApp As String = ""
        Dim dttTmp As DataTable = New DataTable()

        Try
            'Cerco il listino per effettuare update se è già presente, altrimenti inserimento
            nProgr = 0

            strSql = "SELECT lc_progr FROM listini WHERE codditt = " & CStrSQL(strDitta) & _
                " AND lc_codart = " & CStrSQL(strCodartListino) & " AND lc_codlavo = " & nCodlavo & _
                " AND lc_conto = " & lConto & " AND lc_codvalu = " & nCodvalu & " AND lc_codtpro = " & nCodtpro & _
                " AND lc_listino = " & nListino & " AND lc_datagg = " & CDataSQL(dtDatAgg) & " AND lc_daquant = " & CDblSQL(dDaQuant) & _
                " AND lc_unmis = " & CStrSQL(strUnmis) & " AND lc_fase = " & nFase & " AND lc_codcas = ' '"

            ' The exact-key lookup, with lc_datagg equal to dtDatAgg and a blank lc_codcas,
            ' decides between the update and insert paths.
            dttTmp = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, dbConn)

            If dttTmp.Rows.Count > 0 Then
                'Trovato
                nProgr = NTSCInt(dttTmp.Rows(0).Item("lc_progr"))

                ' Without bUpdateexistingrk, an exact-key row is left untouched and its lc_progr
                ' returned, so repeated calls do not change stored prices.
                If Not bUpdateexistingrk Then
                    dttTmp.Clear()
                    Return nProgr
                End If

                dttTmp.Clear()

                ' Only lc_prezzo, lc_netto and lc_ultagg change; the existing row's expiry and
                ' quantity range are kept.
                strSql = "UPDATE listini SET lc_prezzo = " & CDblSQL(dPrezzo) & ", lc_ultagg = " & CDataOraSQL(Now) & ", lc_netto = " & CStrSQL(strNetto) & _
                    " WHERE codditt = " & CStrSQL(strDitta) & " AND lc_codart = " & CStrSQL(strCodartListino) & " AND lc_codlavo = " & nCodlavo & _
                    " AND lc_conto = " & lConto & " AND lc_codvalu = " & nCodvalu & " AND lc_codtpro = " & nCodtpro & _
                    " AND lc_listino = " & nListino & " AND lc_datagg = " & CDataSQL(dtDatAgg) & " AND lc_daquant = " & CDblSQL(dDaQuant) & _
                    " AND lc_unmis = " & CStrSQL(strUnmis) & " AND lc_fase = " & nFase & " AND lc_codcas = ' '"

                Execute(strSql, CLE__APP.DBTIPO.DBAZI, dbConn)

                ' The anagra timestamp is touched only for lc_conto above zero.
                If lConto > 0 Then
                    UpdateTimeStampConto(strDitta, lConto, dbConn)
                End If

                Return nProgr
            End If

            dttTmp.Clear()

            'controlla se c'è il listino sbagliato (stesso prz dopo data inserimento)
            If CBool(GetSettingBusDitt(strDitta, "BSMGELAR", "OPZIONI", ".", "SaltaPrezzoUguale", "0", " ", "0")) Then
                ' With the SaltaPrezzoUguale company option on (its default "0" is off), a
                ' same-key row whose lc_datagg..lc_datscad range contains dtDatAgg and whose price
                ' equals dPrezzo makes an insert unnecessary, and its lc_progr is returned
                ' instead.
                strSql = "SELECT TOP 1 lc_progr, lc_prezzo FROM listini WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND lc_codart = " & CStrSQL(strCodartListino) & " AND lc_codlavo = " & nCodlavo & _
                    " AND lc_conto = " & lConto & " AND lc_codvalu = " & nCodvalu & " AND lc_codtpro = " & nCodtpro & _
                    " AND lc_listino = " & nListino & " AND lc_datagg <= " & CDataSQL(dtDatAgg) & " AND lc_datscad >= " & CDataSQL(dtDatAgg) & " AND lc_daquant = " & CDblSQL(dDaQuant) & _
                    " AND lc_unmis = " & CStrSQL(strUnmis) & " AND lc_fase = " & nFase & " AND lc_codcas = ' '"

                dttTmp = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, dbConn)

                If dttTmp.Rows.Count > 0 Then
                    'Trovato prezzo listino precedente!
                    If NTSCDec(dttTmp.Rows(0).Item("lc_prezzo")) = NTSCDec(dPrezzo) Then
                        'stesso prezzo => skippo!

                        nProgr = NTSCInt(dttTmp.Rows(0).Item("lc_progr"))
                        dttTmp.Clear()

                        Return nProgr
                    End If
                End If

                dttTmp.Clear()
            End If

            'Inserisco

            If lConto > 0 Then
                ' Reached only when a new row is about to be inserted.
                UpdateTimeStampConto(strDitta, lConto, dbConn)
            End If

            'Cerco subito listino successivo per capire se storicizzare e prendere una data scadenza
            strDatScadApp = ""
            ' Finds the earliest later start date for the same key, sorted ascending on lc_datagg,
            ' so the new row can expire the day before it and validity ranges do not overlap.
            strSql = "SELECT TOP 1 lc_datagg FROM listini WHERE codditt = " & CStrSQL(strDitta) & _
                " AND lc_codart = " & CStrSQL(strCodartListino) & " AND lc_codlavo = " & nCodlavo & _
                " AND lc_conto = " & lConto & " AND lc_codvalu = " & nCodvalu & " AND lc_codtpro = " & nCodtpro & _
                " AND lc_listino = " & nListino & " AND lc_datagg > " & CDataSQL(dtDatAgg) & " AND lc_daquant = " & CDblSQL(dDaQuant) & _
                " AND lc_unmis = " & CStrSQL(strUnmis) & " AND lc_fase = " & nFase & " AND lc_codcas = ' ' ORDER BY codditt, lc_codart, lc_codlavo, lc_conto, lc_codvalu, lc_codtpro, " & _
                "lc_listino, lc_datagg ASC, lc_daquant, lc_unmis, lc_fase"

            dttTmp = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, dbConn)

            ' For example, a later row starting 10/03 gives the new row an expiry of 09/03. With
            ' no later row, strDataScadenzaListino is used, or 31/12/2099 when it is blank.
            If dttTmp.Rows.Count > 0 Then
                'Esiste un listino successivo
                strDatScadApp = DateAdd("d", -1, NTSCDate(dttTmp.Rows(0).Item("lc_datagg"))).ToShortDateString
            Else
                'Non ci sono listini successivi
                If Not strDataScadenzaListino.Trim = "" Then
                    strDatScadApp = strDataScadenzaListino
                Else
                    strDatScadApp = IntSetDate("31/12/2099")
                End If
            End If

            'Per i promozionali ho anche una data scandeza
            If nCodtpro > 0 Then
                ' For codtpro above zero, the promotion expiry replaces whatever was computed
                ' above, including a later-row date.
                strDatScadApp = dtDatscadPromo.ToShortDateString
            End If

            dttTmp.Clear()

            strSql = "INSERT INTO listini (codditt, lc_codart, lc_codlavo, lc_conto, lc_codvalu, lc_codtpro, lc_listino, lc_datagg, lc_tipo, lc_prezzo, " & _
                "lc_datscad, lc_daquant, lc_aquant, lc_perqta, lc_unmis, lc_note, lc_netto, lc_fase, lc_ultagg, lc_codcas) " & _
                "VALUES (" & CStrSQL(strDitta) & ", " & _
                CStrSQL(strCodartListino) & ", " & nCodlavo & ", " & lConto & ", " & _
                nCodvalu & ", " & nCodtpro & ", " & nListino & ", " & CDataSQL(dtDatAgg) & ", " & _
                CStrSQL(strTipo) & ", " & CDblSQL(dPrezzo) & ", " & _
                CDataSQL(strDatScadApp) & ", " & _
                CDblSQL(dDaQuant) & ", " & CDblSQL(dAquant) & ", " & CDblSQL(dPerqta) & ", " & CStrSQL(strUnmis) & ", " & CStrSQL(strNote) & ", " & CStrSQL(strNetto) & ", " & nFase & ", " & CDataOraSQL(Now) & ", ' ')"

            Execute(strSql, CLE__APP.DBTIPO.DBAZI, dbConn)

            'Storicizzo
            strDatScadApp = DateAdd("d", -1, NTSCDate(dtDatAgg)).ToShortDateString

            ' Closes earlier same-key rows still valid on dtDatAgg by setting their expiry to the
            ' day before it: a row from 01/01 expiring 31/12/2099 ends on 09/03 when a new price
            ' starts 10/03. The lc_datagg < filter leaves the row just inserted untouched.
            strSql = "UPDATE listini SET lc_datscad = " & _
                CDataSQL(strDatScadApp) & ", lc_ultagg = " & CDataOraSQL(Now) & " WHERE codditt = " & CStrSQL(strDitta) & " AND lc_codart = " & CStrSQL(strCodartListino) & " AND lc_codlavo = " & nCodlavo & _
                " AND lc_conto = " & lConto & " AND lc_codvalu = " & nCodvalu & " AND lc_codtpro = " & nCodtpro & _
                " AND lc_listino = " & nListino & " AND lc_datagg < " & CDataSQL(NTSCDate(dtDatAgg)) & " AND lc_daquant = " & CDblSQL(dDaQuant) & _
                " AND lc_unmis = " & CStrSQL(strUnmis) & " AND lc_fase = " & nFase & " AND lc_datscad >= " & CDataSQL(NTSCDate(dtDatAgg)) & _
                " AND lc_codcas = ' '"

            Execute(strSql, CLE__APP.DBTIPO.DBAZI, dbConn)

            ' Recupero il numero di listino appena inserito
            strSql = "SELECT lc_progr FROM listini WHERE codditt = " & CStrSQL(strDitta) & _
                " AND lc_codart = " & CStrSQL(strCodartListino) & " AND lc_codlavo = " & nCodlavo & _
                " AND lc_conto = " & lConto & " AND lc_codvalu = " & nCodvalu & " AND lc_codtpro = " & nCodtpro & _
                " AND lc_listino = " & nListino & " AND lc_datagg = " & CDataSQL(dtDatAgg) & " AND lc_daquant = " & CDblSQL(dDaQuant) & _
                " AND lc_unmis = " & CStrSQL(strUnmis) & " AND lc_fase = " & nFase & " AND lc_codcas = ' '"

            ' Reads back the inserted row by its full key to get the lc_progr that the INSERT does
            ' not return.
            dttTmp = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, dbConn)

            If dttTmp.Rows.Count > 0 Then
                nProgr = NTSCInt(dttTmp.Rows(0).Item("lc_progr"))
            End If

            dttTmp.Clear()

        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, strSql, oApp.InfoError))
        Finally
            ' Runs on every exit, including the early Returns inside Try, so the working table is
            ' always cleared.
            dttTmp.Clear()
        End Try

        Return nProgr


    End Function

    ''' <summary>
    ''' Sets anagra.an_ultagg to the database server's current time (GETDATE) for the given company
    ''' and account, returning True or throwing an NTSException.
    ''' </summary>
    Public Overridable Function UpdateTimeStampConto(ByVal strDitta As String, ByVal lconto As Integer, Optional ByVal dbConn As DbConnection = Nothing) As Boolean
        Dim strSql As String = ""

        Try

            strSql = "UPDATE anagra SET an_ultagg = GETDATE() WHERE codditt = " & CStrSQL(strDitta) & " AND an_conto = " & lconto

            Execute(strSql, CLE__APP.DBTIPO.DBAZI, dbConn)

            Return True
        Catch ex As Exception
            Throw New SytaVan.NTSException(GestError(ex, Me, strSql, oApp.InfoError))

        End Try
    End Function

End Class
