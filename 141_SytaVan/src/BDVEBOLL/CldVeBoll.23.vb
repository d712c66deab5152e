' These functions work out how much of a source document row is still open, and how much a target
' document has already taken from it. The sources are generation rows in lavcent, advance-payment
' documents, order rows and return rows. Each of the four quantity/value readers first fills
' dttOut with the remaining amounts of the source, then returns early when lNumdoc is 0. Otherwise
' it runs a second aggregate query over the target document's rows that reference the source, and
' hands the sums back through ByRef parameters. The timestamp readers return a header's tm_ultagg,
' or check grid timestamps against movord's mo_ultagg in batches and report False on any mismatch.
' All queries go through OpenRecordset on DBAZI, and every exception is passed to GestErr.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

    'Lettura Quantità_evadibile e progressivi X Evasione dalle Righe di una Transazione, 
    'verificando Progressivi Evasi in precedenza dalle Righe di altre Transazioni, relativi ad Una Transazione di generazione
    '(lce_anno, lce_serie, lce_numdoc, lce_riga riferinti alla transazione delle RigheGen - o - Enasarco)
    'se transazione di Generazione ORDINI
    '(lce_gtipork, lce_ganno, lce_gserie, lce_gnumdoc, lce_griga riferinti alla transazione delle RighePar)
    'se transazione Note Accredito Clienti
    Public Overridable Function GetQuaevaLavcentG(ByVal strDitta As String, ByVal strTipoDoc As String, _
    ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, _
    ByVal strTipoDocG As String, ByVal nAnnoG As Integer, ByVal strSerieG As String, ByVal lNumdocG As Integer, _
    ByVal nRigaG As Integer, ByVal nRigaaG As Integer, _
    ByRef dttOut As DataTable, _
    ByRef QuaEva As Decimal, ByRef QuascaEva As Decimal, _
    ByRef TattEva As Decimal, ByRef TeseEva As Decimal) As Boolean

        Dim strSQL As String = ""
        ' Created before the Try so the Finally block can always call Clear, even when the first
        ' query throws.
        Dim rsData As New DataTable

        Try
            'leggo dalla transazione Generata Quantità_evadibile (lce_qtaes - lce_grqtaeva), Progressivi Evadibili
            '(lce_qtascart - lce_grqtaevasca), (lce_tempatte - lce_grtatteva) e (lce_tempese - lce_grteseeva) delle righieca
            'collegati con la transazione delle righePar e della transazione di Generazione lce_gtipork, lce_ganno, lce_gserie, lce_gnumdoc, lce_griga
            strSQL = "SELECT lce_qtaes - lce_grqtaeva AS QuaDiff, " & _
                        "lce_qtascart - lce_grqtaevasca AS QuascaDiff, " & _
                        "lce_tempatte - lce_grtatteva AS TattDiff, " & _
                        "lce_tempese - lce_grteseeva AS TeseDiff " & _
                        " FROM lavcent WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND lce_tipork = " & CStrSQL(strTipoDocG) & _
                        " AND lce_anno = " & nAnnoG.ToString & _
                        " AND lce_serie = " & CStrSQL(strSerieG) & _
                        " AND lce_numdoc = " & lNumdocG.ToString & _
                        " AND lce_riga = " & nRigaG.ToString & _
                        " AND lce_rigaa = " & nRigaaG.ToString

            ' dttOut gets one row per matching lavcent row, with four raw differences that are not
            ' clamped at zero. For example, lce_qtaes 10 and lce_grqtaeva 4 give QuaDiff 6, but
            ' lce_grqtaeva 12 would give -2.
            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)


            ' With document number 0 the second query is skipped, so QuaEva, QuascaEva, TattEva
            ' and TeseEva keep whatever values the caller passed in.
            If lNumdoc = 0 Then
                Return True
            End If


            'leggo la somma della Quantità_evasa, la somma dei Progressivi evasi in precedenza (lce_qtascart, lce_tempatte, lce_tempese)
            'Sommo i progressivi delle righe e le righe che sono di gestione x generazione doc (Anche se il doc è in Modifica)
            strSQL = "SELECT Sum(lce_qtaes) AS QuaEva, Sum(lce_qtascart) AS QuascaEva, " & _
                        " Sum(lce_tempatte) AS TattEva, Sum(lce_tempese) AS TeseEva " & _
                        " FROM lavcent " & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND lce_tipork = " & CStrSQL(strTipoDoc) & _
                        " AND lce_anno = " & nAnno.ToString & _
                        " AND lce_serie = " & CStrSQL(strSerie) & _
                        " AND lce_numdoc = " & lNumdoc.ToString & _
                        " AND lce_gtipork = " & CStrSQL(strTipoDocG) & _
                        " AND lce_ganno = " & nAnnoG.ToString & _
                        " AND lce_gserie = " & CStrSQL(strSerieG) & _
                        " AND lce_gnumdoc = " & lNumdocG.ToString & _
                        " AND lce_griga = " & nRigaG.ToString & _
                        " AND lce_grigaa = " & nRigaaG.ToString
            ' This sums the target document's rows whose g-reference columns point at the same
            ' generation row. Because there is no GROUP BY, the query yields one row even when
            ' nothing matches, and the sums are then null.
            rsData = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' The first row holds the four sums. They reach the ByRef outputs only through
            ' NTSCDec.
            If rsData.Rows.Count > 0 Then
                QuaEva = NTSCDec(rsData.Rows(0).Item("QuaEva"))
                QuascaEva = NTSCDec(rsData.Rows(0).Item("QuascaEva"))
                TattEva = NTSCDec(rsData.Rows(0).Item("TattEva"))
                TeseEva = NTSCDec(rsData.Rows(0).Item("TeseEva"))
            End If

            ' Only this line and the early exit return True. After the Catch the Function ends
            ' without a Return, so an exception makes it yield the Boolean default, False.
            Return True

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        Finally
            ' Only the local table is cleared. dttOut was assigned a fresh table by OpenRecordset
            ' and stays with the caller.
            rsData.Clear()
        End Try

    End Function


    'Lettura Valore_evadibile e VAlore di Accantonamenti IVA già evasi Di Una Transazione, verificando TotoAccantonamenti
    'Evasi in precedenza dalle Righe di altre Transazioni e relativi a Transazione di Acconti Clienti (lead.mm_acanno, lead.mm_acserie, lead.mm_acnum riferinte alla transazione dell'Acconto)
    Public Overridable Function GetValevaAcconti(ByVal strDitta As String, ByVal strTipoDoc As String, _
    ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, _
    ByVal strTipoDocA As String, ByVal nAnnoA As Integer, ByVal strSerieA As String, ByVal lNumdocA As Integer, _
    ByRef dttOut As DataTable, _
    ByRef ConsidOld As Decimal, ByRef ConsidOldv As Decimal, ByVal nCodiva As Integer) As Boolean

        Dim strSQL As String = ""
        Dim rsData As New DataTable

        ' r walks the grouped rows of dttOut, and each row is adjusted in place.
        Dim r As DataRow

        Try
            'leggo da testmag le Righe (movmag) di Evasione del documento di Acconto (righe di Acconto, mm_tipork, mm_anno, mm_serie, mm_numdoc)
            strSQL = String.Format(" SELECT sum(mm_valore) as Resid, sum(mm_valorev) as Residv, mm_codiva, count(*) as xx_numrighe," & vbCrLf & _
                                  "                         max(tm_accodiva) as tm_accodiva, max(tm_totacceva) as tm_totacceva, max(tm_totaccevav) as tm_totaccevav, " & vbCrLf & _
                                  "                         max(tm_accodiva2) as tm_accodiva2, max(tm_totacceva2) as tm_totacceva2, max(tm_totaccevav2) as tm_totaccevav2, " & vbCrLf & _
                                  "                         max(tm_accodiva3) as tm_accodiva3, max(tm_totacceva3) as tm_totacceva3, max(tm_totaccevav3) as tm_totaccevav3, " & vbCrLf & _
                                  "                         max(tm_accodiva4) as tm_accodiva4, max(tm_totacceva4) as tm_totacceva4, max(tm_totaccevav4) as tm_totaccevav4 " & vbCrLf & _
                                  "                 FROM {0} " & vbCrLf & _
                                  "                 WHERE movmag.codditt = {1}" & vbCrLf & _
                                  "                   And mm_tipork = {2}" & vbCrLf & _
                                  "                   And mm_anno = {3}" & vbCrLf & _
                                  "                   And mm_serie = {4}" & vbCrLf & _
                                  "                   And mm_numdoc = {5}" & vbCrLf & _
                                  "                   And mm_stasino <> 'X'" & vbCrLf & _
                                  "                   And mm_codiva = {6}" & vbCrLf & _
                                  "                 GROUP BY mm_codiva ", _
                          strJoinTestmagMovmag, _
                          CStrSQL(strDitta), _
                          CStrSQL(strTipoDocA), _
                          nAnnoA, _
                          CStrSQL(strSerieA), _
                          lNumdocA, _
                          nCodiva)
            ' Grouping by mm_codiva, after filtering on a single VAT code, yields at most one row.
            ' That row has the summed values of the advance document and its row count, excluding
            ' rows with mm_stasino 'X'. The header slot columns tm_accodiva..4 and their totals
            ' are folded in with MAX so they can sit beside the aggregates.
            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' Each of the four header VAT slots whose code equals the row's mm_codiva has its
            ' already-fulfilled totals subtracted. For example, Resid 1000 with tm_accodiva 22
            ' matching mm_codiva 22 and tm_totacceva 300 leaves Resid 700; Residv is reduced the
            ' same way from tm_totaccevav.
            For Each r In dttOut.Rows
                'l'importo delle Righe di (Versamento) Evasione si intende per l'importo del Precedente indicato nel Documento di ultima variazione
                If NTSCInt(r.Item("mm_codiva")) = NTSCInt(r.Item("tm_accodiva")) Then
                    r.Item("Resid") = NTSCDec(r.Item("Resid")) - NTSCDec(r.Item("tm_totacceva"))
                    r.Item("Residv") = NTSCDec(r.Item("Residv")) - NTSCDec(r.Item("tm_totaccevav"))
                End If

                If NTSCInt(r.Item("mm_codiva")) = NTSCInt(r.Item("tm_accodiva2")) Then
                    r.Item("Resid") = NTSCDec(r.Item("Resid")) - NTSCDec(r.Item("tm_totacceva2"))
                    r.Item("Residv") = NTSCDec(r.Item("Residv")) - NTSCDec(r.Item("tm_totaccevav2"))
                End If

                If NTSCInt(r.Item("mm_codiva")) = NTSCInt(r.Item("tm_accodiva3")) Then
                    r.Item("Resid") = NTSCDec(r.Item("Resid")) - NTSCDec(r.Item("tm_totacceva3"))
                    r.Item("Residv") = NTSCDec(r.Item("Residv")) - NTSCDec(r.Item("tm_totaccevav3"))
                End If

                If NTSCInt(r.Item("mm_codiva")) = NTSCInt(r.Item("tm_accodiva4")) Then
                    r.Item("Resid") = NTSCDec(r.Item("Resid")) - NTSCDec(r.Item("tm_totacceva4"))
                    r.Item("Residv") = NTSCDec(r.Item("Residv")) - NTSCDec(r.Item("tm_totaccevav4"))
                End If
            Next
            ' The subtractions become the rows' current values and the rows leave the Modified
            ' state, so the caller sees plain unchanged rows carrying the residual amounts.
            dttOut.AcceptChanges()

            ' No target document: ConsidOld and ConsidOldv are left as passed in, and only the
            ' residuals in dttOut are meaningful.
            If lNumdoc = 0 Then
                Return True
            End If

            'leggo la somma di Considerato Importo_evaso sia in Valuta_Noni ed in Valuta Cliente
            strSQL = "SELECT Sum(mm_valore) AS ConsidOld, Sum(mm_valorev) AS ConsidOldv, mm_accodiva " & _
                            " FROM movmag " & _
                            " WHERE codditt = " & CStrSQL(strDitta) & _
                            " And mm_tipork = " & CStrSQL(strTipoDoc) & _
                            " And mm_anno = " & nAnno.ToString & _
                            " And mm_serie = " & CStrSQL(strSerie) & _
                            " And mm_numdoc = " & lNumdoc.ToString & _
                            " And mm_actipo = " & CStrSQL(strTipoDocA) & _
                            " And mm_acanno = " & nAnnoA.ToString & _
                            " And mm_acserie = " & CStrSQL(strSerieA) & _
                            " And mm_acnum = " & lNumdocA.ToString & _
                            " And mm_accodiva = " & nCodiva & _
                            " GROUP BY mm_accodiva"
            ' This sums the target document's movmag values that reference this advance document
            ' through the mm_ac columns, for the same VAT code. Because of the GROUP BY, no match
            ' returns zero rows rather than a row of nulls.
            rsData = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' When the target has no matching rows, the Rows.Count check leaves ConsidOld and
            ' ConsidOldv unchanged.
            If rsData.Rows.Count > 0 Then
                ConsidOld = NTSCDec(rsData.Rows(0).Item("ConsidOld"))
                ConsidOldv = NTSCDec(rsData.Rows(0).Item("ConsidOldv"))
            End If

            Return True

        Catch ex As Exception
            ' The exception is logged and control falls out of the Function, so the result is
            ' False.
            Call GestErr(ex, Me, "")
        Finally
            rsData.Clear()
        End Try

    End Function

    'Lettura Quantità evadibile e evasa da ORDINE al Cliente di una Riga di Orcini IMPEGNATI PIù Riferiti allo stesso ORDINE (o ORDINi)
    Public Overridable Function GetQuaevaORDtc(ByVal strDitta As String, ByVal strTipoDoc As String, _
    ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, _
    ByVal strTipoDocORD As String, ByVal nAnnoORD As Integer, ByVal strSerieORD As String, ByVal lNumdocORD As Integer, _
    ByVal nRigaORD As Integer, _
    ByRef QuaEvasa() As Decimal, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""
        Dim rsData As New DataTable
        Dim strTable As String = ""
        Dim n As Integer = 0
        Try
            ' Document types "W" and ")" choose movprb for the second query and the mo_flevapre
            ' flag, and the loop below also subtracts mo_quapreNN for them. Every other type uses
            ' movmag with mo_flevas. The first query always reads movord whatever the choice.
            If strTipoDoc = "W" OrElse strTipoDoc = ")" Then
                strTable = "movprb"
                strSQL = "SELECT mo_flevapre AS Flevas"
            Else
                strTable = "movmag"
                strSQL = "SELECT mo_flevas AS Flevas"
            End If

            ' This builds 24 columns, QuaDiff01 to QuaDiff24; ToString("00") pads n so the names
            ' run mo_quant01..mo_quant24. Each column is clamped at zero: quant 10, quaeva 7 and
            ' quapre 5 give -2, which is returned as 0.
            For n = 1 To 24
                strSQL = strSQL & ", " & _
                             "CASE WHEN mo_quant" & n.ToString("00") & " - mo_quaeva" & n.ToString("00") & IIf(strTipoDoc = "W" Or strTipoDoc = ")", " - mo_quapre" & n.ToString("00"), "").ToString & " < 0 THEN 0 ELSE mo_quant" & n.ToString("00") & " - mo_quaeva" & n.ToString("00") & IIf(strTipoDoc = "W" Or strTipoDoc = ")", " - mo_quapre" & n.ToString("00"), "").ToString & " END as QuaDiff" & n.ToString("00")
            Next
            ' The inner join with movordtc on the full row key keeps only the single order row
            ' given by type, year, series, number and row.
            strSQL = strSQL & _
                       " FROM movord INNER JOIN movordtc ON movordtc.codditt = movord.codditt " & _
                       " And movordtc.mo_tipork = movord.mo_tipork And movordtc.mo_anno = movord.mo_anno " & _
                       " And movordtc.mo_serie = movord.mo_serie And movordtc.mo_numord = movord.mo_numord " & _
                       " And movordtc.mo_riga = movord.mo_riga " & _
                       " WHERE movord.codditt = " & CStrSQL(strDitta) & _
                       " And movord.mo_tipork = " & CStrSQL(strTipoDocORD) & _
                       " And movord.mo_anno = " & nAnnoORD.ToString & _
                       " And movord.mo_serie = " & CStrSQL(strSerieORD) & _
                       " And movord.mo_numord = " & lNumdocORD.ToString & _
                       " And movord.mo_riga = " & nRigaORD.ToString

            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' Without a target document QuaEvasa is not touched, and only the remaining quantities
            ' in dttOut are returned.
            If lNumdoc = 0 Then
                Return True
            End If

            ' Each piece appended below starts with ", ", so the list is later trimmed with
            ' Substring(1) to drop the first comma.
            strSQL = ""

            For n = 1 To 24
                strSQL = strSQL & ", " & _
                             "SUM(mm_qtadis" & n.ToString("00") & ") as QuaEvasa" & n.ToString("00")
            Next

            ' This sums mm_qtadis01..24 of the target document's rows whose order reference
            ' (mm_ortipo..mm_orriga) points at the given order row. It reads movprb or movmag as
            ' chosen above, joined to movmagtc on the full row key.
            strSQL = "SELECT" & strSQL.Substring(1) & _
                               " FROM " & strTable & " INNER JOIN movmagtc ON " & strTable & ".codditt = movmagtc.codditt " & _
                               " And " & strTable & ".mm_tipork = movmagtc.mm_tipork And " & strTable & ".mm_anno = movmagtc.mm_anno " & _
                               " And " & strTable & ".mm_serie = movmagtc.mm_serie And " & strTable & ".mm_numdoc = movmagtc.mm_numdoc " & _
                               " And " & strTable & ".mm_riga = movmagtc.mm_riga " & _
                               " WHERE " & strTable & ".codditt = " & CStrSQL(strDitta) & _
                               " And " & strTable & ".mm_tipork = " & CStrSQL(strTipoDoc) & _
                               " And " & strTable & ".mm_anno = " & nAnno.ToString & _
                               " And " & strTable & ".mm_serie = " & CStrSQL(strSerie) & _
                               " And " & strTable & ".mm_numdoc = " & lNumdoc.ToString & _
                               " And " & strTable & ".mm_ortipo = " & CStrSQL(strTipoDocORD) & _
                               " And " & strTable & ".mm_oranno = " & nAnnoORD.ToString & _
                               " And " & strTable & ".mm_orserie = " & CStrSQL(strSerieORD) & _
                               " And " & strTable & ".mm_ornum = " & lNumdocORD.ToString & _
                               " And " & strTable & ".mm_orriga = " & nRigaORD.ToString
            rsData = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' QuaEvasa is filled at indexes 1 to 24 and index 0 is not written, so the caller must
            ' supply an array with an upper bound of at least 24.
            If rsData.Rows.Count > 0 Then
                For n = 1 To 24
                    QuaEvasa(n) = NTSCDec(rsData.Rows(0).Item("QuaEvasa" & n.ToString("00")))
                Next
            End If


            ' An exception skips this Return, and the Function then yields False after GestErr.
            Return True

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        Finally
            rsData.Clear()
        End Try

    End Function

    'Lettura Quantità evadibile e evasa da RESO da una Riga di NotaAccredito
    Public Overridable Function GetQuaevaNOTAtc(ByVal strDitta As String, ByVal strTipoDoc As String, _
    ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, _
    ByVal strTipoDocNOTA As String, ByVal nAnnoNOTA As Integer, ByVal strSerieNOTA As String, ByVal lNumdocNOTA As Integer, _
    ByVal nRigaNOTA As Integer, _
    ByRef QuaEvasa() As Decimal, ByRef dttOut As DataTable) As Boolean

        Dim n As Integer = 0
        Dim strSQL As String = ""
        Dim rsData As New DataTable

        Try
            ' A note type of "W" picks the mm_npr columns (flag and already-fulfilled quantities).
            ' Any other type picks the mm_inar columns. The source rows are always read from
            ' movprb joined to movmagtc.
            strSQL = "SELECT " & IIf(strTipoDocNOTA = "W", "mm_nprflevas", "mm_inarflevas").ToString

            ' This gives the same 24 zero-clamped differences as for orders, here mm_quantNN minus
            ' the chosen already-fulfilled column.
            For n = 1 To 24
                strSQL = strSQL & ", " & _
                             "CASE WHEN mm_quant" & n.ToString("00") & " - " & IIf(strTipoDocNOTA = "W", "mm_nprquae", "mm_inarquae").ToString & n.ToString("00") & " < 0 THEN 0 ELSE mm_quant" & n.ToString("00") & " - " & IIf(strTipoDocNOTA = "W", "mm_nprquae", "mm_inarquae").ToString & n.ToString("00") & " END as QuaDiff" & n.ToString("00")
            Next
            strSQL = strSQL & _
                                " FROM movprb INNER JOIN movmagtc ON movprb.codditt = movmagtc.codditt AND movprb.mm_tipork = movmagtc.mm_tipork AND movprb.mm_anno = movmagtc.mm_anno AND movprb.mm_serie = movmagtc.mm_serie AND movprb.mm_numdoc = movmagtc.mm_numdoc AND movprb.mm_riga = movmagtc.mm_riga" & _
                                " WHERE movprb.codditt = " & CStrSQL(strDitta) & _
                                " AND movprb.mm_tipork = " & CStrSQL(strTipoDocNOTA) & _
                                " AND movprb.mm_anno = " & nAnnoNOTA & _
                                " AND movprb.mm_serie = " & CStrSQL(strSerieNOTA) & _
                                " AND movprb.mm_numdoc = " & lNumdocNOTA & _
                                " AND movprb.mm_riga = " & nRigaNOTA
            dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' With document number 0, QuaEvasa keeps the caller's values and only dttOut is
            ' filled.
            If lNumdoc = 0 Then
                Return True
            End If

            strSQL = ""
            For n = 1 To 24
                strSQL = strSQL & ", " & _
                             "SUM(mm_qtadis" & n.ToString("00") & ") AS QuaEvasa" & n.ToString("00")
            Next
            ' This sums mm_qtadis01..24 over the target document's movmag rows. The reference
            ' filter appended next narrows it to rows that point back at the note row.
            strSQL = "SELECT" & strSQL.Substring(1) & _
                                " FROM movmag INNER JOIN movmagtc ON movmag.codditt = movmagtc.codditt AND movmag.mm_tipork = movmagtc.mm_tipork AND movmag.mm_anno = movmagtc.mm_anno AND movmag.mm_serie = movmagtc.mm_serie AND movmag.mm_numdoc = movmagtc.mm_numdoc AND movmag.mm_riga = movmagtc.mm_riga" & _
                                " WHERE movmag.codditt = " & CStrSQL(strDitta) & _
                                " AND movmag.mm_tipork = " & CStrSQL(strTipoDoc) & _
                                " AND movmag.mm_anno = " & nAnno & _
                                " AND movmag.mm_serie = " & CStrSQL(strSerie) & _
                                " AND movmag.mm_numdoc = " & lNumdoc
            ' The reference columns follow the same "W" rule as the source columns: mm_np* for
            ' "W", mm_inar* otherwise.
            If strTipoDocNOTA = "W" Then
                strSQL = strSQL & _
                                     " AND movmag.mm_nptipo = " & CStrSQL(strTipoDocNOTA) & _
                                     " AND movmag.mm_npanno = " & nAnnoNOTA & _
                                     " AND movmag.mm_npserie = " & CStrSQL(strSerieNOTA) & _
                                     " AND movmag.mm_npnum = " & lNumdocNOTA & _
                                     " AND movmag.mm_npriga = " & nRigaNOTA
            Else
                strSQL = strSQL & _
                                     " AND movmag.mm_inartipo = " & CStrSQL(strTipoDocNOTA) & _
                                     " AND movmag.mm_inaranno = " & nAnnoNOTA & _
                                     " AND movmag.mm_inarserie = " & CStrSQL(strSerieNOTA) & _
                                     " AND movmag.mm_inarnum = " & lNumdocNOTA & _
                                     " AND movmag.mm_inarriga = " & nRigaNOTA
            End If

            rsData = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If rsData.Rows.Count > 0 Then
                ' Indexes 1 to 24 are written, so the array passed in must reach index 24.
                For n = 1 To 24
                    QuaEvasa(n) = NTSCDec(rsData.Rows(0).Item("QuaEvasa" & n.ToString("00")))
                Next
            End If

            Return True

        Catch ex As Exception
            Call GestErr(ex, Me, "")
            ' Unlike the other readers, this one returns False explicitly after logging the error.
            Return False
        Finally
            rsData.Clear()
            ' The local table is disposed as well as cleared. dttOut is not affected.
            rsData.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Returns the last-update timestamp of one document header, or the 1900-01-01 default when the
    ''' header is not found.
    ''' </summary>
    Public Overridable Function GetTimeStampTestmag(ByVal strDitta As String, ByVal strTipoDoc As String, _
       ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Date

        Dim strSQL As String = ""
        Dim rsData As New DataTable

        Try
            ' The result is preset first, so a header that is not found keeps the 1900 date. An
            ' exception raised after this line also keeps it.
            GetTimeStampTestmag = NTSCDate(IntSetDate("01/01/1900"))

            ' The same type rule applies as in GetQuaevaORDtc: "W" and ")" read testprb, and other
            ' types read testmag.
            strSQL = "SELECT tm_ultagg FROM " & IIf(strTipoDoc = "W" Or strTipoDoc = ")", "testprb", "testmag").ToString & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                " And tm_tipork = " & CStrSQL(strTipoDoc) & _
                                " And tm_anno = " & nAnno & _
                                " And tm_serie = " & CStrSQL(strSerie) & _
                                " And tm_numdoc = " & lNumdoc
            rsData = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If rsData.Rows.Count > 0 Then
                ' When the header exists, its tm_ultagg replaces the default.
                GetTimeStampTestmag = NTSCDate(rsData.Rows(0).Item("tm_ultagg"))
            End If
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try

    End Function

    '********************************************************************
    'Controllo di chiusura di una Evasione di Ordini di Vendita.
    'Inizializzo la lettura di ... Timestamp degli Ordini (xxo_ornum, xxo_orriga, xxo_orultagg) della griglia Doc.Gen. ancora
    'da Esaminare. Appena arrivo a n.50 (per la WhereIN lettura), leggo nell'Array dttOut dei Timestamp presenti su MovOrd lo N.OF
    'Quando Ho esaminato TUTti i Riferimenti a Ordini Impegnati, in base ai Timestamp, ritorno un: VERO se OK; FALSO se non OK 
    Public Overridable Function GetTimeStampTestmagOrdin(ByVal strDitta As String, ByVal dttEc As DataTable, _
                                     ByRef dttOut As DataTable) As Boolean

        ' This query text is either flushed mid-scan at the GoTo or built after the scan ends,
        ' then executed at LeggiTimestamp.
        Dim strSQL As String = ""
        Dim strTestFields As String = ""
        Dim strFldsWhere As String = ""
        Dim aRowsEc() As System.Data.DataRow = Nothing
        Dim aRowsEcTS() As System.Data.DataRow = Nothing
        Dim n As Integer = 0
        Dim strWhereIn As New System.Text.StringBuilder
        ' This is the offset into aRowsEc where the current batch starts. It grows only at the n =
        ' 50 checkpoint of the comparison loop.
        Dim nLoop As Integer = 0

        Try
            'Controllo se vi Sono RIGHE ORDINI da Evadere (Almeno sugli Orcini)...
            aRowsEc = dttEc.Select("ec_ornum > 0")

            If aRowsEc.Length = 0 Then
                Return True
            End If
            'Inizializzazione espressione Select iniziale
            strTestFields = "SELECT mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_ultagg " & _
                            " FROM movord" & _
                            " WHERE codditt = " & CStrSQL(strDitta)
            ' Each pass first gathers OR conditions on the movord key for rows starting at nLoop,
            ' then runs one query, then compares the rows of that range. A new pass begins only
            ' through Continue While.
            While True
                ' Nuova Gestione x Evitare troppe Reitreazioni su SQL (Max 50 Where OR di lettura Timestamp)
                For n = 0 To aRowsEc.Length - 1
                    ' Running past the last grid row ends the scan; any conditions still pending
                    ' are queried below.
                    If n + nLoop >= aRowsEc.Length Then
                        Exit For
                    End If

                    ' Rows whose xxo_orultagg is blank or equals 1900-01-01 get no condition here.
                    ' The comparison loop skips them the same way, so they never cause a False.
                    If NTSCStr(aRowsEc(n + nLoop).Item("xxo_orultagg")).Trim <> "" And
                    NTSCDate(aRowsEc(n + nLoop).Item("xxo_orultagg")) <> #1/1/1900# Then
                        strWhereIn.Append(vbCrLf & "(mo_tipork = " & CStrSQL(aRowsEc(n + nLoop).Item("ec_ortipo")) & _
                            " And mo_anno = " & aRowsEc(n + nLoop).Item("ec_oranno").ToString & _
                            " And mo_serie = " & CStrSQL(aRowsEc(n + nLoop).Item("ec_orserie")) & _
                            " And mo_numord = " & aRowsEc(n + nLoop).Item("ec_ornum").ToString & _
                            " And mo_riga = " & aRowsEc(n + nLoop).Item("ec_orriga").ToString & ") Or ")

                        ' The batch is sent when n reaches 50 on a row that has a timestamp, or on
                        ' the last row. Substring(0, Length - 4) strips the trailing " Or ", so
                        ' "(...) Or " becomes "(...)".
                        If n = 50 Or n + nLoop = aRowsEc.Length - 1 Then
                            strSQL = strTestFields & " And (" & strWhereIn.ToString.Substring(0, strWhereIn.Length - 4) & ")"
                            ' A fresh builder is made so the next batch starts with no conditions.
                            ' The GoTo then jumps past the empty-builder check.
                            strWhereIn = New System.Text.StringBuilder
                            GoTo LeggiTimestamp
                        End If
                    End If
                Next

                'Se non Ho trovato nessun Timestamp Valido (Ordini Capoconto Importati0...
                If strWhereIn.Length = 0 Then
                    Return True
                End If
                ' This line is reached when the scan ran out without hitting a flush point. The
                ' pending conditions are still sent, with the trailing " Or " removed.
                strSQL = strTestFields & " And (" & strWhereIn.ToString.Substring(0, strWhereIn.Length - 4) & ")"

LeggiTimestamp:
                ' This runs Clear on the table the caller passed, so dttOut must already reference
                ' a DataTable. A Nothing argument throws here, is logged, and ends the function
                ' with False.
                dttOut.Clear()
                dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                ' The second walk covers the same positions as the gathering loop. Running past
                ' the last row means every compared row matched, so the result is True.
                For n = 0 To aRowsEc.Length - 1
                    If n + nLoop >= aRowsEc.Length Then
                        Return True
                    End If

                    If NTSCStr(aRowsEc(n + nLoop).Item("xxo_orultagg")).Trim <> "" And
                NTSCDate(aRowsEc(n + nLoop).Item("xxo_orultagg")) <> #1/1/1900# Then
                        ' This finds, in the rows just read, the movord row with the same type,
                        ' year, series, order number and row as the grid row.
                        aRowsEcTS = dttOut.Select("mo_tipork = " & CStrSQL(aRowsEc(n + nLoop).Item("ec_ortipo")) & _
                        " And mo_anno = " & aRowsEc(n + nLoop).Item("ec_oranno").ToString & _
                        " And mo_serie = " & CStrSQL(aRowsEc(n + nLoop).Item("ec_orserie")) & _
                        " And mo_numord = " & aRowsEc(n + nLoop).Item("ec_ornum").ToString & _
                        " And mo_riga = " & aRowsEc(n + nLoop).Item("ec_orriga").ToString)

                        'Confronto il Riferimento alla transazione originale di Impegno con quella attualmente a Database  
                        If aRowsEcTS.Length > 0 Then
                            ' Timestamps within 3 seconds either way count as equal. Grid 10:00:00
                            ' against 10:00:02 in movord passes, while 10:00:05 gives 5 seconds
                            ' and returns False. A grid row with no movord match is not treated as
                            ' a mismatch.
                            If Math.Abs(NTSCDate(aRowsEc(n + nLoop).Item("xxo_orultagg")).Subtract(NTSCDate(aRowsEcTS(0)("mo_ultagg"))).TotalSeconds) > 3 Then
                                Return False
                            End If
                        End If

                        ' The last grid row has been compared without a mismatch, so the loop ends
                        ' and the function reports True.
                        If n + nLoop = aRowsEc.Length - 1 Then
                            Exit While
                        End If

                        ' At the n = 50 checkpoint, if rows remain, nLoop moves ahead by 50. The
                        ' While then restarts and gathers and reads the next batch from that
                        ' offset.
                        If n = 50 Then
                            If n + nLoop < aRowsEc.Length - 1 Then
                                nLoop = nLoop + n
                                Continue While
                            End If
                        End If

                    End If
                Next

                ' The comparison loop finished without reaching a checkpoint or the last row, so
                ' no further batch is read.
                Exit While
            End While

            ' dttOut is emptied before the success result, so the caller gets no leftover movord
            ' rows.
            dttOut.Clear()

            Return True
        Catch ex As Exception
            ' The Function ends without a Return after logging, which yields False.
            Call GestErr(ex, Me, "")
        End Try
    End Function

End Class
