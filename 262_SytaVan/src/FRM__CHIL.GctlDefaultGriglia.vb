Option Strict Off
Option Explicit On

Partial Public Class FRM__CHIL
  ''' <summary>
  ''' Writes the DEFAULT rules of the columns of grid view grv into its focused row when that row
  ''' is new (the grid counterpart of GctlApplicaDefaultValue, after a grid's NTSNuovo).
  ''' </summary>
  Public Overridable Sub GctlApplicaDefaultValueGrid(ByVal grv As NTSGridView)
    If grv Is Nothing Then Return
    Dim dr As DataRow = grv.NTSGetCurrentDataRow()
    If dr Is Nothing OrElse Not (dr.RowState = DataRowState.Added OrElse dr.RowState = DataRowState.Detached) Then Return
    For Each r As DataRow In RegoleValide()
      If NTSCStr(r("ui_nomprop")).Trim.ToUpper <> "DEFAULT" OrElse NTSCStr(r("ui_gridcol")).Trim = "" Then Continue For
      Dim col As DevExpress.XtraGrid.Columns.GridColumn = TryCast(GctlOggetto(NTSCStr(r("ui_ctrlname")).Trim, NTSCStr(r("ui_gridcol")).Trim), DevExpress.XtraGrid.Columns.GridColumn)
      If col Is Nothing OrElse col.View IsNot grv OrElse Not dr.Table.Columns.Contains(col.FieldName) Then Continue For
      dr(col.FieldName) = NTSCStr(r("ui_valprop"))
    Next
  End Sub
End Class
