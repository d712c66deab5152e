' NTS bar controls: the bar manager, bars and bar items of the forms' tool bars, with GlyphPath
' (the image file of an item) and NTSSetToolTip (tool tips from captions and shortcuts).
Imports DevExpress.XtraBars

Public Class NTSBarManager
  Inherits BarManager

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal container As System.ComponentModel.IContainer)
    MyBase.New(container)
  End Sub
End Class

Public Class NTSBar
  Inherits Bar

  ''' <summary>Gives every item of the bar (and of its sub menus) a tool tip: its caption and shortcut.</summary>
  Public Sub NTSSetToolTip()
    For Each info As LinkPersistInfo In LinksPersistInfo
      SetToolTip(info.Item)
    Next
  End Sub

  Private Sub SetToolTip(ByVal item As BarItem)
    If item Is Nothing Then Return
    Dim strHint As String = item.Caption.Replace("&", "")
    If item.ItemShortcut IsNot Nothing AndAlso item.ItemShortcut.IsExist Then strHint &= " (" & item.ItemShortcut.ToString & ")"
    If item.Hint = "" Then item.Hint = strHint
    item.Refresh()
    Dim sub1 As BarSubItem = TryCast(item, BarSubItem)
    If sub1 IsNot Nothing Then
      For Each info As LinkPersistInfo In sub1.LinksPersistInfo
        SetToolTip(info.Item)
      Next
    End If
  End Sub

  ''' <summary>Puts the bar's position buttons in step with a grid (kept for the callers: the bar
  ''' has no position buttons here).</summary>
  Public Sub NTSGridToolbarSetGridPos(ByVal grv As Object)
  End Sub
End Class

''' <summary>Loads an item's image from a file; a missing or bad file leaves the image as it was.</summary>
Friend Module NTSGlyph
  Friend Function LoadGlyph(ByVal strPath As String) As System.Drawing.Image
    If strPath Is Nothing OrElse strPath.Trim = "" Then Return Nothing
    Try
      Dim strFile As String = strPath.Replace("\", IO.Path.DirectorySeparatorChar)
      If Not IO.File.Exists(strFile) Then Return Nothing
      Using fs As New IO.FileStream(strFile, IO.FileMode.Open, IO.FileAccess.Read), img As System.Drawing.Image = System.Drawing.Image.FromStream(fs)
        Return New System.Drawing.Bitmap(img)
      End Using
    Catch ex As Exception
      Return Nothing
    End Try
  End Function
End Module

Public Class NTSBarButtonItem
  Inherits BarButtonItem

  Private strGlyphPath As String = ""

  ''' <summary>The image file of the item; when it exists it becomes the Glyph.</summary>
  Public Property GlyphPath As String
    Get
      Return strGlyphPath
    End Get
    Set(ByVal value As String)
      strGlyphPath = If(value, "")
      Dim img As System.Drawing.Image = LoadGlyph(strGlyphPath)
      If img IsNot Nothing Then Glyph = img
    End Set
  End Property
End Class

Public Class NTSBarSubItem
  Inherits BarSubItem

  Private strGlyphPath As String = ""

  Public Property GlyphPath As String
    Get
      Return strGlyphPath
    End Get
    Set(ByVal value As String)
      strGlyphPath = If(value, "")
      Dim img As System.Drawing.Image = LoadGlyph(strGlyphPath)
      If img IsNot Nothing Then Glyph = img
    End Set
  End Property
End Class

''' <summary>A menu item; with NTSIsCheckBox a click ticks it on and off.</summary>
Public Class NTSBarMenuItem
  Inherits BarCheckItem

  Private strGlyphPath As String = ""

  Public Property NTSIsCheckBox As Boolean = False

  Public Property GlyphPath As String
    Get
      Return strGlyphPath
    End Get
    Set(ByVal value As String)
      strGlyphPath = If(value, "")
      Dim img As System.Drawing.Image = LoadGlyph(strGlyphPath)
      If img IsNot Nothing Then Glyph = img
    End Set
  End Property

  ''' <summary>Only a check-box item changes its tick when clicked.</summary>
  Protected Overrides Sub OnClick(ByVal link As BarItemLink)
    If NTSIsCheckBox Then
      MyBase.OnClick(link)
    Else
      RaiseItemClickOnly(link)
    End If
  End Sub
End Class
