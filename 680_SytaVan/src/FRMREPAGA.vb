''' <summary>
''' The payment of a sale at the till (FRMRETOTA's payment buttons cmdPaga1 and cmdPaga2). The caller gives, in its
''' CLE__CLDP: dPar1 the code of the other payment (left out of the list), bPar1 set for the second payment. The first
''' payment may be any of the company's payments (TABPAGA); the second is paid at once, so only payments in one
''' instalment with a kind of takings at the till (tb_tipincecr), in the company's currency or in a currency the till
''' takes (TABVALU with its rate for the points of sale, tb_cambvenret). Conferma gives back bPar5 True, the payment in
''' dPar2 and, for the second, its currency in dPar4 (0 the company's) and rate in dPar3 (1 for the company's); Annulla
''' bPar5 False.
''' </summary>
Public Class FRMREPAGA
  Inherits FRM__CHIL

  Public oCleRecore As CLERECORE
  Public dttPaga As DataTable
  Public dttValute As DataTable

  Public grPaga As NTSGrid
  Public grvPaga As NTSGridView
  Public tb_codpaga As NTSGridColumn
  Public tb_despaga As NTSGridColumn
  Public xx_tipincecr As NTSGridColumn
  Public lbValuta As NTSLabel
  Public WithEvents cbValuta As NTSComboBox
  Public lbXx_cambio As NTSLabel
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  ''' <summary>The kinds of takings at the till (tb_tipincecr), as the payments' screen names them.</summary>
  Private Shared ReadOnly TIPINCECR As New Dictionary(Of String, String) From {
    {"C", "Contanti"}, {"A", "Assegni"}, {"V", "Carte di credito"}, {"B", "Bancomat"}, {"F", "Finanziamento"},
    {"P", "Buoni pasto"}, {"T", "Tessera"}, {"Z", "Altro"}}

  Public Sub New()
    MyBase.New()
    Name = "FRMREPAGA"
    Text = "Pagamento"
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterParent
    MaximizeBox = False
    MinimizeBox = False
    grPaga = New NTSGrid With {.Name = "grPaga"}
    grvPaga = New NTSGridView With {.Name = "grvPaga"}
    CType(grPaga, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grvPaga, System.ComponentModel.ISupportInitialize).BeginInit()
    grPaga.MainView = grvPaga
    grPaga.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {grvPaga})
    grvPaga.GridControl = grPaga
    tb_codpaga = New NTSGridColumn With {.Name = "tb_codpaga", .FieldName = "tb_codpaga", .Visible = True, .VisibleIndex = 0, .Width = 60}
    tb_despaga = New NTSGridColumn With {.Name = "tb_despaga", .FieldName = "tb_despaga", .Visible = True, .VisibleIndex = 1, .Width = 230}
    xx_tipincecr = New NTSGridColumn With {.Name = "xx_tipincecr", .FieldName = "xx_tipincecr", .Visible = True, .VisibleIndex = 2, .Width = 120}
    grvPaga.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {tb_codpaga, tb_despaga, xx_tipincecr})
    grvPaga.NTSAllowInsert = False
    grvPaga.NTSAllowDelete = False
    grvPaga.Enabled = False
    grPaga.SetBounds(12, 12, 436, 220)
    lbValuta = New NTSLabel With {.Name = "lbValuta", .Text = "Valuta", .AutoSize = False}
    lbValuta.SetBounds(12, 244, 60, 20)
    cbValuta = New NTSComboBox With {.Name = "cbValuta"}
    cbValuta.SetBounds(76, 242, 220, 20)
    lbXx_cambio = New NTSLabel With {.Name = "lbXx_cambio", .AutoSize = False}
    lbXx_cambio.SetBounds(304, 244, 144, 20)
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "&Conferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "&Annulla"}
    cmdConferma.SetBounds(262, 276, 90, 26)
    cmdAnnulla.SetBounds(358, 276, 90, 26)
    Controls.AddRange(New Control() {grPaga, lbValuta, cbValuta, lbXx_cambio, cmdConferma, cmdAnnulla})
    CType(grPaga, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grvPaga, System.ComponentModel.ISupportInitialize).EndInit()
    ClientSize = New Size(460, 314)
  End Sub

  ''' <summary>The call's parameters and the retail entity the lists come from; False without them.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) OrElse Param Is Nothing Then Return False
    oCleRecore = EntityRecore(Me)
    Return oCleRecore IsNot Nothing
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Try
      Dim bSecondo As Boolean = oCallParams.bPar1
      Text = oApp.Tr(Me, 680000000000000001, If(bSecondo, "Secondo pagamento", "Primo pagamento"))
      grvPaga.NTSSetParam(oMenu, oApp.Tr(Me, 680000000000000002, "Pagamenti"))
      tb_codpaga.NTSSetParamNUM(oMenu, oApp.Tr(Me, 680000000000000003, "Codice"), "0", 4, 0, 9999)
      tb_despaga.NTSSetParamSTR(oMenu, oApp.Tr(Me, 680000000000000004, "Descrizione"), 0, True)
      xx_tipincecr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 680000000000000005, "Tipo incasso"), 0, True)
      dttPaga = oCleRecore.GetPagamentiCassa(bSecondo, NTSCInt(oCallParams.dPar1))
      If dttPaga Is Nothing Then Return
      dttPaga.Columns.Add("xx_tipincecr", GetType(String))
      For Each dr As DataRow In dttPaga.Rows
        Dim strTipo As String = ""
        TIPINCECR.TryGetValue(NTSCStr(dr!tb_tipincecr).Trim, strTipo)
        dr!xx_tipincecr = strTipo
      Next
      dttPaga.AcceptChanges()
      grPaga.DataSource = New BindingSource With {.DataSource = dttPaga}
      ' The second payment's currency: the company's, or one the till takes.
      lbValuta.Visible = bSecondo
      cbValuta.Visible = bSecondo
      lbXx_cambio.Visible = bSecondo
      If bSecondo Then
        dttValute = oCleRecore.GetValuteCassa()
        If dttValute Is Nothing Then Return
        Dim drV As DataRow = dttValute.NewRow
        drV!tb_codvalu = 0
        drV!tb_desvalu = oApp.Tr(Me, 680000000000000006, "Valuta di conto")
        drV!tb_cambvenret = 1
        dttValute.Rows.InsertAt(drV, 0)
        cbValuta.DataSource = dttValute
        cbValuta.DisplayMember = "tb_desvalu"
        cbValuta.ValueMember = "tb_codvalu"
        cbValuta.SelectedIndex = 0
      End If
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Private Sub cbValuta_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbValuta.SelectedIndexChanged
    If dttValute Is Nothing OrElse cbValuta.SelectedIndex < 0 Then Return
    lbXx_cambio.Text = oApp.Tr(Me, 680000000000000007, "Cambio") & " " & NTSCDec(dttValute.Rows(cbValuta.SelectedIndex)!tb_cambvenret).ToString
  End Sub

  ''' <summary>The payment of the focused row (and the second's currency and rate) to the caller.</summary>
  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Try
      Dim dr As DataRow = grvPaga.NTSGetCurrentDataRow()
      If dr Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, 680000000000000008, "Selezionare un pagamento."))
        Return
      End If
      oCallParams.dPar2 = NTSCInt(dr!tb_codpaga)
      If oCallParams.bPar1 AndAlso cbValuta.SelectedIndex >= 0 Then
        oCallParams.dPar4 = NTSCInt(dttValute.Rows(cbValuta.SelectedIndex)!tb_codvalu)
        oCallParams.dPar3 = NTSCDec(dttValute.Rows(cbValuta.SelectedIndex)!tb_cambvenret)
      End If
      oCallParams.bPar5 = True
      Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    oCallParams.bPar5 = False
    Close()
  End Sub
End Class
