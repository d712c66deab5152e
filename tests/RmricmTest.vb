Imports Xunit

''' <summary>
''' 235: the check of received goods on the handheld (CLERMRICM on 248 CLDRMRICM), as its screen
''' joins it: created by NTSIstanziaDll, Init with the common entity, InitExt (which creates the
''' document entity CLEVEBOLL and the load unit entity CLERMSTUC); the load unit of a delivery note
''' received is made (GeneraUdC, through CLERMSTUC), the note's check list made, a quantity checked
''' and saved, the check suspended: quantities and states read back from the tables.
''' </summary>
Public Class RmricmTest
  Private Const Fornitore As Integer = 95023501
  Private lstMsg As New List(Of String)
  Private oCle As CLERMRICM
  Private c As CLD__BASE
  Private Const Numa As String = " FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'UC' AND tb_numserie = '' AND tb_numcodl = 0"
  Private dttNuma As DataTable

  Private Sub Pulisci()
    c.Execute("DELETE FROM tabpick WHERE codditt = 'DEMO' AND tb_codpick IN (SELECT tp_idpick FROM testpic WHERE codditt = 'DEMO' AND tp_mxanno = 2091 AND tp_mxserie = 'R')")
    c.Execute("DELETE FROM testpic WHERE codditt = 'DEMO' AND tp_mxanno = 2091 AND tp_mxserie = 'R'")
    c.Execute("DELETE FROM movpic WHERE codditt = 'DEMO' AND mp_mxanno = 2091 AND mp_mxserie = 'R'")
    c.Execute("DELETE FROM tpallet WHERE codditt = 'DEMO' AND tp_idpall IN (SELECT mp_idpall FROM mpallet WHERE mp_mxanno = 2091 AND mp_mxserie = 'R')")
    c.Execute("DELETE FROM mpallet WHERE codditt = 'DEMO' AND mp_mxanno = 2091 AND mp_mxserie = 'R'")
    c.Execute("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_anno = 2091 AND mm_serie = 'R'")
    c.Execute("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_anno = 2091 AND tm_serie = 'R'")
    c.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'ART235'")
    c.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, Fornitore)
  End Sub

  ''' <summary>The entity as its screen makes it, and a delivery note received (M) of 10 ART235 in 2 packages.</summary>
  Private Sub Prepara()
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim oEnt As Object = Nothing
    Dim strErr As String = ""
    Assert.True(CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNRMRICM", "BERMRICM", oEnt, strErr), strErr)
    oCle = DirectCast(oEnt, CLERMRICM)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""))
    oCle.PassaDitta(oApp.Ditta)
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
    Assert.NotNull(oCle.oCleStuc)
    c = oCle.oCldRicm
    dttNuma = c.OpenRecordset("SELECT tb_numprog" & Numa)
    Pulisci()
    c.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES ('DEMO', @p0, 'F', 'Fornitore ricevimento')", CLE__APP.DBTIPO.DBAZI, Fornitore)
    c.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_gesubic) VALUES ('DEMO', 'ART235', 'Articolo ricevuto', 'PZ', 'N')")
    c.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_magaz, tm_vistato) VALUES ('DEMO', 'M', 2091, 'R', 235, @p0, '2091-05-02', 1, 'E')", CLE__APP.DBTIPO.DBAZI, Fornitore)
    c.Execute("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_unmis, mm_quant, mm_colli, mm_magaz) VALUES ('DEMO', 'M', 2091, 'R', 235, 1, 'ART235', 'PZ', 10, 2, 1)")
  End Sub

  Private Sub Chiudi()
    Pulisci()
    If dttNuma.Rows.Count = 0 Then c.Execute("DELETE" & Numa) Else c.ExecutePar("UPDATE tabnuma SET tb_numprog = @p0" & Numa.Substring(" FROM tabnuma".Length), CLE__APP.DBTIPO.DBAZI, CLN__STD.NTSCInt(dttNuma.Rows(0)(0)))
  End Sub

  ''' <summary>
  ''' The note's load unit made, the note found among the supplier's to check, its check list made
  ''' (the note in progress, "T"), 4 of 10 checked and saved, the check suspended ("P"): movpic
  ''' holds the 4, and what is left to check is read back (10 against 4).
  ''' </summary>
  <Fact>
  Public Sub NuovoRiscontroSospendi()
    Prepara()
    Try
      Assert.True(oCle.GeneraUdC("M", 2091, "R", 235), String.Join(" | ", lstMsg))
      Dim dtt As DataTable = Nothing
      Assert.True(oCle.TrovaDocu(Fornitore.ToString, dtt))
      Assert.Equal(1, dtt.Rows.Count)
      Dim ds As DataSet = Nothing
      Assert.True(oCle.NuovoRicm(dtt.Rows(0), ds), String.Join(" | ", lstMsg))
      Assert.Equal(1, ds.Tables("MOVPIC").Rows.Count)
      Dim dtrRiga As DataRow = ds.Tables("MOVPIC").Rows(0)
      Assert.Equal(10D, CLN__STD.NTSCDec(dtrRiga!mp_quant))
      Assert.Equal("G", dtrRiga!xx_status.ToString)
      Dim strChiave As String = " WHERE codditt = 'DEMO' AND tm_tipork = 'M' AND tm_anno = 2091 AND tm_serie = 'R' AND tm_numdoc = 235"
      Assert.Equal("T", c.OpenRecordset("SELECT tm_vistato FROM testmag" & strChiave).Rows(0)(0).ToString)

      ' Nothing checked: the check can't be completed.
      Assert.False(oCle.Completa(dtt.Rows(0)))
      Assert.Contains(lstMsg, Function(s) s.Contains("riscontrato almeno una riga"))

      dtrRiga!mp_quantriscr = 4D
      dtrRiga!mp_colliriscr = 1D
      Dim bSalvato As Boolean = False
      Assert.True(oCle.SalvaRicm(bSalvato, ds), String.Join(" | ", lstMsg))
      Assert.True(bSalvato)
      Assert.True(oCle.SospendiRicm(dtt.Rows(0)), String.Join(" | ", lstMsg))

      Dim lIdPick As Integer = CLN__STD.NTSCInt(dtrRiga!mp_idpick)
      Assert.Equal(4D, CLN__STD.NTSCDec(c.OpenRecordsetPar("SELECT mp_quantriscr FROM movpic WHERE codditt = 'DEMO' AND mp_idpick = @p0", CLE__APP.DBTIPO.DBAZI, lIdPick).Rows(0)(0)))
      Assert.Equal("P", c.OpenRecordsetPar("SELECT tb_chiuso FROM tabpick WHERE codditt = 'DEMO' AND tb_codpick = @p0", CLE__APP.DBTIPO.DBAZI, lIdPick).Rows(0)(0).ToString)
      Assert.Equal("P", c.OpenRecordset("SELECT tm_vistato FROM testmag" & strChiave).Rows(0)(0).ToString)
      Dim dttRisc As DataTable = Nothing
      Assert.True(oCle.Riscontro(dtt.Rows(0), dttRisc))
      Assert.Equal(1, dttRisc.Rows.Count)
      Assert.Equal(4D, CLN__STD.NTSCDec(dttRisc.Rows(0)!xx_qtarisc))
    Finally
      Chiudi()
    End Try
  End Sub

  ''' <summary>
  ''' A scanned location, as the check takes it (TrascoUbicaz, through the document entity): a
  ''' location barcode gives its code, an unknown one is refused; with the children of a parent
  ''' location allowed, the zone alone is taken for its locations.
  ''' </summary>
  <Fact>
  Public Sub UbicazioneLetta()
    Prepara()
    Try
      c.Execute("DELETE FROM anaubic WHERE codditt = 'DEMO' AND au_magaz = 9235")
      c.Execute("INSERT INTO anaubic (codditt, au_magaz, au_ubicaz, au_barcode, au_zona, au_scaff, au_posiz, au_piano, au_cella) VALUES" &
                " ('DEMO', 9235, 'Z1S1P01F01C1', 'UB9235A', 'Z1', 'S1', 'P01', 'F01', 'C1'), ('DEMO', 9235, 'Z1S1P01F01C2', 'UB9235B', 'Z1', 'S1', 'P01', 'F01', 'C2')")
      Dim s As String = "UB9235A"
      Assert.True(oCle.TrascoUbicaz(s, 9235), String.Join(" | ", lstMsg))
      Assert.Equal("Z1S1P01F01C1", s)
      s = "Z1"
      Assert.False(oCle.TrascoUbicaz(s, 9235))
      oCle.bUsaUbicConFigli = True
      Assert.True(oCle.TrascoUbicaz(s, 9235), String.Join(" | ", lstMsg))
      Assert.Equal("Z1----------", s)
      s = "Z9"
      Assert.False(oCle.TrascoUbicaz(s, 9235))
    Finally
      c.Execute("DELETE FROM anaubic WHERE codditt = 'DEMO' AND au_magaz = 9235")
      Chiudi()
    End Try
  End Sub

  ''' <summary>
  ''' A located article received into a located warehouse, without the receiving warehouse's default
  ''' (bUsaMagaRice off): its location in that warehouse (artmaga) is taken, padded with dashes.
  ''' </summary>
  <Fact>
  Public Sub AssegnaUbicazione_DallArticoloNelMagazzino()
    Prepara()
    Try
      c.Execute("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_gestubi) VALUES ('DEMO', 9235, 'Magazzino 235', 'S')")
      c.Execute("INSERT INTO artmaga (codditt, am_codmaga, am_codart, am_fase, am_ubicaz) VALUES ('DEMO', 9235, 'ART235', 0, 'B7')")
      Dim dtt As New DataTable
      For Each s As String In {"ar_gesubic", "mm_magaz", "mp_codart", "mp_fase", "mp_ubicaz", "ar_ubicaz", "mm_ubicaz"}
        dtt.Columns.Add(s)
      Next
      Dim dtr As DataRow = dtt.Rows.Add("S", 9235, "ART235", 0, " ", " ", " ")
      Assert.True(oCle.AssegnaUbicazione(dtr), String.Join(" | ", lstMsg))
      Assert.Equal("B7----------", dtr!mp_ubicaz.ToString)
    Finally
      c.Execute("DELETE FROM artmaga WHERE codditt = 'DEMO' AND am_codmaga = 9235")
      c.Execute("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 9235")
      Chiudi()
    End Try
  End Sub

  ''' <summary>A GS1 scan: "01", the 14-digit trade item number (packaging digit 0), "10", the lot: the barcode looked up is the EAN-13 with its check digit.</summary>
  <Fact>
  Public Sub VerificaGS1_BarcodeEan13()
    Prepara()
    Try
      Dim strBarcode As String = "", strLotto As String = "", lLotto As Integer = 0
      Assert.True(oCle.VerificaGS1("01" & "08009160000013" & "10" & "L235", strBarcode, strLotto, lLotto))
      Assert.Equal("8009160000013", strBarcode)
      Assert.Equal("L235", strLotto)
    Finally
      Chiudi()
    End Try
  End Sub

  ''' <summary>
  ''' Labels of the checked serials (lItem 1: one per checked unit): a row with 2 checked gives two
  ''' ttstmats rows of its serial, numbered 1 and 2 in tt_magaz as the label print counts them.
  ''' </summary>
  <Fact>
  Public Sub InserisciTTSTMATS_UnaEtichettaPerUnitaDaUno()
    Prepara()
    Const InstId As Integer = 92350
    Try
      Dim dtt As New DataTable
      For Each s As String In {"mp_codart", "mp_matric", "mp_fase", "mp_quantriscr", "mp_colliriscr"}
        dtt.Columns.Add(s)
      Next
      dtt.Rows.Add("ART235", "M235", 0, 2, 1)
      Assert.True(oCle.InserisciTTSTMATS(InstId, 1, dtt.Select()), String.Join(" | ", lstMsg))
      Dim dttEt As DataTable = c.OpenRecordsetPar("SELECT tt_magaz, tt_matric FROM ttstmats WHERE codditt = 'DEMO' AND instid = @p0 ORDER BY tt_magaz", CLE__APP.DBTIPO.DBAZI, InstId)
      Assert.Equal({"1 M235", "2 M235"}, dttEt.Rows.Cast(Of DataRow).Select(Function(r) CLN__STD.NTSCInt(r!tt_magaz) & " " & r!tt_matric.ToString))
    Finally
      c.ExecutePar("DELETE FROM ttstmats WHERE codditt = 'DEMO' AND instid = @p0", CLE__APP.DBTIPO.DBAZI, InstId)
      Chiudi()
    End Try
  End Sub
End Class
