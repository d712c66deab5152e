''' <summary>
''' Data-access layer that reads assets and maintenance schedules and writes the call, asset-link,
''' planned-activity and activity-detail rows produced from them, all as SQL text built by
''' concatenation and run through the inherited OpenRecordSet and Execute. GetMatrics returns the
''' filtered asset rows with placeholder xx_ columns; GetContratto fills those placeholders on one
''' row, and the Elabora3 to Elabora13 methods read fields such as rl_codart, rl_matric, RL_CONTO,
''' RL_CODDEST, ar_sotgru and rl_incarass from a row of that shape. Several methods first offer the
''' call to a custom class through CheckInvokeCustomFunction and return its result when it handles
''' it. Errors are wrapped in NTSException together with the SQL text, except in LeggiContoScarico,
''' which returns False.
''' </summary>
Public Class CLDCSGENC
    Inherits CLD__BASE

    ''' <summary>
    ''' Returns True when TTATTPREVC holds at least one row for this instance id and company, and
    ''' False otherwise.
    ''' </summary>
    Public Overridable Function CheckEsistenzaTTATTPREVC(ByVal strDitta As String, ByVal lIInstid As Integer) As Boolean

        Dim strsql As String = ""
        Dim dtblTemp As New DataTable

        Try
            ' Only existence matters, so TOP 1 limits the read to a single row.
            strsql = "SELECT TOP 1 ap_codattp FROM TTATTPREVC WHERE instid = " & lIInstid & " AND codditt = " & CLN__STD.CStrSQL(strDitta)
            dtblTemp = OpenRecordset(strsql)
            If dtblTemp.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            ' The failing SQL text is passed to GestError with the exception, so the statement
            ' that failed travels inside the NTSException.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strsql, oApp.InfoError))
        Finally
            ' After a successful OpenRecordset, dtblTemp refers to the returned table, so that
            ' table is the one cleared and disposed here on both the success and the failure path.
            dtblTemp.Clear()
            dtblTemp.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Loads into ds, under the name TABAEXT, the tabaext rows of type 'M' for the company. It
    ''' returns True whenever no exception occurs, even with zero rows, so the caller must check the
    ''' row count to learn whether any exist.
    ''' </summary>
    Public Overridable Function GetAnaext(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Dim strsql As String = ""

        Try
            strsql = "SELECT tb_tipork FROM tabaext WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tb_tipork = 'M'"
            ds = OpenRecordSet(strsql, , "TABAEXT")

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strsql, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Builds a WHERE clause from the selection flags and their values, then loads the matching
    ''' assets with customer, article, parent-article and zone data into ds as NNMATRICS. Each bck
    ''' flag switches on its own filter, and each Da/A string pair bounds an inclusive BETWEEN
    ''' range.
    ''' </summary>
    Public Overridable Function GetMatrics(ByVal strDitta As String, ByVal stredOpinc As String, _
    ByVal bckDtrilascio As Boolean, ByVal stredDadtrilascio As String, ByVal stredAdtrilascio As String, _
    ByVal bckDatman1 As Boolean, ByVal stredDadatman1 As String, ByVal stredAdatman1 As String, _
    ByVal bckDatman2 As Boolean, ByVal stredDadatman2 As String, ByVal stredAdatman2 As String, _
    ByVal bckSelcodart As Boolean, ByVal strWhereFiarSQL As String, _
    ByVal bckSelestensioni As Boolean, ByVal strFxaxWhereSQL As String, _
    ByVal bckSelAnagra As Boolean, ByVal strWhereFian As String, _
    ByVal bopManutenzione3 As Boolean, ByVal stredDadata As String, ByVal stredAdata As String, _
    ByVal bAnaExtSuMatric As Boolean, ByVal bopDtpartenza0 As Boolean, ByVal bopDtpartenza1 As Boolean, _
    ByVal bopDtpartenza2 As Boolean, ByRef ds As DataSet) As Boolean

        Dim strSql As String = ""
        Dim strWhere As String = ""
        Dim dtblTemp As New DataTable

        Try
            ' Assets with rl_status 'A' or 'B' never reach the result. For that reason the
            ' xx_status CASE below only needs to name ' ' and 'C', and it labels every other
            ' status 'Altro'.
            strWhere = " WHERE nnmatrics.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND rl_status NOT IN ('A', 'B')"

            ' An operator value that converts to 0 adds no filter, so every assigned operator is
            ' then accepted.
            If CLN__STD.NTSCInt(stredOpinc) <> 0 Then strWhere = strWhere & " AND rl_incarass = " & CLN__STD.NTSCInt(stredOpinc)

            ' Each date filter applies only when its flag is set, and BETWEEN includes both ends,
            ' so a range from 1/3 to 31/3 keeps an asset released on 31/3.
            If bckDtrilascio = True Then strWhere = strWhere & " AND rl_dtrilascio BETWEEN " & CLN__STD.CDataSQL(stredDadtrilascio) & " AND " & CLN__STD.CDataSQL(stredAdtrilascio)
            If bckDatman1 = True Then strWhere = strWhere & " AND rl_datman1 BETWEEN " & CLN__STD.CDataSQL(stredDadatman1) & " AND " & CLN__STD.CDataSQL(stredAdatman1)
            If bckDatman2 = True Then strWhere = strWhere & " AND rl_datman2 BETWEEN " & CLN__STD.CDataSQL(stredDadatman2) & " AND " & CLN__STD.CDataSQL(stredAdatman2)

            ' The article filter is merged only when it is switched on and not blank.
            If bckSelcodart = True And Trim(strWhereFiarSQL) <> "" Then
                TraduciWhere(strWhereFiarSQL, strWhere)
            End If

            ' Under bckSelestensioni the extensions' filter strFxaxWhereSQL is merged. The
            ' customer master's strWhereFian is merged under bckSelAnagra below, with no blank check.
            If bckSelestensioni = True And Trim(strFxaxWhereSQL) <> "" Then
                TraduciWhere(strFxaxWhereSQL, strWhere)
            End If

            If bckSelAnagra = True Then
                TraduciWhere(strWhereFian, strWhere)
            End If

            ' This second rl_dtrilascio range is joined with AND. With bckDtrilascio also set, an
            ' asset must fall in both ranges: 1/1 to 31/1 together with 15/1 to 28/2 leaves only
            ' 15/1 to 31/1.
            If bopManutenzione3 = True Then
                strWhere = strWhere & " AND rl_dtrilascio BETWEEN " & _
                            CLN__STD.CDataSQL(stredDadata) & " AND " & CLN__STD.CDataSQL(stredAdata)
            End If

            ' The constant xx_ columns give the result columns that are filled per row later.
            ' GetContratto writes xx_incarass, xx_numcontr, xx_datscad, xx_assbloc, xx_dtinibl and
            ' xx_deszona, and it reads xx_datascad, which starts as 1900-1-1. The zone comes from
            ' the delivery destination when destdiv matched and falls back to the customer zone
            ' when the LEFT JOIN left dd_codzona NULL. The INNER JOINs drop assets that have no
            ' anagra or artico row.
            strSql = "SELECT 'N' AS xx_seleziona, nnmatrics.*, anagra.an_descr1 AS xx_conto, artico.ar_descr AS xx_codart, '' AS xx_incarass, CASE WHEN rl_status = ' ' THEN 'In uso' ELSE CASE WHEN rl_status = 'C' THEN 'In uso no servizi' ELSE 'Altro' END END AS xx_status, CASE WHEN rl_tipomatr = 'P' THEN 'Principale' ELSE 'Accessorio' END AS xx_tipomatr, " & _
                    "artico2.ar_descr AS xx_codartp, 0 AS xx_numcontr, artico.ar_sotgru, '' as xx_datscad, 0 as xx_codtaco, '' as xx_destaco, convert(datetime, '1900-1-1') as xx_datascad, 'N' as xx_genera, 0 as xx_codatt, " & _
                    "'N' as xx_controlla, '' as xx_period, 0 as xx_nanni, '' as xx_dtlastchia, " & _
                     " CASE WHEN dd_codzona IS NULL THEN an_zona ELSE dd_codzona END AS xx_codzona, '' AS xx_deszona, 0.0 as xx_tempstd, anagra.an_blocco AS xx_blocco, 'N' AS xx_assbloc, '' AS xx_dtinibl FROM nnmatrics" & _
                    " INNER JOIN anagra ON anagra.codditt = nnmatrics.codditt AND anagra.an_conto = nnmatrics.rl_conto" & _
                    " INNER JOIN artico ON artico.codditt = nnmatrics.codditt AND artico.ar_codart = nnmatrics.rl_codart" & _
                    " LEFT JOIN destdiv ON nnmatrics.codditt = destdiv.codditt AND nnmatrics.rl_conto = destdiv.dd_conto AND nnmatrics.rl_coddest = destdiv.dd_coddest"
            ' The anaext INNER JOIN is added only when both flags are true. It then keeps only the
            ' assets that have an extension row with the same article code and serial number.
            If bAnaExtSuMatric AndAlso bckSelestensioni Then
                strSql = strSql & " INNER JOIN anaext ON nnmatrics.codditt = anaext.codditt AND nnmatrics.rl_codart = anaext.ax_codart AND nnmatrics.rl_matric = anaext.ax_matric"
            End If
            ' artico is joined twice, as artico and as artico2. Every "ar_" in the filter text is
            ' therefore rewritten to "artico.ar_", which binds article columns to the first join
            ' and keeps the column names unambiguous.
            strSql = strSql & " LEFT JOIN artico AS artico2 ON nnmatrics.codditt = artico2.codditt AND nnmatrics.rl_codartp = artico2.ar_codart" & _
                        strWhere.Replace("ar_", "artico.ar_") & _
                        " ORDER BY rl_conto, rl_coddest,"

            ' The first true flag wins, so rl_dtrilascio takes priority over rl_datman1, and
            ' rl_datman1 over rl_datman2.
            If bopDtpartenza0 = True Then
                strSql = strSql & " rl_dtrilascio"
            ElseIf bopDtpartenza1 = True Then
                strSql = strSql & " rl_datman1"
            ElseIf bopDtpartenza2 = True Then
                strSql = strSql & " rl_datman2"
            End If

            ' The table name NNMATRICS is what the loop below and callers use to reach the rows.
            ds = OpenRecordSet(strSql, , "NNMATRICS")
            'Traduco codici status in campi descrizione
            For Each dtrTmp As DataRow In ds.Tables("NNMATRICS").Rows
                ' xx_blocco arrives holding the customer's an_blocco code. Each of the five listed
                ' codes is replaced by its text, and any other code stays as read.
                Dim strStatus As String = CLN__STD.NTSCStr(dtrTmp("xx_blocco"))
                If strStatus = "B" Then
                    dtrTmp("xx_blocco") = "Blocco fisso"
                ElseIf strStatus = "F" Then
                    dtrTmp("xx_blocco") = "Fuori fido"
                ElseIf strStatus = "I" Then
                    dtrTmp("xx_blocco") = "Insoluti"
                ElseIf strStatus = "N" Then
                    dtrTmp("xx_blocco") = "Nessuno"
                ElseIf strStatus = "R" Then
                    dtrTmp("xx_blocco") = "Rimesse dirette scadute"
                End If
            Next

            ' AcceptChanges marks the rewritten rows as unchanged, so the description
            ' substitutions do not appear as pending edits in later change tracking.
            ds.AcceptChanges()

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError))
        Finally
            dtblTemp.Clear()
            dtblTemp.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Delegates with strTipoElab "D", so mp_period values '1' to '4' are excluded.
    ''' </summary>
    Public Overridable Function Elabora(ByVal strDitta As String, ByVal strrl_codart As String, ByVal stredCodtaco As String, ByRef ds As DataSet) As Boolean

        Try
            Return Elabora(strDitta, strrl_codart, stredCodtaco, ds, "D")

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Reads the nnmanprg schedule rows for one article into ds as TABELLA. A custom class
    ''' registered for this method can answer instead, and in that case its result and its ds are
    ''' returned.
    ''' </summary>
    Public Overridable Function Elabora(ByVal strDitta As String, ByVal strrl_codart As String, ByVal stredCodtaco As String, ByRef ds As DataSet, ByVal strTipoElab As String) As Boolean

        Dim strSelect As String = ""

        Try

            Dim oOut As Object = Nothing
            ' The argument order is fixed, and ds sits at index 3, which is where it is read back
            ' after a custom call.
            Dim myArray As New ArrayList(New Object() {strDitta, strrl_codart, stredCodtaco, ds, strTipoElab})
            ' When the custom class handles the call, ds is taken from slot 3 so the custom code
            ' can replace it, and oOut becomes the Boolean result.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), myArray, oOut) Then
                ds = myArray.Item(3)
                Return CBool(oOut)
            End If

            ' IIf returns Object, hence ToString. With "D" the text becomes "mp_period  NOT  IN
            ' ('1', '2', '3', '4')"; with any other value, such as "P", only periods '1' to '4'
            ' are kept.
            strSelect = "SELECT * FROM nnmanprg WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                                         " AND mp_codart = " & CLN__STD.CStrSQL(strrl_codart) & _
                                                         " AND mp_period " & IIf(strTipoElab = "D", " NOT ", "").ToString & " IN ('1', '2', '3', '4')"

            ' A type code that converts to 0 leaves mp_codtaco unfiltered, so schedules of every
            ' activity type are returned.
            If CLN__STD.NTSCInt(stredCodtaco) <> 0 Then strSelect = strSelect & " AND mp_codtaco = " & CLN__STD.NTSCInt(stredCodtaco)

            ' Results always go into a table named TABELLA, whichever Elabora variant runs.
            ds = OpenRecordSet(strSelect, , "TABELLA")
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSelect, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Delegates with strTipoElab "D", so mp_period values '1' to '4' are excluded.
    ''' </summary>
    Public Overridable Function Elabora2(ByVal strDitta As String, ByVal strar_sotgru As String, ByVal stredCodtaco As String, ByRef ds As DataSet) As Boolean

        Try
            Return Elabora2(strDitta, strar_sotgru, stredCodtaco, ds, "D")

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Works like Elabora but selects nnmanprg rows by merchandise subgroup. It converts
    ''' strar_sotgru through NTSCInt before comparing it with mp_codsgme.
    ''' </summary>
    Public Overridable Function Elabora2(ByVal strDitta As String, ByVal strar_sotgru As String, ByVal stredCodtaco As String, ByRef ds As DataSet, ByVal strTipoElab As String) As Boolean

        Dim strSelect As String = ""

        Try

            Dim oOut As Object = Nothing
            Dim myArray As New ArrayList(New Object() {strDitta, strar_sotgru, stredCodtaco, ds, strTipoElab})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), myArray, oOut) Then
                ds = myArray.Item(3)
                Return CBool(oOut)
            End If

            strSelect = "SELECT * FROM nnmanprg WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND mp_codsgme = " & CLN__STD.NTSCInt(strar_sotgru) & _
                        " AND mp_period " & IIf(strTipoElab = "D", " NOT ", "").ToString & " IN ('1', '2', '3', '4')"

            If CLN__STD.NTSCInt(stredCodtaco) <> 0 Then strSelect = strSelect & " AND mp_codtaco = " & CLN__STD.NTSCInt(stredCodtaco)

            ds = OpenRecordSet(strSelect, , "TABELLA")
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSelect, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Delegates with strTipoElab "D", so mp_period values '1' to '4' are excluded.
    ''' </summary>
    Public Overridable Function Elabora3(ByVal strDitta As String, ByVal dtrTmp As DataRow, ByVal stredCodtaco As String, ByRef ds As DataSet) As Boolean

        Try
            Return Elabora3(strDitta, dtrTmp, stredCodtaco, ds, "D")

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Reads the per-asset schedule from nnmatrman for the article, serial number and customer
    ''' account of an asset row shaped like a GetMatrics row.
    ''' </summary>
    Public Overridable Function Elabora3(ByVal strDitta As String, ByVal dtrTmp As DataRow, ByVal stredCodtaco As String, ByRef ds As DataSet, ByVal strTipoElab As String) As Boolean

        Dim strSelect As String = ""

        Try

            Dim oOut As Object = Nothing
            Dim myArray As New ArrayList(New Object() {strDitta, dtrTmp, stredCodtaco, ds, strTipoElab})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), myArray, oOut) Then
                ds = myArray.Item(3)
                Return CBool(oOut)
            End If

            ' The row must carry rl_codart, rl_matric and RL_CONTO. A missing column makes
            ' DataRow.Item throw, and the exception is wrapped below.
            strSelect = "SELECT * FROM nnmatrman WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND mp_codart = " & CLN__STD.CStrSQL(dtrTmp.Item("rl_codart")) & _
                    " AND mp_matric = " & CLN__STD.CStrSQL(dtrTmp.Item("rl_matric")) & _
                    " AND mp_conto = " & CLN__STD.NTSCStr(dtrTmp!RL_CONTO) & _
                        " AND mp_period " & IIf(strTipoElab = "D", " NOT ", "").ToString & " IN ('1', '2', '3', '4')"

            If CLN__STD.NTSCInt(stredCodtaco) <> 0 Then strSelect = strSelect & " AND mp_codtaco = " & CLN__STD.NTSCInt(stredCodtaco)

            ds = OpenRecordSet(strSelect, , "TABELLA")
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSelect, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Delegates with strTipoElab "D", so mp_period values '1' to '4' are excluded.
    ''' </summary>
    Public Overridable Function Elabora4(ByVal strDitta As String, ByVal dtrTmp As DataRow, ByVal stredCodtaco As String, ByRef ds As DataSet) As Boolean

        Try
            Return Elabora4(strDitta, dtrTmp, stredCodtaco, ds, "D")

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Builds the same nnmanprg query as Elabora, but takes the article code from the asset row's
    ''' rl_codart instead of from a string.
    ''' </summary>
    Public Overridable Function Elabora4(ByVal strDitta As String, ByVal dtrTmp As DataRow, ByVal stredCodtaco As String, ByRef ds As DataSet, ByVal strTipoElab As String) As Boolean

        Dim strSelect As String = ""

        Try

            Dim oOut As Object = Nothing
            Dim myArray As New ArrayList(New Object() {strDitta, dtrTmp, stredCodtaco, ds, strTipoElab})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), myArray, oOut) Then
                ds = myArray.Item(3)
                Return CBool(oOut)
            End If

            strSelect = "SELECT * FROM nnmanprg WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND mp_codart = " & CLN__STD.CStrSQL(dtrTmp.Item("rl_codart")) & _
                                " AND mp_period " & IIf(strTipoElab = "D", " NOT ", "").ToString & " IN ('1', '2', '3', '4')"

            If CLN__STD.NTSCInt(stredCodtaco) <> 0 Then strSelect = strSelect & " AND mp_codtaco = " & CLN__STD.NTSCInt(stredCodtaco)

            ds = OpenRecordSet(strSelect, , "TABELLA")
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSelect, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Delegates with strTipoElab "D", so mp_period values '1' to '4' are excluded.
    ''' </summary>
    Public Overridable Function Elabora5(ByVal strDitta As String, ByVal dtrTmp As DataRow, ByVal stredCodtaco As String, ByRef ds As DataSet) As Boolean

        Try
            Return Elabora5(strDitta, dtrTmp, stredCodtaco, ds, "D")

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Selects nnmanprg rows by the subgroup in the row's ar_sotgru, the column GetMatrics takes
    ''' from artico.
    ''' </summary>
    Public Overridable Function Elabora5(ByVal strDitta As String, ByVal dtrTmp As DataRow, ByVal stredCodtaco As String, ByRef ds As DataSet, ByVal strTipoElab As String) As Boolean

        Dim strSelect As String = ""

        Try

            Dim oOut As Object = Nothing
            Dim myArray As New ArrayList(New Object() {strDitta, dtrTmp, stredCodtaco, ds, strTipoElab})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), myArray, oOut) Then
                ds = myArray.Item(3)
                Return CBool(oOut)
            End If

            strSelect = "SELECT * FROM nnmanprg WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                           " AND mp_codsgme = " & CLN__STD.NTSCStr(dtrTmp!ar_sotgru) & _
                           " AND mp_period " & IIf(strTipoElab = "D", " NOT ", "").ToString & " IN ('1', '2', '3', '4')"

            If CLN__STD.NTSCInt(stredCodtaco) <> 0 Then strSelect = strSelect & " AND mp_codtaco = " & CLN__STD.NTSCInt(stredCodtaco)

            ds = OpenRecordSet(strSelect, , "TABELLA")
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSelect, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Delegates with strTipoElab "D", so mp_period values '1' to '4' are excluded.
    ''' </summary>
    Public Overridable Function Elabora6(ByVal strDitta As String, ByVal dtrTmp As DataRow, ByVal stredCodtaco As String, ByRef ds As DataSet) As Boolean

        Try
            Return Elabora6(strDitta, dtrTmp, stredCodtaco, ds, "D")

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Builds the same nnmatrman query as Elabora3. Because the custom-class hook is keyed on
    ''' GetCurrentMethod, a custom class can still handle Elabora6 apart from Elabora3.
    ''' </summary>
    Public Overridable Function Elabora6(ByVal strDitta As String, ByVal dtrTmp As DataRow, ByVal stredCodtaco As String, ByRef ds As DataSet, ByVal strTipoElab As String) As Boolean

        Dim strSelect As String = ""

        Try

            Dim oOut As Object = Nothing
            Dim myArray As New ArrayList(New Object() {strDitta, dtrTmp, stredCodtaco, ds, strTipoElab})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), myArray, oOut) Then
                ds = myArray.Item(3)
                Return CBool(oOut)
            End If

            strSelect = "SELECT * FROM nnmatrman WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND mp_codart = " & CLN__STD.CStrSQL(dtrTmp.Item("rl_codart")) & _
                        " AND mp_matric = " & CLN__STD.CStrSQL(dtrTmp.Item("rl_matric")) & _
                        " AND mp_conto = " & CLN__STD.NTSCStr(dtrTmp!RL_CONTO) & _
                        " AND mp_period " & IIf(strTipoElab = "D", " NOT ", "").ToString & " IN ('1', '2', '3', '4')"

            If CLN__STD.NTSCInt(stredCodtaco) <> 0 Then strSelect = strSelect & " AND mp_codtaco = " & CLN__STD.NTSCInt(stredCodtaco)

            ds = OpenRecordSet(strSelect, , "TABELLA")
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSelect, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Loads into ds as LEADS the leads for the asset row's customer account, with no custom-class
    ''' hook.
    ''' </summary>
    Public Overridable Function Elabora7(ByVal strDitta As String, ByVal dtrTmp As DataRow, ByRef ds As DataSet) As Boolean

        Dim strSelect As String = ""

        Try
            strSelect = "SELECT * FROM leads WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND le_conto = " & CLN__STD.NTSCStr(dtrTmp!RL_CONTO)
            ' A destination code of 0 adds no le_coddest filter, so every lead of the customer
            ' comes back whatever its destination.
            If CLN__STD.NTSCInt(dtrTmp!RL_CODDEST) <> 0 Then strSelect = strSelect & " AND le_coddest = " & CLN__STD.NTSCStr(dtrTmp!RL_CODDEST)
            ds = OpenRecordSet(strSelect, , "LEADS")
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSelect, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Inserts one nnchiam call for the asset row with the key lCodchia supplied by the caller.
    ''' Columns without a parameter get literal defaults: op_quant 1, op_prior 1, 'N' flags and
    ''' zeros. op_ultagg is stamped with the current date and time, op_opnome with the current
    ''' user's name, op_datchia with stredDatains and op_datscad with strTmpData.
    ''' </summary>
    Public Overridable Function Elabora8(ByVal strDitta As String, ByVal dtrTmp As DataRow, ByVal lCodchia As Integer, ByVal lCodlead As Integer, ByVal lContoLead As Integer, ByVal lCoddestLead As Integer, ByVal stredOggetto As String, ByVal strStatus As String, ByVal lOpinc As Integer, ByVal stredCodperv As String, ByVal stredCodtchi As String, ByVal stredDatains As String, ByVal stredOpresp As String, ByVal strAssegnato As String, ByVal strTmpData As String, ByVal stredOpric As String) As Boolean

        Dim strSQL As String = ""

        Try
            ' The column list and the VALUES list are matched by position, 39 each. A column added
            ' or removed here needs its value at the same position below, or every following value
            ' shifts into the wrong column.
            strSQL = "INSERT INTO nnchiam (codditt, op_codchia, op_codlead, op_conto, op_coddest, op_oggetto, " & _
                                            "op_codart, op_status, op_opinc, op_codperv, op_codtchi, op_codmsos, " & _
                                            "op_ultagg, op_opnome, op_datchia, op_apcomm, op_commeca, op_codcfam, " & _
                                            "op_codcena, op_quant, op_numcontr, op_idprepag, op_libint1, op_opresp, " & _
                                            "op_prior, op_contofat, op_contofatf, op_respcl, op_assegnato, op_codprob, " & _
                                            "op_rma, op_arrmat, op_restmat, op_datscad, op_orachia, op_orascad, " & _
                                            "op_orachiu, op_opricc, op_matric1) VALUES (" & CLN__STD.CStrSQL(strDitta) & _
                                            ", " & lCodchia & ", " & lCodlead & _
                                            ", " & lContoLead & _
                                            ", " & lCoddestLead & _
                                            ", " & CLN__STD.CStrSQL(stredOggetto) & _
                                            ", " & CLN__STD.CStrSQL(dtrTmp.Item("rl_codart")) & _
                                            ", " & CLN__STD.CStrSQL(strStatus) & _
                                            ", " & CLN__STD.NTSCStr(lOpinc) & _
                                            ", " & CLN__STD.NTSCInt(stredCodperv) & _
                                            ", " & CLN__STD.NTSCInt(stredCodtchi) & _
                                            ", 0, " & _
                                            CLN__STD.CDataOraSQL(Now) & _
                                            ", " & CLN__STD.CStrSQL(oApp.User.Nome) & _
                                            ", " & CLN__STD.CDataSQL(stredDatains) & _
                                            ", 'N', 0, ' ', 0, 1, 0, 0, 0, " & CLN__STD.NTSCInt(stredOpresp) & _
                                            ", 1, 0, 0, 0, " & CLN__STD.CStrSQL(strAssegnato) & _
                                            ", 0, 'N', 'N', 'N', " & _
                                            CLN__STD.CDataSQL(strTmpData) & _
                                            ", 0, 0, 0, " & CLN__STD.NTSCInt(stredOpric) & _
                                            ", " & CLN__STD.CStrSQL(dtrTmp.Item("rl_matric")) & _
                                            ")"

            ' Elabora12 can later overwrite op_quant, which starts at 1, with a count such as the
            ' one Elabora11 returns.
            Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Links one asset, by serial number and article, to call lCodchia in nnchimat, stamping the
    ''' current time and user.
    ''' </summary>
    Public Overridable Function Elabora9(ByVal strDitta As String, ByVal dtrTmp As DataRow, ByVal lCodchia As Integer) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "INSERT INTO nnchimat (codditt, cm_codchia, cm_matric, cm_ultagg, cm_opnome, cm_codart) VALUES (" & _
                            CLN__STD.CStrSQL(strDitta) & _
                            ", " & lCodchia & _
                            ", " & CLN__STD.CStrSQL(dtrTmp.Item("rl_matric")) & _
                            ", " & CLN__STD.CDataOraSQL(Now) & _
                            ", " & CLN__STD.CStrSQL(oApp.User.Nome) & _
                            ", " & _
                            CLN__STD.CStrSQL(dtrTmp.Item("rl_codart")) & _
                            ")"
            Execute(strSQL)
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Inserts a TTATTPREVC row for instance lIInstid, using lCodchia as ap_codattp. ap_dataprev is
    ''' not in the column list and ap_codtaco is written as 0; Elabora14 later sets both on the row
    ''' with the same instid and ap_codattp.
    ''' </summary>
    Public Overridable Function Elabora10(ByVal strDitta As String, ByVal dtrTmp As DataRow, ByVal lIInstid As Integer, ByVal lCodchia As Integer, ByVal lCodlead As Integer, ByVal stredOggetto As String, _
    ByVal lOpinc As Integer, ByVal strStatus As String, ByVal stredCodtchi As String) As Boolean
        Dim strSQL As String = ""

        Try
            ' By position, the row's rl_matric lands in ap_persona and strStatus in ap_tiporiga,
            ' and ap_codchia, ap_quant and most cost fields are written as 0 or blank. The column
            ' and value lists hold 28 entries each and must stay aligned.
            strSQL = "INSERT INTO TTATTPREVC (instid, codditt, ap_codattp, ap_codlead, ap_codchia, ap_commeca, ap_codcrac, ap_oraprev, ap_oggetto, " & _
                     "ap_codlavo, ap_codtaco, ap_codart, ap_flevas, ap_opinc, ap_codcena, ap_contoca, ap_codcfam, ap_persona, ap_tiporiga, ap_unmis, ap_quant, " & _
                     "ap_tipoadde, ap_unmisfa, ap_quantfa, ap_libint1, ap_seqgiro, ap_conferm, ap_codtchi) VALUES (" & lIInstid & _
                     ", " & CLN__STD.CStrSQL(strDitta) & _
                     ", " & lCodchia & _
                     ", " & lCodlead & _
                     ", " & "0, 0, 0, 0, " & _
                     CLN__STD.CStrSQL(stredOggetto) & _
                     ", 0, 0, " & _
                     CLN__STD.CStrSQL(dtrTmp.Item("rl_codart")) & _
                     ",  'C', " & _
                     CLN__STD.NTSCStr(lOpinc) & _
                          ", 0, 0, ' ', " & CLN__STD.CStrSQL(dtrTmp.Item("rl_matric")) & _
                          ", " & CLN__STD.CStrSQL(strStatus) & _
                          ", ' ', 0, ' ', ' ', 0, 0, 0, 'N', " & CLN__STD.NTSCInt(stredCodtchi) & _
                          ")"

            Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try


    End Function

    ''' <summary>
    ''' Counts the nnchimat rows of one call. The count is returned in column Records of table
    ''' NNCHIMAT, and it is 0 when the call has no linked assets.
    ''' </summary>
    Public Overridable Function Elabora11(ByVal strDitta As String, ByVal lCodchia As Integer, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT Count(*) As Records FROM nnchimat WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND cm_codchia = " & lCodchia
            ds = OpenRecordSet(strSQL, , "NNCHIMAT")
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Sets op_quant of call lCodchia to strRecords converted through NTSCInt.
    ''' </summary>
    Public Overridable Function Elabora12(ByVal strDitta As String, ByVal lCodchia As Integer, ByVal strRecords As String) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "UPDATE nnchiam SET op_quant = " & CLN__STD.NTSCInt(strRecords) & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND op_codchia = " & lCodchia
            Execute(strSQL)
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Delegates with bAttprevConferm True, so ap_confermato is written as "S".
    ''' </summary>
    Public Overridable Function Elabora13(ByVal strDitta As String, ByVal lCodatt As Integer, ByVal lCodlead As Integer, ByVal lCodchia As Integer, ByVal strTmpData As String, ByVal stredOggetto As String, ByVal nCodattivita As Integer, ByVal dtrTmp As DataRow, ByVal stredCodtchi As String) As Boolean

        Try
            Return Elabora13(strDitta, lCodatt, lCodlead, lCodchia, strTmpData, stredOggetto, nCodattivita, dtrTmp, stredCodtchi, True)

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Inserts one attprevc planned activity for call lCodchia under activity code lCodatt, dated
    ''' strTmpData and of activity type nCodattivita. The operator comes from the row's rl_incarass,
    ''' not from a parameter. ap_tiporiga is fixed at 'O', ap_flevas at 'C' and ap_conferm at 'N',
    ''' while ap_confermato follows bAttprevConferm.
    ''' </summary>
    Public Overridable Function Elabora13(ByVal strDitta As String, ByVal lCodatt As Integer, ByVal lCodlead As Integer, ByVal lCodchia As Integer, ByVal strTmpData As String, ByVal stredOggetto As String, ByVal nCodattivita As Integer, ByVal dtrTmp As DataRow, ByVal stredCodtchi As String, ByVal bAttprevConferm As Boolean) As Boolean

        Dim strSQL As String = ""

        Try
            Dim oOut As Object = Nothing
            Dim myArray As New ArrayList(New Object() {strDitta, lCodatt, lCodlead, lCodchia, strTmpData, stredOggetto, nCodattivita, dtrTmp, stredCodtchi, bAttprevConferm})
            ' No argument is ByRef here, so after a custom call only the Boolean result is passed
            ' back.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), myArray, oOut) Then Return CBool(oOut)

            ' The column and value lists hold 30 entries each and are matched by position.
            ' ap_ultagg takes Now through CDataSQL, whereas the nnchiam insert uses CDataOraSQL.
            strSQL = "INSERT INTO attprevc (codditt, ap_codattp, ap_codlead, ap_codchia, ap_commeca, ap_codcrac, ap_dataprev, ap_oraprev, " & _
                    "ap_oggetto, ap_codlavo, ap_codtaco, ap_codart, ap_flevas, ap_opinc, ap_codcena, ap_contoca, ap_codcfam, ap_tiporiga, " & _
                    "ap_unmis, ap_quant, ap_tipoadde, ap_unmisfa, ap_quantfa,  ap_ultagg, ap_opnome, ap_libint1, ap_seqgiro, ap_conferm, ap_codtchi, ap_confermato" & _
                    ") VALUES (" & _
                    CLN__STD.CStrSQL(strDitta) & _
                    ", " & lCodatt & _
                    ", " & lCodlead & _
                    ", " & lCodchia & _
                    ", " & "0, 0, " & _
                    CLN__STD.CDataSQL(strTmpData) & _
                    ", 0, " & _
                    CLN__STD.CStrSQL(stredOggetto) & _
                    ", 0, " & _
                    nCodattivita & _
                    ", " & _
                    CLN__STD.CStrSQL(dtrTmp.Item("rl_codart")) & _
                    ", 'C'," & _
                    CLN__STD.NTSCStr(dtrTmp.Item("rl_incarass")) & _
                    ", 0, 0, ' ', 'O', ' ', 0, ' ', ' ', 0, " & _
                     CLN__STD.CDataSQL(Now) & _
                    ", " & _
                    CLN__STD.CStrSQL(oApp.User.Nome) & _
                    ", 0, 0, 'N', " & _
                    CLN__STD.NTSCInt(stredCodtchi) & _
                    ", " & CLN__STD.CStrSQL(IIf(bAttprevConferm, "S", "N")) & _
                    ")"

            Execute(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Returns the spare-part models that apply to an article and an activity type, including
    ''' generic ones. With nCodtaco 5 and article X, rows for (X,5), (X,0), ('',5) and ('',0) all
    ''' qualify.
    ''' </summary>
    Public Overridable Function GetRicambi(ByVal strDitta As String, ByVal nCodtaco As Integer, ByVal strCodart As String, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            ' Rows with no tabtaco match, such as type 0, get the label 'Generici' from ISNULL
            ' instead of NULL.
            strSQL = "SELECT nnmodrich.*, ISNULL(tb_destaco, 'Generici') as xx_codtaco " & _
                    " FROM nnmodrich LEFT JOIN tabtaco ON nnmodrich.codditt = tabtaco.codditt AND  nnmodrich.nnm_codtaco = tabtaco.tb_codtaco " & _
                    " WHERE nnmodrich.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND (nnm_codartp = " & CLN__STD.CStrSQL(strCodart) & " OR nnm_codartp = '') " & _
                    " AND (nnm_codtaco = " & nCodtaco & " OR nnm_codtaco = 0)" & _
                    " ORDER BY nnm_codrich, nnm_codtaco, nnm_codartp, nnm_codart"

            dttOut = OpenRecordSet(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Returns True only when the account has at least one row that passes every condition: a
    ''' non-zero document type, not blocked 'B', a payment code, and a document type with a
    ''' warehouse and a stock reason. It fills dttTmp with those warehouse and reason codes and
    ''' descriptions.
    ''' </summary>
    Public Overridable Function LeggiContoScarico(ByVal strDitta As String, ByVal lContoScarico As Integer, ByRef dttTmp As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT tb_tmagazz, tb_tcaumag, tb_desmaga, tb_descaum" & _
                    " FROM ((anagra INNER JOIN tabtpbf ON anagra.codditt = tabtpbf.codditt AND anagra.an_codtpbf = tabtpbf.tb_codtpbf)" & _
                    " INNER JOIN tabmaga ON tabtpbf.codditt = tabmaga.codditt AND tabtpbf.tb_tmagazz = tabmaga.tb_codmaga)" & _
                    " INNER JOIN tabcaum ON tabtpbf.tb_tcaumag = tabcaum.tb_codcaum" & _
                    " WHERE anagra.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND anagra.an_conto = " & lContoScarico & _
                    " AND anagra.an_codtpbf <> 0" & _
                    " AND anagra.an_blocco <> 'B'" & _
                    " AND anagra.an_codpag <> 0" & _
                    " AND tabtpbf.tb_tmagazz <> 0" & _
                    " AND tabtpbf.tb_tcaumag <> 0"


            dttTmp = OpenRecordSet(strSQL)
            If dttTmp.Rows.Count = 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            ' Any exception becomes False, so the caller cannot tell a failed query from an
            ' account that is not valid.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Inserts each row of dttRicambi into nnricambi, building the column list and each row's
    ''' values from the table with the ri_ prefix. On success it empties the caller's table, since
    ''' the parameter is ByRef and Clear acts on the same object.
    ''' </summary>
    Public Overridable Function InserisciRicambi(ByVal strDitta As String, ByRef dttRicambi As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim strSQLvalue As String = ""
        Dim nRec As Integer = 0

        Try
            strSQL = "INSERT INTO nnricambi " & GetQueryInsertField(dttRicambi, "ri_")

            ' Each row is a separate Execute. If one fails, the rows before it are already written
            ' and the table is not cleared.
            For nRec = 0 To dttRicambi.Rows.Count - 1
                strSQLvalue = GetQueryInsertValue(dttRicambi, dttRicambi.Rows(nRec), "ri_")
                Execute(strSQL & " VALUES " & strSQLvalue)
            Next

            dttRicambi.Clear()

            Return True

        Catch ex As Exception
            ' strSQL holds only the INSERT head here, because each row's VALUES part is built in
            ' strSQLvalue and never stored in strSQL.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Reads tb_tipoadderi of the call type from tabtchi. The table is empty when the type does not
    ''' exist.
    ''' </summary>
    Public Overridable Function GetDefaultValueTipoAddebRicambi(ByVal strDitta As String, ByVal stredCodtchi As String, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT tb_tipoadderi FROM tabtchi WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tb_codtchi = " & CLN__STD.NTSCInt(stredCodtchi)
            dttOut = OpenRecordSet(strSQL)
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Sets the planned date and the activity type on the TTATTPREVC row with this instid and
    ''' ap_codattp, the row Elabora10 inserted with ap_codattp equal to lCodchia.
    ''' </summary>
    Public Overridable Function Elabora14(ByVal strDitta As String, ByVal strTmpData As String, ByVal nCodattivita As Integer, ByVal lIInstid As Integer, ByVal lCodchia As Integer) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "UPDATE TTATTPREVC SET ap_dataprev = " & CLN__STD.CDataSQL(strTmpData) & ", " & _
                                            " ap_codtaco = " & nCodattivita & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                            " AND instid = " & lIInstid & " AND ap_codattp = " & lCodchia
            Execute(strSQL)
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Loads at most one call of the given type whose status is neither 'C' nor 'Z'. An empty
    ''' NNCHIAM table means no such call is open.
    ''' </summary>
    Public Overridable Function ControllaTipoChiamata(ByVal strDitta As String, ByVal stredCodtchi As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT TOP 1 op_codchia FROM nnchiam WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND op_codtchi = " & CLN__STD.NTSCInt(stredCodtchi) & _
                    " AND op_status NOT IN ('C', 'Z') ORDER BY codditt, op_codchia"
            ds = OpenRecordSet(strSQL, , "NNCHIAM")
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function


    ''' <summary>
    ''' Returns, for one call type, customer account, article and serial number, the highest call
    ''' code and the highest date among calls whose status is neither 'C' nor 'Z'. The two MAX
    ''' values are computed separately and can come from different calls.
    ''' </summary>
    Public Overridable Function ControllaTipoChiamata(ByVal strDitta As String, ByVal stredCodtchi As String, ByVal nLead As Integer, ByVal strCodart As String, ByVal strMatricola As String, ByVal bTestAncheAttivita As Boolean, ByVal nCodAtt As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try
            ' With bTestAncheAttivita set, the calls must also have an attprevc activity of type
            ' nCodAtt, and the date is the latest ap_dataprev; otherwise the date is the latest
            ' op_datscad.
            If bTestAncheAttivita Then
                strSQL = "SELECT max(ap_codchia) as xx_codchia, max(ap_dataprev) as xx_data " & _
                        " FROM nnchiam  " & _
                        " INNER JOIN nnchimat ON nnchiam.codditt = nnchimat.codditt AND nnchiam.op_codchia = nnchimat.cm_codchia  " & _
                        " INNER JOIN attprevc ON nnchiam.codditt = attprevc.codditt AND nnchiam.op_codchia = attprevc.ap_codchia" & _
                        " WHERE nnchiam.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        "   AND op_codtchi = " & CLN__STD.NTSCInt(stredCodtchi) & _
                        "   AND op_conto = " & nLead & _
                        "   AND op_codart = " & CLN__STD.CStrSQL(strCodart) & _
                        "   AND cm_matric = " & CLN__STD.CStrSQL(strMatricola) & _
                        "   AND ap_codtaco = " & CLN__STD.NTSCInt(nCodAtt) & _
                        "   AND op_status NOT IN ('C', 'Z')"
            Else
                strSQL = "SELECT max(op_codchia) as xx_codchia, max(op_datscad) as xx_data" & _
                        " FROM nnchiam INNER JOIN nnchimat ON nnchiam.codditt = nnchimat.codditt AND nnchiam.op_codchia = nnchimat.cm_codchia " & _
                        " WHERE nnchiam.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        "   AND op_codtchi = " & CLN__STD.NTSCInt(stredCodtchi) & _
                        "   AND op_conto = " & nLead & _
                        "   AND op_codart = " & CLN__STD.CStrSQL(strCodart) & _
                        "   AND cm_matric = " & CLN__STD.CStrSQL(strMatricola) & _
                        "   AND op_status NOT IN ('C', 'Z')"
            End If

            ' With MAX and no GROUP BY the query yields exactly one row, and when nothing matches
            ' both xx_codchia and xx_data are NULL.
            ds = OpenRecordSet(strSQL, , "NNCHIAM")
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Reads every tabtchi column of the call type into ds as TABTCHI and writes nothing.
    ''' </summary>
    Public Overridable Function InserisciAttprevcd(ByVal strDitta As String, ByVal stredCodtchi As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM tabtchi WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tb_codtchi = " & CLN__STD.NTSCInt(stredCodtchi)
            ds = OpenRecordSet(strSQL, , "TABTCHI")
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Reads the price list, account and destination of one lead into ds as LEADS. The table is
    ''' empty when the lead code does not exist.
    ''' </summary>
    Public Overridable Function InserisciAttprevcd2(ByVal strDitta As String, ByVal lCodicelead As Integer, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT le_listino, le_conto, le_coddest FROM leads WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND le_codlead = " & lCodicelead
            ds = OpenRecordSet(strSQL, , "LEADS")
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Reads the phase flags of one article into ds as ARTICO.
    ''' </summary>
    Public Overridable Function InserisciAttprevcd3(ByVal strDitta As String, ByVal strArticolo As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT ar_gesfasi, ar_ultfase FROM artico WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ar_codart = " & CLN__STD.CStrSQL(strArticolo)
            ds = OpenRecordSet(strSQL, , "ARTICO")
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Inserts an ATTPREVCD detail line with no custom hook and no tabcope lookup. By position,
    ''' apd_prezzo takes dCostoUnitario and apd_prezzofa takes dPrezzo, while the quantities and
    ''' both values are written as 0.
    ''' </summary>
    Public Overridable Function InserisciAttprevcd4(ByVal strDitta As String, ByVal lProgressivo As Integer, ByVal strCodart As String, ByVal dCostoUnitario As Decimal, ByVal strtb_tipoaddeo As String, ByVal dPrezzo As Decimal, ByVal nRiga As Integer, ByVal strTipo As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "INSERT INTO ATTPREVCD (codditt, apd_codattp, apd_riga, apd_codlavo, apd_codart, apd_contoca, apd_codcfam, apd_tiporiga, apd_quant, apd_prezzo, apd_valore, apd_tipoadde, apd_quantfa, apd_prezzofa, apd_valorefa) VALUES (" & _
                    CLN__STD.CStrSQL(strDitta) & _
                    ", " & lProgressivo & _
                    ","
            strSQL = strSQL & nRiga & _
                    ", 0, " & _
                    CLN__STD.CStrSQL(strCodart) & _
                    ", 0, ' ' ," & _
                    CLN__STD.CStrSQL(strTipo) & _
                    ", 0, " & _
                    CLN__STD.CDblSQL(dCostoUnitario) & _
                    ", 0, " & _
                    CLN__STD.CStrSQL(strtb_tipoaddeo) & _
                    ", 0, " & _
                    CLN__STD.CDblSQL(dPrezzo) & _
                    ", 0)"

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function InserisciAttprevcd4(ByVal strDitta As String, ByVal lProgressivo As Integer, ByVal strCodart As String, ByVal dCostoUnitario As Decimal, ByVal strtb_tipoaddeo As String, ByVal dPrezzo As Decimal, ByVal nRiga As Integer, ByVal strTipo As String, ByVal nCodcope As Integer, ByVal bCostoManDaTabcope As Boolean) As Boolean
        Try
            ' Passes quantity 0, so both computed totals become 0 and only the unit cost and price
            ' carry data, possibly taken from tabcope.
            Return InserisciAttprevcd4(strDitta, lProgressivo, strCodart, dCostoUnitario, strtb_tipoaddeo, dPrezzo, nRiga, strTipo, nCodcope, bCostoManDaTabcope, 0D)

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Inserts an ATTPREVCD detail line whose values are quantity times unit cost and quantity
    ''' times unit price, after the custom-class hook. For operator lines ('O') with a positive
    ''' operator code and bCostoManDaTabcope set, the hourly cost and price come from tabcope when
    ''' its row exists; otherwise the passed values stay.
    ''' </summary>
    Public Overridable Function InserisciAttprevcd4(ByVal strDitta As String, ByVal lProgressivo As Integer, ByVal strCodart As String, ByVal dCostoUnitario As Decimal, ByVal strtb_tipoaddeo As String, ByVal dPrezzo As Decimal, ByVal nRiga As Integer, ByVal strTipo As String, ByVal nCodcope As Integer, ByVal bCostoManDaTabcope As Boolean, ByVal dQuant As Decimal) As Boolean
        Dim strSQL As String = ""
        Dim dtblTemp As New DataTable
        Dim dTotCosto As Decimal = 0
        Dim dTotPrezzo As Decimal = 0

        Try
            Dim oOut As Object = Nothing
            ' dTotCosto is still 0 when the list is built, so a custom class receives 0 in that
            ' last slot.
            Dim myArray As New ArrayList(New Object() {strDitta, lProgressivo, strCodart, dCostoUnitario, strtb_tipoaddeo, dPrezzo, nRiga, strTipo, nCodcope, bCostoManDaTabcope, dQuant,
                dTotCosto})
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), myArray, oOut) Then Return CBool(oOut)

            ' ToUpper makes "o" match as well. With And, all three conditions are always
            ' evaluated, so strTipo must not be Nothing.
            If strTipo.ToUpper = "O" And nCodcope > 0 And bCostoManDaTabcope Then
                strSQL = "SELECT tb_ocosora, tb_oprzora FROM tabcope WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tb_codcope = " & nCodcope
                dtblTemp = OpenRecordSet(strSQL)
                If dtblTemp.Rows.Count > 0 Then
                    dCostoUnitario = CLN__STD.NTSCDec(dtblTemp.Rows(0).Item("tb_ocosora"))
                    dPrezzo = CLN__STD.NTSCDec(dtblTemp.Rows(0).Item("tb_oprzora"))
                End If
                dtblTemp.Clear()
                dtblTemp.Dispose()
            End If

            ' Example: dQuant 2.5 and unit cost 18.40 give 46.00, and a price of 30 gives 75.00.
            ' Both totals are rounded by ArrDbl to the decimals TrovaNdec(0) returns.
            dTotCosto = CLN__STD.ArrDbl(dQuant * dCostoUnitario, TrovaNdec(0))
            dTotPrezzo = CLN__STD.ArrDbl(dQuant * dPrezzo, TrovaNdec(0))

            ' The totals go to apd_valore and apd_valorefa, dQuant goes to apd_quant, and
            ' apd_quantfa stays 0. The column and value lists hold 15 entries each and are aligned
            ' by position.
            strSQL = "INSERT INTO ATTPREVCD (codditt, apd_codattp, apd_riga, apd_codlavo, apd_codart, apd_contoca, apd_codcfam, apd_tiporiga, apd_quant, apd_prezzo, apd_valore, apd_tipoadde, apd_quantfa, apd_prezzofa, apd_valorefa) VALUES (" & _
                    CLN__STD.CStrSQL(strDitta) & _
                    ", " & lProgressivo & _
                    ", " & nRiga & _
                    ", 0, " & _
                    CLN__STD.CStrSQL(strCodart) & _
                    ",  0, ' ' ," & _
                    CLN__STD.CStrSQL(strTipo) & _
                    "," & _
                    CLN__STD.CDblSQL(dQuant) & _
                    ", " & _
                    CLN__STD.CDblSQL(dCostoUnitario) & _
                    ", " & _
                    CLN__STD.CDblSQL(dTotCosto) & _
                    ", " & _
                    CLN__STD.CStrSQL(strtb_tipoaddeo) & _
                    ", 0, " & _
                    CLN__STD.CDblSQL(dPrezzo) & _
                    ", " & _
                    CLN__STD.CDblSQL(dTotPrezzo) & _
                    ")"

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            dtblTemp.Clear()
            dtblTemp.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Loads every tabaext row of the given type into dsTabaext and returns whether any exist. The
    ''' dataset is filled even when the result is False.
    ''' </summary>
    Public Overridable Function GetTabAext(ByVal strDitta As String, ByVal strTipoConto As String, ByRef dsTabaext As DataSet) As Boolean

        Dim strSQL As String = ""
        Dim bEsiste As Boolean = False

        Try
            strSQL = "SELECT * FROM tabaext WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND tb_tipork = " & CLN__STD.CStrSQL(strTipoConto)
            dsTabaext = OpenRecordSet(strSQL, , "TABAEXT")

            If dsTabaext.Tables("TABAEXT").Rows.Count > 0 Then
                bEsiste = True
            End If

            Return bEsiste

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Returns the og_codcope of the organig entry with progressive nOpinc, counting only entries
    ''' with a positive code, and returns 0 when none exists. With no ORDER BY, when several rows
    ''' match, the one returned is whichever the database yields first.
    ''' </summary>
    Public Overridable Function PrelevaCodcopeDaOrganig(ByVal strDitta As String, ByVal nOpinc As Integer) As Integer

        Dim strSql As String = ""
        Dim dtblTemp As New DataTable

        Try
            strSql = "SELECT og_codcope FROM organig WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND og_progr = " & _
                    nOpinc & " AND og_codcope > 0"
            dtblTemp = OpenRecordset(strSql)
            If dtblTemp.Rows.Count > 0 Then Return CLN__STD.NTSCInt(dtblTemp.Rows(0).Item("og_codcope"))
            Return 0

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError))
        Finally
            dtblTemp.Clear()
            dtblTemp.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Fills the placeholder columns of one GetMatrics-shaped row in place, using three separate
    ''' lookups. The operator's contract description goes into xx_incarass. The most recent
    ''' qualifying contract gives xx_numcontr, xx_datscad, xx_assbloc and xx_dtinibl. The zone's
    ''' description goes into xx_deszona.
    ''' </summary>
    Public Overridable Function GetContratto(ByVal strDitta As String, ByRef dtrT As DataRow) As Boolean

        Dim strSQL As String = ""
        Dim dttControl As New DataTable

        Try

            ' The description lookup runs only for a positive operator, so xx_incarass keeps its
            ' initial empty string otherwise.
            If CLN__STD.NTSCInt(dtrT.Item("rl_incarass")) > 0 Then
                strSQL = "SELECT og_descont, og_descont2 FROM organig WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND og_progr = " & CLN__STD.NTSCInt(dtrT.Item("rl_incarass"))

                dttControl = OpenRecordSet(strSQL)
                ' The two descriptions are trimmed, joined with one space and trimmed again, so
                ' "ABC " with an empty second part gives "ABC" with no trailing space.
                If dttControl.Rows.Count > 0 Then dtrT.Item("xx_incarass") = (CLN__STD.NTSCStr(dttControl.Rows(0).Item("og_descont")).Trim & " " & CLN__STD.NTSCStr(dttControl.Rows(0).Item("og_descont2")).Trim).Trim
                dttControl.Clear()
                dttControl.Dispose()
            End If

            ' A contract qualifies when its type has tb_assnol 'A', its renewal has nnr_statusp
            ' 'C', and the renewal's expiry is on or after the row's xx_datascad. xx_datascad
            ' starts at 1900-1-1 in GetMatrics, so any expiry qualifies unless the caller changed
            ' it. nnc_datascan DESC puts the latest contract first for TOP 1.
            strSQL = "SELECT TOP 1 nnmovctra.nnr_numcontr, nnc_datascan, nnc_assbloc, nnc_dtinibl" & _
                        " FROM nnmovctra INNER JOIN nncontras ON nncontras.codditt = nnmovctra.codditt AND nncontras.nnc_numcontr = nnmovctra.nnr_numcontr" & _
                        " INNER JOIN tabnntc ON nncontras.codditt = tabnntc.codditt AND nncontras.nnc_codnntc = tabnntc.tb_codnntc " & _
                        " INNER JOIN nnrinnovi ON nncontras.codditt = nnrinnovi.codditt AND nncontras.nnc_numcontr = nnrinnovi.nnr_numcontr " & _
                        " WHERE nnmovctra.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND nnr_codart = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrT!RL_CODART)) & _
                        " AND nnr_matric = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrT!RL_MATRIC)) & _
                        " AND tabnntc.tb_assnol = 'A'" & _
                        " AND nnrinnovi.nnr_statusp = 'C' " & _
                        " AND nnrinnovi.nnr_datascad >= " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtrT.Item("xx_datascad"))) & _
                        " ORDER BY nnmovctra.codditt, nnc_datascan DESC, nnmovctra.nnr_numcontr, nnmovctra.nnr_rinnid, nnmovctra.nnr_riga"

            dttControl = OpenRecordSet(strSQL)
            If dttControl.Rows.Count > 0 Then
                dtrT.Item("xx_numcontr") = CLN__STD.NTSCInt(dttControl.Rows(0).Item("nnr_numcontr"))
                dtrT.Item("xx_datscad") = CLN__STD.NTSCDate(dttControl.Rows(0).Item("nnc_datascan"))
                dtrT.Item("xx_assbloc") = CLN__STD.NTSCStr(dttControl.Rows(0).Item("nnc_assbloc"))
                ' xx_dtinibl is stored as a short-date string in the current culture's format
                ' rather than as a date.
                dtrT.Item("xx_dtinibl") = CLN__STD.NTSCDate(dttControl.Rows(0).Item("nnc_dtinibl")).ToShortDateString
            End If
            dttControl.Clear()
            dttControl.Dispose()

            ' The zone description is looked up only when the zone code is non-zero, so code 0
            ' leaves xx_deszona empty.
            If CLN__STD.NTSCInt(dtrT.Item("xx_codzona")) <> 0 Then
                strSQL = "SELECT tb_deszone FROM tabzone WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND tb_codzone = " & CLN__STD.NTSCInt(dtrT.Item("xx_codzona"))

                dttControl = OpenRecordSet(strSQL)
                If dttControl.Rows.Count > 0 Then dtrT.Item("xx_deszona") = CLN__STD.NTSCStr(dttControl.Rows(0).Item("tb_deszone"))
                dttControl.Clear()
                dttControl.Dispose()
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Returns through strDtEseg the execution date recorded for an asset and a call type, as a
    ''' short-date string. It is reset to "" first, so the caller gets "" when no row exists, and
    ''' the method still returns True.
    ''' </summary>
    Public Overridable Function GetNnmatrdate(ByVal strDitta As String, ByVal strCodart As String, ByVal strMatric As String, ByVal nCodtchi As Integer, ByRef strDtEseg As String) As Boolean

        strDtEseg = ""

        Dim strSQL As String = ""
        Dim dt As New DataTable

        Try
            strSQL = "SELECT rl_dteseg FROM nnmatrdate " & _
                 " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                 " AND rl_codart = " & CLN__STD.CStrSQL(strCodart) & _
                 " AND rl_matric = " & CLN__STD.CStrSQL(strMatric) & _
                 " AND rl_codtchi = " & nCodtchi.ToString

            dt = OpenRecordSet(strSQL)
            If dt.Rows.Count > 0 Then strDtEseg = CLN__STD.NTSCDate(dt.Rows(0).Item("rl_dteseg")).ToShortDateString

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            dt.Clear()
        End Try

    End Function

    ''' <summary>
    ''' Returns at most one counter reading of the asset whose reading date equals the execution
    ''' date nnmatrdate holds for the call type. With no ORDER BY, when several rows match, which
    ''' one comes back is left to the database.
    ''' </summary>
    Public Overridable Function GetLetturaContatoreFatturato(ByVal strDitta As String, ByVal strCodart As String, ByVal strMatric As String, ByVal nCodtchi As Integer, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT TOP 1 nnmatrcont.* " & _
                     " FROM nnmatrcont INNER JOIN nnmatrdate ON nnmatrcont.codditt = nnmatrdate.codditt " & _
                     " AND nnmatrcont.mc_codart = nnmatrdate.rl_codart AND nnmatrcont.mc_matric = nnmatrdate.rl_matric" & _
                     " AND nnmatrcont.mc_dataril = nnmatrdate.rl_dteseg" & _
                     " WHERE nnmatrdate.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND rl_codart = " & CLN__STD.CStrSQL(strCodart) & _
                     " AND rl_matric = " & CLN__STD.CStrSQL(strMatric) & _
                     " AND rl_codtchi = " & nCodtchi

            dttOut = OpenRecordSet(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' mc_dataril DESC with TOP 1 returns the asset's latest counter reading, and the table is
    ''' empty when the asset has none.
    ''' </summary>
    Public Overridable Function GetUltimaLetturaContatore(ByVal strDitta As String, ByVal strCodart As String, ByVal strMatric As String, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT TOP 1 * " & _
                     " FROM nnmatrcont " & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND mc_codart = " & CLN__STD.CStrSQL(strCodart) & _
                     " AND mc_matric = " & CLN__STD.CStrSQL(strMatric) & _
                     " ORDER BY mc_dataril DESC"

            dttOut = OpenRecordSet(strSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Returns tb_escomp from the company's tabanaz row, or 0 when the company has no row.
    ''' </summary>
    Public Overridable Function GetEscomp(ByVal strDitta As String) As Integer

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT tb_escomp FROM tabanaz WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            Dim dt As DataTable = OpenRecordSet(strSQL)
            ' Only the no-row case falls through to the Return 0 after the Try block, because an
            ' exception is rethrown.
            If dt.Rows.Count > 0 Then Return CLN__STD.NTSCInt(dt.Rows(0).Item("tb_escomp"))

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

        Return 0

    End Function

End Class
