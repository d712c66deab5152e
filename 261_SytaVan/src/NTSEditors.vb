' NTS editors: the text boxes (string, number, date), memo, check box, radio button, combo box, and
' the plain controls (label, button, panel, group box, tab control, picture, list, splitter ...).
' The data editors carry NTSDbField ("table.column"); NTSDataBinding binds them to a BindingSource.
Imports System.ComponentModel
Imports System.Globalization
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

''' <summary>A control that NTSDataBinding can bind to the column named by its NTSDbField.</summary>
Public Interface INTSDataControl
  Property NTSDbField As String
  ''' <summary>Binds the control to column strColumn of dc.</summary>
  Sub NTSBind(ByVal dc As BindingSource, ByVal strColumn As String)
  ''' <summary>Drops the control's data binding.</summary>
  Sub NTSUnbind()
End Interface

''' <summary>Binds the NTS controls of a form to a BindingSource through their NTSDbField.</summary>
Public Module NTSDataBinding
  ''' <summary>The table an NTSDbField names ("testa.et_tipork" gives "testa").</summary>
  Public Function TabellaDi(ByVal strDbField As String) As String
    If strDbField Is Nothing Then Return ""
    Dim i As Integer = strDbField.IndexOf("."c)
    If i < 0 Then Return ""
    Return strDbField.Substring(0, i)
  End Function

  Public Function ColonnaDi(ByVal strDbField As String) As String
    If strDbField Is Nothing Then Return ""
    Return strDbField.Substring(strDbField.IndexOf("."c) + 1)
  End Function

  ''' <summary>The name of the table behind dc (a DataView's table, or a DataSet table named by DataMember).</summary>
  Public Function TabellaDi(ByVal dc As BindingSource) As String
    If dc Is Nothing Then Return ""
    Dim dv As DataView = TryCast(dc.List, DataView)
    If dv IsNot Nothing AndAlso dv.Table IsNot Nothing Then Return dv.Table.TableName
    Return If(dc.DataMember, "")
  End Function

  ''' <summary>
  ''' Binds every NTS control under ctlParent whose NTSDbField names dc's table to its column (the
  ''' table part is compared without case; a field without table part binds to dc as well).
  ''' </summary>
  Public Sub NTSAddDataBinding(ByVal dc As BindingSource, ByVal ctlParent As Control)
    If dc Is Nothing OrElse ctlParent Is Nothing Then Return
    Dim strTab As String = TabellaDi(dc)
    For Each ctl As Control In ctlParent.Controls
      Dim dcl As INTSDataControl = TryCast(ctl, INTSDataControl)
      If dcl IsNot Nothing AndAlso dcl.NTSDbField IsNot Nothing AndAlso dcl.NTSDbField.Trim <> "" Then
        Dim strT As String = TabellaDi(dcl.NTSDbField)
        If strT = "" OrElse strTab = "" OrElse String.Equals(strT, strTab, StringComparison.OrdinalIgnoreCase) Then
          Dim strCol As String = ColonnaDi(dcl.NTSDbField)
          Dim dv As DataView = TryCast(dc.List, DataView)
          If dv Is Nothing OrElse dv.Table.Columns.Contains(strCol) Then dcl.NTSBind(dc, strCol)
        End If
      End If
      If ctl.HasChildren Then NTSAddDataBinding(dc, ctl)
    Next
  End Sub

  ''' <summary>Drops the data bindings of every NTS control under ctlParent.</summary>
  Public Sub NTSClearDataBinding(ByVal ctlParent As Control)
    If ctlParent Is Nothing Then Return
    For Each ctl As Control In ctlParent.Controls
      Dim dcl As INTSDataControl = TryCast(ctl, INTSDataControl)
      If dcl IsNot Nothing Then dcl.NTSUnbind()
      If ctl.HasChildren Then NTSClearDataBinding(ctl)
    Next
  End Sub


End Module

''' <summary>
''' The base of the NTS text boxes: a ButtonEdit whose button (shown when a zoom is set or
''' NTSForzaVisZoom) opens the zoom. NTSOldValue keeps the text the box had when it got the focus.
''' </summary>
Public Class NTSTextBox
  Inherits ButtonEdit
  Implements INTSDataControl

  Public oMenu As CLE__MENU
  Public strCaption As String = ""
  Public NTSRichiesto As Boolean = False
  Public NTSTabe As Integer = 0
  Public strZoom As String = ""
  Public NTSNullable As Boolean = True
  Private bForzaVisZoom As Boolean = False
  Protected oBinder As NTSBinder

  ''' <summary>Raised to open the program that manages the box's code (TipoEvento "OPEN" or "NEW").</summary>
  Public Event NTSZoomGest As NTSEventHandler
  ''' <summary>Raised when the zoom button of any NTS text box is clicked, before its zoom runs.</summary>
  Public Shared Event NTSZoomRequested As EventHandler

  Public Property NTSDbField As String = "" Implements INTSDataControl.NTSDbField
  Public Property NTSOldValue As String = ""
  Public Property strNomeCampo As String = ""
  ''' <summary>The box with the article code whose phases this (phase) box's zoom lists.</summary>
  Public ArtiPerFase As Object
  ''' <summary>The box with the customer whose destinations this box's zoom lists.</summary>
  Public CliePerDestdiv As Object

  ''' <summary>The longest text the box takes.</summary>
  Public Property nMaxLen As Integer
    Get
      Return Properties.MaxLength
    End Get
    Set(ByVal value As Integer)
      Properties.MaxLength = value
    End Set
  End Property

  Public Property NTSForzaVisZoom As Boolean
    Get
      Return bForzaVisZoom
    End Get
    Set(ByVal value As Boolean)
      bForzaVisZoom = value
      If IsHandleCreated Then LayoutButtons()
    End Set
  End Property

  Protected Overrides Function ShowButton(ByVal button As EditorButton) As Boolean
    If button Is oBottoneGest Then Return (strZoom <> "" OrElse NTSTabe <> 0) AndAlso (NTSZoomGestEvent IsNot Nothing OrElse NTSZOOM.TabellaZoom(NomeZoom).StartsWith("tab"))
    Return bForzaVisZoom OrElse strZoom <> "" OrElse NTSTabe <> 0
  End Function

  ''' <summary>The button F9 beside the zoom's: it opens the program that manages the box's code (NTSApriGestione).</summary>
  Private ReadOnly oBottoneGest As New EditorButton(ButtonPredefines.Glyph) With {.Caption = "F9", .ToolTip = "Gestione"}

  ''' <summary>A box given its zoom button by its designer gets the button F9 too.</summary>
  Protected Overrides Sub OnCreateControl()
    If Properties.Buttons.Count > 0 AndAlso Properties.Buttons.IndexOf(oBottoneGest) < 0 Then Properties.Buttons.Add(oBottoneGest)
    MyBase.OnCreateControl()
  End Sub

  Protected Overrides Sub OnClickButton(ByVal button As EditorButton)
    MyBase.OnClickButton(button)
    If button Is oBottoneGest Then
      NTSApriGestione()
      Return
    End If
    RaiseEvent NTSZoomRequested(Me, EventArgs.Empty)
    If Not PremiF5() Then NTSCallZoom()
  End Sub

  ''' <summary>
  ''' The button opens what F5 in the box opens: F5 goes the way a key typed in the box goes (the window's keys, its toolbar's
  ''' Zoom, its KeyDown/KeyUp, the box's KeyDown). False when nothing took it: the button then runs the box's own zoom.
  ''' F5 alone: the keys held at the click (Shift, Ctrl, Alt), which Control.ModifierKeys adds to the key, are let go first
  ''' (under Mono, in its X11 keyboard's key states), else Shift+F5 or Ctrl+F5 would run another of the window's commands.
  ''' </summary>
  Private Function PremiF5() As Boolean
    Dim bPreso As Boolean = False
    Dim oTastiera As Object = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUIX11")?.GetField("Keyboard", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)?.GetValue(Nothing)
    If oTastiera IsNot Nothing Then
      Dim abStato() As Byte = oTastiera.GetType.GetField("key_state_table", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(oTastiera)
      For nTasto As Integer = Keys.ShiftKey To Keys.Menu
        abStato(nTasto) = CByte(abStato(nTasto) And &H7F)
      Next
    End If
    For Each nMsg As Integer In New Integer() {&H100, &H101}
      Dim m As Message = Message.Create(Handle, nMsg, New IntPtr(CInt(Keys.F5)), IntPtr.Zero)
      bPreso = ProcessKeyMessage(m) OrElse bPreso
    Next
    Return bPreso
  End Function

  ''' <summary>The zoom set, else the one of the box's table number ("" for none).</summary>
  Private ReadOnly Property NomeZoom As String
    Get
      Return If(strZoom <> "", strZoom, NTSZOOM.ZoomDiTabe(NTSTabe))
    End Get
  End Property

  ''' <summary>
  ''' Opens the program that manages the box's code (the button F9): NTSZoomGest is raised, "OPEN" with a code in the box,
  ''' "NEW" without; when no handler takes it (ZoomHandled), the program of the box's zoom (NTSZOOM.OpenChildGest).
  ''' </summary>
  Public Overridable Sub NTSApriGestione()
    Dim bNuovo As Boolean = Text.Trim = "" OrElse (TypeOf Me Is NTSTextBoxNum AndAlso NTSTextBoxNum.ParseNum(Text) = 0)
    If NTSZoomGestRaise(If(bNuovo, "NEW", "OPEN")) OrElse NomeZoom = "" Then Return
    NTSZOOM.OpenChildGest(Me, NomeZoom, If(oMenu IsNot Nothing, oMenu.App.Ditta, ""), bNuovo, Nothing)
  End Sub

  ''' <summary>
  ''' Runs the box's zoom (as F5 does; the zoom set, else the one of its table number): the text goes
  ''' to NTSZOOM.strIn and the code picked comes back. False when the box has no zoom.
  ''' </summary>
  Public Overridable Function NTSCallZoom() As Boolean
    Dim strNomeZoom As String = NomeZoom
    If strNomeZoom = "" OrElse Properties.ReadOnly OrElse Not Enabled Then Return False
    NTSZOOM.strIn = NTSTextDB
    Dim strPrima As String = NTSZOOM.strIn
    Dim strDitta As String = If(oMenu IsNot Nothing, oMenu.App.Ditta, "")
    Dim oFiltri As New NTSZOOM.FiltriZoom
    If TypeOf CliePerDestdiv Is Control Then oFiltri.lContoCF = NTSCInt(CType(CliePerDestdiv, Control).Text)
    If TypeOf ArtiPerFase Is Control Then oFiltri.strCodart = CType(ArtiPerFase, Control).Text
    NTSZOOM.ZoomStrIn(strNomeZoom, strDitta, oFiltri)
    If NTSZOOM.strIn <> strPrima Then
      NTSTextDB = NTSZOOM.strIn
      IsModified = True
      ' the code picked is validated as a code typed (the form's Validated handlers give its description)
      DoValidate()
    End If
    Return True
  End Function

  ''' <summary>Raised after Validated when the text is not the one the box had on entering (NTSOldValue).</summary>
  Public Event ValidatedAndChanged As EventHandler

  Protected Overrides Sub OnEnter(ByVal e As EventArgs)
    NTSOldValue = Text
    MyBase.OnEnter(e)
  End Sub

  ''' <summary>Entering a box selects its text, so what is typed replaces it (a 0, a new record's blank).</summary>
  Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
    MyBase.OnGotFocus(e)
    SelectAll()
    bEntrando = True
    If IsHandleCreated Then BeginInvoke(New MethodInvoker(Sub() bEntrando = False))
  End Sub

  Private bEntrando, bEntratoCliccando As Boolean

  ''' <summary>A click that enters the box leaves its text selected too (its caret would keep the 0 before what is typed).</summary>
  Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
    bEntratoCliccando = bEntrando
    MyBase.OnMouseDown(e)
  End Sub

  Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
    MyBase.OnMouseUp(e)
    If bEntratoCliccando AndAlso SelectionLength = 0 Then SelectAll()
    bEntratoCliccando = False
  End Sub

  ''' <summary>ValidatedAndChanged comes after the window's Validated handlers, as their last, so that it too reads the value before in OldEditValue.</summary>
  Protected Overrides Sub OnValidated(ByVal e As EventArgs)
    AddHandler Validated, AddressOf SeCambiato
    Try
      MyBase.OnValidated(e)
    Finally
      RemoveHandler Validated, AddressOf SeCambiato
    End Try
  End Sub

  Private Sub SeCambiato(ByVal sender As Object, ByVal e As EventArgs)
    If Text <> NTSOldValue Then
      NTSOldValue = Text
      RaiseEvent ValidatedAndChanged(Me, EventArgs.Empty)
    End If
  End Sub

  ''' <summary>The value in the form the database holds, as text (numbers with a point, dates yyyy-MM-dd).</summary>
  Public Overridable Property NTSTextDB As String
    Get
      Return Text
    End Get
    Set(ByVal value As String)
      Text = If(value, "")
      If oBinder IsNot Nothing Then oBinder.WriteValue()
    End Set
  End Property

  Public Sub NTSSetParamZoom(ByVal strNomeZoom As String)
    strZoom = strNomeZoom
    If IsHandleCreated Then LayoutButtons()
  End Sub

  ''' <summary>A code of table nTabe; the box shows its zoom button.</summary>
  Public Overridable Sub NTSSetParamTabe(ByVal Menu As CLE__MENU, ByVal strCapt As String, ByVal nTabe As Integer, Optional ByVal bNullable As Boolean = True)
    oMenu = Menu
    NTSZOOM.Init(Menu)
    strCaption = strCapt
    NTSTabe = nTabe
    NTSNullable = bNullable
    If IsHandleCreated Then LayoutButtons()
  End Sub

  ''' <summary>The value must be filled in.</summary>
  Public Overridable Sub NTSSetRichiesto()
    NTSRichiesto = True
    NTSNullable = False
    Properties.Appearance.BackColor = System.Drawing.Color.FromArgb(255, 255, 210)
  End Sub

  Public Sub NTSSetToolTip(ByVal strTip As String)
    ToolTip = strTip
  End Sub

  ''' <summary>Raises NTSZoomGest; True when a handler took care of it.</summary>
  Public Function NTSZoomGestRaise(ByVal strTipoEvento As String) As Boolean
    Dim e As New NTSEventArgs(strTipoEvento, "")
    RaiseEvent NTSZoomGest(Me, e)
    Return e.ZoomHandled
  End Function

  Public Overridable Sub NTSBind(ByVal dc As BindingSource, ByVal strColumn As String) Implements INTSDataControl.NTSBind
    NTSUnbind()
    oBinder = New NTSBinder(Me, dc, strColumn, AddressOf ValoreDb, AddressOf MostraDaRiga)
  End Sub

  ''' <summary>Shows the column's value; the row's answer to a value typed (refused, changed) keeps the text the box had on entering.</summary>
  Private Sub MostraDaRiga(ByVal v As Object)
    Dim strEntrata As String = NTSOldValue
    MostraValore(v)
    If oBinder IsNot Nothing AndAlso oBinder.InRilettura Then NTSOldValue = strEntrata
  End Sub

  Public Overridable Sub NTSUnbind() Implements INTSDataControl.NTSUnbind
    If oBinder IsNot Nothing Then oBinder.Detach()
    oBinder = Nothing
  End Sub

  ''' <summary>Shows a column value.</summary>
  Protected Overridable Sub MostraValore(ByVal v As Object)
    Text = If(v Is Nothing OrElse TypeOf v Is DBNull, "", v.ToString)
    NTSOldValue = Text
    IsModified = False
  End Sub

  ''' <summary>The value the box holds, for its column.</summary>
  Protected Overridable Function ValoreDb() As Object
    Return Text
  End Function
End Class

''' <summary>Text box for strings: NTSSetParam gives caption and maximum length.</summary>
Public Class NTSTextBoxStr
  Inherits NTSTextBox

  Public Overridable Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCapt As String, Optional ByVal nLen As Integer = 0, Optional ByVal bNullable As Boolean = True)
    oMenu = Menu
    NTSZOOM.Init(Menu)
    strCaption = strCapt
    NTSNullable = bNullable
    If nLen > 0 Then Properties.MaxLength = nLen
  End Sub

  Public Property TextStr As String
    Get
      Return Text
    End Get
    Set(ByVal value As String)
      Text = value
    End Set
  End Property

End Class

''' <summary>Text box for numbers: NTSFormat formats them, NTSSetParam also gives length and range.</summary>
Public Class NTSTextBoxNum
  Inherits NTSTextBox

  Private strFormat As String = "0"
  Public NTSMinValue As Decimal = Decimal.MinValue
  Public NTSMaxValue As Decimal = Decimal.MaxValue

  Public Sub New()
    MyBase.New()
    TextAlign = HorizontalAlignment.Right
  End Sub

  Public Property NTSFormat As String
    Get
      Return strFormat
    End Get
    Set(ByVal value As String)
      strFormat = If(value, "")
    End Set
  End Property

  Public Overridable Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCapt As String, ByVal strFmt As String, Optional ByVal nMaxLen As Integer = 0, Optional ByVal dMin As Decimal = Decimal.MinValue, Optional ByVal dMax As Decimal = Decimal.MaxValue)
    oMenu = Menu
    NTSZOOM.Init(Menu)
    strCaption = strCapt
    NTSFormat = strFmt
    If nMaxLen > 0 Then Properties.MaxLength = nMaxLen
    NTSMinValue = dMin
    NTSMaxValue = dMax
  End Sub

  ''' <summary>The number shown (0 when the text is not a number).</summary>
  Public Property TextDec As Decimal
    Get
      Return ParseNum(Text)
    End Get
    Set(ByVal value As Decimal)
      Text = value.ToString(strFormat)
    End Set
  End Property

  ''' <summary>A number put in the box by code (not typed in it) shows in NTSFormat whatever its scale (6,100000 as 6,10), where the format keeps its value.</summary>
  Public Overrides Property Text As String
    Get
      Return MyBase.Text
    End Get
    Set(ByVal value As String)
      If Not Focused AndAlso IsNumeric(value) AndAlso ParseNum(ParseNum(value).ToString(strFormat)) = ParseNum(value) Then value = ParseNum(value).ToString(strFormat)
      MyBase.Text = value
    End Set
  End Property

  Public Property TextInt As Integer
    Get
      Return CInt(Math.Truncate(ParseNum(Text)))
    End Get
    Set(ByVal value As Integer)
      Text = CDec(value).ToString(strFormat)
    End Set
  End Property

  Public Overrides Property NTSTextDB As String
    Get
      Return ParseNum(Text).ToString(CultureInfo.InvariantCulture)
    End Get
    Set(ByVal value As String)
      Dim d As Decimal
      If Not Decimal.TryParse(If(value, ""), NumberStyles.Float, CultureInfo.InvariantCulture, d) Then d = ParseNum(value)
      Text = d.ToString(strFormat)
      If oBinder IsNot Nothing Then oBinder.WriteValue()
    End Set
  End Property

  ''' <summary>Reads a number as typed (current culture, thousands separators allowed; a point with no comma is the keypad's decimal point); 0 if it isn't one.</summary>
  Public Shared Function ParseNum(ByVal strText As String) As Decimal
    Dim d As Decimal
    If strText Is Nothing OrElse strText.Trim = "" Then Return 0
    If Decimal.TryParse(strText.Trim, NumberStyles.Float, CultureInfo.CurrentCulture, d) Then Return d
    If Decimal.TryParse(strText.Trim, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
    If Decimal.TryParse(strText.Trim, NumberStyles.Number Or NumberStyles.AllowCurrencySymbol, CultureInfo.CurrentCulture, d) Then Return d
    Return 0
  End Function

  ''' <summary>The typed text is shown again in NTSFormat when the box is left; out of range is refused.</summary>
  Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
    Dim d As Decimal = ParseNum(Text)
    If d < NTSMinValue OrElse d > NTSMaxValue Then
      Dim strMsg As String = "Valore fuori dai limiti consentiti (" & NTSMinValue.ToString(strFormat) & " - " & NTSMaxValue.ToString(strFormat) & ")"
      If oMenu IsNot Nothing Then oMenu.App.MsgBoxErr(strMsg) Else MessageBox.Show(strMsg)
      e.Cancel = True
      Return
    End If
    Dim strNew As String = d.ToString(strFormat)
    If Text <> strNew Then Text = strNew
    MyBase.OnValidating(e)
  End Sub

  ''' <summary>Only a number's characters are taken; a code's box (with a zoom) takes a description too (autocompletion).</summary>
  Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
    If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) AndAlso "-+.,".IndexOf(e.KeyChar) < 0 AndAlso
       (NTSTabellaAutocompletamento = "" OrElse Not (Char.IsLetter(e.KeyChar) OrElse e.KeyChar = " "c)) Then e.Handled = True
    MyBase.OnKeyPress(e)
  End Sub

  Protected Overrides Sub MostraValore(ByVal v As Object)
    If v Is Nothing OrElse TypeOf v Is DBNull Then
      Text = CDec(0).ToString(strFormat)
    ElseIf IsNumeric(v) Then
      Text = CDec(v).ToString(strFormat)
    Else
      Text = v.ToString
    End If
    NTSOldValue = Text
    IsModified = False
  End Sub

  Protected Overrides Function ValoreDb() As Object
    Return ParseNum(Text)
  End Function
End Class

''' <summary>Text box for dates (dd/MM/yyyy); NTSSetParam tells whether it may stay empty.</summary>
Public Class NTSTextBoxData
  Inherits NTSTextBox

  Public Const FORMATO As String = "dd/MM/yyyy"
  Private strFormato As String = FORMATO
  Public NTSMinDate As Date = #1/1/1900#
  Public NTSMaxDate As Date = #12/31/2099#

  ''' <summary>strTipo "D" is a date, "X" a date with its time; dMin/dMax bound it.</summary>
  Public Overridable Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCapt As String, Optional ByVal bNullable As Boolean = True, Optional ByVal strTipo As String = "D", Optional ByVal dMin As Date = #1/1/1900#, Optional ByVal dMax As Date = #12/31/2099#)
    oMenu = Menu
    NTSZOOM.Init(Menu)
    strCaption = strCapt
    NTSNullable = bNullable
    NTSMinDate = dMin
    NTSMaxDate = dMax
    strFormato = If(strTipo = "X", "dd/MM/yyyy HH:mm:ss", FORMATO)
    Properties.MaxLength = strFormato.Length
  End Sub

  ''' <summary>Reads a date as typed: dd/MM/yyyy, ddMMyyyy, ddMMyy, dd/MM (this year), or the culture's forms.</summary>
  Public Shared Function ParseData(ByVal strText As String, ByRef dt As Date) As Boolean
    If strText Is Nothing Then Return False
    Dim s As String = strText.Trim
    If s = "" Then Return False
    Dim formati() As String = {"dd/MM/yyyy", "d/M/yyyy", "dd/MM/yy", "d/M/yy", "ddMMyyyy", "ddMMyy", "dd-MM-yyyy", "dd.MM.yyyy", "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"}
    If Date.TryParseExact(s, formati, CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then Return True
    If Date.TryParseExact(s, {"dd/MM", "d/M", "ddMM"}, CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then Return True
    Return Date.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, dt)
  End Function

  Public Property TextData As Date
    Get
      Dim dt As Date
      If ParseData(Text, dt) Then Return dt
      Return Date.MinValue
    End Get
    Set(ByVal value As Date)
      Text = value.ToString(strFormato, CultureInfo.InvariantCulture)
    End Set
  End Property

  ''' <summary>A date put in the box by code (not typed in it) shows in its format (a date without its time), as when the box is left.</summary>
  Public Overrides Property Text As String
    Get
      Return MyBase.Text
    End Get
    Set(ByVal value As String)
      Dim dt As Date
      If Not Focused AndAlso ParseData(value, dt) Then value = dt.ToString(strFormato, CultureInfo.InvariantCulture)
      MyBase.Text = value
    End Set
  End Property

  Public Overrides Property NTSTextDB As String
    Get
      Dim dt As Date
      If ParseData(Text, dt) Then Return dt.ToString(strFormato, CultureInfo.InvariantCulture)
      Return ""
    End Get
    Set(ByVal value As String)
      Dim dt As Date
      If ParseData(value, dt) Then Text = dt.ToString(strFormato, CultureInfo.InvariantCulture) Else Text = ""
      If oBinder IsNot Nothing Then oBinder.WriteValue()
    End Set
  End Property

  ''' <summary>When the box is left the date is written out in full; a date that can't be read is refused, and the last valid one put back (a required box left empty only when it had a date to put back).</summary>
  Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
    Dim dt As Date
    If Text.Trim = "" Then
      If Not NTSNullable AndAlso ParseData(CStr(OldEditValue), dt) Then
        Dim strMsg As String = "Data obbligatoria" & If(strCaption <> "", ": " & strCaption, "")
        If oMenu IsNot Nothing Then oMenu.App.MsgBoxErr(strMsg) Else MessageBox.Show(strMsg)
        Text = CStr(OldEditValue)
        e.Cancel = True
        Return
      End If
    ElseIf ParseData(Text, dt) Then
      If dt < NTSMinDate OrElse dt > NTSMaxDate Then
        Dim strMsg As String = "Data fuori dai limiti (" & NTSMinDate.ToString(FORMATO) & " - " & NTSMaxDate.ToString(FORMATO) & ")"
        If oMenu IsNot Nothing Then oMenu.App.MsgBoxErr(strMsg) Else MessageBox.Show(strMsg)
        Text = CStr(OldEditValue)
        e.Cancel = True
        Return
      End If
      Dim strNew As String = dt.ToString(strFormato, CultureInfo.InvariantCulture)
      If Text <> strNew Then Text = strNew
    Else
      Dim strMsg As String = "Data non valida" & If(strCaption <> "", ": " & strCaption, "")
      If oMenu IsNot Nothing Then oMenu.App.MsgBoxErr(strMsg) Else MessageBox.Show(strMsg)
      Text = CStr(OldEditValue)
      e.Cancel = True
      Return
    End If
    MyBase.OnValidating(e)
  End Sub

  ''' <summary>The row's date is put through EditValue, so it is the one put back (OldEditValue) also in a box with the focus (Nuovo).</summary>
  Protected Overrides Sub MostraValore(ByVal v As Object)
    If TypeOf v Is Date Then
      EditValue = CDate(v).ToString(strFormato, CultureInfo.InvariantCulture)
    ElseIf v Is Nothing OrElse TypeOf v Is DBNull Then
      EditValue = ""
    Else
      EditValue = v.ToString
    End If
    NTSOldValue = Text
    IsModified = False
  End Sub

  Protected Overrides Function ValoreDb() As Object
    Dim dt As Date
    If ParseData(Text, dt) Then Return dt
    Return DBNull.Value
  End Function
End Class

''' <summary>A text area.</summary>
Public Class NTSMemoBox
  Inherits MemoEdit
  Implements INTSDataControl

  Public Property strNomeCampo As String = ""
  Public oMenu As CLE__MENU
  Public strCaption As String = ""

  Public Property NTSDbField As String = "" Implements INTSDataControl.NTSDbField

  Public Overridable Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCapt As String, Optional ByVal nMaxLen As Integer = 0)
    oMenu = Menu
    NTSZOOM.Init(Menu)
    strCaption = strCapt
    If nMaxLen > 0 Then Properties.MaxLength = nMaxLen
  End Sub

  Public Property NTSOldValue As String = ""

  ''' <summary>Raised after Validated when the text is not the one the box had on entering (NTSOldValue).</summary>
  Public Event ValidatedAndChanged As EventHandler

  Protected Overrides Sub OnEnter(ByVal e As EventArgs)
    NTSOldValue = Text
    MyBase.OnEnter(e)
  End Sub

  Protected Overrides Sub OnValidated(ByVal e As EventArgs)
    MyBase.OnValidated(e)
    If Text <> NTSOldValue Then
      NTSOldValue = Text
      RaiseEvent ValidatedAndChanged(Me, EventArgs.Empty)
    End If
  End Sub

  Private oBinder As NTSBinder

  Public Sub NTSBind(ByVal dc As BindingSource, ByVal strColumn As String) Implements INTSDataControl.NTSBind
    NTSUnbind()
    oBinder = New NTSBinder(Me, dc, strColumn, Function() Text, Sub(v)
                                                                  Text = If(v Is Nothing OrElse TypeOf v Is DBNull, "", v.ToString)
                                                                  NTSOldValue = Text
                                                                End Sub)
  End Sub

  Public Sub NTSUnbind() Implements INTSDataControl.NTSUnbind
    If oBinder IsNot Nothing Then oBinder.Detach()
    oBinder = Nothing
  End Sub
End Class

''' <summary>A check box whose value is NTSCheckValue when ticked and NTSUnCheckValue when not.
''' NTSText is a hidden text box holding that value; its NTSDbField names the bound column.</summary>
Public Class NTSCheckBox
  Inherits CheckEdit
  Implements INTSDataControl

  Public Property strNomeCampo As String = ""
  Public oMenu As CLE__MENU
  Public strCaption As String = ""
  Private ReadOnly oText As New NTSTextBoxStr
  Private bSync As Boolean = False

  Public Sub New()
    MyBase.New()
    Properties.ValueChecked = "S"
    Properties.ValueUnchecked = "N"
    AddHandler oText.TextChanged, AddressOf Text_TextChanged
  End Sub

  Public Property NTSCheckValue As Object
    Get
      Return Properties.ValueChecked
    End Get
    Set(ByVal value As Object)
      Properties.ValueChecked = value
    End Set
  End Property

  Public Property NTSUnCheckValue As Object
    Get
      Return Properties.ValueUnchecked
    End Get
    Set(ByVal value As Object)
      Properties.ValueUnchecked = value
    End Set
  End Property

  Public Property NTSBordeStyle As NTSLabel.NTSBorderStyle = NTSLabel.NTSBorderStyle.None

  ''' <summary>The hidden text box with the value; its NTSDbField is the bound column.</summary>
  Public ReadOnly Property NTSText As NTSTextBoxStr
    Get
      Return oText
    End Get
  End Property

  Public Property NTSDbField As String Implements INTSDataControl.NTSDbField
    Get
      Return oText.NTSDbField
    End Get
    Set(ByVal value As String)
      oText.NTSDbField = value
    End Set
  End Property

  ''' <summary>A designer's True / False ticks or clears the box whatever values it keeps ("S" / "N").</summary>
  Public Overrides Property EditValue As Object
    Get
      Return MyBase.EditValue
    End Get
    Set(ByVal value As Object)
      If TypeOf value Is Boolean AndAlso Not TypeOf Properties.ValueChecked Is Boolean Then
        Checked = CBool(value)
      Else
        MyBase.EditValue = value
      End If
    End Set
  End Property

  Public Overridable Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCapt As String, ByVal oCheck As Object, ByVal oUnCheck As Object)
    oMenu = Menu
    NTSZOOM.Init(Menu)
    strCaption = strCapt
    NTSCheckValue = oCheck
    NTSUnCheckValue = oUnCheck
  End Sub

  Private Sub Text_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
    If bSync Then Return
    bSync = True
    Try
      EditValue = oText.Text
    Finally
      bSync = False
    End Try
  End Sub

  Protected Overrides Sub OnCheckedChanged(ByVal e As EventArgs)
    If Not bSync Then
      bSync = True
      Try
        oText.Text = If(EditValue Is Nothing, "", EditValue.ToString)
      Finally
        bSync = False
      End Try
    End If
    MyBase.OnCheckedChanged(e)
  End Sub

  Private oBinder As NTSBinder

  ''' <summary>Binds the box to the column: it is ticked when the column holds NTSCheckValue, and a
  ''' click writes NTSCheckValue / NTSUnCheckValue into it.</summary>
  Public Sub NTSBind(ByVal dc As BindingSource, ByVal strColumn As String) Implements INTSDataControl.NTSBind
    NTSUnbind()
    oBinder = New NTSBinder(Me, dc, strColumn, Function() EditValue, Sub(v) EditValue = v)
  End Sub

  Public Sub NTSUnbind() Implements INTSDataControl.NTSUnbind
    If oBinder IsNot Nothing Then oBinder.Detach()
    oBinder = Nothing
  End Sub

  Protected Overrides Sub OnClick(ByVal e As EventArgs)
    MyBase.OnClick(e)
    If oBinder IsNot Nothing Then oBinder.WriteValue()
  End Sub
End Class

''' <summary>
''' A radio button: it stands for NTSCheckValue of its column. Ticking it unticks the other radio
''' buttons of its container; when bound, the ticked one writes its value into the column.
''' </summary>
Public Class NTSRadioButton
  Inherits CheckEdit
  Implements INTSDataControl

  Public Property strNomeCampo As String = ""
  Public oMenu As CLE__MENU
  Public strCaption As String = ""
  Private dcBound As BindingSource
  Private strColBound As String = ""
  Private bSync As Boolean = False

  Public Sub New()
    MyBase.New()
    Properties.CheckStyle = CheckStyles.Radio
    ' The button ticks itself (OnClick), so that a click on it raises Click without toggling it off.
    AutoCheck = False
  End Sub

  Public Property NTSCheckValue As Object = ""
  Private ReadOnly oText As New NTSTextBoxStr

  ''' <summary>The hidden text box whose NTSDbField names the column the radio button stands for a value of.</summary>
  Public ReadOnly Property NTSText As NTSTextBoxStr
    Get
      Return oText
    End Get
  End Property

  Public Property NTSDbField As String Implements INTSDataControl.NTSDbField
    Get
      Return oText.NTSDbField
    End Get
    Set(ByVal value As String)
      oText.NTSDbField = value
    End Set
  End Property

  Public Overridable Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCapt As String, ByVal oCheck As Object)
    oMenu = Menu
    NTSZOOM.Init(Menu)
    strCaption = strCapt
    NTSCheckValue = oCheck
  End Sub

  Protected Overrides Sub OnClick(ByVal e As EventArgs)
    If Properties.ReadOnly Then Return
    If Not Checked Then Checked = True
    MyBase.OnClick(e)
  End Sub

  Protected Overrides Sub OnCheckedChanged(ByVal e As EventArgs)
    If Checked AndAlso Parent IsNot Nothing Then
      For Each c As Control In Parent.Controls
        Dim r As NTSRadioButton = TryCast(c, NTSRadioButton)
        If r IsNot Nothing AndAlso r IsNot Me AndAlso r.Checked Then r.Checked = False
      Next
    End If
    If Checked AndAlso Not bSync AndAlso dcBound IsNot Nothing AndAlso dcBound.Current IsNot Nothing Then
      Dim drv As DataRowView = TryCast(dcBound.Current, DataRowView)
      If drv IsNot Nothing AndAlso Not Equals(drv(strColBound), NTSCheckValue) Then drv(strColBound) = NTSCheckValue
    End If
    MyBase.OnCheckedChanged(e)
  End Sub

  Public Sub NTSBind(ByVal dc As BindingSource, ByVal strColumn As String) Implements INTSDataControl.NTSBind
    NTSUnbind()
    dcBound = dc
    strColBound = strColumn
    AddHandler dc.CurrentItemChanged, AddressOf Bound_Changed
    Bound_Changed(dc, EventArgs.Empty)
  End Sub

  Public Sub NTSUnbind() Implements INTSDataControl.NTSUnbind
    If dcBound IsNot Nothing Then RemoveHandler dcBound.CurrentItemChanged, AddressOf Bound_Changed
    dcBound = Nothing
  End Sub

  Private Sub Bound_Changed(ByVal sender As Object, ByVal e As EventArgs)
    Dim drv As DataRowView = If(dcBound Is Nothing, Nothing, TryCast(dcBound.Current, DataRowView))
    If drv Is Nothing Then Return
    bSync = True
    Try
      Dim v As Object = drv(strColBound)
      Checked = v IsNot Nothing AndAlso Not TypeOf v Is DBNull AndAlso (Equals(v, NTSCheckValue) OrElse v.ToString = If(NTSCheckValue Is Nothing, "", NTSCheckValue.ToString))
    Finally
      bSync = False
    End Try
  End Sub
