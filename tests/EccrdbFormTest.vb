Imports Xunit

''' <summary>
''' 153: the transit database window FRMECCRDB (BNECCRDB) on CLEECCRDB (166) and CLDECCRDB (565). Its module
''' (ModuliSup &H400000) is not in the licence, so CLE__APP.CanExecute stops RunChild; the tests open it
''' behind the licence check, as RunChild does next. The transit database is this one (db/settings), on the
''' server the company database is on; the objects are made by the program's own scripts.
''' </summary>
Public Class EccrdbFormTest
  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DROP VIEW IF EXISTS vendite")
    oCld.Execute("DROP VIEW IF EXISTS listinig")
    For Each strTab As String In New String() {"confx", "confy", "releasex"}
      oCld.Execute("DROP TABLE IF EXISTS " & strTab)
    Next
  End Sub

  ''' <summary>Connects to the transit database (this one) and opens the list of views/tables.</summary>
  Private Sub Connetti(ByVal frm As Object)
    frm.edServerIstanza.Text = Settings()("DB_HOST")
    frm.opAutenticazioneIDPassword.Checked = True
    frm.edLogin.Text = Settings()("DB_USER")
    frm.edPassword.Text = Settings()("DB_PASSWORD")
    frm.edDatabase.Text = Settings()("DB_NAME")
    ' The server's master database is, on the stand-in, this one (db/schema/565.sql shows its catalog as sysdatabases).
    Environment.SetEnvironmentVariable("SQLSERVER_STANDIN_NPGSQL", "Database=" & Settings()("DB_NAME"))
    Try
      frm.cmdConnetti.PerformClick()
    Finally
      Environment.SetEnvironmentVariable("SQLSERVER_STANDIN_NPGSQL", Nothing)
    End Try
    Assert.True(CBool(frm.bConnesso))
    frm.tsCrdb.SelectedTabPageIndex = 1
    Application.DoEvents()
  End Sub

  ''' <summary>Clicks the row of strNome in the grid; with bSpunta its check box is ticked with the space bar too.</summary>
  Private Function Riga(ByVal frm As Object, ByVal strNome As String, Optional ByVal bSpunta As Boolean = False) As DataRow
    Dim grid As DataGridView = frm.grCrdb
    Dim nRiga As Integer = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) NTSCStr(CType(r.DataBoundItem, DataRowView)!xx_tabella) = strNome).Index
    grid.CurrentCell = grid.Rows(nRiga).Cells("xx_sel")
    If bSpunta Then Digita(grid, " ")
    Application.DoEvents()
    Return CType(grid.Rows(nRiga).DataBoundItem, DataRowView).Row
  End Function

  ''' <summary>The dark points of the "Sel." cell of row strNome as the grid paints it, the focus on the next row (a tick adds them).</summary>
  Private Function PuntiScuri(ByVal frm As Object, ByVal strNome As String) As Integer
    Dim grid As DataGridView = frm.grCrdb
    Dim nRiga As Integer = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) NTSCStr(CType(r.DataBoundItem, DataRowView)!xx_tabella) = strNome).Index
    grid.CurrentCell = grid.Rows(nRiga + 1).Cells("xx_tabella")
    grid.ClearSelection()
    Dim rc As Rectangle = grid.GetCellDisplayRectangle(grid.Columns("xx_sel").Index, nRiga, False)
    Using bmp As New Bitmap(grid.Width, grid.Height), g As Graphics = Graphics.FromImage(bmp)
      GetType(Control).GetMethod("OnPaint", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grid, New Object() {New PaintEventArgs(g, grid.ClientRectangle)})
      Return Enumerable.Range(rc.X, rc.Width).Sum(Function(x) Enumerable.Range(rc.Y, rc.Height).Count(Function(y) bmp.GetPixel(x, y).GetBrightness < 0.3))
    End Using
  End Function

  ''' <summary>
  ''' "Sel.": a row the screen selects ("S") shows its tick, drawn over the screen's colours of the row, and the space bar clears
  ''' it ("N", no tick), so the object is left out of Crea.
  ''' </summary>
  <Fact>
  Public Sub Sel_SpuntaDelProgramma_MostrataETolta()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMECCRDB, host)
      Try
        Connetti(frm)
        Dim nSpuntata As Integer = PuntiScuri(frm, "artico")
        Dim dr As DataRow = Riga(frm, "artico", True)
        Assert.True(PuntiScuri(frm, "artico") < nSpuntata)
        Assert.Equal("N", NTSCStr(dr!xx_sel))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbCrea_TabelleEVistaSpuntate_CreateConGliScriptDelProgramma()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMECCRDB, host)
      Try
        Connetti(frm)
        ' The new tables (confx, releasex) come ticked; the views are unticked with the toolbar and one ticked.
        frm.tlbDeselViste.PerformClick()
        Dim drVendite As DataRow = Riga(frm, "vendite", True)
        Dim drConfx As DataRow = Riga(frm, "confx")
        Dim drReleasex As DataRow = Riga(frm, "releasex")
        ' The transit tables already there (db/schema/615.sql) are known as existing: not ticked.
        Assert.Equal("S", NTSCStr(Riga(frm, "anagrax")!xx_exist))
        Assert.Equal({"confx", "releasex", "vendite"}, CType(frm.dttCrdb, DataTable).Select("xx_sel = 'S'").Select(Function(r) NTSCStr(r!xx_tabella)).OrderBy(Function(x) x))
        frm.tlbCrea.PerformClick()
        For Each dr As DataRow In New DataRow() {drConfx, drReleasex, drVendite}
          Assert.Equal("", NTSCStr(dr!xx_errore))       ' not red
          Assert.Equal("S", NTSCStr(dr!xx_exist))
        Next
        Assert.Equal(2, oCld.OpenRecordset("SELECT table_name FROM information_schema.tables WHERE table_name IN ('confx', 'releasex') AND table_type = 'BASE TABLE'").Rows.Count)
        Assert.Equal(1, oCld.OpenRecordset("SELECT table_name FROM information_schema.views WHERE table_name = 'vendite'").Rows.Count)
        ' The defaults (ALTER TABLE .. ADD CONSTRAINT .. DEFAULT .. FOR), the descriptions and releasex's first row.
        oCld.Execute("INSERT INTO confx (cf_progr) VALUES (7)")
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT codditt, cf_libnum03, col_description('confx'::regclass, 2) AS xx_descr FROM confx")
        Assert.Equal("PROVA", NTSCStr(dtt.Rows(0)!codditt))
        Assert.Equal(0, NTSCInt(dtt.Rows(0)!cf_libnum03))
        Assert.Equal("Progressivo", NTSCStr(dtt.Rows(0)!xx_descr))
        Assert.Equal(4, NTSCInt(oCld.OpenRecordset("SELECT rel_minor FROM releasex").Rows(0)!rel_minor))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The view of the price lists (listinig), its script reading the lists' web flag tablist.tb_webvis, is created.</summary>
  <Fact>
  Public Sub TlbCrea_VistaListinig_Creata()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMECCRDB, host)
      Try
        Connetti(frm)
        frm.tlbDeselViste.PerformClick()
        ' Ticked in its row (far down the grid, where the grid stand-in's space bar doesn't reach it).
        Dim dr As DataRow = Riga(frm, "listinig")
        dr!xx_sel = "S"
        frm.tlbCrea.PerformClick()
        Assert.Equal("", NTSCStr(dr!xx_errore))
        Assert.Equal("S", NTSCStr(dr!xx_exist))
        Assert.Equal(1, oCld.OpenRecordset("SELECT table_name FROM information_schema.views WHERE table_name = 'listinig'").Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbCrea_ScriptDiAltraTabella_NonCrea()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMECCRDB, host)
      Try
        Connetti(frm)
        frm.tlbDeselViste.PerformClick()
        Dim drConfx As DataRow = Riga(frm, "confx")
        frm.edScript.Text = CStr(frm.edScript.Text).Replace("[confx]", "[confy]")
        frm.tlbCrea.PerformClick()
        Assert.Contains("confx", NTSCStr(drConfx("xx_errore")))
        Assert.Equal("N", NTSCStr(drConfx("xx_exist")))
        Assert.Equal(0, oCld.OpenRecordset("SELECT table_name FROM information_schema.tables WHERE table_name IN ('confx', 'confy')").Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Connetti to a transit database not there yet (the server reached through master), Crea makes it (on the stand-in a
  ''' schema of the company's database), then Crea makes every view and table of the program's scripts in it, the views
  ''' reading the company's rows; the company's own tables stay as they are.
  ''' </summary>
  <Fact>
  Public Sub CmdCrea_DatabaseDiTransito_VisteSulleTabelleDellaDitta()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DROP SCHEMA IF EXISTS ectransito CASCADE")
    oCld.ExecutePar("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga = 9779", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_webvis) VALUES (@p0, 9779, 'WEB 79', 'S')", CLE__APP.DBTIPO.DBAZI, Ditta)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMECCRDB, host)
      Try
        frm.edServerIstanza.Text = Settings()("DB_HOST")
        frm.opAutenticazioneIDPassword.Checked = True
        frm.edLogin.Text = Settings()("DB_USER")
        frm.edPassword.Text = Settings()("DB_PASSWORD")
        frm.edDatabase.Text = "EcTransito"
        frm.cmdConnetti.PerformClick()
        Assert.False(CBool(frm.bConnesso))
        frm.cmdCrea.PerformClick()
        Assert.True(CBool(frm.bConnesso))
        frm.tsCrdb.SelectedTabPageIndex = 1
        Application.DoEvents()
        frm.tlbCrea.PerformClick()
        Assert.Contains("create tutte correttamente", op.lstTesti.Last())
        Dim dtt As DataTable = frm.dttCrdb
        Assert.Equal(dtt.Rows.Count, oCld.OpenRecordset("SELECT table_name FROM information_schema.tables WHERE table_schema = 'ectransito'").Rows.Count)
        Assert.Equal("WEB 79", NTSCStr(oCld.OpenRecordset("SELECT tb_desmaga FROM ectransito.tabmaga WHERE tb_codmaga = 9779").Rows(0)!tb_desmaga))
        Assert.Equal(1, oCld.OpenRecordset("SELECT tablename FROM pg_tables WHERE schemaname = 'public' AND tablename = 'tabmaga'").Rows.Count)
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DROP SCHEMA IF EXISTS ectransito CASCADE")
        oCld.ExecutePar("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga = 9779", CLE__APP.DBTIPO.DBAZI, Ditta)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub CmdConnetti_SenzaServer_NonConnette()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      ' The licence stays in force: the start's path refuses the program.
      Dim oMenu As New CLE__MENU
      oMenu.Init(NuovaApp())
      Assert.False(oMenu.RunChild("SytaVan", "FRMECCRDB", "", Ditta, "", "BNECCRDB", Nothing, "", False, True))
      Dim frm As Object = ApriDietroLicenza(New FRMECCRDB, host)
      Try
        frm.edServerIstanza.Text = ""
        frm.edDatabase.Text = Settings()("DB_NAME")
        frm.cmdConnetti.PerformClick()
        Assert.False(CBool(frm.bConnesso))
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The views Crea made in a new transit database read, after Disconnetti and Connetti, as the program's own (not
  ''' "pers./obsoleto"), and ticked again (Seleziona viste) are made again by Crea.
  ''' </summary>
  <Fact>
  Public Sub CmdConnetti_DiNuovo_VisteStandardRicreabili()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DROP SCHEMA IF EXISTS ectransito CASCADE")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMECCRDB, host)
      Try
        frm.edServerIstanza.Text = Settings()("DB_HOST")
        frm.opAutenticazioneIDPassword.Checked = True
        frm.edLogin.Text = Settings()("DB_USER")
        frm.edPassword.Text = Settings()("DB_PASSWORD")
        frm.edDatabase.Text = "EcTransito"
        frm.cmdConnetti.PerformClick()
        frm.cmdCrea.PerformClick()
        frm.tsCrdb.SelectedTabPageIndex = 1
        Application.DoEvents()
        frm.tlbCrea.PerformClick()
        Assert.Contains("create tutte correttamente", op.lstTesti.Last())
        frm.cmdDisconetti.PerformClick()
        frm.tsCrdb.SelectedTabPageIndex = 0
        frm.cmdConnetti.PerformClick()
        Assert.Equal(1, CInt(frm.tsCrdb.SelectedTabPageIndex))
        Application.DoEvents()
        Assert.Empty(CType(frm.dttCrdb, DataTable).Select("xx_vista = 'S' AND (xx_exist <> 'S' OR xx_pers = True)"))
        frm.tlbSelezionaViste.PerformClick()
        frm.tlbCrea.PerformClick()
        Assert.Contains("create tutte correttamente", op.lstTesti.Last())
        Assert.Empty(CType(frm.dttCrdb, DataTable).Select("xx_errore <> ''"))
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DROP SCHEMA IF EXISTS ectransito CASCADE")
      End Try
    End Using
  End Sub
End Class
