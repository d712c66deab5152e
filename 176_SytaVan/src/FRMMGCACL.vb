''' <summary>
''' The supplier catalogue entry of an article code (opened by 141 FRMVEBOLL's, FRMVEBOLL_T's and FRMVEBOLL_F's
''' SelezionaCatalogoFornitori on the entity's "SelCatForn" event, the code after the event's ten letters). The caller
''' gives, in its CLE__CLDP, strPar1 the supplier's article code; the window lists the catalogue rows of that code not yet
''' turned into an article (artest, ae_codart empty; CLDMGDOCU.GetDataCacl), one per supplier and brand. Conferma gives
''' back dPar1 the supplier (ae_forn) and dPar2 the brand (ae_codmarc) of the row chosen, bPar1 False; Annulla (or
''' closing the window) bPar1 True. The caller hands the three to the entity (bCaclAnnullato, lCaclForn, nCaclCodmarc).
''' </summary>
Public Class FRMMGCACL
  Inherits FRM__CHIL

  Public oCleDocu As CLEMGDOCU
  Public dsCacl As DataSet
  Public lbXx_codartf As NTSLabel
  Public grCacl As NTSGrid
  Public WithEvents grvCacl As NTSGridView
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRMMGCACL"
    Text = "Catalogo fornitori"
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterParent
    MaximizeBox = False
    MinimizeBox = False
    lbXx_codartf = New NTSLabel With {.Name = "lbXx_codartf", .AutoSize = False}
    lbXx_codartf.SetBounds(12, 8, 536, 20)
    grCacl = New NTSGrid With {.Name = "grCacl"}
    grvCacl = New NTSGridView With {.Name = "grvCacl"}
    grCacl.MainView = grvCacl
    grvCacl.GridControl = grCacl
    For Each c As String() In New String()() {New String() {"ae_forn", "Fornitore"}, New String() {"xx_forn", "Ragione sociale"}, New String() {"ae_codmarc", "Marca"},
                                              New String() {"xx_codmarc", "Descr. marca"}, New String() {"ae_descr", "Descrizione articolo"}, New String() {"ae_unmis", "U.M."}}
      Dim col As New NTSGridColumn With {.FieldName = c(0), .Name = c(0), .Caption = c(1), .Visible = True}
      col.OptionsColumn.AllowEdit = False
      grvCacl.Columns.Add(col)
    Next
    grCacl.SetBounds(12, 32, 536, 200)
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "&Conferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(368, 240, 86, 26)
    cmdAnnulla.SetBounds(462, 240, 86, 26)
    Controls.AddRange(New Control() {lbXx_codartf, grCacl, cmdConferma, cmdAnnulla})
    ClientSize = New Size(560, 276)
  End Sub

  ''' <summary>The catalogue rows of the code the caller gives (strPar1), read through the document entity's data class.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) OrElse Param Is Nothing Then Return False
    Dim strErr As String = "", oCle As Object = Nothing
    If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGDOCU", "BEMGDOCU", oCle, strErr) Then
      oApp.MsgBoxErr(oApp.Tr(Me, 176000000000001901, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
      Return False
    End If
    oCleDocu = DirectCast(oCle, CLEMGDOCU)
    AddHandler oCleDocu.RemoteEvent, AddressOf GestisciEventiEntity
    bRemoting = Menu.Remoting("BNMGDOCU", strRemoteServer, strRemotePort)
    If Not oCleDocu.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then Return False
    ' Until a row is confirmed the choice counts as cancelled.
    Param.bPar1 = True
    Param.dPar1 = 0
    Param.dPar2 = 0
    oCleDocu.oCldDocu.GetDataCacl(DittaCorrente, Param.strPar1, dsCacl)
    lbXx_codartf.Text = oApp.Tr(Me, 176000000000001902, "Codice articolo del fornitore: ") & Param.strPar1
    Return True
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Try
      grCacl.DataSource = dsCacl.Tables("ARTEST")
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Dim dtr As DataRow = grvCacl.GetFocusedDataRow
    If dtr Is Nothing Then
      oApp.MsgBoxErr(oApp.Tr(Me, 176000000000001903, "Nel catalogo fornitori non c'è una riga da scegliere per il codice indicato."))
      Return
    End If
    oCallParams.dPar1 = NTSCInt(dtr!ae_forn)
    oCallParams.dPar2 = NTSCInt(dtr!ae_codmarc)
    oCallParams.bPar1 = False
    Close()
  End Sub

  Public Overridable Sub grvCacl_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles grvCacl.DoubleClick
    cmdConferma_Click(sender, e)
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
