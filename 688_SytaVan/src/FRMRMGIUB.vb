Option Strict Off
Option Explicit On

''' <summary>
''' The stock by location of a warehouse, a location picked from it (the "Giacenza" of the rows of 141 FRMVEBOLL, _T,
''' _F and of 160 FRMRMMOVI's destination; 109 FRMRMSIUB's Info opens it on a location). The caller gives in its
''' CLE__CLDP: dPar1 the warehouse, strPar1 a location (its levels given, the rest dashes) to list only the locations
''' under it ("" all), bPar1 to size the columns to their contents. The stock of each location of the warehouse by
''' article and lot is read through its entity CLERMGIUB. Conferma gives back in strPar3 the location of the focused row;
''' Annulla leaves strPar3 as the caller set it.
''' </summary>
Public Class FRMRMGIUB
  Inherits FRM__CHIL

  Public oCleGiub As CLERMGIUB
  Public dttGiub As DataTable

  Public lbXx_magaz As NTSLabel
  Public grGiub As NTSGrid
  Public grvGiub As NTSGridView
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRMRMGIUB"
    Text = "Giacenza per ubicazione"
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterParent
    MaximizeBox = False
    MinimizeBox = False
    lbXx_magaz = New NTSLabel With {.Name = "lbXx_magaz", .AutoSize = False}
    lbXx_magaz.SetBounds(12, 8, 576, 20)
    grGiub = New NTSGrid With {.Name = "grGiub"}
    grvGiub = New NTSGridView With {.Name = "grvGiub"}
    grGiub.MainView = grvGiub
    grGiub.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {grvGiub})
    grvGiub.GridControl = grGiub
    grvGiub.OptionsBehavior.Editable = False
    For Each c As String() In New String()() {New String() {"xx_ubicaz", "Ubicazione"}, New String() {"xx_codart", "Articolo"},
        New String() {"xx_descr", "Descrizione"}, New String() {"xx_lotto", "Lotto"}, New String() {"xx_esist", "Esistenza"}}
      grvGiub.Columns.Add(New NTSGridColumn With {.Name = c(0), .FieldName = c(0), .Caption = c(1), .Visible = True, .Width = If(c(0) = "xx_descr", 180, 90)})
    Next
    grGiub.SetBounds(12, 32, 576, 240)
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "C&onferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(410, 280, 86, 26)
    cmdAnnulla.SetBounds(502, 280, 86, 26)
    Controls.AddRange(New Control() {lbXx_magaz, grGiub, cmdConferma, cmdAnnulla})
    ClientSize = New Size(600, 316)
  End Sub

  ''' <summary>False without the caller's parameters; the entity CLERMGIUB reads the stock.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) OrElse Param Is Nothing Then Return False
    Dim strErr As String = "", oCle As Object = Nothing
    If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNRMGIUB", "BERMGIUB", oCle, strErr) Then
      oApp.MsgBoxErr(oApp.Tr(Me, 688000000000000002, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
      Return False
    End If
    oCleGiub = DirectCast(oCle, CLERMGIUB)
    AddHandler oCleGiub.RemoteEvent, AddressOf GestisciEventiEntity
    bRemoting = Menu.Remoting("BNRMGIUB", strRemoteServer, strRemotePort)
    Return oCleGiub.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort)
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Try
      Dim nMaga As Integer = NTSCInt(oCallParams.dPar1)
      Dim strDescr As String = ""
      oMenu.ValCodiceDb(nMaga.ToString, DittaCorrente, "TABMAGA", "N", strDescr)
      lbXx_magaz.Text = "Magazzino " & nMaga & " " & strDescr & If(oCallParams.strPar1.Trim("-"c).Trim <> "", " - ubicazioni " & oCallParams.strPar1, "")
      oCleGiub.GiacenzaUbicazioni(DittaCorrente, nMaga, oCallParams.strPar1, dttGiub)
      grGiub.DataSource = dttGiub
      If oCallParams.bPar1 Then grvGiub.BestFitColumns()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The location of the focused row.</summary>
  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Dim dtr As DataRow = grvGiub.NTSGetCurrentDataRow
    If dtr Is Nothing Then
      oApp.MsgBoxErr(oApp.Tr(Me, 688000000000000001, "Nessuna ubicazione scelta."))
      Return
    End If
    oCallParams.strPar3 = NTSCStr(dtr!xx_ubicaz)
    Close()
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
