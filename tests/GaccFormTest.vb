Imports Xunit

''' <summary>061: the menu access window FRM__GACC (BN__GACC) on CLE__GACC (348) and CLD__GACC (347), opened through RunChild.</summary>
Public Class GaccFormTest
  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO operat (opnome, opgruppo) VALUES ('ZZGACC', 9061)")
    oCld.Execute("INSERT INTO menupop (mnlivello, mnliv1, mnliv2, mnliv3, mndescr, mnprogr, mnparam, mnlungdescr) VALUES (3, 1, 1, 9061, 'Prova accessi', 'BN__ZZGACC', 'FRM__ZZGACC', 2)")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM accopeu WHERE mnou_opnome LIKE 'ZZ%'")
    oCld.Execute("DELETE FROM operat WHERE opnome = 'ZZGACC'")
    oCld.Execute("DELETE FROM menupop WHERE mnprogr = 'BN__ZZGACC'")
  End Sub

  ''' <summary>As FormHost.ApriForm, with the operator's group that the start takes from CLD__MENU.CheckOperatore (the screen is for administrators).</summary>
  Private Function Apri(ByRef host As Form) As Object
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim strDb As String = "", strGruppo As String = "", nLingua As Integer, strUserDb As String = "", strPwdDb As String = "", nCodGruppo As Integer
    NuovoMenu(oApp).CheckOperatore(Operatore, Password, strDb, strGruppo, nLingua, strUserDb, strPwdDb, nCodGruppo)
    oApp.User.Gruppo = strGruppo
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    host = New Form
    Dim pn As New Panel With {.Dock = DockStyle.Fill}
    host.Controls.Add(pn)
    host.Show()
    Assert.True(oMenu.RunChild("SytaVan", "FRM__GACC", "", Ditta, "", "BN__GACC", Nothing, "", False, True, 0, pn))
    Application.DoEvents()
    Assert.Equal(1, pn.Controls.Count)
    Return pn.Controls(0)
  End Function

  ''' <summary>Filters operator strOp (the box, left changed, rebuilds the tree; the button "Aggiorna menu" is hidden) and selects the test's program; Nothing when the tree lacks it.</summary>
  Private Function Seleziona(ByVal frm As Object, ByVal strOp As String) As TreeNode
    frm.edFiltro.Text = strOp
    frm.edFiltro_ValidatedAndChanged(frm.edFiltro, EventArgs.Empty)
    Dim tr As TreeView = frm.trGacc
    Dim n As TreeNode = Nodo(tr.Nodes, "BN__ZZGACC")
    If n IsNot Nothing Then tr.SelectedNode = n
    Return n
  End Function

  ''' <summary>The node of program strProgr (its Tag) in the tree, at any level.</summary>
  Private Function Nodo(ByVal nodi As TreeNodeCollection, ByVal strProgr As String) As TreeNode
    For Each n As TreeNode In nodi
      If NTSCStr(n.Tag) = strProgr Then Return n
      Dim nFiglio As TreeNode = Nodo(n.Nodes, strProgr)
      If nFiglio IsNot Nothing Then Return nFiglio
    Next
    Return Nothing
  End Function

  ''' <summary>
  ''' The tree that CreaTreeview builds from the menu's levels 1 to 3 (db/rows.sql) has each program under
  ''' its own heading, Tabelle > Magazzino > the stores, not every one under Tabelle generali.
  ''' </summary>
  <Fact>
  Public Sub Albero_OgniProgrammaSottoLaSuaVoce()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim tr As TreeView = frm.trGacc
        Assert.Equal("Tabelle\Tabelle generali\Prova accessi", Seleziona(frm, "ZZGACC").FullPath)
        Assert.Equal("Tabelle\Magazzino\Magazzini/depositi/terzisti", Nodo(tr.Nodes, "BNMGMAGA").FullPath)
        Assert.Equal("Tabelle\CRM\Attività CRM", Nodo(tr.Nodes, "BNCRCRAC").FullPath)
        Assert.Equal(1, tr.Nodes.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub BloccaSbloccaOperat_ScriveAccopeu()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        ' The tree's images (open_treeview.gif, materia_prima.gif of BNImages) are loaded without an error box.
        Assert.Empty(op.lstTesti)
        Dim nodo As TreeNode = Seleziona(frm, "ZZGACC")
        Assert.Equal("BN__ZZGACC", nodo.Tag)
        frm.cmdBloccaSbloccaOperat.PerformClick()
        Assert.Equal("N", NTSCStr(oCld.OpenRecordset("SELECT mnou_abilit FROM accopeu WHERE mnou_opnome = 'ZZGACC' AND mnou_nomprog = 'BN__ZZGACC'").Rows(0)(0)))
        ' The tree read again shows the block ("!", red).
        nodo = Seleziona(frm, "ZZGACC")
        Assert.StartsWith("!", nodo.Text)
        frm.cmdBloccaSbloccaOperat.PerformClick()
        Assert.Equal("S", NTSCStr(oCld.OpenRecordset("SELECT mnou_abilit FROM accopeu WHERE mnou_opnome = 'ZZGACC' AND mnou_nomprog = 'BN__ZZGACC'").Rows(0)(0)))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub OperatoreInesistente_NessunAlberoNeBlocco()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleGacc, CLE__GACC).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Assert.Null(Seleziona(frm, "ZZNESSUNO"))
        Assert.Contains(lstMsg, Function(s) s.Contains("ZZNESSUNO") AndAlso s.Contains("inesistente"))
        ' Blocking for all operators ("*") is refused by the screen before the entity is asked.
        Dim nodo As TreeNode = Seleziona(frm, "*")
        frm.cmdBloccaSbloccaOperat.PerformClick()
        Assert.Equal(0, oCld.OpenRecordset("SELECT * FROM accopeu WHERE mnou_nomprog = 'BN__ZZGACC'").Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Per gruppo operatore/ruolo, F5 on Filtro: the roles' zoom (ZOOMORUOLIPERAT) lists the roles of RUOLI with their
  ''' group, and the role picked goes into the filter, whose group's tree is built (the test's program in it).
  ''' </summary>
  <Fact>
  Public Sub Filtro_F5PerRuolo_RuoloDalloZoom()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM ruoli WHERE ru_codruol = 'ZZRUOLO'")
    oCld.Execute("INSERT INTO ruoli (ru_codruol, ru_gruppo) VALUES ('ZZRUOLO', 9061)")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        frm.cbModo.SelectedValue = 2
        Application.DoEvents()
        frm.edFiltro.Focus()
        Using z As New SceltaDaZoom("ru_codruol", "ZZRUOLO")
          PremiTasto(frm.edFiltro, Keys.F5)
          Assert.Contains("ZZRUOLO", z.lstCodici)
        End Using
        Assert.Equal("ZZRUOLO", NTSCStr(frm.edFiltro.Text))
        Assert.Empty(op.lstTesti)
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM ruoli WHERE ru_codruol = 'ZZRUOLO'")
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' "Accesso per Operatore" on the test's program: the operator enabled shows ticked; his tick clicked
  ''' off and Conferma writes "N" in accopeu (Mono's check column showed and wrote True/False: "Abilitazione True non ammessa").
  ''' The tick is drawn (Mono drew every "S" box blank), and gone once clicked off.
  ''' </summary>
  <Fact>
  Public Sub AccessoPerOperatore_TolgoLaSpunta_ScriveN()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim bSpuntato As Boolean = False
    Dim tmr As New Timer With {.Interval = 150}
    AddHandler tmr.Tick, Sub()
                           Dim frmDlg As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) TypeOf f Is FRM__GMEM AndAlso f.Visible)
                           If frmDlg Is Nothing Then Return
                           tmr.Stop()
                           Dim grid As DataGridView = frmDlg.Controls.OfType(Of DataGridView).Single
                           Dim nRiga As Integer = grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) NTSCStr(r.Cells("codice").Value) = "ZZGACC").Index
                           Dim rc As Rectangle = grid.GetCellDisplayRectangle(1, nRiga, False)
                           Dim nPrima As Integer = TrattiScuri(grid, rc)
                           Clicca(grid, rc.Left + 40, rc.Top + 10)
                           bSpuntato = CBool(grid.Rows(nRiga).Cells("xx_abilit").FormattedValue) AndAlso nPrima > TrattiScuri(grid, rc) + 3
                           Dim cmd As Button = frmDlg.Controls.OfType(Of FlowLayoutPanel).Single.Controls.OfType(Of Button).Single(Function(b) b.Text = "Conferma")
                           Clicca(cmd, 10)
                           If frmDlg.Visible Then frmDlg.Close()
                         End Sub
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Seleziona(frm, "ZZGACC")
        tmr.Start()
        frm.cmdOperatore.PerformClick()
        Assert.True(bSpuntato)
        Assert.Empty(op.lstTesti)
        Assert.Equal("N", NTSCStr(oCld.OpenRecordset("SELECT mnou_abilit FROM accopeu WHERE mnou_opnome = 'ZZGACC' AND mnou_nomprog = 'BN__ZZGACC'").Rows(0)(0)))
      Finally
        tmr.Dispose()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The dark pixels that grid draws inside the check box in the middle of cell rc (its tick's).</summary>
  Private Function TrattiScuri(ByVal grid As DataGridView, ByVal rc As Rectangle) As Integer
    Using bmp As New Bitmap(grid.Width, grid.Height)
      grid.DrawToBitmap(bmp, New Rectangle(0, 0, grid.Width, grid.Height))
      Dim xC As Integer = rc.Left + rc.Width \ 2, yC As Integer = rc.Top + rc.Height \ 2
      Return Enumerable.Range(xC - 4, 9).Sum(Function(x) Enumerable.Range(yC - 4, 9).Count(Function(y) bmp.GetPixel(x, y).GetBrightness < 0.4))
    End Using
  End Function
End Class
