Imports Xunit

''' <summary>209: the installation settings (CLE__INSG on CLD__INSG, part 285): a module switched on in tabinsg is offered to every company.</summary>
Public Class InsgTest
  Private lstMsg As New List(Of String)
  Private strRisposta As String = "YES"

  Private Function Entity() As CLE__INSG
    Dim oCle As New CLE__INSG
    Assert.True(oCle.Init(NuovaApp(), Nothing, Nothing, "TABINSG", False, "", ""))
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   If e.TipoEvento = "MSG_YESNO" Then lstMsg.Add(e.Message) : e.RetValue = strRisposta
                                 End Sub
    Return oCle
  End Function

  ''' <summary>Runs prova with module 3 off in tabinsg, then puts tabinsg and the companies' modules 3 and 40 back.</summary>
  Private Sub ConModulo3Spento(ByVal prova As Action(Of CLE__INSG))
    Dim oCle As CLE__INSG = Entity()
    Dim oCld As CLD__INSG = oCle.oCldInsg
    Dim dttInsg As DataTable = oCld.OpenRecordset("SELECT tb_mod_3, tb_maxlencodart, tb_codditcsc FROM tabinsg WHERE tb_codinsg = 1")
    Dim dttMod As DataTable = oCld.OpenRecordset("SELECT codditt, am_modulo, am_abilit FROM anazmod WHERE am_modulo IN (3, 40)")
    Try
      oCld.Execute("UPDATE tabinsg SET tb_mod_3 = 'N' WHERE tb_codinsg = 1")
      oCld.ExecutePar("INSERT INTO anazmod (codditt, am_modulo, am_abilit) SELECT @p0, 3, 'N' WHERE NOT EXISTS (SELECT 1 FROM anazmod WHERE codditt = @p0 AND am_modulo = 3)", CLE__APP.DBTIPO.DBAZI, Ditta)
      oCld.ExecutePar("UPDATE anazmod SET am_abilit = 'N' WHERE codditt = @p0 AND am_modulo = 3", CLE__APP.DBTIPO.DBAZI, Ditta)
      prova(oCle)
    Finally
      Dim r As DataRow = dttInsg.Rows(0)
      oCld.ExecutePar("UPDATE tabinsg SET tb_mod_3 = @p0, tb_maxlencodart = @p1, tb_codditcsc = @p2 WHERE tb_codinsg = 1", CLE__APP.DBTIPO.DBAZI, r!tb_mod_3, r!tb_maxlencodart, r!tb_codditcsc)
      oCld.Execute("DELETE FROM anazmod WHERE am_modulo IN (3, 40)")
      For Each r In dttMod.Rows
        oCld.ExecutePar("INSERT INTO anazmod (codditt, am_modulo, am_abilit) VALUES (@p0, @p1, @p2)", CLE__APP.DBTIPO.DBAZI, r!codditt, r!am_modulo, r!am_abilit)
      Next
    End Try
  End Sub

  Private Function Modulo3Ditta(ByVal oCle As CLE__INSG) As String
    Return oCle.oCldInsg.OpenRecordsetPar("SELECT am_abilit FROM anazmod WHERE codditt = @p0 AND am_modulo = 3", CLE__APP.DBTIPO.DBAZI, Ditta).Rows(0)!am_abilit.ToString
  End Function

  <Fact>
  Public Sub Salva_ModuloAbilitato_SuTutteLeDitte()
    ConModulo3Spento(Sub(oCle)
                       Dim ds As DataSet = Nothing
                       Assert.True(oCle.Apri(Ditta, ds))
                       ds.Tables("TABINSG").Rows(0)!tb_mod_3 = "S"
                       Assert.True(oCle.Salva(False))
                       Assert.True(lstMsg.Exists(Function(s) s.Contains("Vendite") AndAlso s.Contains("Abilitarlo anche su tutte le ditte")), String.Join("#", lstMsg))
                       Assert.Equal("S", oCle.oCldInsg.OpenRecordset("SELECT tb_mod_3 FROM tabinsg WHERE tb_codinsg = 1").Rows(0)!tb_mod_3.ToString)
                       Assert.Equal("S", Modulo3Ditta(oCle))
                     End Sub)
  End Sub

  <Fact>
  Public Sub Salva_RispostaNo_LasciaLeDitte_ECodiciTroppoLunghi()
    ConModulo3Spento(Sub(oCle)
                       Dim ds As DataSet = Nothing
                       Assert.True(oCle.Apri(Ditta, ds))
                       strRisposta = "NO"
                       ds.Tables("TABINSG").Rows(0)!tb_mod_3 = "S"
                       Assert.True(oCle.Salva(False))
                       Assert.Equal("N", Modulo3Ditta(oCle))
                       ' A code length below the longest article code stored is refused.
                       oCle.oCldInsg.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'ZZ209ARTICOLO'")
                       oCle.oCldInsg.Execute("INSERT INTO artico (codditt, ar_codart) VALUES ('DEMO', 'ZZ209ARTICOLO')")
                       Dim nMax As Integer = oCle.GetMaxCodartLen()
                       Assert.True(nMax >= 13)
                       Assert.True(oCle.VerificaLenCodart(nMax))
                       Assert.False(oCle.VerificaLenCodart(nMax - 1))
                       oCle.oCldInsg.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'ZZ209ARTICOLO'")
                     End Sub)
  End Sub
End Class
