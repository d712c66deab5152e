''' <summary>
''' The print parameters window of the VAT codes (FRM__CIVA.Stampa opens it modally through
''' NTSNewFormModal): the layout to print, given back in the call parameters as dPar1 (0
''' BS--CIVA.RPT, 1 BS--CIV2.RPT); bPar1 stays True unless the operator confirms.
''' </summary>
Public Class FRM__SRPT
    Inherits FRM__CHIL

    Public WithEvents rbCiva As System.Windows.Forms.RadioButton
    Public WithEvents rbCiv2 As System.Windows.Forms.RadioButton
    Public WithEvents cmdStampa As System.Windows.Forms.Button
    Public WithEvents cmdAnnulla As System.Windows.Forms.Button

    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        If Not MyBase.Init(Menu, Param, Ditta, SharedControls) Then Return False
        InitializeComponent()
        If oCallParams IsNot Nothing Then
            oCallParams.bPar1 = True
            If oCallParams.dPar1 = 1 Then rbCiv2.Checked = True
        End If
        Return True
    End Function

    Public Overridable Sub InitializeComponent()
        Me.rbCiva = New System.Windows.Forms.RadioButton
        Me.rbCiv2 = New System.Windows.Forms.RadioButton
        Me.cmdStampa = New System.Windows.Forms.Button
        Me.cmdAnnulla = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.rbCiva.Location = New System.Drawing.Point(16, 16)
        Me.rbCiva.Size = New System.Drawing.Size(300, 20)
        Me.rbCiva.Name = "rbCiva"
        Me.rbCiva.Text = "Codici IVA (BS--CIVA)"
        Me.rbCiva.Checked = True
        Me.rbCiv2.Location = New System.Drawing.Point(16, 42)
        Me.rbCiv2.Size = New System.Drawing.Size(300, 20)
        Me.rbCiv2.Name = "rbCiv2"
        Me.rbCiv2.Text = "Codici IVA, secondo modello (BS--CIV2)"
        Me.cmdStampa.Location = New System.Drawing.Point(148, 78)
        Me.cmdStampa.Size = New System.Drawing.Size(80, 24)
        Me.cmdStampa.Name = "cmdStampa"
        Me.cmdStampa.Text = "Stampa"
        Me.cmdAnnulla.Location = New System.Drawing.Point(236, 78)
        Me.cmdAnnulla.Size = New System.Drawing.Size(80, 24)
        Me.cmdAnnulla.Name = "cmdAnnulla"
        Me.cmdAnnulla.Text = "Annulla"
        Me.cmdAnnulla.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AcceptButton = Me.cmdStampa
        Me.CancelButton = Me.cmdAnnulla
        Me.ClientSize = New System.Drawing.Size(332, 114)
        Me.Controls.Add(Me.rbCiva)
        Me.Controls.Add(Me.rbCiv2)
        Me.Controls.Add(Me.cmdStampa)
        Me.Controls.Add(Me.cmdAnnulla)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM__SRPT"
        Me.Text = "Stampa codici IVA"
        Me.ResumeLayout(False)
    End Sub

    Public Sub cmdStampa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdStampa.Click
        If oCallParams IsNot Nothing Then
            oCallParams.dPar1 = If(rbCiv2.Checked, 1, 0)
            oCallParams.bPar1 = False
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Public Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Me.Close()
    End Sub
End Class
