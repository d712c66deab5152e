Imports Xunit

''' <summary>
''' Opens a program window as the start does: CLE__MENU.RunChild (behind CLE__APP.CanExecute), here
''' inside a panel of a host window (its ctlContenitore) so that a test can reach it. Not batch,
''' since in batch the questions of CLE__APP give no answer; Operatore answers them.
''' </summary>
Public Module FormHost
  ''' <summary>Answers Yes to every message box that opens while it runs, keeping their titles (lstRisposte) and messages (lstTesti).</summary>
  Public Class OperatoreCheRisponde
    Implements IDisposable
    Private WithEvents tmr As New Timer
    Public lstRisposte As New List(Of String)
    Public lstTesti As New List(Of String)
    ''' <summary>The answer given (Yes unless a test says otherwise).</summary>
    Public Risposta As DialogResult = DialogResult.Yes
    ''' <summary>A letter the operator types into each box before answering it, as the keyboard sends it through the message loop (none when Nothing).</summary>
    Public Lettera As String = Nothing
    ''' <summary>A key the operator presses in each box before answering it (WM_KEYDOWN through the message loop), when no Lettera.</summary>
    Public Tasto As Keys = Keys.None
    Private ReadOnly lstDigitati As New List(Of Form)
    ''' <summary>Run with each box just before it is answered, while it is still up (none when Nothing).</summary>
    Public AllaDomanda As Action(Of Form) = Nothing

    Public Sub New()
      tmr.Interval = 100
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      Dim lstForm As New List(Of Form)
      For Each f As Form In Application.OpenForms
        lstForm.Add(f)
      Next
      For Each f As Form In lstForm
        If f.Modal AndAlso f.GetType.Name.Contains("MessageBox") Then
          If (Lettera IsNot Nothing OrElse Tasto <> Keys.None) AndAlso Not lstDigitati.Contains(f) Then
            ' The character (or key) the window system queues for the box's focused button: the next tick answers the box.
            lstDigitati.Add(f)
            Dim tXplat As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI")
            tXplat.GetMethods(Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).First(Function(m) m.Name = "PostMessage" AndAlso m.GetParameters.Length = 4).Invoke(Nothing,
              New Object() {If(f.ActiveControl, f).Handle, [Enum].ToObject(tXplat.Assembly.GetType("System.Windows.Forms.Msg"), If(Lettera Is Nothing, &H100, &H102)), New IntPtr(If(Lettera Is Nothing, CInt(Tasto), AscW(Lettera))), IntPtr.Zero})
            Continue For
          End If
          If AllaDomanda IsNot Nothing Then AllaDomanda(f)
          lstRisposte.Add(f.Text)
          Dim fi As Reflection.FieldInfo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
          lstTesti.Add(If(fi Is Nothing, "", CStr(fi.GetValue(f))))
          f.DialogResult = Risposta
        End If
      Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Stop()
      tmr.Dispose()
    End Sub
  End Class

  ''' <summary>The window strClasse of part strAssembly that RunChild put in the panel of host (read late bound, as RunChild reaches it).</summary>
  Public Function ApriForm(ByVal strAssembly As String, ByVal strClasse As String, ByRef host As Form) As Object
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    host = New Form
    Dim pn As New Panel
    pn.Dock = DockStyle.Fill
    host.Controls.Add(pn)
    PuntatoreInDisparte()
    host.Show()
    Assert.True(oMenu.RunChild("SytaVan", strClasse, "", Ditta, "", strAssembly, Nothing, "", False, True, 0, pn))
    Application.DoEvents()
    Assert.Equal(1, pn.Controls.Count)
    Return pn.Controls(0)
  End Function

  ''' <summary>
  ''' A window whose module the licence lacks, opened behind CLE__APP.CanExecute as RunChild does
  ''' next: frm Init'ed on a new menu (with the call parameters oPar) and shown inside a panel of
  ''' a host window.
  ''' </summary>
  Public Function ApriDietroLicenza(ByVal frm As Object, ByRef host As Form, Optional ByVal oPar As CLE__CLDP = Nothing) As Object
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Assert.True(frm.Init(oMenu, oPar, Ditta))
    host = New Form
    Dim pn As New Panel With {.Dock = DockStyle.Fill}
    host.Controls.Add(pn)
    PuntatoreInDisparte()
    host.Show()
    frm.TopLevel = False
    frm.FormBorderStyle = FormBorderStyle.None
    frm.Dock = DockStyle.Fill
    pn.Controls.Add(frm)
    frm.Show()
    Application.DoEvents()
    Return frm
  End Function

  ''' <summary>
  ''' The mouse pointer goes to the screen's far corner, where no window opened by a test lies: a button under it
  ''' that opens a modal window as the pointer enters it (the till's Strumenti) would stop the test.
  ''' </summary>
  Private Sub PuntatoreInDisparte()
    Cursor.Position = New Point(Screen.PrimaryScreen.Bounds.Right - 1, Screen.PrimaryScreen.Bounds.Bottom - 1)
  End Sub

  ''' <summary>
  ''' A key pressed in ctl as the message loop hands it on: first PreProcessMessage (the window's
  ''' shortcuts and dialog keys), then the control's own WM_KEYDOWN (the window's KeyPreview, then
  ''' the control's KeyDown), and WM_KEYUP; then what the key queued runs.
  ''' </summary>
  Public Sub PremiTasto(ByVal ctl As Control, ByVal k As Keys)
    Dim wp As Reflection.MethodInfo = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
    Dim m As Message = Message.Create(ctl.Handle, &H100, New IntPtr(CInt(k)), IntPtr.Zero)
    If Not ctl.PreProcessMessage(m) Then wp.Invoke(ctl, New Object() {m})
    ' a cell's editor the key closed (its row deleted) is gone before the key comes up
    If Not ctl.IsDisposed Then wp.Invoke(ctl, New Object() {Message.Create(ctl.Handle, &H101, New IntPtr(CInt(k)), IntPtr.Zero)})
    Application.DoEvents()
  End Sub

  Public Sub ChiudiForm(ByVal frm As Object, ByVal host As Form)
    Try
      frm.Close()
    Finally
      host.Close()
      host.Dispose()
      ' The closed window's fonts and images are freed now, while nothing draws: libgdiplus is not
      ' thread safe, and its finalizers running beside the next window's drawing corrupt memory.
      ' Mono now and then leaves the waiter unwoken after the finalizers ran: the wait ends after 20 s.
      GC.Collect()
      Dim t As New Threading.Thread(AddressOf GC.WaitForPendingFinalizers) With {.IsBackground = True}
      t.Start()
      t.Join(20000)
    End Try
  End Sub

  ''' <summary>
  ''' Types strText into the cell of column strColonna (the GridColumn's name or field) of row nRiga, as the user
  ''' does: the cell is focused, its editor opened (False when the cell takes no input), the text typed and the
  ''' editor left. A combo cell picks the entry whose text is strText.
  ''' </summary>
  Public Function ScriviCella(ByVal grid As DataGridView, ByVal nRiga As Integer, ByVal strColonna As String, ByVal strText As String) As Boolean
    grid.Focus()
    Dim col As DataGridViewColumn = grid.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.Name = strColonna OrElse c.DataPropertyName = strColonna)
    grid.CurrentCell = grid.Rows(nRiga).Cells(col.Index)
    If Not grid.BeginEdit(True) OrElse grid.EditingControl Is Nothing Then Return False
    Dim cb As ComboBox = TryCast(grid.EditingControl, ComboBox)
    If cb IsNot Nothing Then
      cb.SelectedIndex = cb.FindStringExact(strText)
    Else
      grid.EditingControl.Text = strText
    End If
    grid.NotifyCurrentCellDirty(True)
    Return grid.EndEdit()
  End Function

  ''' <summary>The button strTesto of the editor of the cell of column strColonna in row nRiga, the cell's editor opened as the user opens it.</summary>
  Public Function BottoneDellaCella(ByVal grid As DataGridView, ByVal nRiga As Integer, ByVal strColonna As String, ByVal strTesto As String) As Button
    grid.Focus()
    Dim col As DataGridViewColumn = grid.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.Name = strColonna OrElse c.DataPropertyName = strColonna)
    grid.CurrentCell = grid.Rows(nRiga).Cells(col.Index)
    Assert.True(grid.BeginEdit(True))
    Application.DoEvents()
    Return grid.EditingControl.Controls.OfType(Of Button).Single(Function(b) b.Text = strTesto)
  End Function

  ''' <summary>The pixels of ctl's client area as the screen shows them (nLargo wide from its left edge, else all of it), to compare with a fresh paint.</summary>
  Public Function Schermata(ByVal ctl As Control, Optional ByVal nLargo As Integer = 0) As String
    Using bmp As New Bitmap(If(nLargo > 0, nLargo, ctl.ClientSize.Width), ctl.ClientSize.Height)
      Using g As Graphics = Graphics.FromImage(bmp)
        g.CopyFromScreen(ctl.PointToScreen(Point.Empty), Point.Empty, bmp.Size)
      End Using
      Return String.Join(",", From x In Enumerable.Range(0, bmp.Width) From y In Enumerable.Range(0, bmp.Height) Select bmp.GetPixel(x, y).ToArgb)
    End Using
  End Function

  ''' <summary>The buttons of box ed (a ButtonEdit), which stand in its parent in front of it.</summary>
  Public Function BottoniDi(ByVal ed As Control) As IEnumerable(Of Button)
    Return ed.Parent.Controls.OfType(Of Button).Where(Function(b) TypeOf b.Tag Is DevExpress.XtraEditors.Controls.EditorButton AndAlso DirectCast(ed, DevExpress.XtraEditors.ButtonEdit).Properties.Buttons.IndexOf(DirectCast(b.Tag, DevExpress.XtraEditors.Controls.EditorButton)) >= 0)
  End Function

  ''' <summary>Clicks ctl with the left button nX pixels from its left edge, halfway down (nY from its top when given), as the window system sends it.</summary>
  Public Sub Clicca(ByVal ctl As Control, ByVal nX As Integer, Optional ByVal nY As Integer = -1)
    Dim frmTop As Form = TryCast(ctl.TopLevelControl, Form)
    If frmTop IsNot Nothing Then frmTop.Activate()
    Dim mi As Reflection.MethodInfo = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
    Dim lp As New IntPtr(If(nY < 0, ctl.ClientSize.Height \ 2, nY) << 16 Or nX)
    For Each m As Message In New Message() {Message.Create(ctl.Handle, &H201, New IntPtr(1), lp), Message.Create(ctl.Handle, &H202, IntPtr.Zero, lp)}
      mi.Invoke(ctl, New Object() {m})
      Application.DoEvents()
    Next
  End Sub

  ''' <summary>
  ''' Gives ctl the focus, as Tab or a click does, and types strText on the keyboard: each key reaches the control as
  ''' the window system's key-down, character and key-up messages.
  ''' </summary>
  Public Sub Digita(ByVal ctl As Control, ByVal strText As String)
    DirectCast(ctl.TopLevelControl, Form).Activate()
    ctl.Focus()
    Application.DoEvents()
    Assert.True(ctl.Focused, ctl.Name & " takes no focus")
    Dim mi As Reflection.MethodInfo = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
    For Each ch As Char In strText
      Dim nKey As Integer = Asc(Char.ToUpper(ch))
      For Each m As Message In New Message() {Message.Create(ctl.Handle, &H100, New IntPtr(nKey), IntPtr.Zero),
                                               Message.Create(ctl.Handle, &H102, New IntPtr(AscW(ch)), IntPtr.Zero),
                                               Message.Create(ctl.Handle, &H101, New IntPtr(nKey), IntPtr.Zero)}
        mi.Invoke(ctl, New Object() {m})
      Next
      Application.DoEvents()
    Next
  End Sub

  Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal strNome As IntPtr) As IntPtr
  Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal dpy As IntPtr) As Integer
  Private Declare Function XTestFakeMotionEvent Lib "libXtst.so.6" (ByVal dpy As IntPtr, ByVal nSchermo As Integer, ByVal nX As Integer, ByVal nY As Integer, ByVal nRitardo As ULong) As Integer
  Private Declare Function XTestFakeButtonEvent Lib "libXtst.so.6" (ByVal dpy As IntPtr, ByVal nTasto As UInteger, ByVal bPremuto As Boolean, ByVal nRitardo As ULong) As Integer

  ''' <summary>Clicks ctl at (nX, nY) with the window system's mouse: its press and release reach the window that holds the mouse, if one does, as a user's click does; then the window handles them.</summary>
  Public Sub CliccaColMouse(ByVal ctl As Control, ByVal nX As Integer, ByVal nY As Integer)
    Dim pt As Drawing.Point = ctl.PointToScreen(New Drawing.Point(nX, nY))
    Dim dpy As IntPtr = XOpenDisplay(IntPtr.Zero)
    XTestFakeMotionEvent(dpy, -1, pt.X, pt.Y, 0)
    XTestFakeButtonEvent(dpy, 1, True, 0)
    XTestFakeButtonEvent(dpy, 1, False, 0)
    XCloseDisplay(dpy)
    For i As Integer = 1 To 20
      Application.DoEvents()
      Threading.Thread.Sleep(25)
    Next
  End Sub
End Module
