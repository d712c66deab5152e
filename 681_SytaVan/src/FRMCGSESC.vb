''' <summary>
''' The selection of due dates (scaden) by the fields their callers' filters name: account, debit/credit side, payment
''' type, due date from/to, year/series/number of the item, instalment, currency, settled and authorised flags. Opened
''' by 192 FRMCGSCAD's Apri (strPar2 "BNCGSCAD:SELSCAD") and by 097 FRMCGAUTO's Nuovo and row Nuovo ("BNCGAUTO:SELSCAD",
''' "BNCGAUTO:SELSCAD_ADD", the batch's currency in dPar1). Conferma gives back in strPar1 the conditions joined by "§"
''' ("sc_conto = 123§sc_datsca >= '2031-01-31'§..."), as CLECGSCAD.Apri, CLECGAUTO.Nuovo and CLECGDIST.RecordNuovo
''' take them; the currency goes into the filter for the due dates' screen (Apri reads "sc_codvalu = n" as the currency of
''' new rows) and into dPar1 for the batches (the entity adds it). Annulla leaves strPar1 empty: nothing chosen.
''' </summary>
Public Class FRMCGSESC
  Inherits FRM__CHIL

  ''' <summary>The caller's tag (strPar2): "BNCGAUTO:..." asks for a payment type, the batch's.</summary>
  Public strChiamante As String = ""

  Public edConto As NTSTextBoxNum
  Public lbXx_conto As NTSLabel
  Public cbDarave As NTSComboBox
  Public cbTippaga As NTSComboBox
  Public edDatscaDa As NTSTextBoxData
  Public edDatscaA As NTSTextBoxData
  Public edAnnpar As NTSTextBoxNum
  Public edAlfpar As NTSTextBoxStr
  Public edNumpar As NTSTextBoxNum
  Public edNumrata As NTSTextBoxNum
  Public edCodvalu As NTSTextBoxNum
  Public cbFlsaldato As NTSComboBox
  Public ckNonAutorizzate As NTSCheckBox
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRMCGSESC"
    Text = "Selezione scadenze"
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterParent
    MaximizeBox = False
    MinimizeBox = False
    edConto = New NTSTextBoxNum With {.Name = "edConto"}
    lbXx_conto = New NTSLabel With {.Name = "lbXx_conto", .AutoSize = False}
    cbDarave = New NTSComboBox With {.Name = "cbDarave"}
    cbTippaga = New NTSComboBox With {.Name = "cbTippaga"}
    edDatscaDa = New NTSTextBoxData With {.Name = "edDatscaDa"}
    edDatscaA = New NTSTextBoxData With {.Name = "edDatscaA"}
    edAnnpar = New NTSTextBoxNum With {.Name = "edAnnpar"}
    edAlfpar = New NTSTextBoxStr With {.Name = "edAlfpar"}
    edNumpar = New NTSTextBoxNum With {.Name = "edNumpar"}
    edNumrata = New NTSTextBoxNum With {.Name = "edNumrata"}
    edCodvalu = New NTSTextBoxNum With {.Name = "edCodvalu"}
    cbFlsaldato = New NTSComboBox With {.Name = "cbFlsaldato"}
    ckNonAutorizzate = New NTSCheckBox With {.Name = "ckNonAutorizzate", .Text = "Solo scadenze non autorizzate"}
    Dim y As Integer = 12
    For Each c As KeyValuePair(Of Control, String) In New KeyValuePair(Of Control, String)() {
        New KeyValuePair(Of Control, String)(edConto, "Conto"), New KeyValuePair(Of Control, String)(cbDarave, "Scadenze"),
        New KeyValuePair(Of Control, String)(cbTippaga, "Tipo pagamento"), New KeyValuePair(Of Control, String)(edDatscaDa, "Scadenza dal"),
        New KeyValuePair(Of Control, String)(edDatscaA, "Scadenza al"), New KeyValuePair(Of Control, String)(edAnnpar, "Anno partita"),
        New KeyValuePair(Of Control, String)(edAlfpar, "Serie partita"), New KeyValuePair(Of Control, String)(edNumpar, "Numero partita"),
        New KeyValuePair(Of Control, String)(edNumrata, "Rata"), New KeyValuePair(Of Control, String)(edCodvalu, "Valuta"),
        New KeyValuePair(Of Control, String)(cbFlsaldato, "Saldate")}
      Dim lb As New NTSLabel With {.Text = c.Value, .AutoSize = False}
      lb.SetBounds(12, y + 2, 120, 20)
      c.Key.SetBounds(136, y, If(TypeOf c.Key Is NTSComboBox, 160, 100), 20)
      Controls.Add(lb)
      Controls.Add(c.Key)
      y += 26
    Next
    lbXx_conto.SetBounds(242, 14, 226, 20)
    ckNonAutorizzate.SetBounds(136, y, 250, 20)
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "&Conferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(280, y + 32, 90, 26)
    cmdAnnulla.SetBounds(378, y + 32, 90, 26)
    Controls.AddRange(New Control() {lbXx_conto, ckNonAutorizzate, cmdConferma, cmdAnnulla})
    ClientSize = New Size(480, y + 70)
    AddHandler edConto.Validated, Sub() MostraConto()
  End Sub

  ''' <summary>The caller's parameters (strPar2 its tag, dPar1 the batches' currency); False without them.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) OrElse Param Is Nothing Then Return False
    strChiamante = NTSCStr(Param.strPar2).ToUpper
    Return True
  End Function

  Private Shared Function Tabella(ByVal ParamArray voci() As String) As DataTable
    Dim dtt As New DataTable
    dtt.Columns.Add("cod", GetType(String))
    dtt.Columns.Add("val", GetType(String))
    For i As Integer = 0 To voci.Length - 1 Step 2
      dtt.Rows.Add(voci(i), voci(i + 1))
    Next
    Return dtt
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Try
      edConto.NTSSetParam(oMenu, oApp.Tr(Me, 681000000000000001, "Conto"), "0", 9, 0, 999999999)
      edConto.NTSSetParamZoom("ZOOMANAGRA")
      edAnnpar.NTSSetParam(oMenu, oApp.Tr(Me, 681000000000000002, "Anno partita"), "0", 4, 0, 9999)
      edAlfpar.NTSSetParam(oMenu, oApp.Tr(Me, 681000000000000003, "Serie partita"), 2)
      edNumpar.NTSSetParam(oMenu, oApp.Tr(Me, 681000000000000004, "Numero partita"), "0", 9, 0, 999999999)
      edNumrata.NTSSetParam(oMenu, oApp.Tr(Me, 681000000000000005, "Rata"), "0", 4, 0, 9999)
      edCodvalu.NTSSetParam(oMenu, oApp.Tr(Me, 681000000000000006, "Valuta"), "0", 4, 0, 9999)
      edDatscaDa.NTSSetParam(oMenu, oApp.Tr(Me, 681000000000000007, "Scadenza dal"))
      edDatscaA.NTSSetParam(oMenu, oApp.Tr(Me, 681000000000000008, "Scadenza al"))
      ' The codes of FRMCGSCAD's columns: "D" the receivables (Attive), "A" the payables (Passive); payment types 1-5.
      For Each cb As Tuple(Of NTSComboBox, String, DataTable) In New Tuple(Of NTSComboBox, String, DataTable)() {
          Tuple.Create(cbDarave, oApp.Tr(Me, 681000000000000020, "Scadenze"), Tabella("", "Tutte", "D", "Attive", "A", "Passive")),
          Tuple.Create(cbTippaga, oApp.Tr(Me, 681000000000000021, "Tipo pagamento"), Tabella("", "Tutti", "1", "Tratta", "2", "R.B. o RIBA", "3", "Rim.Diretta", "4", "Contanti", "5", "Accr.Bancario")),
          Tuple.Create(cbFlsaldato, oApp.Tr(Me, 681000000000000022, "Saldate"), Tabella("N", "Non saldate", "S", "Saldate", "", "Tutte"))}
        cb.Item1.NTSSetParam(oMenu, cb.Item2)
        cb.Item1.DataSource = cb.Item3
        cb.Item1.DisplayMember = "val"
        cb.Item1.ValueMember = "cod"
        cb.Item1.SelectedIndex = 0
      Next
      ckNonAutorizzate.NTSSetParam(oMenu, oApp.Tr(Me, 681000000000000009, "Solo scadenze non autorizzate"), "S", "N")
      ' A batch takes the due dates no other batch holds, in its currency.
      If strChiamante.StartsWith("BNCGAUTO") Then
        ckNonAutorizzate.Checked = True
        edCodvalu.Text = NTSCInt(oCallParams.dPar1).ToString
      End If
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>F5 opens the zoom of the field with the focus (the window has no toolbar whose Zoom would take it).</summary>
  Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
    If e.KeyCode = Keys.F5 AndAlso e.Modifiers = Keys.None Then
      NTSCallStandardZoom()
      e.Handled = True
    End If
    MyBase.OnKeyDown(e)
  End Sub

  Private Sub MostraConto()
    Dim strDescr As String = ""
    If NTSCInt(edConto.Text) <> 0 Then oMenu.ValCodiceDb(NTSCInt(edConto.Text).ToString, DittaCorrente, "ANAGRA", "N", strDescr)
    lbXx_conto.Text = strDescr
  End Sub

  ''' <summary>The date of box ed in the filter's form; False (with the message) when it is not a date.</summary>
  Private Function LeggiData(ByVal ed As NTSTextBoxData, ByRef strData As String) As Boolean
    Dim dt As Date
    strData = ""
    If ed.Text.Trim = "" Then Return True
    If Not NTSTextBoxData.ParseData(ed.Text, dt) Then
      oApp.MsgBoxErr(oApp.Tr(Me, 681000000000000010, "Data non valida: |" & ed.strCaption & "|"))
      Return False
    End If
    strData = CDataSQL(dt)
    Return True
  End Function

  ''' <summary>The conditions of the fields filled in, joined by "§", into strPar1 (and the currency into dPar1).</summary>
  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Try
      Dim strDa As String = "", strA As String = ""
      If Not LeggiData(edDatscaDa, strDa) OrElse Not LeggiData(edDatscaA, strA) Then Return
      Dim bBatch As Boolean = strChiamante.StartsWith("BNCGAUTO")
      ' The batches read the payment type out of the filter ("sc_tippaga = n") as the batch's.
      If bBatch AndAlso NTSCStr(cbTippaga.SelectedValue) = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 681000000000000011, "Indicare il tipo pagamento"))
        Return
      End If
      Dim lst As New List(Of String)
      If NTSCInt(edConto.Text) <> 0 Then lst.Add("sc_conto = " & NTSCInt(edConto.Text))
      If NTSCStr(cbDarave.SelectedValue) <> "" Then lst.Add("sc_darave = " & CStrSQL(cbDarave.SelectedValue))
      If NTSCStr(cbTippaga.SelectedValue) <> "" Then lst.Add("sc_tippaga = " & NTSCStr(cbTippaga.SelectedValue))
      If strDa <> "" Then lst.Add("sc_datsca >= " & strDa)
      If strA <> "" Then lst.Add("sc_datsca <= " & strA)
      If NTSCInt(edAnnpar.Text) <> 0 Then lst.Add("sc_annpar = " & NTSCInt(edAnnpar.Text))
      If edAlfpar.Text.Trim <> "" Then lst.Add("sc_alfpar = " & CStrSQL(edAlfpar.Text.Trim))
      If NTSCInt(edNumpar.Text) <> 0 Then lst.Add("sc_numpar = " & NTSCInt(edNumpar.Text))
      If NTSCInt(edNumrata.Text) <> 0 Then lst.Add("sc_numrata = " & NTSCInt(edNumrata.Text))
      If NTSCStr(cbFlsaldato.SelectedValue) <> "" Then lst.Add("sc_flsaldato = " & CStrSQL(cbFlsaldato.SelectedValue))
      If ckNonAutorizzate.Checked Then lst.Add("sc_fldis <> 'S'")
      If Not bBatch AndAlso NTSCInt(edCodvalu.Text) <> 0 Then lst.Add("sc_codvalu = " & NTSCInt(edCodvalu.Text))
      ' An empty filter is the callers' "nothing chosen".
      If lst.Count = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 681000000000000012, "Indicare almeno un criterio di selezione"))
        Return
      End If
      oCallParams.strPar1 = String.Join("§", lst)
      If bBatch Then oCallParams.dPar1 = NTSCInt(edCodvalu.Text)
      Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    oCallParams.strPar1 = ""
    Close()
  End Sub
End Class
