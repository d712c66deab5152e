Option Strict Off
Option Explicit On

''' <summary>
''' The earlier conditions of a row's article (the "precedenti movimenti" button of FRMVEBOLL, FRMVEBOLL_T, FRMVEBOLL_F,
''' FRMORGSOR, FRMORGSOR_T, FRMORGSOR_F): the rows of the stock documents (movmag with its head testmag) of article strPar1,
''' phase dPar1, for account dPar3, in warehouse dPar2 (any warehouse when 0), newest first, with the price and discounts
''' each had. Conferma (or a double click) gives the row picked back in strPar2 as the callers split it on ";": 0 currency,
''' 1 VAT-inclusive flag (tm_scorpo), 2 currency price, 3 VAT-inclusive price, 4 price, 5-10 discounts 1-6, 11 VAT code;
''' Annulla leaves strPar2 as the callers cleared it ("").
''' </summary>
Public Class FRMMGGRSC
  Inherits FRM__CHIL

  Public dttPrec As DataTable
  Public lbXx_articolo As NTSLabel
  Public WithEvents grPrec As NTSGrid
  Public WithEvents grvPrec As NTSGridView
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Private ReadOnly astrColonne() As String = {"tm_tipork|Tipo", "tm_anno|Anno", "tm_serie|Serie", "tm_numdoc|Numero", "tm_datdoc|Data", "mm_magaz|Magaz.",
                                                "mm_unmis|U.M.", "mm_quant|Quantità", "tm_valuta|Valuta", "tm_scorpo|IVA compresa", "mm_prezvalc|Prezzo valuta",
                                                "mm_preziva|Prezzo IVA compr.", "mm_prezzo|Prezzo", "mm_scont1|Sc.1", "mm_scont2|Sc.2", "mm_scont3|Sc.3",
                                                "mm_scont4|Sc.4", "mm_scont5|Sc.5", "mm_scont6|Sc.6", "mm_codiva|Cod. IVA"}

  Public Sub New()
    MyBase.New()
    Name = "FRMMGGRSC"
    Text = "Precedenti condizioni dell'articolo"
    StartPosition = FormStartPosition.CenterParent
    ClientSize = New Size(780, 374)
    lbXx_articolo = New NTSLabel With {.Name = "lbXx_articolo", .AutoSize = False}
    lbXx_articolo.SetBounds(8, 8, 764, 20)
    grPrec = New NTSGrid With {.Name = "grPrec"}
    grvPrec = New NTSGridView With {.Name = "grvPrec"}
    grPrec.MainView = grvPrec
    grvPrec.GridControl = grPrec
    For Each strCol As String In astrColonne
      Dim a() As String = strCol.Split("|"c)
      grvPrec.Columns.Add(New NTSGridColumn With {.FieldName = a(0), .Name = a(0), .Caption = a(1), .Visible = True})
    Next
    grvPrec.NTSAllowInsert = False
    grvPrec.NTSAllowUpdate = False
    grvPrec.NTSAllowDelete = False
    grPrec.SetBounds(8, 32, 764, 300)
    grPrec.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "&Conferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(596, 340, 84, 26)
    cmdAnnulla.SetBounds(688, 340, 84, 26)
    cmdConferma.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
    cmdAnnulla.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
    Controls.AddRange(New Control() {lbXx_articolo, grPrec, cmdConferma, cmdAnnulla})
  End Sub

  ''' <summary>The caller's keys (article, phase, warehouse, account); False without parameters or article.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) Then Return False
    Return Param IsNot Nothing AndAlso NTSCStr(Param.strPar1).Trim <> ""
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Try
      grvPrec.NTSSetParam(oMenu, oApp.Tr(Me, 176000000000000101, "Precedenti condizioni"))
      Dim strDescr As String = ""
      oMenu.ValCodiceDb(oCallParams.strPar1, DittaCorrente, "ARTICO", "S", strDescr)
      Dim strConto As String = ""
      If NTSCInt(oCallParams.dPar3) <> 0 Then oMenu.ValCodiceDb(NTSCInt(oCallParams.dPar3).ToString, DittaCorrente, "ANAGRA", "N", strConto)
      lbXx_articolo.Text = "Articolo " & oCallParams.strPar1.Trim & " " & strDescr & If(NTSCInt(oCallParams.dPar1) <> 0, ", fase " & NTSCInt(oCallParams.dPar1), "") &
                           " - conto " & NTSCInt(oCallParams.dPar3) & " " & strConto & If(NTSCInt(oCallParams.dPar2) <> 0, " - magazzino " & NTSCInt(oCallParams.dPar2), "")
      Dim oCld As New CLD__BASE
      oCld.Init(oApp)
      dttPrec = oCld.OpenRecordsetPar("SELECT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, mm_riga, mm_magaz, mm_unmis, mm_quant, tm_valuta, tm_scorpo, mm_prezvalc," &
                                      " mm_preziva, mm_prezzo, mm_scont1, mm_scont2, mm_scont3, mm_scont4, mm_scont5, mm_scont6, mm_codiva" &
                                      " FROM movmag INNER JOIN testmag ON movmag.codditt = testmag.codditt AND mm_tipork = tm_tipork AND mm_anno = tm_anno" &
                                      " AND mm_serie = tm_serie AND mm_numdoc = tm_numdoc" &
                                      " WHERE movmag.codditt = @p0 AND mm_codart = @p1 AND mm_fase = @p2 AND tm_conto = @p3 AND (@p4 = 0 OR mm_magaz = @p4)" &
                                      " ORDER BY tm_datdoc DESC, tm_anno DESC, tm_numdoc DESC, mm_riga", CLE__APP.DBTIPO.DBAZI,
                                      DittaCorrente, oCallParams.strPar1, NTSCInt(oCallParams.dPar1), NTSCInt(oCallParams.dPar3), NTSCInt(oCallParams.dPar2))
      For Each col As NTSGridColumn In grvPrec.Columns
        If col.FieldName = "tm_datdoc" Then col.NTSSetParamDATA(oMenu, col.Caption)
        If dttPrec.Columns(col.FieldName).DataType Is GetType(Decimal) Then
          col.NTSSetParamNUM(oMenu, col.Caption, If(col.FieldName = "mm_quant", oApp.FormatQta, If(col.FieldName.StartsWith("mm_scont"), oApp.FormatSconti, oApp.FormatPrzUn)))
        End If
      Next
      grPrec.DataSource = dttPrec
      If dttPrec.Rows.Count = 0 Then oApp.MsgBoxInfo(oApp.Tr(Me, 176000000000000102, "Nessun movimento precedente dell'articolo per il conto indicato."))
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Try
      Dim dtr As DataRow = grvPrec.NTSGetCurrentDataRow
      If dtr Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, 176000000000000103, "Selezionare il movimento da cui riportare prezzi e sconti."))
        Return
      End If
      Dim lstCampi As New List(Of String) From {NTSCInt(dtr!tm_valuta).ToString, NTSCStr(dtr!tm_scorpo).Trim, NTSCDec(dtr!mm_prezvalc).ToString,
                                                NTSCDec(dtr!mm_preziva).ToString, NTSCDec(dtr!mm_prezzo).ToString}
      For i As Integer = 1 To 6
        lstCampi.Add(NTSCDec(dtr("mm_scont" & i)).ToString)
      Next
      lstCampi.Add(NTSCInt(dtr!mm_codiva).ToString)
      oCallParams.strPar2 = String.Join(";", lstCampi)
      Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub grvPrec_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles grvPrec.DoubleClick
    If grvPrec.NTSGetCurrentDataRow IsNot Nothing Then cmdConferma_Click(cmdConferma, e)
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
