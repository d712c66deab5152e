' Reads and writes supplier-specific article records in the artest table and loads language
' descriptions for custom labels. LeggiLayout first prepares a master table named strNomeTabella
' and a detail table named strNomeTabella & "Dettaglio" in the caller's dataset. LeggiDettaglio
' then refills the detail table from one selected master row, and ScriviTabellaSemplice sends a
' table's pending deletions, insertions and updates back to the database. The other functions look
' up single records by company, supplier article code, supplier and brand. Every failure is
' rethrown as an NTSException built by GestError, which receives the SQL text when it is known.
Imports System.Data
Imports System.Math
Imports SytaVan.CLN__STD
Public Class CLDMGCTFO
     Inherits CLD__BASE

#Region "Caricamento Label personalizzate"

    Public Overridable Function CaricaLabelTabling(ByVal strDitta As String, ByVal strNomeTabella As String, ByRef strLing() As String) As Boolean

        Dim dttRows As DataTable
        Dim strSQL As String = ""
        Dim i As Integer
        Dim ex As Exception

        Try

            ' Only language codes 1, 2 and 3 are read, so at most three descriptions come back.
            strSQL = " SELECT tb_desling, tb_codling FROM " & strNomeTabella & " WHERE tb_codling = 1 or tb_codling = 2 or tb_codling = 3"

            dttRows = Me.OpenRecordset(strSQL)

            If dttRows.Rows.Count > 0 Then
                For i = 0 To dttRows.Rows.Count - 1
                    ' The code is shifted down by one to give an array index, so code 1 fills
                    ' strLing(0) and code 3 fills strLing(2). The caller must size strLing to at
                    ' least three elements, and slots with no matching row keep their previous
                    ' value.
                    strLing(NTSCInt(dttRows.Rows(i)("tb_codling")) - 1) = NTSCStr((dttRows.Rows(i)("tb_desling")))
                Next
            End If

            Return True

        Catch ex

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

#End Region

