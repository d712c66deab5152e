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

        Try
            strWHERE = " WHERE cabudget.bu_tipork = " & CStrSQL(strTipork) & _
                       " AND cabudget.bu_codgrua = " & nCodgrua.ToString & _
                       " AND cabudget.bu_escompg = " & nEscompg.ToString & _
                       " AND cabudget.bu_rev = " & nRev.ToString & _
                       " AND cabudget.bu_codtcdc = " & nCodtcdc.ToString & _
                       " AND cabudget.bu_coddica = " & CStrSQL(strCoddica)
            If strDitta <> "" Then strWHERE &= " AND cabudget.codditt = " & CStrSQL(strDitta)

            ' The destination, in the column of its type (as AggCaBudget passes it)
            Select Case strTipork
                Case "E" : strWHERE &= " AND cabudget.bu_codcena = " & NTSCInt(strCodTipConsDest).ToString
                Case "L" : strWHERE &= " AND cabudget.bu_codcfam = " & CStrSQL(strCodTipConsDest)
                Case "C" : strWHERE &= " AND cabudget.bu_commeca = " & NTSCInt(strCodTipConsDest).ToString
                Case "D" : strWHERE &= " AND cabudget.bu_coddivi = " & NTSCInt(strCodTipConsDest).ToString
                Case "S" : strWHERE &= " AND cabudget.bu_codstab = " & NTSCInt(strCodTipConsDest).ToString
                Case "A" : strWHERE &= " AND cabudget.bu_codart = " & CStrSQL(strCodTipConsDest)
                Case "K" : strWHERE &= " AND cabudget.bu_codcli = " & NTSCInt(strCodTipConsDest).ToString
                Case "Y" : strWHERE &= " AND cabudget.codditt = " & CStrSQL(strCodTipConsDest)
                Case "Z" : strWHERE &= " AND cabudget.bu_coddicv = " & CStrSQL(strCodTipConsDest)
            End Select

            strSQL = "SELECT cabudget.codditt, bu_riga, bu_anno, bu_mese, bu_val, bu_qta, pb_tipovoc, pb_codscbg, pb_darave, pb_ordin " & _
                     " FROM cabudget INNER JOIN caschebud ON cabudget.bu_riga = caschebud.pb_riga " & _
                     " AND cabudget.bu_rev = caschebud.pb_rev AND cabudget.bu_escompg = caschebud.pb_escompg " & _
                     " AND cabudget.bu_codtcdc = caschebud.pb_codtcdc AND cabudget.bu_coddica = caschebud.pb_coddica " & _
                     " AND cabudget.bu_tipork = caschebud.pb_tipork AND cabudget.bu_codgrua = caschebud.pb_codgrua " & _
                     strWHERE & _
                     " ORDER BY cabudget.codditt, bu_anno, bu_mese, pb_ordin, bu_riga"
            dttBudg = OpenRecordset(strSQL)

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
                        strSQL = "UPDATE cabudget SET bu_val = " & CDblSQL(If(NTSCStr(drwBudg!pb_tipovoc) = "T", dValProg, dicValSez(strSez))) & _
                                 ", bu_qta = " & CDblSQL(If(NTSCStr(drwBudg!pb_tipovoc) = "T", dQtaProg, dicQtaSez(strSez))) & _
                                 ", bu_dtoracalrp = " & CDataOraSQL(Date.Now) & _
                                 strWHERE & _
                                 " AND cabudget.codditt = " & CStrSQL(drwBudg!codditt) & _
                                 " AND cabudget.bu_riga = " & NTSCInt(drwBudg!bu_riga).ToString & _
                                 " AND cabudget.bu_anno = " & NTSCInt(drwBudg!bu_anno).ToString & _
                                 " AND cabudget.bu_mese = " & NTSCInt(drwBudg!bu_mese).ToString
                        Execute(strSQL)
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
