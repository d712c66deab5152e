Imports Xunit

''' <summary>213: the letters of intent entity (CLEDIGEDI on CLE__BASN and CLDDIGEDI, part 319), with its mail entity (CLE__SEND, 044).</summary>
Public Class DigediTest
  Private lstMsg As New List(Of String)
  Private oCle As CLEDIGEDI
  Private Const CONTO As Integer = 9213001

  Private Sub Entity()
    oCle = New CLEDIGEDI
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
    oCle.strDittaCorrente = Ditta
    oCle.LeggiRegistro()
    ' The suppliers' declarations of 2091, as the form's selection sets them.
    oCle.bSediCliente = False : oCle.bSediFornitore = True : oCle.nSediAnno = 2091
    oCle.strSediStatoinvio = "" : oCle.nSediIdinvio = 0 : oCle.strSediIntegr = ""
  End Sub

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCle.oCldGedi.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM dichint WHERE di_anno = 2091")
    Sql("DELETE FROM prinot WHERE pn_dianno = 2091")
    Sql("DELETE FROM anagra WHERE an_conto IN (@p0, @p1)", CONTO, CONTO + 1)
  End Sub

  Private Function Apri() As DataSet
    Dim ds As New DataSet
    Assert.True(oCle.Apri(ds))
    Return ds
  End Function

  <Fact>
  Public Sub GeneraDichint_CreaLaDichiarazioneEAggiornaIlFornitore()
    Try
      Entity()
      Pulisci()
      Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES ('DEMO', @p0, 'F', 'Fornitore prova')", CONTO)
      Dim bMsg As Boolean = False
      Assert.True(oCle.GeneraDichint(False, 0, False, CONTO, "1", New Date(2091, 1, 10), New Date(2091, 1, 10), New Date(2091, 12, 31),
                                     "Acquisti senza IVA", 5000D, "", "", bMsg, True, False, 0, "Materie prime"))
      Assert.False(bMsg)
      Dim dtt As DataTable = Apri().Tables("DICHINT")
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal("Fornitore prova", dtt.Rows(0)!xx_descr1.ToString)
      Assert.Equal(1, CLN__STD.NTSCInt(dtt.Rows(0)!di_numero))
      Dim dtrAn As DataRow = oCle.oCldGedi.OpenRecordsetPar("SELECT an_numdic, an_maxdic FROM anagra WHERE an_conto = @p0", CLE__APP.DBTIPO.DBAZI, CONTO).Rows(0)
      Assert.Equal("0001/91", dtrAn!an_numdic.ToString)
      Assert.Equal(5000D, CLN__STD.NTSCDec(dtrAn!an_maxdic))
      ' A new maximum saved on the declaration goes to the supplier too.
      dtt.Rows(0)!di_impmaxplaf = 6500D
      Assert.True(oCle.Salva(False, 0))
      Assert.Equal(6500D, CLN__STD.NTSCDec(oCle.oCldGedi.OpenRecordsetPar("SELECT an_maxdic FROM anagra WHERE an_conto = @p0", CLE__APP.DBTIPO.DBAZI, CONTO).Rows(0)(0)))
    Finally
      Pulisci()
    End Try
  End Sub

  <Fact>
  Public Sub Salva_ECancella_RifiutatiQuandoNonAmmessi()
    Try
      Entity()
      Pulisci()
      Sql("INSERT INTO dichint (codditt, di_tipo, di_anno, di_numero, di_conto, di_tipodich, di_impmaxplaf, di_revocata) VALUES ('DEMO', 'F', 2091, 1, @p0, '1', 1000, 'N')", CONTO)
      Dim dtt As DataTable = Apri().Tables("DICHINT")
      ' A declaration of kind 1 needs its maximum amount.
      dtt.Rows(0)!di_impmaxplaf = 0
      Assert.False(oCle.Salva(False, 0))
      Assert.Contains(lstMsg, Function(s) s.Contains("Importo massimo obbligatorio"))
      ' A declaration that journal lines use can't be deleted.
      Assert.True(oCle.TestPreCancella("F", 2091, 1))
      Sql("INSERT INTO prinot (codditt, pn_datreg, pn_numreg, pn_riga, pn_tregiva, pn_dianno, pn_dinumero) VALUES ('DEMO', '2091-03-01', 9213, 1, 'A', 2091, 1)")
      Assert.False(oCle.TestPreCancella("F", 2091, 1))
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>Deleting a supplier's declaration 1/91 leaves alone a customer whose own declaration number is 0001/91.</summary>
  <Fact>
  Public Sub Cancella_DichiarazioneFornitore_IlClienteConLoStessoNumeroResta()
    Try
      Entity()
      Pulisci()
      Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_numdic, an_codese) VALUES ('DEMO', @p0, 'C', 'Cliente prova', '0001/91', 8)", CONTO + 1)
      Sql("INSERT INTO dichint (codditt, di_tipo, di_anno, di_numero, di_conto, di_tipodich, di_impmaxplaf, di_revocata) VALUES ('DEMO', 'F', 2091, 1, @p0, '1', 1000, 'N')", CONTO)
      Apri().Tables("DICHINT").Rows(0).Delete()
      Assert.True(oCle.Salva(True, 0))
      Dim dtrAn As DataRow = oCle.oCldGedi.OpenRecordsetPar("SELECT an_numdic, an_codese FROM anagra WHERE an_conto = @p0", CLE__APP.DBTIPO.DBAZI, CONTO + 1).Rows(0)
      Assert.Equal("0001/91|8", dtrAn!an_numdic.ToString & "|" & CLN__STD.NTSCInt(dtrAn!an_codese))
    Finally
      Pulisci()
    End Try
  End Sub
End Class
