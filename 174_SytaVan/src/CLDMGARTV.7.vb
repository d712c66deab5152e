' Expands a root article into its variant articles inside one transaction on a single connection.
' The root article row is inserted first if it is missing, taken from the first row of the ARTICO
' table in the passed DataSet. For each level-1 variant (Var1), or each pairing of a level-1 with
' a level-2 variant (Var2), an artico row is inserted under a code made of the root code plus the
' variant codes. Each new row can get an EAN13 barcode and is then updated from the root through
' AggiornaArticoliDaArticoloRoot. Barcode failures do not stop the run: the affected codes are
' collected in strMsg, and any exception rolls back the whole expansion.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Partial Public Class CLDMGARTV
		Inherits CLD__BASE

    ''' <summary>
    ''' Creates one article per level-1 variant of strArtvCodroot. Descriptive and quantity fields
    ''' are copied from dtrTmp, and dtrVar1Tmp is only forwarded to the custom hook.
    ''' </summary>
    Public Overridable Function Var1Esplodi(ByVal strDitta As String, ByVal strPrefixEAN13 As String, ByVal bIndicod As Boolean, ByVal strArtvCodroot As String, ByVal bCreaBarcodeE13 As Boolean, ByVal dtrTmp As DataRow, ByVal dtrVar1Tmp As DataRow, ByVal ds As DataSet, ByRef strMsg As String) As Boolean
        Dim oDB As System.Data.Common.DbConnection = Nothing
        Dim oDs2 As DataSet = Nothing
        Dim oDs As DataSet = Nothing
        Dim i As Integer = 0
        Dim Inserimenti As Integer = 0
        Dim sSQL As String = ""

        Try
            Dim oVariant As Object = Nothing
            ' Parameter order matters: index 8 holds strMsg, so a custom implementation can hand
            ' back a message that is read out of oParame(8).
            Dim oParame As New ArrayList(New Object() {strDitta, strPrefixEAN13, _
              bIndicod, strArtvCodroot, bCreaBarcodeE13, dtrTmp, _
              dtrVar1Tmp, ds, strMsg})
            ' When a custom function handles the call, its result is returned and none of the
            ' standard logic below runs.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oParame, oVariant) Then
                strMsg = NTSCStr(oParame(8))

                Return CBool(oVariant)
            End If

            ' Cleared so that on return strMsg lists only the barcode failures from this run.
            strMsg = ""

            ' Every query and insert below uses oDB inside this transaction, so the root, the
            ' variants and the barcodes commit or roll back together.
            oDB = Me.ApriDB()
            Me.ApriTrans(oDB)

            sSQL = "SELECT artico.ar_codart FROM artico WHERE codditt = " & CStrSQL(strDitta) & _
                " AND ar_codart = " & CStrSQL(strArtvCodroot)
            oDs = Me.OpenRecordset(sSQL, , "ARTICO", , oDB)

            ' Requires ds to hold an ARTICO table with at least one row, because the root insert
            ' reads Rows(0).
            If oDs.Tables("ARTICO").Rows.Count = 0 Then
                'Inserimento articolo ROOT -formattato- se non presente:
                'Scrittura articolo per la ditta
                sSQL = "INSERT INTO artico " & _
                        Me.GetQueryInsertField(ds.Tables("ARTICO"), "ar_", "") & _
                                " VALUES " & _
                        Me.GetQueryInsertValue(ds.Tables("ARTICO"), ds.Tables("ARTICO").Rows(0), "ar_", "")
                Me.Execute(sSQL, , oDB)
            End If

            'Apro la tabella variante1
            sSQL = "SELECT artvar.* " & _
                "FROM artvar" & _
                " WHERE codditt = " & CStrSQL(strDitta) & _
                " AND arv_livello = 1 AND arv_codroot = " & CStrSQL(strArtvCodroot)
            oDs = Me.OpenRecordset(sSQL, , "ARTVAR", , oDB)

            ' An empty variant list is not an error: the loop is skipped and the transaction still
            ' commits.
            For i = 0 To oDs.Tables("ARTVAR").Rows.Count - 1
                Dim oRowVar1 As DataRow
                oRowVar1 = oDs.Tables("ARTVAR").Rows(i)

                ' The variant code is the trimmed root followed by the trimmed variant code. For
                ' example, root "TSH" and variant "RED " give "TSHRED".
                sSQL = "SELECT artico.ar_codart FROM artico WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND ar_codart = " & CStrSQL(Trim(strArtvCodroot) & Trim(NTSCStr(oRowVar1("arv_codvar"))))
                oDs2 = Me.OpenRecordset(sSQL, , "ARTICO", , oDB)

                'Inserimento articolo -formattato- se non presente:
                If oDs2.Tables("ARTICO").Rows.Count = 0 Then
                    'Scrittura articolo per la ditta
                    sSQL = "INSERT INTO artico (codditt, ar_codvar1, ar_codvar2, ar_codvar3, ar_descr, ar_desint, ar_scomin, ar_scomax, ar_minord, ar_inesaur, ar_note, ar_codart, ar_formula, ar_codroot) VALUES ( " & _
                                    CStrSQL(strDitta) & ", " & _
                                    CStrSQL(oRowVar1("arv_codvar")) & _
                                    ", ' ', ' ',"
                    ' The full description is root descr + space + variant descr, and its first 40
                    ' characters go into ar_descr. A 55-character result puts characters 1-40 in
                    ' ar_descr and 41-55 in ar_desint.
                    sSQL = sSQL & CStrSQL(Trim(Microsoft.VisualBasic.Left(NTSCStr(dtrTmp("ar_descr")) & " " & NTSCStr(oRowVar1("arv_descr")), 40))) & ","
                    ' Mid returns an empty string when the combined text is 40 characters or
                    ' shorter, so ar_desint is written as NULL. Text beyond character 80 is never
                    ' stored.
                    If Mid(NTSCStr(dtrTmp("ar_descr")) & " " & NTSCStr(oRowVar1("arv_descr")), 41, 40) = "" Then 'Campo vuoto
                        sSQL = sSQL & "NULL"
                    Else
                        sSQL = sSQL & CStrSQL(Trim(Mid(NTSCStr(dtrTmp("ar_descr")) & " " & NTSCStr(oRowVar1("arv_descr")), 41, 40)))
                    End If
                    sSQL = sSQL & "," & _
                        CDblSQL(NTSCDec(dtrTmp("ar_scomin"))) & ", " & _
                        CDblSQL(NTSCDec(dtrTmp("ar_scomax"))) & ", " & _
                        CDblSQL(NTSCDec(dtrTmp("ar_minord"))) & ", " & _
                        CStrSQL(NTSCStr(dtrTmp("ar_inesaur"))) & ", " & _
                        CStrSQL(NTSCStr(dtrTmp("ar_note"))) & ", " & _
                        CStrSQL(Trim(strArtvCodroot) & Trim(NTSCStr(oRowVar1("arv_codvar")))) & ", " & _
                        CStrSQL(dtrTmp("ar_formula")) & ", " & _
                        CStrSQL(Trim(strArtvCodroot)) & ")"
                    ' Execute returns the affected row count. A barcode is generated only when the
                    ' insert actually added a row.
                    Inserimenti = Me.Execute(sSQL, , oDB)

                    'Creo il barcode se richiesto:
                    If bCreaBarcodeE13 And Inserimenti > 0 Then
                        ' A failed barcode does not abort the loop. The article code is appended
                        ' to strMsg as " --> CODE" plus a newline.
                        If Not Me.GeneraBarcode(strDitta, Trim(strArtvCodroot) & Trim(NTSCStr(oRowVar1("arv_codvar"))), NTSCStr(dtrTmp("ar_unmis")), strPrefixEAN13, bIndicod, oDB) Then
                            strMsg += " --> " & Trim(strArtvCodroot) & Trim(NTSCStr(oRowVar1("arv_codvar"))) & ControlChars.NewLine
                        End If
                    End If

                    'Aggiorno gli altri articoli della stessa ROOT
                    Me.AggiornaArticoliDaArticoloRoot(Trim(strArtvCodroot) & Trim(NTSCStr(oRowVar1("arv_codvar"))), ds, oDB)
                End If

                oRowVar1 = Nothing
            Next

            'Final Transaction
            Me.ChiudiTrans()
            ' The connection is closed here on success. The catch block closes it on failure.
            oDB.Close()

            ' Returns True even when some barcodes failed, so callers must inspect strMsg to see
            ' them.
            Return True

        Catch ex As Exception
            ' On any failure, all inserts made in this call are rolled back before the connection
            ' is closed.
            If IsInTrans() Then
                AnnullaTrans()
            End If

            If oDB IsNot Nothing AndAlso oDB.State = ConnectionState.Open Then oDB.Close()
            ' The last SQL text built is passed to GestError, which identifies the statement that
            ' failed.
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Overload for callers that do not need the barcode failure list. It calls the version with
    ''' strMsg and discards the message.
    ''' </summary>
    Public Overridable Function Var2Esplodi(ByVal strDitta As String, ByVal strPrefixEAN13 As String, ByVal bIndicod As Boolean, ByVal strArtvCodroot As String, ByVal bCreaBarcodeE13 As Boolean, ByVal dtrTmp As DataRow, ByVal dtrVarTmp As DataRow, ByVal ds As DataSet) As Boolean
        Try
            Dim strMsg As String = ""
            Return Var2Esplodi(strDitta, strPrefixEAN13, _
              bIndicod, strArtvCodroot, bCreaBarcodeE13, dtrTmp, _
              dtrVarTmp, ds, strMsg)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Same flow as Var1Esplodi, but it creates one article for every combination of level-1 and
    ''' level-2 variant of the root.
    ''' </summary>
    Public Overridable Function Var2Esplodi(ByVal strDitta As String, ByVal strPrefixEAN13 As String, ByVal bIndicod As Boolean, ByVal strArtvCodroot As String, ByVal bCreaBarcodeE13 As Boolean, ByVal dtrTmp As DataRow, ByVal dtrVarTmp As DataRow, ByVal ds As DataSet, ByRef strMsg As String) As Boolean
        Dim oDB As System.Data.Common.DbConnection = Nothing
        Dim oDs2 As DataSet = Nothing
        Dim oDs As DataSet = Nothing
        Dim i As Integer = 0
        Dim Inserimenti As Integer = 0
        Dim sSQL As String = ""

        Try
            Dim oVariant As Object = Nothing
            Dim oParame As New ArrayList(New Object() {strDitta, strPrefixEAN13, _
              bIndicod, strArtvCodroot, bCreaBarcodeE13, dtrTmp, _
              dtrVarTmp, ds, strMsg})
            ' As in Var1Esplodi, a custom implementation replaces the whole method and returns its
            ' message through oParame(8).
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), oParame, oVariant) Then
                strMsg = NTSCStr(oParame(8))

                Return CBool(oVariant)
            End If

            strMsg = ""

            oDB = Me.ApriDB()
            Me.ApriTrans(oDB)

            sSQL = "SELECT artico.ar_codart FROM artico WHERE codditt = " & CStrSQL(strDitta) & _
                " AND ar_codart = " & CStrSQL(strArtvCodroot)
            oDs = Me.OpenRecordset(sSQL, , "ARTICO", , oDB)

            ' The root row comes from ds.Tables("ARTICO").Rows(0), so that table must not be empty
            ' when the root is missing.
            If oDs.Tables("ARTICO").Rows.Count = 0 Then
                'Inserimento articolo ROOT -formattato- se non presente:
                'Scrittura articolo per la ditta
                sSQL = "INSERT INTO artico " & _
                        Me.GetQueryInsertField(ds.Tables("ARTICO"), "ar_", "") & _
                                " VALUES " & _
                        Me.GetQueryInsertValue(ds.Tables("ARTICO"), ds.Tables("ARTICO").Rows(0), "ar_", "")
                Me.Execute(sSQL, , oDB)
            End If

            'Apro la tabella variante2:
            sSQL = "SELECT artvar.arv_codvar as codvar1, artvar.arv_descr as descr1, " & _
                      "artvar2.arv_codvar as codvar2, artvar2.arv_descr as descr2 " & _
                      "FROM artvar, artvar as artvar2 " & _
                      "WHERE artvar.codditt = " & CStrSQL(strDitta) & " AND artvar2.codditt = " & CStrSQL(strDitta) & " AND " & _
                      "artvar.arv_livello = 1 AND artvar2.arv_livello = 2 AND " & _
                      "artvar.arv_codroot = " & CStrSQL(strArtvCodroot) & " AND " & _
                      "artvar2.arv_codroot = " & CStrSQL(strArtvCodroot)
            ' The query pairs every level-1 variant with every level-2 variant of the same root.
            ' For example, 3 colours and 4 sizes give 12 rows. With no level-2 variants no rows
            ' come back, and nothing is created.
            oDs = Me.OpenRecordset(sSQL, , "ARTVAR", , oDB)

            For i = 0 To oDs.Tables("ARTVAR").Rows.Count - 1
                Dim oRowVar As DataRow
                oRowVar = oDs.Tables("ARTVAR").Rows(i)

                ' The combined code is root + codvar1 + codvar2, all trimmed. For example, "TSH" +
                ' "RED" + "XL" gives "TSHREDXL".
                sSQL = "SELECT artico.ar_codart FROM artico WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND ar_codart = " & CStrSQL(Trim(strArtvCodroot) & Trim(NTSCStr(oRowVar("codvar1"))) & Trim(NTSCStr(oRowVar("codvar2"))))
                oDs2 = Me.OpenRecordset(sSQL, , "ARTICO", , oDB)

                'Inserimento articolo -formattato- se non presente:
                If oDs2.Tables("ARTICO").Rows.Count = 0 Then
                    'Scrittura articolo per la ditta
                    sSQL = "INSERT INTO artico (codditt, ar_codvar1, ar_codvar2, ar_codvar3, ar_descr, ar_desint, ar_scomin, ar_scomax, ar_minord, ar_inesaur, ar_note, ar_codart, ar_formula, ar_codroot) VALUES ( " & _
                                    CStrSQL(strDitta) & ", " & _
                                    CStrSQL(oRowVar("codvar1")) & ", " & _
                                    CStrSQL(oRowVar("codvar2")) & ", ' ',"
                    ' The description joins three parts: root descr, descr1 and descr2, separated
                    ' by spaces. It is split at 40 characters exactly as in Var1Esplodi.
                    sSQL = sSQL & CStrSQL(Trim(Microsoft.VisualBasic.Left(NTSCStr(dtrTmp("ar_descr")) & " " & NTSCStr(oRowVar("descr1")) & " " & NTSCStr(oRowVar("descr2")), 40))) & ", "
                    ' Combined text of 40 characters or fewer leaves ar_desint NULL. Characters
                    ' 41-80 are trimmed and stored, and anything past 80 is dropped.
                    If Mid(NTSCStr(dtrTmp("ar_descr")) & " " & NTSCStr(oRowVar("descr1")) & " " & NTSCStr(oRowVar("descr2")), 41, 40) = "" Then
                        sSQL = sSQL & "NULL"
                    Else
                        sSQL = sSQL & CStrSQL(Trim(Mid(NTSCStr(dtrTmp("ar_descr")) & " " & NTSCStr(oRowVar("descr1")) & " " & NTSCStr(oRowVar("descr2")), 41, 40)))
                    End If
                    sSQL = sSQL & "," & _
                        CDblSQL(NTSCDec(dtrTmp("ar_scomin"))) & ", " & _
                        CDblSQL(NTSCDec(dtrTmp("ar_scomax"))) & ", " & _
                        CDblSQL(NTSCDec(dtrTmp("ar_minord"))) & ", " & _
                        CStrSQL(NTSCStr(dtrTmp("ar_inesaur"))) & ", " & _
                        CStrSQL(NTSCStr(dtrTmp("ar_note"))) & ", " & _
                        CStrSQL(Trim(strArtvCodroot) & Trim(NTSCStr(oRowVar("codvar1"))) & Trim(NTSCStr(oRowVar("codvar2")))) & ", " & _
                        CStrSQL(dtrTmp("ar_formula")) & ", " & _
                        CStrSQL(Trim(strArtvCodroot)) & ")"
                    ' Only the row count from this insert decides whether a barcode is attempted.
                    Inserimenti = Me.Execute(sSQL, , oDB)

                    'Creo il barcode se richiesto:
                    If bCreaBarcodeE13 And Inserimenti > 0 Then
                        ' A barcode failure only appends the combined code to strMsg, and the
                        ' remaining combinations are still processed.
                        If Not Me.GeneraBarcode(strDitta, Trim(strArtvCodroot) & Trim(NTSCStr(oRowVar("codvar1"))) & Trim(NTSCStr(oRowVar("codvar2"))), NTSCStr(dtrTmp("ar_unmis")), strPrefixEAN13, bIndicod, oDB) Then
                            strMsg += " --> " & Trim(strArtvCodroot) & Trim(NTSCStr(oRowVar("codvar1"))) & Trim(NTSCStr(oRowVar("codvar2"))) & ControlChars.NewLine
                        End If
                    End If

                    'Aggiorno gli altri articoli della stessa ROOT
                    Me.AggiornaArticoliDaArticoloRoot(Trim(strArtvCodroot) & Trim(NTSCStr(oRowVar("codvar1"))) & Trim(NTSCStr(oRowVar("codvar2"))), ds, oDB)
                End If

                oRowVar = Nothing
            Next

            'Final Transaction
            Me.ChiudiTrans()
            oDB.Close()

            ' True means the transaction committed. Barcode problems are reported only through
            ' strMsg.
            Return True

        Catch ex As Exception
            ' Rolls back every article inserted for this root before the error is rethrown.
            If IsInTrans() Then
                AnnullaTrans()
            End If

            If oDB IsNot Nothing AndAlso oDB.State = ConnectionState.Open Then oDB.Close()
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Overload without strMsg. It calls the overload of Var3Esplodi that takes the message by
    ''' reference and ignores the result text.
    ''' </summary>
    Public Overridable Function Var3Esplodi(ByVal strDitta As String, ByVal strPrefixEAN13 As String, ByVal bIndicod As Boolean, ByVal strArtvCodroot As String, ByVal bCreaBarcodeE13 As Boolean, ByVal dtrTmp As DataRow, ByVal dtrVarTmp As DataRow, ByVal ds As DataSet) As Boolean
        Try
            Dim strMsg As String = ""
            Return Var3Esplodi(strDitta, strPrefixEAN13, _
              bIndicod, strArtvCodroot, bCreaBarcodeE13, dtrTmp, _
              dtrVarTmp, ds, strMsg)
        Catch ex As Exception
            ' Errors are wrapped with an empty SQL string, because no statement is built at this
            ' level.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

End Class
