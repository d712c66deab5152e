Option Strict Off
Option Explicit On
Imports System.Data.Common

''' <summary>
''' Members of CLDVEBOLL that 141 CLEVEBOLL calls: VAT of amounts, the
''' activity-log text of a row, the declarations of intent (plafond) of a document, a foreign
''' destination, the VAT-inclusive rows of the company, and the members of modules the company's key
''' does not hold (ICY link, OSS/IOSS), which answer as the module being off. The project tasks and the
''' point-of-sale test are the base data class's (CLD__BASE).
''' </summary>
Partial Public Class CLDVEBOLL

  ''' <summary>The rate of VAT code nCodiva (tabciva.tb_aliq), 0 when unknown.</summary>
  Public Overridable Function AliquotaIva(ByVal nCodiva As Integer) As Decimal
    If nCodiva = 0 Then Return 0
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tb_aliq FROM tabciva WHERE tb_codciva = @p0", CLE__APP.DBTIPO.DBAZI, nCodiva)
    If dtt.Rows.Count = 0 Then Return 0
    Return NTSCDec(dtt.Rows(0)(0))
  End Function

  ''' <summary>The VAT of amount dImporto at the rate of nCodiva, rounded to nDec decimals.</summary>
  Public Overridable Function CalcolaIva(ByVal dImporto As Decimal, ByVal nCodiva As Integer, ByVal nDec As Integer) As Decimal
    Return Math.Round(dImporto * AliquotaIva(nCodiva) / 100, nDec, MidpointRounding.AwayFromZero)
  End Function

  ''' <summary>Splits dImportoIvato (VAT included) at the rate of nCodiva into the taxable part dImponib and the VAT dIva.</summary>
  Public Overridable Function Scorporo(ByVal dImportoIvato As Decimal, ByVal nCodiva As Integer, ByRef dImponib As Decimal, ByRef dIva As Decimal, ByVal nDec As Integer) As Boolean
    dImponib = Math.Round(dImportoIvato * 100 / (100 + AliquotaIva(nCodiva)), nDec, MidpointRounding.AwayFromZero)
    dIva = dImportoIvato - dImponib
    Return True
  End Function

  ''' <summary>FatturaProformaEvasa without the table of the invoices found.</summary>
  Public Overridable Function FatturaProformaEvasa(ByVal strDitta As String, ByVal dtrT As DataRow) As Boolean
    Dim dtt As DataTable = Nothing
    Return FatturaProformaEvasa(strDitta, dtrT, dtt)
  End Function

  ''' <summary>CercaContrda outside a transaction.</summary>
  Public Overridable Function CercaContrda(ByVal strDitta As String, ByVal strProg As String, ByVal strTipork As String, ByVal nMagaz As Integer,
                                           ByVal lConto As Integer, ByVal lContoForn As Integer, ByVal strCodart As String, ByVal nCausale As Integer,
                                           ByVal nFase As Integer, ByVal strDatdoc As String, ByVal bObbligatorio As Boolean,
                                           ByRef nCodtConf As Integer, ByRef nCodPCam As Integer, ByRef nCodClaq As Integer, ByRef nCodLivq As Integer) As Boolean
    Dim dbConn As DbConnection = Nothing
    Return CercaContrda(strDitta, strProg, strTipork, nMagaz, lConto, lContoForn, strCodart, nCausale, nFase, strDatdoc, bObbligatorio, nCodtConf, nCodPCam, nCodClaq, nCodLivq, dbConn)
  End Function

  ''' <summary>The columns of row dtr whose name starts with strPrefisso as "column = value" lines, for the activity log.</summary>
  Public Overridable Function ScriviActLogGeneraDatiLog(ByVal dtr As DataRow, ByVal strPrefisso As String) As String
    Dim sb As New System.Text.StringBuilder
    For Each dc As DataColumn In dtr.Table.Columns
      If dc.ColumnName.StartsWith(strPrefisso, StringComparison.OrdinalIgnoreCase) Then sb.AppendLine(dc.ColumnName & " = " & NTSCStr(dtr(dc)))
    Next
    Return sb.ToString
  End Function

  ''' <summary>The documents of strWhere (testmag), page nNumPag of 100 (0: all).</summary>
  Public Overridable Function GetElencoDocumenti(ByVal strDitta As String, ByVal strWhere As String, ByVal nNumPag As Integer) As DataSet
    Dim strSQL As String = "SELECT * FROM testmag WHERE codditt = @p0" & If(strWhere.Trim <> "", " AND " & strWhere, "") &
                           " ORDER BY tm_tipork, tm_anno, tm_serie, tm_numdoc"
    Dim ds As New DataSet
    Dim dtt As DataTable = OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, strDitta)
    If nNumPag > 0 Then
      Dim dttPag As DataTable = dtt.Clone
      For i As Integer = (nNumPag - 1) * 100 To Math.Min(nNumPag * 100, dtt.Rows.Count) - 1
        dttPag.ImportRow(dtt.Rows(i))
      Next
      dtt = dttPag
    End If
    dtt.TableName = "TESTMAG"
    ds.Tables.Add(dtt)
    Return ds
  End Function

