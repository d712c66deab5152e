''' <summary>
''' The free goods that the promotions applied give, proposed before they become rows (MostraPropostaOmaggi of 141
''' FRMVEBOLL, _T, 074 FRMORGSOR, _T, and the totals of 201 FRMREGSRE). The caller gives in ctlPar1 its entity's dttOmaggi:
''' the document entity's (267 CLELBMENU.CalcolaOmaggiDaPromozioni: codrepr, codart, quant, descr, xx_sel as the option
''' OmaggiDesel proposes it) or the point of sale's (455: xx_codrepr, ec_codart, ec_quant, ec_descr, without xx_sel). Each
''' gift is ticked to be taken. Conferma leaves in the table the gifts ticked (xx_sel S, the others N; a table without
''' xx_sel keeps only those ticked), which the caller's AggiungiArticoliOmaggio then adds, and sets bPar1; Annulla leaves
''' the table as it came and bPar1 False.
''' </summary>
Public Class FRMMGOMGP
  Inherits FRM__CHIL

  Public dttOmaggi As DataTable
  ''' <summary>The ticks shown, one a gift (a copy: the caller's table changes only on Conferma).</summary>
  Public dttProposta As DataTable
  Public dcProposta As New BindingSource
  Public grOmaggi As NTSGrid
  Public grvOmaggi As NTSGridView
  Public WithEvents cmdConferma As NTSButton
  Public WithEvents cmdAnnulla As NTSButton

  Public Sub New()
    MyBase.New()
    Name = "FRMMGOMGP"
    Text = "Proposta omaggi"
    StartPosition = FormStartPosition.CenterParent
    MinimizeBox = False
    grOmaggi = New NTSGrid With {.Name = "grOmaggi", .Dock = DockStyle.Fill}
    grvOmaggi = New NTSGridView With {.Name = "grvOmaggi"}
    grOmaggi.MainView = grvOmaggi
    grOmaggi.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {grvOmaggi})
    grvOmaggi.GridControl = grOmaggi
    For Each c As String() In New String()() {New String() {"xx_sel", "Omaggio"}, New String() {"xx_codart", "Articolo"},
                                              New String() {"xx_descr", "Descrizione"}, New String() {"xx_quant", "Quantità"},
                                              New String() {"xx_codrepr", "Promozione"}}
      grvOmaggi.Columns.Add(New NTSGridColumn With {.Name = c(0), .FieldName = c(0), .Caption = c(1), .Visible = True})
    Next
    grvOmaggi.NTSAllowInsert = False
    grvOmaggi.NTSAllowUpdate = True
    grvOmaggi.NTSAllowDelete = False
    Dim pnBottoni As New NTSPanel With {.Dock = DockStyle.Bottom, .Height = 36}
    cmdConferma = New NTSButton With {.Name = "cmdConferma", .Text = "&Conferma"}
    cmdAnnulla = New NTSButton With {.Name = "cmdAnnulla", .Text = "A&nnulla"}
    cmdConferma.SetBounds(8, 5, 90, 26)
    cmdAnnulla.SetBounds(104, 5, 90, 26)
    pnBottoni.Controls.AddRange(New Control() {cmdConferma, cmdAnnulla})
    Controls.Add(grOmaggi)
    Controls.Add(pnBottoni)
    ClientSize = New Size(560, 260)
  End Sub

  ''' <summary>The column of dttOmaggi holding strDato (codart, descr, quant, codrepr) in either shape of the table.</summary>
  Private Function Colonna(ByVal strDato As String) As String
    For Each strCol As String In New String() {strDato, "ec_" & strDato, "xx_" & strDato}
      If dttOmaggi.Columns.Contains(strCol) Then Return strCol
    Next
    Return ""
  End Function

  ''' <summary>The gifts of the caller's table (ctlPar1), each ticked as its xx_sel says (all when it has none); False without it.</summary>
  Public Overrides Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
    If Not MyBase.Init(Menu, Param, Ditta, SharedControls) Then Return False
    If Param Is Nothing OrElse TypeOf Param.ctlPar1 IsNot DataTable Then Return False
    dttOmaggi = DirectCast(Param.ctlPar1, DataTable)
    Param.bPar1 = False
    dttProposta = New DataTable("PROPOSTA")
    dttProposta.Columns.Add("xx_sel", GetType(String))
    dttProposta.Columns.Add("xx_codart", GetType(String))
    dttProposta.Columns.Add("xx_descr", GetType(String))
    dttProposta.Columns.Add("xx_quant", GetType(Decimal))
    dttProposta.Columns.Add("xx_codrepr", GetType(String))
    For Each dtr As DataRow In dttOmaggi.Select()
      Dim aVal As New List(Of Object)
      aVal.Add(If(dttOmaggi.Columns.Contains("xx_sel") AndAlso NTSCStr(dtr!xx_sel) = "N", "N", "S"))
      For Each strDato As String In New String() {"codart", "descr", "quant", "codrepr"}
        aVal.Add(If(Colonna(strDato) = "", DBNull.Value, dtr(Colonna(strDato))))
      Next
      dttProposta.Rows.Add(aVal.ToArray)
    Next
    dttProposta.AcceptChanges()
    grvOmaggi.NTSSetParam(oMenu, oApp.Tr(Me, 176000000000001201, "Omaggi proposti"))
    DirectCast(grvOmaggi.Columns("xx_sel"), NTSGridColumn).NTSSetParamCHK(oMenu, oApp.Tr(Me, 176000000000001202, "Omaggio"), "S", "N")
    For Each strCol As String In New String() {"xx_codart", "xx_descr", "xx_quant", "xx_codrepr"}
      DirectCast(grvOmaggi.Columns(strCol), NTSGridColumn).Enabled = False
    Next
    dcProposta.DataSource = dttProposta
    grOmaggi.DataSource = dcProposta
    Return True
  End Function

  ''' <summary>The gifts ticked stay to be added (xx_sel, or the others taken out of a table without it).</summary>
  Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConferma.Click
    Try
      grvOmaggi.NTSSalvaCella()
      dcProposta.EndEdit()
      Dim aOmaggi() As DataRow = dttOmaggi.Select()
      For i As Integer = aOmaggi.Length - 1 To 0 Step -1
        Dim bPreso As Boolean = NTSCStr(dttProposta.Rows(i)!xx_sel) = "S"
        If dttOmaggi.Columns.Contains("xx_sel") Then
          aOmaggi(i)!xx_sel = If(bPreso, "S", "N")
        ElseIf Not bPreso Then
          dttOmaggi.Rows.Remove(aOmaggi(i))
        End If
      Next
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
