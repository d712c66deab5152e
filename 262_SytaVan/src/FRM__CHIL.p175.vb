Option Strict Off
Option Explicit On

''' <summary>175 (FRMMGSCHC): the cloned controls of a window.</summary>
Partial Public Class FRM__CHIL
  ''' <summary>
  ''' Joins the cloned controls of the window: a control named as another with "_Clone" after it
  ''' (edConto and edConto_Clone, on another page) shows the same value, so what is typed in one is
  ''' in the other too. A window without clones is left as it is.
  ''' </summary>
  Public Overridable Sub CloneInit()
    Dim tutti As New Dictionary(Of String, Control)(StringComparer.OrdinalIgnoreCase)
    Dim pila As New Stack(Of Control)
    pila.Push(Me)
    While pila.Count > 0
      Dim c As Control = pila.Pop()
      If c IsNot Me AndAlso c.Name <> "" AndAlso Not tutti.ContainsKey(c.Name) Then tutti.Add(c.Name, c)
      For Each f As Control In c.Controls
        pila.Push(f)
      Next
    End While
    For Each strNome As String In tutti.Keys
      If Not strNome.EndsWith("_Clone", StringComparison.OrdinalIgnoreCase) Then Continue For
      Dim oOrig As Control = Nothing
      If Not tutti.TryGetValue(strNome.Substring(0, strNome.Length - 6), oOrig) Then Continue For
      Dim oClone As Control = tutti(strNome)
      oClone.Text = oOrig.Text
      AddHandler oOrig.TextChanged, Sub(s, e) If oClone.Text <> oOrig.Text Then oClone.Text = oOrig.Text
      AddHandler oClone.TextChanged, Sub(s, e) If oOrig.Text <> oClone.Text Then oOrig.Text = oClone.Text
    Next
  End Sub
End Class
