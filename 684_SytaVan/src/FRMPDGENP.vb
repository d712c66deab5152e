Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Linq

''' <summary>
''' The PDF of documents (opened by the toolbar's "Stampa PDF" of FRMVEBOLL, _T, _F and FRMORGSOR, _T, _F). The caller
''' gives in its CLE__CLDP: strPar1 the layout (BSVEBOLL, BSORGSOR: the .rpt of the report folder), strPar2 its record
''' selection with the placeholders |tipork|, |anno|, |serie| and |numero| of one document, strPar4 (else strPar5) the
''' query of the documents to print (their key as tipork/anno/serie/numero, or as the head's columns tm_ or td_ ...),
''' strParam the caption, ctlPar1 the calling window, ctlPar2 the values the layout's formulas take (name, str/num/data,
''' and the key tipork/anno/serie/numdoc of the document they belong to, empty for all). Genera prints each document
''' to its PDF (the report engine's export, CRPE_NET) in the folder chosen (the company's documents' Pdf, AscDir) and
''' gives back bPar5 True (the documents are printed) and bPar4 True when the operator wants them on paper too (the
''' caller prints).
''' Annulla leaves both False.
''' </summary>
Public Class FRMPDGENP
  Inherits FRM__CHIL

  Public dttDoc As DataTable

  Public lbXx_report As NTSLabel
  Public grDoc As NTSGrid
  Public grvDoc As NTSGridView
  Public edCartella As NTSTextBoxStr
  Public ckStampa As NTSCheckBox
  Public WithEvents cmdGenera As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRMPDGENP"
    Text = "Stampa PDF"
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterParent
    MaximizeBox = False
    MinimizeBox = False
    lbXx_report = New NTSLabel With {.Name = "lbXx_report", .AutoSize = False}
    lbXx_report.SetBounds(12, 8, 536, 20)
    grDoc = New NTSGrid With {.Name = "grDoc"}
    grvDoc = New NTSGridView With {.Name = "grvDoc"}
    grDoc.MainView = grvDoc
    grDoc.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {grvDoc})
    grvDoc.GridControl = grDoc
    grvDoc.OptionsBehavior.Editable = False
    For Each c As String() In New String()() {New String() {"tipork", "Tipo"}, New String() {"anno", "Anno"}, New String() {"serie", "Serie"},
        New String() {"numero", "Numero"}, New String() {"conto", "Conto"}, New String() {"xx_file", "PDF"}}
      grvDoc.Columns.Add(New NTSGridColumn With {.Name = c(0), .FieldName = c(0), .Caption = c(1), .Visible = True})
    Next
    grDoc.SetBounds(12, 32, 536, 150)
    Dim lb As New NTSLabel With {.Text = "Cartella dei PDF", .AutoSize = False}
    lb.SetBounds(12, 192, 110, 20)
    edCartella = New NTSTextBoxStr With {.Name = "edCartella"}
    edCartella.SetBounds(126, 190, 422, 20)
    ckStampa = New NTSCheckBox With {.Name = "ckStampa", .Text = "Stampa anche su carta"}
    ckStampa.SetBounds(12, 216, 400, 20)
    cmdGenera = New NTSButton With {.Name = "cmdGenera", .Text = "&Genera"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdGenera.SetBounds(370, 244, 86, 26)
    cmdAnnulla.SetBounds(462, 244, 86, 26)
    Controls.AddRange(New Control() {lbXx_report, grDoc, lb, edCartella, ckStampa, cmdGenera, cmdAnnulla})
    ClientSize = New Size(560, 280)
  End Sub

  ''' <summary>False without the layout, its selection or the query of the documents.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) Then Return False
    Return Param IsNot Nothing AndAlso Param.strPar1.Trim <> "" AndAlso Param.strPar2.Trim <> "" AndAlso (Param.strPar4 & Param.strPar5).Trim <> ""
  End Function

  ''' <summary>The value of the first of the columns named that the row has (the key as each caller's query names it).</summary>
  Private Shared Function Valore(ByVal dtr As DataRow, ByVal ParamArray strCol() As String) As Object
    For Each s As String In strCol
      If dtr.Table.Columns.Contains(s) Then Return dtr(s)
    Next
    Return DBNull.Value
  End Function

  ''' <summary>The PDF of a document: layout, key.</summary>
  Private Function NomeFile(ByVal dtr As DataRow) As String
    Return Path.Combine(edCartella.Text, oCallParams.strPar1.Trim & "_" & NTSCStr(dtr!tipork).Replace(")", "P").Replace("(", "Q") & "_" & NTSCInt(dtr!anno) & "_" &
                        NTSCStr(dtr!serie).Trim & "_" & NTSCInt(dtr!numero) & ".pdf")
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Try
      Text = If(oCallParams.strParam.Trim <> "", oCallParams.strParam & " - PDF", Text)
      lbXx_report.Text = "Layout " & oCallParams.strPar1 & If(oCallParams.strDescr.Trim <> "", " - " & oCallParams.strDescr, "")
      edCartella.Text = Path.Combine(oApp.AscDir, "Pdf")
      dttDoc = New DataTable("DOCUMENTI")
      For Each s As String In New String() {"tipork", "serie", "xx_file"}
        dttDoc.Columns.Add(s, GetType(String))
      Next
      For Each s As String In New String() {"anno", "numero", "conto"}
        dttDoc.Columns.Add(s, GetType(Integer))
      Next
      Dim strQuery As String = If(oCallParams.strPar4.Trim <> "", oCallParams.strPar4, oCallParams.strPar5)
      For Each dtrIn As DataRow In oMenu.oCldMenu.OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI).Rows
        Dim strTipork As String = NTSCStr(Valore(dtrIn, "tipork", "tm_tipork", "td_tipork"))
        Dim nAnno As Integer = NTSCInt(Valore(dtrIn, "anno", "tm_anno", "td_anno"))
        Dim strSerie As String = NTSCStr(Valore(dtrIn, "serie", "tm_serie", "td_serie"))
        Dim lNum As Integer = NTSCInt(Valore(dtrIn, "numero", "tm_numdoc", "td_numord"))
        ' A query of heads and rows (the orders') gives a document once.
        If dttDoc.Select("tipork = " & CStrSQL(strTipork) & " AND anno = " & nAnno & " AND serie = " & CStrSQL(strSerie) & " AND numero = " & lNum).Length > 0 Then Continue For
        Dim dtr As DataRow = dttDoc.Rows.Add(strTipork, strSerie, "", nAnno, lNum, NTSCInt(Valore(dtrIn, "conto", "tm_conto", "td_conto")))
        dtr!xx_file = Path.GetFileName(NomeFile(dtr))
      Next
      dttDoc.AcceptChanges()
      grDoc.DataSource = dttDoc
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The formulas of ctlPar2 that belong to document dtr (those of no document belong to all).</summary>
  Private Sub Formule(ByVal oCrpe As CRPE_NET, ByVal nJob As Integer, ByVal dtr As DataRow)
    Dim dttVal As DataTable = TryCast(oCallParams.ctlPar2, DataTable)
    If dttVal Is Nothing Then Return
    For Each dtrV As DataRow In dttVal.Rows
      If NTSCStr(dtrV!name).Trim = "" Then Continue For
      If dttVal.Columns.Contains("tipork") AndAlso Not IsDBNull(dtrV!tipork) AndAlso
         (NTSCStr(dtrV!tipork) <> NTSCStr(dtr!tipork) OrElse NTSCInt(dtrV!anno) <> NTSCInt(dtr!anno) OrElse
          NTSCStr(dtrV!serie) <> NTSCStr(dtr!serie) OrElse NTSCInt(dtrV!numdoc) <> NTSCInt(dtr!numero)) Then Continue For
      Dim strTesto As String
      If Not IsDBNull(dtrV!str) Then
        strTesto = ConvStrRpt(dtrV!str)
      ElseIf Not IsDBNull(dtrV!num) Then
        strTesto = NTSCDec(dtrV!num).ToString(Globalization.CultureInfo.InvariantCulture)
      ElseIf Not IsDBNull(dtrV!data) Then
        strTesto = "Date(" & NTSCDate(dtrV!data).ToString("yyyy, M, d", Globalization.CultureInfo.InvariantCulture) & ")"
      Else
        strTesto = """"""
      End If
      oCrpe.SetFormula(nJob, NTSCStr(dtrV!name), strTesto)
    Next
  End Sub

  ''' <summary>
  ''' Each document printed by its layout to its PDF (the selection's placeholders taking its key); the caller learns
  ''' that the documents are printed.
  ''' </summary>
  Public Overridable Sub cmdGenera_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGenera.Click
    Try
      ValidaLastControl()
      If dttDoc Is Nothing OrElse dttDoc.Rows.Count = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 684000000000000001, "Nessun documento da stampare."))
        Return
      End If
      Dim strRpt As String = Nothing
      If Directory.Exists(oApp.RptDir) Then
        strRpt = Directory.GetFiles(oApp.RptDir).FirstOrDefault(Function(f) String.Equals(Path.GetFileName(f), oCallParams.strPar1.Trim & ".rpt", StringComparison.OrdinalIgnoreCase))
      End If
      If strRpt Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, 684000000000000002, "Report '|" & Path.Combine(oApp.RptDir, oCallParams.strPar1.Trim & ".rpt") & "|' non trovato."))
        Return
      End If
      Directory.CreateDirectory(edCartella.Text)
      Dim oCrpe As New CRPE_NET With {.oApp = oApp, .oMenu = oMenu}
      For Each dtr As DataRow In dttDoc.Rows
        Dim strFile As String = NomeFile(dtr)
        Dim nJob As Integer = oCrpe.Load(strRpt)
        oCrpe.SetJob(nJob, "Ditta", DittaCorrente)
        oCrpe.SetJob(nJob, "bPrintToVideo", False)
        oCrpe.SetConnection(nJob)
        oCrpe.RecordSelectionFormula(nJob, oCallParams.strPar2.Replace("|tipork|", "'" & NTSCStr(dtr!tipork) & "'").Replace("|anno|", NTSCInt(dtr!anno).ToString) _
                                     .Replace("|serie|", "'" & NTSCStr(dtr!serie) & "'").Replace("|numero|", NTSCInt(dtr!numero).ToString))
        Formule(oCrpe, nJob, dtr)
        Dim nPagine As Integer = 0
        oCrpe.ExportToDiskPdf(nJob, strFile, False, nPagine)
        dtr!xx_file = strFile
      Next
      oCallParams.bPar5 = True
      oCallParams.bPar4 = ckStampa.Checked
      Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
