Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports SytaVan.CLN__STD

''' <summary>
''' The data class of the professional fee documents (CLEPABOLL, library BDPABOLL): the document
''' head in testpar and its lines in movpar (key codditt, type, year, series, number), the
''' activities linked to the lines (attpar, LINKPAR in the DataSet), the advance invoices that a
''' later invoice deducts, the F24 form of the withholding tax, and the look-ups the entity makes.
''' Types 1, 6, 2 and 4 share counter P1, type 3 uses P2 and type 5 P3; an advance invoice is a
''' type 1 document with tm_ftacc "S".
''' </summary>
Public Class CLDPABOLL
    Inherits CLD__BASE

    Protected Const WHERE_TM As String = " WHERE codditt = @p0 AND tm_tipork = @p1 AND tm_anno = @p2 AND tm_serie = @p3 AND tm_numdoc = @p4"
    Protected Const WHERE_MM As String = " WHERE codditt = @p0 AND mm_tipork = @p1 AND mm_anno = @p2 AND mm_serie = @p3 AND mm_numdoc = @p4"
    Protected Const CAMPI_LINK As String = "ma_tiporkap, ma_annoap, ma_serieap, ma_numdocap, ma_rigaap, ma_tiporkf, ma_annof, ma_serief, ma_numdocf, ma_rigaf"

#Region " Numerazione "
    ''' <summary>The counter of a document type: P1 for 1, 6, 2 and 4, P2 for 3, P3 for 5.</summary>
    Public Overridable Function TipoNumeratore(ByVal strTipork As String) As String
        Select Case strTipork
            Case "1", "6", "2", "4" : Return "P1"
            Case "3" : Return "P2"
            Case "5" : Return "P3"
        End Select
        Return Left(strTipork, 2)
    End Function

    ''' <summary>The document types that share the counter of strTipork (a number is taken for all of them).</summary>
    Public Overridable Function TipiStessoNumeratore(ByVal strTipork As String) As String()
        Select Case TipoNumeratore(strTipork)
            Case "P1" : Return New String() {"1", "2", "4", "6"}
        End Select
        Return New String() {strTipork}
    End Function

    ''' <summary>
    ''' Whether a document of the same counter family with this year, series and number exists; its
    ''' head (tm_tipork, tm_datdoc, tm_conto) goes to dttOut.
    ''' </summary>
    Public Overridable Function EsisteDoc(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                          ByVal lNumdoc As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            Dim lstPar As New List(Of Object) From {strDitta, nAnno, strSerie, lNumdoc}
            Dim strIn As String = ""
            For Each strTipo As String In TipiStessoNumeratore(strTipork)
                strIn &= IIf(strIn = "", "", ", ").ToString & "@p" & lstPar.Count
                lstPar.Add(strTipo)
            Next
            strSQL = "SELECT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_conto FROM testpar" &
                     " WHERE codditt = @p0 AND tm_anno = @p1 AND tm_serie = @p2 AND tm_numdoc = @p3 AND tm_tipork IN (" & strIn & ")"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lstPar.ToArray)
            Return dttOut.Rows.Count > 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The moment the document was last saved (tm_ultagg); 01/01/1900 when it is not there.</summary>
    Public Overridable Function GetTimeStamp(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Date
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT tm_ultagg FROM testpar" & WHERE_TM
            Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumdoc)
            If dtt.Rows.Count > 0 Then Return NTSCDate(dtt.Rows(0)!tm_ultagg)
            Return NTSCDate(IntSetDate("01/01/1900"))
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The lines of documents of the company (the demo version allows 500).</summary>
    Public Overridable Function GetNrecTot(ByVal strDitta As String) As Integer
        Dim strSQL As String = "SELECT COUNT(*) AS quanti FROM movpar WHERE codditt = @p0"
        Try
            Return NTSCInt(OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta).Rows(0)!quanti)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
#End Region

