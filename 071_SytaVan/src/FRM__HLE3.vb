Imports SytaVan.CLN__STD

''' <summary>
''' The extended fields filter of the serial numbers (FRMCSHLMA's cmdEstensioni): the extended fields
''' of anaext, each with an operator (=, <>, >, >=, <, <=, LIKE) and a value; OK gives the caller's parameters bPar1 True and in
''' strPar1 the WHERE conditions on anaext (joined by AND, with the one closing character the caller
''' drops). Annulla leaves bPar1 False. FRM__HLE4 (072) is the same window for the print.
''' </summary>
Public Class FRM__HLE3
  Inherits FRM__CHIL

  Public oCleHlma As CLECSHLMA
  Public dttStru As DataTable
  Public grCampi As DataGridView
  Public dttCampi As DataTable
  Public cmdOk As NTSButton
  Public cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRM__HLE3"
    Text = "Filtro su estensioni anagrafiche"
    ClientSize = New Size(460, 320)
    grCampi = New DataGridView With {.Left = 8, .Top = 8, .Width = 444, .Height = 264, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False}
    cmdOk = New NTSButton With {.Text = "&Ok", .Left = 292, .Top = 284, .Width = 76}
    cmdAnnulla = New NTSButton With {.Text = "&Annulla", .Left = 376, .Top = 284, .Width = 76}
    Controls.AddRange(New Control() {grCampi, cmdOk, cmdAnnulla})
    AddHandler cmdOk.Click, AddressOf cmdOk_Click
    AddHandler cmdAnnulla.Click, Sub() Close()
  End Sub

  ''' <summary>The extended fields of anaext, read through the serial numbers' entity.</summary>
  Public Overridable Sub InitEntity(ByVal oCle As CLECSHLMA)
    oCleHlma = oCle
    CaricaCampi(oCle.ocldBase)
  End Sub

  ''' <summary>The extended fields of anaext (the ax_ columns that are no key), with operator and value, read through oCld.</summary>
  Public Sub CaricaCampi(ByVal oCld As CLD__BASE)
    oCld.GetTableStructure("anaext", False, dttStru)
    dttCampi = New DataTable("CAMPI")
    dttCampi.Columns.Add("xx_campo", GetType(String))
    dttCampi.Columns.Add("xx_operatore", GetType(String))
    dttCampi.Columns.Add("xx_valore", GetType(String))
    For Each dc As DataColumn In dttStru.Columns
      If System.Text.RegularExpressions.Regex.IsMatch(dc.ColumnName.ToLower, "^ax_(check|combo|data|descr|desext|memo|num|tipo)\d+$") Then dttCampi.Rows.Add(dc.ColumnName.ToLower, "", "")
    Next
    ' The window's own columns (generated from the table, they were made again when shown: the field took input, the
    ' combo went first): the field, read only; the operator, picked among those the filter offers (one typed at will,
    ' "?", made SQL that failed); the value.
    grCampi.AutoGenerateColumns = False
    grCampi.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "xx_campo", .DataPropertyName = "xx_campo", .HeaderText = "xx_campo", .ReadOnly = True})
    grCampi.Columns.Add(New DataGridViewComboBoxColumn With {.Name = "xx_operatore", .DataPropertyName = "xx_operatore", .HeaderText = "xx_operatore",
                                                            .DataSource = New String() {"", "=", "<>", ">", ">=", "<", "<=", "LIKE"}})
    grCampi.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "xx_valore", .DataPropertyName = "xx_valore", .HeaderText = "xx_valore"})
    grCampi.DataSource = dttCampi
  End Sub

  ''' <summary>
  ''' The conditions of the fields with an operator and a value, joined by AND with the one closing character the
  ''' caller drops: on anaext for the SQL, or with bReport as the report's selection ({anaext.field}).
  ''' </summary>
  Public Function Condizioni(ByVal bReport As Boolean) As String
    Dim lstCond As New List(Of String)
    For Each dtr As DataRow In dttCampi.Rows
      Dim strOp As String = NTSCStr(dtr!xx_operatore).Trim.ToUpper
      If strOp = "" OrElse NTSCStr(dtr!xx_valore).Trim = "" Then Continue For
      Dim strCampo As String = NTSCStr(dtr!xx_campo)
      Dim strVal As String = NTSCStr(dtr!xx_valore).Trim
      Dim tipo As Type = dttStru.Columns(strCampo).DataType
      If tipo Is GetType(Date) Then
        strVal = If(bReport, "Date(" & NTSCDate(strVal).ToString("yyyy,M,d") & ")", CDataSQL(NTSCDate(strVal)))
      ElseIf tipo Is GetType(String) Then
        strVal = CStrSQL(strVal)
      Else
        strVal = CDblSQL(NTSCDec(strVal))
      End If
      lstCond.Add(If(bReport, "{anaext." & strCampo & "}", "anaext." & strCampo) & " " & strOp & " " & strVal)
    Next
    Return If(lstCond.Count = 0, "", String.Join(" AND ", lstCond) & ",")
  End Function

  ''' <summary>What OK gives the caller: bPar1 True and the SQL conditions in strPar1.</summary>
  Public Overridable Sub PassaCondizioni()
    oCallParams.bPar1 = True
    oCallParams.strPar1 = Condizioni(False)
  End Sub

  Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs)
    Try
      grCampi.EndEdit()
      If oCallParams IsNot Nothing Then PassaCondizioni()
      Close()
    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
End Class
