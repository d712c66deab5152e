Imports Xunit

''' <summary>006: the login and the menu of CLD__MENU on the database of db/rows.sql.</summary>
Public Class LoginTest

  Private Function Check(ByVal oMenu As CLD__MENU, ByVal strOp As String, ByVal strPwd As String, Optional ByRef strDb As String = "") As Integer
    Dim strGruppo As String = "", nLingua As Integer = 0, strUserDb As String = "", strPwdDb As String = "", nCodGruppo As Integer = 0
    Return oMenu.CheckOperatore(strOp, strPwd, strDb, strGruppo, nLingua, strUserDb, strPwdDb, nCodGruppo)
  End Function

  <Fact>
  Public Sub CheckOperatore_AccettaLOperatoreERifiutaLaPasswordErrata()
    Dim oMenu As CLD__MENU = NuovoMenu(NuovaApp())
    Dim strDb As String = ""
    Assert.Equal(0, Check(oMenu, Operatore, Password, strDb))
    Assert.Equal("sytavan", strDb)
    Assert.Equal(-1, Check(oMenu, Operatore, "sbagliata"))
    Assert.Equal(-1, Check(oMenu, "nessuno006", Password))
  End Sub

  <Fact>
  Public Sub CheckOperatore_RegoleDiAbilitazioneEScadenza()
    Dim oMenu As CLD__MENU = NuovoMenu(NuovaApp())
    Dim strElenco As String = "('t006_disab', 't006_scad', 't006_quasi', 't006_ok')"
    Dim Inserisci = Sub(strOp As String, strAbil As String, dtScad As Date)
                      oMenu.ExecutePar("INSERT INTO operat (opnome, oppasswd, opabil, opdatscad, opazienda, opcodling, opgruppo, opsulimiti, opsumail, opsutipouser) VALUES (" &
                                    "@p0, 'pw', @p1, @p2, 'sytavan', 0, 0, 'N', ' ', 'N')", CLE__APP.DBTIPO.DBAZI, strOp, strAbil, dtScad)
                    End Sub
    Try
      oMenu.Execute("DELETE FROM operat WHERE opnome IN " & strElenco)
      Inserisci("t006_disab", "N", Date.Today.AddDays(100))
      Inserisci("t006_scad", "S", Date.Today.AddDays(-1))
      Inserisci("t006_quasi", "S", Date.Today.AddDays(5))
      Inserisci("t006_ok", "S", Date.Today.AddDays(30))

      Assert.Equal(-2, Check(oMenu, "t006_disab", "pw"))  'non abilitato
      Assert.Equal(1, Check(oMenu, "t006_scad", "pw"))    'password scaduta
      Assert.Equal(2, Check(oMenu, "t006_quasi", "pw"))   'scade entro i 15 giorni di preavviso
      Assert.Equal(0, Check(oMenu, "t006_ok", "pw"))      'scade oltre il preavviso
      Assert.Equal(-1, Check(oMenu, "t006_disab", "no"))  'la password si controlla prima di tutto
    Finally
      oMenu.Execute("DELETE FROM operat WHERE opnome IN " & strElenco)
    End Try
  End Sub

  <Fact>
  Public Sub LegMenu_DaIProgrammiDellOperatore()
    Dim oMenu As CLD__MENU = NuovoMenu(NuovaApp())
    Dim dtt As DataTable = oMenu.LegMenu(Operatore, "")
    Dim r() As DataRow = dtt.Select("MnProgr = 'BN__CIVA' AND MnParam = 'FRM__CIVA'")
    Assert.Equal(1, r.Length)
    Assert.Equal("Codici IVA", r(0)("MnDescr").ToString)
    Assert.True(dtt.Select("MnProgr = 'BN__NUME'").Length = 1)
    Assert.True(dtt.Select("MnProgr = '.'").Length = 0)   'le voci di raggruppamento non sono programmi

    Assert.Equal("Codici IVA", oMenu.GetDescrProgr("BN__CIVA", "FRM__CIVA"))

    Dim ds As DataSet = oMenu.LeggiAziendeOperatore(Operatore, Password)
    Assert.True(ds.Tables("AZIENDE").Select("AzCodaz = 'sytavan'").Length = 1)
    Assert.Equal("sytavan", ds.Tables("AZIENDE").Rows(0)("AzDefault").ToString)
    Assert.Equal(0, oMenu.LeggiAziendeOperatore(Operatore, "sbagliata").Tables(0).Rows.Count)
  End Sub

  ''' <summary>An operator of language 1 keeps a program translated only into language 2, under its own description.</summary>
  <Fact>
  Public Sub LegMenu_VoceTradottaSoloInAltraLingua_Elencata()
    Dim oMenu As CLD__MENU = NuovoMenu(NuovaApp())
    Dim Pulisci As Action = Sub()
                              oMenu.Execute("DELETE FROM operat WHERE opnome = 't006_ling'")
                              oMenu.Execute("DELETE FROM menulin WHERE mnllivello = 3 AND mnlliv1 = 1 AND mnlliv2 = 1 AND mnlliv3 = 1 AND mnlcodling = 2")
                            End Sub
    Pulisci()
    Try
      oMenu.Execute("INSERT INTO operat (opnome, oppasswd, opabil, opdatscad, opazienda, opcodling, opgruppo, opsulimiti, opsumail, opsutipouser) VALUES (" &
                    "'t006_ling', 'pw', 'S', '2099-12-31', 'sytavan', 1, 0, 'N', ' ', 'N')")
      oMenu.Execute("INSERT INTO menulin (mnllivello, mnlliv1, mnlliv2, mnlliv3, mnlcodling, mnldescr) VALUES (3, 1, 1, 1, 2, 'VAT codes')")
      Dim r() As DataRow = oMenu.LegMenu("t006_ling", "").Select("MnProgr = 'BN__CIVA'")
      Assert.Equal(1, r.Length)
      Assert.Equal("Codici IVA", r(0)("MnDescr").ToString)
    Finally
      Pulisci()
    End Try
  End Sub
End Class
