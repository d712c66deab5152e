''' <summary>
''' The choice of a pick list (movlist) whose lines become rows of the open document or order (the "Da lista" button of
''' 141 FRMVEBOLL, _T, _F, 074 FRMORGSOR, _T, _F and 201 FRMREGSRE, which hand the number to the entity's ImportaDaLista).
''' The caller gives in its CLE__CLDP dPar1 the document's warehouse, dPar2 0. The lists are shown with their lines and
''' quantities; the lines of the focused list with the article's description and its stock in that warehouse (artpro).
''' Conferma gives back dPar2 the list and bPar1 set when the rows already in the document are to be deleted first;
''' Annulla leaves dPar2 at 0 (no list).
''' </summary>
Public Class FRMMGSELI
  Inherits FRM__CHIL

  Public nMagaz As Integer = 0
  Public oCld As CLD__BASE
  Public dttListe As DataTable
  Public dttRighe As DataTable
  Public grListe As NTSGrid
  Public WithEvents grvListe As NTSGridView
  Public grRighe As NTSGrid
  Public grvRighe As NTSGridView
  Public ckCancellaRighe As NTSCheckBox
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRMMGSELI"
    Text = "Selezione lista"
    StartPosition = FormStartPosition.CenterParent
    MinimizeBox = False
    grListe = Griglia("grListe", grvListe, New String()() {New String() {"ml_numlist", "Lista"}, New String() {"xx_righe", "Righe"},
                                                          New String() {"xx_quant", "Quantità totale"}})
    grListe.Dock = DockStyle.Top
    grListe.Height = 150
    grRighe = Griglia("grRighe", grvRighe, New String()() {New String() {"ml_riga", "Riga"}, New String() {"ml_codart", "Articolo"},
                                                          New String() {"xx_codart", "Descrizione"}, New String() {"ml_quant", "Quantità"},
                                                          New String() {"xx_esist", "Esistenza magazzino"}})
    grRighe.Dock = DockStyle.Fill
    Dim pnBottoni As New NTSPanel With {.Dock = DockStyle.Bottom, .Height = 36}
    ckCancellaRighe = New NTSCheckBox With {.Name = "ckCancellaRighe", .Text = "Cancella le righe già presenti nel documento"}
    ckCancellaRighe.SetBounds(8, 8, 300, 20)
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "&Conferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(316, 5, 90, 26)
    cmdAnnulla.SetBounds(412, 5, 90, 26)
    pnBottoni.Controls.AddRange(New Control() {ckCancellaRighe, cmdConferma, cmdAnnulla})
    Controls.Add(grRighe)
    Controls.Add(grListe)
    Controls.Add(pnBottoni)
    ClientSize = New Size(520, 400)
  End Sub

  Private Shared Function Griglia(ByVal strNome As String, ByRef grv As NTSGridView, ByVal aColonne As String()()) As NTSGrid
    Dim gr As New NTSGrid With {.Name = strNome}
    grv = New NTSGridView With {.Name = "grv" & strNome.Substring(2)}
    gr.MainView = grv
    gr.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {grv})
    grv.GridControl = gr
    For Each c As String() In aColonne
      grv.Columns.Add(New NTSGridColumn With {.Name = c(0), .FieldName = c(0), .Caption = c(1), .Visible = True})
    Next
    grv.NTSAllowInsert = False
    grv.NTSAllowUpdate = False
    grv.NTSAllowDelete = False
    Return gr
  End Function

  ''' <summary>The company's pick lists, the first one's lines shown, against the caller's warehouse (dPar1).</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) Then Return False
    If Param Is Nothing Then Return False
    nMagaz = NTSCInt(Param.dPar1)
    Param.dPar2 = 0
    oCld = New CLD__BASE
    oCld.Init(oApp)
    dttListe = oCld.OpenRecordsetPar("SELECT ml_numlist, COUNT(*) AS xx_righe, SUM(ml_quant) AS xx_quant FROM movlist WHERE codditt = @p0 GROUP BY ml_numlist ORDER BY ml_numlist",
                                     CLE__APP.DBTIPO.DBAZI, DittaCorrente)
    grvListe.NTSSetParam(oMenu, oApp.Tr(Me, 176000000000000301, "Liste"))
    grvRighe.NTSSetParam(oMenu, oApp.Tr(Me, 176000000000000302, "Righe della lista"))
    grvRighe.Columns("xx_esist").Caption = oApp.Tr(Me, 176000000000000303, "Esistenza mag. |" & nMagaz & "|")
    grListe.DataSource = dttListe
    MostraRighe()
    Return True
  End Function

  Private Sub grvListe_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvListe.FocusedRowChanged
    Try
      MostraRighe()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  ''' <summary>The lines of the focused list, each with its article's description and stock in the warehouse.</summary>
  Public Overridable Sub MostraRighe()
    If oCld Is Nothing Then Return
    Dim dtr As DataRow = grvListe.NTSGetCurrentDataRow
    dttRighe = oCld.OpenRecordsetPar("SELECT movlist.ml_riga, movlist.ml_codart, artico.ar_descr AS xx_codart, movlist.ml_quant," &
      " (SELECT COALESCE(SUM(ap_esist), 0) FROM artpro WHERE artpro.codditt = movlist.codditt AND artpro.ap_codart = movlist.ml_codart AND artpro.ap_magaz = @p2) AS xx_esist" &
      " FROM movlist LEFT JOIN artico ON movlist.codditt = artico.codditt AND movlist.ml_codart = artico.ar_codart" &
      " WHERE movlist.codditt = @p0 AND movlist.ml_numlist = @p1 ORDER BY movlist.ml_riga",
      CLE__APP.DBTIPO.DBAZI, DittaCorrente, If(dtr Is Nothing, -1, NTSCInt(dtr!ml_numlist)), nMagaz)
    grRighe.DataSource = dttRighe
  End Sub

  ''' <summary>The focused list and the choice to delete the document's rows first go back to the caller.</summary>
  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Try
      Dim dtr As DataRow = grvListe.NTSGetCurrentDataRow
      If dtr Is Nothing Then
        oApp.MsgBoxErr(oApp.Tr(Me, 176000000000000304, "Selezionare la lista da cui prendere le righe."))
        Return
      End If
      oCallParams.dPar2 = NTSCInt(dtr!ml_numlist)
      oCallParams.bPar1 = ckCancellaRighe.Checked
      Close()
    Catch ex As Exception
      GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    End Try
  End Sub

  Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAnnulla.Click
    Close()
  End Sub
End Class
