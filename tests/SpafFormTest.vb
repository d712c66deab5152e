Imports Xunit

''' <summary>067: the predefined parametric prints FRM__SPAF (BN__SPAF) on CLE__SPAF (387) and CLD__SPAF (011), opened through RunChild.</summary>
Public Class SpafFormTest
  ''' <summary>Format 9871: customers (query 1) 987100001..lContofin, account, name and accounting balance, with totals.</summary>
  Private Function Dati(ByVal lContofin As Integer, ByVal strCampo2 As String) As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO parstaf (pf_codform, pf_titstam, pf_codquery, pf_order, pf_statot, pf_contoini, pf_contofin) VALUES (9871, 'Prova 9871', 1, 'anagra.an_conto', 'S', 987100001, @p0)", CLE__APP.DBTIPO.DBAZI, lContofin)
    oCld.ExecutePar("INSERT INTO parstca (pfc_codform, pfc_riga, pfc_nomcampo, pfc_size, pfc_tipcampo) VALUES (9871, 1, 'anagra.an_conto', 9, 4), (9871, 2, @p0, 20, 8), (9871, 3, '#dsaldocontabile', 12, 6)", CLE__APP.DBTIPO.DBAZI, strCampo2)
    oCld.Execute("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo) VALUES ('DEMO', 987100001, 'Cliente Uno', 'C'), ('DEMO', 987100002, 'Cliente Due', 'C')")
    oCld.Execute("INSERT INTO prinot (codditt, pn_conto, pn_datreg, pn_dare, pn_avere) VALUES ('DEMO', 987100001, '2026-01-10', 100, 0), ('DEMO', 987100001, '2026-02-10', 0, 30), ('DEMO', 987100002, '2026-03-10', 5, 0)")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM parstaf WHERE pf_codform = 9871")
    oCld.Execute("DELETE FROM parstca WHERE pfc_codform = 9871")
    oCld.Execute("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto BETWEEN 987100001 AND 987100009")
    oCld.Execute("DELETE FROM prinot WHERE codditt = 'DEMO' AND pn_conto BETWEEN 987100001 AND 987100009")
    oCld.Execute("DELETE FROM zzdcst WHERE codditt = 'DEMO' AND an_conto BETWEEN 987100001 AND 987100009")
  End Sub

  ''' <summary>Opens the window, picks format 9871, prints on the printer from the toolbar and gives back the TTSTAF lines of the print.</summary>
  Private Function Stampa(ByVal oCld As CLD__BASE, ByRef host As Form, ByRef frm As Object, ByVal lstMsg As List(Of String)) As List(Of String)
    frm = ApriForm("BN__SPAF", "FRM__SPAF", host)
    AddHandler DirectCast(frm.oCleSpaf, CLE__SPAF).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    frm.cbParstaf.SelectedValue = 9871
    Application.DoEvents()
    frm.tlbStampa.PerformClick()
    Application.DoEvents()
    Dim lst As New List(Of String)
    For Each dtr As DataRow In oCld.OpenRecordsetPar("SELECT tt_desstampa FROM ttstaf WHERE codditt = 'DEMO' AND instid = @p0 ORDER BY tt_riga", CLE__APP.DBTIPO.DBAZI, NTSCInt(frm.oCleSpaf.lIITTstaf)).Rows
      lst.Add(NTSCStr(dtr!tt_desstampa))
    Next
    Return lst
  End Function

  <Fact>
  Public Sub TlbStampa_ScriveLeRigheConSaldoETotale()
    Dim oCld As CLD__BASE = Dati(987100002, "anagra.an_descr1")
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Dim lst As List(Of String) = Stampa(oCld, host, frm, New List(Of String))
        Assert.Equal(3, lst.Count)
        Assert.StartsWith("987100001 Cliente Uno", lst(0))
        Assert.EndsWith(Format(70D, "#,##0.00"), lst(0))
        Assert.StartsWith("987100002 Cliente Due", lst(1))
        Assert.EndsWith(Format(5D, "#,##0.00"), lst(1))
        Assert.StartsWith("TOTALE", lst(2))
        Assert.EndsWith(Format(75D, "#,##0.00"), lst(2))
        ' The balance worked out is kept for the account.
        Assert.Equal(70D, NTSCDec(oCld.OpenRecordset("SELECT zz_dsaldocontabile FROM zzdcst WHERE codditt = 'DEMO' AND an_conto = 987100001").Rows(0)(0)))
        ' The report itself can't be printed here (no report file): one message.
        Assert.Equal(1, op.lstRisposte.Count)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbStampa_NessunCliente_NonStampa()
    Dim oCld As CLD__BASE = Dati(987100000, "anagra.an_descr1")
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Assert.Empty(Stampa(oCld, host, frm, New List(Of String)))
        ' "Non esistono dati da stampare", and no report.
        Assert.Equal(1, op.lstRisposte.Count)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbStampa_CampoInesistente_ErroreDallEntity()
    Dim oCld As CLD__BASE = Dati(987100002, "anagra.an_zzinesistente")
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Dim lstMsg As New List(Of String)
        Assert.Empty(Stampa(oCld, host, frm, lstMsg))
        Assert.Contains(lstMsg, Function(s) s.Contains("an_zzinesistente"))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The credit fields beside the balance: total risk (balance, nothing else open) and overrun of the
  ''' credit limit (70 against a limit of 50 gives 20; an account without a limit has none), summed.
  ''' </summary>
  <Fact>
  Public Sub TlbStampa_RischioTotaleESforamentoFido()
    Dim oCld As CLD__BASE = Dati(987100002, "anagra.an_descr1")
    oCld.Execute("UPDATE parstca SET pfc_nomcampo = '#drischiototale' WHERE pfc_codform = 9871 AND pfc_riga = 3")
    oCld.Execute("INSERT INTO parstca (pfc_codform, pfc_riga, pfc_nomcampo, pfc_size, pfc_tipcampo) VALUES (9871, 4, '#dsforamento', 12, 6)")
    oCld.Execute("UPDATE anagra SET an_fido = 50 WHERE codditt = 'DEMO' AND an_conto = 987100001")
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Dim lst As List(Of String) = Stampa(oCld, host, frm, New List(Of String))
        Assert.Equal(3, lst.Count)
        Assert.Contains(Format(70D, "#,##0.00"), lst(0))
        Assert.EndsWith(" " & Format(20D, "#,##0.00"), lst(0))
        Assert.Contains(Format(5D, "#,##0.00"), lst(1))
        Assert.EndsWith(" " & Format(0D, "#,##0.00"), lst(1))
        Assert.EndsWith(Format(20D, "#,##0.00"), lst(2))
        Assert.Equal(20D, NTSCDec(oCld.OpenRecordset("SELECT zz_dsforamento FROM zzdcst WHERE codditt = 'DEMO' AND an_conto = 987100001").Rows(0)(0)))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
