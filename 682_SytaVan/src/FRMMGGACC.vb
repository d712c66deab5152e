Option Strict Off
Option Explicit On

''' <summary>
''' The down payments of a delivery note (opened by FRMVEBOLL's cmdAcconti for a DDT, B or M, whose head names its
''' account). The caller gives in its CLE__CLDP: ctlPar1 the document's DataSet (its table ACCONTI, the acconti rows
''' of the note with their xx_ descriptions), lContoCF the account, strTipo/nAnnpar/strAlfpar/lNumpar the note's key
''' and strDatreg its date. The rows are kept on a copy: a down payment typed here is a new row (ac_progr -1, which the
''' save inserts), one of the account's that no note holds yet (left by a note deleted, tied to an order or an
''' invoice) is taken onto this note, one removed leaves it (the save deletes it). Conferma gives back in ctlPar1 the
''' table of the note's down payments, which the caller puts in place of its own; Annulla gives back the rows as they
''' came.
''' </summary>
Public Class FRMMGGACC
  Inherits FRM__CHIL

  Public dttAcconti As DataTable
  Public dttOrig As DataTable

  Public lbXx_documento As NTSLabel
  Public grAcconti As NTSGrid
  Public grvAcconti As NTSGridView
  Public edAc_datacc As NTSTextBoxData
  Public edAc_descrizione As NTSTextBoxStr
  Public edAc_impacc1 As NTSTextBoxNum
  Public edAc_codciva1 As NTSTextBoxNum
  Public edAc_impacc2 As NTSTextBoxNum
  Public edAc_codciva2 As NTSTextBoxNum
  Public edAc_note As NTSTextBoxStr
  Public WithEvents cmdAggiungi As NTSButton
  Public WithEvents cmdAccontiConto As NTSButton
  Public WithEvents cmdElimina As NTSButton
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRMMGGACC"
    Text = "Acconti del documento"
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterParent
    MaximizeBox = False
    MinimizeBox = False
    lbXx_documento = New NTSLabel With {.Name = "lbXx_documento", .AutoSize = False}
    lbXx_documento.SetBounds(12, 8, 616, 20)
    grAcconti = New NTSGrid With {.Name = "grAcconti"}
    grvAcconti = New NTSGridView With {.Name = "grvAcconti"}
    grAcconti.MainView = grvAcconti
    grAcconti.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {grvAcconti})
    grvAcconti.GridControl = grAcconti
    grvAcconti.OptionsBehavior.Editable = False
    For Each c As String() In New String()() {New String() {"ac_datacc", "Data"}, New String() {"ac_descrizione", "Descrizione"},
        New String() {"ac_impacc1", "Importo 1"}, New String() {"ac_codciva1", "IVA 1"}, New String() {"ac_impacc2", "Importo 2"},
        New String() {"ac_codciva2", "IVA 2"}, New String() {"ac_note", "Note"}}
      grvAcconti.Columns.Add(New NTSGridColumn With {.Name = c(0), .FieldName = c(0), .Caption = c(1), .Visible = True, .Width = If(c(0).Contains("des"), 150, 70)})
    Next
    grAcconti.SetBounds(12, 32, 616, 160)
    Controls.AddRange(New Control() {lbXx_documento, grAcconti})
    edAc_datacc = New NTSTextBoxData With {.Name = "edAc_datacc"}
    edAc_descrizione = New NTSTextBoxStr With {.Name = "edAc_descrizione"}
    edAc_impacc1 = New NTSTextBoxNum With {.Name = "edAc_impacc1"}
    edAc_codciva1 = New NTSTextBoxNum With {.Name = "edAc_codciva1"}
    edAc_impacc2 = New NTSTextBoxNum With {.Name = "edAc_impacc2"}
    edAc_codciva2 = New NTSTextBoxNum With {.Name = "edAc_codciva2"}
    edAc_note = New NTSTextBoxStr With {.Name = "edAc_note"}
    Dim y As Integer = 200
    For Each c As KeyValuePair(Of Control, String) In New KeyValuePair(Of Control, String)() {
        New KeyValuePair(Of Control, String)(edAc_datacc, "Data acconto"), New KeyValuePair(Of Control, String)(edAc_descrizione, "Descrizione"),
        New KeyValuePair(Of Control, String)(edAc_impacc1, "Importo (IVA compresa)"), New KeyValuePair(Of Control, String)(edAc_codciva1, "Codice IVA"),
        New KeyValuePair(Of Control, String)(edAc_impacc2, "Secondo importo"), New KeyValuePair(Of Control, String)(edAc_codciva2, "Secondo codice IVA"),
        New KeyValuePair(Of Control, String)(edAc_note, "Note")}
      Dim lb As New NTSLabel With {.Text = c.Value, .AutoSize = False}
      lb.SetBounds(12, y + 2, 150, 20)
      c.Key.SetBounds(166, y, If(TypeOf c.Key Is NTSTextBoxStr, 340, 100), 20)
      Controls.Add(lb)
      Controls.Add(c.Key)
      y += 26
    Next
    cmdAggiungi = New NTSButton With {.Name = "cmdAggiungi", .Text = "A&ggiungi acconto"}
    cmdAccontiConto = New NTSButton With {.Name = "cmdAccontiConto", .Text = "Acconti del &cliente"}
    cmdElimina = New NTSButton With {.Name = "cmdElimina", .Text = "&Elimina"}
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "C&onferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdAggiungi.SetBounds(12, y + 8, 130, 26)
    cmdAccontiConto.SetBounds(148, y + 8, 130, 26)
    cmdElimina.SetBounds(284, y + 8, 90, 26)
    cmdConferma.SetBounds(448, y + 8, 86, 26)
    cmdAnnulla.SetBounds(540, y + 8, 86, 26)
    Controls.AddRange(New Control() {cmdAggiungi, cmdAccontiConto, cmdElimina, cmdConferma, cmdAnnulla})
    ClientSize = New Size(640, y + 44)
  End Sub

  ''' <summary>The note's down payments (ctlPar1: the document's DataSet with ACCONTI, or that table); False without them.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) Then Return False
    If Param Is Nothing Then Return False
    If TypeOf Param.ctlPar1 Is DataSet AndAlso DirectCast(Param.ctlPar1, DataSet).Tables.Contains("ACCONTI") Then
      dttOrig = DirectCast(Param.ctlPar1, DataSet).Tables("ACCONTI").Copy
    ElseIf TypeOf Param.ctlPar1 Is DataTable Then
      dttOrig = DirectCast(Param.ctlPar1, DataTable).Copy
    Else
      Return False
    End If
    dttAcconti = dttOrig.Copy
    ' Until Conferma the caller gets back its rows as they came.
    Param.ctlPar1 = dttOrig
    Return True
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Try
      Dim strConto As String = ""
      oMenu.ValCodiceDb(oCallParams.lContoCF.ToString, DittaCorrente, "ANAGRA", "N", strConto)
      lbXx_documento.Text = "Documento " & oCallParams.strTipo & " " & oCallParams.nAnnpar.ToString & "/" & oCallParams.strAlfpar.Trim & " n. " &
                            oCallParams.lNumpar.ToString & " - conto " & oCallParams.lContoCF.ToString & " " & strConto
      edAc_datacc.Text = If(IsDate(oCallParams.strDatreg), NTSCDate(oCallParams.strDatreg), Date.Today).ToShortDateString
      grAcconti.DataSource = dttAcconti
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Private Sub Imposta(ByVal dtr As DataRow, ByVal strCol As String, ByVal oVal As Object)
    If dtr.Table.Columns.Contains(strCol) Then dtr(strCol) = oVal
  End Sub

  ''' <summary>The descriptions the note's own rows carry: the account's name and the VAT codes' (with their rates).</summary>
  Private Sub Descrizioni(ByVal dtr As DataRow)
    Dim strDescr As String = ""
    oMenu.ValCodiceDb(NTSCInt(dtr!ac_conto).ToString, DittaCorrente, "ANAGRA", "N", strDescr)
    Imposta(dtr, "xx_conto", strDescr)
    For Each n As Integer In New Integer() {1, 2}
      Dim dttIva As DataTable = Nothing
      strDescr = ""
      oMenu.ValCodiceDb(NTSCInt(dtr("ac_codciva" & n)).ToString, DittaCorrente, "TABCIVA", "N", strDescr, dttIva)
      Imposta(dtr, "xx_codciva" & n, strDescr)
      Imposta(dtr, "xx_aliq" & n, If(dttIva IsNot Nothing AndAlso dttIva.Rows.Count > 0, NTSCDec(dttIva.Rows(0)!tb_aliq), 0D))
    Next
  End Sub

  ''' <summary>The note's key on a row (a row the save writes belongs to this note).</summary>
  Private Sub ChiaveDocumento(ByVal dtr As DataRow)
    dtr!ac_tmtipork = oCallParams.strTipo
    dtr!ac_tmanno = oCallParams.nAnnpar
    dtr!ac_tmserie = oCallParams.strAlfpar
    dtr!ac_tmnumdoc = oCallParams.lNumpar
  End Sub

  ''' <summary>
  ''' A down payment typed below becomes a row of the note, not yet stored (ac_progr -1), of no order and no invoice:
  ''' its date and at least one amount are required, its VAT codes must exist.
  ''' </summary>
  Public Overridable Sub cmdAggiungi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAggiungi.Click
    Try
      ValidaLastControl()
      If Not IsDate(edAc_datacc.Text) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 682000000000000001, "Indicare la data dell'acconto."))
        Return
      End If
      If NTSCDec(edAc_impacc1.Text) = 0 AndAlso NTSCDec(edAc_impacc2.Text) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 682000000000000002, "Indicare l'importo dell'acconto."))
        Return
      End If
      For Each ed As NTSTextBoxNum In New NTSTextBoxNum() {edAc_codciva1, edAc_codciva2}
        If NTSCInt(ed.Text) <> 0 AndAlso Not oMenu.ValCodiceDb(NTSCInt(ed.Text).ToString, DittaCorrente, "TABCIVA", "N") Then
          oApp.MsgBoxErr(oApp.Tr(Me, 682000000000000003, "Codice IVA |" & NTSCInt(ed.Text).ToString & "| inesistente."))
          Return
        End If
      Next
      Dim dtr As DataRow = dttAcconti.NewRow
      For Each dc As DataColumn In dttAcconti.Columns
        If dc.DataType Is GetType(String) Then dtr(dc) = " " Else If dc.DataType IsNot GetType(Date) Then dtr(dc) = 0
      Next
      dtr!codditt = DittaCorrente
      dtr!ac_progr = -1
      dtr!ac_conto = oCallParams.lContoCF
      ChiaveDocumento(dtr)
      dtr!ac_datacc = NTSCDate(edAc_datacc.Text)
      dtr!ac_datreg = If(IsDate(oCallParams.strDatreg), NTSCDate(oCallParams.strDatreg), NTSCDate(edAc_datacc.Text))
      dtr!ac_descrizione = edAc_descrizione.Text
      dtr!ac_impacc1 = NTSCDec(edAc_impacc1.Text)
      dtr!ac_codciva1 = NTSCInt(edAc_codciva1.Text)
      dtr!ac_impacc2 = NTSCDec(edAc_impacc2.Text)
      dtr!ac_codciva2 = NTSCInt(edAc_codciva2.Text)
      dtr!ac_note = edAc_note.Text
      Imposta(dtr, "xx_sel", "N")
      Descrizioni(dtr)
      dttAcconti.Rows.Add(dtr)
      For Each ed As Control In New Control() {edAc_descrizione, edAc_impacc1, edAc_codciva1, edAc_impacc2, edAc_codciva2, edAc_note}
        ed.Text = ""
      Next
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' The account's down payments that no note holds (ac_tmtipork blank: those of an order or an invoice, or left by a
  ''' note deleted) come onto this note; the save stores them with its key.
  ''' </summary>
  Public Overridable Sub cmdAccontiConto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAccontiConto.Click
    Try
      Dim dtt As DataTable = oMenu.oCldMenu.OpenRecordsetPar("SELECT * FROM acconti WHERE codditt = @p0 AND ac_conto = @p1 AND LTRIM(RTRIM(COALESCE(ac_tmtipork, ''))) = ''" &
                                                             " ORDER BY ac_progr", CLE__APP.DBTIPO.DBAZI, DittaCorrente, oCallParams.lContoCF)
      Dim nPresi As Integer = 0
      For Each dtrIn As DataRow In dtt.Rows
        If dttAcconti.Select("ac_progr = " & NTSCInt(dtrIn!ac_progr).ToString).Length > 0 Then Continue For
        Dim dtr As DataRow = dttAcconti.NewRow
        For Each dc As DataColumn In dtt.Columns
          If dttAcconti.Columns.Contains(dc.ColumnName) Then dtr(dc.ColumnName) = dtrIn(dc)
        Next
        ChiaveDocumento(dtr)
        Imposta(dtr, "xx_sel", "N")
        Descrizioni(dtr)
        dttAcconti.Rows.Add(dtr)
        nPresi += 1
      Next
      If nPresi = 0 Then oApp.MsgBoxInfo(oApp.Tr(Me, 682000000000000004, "Il conto non ha acconti che nessun documento riporti."))
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The focused down payment leaves the note.</summary>
  Public Overridable Sub cmdElimina_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdElimina.Click
    Try
      Dim dtr As DataRow = grvAcconti.NTSGetCurrentDataRow
      If dtr Is Nothing Then Return
      dttAcconti.Rows.Remove(dtr)
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    dttAcconti.AcceptChanges()
    oCallParams.ctlPar1 = dttAcconti
    Close()
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    oCallParams.ctlPar1 = dttOrig
    Close()
  End Sub
End Class
