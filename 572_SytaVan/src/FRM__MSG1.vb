Option Strict Off
Option Explicit On

''' <summary>
''' The notes window of the document forms: a text (edMess) shown or written (the delivery notes,
''' the notes of an account, of an article), OK keeps it (bOk), Cancel leaves it; the zoom button
''' adds a standard note of table tabnote. Written from its callers (141 FRMVEBOLL).
''' </summary>
Public Class FRM__MSG1
  Inherits FRM__CHIL

  Public WithEvents edMess As NTSMemoBox
  Public WithEvents cmdOk As NTSButton
  Public WithEvents cmdAnnulla As NTSButton
  Public WithEvents cmdZoom As NTSButton

  ''' <summary>The date the notes are valid at (the document's date), the account, the document kind and type they belong to.</summary>
  Public strDataVal As String = ""
  Public lConto As Integer = 0
  Public lTipobf As Integer = 0
  Public lTipoDoc As Integer = 0
  Public bMultiSel As Boolean = False
  Public bDaNoteConsegna As Boolean = False
  Public bOk As Boolean = False
  Public oCleEntity As Object = Nothing

  Public Sub New()
    MyBase.New()
    Me.Name = "FRM__MSG1"
    Me.Text = "Note"
    Me.ClientSize = New Size(520, 300)
    Me.FormBorderStyle = FormBorderStyle.Sizable
    edMess = New NTSMemoBox
    cmdOk = New NTSButton
    cmdAnnulla = New NTSButton
    cmdZoom = New NTSButton
    edMess.Name = "edMess"
    edMess.SetBounds(8, 8, 504, 250)
    edMess.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
    cmdZoom.Name = "cmdZoom" : cmdZoom.Text = "Note standard" : cmdZoom.SetBounds(8, 266, 110, 26)
    cmdOk.Name = "cmdOk" : cmdOk.Text = "OK" : cmdOk.SetBounds(346, 266, 80, 26)
    cmdAnnulla.Name = "cmdAnnulla" : cmdAnnulla.Text = "Annulla" : cmdAnnulla.SetBounds(432, 266, 80, 26)
    For Each c As Control In New Control() {cmdZoom, cmdOk, cmdAnnulla}
      c.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
    Next
    cmdZoom.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
    Me.Controls.AddRange(New Control() {edMess, cmdZoom, cmdOk, cmdAnnulla})
  End Sub

  ''' <summary>The entity of the caller (its document).</summary>
  Public Overridable Sub InitEntity(ByVal oCle As Object)
    oCleEntity = oCle
  End Sub

  Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
    bOk = True
    Me.Close()
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    bOk = False
    Me.Close()
  End Sub

  ''' <summary>Adds the text of a standard note picked in the zoom of tabnote.</summary>
  Public Overridable Sub cmdZoom_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdZoom.Click
    NTSZOOM.strIn = ""
    If Not NTSZOOM.ZoomStrIn("ZOOMTABNOTE", DittaCorrente, Nothing) OrElse NTSZOOM.strIn = "" Then Return
    Dim strDescr As String = ""
    Dim dtt As DataTable = Nothing
    If oMenu.ValCodiceDb(NTSZOOM.strIn, DittaCorrente, "TABNOTE", "N", strDescr, dtt) AndAlso dtt IsNot Nothing AndAlso dtt.Rows.Count > 0 Then
      Dim strTesto As String = strDescr
      For Each c As DataColumn In dtt.Columns
        If c.ColumnName.ToLower.StartsWith("tb_note") OrElse c.ColumnName.ToLower = "tb_testo" Then strTesto = NTSCStr(dtt.Rows(0)(c))
      Next
      edMess.Text = If(edMess.Text = "" OrElse Not bMultiSel, strTesto, edMess.Text & vbCrLf & strTesto)
    End If
  End Sub
End Class

''' <summary>
''' The choice of the layout (file settings) of a terminal/file import or export: the layouts
''' stored for the program (CLEMGDOCU.GetImpostazioniFile) are listed; OK makes the one chosen the
''' entity's strTermKey, Cancel sets its bLayoAnnullato. Written from its callers (141 FRMVEBOLL).
''' </summary>
Public Class FRMMGLAYO
  Inherits FRM__CHIL

  Public WithEvents lbLayout As NTSListBox
  Public WithEvents cmdOk As NTSButton
  Public WithEvents cmdAnnulla As NTSButton
  Public oCleEntity As Object = Nothing
  Public strProgramma As String = "BSVEBOLL"

  Public Sub New()
    MyBase.New()
    Me.Name = "FRMMGLAYO"
    Me.Text = "Scelta layout"
    Me.ClientSize = New Size(320, 240)
    lbLayout = New NTSListBox
    cmdOk = New NTSButton
    cmdAnnulla = New NTSButton
    lbLayout.SetBounds(8, 8, 304, 190)
    cmdOk.Text = "OK" : cmdOk.SetBounds(146, 206, 80, 26)
    cmdAnnulla.Text = "Annulla" : cmdAnnulla.SetBounds(232, 206, 80, 26)
    Me.Controls.AddRange(New Control() {lbLayout, cmdOk, cmdAnnulla})
  End Sub

  ''' <summary>The entity (a document entity) whose layouts are listed; they are read at once.</summary>
  Public Overridable Sub InitEntity(ByVal oCle As Object)
    oCleEntity = oCle
    oCleEntity.bLayoAnnullato = False
    Dim dtt As DataTable = Nothing
    lbLayout.Items.Clear()
    If oCleEntity.GetImpostazioniFile(strProgramma, dtt) AndAlso dtt IsNot Nothing Then
      For Each dtr As DataRow In dtt.Rows
        Dim strNome As String = NTSCStr(dtr(0)).Trim
        If strNome <> "" AndAlso Not lbLayout.Items.Contains(strNome) Then lbLayout.Items.Add(strNome)
      Next
    End If
    If lbLayout.Items.Count > 0 Then lbLayout.SelectedIndex = Math.Max(0, lbLayout.Items.IndexOf(NTSCStr(oCleEntity.strTermKey)))
  End Sub

  Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
    If lbLayout.SelectedItem IsNot Nothing Then oCleEntity.strTermKey = NTSCStr(lbLayout.SelectedItem)
    oCleEntity.bLayoAnnullato = False
    Me.Close()
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    oCleEntity.bLayoAnnullato = True
    Me.Close()
  End Sub
End Class