#Region " Destinazioni, moduli non presenti "
  ''' <summary>
  ''' Whether destination nCoddest of account lConto (destdiv) lies abroad: its country (dd_stato) is
  ''' given and differs from the company's (tabanaz.tb_azstato).
  ''' </summary>
  Public Overridable Function DestinazioneDiversaEstera(ByVal strDitta As String, ByVal lConto As Integer, ByVal nCoddest As Integer) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT destdiv.dd_stato, tabanaz.tb_azstato FROM destdiv LEFT JOIN tabanaz ON tabanaz.codditt = destdiv.codditt" &
                                            " WHERE destdiv.codditt = @p0 AND dd_conto = @p1 AND dd_coddest = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, lConto, nCoddest)
    If dtt.Rows.Count = 0 OrElse NTSCStr(dtt.Rows(0)!dd_stato).Trim = "" Then Return False
    Return NTSCStr(dtt.Rows(0)!dd_stato).Trim.ToUpper <> NTSCStr(dtt.Rows(0)!tb_azstato).Trim.ToUpper
  End Function
  ''' <summary>Whether declaration of intent strTipo/nAnno/nNumero of account lConto exists (dichint).</summary>
  Public Overridable Function TestDichintNew(ByVal strDitta As String, ByVal strTipo As String, ByVal nAnno As Integer, ByVal nNumero As Integer, ByVal lConto As Integer) As Boolean
    Return OpenRecordsetPar("SELECT di_numero FROM dichint WHERE codditt = @p0 AND di_tipo = @p1 AND di_anno = @p2 AND di_numero = @p3 AND di_conto = @p4",
                            CLE__APP.DBTIPO.DBAZI, strDitta, strTipo, nAnno, nNumero, lConto).Rows.Count > 0
  End Function

  ''' <summary>
  ''' Declaration strTipo/nAnno/nNumero into dsPlafond (table DICHINT) for the plafond check of a document;
  ''' bPlafondFinito when it has no plafond to check (no maximum amount: di_impmaxplaf 0). False when
  ''' there is no such declaration.
  ''' </summary>
  Public Overridable Function LeggiDatiPlafondDich(ByVal strDitta As String, ByVal strTipo As String, ByVal nAnno As Integer, ByVal nNumero As Integer, ByVal bDichint As Boolean,
                                                   ByRef bPlafondFinito As Boolean, ByRef dsPlafond As DataSet, ByVal bMantieniPlafondMG As Boolean, ByVal bDi2Dich As Boolean) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT * FROM dichint WHERE codditt = @p0 AND di_tipo = @p1 AND di_anno = @p2 AND di_numero = @p3", CLE__APP.DBTIPO.DBAZI, strDitta, strTipo, nAnno, nNumero)
    dtt.TableName = "DICHINT"
    dsPlafond = New DataSet
    dsPlafond.Tables.Add(dtt)
    If dtt.Rows.Count = 0 Then Return False
    bPlafondFinito = NTSCDec(dtt.Rows(0)!di_impmaxplaf) = 0
    Return True
  End Function

  ''' <summary>
  ''' The plafond of declaration nAnno/nNumero (type strTipo, "C" a customer's) used in the general ledger:
  ''' the taxables of the journal lines linked to it (prinot pn_dianno/pn_dinumero) of its registers (sales for
  ''' a customer's, purchases for a supplier's) and of exempt VAT codes (VAT type 3, with art. 8c also 2);
  ''' sales lines count with their sign turned, as the declarations program (CLEDIGEDI) counts them.
  ''' </summary>
  Public Overridable Function Dichint_CalcolaImportoUsatoCG(ByVal strDitta As String, ByVal strTipo As String, ByVal nAnno As Integer, ByVal nNumero As Integer,
                                                          ByVal strAnaditacDi2Dich As String, ByVal strTestArt8c As String, ByVal strDatreg As String, ByVal lNumreg As Integer) As Decimal
    Dim dtt As DataTable = OpenRecordsetPar("SELECT SUM(CASE WHEN pn_tregiva IN ('A', 'T') THEN pn_imponib ELSE -pn_imponib END) FROM prinot" &
                                            " INNER JOIN tabciva ON tabciva.tb_codciva = prinot.pn_codiva" &
                                            " WHERE prinot.codditt = @p0 AND pn_dianno = @p1 AND pn_dinumero = @p2 AND pn_tregiva IN " & If(strTipo = "C", "('V', 'C', 'S')", "('A', 'T')") &
                                            " AND tb_tipiva IN " & If(strTestArt8c = "1", "(2, 3)", "(3)"), CLE__APP.DBTIPO.DBAZI, strDitta, nAnno, nNumero)
    Return NTSCDec(dtt.Rows(0)(0))
  End Function

  ''' <summary>Whether account lConto has declarations of intent (dichint) not revoked.</summary>
  Public Overridable Function IsSoggettoconDichiarazioni(ByVal strDitta As String, ByVal lConto As Integer) As Boolean
    Return OpenRecordsetPar("SELECT di_numero FROM dichint WHERE codditt = @p0 AND di_conto = @p1 AND COALESCE(di_revocata, 'N') <> 'S'",
                            CLE__APP.DBTIPO.DBAZI, strDitta, lConto).Rows.Count > 0
  End Function

  ''' <summary>
  ''' The declarations of intent of account lConto (of type strTipo, "T" both) into dsHldi (table DICHINT),
  ''' with the plafond left in xx_residuo (di_impmaxplaf less the used by the ledger and the documents):
  ''' revoked and closed ones only with bRevocate / bChiuse, with bInValidita only those in force on
  ''' strDatval (di_datainval to di_datascad), with bAncheEsaurite also those whose plafond is used up.
  ''' True when there is one.
  ''' </summary>
  Public Overridable Function GetDichint(ByVal strDitta As String, ByVal lConto As Integer, ByVal strTipo As String, ByVal bRevocate As Boolean, ByVal bChiuse As Boolean,
                                         ByVal bInValidita As Boolean, ByVal strDatval As String, ByRef dsHldi As DataSet, ByVal bAncheEsaurite As Boolean,
                                         ByVal bMantieniPlafondMG As Boolean) As Boolean
    Dim strSQL As String = "SELECT dichint.*, CAST(0 AS numeric) AS xx_residuo FROM dichint WHERE codditt = @p0 AND di_conto = @p1"
    Dim lstVal As New List(Of Object)(New Object() {strDitta, lConto})
    If strTipo <> "T" Then strSQL &= " AND di_tipo = @p" & lstVal.Count : lstVal.Add(strTipo)
    If Not bRevocate Then strSQL &= " AND COALESCE(di_revocata, 'N') <> 'S'"
    If Not bChiuse Then strSQL &= " AND COALESCE(di_chiusa, 'N') <> 'S'"
    If bInValidita Then
      strSQL &= " AND COALESCE(di_datainval, @p" & lstVal.Count & ") <= @p" & lstVal.Count & " AND COALESCE(di_datascad, @p" & lstVal.Count & ") >= @p" & lstVal.Count
      lstVal.Add(NTSCDate(strDatval))
    End If
    Dim dtt As DataTable = OpenRecordsetPar(strSQL & " ORDER BY di_anno, di_numero", CLE__APP.DBTIPO.DBAZI, lstVal.ToArray)
    For Each dc As DataColumn In dtt.Columns
      dc.ReadOnly = False
    Next
    ' Whether documents take two declarations, as CLEVEBOLL reads it (anaditac.ac_di2dich).
    Dim dttAnaditac As DataTable = OpenRecordsetPar("SELECT ac_di2dich FROM anaditac WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta)
    Dim strDi2 As String = If(dttAnaditac.Rows.Count > 0, NTSCStr(dttAnaditac.Rows(0)!ac_di2dich), "N")
    For Each dtr As DataRow In dtt.Select()
      Dim strTipoDi As String = NTSCStr(dtr!di_tipo)
      dtr!xx_residuo = NTSCDec(dtr!di_impmaxplaf) - Dichint_CalcolaImportoUsatoCG(strDitta, strTipoDi, NTSCInt(dtr!di_anno), NTSCInt(dtr!di_numero), strDi2, "", "", 0) -
                       Dichint_CalcolaImportoUsatoMG(strDitta, strTipoDi, NTSCInt(dtr!di_anno), NTSCInt(dtr!di_numero), strDi2, "", Nothing, GetScenarioContoFatt(strDitta), bMantieniPlafondMG)
      If Not bAncheEsaurite AndAlso NTSCDec(dtr!di_impmaxplaf) <> 0 AndAlso NTSCDec(dtr!xx_residuo) <= 0 Then dtr.Delete()
    Next
    dtt.AcceptChanges()
    dtt.TableName = "DICHINT"
    dsHldi = New DataSet
    dsHldi.Tables.Add(dtt)
    Return dtt.Rows.Count > 0
  End Function
  ''' <summary>
  ''' Whether the company already holds rows of documents kept VAT included (movmag of a testmag head
  ''' with tm_scorpo "S"): CLEVEBOLL then leaves off, unless it is set, the option that recomputes their
  ''' VAT-included price on a change of VAT code. bPar changes nothing here.
  ''' </summary>
  Public Overridable Function VerificaRecordCorpoPerScorporo(ByVal strDitta As String, ByVal bPar As Boolean) As Boolean
    Return OpenRecordsetPar("SELECT movmag.mm_riga FROM movmag INNER JOIN testmag ON testmag.codditt = movmag.codditt AND testmag.tm_tipork = movmag.mm_tipork" &
                            " AND testmag.tm_anno = movmag.mm_anno AND testmag.tm_serie = movmag.mm_serie AND testmag.tm_numdoc = movmag.mm_numdoc" &
                            " WHERE movmag.codditt = @p0 AND testmag.tm_scorpo = 'S'", CLE__APP.DBTIPO.DBAZI, strDitta).Rows.Count > 0
  End Function
  ''' <summary>
  ''' How stock documents link to the declarations of intent: "S" (customers' and suppliers') when the
  ''' declarations program links them (its option CollegaMGDI, as CLDDIGEDI reads it), else "" (not linked).
  ''' </summary>
  Public Overridable Function TipoCollegamentoMGDI(ByVal strDitta As String) As String
    Return If(NTSCInt(GetSettingBusDitt(strDitta, "BSDIGEDI", "OPZIONI", ".", "CollegaMGDI", "0", " ", "0")) <> 0, "S", "")
  End Function
  ''' <summary>
  ''' Records strCodarfo as account lConto's own code of article strCodart (codarfo). Without
  ''' bMultiforn an account keeps one code per article: when it has another, nothing is written and
  ''' nRet is 0; otherwise nRet is 1 (also when the code is already there).
  ''' </summary>
  Public Overridable Function InserisciCodArfo(ByVal strDitta As String, ByVal lConto As Integer, ByVal strCodart As String, ByVal strCodarfo As String,
                                               ByVal bMultiforn As Boolean, ByRef nRet As Integer) As Boolean
    nRet = 1
    If OpenRecordsetPar("SELECT caf_codart FROM codarfo WHERE codditt = @p0 AND caf_conto = @p1 AND caf_codarfo = @p2", CLE__APP.DBTIPO.DBAZI,
                        strDitta, lConto, strCodarfo).Rows.Count > 0 Then Return True
    If Not bMultiforn AndAlso OpenRecordsetPar("SELECT caf_codarfo FROM codarfo WHERE codditt = @p0 AND caf_conto = @p1 AND caf_codart = @p2", CLE__APP.DBTIPO.DBAZI,
                                               strDitta, lConto, strCodart).Rows.Count > 0 Then
      nRet = 0
      Return True
    End If
    ExecutePar("INSERT INTO codarfo (codditt, caf_conto, caf_codart, caf_codarfo) VALUES (@p0, @p1, @p2, @p3)", CLE__APP.DBTIPO.DBAZI, strDitta, lConto, strCodart, strCodarfo)
    Return True
  End Function
  ''' <summary>
  ''' The intercompany (ICY) link to the database of the company that made document dtrT: the company's
  ''' key does not hold the intercompany module (bModIcy), so there is no other database to reach:
  ''' bAllinIcy False, nothing to run, no connection.
  ''' </summary>
  Public Overridable Function ICY_Connetti(ByVal dtrT As DataRow, ByRef bAllinIcy As Boolean, ByRef strTipoCommand As String, ByRef strQuery As String,
                                           ByRef lConnAzi As Integer, ByRef Cn As System.Data.SqlClient.SqlConnection) As Boolean
    bAllinIcy = False
    strTipoCommand = ""
    strQuery = ""
    lConnAzi = 0
    Cn = Nothing
    Return True
  End Function
  ''' <summary>
  ''' Updates in the other company the document that intercompany document dtrT came from (bPar: on
  ''' save rather than on delete): without the intercompany module (see ICY_Connetti) there is none.
  ''' </summary>
  Public Overridable Function ICY_ModificaDocOrigine(ByVal bPar As Boolean, ByVal dtrT As DataRow, ByVal bAllinIcy As Boolean, ByVal strTipoCommand As String,
                                                     ByVal strQuery As String, ByVal lConnAzi As Integer, ByVal Cn As System.Data.SqlClient.SqlConnection,
                                                     ByRef ds_Cnt_Rag As DataSet) As Boolean
    Return True
  End Function
  ''' <summary>The OSS/IOSS kind of series strSerie of year nAnno: the company's key does not hold the OSS module (bsModOSS), so none ("").</summary>
  Public Overridable Function GettTipoOSS_IOSS(ByVal strDitta As String, ByVal nAnno As Integer, ByVal strSerie As String) As String
    Return ""
  End Function
#End Region
End Class
