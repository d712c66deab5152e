Option Strict Off
Option Explicit On

''' <summary>
''' Autocompletion of a code field (part 121): a description typed where the box's code goes (letters in a box of numbers,
''' words in a box of text codes) is handed to the window's NTSGetDataAutocompletamento with the table of the box's zoom
''' (ZOOMANAGRA: ANAGRA), and the rows found are listed under the box: Down and Up choose one, Enter or a click puts its
''' code in the box, Esc or leaving the box closes the list.
''' </summary>
Partial Public Class NTSTextBox
  Private lbAuto As ListBox = Nothing
  Private lsCodAuto As New List(Of String)
  Private strTestoAuto As String = ""

  ''' <summary>The table of the box's code: the name of its zoom without "ZOOM" ("" without a zoom).</summary>
  Protected Overridable ReadOnly Property NTSTabellaAutocompletamento As String
    Get
      Dim strNomeZoom As String = If(strZoom <> "", strZoom, NTSZOOM.ZoomDiTabe(NTSTabe))
      If Not strNomeZoom.ToUpper.StartsWith("ZOOM") Then Return ""
      Return strNomeZoom.Substring(4).ToUpper
    End Get
  End Property

  ''' <summary>Whether the text is a description rather than a code: letters where a number goes, or words.</summary>
  Protected Overridable Function NTSTestoEDescrizione(ByVal strTesto As String) As Boolean
    If strTesto.Trim.Length < 2 OrElse Not strTesto.Any(AddressOf Char.IsLetter) Then Return False
    Return TypeOf Me Is NTSTextBoxNum OrElse strTesto.Trim.Contains(" ")
  End Function

  Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
    If lbAuto IsNot Nothing AndAlso lbAuto.Visible AndAlso e.Modifiers = Keys.None Then
      Select Case e.KeyCode
        Case Keys.Down, Keys.Up
          Dim n As Integer = lbAuto.SelectedIndex + If(e.KeyCode = Keys.Down, 1, -1)
          If n >= 0 AndAlso n < lbAuto.Items.Count Then lbAuto.SelectedIndex = n
          e.Handled = True
        Case Keys.Enter
          If lbAuto.SelectedIndex >= 0 Then ScegliAutocompletamento(lbAuto.SelectedIndex)
        Case Keys.Escape
          ChiudiAutocompletamento()
          e.Handled = True
      End Select
    End If
    MyBase.OnKeyDown(e)
  End Sub

  ''' <summary>The text typed (the box has the focus) changed: the rows its description finds, if it is one.</summary>
  Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
    MyBase.OnTextChanged(e)
    If Not Focused OrElse Text = strTestoAuto OrElse Properties.ReadOnly Then Return
    strTestoAuto = Text
    If NTSTabellaAutocompletamento = "" OrElse Not NTSTestoEDescrizione(Text) Then
      ChiudiAutocompletamento()
      Return
    End If
    Dim frm As Form = FindForm()
    If frm Is Nothing OrElse frm.GetType.GetMethod("NTSGetDataAutocompletamento") Is Nothing Then Return
    Dim ds As DataSet = New DataSet
    Dim oFrm As Object = frm
    Try
      If Not CBool(oFrm.NTSGetDataAutocompletamento(NTSTabellaAutocompletamento, Text.Trim, False, ds)) _
         OrElse ds Is Nothing OrElse ds.Tables.Count = 0 OrElse Not ds.Tables(0).Columns.Contains("tb_cod") Then
        ChiudiAutocompletamento()
        Return
      End If
    Catch ex As Exception
      ChiudiAutocompletamento()
      CLN__STD.GestErr(If(ex.InnerException, ex), frm, "")
      Return
    End Try
    MostraAutocompletamento(frm, ds.Tables(0))
  End Sub

  ''' <summary>Lists the rows of dtt (tb_cod, tb_desc) under the box, in frm.</summary>
  Private Sub MostraAutocompletamento(ByVal frm As Form, ByVal dtt As DataTable)
    If dtt.Rows.Count = 0 Then
      ChiudiAutocompletamento()
      Return
    End If
    If lbAuto Is Nothing Then
      lbAuto = New ListBox With {.Name = "lbAutocompletamento", .TabStop = False, .IntegralHeight = False}
      AddHandler lbAuto.MouseClick, Sub(s, ev)
                                      Dim n As Integer = lbAuto.IndexFromPoint(ev.Location)
                                      If n >= 0 Then ScegliAutocompletamento(n) : Focus()
                                    End Sub
      AddHandler lbAuto.LostFocus, Sub(s, ev) If Not Focused Then ChiudiAutocompletamento()
    End If
    lbAuto.Items.Clear()
    lsCodAuto.Clear()
    For Each dtr As DataRow In dtt.Rows
      lsCodAuto.Add(NTSCStr(dtr("tb_cod")).Trim)
      lbAuto.Items.Add(NTSCStr(dtr("tb_cod")).Trim & " - " & If(dtt.Columns.Contains("tb_desc"), NTSCStr(dtr("tb_desc")).Trim, ""))
    Next
    If lbAuto.Parent IsNot frm Then frm.Controls.Add(lbAuto)
    Dim pt As Point = frm.PointToClient(PointToScreen(New Point(0, Height)))
    lbAuto.SetBounds(pt.X, pt.Y, Math.Max(Width, 300), Math.Min(lbAuto.ItemHeight * lbAuto.Items.Count + 4, 160))
    lbAuto.Visible = True
    lbAuto.BringToFront()
  End Sub

  ''' <summary>Puts the code of row n of the list in the box and closes the list.</summary>
  Private Sub ScegliAutocompletamento(ByVal n As Integer)
    NTSTextDB = lsCodAuto(n)
    strTestoAuto = Text
    IsModified = True
    ChiudiAutocompletamento()
  End Sub

  Private Sub ChiudiAutocompletamento()
    If lbAuto IsNot Nothing Then lbAuto.Visible = False
  End Sub

  ''' <summary>Leaving the box closes the list, unless it is for the list (a click on it).</summary>
  Protected Overrides Sub OnLeave(ByVal e As EventArgs)
    If lbAuto Is Nothing OrElse Not lbAuto.Focused Then ChiudiAutocompletamento() : strTestoAuto = ""
    MyBase.OnLeave(e)
  End Sub
End Class
