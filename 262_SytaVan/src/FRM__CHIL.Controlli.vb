Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection

Partial Public Class FRM__CHIL

#Region " Inizializzazione dei controlli "
  ''' <summary>
  ''' Opens (bEndInit False) or closes (True) the setup of ctlParent's controls that InitControls
  ''' does in between: the controls and the grids' views that support initialisation are put into
  ''' it, and ctlParent's layout waits until the end.
  ''' </summary>
  Public Overridable Sub InitControlsBeginEndInit(ByVal ctlParent As Control, ByVal bEndInit As Boolean)
    If ctlParent Is Nothing Then Return
    If Not bEndInit Then ctlParent.SuspendLayout()
    BeginEndInit(ctlParent, bEndInit)
    If bEndInit Then ctlParent.ResumeLayout(True)
  End Sub

  Private Sub BeginEndInit(ByVal ctlParent As Control, ByVal bEndInit As Boolean)
    For Each ctl As Control In ctlParent.Controls
      If TypeOf ctl Is DevExpress.XtraGrid.GridControl Then
        For Each vw As Object In DirectCast(ctl, DevExpress.XtraGrid.GridControl).ViewCollection
          BeginEndInitOggetto(vw, bEndInit)
        Next
      End If
      BeginEndInitOggetto(ctl, bEndInit)
      If ctl.Controls.Count > 0 Then BeginEndInit(ctl, bEndInit)
    Next
  End Sub

  Private Shared Sub BeginEndInitOggetto(ByVal o As Object, ByVal bEndInit As Boolean)
    Dim si As ISupportInitialize = TryCast(o, ISupportInitialize)
    If si Is Nothing Then Return
    If bEndInit Then si.EndInit() Else si.BeginInit()
  End Sub
#End Region

#Region " Controllo corrente "
  ''' <summary>
  ''' Commits the value still being typed in the focused control (or, none or a button focused, the last one focused): a grid
  ''' posts its editor into the row, any other control is validated, which writes it to its data
  ''' binding.
  ''' </summary>
  Public Overridable Sub ValidaLastControl()
    Dim ctl As Control = NTSFindControlFocused(Me)
    If ctl Is Nothing OrElse TypeOf ctl Is Button Then ctl = NTSLastControlFocussed
    Dim grid As DevExpress.XtraGrid.GridControl = If(ctl Is Nothing, Nothing, GrigliaDi(ctl))
    If grid IsNot Nothing Then
      Dim vw As Object = grid.MainView
      If vw IsNot Nothing Then vw.PostEditor()
    ElseIf ctl IsNot Nothing Then
      Me.Validate()
    End If
    ' An untouched new row is no row of the table, as the real grid's new-item row: each grid of the window drops its own.
    ScartaRigheNuove(Me)
  End Sub

  Private Shared Sub ScartaRigheNuove(ByVal ctlParent As Control)
    For Each c As Control In ctlParent.Controls
      Dim grid As DevExpress.XtraGrid.GridControl = TryCast(c, DevExpress.XtraGrid.GridControl)
      If grid IsNot Nothing AndAlso TypeOf grid.MainView Is NTSGridView Then DirectCast(grid.MainView, NTSGridView).NTSScartaRigaNuova()
      ScartaRigheNuove(c)
    Next
  End Sub

  ''' <summary>The grid that holds ctl (its cell editor included), Nothing when ctl is not in a grid.</summary>
  Private Shared Function GrigliaDi(ByVal ctl As Control) As DevExpress.XtraGrid.GridControl
    While ctl IsNot Nothing
      If TypeOf ctl Is DevExpress.XtraGrid.GridControl Then Return DirectCast(ctl, DevExpress.XtraGrid.GridControl)
      ctl = ctl.Parent
    End While
    Return Nothing
  End Function

  ''' <summary>The innermost control of ctlParent that has the focus (a grid, not its cell editor); Nothing when none has.</summary>
  Public Overridable Function NTSFindControlFocused(ByVal ctlParent As Control) As Control
    Dim ctl As Control = Nothing
    Dim cc As ContainerControl = TryCast(ctlParent, ContainerControl)
    If cc IsNot Nothing Then
      ctl = cc.ActiveControl
      While TypeOf ctl Is ContainerControl AndAlso DirectCast(ctl, ContainerControl).ActiveControl IsNot Nothing
        ctl = DirectCast(ctl, ContainerControl).ActiveControl
      End While
    End If
    If ctl Is Nothing OrElse Not ctl.ContainsFocus Then
      For Each c As Control In ctlParent.Controls
        If c.Focused Then Return c
        If c.ContainsFocus Then Return If(TypeOf c Is DevExpress.XtraGrid.GridControl, c, NTSFindControlFocused(c))
      Next
      Return Nothing
    End If
    Dim grid As DevExpress.XtraGrid.GridControl = GrigliaDi(ctl)
    Return If(grid IsNot Nothing, grid, ctl)
  End Function

  ''' <summary>The control named strName among ctlParent's controls at any depth (case ignored); Nothing when there is none.</summary>
  Public Overridable Function NTSFindControlByName(ByVal ctlParent As Control, ByVal strName As String) As Control
    If ctlParent Is Nothing OrElse strName = "" Then Return Nothing
    Dim trovati() As Control = ctlParent.Controls.Find(strName, True)
    If trovati.Length = 0 Then Return Nothing
    Return trovati(0)
  End Function
#End Region

#Region " Zoom "
  ''' <summary>The control the zoom (F5, the Zoom button) works on: the focused one, else (nothing or a button focused) the last one focused.</summary>
  Public Overridable Function NTSFindControlForZoom() As Control
    Dim ctl As Control = NTSFindControlFocused(Me)
    If ctl Is Nothing OrElse TypeOf ctl Is Button Then ctl = NTSLastControlFocussed
    Return ctl
  End Function

  ''' <summary>
  ''' The Zoom button of the toolbar: opens the zoom of the focused control (NTSCallZoom of the
  ''' NTS text boxes, and of a grid's view for its focused column). False when that control has
  ''' no zoom.
  ''' </summary>
  Public Overridable Function NTSCallStandardZoom() As Boolean
    Dim ctl As Control = NTSFindControlForZoom()
    If TypeOf ctl Is NTSTextBox Then Return DirectCast(ctl, NTSTextBox).NTSCallZoom()
    If TypeOf ctl Is NTSGrid AndAlso DirectCast(ctl, NTSGrid).NTSGridView IsNot Nothing Then Return DirectCast(ctl, NTSGrid).NTSGridView.NTSCallZoom()
    Return False
  End Function
#End Region

#Region " Data binding "
  ''' <summary>Binds the controls under ctlParent whose NTSDbField names a column of dc's table (NTSDataBinding.NTSAddDataBinding).</summary>
  Public Overridable Sub NTSFormAddDataBinding(ByVal dc As BindingSource, ByVal ctlParent As Control)
    NTSAddDataBinding(dc, ctlParent)
  End Sub

  ''' <summary>Removes the data bindings of the controls under ctlParent.</summary>
  Public Overridable Sub NTSFormClearDataBinding(ByVal ctlParent As Control)
    NTSClearDataBinding(ctlParent)
  End Sub
#End Region

#Region " Finestre modali "
  ''' <summary>
  ''' Creates the window SytaVan.strNomeForm (FRM__HLVL, FRM__MSGB ...) for the caller to Init
  ''' and show modally: looked for in the loaded parts, else in its own part (BN + the name
  ''' without FRM, in the folder of the parts). An NTSException says so when no part holds it.
  ''' </summary>
  Public Overridable Function NTSNewFormModal(ByVal strNomeForm As String) As Form
    Dim t As Type = TipoForm(strNomeForm)
    If t Is Nothing Then
      Throw New NTSException("La finestra '" & strNomeForm & "' non è in nessuna delle parti del programma.")
    End If
    Dim frm As Form = DirectCast(Activator.CreateInstance(t), Form)
    frm.StartPosition = FormStartPosition.CenterParent
    frm.ShowInTaskbar = False
    Return frm
  End Function

  Private Function TipoForm(ByVal strNomeForm As String) As Type
    Dim strClasse As String = "SytaVan." & strNomeForm
    Dim t As Type = Me.GetType.Assembly.GetType(strClasse, False, True)
    If t IsNot Nothing Then Return t
    For Each asm As [Assembly] In AppDomain.CurrentDomain.GetAssemblies()
      t = asm.GetType(strClasse, False, True)
      If t IsNot Nothing Then Return t
    Next
    If strNomeForm.ToUpper.StartsWith("FRM") Then
      Dim strDll As String = "BN" & strNomeForm.Substring(3)
      Dim strNetDir As String = If(oApp Is Nothing, "", oApp.NetDir)
      Dim strFile As String = Path.Combine(DirParti(strNetDir, strDll), strDll & ".dll")
      If File.Exists(strFile) Then Return [Assembly].LoadFrom(strFile).GetType(strClasse, False, True)
    End If
    Return Nothing
  End Function
#End Region

End Class