#Region " Apertura "
    ''' <summary>
    ''' Loads the document into ds: its head as TESTPAR, its lines as MOVPAR (in line order) and the
    ''' activities linked to it as LINKPAR; with bNew the tables are empty, shaped as the database
    ''' tables. TESTPAR and MOVPAR get the description columns (xx_, xxo_) that the entity shows,
    ''' filled for a loaded document. strFlSottoTipo "S" (an advance invoice, opened as type 1)
    ''' becomes the default of tm_ftacc; nOrdrig, the order of the body grid, leaves the lines in
    ''' line order.
    ''' </summary>
    Public Overridable Function ApriDocumento(ByVal strDitta As String, ByVal bNew As Boolean, ByVal strTipoDoc As String, ByVal nAnno As Integer,
                                              ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal strFlSottoTipo As String,
                                              ByRef ds As DataSet, ByVal nOrdrig As Integer) As Boolean
        Dim strSQL As String = ""
        Try
            If ds Is Nothing Then ds = New DataSet
            For Each strTab As String In New String() {"TESTPAR", "MOVPAR", "LINKPAR", "TESTA", "CORPO"}
                If ds.Tables.Contains(strTab) Then ds.Tables.Remove(strTab)
            Next
            Dim strNew As String = IIf(bNew, " AND 1 = 0", "").ToString

            strSQL = "SELECT * FROM testpar" & WHERE_TM & strNew
            Dim dttTesta As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strTipoDoc, nAnno, strSerie, lNumdoc)
            dttTesta.TableName = "TESTPAR"
            If dttTesta.Columns.Contains("tm_ftacc") Then dttTesta.Columns("tm_ftacc").DefaultValue = IIf(strFlSottoTipo = "S", "S", "N")
            For Each strCol As String In New String() {"xx_conto", "xx_tipo", "xx_codpaga", "xx_codbanc", "xx_codcaus", "xx_tipobf", "xx_codcena",
                                                       "xx_codcfam", "xx_commeca", "xx_codrtac", "xx_coddest", "xx_codese", "xx_controp", "xx_dittcli"}
                dttTesta.Columns.Add(strCol, GetType(String)).DefaultValue = ""
            Next
            ds.Tables.Add(dttTesta)

            strSQL = "SELECT * FROM movpar" & WHERE_MM & strNew & " ORDER BY mm_riga"
            Dim dttCorpo As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strTipoDoc, nAnno, strSerie, lNumdoc)
            dttCorpo.TableName = "MOVPAR"
            For Each strCol As String In New String() {"xxo_controp", "xxo_contocontr", "xxo_codiva", "xxo_codcena", "xxo_codcfam", "xxo_commeca"}
                dttCorpo.Columns.Add(strCol, GetType(String)).DefaultValue = ""
            Next
            ds.Tables.Add(dttCorpo)

            Dim strLato As String = IIf(strTipoDoc = "3", "ap", "f").ToString
            strSQL = "SELECT codditt, ma_progr, " & CAMPI_LINK & " FROM attpar WHERE codditt = @p0 AND ma_tipork" & strLato & " = @p1" &
                     " AND ma_anno" & strLato & " = @p2 AND ma_serie" & strLato & " = @p3 AND ma_numdoc" & strLato & " = @p4" & strNew & " ORDER BY ma_progr"
            Dim dttLink As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strTipoDoc, nAnno, strSerie, lNumdoc)
            dttLink.TableName = "LINKPAR"
            ds.Tables.Add(dttLink)

            Dim strDes As String = ""
            For Each dtr As DataRow In dttTesta.Rows
                For Each aDec As String() In New String()() {New String() {"xx_codpaga", "tm_codpaga", "TABPAGA"}, New String() {"xx_codbanc", "tm_codbanc", "TABBANC"},
                                                             New String() {"xx_codcaus", "tm_codcaus", "TABCAUS"}, New String() {"xx_tipobf", "tm_tipobf", "TABTPBF"},
                                                             New String() {"xx_codcena", "tm_codcena", "TABCENA"}, New String() {"xx_codrtac", "tm_codrtac", "TABRTAC"},
                                                             New String() {"xx_controp", "tm_controp", "TABCOVE"}}
                    If dttTesta.Columns.Contains(aDec(1)) AndAlso NTSCInt(dtr(aDec(1))) <> 0 Then
                        strDes = ""
                        ValCodiceDb(NTSCStr(dtr(aDec(1))), strDitta, aDec(2), "N", strDes)
                        dtr(aDec(0)) = strDes
                    End If
                Next
            Next
            For Each dtr As DataRow In dttCorpo.Rows
                If NTSCInt(dtr!mm_controp) <> 0 Then strDes = "" : ValCodiceDb(NTSCStr(dtr!mm_controp), strDitta, "TABCOVE", "N", strDes) : dtr!xxo_controp = strDes
                If NTSCInt(dtr!mm_codiva) <> 0 Then strDes = "" : ValCodiceDb(NTSCStr(dtr!mm_codiva), strDitta, "TABCIVA", "N", strDes) : dtr!xxo_codiva = strDes
                If dttCorpo.Columns.Contains("mm_contocontr") AndAlso NTSCInt(dtr!mm_contocontr) <> 0 Then
                    Dim dttAn As DataTable = OpenRecordsetPar("SELECT an_descr1 FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, NTSCInt(dtr!mm_contocontr))
                    If dttAn.Rows.Count > 0 Then dtr!xxo_contocontr = NTSCStr(dttAn.Rows(0)!an_descr1)
                End If
            Next

            ds.AcceptChanges()
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
#End Region

#Region " Salvataggio "
    ''' <summary>
    ''' Saves the document of ds (TESTA with et_ columns, CORPO with ec_, LINKPAR) in one
    ''' transaction, or deletes it with strState "D". The whole document is written again (the
    ''' entity has accepted its changes before): its old lines and head go, the head and lines of ds
    ''' are inserted, and the activities of LINKPAR are linked to it (those linked before are freed).
    ''' A new document ("N", or imported) takes its number from the counter of its type unless the
    ''' operator chose another one (bProgrCambiato): when the counter has gone past it meanwhile,
    ''' nothing is saved, et_numdoc gets the next free number and strMsg starts with "*N*".
    ''' </summary>
    Public Overridable Function SalvaDocumento(ByRef ds As DataSet, ByVal strState As String, ByRef bProgrCambiato As Boolean,
                                               ByVal bNuovoDaImportExport As Boolean, ByVal dtInizEser As Date, ByRef strMsg As String) As Boolean
        Dim dbConn As DbConnection = Nothing
        Dim strSQL As String = ""
        Try
            strMsg = ""
            Dim dtrT As DataRow = ds.Tables("TESTA").Rows(0)
            Dim strDitta As String = NTSCStr(dtrT!codditt)
            Dim strTipork As String = NTSCStr(dtrT!et_tipork)
            Dim nAnno As Integer = NTSCInt(dtrT!et_anno)
            Dim strSerie As String = NTSCStr(dtrT!et_serie)
            Dim lNumdoc As Integer = NTSCInt(dtrT!et_numdoc)
            Dim strTipoNum As String = TipoNumeratore(strTipork)

            dbConn = ApriDB(CLE__APP.DBTIPO.DBAZI)
            ApriTrans(dbConn)

            If strState = "N" OrElse bNuovoDaImportExport Then
                If bNuovoDaImportExport AndAlso Not bProgrCambiato AndAlso lNumdoc <> LegNuma(strDitta, strTipoNum, strSerie, nAnno, True, dbConn) Then bProgrCambiato = True
                Dim dttEsiste As DataTable = Nothing
                If Not bProgrCambiato Then
                    Dim strErr As String = ""
                    If LegNuma(strDitta, strTipoNum, strSerie, nAnno, False, dbConn) >= lNumdoc OrElse
                       AggNuma(strDitta, strTipoNum, strSerie, nAnno, lNumdoc, True, True, strErr, dbConn) <> lNumdoc Then
                        AnnullaTrans()
                        dtrT!et_numdoc = LegNuma(strDitta, strTipoNum, strSerie, nAnno, True, dbConn)
                        strMsg = "*N*Il numero |" & lNumdoc & "| è già stato assegnato: il documento prende il numero |" & NTSCInt(dtrT!et_numdoc) & "|. Salvare di nuovo."
                        Return False
                    End If
                End If
                strSQL = "SELECT tm_tipork FROM testpar WHERE codditt = @p0 AND tm_anno = @p1 AND tm_serie = @p2 AND tm_numdoc = @p3 AND tm_tipork IN ('" &
                         String.Join("', '", TipiStessoNumeratore(strTipork)) & "')"
                If OpenRecordsetParConn(strSQL, dbConn, strDitta, nAnno, strSerie, lNumdoc).Rows.Count > 0 Then
                    AnnullaTrans()
                    strMsg = "Esiste già un documento con anno |" & nAnno & "|, serie '|" & strSerie & "|' e numero |" & lNumdoc & "|."
                    Return False
                End If
            Else
                ExecuteParConn("DELETE FROM movpar" & WHERE_MM, dbConn, strDitta, strTipork, nAnno, strSerie, lNumdoc)
                ExecuteParConn("DELETE FROM testpar" & WHERE_TM, dbConn, strDitta, strTipork, nAnno, strSerie, lNumdoc)
            End If

            ' The activities linked to this document are freed; those of LINKPAR are linked again.
            Dim strLato As String = IIf(strTipork = "3", "ap", "f").ToString
            ExecuteParConn("UPDATE attpar SET ma_tipork" & strLato & " = ' ', ma_anno" & strLato & " = 0, ma_serie" & strLato & " = ' ', ma_numdoc" & strLato &
                           " = 0, ma_riga" & strLato & " = 0 WHERE codditt = @p0 AND ma_tipork" & strLato & " = @p1 AND ma_anno" & strLato & " = @p2" &
                           " AND ma_serie" & strLato & " = @p3 AND ma_numdoc" & strLato & " = @p4", dbConn, strDitta, strTipork, nAnno, strSerie, lNumdoc)

            If strState <> "D" Then
                InserisciRiga("testpar", "tm_", "et_", ds.Tables("TESTA"), dtrT, Nothing, dbConn)
                Dim dicChiave As New Dictionary(Of String, Object) From {{"codditt", strDitta}, {"mm_tipork", strTipork}, {"mm_anno", nAnno}, {"mm_serie", strSerie}, {"mm_numdoc", lNumdoc}}
                For Each dtr As DataRow In ds.Tables("CORPO").Rows
                    If dtr.RowState = DataRowState.Deleted Then Continue For
                    InserisciRiga("movpar", "mm_", "ec_", ds.Tables("CORPO"), dtr, dicChiave, dbConn)
                Next
                If ds.Tables.Contains("LINKPAR") Then
                    For Each dtr As DataRow In ds.Tables("LINKPAR").Rows
                        If dtr.RowState = DataRowState.Deleted Then Continue For
                        Dim lstPar As New List(Of Object) From {strDitta, NTSCInt(dtr!ma_progr)}
                        Dim strSet As String = ""
                        For Each strCol As String In CAMPI_LINK.Split(","c)
                            strCol = strCol.Trim
                            strSet &= IIf(strSet = "", "", ", ").ToString & strCol & " = @p" & lstPar.Count
                            If strCol.StartsWith("ma_tipork") OrElse strCol.StartsWith("ma_serie") Then
                                lstPar.Add(IIf(NTSCStr(dtr(strCol)) = "", " ", NTSCStr(dtr(strCol))))
                            Else
                                lstPar.Add(NTSCInt(dtr(strCol)))
                            End If
                        Next
                        ExecuteParConn("UPDATE attpar SET " & strSet & " WHERE codditt = @p0 AND ma_progr = @p1", dbConn, lstPar.ToArray)
                    Next
                End If
            End If

            ChiudiTrans()
            ds.AcceptChanges()
            Return True
        Catch ex As Exception
            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        Finally
            If dbConn IsNot Nothing AndAlso dbConn.State = ConnectionState.Open Then dbConn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Inserts dtr of dtt into strTabella: each column of the table takes the column of dtt with
    ''' strPrefixDs in place of strPrefixDb (tm_flbolli takes et_flboll, as the entity renames it),
    ''' or the value dicFissi gives it; the others keep the database default.
    ''' </summary>
    Protected Overridable Sub InserisciRiga(ByVal strTabella As String, ByVal strPrefixDb As String, ByVal strPrefixDs As String, ByVal dtt As DataTable,
                                            ByVal dtr As DataRow, ByVal dicFissi As Dictionary(Of String, Object), ByVal dbConn As DbConnection)
        Dim dttStru As DataTable = OpenRecordsetParConn("SELECT * FROM " & strTabella & " WHERE 1 = 0", dbConn)
        Dim strCol As String = "", strVal As String = ""
        Dim lstPar As New List(Of Object)
        For Each dc As DataColumn In dttStru.Columns
            Dim strNome As String = dc.ColumnName.ToLower
            Dim oVal As Object = Nothing
            Dim bTrovato As Boolean = True
            If dicFissi IsNot Nothing AndAlso dicFissi.ContainsKey(strNome) Then
                oVal = dicFissi(strNome)
            ElseIf strNome = "tm_flbolli" AndAlso dtt.Columns.Contains("et_flboll") Then
                oVal = dtr("et_flboll")
            ElseIf strNome.StartsWith(strPrefixDb) AndAlso dtt.Columns.Contains(strPrefixDs & strNome.Substring(strPrefixDb.Length)) Then
                oVal = dtr(strPrefixDs & strNome.Substring(strPrefixDb.Length))
            ElseIf dtt.Columns.Contains(strNome) Then
                oVal = dtr(strNome)
            Else
                bTrovato = False
            End If
            If Not bTrovato Then Continue For
            strCol &= IIf(strCol = "", "", ", ").ToString & strNome
            strVal &= IIf(strVal = "", "", ", ").ToString & "@p" & lstPar.Count
            lstPar.Add(If(oVal Is Nothing, DBNull.Value, oVal))
        Next
        ExecuteParConn("INSERT INTO " & strTabella & " (" & strCol & ") VALUES (" & strVal & ")", dbConn, lstPar.ToArray)
    End Sub

    ''' <summary>
    ''' Whether the sales account nControp leads to a ledger account that requires the period of
    ''' economic competence (an_accperi "S"): bObblig. False only when the look-up fails.
    ''' </summary>
    Public Overridable Function SalvaDocumentoTestDataComp(ByVal strDitta As String, ByVal nControp As Integer, ByRef bObblig As Boolean) As Boolean
        Dim strSQL As String = ""
        Try
            bObblig = False
            strSQL = "SELECT an_accperi FROM tabcove INNER JOIN anagra ON tabcove.codditt = anagra.codditt AND tabcove.tb_concove = anagra.an_conto" &
                     " WHERE tabcove.codditt = @p0 AND tabcove.tb_codcove = @p1 AND an_accperi = 'S'"
            bObblig = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, nControp).Rows.Count > 0
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
#End Region

