Option Strict Off
Option Explicit On

''' <summary>
''' The goods a customer still holds on approval (conto visione), to pick for the document (the "bolle di conto visione"
''' button of FRMVEBOLL and FRMVEBOLL_T, strPar2 SALCV). The caller gives in ctlPar1 the balances its entity built
''' (CLEVEBOLL.CreaSaldiCtoVisione: table SALDI, one row an approval line mm_cv*, its article, what is left mm_qtares, the
''' quantity to take mm_quadaeva and the mark xx_selez, which the entity's column handlers keep together); FRMVEBOLL also its
''' document's serial numbers (ctlPar2, MOVMATR) and rows (ctlPar3, CORPO), its key (strTipo, nAnno, strPar5, lPreNum) and
''' whether destinations other than the head's are listed (bPar2, xx_coddest). Rows are marked (or given a quantity) in
''' the grid; for an article with serial numbers, those of the approval line still out (not on another line that names it,
''' nor on the caller's rows) are listed under it to tick. Conferma gives back bPar1 True, the marks in ctlPar1's SALDI and
''' in ctlPar2 a new table of the serial numbers ticked on rows taken (xxx_tipork, xxx_anno, xxx_serie, xxx_numdoc,
''' xxx_riga: the approval line; xxx_matric, xxx_quant), as CLEVEBOLL.InserisciDaCtoVisione reads them; Annulla leaves
''' bPar1 False.
''' </summary>
Public Class FRMMGHLCV
  Inherits FRM__CHIL

  Public dttSaldi As DataTable
  Public dttMatr As DataTable
  Public lbXx_documento As NTSLabel
  Public WithEvents grSaldi As NTSGrid
  Public WithEvents grvSaldi As NTSGridView
  Public lbMatricole As NTSLabel
  Public WithEvents grMatr As NTSGrid
  Public WithEvents grvMatr As NTSGridView
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Private dvMatr As DataView
  Private ReadOnly astrChiave() As String = {"tipork", "anno", "serie", "numdoc", "riga"}
  Private ReadOnly astrColonne() As String = {"xx_selez|Sel.", "mm_codart|Articolo", "mm_fase|Fase", "mm_descr|Descrizione", "mm_ump|U.M.",
                                                "mm_qtaorig|Q.tà originaria", "mm_qtares|Q.tà residua", "mm_quadaeva|Q.tà da evadere", "mm_lotto|Lotto",
                                                "mm_cvtipo|Tipo", "mm_cvanno|Anno", "mm_cvserie|Serie", "mm_cvnum|Numero", "mm_cvriga|Riga",
                                                "xx_coddest|Destinazione", "xx_modellidoc|Modello"}

  Public Sub New()
    MyBase.New()
    Name = "FRMMGHLCV"
    Text = "Merce in conto visione"
    StartPosition = FormStartPosition.CenterParent
    ClientSize = New Size(800, 444)
    lbXx_documento = New NTSLabel With {.Name = "lbXx_documento", .AutoSize = False}
    lbXx_documento.SetBounds(8, 8, 784, 20)
    grSaldi = NuovaGriglia("grSaldi", grvSaldi)
    grSaldi.SetBounds(8, 32, 784, 250)
    grSaldi.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
    lbMatricole = New NTSLabel With {.Name = "lbMatricole", .Text = "Matricole ancora in conto visione della riga", .AutoSize = False}
    lbMatricole.SetBounds(8, 290, 400, 20)
    grMatr = NuovaGriglia("grMatr", grvMatr)
    grMatr.SetBounds(8, 312, 400, 124)
    For Each strCol As String In New String() {"xx_selez|Sel.", "xxx_matric|Matricola", "xxx_quant|Quantità"}
      Dim a() As String = strCol.Split("|"c)
      grvMatr.Columns.Add(New NTSGridColumn With {.FieldName = a(0), .Name = a(0), .Caption = a(1), .Visible = True})
    Next
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "&Conferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(616, 410, 84, 26)
    cmdAnnulla.SetBounds(708, 410, 84, 26)
    For Each c As Control In New Control() {lbMatricole, grMatr, cmdConferma, cmdAnnulla}
      c.Anchor = AnchorStyles.Bottom Or If(TypeOf c Is NTSButton, AnchorStyles.Right, AnchorStyles.Left)
    Next
    Controls.AddRange(New Control() {lbXx_documento, grSaldi, lbMatricole, grMatr, cmdConferma, cmdAnnulla})
  End Sub

  Private Function NuovaGriglia(ByVal strNome As String, ByRef grv As NTSGridView) As NTSGrid
    Dim gr As New NTSGrid With {.Name = strNome}
    grv = New NTSGridView With {.Name = strNome.Replace("gr", "grv")}
    gr.MainView = grv
    grv.GridControl = gr
    grv.NTSAllowInsert = False
    grv.NTSAllowDelete = False
    Return gr
  End Function

  ''' <summary>The balances of the caller (ctlPar1's SALDI); False without them.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) Then Return False
    If Param Is Nothing OrElse TypeOf Param.ctlPar1 IsNot DataSet OrElse DirectCast(Param.ctlPar1, DataSet).Tables("SALDI") Is Nothing Then Return False
    dttSaldi = DirectCast(Param.ctlPar1, DataSet).Tables("SALDI")
    Param.bPar1 = False
    Return True
  End Function

  Protected Overrides Sub OnLoad(ByVal e As EventArgs)
    MyBase.OnLoad(e)
    Try
      grvSaldi.NTSSetParam(oMenu, oApp.Tr(Me, 176000000000001101, "Merce in conto visione"))
      grvMatr.NTSSetParam(oMenu, oApp.Tr(Me, 176000000000001102, "Matricole"))
      If NTSCStr(oCallParams.strTipo).Trim <> "" Then
        lbXx_documento.Text = "Documento " & oCallParams.strTipo & " " & oCallParams.nAnno & "/" & NTSCStr(oCallParams.strPar5).Trim & " n. " & oCallParams.lPreNum
      End If
      For Each strCol As String In astrColonne
        Dim a() As String = strCol.Split("|"c)
        If Not dttSaldi.Columns.Contains(a(0)) OrElse (a(0) = "xx_coddest" AndAlso Not oCallParams.bPar2) Then Continue For
        Dim col As New NTSGridColumn With {.FieldName = a(0), .Name = a(0), .Caption = a(1), .Visible = True}
        grvSaldi.Columns.Add(col)
        If a(0) = "xx_selez" Then
          col.NTSSetParamCHK(oMenu, a(1), "S", "N")
        ElseIf a(0) <> "mm_quadaeva" Then
          col.OptionsColumn.AllowEdit = False
        End If
      Next
      CType(grvMatr.Columns("xx_selez"), NTSGridColumn).NTSSetParamCHK(oMenu, "Sel.", "S", "N")
      grvMatr.Columns("xxx_matric").OptionsColumn.AllowEdit = False
      grvMatr.Columns("xxx_quant").OptionsColumn.AllowEdit = False
      LeggiMatricole()
      dvMatr = New DataView(dttMatr)
      For Each col As NTSGridColumn In grvSaldi.Columns
        If col.FieldName Like "mm_q*" Then col.NTSSetParamNUM(oMenu, col.Caption, oApp.FormatQta)
      Next
      CType(grvMatr.Columns("xxx_quant"), NTSGridColumn).NTSSetParamNUM(oMenu, "Quantità", oApp.FormatQta)
      grSaldi.DataSource = dttSaldi
      grMatr.DataSource = dvMatr
      MostraMatricole()
      If dttSaldi.Rows.Count = 0 Then oApp.MsgBoxInfo(oApp.Tr(Me, 176000000000001103, "Nessuna merce in conto visione per il cliente."))
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>
  ''' The serial numbers of each approval line whose article has them that are still out: those of the line less those on
  ''' another line that names it (the caller's document left to its rows in memory, ctlPar2 with ctlPar3, when it gives
  ''' them and its key).
  ''' </summary>
  Private Sub LeggiMatricole()
    dttMatr = New DataTable("MATRICOLE")
    For Each strCol As String In astrChiave
      dttMatr.Columns.Add("xxx_" & strCol, If(strCol = "tipork" OrElse strCol = "serie", GetType(String), GetType(Integer)))
    Next
    dttMatr.Columns.Add("xxx_matric", GetType(String))
    dttMatr.Columns.Add("xxx_quant", GetType(Decimal))
    dttMatr.Columns.Add("xx_selez", GetType(String))
    If Not dttSaldi.Columns.Contains("xx_gestmatr") Then Return
    Dim dttMovmatr As DataTable = TryCast(oCallParams.ctlPar2, DataTable)
    Dim dttCorpo As DataTable = TryCast(oCallParams.ctlPar3, DataTable)
    Dim oCld As New CLD__BASE
    oCld.Init(oApp)
    For Each dtrS As DataRow In dttSaldi.Select("xx_gestmatr = 'S'")
      Dim aKey() As Object = {NTSCStr(dtrS!mm_cvtipo), NTSCInt(dtrS!mm_cvanno), NTSCStr(dtrS!mm_cvserie), NTSCInt(dtrS!mm_cvnum), NTSCInt(dtrS!mm_cvriga)}
      Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT mma_matric, mma_quant FROM movmatr WHERE codditt = @p0 AND mma_tipork = @p1 AND mma_anno = @p2" &
                                                   " AND mma_serie = @p3 AND mma_numdoc = @p4 AND mma_riga = @p5 AND NOT EXISTS (SELECT m.mma_matric FROM movmatr m" &
                                                   " INNER JOIN movmag v ON m.codditt = v.codditt AND m.mma_tipork = v.mm_tipork AND m.mma_anno = v.mm_anno" &
                                                   " AND m.mma_serie = v.mm_serie AND m.mma_numdoc = v.mm_numdoc AND m.mma_riga = v.mm_riga WHERE m.codditt = @p0" &
                                                   " AND m.mma_matric = movmatr.mma_matric AND v.mm_cvtipo = @p1 AND v.mm_cvanno = @p2 AND v.mm_cvserie = @p3" &
                                                   " AND v.mm_cvnum = @p4 AND v.mm_cvriga = @p5 AND NOT (v.mm_tipork = @p1 AND v.mm_anno = @p2 AND v.mm_serie = @p3" &
                                                   " AND v.mm_numdoc = @p4 AND v.mm_riga = @p5) AND NOT (v.mm_tipork = @p6 AND v.mm_anno = @p7 AND v.mm_serie = @p8" &
                                                   " AND v.mm_numdoc = @p9)) ORDER BY mma_matric", CLE__APP.DBTIPO.DBAZI, DittaCorrente, aKey(0), aKey(1),
                                                   aKey(2), aKey(3), aKey(4), NTSCStr(oCallParams.strTipo), oCallParams.nAnno, NTSCStr(oCallParams.strPar5), oCallParams.lPreNum)
      For Each dtrM As DataRow In dtt.Rows
        Dim strMatric As String = NTSCStr(dtrM!mma_matric)
        ' A serial number already on a row of the caller's document taken from this approval line.
        If dttMovmatr IsNot Nothing AndAlso dttCorpo IsNot Nothing AndAlso dttMovmatr.Columns.Contains("mma_matric") Then
          Dim bNelDoc As Boolean = False
          For Each dtrD As DataRow In dttMovmatr.Select("mma_matric = " & CStrSQL(strMatric))
            bNelDoc = bNelDoc OrElse dttCorpo.Select("ec_riga = " & NTSCInt(dtrD!mma_riga) & " AND ec_cvtipo = " & CStrSQL(aKey(0)) & " AND ec_cvanno = " & aKey(1) &
                                                     " AND ec_cvserie = " & CStrSQL(aKey(2)) & " AND ec_cvnum = " & aKey(3) & " AND ec_cvriga = " & aKey(4)).Length > 0
          Next
          If bNelDoc Then Continue For
        End If
        dttMatr.Rows.Add(aKey(0), aKey(1), aKey(2), aKey(3), aKey(4), strMatric, NTSCDec(dtrM!mma_quant), "N")
      Next
    Next
    dttMatr.AcceptChanges()
  End Sub

  ''' <summary>The serial numbers of the approval line focused.</summary>
  Private Sub MostraMatricole()
    If dvMatr Is Nothing Then Return
    Dim dtr As DataRow = grvSaldi.NTSGetCurrentDataRow
    If dtr Is Nothing Then
      dvMatr.RowFilter = "xxx_riga = -1"
    Else
      dvMatr.RowFilter = "xxx_tipork = " & CStrSQL(dtr!mm_cvtipo) & " AND xxx_anno = " & NTSCInt(dtr!mm_cvanno) & " AND xxx_serie = " & CStrSQL(dtr!mm_cvserie) &
                         " AND xxx_numdoc = " & NTSCInt(dtr!mm_cvnum) & " AND xxx_riga = " & NTSCInt(dtr!mm_cvriga)
    End If
  End Sub

  Public Overridable Sub grvSaldi_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvSaldi.FocusedRowChanged
    MostraMatricole()
  End Sub

  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Try
      grvSaldi.CloseEditor()
      grvSaldi.UpdateCurrentRow()
      grvMatr.CloseEditor()
      grvMatr.UpdateCurrentRow()
      Dim dttOut As DataTable = dttMatr.Clone
      For Each dtrS As DataRow In dttSaldi.Select("xx_selez = 'S' AND mm_quadaeva <> 0")
        For Each dtrM As DataRow In dttMatr.Select("xx_selez = 'S' AND xxx_tipork = " & CStrSQL(dtrS!mm_cvtipo) & " AND xxx_anno = " & NTSCInt(dtrS!mm_cvanno) &
                                                   " AND xxx_serie = " & CStrSQL(dtrS!mm_cvserie) & " AND xxx_numdoc = " & NTSCInt(dtrS!mm_cvnum) &
                                                   " AND xxx_riga = " & NTSCInt(dtrS!mm_cvriga))
          dttOut.ImportRow(dtrM)
        Next
      Next
      If dttSaldi.Select("xx_selez = 'S' AND mm_quadaeva <> 0").Length = 0 Then
        oApp.MsgBoxErr(oApp.Tr(Me, 176000000000001104, "Selezionare la merce da riportare nel documento."))
        Return
      End If
      oCallParams.ctlPar2 = dttOut
      oCallParams.bPar1 = True
      Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
