Option Strict Off
Option Explicit On

Partial Public Class CLDCXRIBA

    ''' <summary>
    ''' After AggCaBudget has rebuilt the allocated rows, recomputes the total rows of one budget
    ''' (scheme key strTipork/nCodgrua/nEscompg/nRev/nCodtcdc/strCoddica, destination
    ''' strCodTipConsDest in the column of its type), month by month in the order of pb_ordin:
    ''' a 'T' row (progressive total) takes the sum of the value rows ('I', 'R', 'F') before it,
    ''' an 'S' row (section total) the sum of those of its section pb_codscbg before it. Values
    ''' count with the sign of pb_darave ('D' adds, others subtract), as the allocation reads them.
    ''' </summary>
    Public Overridable Function AggTotaliBudgetCa2(ByVal strDitta As String, ByVal strTipork As String, ByVal nCodgrua As Integer, _
                                                   ByVal nEscompg As Integer, ByVal nRev As Integer, ByVal nCodtcdc As Integer, _
                                                   ByVal strCoddica As String, ByVal strCodTipConsDest As String) As Boolean
        Dim strSQL As String = ""
        Dim strWHERE As String = ""
        Dim dttBudg As New DataTable
        Dim strMese As String = ""
        Dim dValProg As Decimal = 0
        Dim dQtaProg As Decimal = 0
        Dim dicValSez As New Dictionary(Of String, Decimal)
        Dim dicQtaSez As New Dictionary(Of String, Decimal)
        Dim dSegno As Decimal = 0
        Dim strSez As String = ""
        Dim oDest As Object = Nothing

        Try
            strWHERE = " WHERE cabudget.bu_tipork = @p0" & _
                       " AND cabudget.bu_codgrua = @p1" & _
                       " AND cabudget.bu_escompg = @p2" & _
                       " AND cabudget.bu_rev = @p3" & _
                       " AND cabudget.bu_codtcdc = @p4" & _
                       " AND cabudget.bu_coddica = @p5"
            If strDitta <> "" Then strWHERE &= " AND cabudget.codditt = @p6"

            ' The destination, in the column of its type (as AggCaBudget passes it)
            Select Case strTipork
                Case "E" : strWHERE &= " AND cabudget.bu_codcena = @p7" : oDest = NTSCInt(strCodTipConsDest)
                Case "L" : strWHERE &= " AND cabudget.bu_codcfam = @p7" : oDest = strCodTipConsDest
                Case "C" : strWHERE &= " AND cabudget.bu_commeca = @p7" : oDest = NTSCInt(strCodTipConsDest)
                Case "D" : strWHERE &= " AND cabudget.bu_coddivi = @p7" : oDest = NTSCInt(strCodTipConsDest)
                Case "S" : strWHERE &= " AND cabudget.bu_codstab = @p7" : oDest = NTSCInt(strCodTipConsDest)
                Case "A" : strWHERE &= " AND cabudget.bu_codart = @p7" : oDest = strCodTipConsDest
                Case "K" : strWHERE &= " AND cabudget.bu_codcli = @p7" : oDest = NTSCInt(strCodTipConsDest)
                Case "Y" : strWHERE &= " AND cabudget.codditt = @p7" : oDest = strCodTipConsDest
                Case "Z" : strWHERE &= " AND cabudget.bu_coddicv = @p7" : oDest = strCodTipConsDest
            End Select
            Dim oChiave() As Object = {strTipork, nCodgrua, nEscompg, nRev, nCodtcdc, strCoddica, strDitta, oDest}

            strSQL = "SELECT cabudget.codditt, bu_riga, bu_anno, bu_mese, bu_val, bu_qta, pb_tipovoc, pb_codscbg, pb_darave, pb_ordin " & _
                     " FROM cabudget INNER JOIN caschebud ON cabudget.bu_riga = caschebud.pb_riga " & _
                     " AND cabudget.bu_rev = caschebud.pb_rev AND cabudget.bu_escompg = caschebud.pb_escompg " & _
                     " AND cabudget.bu_codtcdc = caschebud.pb_codtcdc AND cabudget.bu_coddica = caschebud.pb_coddica " & _
                     " AND cabudget.bu_tipork = caschebud.pb_tipork AND cabudget.bu_codgrua = caschebud.pb_codgrua " & _
                     strWHERE & _
                     " ORDER BY cabudget.codditt, bu_anno, bu_mese, pb_ordin, bu_riga"
            dttBudg = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, oChiave)

            For Each drwBudg As DataRow In dttBudg.Rows
                ' A new company or month starts the totals again
                If strMese <> NTSCStr(drwBudg!codditt) & "|" & NTSCInt(drwBudg!bu_anno).ToString & "|" & NTSCInt(drwBudg!bu_mese).ToString Then
                    strMese = NTSCStr(drwBudg!codditt) & "|" & NTSCInt(drwBudg!bu_anno).ToString & "|" & NTSCInt(drwBudg!bu_mese).ToString
                    dValProg = 0 : dQtaProg = 0
                    dicValSez.Clear() : dicQtaSez.Clear()
                End If
                strSez = NTSCStr(drwBudg!pb_codscbg)
                If Not dicValSez.ContainsKey(strSez) Then dicValSez.Add(strSez, 0) : dicQtaSez.Add(strSez, 0)

                Select Case NTSCStr(drwBudg!pb_tipovoc)
                    Case "I", "R", "F"
                        dSegno = If(NTSCStr(drwBudg!pb_darave) = "D", 1D, -1D)
                        dValProg += NTSCDec(drwBudg!bu_val) * dSegno
                        dQtaProg += NTSCDec(drwBudg!bu_qta) * dSegno
                        dicValSez(strSez) += NTSCDec(drwBudg!bu_val) * dSegno
                        dicQtaSez(strSez) += NTSCDec(drwBudg!bu_qta) * dSegno
                    Case "T", "S"
                        strSQL = "UPDATE cabudget SET bu_val = @p8" & _
                                 ", bu_qta = @p9" & _
                                 ", bu_dtoracalrp = @p10" & _
                                 strWHERE & _
                                 " AND cabudget.codditt = @p11" & _
                                 " AND cabudget.bu_riga = @p12" & _
                                 " AND cabudget.bu_anno = @p13" & _
                                 " AND cabudget.bu_mese = @p14"
                        ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, oChiave.Concat(New Object() {If(NTSCStr(drwBudg!pb_tipovoc) = "T", dValProg, dicValSez(strSez)), _
                                   If(NTSCStr(drwBudg!pb_tipovoc) = "T", dQtaProg, dicQtaSez(strSez)), Date.Now, NTSCStr(drwBudg!codditt), _
                                   NTSCInt(drwBudg!bu_riga), NTSCInt(drwBudg!bu_anno), NTSCInt(drwBudg!bu_mese)}).ToArray)
                End Select
            Next

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        Finally
            dttBudg.Clear()
        End Try
    End Function

End Class
