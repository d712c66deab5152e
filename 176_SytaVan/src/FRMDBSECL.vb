''' <summary>
''' The production cycle of a document row (the zoom of column "Ciclo" of 141 FRMVEBOLL, shown on production loads
''' with external cycles). The caller gives in its CLE__CLDP strCodart the row's article; the window lists the
''' article's cycles (CLDMGDOCU.GetDataSecl: its bill's code and the cycles whose phases' article filter takes it), with
''' their phases. Conferma gives back in strOut the cycle chosen; Annulla leaves strOut blank (nothing chosen).
''' </summary>
Public Class FRMDBSECL
  Inherits FRM__CHIL

  Public oCleDocu As CLEMGDOCU
  Public dsSecl As DataSet
  Public lbXx_articolo As NTSLabel
  Public grSecl As NTSGrid
  Public WithEvents grvSecl As NTSGridView
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRMDBSECL"
    Text = "Selezione ciclo di produzione"
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterParent
    MaximizeBox = False
    MinimizeBox = False
    lbXx_articolo = New NTSLabel With {.Name = "lbXx_articolo", .AutoSize = False}
    lbXx_articolo.SetBounds(12, 8, 416, 20)
    grSecl = New NTSGrid With {.Name = "grSecl"}
    grvSecl = New NTSGridView With {.Name = "grvSecl"}
    grSecl.MainView = grvSecl
    grvSecl.GridControl = grSecl
    For Each c As String() In New String()() {New String() {"dd_coddb", "Ciclo"}, New String() {"xx_descr", "Descrizione"}, New String() {"xx_fasi", "Fasi"}}
      Dim col As New NTSGridColumn With {.FieldName = c(0), .Name = c(0), .Caption = c(1), .Visible = True}
      col.OptionsColumn.AllowEdit = False
      grvSecl.Columns.Add(col)
    Next
    grSecl.SetBounds(12, 32, 416, 200)
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "&Conferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(248, 240, 86, 26)
    cmdAnnulla.SetBounds(342, 240, 86, 26)
    Controls.AddRange(New Control() {lbXx_articolo, grSecl, cmdConferma, cmdAnnulla})
    ClientSize = New Size(440, 276)
  End Sub

  ''' <summary>The cycles of the caller's article (strCodart), read through the document entity's data class.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) OrElse Param Is Nothing Then Return False
    Dim strErr As String = "", oCle As Object = Nothing
    If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGDOCU", "BEMGDOCU", oCle, strErr) Then
      oApp.MsgBoxErr(oApp.Tr(Me, 176000000000001301, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
      Return False
    End If
    oCleDocu = DirectCast(oCle, CLEMGDOCU)
    bRemoting = Menu.Remoting("BNMGDOCU", strRemoteServer, strRemotePort)
    AddHandler oCleDocu.RemoteEvent, AddressOf GestisciEventiEntity
    If Not oCleDocu.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then Return False
    Param.strOut = ""
    oCleDocu.oCldDocu.GetDataSecl(DittaCorrente, Param.strCodart, dsSecl)
    Return True
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Try
      Dim strDescr As String = ""
      oMenu.ValCodiceDb(oCallParams.strCodart, DittaCorrente, "ARTICO", "S", strDescr)
      lbXx_articolo.Text = oApp.Tr(Me, 176000000000001302, "Cicli dell'articolo |" & oCallParams.strCodart & "| |" & strDescr & "|")
      grSecl.DataSource = dsSecl.Tables("CICLI")
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Dim dtr As DataRow = grvSecl.GetFocusedDataRow
    If dtr Is Nothing Then
      oApp.MsgBoxErr(oApp.Tr(Me, 176000000000001303, "Scegliere il ciclo di produzione."))
      Return
    End If
    oCallParams.strOut = NTSCStr(dtr!dd_coddb)
    Close()
  End Sub

  Public Overridable Sub grvSecl_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles grvSecl.DoubleClick
    cmdConferma_Click(sender, e)
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
