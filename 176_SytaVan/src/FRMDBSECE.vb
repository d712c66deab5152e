''' <summary>
''' The work centre whose finished work is posted (opened by 191 FRMDBAVEX on the entity's FORMSSECE: event, when
''' CLEDBAVST.SelezioneDati finds completed final phases on more than one centre). The caller gives, in its CLE__CLDP:
''' dPar1 the instance of TTTABCENT the entity filled with those centres (tb_codcent, tb_descent), dPar2 the centre
''' chosen so far, bPar1 the cancelled flag. Conferma gives back in dPar2 the centre of the row chosen, bPar1 False;
''' Annulla (or closing the window) bPar1 True, and the entity stops the posting.
''' </summary>
Public Class FRMDBSECE
  Inherits FRM__CHIL

  Public oCleDocu As CLEMGDOCU
  Public dsSece As DataSet
  Public lbXx_istruz As NTSLabel
  Public grSece As NTSGrid
  Public WithEvents grvSece As NTSGridView
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRMDBSECE"
    Text = "Selezione centro di lavoro da versare"
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterParent
    MaximizeBox = False
    MinimizeBox = False
    lbXx_istruz = New NTSLabel With {.Name = "lbXx_istruz", .AutoSize = False, .Text = "Le lavorazioni da versare sono di più centri: scegliere il centro di cui versarle."}
    lbXx_istruz.SetBounds(12, 8, 416, 20)
    grSece = New NTSGrid With {.Name = "grSece"}
    grvSece = New NTSGridView With {.Name = "grvSece"}
    grSece.MainView = grvSece
    grvSece.GridControl = grSece
    For Each c As String() In New String()() {New String() {"tb_codcent", "Centro"}, New String() {"tb_descent", "Descrizione"}}
      Dim col As New NTSGridColumn With {.FieldName = c(0), .Name = c(0), .Caption = c(1), .Visible = True}
      col.OptionsColumn.AllowEdit = False
      grvSece.Columns.Add(col)
    Next
    grSece.SetBounds(12, 32, 416, 200)
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "&Conferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(248, 240, 86, 26)
    cmdAnnulla.SetBounds(342, 240, 86, 26)
    Controls.AddRange(New Control() {lbXx_istruz, grSece, cmdConferma, cmdAnnulla})
    ClientSize = New Size(440, 276)
  End Sub

  ''' <summary>The centres of the caller's TTTABCENT instance (dPar1), read through the document entity's data class.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) OrElse Param Is Nothing Then Return False
    Dim strErr As String = "", oCle As Object = Nothing
    If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGDOCU", "BEMGDOCU", oCle, strErr) Then
      oApp.MsgBoxErr(oApp.Tr(Me, 176000000000001701, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
      Return False
    End If
    oCleDocu = DirectCast(oCle, CLEMGDOCU)
    AddHandler oCleDocu.RemoteEvent, AddressOf GestisciEventiEntity
    bRemoting = Menu.Remoting("BNMGDOCU", strRemoteServer, strRemotePort)
    If Not oCleDocu.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then Return False
    ' Until a centre is confirmed the posting counts as cancelled.
    Param.bPar1 = True
    oCleDocu.oCldDocu.GetDataSece(DittaCorrente, NTSCInt(Param.dPar1), dsSece)
    Return True
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Try
      Dim dtt As DataTable = dsSece.Tables("TTTABCENT")
      dtt.DefaultView.Sort = "tb_codcent"
      grSece.DataSource = dtt.DefaultView
      For i As Integer = 0 To dtt.DefaultView.Count - 1
        If NTSCInt(dtt.DefaultView(i)!tb_codcent) = NTSCInt(oCallParams.dPar2) Then grvSece.FocusedRowHandle = i
      Next
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Dim dtr As DataRow = grvSece.GetFocusedDataRow
    If dtr Is Nothing Then
      oApp.MsgBoxErr(oApp.Tr(Me, 176000000000001702, "Scegliere il centro di lavoro da versare."))
      Return
    End If
    oCallParams.dPar2 = NTSCInt(dtr!tb_codcent)
    oCallParams.bPar1 = False
    Close()
  End Sub

  Public Overridable Sub grvSece_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles grvSece.DoubleClick
    cmdConferma_Click(sender, e)
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
