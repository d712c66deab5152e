' The data binding of the NTS editors: a control shows the column of the BindingSource's current row
' and, when the user has changed it, writes the value back into that column (an unchanged value is not
' written, so the row is not marked modified by merely moving through the fields).
Imports System.Globalization

Public Class NTSBinder
  Public ReadOnly Control As Control
  Public ReadOnly Source As BindingSource
  Public ReadOnly Column As String
  Private ReadOnly fnLeggi As Func(Of Object)
  Private ReadOnly fnMostra As Action(Of Object)
  Private bMostra As Boolean = False
  Private bScrive As Boolean = False
  ''' <summary>The table of the rows shown, whose column changes (an entity's hook filling a description) reach the control.</summary>
  Private dttAscoltata As DataTable = Nothing

  ''' <summary>
  ''' fnLeggiControllo gives the control's value (Nothing for a control that only shows the column);
  ''' fnMostraValore puts a column value (DBNull included) on the control.
  ''' </summary>
  Public Sub New(ByVal ctl As Control, ByVal dc As BindingSource, ByVal strColumn As String, ByVal fnLeggiControllo As Func(Of Object), ByVal fnMostraValore As Action(Of Object))
    Control = ctl
    Source = dc
    Column = strColumn
    fnLeggi = fnLeggiControllo
    fnMostra = fnMostraValore
    AddHandler dc.CurrentItemChanged, AddressOf Source_Changed
    AddHandler dc.ListChanged, AddressOf Source_ListChanged
    ' Written as the control is validated, before the form's Validated handlers run (a dialog they open may change the row),
    ' and again after them: what they put on the control (a refused code reset to 0) is what the row holds.
    If fnLeggi IsNot Nothing Then AddHandler ctl.Validating, AddressOf Control_Validating
    If fnLeggi IsNot Nothing Then AddHandler ctl.Validated, AddressOf Control_Validated
    AscoltaTabella()
    Mostra()
  End Sub

  Private Sub AscoltaTabella()
    Dim dv As DataView = TryCast(Source.List, DataView)
    Dim dtt As DataTable = If(dv Is Nothing, Nothing, dv.Table)
    If dtt Is dttAscoltata Then Return
    If dttAscoltata IsNot Nothing Then RemoveHandler dttAscoltata.ColumnChanged, AddressOf Tabella_ColumnChanged
    dttAscoltata = dtt
    If dtt IsNot Nothing Then AddHandler dtt.ColumnChanged, AddressOf Tabella_ColumnChanged
  End Sub

  ''' <summary>The column of the current row changed by code (not by this control): shown at once.</summary>
  Private Sub Tabella_ColumnChanged(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    If bMostra OrElse bScrive OrElse Control.IsDisposed OrElse Not String.Equals(e.Column.ColumnName, Column, StringComparison.OrdinalIgnoreCase) Then Return
    Dim drv As DataRowView = RigaCorrente()
    If drv IsNot Nothing AndAlso drv.Row Is e.Row Then Mostra()
  End Sub

  Public Sub Detach()
    RemoveHandler Source.CurrentItemChanged, AddressOf Source_Changed
    RemoveHandler Source.ListChanged, AddressOf Source_ListChanged
    RemoveHandler Control.Validating, AddressOf Control_Validating
    RemoveHandler Control.Validated, AddressOf Control_Validated
    If dttAscoltata IsNot Nothing Then RemoveHandler dttAscoltata.ColumnChanged, AddressOf Tabella_ColumnChanged
  End Sub

  ''' <summary>True while the binder itself is putting a value on the control.</summary>
  Public ReadOnly Property InMostra As Boolean
    Get
      Return bMostra
    End Get
  End Property

  Private Function RigaCorrente() As DataRowView
    If Source.Count = 0 OrElse Source.Position < 0 Then Return Nothing
    Return TryCast(Source.Current, DataRowView)
  End Function

  ''' <summary>Shows the current row's value on the control.</summary>
  Public Sub Mostra()
    Dim drv As DataRowView = RigaCorrente()
    bMostra = True
    Try
      If drv Is Nothing OrElse Not drv.Row.Table.Columns.Contains(Column) Then
        fnMostra(DBNull.Value)
      Else
        fnMostra(drv(Column))
      End If
    Finally
      bMostra = False
    End Try
  End Sub

  ''' <summary>Writes the control's value into the current row, when it differs from the one there.</summary>
  Public Sub WriteValue()
    If bMostra OrElse fnLeggi Is Nothing Then Return
    Dim drv As DataRowView = RigaCorrente()
    If drv Is Nothing OrElse Not drv.Row.Table.Columns.Contains(Column) Then Return
    Dim dc As DataColumn = drv.Row.Table.Columns(Column)
    If dc.ReadOnly Then Return
    Dim v As Object = Converti(fnLeggi(), dc)
    If Uguali(drv(Column), v) Then Return
    bScrive = True
    Try
      drv(Column) = v
    Finally
      bScrive = False
    End Try
    ' A value the row's checks refused or changed (put back while this control wrote) is not left on the control: it
    ' shows what its row holds after the check.
    If Not Uguali(drv(Column), v) Then
      bRilettura = True
      Try
        Mostra()
      Finally
        bRilettura = False
      End Try
    End If
  End Sub

  Private bRilettura As Boolean = False

  ''' <summary>True while the control shows again what its row holds after the value it wrote was refused or changed.</summary>
  Public ReadOnly Property InRilettura As Boolean
    Get
      Return bRilettura
    End Get
  End Property

  ''' <summary>A value in the type of column dc (empty becomes DBNull where allowed, else 0 or "").</summary>
  Public Shared Function Converti(ByVal v As Object, ByVal dc As DataColumn) As Object
    Dim t As Type = dc.DataType
    Dim bVuoto As Boolean = v Is Nothing OrElse TypeOf v Is DBNull OrElse (TypeOf v Is String AndAlso CStr(v).Trim = "" AndAlso t IsNot GetType(String))
    If bVuoto Then
      If dc.AllowDBNull AndAlso t IsNot GetType(String) Then Return DBNull.Value
      If t Is GetType(String) Then Return ""
      If t Is GetType(Date) Then Return DBNull.Value
      Return Convert.ChangeType(0, t, CultureInfo.InvariantCulture)
    End If
    If t.IsInstanceOfType(v) Then Return v
    Try
      If t Is GetType(String) Then Return Convert.ToString(v, CultureInfo.InvariantCulture)
      If TypeOf v Is String Then
        If t Is GetType(Date) Then
          Dim dt As Date
          If NTSTextBoxData.ParseData(CStr(v), dt) Then Return dt
          Return If(dc.AllowDBNull, CObj(DBNull.Value), Date.MinValue)
        End If
        Return Convert.ChangeType(NTSTextBoxNum.ParseNum(CStr(v)), t, CultureInfo.InvariantCulture)
      End If
      If t Is GetType(Boolean) AndAlso TypeOf v Is String Then Return CStr(v) = "S" OrElse CStr(v) = "1" OrElse CStr(v).ToLower = "true"
      Return Convert.ChangeType(v, t, CultureInfo.InvariantCulture)
    Catch ex As Exception
      Return v
    End Try
  End Function

  Public Shared Function Uguali(ByVal a As Object, ByVal b As Object) As Boolean
    Dim aVuoto As Boolean = a Is Nothing OrElse TypeOf a Is DBNull
    Dim bVuoto As Boolean = b Is Nothing OrElse TypeOf b Is DBNull
    If aVuoto OrElse bVuoto Then Return aVuoto AndAlso bVuoto
    If a.Equals(b) Then Return True
    Return String.Equals(Convert.ToString(a, CultureInfo.InvariantCulture), Convert.ToString(b, CultureInfo.InvariantCulture))
  End Function

  ''' <summary>The current row changed: shown again, unless by this control's own write (an entity that ends the row's
  ''' edit as it changes raises it then; what the row's checks did to the value is shown after the write).</summary>
  Private Sub Source_Changed(ByVal sender As Object, ByVal e As EventArgs)
    If Control.IsDisposed OrElse bScrive Then Return
    Mostra()
  End Sub

  Private Sub Source_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
    If e.ListChangedType = System.ComponentModel.ListChangedType.Reset AndAlso Not Control.IsDisposed Then AscoltaTabella() : Mostra()
    ' the current row changed as a whole (its edits dropped by RejectChanges), which Mono's BindingSource does not always tell as CurrentItemChanged
    If e.ListChangedType = System.ComponentModel.ListChangedType.ItemChanged AndAlso e.NewIndex = Source.Position AndAlso Not bScrive AndAlso Not Control.IsDisposed Then Mostra()
  End Sub

  Private Sub Control_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
    If Not e.Cancel Then WriteValue()
  End Sub

  Private Sub Control_Validated(ByVal sender As Object, ByVal e As EventArgs)
    WriteValue()
  End Sub
End Class
