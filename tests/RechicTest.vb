Imports Xunit

''' <summary>
''' 054: the cash closing (CLERECHIC on CLERECORE of 373 and CLDRECHIC of 374), as FRMRECHIC drives
''' it: Init, the cash point of this computer (here one that it impersonates), the opening check,
''' the splits by document and VAT, SalvaChiusura, then the closing opened again.
''' </summary>
Public Class RechicTest
  Private lstMsg As New List(Of String)
  Private Const PC As String = "ZZ054CASSA"

  Private Function Entity() As CLERECHIC
    Dim oCle As New CLERECHIC
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "TABMAGA", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    Dim oCld As CLDRECHIC = oCle.oCldChic
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO tabrepc (codditt, tb_codrepc, tb_desrepc, tb_nomepc, tb_codrere, tb_codreec) VALUES ('DEMO', @p0, 'Cassa 054', @p1, 9054, 0)", CLE__APP.DBTIPO.DBAZI, PC, Environment.MachineName.ToUpper)
    oCld.Execute("INSERT INTO tabrere (codditt, tb_codrere, tb_codstab) VALUES ('DEMO', 9054, 9054)")
    oCld.Execute("INSERT INTO tabstab (codditt, tb_codstab, tb_desstab, tb_seriedef) VALUES ('DEMO', 9054, 'Negozio 054', 'B')")
    Documento(oCld, 905401, "C", "S", 100D, 22D, 150D, 28D)
    Documento(oCld, 905402, "F", "N", 50D, 11D, 61D, 0D)
    oCle.strNomePc = oCle.GetPcName(False)
    Return oCle
  End Function

  Private Sub Documento(ByVal oCld As CLDRECHIC, ByVal lNum As Integer, ByVal strTipo As String, ByVal strScontr As String, ByVal dImp As Decimal, ByVal dIva As Decimal, ByVal dPagato As Decimal, ByVal dResto As Decimal)
    oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_totdoc, tm_abbuono, tm_pagato, tm_pagato2, tm_resto, tm_codiva_1, tm_imponib_1, tm_imposta_1) VALUES ('DEMO', " &
                 "@p0, 2026, 'Z', @p1, @p2, @p3, 0, @p4, 0, @p5, 9054, @p6, @p7)", CLE__APP.DBTIPO.DBAZI, strTipo, lNum, Today, dImp + dIva, dPagato, dResto, dImp, dIva)
    oCld.ExecutePar("INSERT INTO testmagc (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_codrepc, tm_progchiu, tm_flscontr) VALUES ('DEMO', @p0, 2026, 'Z', @p1, @p2, 0, @p3)", CLE__APP.DBTIPO.DBAZI, strTipo, lNum, PC, strScontr)
  End Sub

  Private Sub Apertura(ByVal oCld As CLDRECHIC)
    oCld.ExecutePar("INSERT INTO movcassa (codditt, mc_progr, mc_codrepc, mc_datmov, mc_oramovi, mc_causale, mc_importo, mc_idchiusura) VALUES ('DEMO', 905401, @p0, @p1, 800, 'V', 100, 0)", CLE__APP.DBTIPO.DBAZI, PC, Today)
  End Sub

  Private Sub Pulisci(ByVal oCld As CLDRECHIC)
    For Each strTab As String In New String() {"rechiuscd WHERE cd_progr", "rechiuscdoc WHERE cd_progr", "rechiusciva WHERE ci_progr"}
      oCld.ExecutePar("DELETE FROM " & strTab & " IN (SELECT cc_progr FROM rechiusc WHERE codditt = 'DEMO' AND cc_codrepc = @p0) AND codditt = 'DEMO'", CLE__APP.DBTIPO.DBAZI, PC)
    Next
    oCld.ExecutePar("DELETE FROM rechiusc WHERE codditt = 'DEMO' AND cc_codrepc = @p0", CLE__APP.DBTIPO.DBAZI, PC)
    oCld.ExecutePar("DELETE FROM movcassa WHERE codditt = 'DEMO' AND mc_codrepc = @p0", CLE__APP.DBTIPO.DBAZI, PC)
    oCld.Execute("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_serie = 'Z' AND tm_numdoc IN (905401, 905402)")
    oCld.Execute("DELETE FROM testmagc WHERE codditt = 'DEMO' AND tm_serie = 'Z' AND tm_numdoc IN (905401, 905402)")
    oCld.ExecutePar("DELETE FROM tabrepc WHERE codditt = 'DEMO' AND tb_codrepc = @p0", CLE__APP.DBTIPO.DBAZI, PC)
    oCld.Execute("DELETE FROM tabrere WHERE codditt = 'DEMO' AND tb_codrere = 9054")
    oCld.Execute("DELETE FROM tabstab WHERE codditt = 'DEMO' AND tb_codstab = 9054")
  End Sub

  ''' <summary>The grid of the closing: takings (A), the withdrawal at closing (P) and the total row (T).</summary>
  Private Function Griglia(ByVal oCle As CLERECHIC, ByVal dAssegniTotale As Decimal) As DataTable
    Dim dtt As DataTable = oCle.oCldChic.OpenRecordset("SELECT codditt, cd_progr, cd_riga, cd_causale, cd_contanti, cd_assegni, cd_cartecredito, cd_bancomat, cd_finanziamento, cd_altro, cd_totale FROM rechiuscd WHERE 1 = 0")
    dtt.Rows.Add("DEMO", 0, 1, "A", 122D, 0D, 61D, 0D, 0D, 0D, 183D)
    dtt.Rows.Add("DEMO", 0, 2, "P", -100D, 0D, 0D, 0D, 0D, 0D, -100D)
    dtt.Rows.Add("DEMO", 0, 3, "T", 22D, dAssegniTotale, 61D, 0D, 0D, 0D, 83D + dAssegniTotale)
    oCle.nRigaPrelChius = 1
    oCle.nRigaTotale = 2
    Return dtt
  End Function

  <Fact>
  Public Sub SalvaChiusura_ChiudeDocumentiEMovimenti_ERiapre()
    Dim oCle As CLERECHIC = Entity()
    Dim oCld As CLDRECHIC = oCle.oCldChic
    Try
      Assert.Equal(PC, oCle.strNomePc)
      Apertura(oCld)
      Assert.True(oCle.VerificaApertura(New DataTable))
      Dim dttDoc As DataTable = Nothing
      Assert.True(oCle.GetSpaccatoPerDocumento(dttDoc))
      Assert.Equal(8, dttDoc.Rows.Count)
      Dim drC As DataRow = dttDoc.Select("cd_tipork = 'C'")(0)
      Assert.Equal(122D, CDec(drC!cd_valsco))
      Assert.Equal(122D, CDec(drC!cd_incdoc))
      Assert.Equal(183D, CDec(dttDoc.Select("cd_tipork = '1'")(0)!cd_valdoc))
      Dim dttIva As DataTable = Nothing
      Assert.True(oCle.GetSpaccatoPerIva(dttIva))
      Dim drIva As DataRow = dttIva.Select("ci_codiva = 9054")(0)
      Assert.Equal(150D, CDec(drIva!ci_impdoc))
      Assert.Equal(100D, CDec(drIva!ci_impsco))

      Dim dttTesta As DataTable = oCld.OpenRecordset("SELECT * FROM rechiusc WHERE 1 = 0")
      dttTesta.Rows.Add()
      dttTesta.Rows(0)!cc_euro10 = 2
      oCle.VerificaColonnePezziBanconote(dttTesta)
      oCle.dtDaDataChiu = Today
      Dim dttChic As DataTable = Griglia(oCle, 0D)
      Assert.True(oCle.SalvaChiusura(dttChic, dttTesta, dttDoc, dttIva))
      Dim lChiusura As Integer = oCle.lChiusura
      Assert.True(lChiusura > 0)

      Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT cc_serie, cc_euro10 FROM rechiusc WHERE codditt = 'DEMO' AND cc_progr = @p0 AND cc_codrepc = @p1", CLE__APP.DBTIPO.DBAZI, lChiusura, PC)
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal(2, CInt(dtt.Rows(0)!cc_serie))   ' the plant's default series B
      Assert.Equal(2, CInt(dtt.Rows(0)!cc_euro10))
      Assert.Equal(2, oCld.OpenRecordsetPar("SELECT tm_numdoc FROM testmagc WHERE codditt = 'DEMO' AND tm_serie = 'Z' AND tm_progchiu = @p0", CLE__APP.DBTIPO.DBAZI, lChiusura).Rows.Count)
      Assert.Equal(1, oCld.OpenRecordsetPar("SELECT mc_progr FROM movcassa WHERE codditt = 'DEMO' AND mc_codrepc = @p0 AND mc_causale = 'F' AND mc_idchiusura = @p1", CLE__APP.DBTIPO.DBAZI, PC, lChiusura).Rows.Count)
      Assert.False(oCle.VerificaApertura(New DataTable))

      ' Opened again: the card totals moved into the withdrawal row, the total row keeps the cash.
      Dim dttOut As DataTable = Nothing, dttTesta2 As DataTable = Nothing, dttDoc2 As DataTable = Nothing, dttIva2 As DataTable = Nothing
      Assert.True(oCle.ApriChiusura(lChiusura, Today, 0D, dttOut, dttTesta2, dttDoc2, dttIva2))
      Assert.Equal(3, dttOut.Rows.Count)
      Assert.Equal(61D, CDec(dttOut.Rows(1)!cd_cartecredito))
      Assert.Equal(22D, CDec(dttTesta2.Rows(0)!xx_totale))
      Assert.Equal(8, dttDoc2.Rows.Count)
      Assert.Equal(183D, CDec(dttIva2.Select("ci_codiva = 0")(0)!ci_totdoc))
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  ''' <summary>CLERECORE.VerificaApertura through the closing: no opening, no closing.</summary>
  <Fact>
  Public Sub SalvaChiusura_SenzaApertura_Rifiutata()
    Dim oCle As CLERECHIC = Entity()
    Try
      Dim dttTesta As DataTable = oCle.oCldChic.OpenRecordset("SELECT * FROM rechiusc WHERE 1 = 0")
      dttTesta.Rows.Add()
      Assert.False(oCle.SalvaChiusura(Griglia(oCle, 0D), dttTesta, Nothing, Nothing))
      Assert.Contains(lstMsg, Function(s) s.Contains("necessario aver eseguito l'apertura di cassa"))
      Assert.Equal(0, oCle.oCldChic.OpenRecordsetPar("SELECT cc_progr FROM rechiusc WHERE codditt = 'DEMO' AND cc_codrepc = @p0", CLE__APP.DBTIPO.DBAZI, PC).Rows.Count)
    Finally
      Pulisci(oCle.oCldChic)
    End Try
  End Sub

  <Fact>
  Public Sub SalvaChiusura_TotaleAssegniNegativo_Rifiutata()
    Dim oCle As CLERECHIC = Entity()
    Try
      Apertura(oCle.oCldChic)
      Dim dttTesta As DataTable = oCle.oCldChic.OpenRecordset("SELECT * FROM rechiusc WHERE 1 = 0")
      dttTesta.Rows.Add()
      Assert.False(oCle.SalvaChiusura(Griglia(oCle, -5D), dttTesta, Nothing, Nothing))
      Assert.Contains(lstMsg, Function(s) s.Contains("non possono essere minori di 0"))
      Assert.True(oCle.VerificaApertura(New DataTable))
    Finally
      Pulisci(oCle.oCldChic)
    End Try
  End Sub

  ''' <summary>A payment type below zero by cents only is refused as well.</summary>
  <Fact>
  Public Sub SalvaChiusura_TotaleAssegniNegativoDiCentesimi_Rifiutata()
    Dim oCle As CLERECHIC = Entity()
    Try
      Apertura(oCle.oCldChic)
      Dim dttTesta As DataTable = oCle.oCldChic.OpenRecordset("SELECT * FROM rechiusc WHERE 1 = 0")
      dttTesta.Rows.Add()
      Assert.False(oCle.SalvaChiusura(Griglia(oCle, -0.4D), dttTesta, Nothing, Nothing))
      Assert.Contains(lstMsg, Function(s) s.Contains("non possono essere minori di 0"))
    Finally
      Pulisci(oCle.oCldChic)
    End Try
  End Sub
End Class
