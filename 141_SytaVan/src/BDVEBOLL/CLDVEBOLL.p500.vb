Option Strict Off
Option Explicit On
Imports System.Data.Common

''' <summary>
''' Members of CLDVEBOLL that 141 CLEVEBOLL calls (written by helper 500): VAT of amounts, the
''' activity-log text of a row, and the data of modules this installation does not hold
''' (declarations of intent, project tasks, retail, ICY link, OSS), which answer that there is
''' nothing to find.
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
    Dim strSQL As String = "SELECT * FROM testmag WHERE codditt = " & CStrSQL(strDitta) & If(strWhere.Trim <> "", " AND " & strWhere, "") &
                           " ORDER BY tm_tipork, tm_anno, tm_serie, tm_numdoc"
    Dim ds As New DataSet
    Dim dtt As DataTable = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI)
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

#Region " Moduli non presenti: nessun dato "
  ''' <summary>The project task group (no project module here: found, nothing to add).</summary>
  Public Overridable Function LegTaskGr(ByVal ParamArray args() As Object) As Boolean
    Return True
  End Function
  Public Overridable Function IdTaskOk(ByVal ParamArray args() As Object) As Boolean
    Return True
  End Function
  Public Overridable Function LegGestCostPadreDao(ByVal strDitta As String, ByVal lCommessa As Integer, ByVal lTaskid As Integer) As String
    Return ""
  End Function
  Public Overridable Function ControllaSalconFratelliDao(ByVal ParamArray args() As Object) As Boolean
    Return True
  End Function
  Public Overridable Function LeggiMP(ByVal ParamArray args() As Object) As Boolean
    Return True
  End Function
  ''' <summary>The destination of the document is abroad while the account is not (destinations are not kept apart here: no).</summary>
  Public Overridable Function DestinazioneDiversaEstera(ByVal ParamArray args() As Object) As Boolean
    Return False
  End Function
  ''' <summary>Declarations of intent (plafond): none are kept here.</summary>
  Public Overridable Function TestDichintNew(ByVal ParamArray args() As Object) As Boolean
    Return True
  End Function
  Public Overridable Function LeggiDatiPlafondDich(ByVal ParamArray args() As Object) As Boolean
    Return True
  End Function
  Public Overridable Function Dichint_CalcolaImportoUsatoCG(ByVal ParamArray args() As Object) As Decimal
    Return 0
  End Function
  Public Overridable Function IsSoggettoconDichiarazioni(ByVal strDitta As String, ByVal lConto As Integer) As Boolean
    Return False
  End Function
  Public Overridable Function GetDichint(ByVal ParamArray args() As Object) As Boolean
    Return True
  End Function
  ''' <summary>The rows of the document may be scorporated (always, here).</summary>
  Public Overridable Function VerificaRecordCorpoPerScorporo(ByVal strDitta As String, ByVal bPar As Boolean) As Boolean
    Return True
  End Function
  ''' <summary>How stock documents link to the declarations (not linked here: "").</summary>
  Public Overridable Function TipoCollegamentoMGDI(ByVal strDitta As String) As String
    Return ""
  End Function
  ''' <summary>The document was made by the point-of-sale program (no retail module here: no).</summary>
  Public Overridable Function IsDocRetail(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean
    Return False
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
  ''' <summary>The ICY link to an external database (not connected here).</summary>
  Public Overridable Function ICY_Connetti(ByVal ParamArray args() As Object) As Boolean
    Return True
  End Function
  Public Overridable Function ICY_ModificaDocOrigine(ByVal ParamArray args() As Object) As Boolean
    Return True
  End Function
  ''' <summary>The OSS/IOSS kind of a series ("": none).</summary>
  Public Overridable Function GettTipoOSS_IOSS(ByVal strDitta As String, ByVal nAnno As Integer, ByVal strSerie As String) As String
    Return ""
  End Function
#End Region
End Class