End Class

''' <summary>
''' A combo box over DataSource: it shows DisplayMember and its SelectedValue is the ValueMember of
''' the picked row. Without DataSource it lists Properties.Items.
''' </summary>
Public Class NTSComboBox
  Inherits ComboBoxEdit
  Implements INTSDataControl

  Public Property strNomeCampo As String = ""
  Public oMenu As CLE__MENU
  Public strCaption As String = ""
  Private oDataSource As Object
  Private strDisplay As String = ""
  Private strValue As String = ""
  Private ReadOnly lValori As New List(Of Object)

  Private oValoreIngresso As Object

  ''' <summary>Raised after Validated when the picked value differs from the one on entering.</summary>
  Public Event ValidatedAndChanged As EventHandler

  Protected Overrides Sub OnEnter(ByVal e As EventArgs)
    oValoreIngresso = SelectedValue
    MyBase.OnEnter(e)
  End Sub

  Protected Overrides Sub OnValidated(ByVal e As EventArgs)
    MyBase.OnValidated(e)
    If Not Equals(SelectedValue, oValoreIngresso) Then
      oValoreIngresso = SelectedValue
      RaiseEvent ValidatedAndChanged(Me, EventArgs.Empty)
    End If
  End Sub

  Public Property NTSDbField As String = "" Implements INTSDataControl.NTSDbField

  Public Sub NTSSetParam(ByVal strCapt As String)
    strCaption = strCapt
  End Sub

  Public Sub NTSSetParam(ByVal Menu As CLE__MENU, ByVal strCapt As String)
    oMenu = Menu
    NTSZOOM.Init(Menu)
    strCaption = strCapt
  End Sub

  Public Property DataSource As Object
    Get
      Return oDataSource
    End Get
    Set(ByVal value As Object)
      oDataSource = value
      Carica()
    End Set
  End Property

  Public Property DisplayMember As String
    Get
      Return strDisplay
    End Get
    Set(ByVal value As String)
      strDisplay = If(value, "")
      Carica()
    End Set
  End Property

  Public Property ValueMember As String
    Get
      Return strValue
    End Get
    Set(ByVal value As String)
      strValue = If(value, "")
      Carica()
    End Set
  End Property

  ''' <summary>Fills the items from DataSource (one per row: the DisplayMember text; the ValueMember kept apart).</summary>
  Private Sub Carica()
    If oDataSource Is Nothing Then Return
    ' the first item shown by itself is shown again by itself while the list is built anew
    Dim bPrimaVocePrima As Boolean = bPrimaVoce
    bPrimaVoce = bSceltaPropria
    Dim vPrima As Object = SelectedValue
    lValori.Clear()
    Properties.Items.BeginUpdate()
    Properties.Items.Clear()
    Dim lista As IList = Nothing
    If TypeOf oDataSource Is DataTable Then
      lista = DirectCast(oDataSource, DataTable).DefaultView
    ElseIf TypeOf oDataSource Is IListSource Then
      lista = DirectCast(oDataSource, IListSource).GetList
    ElseIf TypeOf oDataSource Is IList Then
      lista = DirectCast(oDataSource, IList)
    End If
    If lista IsNot Nothing Then
      For Each o As Object In lista
        Properties.Items.Add(Leggi(o, strDisplay))
        lValori.Add(Leggi(o, If(strValue = "", strDisplay, strValue)))
      Next
    End If
    Properties.Items.EndUpdate()
    If vPrima IsNot Nothing Then SelectedValue = vPrima
    ' A combo given its list (its values known: not yet the rows themselves) shows its first item when none of the list is
    ' picked, as the platform's does; its change is raised once the form's set-up is done (AnnunciaPrimaVoce), so the
    ' form's handlers don't run on a window still being set up.
    If SelectedIndex < 0 AndAlso lValori.Count > 0 AndAlso Not TypeOf lValori(0) Is DataRowView Then
      bPrimaVoce = True
      SelectedIndex = 0
      bSceltaPropria = True
      AccodaAnnuncio()
    End If
    bPrimaVoce = bPrimaVocePrima
  End Sub

  Private bAnnuncioInCoda As Boolean

  ''' <summary>The change of the first item shown by itself is raised after what the window is doing now (its set-up).</summary>
  Private Sub AccodaAnnuncio()
    If bAnnuncioInCoda OrElse Not IsHandleCreated Then Return
    bAnnuncioInCoda = True
    BeginInvoke(New MethodInvoker(AddressOf AnnunciaPrimaVoce))
  End Sub

  Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
    MyBase.OnHandleCreated(e)
    If bSceltaPropria Then AccodaAnnuncio()
  End Sub

  ''' <summary>
  ''' The first item shown by itself and still shown once the form's set-up is done is selected for the form's handlers
  ''' too, as the platform's combo; the bound row keeps its value.
  ''' </summary>
  Private Sub AnnunciaPrimaVoce()
    bAnnuncioInCoda = False
    If IsDisposed OrElse Not bSceltaPropria OrElse SelectedIndex < 0 Then Return
    bSceltaPropria = False
    MyBase.OnSelectedIndexChanged()
  End Sub

  Private Shared Function Leggi(ByVal o As Object, ByVal strMember As String) As Object
    If o Is Nothing Then Return Nothing
    If strMember = "" Then Return o
    Dim drv As DataRowView = TryCast(o, DataRowView)
    If drv IsNot Nothing Then Return If(drv.Row.Table.Columns.Contains(strMember), drv(strMember), Nothing)
    Dim p As PropertyDescriptor = TypeDescriptor.GetProperties(o).Find(strMember, True)
    Return If(p Is Nothing, o, p.GetValue(o))
  End Function

  ''' <summary>The ValueMember of the picked row (the picked item itself without DataSource).</summary>
  Public Property SelectedValue As Object
    Get
      If SelectedIndex < 0 Then Return Nothing
      If SelectedIndex < lValori.Count Then Return lValori(SelectedIndex)
      Return SelectedItem
    End Get
    Set(ByVal value As Object)
      Dim i As Integer = -1
      If value IsNot Nothing AndAlso Not TypeOf value Is DBNull Then
        Dim lst As IList = If(lValori.Count > 0, CType(lValori, IList), CType(Properties.Items, IList))
        For k As Integer = 0 To lst.Count - 1
          If Equals(lst(k), value) OrElse (lst(k) IsNot Nothing AndAlso lst(k).ToString = value.ToString) Then
            i = k
            Exit For
          End If
        Next
      End If
      If i < 0 AndAlso bSceltaPropria Then
        ' a value the list lacks takes away the first item shown by itself as quietly as it came: nothing was picked
        bPrimaVoce = True
        SelectedIndex = i
        bPrimaVoce = False
        Return
      End If
      If i >= 0 AndAlso i = SelectedIndex AndAlso bSceltaPropria AndAlso Not bPrimaVoce Then
        ' the first value set on the item shown by itself raises its change, as any selection does
        OnSelectedIndexChanged()
        Return
      End If
      SelectedIndex = i
    End Set
  End Property

  Private oBinder As NTSBinder

  ''' <summary>Binds the picked ValueMember to the column; picking another item writes it at once.</summary>
  Public Sub NTSBind(ByVal dc As BindingSource, ByVal strColumn As String) Implements INTSDataControl.NTSBind
    NTSUnbind()
    oBinder = New NTSBinder(Me, dc, strColumn, Function() SelectedValue, Sub(v) SelectedValue = v)
  End Sub

  Public Sub NTSUnbind() Implements INTSDataControl.NTSUnbind
    If oBinder IsNot Nothing Then oBinder.Detach()
    oBinder = Nothing
  End Sub

  Private bPrimaVoce As Boolean
  Private bSceltaPropria As Boolean

  Protected Overrides Sub OnSelectedIndexChanged()
    If bPrimaVoce Then Return
    bSceltaPropria = False
    MyBase.OnSelectedIndexChanged()
    If oBinder IsNot Nothing AndAlso Not oBinder.InMostra Then oBinder.WriteValue()
  End Sub
End Class

''' <summary>A label; NTSDbField binds its text to a column; NTSBordeStyle draws a border.</summary>
Public Class NTSLabel
  Inherits LabelControl
  Implements INTSDataControl

  Public Enum NTSBorderStyle As Integer
    None = 0
    [Default]
    Flat
    FlatVisible
    Rectangle
    Rectangle_With_Shadow
    All
    BorderBottom
    LineaSottoOrizzontale
    LineiSottoOrizzontali
    GrayGrooveThin
    BlueGrooveThin
    RecIncassato
    Header
    Description
    Detail
    Label
    Formfields
    Container
    SolText
    Solid
    Thin
    Sunken
    Inset
    RaisedInner
    Carved
    Etching
    etchedFrame3D
    DoppioRilievo
    Drop
    CornerBorderLowerRight
  End Enum

  Private eBorde As NTSBorderStyle = NTSBorderStyle.None
  Private strTooltip As String = ""
  Private Shared ReadOnly oTip As New System.Windows.Forms.ToolTip

  Public Property NTSDbField As String = "" Implements INTSDataControl.NTSDbField

  Public Property Tooltip As String
    Get
      Return strTooltip
    End Get
    Set(ByVal value As String)
      strTooltip = If(value, "")
      oTip.SetToolTip(Me, strTooltip)
    End Set
  End Property

  Public Property NTSBordeStyle As NTSBorderStyle
    Get
      Return eBorde
    End Get
    Set(ByVal value As NTSBorderStyle)
      eBorde = value
      Invalidate()
    End Set
  End Property

  Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
    MyBase.OnPaint(e)
    Dim r As System.Drawing.Rectangle = ClientRectangle
    r.Width -= 1
    r.Height -= 1
    Select Case eBorde
      Case NTSBorderStyle.None, NTSBorderStyle.Default, NTSBorderStyle.Label
      Case NTSBorderStyle.BorderBottom, NTSBorderStyle.LineaSottoOrizzontale, NTSBorderStyle.LineiSottoOrizzontali
        e.Graphics.DrawLine(System.Drawing.Pens.Gray, 0, r.Bottom, r.Right, r.Bottom)
      Case NTSBorderStyle.RecIncassato, NTSBorderStyle.Sunken, NTSBorderStyle.Inset, NTSBorderStyle.Etching, NTSBorderStyle.etchedFrame3D, NTSBorderStyle.Carved, NTSBorderStyle.DoppioRilievo
        ControlPaint.DrawBorder3D(e.Graphics, ClientRectangle, Border3DStyle.SunkenOuter)
      Case NTSBorderStyle.RaisedInner, NTSBorderStyle.Drop, NTSBorderStyle.Rectangle_With_Shadow
        ControlPaint.DrawBorder3D(e.Graphics, ClientRectangle, Border3DStyle.RaisedInner)
      Case NTSBorderStyle.GrayGrooveThin
        e.Graphics.DrawRectangle(System.Drawing.Pens.Gray, r)
      Case NTSBorderStyle.BlueGrooveThin, NTSBorderStyle.Header
        e.Graphics.DrawRectangle(System.Drawing.Pens.SteelBlue, r)
      Case Else
        e.Graphics.DrawRectangle(System.Drawing.SystemPens.ControlDark, r)
    End Select
  End Sub

  Private oBinder As NTSBinder

  ''' <summary>The label shows the column (it never writes it).</summary>
  Public Sub NTSBind(ByVal dc As BindingSource, ByVal strColumn As String) Implements INTSDataControl.NTSBind
    NTSUnbind()
    oBinder = New NTSBinder(Me, dc, strColumn, Nothing, Sub(v) Text = If(v Is Nothing OrElse TypeOf v Is DBNull, "", v.ToString))
  End Sub

  Public Sub NTSUnbind() Implements INTSDataControl.NTSUnbind
    If oBinder IsNot Nothing Then oBinder.Detach()
    oBinder = Nothing
  End Sub
End Class

''' <summary>A push button; ImagePath loads its image from a file, ImageText is its text under the image (the caption last given, Text or ImageText, is shown).</summary>
Public Class NTSButton
  Inherits SimpleButton

  Private strImagePath As String = ""
  Private strImageText As String = ""

  Public Property NTSContextMenu As ContextMenuStrip

  Public Property ImagePath As String
    Get
      Return strImagePath
    End Get
    Set(ByVal value As String)
      strImagePath = If(value, "")
      Dim img As System.Drawing.Image = LoadGlyph(strImagePath)
      If img IsNot Nothing Then Image = img
    End Set
  End Property

  Public Property ImageText As String
    Get
      Return strImageText
    End Get
    Set(ByVal value As String)
      strImageText = If(value, "")
      If strImageText <> "" Then Text = strImageText
    End Set
  End Property

  Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
    MyBase.OnMouseUp(e)
    If e.Button = MouseButtons.Right AndAlso NTSContextMenu IsNot Nothing Then NTSContextMenu.Show(Me, e.Location)
  End Sub
