Option Strict Off
Option Explicit On

''' <summary>
''' The promotions of an article (opened by the screens' LeggiPromozioni when their entity asks, "LeggiPromo:", for
''' a new row whose article has promotions in force: FRMVEBOLL, _T, _F, FRMORGSOR, _T). The caller gives in its
''' CLE__CLDP: strPar1 the article, strPar2 the document's date, and FRMVEBOLL also lContoCF the account and nListino
''' the price list. The promotions are the price list rows of the article with a promotion code (listini.lc_codtpro,
''' its description in tabtpro) in force on that date and, when the account is given, of no account or of that
''' account and of the list given: those the entity found. Conferma gives back in dPar1 the promotion chosen (the
''' row's ec_codtpro, which its price follows); Annulla leaves dPar1 as the caller set it (0: none chosen, the row
''' takes the list price).
''' </summary>
Public Class FRMMGPROA
  Inherits FRM__CHIL

  Public dttPromo As DataTable

  Public lbXx_articolo As NTSLabel
  Public grPromo As NTSGrid
  Public grvPromo As NTSGridView
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRMMGPROA"
    Text = "Promozioni dell'articolo"
    FormBorderStyle = FormBorderStyle.FixedDialog
    StartPosition = FormStartPosition.CenterParent
    MaximizeBox = False
    MinimizeBox = False
    lbXx_articolo = New NTSLabel With {.Name = "lbXx_articolo", .AutoSize = False}
    lbXx_articolo.SetBounds(12, 8, 576, 20)
    grPromo = New NTSGrid With {.Name = "grPromo"}
    grvPromo = New NTSGridView With {.Name = "grvPromo"}
    grPromo.MainView = grvPromo
    grPromo.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {grvPromo})
    grvPromo.GridControl = grPromo
    grvPromo.OptionsBehavior.Editable = False
    For Each c As String() In New String()() {New String() {"lc_codtpro", "Promozione"}, New String() {"tb_destpro", "Descrizione"},
        New String() {"lc_prezzo", "Prezzo"}, New String() {"lc_listino", "Listino"}, New String() {"lc_conto", "Conto"},
        New String() {"lc_daquant", "Da quantità"}, New String() {"lc_datagg", "Dal"}, New String() {"lc_datscad", "Al"}}
      grvPromo.Columns.Add(New NTSGridColumn With {.Name = c(0), .FieldName = c(0), .Caption = c(1), .Visible = True, .Width = If(c(0).Contains("des"), 150, 70)})
    Next
    grPromo.SetBounds(12, 32, 576, 200)
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "C&onferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(410, 240, 86, 26)
    cmdAnnulla.SetBounds(502, 240, 86, 26)
    Controls.AddRange(New Control() {lbXx_articolo, grPromo, cmdConferma, cmdAnnulla})
    ClientSize = New Size(600, 276)
  End Sub

  ''' <summary>False without the article.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) Then Return False
    Return Param IsNot Nothing AndAlso Param.strPar1.Trim <> ""
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Try
      Dim dtData As Date = If(IsDate(oCallParams.strPar2), NTSCDate(oCallParams.strPar2), Date.Today)
      Dim strDescr As String = ""
      oMenu.ValCodiceDb(oCallParams.strPar1, DittaCorrente, "ARTICO", "S", strDescr)
      lbXx_articolo.Text = "Articolo " & oCallParams.strPar1 & " " & strDescr & " - promozioni in vigore il " & dtData.ToShortDateString
      dttPromo = oMenu.oCldMenu.GetPromozioniArticolo(DittaCorrente, oCallParams.strPar1, dtData, oCallParams.lContoCF, oCallParams.nListino)
      grPromo.DataSource = dttPromo
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The promotion of the focused row.</summary>
  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Dim dtr As DataRow = grvPromo.NTSGetCurrentDataRow
    If dtr Is Nothing Then
      oApp.MsgBoxErr(oApp.Tr(Me, 683000000000000001, "Nessuna promozione scelta."))
      Return
    End If
    oCallParams.dPar1 = NTSCInt(dtr!lc_codtpro)
    Close()
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