#Region " Anagrafica Articoli per fornitore"

    ''' <summary>
    ''' Torna la data di ultimo aggiornamento per l'articolo passato
    ''' </summary>
    Public Overridable Function GetTimeStampArtest(ByVal strDitta As String, ByVal strCodartf As String, _
                                                   ByVal lForn As Integer, ByVal nCodmarc As Integer) As Date

        Dim appDttTmp As New DataTable
        Dim strSQL As String = ""
        Dim dtaReturn As Date

        Try

            ' A fixed 01/01/1900 is the fallback result when no matching record exists, so callers
            ' get a date and never an empty value.
            dtaReturn = CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900"))

            ' The four conditions together identify one record: company, supplier article code,
            ' supplier and brand.
            strSQL = "SELECT ae_ultagg FROM artest WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ae_codartf = " & CLN__STD.CStrSQL(strCodartf) & " AND ae_forn = " & lForn & " AND ae_codmarc = " & nCodmarc

            appDttTmp = Me.OpenRecordset(strSQL)
            If appDttTmp.Rows.Count > 0 Then
                dtaReturn = CLN__STD.NTSCDate(appDttTmp.Rows(0)("ae_ultagg"))
            End If

        Catch ex As Exception

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))

        Finally

            ' The temporary table is cleared and disposed whether or not the query succeeded.
            appDttTmp.Clear()
            appDttTmp.Dispose()

        End Try

        Return dtaReturn

    End Function

#End Region


#Region " Gestione Anagrafica Articoli Fornitori"

    ''' <summary>
    ''' Ritorna il layout della tabella di Anagrafica Articoli Fornitori
    ''' </summary>
    Public Overridable Function LeggiLayout(ByVal strDitta As String, ByVal strNomeTabella As String, ByRef dsOut As DataSet) As Boolean

        Dim strSQL As String = ""
        Dim ex As Exception

        Try

            ' The master table is created only the first time. A TOP 1 query supplies its column
            ' layout, and the row it returns is cleared right away, so only the schema stays.
            If dsOut.Tables(strNomeTabella) Is Nothing Then
                strSQL = "SELECT TOP 1 ae_codartf, ae_forn, ae_codmarc FROM artest"
                dsOut = Me.OpenRecordset(strSQL, , strNomeTabella)
                dsOut.Tables(strNomeTabella).Clear()
            End If

            If dsOut.Tables(strNomeTabella & "Dettaglio") Is Nothing Then
                ' The detail query adds descriptions from the supplier, brand, goods group,
                ' subgroup, accounting class, product family and VAT tables. LEFT JOINs keep the
                ' article row even when a code has no match. The VAT join has no company
                ' condition.
                strSQL = "SELECT TOP 1 artest.*, an_descr1, tb_desmarc, tb_desciva, tb_desgmer, tb_dessgme,tb_descsar, tb_descfam " & _
                         "FROM ((((((artest LEFT JOIN anagra ON (artest.ae_forn = anagra.an_conto) AND (artest.codditt = anagra.codditt)) " & _
                         "LEFT JOIN tabmarc ON (artest.ae_codmarc = tabmarc.tb_codmarc) AND (artest.codditt = tabmarc.codditt)) " & _
                         "LEFT JOIN tabgmer ON (artest.ae_gruppo = tabgmer.tb_codgmer) AND (artest.codditt = tabgmer.codditt)) " & _
                         "LEFT JOIN tabsgme ON (artest.ae_sotgru = tabsgme.tb_codsgme) AND (artest.codditt = tabsgme.codditt)) " & _
                         "LEFT JOIN tabcsar ON (artest.ae_clascon = tabcsar.tb_codcsar) AND (artest.codditt = tabcsar.codditt)) " & _
                         "LEFT JOIN tabcfam ON (artest.ae_famprod = tabcfam.tb_codcfam) AND (artest.codditt = tabcfam.codditt)) " & _
                         "LEFT JOIN tabciva ON (artest.ae_codiva = tabciva.tb_codciva)"

                Me.OpenRecordset(strSQL, , strNomeTabella & "Dettaglio", dsOut)
            End If
            ' The detail table is emptied on every call, even when it already existed. The caller
            ' always gets an empty detail with the full joined layout.
            dsOut.Tables(strNomeTabella & "Dettaglio").Clear()

            ' Committing the whole dataset leaves no pending row states from loading, so a later
            ' write does not treat these rows as changes.
            dsOut.AcceptChanges()

            Return True

        Catch ex

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Ritorna al chiamante la riga richiesta
    ''' </summary>
    Public Overridable Function LeggiDettaglio(ByVal strDitta As String, ByVal strNomeTabella As String, ByRef dsOut As DataSet, ByVal nPosition As Integer) As Boolean

        Dim strSQL As String = ""
        Dim ex As Exception

        Try

            'recupero l'anagrafica 
            strSQL = "SELECT artest.*, an_descr1, tb_desmarc, tb_desciva, tb_desgmer, tb_dessgme,tb_descsar, tb_descfam " & _
                         "FROM ((((((artest LEFT JOIN anagra ON (artest.ae_forn = anagra.an_conto) AND (artest.codditt = anagra.codditt)) " & _
                         "LEFT JOIN tabmarc ON (artest.ae_codmarc = tabmarc.tb_codmarc) AND (artest.codditt = tabmarc.codditt)) " & _
                         "LEFT JOIN tabgmer ON (artest.ae_gruppo = tabgmer.tb_codgmer) AND (artest.codditt = tabgmer.codditt)) " & _
                         "LEFT JOIN tabsgme ON (artest.ae_sotgru = tabsgme.tb_codsgme) AND (artest.codditt = tabsgme.codditt)) " & _
                         "LEFT JOIN tabcsar ON (artest.ae_clascon = tabcsar.tb_codcsar) AND (artest.codditt = tabcsar.codditt)) " & _
                         "LEFT JOIN tabcfam ON (artest.ae_famprod = tabcfam.tb_codcfam) AND (artest.codditt = tabcfam.codditt)) " & _
                         "LEFT JOIN tabciva ON (artest.ae_codiva = tabciva.tb_codciva)" & _
                         " WHERE artest.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         " AND artest.ae_forn = " & NTSCInt(dsOut.Tables(strNomeTabella).Rows(nPosition)("ae_forn")) & _
                         " AND artest.ae_codmarc = " & NTSCInt(dsOut.Tables(strNomeTabella).Rows(nPosition)("ae_codmarc")) & _
                         " AND artest.ae_codartf = " & CLN__STD.CStrSQL(dsOut.Tables(strNomeTabella).Rows(nPosition)("ae_codartf"))

            'elimino eventuale dettaglio
            If dsOut.Tables(strNomeTabella & "Dettaglio") IsNot Nothing Then
                ' The old detail table is removed rather than cleared, and OpenRecordset then
                ' rebuilds it with the same name from the new query.
                dsOut.Tables.Remove(strNomeTabella & "Dettaglio")
                dsOut.AcceptChanges()
            End If

            Me.OpenRecordset(strSQL, , strNomeTabella & "Dettaglio", dsOut)

            Return True

        Catch ex

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Ritorna la riga dell'articolo indicato per verificarne l'esistenza
    ''' </summary>
    Public Overridable Function VerificaArticolo(ByVal strDitta As String, ByVal strNomeTabella As String, ByRef dttTmp As DataTable, _
                                                 ByVal strForn As String, ByVal strCodartf As String, ByVal strCodmarc As String) As Boolean

        Dim strSQL As String = ""
        Dim ex As Exception

        Try

            strSQL = "SELECT ae_codartf, ae_forn, ae_codmarc FROM " & strNomeTabella & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND ae_forn = " & CLN__STD.NTSCInt(strForn) & _
                     " AND ae_codmarc = " & CLN__STD.NTSCInt(strCodmarc) & _
                     " AND ae_codartf = " & CLN__STD.CStrSQL(strCodartf)

            ' A copy detached from the returned dataset is handed back. The function returns True
            ' even when nothing matches, so the caller must check whether dttTmp has rows to learn
            ' if the article exists.
            dttTmp = Me.OpenRecordset(strSQL, , strNomeTabella).Tables(strNomeTabella).Copy

            Return True

        Catch ex

            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Sovrascrive il metodo di aggiornamento nativo
    ''' </summary>
    Public Overrides Function ScriviTabellaSemplice(ByVal strDitta As String, ByVal strNomeTabella As String, ByRef dttTable As DataTable, ByVal strActLogProg As String, ByVal strActLogNomOggLog As String, ByVal strActLogDesLog As String) As Boolean

        Dim appTmpDelta() As DataRow = Nothing
        Dim nCount As Integer

        Dim strKey() As String
        Dim strTypeKey() As String
        Dim strPrefix As String
        Dim strQuery As String = ""
        Dim strQueryCheck As String = ""
        Dim strInsertFieldVal As String = ""
        Dim lock As Boolean = False
        Dim ex As Exception

        Try

            '-----------------
            'chiave principale
            '-----------------

            strTypeKey = "S;N;N".Split(";") ' 'N' definisce che è un campo numerico. 
            strKey = "ae_codartf;ae_forn;ae_codmarc".Split(";")
            strPrefix = "ae_" 'Prefisso dei campi Es: "TB_" , "SC_"

            '----------------------------
            'Gestione opzione Lock Record
            '----------------------------

            lock = True

            '--------------------------
            'Gestione Cancellazione dati
            '--------------------------

            appTmpDelta = dttTable.Select(Nothing, Nothing, DataViewRowState.Deleted)

            For nCount = 0 To appTmpDelta.Length - 1

                strQuery = "DELETE FROM " & strNomeTabella & " WHERE " & strNomeTabella & ".codditt = " & CLN__STD.CStrSQL(strDitta)

                For K As Integer = 0 To strKey.Length - 1
                    strQuery = strQuery & " AND " & strKey(K) & " = "
                    Select Case strTypeKey(K)
                        Case "N"
                            ' For example, a deleted row with article code A1, supplier 100 and
                            ' brand 5 gives a WHERE clause with codditt, then ae_codartf as quoted
                            ' text, then ae_forn and ae_codmarc as plain numbers.
                            strQuery = strQuery & CLN__STD.CDblSQL(appTmpDelta(nCount)(strKey(K), DataRowVersion.Original).ToString)
                        Case "S"
                            strQuery = strQuery & CLN__STD.CStrSQL(appTmpDelta(nCount)(strKey(K), DataRowVersion.Original).ToString)
                    End Select
                Next

                Me.Execute(strQuery)
                ' Accepting the deletion removes the row from the table, so it will not be sent
                ' again.
                appTmpDelta(nCount).AcceptChanges()

            Next

            '-------------------------
            'Gestione dell'inserimento
            '-------------------------

            lock = False

            appTmpDelta = dttTable.Select(Nothing, Nothing, DataViewRowState.Added)

            ' The column list is built once from the table's layout and reused for every added
            ' row. Only the VALUES part changes from row to row.
            strQuery = "INSERT INTO " & strNomeTabella & " " & Me.GetQueryInsertField(dttTable, strPrefix, "")

            For nCount = 0 To appTmpDelta.Length - 1

                strInsertFieldVal = Me.GetQueryInsertValue(dttTable, appTmpDelta(nCount), strPrefix, "")

                Me.Execute(strQuery & " VALUES " & strInsertFieldVal)
                ' After AcceptChanges the new row is Unchanged, so the ModifiedCurrent selection
                ' below does not send it again as an update.
                appTmpDelta(nCount).AcceptChanges()

                'Modifica della data dell'ultimo aggiornamento
                strQueryCheck = "UPDATE " & strNomeTabella & " SET ae_ultagg = " & CDataOraSQL(CLN__STD.NTSCDate(Date.Now.ToString)) & _
                                " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                " AND ae_codartf = " & CLN__STD.CStrSQL(appTmpDelta(nCount).Item("ae_codartf")) & _
                                " AND ae_forn = " & CLN__STD.NTSCInt(appTmpDelta(nCount).Item("ae_forn")) & _
                                " AND ae_codmarc = " & CLN__STD.NTSCInt(appTmpDelta(nCount).Item("ae_codmarc"))

                Me.Execute(strQueryCheck)
                appTmpDelta(nCount).AcceptChanges()

            Next

            '--------------------------------------
            'Gestione dell'aggiornamento dei record
            '--------------------------------------

            appTmpDelta = dttTable.Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)

            For nCount = 0 To appTmpDelta.Length - 1

                ' The WHERE clause uses the Original key values, so a row whose key fields were
                ' edited still finds the record as it is stored.
                strQuery = "UPDATE " & strNomeTabella & " SET " & Me.GetQueryUpdate(dttTable, appTmpDelta(nCount), strPrefix, "") & _
                            " WHERE " & strNomeTabella & ".codditt = " & CLN__STD.CStrSQL(strDitta)

                For K As Integer = 0 To strKey.Length - 1
                    strQuery = strQuery & " AND " & strKey(K) & " = "
                    Select Case strTypeKey(K)
                        Case "N"
                            strQuery = strQuery & CLN__STD.CDblSQL(appTmpDelta(nCount)(strKey(K), DataRowVersion.Original).ToString)
                        Case "S"
                            strQuery = strQuery & CLN__STD.CStrSQL(appTmpDelta(nCount)(strKey(K), DataRowVersion.Original).ToString)
                    End Select
                Next

                Me.Execute(strQuery)
                appTmpDelta(nCount).AcceptChanges()

            Next

            Return True

        Catch ex

            Try

                ' lock is False from the insertion phase on, so failures during inserts or updates
                ' rethrow without rolling back any row.
                If lock = True Then
                    appTmpDelta(nCount).RejectChanges()
                End If

            Catch

            End Try

            ' An empty SQL text is passed to GestError because the failing statement could be any
            ' of the three phases.
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Ritorna l'articolo passato
    ''' </summary>
    Public Overridable Function RitornaArtest(ByVal strDitta As String, ByVal strCodartf As String, _
                                                   ByVal lForn As Integer, ByVal nCodmarc As Integer, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""
        Dim ex As Exception

        Try

            strSQL = "SELECT * FROM artest WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ae_codartf = " & CLN__STD.CStrSQL(strCodartf) & " AND ae_forn = " & lForn & " AND ae_codmarc = " & nCodmarc

            dttOut = Me.OpenRecordset(strSQL)

            ' An empty result gives False, with dttOut holding an empty table. Any match gives
            ' True, with all columns of artest in dttOut.
            If dttOut.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex

            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))

        End Try

    End Function

#End Region

End Class
