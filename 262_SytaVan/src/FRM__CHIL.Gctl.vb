Option Strict Off
Option Explicit On
Imports System.Reflection

''' <summary>
''' The control rules of the window (table uiconf, through CLD__MENU.GetGctlConfig): for the
''' child (its part, BNxxxxx), the window (its Name), the document type (GctlTipoDoc) and the
''' operator, each control (ui_ctrlname) or grid column (ui_gridcol) may be hidden (VISIBLE),
''' locked (ENABLE), relabelled (TEXT, BOLD), given a starting value (DEFAULT, CHECKED) or a value
''' it must not keep (OUTNOTEQUAL, with its ERRORTEXT). Booleans are stored as -1/0.
''' </summary>
Partial Public Class FRM__CHIL

  ''' <summary>The rules read by GctlSetRoules, the most specific row of each control and property first.</summary>
  Protected dttGctl As DataTable = Nothing

  ''' <summary>The child the rules are stored under: the window's part (BN__CIVA).</summary>
  Protected Overridable ReadOnly Property GctlChild() As String
    Get
      Return Me.GetType.Assembly.GetName.Name
    End Get
  End Property

#Region " Lettura e applicazione "
  ''' <summary>Reads the window's rules and applies VISIBLE, ENABLE, TEXT and BOLD to its controls and grid columns.</summary>
  Public Overridable Sub GctlSetRoules()
    dttGctl = oMenu.oCldMenu.GetGctlConfig(DittaCorrente, GctlChild, Me.Name, GctlTipoDoc, oApp.User.Lingua)
    For Each r As DataRow In RegoleValide()
      Dim o As Object = GctlOggetto(NTSCStr(r("ui_ctrlname")).Trim, NTSCStr(r("ui_gridcol")).Trim)
      If o Is Nothing Then Continue For
      Dim strVal As String = NTSCStr(r("ui_valprop"))
      Select Case NTSCStr(r("ui_nomprop")).Trim.ToUpper
        Case "VISIBLE"
          o.Visible = GctlBool(strVal)
        Case "ENABLE"
          o.Enabled = GctlBool(strVal)
        Case "TEXT"
          If TypeOf o Is DevExpress.XtraGrid.Columns.GridColumn Then o.Caption = strVal Else o.Text = strVal
        Case "BOLD"
          If TypeOf o Is Control Then
            Dim ctl As Control = DirectCast(o, Control)
            ctl.Font = New Font(ctl.Font, If(GctlBool(strVal), ctl.Font.Style Or FontStyle.Bold, ctl.Font.Style And Not FontStyle.Bold))
          End If
      End Select
    Next
  End Sub

  ''' <summary>
  ''' Enables oCtrl (a control, a grid column, a toolbar item) unless a rule locks it, and with
  ''' bAncheVisibile shows it unless a rule hides it: what the form switched off goes back to
  ''' what the rules allow.
  ''' </summary>
  Public Overridable Sub GctlSetVisEnab(ByVal oCtrl As Object, Optional ByVal bAncheVisibile As Boolean = True)
    If oCtrl Is Nothing Then Return
    oCtrl.Enabled = GctlConsentito(oCtrl, "ENABLE")
    If bAncheVisibile Then oCtrl.Visible = GctlConsentito(oCtrl, "VISIBLE")
  End Sub

  ''' <summary>Enables oCtrl unless a rule locks it.</summary>
  Public Overridable Sub GctlSetEnable(ByVal oCtrl As Object)
    If oCtrl Is Nothing Then Return
    oCtrl.Enabled = GctlConsentito(oCtrl, "ENABLE")
  End Sub

  ''' <summary>Shows oCtrl unless a rule hides it.</summary>
  Public Overridable Sub GctlSetVisible(ByVal oCtrl As Object)
    If oCtrl Is Nothing Then Return
    oCtrl.Visible = GctlConsentito(oCtrl, "VISIBLE")
  End Sub

  ''' <summary>
  ''' Writes the DEFAULT values (CHECKED for check boxes) into their controls, and into the
  ''' focused row of a grid when that row is new; with bSoloCampiVuoti only where nothing is
  ''' there yet.
  ''' </summary>
  Public Overridable Sub GctlApplicaDefaultValue(ByVal bSoloCampiVuoti As Boolean)
    For Each r As DataRow In RegoleValide()
      Dim strProp As String = NTSCStr(r("ui_nomprop")).Trim.ToUpper
      If strProp <> "DEFAULT" AndAlso strProp <> "CHECKED" Then Continue For
      Dim o As Object = GctlOggetto(NTSCStr(r("ui_ctrlname")).Trim, NTSCStr(r("ui_gridcol")).Trim)
      If o Is Nothing Then Continue For
      Dim strVal As String = NTSCStr(r("ui_valprop"))
      If TypeOf o Is DevExpress.XtraGrid.Columns.GridColumn Then
        Dim col As DevExpress.XtraGrid.Columns.GridColumn = DirectCast(o, DevExpress.XtraGrid.Columns.GridColumn)
        Dim grv As NTSGridView = TryCast(col.View, NTSGridView)
        If grv Is Nothing Then Continue For
        Dim dr As DataRow = grv.NTSGetCurrentDataRow()
        If dr Is Nothing OrElse Not (dr.RowState = DataRowState.Added OrElse dr.RowState = DataRowState.Detached) Then Continue For
        If Not dr.Table.Columns.Contains(col.FieldName) Then Continue For
        If bSoloCampiVuoti AndAlso NTSCStr(dr(col.FieldName)).Trim <> "" Then Continue For
        dr(col.FieldName) = strVal
      ElseIf TypeOf o Is CheckBox Then
        DirectCast(o, CheckBox).Checked = GctlBool(strVal)
      ElseIf TypeOf o Is Control Then
        Dim ctl As Control = DirectCast(o, Control)
        If bSoloCampiVuoti AndAlso ctl.Text.Trim <> "" Then Continue For
        ctl.Text = strVal
      End If
    Next
  End Sub

  ''' <summary>
  ''' Checks the OUTNOTEQUAL rules (only those of strCtrlName when given): a control or the focused
  ''' row's cell still holding the forbidden value is reported with its ERRORTEXT, focused, and
  ''' gives False. True when no rule is broken.
  ''' </summary>
  Public Overridable Function GctlControllaOutNotEqual(Optional ByVal strCtrlName As String = "") As Boolean
    For Each r As DataRow In RegoleValide()
      If NTSCStr(r("ui_nomprop")).Trim.ToUpper <> "OUTNOTEQUAL" Then Continue For
      Dim strCtrl As String = NTSCStr(r("ui_ctrlname")).Trim
      Dim strCol As String = NTSCStr(r("ui_gridcol")).Trim
      If strCtrlName <> "" AndAlso Not String.Equals(strCtrl, strCtrlName, StringComparison.OrdinalIgnoreCase) Then Continue For
      Dim o As Object = GctlOggetto(strCtrl, strCol)
      If o Is Nothing Then Continue For

      Dim strAttuale As String
      Dim strNome As String
      If TypeOf o Is DevExpress.XtraGrid.Columns.GridColumn Then
        Dim col As DevExpress.XtraGrid.Columns.GridColumn = DirectCast(o, DevExpress.XtraGrid.Columns.GridColumn)
        Dim grv As NTSGridView = TryCast(col.View, NTSGridView)
        Dim dr As DataRow = If(grv Is Nothing, Nothing, grv.NTSGetCurrentDataRow())
        If dr Is Nothing OrElse Not dr.Table.Columns.Contains(col.FieldName) Then Continue For
        strAttuale = NTSCStr(dr(col.FieldName))
        strNome = col.GetCaption
      ElseIf TypeOf o Is CheckBox Then
        strAttuale = If(DirectCast(o, CheckBox).Checked, "-1", "0")
        strNome = DirectCast(o, Control).Name
      Else
        strAttuale = NTSCStr(o.Text)
        strNome = NTSCStr(o.Name)
      End If
      If strAttuale.Trim <> NTSCStr(r("ui_valprop")).Trim Then Continue For

      Dim strMsg As String = GctlRegola(strCtrl, strCol, "ERRORTEXT")
      If NTSCStr(strMsg).Trim = "" Then strMsg = "Valore '" & strAttuale.Trim & "' non consentito in '" & strNome & "'."
      oApp.MsgBoxErr(strMsg)
      Try
        If TypeOf o Is Control Then
          DirectCast(o, Control).Focus()
        ElseIf TypeOf o Is DevExpress.XtraGrid.Columns.GridColumn Then
          Dim col As DevExpress.XtraGrid.Columns.GridColumn = DirectCast(o, DevExpress.XtraGrid.Columns.GridColumn)
          col.View.FocusedColumn = col
          If col.View.GridControl IsNot Nothing Then col.View.GridControl.Focus()
        End If
      Catch
      End Try
      Return False
    Next
    Return True
  End Function
#End Region

#Region " Ricerca delle regole e dei controlli "
  ''' <summary>The first (most specific) row of each control, column, item and property.</summary>
  Private Function RegoleValide() As List(Of DataRow)
    Dim lst As New List(Of DataRow)
    If dttGctl Is Nothing Then Return lst
    Dim visti As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    For Each r As DataRow In dttGctl.Rows
      Dim strChiave As String = NTSCStr(r("ui_ctrltype")).Trim & "|" & NTSCStr(r("ui_ctrlname")).Trim & "|" & NTSCStr(r("ui_gridcol")).Trim & "|" & _
                                NTSCStr(r("ui_comboitem")).Trim & "|" & NTSCStr(r("ui_nomprop")).Trim
      If visti.Add(strChiave) Then lst.Add(r)
    Next
    Return lst
  End Function

  ''' <summary>The value of the rule strProp of a control (and grid column); Nothing when there is none.</summary>
  Private Function GctlRegola(ByVal strCtrl As String, ByVal strCol As String, ByVal strProp As String) As String
    For Each r As DataRow In RegoleValide()
      If String.Equals(NTSCStr(r("ui_ctrlname")).Trim, strCtrl, StringComparison.OrdinalIgnoreCase) AndAlso _
         String.Equals(NTSCStr(r("ui_gridcol")).Trim, strCol, StringComparison.OrdinalIgnoreCase) AndAlso _
         String.Equals(NTSCStr(r("ui_nomprop")).Trim, strProp, StringComparison.OrdinalIgnoreCase) Then
        Return NTSCStr(r("ui_valprop"))
      End If
    Next
    Return Nothing
  End Function

  ''' <summary>False only when a rule strProp (VISIBLE, ENABLE) of oCtrl says so.</summary>
  Private Function GctlConsentito(ByVal oCtrl As Object, ByVal strProp As String) As Boolean
    If dttGctl Is Nothing Then Return True
    Dim strCtrl As String = "", strCol As String = ""
    If TypeOf oCtrl Is DevExpress.XtraGrid.Columns.GridColumn Then
      Dim col As DevExpress.XtraGrid.Columns.GridColumn = DirectCast(oCtrl, DevExpress.XtraGrid.Columns.GridColumn)
      strCol = col.Name
      Dim strVal As String = Nothing
      If col.View IsNot Nothing Then
        If col.View.GridControl IsNot Nothing Then strVal = GctlRegola(col.View.GridControl.Name, strCol, strProp)
        If strVal Is Nothing Then strVal = GctlRegola(NTSCStr(col.View.Name), strCol, strProp)
      End If
      Return strVal Is Nothing OrElse GctlBool(strVal)
    End If
    Try
      strCtrl = NTSCStr(oCtrl.Name)
    Catch
      Return True
    End Try
    Dim strRegola As String = GctlRegola(strCtrl, "", strProp)
    Return strRegola Is Nothing OrElse GctlBool(strRegola)
  End Function

  ''' <summary>
  ''' The object a rule names: a member of the window (control, view, toolbar item) or a control
  ''' in it; with strCol the grid column of that grid or view.
  ''' </summary>
  Private Function GctlOggetto(ByVal strCtrl As String, ByVal strCol As String) As Object
    If strCtrl = "" Then Return Nothing
    Dim o As Object = Nothing
    Const flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.IgnoreCase
    Try
      Dim p As PropertyInfo = Me.GetType.GetProperty(strCtrl, flags)
      If p IsNot Nothing AndAlso p.GetIndexParameters.Length = 0 Then o = p.GetValue(Me, Nothing)
      If o Is Nothing Then
        Dim f As FieldInfo = Me.GetType.GetField(strCtrl, flags)
        If f IsNot Nothing Then o = f.GetValue(Me)
      End If
    Catch ex As AmbiguousMatchException
      o = Nothing
    End Try
    If o Is Nothing Then o = NTSFindControlByName(Me, strCtrl)
    If o Is Nothing OrElse strCol = "" Then Return o
    If TypeOf o Is NTSGrid Then o = DirectCast(o, NTSGrid).NTSGridView
    If TypeOf o Is NTSGridView Then Return DirectCast(o, NTSGridView).NTSGetColumnByName(strCol)
    Return Nothing
  End Function

  ''' <summary>A stored boolean: -1, 1, S, Y, True are true.</summary>
  Private Shared Function GctlBool(ByVal strVal As String) As Boolean
    Select Case NTSCStr(strVal).Trim.ToUpper
      Case "-1", "1", "S", "Y", "TRUE" : Return True
      Case Else : Return False
    End Select
  End Function
#End Region

End Class
