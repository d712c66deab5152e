Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' Dialog of the bulk price list run (101 FRMMGELAR/FRMMGELAR_F, "Articoli da documenti"): picks
''' the warehouse documents (type, year, series and number ranges) whose articles the run is
''' limited to. Conferma checks through the run's entity (CLEMGELAR.CheckMovimenti) that some
''' document is picked, then has it compose the condition (ComponiQueryMovmag, strAdocQuery) and
''' sets bAdocAnnullato, which the caller reads as "a selection was made"; Annulla leaves it False.
''' </summary>
Public Class FRMMGADOC
  Inherits FRM__CHIL

  Public oCleElar As CLEMGELAR
  Public WithEvents edTipork As TextBox
  Public WithEvents edAnno As TextBox
  Public WithEvents edSerieini As TextBox
  Public WithEvents edSeriefin As TextBox
  Public WithEvents edNumdocini As TextBox
  Public WithEvents edNumdocfin As TextBox
  Public WithEvents cmdConferma As Button
  Public WithEvents cmdAnnulla As Button

  Public Sub New()
    Me.Text = "Articoli da documenti"
    Dim tbl As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 3, .Padding = New Padding(8)}
    edTipork = New TextBox With {.Name = "edTipork", .MaxLength = 1, .Width = 40}
    edAnno = New TextBox With {.Name = "edAnno", .Width = 60, .Text = Date.Today.Year.ToString}
    edSerieini = New TextBox With {.Name = "edSerieini", .Width = 40, .Text = " "}
    edSeriefin = New TextBox With {.Name = "edSeriefin", .Width = 40, .Text = "z"}
    edNumdocini = New TextBox With {.Name = "edNumdocini", .Width = 90, .Text = "0"}
    edNumdocfin = New TextBox With {.Name = "edNumdocfin", .Width = 90, .Text = "999999999"}
    Riga(tbl, "Tipo documento", edTipork, Nothing)
    Riga(tbl, "Anno", edAnno, Nothing)
    Riga(tbl, "Serie da / a", edSerieini, edSeriefin)
    Riga(tbl, "Numero da / a", edNumdocini, edNumdocfin)
    cmdConferma = New Button With {.Text = "Conferma", .Width = 90}
    cmdAnnulla = New Button With {.Text = "Annulla", .Width = 90, .DialogResult = DialogResult.Cancel}
    Dim pnl As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
    pnl.Controls.Add(cmdAnnulla)
    pnl.Controls.Add(cmdConferma)
    Me.Controls.Add(tbl)
    Me.Controls.Add(pnl)
    Me.Size = New Size(380, 230)
    Me.CancelButton = cmdAnnulla
  End Sub

  Private Sub Riga(ByVal tbl As TableLayoutPanel, ByVal strTesto As String, ByVal c1 As Control, ByVal c2 As Control)
    tbl.Controls.Add(New Label With {.Text = strTesto, .AutoSize = True, .Anchor = AnchorStyles.Left})
    tbl.Controls.Add(c1)
    If c2 Is Nothing Then tbl.Controls.Add(New Label) Else tbl.Controls.Add(c2)
  End Sub

  ''' <summary>The run's entity, whose document condition and selection flag this dialog sets.</summary>
  Public Overridable Sub InitEntity(ByRef Cle As CLEMGELAR)
    oCleElar = Cle
    oCleElar.bAdocAnnullato = False
  End Sub

  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Dim ds As DataSet = Nothing
    Try
      If edTipork.Text.Trim = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 130000000000000001, "Indicare il tipo documento."))
        edTipork.Focus()
        Exit Sub
      End If
      If NTSCInt(edAnno.Text) = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 130000000000000002, "Indicare l'anno dei documenti."))
        edAnno.Focus()
        Exit Sub
      End If
      oCleElar.CheckMovimenti(edTipork.Text.Trim, edAnno.Text, edSerieini.Text, edSeriefin.Text, edNumdocini.Text, edNumdocfin.Text, "testmag", "movmag", ds)
      If ds Is Nothing OrElse ds.Tables(0).Rows.Count = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 130000000000000003, "Nessun documento con queste caratteristiche."))
        Exit Sub
      End If
      oCleElar.ComponiQueryMovmag(edTipork.Text.Trim, edAnno.Text, edSerieini.Text, edSeriefin.Text, edNumdocini.Text, edNumdocfin.Text, "testmag", "movmag")
      oCleElar.bAdocAnnullato = True
      Me.DialogResult = DialogResult.OK
      Me.Close()
    Catch ex As Exception
      Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub
End Class
