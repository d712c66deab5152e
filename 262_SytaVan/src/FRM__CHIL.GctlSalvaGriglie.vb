' Members of FRM__CHIL that the point of sale screens (part 201) use.
Partial Public Class FRM__CHIL

  ''' <summary>True when a custom class answers the window's methods (CLN__STD.CheckInvokeCustomFunction); none is set here.</summary>
  Public CustomClass As Boolean = False

  ''' <summary>
  ''' Saves the column widths of the window's grids for the operator (uiconf F2WIDTH rows of the
  ''' child, the window and its document type, one set per grid view), as the user left them.
  ''' </summary>
  Public Overridable Function GctlSaveConfigGrid() As Boolean
    Try
      For Each grd As NTSGrid In GrigliePerConfig(Me)
        Dim grv As DevExpress.XtraGrid.Views.Grid.GridView = TryCast(grd.MainView, DevExpress.XtraGrid.Views.Grid.GridView)
        If grv Is Nothing OrElse grv.Columns.Count = 0 Then Continue For
        Dim dtt As New DataTable
        For Each c As String In {"ui_ctrltype", "ui_ctrlname", "ui_gridcol", "ui_comboitem", "ui_nomprop", "ui_valprop", "ui_usascript", "ui_script", "ui_parent"}
          dtt.Columns.Add(c, GetType(String))
        Next
        Dim lstCol As New List(Of String)
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In grv.Columns
          Dim strCol As String = If(col.Name <> "", col.Name, col.FieldName).ToLower
          If strCol = "" OrElse lstCol.Contains(strCol) Then Continue For
          lstCol.Add(strCol)
          dtt.Rows.Add("GRID", grv.Name, strCol, " ", "F2WIDTH", col.Width.ToString, "N", " ", " ")
        Next
        If dtt.Rows.Count = 0 Then Continue For
        oMenu.oCldMenu.GctlSaveConfigGrid(dtt, GctlChild, Me.Name, GctlTipoDoc, " ")
      Next
      Return True
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      Return False
    End Try
  End Function

  Private Shared Function GrigliePerConfig(ByVal ctlParent As Control) As List(Of NTSGrid)
    Dim lst As New List(Of NTSGrid)
    For Each ctl As Control In ctlParent.Controls
      If TypeOf ctl Is NTSGrid Then lst.Add(DirectCast(ctl, NTSGrid))
      lst.AddRange(GrigliePerConfig(ctl))
    Next
    Return lst
  End Function
End Class
