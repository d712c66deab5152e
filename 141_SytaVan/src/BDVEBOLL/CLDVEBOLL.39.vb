' Detaches a shipment document from the picking notes it was built from and undoes the effects of
' that link on stock and order data. Only documents whose et_tipork is "W" or ")" are processed.
' The method runs a stored procedure, optionally updates the TC figures, clears the picking-note
' references on movmag rows, and marks and stamps the linked orders. It then reduces the residual
' quantity and packages on the order lines and deletes the document's keyprb, movprb, testprb and
' testprbc rows. The caller either passes a connection and keeps control of its transaction, or
' passes none, in which case the method opens, commits or rolls back, and closes its own.
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__LANG
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__TIPI
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls


Partial Public Class CLDVEBOLL
     Inherits CLDMGDOCU

#Region "NOTE Spedizioni da Note di Prelievo"


  ''' <summary>
  ''' Cancella il riferimento alla nota di prelievo delle righe della nota di spedizione passata come parametro
  ''' </summary>
  ''' <param name="drET"></param>
  ''' <param name="dtInizEser">Data di inizio esercizio utilizzata in TCO</param>
  ''' <param name="bModTCO">True=Se alla cancellazione del rif a nota di prelievo viene modificato il TCO</param>
  ''' <param name="dbConn"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overridable Function CancellaRifNotePrelievo(ByRef drET As DataRow, ByVal dtInizEser As Date, ByVal bModTCO As Boolean, Optional ByRef dbConn As Common.DbConnection = Nothing) As Boolean
    Dim sSQL As String = ""
    ' Assigned only when the caller supplies no connection, so a non-Nothing value means this
    ' method owns both the connection and the transaction.
    Dim dbCM As Common.DbConnection = Nothing
    Try
      ' Any other document type returns True at once, before any connection is opened or any row
      ' is changed.
      If NTSCStr(drET("et_tipork")) <> "W" AndAlso NTSCStr(drET("et_tipork")) <> ")" Then
        Return True
      End If

      ' From here on, every statement goes to dbCM or dbConn under the same test, so all writes
      ' share one connection and one transaction.
      If dbConn Is Nothing Then
        dbCM = ApriDB()
        ApriTrans(dbCM)
      End If

      With drET
        ' The stored procedure receives, in order: the type, the year, the series, the number, the
        ' constant 1, the start-of-year date, the decimal count from TrovaNdecSuPrzUn(0) and the
        ' company code.
        sSQL = "bussp_aggartpro9 " & CStrSQL(drET("et_tipork").ToString) & ", " & CDblSQL(drET("et_anno").ToString) & ", " & CStrSQL(drET("et_serie").ToString) & ", " & _
               CDblSQL(drET("et_numdoc").ToString) & ", " & "1, " & CDataSQL(dtInizEser) & ", " & TrovaNdecSuPrzUn(0) & ", " & CStrSQL(drET("codditt"))
        If dbConn Is Nothing Then
          Execute(sSQL, , dbCM)
        Else
          Execute(sSQL, , dbConn)
        End If

        'TCO
        If bModTCO = True Then
          ' Both updates run even when the first one fails, because the flag is only read after
          ' the second call.
          Dim bErr As Boolean = False
          If dbConn Is Nothing Then
            If AggArtproTC(CLN__STD.NTSCStr(.Item("codditt")), NTSCStr(.Item("et_tipork")), NTSCInt(.Item("et_anno")), NTSCStr(.Item("et_serie")), NTSCInt(.Item("et_numdoc")), 1, dbCM) = False Then
              bErr = True
            End If
            If AggMovOrdTC(CLN__STD.NTSCStr(.Item("codditt")), NTSCStr(.Item("et_tipork")), NTSCInt(.Item("et_anno")), NTSCStr(.Item("et_serie")), NTSCInt(.Item("et_numdoc")), 1, dbCM) = False Then
              bErr = True
            End If
          Else
            If AggArtproTC(CLN__STD.NTSCStr(.Item("codditt")), NTSCStr(.Item("et_tipork")), NTSCInt(.Item("et_anno")), NTSCStr(.Item("et_serie")), NTSCInt(.Item("et_numdoc")), 1, dbConn) = False Then
              bErr = True
            End If
            If AggMovOrdTC(CLN__STD.NTSCStr(.Item("codditt")), NTSCStr(.Item("et_tipork")), NTSCInt(.Item("et_anno")), NTSCStr(.Item("et_serie")), NTSCInt(.Item("et_numdoc")), 1, dbConn) = False Then
              bErr = True
            End If
          End If

          ' If either cost-control update fails, the transaction opened by this method is rolled
          ' back and its connection is closed before returning False.
          If bErr = True Then
            ' With a caller-supplied connection, nothing is rolled back here; the caller sees
            ' False and decides what to do with its own transaction.
            If dbConn Is Nothing Then
              If IsInTrans = True Then AnnullaTrans()
              dbCM.Close()
            End If
            Return False
          End If
        End If

        ' Clears the link on every movmag row that points to this document, matched through the
        ' mm_np* key columns.
        sSQL = "UPDATE movmag SET mm_nptipo = ' ', mm_npanno = 0, mm_npserie = ' ', mm_npnum = 0, mm_npriga = 0,"
        ' "W" resets the mm_np* residual columns, while ")" (the only other type that gets here)
        ' resets the mm_inar* ones; both set the status column to 'C'.
        If NTSCStr(.Item("et_tipork")) = "W" Then
          sSQL = sSQL & " mm_npqtadis = 0, mm_npcoldis = 0, mm_npvaldis = 0, mm_npsalcon = 'C', mm_npvaldisv = 0"
        Else
          sSQL = sSQL & " mm_inarqtadis = 0, mm_inarcoldis = 0, mm_inarvaldis = 0, mm_inarsalcon = 'C', mm_inarvaldisv = 0"
        End If
        sSQL = sSQL & " WHERE codditt = " & CStrSQL(.Item("codditt")) & " AND mm_nptipo = " & CStrSQL(.Item("et_tipork")) & " AND mm_npanno = " & _
               NTSCInt(.Item("et_anno")) & " AND mm_npserie = " & CStrSQL(.Item("et_serie")) & " AND mm_npnum = " & NTSCInt(.Item("et_numdoc"))
        If dbConn Is Nothing Then
          Execute(sSQL, , dbCM)
        Else
          Execute(sSQL, , dbConn)
        End If

        'Aggiorno lo stato evaso sull' ordine
        Dim dtOrdini As New DataTable
        ' Reads the distinct order keys before movprb is deleted further down. GROUP BY yields one
        ' row per order, even when several lines of the document point to it.
        sSQL = "SELECT codditt, mm_ortipo AS td_tipork, mm_oranno AS td_anno, mm_orserie AS td_serie, mm_ornum AS td_numord " & _
               "FROM movprb WHERE movprb.codditt = " & CStrSQL(.Item("codditt")) & " AND mm_tipork = " & CStrSQL(NTSCStr(.Item("et_tipork"))) & _
               " AND mm_anno = " & NTSCInt(.Item("et_anno")) & " AND mm_serie = " & CStrSQL(NTSCStr(.Item("et_serie"))) & " AND mm_numdoc = " & NTSCInt(.Item("et_numdoc")) & _
               " GROUP BY codditt, mm_ortipo, mm_oranno, mm_orserie, mm_ornum"
        If dbConn Is Nothing Then
          dtOrdini = OpenRecordset(sSQL, , dbCM)
        Else
          dtOrdini = OpenRecordset(sSQL, , dbConn)
        End If
        ' Uses UPDATE ... FROM to join movord to this document's movprb rows on the order key and
        ' line. Every order line referenced with mm_ornum > 0 is set to 'C' and time-stamped.
        sSQL = "UPDATE movord SET mo_flevapre = 'C', mo_ultagg = " & CDataOraSQL(Now) & " FROM movprb WHERE movprb.codditt = movord.codditt " _
               & "AND movprb.mm_ortipo = movord.mo_tipork AND movprb.mm_oranno = movord.mo_anno AND movprb.mm_orserie = movord.mo_serie AND " _
               & "movprb.mm_ornum = movord.mo_numord AND movprb.mm_orriga = movord.mo_riga AND movord.codditt = " & _
               CStrSQL(.Item("codditt")) & " AND mm_tipork = " & CStrSQL(.Item("et_tipork")) & " AND mm_anno = " & NTSCInt(.Item("et_anno")) & _
               " AND mm_serie = " & CStrSQL(.Item("et_serie")) & " AND mm_numdoc = " & NTSCInt(.Item("et_numdoc")) & " AND mm_ornum > 0"
        If dbConn Is Nothing Then
          Execute(sSQL, , dbCM)
        Else
          Execute(sSQL, , dbConn)
        End If

        'Setto l'ultagg su tutti gli ordini
        For Each row As DataRow In dtOrdini.Rows
          sSQL = String.Format("UPDATE TESTORD SET td_ultagg = {0} ", CDataOraSQL(Now)) & _
               String.Format("WHERE codditt = {0} and td_tipork = {1} ", CStrSQL(row("codditt")), CStrSQL(row("td_tipork"))) & _
               String.Format("and td_anno = {0} and td_serie = {1} ", NTSCInt(row("td_anno")), CStrSQL(row("td_serie"))) & _
               String.Format("and td_numord = {0}", NTSCInt(row("td_numord")))
          If dbConn Is Nothing Then
            Execute(sSQL, , dbCM)
          Else
            Execute(sSQL, , dbConn)
          End If
        Next

        ' When et_flevas is "S", the residuals on the order lines are left unchanged.
        If NTSCStr(.Item("et_flevas")) <> "S" Then 'e quindi update residuo 
          ' Subtracts from mo_quapre the quantity still open on this document for each order line:
          ' the sum of mm_quant minus the evaded quantity over the movprb rows for that line,
          ' counting only rows where the quantity is at least the evaded amount. The evaded column
          ' depends on the type. Example: two rows with quantities 10 and 5, evaded 4 and 5,
          ' subtract 6 + 0 = 6.
          sSQL = "UPDATE movord SET mo_quapre = mo_quapre - (SELECT SUM(tab3.mm_quant - tab3." & IIf(NTSCStr(.Item("et_tipork")) = "W", "mm_nprquaeva", "mm_inarquaeva").ToString & ") " & _
                 "FROM movprb tab3 WHERE tab3.codditt = tab2.codditt AND tab3.mm_tipork = tab2.mm_tipork AND tab3.mm_anno = tab2.mm_anno AND " & _
                 "tab3.mm_serie = tab2.mm_serie AND tab3.mm_numdoc = tab2.mm_numdoc AND tab3.mm_ortipo = tab2.mm_ortipo AND tab3.mm_oranno = " & _
                 "tab2.mm_oranno AND tab3.mm_orserie = tab2.mm_orserie AND tab3.mm_ornum = tab2.mm_ornum AND tab3.mm_orriga = tab2.mm_orriga " & _
                 "AND tab3.mm_quant >= tab3." & IIf(NTSCStr(.Item("et_tipork")) = "W", "mm_nprquaeva", "mm_inarquaeva").ToString & _
                 ") FROM movord tab1, movprb tab2 WHERE tab1.codditt = tab2.codditt AND tab1.mo_tipork = tab2.mm_ortipo AND tab1.mo_anno = " & _
                 "tab2.mm_oranno AND tab1.mo_serie = tab2.mm_orserie AND tab1.mo_numord = tab2.mm_ornum AND tab1.mo_riga = tab2.mm_orriga AND " & _
                 "tab2.codditt = " & CStrSQL(.Item("codditt")) & " AND tab2.mm_tipork = " & CStrSQL(.Item("et_tipork")) & " AND tab2.mm_anno = " & _
                 NTSCInt(.Item("et_anno")) & " AND tab2.mm_serie = " & CStrSQL(.Item("et_serie")) & " AND tab2.mm_numdoc = " & NTSCInt(.Item("et_numdoc")) & _
                 " AND tab2.mm_quant >= tab2." & IIf(NTSCStr(.Item("et_tipork")) = "W", "mm_nprquaeva", "mm_inarquaeva").ToString & " AND tab2.mm_ornum > 0"

          If dbConn Is Nothing Then
            Execute(sSQL, , dbCM)
          Else
            Execute(sSQL, , dbConn)
          End If

          ' Same calculation as the quantity update, applied to packages: mm_colli minus the
          ' evaded packages column, subtracted from mo_colpre.
          sSQL = "UPDATE movord SET mo_colpre = mo_colpre - (SELECT SUM(tab3.mm_colli - tab3." & IIf(NTSCStr(.Item("et_tipork")) = "W", "mm_nprcoleva", "mm_inarcoleva").ToString & ") " & _
                 "FROM movprb tab3 WHERE tab3.codditt = tab2.codditt AND tab3.mm_tipork = tab2.mm_tipork AND tab3.mm_anno = tab2.mm_anno AND " & _
                 "tab3.mm_serie = tab2.mm_serie AND tab3.mm_numdoc = tab2.mm_numdoc AND tab3.mm_ortipo = tab2.mm_ortipo AND tab3.mm_oranno = " & _
                 "tab2.mm_oranno AND tab3.mm_orserie = tab2.mm_orserie AND tab3.mm_ornum = tab2.mm_ornum AND tab3.mm_orriga = tab2.mm_orriga " & _
                 "AND tab3.mm_colli >= tab3." & IIf(NTSCStr(.Item("et_tipork")) = "W", "mm_nprcoleva", "mm_inarcoleva").ToString & _
                 ") FROM movord tab1, movprb tab2  WHERE tab1.codditt = tab2.codditt AND tab1.mo_tipork = tab2.mm_ortipo AND tab1.mo_anno = " & _
                 "tab2.mm_oranno AND tab1.mo_serie = tab2.mm_orserie AND tab1.mo_numord = tab2.mm_ornum AND tab1.mo_riga = tab2.mm_orriga AND " & _
                 "tab2.codditt = " & CStrSQL(.Item("codditt")) & " AND tab2.mm_tipork = " & CStrSQL(.Item("et_tipork")) & " AND tab2.mm_anno = " & _
                 NTSCInt(.Item("et_anno")) & " AND tab2.mm_serie = " & CStrSQL(.Item("et_serie")) & " AND tab2.mm_numdoc = " & NTSCInt(.Item("et_numdoc")) & _
                 " AND tab2.mm_colli >= tab2." & IIf(NTSCStr(.Item("et_tipork")) = "W", "mm_nprcoleva", "mm_inarcoleva").ToString & " AND tab2.mm_ornum > 0"
          If dbConn Is Nothing Then
            Execute(sSQL, , dbCM)
          Else
            Execute(sSQL, , dbConn)
          End If
        End If

        ' The deletions come last because every earlier step reads movprb rows of this document.
        ' Removing them first would leave the order updates with nothing to match.
        sSQL = "DELETE FROM keyprb WHERE codditt = " & CStrSQL(.Item("codditt")) & " AND km_tipork = " & CStrSQL(.Item("et_tipork")) & " AND km_anno = " & _
               NTSCInt(.Item("et_anno")) & " AND km_serie = " & CStrSQL(.Item("et_serie")) & " AND km_numdoc = " & NTSCInt(.Item("et_numdoc"))
        If dbConn Is Nothing Then
          Execute(sSQL, , dbCM)
        Else
          Execute(sSQL, , dbConn)
        End If

        sSQL = "DELETE FROM movprb WHERE codditt = " & CStrSQL(.Item("codditt")) & " AND mm_tipork = " & CStrSQL(.Item("et_tipork")) & " AND mm_anno = " & _
               NTSCInt(.Item("et_anno")) & " AND mm_serie = " & CStrSQL(.Item("et_serie")) & " AND mm_numdoc = " & NTSCInt(.Item("et_numdoc"))
        If dbConn Is Nothing Then
          Execute(sSQL, , dbCM)
        Else
          Execute(sSQL, , dbConn)
        End If

        sSQL = "DELETE FROM testprb WHERE codditt = " & CStrSQL(.Item("codditt")) & " AND tm_tipork = " & CStrSQL(.Item("et_tipork")) & " AND tm_anno = " & _
               NTSCInt(.Item("et_anno")) & " AND tm_serie = " & CStrSQL(.Item("et_serie")) & " AND tm_numdoc = " & NTSCInt(.Item("et_numdoc"))
        If dbConn Is Nothing Then
          Execute(sSQL, , dbCM)
        Else
          Execute(sSQL, , dbConn)
        End If

        sSQL = "DELETE FROM testprbc WHERE codditt = " & CStrSQL(.Item("codditt")) & " AND tm_tipork = " & CStrSQL(.Item("et_tipork")) & " AND tm_anno = " & _
               NTSCInt(.Item("et_anno")) & " AND tm_serie = " & CStrSQL(.Item("et_serie")) & " AND tm_numdoc = " & NTSCInt(.Item("et_numdoc"))
        If dbConn Is Nothing Then
          Execute(sSQL, , dbCM)
        Else
          Execute(sSQL, , dbConn)
        End If
      End With

      ' Commits only the transaction this method opened; a caller-supplied connection is left open
      ' and uncommitted.
      If dbConn Is Nothing Then
        ChiudiTrans()
        dbCM.Close()
      End If

      Return True
    Catch ex As Exception
      ' The dbCM check covers a failure inside ApriDB before any connection exists. With a caller
      ' connection, nothing is rolled back or closed; GestErr reports the error and the method
      ' returns False.
      If dbConn Is Nothing AndAlso dbCM IsNot Nothing Then
        If IsInTrans = True Then AnnullaTrans()
        dbCM.Close()
      End If
      GestErr(ex, Me, "")
      Return False
    End Try
  End Function

#End Region

End Class
