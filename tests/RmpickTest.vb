Imports Xunit

''' <summary>
''' 055: the picking of a picking list on the handheld (CLERMPICK on 216 CLDRMPICK), as its screen
''' joins it: created by NTSIstanziaDll, Init with the common entity, InitExt (which creates the
''' document entity CLEVEBOLL); a list made by the test is opened, a quantity checked on its row and
''' the picking suspended: the checked quantity and the states are read back from the tables.
''' </summary>
Public Class RmpickTest
  Private Const IdPick As Integer = 905501
  Private Const Udc As String = "-905501"
  Private lstMsg As New List(Of String)
  Private oCle As CLERMPICK
  Private c As CLD__BASE

  Private Sub Pulisci()
    c.ExecutePar("DELETE FROM tabpick WHERE codditt = 'DEMO' AND tb_codpick = @p0", CLE__APP.DBTIPO.DBAZI, IdPick)
    c.ExecutePar("DELETE FROM testpic WHERE codditt = 'DEMO' AND tp_idpick = @p0", CLE__APP.DBTIPO.DBAZI, IdPick)
    c.ExecutePar("DELETE FROM movpic WHERE codditt = 'DEMO' AND mp_idpick = @p0", CLE__APP.DBTIPO.DBAZI, IdPick)
    c.Execute("DELETE FROM testprb WHERE codditt = 'DEMO' AND tm_tipork = 'W' AND tm_anno = 2091 AND tm_serie = 'P' AND tm_numdoc = 55")
    c.Execute("DELETE FROM movprb WHERE codditt = 'DEMO' AND mm_tipork = 'W' AND mm_anno = 2091 AND mm_serie = 'P' AND mm_numdoc = 55")
    c.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'ART055'")
    c.ExecutePar("DELETE FROM mpallet WHERE codditt = 'DEMO' AND mp_idpall = @p0", CLE__APP.DBTIPO.DBAZI, Udc)
    c.Execute("DELETE FROM lotcprotc WHERE codditt = 'DEMO' AND apt_codart = 'ART055'")
    c.Execute("DELETE FROM anaubic WHERE codditt = 'DEMO' AND au_ubicaz LIKE 'U145%'")
    c.Execute("DELETE FROM testprb WHERE codditt = 'ZZ145'")
  End Sub

  ''' <summary>The entity as its screen makes it, and a list of one note row of 5 ART055 to pick.</summary>
  Private Sub Prepara()
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim oEnt As Object = Nothing
    Dim strErr As String = ""
    Assert.True(CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNRMPICK", "BERMPICK", oEnt, strErr), strErr)
    oCle = DirectCast(oEnt, CLERMPICK)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""))
    oCle.PassaDitta(oApp.Ditta)
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
    Assert.NotNull(oCle.oCleBoll)
    c = oCle.oCldPick
    Pulisci()
    c.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_gesubic) VALUES ('DEMO', 'ART055', 'Articolo picking', 'PZ', 'N')")
    c.ExecutePar("INSERT INTO tabpick (codditt, tb_codpick, tb_chiuso, tb_opnomest) VALUES ('DEMO', @p0, 'G', ' ')", CLE__APP.DBTIPO.DBAZI, IdPick)
    c.Execute("INSERT INTO testprb (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_magaz, tm_vistato) VALUES ('DEMO', 'W', 2091, 'P', 55, 0, 1, ' ')")
    c.Execute("INSERT INTO movprb (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_quant, mm_magaz, mm_descr) VALUES ('DEMO', 'W', 2091, 'P', 55, 1, 'ART055', 5, 1, 'Articolo picking')")
    c.ExecutePar("INSERT INTO testpic (codditt, tp_idpick, tp_rigapick, tp_mxtipork, tp_mxanno, tp_mxserie, tp_mxnumdoc, tp_flchiusa, tp_tiporkp, tp_conto) VALUES ('DEMO', @p0, 1, 'W', 2091, 'P', 55, 'S', 'P', 0)", CLE__APP.DBTIPO.DBAZI, IdPick)
    c.ExecutePar("INSERT INTO movpic (codditt, mp_idpick, mp_rigapick, mp_riga, mp_codart, mp_unmis, mp_quant, mp_quantriscr, mp_colli, mp_colliriscr, mp_idpall, mp_rigapall," &
              " mp_mxtipork, mp_mxanno, mp_mxserie, mp_mxnumdoc, mp_mxriga, mp_fase, mp_commeca, mp_lotto, mp_matric, mp_tctaglia, mp_ubicaz)" &
              " VALUES ('DEMO', @p0, 1, 1, 'ART055', 'PZ', 5, 0, 1, 0, @p1, 1, 'W', 2091, 'P', 55, 1, 0, 0, 0, ' ', ' ', ' ')", CLE__APP.DBTIPO.DBAZI, IdPick, Udc)
  End Sub

  ''' <summary>
  ''' The new list is offered, opened (now in progress, "N"), 3 of 5 checked on its row and the
  ''' picking suspended: movpic holds the 3, the list is suspended ("P") for the operator and its
  ''' note marked the same; the list is then among those to resume.
  ''' </summary>
  <Fact>
  Public Sub ApriRiscontraSospendi()
    Prepara()
    Try
      Dim dtt As DataTable = Nothing
      Assert.True(oCle.ListaNuovo(dtt))
      Assert.Single(dtt.Select("tb_codpick = " & IdPick))
      Dim ds As DataSet = Nothing
      Assert.True(oCle.ApriPick(IdPick, "", Udc, ds), String.Join(" | ", lstMsg))
      Assert.Equal(1, ds.Tables("MOVPIC").Rows.Count)
      Assert.Equal("G", ds.Tables("MOVPIC").Rows(0)!xx_status.ToString)
      Assert.Equal("N", c.OpenRecordsetPar("SELECT tb_chiuso FROM tabpick WHERE codditt = 'DEMO' AND tb_codpick = @p0", CLE__APP.DBTIPO.DBAZI, IdPick).Rows(0)(0).ToString)

      ' A picking of nothing checked can't be completed.
      Assert.False(oCle.Completa())
      Assert.Contains(lstMsg, Function(s) s.Contains("Riscontrare almeno una riga"))

      Dim dttDati As New DataTable
      dttDati.Columns.Add("dQta", GetType(Decimal))
      dttDati.Columns.Add("strUbic", GetType(String))
      dttDati.Rows.Add(3D, "".PadRight(12, "-"c))
      Assert.True(oCle.DaDatiAPick(ds.Tables("MOVPIC").Rows(0), Udc, 0, dttDati), String.Join(" | ", lstMsg))
      Assert.True(oCle.Sospendi(), String.Join(" | ", lstMsg))

      Dim dttMov As DataTable = c.OpenRecordsetPar("SELECT mp_quantriscr, mp_colliriscr FROM movpic WHERE codditt = 'DEMO' AND mp_idpick = @p0", CLE__APP.DBTIPO.DBAZI, IdPick)
      Assert.Equal(3D, CLN__STD.NTSCDec(dttMov.Rows(0)!mp_quantriscr))
      Assert.Equal(0.6D, CLN__STD.NTSCDec(dttMov.Rows(0)!mp_colliriscr))
      Dim dttPick As DataTable = c.OpenRecordsetPar("SELECT tb_chiuso, tb_opnomest FROM tabpick WHERE codditt = 'DEMO' AND tb_codpick = @p0", CLE__APP.DBTIPO.DBAZI, IdPick)
      Assert.Equal("P", dttPick.Rows(0)!tb_chiuso.ToString)
      Assert.Equal(Operatore, dttPick.Rows(0)!tb_opnomest.ToString)
      Assert.Equal("P", c.OpenRecordset("SELECT tm_vistato FROM testprb WHERE codditt = 'DEMO' AND tm_tipork = 'W' AND tm_anno = 2091 AND tm_serie = 'P' AND tm_numdoc = 55").Rows(0)(0).ToString)
      Assert.True(oCle.ListaApri(False, dtt))
      Assert.Single(dtt.Select("xx_codpick = " & IdPick))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>A pallet's next row follows its own highest row, though another pallet in the table holds a higher one.</summary>
  <Fact>
  Public Sub RitornaProssimaRigaPallet_AltroPalletPiuAlto()
    Prepara()
    Try
      Dim dtt As New DataTable
      dtt.Columns.Add("mp_idpall", GetType(String))
      dtt.Columns.Add("mp_rigapall", GetType(Integer))
      dtt.Rows.Add("-905502", 5)
      dtt.Rows.Add(Udc, 2)
      Assert.Equal(3, oCle.RitornaProssimaRigaPallet(dtt, Udc))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>A split of a picking row whose pallet row is 2 (its own row 1) changes pallet row 2, not row 1.</summary>
  <Fact>
  Public Sub Spezza_RigaPalletDiversa_AggiornaLaSuaRiga()
    Prepara()
    Try
      c.ExecutePar("UPDATE movpic SET mp_rigapall = 2, mp_quantriscr = 5, mp_colliriscr = 1 WHERE codditt = 'DEMO' AND mp_idpick = @p0", CLE__APP.DBTIPO.DBAZI, IdPick)
      For Each r As Integer In New Integer() {1, 2}
        c.ExecutePar("INSERT INTO mpallet (codditt, mp_idpall, mp_riga, mp_codart, mp_unmis, mp_quant, mp_colli, mp_matric) VALUES ('DEMO', @p0, @p1, 'ART055', 'PZ', @p2, 1, ' ')",
                     CLE__APP.DBTIPO.DBAZI, Udc, r, 5 + 2 * (r Mod 2))
      Next
      Dim dtrRow As DataRow = c.OpenRecordsetPar("SELECT * FROM movpic WHERE codditt = 'DEMO' AND mp_idpick = @p0", CLE__APP.DBTIPO.DBAZI, IdPick).Rows(0)
      Assert.True(oCle.oCldPick.Spezza("DEMO", dtrRow, 2D))
      Dim dtt As DataTable = c.OpenRecordsetPar("SELECT mp_quant FROM mpallet WHERE codditt = 'DEMO' AND mp_idpall = @p0 ORDER BY mp_riga", CLE__APP.DBTIPO.DBAZI, Udc)
      Assert.Equal(7D, CLN__STD.NTSCDec(dtt.Rows(0)!mp_quant))
      Assert.Equal(3D, CLN__STD.NTSCDec(dtt.Rows(1)!mp_quant))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>A size location whose 5 are all checked on another open picking is not proposed; one with free stock is.</summary>
  <Fact>
  Public Sub AssociaUbicazioneMiglioreTCO_UbicazioneRiservata_NonProposta()
    Prepara()
    Try
      c.Execute("UPDATE testprb SET tm_flevas = 'N' WHERE codditt = 'DEMO' AND tm_tipork = 'W' AND tm_anno = 2091 AND tm_serie = 'P' AND tm_numdoc = 55")
      c.ExecutePar("UPDATE movpic SET mp_quantriscr = 5, mp_tctaglia = 'S', mp_ubicaz = 'U145A' WHERE codditt = 'DEMO' AND mp_idpick = @p0", CLE__APP.DBTIPO.DBAZI, IdPick)
      For Each u As String In New String() {"U145A", "U145B"}
        c.ExecutePar("INSERT INTO lotcprotc (codditt, apt_codart, apt_magaz, apt_lotto, apt_commeca, apt_fase, apt_ubicaz, apt_esist01) VALUES ('DEMO', 'ART055', 1, 0, 0, 0, @p0, 5)", CLE__APP.DBTIPO.DBAZI, u)
        c.ExecutePar("INSERT INTO anaubic (codditt, au_magaz, au_ubicaz, au_tipo, au_bloccata, au_percorso, au_indrot) VALUES ('DEMO', 1, @p0, 'P', 'N', 1, 1)", CLE__APP.DBTIPO.DBAZI, u)
      Next
      Dim dtt As DataTable = Nothing
      Assert.True(oCle.oCldPick.AssociaUbicazioneMiglioreTCO("DEMO", 1, "ART055", 0, 0, "01", "S", dtt))
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal("U145B", dtt.Rows(0)!lp_ubicaz.ToString)
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>Deleting the pick resets its order in DEMO only, not another company's order of the same key.</summary>
  <Fact>
  Public Sub Cancella_OrdineUgualeInAltraDitta_Resta()
    Prepara()
    Try
      c.ExecutePar("INSERT INTO testprb (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_vistato, tm_idpick) VALUES ('ZZ145', 'W', 2091, 'P', 55, 'T', @p0)", CLE__APP.DBTIPO.DBAZI, IdPick)
      Assert.True(oCle.oCldPick.Cancella("DEMO", IdPick))
      Assert.Equal("T", c.OpenRecordset("SELECT tm_vistato FROM testprb WHERE codditt = 'ZZ145'").Rows(0)(0).ToString)
    Finally
      Pulisci()
    End Try
  End Sub
End Class
