' Loads the TU-section detail rows of one elaboration for a company and rewrites their amounts in
' memory as non-negative whole values. The header row of the same elaboration supplies the spt_arr
' flag, which picks the rounding path. Signs are flipped in one pass and rounding is applied in a
' second pass. After each pass AcceptChanges runs, so the returned table shows no pending edits.
Option Strict Off
Option Explicit On

Imports System.Linq
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__TIPI

Partial Public Class CLDEFSPES
    Inherits CLD__BASE

    ''' <summary>
    ''' The result is passed back through dttTmp. Returns False when the elaboration has no TU rows,
    ''' and True otherwise.
    ''' </summary>
    Public Overridable Function RitornaRigheTUAnalitiche(strDitta As String, lIdelab As Integer, ByRef dttTmp As DataTable) As Boolean



        Dim nTmp As Integer = 0
        Dim dttTestate As DataTable
        Dim strSQL As String = ""
        Dim sArr As String = ""

        dttTestate = New DataTable

        Try

            strSQL = "SELECT * FROM sptestate WHERE codditt = " & CStrSQL(strDitta) &
                    " AND spt_idelab = " & lIdelab
            dttTestate = OpenRecordset(strSQL)
            If dttTestate.Rows.Count > 0 Then
                ' Only the first header row is read. If there is no header, sArr stays empty and
                ' the ArrDbl branch below is used.
                sArr = NTSCStr(dttTestate.Rows(0).Item("spt_arr"))
            End If
            dttTestate.Clear()
            dttTestate.Dispose()


            ' sp_quadro is fixed to 'TU', so the ORDER BY actually sorts rows only by sp_idencf.
            strSQL = "SELECT * FROM sprighe WHERE codditt = " & CStrSQL(strDitta) &
                     " AND sp_idelab = " & lIdelab & " AND sp_quadro = 'TU' ORDER BY sp_quadro, sp_idencf"
            dttTmp = OpenRecordset(strSQL)

            ' When there are no TU rows, dttTmp is cleared and disposed before returning False. A
            ' caller must check the result before using the table.
            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            End If

            For nTmp = 0 To dttTmp.Rows.Count - 1

                With dttTmp.Rows(nTmp)
                    ' Negative amounts become their absolute value, so the rounding pass only ever
                    ' sees non-negative numbers. For example, -12.7 becomes 12.7.
                    If NTSCDec(.Item("sp_imponibatt")) < 0 Then .Item("sp_imponibatt") = NTSCDec(.Item("sp_imponibatt")) * -1
                    If NTSCDec(.Item("sp_impostaatt")) < 0 Then .Item("sp_impostaatt") = NTSCDec(.Item("sp_impostaatt")) * -1
                    If NTSCDec(.Item("sp_ivanonespatt")) < 0 Then .Item("sp_ivanonespatt") = NTSCDec(.Item("sp_ivanonespatt")) * -1

                    If NTSCDec(.Item("sp_impserv")) < 0 Then .Item("sp_impserv") = NTSCDec(.Item("sp_impserv")) * -1

                    If NTSCDec(.Item("sp_imponibvaratt")) < 0 Then .Item("sp_imponibvaratt") = NTSCDec(.Item("sp_imponibvaratt")) * -1
                    If NTSCDec(.Item("sp_impvaratt")) < 0 Then .Item("sp_impvaratt") = NTSCDec(.Item("sp_impvaratt")) * -1

                    If NTSCDec(.Item("sp_imponibpass")) < 0 Then .Item("sp_imponibpass") = NTSCDec(.Item("sp_imponibpass")) * -1
                    If NTSCDec(.Item("sp_impostapass")) < 0 Then .Item("sp_impostapass") = NTSCDec(.Item("sp_impostapass")) * -1
                    If NTSCDec(.Item("sp_ivanonesppass")) < 0 Then .Item("sp_ivanonesppass") = NTSCDec(.Item("sp_ivanonesppass")) * -1

                    If NTSCDec(.Item("sp_imponibvarpass")) < 0 Then .Item("sp_imponibvarpass") = NTSCDec(.Item("sp_imponibvarpass")) * -1
                    If NTSCDec(.Item("sp_impvarpass")) < 0 Then .Item("sp_impvarpass") = NTSCDec(.Item("sp_impvarpass")) * -1
                End With

            Next

            ' Marks the sign changes as accepted, so rows return to the Unchanged state before
            ' rounding.
            dttTmp.AcceptChanges()

            For nTmp = 0 To dttTmp.Rows.Count - 1

                With dttTmp.Rows(nTmp)

                    ' The comparison is exact and case-sensitive, so only "S" selects truncation.
                    If sArr = "S" Then

                        ' Math.Truncate drops the fraction: 12.7 becomes 12. Because the values
                        ' are already non-negative, this matches rounding down.
                        .Item("sp_imponibatt") = Math.Truncate(NTSCDec(.Item("sp_imponibatt")))
                        .Item("sp_impostaatt") = Math.Truncate(NTSCDec(.Item("sp_impostaatt")))
                        .Item("sp_ivanonespatt") = Math.Truncate(NTSCDec(.Item("sp_ivanonespatt")))

                        .Item("sp_impserv") = Math.Truncate(NTSCDec(.Item("sp_impserv")))

                        .Item("sp_imponibvaratt") = Math.Truncate(NTSCDec(.Item("sp_imponibvaratt")))
                        .Item("sp_impvaratt") = Math.Truncate(NTSCDec(.Item("sp_impvaratt")))

                        .Item("sp_imponibpass") = Math.Truncate(NTSCDec(.Item("sp_imponibpass")))
                        .Item("sp_impostapass") = Math.Truncate(NTSCDec(.Item("sp_impostapass")))
                        .Item("sp_ivanonesppass") = Math.Truncate(NTSCDec(.Item("sp_ivanonesppass")))

                        .Item("sp_imponibvarpass") = Math.Truncate(NTSCDec(.Item("sp_imponibvarpass")))
                        .Item("sp_impvarpass") = Math.Truncate(NTSCDec(.Item("sp_impvarpass")))

                    Else
                        ' Any value of the flag other than "S" uses ArrDbl with 0 as its second
                        ' argument, in place of truncation.
                        .Item("sp_imponibatt") = ArrDbl(NTSCDec(.Item("sp_imponibatt")), 0)
                        .Item("sp_impostaatt") = ArrDbl(NTSCDec(.Item("sp_impostaatt")), 0)
                        .Item("sp_ivanonespatt") = ArrDbl(NTSCDec(.Item("sp_ivanonespatt")), 0)

                        .Item("sp_impserv") = ArrDbl(NTSCDec(.Item("sp_impserv")), 0)

                        .Item("sp_imponibvaratt") = ArrDbl(NTSCDec(.Item("sp_imponibvaratt")), 0)
                        .Item("sp_impvaratt") = ArrDbl(NTSCDec(.Item("sp_impvaratt")), 0)

                        .Item("sp_imponibpass") = ArrDbl(NTSCDec(.Item("sp_imponibpass")), 0)
                        .Item("sp_impostapass") = ArrDbl(NTSCDec(.Item("sp_impostapass")), 0)
                        .Item("sp_ivanonesppass") = ArrDbl(NTSCDec(.Item("sp_ivanonesppass")), 0)

                        .Item("sp_imponibvarpass") = ArrDbl(NTSCDec(.Item("sp_imponibvarpass")), 0)
                        .Item("sp_impvarpass") = ArrDbl(NTSCDec(.Item("sp_impvarpass")), 0)

                    End If
                End With
            Next

            ' Accepts the rounded values too, so rows reach the caller without pending
            ' modifications.
            dttTmp.AcceptChanges()

            Return True


        Catch ex As Exception
            ' The exception is wrapped together with the SQL text built last, so the error names
            ' whichever query was in progress. The Finally block still disposes the header table.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        Finally
            dttTestate.Clear()
            dttTestate.Dispose()
        End Try


    End Function

End Class
