''' <summary>
''' Shows the last print of FRM__SPAF on a grid: the rows of the entity's dttDatiGriglia, one column
''' per field of the print format.
''' </summary>
Public Class FRM__GRSF
  Inherits FRM__CHIL

  Public oCleSpaf As CLE__SPAF
  Public oCallParams As CLE__CLDP

  Public WithEvents grStampa As NTSGrid
  Public WithEvents grvStampa As NTSGridView
  Public WithEvents pnButtons As SytaVan.NTSPanel
  Public WithEvents cmdEsci As SytaVan.NTSButton

  Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                       Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    oMenu = Menu
    oApp = oMenu.App
    oCallParams = Param
    If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta
    GctlTipoDoc = ""
    InitializeComponent()
    Me.MinimumSize = Me.Size
    Return True
  End Function

  Private Sub InitializeComponent()
    grStampa = New NTSGrid : grvStampa = New NTSGridView
    pnButtons = New SytaVan.NTSPanel : cmdEsci = New SytaVan.NTSButton
    CType(grStampa, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(grvStampa, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    grStampa.Dock = DockStyle.Fill
    grStampa.MainView = grvStampa
    grStampa.Name = "grStampa"
    grStampa.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {grvStampa})
    grvStampa.GridControl = grStampa
    grvStampa.Name = "grvStampa"
    grvStampa.Enabled = False
    pnButtons.Dock = DockStyle.Bottom : pnButtons.Height = 32 : pnButtons.Name = "pnButtons"
    cmdEsci.Name = "cmdEsci" : cmdEsci.Text = "&Esci" : cmdEsci.Location = New Point(3, 4) : cmdEsci.Size = New Size(100, 24)
    pnButtons.Controls.Add(cmdEsci)
    Me.Controls.Add(grStampa)
    Me.Controls.Add(pnButtons)
    Me.ClientSize = New Size(800, 500)
    Me.Name = "FRM__GRSF"
    Me.Text = "STAMPA SU GRIGLIA"
    CType(grStampa, System.ComponentModel.ISupportInitialize).EndInit()
    CType(grvStampa, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
  End Sub

  Public Overridable Sub InitEntity(ByVal cleSpaf As CLE__SPAF)
    oCleSpaf = cleSpaf
    AddHandler oCleSpaf.RemoteEvent, AddressOf GestisciEventiEntity
  End Sub

  Public Overridable Sub FRM__GRSF_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      grvStampa.NTSSetParam(oMenu, oApp.Tr(Me, 130000000000000004, "Stampa su griglia"))
      If oCleSpaf IsNot Nothing AndAlso oCleSpaf.dttDatiGriglia IsNot Nothing Then
        Dim dc As New BindingSource
        dc.DataSource = oCleSpaf.dttDatiGriglia
        grStampa.DataSource = dc
      End If
      GctlSetRoules()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdEsci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
    Me.Close()
  End Sub
End Class
