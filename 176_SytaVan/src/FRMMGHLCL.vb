Option Strict Off
Option Explicit On

''' <summary>
''' The open loads of subcontracting of a row's article, one to pick (FRMVEBOLL's and FRMVEBOLL_T's "bolle di conto lavoro",
''' strPar2 SALCL, and "carichi di produzione aperti", SALCP). The caller gives in ctlPar1 the balances its entity built
''' (CLEVEBOLL.CreaSalClPerZoom / CreaSalCPPerZoom: the load line mm_cltipo, mm_clanno, mm_clserie, mm_clnum, mm_clriga, its
''' date xx_datdoc, what is left xx_saldo, the partner's reference, lot, job, net price; SALCL also its account and the
''' line's description and notes), strPar1 the article, dPar1 its phase, dPar2 the warehouse the balances are of, strParam
''' (FRMVEBOLL) the row's lot, whose load is proposed.
''' Conferma gives back bPar1 True, the quantity to take in dPar1 (the load's balance proposed), the load line in strPar1
''' (type), dPar2 (year), strPar2 (series), dPar3 (number), dPar4 (line) and its description, internal description and
''' notes in strPar3, strPar4, strPar5; Annulla leaves bPar1 False.
''' </summary>
Public Class FRMMGHLCL
  Inherits FRM__CHIL

  Public dttSaldi As DataTable
  Public lbXx_articolo As NTSLabel
  Public WithEvents grSaldi As NTSGrid
  Public WithEvents grvSaldi As NTSGridView
  Public lbQuant As NTSLabel
  Public edQuant As NTSTextBoxNum
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Private ReadOnly astrColonne() As String = {"mm_cltipo|Tipo", "mm_clanno|Anno", "mm_clserie|Serie", "mm_clnum|Numero", "mm_clriga|Riga",
                                                "xx_datdoc|Data", "xx_saldo|Saldo", "xx_riferim|Riferimento", "xx_numpar|N. doc. partner",
                                                "xx_datpar|Data doc. partner", "xx_lottox|Lotto", "xx_commeca|Commessa", "xx_conto|Conto",
                                                "xx_desconto|Descr. conto", "xx_prznet|Prezzo netto"}

  Public Sub New()
    MyBase.New()
    Name = "FRMMGHLCL"
    Text = "Carichi di conto lavoro aperti"
    StartPosition = FormStartPosition.CenterParent
    ClientSize = New Size(780, 354)
    lbXx_articolo = New NTSLabel With {.Name = "lbXx_articolo", .AutoSize = False}
    lbXx_articolo.SetBounds(8, 8, 764, 20)
    grSaldi = New NTSGrid With {.Name = "grSaldi"}
    grvSaldi = New NTSGridView With {.Name = "grvSaldi"}
    grSaldi.MainView = grvSaldi
    grvSaldi.GridControl = grSaldi
    grvSaldi.NTSAllowInsert = False
    grvSaldi.NTSAllowUpdate = False
    grvSaldi.NTSAllowDelete = False
    grSaldi.SetBounds(8, 32, 764, 280)
    grSaldi.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
    lbQuant = New NTSLabel With {.Name = "lbQuant", .Text = "Quantità da riportare", .AutoSize = False}
    lbQuant.SetBounds(8, 324, 140, 20)
    edQuant = New NTSTextBoxNum With {.Name = "edQuant"}
    edQuant.SetBounds(152, 322, 110, 20)
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "&Conferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(596, 320, 84, 26)
    cmdAnnulla.SetBounds(688, 320, 84, 26)
    For Each c As Control In New Control() {lbQuant, edQuant, cmdConferma, cmdAnnulla}
      c.Anchor = AnchorStyles.Bottom Or If(TypeOf c Is NTSButton, AnchorStyles.Right, AnchorStyles.Left)
    Next
    Controls.AddRange(New Control() {lbXx_articolo, grSaldi, lbQuant, edQuant, cmdConferma, cmdAnnulla})
  End Sub

  ''' <summary>The balances the caller built (ctlPar1); False without them.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) Then Return False
    If Param Is Nothing OrElse TypeOf Param.ctlPar1 IsNot DataTable Then Return False
    dttSaldi = DirectCast(Param.ctlPar1, DataTable)
    Param.bPar1 = False
    If NTSCStr(Param.strPar2) = "SALCP" Then Text = "Carichi di produzione aperti"
    Return True
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Try
      grvSaldi.NTSSetParam(oMenu, Text)
      For Each strCol As String In astrColonne
        Dim a() As String = strCol.Split("|"c)
        If dttSaldi.Columns.Contains(a(0)) Then grvSaldi.Columns.Add(New NTSGridColumn With {.FieldName = a(0), .Name = a(0), .Caption = a(1), .Visible = True})
      Next
      edQuant.NTSSetParam(oMenu, oApp.Tr(Me, 176000000000001001, "Quantità da riportare"), oApp.FormatQta, 15, 0, 999999999)
      lbXx_articolo.Text = "Articolo " & NTSCStr(oCallParams.strPar1).Trim & If(NTSCInt(oCallParams.dPar1) <> 0, ", fase " & NTSCInt(oCallParams.dPar1), "") &
                           If(NTSCInt(oCallParams.dPar2) <> 0, " - magazzino " & NTSCInt(oCallParams.dPar2), "")
      For Each col As NTSGridColumn In grvSaldi.Columns
        If dttSaldi.Columns(col.FieldName).DataType Is GetType(Date) Then col.NTSSetParamDATA(oMenu, col.Caption)
        If dttSaldi.Columns(col.FieldName).DataType Is GetType(Decimal) Then col.NTSSetParamNUM(oMenu, col.Caption, If(col.FieldName = "xx_saldo", oApp.FormatQta, oApp.FormatPrzUn))
      Next
      grSaldi.DataSource = dttSaldi
      If dttSaldi.Rows.Count = 0 Then
        oApp.MsgBoxInfo(oApp.Tr(Me, 176000000000001002, "Nessun carico aperto per l'articolo."))
        Return
      End If
      ' The load of the row's lot, when the caller gives one.
      Dim strLotto As String = NTSCStr(oCallParams.strParam).Trim
      If strLotto <> "" AndAlso dttSaldi.Columns.Contains("xx_lottox") Then
        For i As Integer = 0 To grvSaldi.RowCount - 1
          If NTSCStr(grvSaldi.GetDataRow(i)!xx_lottox).Trim = strLotto Then grvSaldi.FocusedRowHandle = i : Exit For
        Next
      End If
      ProponiQuantita()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The balance of the load focused is proposed as the quantity to take.</summary>
  Private Sub ProponiQuantita()
    Dim dtr As DataRow = grvSaldi.NTSGetCurrentDataRow
    edQuant.TextDec = If(dtr Is Nothing, 0D, NTSCDec(dtr!xx_saldo))
  End Sub

  Public Overridable Sub grvSaldi_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvSaldi.FocusedRowChanged
    ProponiQuantita()
  End Sub

  Public Overridable Sub grvSaldi_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles grvSaldi.DoubleClick
    If grvSaldi.NTSGetCurrentDataRow IsNot Nothing Then cmdConferma_Click(cmdConferma, e)
  End Sub

  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Try
      Dim dtr As DataRow = grvSaldi.NTSGetCurrentDataRow
      If dtr Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, 176000000000001003, "Selezionare il carico a cui riferire la riga."))
        Return
      End If
      With oCallParams
        .dPar1 = edQuant.TextDec
        .strPar1 = NTSCStr(dtr!mm_cltipo)
        .dPar2 = NTSCInt(dtr!mm_clanno)
        .strPar2 = NTSCStr(dtr!mm_clserie)
        .dPar3 = NTSCInt(dtr!mm_clnum)
        .dPar4 = NTSCInt(dtr!mm_clriga)
        .strPar3 = If(dttSaldi.Columns.Contains("mm_descr"), NTSCStr(dtr!mm_descr), "")
        .strPar4 = If(dttSaldi.Columns.Contains("mm_desint"), NTSCStr(dtr!mm_desint), "")
        .strPar5 = If(dttSaldi.Columns.Contains("mm_note"), NTSCStr(dtr!mm_note), "")
        .bPar1 = True
      End With
      Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
