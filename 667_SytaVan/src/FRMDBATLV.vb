Option Strict Off
Option Explicit On

''' <summary>
''' The dialog of the multiple start (FRMDBAVEX.AvviaLavorazioniMultiple): the operator scans or
''' types the barcodes of the work rows to start together, one a line (or separated by ";").
''' OK hands them to the entity as one ";"-separated list (oCleAvex.strLavorazioni), which the
''' caller checks; Annulla (or closing) leaves the list empty, so nothing starts.
''' </summary>
Public Class FRMDBATLV
  Inherits SytaVan.FRM__CHIL

  Public oCleAvex As CLEDBAVEX
  Public oCallParams As CLE__CLDP

  Friend WithEvents lbBarcode As NTSLabel
  Friend WithEvents edBarcode As NTSMemoBox
  Friend WithEvents cmdOk As NTSButton
  Friend WithEvents cmdAnnulla As NTSButton

  Private Sub InitializeComponent()
    Me.lbBarcode = New NTSLabel
    Me.edBarcode = New NTSMemoBox
    Me.cmdOk = New NTSButton
    Me.cmdAnnulla = New NTSButton
    Me.SuspendLayout()
    Me.lbBarcode.Location = New System.Drawing.Point(12, 9)
    Me.lbBarcode.Name = "lbBarcode"
    Me.lbBarcode.Size = New System.Drawing.Size(360, 16)
    Me.lbBarcode.Text = "ID righe di lavorazione da avviare (una per riga)"
    Me.edBarcode.Location = New System.Drawing.Point(12, 30)
    Me.edBarcode.Name = "edBarcode"
    Me.edBarcode.Size = New System.Drawing.Size(360, 200)
    Me.cmdOk.Location = New System.Drawing.Point(216, 240)
    Me.cmdOk.Name = "cmdOk"
    Me.cmdOk.Size = New System.Drawing.Size(75, 23)
    Me.cmdOk.Text = "&Ok"
    Me.cmdAnnulla.Location = New System.Drawing.Point(297, 240)
    Me.cmdAnnulla.Name = "cmdAnnulla"
    Me.cmdAnnulla.Size = New System.Drawing.Size(75, 23)
    Me.cmdAnnulla.Text = "&Annulla"
    Me.ClientSize = New System.Drawing.Size(384, 274)
    Me.Controls.Add(Me.lbBarcode)
    Me.Controls.Add(Me.edBarcode)
    Me.Controls.Add(Me.cmdOk)
    Me.Controls.Add(Me.cmdAnnulla)
    Me.Name = "FRMDBATLV"
    Me.Text = "Avvio lavorazioni multiple"
    Me.ResumeLayout(False)
  End Sub

  Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    oMenu = Menu
    oApp = oMenu.App
    oCallParams = Param
    If Ditta = "" Then
      DittaCorrente = oApp.Ditta
    Else
      DittaCorrente = Ditta
    End If
    InitializeComponent()
    MinimumSize = Me.Size
    Return True
  End Function

  Public Overridable Sub InitEntity(ByRef cleAvex As CLEDBAVEX)
    oCleAvex = cleAvex
    AddHandler oCleAvex.RemoteEvent, AddressOf GestisciEventiEntity
  End Sub

  Public Overridable Sub FRMDBATLV_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      edBarcode.NTSSetParam(oMenu, oApp.Tr(Me, 128843508000000001, "ID righe di lavorazione"))
      oCleAvex.strLavorazioni = ""
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
    Try
      ValidaLastControl()
      Dim lstBarcode As New List(Of String)
      For Each strRiga As String In edBarcode.Text.Split(New String() {vbCrLf, vbLf, vbCr, ";"}, StringSplitOptions.RemoveEmptyEntries)
        If strRiga.Trim <> "" Then lstBarcode.Add(strRiga.Trim)
      Next
      If lstBarcode.Count = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 128843508000000002, "Indicare almeno un ID riga di lavorazione"))
        Exit Sub
      End If
      oCleAvex.strLavorazioni = String.Join(";", lstBarcode)
      Me.Close()
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
    oCleAvex.strLavorazioni = ""
    Me.Close()
  End Sub
End Class
