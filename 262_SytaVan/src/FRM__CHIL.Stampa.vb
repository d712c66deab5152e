Option Strict Off
Option Explicit On
Imports System.Text.RegularExpressions

Partial Public Class FRM__CHIL

  ''' <summary>
  ''' The selection formula of a report (as the report list of CLE__MENU.ReportPEInit gives it)
  ''' with its variables resolved: each {#NAME} is replaced by ResolveField("#NAME"), which the
  ''' forms override for their own names; strSql, the selection the caller prints with (in the
  ''' report's formula language), is added to it with AND.
  ''' </summary>
  Public Overridable Function CrpeResolveFormula(ByVal oParent As Object, ByVal strFormula As String, Optional ByVal strSql As String = "") As String
    Dim strRet As String = ""
    If NTSCStr(strFormula).Trim <> "" Then strRet = Regex.Replace(strFormula, "\{(#[^{}]+)\}", Function(m As Match) ResolveField(m.Groups(1).Value))
    If NTSCStr(strSql).Trim = "" Then Return strRet
    If strRet.Trim = "" Then Return strSql
    Return "(" & strRet & ") AND (" & strSql & ")"
  End Function

  ''' <summary>The value of a report variable (#NAME); the base knows none, so the text says which one is unknown.</summary>
  Public Overridable Function ResolveField(ByVal strIn As String) As String
    If NTSCStr(strIn).StartsWith("#") Then Return "{Variabile '" & Mid(strIn, 2) & "' sconosciuta}"
    Return strIn
  End Function

  ''' <summary>
  ''' Asks the user the start parameters of a report (rows of dttPar: prompt, format, values as
  ''' "value|description" joined by §, valueout holding the default): the answers go back in
  ''' valueout; on Annulla the table is left without rows and columns, which the print engine
  ''' takes as an abort.
  ''' </summary>
  Public Overridable Sub CrpeShowFormParam(ByVal strTitolo As String, ByVal dttPar As DataTable)
    Using frm As New Form, grd As New DataGridView, cmdOk As New Button, cmdAnnulla As New Button
      frm.Text = strTitolo
      frm.StartPosition = FormStartPosition.CenterParent
      frm.Size = New Size(520, 300)
      cmdOk.Text = "OK" : cmdOk.DialogResult = DialogResult.OK : cmdOk.Dock = DockStyle.Bottom
      cmdAnnulla.Text = "Annulla" : cmdAnnulla.DialogResult = DialogResult.Cancel : cmdAnnulla.Dock = DockStyle.Bottom
      grd.Dock = DockStyle.Fill
      grd.AllowUserToAddRows = False
      grd.AutoGenerateColumns = False
      grd.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = "prompt", .HeaderText = "Parametro", .ReadOnly = True, .Width = 220})
      grd.Columns.Add(New DataGridViewTextBoxColumn With {.DataPropertyName = "valueout", .HeaderText = "Valore", .Width = 240})
      grd.DataSource = dttPar
      frm.Controls.Add(grd)
      frm.Controls.Add(cmdAnnulla)
      frm.Controls.Add(cmdOk)
      frm.AcceptButton = cmdOk
      frm.CancelButton = cmdAnnulla
      If frm.ShowDialog(Me) = DialogResult.OK Then
        grd.EndEdit()
      Else
        dttPar.Clear()
        dttPar.Columns.Clear()
      End If
    End Using
  End Sub

End Class
