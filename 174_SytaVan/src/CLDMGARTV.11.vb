' Reads and rewrites rows of the artacce table, where each row links an article (apa_codart) to
' another article (apa_codartas) with type 'A' or 'S'; it also reads tabaext rows. GetDataArta
' loads one article's links, CompletaSuccedaneiAccessori lists the links that point at a set of
' articles, and RicreaSuccedaneiAccessori rebuilds the links inside a group in one transaction.
' Every query is built by concatenation with CStrSQL. Any error is rethrown as NTSException
' carrying the SQL text. In the bAcc/bSucc methods, both flags true or both false add no type
' filter, so both types are touched.
Imports SytaVan.CLN__STD
Imports System.Data.Common

Partial Public Class CLDMGARTV
    Inherits CLD__BASE

    ''' <summary>
    ''' The LEFT JOIN keeps links whose apa_codartas has no artico row; their xx_codartas is then
    ''' null. The function returns True or throws, never False.
    ''' </summary>
    Public Overridable Function GetDataArta(ByVal strDitta As String, ByVal strArtaCodart As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT artacce.*, artico.ar_descr as xx_codartas " & _
                     "FROM artacce " & _
                     " LEFT JOIN artico ON artacce.codditt = artico.codditt AND artacce.apa_codartas = artico.ar_codart " & _
                     "WHERE artacce.codditt = " & CStrSQL(strDitta) & " AND apa_codart = " & CStrSQL(strArtaCodart) & _
                     " ORDER BY artacce.codditt, apa_codart, apa_codartas"
            ds = OpenRecordset(strSQL, 0, "ARTACCE")

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Turns the group of dttIn rows of each selected type into a full mesh. Example: head H and
    ''' rows X, Y of type 'S' yield X-&gt;Y, X-&gt;H, Y-&gt;X and Y-&gt;H. Each dttIn row needs
    ''' codditt, apa_codartas, apa_tipo and apa_note.
    ''' </summary>
    Public Overridable Function RicreaSuccedaneiAccessori(ByVal strDitta As String, ByVal strCodart As String, ByVal bSucc As Boolean, ByVal bAcc As Boolean, ByVal dttIn As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim cnConTrans As DbConnection = Nothing
        Dim drFiglie() As DataRow
        Dim dttTmp As New DataTable
        Dim strInCodartas As String
        Dim i As Integer, j As Integer

        Try
            ' Every Execute below runs on cnConTrans, so the deletes and inserts commit or roll
            ' back together.
            cnConTrans = ApriDB()
            ApriTrans(cnConTrans)

            strInCodartas = ""
            i = 0

            'Cancello tutte le associazioni alla base, le rigenererò puntualmente.
            'In linea di principio so che le cose non stanno così percchè ci potrebbero essere altre relazioni che hanno artcolo non presente fra le figlie. In questo caso non vengono cancellate, ma vi provvedrà la funzione di salvataggio di claricematacca.
            strSQL = "DELETE FROM artacce WHERE codditt = " & CStrSQL(strDitta) & " AND apa_codartas = " & CStrSQL(strCodart)
            If Not (bAcc And bSucc) Then
                If bAcc Then
                    strSQL = strSQL & " AND apa_tipo = 'A'"
                ElseIf bSucc Then
                    strSQL = strSQL & " AND apa_tipo = 'S'"
                End If
            End If
            Execute(strSQL, , cnConTrans)

            For i = 0 To dttIn.Rows.Count - 1
                If (NTSCStr(dttIn.Rows(i).Item("apa_tipo")) = "A" And bAcc) Or (NTSCStr(dttIn.Rows(i).Item("apa_tipo")) = "S" And bSucc) Then

                    ' Clears all existing links of this type from the row's article, including
                    ' links to articles outside dttIn, before they are recreated.
                    strSQL = "DELETE FROM artacce " & _
                             " WHERE codditt = " & CStrSQL(strDitta) & _
                             " AND apa_codart = " & CStrSQL(dttIn.Rows(i).Item("apa_codartas")) & _
                             " AND apa_tipo = " & CStrSQL(dttIn.Rows(i).Item("apa_tipo"))
                    Execute(strSQL, , cnConTrans)

                    drFiglie = dttIn.Select("apa_tipo = '" & NTSCStr(dttIn.Rows(i).Item("apa_tipo")) & "'")

                    'Creo le associazioni aritmetiche
                    For j = 0 To drFiglie.Length - 1
                        If NTSCStr(drFiglie(j).Item("apa_codartas")) <> NTSCStr(dttIn.Rows(i).Item("apa_codartas")) Then
                            strSQL = "INSERT INTO artacce (codditt, apa_codart, apa_codartas, apa_tipo, apa_note, apa_ultagg, apa_opnome) " & _
                                     "VALUES (" & CStrSQL(dttIn.Rows(i).Item("codditt")) & ", " & CStrSQL(dttIn.Rows(i).Item("apa_codartas")) & ", " & _
                                                CStrSQL(drFiglie(j).Item("apa_codartas")) & ", " & CStrSQL(dttIn.Rows(i).Item("apa_tipo")) & ", " & _
                                                CStrSQL(dttIn.Rows(i).Item("apa_note")) & ", " & CDataSQL(Now) & ", " & CStrSQL(oApp.User.Nome) & ")"

                            Execute(strSQL, , cnConTrans)
                        End If
                    Next j

                    'Creo una associazione fra la figlia e headitem, in modo da mantenere i legami preesistenti non appartenenti alla catalogazione
                    strSQL = "INSERT INTO artacce (codditt, apa_codart, apa_codartas, apa_tipo, apa_note, apa_ultagg, apa_opnome) " & _
                             "VALUES (" & CStrSQL(dttIn.Rows(i).Item("codditt")) & ", " & CStrSQL(dttIn.Rows(i).Item("apa_codartas")) & ", " & _
                                        CStrSQL(strCodart) & ", " & CStrSQL(dttIn.Rows(i).Item("apa_tipo")) & ", " & _
                                        CStrSQL(dttIn.Rows(i).Item("apa_note")) & ", " & CDataSQL(Now) & ", " & CStrSQL(oApp.User.Nome) & ")"

                    Execute(strSQL, , cnConTrans)
                End If

                strInCodartas = strInCodartas & CStrSQL(dttIn.Rows(i).Item("apa_codartas")) & ", "
            Next i

            strInCodartas = strInCodartas & CStrSQL(strCodart)

            ' Removes links from articles outside the group that point to any member of the group,
            ' including the head article.
            strSQL = "DELETE FROM artacce " & _
                     "WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND apa_codart NOT IN (" & strInCodartas & ")" & _
                     " AND apa_codartas IN (" & strInCodartas & ")"

            If Not (bAcc And bSucc) Then
                If bAcc Then
                    strSQL = strSQL & " AND apa_tipo = 'A'"
                ElseIf bSucc Then
                    strSQL = strSQL & " AND apa_tipo = 'S'"
                End If
            End If

            Execute(strSQL, , cnConTrans)

            ' The transaction is committed before the connection closes. On failure, the catch
            ' block rolls it back only if one is still open.
            Me.ChiudiTrans()
            cnConTrans.Close()

            Return True
        Catch ex As Exception
            If IsInTrans Then AnnullaTrans()

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' strQuery is placed into IN (...) without quoting, so it must already be a SQL value list or
    ''' subquery. DISTINCT collapses duplicate link rows.
    ''' </summary>
    Public Overridable Function CompletaSuccedaneiAccessori(ByVal strDitta As String, ByVal strQuery As String, ByVal bAcc As Boolean, ByVal bSucc As Boolean, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT DISTINCT codditt, apa_codart, apa_codartas, apa_tipo " & _
                     "FROM artacce " & _
                     " WHERE codditt = " & CStrSQL(strDitta) & _
                     " AND apa_codartas IN (" & strQuery & ")"

            If Not (bAcc And bSucc) Then
                If bAcc Then
                    strSQL = strSQL & " AND apa_tipo = 'A'"
                ElseIf bSucc Then
                    strSQL = strSQL & " AND apa_tipo = 'S'"
                End If
            End If

            dttOut = OpenRecordset(strSQL)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try

    End Function

    Public Overridable Function GetTabaext(ByVal strDitta As String, ByRef dttTmp As DataTable) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM tabaext WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND tb_tipork = 'A'"
            dttTmp = OpenRecordset(strSQL)

            ' An empty result disposes the table and returns False, so a caller must not use
            ' dttTmp after a False return.
            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            End If

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

End Class
