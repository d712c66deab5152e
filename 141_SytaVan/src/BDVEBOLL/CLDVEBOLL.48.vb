' Builds the DataSet used when a document is opened. It adds description columns to the TESTMAG
' header table and fills them by looking up each nonzero code in its lookup table. It loads the
' companion TESTMAGC table, decodes its codes the same way, and loads MOVMAG rows through a stored
' procedure. Each method returns True on success; on any exception it passes the error to GestErr
' and returns False. The decode methods expect their table to be in ds already, and they add
' columns, so each can run only once per loaded table: a second Add of the same column name
' throws.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

    ''' <summary>
    ''' Only row 0 of TESTMAG is decoded; each lookup reads the first row of its query and leaves
    ''' the target column unchanged when nothing is found.
    ''' </summary>
    Public Overridable Function ApriDocumento_AggiungiColonneDecodificaTESTMAG(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Dim cm As String = ""
        Dim dt As New DataTable

        Try
            ' The ten new columns start as DBNull in every row; xx_contfatt, xx_codcli,
            ' xx_controp, xx_coddest and xx_coddest2 are written below but not added here, so the
            ' table must already carry them or the assignment throws and the method returns False.
            Dim cl As DataColumnCollection = ds.Tables("TESTMAG").Columns
            cl.Add("xx_codmodi", GetType(String))
            cl.Add("xx_coderog", GetType(String))
            cl.Add("xx_totpunti", GetType(Integer))
            cl.Add("xx_codivaspeinc", GetType(String))
            cl.Add("xx_contodest", GetType(String))
            cl.Add("xx_codlist", GetType(String))
            cl.Add("xx_codrtac", GetType(String))
            cl.Add("xx_desappa", GetType(String))
            cl.Add("xx_iytipo", GetType(String))
            cl.Add("xx_flmovsalini", GetType(String))

            cl = Nothing

            ' With no header row the columns are still added and the result is True; the Finally
            ' block still runs.
            If ds.Tables("TESTMAG").Rows.Count = 0 Then Return True

            With ds.Tables("TESTMAG").Rows(0)
                ' A code of zero means "not set", so no query is made; the same test guards every
                ' lookup below.
                If NTSCInt(.Item("tm_contfatt")) <> 0 Then  'Conto Fatt
                    ' Text values go through CStrSQL and numeric codes through NTSCInt before
                    ' being concatenated into the SQL text.
                    cm = "SELECT an_descr1 FROM anagra WHERE codditt = " & CStrSQL(strDitta) & " AND an_conto = " & NTSCInt(.Item("tm_contfatt"))
                    dt = OpenRecordset(cm)
                    If dt.Rows.Count > 0 Then .Item("xx_contfatt") = NTSCStr(dt.Rows(0).Item("an_descr1"))
                    dt.Clear()
                    dt.Dispose()
                End If

                If NTSCInt(.Item("tm_codcli")) <> 0 Then    'Cod Cliente
                    cm = "SELECT an_descr1 FROM anagra WHERE codditt = " & CStrSQL(strDitta) & " AND an_conto = " & NTSCInt(.Item("tm_codcli"))
                    dt = OpenRecordset(cm)
                    If dt.Rows.Count > 0 Then .Item("xx_codcli") = NTSCStr(dt.Rows(0).Item("an_descr1"))
                    dt.Clear()
                    dt.Dispose()
                End If

                If NTSCInt(.Item("tm_controp")) <> 0 Then   'Contropartita
                    cm = "SELECT tb_descove FROM tabcove WHERE tabcove.codditt = " & CStrSQL(strDitta) & " AND tb_codcove = " & NTSCInt(.Item("tm_controp"))
                    dt = OpenRecordset(cm)
                    ' ds.Tables("TESTMAG").Rows(0) is the same row the With block refers to.
                    If dt.Rows.Count > 0 Then ds.Tables("TESTMAG").Rows(0).Item("xx_controp") = NTSCStr(dt.Rows(0).Item("tb_descove"))
                    dt.Clear()
                    dt.Dispose()
                End If

                ' The code is tested as a number but sent to the query as a quoted string, as with
                ' tm_codmodi and tm_listino; taberog, tabmodi, tabciva, tablist and tabrtac are
                ' queried without a company filter.
                If NTSCInt(.Item("tm_coderog")) <> 0 Then   'Codice Operazione
                    cm = "SELECT tb_deserog FROM taberog WHERE tb_coderog = " & CStrSQL(.Item("tm_coderog"))
                    dt = OpenRecordset(cm)
                    If dt.Rows.Count > 0 Then .Item("xx_coderog") = NTSCStr(dt.Rows(0).Item("tb_deserog"))
                    dt.Clear()
                    dt.Dispose()
                End If

                If NTSCInt(.Item("tm_codmodi")) <> 0 Then   'Codice modello intra
                    cm = "SELECT tb_desmodi FROM tabmodi WHERE tb_codmodi = " & CStrSQL(.Item("tm_codmodi"))
                    dt = OpenRecordset(cm)
                    If dt.Rows.Count > 0 Then .Item("xx_codmodi") = NTSCStr(dt.Rows(0).Item("tb_desmodi"))
                    dt.Clear()
                    dt.Dispose()
                End If

                'TTOTPUNTI,CODIVA SPESE INCASSO,CONTO DEST / CLIENTI,LISTINO,CODICE RTO/ACCONTO

                If NTSCInt(.Item("tm_contodest")) <> 0 Then 'Conto destinazione clienti
                    cm = "SELECT an_descr1 FROM anagra WHERE codditt = " & CStrSQL(strDitta) & " AND an_conto = " & NTSCInt(.Item("tm_contodest"))
                    dt = OpenRecordset(cm)
                    If dt.Rows.Count > 0 Then
                        ' Unlike the other lookups, this one skips a null description and stores
                        ' the raw value rather than passing it through NTSCStr.
                        If Not dt.Rows(0).Item("an_descr1").Equals(DBNull.Value) Then
                            .Item("xx_contodest") = dt.Rows(0).Item("an_descr1")
                        End If
                    End If
                    dt.Clear()
                    dt.Dispose()
                End If

                If NTSCInt(.Item("tm_coddest")) <> 0 Then   'Cod destinazione
                    ' The destination is keyed by the tm_contodest account, while the second
                    ' destination below uses tm_conto.
                    cm = "SELECT * FROM destdiv WHERE codditt = " & CStrSQL(strDitta) & " AND dd_conto = " & NTSCInt(.Item("tm_contodest")) & " AND dd_coddest = " & NTSCInt(.Item("tm_coddest"))
                    dt = OpenRecordset(cm)
                    If dt.Rows.Count > 0 Then
                        ' cm is reused to hold the result: non-blank address parts are appended
                        ' with " - " separators. For example, name "N", empty address and locality
                        ' "L" give "N - L"; with an empty name the text starts with " - ".
                        cm = NTSCStr(dt.Rows(0).Item("dd_nomdest")).Trim & IIf(NTSCStr(dt.Rows(0).Item("dd_inddest")).Trim <> "", " - " & NTSCStr(dt.Rows(0).Item("dd_inddest")).Trim, "").ToString & _
                             IIf(NTSCStr(dt.Rows(0).Item("dd_locdest")).Trim <> "", " - " & NTSCStr(dt.Rows(0).Item("dd_locdest")).Trim, "").ToString & _
                             IIf(NTSCStr(dt.Rows(0).Item("dd_prodest")).Trim <> "", " - " & NTSCStr(dt.Rows(0).Item("dd_prodest")).Trim, "").ToString & _
                             IIf(NTSCStr(dt.Rows(0).Item("dd_capdest")).Trim <> "", " - " & NTSCStr(dt.Rows(0).Item("dd_capdest")).Trim, "").ToString
                        ' A destination whose parts are all blank leaves xx_coddest untouched.
                        If cm.Trim <> "" Then .Item("xx_coddest") = cm
                    End If
                    dt.Clear()
                    dt.Dispose()
                End If

                If NTSCInt(.Item("tm_coddest2")) <> 0 Then  'Cod destinaziome 2
                    cm = "SELECT * FROM destdiv WHERE codditt = " & CStrSQL(strDitta) & " AND dd_conto = " & NTSCInt(.Item("tm_conto")) & " AND dd_coddest = " & NTSCInt(.Item("tm_coddest2"))
                    dt = OpenRecordset(cm)
                    If dt.Rows.Count > 0 Then
                        ' Inside this inner With, .Item refers to the destdiv row; after End With,
                        ' .Item again means the TESTMAG row, which is where xx_coddest2 is
                        ' written.
                        With dt.Rows(0)
                            ' The same join as above, but without the province field.
                            cm = NTSCStr(.Item("dd_nomdest")).Trim & IIf(NTSCStr(dt.Rows(0).Item("dd_inddest")).Trim <> "", " - " & NTSCStr(dt.Rows(0).Item("dd_inddest")).Trim, "").ToString & _
                                 IIf(NTSCStr(dt.Rows(0).Item("dd_locdest")).Trim <> "", " - " & NTSCStr(dt.Rows(0).Item("dd_locdest")).Trim, "").ToString & _
                                 IIf(NTSCStr(dt.Rows(0).Item("dd_capdest")).Trim <> "", " - " & NTSCStr(dt.Rows(0).Item("dd_capdest")).Trim, "").ToString
                        End With
                        If cm.Trim <> "" Then .Item("xx_coddest2") = cm
                    End If
                    dt.Clear()
                    dt.Dispose()
                End If

                If NTSCInt(.Item("tm_codivaspeinc")) <> 0 Then   'Cod Iva Spese Incasso
                    cm = "SELECT tb_desciva FROM tabciva WHERE tb_codciva = " & NTSCInt(.Item("tm_codivaspeinc"))
                    dt = OpenRecordset(cm)
                    If dt.Rows.Count > 0 Then .Item("xx_codivaspeinc") = dt.Rows(0).Item("tb_desciva")
                    dt.Clear()
                    dt.Dispose()
                End If

                If NTSCInt(.Item("tm_listino")) <> 0 Then   'Cod Listino
                    cm = " SELECT tb_deslist FROM tablist WHERE tb_codlist = " & CStrSQL(.Item("tm_listino"))
                    dt = OpenRecordset(cm)
                    If dt.Rows.Count > 0 Then .Item("xx_codlist") = NTSCStr(dt.Rows(0).Item("tb_deslist"))
                    dt.Clear()
                    dt.Dispose()
                End If

                If NTSCInt(.Item("tm_codrtac")) <> 0 Then   'Cod Rtac
                    cm = "SELECT tb_desrtac FROM tabrtac WHERE tb_codrtac = " & NTSCInt(.Item("tm_codrtac"))
                    dt = OpenRecordset(cm)
                    If dt.Rows.Count > 0 Then .Item("xx_codrtac") = NTSCStr(dt.Rows(0).Item("tb_desrtac"))
                    dt.Clear()
                    dt.Dispose()
                End If

                If NTSCInt(.Item("tm_codappa")) <> 0 Then
                    cm = "SELECT tb_desappa FROM tabappa WHERE codditt = " & CStrSQL(strDitta) & " AND tb_codappa = " & NTSCInt(.Item("tm_codappa"))
                    dt = OpenRecordset(cm)
                    If dt.Rows.Count > 0 Then .Item("xx_desappa") = NTSCStr(dt.Rows(0).Item("tb_desappa"))
                    dt.Clear()
                    dt.Dispose()
                End If

                ' "".PadLeft(1) is a single space, so a value of one space is skipped; a value not
                ' listed below matches no Case and leaves xx_iytipo unset.
                If NTSCStr(.Item("tm_iytipo")) <> "".PadLeft(1) Then
                    Select Case NTSCStr(.Item("tm_iytipo"))
                        Case "O" : .Item("xx_iytipo") = "Ordine Fornitore"
                        Case "$" : .Item("xx_iytipo") = "Ordine Fornitore Aperto"
                        Case "R" : .Item("xx_iytipo") = "Impegno Cliente"
                        Case "V" : .Item("xx_iytipo") = "Impegno Cliente Aperto"
                        Case "A" : .Item("xx_iytipo") = "Fattura Immediata Emessa"
                        Case "B" : .Item("xx_iytipo") = "D.D.T. Emesso"
                        Case "L" : .Item("xx_iytipo") = "Fattura Immediata Ricevuta"
                        Case "M" : .Item("xx_iytipo") = "D.D.T. Ricevuto"
                        Case "E" : .Item("xx_iytipo") = "Nota di Addebito E"
                        Case "N" : .Item("xx_iytipo") = "Nota di Accredito Emessa"
                        Case "J" : .Item("xx_iytipo") = "Nota di Accredito Ricevuta"
                    End Select
                End If

                If NTSCInt(.Item("tm_tipobf")) <> 0 Then

                    ' dt is passed to ValCodiceDb, and its first row is then read for
                    ' tb_flmovsalini.
                    ValCodiceDb(NTSCStr(.Item("tm_tipobf")), strDitta, "TABTPBF", "N", "", dt)

                    If dt.Rows.Count > 0 Then .Item("xx_flmovsalini") = NTSCStr(dt.Rows(0).Item("tb_flmovsalini"))

                    dt.Clear()
                    dt.Dispose()
                End If
            End With

            Return True
        Catch strErr As Exception
            GestErr(strErr, Me)
            Return False
        Finally
            ' This runs on every exit, including the early return for zero rows and the error
            ' path, so dt is cleared and disposed even when no lookup ran.
            dt.Clear()
            dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The header table name plus "c" gives the companion table, for example strTestmag "testmag"
    ''' queries "testmagc"; the rows are loaded into ds as TESTMAGC.
    ''' </summary>
    Public Overridable Function ApriDocumento_AggiungiTabellaTESTMAGC(ByVal strDitta As String, ByVal bNew As Boolean, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal strTestmag As String, ByRef ds As DataSet) As Boolean

        Dim cm As String = ""
        Try
            ' When bNew is True, the document number in the filter is -1 instead of lNumdoc; the
            ' IIf result is turned into text and back into an integer by NTSCInt.
            cm = "SELECT * FROM " & strTestmag & "c WHERE codditt = " & CStrSQL(strDitta) & " AND tm_tipork = " & CStrSQL(strTipoDoc) & " AND tm_anno = " & nAnno & " AND tm_serie = " & CStrSQL(strSerie) & " AND tm_numdoc = " & NTSCInt(IIf(bNew, "-1", lNumdoc).ToString)
            ' ds is ByRef, so the caller receives the DataSet that OpenRecordset returns.
            ds = OpenRecordset(cm, , "TESTMAGC", ds)
            Return True
        Catch strErr As Exception
            GestErr(strErr, Me)
            Return False
        End Try

    End Function

    Public Overridable Function ApriDocumento_AggiungiColonneDecodificaTESTMAGC(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Dim cm As String = ""
        Dim strValue As String = ""
        Dim dt As New DataTable

        Try
            Dim cl As DataColumnCollection = ds.Tables("TESTMAGC").Columns
            ' n.ToString.Trim("1"c) turns 1 into "" and leaves 2 to 6 unchanged, giving the
            ' columns xx_codtes, xx_codtes2 … xx_codtes6 that match the tm_codtes fields.
            For n As Integer = 1 To 6
                cl.Add("xx_codtes" & n.ToString.Trim("1"c), GetType(String))
            Next n
            cl.Add("xx_codrepc", GetType(String))
            cl.Add("xx_codstab", GetType(String))

            cl = Nothing

            If ds.Tables("TESTMAGC").Rows.Count = 0 Then Return True

            For n As Integer = 1 To 6
                If NTSCInt(ds.Tables("TESTMAGC").Rows(0).Item("tm_codtes" & n.ToString.Trim("1"c))) <> 0 Then
                    ' The code is inserted through NTSCStr without quotes, so it reaches the query
                    ' as a bare literal.
                    cm = "SELECT ret_destes FROM refites WHERE codditt = " & CStrSQL(strDitta) & " AND ret_codtes = " & NTSCStr(ds.Tables("TESTMAGC").Rows(0).Item("tm_codtes" & n.ToString.Trim("1"c)))
                    dt = OpenRecordset(cm)
                    If dt.Rows.Count > 0 Then ds.Tables("TESTMAGC").Rows(0).Item("xx_codtes" & n.ToString.Trim("1"c)) = NTSCStr(dt.Rows(0).Item("ret_destes"))
                    dt.Clear()
                    dt.Dispose()
                End If
            Next n

            With ds.Tables("TESTMAGC").Rows(0)
                ' Only a positive stab code is decoded; a zero or negative one leaves xx_codstab
                ' empty.
                If NTSCInt(.Item("tm_codstab")) > 0 Then
                    ' strValue is passed to ValCodiceDb and then copied into the row, so it
                    ' carries the description back.
                    ValCodiceDb(NTSCStr(.Item("tm_codstab")), strDitta, "TABSTAB", "N", strValue)
                    .Item("xx_codstab") = strValue
                End If

                ' The repc code is a text field, so it is tested for null and blank rather than
                ' for zero.
                If Not .Item("tm_codrepc").Equals(DBNull.Value) AndAlso NTSCStr(.Item("tm_codrepc")).Trim <> "" Then
                    ' strValue is cleared so the stab description left in it is not written to
                    ' xx_codrepc if this lookup leaves the variable untouched.
                    strValue = ""
                    ValCodiceDb(NTSCStr(.Item("tm_codrepc")), strDitta, "TABREPC", "S", strValue)
                    .Item("xx_codrepc") = strValue
                End If

            End With

            Return True

        Catch strErr As Exception
            GestErr(strErr, Me)
            Return False
        Finally
            dt.Clear()
            dt.Dispose()

        End Try
    End Function

    ''' <summary>
    ''' MOVMAG rows are produced by a stored procedure rather than a SELECT; nOrdrig is passed as
    ''' the last argument.
    ''' </summary>
    Public Overridable Function ApriDocumento_LanciaStoredProceduresMOVMAG(ByVal strDitta As String, ByVal bNew As Boolean, ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal nOrdrig As Integer, ByRef ds As DataSet) As Boolean

        Dim cm As String = ""
        Try
            ' The first argument is 1 for document types "W" and ")" and 0 otherwise. A new
            ' document again passes -1 for the number; for example, type "B" with bNew gives
            ' "bussp_bsveboll_aprimovmag 0, <ditta>, 'B', <anno>, <serie>, -1, <nOrdrig>".
            cm = "bussp_bsveboll_aprimovmag " & IIf(strTipoDoc = "W" Or strTipoDoc = ")", 1, 0).ToString & ", " & CStrSQL(strDitta) & ", " & CStrSQL(strTipoDoc) & ", " & nAnno & ", " & CStrSQL(strSerie) & ", " & IIf(bNew, "-1", lNumdoc).ToString & ", " & nOrdrig.ToString

            ' The result is loaded into ds under the name MOVMAG, and ds is returned to the caller
            ' by reference.
            ds = OpenRecordset(cm, , "MOVMAG", ds)

            Return True
        Catch strErr As Exception
            GestErr(strErr, Me)
            Return False
        End Try

    End Function

End Class