End Class

''' <summary>A panel; with NTSActiveTrasparency its background shows through.</summary>
Public Class NTSPanel
  Inherits PanelControl

  Private bTrasp As Boolean = False

  Public Property NTSActiveTrasparency As Boolean
    Get
      Return bTrasp
    End Get
    Set(ByVal value As Boolean)
      bTrasp = value
      If value Then
        Try
          BackColor = System.Drawing.Color.Transparent
        Catch ex As ArgumentException
        End Try
      End If
    End Set
  End Property

  Public Property NTSAutoScroll As Boolean
    Get
      Return AutoScroll
    End Get
    Set(ByVal value As Boolean)
      AutoScroll = value
    End Set
  End Property
End Class

Public Class NTSGroupBox
  Inherits GroupControl

  Public Property NTSActiveTrasparency As Boolean = False
End Class

Public Class NTSTabControl
  Inherits DevExpress.XtraTab.XtraTabControl
End Class

''' <summary>A tab page; Enable switches the page (and its controls) on and off.</summary>
Public Class NTSTabPage
  Inherits DevExpress.XtraTab.XtraTabPage

  Public Property Enable As Boolean
    Get
      Return PageEnabled
    End Get
    Set(ByVal value As Boolean)
      PageEnabled = value
    End Set
  End Property
