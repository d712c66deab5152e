Option Strict Off

''' <summary>
''' Trial of a payment term (FRM__PAGA's "Calcola scadenze"): the due dates and amounts of payment
''' nCodpaga for a document date and amounts typed here, computed by the entity
''' (CLE__PAGA.CalcolaScadenze); dttTipscad names the payment types.
''' </summary>
Public Class FRM__TEST
  Inherits FRM__CHIL

  Public oClePaga As CLE__PAGA
  Public dttTipscad As DataTable
  Public nCodpaga As Integer = 0

  Public WithEvents edDatrif As TextBox
  Public WithEvents edTotfat As TextBox
  Public WithEvents edIva As TextBox
  Public WithEvents edSpese As TextBox
  Public WithEvents cmdCalcola As Button
  Public WithEvents cmdChiudi As Button
  Public WithEvents grScad As DataGridView

  Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    oMenu = Menu
    oApp = oMenu.App
    DittaCorrente = If(Ditta <> "", Ditta, oApp.Ditta)
    InitializeComponent()
    Return True
  End Function

  Private Function Campo(ByVal strLabel As String, ByVal y As Integer, ByVal strVal As String) As TextBox
    Controls.Add(New Label With {.Text = strLabel, .Location = New Point(12, y + 4), .AutoSize = True})
    Dim ed As New TextBox With {.Location = New Point(160, y), .Width = 110, .Text = strVal}
    Controls.Add(ed)
    Return ed
  End Function

  Public Overridable Sub InitializeComponent()
    Text = oApp.Tr(Me, 133335000000000001, "Calcolo scadenze di prova")
    ClientSize = New Size(520, 380)
    edDatrif = Campo(oApp.Tr(Me, 133335000000000002, "Data documento"), 12, Date.Today.ToString("dd/MM/yyyy"))
    edTotfat = Campo(oApp.Tr(Me, 133335000000000003, "Totale documento"), 40, "1000")
    edIva = Campo(oApp.Tr(Me, 133335000000000004, "di cui IVA"), 68, "0")
    edSpese = Campo(oApp.Tr(Me, 133335000000000005, "di cui spese"), 96, "0")
    cmdCalcola = New Button With {.Text = oApp.Tr(Me, 133335000000000006, "Calcola"), .Location = New Point(300, 94), .Width = 100}
    cmdChiudi = New Button With {.Text = oApp.Tr(Me, 133335000000000007, "Chiudi"), .Location = New Point(410, 94), .Width = 100}
    grScad = New DataGridView With {.Location = New Point(8, 130), .Size = New Size(504, 240), .ReadOnly = True, .AllowUserToAddRows = False, .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
    Controls.AddRange(New Control() {cmdCalcola, cmdChiudi, grScad})
    CancelButton = cmdChiudi
  End Sub

  Public Overridable Sub cmdCalcola_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCalcola.Click
    Dim dttScad As DataTable = Nothing
    Try
      If Not IsDate(edDatrif.Text) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 133335000000000008, "Data documento non valida."))
        Exit Sub
      End If
      If Not oClePaga.CalcolaScadenze(nCodpaga, CDate(edDatrif.Text).ToString("dd/MM/yyyy"), CLN__STD.NTSCDec(edTotfat.Text), CLN__STD.NTSCDec(edIva.Text), CLN__STD.NTSCDec(edSpese.Text), dttScad) Then Exit Sub
      dttScad.Columns.Add("xx_tipo", GetType(String))
      For Each dtr As DataRow In dttScad.Rows
        If dttTipscad IsNot Nothing Then
          Dim rec() As DataRow = dttTipscad.Select("cod = " & CLN__STD.NTSCInt(dtr("tipo")))
          If rec.Length > 0 Then dtr("xx_tipo") = rec(0)("val")
        End If
      Next
      grScad.DataSource = dttScad
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdChiudi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdChiudi.Click
    Close()
  End Sub
End Class