#Region " Ricerca e stampa "
    ''' <summary>
    ''' The documents of type strTipork, year nAnno and series strSerie within the account, date and
    ''' document type ranges (a bound of 0 or "" is open), with the reference strRiferim in their
    ''' reference (when given) and the entry number lNumpar (when not 0); table ZOOM.
    ''' </summary>
    Public Overridable Function ZoomSedoc(ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                          ByVal lContoDa As Integer, ByVal lContoA As Integer, ByVal strDataDa As String, ByVal strDataA As String,
                                          ByVal nTipobfDa As Integer, ByVal nTipobfA As Integer, ByVal strRiferim As String, ByVal lNumpar As Integer,
                                          ByVal strDitta As String) As DataSet
        Dim strSQL As String = ""
        Try
            Dim lstPar As New List(Of Object) From {strDitta, strTipork, nAnno, strSerie}
            strSQL = "SELECT testpar.tm_tipork, testpar.tm_anno, testpar.tm_serie, testpar.tm_numdoc, testpar.tm_datdoc, testpar.tm_conto, anagra.an_descr1," &
                     " testpar.tm_tipobf, testpar.tm_riferim, testpar.tm_numpar, testpar.tm_totdoc" &
                     " FROM testpar LEFT JOIN anagra ON testpar.codditt = anagra.codditt AND testpar.tm_conto = anagra.an_conto" &
                     " WHERE testpar.codditt = @p0 AND testpar.tm_tipork = @p1 AND testpar.tm_anno = @p2 AND testpar.tm_serie = @p3"
            If lContoDa <> 0 Then strSQL &= " AND testpar.tm_conto >= @p" & lstPar.Count : lstPar.Add(lContoDa)
            If lContoA <> 0 Then strSQL &= " AND testpar.tm_conto <= @p" & lstPar.Count : lstPar.Add(lContoA)
            If NTSCStr(strDataDa).Trim <> "" Then strSQL &= " AND testpar.tm_datdoc >= @p" & lstPar.Count : lstPar.Add(NTSCDate(strDataDa))
            If NTSCStr(strDataA).Trim <> "" Then strSQL &= " AND testpar.tm_datdoc <= @p" & lstPar.Count : lstPar.Add(NTSCDate(strDataA))
            If nTipobfDa <> 0 Then strSQL &= " AND testpar.tm_tipobf >= @p" & lstPar.Count : lstPar.Add(nTipobfDa)
            If nTipobfA <> 0 Then strSQL &= " AND testpar.tm_tipobf <= @p" & lstPar.Count : lstPar.Add(nTipobfA)
            If NTSCStr(strRiferim).Trim <> "" Then strSQL &= " AND testpar.tm_riferim LIKE @p" & lstPar.Count : lstPar.Add("%" & strRiferim.Trim & "%")
            If lNumpar <> 0 Then strSQL &= " AND testpar.tm_numpar = @p" & lstPar.Count : lstPar.Add(lNumpar)
            strSQL &= " ORDER BY testpar.tm_numdoc"
            Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lstPar.ToArray)
            dtt.TableName = "ZOOM"
            Dim ds As New DataSet
            ds.Tables.Add(dtt)
            Return ds
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The query that prints the document: head, customer and lines, in line order.</summary>
    Public Overridable Function GetQueryStampaPdf(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As String
        Return "SELECT testpar.*, movpar.*, anagra.an_descr1, anagra.an_descr2, anagra.an_indir, anagra.an_cap, anagra.an_citta, anagra.an_prov," &
               " anagra.an_pariva, anagra.an_codfis FROM (testpar INNER JOIN movpar ON testpar.codditt = movpar.codditt AND testpar.tm_tipork = movpar.mm_tipork" &
               " AND testpar.tm_anno = movpar.mm_anno AND testpar.tm_serie = movpar.mm_serie AND testpar.tm_numdoc = movpar.mm_numdoc)" &
               " LEFT JOIN anagra ON testpar.codditt = anagra.codditt AND testpar.tm_conto = anagra.an_conto" &
               " WHERE testpar.codditt = " & CStrSQL(strDitta) & " AND testpar.tm_tipork = " & CStrSQL(strTipork) & " AND testpar.tm_anno = " & nAnno &
               " AND testpar.tm_serie = " & CStrSQL(strSerie) & " AND testpar.tm_numdoc = " & lNumdoc & " ORDER BY movpar.mm_riga"
    End Function

    ''' <summary>The query of the document merged into the Word letter: as the print one.</summary>
    Public Overridable Function GetQueryStampaWord(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As String
        Return GetQueryStampaPdf(strDitta, strTipork, nAnno, strSerie, lNumdoc)
    End Function
#End Region

#Region " Acconti "
    ''' <summary>
    ''' The SQL of what is left of the advance invoice T (a testpar row): the value of its lines
    ''' plus the (negative) lines of the documents that deduct it.
    ''' </summary>
    Protected Overridable Function SqlResiduoAcconto(ByVal strAlias As String) As String
        Return "(ISNULL((SELECT SUM(a.mm_valore) FROM movpar a WHERE a.codditt = " & strAlias & ".codditt AND a.mm_tipork = " & strAlias & ".tm_tipork" &
               " AND a.mm_anno = " & strAlias & ".tm_anno AND a.mm_serie = " & strAlias & ".tm_serie AND a.mm_numdoc = " & strAlias & ".tm_numdoc), 0)" &
               " + ISNULL((SELECT SUM(u.mm_valore) FROM movpar u WHERE u.codditt = " & strAlias & ".codditt AND u.mm_actipo = " & strAlias & ".tm_tipork" &
               " AND u.mm_acanno = " & strAlias & ".tm_anno AND u.mm_acserie = " & strAlias & ".tm_serie AND u.mm_acnum = " & strAlias & ".tm_numdoc), 0))"
    End Function

    ''' <summary>
    ''' The filter of the zoom of the advance invoices that a document of account lConto dated
    ''' strDatdoc may deduct: those of the account, not after that date, with something left.
    ''' </summary>
    Public Overridable Function GetWhereHltmAcconti(ByVal lConto As Integer, ByVal strDatdoc As String) As String
        Return " testpar.tm_conto = " & lConto & " AND testpar.tm_tipork = '1' AND testpar.tm_ftacc = 'S'" &
               " AND testpar.tm_datdoc <= " & CDataSQL(NTSCDate(strDatdoc)) & " AND " & SqlResiduoAcconto("testpar") & " > 0"
    End Function

    ''' <summary>How many advance invoices of account lConto up to strDatdoc have something left (column Records).</summary>
    Public Overridable Function VerificaPresenzaAcconti(ByVal strDitta As String, ByVal lConto As Integer, ByVal strDatdoc As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT COUNT(*) AS Records FROM testpar WHERE codditt = @p0 AND tm_conto = @p1 AND tm_tipork = '1' AND tm_ftacc = 'S'" &
                     " AND tm_datdoc <= @p2 AND " & SqlResiduoAcconto("testpar") & " > 0"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lConto, NTSCDate(strDatdoc))
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' What is left of the advance invoice (strAcTipo, nAcAnno, strAcSerie, lAcNum), in column Resid
    ''' of dttOut, and in ndblTotvale what the document (strTipork, nAnno, strSerie, lNumdoc; 0 for
    ''' a new one) already deducts of it.
    ''' </summary>
    Public Overridable Function GetValevaAcconti(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                                 ByVal lNumdoc As Integer, ByVal strAcTipo As String, ByVal nAcAnno As Integer, ByVal strAcSerie As String,
                                                 ByVal lAcNum As Integer, ByRef dttOut As DataTable, ByRef ndblTotvale As Decimal) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT " & SqlResiduoAcconto("testpar") & " AS Resid FROM testpar" & WHERE_TM
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strAcTipo, nAcAnno, strAcSerie, lAcNum)
            strSQL = "SELECT ISNULL(SUM(mm_valore), 0) AS totvale FROM movpar" & WHERE_MM &
                     " AND mm_actipo = @p5 AND mm_acanno = @p6 AND mm_acserie = @p7 AND mm_acnum = @p8"
            ndblTotvale = NTSCDec(OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumdoc,
                                                   strAcTipo, nAcAnno, strAcSerie, lAcNum).Rows(0)!totvale)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The first line with a value of the advance invoice (its sales account and analytic codes), into dttOut.</summary>
    Public Overridable Function GetContropAccontiPrimaRiga(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                                           ByVal lNumdoc As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT TOP 1 * FROM movpar" & WHERE_MM & " AND mm_valore <> 0 ORDER BY mm_riga"
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumdoc)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The VAT codes of the head of the invoice that a credit note reverses (tm_codiva_1 to 8), into dttOut.</summary>
    Public Overridable Function GetCodivaFattura(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                                 ByVal lNumdoc As Integer, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT tm_codiva_1, tm_codiva_2, tm_codiva_3, tm_codiva_4, tm_codiva_5, tm_codiva_6, tm_codiva_7, tm_codiva_8 FROM testpar" & WHERE_TM
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumdoc)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
#End Region

