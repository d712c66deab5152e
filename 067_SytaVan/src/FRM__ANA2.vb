Imports SytaVan.CLN__STD

''' <summary>
''' Filters on the accounting data of the customer prints (query types 2 and 3 of FRM__SPAF): the
''' accounting year (pf_escomp), the balance test (pf_saldo: 1 "> 0" ... 6 "<= 0") and the moved
''' test (pf_movimentato: 1 moved, 2 not moved). The caller sets the fields, shows the window and
''' reads them back when bAnnullato is False.
''' </summary>
Public Class FRM__ANA2
  Inherits FRM__CHIL

  Public oCleSpaf As CLE__SPAF
  Public oCallParams As CLE__CLDP
  Public bAnnullato As Boolean = True

  Public nEscomp As Integer = 0
  Public nSaldo As Integer = 0
  Public nMovimentato As Integer = 0

  Public WithEvents pnButtons As SytaVan.NTSPanel
  Public WithEvents cmdOk As SytaVan.NTSButton
  Public WithEvents cmdAnnulla As SytaVan.NTSButton
  Public WithEvents pnControlli As SytaVan.NTSPanel
  Public WithEvents lbEscomp As SytaVan.NTSLabel
  Public WithEvents edEscomp As SytaVan.NTSTextBoxNum
  Public WithEvents lbSaldo As SytaVan.NTSLabel
  Public WithEvents cbSaldo As SytaVan.NTSComboBox
  Public WithEvents lbMovimentato As SytaVan.NTSLabel
  Public WithEvents cbMovimentato As SytaVan.NTSComboBox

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
    pnButtons = New SytaVan.NTSPanel : cmdOk = New SytaVan.NTSButton : cmdAnnulla = New SytaVan.NTSButton
    pnControlli = New SytaVan.NTSPanel
    lbEscomp = New SytaVan.NTSLabel : edEscomp = New SytaVan.NTSTextBoxNum
    lbSaldo = New SytaVan.NTSLabel : cbSaldo = New SytaVan.NTSComboBox
    lbMovimentato = New SytaVan.NTSLabel : cbMovimentato = New SytaVan.NTSComboBox
    Me.SuspendLayout()
    pnButtons.Dock = DockStyle.Right : pnButtons.Width = 140 : pnButtons.Name = "pnButtons"
    cmdOk.Name = "cmdOk" : cmdOk.Text = "&Conferma" : cmdOk.Location = New Point(3, 8) : cmdOk.Size = New Size(131, 24)
    cmdAnnulla.Name = "cmdAnnulla" : cmdAnnulla.Text = "&Annulla" : cmdAnnulla.Location = New Point(3, 36) : cmdAnnulla.Size = New Size(131, 24)
    pnButtons.Controls.Add(cmdOk) : pnButtons.Controls.Add(cmdAnnulla)
    pnControlli.Dock = DockStyle.Fill : pnControlli.Name = "pnControlli"
    lbEscomp.Name = "lbEscomp" : lbEscomp.Text = "Esercizio di competenza" : lbEscomp.Location = New Point(8, 12) : lbEscomp.AutoSize = True
    edEscomp.Name = "edEscomp" : edEscomp.Location = New Point(170, 9) : edEscomp.Size = New Size(60, 20) : edEscomp.Text = "0"
    lbSaldo.Name = "lbSaldo" : lbSaldo.Text = "Saldo" : lbSaldo.Location = New Point(8, 40) : lbSaldo.AutoSize = True
    cbSaldo.Name = "cbSaldo" : cbSaldo.Location = New Point(170, 37) : cbSaldo.Size = New Size(180, 20)
    lbMovimentato.Name = "lbMovimentato" : lbMovimentato.Text = "Movimentazione" : lbMovimentato.Location = New Point(8, 68) : lbMovimentato.AutoSize = True
    cbMovimentato.Name = "cbMovimentato" : cbMovimentato.Location = New Point(170, 65) : cbMovimentato.Size = New Size(180, 20)
    pnControlli.Controls.AddRange(New Control() {lbEscomp, edEscomp, lbSaldo, cbSaldo, lbMovimentato, cbMovimentato})
    Me.Controls.Add(pnControlli)
    Me.Controls.Add(pnButtons)
    Me.ClientSize = New Size(520, 100)
    Me.Name = "FRM__ANA2"
    Me.Text = "FILTRI SU DATI CONTABILI"
    Me.ResumeLayout(False)
  End Sub

  Public Overridable Sub InitEntity(ByVal cleSpaf As CLE__SPAF)
    oCleSpaf = cleSpaf
    AddHandler oCleSpaf.RemoteEvent, AddressOf GestisciEventiEntity
  End Sub

  Public Overridable Sub FRM__ANA2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      InitControlsBeginEndInit(Me, False)
      edEscomp.NTSSetParam(oMenu, oApp.Tr(Me, 130000000000000001, "Esercizio di competenza"), "0", 4, 0, 9999)
      cbSaldo.NTSSetParam(oApp.Tr(Me, 130000000000000002, "Saldo"))
      cbMovimentato.NTSSetParam(oApp.Tr(Me, 130000000000000003, "Movimentazione"))
      InitControlsBeginEndInit(Me, True)
      CaricaCombo(cbSaldo, "(Tutti)", "Solo saldo > 0", "Solo saldo < 0", "Solo saldo = 0", "Solo saldo <> 0", "Solo saldo >= 0", "Solo saldo <= 0")
      CaricaCombo(cbMovimentato, "(Tutti)", "Solo movimentati", "Solo non movimentati")
      edEscomp.Text = nEscomp.ToString
      cbSaldo.SelectedValue = nSaldo
      cbMovimentato.SelectedValue = nMovimentato
      GctlSetRoules()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Private Sub CaricaCombo(ByVal cb As NTSComboBox, ByVal ParamArray strVoci() As String)
    Dim dtt As New DataTable
    dtt.Columns.Add("cod", GetType(System.Int32))
    dtt.Columns.Add("val", GetType(System.String))
    For i As Integer = 0 To strVoci.Length - 1
      dtt.Rows.Add(i, strVoci(i))
    Next
    dtt.AcceptChanges()
    cb.DataSource = dtt
    cb.ValueMember = "cod"
    cb.DisplayMember = "val"
  End Sub

  Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
    Try
      ValidaLastControl()
      nEscomp = NTSCInt(edEscomp.Text)
      nSaldo = NTSCInt(cbSaldo.SelectedValue)
      nMovimentato = NTSCInt(cbMovimentato.SelectedValue)
      bAnnullato = False
      Me.Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
    bAnnullato = True
    Me.Close()
  End Sub
End Class
