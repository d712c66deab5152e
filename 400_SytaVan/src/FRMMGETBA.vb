Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' Dialog of the label print (FRMMGETTE, FRMMGETTE_F) for an article with more than one barcode:
''' its barcodes, written by the caller into TTSTMATR under instance lIIstMatrTmp, are listed with
''' their unit and quantity, and the operator gives how many labels each one gets (tt_quant);
''' Conferma saves them through the label entity (CLEMGETTE.EtbaSalva; a negative quantity is
''' refused) and sets bOk. Closing it otherwise leaves bOk False, and the caller stops the print.
''' </summary>
Public Class FRMMGETBA
  Inherits FRM__CHIL

  Public oCleEtte As CLEMGETTE
  Public lIIstMatrTmp As Integer = 0
  Public strCodart As String = ""
  Public bOk As Boolean = False
  Public dsEtba As DataSet

  Public WithEvents lbArtico As Label
  Public WithEvents grBarcode As DataGridView
  Public WithEvents cmdConferma As Button
  Public WithEvents cmdAnnulla As Button

  Public Sub New()
    Text = "Etichette per barcode"
    lbArtico = New Label With {.Dock = DockStyle.Top, .Height = 24}
    grBarcode = New DataGridView With {.Dock = DockStyle.Fill, .AutoGenerateColumns = False, .AllowUserToAddRows = False, .AllowUserToDeleteRows = True}
    grBarcode.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "tt_matric", .DataPropertyName = "tt_matric", .HeaderText = "Barcode", .ReadOnly = True, .Width = 180})
    grBarcode.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "tt_riferim", .DataPropertyName = "tt_riferim", .HeaderText = "U.M.", .ReadOnly = True, .Width = 50})
    grBarcode.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "tt_qtacar", .DataPropertyName = "tt_qtacar", .HeaderText = "Quantità barcode", .ReadOnly = True, .Width = 100})
    grBarcode.Columns.Add(New DataGridViewTextBoxColumn With {.Name = "tt_quant", .DataPropertyName = "tt_quant", .HeaderText = "N. etichette", .Width = 90})
    cmdConferma = New Button With {.Text = "Conferma", .Width = 90}
    cmdAnnulla = New Button With {.Text = "Annulla", .Width = 90}
    Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
    pnl.Controls.Add(cmdAnnulla)
    pnl.Controls.Add(cmdConferma)
    Controls.Add(grBarcode)
    Controls.Add(lbArtico)
    Controls.Add(pnl)
    Size = New Size(480, 340)
    FormBorderStyle = FormBorderStyle.FixedDialog
    MaximizeBox = False : MinimizeBox = False
    CancelButton = cmdAnnulla
  End Sub

  Public Overridable Sub InitEntity(ByRef cleEtte As CLEMGETTE)
    oCleEtte = cleEtte
  End Sub

  ''' <summary>Reads the barcodes of strCodart in instance lIIstMatrTmp (CLEMGETTE.ApriEtba).</summary>
  Public Overridable Function Apri() As Boolean
    bOk = False
    If Not oCleEtte.ApriEtba(lIIstMatrTmp, strCodart, dsEtba) Then Return False
    lbArtico.Text = oApp.Tr(Me, 134000000000000001, "Articolo: ") & strCodart
    grBarcode.DataSource = dsEtba.Tables("TTSTMATR")
    Return True
  End Function

  Private Sub FRMMGETBA_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
    Try
      If Not Apri() Then Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>Saves the label counts (EtbaSalva); bOk and closes when they are written.</summary>
  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Try
      grBarcode.EndEdit()
      If Me.BindingContext(dsEtba.Tables("TTSTMATR")) IsNot Nothing Then Me.BindingContext(dsEtba.Tables("TTSTMATR")).EndCurrentEdit()
      If oCleEtte.EtbaSalva(False, lIIstMatrTmp) Then
        bOk = True
        Close()
      End If
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    bOk = False
    Close()
  End Sub
End Class
