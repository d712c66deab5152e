Option Strict Off
Option Explicit On
Imports System.ComponentModel

''' <summary>
''' The base of every program window. CLE__MENU.RunChild creates the child (SytaVan.FRMxxxxx of
''' the part BNxxxxx), lets CLE__APP.CanExecute read its module masks and then calls its Init with
''' the menu, the call parameters and the company. The forms declare their own Init (keeping the
''' menu, the application and the company here, then creating their entity with NTSScript and the
''' remoting fields below and handing its RemoteEvent to GestisciEventiEntity); the one here serves
''' the children that declare none. The rest are the services the forms call on their base: the
''' entity's messages (GestisciEventiEntity), the operator's control rules (Gctl*, in
''' FRM__CHIL.Gctl.vb), the focused control and the zoom (FRM__CHIL.Controlli.vb), report formulas
''' (FRM__CHIL.Stampa.vb). Partial: one file per area.
''' </summary>
Partial Public Class FRM__CHIL
  Inherits NTSForm

#Region " Variabili "
  Public oApp As CLE__APP = Nothing
  Public oMenu As CLE__MENU = Nothing
  ''' <summary>The company the child works on: the one given to Init, else the application's.</summary>
  Public DittaCorrente As String = ""
  ''' <summary>The call parameters given to Init (the forms that declare their own keep them there).</summary>
  Public oCallParams As CLE__CLDP = Nothing
  ''' <summary>The shared controls/events given to Init.</summary>
  Public oSharedControls As CLE__EVNT = Nothing

  ''' <summary>
  ''' The child's script (CLE__APP.MakeScript), which the forms pass to their entity's Init and
  ''' which NTSScriptExec runs; Nothing when the child has none.
  ''' </summary>
  Public NTSScript As INT__SCRIPT = Nothing

  ''' <summary>Whether the entity runs on a remote server (CLE__MENU.Remoting fills the three).</summary>
  Public bRemoting As Boolean = False
  Public strRemoteServer As String = ""
  Public strRemotePort As String = ""

  ''' <summary>The document type whose control rules (uiconf.ui_tipodoc) apply; "" for all.</summary>
  Public GctlTipoDoc As String = ""
  ''' <summary>The touch layout was chosen by hand rather than by the screen.</summary>
  Public bTouchModeManual As Boolean = False

  ''' <summary>The control that ValidaLastControl and the zoom fall back on when none has the focus (the designers set it).</summary>
  Public NTSLastControlFocussed As Control = Nothing

  ''' <summary>Set once the window has been activated the first time (ActivatedFirst raised).</summary>
  Public NTSActiveFirstOccured As Boolean = False
  ''' <summary>True while the Load handlers run.</summary>
  Public NTSInFormLoad As Boolean = False

  ''' <summary>The table of the smart article search, initialised by the designers (ISupportInitialize).</summary>
  Public dttSmartArt As New DataTable("SMARTART")
  ''' <summary>The popup beside the focused control and the autocomplete list; hidden until shown.</summary>
  Public frmPopup As DevExpress.XtraEditors.PanelControl
  Public frmAuto As DevExpress.XtraEditors.PanelControl

  ''' <summary>Raised on the first activation of the window, after Load.</summary>
  Public Event ActivatedFirst As EventHandler
#End Region

  ''' <summary>Enter moves to the next control, as Tab does (NTSDisableEnterComeTab / NTSEnableEnterComeTab).</summary>
  Private bEnterComeTab As Boolean = True
  ''' <summary>Set by a KeyDown handler that has dealt with this Enter itself (NTSKeyDownEnterNotEmulateTabNow).</summary>
  Private bEnterNonComeTabOra As Boolean = False

  Public Sub New()
    MyBase.New()
    ' The window sees the keys before its controls (the designers write KeyPreview only when False).
    Me.KeyPreview = True
    frmPopup = New DevExpress.XtraEditors.PanelControl
    frmPopup.Name = "frmPopup"
    frmPopup.Visible = False
    frmAuto = New DevExpress.XtraEditors.PanelControl
    frmAuto.Name = "frmAuto"
    frmAuto.Visible = False
  End Sub

#Region " Init "
  ''' <summary>
  ''' Keeps the menu, its application, the call parameters and the company (Ditta, else the
  ''' application's). False when no menu is given.
  ''' </summary>
  Public Overridable Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", _
                                   Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Menu Is Nothing Then Return False
    oMenu = Menu
    oApp = Menu.App
    NTSZOOM.Init(Menu)
    oCallParams = Param
    oSharedControls = SharedControls
    If Ditta <> "" Then
      DittaCorrente = Ditta
    Else
      DittaCorrente = oApp.Ditta
    End If
    Return True
  End Function
#End Region

#Region " Eventi della form "
  ''' <summary>After the Load handlers (the window's set-up), before it is shown: the company's configuration of the window (ApplicaConfUI, which a window with one overrides).</summary>
  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    NTSInFormLoad = True
    Try
      MyBase.OnLoad(e)
    Finally
      NTSInFormLoad = False
    End Try
    If Not bPreload Then ApplicaConfUI()
  End Sub

  Protected Overrides Sub OnActivated(ByVal e As EventArgs)
    MyBase.OnActivated(e)
    If Not NTSActiveFirstOccured Then
      NTSActiveFirstOccured = True
      RaiseEvent ActivatedFirst(Me, EventArgs.Empty)
    End If
  End Sub

  ''' <summary>A window that nothing activates (no window manager, as under Xvfb) takes its first showing as its first activation.</summary>
  Protected Overrides Sub OnShown(ByVal e As EventArgs)
    MyBase.OnShown(e)
    If Not NTSActiveFirstOccured Then OnActivated(e)
  End Sub

  ''' <summary>A window shown inside a container (RunChild's ctlContenitore) is never activated: its first showing, after Load, stands for that.</summary>
  Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
    MyBase.OnVisibleChanged(e)
    If Visible Then bChiusa = False
    If Visible AndAlso Not TopLevel AndAlso Not NTSActiveFirstOccured Then OnActivated(e)
  End Sub

  ''' <summary>
  ''' Enter in a field moves to the next control as Tab does, after the window's KeyDown handlers
  ''' (it sees the keys first) and the field's own (which come after this one), unless they took it
  ''' (NTSKeyDownEnterNotEmulateTabNow, or the field moved the focus) or the window switched it off;
  ''' grids, buttons and multiline boxes keep their own Enter.
  ''' </summary>
  Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
    If e.KeyCode = Keys.Enter Then bEnterNonComeTabOra = False
    MyBase.OnKeyDown(e)
    If e.KeyCode <> Keys.Enter OrElse e.Modifiers <> Keys.None Then Return
    If e.Handled OrElse Not bEnterComeTab Then Return
    Dim ctl As Control = ControlloAttivo()
    If ctl Is Nothing OrElse GrigliaDi(ctl) IsNot Nothing OrElse TypeOf ctl Is ButtonBase Then Return
    If TypeOf ctl Is TextBoxBase AndAlso DirectCast(ctl, TextBoxBase).Multiline Then Return
    BeginInvoke(New Action(Of Control)(AddressOf InvioComeTab), ctl)
  End Sub

  ''' <summary>True from the window's closing until it is shown again: a closed dialog that its caller still holds answers its entity's events no more.</summary>
  Private bChiusa As Boolean = False

  Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
    MyBase.OnFormClosed(e)
    bChiusa = True
  End Sub

  ''' <summary>True while the window handles its WM_CLOSE.</summary>
  Private bInWmClose As Boolean = False

  ''' <summary>
  ''' Closing the window validates its active control only, as Windows Forms does: Mono's closing validates every
  ''' control of the window (ValidateChildren), so the Validated handlers of fields nobody had left ran on closing
  ''' (FRMVEBOLL's currency on the emptied head).
  ''' </summary>
  Protected Overrides Sub WndProc(ByRef m As Message)
    If m.Msg <> &H10 Then
      MyBase.WndProc(m)
      Return
    End If
    bInWmClose = True
    Try
      MyBase.WndProc(m)
    Finally
      bInWmClose = False
    End Try
  End Sub

  Public Overrides Function ValidateChildren() As Boolean
    If Not bInWmClose Then Return MyBase.ValidateChildren()
    bInWmClose = False
    Return Validate()
  End Function

  ''' <summary>
  ''' Validates the active control (and the containers holding it), as Windows Forms does: Mono's ContainerControl.Validate
  ''' validates nothing, so the value typed in the field a toolbar button acts on (ValidaLastControl) was not written.
  ''' </summary>
  Public Overloads Function Validate() As Boolean
    Dim ctlAttivo As Control = ControlloAttivo()
    If ctlAttivo Is Nothing Then Return True
    ' The other controls sit out this validation.
    Dim lstFuori As New List(Of Control)
    FuoriDallaValidazione(Me, ctlAttivo, lstFuori)
    Try
      Return MyBase.ValidateChildren()
    Finally
      For Each ctl As Control In lstFuori
        ctl.CausesValidation = True
      Next
    End Try
  End Function

  ''' <summary>Turns CausesValidation off (noting them in lst) on the controls of ctlParent that neither are nor hold ctlAttivo.</summary>
  Private Shared Sub FuoriDallaValidazione(ByVal ctlParent As Control, ByVal ctlAttivo As Control, ByVal lst As List(Of Control))
    For Each ctl As Control In ctlParent.Controls
      If ctl.CausesValidation AndAlso ctl IsNot ctlAttivo AndAlso Not ctl.Contains(ctlAttivo) Then
        ctl.CausesValidation = False
        lst.Add(ctl)
      End If
      FuoriDallaValidazione(ctl, ctlAttivo, lst)
    Next
  End Sub

  ''' <summary>The field that has the focus, inside the containers.</summary>
  Private Function ControlloAttivo() As Control
    Dim ctl As Control = Me.ActiveControl
    While TypeOf ctl Is ContainerControl AndAlso DirectCast(ctl, ContainerControl).ActiveControl IsNot Nothing
      ctl = DirectCast(ctl, ContainerControl).ActiveControl
    End While
    Return ctl
  End Function

  ''' <summary>The move of an Enter in ctl, once its KeyDown handlers have run.</summary>
  Private Sub InvioComeTab(ByVal ctl As Control)
    If bEnterNonComeTabOra Then
      bEnterNonComeTabOra = False
      Return
    End If
    If IsDisposed OrElse ControlloAttivo() IsNot ctl Then Return
    Me.SelectNextControl(ctl, True, True, True, True)
  End Sub

  Public Sub NTSDisableEnterComeTab()
    bEnterComeTab = False
  End Sub

  Public Sub NTSEnableEnterComeTab()
    bEnterComeTab = True
  End Sub

  ''' <summary>Called by a KeyDown handler that has acted on Enter: this Enter does not move on.</summary>
  Public Sub NTSKeyDownEnterNotEmulateTabNow()
    bEnterNonComeTabOra = True
  End Sub

  ''' <summary>Keeps the last control that took the focus, for ValidaLastControl and the zoom.</summary>
  Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
    MyBase.OnControlAdded(e)
    SeguiFocus(e.Control)
  End Sub

  Private Sub SeguiFocus(ByVal ctl As Control)
    ' A control can be added again (a grid's cell editor, at each edit): its handlers are not doubled.
    RemoveHandler ctl.Enter, AddressOf ControlloEntrato
    RemoveHandler ctl.ControlAdded, AddressOf FiglioAggiunto
    AddHandler ctl.Enter, AddressOf ControlloEntrato
    AddHandler ctl.ControlAdded, AddressOf FiglioAggiunto
    For Each c As Control In ctl.Controls
      SeguiFocus(c)
    Next
  End Sub

  Private Sub FiglioAggiunto(ByVal sender As Object, ByVal e As ControlEventArgs)
    SeguiFocus(e.Control)
  End Sub

  Private Sub ControlloEntrato(ByVal sender As Object, ByVal e As EventArgs)
    Dim ctl As Control = DirectCast(sender, Control)
    ' Containers are entered on the way to their child: the innermost control is kept, and for a
    ' grid's cell editor the grid. A button (clicked, it takes the focus) is not kept: its click
    ' works on the control focused before it.
    Dim grid As DevExpress.XtraGrid.GridControl = GrigliaDi(ctl)
    If grid IsNot Nothing Then
      NTSLastControlFocussed = grid
    ElseIf ctl.Controls.Count = 0 AndAlso Not TypeOf ctl Is Button Then
      NTSLastControlFocussed = ctl
    End If
  End Sub
#End Region

#Region " Eventi dell'entity "
  ''' <summary>
  ''' What the entity tells the form (its RemoteEvent): TipoEvento "" a message that stops the
  ''' operation, MSG_INFO a notice, MSG_YESNO / MSG_NOYES / MSG_YESNOCANC / MSG_CANCOK a question
  ''' answered in RetValue (YES, NO, CANCEL, OK), INPUTBOX / INPUTPWD a value asked for (RetValue),
  ''' SETFOCUS the control ("control" or "grid.column") to go to. The forms override it for their
  ''' own kinds, calling this first.
  ''' </summary>
  Public Overridable Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
    If Not IsMyThrowRemoteEvent() Then Return
    Try
      Select Case e.TipoEvento
        Case ""
          If e.Message <> "" Then oApp.MsgBoxErr(e.Message)
        Case "MSG_INFO", "MSG_INFO_POPUP"
          oApp.MsgBoxInfo(e.Message)
        Case "MSG_YESNO"
          e.RetValue = If(oApp.MsgBoxInfoYesNo_DefYes(e.Message) = DialogResult.Yes, "YES", "NO")
        Case "MSG_NOYES"
          e.RetValue = If(oApp.MsgBoxInfoYesNo_DefNo(e.Message) = DialogResult.Yes, "YES", "NO")
        Case "MSG_YESNOCANC"
          Select Case oApp.MsgBoxInfoYesNoCancel_DefYes(e.Message)
            Case DialogResult.Yes : e.RetValue = "YES"
            Case DialogResult.No : e.RetValue = "NO"
            Case Else : e.RetValue = "CANCEL"
          End Select
        Case "MSG_CANCOK"
          e.RetValue = If(oApp.MsgBoxInfoOkCancel_DefOk(e.Message) = DialogResult.OK, "OK", "CANCEL")
        Case "INPUTBOX"
          e.RetValue = oApp.InputBoxNew(e.Message, e.InputValue)
        Case "INPUTPWD"
          e.RetValue = oApp.InputBoxNew(e.Message, "", True)
        Case "SETFOCUS"
          VaiAlControllo(e.Message)
      End Select
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' Whether an entity event is meant for this form. Windows that share an entity (a screen and the
  ''' dialog it opens on it, both joined to its events) all hear its events: the event is the live
  ''' window's on top, the last program window shown modally that hears an entity this one hears, or
  ''' this one when none is. A dialog that calls the entity without hearing its events leaves them to
  ''' the window that hears them, which shows them.
  ''' </summary>
  Public Overridable Function IsMyThrowRemoteEvent() As Boolean
    If IsDisposed OrElse bChiusa Then Return False
    Dim frmTop As Form = Nothing
    For Each f As Form In Application.OpenForms
      If f.Modal AndAlso TypeOf f Is FRM__CHIL AndAlso Not f.IsDisposed AndAlso (f Is Me OrElse AscoltaUnaMiaEntita(f)) Then frmTop = f
    Next
    Return frmTop Is Nothing OrElse frmTop Is Me
  End Function

  ''' <summary>Whether frm holds an entity whose events both frm and this window hear.</summary>
  Private Function AscoltaUnaMiaEntita(ByVal frm As Form) As Boolean
    Const bf As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly
    Dim t As Type = frm.GetType
    While t IsNot Nothing AndAlso t IsNot GetType(Form)
      For Each fi As Reflection.FieldInfo In t.GetFields(bf)
        If Not GetType(CLE__BASE).IsAssignableFrom(fi.FieldType) Then Continue For
        Dim oCle As Object = fi.GetValue(frm)
        If oCle Is Nothing Then Continue For
        Dim lstAscolto As List(Of Object) = AscoltatoriDi(oCle)
        If lstAscolto.Contains(frm) AndAlso lstAscolto.Contains(Me) Then Return True
      Next
      t = t.BaseType
    End While
    Return False
  End Function

  ''' <summary>The objects whose handlers the entity's RemoteEvent calls (its own and those of a class that shadows it).</summary>
  Private Shared Function AscoltatoriDi(ByVal oCle As Object) As List(Of Object)
    Dim lst As New List(Of Object)
    Dim t As Type = oCle.GetType
    While t IsNot Nothing
      Dim fi As Reflection.FieldInfo = t.GetField("RemoteEventEvent", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.DeclaredOnly)
      Dim d As [Delegate] = If(fi Is Nothing, Nothing, TryCast(fi.GetValue(oCle), [Delegate]))
      If d IsNot Nothing Then
        For Each h As [Delegate] In d.GetInvocationList
          lst.Add(h.Target)
        Next
      End If
      t = t.BaseType
    End While
    Return lst
  End Function

  ''' <summary>Focuses the control named strDove ("edConto", or "grRighe.ec_codart" for a grid column).</summary>
  Private Sub VaiAlControllo(ByVal strDove As String)
    Dim strNomi() As String = strDove.Split("."c)
    Dim ctl As Control = NTSFindControlByName(Me, strNomi(0))
    If ctl Is Nothing Then Return
    ctl.Focus()
    If strNomi.Length > 1 AndAlso TypeOf ctl Is NTSGrid Then
      Dim grv As NTSGridView = DirectCast(ctl, NTSGrid).NTSGridView
      If grv IsNot Nothing Then
        Dim col As NTSGridColumn = grv.NTSGetColumnByName(strNomi(1))
        If col IsNot Nothing Then grv.FocusedColumn = col
      End If
    End If
  End Sub

  ''' <summary>A question another window puts to this child (strAsk names it); "" when the child does not answer it.</summary>
  Public Overridable Function ChiediAChild(ByVal strAsk As String, ByVal strParams As String) As String
    Return ""
  End Function

  ''' <summary>As ChiediAChild, with an object (a table...) beside the text parameters.</summary>
  Public Overridable Function ChiediAChildEx(ByVal strAsk As String, ByVal strParams As String, ByVal oParam As Object) As String
    Return ChiediAChild(strAsk, strParams)
  End Function
#End Region

#Region " Script "
  ''' <summary>
  ''' Runs strCommand ("InitControls" ...) of the child's script with oIn (the form) and oParam,
  ''' giving back what the script returns; Nothing when the child has no script.
  ''' </summary>
  Public Overridable Function NTSScriptExec(ByVal strCommand As String, ByVal oIn As Object, Optional ByVal oParam As Object = Nothing) As Object
    If NTSScript Is Nothing Then Return Nothing
    Dim oAppObj As Object = oApp
    Return NTSScript.Exec(strCommand, oAppObj, oIn, oParam)
  End Function
#End Region

#Region " Programmi esterni "
  ''' <summary>Starts strProgram (notepad, a document...) with strArgs; the error is reported, not thrown.</summary>
  Public Overridable Function NTSProcessStart(ByVal strProgram As String, Optional ByVal strArgs As String = "") As Boolean
    Try
      If strArgs = "" Then
        Process.Start(strProgram)
      Else
        Process.Start(strProgram, strArgs)
      End If
      Return True
    Catch ex As Exception
      oApp.MsgBoxErr("Impossibile avviare '" & strProgram & "':" & vbCrLf & ex.Message)
      Return False
    End Try
  End Function
#End Region

End Class
