Option Strict Off
Option Explicit On
Imports System.Data.Common

''' <summary>
''' The members the sales-document data class calls beside those of CLDMGDOCU:
''' the size/colour stock update, the bulk inserts, the attachments (allole), the shipment, the
''' automatic accruals, the quality-control plan and a few helpers.
''' </summary>
Partial Public Class CLDVEBOLL
  Inherits CLDMGDOCU

  ''' <summary>
  ''' Posts (nOperaz = 0) or reverses (any other value) one document on the size/colour stock
  ''' (artprotc and its siblings), as AggMovOrdTC does on the order lines: type "W" from its
  ''' movprb lines, every other type from movmag.
  ''' </summary>
  Public Overridable Function AggArtproTC(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer,
                                          ByVal strSerie As String, ByVal lNumdoc As Integer,
                                          ByVal nOperaz As Integer, ByRef dbConn As DbConnection) As Boolean
    If strTipork = "W" Then
      Return AggArtproTC_AggDaMovprb(strDitta, strTipork, nAnno, strSerie, lNumdoc, nOperaz <> 0, dbConn)
    End If
    Return AggArtproTC_AggDaMovmag(strDitta, strTipork, nAnno, strSerie, lNumdoc, nOperaz <> 0, dbConn)
  End Function

  ''' <summary>
  ''' Adds (nSegno 1) or takes off (0) the quantity of one document line that carries a task of
  ''' project management (mm_pmtaskid) to the task's progress (proeseb): strOrig names where the
  ''' line is read (MOVMAG, or MMTRANS: the line still in dttCorpo, not yet written).
  ''' </summary>
  Public Overridable Function AggProesebDaMovmagDao(ByVal strDitta As String, ByVal nSegno As Integer, ByVal strOrig As String,
                                                    ByVal nPar1 As Integer, ByVal strDest As String, ByVal nPar2 As Integer,
                                                    ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                                    ByVal lNumdoc As Integer, ByVal nRiga As Integer, ByVal strDatdoc As String,
                                                    ByRef dbConn As DbConnection, Optional ByVal dttCorpo As DataTable = Nothing) As Boolean
    Dim lTask As Integer = 0
    Dim dQuant As Decimal = 0
    Dim dValore As Decimal = 0
    If strOrig.ToUpper = "MMTRANS" AndAlso dttCorpo IsNot Nothing Then
      Dim dtr() As DataRow = dttCorpo.Select("ec_riga = " & nRiga)
      If dtr.Length = 0 Then Return True
      lTask = NTSCInt(dtr(0)("ec_pmtaskid"))
      dQuant = NTSCDec(dtr(0)("ec_quant"))
      dValore = NTSCDec(dtr(0)("ec_valore"))
    Else
      Dim dtt As DataTable = OpenRecordsetParConn("SELECT mm_pmtaskid, mm_quant, mm_valore FROM movmag WHERE codditt = @p0 AND mm_tipork = @p1" &
                                                  " AND mm_anno = @p2 AND mm_serie = @p3 AND mm_numdoc = @p4 AND mm_riga = @p5",
                                                  dbConn, strDitta, strTipork, nAnno, strSerie, lNumdoc, nRiga)
      If dtt.Rows.Count = 0 Then Return True
      lTask = NTSCInt(dtt.Rows(0)("mm_pmtaskid"))
      dQuant = NTSCDec(dtt.Rows(0)("mm_quant"))
      dValore = NTSCDec(dtt.Rows(0)("mm_valore"))
    End If
    If lTask = 0 Then Return True
    If nSegno = 0 Then
      dQuant = -dQuant
      dValore = -dValore
    End If
    ExecuteParConn("UPDATE proeseb SET pes_quaeva = COALESCE(pes_quaeva, 0) + @p2, pes_valeva = COALESCE(pes_valeva, 0) + @p3," &
                   " pes_datult = @p4 WHERE codditt = @p0 AND pes_esecid = @p1",
                   dbConn, strDitta, lTask, dQuant, dValore, NTSCDate(strDatdoc))
    Return True
  End Function

  ''' <summary>Whether the company posts the automatic accruals of its delivery notes (option BSVEBOLL/OPZIONI/GestStanziamentiAutomatici).</summary>
  Public Overridable Function GestStanziamentiAutomatici(ByVal strDitta As String, ByRef dbConn As DbConnection) As Boolean
    Return CBool(GetSettingBusDitt(strDitta, "BSVEBOLL", "OPZIONI", ".", "GestStanziamentiAutomatici", "0", " ", "0"))
  End Function

  ''' <summary>
  ''' Deletes the accrual entry (prinot) dated strDatreg with number lNumreg; strSoloStanz "S" takes
  ''' only the lines flagged as automatic accruals (pn_flstanz = 'S').
  ''' </summary>
  Public Overridable Function CancellaStanziamentiAutomatici(ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer,
                                                             ByVal strSoloStanz As String, ByRef dbConn As DbConnection) As Boolean
    ExecuteParConn("DELETE FROM prinot WHERE codditt = @p0 AND pn_datreg = @p1 AND pn_numreg = @p2" &
                   If(strSoloStanz = "S", " AND pn_flstanz = 'S'", ""), dbConn, strDitta, NTSCDate(strDatreg), lNumreg)
    Return True
  End Function

  ''' <summary>
  ''' Writes the accrual lines prepared in dttStanz (pn_ columns) to prinot, flagged as automatic
  ''' accruals; nStanz returns how many were written, strTipoCausale and strContoCauPerEs the
  ''' causal's type and account of the first line when the table carries them (xx_tipocaus,
  ''' xx_contocaupes), for the posting of the document that follows.
  ''' </summary>
  Public Overridable Function ScriviStanziamentiAutomatici(ByVal dttStanz As DataTable, ByRef dbConn As DbConnection, ByRef strTipoCausale As String,
                                                           ByRef strContoCauPerEs As String, ByRef nStanz As Integer) As Boolean
    Dim dttDest As DataTable = OpenRecordset("SELECT * FROM prinot WHERE 1 = 0", CLE__APP.DBTIPO.DBAZI, dbConn)
    nStanz = 0
    For Each dtr As DataRow In dttStanz.Rows
      If dtr.RowState = DataRowState.Deleted Then Continue For
      If dttStanz.Columns.Contains("pn_flstanz") Then dtr("pn_flstanz") = "S"
      Execute("INSERT INTO prinot " & GetQueryInsertField(dttStanz, "pn_", , , dttDest) & " VALUES " &
              GetQueryInsertValue(dttStanz, dtr, "pn_", , , dttDest), CLE__APP.DBTIPO.DBAZI, dbConn)
      If nStanz = 0 Then
        If dttStanz.Columns.Contains("xx_tipocaus") Then strTipoCausale = NTSCStr(dtr("xx_tipocaus"))
        If dttStanz.Columns.Contains("xx_contocaupes") Then strContoCauPerEs = NTSCStr(dtr("xx_contocaupes"))
      End If
      nStanz += 1
    Next
    Return True
  End Function

  ''' <summary>
  ''' Finds the quality-control plan (contrda) for a document line: the most specific row that
  ''' fits program, document type, warehouse, account, article, causal and phase (0 or blank
  ''' fits any) and is in force at strDatdoc. Gives its inspection type, sampling plan, quality
  ''' class and level. Returns False when none fits.
  ''' </summary>
  Public Overridable Function CercaContrda(ByVal strDitta As String, ByVal strProg As String, ByVal strTipork As String, ByVal nMagaz As Integer,
                                           ByVal lConto As Integer, ByVal lContoForn As Integer, ByVal strCodart As String, ByVal nCausale As Integer,
                                           ByVal nFase As Integer, ByVal strDatdoc As String, ByVal bObbligatorio As Boolean,
                                           ByRef nCodtConf As Integer, ByRef nCodPCam As Integer, ByRef nCodClaq As Integer, ByRef nCodLivq As Integer,
                                           ByRef dbConn As DbConnection) As Boolean
    Dim dtt As DataTable = OpenRecordsetParConn("SELECT * FROM contrda WHERE codditt = @p0" &
        " AND (cd_prog = @p1 OR cd_prog = ' ') AND (cd_tipork = @p2 OR cd_tipork = ' ') AND (cd_magaz = @p3 OR cd_magaz = 0)" &
        " AND (cd_conto = @p4 OR cd_conto = 0) AND (cd_codart = @p5 OR cd_codart = ' ') AND (cd_causale = @p6 OR cd_causale = 0)" &
        " AND (cd_fase = @p7 OR cd_fase = 0) AND cd_datini <= @p8" &
        " ORDER BY CASE WHEN cd_codart = ' ' THEN 0 ELSE 8 END + CASE WHEN cd_conto = 0 THEN 0 ELSE 4 END" &
        " + CASE WHEN cd_magaz = 0 THEN 0 ELSE 2 END + CASE WHEN cd_causale = 0 THEN 0 ELSE 1 END DESC, cd_datini DESC",
        dbConn, strDitta, strProg, strTipork, nMagaz, If(lConto <> 0, lConto, lContoForn), strCodart, nCausale, nFase, NTSCDate(strDatdoc))
    If dtt.Rows.Count = 0 Then Return False
    nCodtConf = NTSCInt(dtt.Rows(0)("cd_codtconf"))
    nCodPCam = NTSCInt(dtt.Rows(0)("cd_codpcam"))
    nCodClaq = NTSCInt(dtt.Rows(0)("cd_codclaq"))
    nCodLivq = NTSCInt(dtt.Rows(0)("cd_codlivq"))
    Return True
  End Function

  ''' <summary>
  ''' The filter on the document models of dttModelli (their codes, column md_codice or the first):
  ''' " AND tm_modellidoc IN (...)", or "" when there are none. bAnd False gives it without AND.
  ''' </summary>
  Public Overridable Function ComponiInModelloDaDatatable(ByVal dttModelli As DataTable, ByVal bAnd As Boolean) As String
    If dttModelli Is Nothing OrElse dttModelli.Rows.Count = 0 Then Return ""
    Dim strCol As String = If(dttModelli.Columns.Contains("md_codice"), "md_codice", dttModelli.Columns(0).ColumnName)
    Dim lst As New List(Of String)
    For Each dtr As DataRow In dttModelli.Rows
      If dtr.RowState = DataRowState.Deleted Then Continue For
      Dim strCod As String = CStrSQL(NTSCStr(dtr(strCol)))
      If Not lst.Contains(strCod) Then lst.Add(strCod)
    Next
    If lst.Count = 0 Then Return ""
    Return If(bAnd, " AND ", " ") & "tm_modellidoc IN (" & String.Join(", ", lst) & ")"
  End Function

  ''' <summary>
  ''' Converts an amount between the base currency and currency nValuta at the rate dCambio (units
  ''' of currency for one of base): bDaValuta True from the currency to base, False from base to
  ''' the currency; rounded to the decimals of prices (bPrezzo) or amounts when bArrotonda.
  ''' </summary>
  Public Overridable Function ConvImpEurEx(ByVal bDaValuta As Boolean, ByVal dImporto As Decimal, ByVal nValuta As Integer, ByVal oData As Object,
                                           ByVal dCambio As Decimal, ByVal bPrezzo As Boolean, ByVal bArrotonda As Boolean) As Decimal
    If dCambio = 0 Then Return dImporto
    Dim dRis As Decimal = If(bDaValuta, dImporto / dCambio, dImporto * dCambio)
    If bArrotonda Then
      Dim nDec As Integer = If(bPrezzo, If(bDaValuta, oApp.NDecPrzUn, oApp.NDecPrzUnVal), TrovaNdec(If(bDaValuta, 0, nValuta)))
      dRis = Math.Round(dRis, nDec, MidpointRounding.AwayFromZero)
    End If
    Return dRis
  End Function

  ''' <summary>
  ''' Deletes the objects attached to a document (allole, with their texts in allolet): bTutti also
  ''' those of its lines, else only the document's own (ao_rigadoc 0).
  ''' </summary>
  Public Overridable Function DeleteDocAllole(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                              ByVal lNumdoc As Integer, ByVal bTutti As Boolean, ByRef dbConn As DbConnection) As Boolean
    Dim strWhere As String = " WHERE codditt = @p0 AND ao_tipodoc = @p1 AND ao_annodoc = @p2 AND ao_seriedoc = @p3 AND ao_numdoc = @p4" &
                             If(bTutti, "", " AND COALESCE(ao_rigadoc, 0) = 0")
    ExecuteParConn("DELETE FROM allolet WHERE codditt = @p0 AND al_codole IN (SELECT ao_progress FROM allole" & strWhere & ")",
                   dbConn, strDitta, strTipork, nAnno, strSerie, lNumdoc)
    ExecuteParConn("DELETE FROM allole" & strWhere, dbConn, strDitta, strTipork, nAnno, strSerie, lNumdoc)
    Return True
  End Function

  ''' <summary>
  ''' Keeps the customer's signature of a document: the image is written as a PNG file in the
  ''' folder Firme of the company's documents (AscDir) and attached to the document (allole) under
  ''' the name strNomeFile (or one made from the document key) with the description strDescr.
  ''' A signature stored before for the same document is replaced.
  ''' </summary>
  Public Overridable Function MemorizzaFirmaAllole(ByVal strDitta As String, ByVal strTipo As String, ByVal strTipork As String, ByVal nAnno As Integer,
                                                   ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal nRiga As Integer, ByVal lConto As Integer,
                                                   ByVal nPar1 As Integer, ByVal nPar2 As Integer, ByVal nPar3 As Integer, ByVal oFirma As System.Drawing.Image,
                                                   ByVal strNomeFile As String, ByVal strDescr As String, ByRef dbConn As DbConnection) As Boolean
    Dim strCartella As String = System.IO.Path.Combine(oApp.AscDir, "Firme")
    If strNomeFile.Trim = "" Then strNomeFile = "Firma_" & strTipork.Replace(")", "P") & "_" & nAnno & "_" & strSerie.Trim & "_" & lNumdoc & ".png"
    System.IO.Directory.CreateDirectory(strCartella)
    oFirma.Save(System.IO.Path.Combine(strCartella, strNomeFile), System.Drawing.Imaging.ImageFormat.Png)
    Dim strWhere As String = " WHERE codditt = @p0 AND ao_tipo = @p1 AND ao_tipodoc = @p2 AND ao_annodoc = @p3 AND ao_seriedoc = @p4" &
                             " AND ao_numdoc = @p5 AND COALESCE(ao_rigadoc, 0) = @p6 AND ao_nomedoc = @p7"
    ExecuteParConn("DELETE FROM allole" & strWhere, dbConn, strDitta, strTipo, strTipork, nAnno, strSerie, lNumdoc, nRiga, strNomeFile)
    Dim nProgr As Integer = NTSCInt(OpenRecordsetParConn("SELECT MAX(ao_progress) FROM allole WHERE codditt = @p0", dbConn, strDitta).Rows(0)(0)) + 1
    ExecuteParConn("INSERT INTO allole (codditt, ao_progress, ao_tipo, ao_tipodoc, ao_annodoc, ao_seriedoc, ao_numdoc, ao_rigadoc, ao_codchia," &
                   " ao_nomedoc, ao_cartella, ao_descr) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11)",
                   dbConn, strDitta, nProgr, strTipo, strTipork, nAnno, strSerie, lNumdoc, nRiga, lConto, strNomeFile, strCartella, strDescr)
    Return True
  End Function

  ''' <summary>
  ''' Inserts the rows of dtt into strTabella in one statement: the columns with prefix strPrefOrig
  ''' are written under strPrefDest (both blank: every column), only those that dicCampi names
  ''' (the destination's columns) when it is given. True when written.
  ''' </summary>
  Public Overridable Function Execute_BulkInsert(ByVal strTabella As String, ByVal dtt As DataTable, Optional ByVal dbTipo As CLE__APP.DBTIPO = CLE__APP.DBTIPO.DBAZI,
                                                 Optional ByVal strPrefOrig As String = "", Optional ByVal strPrefDest As String = "",
                                                 Optional ByVal dicCampi As Dictionary(Of String, String) = Nothing,
                                                 Optional ByRef dbConn As DbConnection = Nothing) As Boolean
    Dim dttDest As DataTable = Nothing
    If dicCampi IsNot Nothing Then
      dttDest = New DataTable
      For Each strCampo As String In dicCampi.Keys
        dttDest.Columns.Add(strCampo)
      Next
    End If
    Dim lstValori As New List(Of String)
    For Each dtr As DataRow In dtt.Rows
      If dtr.RowState <> DataRowState.Deleted Then lstValori.Add(GetQueryInsertValue(dtt, dtr, strPrefDest, , strPrefOrig, dttDest))
    Next
    If lstValori.Count = 0 Then Return True
    Execute("INSERT INTO " & strTabella & " " & GetQueryInsertField(dtt, strPrefDest, , strPrefOrig, dttDest) & " VALUES " &
            String.Join(", ", lstValori), dbTipo, dbConn)
    dtt.AcceptChanges()
    Return True
  End Function

  ''' <summary>The columns of the destination table dttFieldAlias, by their lower-case name, for Execute_BulkInsert.</summary>
  Public Overridable Function Execute_BulkInsert_ConvertiDttAliasInDizionario(ByVal dttFieldAlias As DataTable) As Dictionary(Of String, String)
    If dttFieldAlias Is Nothing Then Return Nothing
    Dim dic As New Dictionary(Of String, String)
    For Each dc As DataColumn In dttFieldAlias.Columns
      If Not dic.ContainsKey(dc.ColumnName.ToLower) Then dic.Add(dc.ColumnName.ToLower, dc.ColumnName)
    Next
    Return dic
  End Function

  ''' <summary>
  ''' Inserts all the rows of dtt into strTabella in one statement (columns with strPrefix, less
  ''' strEscludi): the number of rows written, -1 when the statement fails.
  ''' </summary>
  Public Overridable Function ExecuteMassiveInsert(ByVal strTabella As String, ByVal dtt As DataTable, ByVal strPrefix As String,
                                                   Optional ByVal strEscludi As String = "", Optional ByRef dbConn As DbConnection = Nothing) As Integer
    Dim lstValori As New List(Of String)
    For Each dtr As DataRow In dtt.Rows
      If dtr.RowState <> DataRowState.Deleted Then lstValori.Add(GetQueryInsertValue(dtt, dtr, strPrefix, strEscludi))
    Next
    If lstValori.Count = 0 Then Return 0
    Try
      Return Execute("INSERT INTO " & strTabella & " " & GetQueryInsertField(dtt, strPrefix, strEscludi) & " VALUES " &
                     String.Join(", ", lstValori), CLE__APP.DBTIPO.DBAZI, dbConn)
    Catch ex As Exception
      Return -1
    End Try
  End Function

  ''' <summary>Rolls back the open transaction, if any, and closes dbConn.</summary>
  Public Overridable Sub NTSAnnullaTrans(ByRef dbConn As DbConnection)
    If IsInTrans Then AnnullaTrans()
    If dbConn IsNot Nothing Then dbConn.Close()
  End Sub

  ''' <summary>
  ''' Whether a document is an intra-EU sale to report: strCessione "S" for a sale, strRettifica
  ''' "S" for a correction of an earlier period (et_intrarettif other than "N"). Sales are the
  ''' invoices and notes issued (A, E, N, S) and the delivery notes to customers (B, M with
  ''' xx_tipo "C").
  ''' </summary>
  Public Overridable Function Intrastat_NCT_DetermimaCessioneAcquistoDaDocumento(ByVal strTipork As String, ByVal strXxTipo As String,
                                                                                 ByVal strIntraRettif As String, ByRef strCessione As String,
                                                                                 ByRef strRettifica As String) As Boolean
    strCessione = "N"
    strRettifica = "N"
    Dim bCessione As Boolean = ("AENS").Contains(strTipork) OrElse (("BM").Contains(strTipork) AndAlso strXxTipo = "C")
    If strTipork = "" OrElse Not bCessione Then Return True
    If strIntraRettif = "N" OrElse strIntraRettif.Trim = "" Then
      strCessione = "S"
    Else
      strRettifica = "S"
    End If
    Return True
  End Function

  ''' <summary>Runs the workflow statements gathered for the document inside its transaction; none: True.</summary>
  Public Overridable Function SalvaWorkFlow(ByVal arQuery As ArrayList, ByRef dbConn As DbConnection) As Boolean
    If arQuery Is Nothing Then Return True
    For Each strQuery As Object In arQuery
      If NTSCStr(strQuery).Trim <> "" Then Execute(NTSCStr(strQuery), CLE__APP.DBTIPO.DBAZI, dbConn)
    Next
    Return True
  End Function

  ''' <summary>
  ''' Deletes the shipment lCodviag (testviag) when no document refers to it any more; False, with
  ''' the reason in strMessErr, when the delete fails.
  ''' </summary>
  Public Overridable Function Spedizione_CancellaSpedizioneNoRighe(ByVal strDitta As String, ByVal lCodviag As Integer, ByRef strMessErr As String,
                                                                   ByRef dbConn As DbConnection) As Boolean
    If lCodviag = 0 Then Return True
    Try
      ExecuteParConn("DELETE FROM testviag WHERE codditt = @p0 AND tv_codviag = @p1" &
                     " AND NOT EXISTS (SELECT 1 FROM testmag WHERE testmag.codditt = @p0 AND testmag.tm_codviag = @p1)",
                     dbConn, strDitta, lCodviag)
      Return True
    Catch ex As Exception
      strMessErr = ex.Message
      Return False
    End Try
  End Function
End Class
