Imports Xunit

''' <summary>
''' 075: the banks window FRMVEBANC (BNVEBANC) on CLEVEBANC (218) and CLDVEBANC (157), opened
''' through RunChild, with its dialog of the conditions by causale FRMTECOBA; and FRMVEBANC_F.
''' </summary>
Public Class VebancFormTest
  Private Const COD As Integer = 9871

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM condban WHERE codditt = 'DEMO' AND cb_codbanc = @p0", CLE__APP.DBTIPO.DBAZI, COD)
    oCld.ExecutePar("DELETE FROM tassi WHERE codditt = 'DEMO' AND tx_codbanc = @p0", CLE__APP.DBTIPO.DBAZI, COD)
    oCld.ExecutePar("DELETE FROM tabbanc WHERE codditt = 'DEMO' AND (tb_codbanc = @p0 OR tb_desbanc = 'Banca di prova 075')", CLE__APP.DBTIPO.DBAZI, COD)
    oCld.ExecutePar("DELETE FROM tabcauc WHERE tb_codcauc = @p0", CLE__APP.DBTIPO.DBAZI, COD)
    oCld.Execute("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = 98710001")
  End Sub

  ''' <summary>A new bank of code nCod from the toolbar, saved (the operator answers Yes).</summary>
  Private Sub NuovaBanca(ByVal frm As Object, ByVal nCod As Integer)
    frm.tlbNuovo.PerformClick()
    Dim drv As DataRowView = DirectCast(frm.dcBanc.Current, DataRowView)
    drv("tb_codbanc") = nCod
    drv("tb_desbanc") = "Banca di prova 075"
    drv("tb_fido") = 25000
    frm.tlbSalva.PerformClick()
  End Sub

  Private Function Messaggi(ByVal oCle As CLE__BASN) As List(Of String)
    Dim lstMsg As New List(Of String)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Return lstMsg
  End Function

  <Fact>
  Public Sub TlbSalva_NuovaBancaECondizione_InTabbancECondban()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO tabcauc (tb_codcauc, tb_descauc) VALUES (@p0, 'Causale 075')", CLE__APP.DBTIPO.DBAZI, COD)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BNVEBANC", "FRMVEBANC", host)
      Try
        NuovaBanca(frm, COD)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tb_desbanc, tb_fido, tb_accinat FROM tabbanc WHERE codditt = 'DEMO' AND tb_codbanc = @p0", CLE__APP.DBTIPO.DBAZI, COD)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("Banca di prova 075", NTSCStr(dtt.Rows(0)!tb_desbanc))
        Assert.Equal(25000D, NTSCDec(dtt.Rows(0)!tb_fido))
        Assert.Equal(6, NTSCInt(dtt.Rows(0)!tb_accinat))
        ' The conditions dialog as tlbCondizioni opens it, shown modeless so that the test drives it.
        frm.oCleBanc.lCodBanc = COD
        Dim dlg As Object = frm.NTSNewFormModal("FRMTECOBA")
        Assert.True(dlg.Init(frm.oMenu, Nothing, Ditta))
        dlg.InitEntity(frm.oCleBanc)
        dlg.Show()
        Application.DoEvents()
        Try
          Dim drv As DataRowView = DirectCast(dlg.dcCoba.Current, DataRowView)
          drv("cb_causale") = COD
          drv("cb_ggvalu") = 3
          drv("cb_avaind") = "-"
          dlg.tlbSalva.PerformClick()
          Dim dttCb As DataTable = oCld.OpenRecordsetPar("SELECT cb_ggvalu, cb_avaind, cb_valfiss FROM condban WHERE codditt = 'DEMO' AND cb_codbanc = @p0 AND cb_causale = @p0", CLE__APP.DBTIPO.DBAZI, COD)
          Assert.Equal(1, dttCb.Rows.Count)
          Assert.Equal(3, NTSCInt(dttCb.Rows(0)!cb_ggvalu))
          Assert.Equal("-", NTSCStr(dttCb.Rows(0)!cb_avaind))
          Assert.Equal("S", NTSCStr(dttCb.Rows(0)!cb_valfiss))
        Finally
          dlg.Close()
          dlg.Dispose()
        End Try
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The rates dialog FRMTETASS (530) as tlbTassi opens it: a new validity date saved, the same date again refused.</summary>
  <Fact>
  Public Sub Tassi_NuovaDataValidita_InTassi_DoppiaRifiutata()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO tabbanc (codditt, tb_codbanc, tb_desbanc) VALUES ('DEMO', @p0, 'Banca di prova 075')", CLE__APP.DBTIPO.DBAZI, COD)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BNVEBANC", "FRMVEBANC", host)
      Try
        Dim lstMsg As List(Of String) = Messaggi(frm.oCleBanc)
        frm.oCleBanc.lCodBanc = COD
        Dim dlg As Object = frm.NTSNewFormModal("FRMTETASS")
        Assert.True(dlg.Init(frm.oMenu, Nothing, Ditta))
        dlg.InitEntity(frm.oCleBanc)
        dlg.Show()
        Application.DoEvents()
        Try
          For i As Integer = 1 To 2
            dlg.tlbNuovo.PerformClick()
            DirectCast(dlg.dcTass.Current, DataRowView)("tx_dtvalid") = New Date(2026, 3, 1)
            dlg.tlbSalva.PerformClick()
          Next
          Assert.Contains(lstMsg, Function(s) s.Contains("Data validità già esistente"))
          Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tx_dtvalid FROM tassi WHERE codditt = 'DEMO' AND tx_codbanc = @p0", CLE__APP.DBTIPO.DBAZI, COD)
          Assert.Equal(1, dtt.Rows.Count)
          Assert.Equal(New Date(2026, 3, 1), NTSCDate(dtt.Rows(0)!tx_dtvalid))
        Finally
          dlg.dsTass.RejectChanges()
          frm.oCleBanc.bTassHasChanges = False
          dlg.Close()
          dlg.Dispose()
        End Try
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>An ABI code typed in a new bank and left with Tab: one that is not in abi refused with the code's message, one that is taken (the CAB then within it).</summary>
  <Fact>
  Public Sub EdTb_abi_Digitato_CercatoInAbi()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM abi WHERE abiabi = 98711")
    oCld.Execute("DELETE FROM abicab WHERE abcabi = 98711")
    oCld.Execute("INSERT INTO abi (abiabi, abibanc) VALUES (98711, 'Banca ABI 075')")
    oCld.Execute("INSERT INTO abicab (abcabi, abccab, abccomune, abcswift) VALUES (98711, 1234, 'Comune 075', 'SWIFT075')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BNVEBANC", "FRMVEBANC", host)
      Try
        Dim lstMsg As List(Of String) = Messaggi(frm.oCleBanc)
        frm.tlbNuovo.PerformClick()
        Dim drv As DataRowView = DirectCast(frm.dcBanc.Current, DataRowView)
        For Each strAbi As String In New String() {"98712", "98711"}
          frm.edTb_abi.Focus()
          frm.edTb_abi.Text = strAbi
          frm.edTb_desbanc2.Focus()
          Application.DoEvents()
        Next
        Assert.Single(lstMsg, "Cod. ABI inesistente.")
        Assert.Equal(98711, NTSCInt(drv("tb_abi")))
        frm.edTb_cab.Focus()
        frm.edTb_cab.Text = "1234"
        frm.edTb_desbanc2.Focus()
        Application.DoEvents()
        Assert.Equal(1234, NTSCInt(drv("tb_cab")))
        Assert.Equal("SWIFT075", NTSCStr(drv("tb_swift")))
      Finally
        frm.dsBanc.RejectChanges()
        frm.oCleBanc.bHasChanges = False
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM abi WHERE abiabi = 98711")
        oCld.Execute("DELETE FROM abicab WHERE abcabi = 98711")
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>F5 on Cod. CAB of a new bank with its ABI: the zoom lists the CABs of the ABI, the one picked goes into the field, taken.</summary>
  <Fact>
  Public Sub EdTb_cab_F5_DaIlCab()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM abi WHERE abiabi = 98711")
    oCld.Execute("DELETE FROM abicab WHERE abcabi = 98711")
    oCld.Execute("INSERT INTO abi (abiabi, abibanc) VALUES (98711, 'Banca ABI 075')")
    oCld.Execute("INSERT INTO abicab (codditt, abcabi, abccab, abccomune) VALUES ('DEMO', 98711, 1234, 'Comune 075')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BNVEBANC", "FRMVEBANC", host)
      Try
        Dim lstMsg As List(Of String) = Messaggi(frm.oCleBanc)
        frm.tlbNuovo.PerformClick()
        Dim drv As DataRowView = DirectCast(frm.dcBanc.Current, DataRowView)
        frm.edTb_abi.Focus()
        frm.edTb_abi.Text = "98711"
        frm.edTb_cab.Focus()
        Application.DoEvents()
        Using z As New SceltaDaZoom("abccab", "1234", "1234,000000")
          PremiTasto(frm.edTb_cab, Keys.F5)
        End Using
        frm.edTb_desbanc2.Focus()
        Application.DoEvents()
        Assert.Equal(1234, NTSCInt(drv("tb_cab")))
        Assert.DoesNotContain("Cod. CAB inesistente.", lstMsg.Concat(op.lstTesti))
      Finally
        frm.dsBanc.RejectChanges()
        frm.oCleBanc.bHasChanges = False
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM abi WHERE abiabi = 98711")
        oCld.Execute("DELETE FROM abicab WHERE abcabi = 98711")
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbSalva_CodiceZero_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BNVEBANC", "FRMVEBANC", host)
      Try
        Dim lstMsg As List(Of String) = Messaggi(frm.oCleBanc)
        NuovaBanca(frm, 0)
        Assert.Contains(lstMsg, Function(s) s.Contains("tra 1 e 9999"))
        Assert.Equal(0, oCld.OpenRecordset("SELECT tb_codbanc FROM tabbanc WHERE codditt = 'DEMO' AND tb_desbanc = 'Banca di prova 075'").Rows.Count)
      Finally
        frm.dsBanc.RejectChanges()
        frm.oCleBanc.bHasChanges = False
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbCancella_BancaDiUnCliente_NonCancella()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO tabbanc (codditt, tb_codbanc, tb_desbanc) VALUES ('DEMO', @p0, 'Banca di prova 075')", CLE__APP.DBTIPO.DBAZI, COD)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo, an_codbanc) VALUES ('DEMO', 98710001, 'Cliente 075', 'C', @p0)", CLE__APP.DBTIPO.DBAZI, COD)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BNVEBANC", "FRMVEBANC", host)
      Try
        Dim strMsg As String = ""
        Assert.False(frm.oCleBanc.TestPreCancella(COD, strMsg))
        Assert.Contains("Anagrafica Clienti", strMsg)
        For i As Integer = 0 To frm.dcBanc.Count - 1
          If NTSCInt(DirectCast(frm.dcBanc(i), DataRowView)("tb_codbanc")) = COD Then frm.dcBanc.Position = i
        Next
        Assert.Equal(COD.ToString, NTSCStr(frm.edTb_codbanc.Text))
        frm.tlbCancella.PerformClick()
        Assert.Equal(1, oCld.OpenRecordsetPar("SELECT tb_codbanc FROM tabbanc WHERE codditt = 'DEMO' AND tb_codbanc = @p0", CLE__APP.DBTIPO.DBAZI, COD).Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TestPreCancella_BancaDiUnaScadenzaExtracontabile_NonCancellabile()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO tabbanc (codditt, tb_codbanc, tb_desbanc) VALUES ('DEMO', @p0, 'Banca di prova 075')", CLE__APP.DBTIPO.DBAZI, COD)
    oCld.ExecutePar("INSERT INTO scadenec (codditt, sc_progr, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_codbanc) VALUES ('DEMO', @p0, 98710001, 2026, '', 7, @p0)", CLE__APP.DBTIPO.DBAZI, COD)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BNVEBANC", "FRMVEBANC", host)
      Try
        Dim strMsg As String = ""
        Assert.False(frm.oCleBanc.TestPreCancella(COD, strMsg))
        Assert.Contains("Scadenza Extra contabile", strMsg)
      Finally
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM scadenec WHERE codditt = 'DEMO' AND sc_progr = @p0", CLE__APP.DBTIPO.DBAZI, COD)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub VebancF_TlbSalva_NuovaBanca_InTabbanc()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BNVEBANC", "FRMVEBANC_F", host)
      Try
        NuovaBanca(frm, COD)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tb_desbanc, tb_fido FROM tabbanc WHERE codditt = 'DEMO' AND tb_codbanc = @p0", CLE__APP.DBTIPO.DBAZI, COD)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(25000D, NTSCDec(dtt.Rows(0)!tb_fido))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' On an empty table the window starts a blank bank: untouched, it is no change (Nuovo asks nothing, starts no second one),
  ''' and the bank typed is saved. The company's banks are put back as they were.
  ''' </summary>
  <Fact>
  Public Sub Nuovo_TabellaVuota_SalvaLaBancaDigitata()
    Dim oCld As CLD__BASE = Dati()
    Dim dttPrima As DataTable = oCld.OpenRecordset("SELECT * FROM tabbanc WHERE codditt = 'DEMO'")
    oCld.Execute("DELETE FROM tabbanc WHERE codditt = 'DEMO'")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BNVEBANC", "FRMVEBANC", host)
      Try
        frm.tlbNuovo.PerformClick()
        Digita(frm.edTb_codbanc, COD.ToString)
        Digita(frm.edTb_desbanc, "Banca di prova 075")
        frm.tlbSalva.PerformClick()
        Assert.Equal(New String() {"Salvare le modifiche apportate alla Banca?"}, op.lstTesti.ToArray)
        Assert.Equal(1, oCld.OpenRecordset("SELECT tb_codbanc FROM tabbanc WHERE codditt = 'DEMO'").Rows.Count)
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabbanc WHERE codditt = 'DEMO'")
        Dim aCol As IEnumerable(Of DataColumn) = dttPrima.Columns.Cast(Of DataColumn)
        For Each r As DataRow In dttPrima.Rows
          oCld.ExecutePar("INSERT INTO tabbanc (" & String.Join(", ", aCol.Select(Function(c) c.ColumnName)) & ") VALUES (" & String.Join(", ", aCol.Select(Function(c) "@p" & c.Ordinal)) & ")", CLE__APP.DBTIPO.DBAZI, r.ItemArray)
        Next
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>F5 on Cod. CAB of a bank of ABI 98711 and CAB 1234, the zoom left with Annulla: the CAB stays.</summary>
  <Fact>
  Public Sub EdTb_cab_F5Annullato_CabResta()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM abicab WHERE abcabi = 98711")
    oCld.Execute("INSERT INTO abicab (codditt, abcabi, abccab, abccomune) VALUES ('DEMO', 98711, 1234, 'Comune 075')")
    oCld.ExecutePar("INSERT INTO tabbanc (codditt, tb_codbanc, tb_desbanc, tb_abi, tb_cab) VALUES ('DEMO', @p0, 'Banca di prova 075', 98711, 1234)", CLE__APP.DBTIPO.DBAZI, COD)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BNVEBANC", "FRMVEBANC", host)
      Try
        For i As Integer = 0 To frm.dcBanc.Count - 1
          If NTSCInt(DirectCast(frm.dcBanc(i), DataRowView)("tb_codbanc")) = COD Then frm.dcBanc.Position = i
        Next
        Dim drv As DataRowView = DirectCast(frm.dcBanc.Current, DataRowView)
        frm.edTb_cab.Focus()
        Application.DoEvents()
        Using z As New SceltaDaZoom("abccab")
          PremiTasto(frm.edTb_cab, Keys.F5)
        End Using
        frm.edTb_desbanc2.Focus()
        Application.DoEvents()
        Assert.Equal(1234, NTSCInt(frm.edTb_cab.Text))
        Assert.Equal(1234, NTSCInt(drv("tb_cab")))
      Finally
        frm.dsBanc.RejectChanges()
        frm.oCleBanc.bHasChanges = False
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM abicab WHERE abcabi = 98711")
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A bank's description changed, then New: at the question whether to save, the operator steps back with Esc (No when
  ''' the box has no way back): the change stays on screen, unsaved, and no new bank is started.
  ''' </summary>
  <Fact>
  Public Sub Nuovo_ConModifiche_EscAllaDomanda_ModificaResta()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO tabbanc (codditt, tb_codbanc, tb_desbanc) VALUES ('DEMO', @p0, 'Banca di prova 075')", CLE__APP.DBTIPO.DBAZI, COD)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde With {.Tasto = Keys.Escape, .Risposta = DialogResult.No}
      Dim frm As Object = ApriForm("BNVEBANC", "FRMVEBANC", host)
      Try
        For i As Integer = 0 To frm.dcBanc.Count - 1
          If NTSCInt(DirectCast(frm.dcBanc(i), DataRowView)("tb_codbanc")) = COD Then frm.dcBanc.Position = i
        Next
        Dim nBanche As Integer = frm.dcBanc.Count
        Digita(frm.edTb_desbanc, "Banca cambiata 075")
        frm.tlbNuovo.PerformClick()
        Assert.Equal(nBanche, CInt(frm.dcBanc.Count))
        Assert.Equal("Banca cambiata 075", NTSCStr(DirectCast(frm.dcBanc.Current, DataRowView)("tb_desbanc")))
        Assert.Equal("Banca di prova 075", NTSCStr(oCld.OpenRecordsetPar("SELECT tb_desbanc FROM tabbanc WHERE codditt = 'DEMO' AND tb_codbanc = @p0", CLE__APP.DBTIPO.DBAZI, COD).Rows(0)!tb_desbanc))
      Finally
        frm.dsBanc.RejectChanges()
        frm.oCleBanc.bHasChanges = False
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