#Region " Tabelle "
    ''' <summary>The rate of VAT code nCodiva (0 when it is not there).</summary>
    Public Overridable Function AliquotaIva(ByVal nCodiva As Integer) As Decimal
        Dim strSQL As String = "SELECT tb_aliq FROM tabciva WHERE tb_codciva = @p0"
        Try
            Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, nCodiva)
            If dtt.Rows.Count = 0 Then Return 0
            Return NTSCDec(dtt.Rows(0)!tb_aliq)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The VAT of dImponibile at the rate of nCodiva, rounded to nDec decimals: 100 at 22 gives 22.</summary>
    Public Overridable Function CalcolaIva(ByVal dImponibile As Decimal, ByVal nCodiva As Integer, ByVal nDec As Integer) As Decimal
        Return CDec(ArrDbl(CDbl(dImponibile * AliquotaIva(nCodiva) / 100), nDec))
    End Function

    ''' <summary>
    ''' The ledger account that the sales account nControp posts to (tb_concove) and its description;
    ''' False when the sales account is not there or names no account.
    ''' </summary>
    Public Overridable Function ValCodiceTABCOVE(ByVal strDitta As String, ByVal nControp As Integer, ByRef nConto As Integer, ByRef strDescr As String) As Boolean
        Dim strSQL As String = ""
        Try
            nConto = 0 : strDescr = ""
            strSQL = "SELECT tabcove.tb_concove, anagra.an_descr1 FROM tabcove LEFT JOIN anagra ON tabcove.codditt = anagra.codditt AND tabcove.tb_concove = anagra.an_conto" &
                     " WHERE tabcove.codditt = @p0 AND tabcove.tb_codcove = @p1"
            Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, nControp)
            If dtt.Rows.Count = 0 OrElse NTSCInt(dtt.Rows(0)!tb_concove) = 0 Then Return False
            nConto = NTSCInt(dtt.Rows(0)!tb_concove)
            strDescr = NTSCStr(dtt.Rows(0)!an_descr1)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The company's settings of the fee documents (anaditpa) into dttOut (no row when they are not set up).</summary>
    Public Overridable Function ValCodiceAnaditpa(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = "SELECT * FROM anaditpa WHERE codditt = @p0"
        Try
            dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>The company whose general registry code is lCodanag ("" when none).</summary>
    Public Overridable Function GetCodditFromCodanag(ByVal lCodanag As Integer) As String
        Dim strSQL As String = "SELECT codditt FROM tabanaz WHERE tb_azcodanag = @p0 ORDER BY codditt"
        Try
            Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, lCodanag)
            If dtt.Rows.Count = 0 Then Return ""
            Return NTSCStr(dtt.Rows(0)!codditt)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>Whether account lConto has delivery addresses (destdiv).</summary>
    Public Overridable Function IsContoWithDestdiv(ByVal strDitta As String, ByVal lConto As Integer) As Boolean
        Dim strSQL As String = "SELECT TOP 1 dd_conto FROM destdiv WHERE codditt = @p0 AND dd_conto = @p1"
        Try
            Return OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, lConto).Rows.Count > 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>Whether the document type nTipobf posts with a split-payment causal (tabcauc.tb_tipmov "P").</summary>
    Public Overridable Function CheckCausaleSplitPaymentFromTpbf(ByVal strDitta As String, ByVal nTipobf As Integer) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT tabtpbf.tb_codtpbf FROM tabtpbf INNER JOIN tabcauc ON tabtpbf.tb_codcauc = tabcauc.tb_codcauc" &
                     " WHERE tabtpbf.codditt = @p0 AND tabtpbf.tb_codtpbf = @p1 AND tabcauc.tb_tipmov = 'P'"
            Return OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta, nTipobf).Rows.Count > 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function
#End Region

#Region " F24 "
    ''' <summary>
    ''' The tax code strCodTributo of the ERARIO section (codes of that section are numeric) into
    ''' dttOut: no row when it is not there or belongs to another section.
    ''' </summary>
    Public Overridable Function GetTabTribF24(ByVal strCodTributo As String, ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = "SELECT tb_codtrib, tb_destrib FROM tabtrib WHERE tb_codtrib = @p0"
        Try
            Dim strCod As String = NTSCStr(strCodTributo).Trim
            If strCod = "" OrElse Not System.Text.RegularExpressions.Regex.IsMatch(strCod, "^[0-9]{1,6}$") Then
                dttOut = OpenRecordsetPar(strSQL & " AND 1 = 0", CLE__APP.DBTIPO.DBAZI, 0)
            Else
                dttOut = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, CInt(strCod))
            End If
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Writes the payment of the withholding tax of the document dtrET (et_ritenut) into an F24 form
    ''' of year nAnno and month nMese: the ERARIO line with tax code strCodTributo, reference year
    ''' nAnno, progressive lProgF24 and the document in its note (strDenom). A line of lProgF24 that
    ''' is already in a form is written again there; otherwise a new form is made, due strDataVers.
    ''' lProgImodModello1 returns the number of the form.
    ''' </summary>
    Public Overridable Function GeneraF24(ByVal strDitta As String, ByVal dtrET As DataRow, ByVal nAnno As Integer, ByVal nMese As Integer,
                                          ByVal lProgF24 As Integer, ByVal strDataVers As String, ByVal strCodTributo As String,
                                          ByRef lProgImodModello1 As Integer, ByVal strDenom As String) As Boolean
        Dim dbConn As DbConnection = Nothing
        Dim strSQL As String = ""
        Try
            Dim dImporto As Decimal = NTSCDec(dtrET!et_ritenut)
            dbConn = ApriDB(CLE__APP.DBTIPO.DBAZI)
            ApriTrans(dbConn)

            strSQL = "SELECT mf_anno, mf_mese, mf_num FROM movf24 WHERE codditt = @p0 AND mf_sezione = 'E' AND mf_progr = @p1"
            Dim dttEsiste As DataTable = OpenRecordsetParConn(strSQL, dbConn, strDitta, lProgF24)
            If dttEsiste.Rows.Count > 0 Then
                nAnno = NTSCInt(dttEsiste.Rows(0)!mf_anno)
                nMese = NTSCInt(dttEsiste.Rows(0)!mf_mese)
                lProgImodModello1 = NTSCInt(dttEsiste.Rows(0)!mf_num)
                ExecuteParConn("DELETE FROM movf24 WHERE codditt = @p0 AND mf_sezione = 'E' AND mf_progr = @p1", dbConn, strDitta, lProgF24)
            Else
                strSQL = "SELECT ISNULL(MAX(tf_num), 0) AS ultimo FROM testf24 WHERE codditt = @p0 AND tf_anno = @p1 AND tf_mese = @p2"
                lProgImodModello1 = NTSCInt(OpenRecordsetParConn(strSQL, dbConn, strDitta, nAnno, nMese).Rows(0)!ultimo) + 1
                strSQL = "INSERT INTO testf24 (codditt, tf_anno, tf_mese, tf_num, tf_datscad, tf_datpag, tf_totale, tf_conto, tf_definitiva, tf_opnome, tf_ultagg)" &
                         " VALUES (@p0, @p1, @p2, @p3, @p4, ' ', 0, 0, 'N', @p5, @p6)"
                ExecuteParConn(strSQL, dbConn, strDitta, nAnno, nMese, lProgImodModello1, NTSCDate(strDataVers).ToString("dd/MM/yyyy"), oApp.User.Nome, Now)
            End If

            strSQL = "SELECT ISNULL(MAX(mf_riga), 0) AS ultima FROM movf24 WHERE codditt = @p0 AND mf_anno = @p1 AND mf_mese = @p2 AND mf_num = @p3 AND mf_sezione = 'E'"
            Dim nRiga As Integer = NTSCInt(OpenRecordsetParConn(strSQL, dbConn, strDitta, nAnno, nMese, lProgImodModello1).Rows(0)!ultima) + 1
            strSQL = "INSERT INTO movf24 (codditt, mf_anno, mf_mese, mf_num, mf_sezione, mf_riga, mf_codtrib, mf_annorif, mf_rate, mf_importo, mf_progr, mf_note)" &
                     " VALUES (@p0, @p1, @p2, @p3, 'E', @p4, @p5, @p6, ' ', @p7, @p8, @p9)"
            ExecuteParConn(strSQL, dbConn, strDitta, nAnno, nMese, lProgImodModello1, nRiga, strCodTributo.Trim, nAnno, dImporto, lProgF24, Left(strDenom, 255))
            strSQL = "UPDATE testf24 SET tf_totale = (SELECT ISNULL(SUM(mf_importo), 0) FROM movf24 WHERE movf24.codditt = testf24.codditt AND movf24.mf_anno = testf24.tf_anno" &
                     " AND movf24.mf_mese = testf24.tf_mese AND movf24.mf_num = testf24.tf_num) WHERE codditt = @p0 AND tf_anno = @p1 AND tf_mese = @p2 AND tf_num = @p3"
            ExecuteParConn(strSQL, dbConn, strDitta, nAnno, nMese, lProgImodModello1)

            ChiudiTrans()
            Return True
        Catch ex As Exception
            If IsInTrans Then AnnullaTrans()
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        Finally
            If dbConn IsNot Nothing AndAlso dbConn.State = ConnectionState.Open Then dbConn.Close()
        End Try
    End Function
#End Region

End Class
