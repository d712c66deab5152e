' Database helpers for the TTMOPERNP table and for document header tables, added to CLDORGNNP on
' top of CLD__BASE. Each method builds an SQL string, runs it on the company database (DBAZI) with
' Execute or OpenRecordset, and returns a flag or a number taken from the result. Any error is
' wrapped by GestError, together with the SQL text, and rethrown as NTSException. The methods
' share no state and need no call order.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDORGNNP
    Inherits CLD__BASE

    ''' <summary>
    ''' Writes each row's mn_colli back to the matching TTMOPERNP row, found by the full key from
    ''' codditt to mn_tcindtagl. Returns True once every row is done. An error stops the loop, so
    ''' rows after the failing one are not updated.
    ''' </summary>
    Public Overridable Function AggiornaColliNegativiTTMOPERNP(ByRef dttTmp As DataTable) As Boolean

        Dim strSQL As String = ""
        Dim i As Integer
        Try
            Dim dtrCurr As DataRow
            For i = 0 To dttTmp.Rows.Count - 1
                dtrCurr = dttTmp.Rows(i)
                ' The same mn_colli value goes into mn_colli, mn_mmcolli and mn_mmcoldisimp.
                ' Strings are quoted with CStrSQL and decimals formatted with CDblSQL.
                strSQL = "UPDATE TTMOPERNP SET mn_colli = " & CDblSQL(NTSCDec(dtrCurr("mn_colli"))) & _
                                            ", mn_mmcolli = " & CDblSQL(NTSCDec(dtrCurr("mn_colli"))) & _
                                            ", mn_mmcoldisimp = " & CDblSQL(NTSCDec(dtrCurr("mn_colli"))) & _
                                            " WHERE codditt = " & CStrSQL(NTSCStr(dtrCurr("codditt"))) & _
                                            " AND instid = " & NTSCInt(dtrCurr("instid")) & _
                                            " AND mn_tipork = " & CStrSQL(NTSCStr(dtrCurr("mn_tipork"))) & _
                                            " AND mn_anno = " & NTSCInt(dtrCurr("mn_anno")) & _
                                            " AND mn_serie = " & CStrSQL(NTSCStr(dtrCurr("mn_serie"))) & _
                                            " AND mn_numord = " & NTSCInt(dtrCurr("mn_numord")) & _
                                            " AND mn_riga = " & NTSCInt(dtrCurr("mn_riga")) & _
                                            " AND mn_rigaa = " & NTSCInt(dtrCurr("mn_rigaa")) & _
                                            " AND mn_tcindtagl = " & NTSCInt(dtrCurr("mn_tcindtagl"))
                dtrCurr = Nothing
                Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Next
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    'questa funzione ritorna la quantità impegnata su TTMOPERNP 
    Public Overridable Function RitornaQuantitaTTMOPERNP(ByVal strChiave As String, ByVal lLotto As Integer) As Decimal
        Dim strSQL As String = ""
        Dim dtrTmp As New DataTable
        Try
            ' strChiave is added as a ready-made WHERE condition. Rows with no lot (mn_lotto = 0)
            ' are summed together with the given lot, so lLotto = 5 adds rows with mn_lotto 0 and
            ' 5.
            strSQL = "SELECT SUM(mn_quant) AS Quant FROM TTMOPERNP WHERE " & _
                      strChiave & " AND (mn_lotto = 0 or mn_lotto = " & lLotto & ")"

            dtrTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dtrTmp.Rows.Count > 0 Then
                ' SUM returns NULL when no row matches, which is why the method falls through to
                ' return 0.
                If dtrTmp.Rows(0).Item("Quant").Equals(DBNull.Value) = False Then
                    Return NTSCDec(dtrTmp.Rows(0).Item("Quant"))
                End If
            End If
            Return 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        Finally
            ' Runs on both the normal and the error path, releasing the temporary table.
            dtrTmp.Clear()
            dtrTmp.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Gives the next free mn_rigaa for the key as MAX + 1, so a maximum of 3 gives 4. With no
    ''' matching rows MAX is NULL and 0 is returned, so the first line gets 0.
    ''' </summary>
    Public Overridable Function RitornaRigaaTTMOPERNP(ByVal strChiave As String) As Integer
        Dim strSQL As String = ""
        Dim dtrTmp As New DataTable
        Try
            strSQL = "SELECT MAX(mn_rigaa) AS Rigaa FROM TTMOPERNP WHERE " & _
                      strChiave

            dtrTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dtrTmp.Rows.Count > 0 Then
                If dtrTmp.Rows(0).Item("Rigaa").Equals(DBNull.Value) = False Then
                    Return NTSCInt(dtrTmp.Rows(0).Item("Rigaa")) + 1
                End If
            End If
            Return 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        Finally
            dtrTmp.Clear()
            dtrTmp.Dispose()
        End Try
    End Function

    Public Overridable Function IsInTestmag(ByVal oDoc As NTSDoc) As Boolean

        Dim strSQL As String = ""

        Try

            Dim strNomeTabella As String

            strNomeTabella = "testmag"
            ' Documents of type "W" keep their header in testprb, and every other type uses
            ' testmag.
            If oDoc.strTipoRk = "W" Then
                strNomeTabella = "testprb"
            End If


            strSQL = "SELECT codditt FROM " & strNomeTabella & " WHERE " & oDoc.GeneraWhere()

            Dim dtrDatiTestmag As DataTable = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' True when at least one header row matches the document key built by GeneraWhere.
            Return dtrDatiTestmag.Rows.Count > 0

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

End Class
