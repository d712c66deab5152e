Option Strict Off
Imports System.Data

''' <summary>
''' The bank's rates by validity date (table TASSI), the dialog that FRMVEBANC (075) opens from its
''' "Tassi" button (NTSNewFormModal("FRMTETASS"), Init, InitEntity with its CLEVEBANC, ShowDialog).
''' It works on the entity's Tass* members (TassApri,
''' TassNuovo, TassSalva, TassRipristina, TassRecordIsChanged). The grid shows the table's columns
''' as the database holds them; the bank code is fixed (the entity sets it on new rows).
''' </summary>
Public Class FRMTETASS
  Inherits SytaVan.FRM__CHIL

  Public oCleBanc As SytaVan.CLEVEBANC
  Public dsTass As New DataSet
  Public dcTass As New BindingSource

  Public WithEvents tsMain As ToolStrip
  Public WithEvents tlbNuovo As ToolStripButton
  Public WithEvents tlbSalva As ToolStripButton
  Public WithEvents tlbCancella As ToolStripButton
  Public WithEvents tlbRipristina As ToolStripButton
  Public WithEvents tlbEsci As ToolStripButton
  Public WithEvents grTass As DataGridView

  Public Shadows Function Init(ByRef Menu As CLE__MENU, Optional ByRef Param As CLE__CLDP = Nothing, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As SytaVan.CLE__EVNT = Nothing) As Boolean
    oMenu = Menu
    oApp = oMenu.App
    oCallParams = Param
    If Ditta = "" Then DittaCorrente = oApp.Ditta Else DittaCorrente = Ditta
    InitializeComponent()
    MinimumSize = Size
    Return True
  End Function

  Public Overridable Sub InitEntity(ByRef cleBanc As SytaVan.CLEVEBANC)
    oCleBanc = cleBanc
    AddHandler oCleBanc.RemoteEvent, AddressOf GestisciEventiEntity
  End Sub

  Public Overridable Sub InitializeComponent()
    tsMain = New ToolStrip
    tlbNuovo = New ToolStripButton("Nuovo")
    tlbSalva = New ToolStripButton("Salva")
    tlbCancella = New ToolStripButton("Cancella")
    tlbRipristina = New ToolStripButton("Ripristina")
    tlbEsci = New ToolStripButton("Esci")
    grTass = New DataGridView
    tsMain.Items.AddRange(New ToolStripItem() {tlbNuovo, tlbSalva, tlbCancella, tlbRipristina, tlbEsci})
    grTass.Dock = DockStyle.Fill
    grTass.Name = "grTass"
    grTass.AllowUserToAddRows = False
    grTass.AllowUserToDeleteRows = False
    grTass.AutoGenerateColumns = True
    Controls.Add(grTass)
    Controls.Add(tsMain)
    Name = "FRMTETASS"
    Text = "Tassi banca"
    ClientSize = New Size(640, 360)
  End Sub

  Public Overridable Sub FRMTETASS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      Apri()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>Loads the bank's rates (oCleBanc.lCodBanc) into the grid.</summary>
  Public Overridable Function Apri() As Boolean
    If oCleBanc.TassApri(DittaCorrente, dsTass) = False Then Return False
    dcTass.DataSource = dsTass.Tables("TASSI")
    grTass.DataSource = dcTass
    If grTass.Columns.Contains("codditt") Then grTass.Columns("codditt").Visible = False
    If grTass.Columns.Contains("tx_codbanc") Then grTass.Columns("tx_codbanc").ReadOnly = True
    Return True
  End Function

  ''' <summary>
  ''' Asks to save pending changes: True when nothing was pending, the rates were saved or the
  ''' changes discarded; False on Cancel or a failed save (the entity says why).
  ''' </summary>
  Public Overridable Function Salva() As Boolean
    grTass.EndEdit()
    dcTass.EndEdit()
    If Not oCleBanc.TassRecordIsChanged Then Return True
    Select Case oApp.MsgBoxInfoYesNoCancel_DefYes(oApp.Tr(Me, 130000000000000001, "Salvo i tassi?"))
      Case DialogResult.Yes
        Return oCleBanc.TassSalva(False)
      Case DialogResult.No
        dsTass.Tables("TASSI").RejectChanges()
        oCleBanc.bTassHasChanges = False
        Return True
      Case Else
        Return False
    End Select
  End Function

  Public Overridable Sub tlbNuovo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tlbNuovo.Click
    Try
      If Not Salva() Then Exit Sub
      oCleBanc.TassNuovo()
      dcTass.MoveLast()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbSalva_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tlbSalva.Click
    Try
      grTass.EndEdit()
      dcTass.EndEdit()
      oCleBanc.TassSalva(False)
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbCancella_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tlbCancella.Click
    Try
      If dcTass.Count = 0 Then Exit Sub
      If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 130000000000000002, "Cancellare il tasso?")) <> DialogResult.Yes Then Exit Sub
      dcTass.RemoveAt(dcTass.Position)
      oCleBanc.TassSalva(True)
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbRipristina_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tlbRipristina.Click
    Try
      If dcTass.Count = 0 Then Exit Sub
      grTass.CancelEdit()
      dcTass.CancelEdit()
      oCleBanc.TassRipristina(dcTass.Position, dcTass.Filter)
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub tlbEsci_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tlbEsci.Click
    Close()
  End Sub

  Public Overridable Sub FRMTETASS_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
    Try
      If oCleBanc IsNot Nothing AndAlso Not Salva() Then e.Cancel = True
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
End Class
