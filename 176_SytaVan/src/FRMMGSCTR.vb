''' <summary>
''' The transport sheet of a document (opened by FRMVEBOLL's and FRMORGSOR's ApriSchedaTrasp, and by the save when the
''' entity's CheckAperturaSchetrasp asks for it). The caller gives, in its CLE__CLDP: ctlPar1 the document's SCHETRASP
''' table (at most one row, et_ columns), ctlPar2 its head (TESTA: key, date, carrier), dPar1 the packages, dPar2 the
''' quantity and dPar3 the weight of its rows, bPar1 set when the rows hold lines without an article (the figures are
''' then only a proposal). The sheet is filled on a copy: Conferma gives back in ctlPar1 a table with the sheet's row,
''' Cancella one without rows (the caller then clears the sheet), Annulla the sheet as it came.
''' </summary>
Public Class FRMMGSCTR
  Inherits FRM__CHIL

  Public dttSchetrasp As DataTable
  Public dttTesta As DataTable

  Public lbXx_documento As NTSLabel
  Public edEt_vettor As NTSTextBoxNum
  Public lbXx_vettcod As NTSLabel
  Public edEt_committ As NTSTextBoxStr
  Public edEt_caricat As NTSTextBoxStr
  Public edEt_propriet As NTSTextBoxStr
  Public edEt_luogocar As NTSTextBoxStr
  Public edEt_luogosca As NTSTextBoxStr
  Public edEt_tipmerce As NTSTextBoxStr
  Public edEt_colli As NTSTextBoxNum
  Public edEt_peso As NTSTextBoxNum
  Public edEt_compilat As NTSTextBoxStr
  Public edEt_luogocomp As NTSTextBoxStr
  Public edEt_datcomp As NTSTextBoxData
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdCancella As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  ''' <summary>The sheet's fields: the column of SCHETRASP and the caption of each, in the order shown.</summary>
  Private lstCampi As New List(Of KeyValuePair(Of Control, String))

  Public Sub New()
    MyBase.New()
    Name = "FRMMGSCTR"
    Text = "Scheda di trasporto"
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterParent
    MaximizeBox = False
    MinimizeBox = False
    lbXx_documento = New NTSLabel With {.Name = "lbXx_documento", .AutoSize = False}
    lbXx_documento.SetBounds(12, 8, 456, 20)
    Controls.Add(lbXx_documento)
    edEt_vettor = New NTSTextBoxNum With {.Name = "edEt_vettor"}
    lbXx_vettcod = New NTSLabel With {.Name = "lbXx_vettcod", .AutoSize = False}
    edEt_committ = New NTSTextBoxStr With {.Name = "edEt_committ"}
    edEt_caricat = New NTSTextBoxStr With {.Name = "edEt_caricat"}
    edEt_propriet = New NTSTextBoxStr With {.Name = "edEt_propriet"}
    edEt_luogocar = New NTSTextBoxStr With {.Name = "edEt_luogocar"}
    edEt_luogosca = New NTSTextBoxStr With {.Name = "edEt_luogosca"}
    edEt_tipmerce = New NTSTextBoxStr With {.Name = "edEt_tipmerce"}
    edEt_colli = New NTSTextBoxNum With {.Name = "edEt_colli"}
    edEt_peso = New NTSTextBoxNum With {.Name = "edEt_peso"}
    edEt_compilat = New NTSTextBoxStr With {.Name = "edEt_compilat"}
    edEt_luogocomp = New NTSTextBoxStr With {.Name = "edEt_luogocomp"}
    edEt_datcomp = New NTSTextBoxData With {.Name = "edEt_datcomp"}
    Dim y As Integer = 34
    For Each c As KeyValuePair(Of Control, String) In New KeyValuePair(Of Control, String)() {
        New KeyValuePair(Of Control, String)(edEt_vettor, "Vettore"), New KeyValuePair(Of Control, String)(edEt_committ, "Committente"),
        New KeyValuePair(Of Control, String)(edEt_caricat, "Caricatore"), New KeyValuePair(Of Control, String)(edEt_propriet, "Proprietario della merce"),
        New KeyValuePair(Of Control, String)(edEt_luogocar, "Luogo di carico"), New KeyValuePair(Of Control, String)(edEt_luogosca, "Luogo di scarico"),
        New KeyValuePair(Of Control, String)(edEt_tipmerce, "Tipo merce"), New KeyValuePair(Of Control, String)(edEt_colli, "Colli"),
        New KeyValuePair(Of Control, String)(edEt_peso, "Peso (kg)"), New KeyValuePair(Of Control, String)(edEt_compilat, "Compilata da"),
        New KeyValuePair(Of Control, String)(edEt_luogocomp, "Luogo di compilazione"), New KeyValuePair(Of Control, String)(edEt_datcomp, "Data di compilazione")}
      lstCampi.Add(c)
      Dim lb As New NTSLabel With {.Text = c.Value, .AutoSize = False}
      lb.SetBounds(12, y + 2, 150, 20)
      c.Key.SetBounds(166, y, If(c.Key Is edEt_vettor OrElse c.Key Is edEt_colli OrElse c.Key Is edEt_peso OrElse c.Key Is edEt_datcomp, 100, 302), 20)
      Controls.Add(lb)
      Controls.Add(c.Key)
      y += 26
    Next
    lbXx_vettcod.SetBounds(272, 36, 196, 20)
    Controls.Add(lbXx_vettcod)
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "&Conferma"}
    cmdCancella = New NTSButton With {.Name = "cmdCancella", .Text = "C&ancella scheda"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(166, y + 8, 96, 26)
    cmdCancella.SetBounds(268, y + 8, 110, 26)
    cmdAnnulla.SetBounds(384, y + 8, 84, 26)
    Controls.AddRange(New Control() {cmdConferma, cmdCancella, cmdAnnulla})
    ClientSize = New Size(480, y + 44)
  End Sub

  ''' <summary>The sheet of the caller (a copy, ctlPar1) with its document's head (ctlPar2); False without them.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) Then Return False
    If Param Is Nothing OrElse TypeOf Param.ctlPar1 IsNot DataTable Then Return False
    dttSchetrasp = DirectCast(Param.ctlPar1, DataTable).Copy
    dttTesta = TryCast(Param.ctlPar2, DataTable)
    Return True
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Try
      Dim dtrT As DataRow = If(dttTesta IsNot Nothing AndAlso dttTesta.Rows.Count > 0, dttTesta.Rows(0), Nothing)
      If dtrT IsNot Nothing Then
        lbXx_documento.Text = "Documento " & NTSCStr(dtrT!et_tipork) & " " & NTSCInt(dtrT!et_anno).ToString & "/" & NTSCStr(dtrT!et_serie).Trim & " n. " & NTSCInt(dtrT!et_numdoc).ToString
      End If
      If dttSchetrasp.Rows.Count > 0 Then
        Dim dtr As DataRow = dttSchetrasp.Rows(0)
        For Each c As KeyValuePair(Of Control, String) In lstCampi
          Dim strCol As String = c.Key.Name.Substring(2).ToLower
          If dttSchetrasp.Columns.Contains(strCol) AndAlso Not IsDBNull(dtr(strCol)) Then c.Key.Text = If(c.Key Is edEt_datcomp, NTSCDate(dtr(strCol)).ToShortDateString, NTSCStr(dtr(strCol)))
        Next
      Else
        ' A new sheet: the document's carrier, its rows' packages and weight, the company filling it in today.
        If dtrT IsNot Nothing AndAlso dttTesta.Columns.Contains("et_vettor") Then edEt_vettor.Text = NTSCInt(dtrT!et_vettor).ToString
        edEt_colli.Text = NTSCDec(oCallParams.dPar1).ToString
        edEt_peso.Text = NTSCDec(oCallParams.dPar3).ToString
        edEt_datcomp.Text = Date.Today.ToShortDateString
      End If
      MostraVettore()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Private Sub MostraVettore()
    Dim strDescr As String = ""
    If NTSCInt(edEt_vettor.Text) <> 0 Then oMenu.ValCodiceDb(NTSCInt(edEt_vettor.Text).ToString, DittaCorrente, "TABVETT", "N", strDescr)
    lbXx_vettcod.Text = strDescr
  End Sub

  ''' <summary>The sheet written into its row (made with the document's key when new) and given back to the caller.</summary>
  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Try
      If NTSCInt(edEt_vettor.Text) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 500000000000000120, "Indicare il vettore della scheda di trasporto."))
        Return
      End If
      Dim dtr As DataRow
      If dttSchetrasp.Rows.Count = 0 Then
        dtr = dttSchetrasp.NewRow
        For Each dc As DataColumn In dttSchetrasp.Columns
          If dc.DataType Is GetType(String) Then dtr(dc) = "" Else If dc.DataType IsNot GetType(Date) Then dtr(dc) = 0
        Next
        dtr!codditt = DittaCorrente
        If dttTesta IsNot Nothing AndAlso dttTesta.Rows.Count > 0 Then
          For Each strCol As String In New String() {"et_tipork", "et_anno", "et_serie", "et_numdoc"}
            If dttSchetrasp.Columns.Contains(strCol) AndAlso dttTesta.Columns.Contains(strCol) Then dtr(strCol) = dttTesta.Rows(0)(strCol)
          Next
        End If
        dttSchetrasp.Rows.Add(dtr)
      Else
        dtr = dttSchetrasp.Rows(0)
      End If
      For Each c As KeyValuePair(Of Control, String) In lstCampi
        Dim strCol As String = c.Key.Name.Substring(2).ToLower
        If Not dttSchetrasp.Columns.Contains(strCol) Then Continue For
        Dim dc As DataColumn = dttSchetrasp.Columns(strCol)
        If dc.DataType Is GetType(Date) Then
          dtr(dc) = If(IsDate(c.Key.Text), CObj(NTSCDate(c.Key.Text)), DBNull.Value)
        ElseIf dc.DataType Is GetType(String) Then
          dtr(dc) = c.Key.Text
        Else
          dtr(dc) = Convert.ChangeType(NTSCDec(c.Key.Text), dc.DataType)
        End If
      Next
      If dttSchetrasp.Columns.Contains("xx_vettcod") Then MostraVettore() : dtr!xx_vettcod = lbXx_vettcod.Text
      oCallParams.ctlPar1 = dttSchetrasp
      Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The document keeps no sheet.</summary>
  Public Overridable Sub cmdCancella_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancella.Click
    dttSchetrasp.Clear()
    oCallParams.ctlPar1 = dttSchetrasp
    Close()
  End Sub

  ''' <summary>The sheet as it came (a copy: the caller clears its own table before taking it back).</summary>
  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub

  Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
    If oCallParams IsNot Nothing AndAlso oCallParams.ctlPar1 IsNot dttSchetrasp AndAlso TypeOf oCallParams.ctlPar1 Is DataTable Then
      oCallParams.ctlPar1 = DirectCast(oCallParams.ctlPar1, DataTable).Copy
    End If
    MyBase.OnFormClosed(e)
  End Sub
End Class
