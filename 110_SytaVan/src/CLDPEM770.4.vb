' Updates, reads and deletes rows of the curighe table for one company code and one cu_idelab
' value. AssegnaValoriPerc and CancellaRigheSelezionate walk a DataTable and act only on rows
' whose xx_seleziona cell equals "S", running one statement per row. The other methods run a
' single statement that covers every row of the elaboration. Each method declares strSQL before
' its Try, so on any exception the last SQL text built is passed with the error to GestError and
' rethrown as an NTSException.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Data.Common

Partial Public Class CLDPEM770
    Inherits CLD__BASE

#Region "Metodi Database"
    ''' <summary>
    ''' Sets the substitution id and type on the curighe row matched by company, the row's cu_idelab
    ''' and the row's cu_dprogr. cu_bannull becomes 'S' only for type "A" and cu_bsostit becomes 'S'
    ''' only for type "S"; any other type writes 'N' to both. Returns True after all rows are
    ''' processed.
    ''' </summary>
    Public Overridable Function AssegnaValoriPerc(ByVal strDitta As String, ByVal strIdinviosost As String, ByVal strTiposost As String, ByVal dttIn As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            For nRowIterator As Integer = 0 To dttIn.Rows.Count - 1
                Dim rowCurrent As DataRow
                rowCurrent = dttIn.Rows.Item(nRowIterator)
                ' Unselected rows are skipped, so an empty table or one with no "S" rows changes
                ' nothing and still returns True.
                If NTSCStr(rowCurrent.Item("xx_seleziona")) = "S" Then
                    strSQL = "UPDATE curighe SET cu_didinviosost = " & CStrSQL(strIdinviosost) &
                             ", cu_dtiposost = " & CStrSQL(strTiposost) &
                             ", cu_bannull = " & IIf(strTiposost = "A", "'S'", "'N'").ToString() &
                             ", cu_bsostit = " & IIf(strTiposost = "S", "'S'", "'N'").ToString()

                    ' Type "A" also resets every listed cu_h column to 0, NULL, a blank or 'N'.
                    ' For example, "A" yields cu_bannull 'S', cu_bsostit 'N' plus these resets,
                    ' while "S" yields 'N' and 'S' and leaves the cu_h columns as they were.
                    If strTiposost = "A" Then
                        strSQL += ", cu_hcausale = ' ', cu_hanno = 0, cu_hanticip = NULL, cu_htotlordo = 0, cu_hnonsogg = 0, cu_hcodice = 0, cu_haltrinonsogg = 0, cu_himpon = 0, cu_hritacc = 0, cu_hritimp = 0, cu_hritsosp = 0, cu_haddregacc = 0, cu_haddregimp = 0, cu_haddregsosp = 0, cu_haddcomacc = 0, cu_haddcomimp = 0, cu_haddcomsosp = 0, cu_himponprec = 0, cu_hritprec = 0, cu_hprritenutdit = 0, cu_hprritenutper = 0, cu_hsperimb = 0, cu_hritrimb = 0, cu_hcfentreprev = NULL, cu_hentreprev = NULL, cu_hcodenteprev = NULL, cu_hcodiceazienda = NULL, cu_hcategoria = NULL, cu_haltricontrib = 'N', cu_himpaltricontrib = 0, cu_hcontribdovuti = 0, cu_hcontribversati = 0, cu_hsommefallimento = 0, cu_hsommecuratore = 0, cu_hcfaltrisogg = NULL, cu_himponibaltrisogg = 0, cu_hritaccaltrisogg = 0, cu_hritimpaltrisogg = 0, cu_hritsospaltrisogg = 0, cu_haddregaccaltri = 0, cu_haddregimpaltri = 0, cu_haddregsospaltri = 0, cu_haddcomaccaltri = 0, cu_haddcomimpaltri = 0, cu_haddcomsospaltri = 0, cu_hcfpartauton = NULL, cu_hcfpartpressoterzi = NULL, cu_hcfpartesproprio = NULL, cu_hcfdebitoreprinc1 = NULL, cu_hsommeerogate1 = 0, cu_hritenuteoperate1 = 0, cu_hritnonoperate1 = 'N', cu_hcfdebitoreprinc2 = NULL, cu_hsommeerogate2 = 0, cu_hritenuteoperate2 = 0, cu_hritnonoperate2 = 'N', cu_hsommecorrespr = 0, cu_hritenoperespr = 0, cu_hindensommecorr = 0, cu_hindenritenutop = 0, cu_hindenessomme = 0, cu_hindenesritenute = 0, cu_haltreindennsomme = 0, cu_haltreindennritenute = 0"
                    End If
                    ' The WHERE text must be appended after the optional reset columns, because
                    ' the SET list has to be complete before the condition starts.
                    strSQL += " WHERE codditt = " & CStrSQL(strDitta) &
                             " AND cu_idelab = " & NTSCInt(rowCurrent.Item("cu_idelab")) &
                             " AND cu_dprogr = " & NTSCInt(rowCurrent.Item("cu_dprogr"))

                    ' Each selected row is updated by its own Execute and no transaction is opened
                    ' here, so if a later row fails, the updates already run stay in place.
                    Execute(strSQL)
                End If

                rowCurrent = Nothing
            Next nRowIterator

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Writes the same description to all curighe rows of the elaboration for the company; no
    ''' selection flag is involved.
    ''' </summary>
    Public Overridable Function AssegnaDescrizione(ByVal strDitta As String, ByVal lIdelab As Integer, ByVal strDescriz As String) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "UPDATE curighe SET cu_descriz = " & CStrSQL(strDescriz) &
                     " WHERE codditt = " & CStrSQL(strDitta) &
                     " AND cu_idelab = " & lIdelab

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Runs two queries in sequence. The first groups the rows where cu_bannull = 'N' by cu_dprogr
    ''' and cu_dconto, so each returned row is one distinct pair. For example, pairs (1,10), (1,10)
    ''' and (2,10) give lNumeroRecords = 2.
    ''' </summary>
    Public Overridable Function LeggiDatiCURIGHE(ByVal strDitta As String, ByVal lIdelab As Integer, ByRef dttOut As DataTable, ByRef lNumeroRecords As Integer) As Boolean
        Dim strSQL As String = ""
        Try
            lNumeroRecords = 0

            strSQL = "SELECT cu_dprogr FROM curighe WHERE codditt = " & CStrSQL(strDitta) &
                    " AND cu_idelab = " & lIdelab &
                    " AND cu_bannull = 'N'" &
                    " GROUP BY cu_dprogr, cu_dconto"

            dttOut = OpenRecordset(strSQL)

            If dttOut.Rows.Count > 0 Then
                lNumeroRecords = NTSCInt(dttOut.Rows.Count)
            End If

            ' The grouped table is needed only for its row count, so it is released before dttOut
            ' is reassigned.
            dttOut.Clear()
            dttOut.Dispose()

            ' The second query returns one sample row of the elaboration without filtering on
            ' cu_bannull. A True result can therefore come with lNumeroRecords = 0 when every row
            ' is annulled.
            strSQL = "SELECT TOP 1 * FROM curighe" &
                    " WHERE codditt = " & CStrSQL(strDitta) &
                    " AND cu_idelab = " & lIdelab

            dttOut = OpenRecordset(strSQL)

            ' With no row at all, the table is cleared and disposed but still returned through
            ' dttOut, so callers should rely on the False result rather than on dttOut.
            If dttOut.Rows.Count = 0 Then
                dttOut.Clear()
                dttOut.Dispose()

                Return False
            End If

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Writes the same header data to every curighe row of the elaboration in one UPDATE. Every
    ''' string parameter is trimmed, so none may be Nothing. A value that trims to empty is written
    ''' as NULL, and date strings go through CDataSQL.
    ''' </summary>
    Public Overridable Function AggiornaFrontespizio(ByVal strDitta As String, ByVal lIdelab As Integer, ByVal bPersonaFisica As Boolean, ByVal strCodfis As String,
                                    ByVal strCognome As String, ByVal strNome As String, ByVal strComune As String,
                                    ByVal strProv As String, ByVal strCap As String, ByVal strIndir As String,
                                    ByVal strCodatt As String, ByVal strTel As String, ByVal strEmail As String,
                                    ByVal strCodfisappr As String, ByVal nCodcarrappr As Integer,
                                    ByVal strCodfisentedich As String, ByVal strCognrappr As String, ByVal strNomerappr As String,
                                    ByVal bFirma As Boolean, ByVal strDdatfirm As String, ByVal strCodfisinter As String,
                                    ByVal bImpinter As Boolean, ByVal strDatimp As String, ByVal bFirmaimp As Boolean) As Boolean
        Dim strSQL As String = ""
        Try
            ' bPersonaFisica chooses whether strCognome goes to cu_bcognome or to cu_bdenom.
            ' strCognome, strNome, strTel and strEmail are also copied to cu_dcognome, cu_dnome,
            ' cu_dtelef and cu_demail. bFirma and bFirmaimp become 1 or 0, but bImpinter becomes 2
            ' when true and 1 when false. nCodcarrappr is written as a plain number.
            strSQL = "UPDATE curighe SET cu_bcodfis = " & IIf(Not strCodfis.Trim() = "", CStrSQL(NTSCStr(strCodfis)), "NULL").ToString() &
                    ", " & IIf(bPersonaFisica, "cu_bcognome", "cu_bdenom").ToString() & " = " & IIf(Not strCognome.Trim() = "", CStrSQL(NTSCStr(strCognome)), "NULL").ToString() &
                    ", cu_bnome = " & IIf(Not strNome.Trim() = "", CStrSQL(NTSCStr(strNome)), "NULL").ToString() &
                    ", cu_dcomune = " & IIf(Not strComune.Trim() = "", CStrSQL(NTSCStr(strComune)), "NULL").ToString() &
                    ", cu_dprov = " & IIf(Not strProv.Trim() = "", CStrSQL(NTSCStr(strProv)), "NULL").ToString() &
                    ", cu_dcap = " & IIf(Not strCap.Trim() = "", CStrSQL(NTSCStr(strCap)), "NULL").ToString() &
                    ", cu_dindir = " & IIf(Not strIndir.Trim() = "", CStrSQL(NTSCStr(strIndir)), "NULL").ToString() &
                    ", cu_dcodatt = " & IIf(Not strCodatt.Trim() = "", CStrSQL(NTSCStr(strCodatt)), "NULL").ToString() &
                    ", cu_btel = " & IIf(Not strTel.Trim() = "", CStrSQL(NTSCStr(strTel)), "NULL").ToString() &
                    ", cu_bemail = " & IIf(Not strEmail.Trim() = "", CStrSQL(NTSCStr(strEmail)), "NULL").ToString() &
                    ", cu_dcognome = " & IIf(Not strCognome.Trim() = "", CStrSQL(NTSCStr(strCognome)), "NULL").ToString() &
                    ", cu_dnome = " & IIf(Not strNome.Trim() = "", CStrSQL(NTSCStr(strNome)), "NULL").ToString() &
                    ", cu_dtelef = " & IIf(Not strTel.Trim() = "", CStrSQL(NTSCStr(strTel)), "NULL").ToString() &
                    ", cu_demail = " & IIf(Not strEmail.Trim() = "", CStrSQL(NTSCStr(strEmail)), "NULL").ToString() &
                    ", cu_bcodfisappr = " & IIf(Not strCodfisappr.Trim() = "", CStrSQL(NTSCStr(strCodfisappr)), "NULL").ToString() &
                    ", cu_bcodcarrappr = " & CStr(nCodcarrappr) &
                    ", cu_bcodfisentedich = " & IIf(Not strCodfisentedich.Trim() = "", CStrSQL(NTSCStr(strCodfisentedich)), "NULL").ToString() &
                    ", cu_bcognrappr = " & IIf(Not strCognrappr.Trim() = "", CStrSQL(NTSCStr(strCognrappr)), "NULL").ToString() &
                    ", cu_bnomerappr = " & IIf(Not strNomerappr.Trim() = "", CStrSQL(NTSCStr(strNomerappr)), "NULL").ToString() &
                    ", cu_bfirma = " & NTSCInt(IIf(bFirma, 1, 0)) &
                    ", cu_ddatfirm = " & IIf(Not strDdatfirm.Trim() = "", CDataSQL(NTSCStr(strDdatfirm)), "NULL").ToString() &
                    ", cu_bcodfisinter = " & IIf(Not strCodfisinter.Trim() = "", CStrSQL(NTSCStr(strCodfisinter)), "NULL").ToString() &
                    ", cu_bimpinter = " & NTSCInt(IIf(bImpinter, 2, 1)) &
                    ", cu_bdatimp = " & IIf(Not strDatimp.Trim() = "", CDataSQL(NTSCStr(strDatimp)), "NULL").ToString() &
                    ", cu_bfirmaimp = " & NTSCInt(IIf(bFirmaimp, 1, 0)) &
                    " WHERE codditt = " & CStrSQL(strDitta) &
                    " AND cu_idelab = " & lIdelab

            Execute(strSQL)

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Deletes, one statement per selected row, the curighe rows that match the company, the
    ''' lIdelab parameter and the row's cu_dconto, cu_dcodfisdip and cu_dprogr. Unlike
    ''' AssegnaValoriPerc, the elaboration id comes from the parameter and not from the row.
    ''' </summary>
    Public Overridable Function CancellaRigheSelezionate(ByVal strDitta As String, ByVal lIdelab As Integer, ByVal dttIn As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            For nRowIterator As Integer = 0 To dttIn.Rows.Count - 1
                Dim rowCurrent As DataRow
                rowCurrent = dttIn.Rows.Item(nRowIterator)
                If NTSCStr(rowCurrent.Item("xx_seleziona")) = "S" Then
                    strSQL = "DELETE FROM curighe WHERE codditt = " & CStrSQL(strDitta) &
                             " AND cu_idelab = " & lIdelab &
                             " AND cu_dconto = " & NTSCInt(rowCurrent.Item("cu_dconto")) &
                             " AND cu_dcodfisdip = " & CStrSQL(NTSCStr(rowCurrent.Item("cu_dcodfisdip"))) &
                             " AND cu_dprogr = " & NTSCInt(rowCurrent.Item("cu_dprogr"))
                    ' No transaction is opened here, so if a later delete fails, the earlier
                    ' deletes stay in place.
                    Execute(strSQL)
                End If

                rowCurrent = Nothing
            Next nRowIterator

            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
        End Try
    End Function

#End Region

End Class
