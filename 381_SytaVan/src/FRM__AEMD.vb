Option Strict Off

''' <summary>
''' The dialog of the extra-field definitions (058 FRM__AEXT, Nuovo / Apri): picks the record type
''' (charTipork) whose definition to create (bNuovo) or open; bConfermato when confirmed with a type
''' the entity accepts (CLE__AEXT.TestTipo, whose message the form's entity handler shows).
''' </summary>
Public Class FRM__AEMD
  Inherits FRM__CHIL

  Public oCleAext As CLE__AEXT
  Public bNuovo As Boolean = False
  Public bConfermato As Boolean = False
  Public charTipork As Char = " "c

  Public WithEvents cbTipork As ComboBox
  Public WithEvents cmdOk As Button
  Public WithEvents cmdAnnulla As Button

  Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    oMenu = Menu
    oApp = oMenu.App
    oCallParams = Param
    DittaCorrente = If(Ditta <> "", Ditta, oApp.Ditta)
    InitializeComponent()
    Return True
  End Function

  Public Overridable Sub InitializeComponent()
    FormBorderStyle = FormBorderStyle.FixedDialog
    MaximizeBox = False : MinimizeBox = False
    ClientSize = New Size(380, 100)
    Dim lb As New Label With {.Text = oApp.Tr(Me, 138100000000000001, "Tipologia"), .Location = New Point(12, 16), .AutoSize = True}
    cbTipork = New ComboBox With {.Name = "cbTipork", .Location = New Point(100, 12), .Width = 268, .DropDownStyle = ComboBoxStyle.DropDownList}
    cmdOk = New Button With {.Name = "cmdOk", .Text = "OK", .Location = New Point(202, 60), .Width = 80}
    cmdAnnulla = New Button With {.Name = "cmdAnnulla", .Text = oApp.Tr(Me, 138100000000000002, "Annulla"), .Location = New Point(288, 60), .Width = 80}
    Controls.AddRange(New Control() {lb, cbTipork, cmdOk, cmdAnnulla})
    AcceptButton = cmdOk
    CancelButton = cmdAnnulla
  End Sub

  ''' <summary>The entity of the form and the mode: bNuovoIn a new definition, else one to open.</summary>
  Public Overridable Sub InitEnviroment(ByVal cleAext As CLE__AEXT, ByVal bNuovoIn As Boolean)
    oCleAext = cleAext
    bNuovo = bNuovoIn
    Text = If(bNuovo, oApp.Tr(Me, 138100000000000003, "Nuova definizione estensioni"), oApp.Tr(Me, 138100000000000004, "Apri definizione estensioni"))
    Dim dtt As New DataTable("TIPI")
    dtt.Columns.Add("cod", GetType(String))
    dtt.Columns.Add("descr", GetType(String))
    For Each c As Char In CLE__AEXT.TIPI
      dtt.Rows.Add(c.ToString, oCleAext.DescrTipo(c))
    Next
    cbTipork.DisplayMember = "descr"
    cbTipork.ValueMember = "cod"
    cbTipork.DataSource = dtt
  End Sub

  Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
    Try
      Dim strTipo As String = CLN__STD.NTSCStr(cbTipork.SelectedValue)
      If strTipo = "" Then Exit Sub
      If Not oCleAext.TestTipo(strTipo(0), bNuovo) Then Exit Sub
      charTipork = strTipo(0)
      bConfermato = True
      Close()
    Catch ex As Exception
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    bConfermato = False
    Close()
  End Sub
End Class
