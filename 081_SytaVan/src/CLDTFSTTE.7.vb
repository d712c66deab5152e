' Computes period totals and available-credit figures in the ttsttfte work table. It works only on
' the rows of one company code and one instid, telling rows apart by tt_tiposaldo and by the bank
' relationship type tb_tiprap, which comes from tabbanc joined on company and bank code. Each
' working method builds SQL as text, reads aggregates with OpenRecordset, and writes them back
' with Execute, so later steps read values written by earlier ones. Any failure is passed to
' GestError together with the SQL being run, and most methods rethrow it as an NTSException. The
' remaining methods return True without touching the database.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

Partial Public Class CLDTFSTTE
    Inherits CLD__BASE

    ''' <summary>
    ''' Fills the total rows of kinds C, D, E, F, V and Z from the detail rows of kinds A and B,
    ''' across the twelve amount columns tt_imp1 to tt_imp12. The steps must run in this order: F is
    ''' summed from C after C has received the credit line, and V and Z are summed from E and F
    ''' after those rows are filled. The method only updates total rows that already exist and never
    ''' inserts them. If a target kind has no row, its UPDATE changes nothing.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_CalcolaTotali(ByVal strDitta As String, ByVal lIIttsttfte As Integer) As Boolean
        Dim rstTemp As DataTable
        Dim nIndice As Integer
        Dim rstSource As DataRow
        Dim rstSource2 As DataRow
        Dim rstSource3 As DataRow
        Dim rstSource4 As DataRow
        Dim rstSource5 As DataRow, rstSource6 As DataRow
        Dim StrSql As String


        strSql = ""
        rstTemp = New DataTable

        nIndice = 0

        Try

            'Sigla B Export accredito ed imposta di bollo
            strSql = "SELECT cast(tt_abi as varchar(10)) + '.' + cast(tt_cab as varchar(5)) as xx_banc, " & _
                     "sum(CASE WHEN tabbanc.tb_tiprap = 'B' THEN tb_fido ELSE 0 END) as xx_fido "
            ' Adds one summed column per period, tt_imp1 to tt_imp12, so that each result row can
            ' be read by the same generated name.
            nIndice = 1
            Do While nIndice <= 12
                strSql = strSql & ", sum(tt_imp" & nIndice.ToString & ") as tt_imp" & nIndice.ToString
                nIndice = nIndice + 1
            Loop
            ' Groups A and B rows by the text key "abi.cab". Because the join is a LEFT JOIN, a
            ' row with no matching bank has a NULL tb_tiprap, so under SQL NULL logic it passes
            ' the filter only when tt_codbanc = 0. Only banks of type B contribute to xx_fido.
            strSql = strSql & " FROM ttsttfte LEFT JOIN tabbanc ON ttsttfte.codditt = tabbanc.codditt AND ttsttfte.tt_codbanc = tabbanc.tb_codbanc " & _
                     "WHERE ttsttfte.codditt = " & CStrSQL(strDitta) & " " & _
                     "AND instid = " & lIIttsttfte & " " & _
                     "AND (tt_tiposaldo = 'B' OR tt_tiposaldo = 'A') AND ((tb_tiprap <> 'D' AND tb_tiprap <> 'E') OR tt_codbanc = 0) " & _
                     "GROUP BY cast(tt_abi as varchar(10)) + '.' + cast(tt_cab as varchar(5))"
            rstTemp = OpenRecordset(strSql)

            ' Each branch key found among the A and B rows updates the C rows that have the same
            ' abi.cab key. A key with no C row updates nothing.
            For Each rstSource In rstTemp.Rows
                'Assegno il fido all'imposta di bollo
                strSql = "UPDATE ttsttfte SET "
                nIndice = 1
                Do While nIndice <= 12
                    ' The branch's credit line is added to every period, not only once. For
                    ' example, period sums of 100 in tt_imp1 with xx_fido 50 give 150 in tt_imp1
                    ' of the C row.
                    strSql = strSql & "tt_imp" & nIndice.ToString & " = " & CDblSQL(NTSCDec(rstSource("tt_imp" & nIndice)) + NTSCDec(rstSource("xx_fido"))) & ", "
                    nIndice = nIndice + 1
                Loop
                ' Removes the trailing ", " left after the last SET column. The C row is matched
                ' with the same abi.cab text expression that was used for grouping.
                strSql = strSql.Substring(0, strSql.Length - 2) & " " & _
                                       "WHERE codditt = " & CStrSQL(strDitta) & " " & _
                                       "AND instid = " & lIIttsttfte & " " & _
                                       "AND tt_tiposaldo = 'C' " & _
                                       "AND cast(tt_abi as varchar(10)) + '.' + cast(tt_cab as varchar(5)) = " & CStrSQL(rstSource("xx_banc").ToString)
                Me.Execute(strSql)
            Next rstSource

            'Sigla D Totale Linee non accordate
            strSql = "SELECT sum(tb_fido) as xx_fido "
            nIndice = 1
            Do While nIndice <= 12
                strSql = strSql & ", sum(tt_imp" & nIndice.ToString & ") as tt_imp" & nIndice.ToString
                nIndice = nIndice + 1
            Loop
            ' The INNER JOIN drops A rows that have no bank record. Because the SELECT aggregates
            ' with no GROUP BY, it returns one row even when nothing matches, so the loop below
            ' runs once.
            strSql = strSql & " FROM ttsttfte INNER JOIN tabbanc ON ttsttfte.codditt = tabbanc.codditt AND ttsttfte.tt_codbanc = tabbanc.tb_codbanc " & _
                     "WHERE ttsttfte.codditt = " & CStrSQL(strDitta) & " " & _
                     "AND instid = " & lIIttsttfte & " " & _
                     "AND tt_tiposaldo = 'A' AND tb_tiprap = 'B'"
            rstTemp = OpenRecordset(strSql)

            ' Writes the summed credit line into tt_fido, and the period sums into the amount
            ' columns, of every D row of this run.
            For Each rstSource2 In rstTemp.Rows
                'Assegno il totale delle linee non accordate
                strSql = "UPDATE ttsttfte SET tt_fido = " & CDblSQL(NTSCDec(rstSource2("xx_fido"))) & ", "
                nIndice = 1
                Do While nIndice <= 12
                    strSql = strSql & "tt_imp" & nIndice.ToString & " = " & CDblSQL(NTSCDec(rstSource2("tt_imp" & nIndice))) & ", "
                    nIndice = nIndice + 1
                Loop
                strSql = strSql.Substring(0, strSql.Length - 2) & " " & _
                                       "WHERE codditt = " & CStrSQL(strDitta) & " " & _
                                       "AND instid = " & lIIttsttfte & " " & _
                                       "AND tt_tiposaldo = 'D'"
                Me.Execute(strSql)
            Next rstSource2


            'Sigla E Fidi revocati
            strSql = "SELECT "
            nIndice = 1
            Do While nIndice <= 12
                strSql = strSql & "sum(tt_imp" & nIndice.ToString & ") as tt_imp" & nIndice.ToString & ", "
                nIndice = nIndice + 1
            Loop
            ' Sums the B detail rows into a single row, which is written to every E row.
            strSql = strSql.Substring(0, strSql.Length - 2) & " FROM ttsttfte  " & _
                     "WHERE ttsttfte.codditt = " & CStrSQL(strDitta) & " " & _
                     "AND instid = " & lIIttsttfte & " " & _
                     "AND tt_tiposaldo = 'B'"
            rstTemp = OpenRecordset(strSQL)

            For Each rstSource3 In rstTemp.Rows
                'Assegno il fido all'imposta di bollo
                strSql = "UPDATE ttsttfte SET "
                nIndice = 1
                Do While nIndice <= 12
                    strSql = strSql & "tt_imp" & nIndice.ToString & " = " & CDblSQL(NTSCDec(rstSource3("tt_imp" & nIndice))) & ", "
                    nIndice = nIndice + 1
                Loop
                strSql = strSql.Substring(0, strSql.Length - 2) & " " & _
                                       "WHERE codditt = " & CStrSQL(strDitta) & " " & _
                                       "AND instid = " & lIIttsttfte & " " & _
                                       "AND tt_tiposaldo = 'E'"
                Me.Execute(strSql)
            Next rstSource3

            'Sigla C Fidi utilizzato
            strSql = "SELECT "
            nIndice = 1
            Do While nIndice <= 12
                strSql = strSql & "sum(tt_imp" & nIndice.ToString & ") as tt_imp" & nIndice.ToString & ", "
                nIndice = nIndice + 1
            Loop
            ' The C rows read here already include the credit line added in the first step, so F
            ' carries those amounts as well.
            strSql = strSql.Substring(0, strSql.Length - 2) & " FROM ttsttfte  " & _
                     "WHERE ttsttfte.codditt = " & CStrSQL(strDitta) & " " & _
                     "AND instid = " & lIIttsttfte & " " & _
                     "AND tt_tiposaldo = 'C'"
            rstTemp = OpenRecordset(strSql)

            ' A single aggregate row copies the C totals into every F row.
            For Each rstSource4 In rstTemp.Rows
                'Assegno il totale delle linee non accordate
                strSql = "UPDATE ttsttfte SET "
                nIndice = 1
                Do While nIndice <= 12
                    strSql = strSql & "tt_imp" & nIndice.ToString & " = " & CDblSQL(NTSCDec(rstSource4("tt_imp" & nIndice))) & ", "
                    nIndice = nIndice + 1
                Loop
                strSql = strSql.Substring(0, strSql.Length - 2) & " " & _
                                       "WHERE codditt = " & CStrSQL(strDitta) & " " & _
                                       "AND instid = " & lIIttsttfte & " " & _
                                       "AND tt_tiposaldo = 'F'"
                Me.Execute(strSql)
            Next rstSource4

            'Sigla "V" Fido Totale
            strSql = "SELECT "
            nIndice = 1
            Do While nIndice <= 12
                ' Each period adds tt_fido to the amount before summing. For an E row with tt_imp1
                ' = 200 and tt_fido = 30, and a P row with tt_imp1 = 70 and tt_fido = 0, the V row
                ' gets 300 in tt_imp1.
                strSql = strSql & "sum(tt_imp" & nIndice.ToString & " + tt_fido) as tt_imp" & nIndice.ToString & ", "
                nIndice = nIndice + 1
            Loop
            strSql = strSql.Substring(0, strSql.Length - 2) & " FROM ttsttfte  " & _
                     "WHERE ttsttfte.codditt = " & CStrSQL(strDitta) & " " & _
                     "AND instid = " & lIIttsttfte & " " & _
                     "AND (tt_tiposaldo = 'E' OR tt_tiposaldo = 'I' OR tt_tiposaldo = 'P')"
            rstTemp = OpenRecordset(strSql)
            ' The E rows were filled just above, so V depends on the earlier step having already
            ' run.
            For Each rstSource5 In rstTemp.Rows
                'Assegno il totale delle linee non accordate
                strSql = "UPDATE ttsttfte SET "
                nIndice = 1
                Do While nIndice <= 12
                    strSql = strSql & "tt_imp" & nIndice.ToString & " = " & CDblSQL(NTSCDec(rstSource5("tt_imp" & nIndice))) & ", "
                    nIndice = nIndice + 1
                Loop
                strSql = strSql.Substring(0, strSql.Length - 2) & " " & _
                                       "WHERE codditt = " & CStrSQL(strDitta) & " " & _
                                       "AND instid = " & lIIttsttfte & " " & _
                                       "AND tt_tiposaldo = 'V'"
                Me.Execute(strSql)
            Next rstSource5


            'Sigla "Z" Disponibile Totale
            strSql = "SELECT "
            nIndice = 1
            Do While nIndice <= 12
                strSql = strSql & "sum(tt_imp" & nIndice.ToString & " + tt_fido) as tt_imp" & nIndice.ToString & ", "
                nIndice = nIndice + 1
            Loop
            strSql = strSql.Substring(0, strSql.Length - 2) & " FROM ttsttfte  " & _
                     "WHERE ttsttfte.codditt = " & CStrSQL(strDitta) & " " & _
                     "AND instid = " & lIIttsttfte & " " & _
                     "AND (tt_tiposaldo = 'F' OR tt_tiposaldo = 'I' OR tt_tiposaldo = 'P')"
            rstTemp = OpenRecordset(strSql)
            For Each rstSource6 In rstTemp.Rows

                'Assegno il totale delle linee non accordate
                strSql = "UPDATE ttsttfte SET "
                nIndice = 1
                Do While nIndice <= 12
                    strSql = strSql & "tt_imp" & nIndice.ToString & " = " & CDblSQL(NTSCDec(rstSource6("tt_imp" & nIndice))) & ", "
                    nIndice = nIndice + 1
                Loop
                strSql = strSql.Substring(0, strSql.Length - 2) & " " & _
                                       "WHERE codditt = " & CStrSQL(strDitta) & " " & _
                                       "AND instid = " & lIIttsttfte & " " & _
                                       "AND tt_tiposaldo = 'Z'"
                Me.Execute(strSql)
            Next rstSource6

            ' Success is reported only after all six kinds have been written. A failing statement
            ' stops the sequence, and the later kinds are left unchanged.
            Return True

        Catch ex As Exception
            ' strSql still holds the statement that failed, so the error report shows the exact
            ' SQL.
            Throw New NTSException(GestError(ex, Me, strSql, oApp.InfoError, "", False))

        Finally
            ' Only the last result set read is still referenced here, and it is the one that gets
            ' emptied.
            rstTemp.Clear()
        End Try

    End Function

    ''' <summary>
    ''' Returns True without reading or changing any row. Its two parameters are not used.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_ImportiInMigliaia(ByVal strDitta As String, ByVal lIIttsttfte As Integer) As Boolean
        Dim strMsg As String
        Dim strSql As String
        Dim nExLin As Integer


        strSql = ""
        nExLin = 0


        Try


            Return True


        Catch ex As Exception
            ' Unlike most methods in this class, an error here is passed to GestError with the
            ' error log file and is not rethrown.
            strMsg = GestError(ex, Me, strSql, oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Function

    '15/06/10
    Public Overridable Function RiempiTTSTTFTE_CancellaPrevistoTotali(ByVal strDitta As String, ByVal lIIttsttfte As Integer) As Boolean
        Dim StrSql As String = ""
        Try
            ' Keeps only A and B rows that are tied to a bank. An A row with tt_codbanc = 0 is
            ' deleted, and so is every C, D or Z row. The total rows that CalcolaTotali updates
            ' are therefore absent afterwards, until something recreates them.
            StrSql = "DELETE FROM ttsttfte  WHERE " & _
                     "codditt = " & CStrSQL(strDitta) & " " & _
                     "AND instid = " & lIIttsttfte.ToString & " " & _
                     "AND (tt_tiposaldo NOT IN ('A', 'B') OR tt_codbanc = 0)"
            Me.Execute(StrSql)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, StrSql, oApp.InfoError, "", False))
        End Try
    End Function

    '19/07/10
    Public Overridable Function RiempiTTSTTFTE_CalcolaDisponibile(ByVal strDitta As String, ByVal lIIttsttfte As Integer) As Boolean
        ' Works out the available amounts per bank line in tt_imp2 to tt_imp5, keyed on the bank
        ' type tb_tiprap. The statements run in sequence, and each one reads columns rewritten by
        ' the ones before it. The first step flips signs in place, so running the method twice on
        ' the same data flips tt_imp2 back.
        Dim StrSql As String = ""
        Dim rstTemp As New DataTable
        Try
            ' Flips the sign of tt_imp2 for banks of type Z, D or E, so that 300 becomes -300.
            StrSql = "UPDATE ttsttfte SET tt_imp2 = tt_imp2 * -1 FROM ttsttfte LEFT JOIN tabbanc ON ttsttfte.codditt = tabbanc.codditt " & _
                                                        " AND ttsttfte.tt_codbanc = tabbanc.tb_codbanc WHERE ttsttfte.codditt = " & CStrSQL(strDitta) & _
                                                        " AND instid = " & lIIttsttfte.ToString & _
                                                        " AND tb_tiprap IN ('Z', 'D', 'E')"
            Me.Execute(StrSql)

            ' Available amount = credit line plus the balance for type B, minus the balance for
            ' every other type, including rows with no matching bank. For example, a D row with
            ' tt_fido 1000 and tt_imp2 already flipped to -300 gets 1000 - (-300) = 1300.
            StrSql = "UPDATE ttsttfte SET tt_imp3 = tt_fido + CASE WHEN tb_tiprap = 'B' THEN 1 ELSE -1 END * tt_imp2 FROM ttsttfte LEFT JOIN tabbanc ON ttsttfte.codditt = tabbanc.codditt " & _
                                " AND ttsttfte.tt_codbanc = tabbanc.tb_codbanc WHERE ttsttfte.codditt = " & CStrSQL(strDitta) & _
                                " AND instid = " & lIIttsttfte.ToString
            Me.Execute(StrSql)

            ' Zeroing tt_imp4 first means that C rows with no Z partner enter the tt_imp5 formula
            ' below with a deduction of 0.
            StrSql = "UPDATE ttsttfte SET tt_imp5 = 0, tt_imp4 = 0  FROM ttsttfte LEFT JOIN tabbanc ON ttsttfte.codditt = tabbanc.codditt " & _
                                " AND ttsttfte.tt_codbanc = tabbanc.tb_codbanc WHERE ttsttfte.codditt = " & CStrSQL(strDitta) & _
                                " AND instid = " & lIIttsttfte.ToString & _
                                " AND tb_tiprap = 'C' "
            Me.Execute(StrSql)

            StrSql = "SELECT tt_abi, tt_cab, tt_imp2 FROM ttsttfte LEFT JOIN tabbanc ON ttsttfte.codditt = tabbanc.codditt " & _
                                        " AND ttsttfte.tt_codbanc = tabbanc.tb_codbanc WHERE ttsttfte.codditt = " & CStrSQL(strDitta) & _
                                    " AND instid = " & lIIttsttfte.ToString & _
                                    " AND tb_tiprap = 'Z'"
            ' The Z rows now hold a tt_imp2 whose sign has already been flipped.
            rstTemp = Me.OpenRecordset(StrSql)
            For Each rstSource As DataRow In rstTemp.Rows
                ' Copies the Z row's tt_imp2 into tt_imp4 of the C rows with the same ABI and CAB.
                ' If several Z rows share those codes, the last one read wins.
                StrSql = "UPDATE ttsttfte SET tt_imp4 = " & CDblSQL(NTSCDec(rstSource("tt_imp2"))) & " FROM ttsttfte LEFT JOIN tabbanc ON ttsttfte.codditt = tabbanc.codditt " & _
                                " AND ttsttfte.tt_codbanc = tabbanc.tb_codbanc WHERE ttsttfte.codditt = " & CStrSQL(strDitta) & _
                                " AND instid = " & lIIttsttfte.ToString & _
                                " AND tb_tiprap = 'C' " & _
                                " AND tt_abi = " & rstSource("tt_abi").ToString & _
                                " AND tt_cab = " & rstSource("tt_cab").ToString
                Me.Execute(StrSql)
            Next rstSource

            ' tt_imp5 is the smaller of the credit line and tt_imp2, minus tt_imp4. For example,
            ' tt_fido 500, tt_imp2 800 and tt_imp4 -200 give 500 - (-200) = 700.
            StrSql = "UPDATE ttsttfte SET tt_imp5 = CASE WHEN tt_fido < tt_imp2 THEN tt_fido ELSE tt_imp2 END - tt_imp4 " & _
                                " FROM ttsttfte LEFT JOIN tabbanc ON ttsttfte.codditt = tabbanc.codditt " & _
                                " AND ttsttfte.tt_codbanc = tabbanc.tb_codbanc WHERE ttsttfte.codditt = " & CStrSQL(strDitta) & _
                                " AND instid = " & lIIttsttfte.ToString & _
                                " AND tb_tiprap = 'C'"
            Me.Execute(StrSql)

            StrSql = "SELECT tt_abi, tt_cab, tt_imp5 FROM ttsttfte LEFT JOIN tabbanc ON ttsttfte.codditt = tabbanc.codditt " & _
                                        " AND ttsttfte.tt_codbanc = tabbanc.tb_codbanc WHERE ttsttfte.codditt = " & CStrSQL(strDitta) & _
                                    " AND instid = " & lIIttsttfte.ToString & _
                                    " AND tb_tiprap = 'C'"
            ' Reads back the tt_imp5 just computed for each C row, so that it can be pushed to the
            ' matching Z row.
            rstTemp = Me.OpenRecordset(StrSql)
            For Each rstSource As DataRow In rstTemp.Rows
                ' Overwrites the tt_imp3 computed earlier for Z rows that have a C partner with
                ' the same ABI and CAB. Z rows without a C partner keep their earlier value.
                StrSql = "UPDATE ttsttfte SET tt_imp3 = " & CDblSQL(NTSCDec(rstSource("tt_imp5"))) & " FROM ttsttfte LEFT JOIN tabbanc ON ttsttfte.codditt = tabbanc.codditt " & _
                                " AND ttsttfte.tt_codbanc = tabbanc.tb_codbanc WHERE ttsttfte.codditt = " & CStrSQL(strDitta) & _
                                " AND instid = " & lIIttsttfte.ToString & _
                                " AND tb_tiprap = 'Z' " & _
                                " AND tt_abi = " & rstSource("tt_abi").ToString & _
                                " AND tt_cab = " & rstSource("tt_cab").ToString
                Me.Execute(StrSql)
            Next rstSource

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, StrSql, oApp.InfoError, "", False))
        Finally
            ' Only the second result set read is still referenced here, and it is the one that
            ' gets emptied.
            rstTemp.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Returns True without reading or writing data. Because the method is Overridable, a derived
    ''' class can supply its own work here.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_Fidi(ByVal strDitta As String, ByVal lIIttsttfte As Integer, ByVal nBancaDa As Integer, ByVal nBancaA As Integer, ByVal nCodvalu As Integer) As Boolean
        Dim nExLin As Integer
        Dim strSql As String = ""

        nExLin = 0

        Try

            Return True


        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSql, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Returns True without reading its parameters. Errors go to the error log and are not
    ''' rethrown.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_FidiGetAnticipiPrinot(ByVal strDitta As String, ByVal lIIttsttfte As Integer, ByVal nBancaDa As Integer, ByVal nBancaA As Integer, ByVal strDataDa As String, ByVal strDataA As String, ByVal nGGragg As Integer, ByVal strIntegr As String, ByVal nCodvalu As Integer, ByVal strCausaliCGAnticipiDaPortafoglioaCC As String) As Boolean
        Dim strMsg As String

        Try


            Return True


        Catch ex As Exception
            strMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Function

    Public Overridable Function RiempiTTSTTFTE_Fidi_GetStorniAnticipiScaden(ByVal strDitta As String, ByVal lIIttsttfte As Integer, ByVal nBancaDa As Integer, ByVal nBancaA As Integer, ByVal strDataDa As String, ByVal strDataA As String, ByVal nGGragg As Integer, ByVal strIntegr As String, ByVal nCodvalu As Integer, ByVal strCausaliCGAnticipiDaPortafoglioaCC As String) As Boolean

        Try
            Return True


        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try


    End Function

    Public Overridable Function RiempiTTSTTFTE_Posfin(ByVal strDitta As String, ByVal lIIttsttfte As Integer, ByVal nBancaDa As Integer, ByVal nBancaA As Integer, ByVal nCodvalu As Integer) As Boolean
        Try
            Return True


        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try


    End Function

    ''' <summary>
    ''' Returns True, and dttDrilld is passed back exactly as the caller supplied it.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_Posfin_GetCC(ByVal strDitta As String, ByVal lIIttsttfte As Integer, ByVal nBancaDa As Integer, ByVal nBancaA As Integer, ByVal nCodvalu As Integer, ByVal strDataDa As String, ByVal bPerDrillDown As Boolean, ByRef dttDrilld As DataTable, ByVal nAbi As Integer, ByVal nCab As Integer) As Boolean
        Try


            Return True


        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Returns True, and dttDrilld is passed back exactly as the caller supplied it.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_Posfin_GetPortafoglio(ByVal strDitta As String, ByVal lIIttsttfte As Integer, ByVal nBancaDa As Integer, ByVal nBancaA As Integer, ByVal nCodvalu As Integer, ByVal strDataDa As String, ByVal bPerDrillDown As Boolean, ByRef dttDrilld As DataTable, ByVal nAbi As Integer, ByVal nCab As Integer) As Boolean
        Try


            Return True


        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try


    End Function

    ''' <summary>
    ''' Returns True without reading or writing any ttsttfte row.
    ''' </summary>
    Public Overridable Function RiempiTTSTTFTE_PosfinCalcolaColonneCalcolate(ByVal strDitta As String, ByVal lIIttsttfte As Integer) As Boolean
        Try

            Return True


        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

End Class
