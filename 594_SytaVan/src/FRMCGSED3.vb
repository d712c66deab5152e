Imports SytaVan.CLN__STD

''' <summary>
''' The choice of an authorisation batch (097 FRMCGAUTO, Nuovo and Apri): payment type, year and
''' number. For a new batch the payment type comes from the selection (strTippagaIn) and the
''' number may stay 0 (the next of the counter); to open one, all three are needed.
''' </summary>
Public Class FRMCGSED3
  Inherits FRM__CHIL

  Public ocleAuto As CLECGAUTO
  Public bNew As Boolean = False
  Public strTippagaIn As String = ""
  ''' <summary>True when the operator confirmed a valid choice.</summary>
  Public bOk As Boolean = False

  Private components As System.ComponentModel.IContainer
  Public WithEvents cbTipopag As NTSComboBox
  Public WithEvents edAnno As NTSTextBoxNum
  Public WithEvents edNumero As NTSTextBoxNum
  Public WithEvents lbTipopag As NTSLabel
  Public WithEvents lbAnno As NTSLabel
  Public WithEvents lbNumero As NTSLabel
  Public WithEvents cmdOk As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    oMenu = Menu
    oApp = oMenu.App
    DittaCorrente = If(Ditta <> "", Ditta, oApp.Ditta)
    GctlTipoDoc = ""
    InitializeComponent()
    Me.MinimumSize = Me.Size
    Return True
  End Function

  Public Overridable Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Me.cbTipopag = New NTSComboBox
    Me.edAnno = New NTSTextBoxNum
    Me.edNumero = New NTSTextBoxNum
    Me.lbTipopag = New NTSLabel
    Me.lbAnno = New NTSLabel
    Me.lbNumero = New NTSLabel
    Me.cmdOk = New NTSButton
    Me.cmdAnnulla = New NTSButton
    Me.SuspendLayout()
    Me.lbTipopag.Location = New System.Drawing.Point(10, 14)
    Me.lbTipopag.Name = "lbTipopag"
    Me.lbTipopag.Size = New System.Drawing.Size(110, 15)
    Me.lbTipopag.Text = "Tipo pagamento"
    Me.cbTipopag.Location = New System.Drawing.Point(125, 10)
    Me.cbTipopag.Name = "cbTipopag"
    Me.cbTipopag.Size = New System.Drawing.Size(180, 20)
    Me.lbAnno.Location = New System.Drawing.Point(10, 40)
    Me.lbAnno.Name = "lbAnno"
    Me.lbAnno.Size = New System.Drawing.Size(110, 15)
    Me.lbAnno.Text = "Anno distinta"
    Me.edAnno.Location = New System.Drawing.Point(125, 36)
    Me.edAnno.Name = "edAnno"
    Me.edAnno.Size = New System.Drawing.Size(70, 20)
    Me.lbNumero.Location = New System.Drawing.Point(10, 66)
    Me.lbNumero.Name = "lbNumero"
    Me.lbNumero.Size = New System.Drawing.Size(110, 15)
    Me.lbNumero.Text = "Numero distinta"
    Me.edNumero.Location = New System.Drawing.Point(125, 62)
    Me.edNumero.Name = "edNumero"
    Me.edNumero.Size = New System.Drawing.Size(100, 20)
    Me.cmdOk.Location = New System.Drawing.Point(320, 8)
    Me.cmdOk.Name = "cmdOk"
    Me.cmdOk.Size = New System.Drawing.Size(95, 22)
    Me.cmdOk.Text = "&Conferma"
    Me.cmdAnnulla.Location = New System.Drawing.Point(320, 36)
    Me.cmdAnnulla.Name = "cmdAnnulla"
    Me.cmdAnnulla.Size = New System.Drawing.Size(95, 22)
    Me.cmdAnnulla.Text = "&Annulla"
    Me.ClientSize = New System.Drawing.Size(425, 95)
    Me.Controls.AddRange(New Control() {Me.lbTipopag, Me.cbTipopag, Me.lbAnno, Me.edAnno, Me.lbNumero, Me.edNumero, Me.cmdOk, Me.cmdAnnulla})
    Me.FormBorderStyle = FormBorderStyle.FixedDialog
    Me.StartPosition = FormStartPosition.CenterParent
    Me.Name = "FRMCGSED3"
    Me.Text = "Distinta di autorizzazione"
    Me.ResumeLayout(False)
  End Sub

  Public Overridable Sub InitControls()
    InitControlsBeginEndInit(Me, False)
    Try
      Dim dtt As New DataTable
      dtt.Columns.Add("cod", GetType(String))
      dtt.Columns.Add("val", GetType(String))
      dtt.Rows.Add(New Object() {"1", "Tratta"})
      dtt.Rows.Add(New Object() {"2", "R.B. o RIBA"})
      dtt.Rows.Add(New Object() {"3", "Rim.Diretta"})
      dtt.Rows.Add(New Object() {"4", "Contanti"})
      dtt.Rows.Add(New Object() {"5", "Accr.Bancario"})
      cbTipopag.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000010, "Tipo pagamento"))
      cbTipopag.DataSource = dtt
      cbTipopag.DisplayMember = "val"
      cbTipopag.ValueMember = "cod"
      edAnno.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000011, "Anno distinta"), "0", 4, 0, 9999)
      edNumero.NTSSetParam(oMenu, oApp.Tr(Me, 130100000000000012, "Numero distinta"), "0", 9, 0, 999999999)
      NTSScriptExec("InitControls", Me, Nothing)
    Catch ex As Exception
      Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
    InitControlsBeginEndInit(Me, True)
  End Sub

  Public Overridable Sub FRMCGSED3_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    Try
      InitControls()
      edAnno.Text = Date.Now.Year.ToString
      edNumero.Text = "0"
      If strTippagaIn <> "" Then cbTipopag.SelectedValue = strTippagaIn Else cbTipopag.SelectedValue = "2"
      ' A new batch takes the payment type of the due dates selected.
      cbTipopag.Enabled = Not (bNew AndAlso strTippagaIn <> "")
    Catch ex As Exception
      Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
    Try
      If NTSCStr(cbTipopag.SelectedValue) = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 130100000000000013, "Indicare il tipo pagamento"))
        Exit Sub
      End If
      If NTSCInt(edAnno.Text) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 130100000000000014, "Indicare l'anno della distinta"))
        Exit Sub
      End If
      If Not bNew AndAlso NTSCInt(edNumero.Text) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 130100000000000015, "Indicare il numero della distinta"))
        Exit Sub
      End If
      bOk = True
      Me.Close()
    Catch ex As Exception
      Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    bOk = False
    Me.Close()
  End Sub
End Class
