Imports DevExpress.XtraEditors.Controls

' Members of the NTS controls that the point of sale screens (part 201) set.

Partial Public Class NTSCheckBox
  Private eBorder As BorderStyles = BorderStyles.Default
  ''' <summary>The box's border: Simple, Flat and the flat styles draw the check flat, the others in 3D.</summary>
  Public Property BorderStyle As BorderStyles
    Get
      Return eBorder
    End Get
    Set(ByVal value As BorderStyles)
      eBorder = value
      Me.FlatStyle = If(value = BorderStyles.Simple OrElse value = BorderStyles.Flat OrElse value = BorderStyles.HotFlat OrElse value = BorderStyles.UltraFlat, FlatStyle.Flat, FlatStyle.Standard)
    End Set
  End Property
End Class

Partial Public Class NTSRadioButton
  Private eBorder As BorderStyles = BorderStyles.Default
  ''' <summary>The button's border: Simple, Flat and the flat styles draw it flat, the others in 3D.</summary>
  Public Property BorderStyle As BorderStyles
    Get
      Return eBorder
    End Get
    Set(ByVal value As BorderStyles)
      eBorder = value
      Me.FlatStyle = If(value = BorderStyles.Simple OrElse value = BorderStyles.Flat OrElse value = BorderStyles.HotFlat OrElse value = BorderStyles.UltraFlat, FlatStyle.Flat, FlatStyle.Standard)
    End Set
  End Property
End Class

Partial Public Class NTSTextBoxNum
  ''' <summary>As NTSSetParam with the integer format "0" (a number with no decimals).</summary>
  Public Overridable Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCapt As String)
    NTSSetParam(Menu, strCapt, "0")
  End Sub
End Class

Partial Public Class NTSGridColumn
  Private nMaxLenCol As Integer = 0
  ''' <summary>The most characters a cell of the column takes (0: no limit); it goes to the column's text editor.</summary>
  Public Property nMaxLen As Integer
    Get
      Return nMaxLenCol
    End Get
    Set(ByVal value As Integer)
      nMaxLenCol = value
      Dim rep As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit = TryCast(Me.ColumnEdit, DevExpress.XtraEditors.Repository.RepositoryItemTextEdit)
      If rep IsNot Nothing Then rep.MaxLength = value
    End Set
  End Property
End Class
