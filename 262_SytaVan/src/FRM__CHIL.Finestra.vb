Option Strict Off
Option Explicit On

Partial Public Class FRM__CHIL
  ''' <summary>
  ''' Adapts the window to the company's configuration (document types, modules): the document
  ''' windows override it (141 FRMVEBOLL); a window with nothing to adapt has it done.
  ''' </summary>
  Public Overridable Function ApplicaConfUI() As Boolean
    Return True
  End Function

  ''' <summary>
  ''' Applies again the VISIBLE and ENABLE rules of the columns of the grid grvIn (GctlSetConfigGrid
  ''' for one grid); with bSoloOrdinamentoColonne only the order of the columns, which no rule sets.
  ''' </summary>
  Public Overridable Sub GctlSetConfigGrid_P(ByRef grvIn As NTSGridView, ByVal bSoloOrdinamentoColonne As Boolean)
    If dttGctl Is Nothing OrElse grvIn Is Nothing OrElse bSoloOrdinamentoColonne Then Return
    For Each r As DataRow In RegoleValide()
      Dim strCol As String = NTSCStr(r("ui_gridcol")).Trim
      If strCol = "" Then Continue For
      Dim o As Object = GctlOggetto(NTSCStr(r("ui_ctrlname")).Trim, strCol)
      If Not TypeOf o Is DevExpress.XtraGrid.Columns.GridColumn OrElse Not DirectCast(o, DevExpress.XtraGrid.Columns.GridColumn).View Is grvIn Then Continue For
      Select Case NTSCStr(r("ui_nomprop")).Trim.ToUpper
        Case "VISIBLE"
          o.Visible = GctlBool(NTSCStr(r("ui_valprop")))
        Case "ENABLE"
          o.Enabled = GctlBool(NTSCStr(r("ui_valprop")))
      End Select
    Next
  End Sub

  ''' <summary>The window is being loaded ahead of its first use (kept hidden until asked for): never here.</summary>
  Public bPreload As Boolean = False
  ''' <summary>Show the window's caption in the main window's title as well.</summary>
  Public ShowMdiChildCaptionInParentTitle As Boolean = False
  ''' <summary>True while the window is closing (OnFormClosing to OnFormClosed).</summary>
  Public NTSInFormClosing As Boolean = False
  ''' <summary>The start log of the window (SbLogStartChildAdd): its steps with the time each one was reached.</summary>
  Protected lsLogStartChild As New List(Of String)

  Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
    NTSInFormClosing = True
    Try
      MyBase.OnFormClosing(e)
    Finally
      If e.Cancel Then NTSInFormClosing = False
    End Try
  End Sub

  ''' <summary>The screen's dots per inch (96 at 100%).</summary>
  Public ReadOnly Property nDpi As Integer
    Get
      Using g As Graphics = Me.CreateGraphics()
        Return CInt(g.DpiX)
      End Using
    End Get
  End Property

  ''' <summary>nPixel (at 96 dpi) scaled to the screen's dots per inch.</summary>
  Public Function NTSCDpi(ByVal nPixel As Integer) As Integer
    Return CInt(nPixel * nDpi / 96)
  End Function

  ''' <summary>Notes a step of the window's start, with the time.</summary>
  Public Sub SbLogStartChildAdd(ByVal strStep As String)
    lsLogStartChild.Add(DateTime.Now.ToString("HH:mm:ss.fff") & " " & strStep)
  End Sub

  ''' <summary>Writes the steps of the window's start to the application's log (InfoError), and starts a new list.</summary>
  Public Sub SbLogStartChildShow()
    If lsLogStartChild.Count = 0 Then Return
    Try
      If oApp IsNot Nothing AndAlso oApp.ErrorLogFile <> "" Then
        System.IO.File.AppendAllText(oApp.ErrorLogFile, Me.Name & " start:" & vbCrLf & String.Join(vbCrLf, lsLogStartChild) & vbCrLf)
      End If
    Catch
    End Try
    lsLogStartChild.Clear()
  End Sub

  ''' <summary>Shows oCtrl (control, grid column or toolbar item) that the company's interface configuration allows, unless a rule hides it; with bAncheEnabled it is enabled too, unless a rule locks it.</summary>
  Public Overridable Sub ConfUiShowCtrl(ByVal oCtrl As Object, ByVal bAncheEnabled As Boolean)
    If oCtrl Is Nothing Then Return
    GctlSetVisible(oCtrl)
    If bAncheEnabled Then GctlSetEnable(oCtrl)
  End Sub

  ''' <summary>Hides oCtrl (control, grid column or toolbar item) that the company's interface configuration leaves out.</summary>
  Public Overridable Sub ConfUiHideCtrl(ByVal oCtrl As Object)
    If oCtrl Is Nothing Then Return
    oCtrl.Visible = False
  End Sub

  ''' <summary>Hides the windows this one opened beside itself (its owned windows).</summary>
  Public Overridable Sub HideFrmAuto()
    For Each frm As Form In Me.OwnedForms
      frm.Hide()
    Next
  End Sub

  ''' <summary>Whether ctl is shown.</summary>
  Public Overridable Function ControlVisible(ByVal ctl As Control) As Boolean
    Return ctl IsNot Nothing AndAlso ctl.Visible
  End Function

  ''' <summary>Brings to the front the window whose handle is nHandle (a report's preview).</summary>
  Public Shared Sub SetForegroundWindow(ByVal nHandle As Integer)
    If nHandle = 0 Then Return
    Dim ctl As Control = Control.FromHandle(New IntPtr(nHandle))
    If ctl Is Nothing Then Return
    Dim frm As Form = ctl.FindForm()
    If frm Is Nothing Then Return
    If frm.WindowState = FormWindowState.Minimized Then frm.WindowState = FormWindowState.Normal
    frm.Activate()
    frm.BringToFront()
  End Sub

  ''' <summary>Asks whether to save (strMsg, else the standard question): Yes, No or, with bCancel, Cancel; bDefYes makes Yes the default.</summary>
  Public Overridable Function NTSChiediSalva(ByVal oCtrl As Object, ByVal bCancel As Boolean, ByVal bDefYes As Boolean, Optional ByVal strMsg As String = "") As DialogResult
    If strMsg = "" Then strMsg = "Salvare le modifiche apportate?"
    If bCancel Then
      Return If(bDefYes, oApp.MsgBoxInfoYesNoCancel_DefYes(strMsg), oApp.MsgBoxInfoYesNoCancel_DefNo(strMsg))
    End If
    Return If(bDefYes, oApp.MsgBoxInfoYesNo_DefYes(strMsg), oApp.MsgBoxInfoYesNo_DefNo(strMsg))
  End Function

  ''' <summary>Asks to confirm a deletion (strMsg, else the standard question): Yes or No, No the default.</summary>
  Public Overridable Function NTSChiediCancella(ByVal oCtrl As Object, Optional ByVal strMsg As String = "") As DialogResult
    If strMsg = "" Then strMsg = "Confermi la cancellazione?"
    Return oApp.MsgBoxInfoYesNo_DefNo(strMsg)
  End Function

  ''' <summary>
  ''' A signature drawn with the mouse in a small window titled strTitolo, with the signer's name
  ''' (strDescr, given back); Nothing when the window is left with Cancel or nothing was drawn.
  ''' </summary>
  Public Overridable Function NTSFirma(ByVal strTitolo As String, ByRef strDescr As String) As Image
    Dim bmp As New Bitmap(400, 150)
    Dim bDisegnato As Boolean = False
    Using g As Graphics = Graphics.FromImage(bmp)
      g.Clear(Color.White)
    End Using
    Using frm As New Form, pic As New PictureBox, edNome As New TextBox, cmdOk As New Button, cmdAnnulla As New Button
      frm.Text = strTitolo
      frm.FormBorderStyle = FormBorderStyle.FixedDialog
      frm.ClientSize = New Size(420, 230)
      frm.StartPosition = FormStartPosition.CenterParent
      pic.SetBounds(10, 10, 400, 150)
      pic.BorderStyle = BorderStyle.FixedSingle
      pic.Image = bmp
      edNome.SetBounds(10, 168, 400, 20)
      edNome.Text = strDescr
      cmdOk.Text = "OK" : cmdOk.DialogResult = DialogResult.OK : cmdOk.SetBounds(250, 196, 75, 25)
      cmdAnnulla.Text = "Annulla" : cmdAnnulla.DialogResult = DialogResult.Cancel : cmdAnnulla.SetBounds(335, 196, 75, 25)
      frm.AcceptButton = cmdOk : frm.CancelButton = cmdAnnulla
      Dim ptLast As Point = Point.Empty
      AddHandler pic.MouseDown, Sub(s, e) ptLast = e.Location
      AddHandler pic.MouseMove, Sub(s, e)
                                  If e.Button <> MouseButtons.Left Then Return
                                  Using g As Graphics = Graphics.FromImage(bmp), pen As New Pen(Color.Black, 2)
                                    g.DrawLine(pen, ptLast, e.Location)
                                  End Using
                                  ptLast = e.Location
                                  bDisegnato = True
                                  pic.Invalidate()
                                End Sub
      frm.Controls.AddRange(New Control() {pic, edNome, cmdOk, cmdAnnulla})
      If frm.ShowDialog(Me) <> DialogResult.OK OrElse Not bDisegnato Then
        bmp.Dispose()
        Return Nothing
      End If
      strDescr = edNome.Text
      pic.Image = Nothing
    End Using
    Return bmp
  End Function

  ''' <summary>A new window of class T (NTSNewFormModal by its name).</summary>
  Public Function NTSNewFormModal(Of T As Form)() As T
    Return CType(NTSNewFormModal(GetType(T).Name), T)
  End Function
End Class
