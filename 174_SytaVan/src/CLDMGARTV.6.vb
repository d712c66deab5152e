' Creates child articles for a root article that has variants, one article for each combination of
' variant codes across two or three levels, all inside one database transaction. Each Var*Aggiungi
' method first lets a custom class take over. It then makes sure the root article row exists and
' queries the cross product of variant codes for the root, narrowed to the level chosen by nVar.
' For each combination that has no article yet, it inserts one, optionally creates its barcode,
' then calls AggiornaArticoliDaArticoloRoot. Barcode failures do not stop the loop: the affected
' codes collect in strMsg while the method still returns True, and the overloads without strMsg
' pass an empty message to the full versions.
Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDMGARTV
	Inherits CLD__BASE
	
    ''' <summary>
    ''' Adds articles for the level-1 by level-2 combinations that involve the selected variant
    ''' code: nVar = 1 fixes the level-1 code from dtrVarTmp("xx_codvar1"), and any other value
    ''' fixes the level-2 code from xx_codvar2. dtrTmp supplies the descriptive and numeric fields
    ''' copied to each new article. ds must hold an ARTICO table whose first row is used when the
    ''' root article itself is missing. Any error cancels the open transaction and is rethrown as
    ''' NTSException.
    ''' </summary>
    Public Overridable Function Var2Aggiungi(ByVal strDitta As String, ByVal strPrefixEAN13 As String,
                                             ByVal bIndicod As Boolean, ByVal strArtvCodroot As String,
                                             ByVal bCreaBarcodeE13 As Boolean, ByVal dtrTmp As DataRow,
                                             ByVal dtrVarTmp As DataRow, ByVal nVar As Integer, ByVal ds As DataSet, ByRef strMsg As String) As Boolean

        Dim objCn As DbConnection = Nothing
        Dim dtsArticolo As DataSet = Nothing
        Dim dtsNext As DataSet = Nothing
        Dim i As Integer = 0
        Dim nQtaVar As Integer = 0
        Dim strSQL As String = ""
        Dim rec As DataRow


        Try
            Dim objCustomObject As Object = Nothing

            ' The array order mirrors the parameter list, so strMsg sits at index 9. Changing the
            ' signature means changing both this array and the index read back below.
            Dim myParams As ArrayList = New ArrayList(New Object() {strDitta, strPrefixEAN13, bIndicod, _
                                                                    strArtvCodroot, bCreaBarcodeE13, dtrTmp, _
                                                                    dtrVarTmp, nVar, ds, strMsg})

            ' When a custom class handles this method, its Boolean result is returned directly and
            ' none of the database work below runs.
            If CheckInvokeCustomFunction(MyBase.CustomClass, Me, _
                                         System.Reflection.MethodInfo.GetCurrentMethod(), _
                                         myParams, objCustomObject) Then

                ' The custom implementation can write its message into myParams(9), and copying it
                ' back is what lets the ByRef strMsg reach the caller on this path.
                strMsg = NTSCStr(myParams(9))
                Return CType(objCustomObject, Boolean)
            End If

            ' Cleared before any work, so the returned message lists only the barcode failures
            ' from this call.
            strMsg = ""

            ' Every later query and insert goes through objCn, which is what keeps them all inside
            ' the transaction opened here.
            objCn = ApriDB(DBTIPO.DBAZI)
            ApriTrans(objCn)

            ' Looks up the root code itself for company strDitta, untrimmed as passed in.
            strSQL = "SELECT artico.ar_codart FROM artico " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
                     "ar_codart = " & CStrSQL(strArtvCodroot)

            dtsArticolo = OpenRecordset(strSQL, DBTIPO.DBAZI, "ARTICO", Nothing, objCn)

            ' When the root article is missing, it is created from ds.Tables("ARTICO").Rows(0)
            ' using the ar_-prefixed columns, so it exists in the same transaction as the children
            ' inserted below.
            If dtsArticolo.Tables("ARTICO").Rows.Count = 0 Then
                strSQL = "INSERT INTO artico " & _
                          GetQueryInsertField(ds.Tables("ARTICO"), "ar_", "") & _
                         " VALUES " & _
                          GetQueryInsertValue(ds.Tables("ARTICO"), _
                                              ds.Tables("ARTICO").Rows(0), _
                                              "ar_", "")

                Execute(strSQL, DBTIPO.DBAZI, objCn)
            End If

            ' The two artvar aliases are joined with no condition between them, so every level-1
            ' code of this root is paired with every level-2 code. Example: 3 level-1 codes and 4
            ' level-2 codes give 12 rows, and the nVar filter below narrows that to the 4 (or 3)
            ' rows containing the chosen code.
            strSQL = "SELECT artvar.arv_codvar as codvar1, " & _
                     "artvar.arv_descr as descr1, " & _
                     "artvar2.arv_codvar as codvar2, " & _
                     "artvar2.arv_descr as descr2"

            strSQL = strSQL & " FROM artvar, artvar as artvar2"

            strSQL = strSQL & _
                     " WHERE artvar.codditt = " & CStrSQL(strDitta) & _
                       " AND artvar2.codditt = " & CStrSQL(strDitta) & _
                       " AND artvar.arv_livello = 1" & _
                       " AND artvar2.arv_livello = 2" & _
                       " AND artvar.arv_codroot = " & CStrSQL(strArtvCodroot) & _
                       " AND artvar2.arv_codroot = " & CStrSQL(strArtvCodroot)

            ' Pinning one level to the code taken from dtrVarTmp limits the work to the
            ' combinations that involve that variant code.
            If nVar = 1 Then
                strSQL = strSQL & " AND artvar.arv_codvar = " & CStrSQL(dtrVarTmp("xx_codvar1"))
            Else
                strSQL = strSQL & " AND artvar2.arv_codvar = " & CStrSQL(dtrVarTmp("xx_codvar2"))
            End If

            dtsNext = OpenRecordset(strSQL, DBTIPO.DBAZI, "ARTVAR", Nothing, objCn)

            For i = 0 To dtsNext.Tables("ARTVAR").Rows.Count - 1
                rec = dtsNext.Tables("ARTVAR").Rows(i)

                ' The child article code is the trimmed root followed by each trimmed level code;
                ' for example, root "ABC " with "R" and "42" gives "ABCR42". The same expression
                ' is rebuilt for the insert, the barcode and the update call, and it must stay
                ' identical in all of them.
                strSQL = "SELECT artico.ar_codart FROM artico " & _
                         "WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
                         "ar_codart = " & CStrSQL(Trim(strArtvCodroot) & _
                                                  Trim(NTSCStr(rec("codvar1"))) & _
                                                  Trim(NTSCStr(rec("codvar2"))))

                dtsArticolo = OpenRecordset(strSQL, DBTIPO.DBAZI, "ARTICO", Nothing, objCn)

                ' A combination that already has an article is left untouched, with no insert,
                ' barcode or update from the root.
                If dtsArticolo.Tables("ARTICO").Rows.Count = 0 Then
                    ' ar_codvar3 is written as a single space because this method handles only two
                    ' levels. The description joins the root description, the level-1 description
                    ' and the level-2 description with single spaces, and its first 40 characters,
                    ' trimmed, go to ar_descr.
                    strSQL = "INSERT INTO artico (codditt, ar_codvar1," & _
                                                        " ar_codvar2," & _
                                                        " ar_codvar3," & _
                                                        " ar_descr," & _
                                                        " ar_desint," & _
                                                        " ar_scomin," & _
                                                        " ar_scomax," & _
                                                        " ar_minord," & _
                                                        " ar_inesaur," & _
                                                        " ar_note," & _
                                                        " ar_codart," & _
                                                        " ar_formula," & _
                                                        " ar_codroot)" & _
                                                 " VALUES ( " & CStrSQL(strDitta) & ", " & _
                                                              CStrSQL(rec("codvar1")) & ", " & _
                                                              CStrSQL(rec("codvar2")) & ", " & _
                                                              "' '," & _
                                                              CStrSQL(Trim(Left(NTSCStr(dtrTmp("ar_descr")) & " " & _
                                                                                NTSCStr(rec("descr1")) & " " & _
                                                                                NTSCStr(rec("descr2")), 40))) & ","

                    ' Characters 41 to 80 of the same joined text go to ar_desint. When the text
                    ' is 40 characters or shorter, Mid returns an empty string and NULL is
                    ' written. Example: a 55-character text puts characters 1-40 in ar_descr and
                    ' 41-55 in ar_desint. The test runs before trimming, so a tail made only of
                    ' spaces still takes the Else branch and writes a trimmed string.
                    If Mid(NTSCStr(dtrTmp("ar_descr")) & " " & NTSCStr(rec("descr1")) & " " & NTSCStr(rec("descr2")), 41, 40) = "" Then
                        strSQL = strSQL & "NULL"
                    Else
                        strSQL = strSQL & CStrSQL(Trim(Mid(NTSCStr(dtrTmp("ar_descr")) & " " & NTSCStr(rec("descr1")) & " " & NTSCStr(rec("descr2")), 41, 40)))
                    End If

                    ' Discounts and the minimum order are read as decimals and formatted by
                    ' CDblSQL. ar_codroot receives the trimmed root, linking the child back to it.
                    strSQL = strSQL & "," & CDblSQL(NTSCDec(dtrTmp("ar_scomin"))) & ", " & _
                                            CDblSQL(NTSCDec(dtrTmp("ar_scomax"))) & ", " & _
                                            CDblSQL(NTSCDec(dtrTmp("ar_minord"))) & ", " & _
                                            CStrSQL(NTSCStr(dtrTmp("ar_inesaur"))) & ", " & _
                                            CStrSQL(NTSCStr(dtrTmp("ar_note"))) & ", " & _
                                            CStrSQL(Trim(strArtvCodroot) & _
                                                    Trim(NTSCStr(rec("codvar1"))) & _
                                                    Trim(NTSCStr(rec("codvar2")))) & "," & _
                                            CStrSQL(dtrTmp("ar_formula")) & "," & _
                                            CStrSQL(Trim(strArtvCodroot)) & ")"

                    ' nQtaVar holds the number of rows the insert affected, and a barcode is
                    ' attempted only when it is above zero.
                    nQtaVar = Execute(strSQL, DBTIPO.DBAZI, objCn)

                    ' The barcode uses the unit of measure from dtrTmp, the EAN-13 prefix and
                    ' bIndicod, and runs on the shared connection, so it is written inside the
                    ' same transaction.
                    If bCreaBarcodeE13 And nQtaVar > 0 Then
                        'Inserimento Barcode delle varianti
                        If Not GeneraBarcode(strDitta, _
                                             Trim(strArtvCodroot) & _
                                             Trim(NTSCStr(rec("codvar1"))) & _
                                             Trim(NTSCStr(rec("codvar2"))), _
                                             NTSCStr(dtrTmp("ar_unmis")), _
                                             strPrefixEAN13, bIndicod, objCn) Then

                            ' A failed barcode neither throws nor stops the loop. The article
                            ' code, quoted by CStrSQL, is appended to strMsg followed by CR LF,
                            ' and the method still returns True, so callers learn of failures only
                            ' from strMsg.
                            strMsg = strMsg & " --> " & CStrSQL(Trim(strArtvCodroot) & _
                                                                Trim(NTSCStr(rec("codvar1"))) & _
                                                                Trim(NTSCStr(rec("codvar2")))) & Chr(13) + Chr(10)
                        End If
                    End If
                    ' Runs for every newly inserted child, whether or not a barcode was made,
                    ' passing ds and the shared connection.
                    Call AggiornaArticoliDaArticoloRoot(Trim(strArtvCodroot) & _
                                                        Trim(NTSCStr(rec("codvar1"))) & _
                                                        Trim(NTSCStr(rec("codvar2"))), _
                                                        ds, _
                                                        objCn)
                End If
                rec = Nothing
            Next

            ' Reached only after every row has been processed without an exception. The
            ' transaction is closed before the connection.
            ChiudiTrans()
            objCn.Close()
            Return True


        Catch ex As Exception

            ' The transaction is cancelled only when IsInTrans reports one, because the failure
            ' may have happened before ApriTrans ran, for example while opening the database.
            If IsInTrans Then AnnullaTrans()

            ' objCn is Nothing when ApriDB itself failed, hence the check before closing.
            If objCn IsNot Nothing AndAlso objCn.State = ConnectionState.Open Then objCn.Close()

            ' strSQL holds the last statement built, so the error report refers to the query that
            ' was running or being prepared.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Overload for callers that do not need the list of barcode failures: it passes an empty
    ''' message to the full version and discards what comes back.
    ''' </summary>
    public overridable function Var3Aggiungi(ByVal strDitta As String, ByVal strPrefixEAN13 as String, ByVal bIndicod as Boolean, ByVal strArtvCodroot as String, ByVal bCreaBarcodeE13 as Boolean, ByVal dtrTmp as DataRow, ByVal dtrVarTmp as DataRow, ByVal nVar as Integer, ByVal ds as DataSet) as Boolean
		try
			
            Return Var3Aggiungi(strDitta, strPrefixEAN13, bIndicod, strArtvCodroot, bCreaBarcodeE13, dtrTmp, dtrVarTmp, nVar, ds, "")

		catch ex as Exception
			throw new NTSException(CLN__STD.GestError(ex, me, "", oApp.InfoError, "", False))
		end try
    end function

    ''' <summary>
    ''' Three-level counterpart of Var2Aggiungi, with the same custom hook, root creation,
    ''' transaction and per-combination insert. It works over level-1 by level-2 by level-3 codes
    ''' and puts all three codes into the child article code and into ar_codvar3.
    ''' </summary>
    Public Overridable Function Var3Aggiungi(ByVal strDitta As String, ByVal strPrefixEAN13 As String,
                                             ByVal bIndicod As Boolean, ByVal strArtvCodroot As String,
                                             ByVal bCreaBarcodeE13 As Boolean, ByVal dtrTmp As DataRow,
                                             ByVal dtrVarTmp As DataRow, ByVal nVar As Integer, ByVal ds As DataSet, ByRef strMsg As String) As Boolean

        Dim objCn As DbConnection = Nothing
        Dim dtsArticolo As DataSet = Nothing
        Dim dtsNext As DataSet = Nothing
        Dim i As Integer = 0
        Dim nQtaVar As Integer = 0
        Dim strSQL As String = ""
        Dim rec As DataRow


        Try
            Dim objCustomObject As Object = Nothing

            Dim myParams As ArrayList = New ArrayList(New Object() {strDitta, strPrefixEAN13, bIndicod, _
                                                                    strArtvCodroot, bCreaBarcodeE13, dtrTmp, _
                                                                    dtrVarTmp, nVar, ds, strMsg})

            If CheckInvokeCustomFunction(MyBase.CustomClass, Me, _
                                         System.Reflection.MethodInfo.GetCurrentMethod(), _
                                         myParams, objCustomObject) Then

                strMsg = NTSCStr(myParams(9))
                Return CType(objCustomObject, Boolean)
            End If

            strMsg = ""

            objCn = ApriDB(DBTIPO.DBAZI)
            ApriTrans(objCn)

            strSQL = "SELECT artico.ar_codart FROM artico " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
                     "ar_codart = " & CStrSQL(strArtvCodroot)

            dtsArticolo = OpenRecordset(strSQL, DBTIPO.DBAZI, "ARTICO", Nothing, objCn)

            ' As in the two-level version, a missing root is created from the first row of
            ' ds.Tables("ARTICO") before any child is inserted.
            If dtsArticolo.Tables("ARTICO").Rows.Count = 0 Then
                strSQL = "INSERT INTO artico " & _
                          GetQueryInsertField(ds.Tables("ARTICO"), "ar_", "") & _
                         " VALUES " & _
                          GetQueryInsertValue(ds.Tables("ARTICO"), _
                                              ds.Tables("ARTICO").Rows(0), _
                                              "ar_", "")

                Execute(strSQL, DBTIPO.DBAZI, objCn)
            End If

            ' Three artvar aliases with no condition between them produce every triple of codes.
            ' Example: 2 x 3 x 4 codes give 24 rows before the nVar filter, and 12 after pinning
            ' level 1 to one code.
            strSQL = "SELECT artvar.arv_codvar as codvar1, " & _
                     "artvar.arv_descr as descr1, " & _
                     "artvar2.arv_codvar as codvar2, " & _
                     "artvar2.arv_descr as descr2, " & _
                     "artvar3.arv_codvar as codvar3, " & _
                     "artvar3.arv_descr as descr3"
            strSQL = strSQL & " FROM artvar, artvar as artvar2, artvar as artvar3"

            strSQL = strSQL & _
                     " WHERE artvar.codditt = " & CStrSQL(strDitta) & _
                       " AND artvar2.codditt = " & CStrSQL(strDitta) & _
                       " AND artvar3.codditt = " & CStrSQL(strDitta) & _
                       " AND artvar.arv_livello = 1" & _
                       " AND artvar2.arv_livello = 2" & _
                       " AND artvar3.arv_livello = 3" & _
                       " AND artvar.arv_codroot = " & CStrSQL(strArtvCodroot) & _
                       " AND artvar2.arv_codroot = " & CStrSQL(strArtvCodroot) & _
                       " AND artvar3.arv_codroot = " & CStrSQL(strArtvCodroot)

            ' Unlike the two-level version, an nVar other than 1, 2 or 3 adds no filter, so every
            ' combination of the root is processed.
            If nVar = 1 Then
                strSQL = strSQL & " AND artvar.arv_codvar = " & CStrSQL(dtrVarTmp("xx_codvar1"))
            ElseIf nVar = 2 Then
                strSQL = strSQL & " AND artvar2.arv_codvar = " & CStrSQL(dtrVarTmp("xx_codvar2"))
            ElseIf nVar = 3 Then
                strSQL = strSQL & " AND artvar3.arv_codvar = " & CStrSQL(dtrVarTmp("xx_codvar3"))
            End If

            dtsNext = OpenRecordset(strSQL, DBTIPO.DBAZI, "ARTVAR", Nothing, objCn)

            ' Each row is one triple of codes with their three descriptions; the existence check
            ' and the insert work as in Var2Aggiungi.
            For i = 0 To dtsNext.Tables("ARTVAR").Rows.Count - 1
                rec = dtsNext.Tables("ARTVAR").Rows(i)

                strSQL = "SELECT artico.ar_codart FROM artico " & _
                         "WHERE codditt = " & CStrSQL(strDitta) & " AND " & _
                         "ar_codart = " & CStrSQL(Trim(strArtvCodroot) & _
                                                  Trim(NTSCStr(rec("codvar1"))) & _
                                                  Trim(NTSCStr(rec("codvar2"))) & _
                                                  Trim(NTSCStr(rec("codvar3"))))

                dtsArticolo = OpenRecordset(strSQL, DBTIPO.DBAZI, "ARTICO", Nothing, objCn)

                If dtsArticolo.Tables("ARTICO").Rows.Count = 0 Then
                    ' The columns match the two-level insert, but ar_codvar3 takes the level-3
                    ' code and the description joins four parts with single spaces.
                    strSQL = "INSERT INTO artico (codditt," & _
                                                        " ar_codvar1," & _
                                                        " ar_codvar2," & _
                                                        " ar_codvar3," & _
                                                        " ar_descr," & _
                                                        " ar_desint," & _
                                                        " ar_scomin," & _
                                                        " ar_scomax," & _
                                                        " ar_minord," & _
                                                        " ar_inesaur," & _
                                                        " ar_note," & _
                                                        " ar_codart," & _
                                                        " ar_formula," & _
                                                        " ar_codroot)" & _
                                                        " VALUES ( " & CStrSQL(strDitta) & ", " & _
                                                                    CStrSQL(rec("codvar1")) & ", " & _
                                                                    CStrSQL(rec("codvar2")) & ", " & _
                                                                    CStrSQL(rec("codvar3")) & ", " & _
                                                                    CStrSQL(Trim(Left(NTSCStr(dtrTmp("ar_descr")) & " " & _
                                                                                NTSCStr(rec("descr1")) & " " & _
                                                                                NTSCStr(rec("descr2")) & " " & _
                                                                                NTSCStr(rec("descr3")), 40))) & ","

                    ' Same 40/40 split between ar_descr and ar_desint as in Var2Aggiungi, applied
                    ' to the four-part description.
                    If Mid(NTSCStr(dtrTmp("ar_descr")) & " " & NTSCStr(rec("descr1")) & " " & NTSCStr(rec("descr2")) & " " & NTSCStr(rec("descr3")), 41, 40) = "" Then
                        strSQL = strSQL & "NULL"
                    Else
                        strSQL = strSQL & CStrSQL(Trim(Mid(NTSCStr(dtrTmp("ar_descr")) & " " & NTSCStr(rec("descr1")) & " " & NTSCStr(rec("descr2")) & " " & NTSCStr(rec("descr3")), 41, 40)))
                    End If

                    strSQL = strSQL & "," & CDblSQL(NTSCDec(dtrTmp("ar_scomin"))) & ", " & _
                                            CDblSQL(NTSCDec(dtrTmp("ar_scomax"))) & ", " & _
                                            CDblSQL(NTSCDec(dtrTmp("ar_minord"))) & ", " & _
                                            CStrSQL(NTSCStr(dtrTmp("ar_inesaur"))) & ", " & _
                                            CStrSQL(NTSCStr(dtrTmp("ar_note"))) & ", " & _
                                            CStrSQL(Trim(strArtvCodroot) & _
                                                    Trim(NTSCStr(rec("codvar1"))) & _
                                                    Trim(NTSCStr(rec("codvar2"))) & _
                                                    Trim(NTSCStr(rec("codvar3")))) & ", " & _
                                            CStrSQL(dtrTmp("ar_formula")) & "," & _
                                            CStrSQL(Trim(strArtvCodroot)) & ")"

                    ' As before, only an insert that affected rows leads on to the barcode step.
                    nQtaVar = Execute(strSQL, DBTIPO.DBAZI, objCn)

                    If bCreaBarcodeE13 And nQtaVar > 0 Then
                        'Inserimento Barcode delle varianti
                        If Not GeneraBarcode(strDitta, _
                                             Trim(strArtvCodroot) & _
                                             Trim(NTSCStr(rec("codvar1"))) & _
                                             Trim(NTSCStr(rec("codvar2"))) & _
                                             Trim(NTSCStr(rec("codvar3"))), _
                                             NTSCStr(dtrTmp("ar_unmis")), _
                                             strPrefixEAN13, bIndicod, objCn) Then
                            ' Here the failed code is appended as plain text, not quoted through
                            ' CStrSQL as in Var2Aggiungi.
                            strMsg = strMsg & " --> " & Trim(strArtvCodroot) & _
                                                        Trim(NTSCStr(rec("codvar1"))) & _
                                                        Trim(NTSCStr(rec("codvar2"))) & _
                                                        Trim(NTSCStr(rec("codvar3"))) & Chr(13) + Chr(10)
                        End If
                    End If
                    ' Runs for each newly inserted child with ds and the shared connection,
                    ' whether or not the barcode succeeded.
                    Call AggiornaArticoliDaArticoloRoot(Trim(strArtvCodroot) & _
                                                      Trim(NTSCStr(rec("codvar1"))) & _
                                                      Trim(NTSCStr(rec("codvar2"))) & _
                                                      Trim(NTSCStr(rec("codvar3"))), _
                                                     ds, objCn)
                End If
                rec = Nothing
            Next

            ChiudiTrans()
            objCn.Close()
            Return True


        Catch ex As Exception

            ' Same cleanup as Var2Aggiungi: cancel an open transaction, close an open connection,
            ' then rethrow as NTSException carrying the last SQL built.
            If IsInTrans Then AnnullaTrans()

            If objCn IsNot Nothing AndAlso objCn.State = ConnectionState.Open Then objCn.Close()

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Overload without strMsg for exploding the level-1 variants of a root.
    ''' </summary>
    Public Overridable Function Var1Esplodi(ByVal strDitta As String, ByVal strPrefixEAN13 As String, ByVal bIndicod As Boolean, ByVal strArtvCodroot As String,
                                            ByVal bCreaBarcodeE13 As Boolean, ByVal dtrTmp As DataRow, ByVal dtrVar1Tmp As DataRow, ByVal ds As DataSet) As Boolean
        Try

            ' Delegates to the Var1Esplodi overload that takes a message, passing an empty one, so
            ' any barcode failure text is not returned to this caller.
            Return Var1Esplodi(strDitta, strPrefixEAN13, bIndicod, strArtvCodroot, bCreaBarcodeE13, dtrTmp, dtrVar1Tmp, ds, "")

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

End Class
