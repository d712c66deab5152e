' Builds the final SQL text for a report query by splicing user filter conditions into a base
' statement. CreateQuerySql first offers the call to a custom override. It then cuts the statement
' into a body and a GROUP BY or ORDER BY tail, and appends up to fifteen conditions to the body,
' each marked with a numbered brace placeholder. Those placeholders are swapped for the connectors
' written in a relational formula string, and a filter on the current company is added. A second
' pass builds up to five more conditions for a *SUBQ* marker in the same way, and leftover braces
' are blanked before the text is returned.
Imports System.Runtime.InteropServices.Marshal
Imports System.Web
Imports System.Reflection
Imports Microsoft.VisualBasic.ControlChars
Imports System.Text.RegularExpressions
Imports System.Net.Mail
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR
Imports SOLNONEX.FrontEnd
Imports System.threading
Imports System.Data.SqlClient
Imports SytaVan.NTSSrv
Imports System.ServiceModel
Imports System.Security.Cryptography
Imports System.Data.OleDb
Partial Public Class CLE__SPAR
    Inherits CLE__BASN

	''' <summary>
	''' Each condition slot n is spread over parallel parameters: a description, a value, a type
	''' code, a column expression and a comparison operator. A non-empty description marks the slot
	''' as active. Slots 1 to 15 feed the main WHERE clause, and the five slots with the s suffix
	''' feed the *SUBQ* marker. strOprel and strOprel2 are formulas whose digits stand for slot
	''' numbers and whose text between digits becomes the connectors, e.g. "(1 AND 2) OR 3". The
	''' function returns an empty string when an error is reported through a remote event instead of
	''' being thrown.
	''' </summary>
	Overridable Function CreateQuerySql(ByVal strSQL As String, ByVal strOprel As String, ByVal strOprel2 As String, ByVal strPz_Sql As String, ByVal strPz_maintab As String, ByVal strPz_Nomrpt As String, ByVal lOperat1 As Int32, ByVal lOperat2 As Int32, ByVal lOperat3 As Int32, ByVal lOperat4 As Int32, ByVal lOperat5 As Int32, ByVal lOperat6 As Int32, ByVal lOperat7 As Int32, ByVal lOperat8 As Int32, ByVal lOperat9 As Int32, ByVal lOperat10 As Int32, ByVal stredPz_Descam1 As String, ByVal stredPz_Descam2 As String, ByVal stredPz_Descam3 As String, ByVal stredPz_Descam4 As String, ByVal stredPz_Descam5 As String, ByVal stredPz_Descam6 As String, ByVal stredPz_Descam7 As String, ByVal stredPz_Descam8 As String, ByVal stredPz_Descam9 As String, ByVal stredPz_Descam10 As String, ByVal stredPz_Val1 As String, ByVal stredPz_Val2 As String, ByVal stredPz_Val3 As String, ByVal stredPz_Val4 As String, ByVal stredPz_Val5 As String, ByVal stredPz_Val6 As String, ByVal stredPz_Val7 As String, ByVal stredPz_Val8 As String, ByVal stredPz_Val9 As String, ByVal stredPz_Val10 As String, ByVal lPz_Tipo1 As Int32, ByVal lPz_Tipo2 As Int32, ByVal lPz_Tipo3 As Int32, ByVal lPz_Tipo4 As Int32, ByVal lPz_Tipo5 As Int32, ByVal lPz_Tipo6 As Int32, ByVal lPz_Tipo7 As Int32, ByVal lPz_Tipo8 As Int32, ByVal lPz_Tipo9 As Int32, ByVal lPz_Tipo10 As Int32, ByVal strPz_Column1 As String, ByVal strPz_Column2 As String, ByVal strPz_Column3 As String, ByVal strPz_Column4 As String, ByVal strPz_Column5 As String, ByVal strPz_Column6 As String, ByVal strPz_Column7 As String, ByVal strPz_Column8 As String, ByVal strPz_Column9 As String, ByVal strPz_Column10 As String, ByVal strcbPz_Op1 As String, ByVal strcbPz_Op2 As String, ByVal strcbPz_Op3 As String, ByVal strcbPz_Op4 As String, ByVal strcbPz_Op5 As String, ByVal strcbPz_Op6 As String, ByVal strcbPz_Op7 As String, ByVal strcbPz_Op8 As String, ByVal strcbPz_Op9 As String, ByVal strcbPz_Op10 As String, ByVal lOperat11 As Int32, ByVal lOperat12 As Int32, ByVal lOperat13 As Int32, ByVal lOperat14 As Int32, ByVal lOperat15 As Int32, ByVal stredPz_Descam11 As String, ByVal stredPz_Descam12 As String, ByVal stredPz_Descam13 As String, ByVal stredPz_Descam14 As String, ByVal stredPz_Descam15 As String, ByVal stredPz_Val11 As String, ByVal stredPz_Val12 As String, ByVal stredPz_Val13 As String, ByVal stredPz_Val14 As String, ByVal stredPz_Val15 As String, ByVal lPz_Tipo11 As Int32, ByVal lPz_Tipo12 As Int32, ByVal lPz_Tipo13 As Int32, ByVal lPz_Tipo14 As Int32, ByVal lPz_Tipo15 As Int32, ByVal strPz_Column11 As String, ByVal strPz_Column12 As String, ByVal strPz_Column13 As String, ByVal strPz_Column14 As String, ByVal strPz_Column15 As String, ByVal strcbPz_Op11 As String, ByVal strcbPz_Op12 As String, ByVal strcbPz_Op13 As String, ByVal strcbPz_Op14 As String, ByVal strcbPz_Op15 As String, ByVal lOperats1 As Int32, ByVal lOperats2 As Int32, ByVal lOperats3 As Int32, ByVal lOperats4 As Int32, ByVal lOperats5 As Int32, ByVal stredPz_Descams1 As String, ByVal stredPz_Descams2 As String, ByVal stredPz_Descams3 As String, ByVal stredPz_Descams4 As String, ByVal stredPz_Descams5 As String, ByVal stredPz_Vals1 As String, ByVal stredPz_Vals2 As String, ByVal stredPz_Vals3 As String, ByVal stredPz_Vals4 As String, ByVal stredPz_Vals5 As String, ByVal lPz_Tipos1 As Int32, ByVal lPz_Tipos2 As Int32, ByVal lPz_Tipos3 As Int32, ByVal lPz_Tipos4 As Int32, ByVal lPz_Tipos5 As Int32, ByVal strPz_Columns1 As String, ByVal strPz_Columns2 As String, ByVal strPz_Columns3 As String, ByVal strPz_Columns4 As String, ByVal strPz_Columns5 As String, ByVal strcbPz_Ops1 As String, ByVal strcbPz_Ops2 As String, ByVal strcbPz_Ops3 As String, ByVal strcbPz_Ops4 As String, ByVal strcbPz_Ops5 As String) As String
        Dim i As Int32

        Dim f, j, k, l, m As Int32
        ' Counts active subquery slots; only the first active one is written without a
        ' placeholder, so the connector text can later be placed in front of every following one.
        Dim N__Cases As Int32 = 0
        Dim strNewSQLSoloSub As String = ""
        ' cntDescam counts active main slots seen so far, so the first active slot knows it must
        ' close the existing WHERE group and open the filter group; cntNoDescam counts empty
        ' slots.
        Dim cntNoDescam As Integer = 0
        Dim cntDescam As Integer = 0
        ' Stops the backward scans that look for the last filled slot.
        Dim Esci As Boolean = False
        ' Preset so that the error path, which exits without assigning, hands back an empty
        ' string.
        CreateQuerySql = ""

        Try
            ' Packs the call's arguments, in declaration order, so that a custom implementation
            ' can receive them through the generic hook below.
            Dim oCustArgs() As Object = {strSQL, strOprel, strPz_Sql, strPz_maintab, strPz_Nomrpt, lOperat1, lOperat2, lOperat3, lOperat4, lOperat5, lOperat6, lOperat7, lOperat8, lOperat9, lOperat10, stredPz_Descam1, stredPz_Descam2, stredPz_Descam3, stredPz_Descam4, stredPz_Descam5, stredPz_Descam6, stredPz_Descam7, stredPz_Descam8, stredPz_Descam9, stredPz_Descam10, stredPz_Val1, stredPz_Val2, stredPz_Val3, stredPz_Val4, stredPz_Val5, stredPz_Val6, stredPz_Val7, stredPz_Val8, stredPz_Val9, stredPz_Val10, lPz_Tipo1, lPz_Tipo2, lPz_Tipo3, lPz_Tipo4, lPz_Tipo5, lPz_Tipo6, lPz_Tipo7, lPz_Tipo8, lPz_Tipo9, lPz_Tipo10, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5, strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5, strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10, lOperat11, lOperat12, lOperat13, lOperat14, lOperat15, stredPz_Descam11, stredPz_Descam12, stredPz_Descam13, stredPz_Descam14, stredPz_Descam15, stredPz_Val11, stredPz_Val12, stredPz_Val13, stredPz_Val14, stredPz_Val15, lPz_Tipo11, lPz_Tipo12, lPz_Tipo13, lPz_Tipo14, lPz_Tipo15, strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15, strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15, lOperats1, lOperats2, lOperats3, lOperats4, lOperats5, stredPz_Descams1, stredPz_Descams2, stredPz_Descams3, stredPz_Descams4, stredPz_Descams5, stredPz_Vals1, stredPz_Vals2, stredPz_Vals3, stredPz_Vals4, stredPz_Vals5, lPz_Tipos1, lPz_Tipos2, lPz_Tipos3, lPz_Tipos4, lPz_Tipos5, strPz_Columns1, strPz_Columns2, strPz_Columns3, strPz_Columns4, strPz_Columns5, strcbPz_Ops1, strcbPz_Ops2, strcbPz_Ops3, strcbPz_Ops4, strcbPz_Ops5}
            Dim oRet As Object = Nothing
            Dim oCustList As New ArrayList(oCustArgs)

            ' When a custom class handles this method, its return value, converted with NTSCStr,
            ' becomes the whole result and none of the logic below runs.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, oCustList, oRet) Then
                CreateQuerySql = NTSCStr(oRet)
                Exit Function
            End If


            ' strOnlyMainTab holds the statement up to its GROUP BY or ORDER BY, and strRestOfSQL
            ' holds that tail; filters are appended to the body so they land before grouping and
            ' ordering and the two are rejoined at the end.
            Dim strSQL_NO_MAINTAB, strOnlyMainTab, strRestOfSQL As String

            strSQL_NO_MAINTAB = ""


            ' With no active main slot there are no user filters to add, so only the company
            ' filter, and the extra PAR0010.RPT clause, may be attached.
            If (stredPz_Descam1 = "") And (stredPz_Descam2 = "") And (stredPz_Descam3 = "") And (stredPz_Descam4 = "") And (stredPz_Descam5 = "") And
               (stredPz_Descam6 = "") And (stredPz_Descam7 = "") And (stredPz_Descam8 = "") And (stredPz_Descam9 = "") And (stredPz_Descam10 = "") And
               (stredPz_Descam11 = "") And (stredPz_Descam12 = "") And (stredPz_Descam13 = "") And (stredPz_Descam14 = "") And (stredPz_Descam15 = "") Then
                ' strPz_maintab names the table whose codditt column is compared with the current
                ' company; when it is empty, strPz_Sql is returned unchanged with no company
                ' filter.
                If NTSCStr(strPz_maintab) <> "" Then
                    strOnlyMainTab = ""
                    strRestOfSQL = ""
                    ' Len used as a condition is true for any non-zero length. When strPz_Sql is
                    ' empty, the result is strPz_Sql as it stands, even though the text that would
                    ' be split is strSQL.
                    If Len(strPz_Sql) Then
                        ' Here the raw text is searched for "GROUP BY" with no surrounding spaces
                        ' and the first match wins. For example "SELECT a FROM t GROUP BY a ORDER
                        ' BY a" splits into "SELECT a FROM t " and "GROUP BY a ORDER BY a".
                        i = InStr(1, strSQL, "GROUP BY", vbTextCompare)
                        If i Then
                            strOnlyMainTab = Left$(strSQL, i - 1)
                            strRestOfSQL = Mid$(strSQL, i)
                        Else
                            ' Only reached when there is no GROUP BY, so an ORDER BY tail is cut
                            ' off only for ungrouped statements; with neither keyword the whole
                            ' statement is the body.
                            i = InStr(1, strSQL, "ORDER BY", vbTextCompare)

                            If i Then
                                strOnlyMainTab = Left$(strSQL, i - 1)
                                strRestOfSQL = Mid$(strSQL, i)
                            Else
                                strOnlyMainTab = strSQL
                                strRestOfSQL = ""
                            End If
                        End If
                        ' The body is tested in upper case for " WHERE " with spaces; if it
                        ' already filters, the company test is ANDed on, otherwise it opens the
                        ' WHERE clause. The company code goes through CStrSQL before being
                        ' embedded.
                        If InStr(1, strOnlyMainTab.ToUpper, " WHERE ") = 0 Then
                            strOnlyMainTab = strOnlyMainTab & " WHERE (" & strPz_maintab & ".codditt = " & CStrSQL(strDittaCorrente) & ")"
                        Else
                            strOnlyMainTab = strOnlyMainTab & " AND (" & strPz_maintab & ".codditt = " & CStrSQL(strDittaCorrente) & ")"
                        End If


                        ' The report name is compared in upper case, so "par0010.rpt" also
                        ' matches. The added clause keeps rows with no anagra company as well as
                        ' rows of the current company.
                        If NTSCStr(strPz_Nomrpt).ToUpper = "PAR0010.RPT" Then
                            strOnlyMainTab = strOnlyMainTab & " AND ((anagra.codditt IS NULL) OR (anagra.codditt = " & CStrSQL(strDittaCorrente) & "))"
                        End If


                        ' The single space keeps the appended company filter from running into the
                        ' GROUP BY or ORDER BY keyword of the tail.
                        strSQL_NO_MAINTAB = strOnlyMainTab & " " & strRestOfSQL
                    Else
                        strSQL_NO_MAINTAB = strPz_Sql
                    End If
                Else
                    strSQL_NO_MAINTAB = strPz_Sql
                End If

            Else
                ' With filters present, " GROUP BY " is searched with spaces on the
                ' ConvEnterInSpace copy, so a keyword next to a line break still matches. The
                ' position found is then applied to strSQL itself, so the two texts must line up
                ' character for character.
                i = InStr(1, ConvEnterInSpace(strSQL), " GROUP BY ", vbTextCompare)

                If i Then
                    strOnlyMainTab = Left$(strSQL, i - 1)
                    strRestOfSQL = Mid$(strSQL, i)
                Else
                    ' Only searched when no GROUP BY exists; i is also reused by the PARTITION BY
                    ' handling below as the first ORDER BY position.
                    i = InStr(1, ConvEnterInSpace(strSQL), " ORDER BY ", vbTextCompare)

                    ''Andrebbe sempre gestito come GROUP BY (esso infatti viene solitamente usato come delimitatore per il WHERE nei successivi else if),
                    ''ma ha presentato problemi con la proprerty over partition by, pertanto, se per errore l'ORDER BY è contenuto, all'interno di una property analitica viene considerata come tale.
                    If InStr(1, ConvEnterInSpace(strSQL.ToUpper), "PARTITION BY", vbTextCompare) > 0 Then
                        ' With an analytic PARTITION BY, the first ORDER BY may sit inside an OVER
                        ' (...) clause, so the next ORDER BY after it is taken as the statement's
                        ' own. For "SELECT ROW_NUMBER() OVER (PARTITION BY a ORDER BY b) AS r FROM
                        ' t ORDER BY c", the cut falls before "ORDER BY c".
                        m = InStr(i + 1, ConvEnterInSpace(strSQL), " ORDER BY ", vbTextCompare)
                        ' With no second ORDER BY, the first one still counts as the tail only if
                        ' the brackets before it are balanced. In "SELECT ROW_NUMBER() OVER
                        ' (PARTITION BY a ORDER BY b) AS r FROM t" two "(" precede it against one
                        ' ")", so m stays 0 and the whole statement becomes the body.
                        If m = 0 AndAlso i > 0 AndAlso NumOccorrenze(Left$(strSQL, i), "(") = NumOccorrenze(Left$(strSQL, i), ")") Then m = i
                        If m Then
                            strOnlyMainTab = Left$(strSQL, m - 1)
                            strRestOfSQL = Mid$(strSQL, m)
                        Else
                            strOnlyMainTab = strSQL
                            strRestOfSQL = ""
                        End If
                    Else
                        If i Then
                            strOnlyMainTab = Left$(strSQL, i - 1)
                            strRestOfSQL = Mid$(strSQL, i)
                        Else
                            strOnlyMainTab = strSQL
                            strRestOfSQL = ""
                        End If
                    End If

                End If

                ' j is the position of an existing WHERE in the body, or 0; it decides whether
                ' each condition must start a WHERE or join one, and it is refreshed after every
                ' slot.
                j = InStr(1, ConvEnterInSpace(strOnlyMainTab), " WHERE ", vbTextCompare)

                If j > 0 Then
                    ' Opens a bracket around the existing WHERE condition, skipping the seven
                    ' characters of " WHERE ". For example "SELECT * FROM t WHERE a=1" becomes
                    ' "SELECT * FROM t WHERE ( a=1"; the bracket is closed by the first filter's "
                    ' ) AND ( " or by the balance check after the loop.
                    strOnlyMainTab = Left$(strOnlyMainTab, j - 1) & " WHERE ( " & Mid$(strOnlyMainTab, j + 7)
                End If
                ' Contatori per
                '     n. di condizioni senza descrizione
                '     n. di condizioni con descrizione
                '     Utilizzerò le variabili condzione con descrizione per determinare se aggiungere o meno la parentesi in apertura per AND o OR

                cntDescam = 0
                cntNoDescam = 0
                f = 0
                ' f runs 0 to 14 while the slot getters take the 1-based slot number f + 1; the
                ' zero-based f is what appears inside the "{f}" placeholders.
                Do While f <= 14
                    If getPz_Descam(f + 1, stredPz_Descam1, stredPz_Descam2, stredPz_Descam3, stredPz_Descam4, stredPz_Descam5,
                                         stredPz_Descam6, stredPz_Descam7, stredPz_Descam8, stredPz_Descam9, stredPz_Descam10,
                                         stredPz_Descam11, stredPz_Descam12, stredPz_Descam13, stredPz_Descam14, stredPz_Descam15) <> "" Then
                        cntDescam += 1
                        ' Type codes 3 to 7 are numeric, 8 is a date and 10 or 11 are text. Any
                        ' other code adds no text, but the slot has already been counted in
                        ' cntDescam, so the next active slot is no longer treated as the first.
                        Select Case getPz_Tipo(f + 1, lPz_Tipo1, lPz_Tipo2, lPz_Tipo3, lPz_Tipo4, lPz_Tipo5,
                                         lPz_Tipo6, lPz_Tipo7, lPz_Tipo8, lPz_Tipo9, lPz_Tipo10,
                                         lPz_Tipo11, lPz_Tipo12, lPz_Tipo13, lPz_Tipo14, lPz_Tipo15)
                            ' The value goes through CDblSQL before being embedded.
                            Case 3 To 7
                                ' With no WHERE yet, this condition starts the clause with neither
                                ' a bracket nor a placeholder; since j is recomputed at the end of
                                ' the slot, every later active slot takes the placeholder path.
                                If j = 0 Then
                                    strOnlyMainTab = strOnlyMainTab & " WHERE "
                                    If getPz_Tipo(f + 1, lPz_Tipo1, lPz_Tipo2, lPz_Tipo3, lPz_Tipo4, lPz_Tipo5,
                                         lPz_Tipo6, lPz_Tipo7, lPz_Tipo8, lPz_Tipo9, lPz_Tipo10,
                                         lPz_Tipo11, lPz_Tipo12, lPz_Tipo13, lPz_Tipo14, lPz_Tipo15) = 5 Or getPz_Tipo(f + 1, lPz_Tipo1, lPz_Tipo2, lPz_Tipo3, lPz_Tipo4, lPz_Tipo5,
                                         lPz_Tipo6, lPz_Tipo7, lPz_Tipo8, lPz_Tipo9, lPz_Tipo10,
                                         lPz_Tipo11, lPz_Tipo12, lPz_Tipo13, lPz_Tipo14, lPz_Tipo15) = 7 Then
                                        ' For example, column "qta", operator ">" and value "5"
                                        ' append " WHERE  qta > 5", with the number formatted by
                                        ' CDblSQL.
                                        strOnlyMainTab = strOnlyMainTab & " " _
                                                       & getPz_Column(f + 1, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5,
                                                                             strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10,
                                                                             strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) _
                                                       & " " _
                                                       & getcbPz_Op(f + 1, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5,
                                                                             strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10,
                                                                             strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15) _
                                                       & " " _
                                                       & CDblSQL(getPz_Val(f + 1, stredPz_Val1, stredPz_Val2, stredPz_Val3, stredPz_Val4, stredPz_Val5,
                                                       stredPz_Val6, stredPz_Val7, stredPz_Val8, stredPz_Val9, stredPz_Val10,
                                                       stredPz_Val11, stredPz_Val12, stredPz_Val13, stredPz_Val14, stredPz_Val15))
                                    Else
                                        strOnlyMainTab = strOnlyMainTab & " " _
                                                       & getPz_Column(f + 1, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5,
                                                                             strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10,
                                                                             strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) _
                                                       & " " _
                                                       & getcbPz_Op(f + 1, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5,
                                                                             strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10,
                                                                             strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15) _
                                                       & " " _
                                                       & CDblSQL(getPz_Val(f + 1, stredPz_Val1, stredPz_Val2, stredPz_Val3, stredPz_Val4, stredPz_Val5,
                                                                             stredPz_Val6, stredPz_Val7, stredPz_Val8, stredPz_Val9, stredPz_Val10,
                                                                             stredPz_Val11, stredPz_Val12, stredPz_Val13, stredPz_Val14, stredPz_Val15))
                                    End If
                                Else
                                    If getPz_Tipo(f + 1, lPz_Tipo1, lPz_Tipo2, lPz_Tipo3, lPz_Tipo4, lPz_Tipo5,
                                         lPz_Tipo6, lPz_Tipo7, lPz_Tipo8, lPz_Tipo9, lPz_Tipo10,
                                         lPz_Tipo11, lPz_Tipo12, lPz_Tipo13, lPz_Tipo14, lPz_Tipo15) = 5 Or getPz_Tipo(f + 1, lPz_Tipo1, lPz_Tipo2, lPz_Tipo3, lPz_Tipo4, lPz_Tipo5,
                                         lPz_Tipo6, lPz_Tipo7, lPz_Tipo8, lPz_Tipo9, lPz_Tipo10,
                                         lPz_Tipo11, lPz_Tipo12, lPz_Tipo13, lPz_Tipo14, lPz_Tipo15) = 7 Then
                                        ' First active slot after an existing WHERE: " ) " closes
                                        ' the bracket opened around the original condition, and "
                                        ' AND ( " starts the filter group. "{{" marks where the
                                        ' text before the first digit of strOprel will be
                                        ' inserted.
                                        If cntDescam = 1 Then
                                            strOnlyMainTab = strOnlyMainTab & " ) AND ( {{ " _
                                                           & getPz_Column(f + 1, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5,
                                                                             strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10,
                                                                             strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) _
                                                           & " " _
                                                           & getcbPz_Op(f + 1, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5,
                                                                             strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10,
                                                                             strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15) _
                                                           & " " _
                                                           & CDblSQL(getPz_Val(f + 1, stredPz_Val1, stredPz_Val2, stredPz_Val3, stredPz_Val4, stredPz_Val5,
                                                                             stredPz_Val6, stredPz_Val7, stredPz_Val8, stredPz_Val9, stredPz_Val10,
                                                                             stredPz_Val11, stredPz_Val12, stredPz_Val13, stredPz_Val14, stredPz_Val15))
                                        Else
                                            ' Later slots are prefixed with their zero-based index
                                            ' in braces, e.g. slot 3 writes "{2}". That marker is
                                            ' later replaced by the strOprel text that precedes
                                            ' the digit 3.
                                            strOnlyMainTab = strOnlyMainTab & " {" & f & "} " _
                                                           & getPz_Column(f + 1, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5,
                                                                             strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10,
                                                                             strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) _
                                                           & " " _
                                                           & getcbPz_Op(f + 1, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5,
                                                                             strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10,
                                                                             strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15) _
                                                           & " " _
                                                           & CDblSQL(getPz_Val(f + 1, stredPz_Val1, stredPz_Val2, stredPz_Val3, stredPz_Val4, stredPz_Val5,
                                                                             stredPz_Val6, stredPz_Val7, stredPz_Val8, stredPz_Val9, stredPz_Val10,
                                                                             stredPz_Val11, stredPz_Val12, stredPz_Val13, stredPz_Val14, stredPz_Val15))
                                        End If

                                    Else
                                        If cntDescam = 1 Then
                                            strOnlyMainTab = strOnlyMainTab & " ) AND ( {{ " _
                                                           & getPz_Column(f + 1, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5,
                                                                             strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10,
                                                                             strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) _
                                                           & " " _
                                                           & getcbPz_Op(f + 1, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5,
                                                                             strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10,
                                                                             strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15) _
                                                           & " " _
                                                           & CDblSQL(getPz_Val(f + 1, stredPz_Val1, stredPz_Val2, stredPz_Val3, stredPz_Val4, stredPz_Val5,
                                                                             stredPz_Val6, stredPz_Val7, stredPz_Val8, stredPz_Val9, stredPz_Val10,
                                                                             stredPz_Val11, stredPz_Val12, stredPz_Val13, stredPz_Val14, stredPz_Val15))
                                        Else
                                            strOnlyMainTab = strOnlyMainTab & " {" & f & "} " _
                                                           & getPz_Column(f + 1, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5,
                                                                             strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10,
                                                                             strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) _
                                                           & " " _
                                                           & getcbPz_Op(f + 1, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5,
                                                                             strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10,
                                                                             strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15) _
                                                           & " " _
                                                           & CDblSQL(getPz_Val(f + 1, stredPz_Val1, stredPz_Val2, stredPz_Val3, stredPz_Val4, stredPz_Val5,
                                                                             stredPz_Val6, stredPz_Val7, stredPz_Val8, stredPz_Val9, stredPz_Val10,
                                                                             stredPz_Val11, stredPz_Val12, stredPz_Val13, stredPz_Val14, stredPz_Val15))
                                        End If
                                    End If
                                End If

                            ' Date slots: operators are checked first because the null tests carry
                            ' no value to convert.
                            Case 8

                                Select Case getcbPz_Op(f + 1, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5,
                                                                             strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10,
                                                                             strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15)
                                    ' The null tests append only the column and the operator; the
                                    ' same first, WHERE-opening and placeholder rules apply as for
                                    ' the other types.
                                    Case "IS NULL", "IS NOT NULL"
                                        If j = 0 Then
                                            strOnlyMainTab = strOnlyMainTab & " WHERE " _
                                                            & getPz_Column(f + 1, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5,
                                                                             strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10,
                                                                             strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) _
                                                           & " " _
                                                           & getcbPz_Op(f + 1, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5,
                                                                             strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10,
                                                                             strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15)
                                        Else
                                            If cntDescam = 1 Then
                                                ' Same markers as the other branches, only without
                                                ' the surrounding spaces; braces are blanked at the
                                                ' end, so the missing spaces do not merge words once
                                                ' the markers are gone.
                                                strOnlyMainTab = strOnlyMainTab & ") AND ({{" _
                                                                & getPz_Column(f + 1, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5,
                                                                             strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10,
                                                                             strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) _
                                                               & " " _
                                                               & getcbPz_Op(f + 1, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5,
                                                                             strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10,
                                                                             strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15)
                                            Else
                                                strOnlyMainTab = strOnlyMainTab & " {" & f & "} " _
                                                               & getPz_Column(f + 1, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5,
                                                                             strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10,
                                                                             strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) _
                                                               & " " _
                                                               & getcbPz_Op(f + 1, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5,
                                                                             strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10,
                                                                             strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15)
                                            End If
                                        End If

                                    Case Else
                                        ' The value is read as a date with NTSCDate and formatted
                                        ' by CDataSQL once, then shared by all three layouts
                                        ' below.
                                        Dim tmpData As String = CDataSQL(NTSCDate(getPz_Val(f + 1, stredPz_Val1, stredPz_Val2, stredPz_Val3, stredPz_Val4, stredPz_Val5,
                                                                             stredPz_Val6, stredPz_Val7, stredPz_Val8, stredPz_Val9, stredPz_Val10,
                                                                             stredPz_Val11, stredPz_Val12, stredPz_Val13, stredPz_Val14, stredPz_Val15)))
                                        If j = 0 Then
                                            strOnlyMainTab = strOnlyMainTab & " WHERE "
                                            strOnlyMainTab = strOnlyMainTab & " " _
                                                           & getPz_Column(f + 1, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5,
                                                                             strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10,
                                                                             strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) _
                                                           & " " _
                                                           & getcbPz_Op(f + 1, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5,
                                                                             strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10,
                                                                             strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15) _
                                                           & " " _
                                                           & tmpData
                                        Else
                                            If cntDescam = 1 Then
                                                strOnlyMainTab = strOnlyMainTab & " ) AND ( {{ " _
                                                               & getPz_Column(f + 1, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5,
                                                                             strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10,
                                                                             strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) _
                                                               & " " _
                                                               & getcbPz_Op(f + 1, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5,
                                                                             strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10,
                                                                             strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15) _
                                                               & " " _
                                                               & tmpData
                                            Else
                                                strOnlyMainTab = strOnlyMainTab & " {" & f & "} " _
                                                               & getPz_Column(f + 1, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5,
                                                                             strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10,
                                                                             strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) _
                                                               & " " _
                                                               & getcbPz_Op(f + 1, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5,
                                                                             strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10,
                                                                             strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15) _
                                                               & " " _
                                                               & tmpData
                                            End If
                                        End If
                                End Select

                            ' Text slots: the value is written as a quoted literal unless the
                            ' operator is a null test.
                            Case 10, 11

                                Select Case getcbPz_Op(f + 1, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5,
                                                                             strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10,
                                                                             strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15)
                                    Case "IS NULL", "IS NOT NULL"
                                        If j = 0 Then
                                            strOnlyMainTab = strOnlyMainTab & " WHERE " _
                                                           & getPz_Column(f + 1, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5,
                                                                             strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10,
                                                                             strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) _
                                                           & " " _
                                                           & getcbPz_Op(f + 1, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5,
                                                                             strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10,
                                                                             strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15)
                                        Else
                                            If cntDescam = 1 Then
                                                strOnlyMainTab = strOnlyMainTab & ") AND ({{" _
                                                           & getPz_Column(f + 1, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5,
                                                                             strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10,
                                                                             strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) _
                                                           & " " _
                                                           & getcbPz_Op(f + 1, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5,
                                                                             strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10,
                                                                             strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15)
                                            Else
                                                strOnlyMainTab = strOnlyMainTab & " {" & f & "} " _
                                                           & getPz_Column(f + 1, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5,
                                                                             strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10,
                                                                             strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) _
                                                           & " " _
                                                           & getcbPz_Op(f + 1, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5,
                                                                             strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10,
                                                                             strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15)
                                            End If
                                        End If
                                    ' Whatever ConvertLikeJolly returns has each single quote
                                    ' doubled and is then wrapped in quotes, so a value such as
                                    ' O'Neil becomes 'O''Neil' and cannot end the literal early.
                                    Case Else
                                        If j = 0 Then
                                            strOnlyMainTab = strOnlyMainTab & " WHERE "
                                            strOnlyMainTab = strOnlyMainTab & " " _
                                                           & getPz_Column(f + 1, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5,
                                                                             strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10,
                                                                             strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) _
                                                           & " " _
                                                           & getcbPz_Op(f + 1, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5,
                                                                             strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10,
                                                                             strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15) _
                                                           & " '" & ConvertLikeJolly(getPz_Val(f + 1, stredPz_Val1, stredPz_Val2, stredPz_Val3, stredPz_Val4, stredPz_Val5,
                                                                             stredPz_Val6, stredPz_Val7, stredPz_Val8, stredPz_Val9, stredPz_Val10,
                                                                             stredPz_Val11, stredPz_Val12, stredPz_Val13, stredPz_Val14, stredPz_Val15)).Replace("'", "''") & "'"
                                        Else
                                            If cntDescam = 1 Then
                                                strOnlyMainTab = strOnlyMainTab & " ) AND ( {{ " _
                                                               & getPz_Column(f + 1, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5,
                                                                             strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10,
                                                                             strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) _
                                                               & " " _
                                                               & getcbPz_Op(f + 1, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5,
                                                                             strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10,
                                                                             strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15) _
                                                               & " '" & ConvertLikeJolly(getPz_Val(f + 1, stredPz_Val1, stredPz_Val2, stredPz_Val3, stredPz_Val4, stredPz_Val5,
                                                                             stredPz_Val6, stredPz_Val7, stredPz_Val8, stredPz_Val9, stredPz_Val10,
                                                                             stredPz_Val11, stredPz_Val12, stredPz_Val13, stredPz_Val14, stredPz_Val15)).Replace("'", "''") & "'"
                                            Else
                                                strOnlyMainTab = strOnlyMainTab & " {" & f & "} " _
                                                               & getPz_Column(f + 1, strPz_Column1, strPz_Column2, strPz_Column3, strPz_Column4, strPz_Column5,
                                                                             strPz_Column6, strPz_Column7, strPz_Column8, strPz_Column9, strPz_Column10,
                                                                             strPz_Column11, strPz_Column12, strPz_Column13, strPz_Column14, strPz_Column15) _
                                                               & " " _
                                                               & getcbPz_Op(f + 1, strcbPz_Op1, strcbPz_Op2, strcbPz_Op3, strcbPz_Op4, strcbPz_Op5,
                                                                             strcbPz_Op6, strcbPz_Op7, strcbPz_Op8, strcbPz_Op9, strcbPz_Op10,
                                                                             strcbPz_Op11, strcbPz_Op12, strcbPz_Op13, strcbPz_Op14, strcbPz_Op15) _
                                                               & " '" & ConvertLikeJolly(getPz_Val(f + 1, stredPz_Val1, stredPz_Val2, stredPz_Val3, stredPz_Val4, stredPz_Val5,
                                                                             stredPz_Val6, stredPz_Val7, stredPz_Val8, stredPz_Val9, stredPz_Val10,
                                                                             stredPz_Val11, stredPz_Val12, stredPz_Val13, stredPz_Val14, stredPz_Val15)).Replace("'", "''") & "'"
                                            End If
                                        End If
                                End Select
                        End Select
                    Else
                        ' Empty slots add nothing; their placeholders are simply absent, and the
                        ' operator pass appends the connector text at the end instead.
                        cntNoDescam += 1

                    End If
                    ' Refreshes j so that, once a WHERE has been appended by this loop, later
                    ' slots join it through placeholders rather than opening a second WHERE.
                    j = InStr(1, ConvEnterInSpace(strOnlyMainTab), " WHERE ", vbTextCompare)
                    f = f + 1
                Loop
                ' A quoted "('" sequence in the statement holds a bracket that is not SQL syntax,
                ' so such occurrences are counted and left out of the bracket balance below.
                Dim numVirgoletteMain As Integer = 0
                Const apiceSingolo As String = "'('"
                If strSQL.Contains(apiceSingolo) Then
                    numVirgoletteMain = NumOccorrenzeStringa(strOnlyMainTab, apiceSingolo, apiceSingolo.Length)
                End If

                ' When there is exactly one more "(" than ")", the filter group is still open and
                ' is closed here. For "WHERE ( a=1 ) AND ( {{ c > 5" there are 2 opens and 1
                ' close, so 2 - 0 - 1 = 1 and " )" is appended; when the loop itself opened a
                ' WHERE there is no bracket and nothing is added.
                If NumOccorrenze(strOnlyMainTab, "(") - numVirgoletteMain - 1 = NumOccorrenze(strOnlyMainTab, ")") Then
                    strOnlyMainTab = strOnlyMainTab & " )"
                End If

                'Gestione operatori relazionali
                strOprel = AllTrim(strOprel)

                ' A "0" in a formula that has no "10" is rewritten as "10", so "9 OR 0" becomes "9
                ' OR 10"; the digit scan below looks for "10" when it reaches the tenth slot.
                If (InStr(strOprel, "0") > 0) And (InStr(strOprel, "10") = 0) Then
                    strOprel = strOprel.Replace("0", "10")
                End If

                Dim tmpWhereFound As Boolean
                If NumOccorrenze(strOnlyMainTab, "{") = NumOccorrenze(strOnlyMainTab, "}") Then
                    j = InStr(1, strOnlyMainTab, " WHERE ", vbTextCompare) + 7
                    tmpWhereFound = True
                Else
                    j = InStr(1, strOnlyMainTab, "{{", vbTextCompare) + 3
                    tmpWhereFound = False
                End If

                ' Counts the empty slots after the last filled one, scanning down from slot 15;
                ' with slots 1 to 4 filled the count ends at 11 and f at 3.
                cntDescam = 0
                f = 14
                Esci = False
                Do While (f >= 0 And Not Esci)
                    If getPz_Descam(f + 1, stredPz_Descam1, stredPz_Descam2, stredPz_Descam3, stredPz_Descam4, stredPz_Descam5,
                                         stredPz_Descam6, stredPz_Descam7, stredPz_Descam8, stredPz_Descam9, stredPz_Descam10,
                                         stredPz_Descam11, stredPz_Descam12, stredPz_Descam13, stredPz_Descam14, stredPz_Descam15) = "" Then
                        f -= 1
                        cntDescam += 1
                    Else
                        Esci = True
                    End If
                Loop
                f = 1

                k = 1
                ' l is the first position of the digit 1 in the formula, and the text before it is
                ' the prefix that belongs in front of the first condition.
                l = InStr(strOprel, f)

                ' The prefix replaces the two "{{" characters. For formula "(1 AND 2) OR 3" this
                ' puts "(" in front of the first condition; Math.Max keeps the length at 0 when
                ' the formula has no "1".
                j = InStr(strOnlyMainTab, "{{")
                If j > 0 Then
                    strOnlyMainTab = Left$(strOnlyMainTab, j - 1) & Mid$(strOprel, k, Math.Max(l - 1, 0)) & " " & Mid$(strOnlyMainTab, j + 2)
                Else
                    ' Without "{{", the first condition directly follows the WHERE written by the
                    ' loop, so the prefix is inserted straight after the seven characters of "
                    ' WHERE ".
                    j = InStr(1, strOnlyMainTab, " WHERE ", vbTextCompare) + 7
                    strOnlyMainTab = Left$(strOnlyMainTab, j - 1) & Mid$(strOprel, k, Math.Max(l - 1, 0)) & " " & Mid$(strOnlyMainTab, j)
                End If

                ' Each pass takes the text between the previous digit and digit f as the connector
                ' for slot f. With "(1 AND 2) OR 3", " AND " replaces "{1}" and ") OR " replaces
                ' "{2}", giving roughly "WHERE ( c1 > 1  AND  c2 > 2 ) OR  c3 > 3".
                k = l + 1
                f = 2
                Do While k <= Len(strOprel)
                    l = InStr(strOprel, f)
                    If l = 0 Then
                        ' When digit f is absent, the rest of the formula up to its last character
                        ' is taken as the final connector text.
                        l = Len(strOprel)
                    End If
                    ' Slot f's placeholder carries the zero-based index f - 1, so digit 2 looks
                    ' for "{1}".
                    j = InStr(strOnlyMainTab, "{" & CStr(f - 1) & "}")

                    If j > 0 Then
                        ' The placeholder is three characters long, or four once its index has two
                        ' digits, i.e. from "{10}" (f = 11) onward, so that many characters are
                        ' dropped after the inserted connector.
                        strOnlyMainTab = Left$(strOnlyMainTab, j - 1) & Mid$(strOprel, k, l - k) & Mid$(strOnlyMainTab, j + 3 + CInt(IIf(f > 10, 1, 0)))
                    Else
                        ' With no matching placeholder, the remaining formula text, including its
                        ' last character, is appended to the end. For "(1 OR 2)" with only two
                        ' slots filled, the closing ")" lands after the last condition.
                        strOnlyMainTab = Left$(strOnlyMainTab, Len(strOnlyMainTab)) & Mid$(strOprel, k, l - k + 1)
                    End If
                    ' Skips the digit just consumed; from digit 10 on the number has two
                    ' characters, so one more position is skipped.
                    k = l + 1 + CInt(IIf(f > 9, 1, 0))
                    f = f + 1
                Loop


                ' The company filter is added after the user filters, outside their brackets, so a
                ' connector such as OR in the formula cannot bypass it; here the test is for
                ' "WHERE" without spaces.
                If NTSCStr(strPz_maintab) <> "" Then
                    If InStr(1, strOnlyMainTab.ToUpper, "WHERE") = 0 Then
                        strOnlyMainTab = strOnlyMainTab & " WHERE (" _
                                       & strPz_maintab & ".codditt = " & CStrSQL(strDittaCorrente) _
                                       & ")"
                    Else
                        strOnlyMainTab = strOnlyMainTab & " AND (" _
                                       & strPz_maintab & ".codditt = " & CStrSQL(strDittaCorrente) _
                                       & ")"
                    End If

                    ' Same report-specific clause as in the branch without filters, keeping rows
                    ' without an anagra company.
                    If NTSCStr(strPz_Nomrpt).ToUpper = "PAR0010.RPT" Then
                        strOnlyMainTab = strOnlyMainTab & " AND ((anagra.codditt IS NULL) OR (anagra.codditt = " & CStrSQL(strDittaCorrente) & "))"
                    End If
                End If
                ' The body and the GROUP BY or ORDER BY tail are rejoined with a space between
                ' them.
                strSQL_NO_MAINTAB = strOnlyMainTab & " " & strRestOfSQL
            End If

            ' Subquery conditions are built only when the text holds a *SUBQ* marker, checked in
            ' upper case, and a second formula is given.
            If (InStr(strSQL_NO_MAINTAB.ToUpper, "*SUBQ*") > 0) And strOprel2.Trim <> "" Then

                N__Cases = 0
                f = 0

                ' Same slot walk as the main pass over five slots, but no WHERE or brackets are
                ' managed: the marker is expected to sit where a bare condition list fits.
                Do While f <= 4
                    If getPz_DescamS(f + 1, stredPz_Descams1, stredPz_Descams2, stredPz_Descams3, stredPz_Descams4, stredPz_Descams5) <> "" Then
                        N__Cases = N__Cases + 1
                        Select Case getPz_TipoS(f + 1, lPz_Tipos1, lPz_Tipos2, lPz_Tipos3, lPz_Tipos4, lPz_Tipos5)


                            Case 3 To 7
                                If getPz_TipoS(f + 1, lPz_Tipos1, lPz_Tipos2, lPz_Tipos3, lPz_Tipos4, lPz_Tipos5) = 5 Or getPz_TipoS(f + 1, lPz_Tipos1, lPz_Tipos2, lPz_Tipos3, lPz_Tipos4, lPz_Tipos5) = 7 Then
                                    ' The first active slot (N__Cases = 1) is written without a
                                    ' placeholder; later ones are preceded by " {f} " with their
                                    ' zero-based index, which the formula pass replaces with a
                                    ' connector.
                                    strNewSQLSoloSub = strNewSQLSoloSub _
                                                       & IIf(N__Cases > 1, " {" & CStr(f) & "} ", "").ToString() _
                                                       & " " _
                                                       & getPz_ColumnS(f + 1, strPz_Columns1, strPz_Columns2, strPz_Columns3, strPz_Columns4, strPz_Columns5) _
                                                       & " " _
                                                       & getcbPz_OpS(f + 1, strcbPz_Ops1, strcbPz_Ops2, strcbPz_Ops3, strcbPz_Ops4, strcbPz_Ops5) _
                                                       & " " _
                                                       & CDblSQL(getPz_ValS(f + 1, stredPz_Vals1, stredPz_Vals2, stredPz_Vals3, stredPz_Vals4, stredPz_Vals5))
                                Else
                                    strNewSQLSoloSub = strNewSQLSoloSub _
                                                       & IIf(N__Cases > 1, " {" & CStr(f) & "} ", "").ToString() _
                                                       & " " _
                                                       & getPz_ColumnS(f + 1, strPz_Columns1, strPz_Columns2, strPz_Columns3, strPz_Columns4, strPz_Columns5) _
                                                       & " " _
                                                       & getcbPz_OpS(f + 1, strcbPz_Ops1, strcbPz_Ops2, strcbPz_Ops3, strcbPz_Ops4, strcbPz_Ops5) _
                                                       & " " _
                                                       & CDblSQL(getPz_ValS(f + 1, stredPz_Vals1, stredPz_Vals2, stredPz_Vals3, stredPz_Vals4, stredPz_Vals5))
                                End If

                            Case 8

                                ' Date slots: the null tests carry no value; otherwise the value
                                ' is read with NTSCDate and formatted by CDataSQL.
                                Select Case getcbPz_OpS(f + 1, strcbPz_Ops1, strcbPz_Ops2, strcbPz_Ops3, strcbPz_Ops4, strcbPz_Ops5)
                                    Case "IS NULL", "IS NOT NULL"
                                        strNewSQLSoloSub = strNewSQLSoloSub _
                                                           & IIf(N__Cases > 1, " {" & CStr(f) & "} ", "").ToString() _
                                                           & getPz_ColumnS(f + 1, strPz_Columns1, strPz_Columns2, strPz_Columns3, strPz_Columns4, strPz_Columns5) _
                                                           & " " _
                                                           & getcbPz_OpS(f + 1, strcbPz_Ops1, strcbPz_Ops2, strcbPz_Ops3, strcbPz_Ops4, strcbPz_Ops5)
                                    Case Else
                                        Dim tmpData As String = CDataSQL(NTSCDate(getPz_ValS(f + 1, stredPz_Vals1, stredPz_Vals2, stredPz_Vals3, stredPz_Vals4, stredPz_Vals5)))
                                        strNewSQLSoloSub = strNewSQLSoloSub _
                                                        & IIf(N__Cases > 1, " {" & CStr(f) & "} ", "").ToString() _
                                                        & " " _
                                                        & getPz_ColumnS(f + 1, strPz_Columns1, strPz_Columns2, strPz_Columns3, strPz_Columns4, strPz_Columns5) _
                                                        & " " _
                                                        & getcbPz_OpS(f + 1, strcbPz_Ops1, strcbPz_Ops2, strcbPz_Ops3, strcbPz_Ops4, strcbPz_Ops5) _
                                                        & " " _
                                                        & tmpData
                                End Select

                            Case 10, 11

                                ' Text slots: the value from ConvertLikeJolly has each quote
                                ' doubled and is wrapped in quotes, as in the main pass.
                                Select Case getcbPz_OpS(f + 1, strcbPz_Ops1, strcbPz_Ops2, strcbPz_Ops3, strcbPz_Ops4, strcbPz_Ops5)
                                    Case "IS NULL", "IS NOT NULL"
                                        strNewSQLSoloSub = strNewSQLSoloSub _
                                                        & IIf(N__Cases > 1, " {" & CStr(f) & "} ", "").ToString() _
                                                        & getPz_ColumnS(f + 1, strPz_Columns1, strPz_Columns2, strPz_Columns3, strPz_Columns4, strPz_Columns5) _
                                                        & " " _
                                                        & getcbPz_OpS(f + 1, strcbPz_Ops1, strcbPz_Ops2, strcbPz_Ops3, strcbPz_Ops4, strcbPz_Ops5)
                                    Case Else
                                        strNewSQLSoloSub = strNewSQLSoloSub _
                                                           & IIf(N__Cases > 1, " {" & CStr(f) & "} ", "").ToString() _
                                                           & getPz_ColumnS(f + 1, strPz_Columns1, strPz_Columns2, strPz_Columns3, strPz_Columns4, strPz_Columns5) _
                                                           & " " _
                                                           & getcbPz_OpS(f + 1, strcbPz_Ops1, strcbPz_Ops2, strcbPz_Ops3, strcbPz_Ops4, strcbPz_Ops5) _
                                                           & " '" & ConvertLikeJolly(getPz_ValS(f + 1, stredPz_Vals1, stredPz_Vals2, stredPz_Vals3, stredPz_Vals4, stredPz_Vals5)).Replace("'", "''") & "'"
                                End Select

                        End Select

                    Else
                        cntNoDescam += 1
                    End If

                    f += 1
                Loop
                ' The second formula is only trimmed; the rewrite of "0" to "10" applied to
                ' strOprel is not repeated here.
                strOprel2 = AllTrim(strOprel2)
                cntDescam = 0
                f = 4
                Esci = False
                ' Counts empty subquery slots after the last filled one, from slot 5 down, in the
                ' same way as the main pass.
                Do While (f >= 0 And Not Esci)
                    If getPz_DescamS(f + 1, stredPz_Descams1, stredPz_Descams2, stredPz_Descams3, stredPz_Descams4, stredPz_Descams5) = "" Then
                        f -= 1
                        cntDescam += 1
                    Else
                        Esci = True
                    End If
                Loop
                f = 1

                k = 1
                l = InStr(strOprel2, f)

                ' k jumps past the first "1", so any text before it in strOprel2 is skipped rather
                ' than inserted in front of the first subquery condition.
                k = l + 1
                f = 2
                ' Same connector substitution as the main pass: the text before digit f replaces
                ' "{f-1}", or is appended when that placeholder is missing.
                Do While k <= strOprel2.Length
                    l = InStr(strOprel2, f)
                    If l = 0 Then
                        l = strOprel2.Length
                    End If
                    j = InStr(strNewSQLSoloSub, "{" & CStr(f - 1) & "}")
                    If j > 0 Then
                        strNewSQLSoloSub = Left$(strNewSQLSoloSub, j - 1) & Mid$(strOprel2, k, l - k) & Mid$(strNewSQLSoloSub, j + 3 + CInt(IIf(f > 10, 1, 0)))
                    Else
                        strNewSQLSoloSub = Left$(strNewSQLSoloSub, strNewSQLSoloSub.Length) & Mid$(strOprel2, k, l - k + 1)
                    End If
                    k = l + 1 + CInt(IIf(f > 9, 1, 0))
                    f = f + 1
                Loop
                If strNewSQLSoloSub.Trim <> "" Then
                    ' The built conditions replace the first *SUBQ* marker, in the text's own
                    ' case; when no subquery slot produced text, the marker is left in place.
                    strSQL_NO_MAINTAB = Mid$(strSQL_NO_MAINTAB, 1, InStr(strSQL_NO_MAINTAB, "*SUBQ*") - 1) & strNewSQLSoloSub & Mid$(strSQL_NO_MAINTAB, InStr(strSQL_NO_MAINTAB, "*SUBQ*") + "*SUBQ*".Length)
                End If
            End If

            ' Passes the text through SostituisciC with each brace against a space, so that
            ' placeholders that received no connector do not reach the final SQL.
            strSQL_NO_MAINTAB = SostituisciC(SostituisciC(strSQL_NO_MAINTAB, "{", " "), "}", " ")
            CreateQuerySql = strSQL_NO_MAINTAB
        Catch ex As Exception
            ' GestErrorCallThrow decides whether the formatted error is thrown as an NTSException
            ' or raised as a remote event.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            ' After a reported error the function returns the empty string set at its start.
            Exit Function
        End Try

    End Function

End Class
