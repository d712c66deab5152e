Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' Dialog of FRM__CEDI (059): which groups of a company's data to delete. Conferma writes the
''' choice into the entity's bElda* flags, with the list of the groups in strEldaDesogglog (the
''' activity log's text); Annulla, or closing the window, leaves bEldaAnnullato set.
''' </summary>
Public Class FRM__ELDA
  Inherits FRM__CHIL

  Public oCleCedi As CLE__CEDI
  Public oCallParams As CLE__CLDP

  Public WithEvents ckCG_1 As CheckBox
  Public WithEvents ckCG_2 As CheckBox
  Public WithEvents ckScadEx As CheckBox
  Public WithEvents ckMovc As CheckBox
  Public WithEvents ckAnac As CheckBox
  Public WithEvents ckMG As CheckBox
  Public WithEvents ckMantieni As CheckBox
  Public WithEvents ckPRB As CheckBox
  Public WithEvents ckOR As CheckBox
  Public WithEvents ckPR As CheckBox
  Public WithEvents ckBUD As CheckBox
  Public WithEvents ckPM_1 As CheckBox
  Public WithEvents ckPM_2 As CheckBox
  Public WithEvents ckCRM As CheckBox
  Public WithEvents ckAS_1 As CheckBox
  Public WithEvents ckAS_2 As CheckBox
  Public WithEvents ckStatistiche As CheckBox
  Public WithEvents ckDWH As CheckBox
  Public WithEvents ckTT As CheckBox
  Public WithEvents ckEmail As CheckBox
  Public WithEvents cmdConferma As Button
  Public WithEvents cmdAnnulla As Button

  Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    oMenu = Menu
    oApp = oMenu.App
    oCallParams = Param
    DittaCorrente = If(Ditta <> "", Ditta, oApp.Ditta)
    InitializeComponent()
    Return True
  End Function

  ''' <summary>Takes the entity of the calling screen; until Conferma the deletion counts as cancelled.</summary>
  Public Overridable Sub InitEntity(ByRef cleCedi As CLE__CEDI)
    oCleCedi = cleCedi
    oCleCedi.bEldaAnnullato = True
    oCleCedi.strEldaDesogglog = ""
  End Sub

  Public Overridable Sub InitializeComponent()
    Text = oApp.Tr(Me, 138300000000000001, "Eliminazione dati ditta")
    FormBorderStyle = FormBorderStyle.FixedDialog
    MaximizeBox = False : MinimizeBox = False
    ClientSize = New Size(660, 336)
    Dim lb As New Label With {.Text = oApp.Tr(Me, 138300000000000002, "Dati da eliminare:"), .Location = New Point(12, 10), .AutoSize = True}
    Controls.Add(lb)
    Dim y As Integer = 36
    ckCG_1 = Casella(12, y, 138300000000000011, "Contabilità: prima nota, IVA, scadenze, F24") : y += 26
    ckCG_2 = Casella(12, y, 138300000000000012, "Intrastat, ritenute, pagamenti e flussi") : y += 26
    ckScadEx = Casella(12, y, 138300000000000013, "Scadenze extracontabili") : y += 26
    ckMovc = Casella(12, y, 138300000000000014, "Movimenti cespiti") : y += 26
    ckAnac = Casella(12, y, 138300000000000015, "Anagrafiche cespiti") : y += 26
    ckMG = Casella(12, y, 138300000000000016, "Magazzino: movimenti, progressivi, lotti") : y += 26
    ckMantieni = Casella(32, y, 138300000000000017, "Mantieni i progressivi degli articoli") : y += 26
    ckPRB = Casella(12, y, 138300000000000018, "Produzione base") : y += 26
    ckOR = Casella(12, y, 138300000000000019, "Ordini, offerte e richieste d'acquisto") : y += 26
    ckPR = Casella(12, y, 138300000000000020, "Provvigioni")
    y = 36
    ckBUD = Casella(340, y, 138300000000000021, "Budget") : y += 26
    ckPM_1 = Casella(340, y, 138300000000000022, "Commesse: avanzamenti e chiusure") : y += 26
    ckPM_2 = Casella(340, y, 138300000000000023, "Commesse, preventivi e attività") : y += 26
    ckCRM = Casella(340, y, 138300000000000024, "CRM: opportunità e attività") : y += 26
    ckAS_1 = Casella(340, y, 138300000000000025, "Assistenza: contratti e matricole") : y += 26
    ckAS_2 = Casella(340, y, 138300000000000026, "Assistenza: chiamate e attività") : y += 26
    ckStatistiche = Casella(340, y, 138300000000000027, "Statistiche di vendita") : y += 26
    ckDWH = Casella(340, y, 138300000000000028, "Data warehouse") : y += 26
    ckTT = Casella(340, y, 138300000000000029, "Archivi di lavoro") : y += 26
    ckEmail = Casella(340, y, 138300000000000030, "E-mail")
    ckMantieni.Enabled = False
    cmdConferma = New Button With {.Text = oApp.Tr(Me, 138300000000000003, "Conferma"), .Location = New Point(474, 296), .Width = 85}
    cmdAnnulla = New Button With {.Text = oApp.Tr(Me, 138300000000000004, "Annulla"), .Location = New Point(565, 296), .Width = 85}
    Controls.AddRange(New Control() {cmdConferma, cmdAnnulla})
    CancelButton = cmdAnnulla
  End Sub

  Private Function Casella(ByVal x As Integer, ByVal y As Integer, ByVal lId As Long, ByVal strTesto As String) As CheckBox
    Dim ck As New CheckBox With {.Text = oApp.Tr(Me, lId, strTesto), .Location = New Point(x, y), .AutoSize = True}
    Controls.Add(ck)
    Return ck
  End Function

  ''' <summary>Keeping the items' totals only means something when the stock data go.</summary>
  Public Overridable Sub ckMG_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ckMG.CheckedChanged
    ckMantieni.Enabled = ckMG.Checked
    If Not ckMG.Checked Then ckMantieni.Checked = False
  End Sub

  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Try
      Dim strLog As String = ""
      For Each ck As CheckBox In New CheckBox() {ckCG_1, ckCG_2, ckScadEx, ckMovc, ckAnac, ckMG, ckPRB, ckOR, ckPR, _
                                                ckBUD, ckPM_1, ckPM_2, ckCRM, ckAS_1, ckAS_2, ckStatistiche, ckDWH, ckTT, ckEmail}
        If ck.Visible AndAlso ck.Checked Then strLog &= Space(10) & ". '" & ck.Text & "'" & vbCrLf
      Next
      If strLog = "" Then
        oApp.MsgBoxErr(oApp.Tr(Me, 138300000000000005, "Selezionare almeno un gruppo di dati da eliminare."))
        Exit Sub
      End If
      If ckMantieni.Checked Then strLog &= Space(10) & ". '" & ckMantieni.Text & "'" & vbCrLf

      oCleCedi.bEldaCG_1 = ckCG_1.Checked
      oCleCedi.bEldaCG_2 = ckCG_2.Checked
      oCleCedi.bEldaScadEx = ckScadEx.Checked
      oCleCedi.bEldaMovc = ckMovc.Checked
      oCleCedi.bEldaAnac = ckAnac.Checked
      oCleCedi.bEldaMG = ckMG.Checked
      oCleCedi.bEldaMantieni = ckMantieni.Checked
      oCleCedi.bEldaPRB = ckPRB.Checked
      oCleCedi.bEldaOR = ckOR.Checked
      oCleCedi.bEldaPR = ckPR.Checked
      oCleCedi.bEldaBUD = ckBUD.Visible AndAlso ckBUD.Checked
      oCleCedi.bEldaPM_1 = ckPM_1.Checked
      oCleCedi.bEldaPM_2 = ckPM_2.Checked
      oCleCedi.bEldaCRM = ckCRM.Checked
      oCleCedi.bEldaAS_1 = ckAS_1.Checked
      oCleCedi.bEldaAS_2 = ckAS_2.Checked
      oCleCedi.bEldaStatistiche = ckStatistiche.Checked
      oCleCedi.bEldaDWH = ckDWH.Visible AndAlso ckDWH.Checked
      oCleCedi.bEldaTT = ckTT.Checked
      oCleCedi.bEldaEmail = ckEmail.Checked
      oCleCedi.strEldaDesogglog = strLog
      oCleCedi.bEldaAnnullato = False
      Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    oCleCedi.bEldaAnnullato = True
    Close()
  End Sub
End Class
