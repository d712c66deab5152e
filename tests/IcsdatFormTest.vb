Imports Xunit

''' <summary>
''' 207: the Intrastat movements window FRMICSDAT (BNICSDAT) on CLEICSDAT (662) and CLDICSDAT
''' (663), opened from an accounting registration (the call parameters: account, registration,
''' causal, amounts) as the journal opens it; its module is not in the demo licence, so it is
''' opened behind the licence check.
''' </summary>
Public Class IcsdatFormTest
  Private Const Conto As Integer = 99207001
  Private Const Causale As Integer = 9207
  Private Const Numreg As Integer = 9207001

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo, an_stato, an_pariva) VALUES ('DEMO', @p0, 'Cliente Intrastat 207', 'C', 'DE', '123456789')", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("INSERT INTO tabcauc (tb_codcauc, tb_descauc, tb_tipreg) VALUES (@p0, 'Fattura CEE 207', 'V')", CLE__APP.DBTIPO.DBAZI, Causale)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM intrac WHERE codditt = 'DEMO' AND ik_pnnumreg = @p0", CLE__APP.DBTIPO.DBAZI, Numreg)
    oCld.ExecutePar("DELETE FROM tabcauc WHERE tb_codcauc = @p0", CLE__APP.DBTIPO.DBAZI, Causale)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
  End Sub

  ''' <summary>The window as the journal calls it for a sale of 1500 registered on 15/03/2031.</summary>
  Private Function Apri(ByRef host As Form) As Object
    Dim oPar As New CLE__CLDP
    oPar.strParam = String.Join(";", New String() {"", Conto.ToString, "2031", " ", "207", "2031-03-15", Causale.ToString, "0", "1", "", "1500", "0",
                                                   "2031-03-10", "55", " ", "0", " ", "0", " ", Numreg.ToString})
    Return ApriDietroLicenza(New FRMICSDAT, host, oPar)
  End Function

  <Fact>
  Public Sub TlbRecordSalva_MovimentoDaPrimaNota_EInIntrac()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim dtt As DataTable = DirectCast(frm.dsSdat, DataSet).Tables("INTRAC")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("C", DirectCast(frm.oCleSdat, CLEICSDAT).strTipork)
        dtt.Rows(0)("ik_codnomc") = "84713000"
        dtt.Rows(0)("ik_massakg") = 12
        frm.tlbRecordSalva.PerformClick()
        Dim dttDb As DataTable = oCld.OpenRecordsetPar("SELECT ik_progr, ik_conto, ik_tipork, ik_importo, ik_annopres, ik_codnomc, ik_massakg, ik_numpar FROM intrac WHERE codditt = 'DEMO' AND ik_pnnumreg = @p0", CLE__APP.DBTIPO.DBAZI, Numreg)
        Assert.Equal(1, dttDb.Rows.Count)
        Assert.True(NTSCInt(dttDb.Rows(0)!ik_progr) > 0)
        Assert.Equal(Conto, NTSCInt(dttDb.Rows(0)!ik_conto))
        Assert.Equal("C", NTSCStr(dttDb.Rows(0)!ik_tipork))
        Assert.Equal(1500D, NTSCDec(dttDb.Rows(0)!ik_importo))
        Assert.Equal(2031, NTSCInt(dttDb.Rows(0)!ik_annopres))
        Assert.Equal("84713000", NTSCStr(dttDb.Rows(0)!ik_codnomc))
        Assert.Equal(12D, NTSCDec(dttDb.Rows(0)!ik_massakg))
        Assert.Equal(207, NTSCInt(dttDb.Rows(0)!ik_numpar))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbRecordSalva_SenzaClienteFornitore_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleSdat, CLEICSDAT).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Dim dtt As DataTable = DirectCast(frm.dsSdat, DataSet).Tables("INTRAC")
        For Each r As DataRow In dtt.Select("ik_importo = 0")
          r.Delete()
        Next
        ' An account that is not a customer/supplier of the company is refused as it is typed.
        dtt.Rows(0)("ik_conto") = 99207999
        Assert.Contains(lstMsg, Function(s) s.Contains("inesistente"))
        Assert.Equal(Conto, NTSCInt(dtt.Rows(0)("ik_conto")))
        dtt.Rows(0)("ik_conto") = 0
        frm.tlbRecordSalva.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("Indicare il cliente/fornitore"))
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT ik_progr FROM intrac WHERE codditt = 'DEMO' AND ik_pnnumreg = @p0", CLE__APP.DBTIPO.DBAZI, Numreg).Rows.Count)
      Finally
        DirectCast(frm.dsSdat, DataSet).RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
