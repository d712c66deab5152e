''' <summary>
''' The choice of an article (opened by 141 FRMVEBOLL on the entity's "SELCODART:" event, the event's message being the
''' code typed). The caller gives, in its CLE__CLDP, strPar1 that code; the window lists the articles whose code and
''' description begin with what its two boxes hold (the code given to start with; CLDMGDOCU.GetDataHla2), Cerca lists
''' them again. Conferma gives back in strPar1 the code of the article chosen, Annulla (or closing the window) an empty
''' strPar1; the caller answers the entity with it (the event's RetValue).
''' </summary>
Public Class FRM__ARTI
  Inherits FRM__CHIL

  Public oCleDocu As CLEMGDOCU
  Public dsArti As DataSet
  Public edCodart As NTSTextBoxStr
  Public edDescr As NTSTextBoxStr
  Public WithEvents cmdCerca As NTSButton
  Public grArti As NTSGrid
  Public WithEvents grvArti As NTSGridView
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRM__ARTI"
    Text = "Selezione articolo"
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterParent
    MaximizeBox = False
    MinimizeBox = False
    edCodart = New NTSTextBoxStr With {.Name = "edCodart"}
    edDescr = New NTSTextBoxStr With {.Name = "edDescr"}
    cmdCerca = New NTSButton With {.Name = "cmdCerca", .Text = "C&erca"}
    Dim lbCod As New NTSLabel With {.Text = "Codice inizia per", .AutoSize = False}
    Dim lbDes As New NTSLabel With {.Text = "Descrizione inizia per", .AutoSize = False}
    lbCod.SetBounds(12, 10, 130, 20)
    edCodart.SetBounds(146, 8, 160, 20)
    lbDes.SetBounds(12, 36, 130, 20)
    edDescr.SetBounds(146, 34, 300, 20)
    cmdCerca.SetBounds(454, 32, 86, 24)
    grArti = New NTSGrid With {.Name = "grArti"}
    grvArti = New NTSGridView With {.Name = "grvArti"}
    grArti.MainView = grvArti
    grvArti.GridControl = grArti
    For Each c As String() In New String()() {New String() {"ar_codart", "Articolo"}, New String() {"ar_descr", "Descrizione"}, New String() {"ar_unmis", "U.M."}}
      Dim col As New NTSGridColumn With {.FieldName = c(0), .Name = c(0), .Caption = c(1), .Visible = True}
      col.OptionsColumn.AllowEdit = False
      grvArti.Columns.Add(col)
    Next
    grArti.SetBounds(12, 62, 528, 220)
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "&Conferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(360, 290, 86, 26)
    cmdAnnulla.SetBounds(454, 290, 86, 26)
    Controls.AddRange(New Control() {lbCod, edCodart, lbDes, edDescr, cmdCerca, grArti, cmdConferma, cmdAnnulla})
    ClientSize = New Size(552, 326)
  End Sub

  ''' <summary>The code the caller gives (strPar1) to search by; the articles are read through the document entity's data class.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) OrElse Param Is Nothing Then Return False
    Dim strErr As String = "", oCle As Object = Nothing
    If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGDOCU", "BEMGDOCU", oCle, strErr) Then
      oApp.MsgBoxErr(oApp.Tr(Me, 176000000000001501, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
      Return False
    End If
    oCleDocu = DirectCast(oCle, CLEMGDOCU)
    AddHandler oCleDocu.RemoteEvent, AddressOf GestisciEventiEntity
    bRemoting = Menu.Remoting("BNMGDOCU", strRemoteServer, strRemotePort)
    If Not oCleDocu.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then Return False
    edCodart.Text = NTSCStr(Param.strPar1).Trim
    ' Nothing is chosen until an article is confirmed.
    Param.strPar1 = ""
    Return True
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    cmdCerca_Click(cmdCerca, EventArgs.Empty)
  End Sub

  Public Overridable Sub cmdCerca_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCerca.Click
    Try
      oCleDocu.oCldDocu.GetDataHla2(DittaCorrente, edCodart.Text, edDescr.Text, dsArti)
      dsArti.Tables("ARTICO").DefaultView.Sort = "ar_codart"
      grArti.DataSource = dsArti.Tables("ARTICO").DefaultView
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Dim dtr As DataRow = grvArti.GetFocusedDataRow
    If dtr Is Nothing Then
      oApp.MsgBoxErr(oApp.Tr(Me, 176000000000001502, "Scegliere un articolo."))
      Return
    End If
    oCallParams.strPar1 = NTSCStr(dtr!ar_codart)
    Close()
  End Sub

  Public Overridable Sub grvArti_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles grvArti.DoubleClick
    cmdConferma_Click(sender, e)
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
