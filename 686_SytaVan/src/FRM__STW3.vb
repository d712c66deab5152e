Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Linq

''' <summary>
''' The print of a program's data on a word-processor template (opened by the toolbar's Word print of FRMORGSOR, _T,
''' _F and of FRMCSGSCO). The caller gives in its CLE__CLDP: strPar1 the program (BNORGSOR, BNCSGSCO), strPar2 the
''' query of its data (an order's head and rows, a contract renewal's lines), strPar3 the document type (FRMORGSOR;
''' "" for the others). The operator picks a template of the Office folder (oApp.OfficeDir: .dotx, .ott, .odt; the
''' program's, named after it, listed first); Genera merges the query's rows into it (047 CLE__WORD.StampaWord, the
''' merge of the OpenOffice route that the Word stand-in reads: head fields from the first row, the {InizioCorpo} ..
''' {FineCorpo} part once a row) into one document beside the template, prints it when asked (StampaSuStampanteWord)
''' and gives back strPar3 the document made (FRMCSGSCO keeps it with the renewal) and, only when it printed it, bPar5
''' True (FRMORGSOR marks the order printed). Annulla leaves them as the caller set them.
''' </summary>
Public Class FRM__STW3
  Inherits FRM__CHIL

  Public lbXx_programma As NTSLabel
  Public liModelli As NTSListBox
  Public ckStampa As NTSCheckBox
  Public WithEvents cmdGenera As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRM__STW3"
    Text = "Stampa su Word"
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterParent
    MaximizeBox = False
    MinimizeBox = False
    lbXx_programma = New NTSLabel With {.Name = "lbXx_programma", .AutoSize = False}
    lbXx_programma.SetBounds(12, 8, 456, 20)
    liModelli = New NTSListBox With {.Name = "liModelli"}
    liModelli.SetBounds(12, 32, 456, 160)
    ckStampa = New NTSCheckBox With {.Name = "ckStampa", .Text = "Stampa il documento"}
    ckStampa.SetBounds(12, 200, 300, 20)
    cmdGenera = New NTSButton With {.Name = "cmdGenera", .Text = "&Genera"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdGenera.SetBounds(290, 228, 86, 26)
    cmdAnnulla.SetBounds(382, 228, 86, 26)
    Controls.AddRange(New Control() {lbXx_programma, liModelli, ckStampa, cmdGenera, cmdAnnulla})
    ClientSize = New Size(480, 264)
  End Sub

  ''' <summary>False without the program's query.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) Then Return False
    Return Param IsNot Nothing AndAlso Param.strPar2.Trim <> ""
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Try
      lbXx_programma.Text = "Modelli di " & oCallParams.strPar1 & If(oCallParams.strPar3.Trim <> "", " (tipo " & oCallParams.strPar3 & ")", "") & " in " & oApp.OfficeDir
      If Not Directory.Exists(oApp.OfficeDir) Then Return
      Dim lst As New List(Of String)
      For Each f As String In Directory.GetFiles(oApp.OfficeDir)
        If New String() {".dotx", ".ott", ".odt"}.Contains(Path.GetExtension(f).ToLower) Then lst.Add(Path.GetFileName(f))
      Next
      ' The program's own first (named after it), then the others, each in name order.
      Dim strProg As String = oCallParams.strPar1.Trim.ToUpper
      lst.Sort(Function(a, b) If(a.ToUpper.StartsWith(strProg) = b.ToUpper.StartsWith(strProg), String.Compare(a, b, StringComparison.OrdinalIgnoreCase),
                                 If(a.ToUpper.StartsWith(strProg), -1, 1)))
      liModelli.Items.AddRange(lst.ToArray)
      If lst.Count > 0 Then liModelli.SelectedIndex = 0
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The query's rows merged into the template chosen, one document named after it and the time, beside it.</summary>
  Public Overridable Sub cmdGenera_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdGenera.Click
    Try
      If liModelli.SelectedItem Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, 686000000000000001, "Scegliere il modello da stampare."))
        Return
      End If
      Dim strModello As String = Path.Combine(oApp.OfficeDir, liModelli.SelectedItem.ToString)
      Dim oCld As New CLD__STWO
      oCld.Init(oApp)
      Dim dttDati As DataTable = Nothing
      oCld.GetData(DittaCorrente, oCallParams.strPar2, "", dttDati)
      If dttDati.Rows.Count = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 686000000000000002, "Nessun dato da stampare."))
        Return
      End If
      Dim strDoc As String = Path.Combine(oApp.OfficeDir, Path.GetFileNameWithoutExtension(strModello) & "_" & Now.ToString("yyyyMMddHHmmss") &
                                          If(Path.GetExtension(strModello).ToLower = ".dotx", ".docx", ".odt"))
      Dim oWord As New CLE__WORD
      oWord.Init(oApp, Nothing, False, "", "")
      Dim dttFile As DataTable = Nothing
      oWord.StampaWord(dttDati, strModello, strDoc, "", True, False, False, "", dttFile)
      If Not File.Exists(strDoc) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 686000000000000003, "Il documento |" & strDoc & "| non è stato creato."))
        Return
      End If
      If ckStampa.Checked Then oCallParams.bPar5 = oWord.StampaSuStampanteWord(strDoc)
      oCallParams.strPar3 = strDoc
      Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
