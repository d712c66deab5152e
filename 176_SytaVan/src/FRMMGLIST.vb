''' <summary>
''' The prices of an article in the price lists, from which a price column of the document and order screens takes one
''' (ApriVisualizzaListini of 141 FRMVEBOLL, _T, _F and 074 FRMORGSOR). The caller gives in its CLE__CLDP strPar1 the
''' article, strPar2 the document's date, dPar1 the row's phase, dPar3 the document's account. Shown are the article's
''' prices (listini) of that phase valid on the date, of the generic lists and of the account, with the list's description
''' and VAT-inclusive flag (tablist) and the discounts linked to each price (sconti of the same account, article,
''' promotion, destination and quantity band, valid on the date). Conferma gives back dPar4 the price, dPar5 its currency
''' and ctlPar1 the row picked (its lc_ columns, tb_ivato, so_scont1..6); Annulla leaves dPar4 as it came (0, no choice).
''' </summary>
Public Class FRMMGLIST
  Inherits FRM__CHIL

  Public dttListini As DataTable
  Public lbXx_codart As NTSLabel
  Public grListini As NTSGrid
  Public grvListini As NTSGridView
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRMMGLIST"
    Text = "Listini dell'articolo"
    StartPosition = FormStartPosition.CenterParent
    MinimizeBox = False
    lbXx_codart = New NTSLabel With {.Name = "lbXx_codart", .AutoSize = False, .Dock = DockStyle.Top, .Height = 24}
    grListini = New NTSGrid With {.Name = "grListini", .Dock = DockStyle.Fill}
    grvListini = New NTSGridView With {.Name = "grvListini"}
    grListini.MainView = grvListini
    grListini.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {grvListini})
    grvListini.GridControl = grListini
    For Each c As String() In New String()() {New String() {"lc_listino", "Listino"}, New String() {"xx_listino", "Descr. listino"},
                                              New String() {"lc_conto", "Cliente/forn."}, New String() {"lc_codvalu", "Valuta"},
                                              New String() {"lc_daquant", "Da quantità"}, New String() {"lc_aquant", "A quantità"},
                                              New String() {"lc_prezzo", "Prezzo"}, New String() {"lc_netto", "Netto"},
                                              New String() {"lc_codtpro", "Cod. promoz."}, New String() {"lc_datagg", "Valido dal"},
                                              New String() {"lc_datscad", "Al"}, New String() {"so_scont1", "Sconto 1"},
                                              New String() {"so_scont2", "Sconto 2"}, New String() {"so_scont3", "Sconto 3"}}
      grvListini.Columns.Add(New NTSGridColumn With {.Name = c(0), .FieldName = c(0), .Caption = c(1), .Visible = True})
    Next
    grvListini.NTSAllowInsert = False
    grvListini.NTSAllowUpdate = False
    grvListini.NTSAllowDelete = False
    Dim pnBottoni As New NTSPanel With {.Dock = DockStyle.Bottom, .Height = 36}
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "&Conferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(8, 5, 90, 26)
    cmdAnnulla.SetBounds(104, 5, 90, 26)
    pnBottoni.Controls.AddRange(New Control() {cmdConferma, cmdAnnulla})
    Controls.Add(grListini)
    Controls.Add(lbXx_codart)
    Controls.Add(pnBottoni)
    ClientSize = New Size(760, 320)
  End Sub

  ''' <summary>The prices of the caller's article (strPar1), phase (dPar1) and account (dPar3) on the date strPar2; False without an article.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) Then Return False
    If Param Is Nothing OrElse NTSCStr(Param.strPar1).Trim = "" Then Return False
    Dim dtData As Date = If(IsDate(Param.strPar2), NTSCDate(Param.strPar2).Date, Date.Today)
    Dim oCld As New CLD__BASE
    oCld.Init(oApp)
    dttListini = oCld.OpenRecordsetPar("SELECT listini.*, tablist.tb_deslist AS xx_listino, tablist.tb_ivato FROM listini" &
      " LEFT JOIN tablist ON listini.codditt = tablist.codditt AND listini.lc_listino = tablist.tb_codlist" &
      " WHERE listini.codditt = @p0 AND listini.lc_codart = @p1 AND COALESCE(listini.lc_fase, 0) = @p2 AND COALESCE(listini.lc_conto, 0) IN (0, @p3)" &
      " AND (listini.lc_datagg IS NULL OR listini.lc_datagg <= @p4) AND (listini.lc_datscad IS NULL OR listini.lc_datscad >= @p4)" &
      " AND (listini.lc_codcas IS NULL OR listini.lc_codcas = '' OR listini.lc_codcas = ' ')" &
      " ORDER BY listini.lc_conto DESC, listini.lc_listino, listini.lc_codvalu, listini.lc_daquant",
      CLE__APP.DBTIPO.DBAZI, DittaCorrente, Param.strPar1.Trim, NTSCInt(Param.dPar1), NTSCInt(Param.dPar3), dtData)
    For n As Integer = 1 To 6
      dttListini.Columns.Add("so_scont" & n, GetType(Decimal)).DefaultValue = 0D
    Next
    For Each dtr As DataRow In dttListini.Rows
      Dim dttSconti As DataTable = oCld.OpenRecordsetPar("SELECT so_scont1, so_scont2, so_scont3, so_scont4, so_scont5, so_scont6 FROM sconti" &
        " WHERE codditt = @p0 AND so_codart = @p1 AND COALESCE(so_conto, 0) = @p2 AND COALESCE(so_codtpro, 0) = @p3 AND COALESCE(so_coddest, 0) = @p4" &
        " AND COALESCE(so_daquant, 0) = @p5 AND COALESCE(so_clscar, 0) = 0 AND (so_datagg IS NULL OR so_datagg <= @p6) AND (so_datscad IS NULL OR so_datscad >= @p6)" &
        " ORDER BY so_datagg DESC", CLE__APP.DBTIPO.DBAZI, DittaCorrente, NTSCStr(dtr!lc_codart), NTSCInt(dtr!lc_conto), NTSCInt(dtr!lc_codtpro),
        NTSCInt(dtr!lc_coddest), NTSCDec(dtr!lc_daquant), dtData)
      For n As Integer = 1 To 6
        dtr("so_scont" & n) = If(dttSconti.Rows.Count > 0, NTSCDec(dttSconti.Rows(0)("so_scont" & n)), 0D)
      Next
    Next
    dttListini.AcceptChanges()
    Dim strDescr As String = ""
    oMenu.ValCodiceDb(Param.strPar1.Trim, DittaCorrente, "ARTICO", "S", strDescr)
    lbXx_codart.Text = "Articolo " & Param.strPar1.Trim & " " & strDescr & " - prezzi validi il " & dtData.ToShortDateString
    grvListini.NTSSetParam(oMenu, oApp.Tr(Me, 176000000000000201, "Listini"))
    grListini.DataSource = dttListini
    Return True
  End Function

  ''' <summary>The price of the focused row, its currency and the row itself go back to the caller.</summary>
  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Try
      Dim dtr As DataRow = grvListini.NTSGetCurrentDataRow
      If dtr Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, 176000000000000202, "Selezionare il prezzo da riportare."))
        Return
      End If
      oCallParams.dPar4 = NTSCDec(dtr!lc_prezzo)
      oCallParams.dPar5 = NTSCInt(dtr!lc_codvalu)
      oCallParams.ctlPar1 = dtr
      Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
