Option Strict Off
Option Explicit On

''' <summary>
''' The quality values of a lot (vallotti), opened by the lot register (171 FRMMGANLO, tlbParametri)
''' on the lot's article (strValoCodart), number (lValoLotto) and quality parameter (nValoCodpqua):
''' the fields of the parameter (campqua) are brought in through the entity (CLEMGANLO.ImportaDati),
''' shown one per row with their value (xx_valore; for a list field xx_combo, picked among the
''' values of compqua) and written back on OK (SalvaVall). Annulla sets bValoAnnulla.
''' </summary>
Public Class FRMSQVALO
  Inherits FRM__CHIL

  Public oCleAnlo As CLEMGANLO
  Public strValoCodart As String = ""
  Public lValoLotto As Integer = 0
  Public nValoCodpqua As Integer = 0
  Public bValoAnnulla As Boolean = False
  Public dsVall As DataSet

  Public WithEvents grVall As DataGridView
  Public WithEvents cmdOk As Button
  Public WithEvents cmdAnnulla As Button

  Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    oMenu = Menu
    oApp = oMenu.App
    DittaCorrente = If(Ditta <> "", Ditta, oApp.Ditta)
    InitializeComponent()
    Return True
  End Function

  Public Overridable Sub InitEntity(ByRef cleAnlo As CLEMGANLO)
    oCleAnlo = cleAnlo
  End Sub

  Public Overridable Sub InitializeComponent()
    Text = oApp.Tr(Me, 134310000000000001, "Valori parametri qualità lotto")
    FormBorderStyle = FormBorderStyle.Sizable
    MinimizeBox = False
    ClientSize = New Size(560, 320)
    grVall = New DataGridView With {.Location = New Point(8, 8), .Size = New Size(544, 260), .AutoGenerateColumns = False,
                                    .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
                                    .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
    grVall.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "alv_descamp", .DataPropertyName = "alv_descamp", .HeaderText = oApp.Tr(Me, 134310000000000002, "Campo"), .ReadOnly = True, .Width = 200})
    grVall.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "xx_valore", .DataPropertyName = "xx_valore", .HeaderText = oApp.Tr(Me, 134310000000000003, "Valore"), .Width = 160})
    grVall.Columns.Add(New DataGridViewComboBoxColumn With {.Name = "xx_combo", .DataPropertyName = "xx_combo", .HeaderText = oApp.Tr(Me, 134310000000000004, "Valore da elenco"), .Width = 160, .DisplayMember = "val", .ValueMember = "cod"})
    cmdOk = New Button With {.Text = "OK", .Location = New Point(384, 284), .Width = 80, .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
    cmdAnnulla = New Button With {.Text = oApp.Tr(Me, 134310000000000005, "Annulla"), .Location = New Point(472, 284), .Width = 80, .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
    Controls.AddRange(New Control() {grVall, cmdOk, cmdAnnulla})
    CancelButton = cmdAnnulla
  End Sub

  Public Overridable Sub FRMSQVALO_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    Dim dttCombo As DataTable = Nothing
    Try
      If Not oCleAnlo.ImportaDati(strValoCodart, lValoLotto, nValoCodpqua) Then Exit Sub
      If Not oCleAnlo.ApriVall(strValoCodart, lValoLotto, dsVall) Then Exit Sub
      ' The list values of every field of the parameter ("value.field" codes, as xx_combo holds them).
      oCleAnlo.CaricaCombo(nValoCodpqua, 0, dttCombo)
      If dttCombo IsNot Nothing Then
        Dim r As DataRow = dttCombo.NewRow
        r("cod") = DBNull.Value : r("val") = ""
        dttCombo.Rows.InsertAt(r, 0)
        DirectCast(grVall.Columns("xx_combo"), DataGridViewComboBoxColumn).DataSource = dttCombo
      End If
      grVall.DataSource = dsVall.Tables("VALLOTTI")
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>A list field takes its value from the list, the others from xx_valore.</summary>
  Public Overridable Sub grVall_CellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles grVall.CellBeginEdit
    Dim drv As DataRowView = TryCast(grVall.Rows(e.RowIndex).DataBoundItem, DataRowView)
    If drv Is Nothing Then Return
    Dim bCombo As Boolean = NTSCInt(drv("alv_tipcamp")) = Valletipocampo.COMBO_
    If grVall.Columns(e.ColumnIndex).Name = "xx_combo" Then e.Cancel = Not bCombo
    If grVall.Columns(e.ColumnIndex).Name = "xx_valore" Then e.Cancel = bCombo
  End Sub

  Public Overridable Sub grVall_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles grVall.DataError
    e.ThrowException = False
  End Sub

  Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
    Try
      grVall.EndEdit()
      If grVall.CurrentRow IsNot Nothing AndAlso TypeOf grVall.CurrentRow.DataBoundItem Is DataRowView Then DirectCast(grVall.CurrentRow.DataBoundItem, DataRowView).EndEdit()
      If Not oCleAnlo.SalvaVall() Then Exit Sub
      bValoAnnulla = False
      Close()
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    bValoAnnulla = True
    Close()
  End Sub
End Class
