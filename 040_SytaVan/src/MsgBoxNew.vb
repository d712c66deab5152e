Option Strict Off
Option Explicit On
Imports System.IO

''' <summary>
''' The program's message box: nType picks the buttons and the default one, in the order that
''' CLE__APP's MsgBox* methods number them (0 error, 1 info, 2-3 yes/no, 4-6 yes/no/cancel,
''' 7-8 ok/cancel, 9-10 retry/cancel, 11-13 abort/retry/ignore).
''' </summary>
Public Class MsgBoxNew
  Public Function MsgBox(ByVal oApp As CLE__APP, ByVal strMsg As String, ByVal nType As Integer, ByVal strTitle As String) As DialogResult
    Dim btn As MessageBoxButtons = MessageBoxButtons.OK
    Dim ico As MessageBoxIcon = MessageBoxIcon.Question
    Dim def As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1
    Select Case nType
      Case 0 : ico = MessageBoxIcon.Error
      Case 1 : ico = MessageBoxIcon.Information
      Case 2, 3 : btn = MessageBoxButtons.YesNo
      Case 4, 5, 6 : btn = MessageBoxButtons.YesNoCancel
      Case 7, 8 : btn = MessageBoxButtons.OKCancel
      Case 9, 10 : btn = MessageBoxButtons.RetryCancel
      Case 11, 12, 13 : btn = MessageBoxButtons.AbortRetryIgnore
    End Select
    Select Case nType
      Case 3, 5, 8, 10, 13 : def = MessageBoxDefaultButton.Button2
      Case 6, 12 : def = MessageBoxDefaultButton.Button3
    End Select
    ' Mono's box takes the letter I for its third button (Ignore) whatever buttons it has: with fewer
    ' than three it failed on the one missing and the program ended. The letter is left out, as Windows ignores it.
    ' Esc on a Yes/No box does nothing, as on Windows (it has no Cancel): Mono's box closed with Cancel, which the callers took for Yes.
    Dim flt As New SenzaLetteraI With {.bSenzaEsc = (btn = MessageBoxButtons.YesNo)}
    If btn <> MessageBoxButtons.YesNoCancel AndAlso btn <> MessageBoxButtons.AbortRetryIgnore Then Application.AddMessageFilter(flt)
    Try
      Return Modale(Function() MessageBox.Show(strMsg, strTitle, btn, ico, def))
    Finally
      Application.RemoveMessageFilter(flt)
    End Try
  End Function

  ''' <summary>
  ''' Shows a modal window (mostra: the box, a zoom) and gives the focus back to the control that had it: Mono hands it
  ''' back to none when the window closes (Windows gives it back to the one that had it), so the keys typed next went
  ''' nowhere and the caller's tests of which box is focused found none.
  ''' </summary>
  Public Shared Function Modale(ByVal mostra As Func(Of DialogResult)) As DialogResult
    Dim ctlFocus As Control = Nothing
    For Each f As Form In Application.OpenForms
      If ctlFocus Is Nothing Then ctlFocus = Focalizzato(f)
    Next
    ' Mono validates the box left by Tab while it still has the focus, its window naming the next control active already (on
    ' Windows the focus is there first): the focus goes back to that one, not to the box left, whose return left the next one
    ' unentered (FRMDBAVEX saved on the grid's Leave, and validated the refused code again).
    Dim ctlAttivo As Control = If(ctlFocus Is Nothing, Nothing, ctlFocus.FindForm)
    While TypeOf ctlAttivo Is ContainerControl AndAlso DirectCast(ctlAttivo, ContainerControl).ActiveControl IsNot Nothing
      ctlAttivo = DirectCast(ctlAttivo, ContainerControl).ActiveControl
    End While
    If ctlAttivo IsNot Nothing AndAlso Not ctlAttivo.Contains(ctlFocus) AndAlso ctlAttivo IsNot ctlFocus Then ctlFocus = ctlAttivo
    ' Mono's ShowDialog disables each open window through its Enabled, raising EnabledChanged on each of its controls
    ' (FRMDBSTDB unticks its options on it); Windows disables them as a whole. Marked disabled here without the event,
    ' Mono leaves them be; they are enabled again after, and drawn again: what Mono painted meanwhile (a box reset by the refusal,
    ' the one that lost the focus to the box) was drawn disabled. Each control is drawn again, at any depth: Mono's Invalidate(True)
    ' reaches only the window's direct children, and the boxes in a frame, panel or tab page stayed drawn disabled.
    Dim fiAbil As Reflection.FieldInfo = GetType(Control).GetField("is_enabled", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
    Dim lstAbil As List(Of Form) = Application.OpenForms.Cast(Of Form).Where(Function(f) fiAbil IsNot Nothing AndAlso f.Visible AndAlso f.Enabled).ToList
    lstAbil.ForEach(Sub(f) fiAbil.SetValue(f, False))
    Dim res As DialogResult
    Try
      res = mostra()
    Finally
      lstAbil.ForEach(Sub(f) fiAbil.SetValue(f, True))
      lstAbil.ForEach(Sub(f) Ridisegna(f))
    End Try
    While ctlFocus IsNot Nothing AndAlso Not ctlFocus.CanFocus
      ctlFocus = ctlFocus.Parent
    End While
    If ctlFocus IsNot Nothing AndAlso Not ctlFocus.ContainsFocus Then ctlFocus.Focus()
    Return res
  End Function

  ''' <summary>Leaves out the letter I (WM_CHAR, WM_SYSCHAR) typed while a box without a third button is open, and with bSenzaEsc the Esc key (WM_KEYDOWN).</summary>
  Private Class SenzaLetteraI
    Implements IMessageFilter
    Public bSenzaEsc As Boolean
    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
      If bSenzaEsc AndAlso m.Msg = &H100 AndAlso m.WParam.ToInt32 = Keys.Escape Then Return True
      Return (m.Msg = &H102 OrElse m.Msg = &H106) AndAlso Char.ToUpperInvariant(ChrW(m.WParam.ToInt32)) = "I"c
    End Function
  End Class

  Private Shared Sub Ridisegna(ByVal ctl As Control)
    ctl.Invalidate()
    For Each c As Control In ctl.Controls
      Ridisegna(c)
    Next
  End Sub

  Private Shared Function Focalizzato(ByVal ctl As Control) As Control
    If ctl.Focused Then Return ctl
    For Each c As Control In ctl.Controls
      Dim r As Control = Focalizzato(c)
      If r IsNot Nothing Then Return r
    Next
    Return Nothing
  End Function
End Class

''' <summary>Asks for one value; strTipo "S" text, "N" number; bMask hides what is typed.</summary>
Public Class InputBoxNew
  Public oApp As CLE__APP

  Public Function InputBox(ByVal strPrompt As String, ByVal strTitle As String, ByVal strDefault As String, ByVal strTipo As String, ByVal bMask As Boolean) As String
    Using frm As New Form, lb As New Label, ed As New TextBox, ok As New Button, cancel As New Button
      frm.Text = strTitle : frm.FormBorderStyle = FormBorderStyle.FixedDialog
      frm.ClientSize = New Drawing.Size(360, 110) : frm.StartPosition = FormStartPosition.CenterScreen
      lb.SetBounds(8, 8, 344, 36) : lb.Text = strPrompt
      ed.SetBounds(8, 48, 344, 20) : ed.Text = strDefault : ed.UseSystemPasswordChar = bMask
      ok.SetBounds(196, 78, 75, 24) : ok.Text = "OK" : ok.DialogResult = DialogResult.OK
      cancel.SetBounds(277, 78, 75, 24) : cancel.Text = "Cancel" : cancel.DialogResult = DialogResult.Cancel
      frm.Controls.AddRange(New Control() {lb, ed, ok, cancel})
      frm.AcceptButton = ok : frm.CancelButton = cancel
      If frm.ShowDialog <> DialogResult.OK Then Return strDefault
      If strTipo = "N" AndAlso Not IsNumeric(ed.Text) Then Return strDefault
      Return ed.Text
    End Using
  End Function
End Class

''' <summary>
''' Translations: a .int file holds one "id=text" per line. A missing file or id leaves the
''' source text, without the pipes that mark interpolated values.
''' </summary>
Public Class LocalizationManager
  Public Shared Function LoadMessage(ByVal strFile As String, ByVal strId As String, ByVal strMsg As String) As String
    For Each strLine As String In If(File.Exists(strFile), File.ReadAllLines(strFile), New String() {})
      If strLine.StartsWith(strId & "=") Then Return strLine.Substring(strId.Length + 1)
    Next
    Return strMsg.Replace("|", "")
  End Function

  Public Shared Function LoadMessage(ByVal oType As Type, ByVal strDir As String, ByVal strLingua As String, ByVal strId As String, ByVal strMsg As String) As String
    Return LoadMessage(strDir & oType.Assembly.GetName.Name & "_" & strLingua & ".int", strId, strMsg)
  End Function

  ''' <summary>Sets the Text of each control named in the form's file ("control=text").</summary>
  Public Shared Sub AssignTranslatedTextToProperties(ByVal form As System.ComponentModel.Component, ByVal strDir As String, ByVal strLingua As String)
    Dim ctl As Control = TryCast(form, Control)
    If ctl Is Nothing Then Exit Sub
    Dim strFile As String = strDir & ctl.GetType.Name & "_" & strLingua & ".int"
    If Not File.Exists(strFile) Then Exit Sub
    For Each strLine As String In File.ReadAllLines(strFile)
      Dim n As Integer = strLine.IndexOf("=")
      If n <= 0 Then Continue For
      For Each c As Control In ctl.Controls.Find(strLine.Substring(0, n), True)
        c.Text = strLine.Substring(n + 1)
      Next
    Next
  End Sub
End Class

''' <summary>
''' Questions asked to a web client: the client answers by its id, with the time of its reply.
''' </summary>
Public Class MsgBoxResp
  Private Shared ReadOnly dicMsg As New Dictionary(Of String, KeyValuePair(Of DateTime, String))

  Public Shared Function GetClientID() As Guid
    Return Guid.NewGuid
  End Function

  Public Shared Sub AddMessage(ByVal strClient As String, ByVal dtRequest As DateTime, ByVal strType As String, ByVal strMsg As String, ByVal strDefault As String)
    SyncLock dicMsg
      dicMsg(strClient) = New KeyValuePair(Of DateTime, String)(dtRequest, strDefault)
    End SyncLock
  End Sub


  Public Shared Function GetTimeMessage(ByVal strClient As String) As DateTime
    SyncLock dicMsg
      Return dicMsg(strClient).Key
    End SyncLock
  End Function

  Public Shared Function GetMessage(ByVal strClient As String) As String
    SyncLock dicMsg
      Return dicMsg(strClient).Value
    End SyncLock
  End Function
End Class
