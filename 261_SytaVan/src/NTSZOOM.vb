' The zoom: a window that lists the rows of the table a zoom names ("ZOOM" + table name, e.g.
' ZOOMTABCIVA lists tabciva) for the current company, and gives back the code picked in strIn.
' OpenChildGest opens the program that manages a table zoom's rows (ZOOMTABxxxx -> BN__xxxx/FRM__xxxx).
' A module, as the forms name its members both as NTSZOOM.strIn and plain strIn / ZoomStrIn.
Imports System.Drawing

Public Module NTSZOOM
  ''' <summary>The code going into the zoom (the one to show first) and, after it, the code picked.</summary>
  Public strIn As String = ""
  ''' <summary>The text typed in the field before the zoom (SetFastZoom): the zoom opens filtered on it.</summary>
  Public strFastZoom As String = ""
  ''' <summary>The menu the zoom reaches the database and the programs through; the forms set it (Init).</summary>
  Public oMenu As CLE__MENU

  Public Sub Init(ByVal Menu As CLE__MENU)
    If Menu IsNot Nothing Then oMenu = Menu
  End Sub

  ''' <summary>The next zoom opens filtered on strTesto (what was typed in the field before F5).</summary>
  Public Sub SetFastZoom(ByVal strTesto As String, ByRef oParam As Object)
    strFastZoom = If(strTesto, "").Trim
  End Sub

  ''' <summary>The table a zoom lists: the name after "ZOOM", in lower case.</summary>
  Public Function TabellaZoom(ByVal strZoom As String) As String
    Dim s As String = If(strZoom, "").Trim
    If s.ToUpper.StartsWith("ZOOM") Then s = s.Substring(4)
    Return s.ToLower
  End Function

  ''' <summary>
  ''' Opens the zoom strZoom on company strDitta: its rows are listed, the one whose code is strIn comes
  ''' first focused; the code of the row picked (Enter, double click or OK) goes into strIn. True when
  ''' a row was picked; with Cancel strIn stays as it was.
  ''' </summary>
  Public Function ZoomStrIn(ByVal strZoom As String, ByVal strDitta As String, ByRef oParam As Object) As Boolean
    If oMenu Is Nothing Then Return False
    Dim oApp As CLE__APP = oMenu.App
    Dim strTab As String = TabellaZoom(strZoom)
    Dim dtt As DataTable = Nothing
    Try
      Dim oCld As New CLD__BASE
      oCld.Init(oApp)
      dtt = oCld.OpenRecordset("SELECT * FROM " & strTab & " WHERE 1 = 0")
      Dim strSQL As String = "SELECT * FROM " & strTab
      If dtt.Columns.Contains("codditt") Then strSQL &= " WHERE codditt = " & CStrSQL(If(strDitta = "", oApp.Ditta, strDitta))
      dtt = oCld.OpenRecordset(strSQL)
    Catch ex As Exception
      oApp.MsgBoxErr("Zoom " & strZoom & " non disponibile: " & ex.Message)
      Return False
    End Try

    Dim strCodCol As String = ""
    For Each c As DataColumn In dtt.Columns
      If c.ColumnName.ToLower <> "codditt" Then
        strCodCol = c.ColumnName
        Exit For
      End If
    Next
    If strCodCol = "" Then Return False

    Dim strFiltro As String = strFastZoom
    strFastZoom = ""
    Using frm As New FrmZoom(strZoom, dtt, strCodCol, strIn, strFiltro)
      If frm.ShowDialog() = DialogResult.OK AndAlso frm.oCodice IsNot Nothing Then
        strIn = NTSCStr(frm.oCodice)
        Return True
      End If
    End Using
    Return False
  End Function

  ''' <summary>
  ''' Opens the program that manages the rows of a table zoom (ZOOMTABxxxx: FRM__xxxx of BN__xxxx), with
  ''' the code of ctl as parameter: "APRI;" + code to show it (bMod False), "NUOV;" to start a new one.
  ''' </summary>
  Public Function OpenChildGest(ByVal ctl As Control, ByVal strZoom As String, ByVal strDitta As String, ByVal bMod As Boolean, ByVal oParam As Object) As Boolean
    If oMenu Is Nothing Then Return False
    Dim strTab As String = TabellaZoom(strZoom)
    If Not strTab.StartsWith("tab") OrElse strTab.Length <= 3 Then
      oMenu.App.MsgBoxErr("Gestione collegata allo zoom " & strZoom & " non disponibile.")
      Return False
    End If
    Dim strSig As String = strTab.Substring(3).ToUpper
    Dim strParam As String = ""
    If oParam Is Nothing Then strParam = If(bMod, "NUOV;", "APRI;") & If(ctl Is Nothing, "", ctl.Text)
    Return oMenu.RunChild("BN__" & strSig, "FRM__" & strSig, "", strDitta, "", "BN__" & strSig, oParam, strParam, True)
  End Function

  ''' <summary>The zoom window: a list of the table's rows with a search box.</summary>
  Private Class FrmZoom
    Inherits Form

    Private ReadOnly grid As New DataGridView
    Private ReadOnly edCerca As New TextBox
    Private ReadOnly dv As DataView
    Private ReadOnly strCodCol As String
    Public oCodice As Object

    Public Sub New(ByVal strZoom As String, ByVal dtt As DataTable, ByVal strCod As String, ByVal strIniziale As String, ByVal strFiltro As String)
      strCodCol = strCod
      dv = dtt.DefaultView
      Text = "Zoom " & strZoom
      Size = New Size(640, 420)
      StartPosition = FormStartPosition.CenterParent
      KeyPreview = True
      Dim pnTop As New Panel With {.Dock = DockStyle.Top, .Height = 28}
      Dim lb As New Label With {.Text = "Cerca:", .AutoSize = True, .Location = New Point(6, 7)}
      edCerca.Location = New Point(56, 4)
      edCerca.Width = 260
      pnTop.Controls.Add(lb)
      pnTop.Controls.Add(edCerca)
      Dim pnBot As New Panel With {.Dock = DockStyle.Bottom, .Height = 34}
      Dim cmdOk As New Button With {.Text = "OK", .DialogResult = DialogResult.None, .Anchor = AnchorStyles.Right Or AnchorStyles.Top, .Location = New Point(470, 5)}
      Dim cmdAnn As New Button With {.Text = "Annulla", .DialogResult = DialogResult.Cancel, .Anchor = AnchorStyles.Right Or AnchorStyles.Top, .Location = New Point(550, 5)}
      pnBot.Controls.Add(cmdOk)
      pnBot.Controls.Add(cmdAnn)
      CancelButton = cmdAnn
      grid.Dock = DockStyle.Fill
      grid.ReadOnly = True
      grid.AllowUserToAddRows = False
      grid.AllowUserToDeleteRows = False
      grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
      grid.MultiSelect = False
      grid.RowHeadersVisible = False
      grid.DataSource = dv
      Controls.Add(grid)
      Controls.Add(pnTop)
      Controls.Add(pnBot)
      AddHandler cmdOk.Click, Sub() Scegli()
      AddHandler grid.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then Scegli()
      AddHandler edCerca.TextChanged, Sub() Filtra()
      AddHandler Shown, Sub()
                          If strFiltro <> "" AndAlso Not TrovaCodice(strFiltro) Then edCerca.Text = strFiltro
                          Posiziona(strIniziale)
                          edCerca.Focus()
                        End Sub
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
      If e.KeyCode = Keys.Enter Then
        Scegli()
        e.Handled = True
      ElseIf (e.KeyCode = Keys.Down OrElse e.KeyCode = Keys.Up) AndAlso edCerca.Focused Then
        grid.Focus()
      End If
      MyBase.OnKeyDown(e)
    End Sub

    ''' <summary>Keeps the rows where some text column contains what was typed.</summary>
    Private Sub Filtra()
      Dim s As String = edCerca.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
      If s = "" Then
        dv.RowFilter = ""
        Return
      End If
      Dim parti As New List(Of String)
      For Each c As DataColumn In dv.Table.Columns
        parti.Add("CONVERT([" & c.ColumnName & "], 'System.String') LIKE '%" & s & "%'")
      Next
      dv.RowFilter = String.Join(" OR ", parti)
    End Sub

    Private Function TrovaCodice(ByVal strCod As String) As Boolean
      For Each r As DataRow In dv.Table.Rows
        If NTSCStr(r(strCodCol)).Trim = strCod.Trim Then Return True
      Next
      Return False
    End Function

    Private Sub Posiziona(ByVal strCod As String)
      If strCod Is Nothing OrElse strCod.Trim = "" Then Return
      For i As Integer = 0 To grid.Rows.Count - 1
        If NTSCStr(grid.Rows(i).Cells(strCodCol).Value).Trim = strCod.Trim Then
          grid.CurrentCell = grid.Rows(i).Cells(strCodCol)
          Exit For
        End If
      Next
    End Sub

    Private Sub Scegli()
      If grid.CurrentRow Is Nothing Then Return
      oCodice = grid.CurrentRow.Cells(strCodCol).Value
      DialogResult = DialogResult.OK
      Close()
    End Sub
  End Class
End Module
