Imports Xunit

''' <summary>
''' 153: the transit database window FRMECCRDB (BNECCRDB) on CLEECCRDB (166) and CLDECCRDB (565). Its module
''' (ModuliSup &H400000) is not in the licence, so CLE__APP.CanExecute stops RunChild; the tests open it
''' behind the licence check, as RunChild does next. The transit database is this one (sytavan).
''' </summary>
Public Class EccrdbFormTest
  Private Const SCRIPT_CONFX As String = "CREATE TABLE [dbo].[confx] ([codditt] [varchar](12) NOT NULL, [cf_progr] [int] NOT NULL)"

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.Execute("DROP TABLE IF EXISTS confx")
    Return oCld
  End Function

  ''' <summary>Connects to the transit database (this one), opens the list of views/tables and leaves only confx selected, with strScript as its script.</summary>
  Private Function ConnettiEScegliConfx(ByVal frm As Object, ByVal strScript As String) As DataRow
    frm.edServerIstanza.Text = "127.0.0.1"
    frm.opAutenticazioneIDPassword.Checked = True
    frm.edLogin.Text = "sytavan"
    frm.edPassword.Text = "sytavan"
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
    Dim dtt As DataTable = frm.dttCrdb
    Dim drConfx As DataRow = Nothing
    For i As Integer = 0 To dtt.Rows.Count - 1
      dtt.Rows(i)("xx_sel") = If(NTSCStr(dtt.Rows(i)("xx_tabella")) = "confx", "S", "N")
      If NTSCStr(dtt.Rows(i)("xx_tabella")) = "confx" Then drConfx = dtt.Rows(i) : frm.grvCrdb.FocusedRowHandle = i
    Next
    Application.DoEvents()
    frm.edScript.Text = strScript
    Return drConfx
  End Function

  <Fact>
  Public Sub TlbCrea_TabellaScelta_CreataNelDatabaseDiTransito()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMECCRDB, host)
      Try
        Dim drConfx As DataRow = ConnettiEScegliConfx(frm, SCRIPT_CONFX)
        frm.tlbCrea.PerformClick()
        Assert.Equal("S", NTSCStr(drConfx("xx_exist")))
        Assert.Equal(1, oCld.OpenRecordset("SELECT table_name FROM information_schema.tables WHERE table_name = 'confx'").Rows.Count)
        oCld.Execute("INSERT INTO confx (codditt, cf_progr) VALUES ('DEMO', 7)")
        Assert.Equal(7, NTSCInt(oCld.OpenRecordset("SELECT cf_progr FROM confx WHERE codditt = 'DEMO'").Rows(0)!cf_progr))
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DROP TABLE IF EXISTS confx")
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
        Dim drConfx As DataRow = ConnettiEScegliConfx(frm, SCRIPT_CONFX.Replace("[confx]", "[confy]"))
        frm.tlbCrea.PerformClick()
        Assert.Contains("confx", NTSCStr(drConfx("xx_errore")))
        Assert.Equal("N", NTSCStr(drConfx("xx_exist")))
        Assert.Equal(0, oCld.OpenRecordset("SELECT table_name FROM information_schema.tables WHERE table_name IN ('confx', 'confy')").Rows.Count)
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DROP TABLE IF EXISTS confx")
        oCld.Execute("DROP TABLE IF EXISTS confy")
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
End Class