End Class

Public Class NTSPictureBox
  Inherits PictureEdit

  Public Property NTSContextMenu As ContextMenuStrip
    Get
      Return ContextMenuStrip
    End Get
    Set(ByVal value As ContextMenuStrip)
      ContextMenuStrip = value
    End Set
  End Property
End Class

Public Class NTSListBox
  Inherits ListBoxControl
  Implements INTSDataControl

  Public strCaption As String = ""

  Public Sub NTSSetParam(ByVal strCapt As String)
    strCaption = strCapt
  End Sub

  Public Property NTSDbField As String = "" Implements INTSDataControl.NTSDbField

  Private oBinder As NTSBinder

  Public Sub NTSBind(ByVal dc As BindingSource, ByVal strColumn As String) Implements INTSDataControl.NTSBind
    NTSUnbind()
    oBinder = New NTSBinder(Me, dc, strColumn, Function() SelectedValue, Sub(v)
                                                                          If v IsNot Nothing AndAlso Not TypeOf v Is DBNull AndAlso ValueMember <> "" Then SelectedValue = v
                                                                        End Sub)
  End Sub

  Public Sub NTSUnbind() Implements INTSDataControl.NTSUnbind
    If oBinder IsNot Nothing Then oBinder.Detach()
    oBinder = Nothing
  End Sub

  Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
    MyBase.OnSelectedIndexChanged(e)
    If oBinder IsNot Nothing AndAlso Not oBinder.InMostra Then oBinder.WriteValue()
  End Sub
End Class

Public Class NTSSplitter
  Inherits SplitterControl
End Class

Public Class NTSHScrollBar
  Inherits DevExpress.XtraEditors.HScrollBar
End Class

Public Class NTSVScrollBar
  Inherits DevExpress.XtraEditors.VScrollBar
End Class

Public Class NTSTreeView
  Inherits TreeView
End Class

Public Class NTSRichTextBox
  Inherits RichTextBox
End Class

Public Class NTSFlowLayoutPanel
  Inherits FlowLayoutPanel
End Class

Public Class NTSPopupMenu
  Inherits DevExpress.XtraBars.PopupMenu
End Class
