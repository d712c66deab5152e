Imports Xunit

''' <summary>
''' 228: the dialog FRMCRSOFF (BNCRSOFF) that picks the CRM offers to turn into customer commitments
''' and the data of the new ones, on CLECRGNIC (051) made as its program makes it (BECRGNIC, Init,
''' InitExt), opened through RunChild and handed the entity as its caller does (InitEntity).
''' </summary>
<Collection("Attivita CRM")>
Public Class CrsoffFormTest
  Private Const Lead As Integer = 92280
  Private Const Serie As String = "K"
  Private lstMsg As New List(Of String)

  Private Function Entity() As CLECRGNIC
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim obj As Object = Nothing, strErr As String = ""
    Assert.True(NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCRSOFF", "BECRGNIC", obj, strErr, False, "", ""), strErr)
    Dim oCle As CLECRGNIC = CType(obj, CLECRGNIC)
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""))
    oCle.strDittaCorrente = Ditta
    Assert.True(oCle.InitExt())
    Return oCle
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM testoff WHERE codditt = 'DEMO' AND td_codlead = @p0", CLE__APP.DBTIPO.DBAZI, Lead)
    oCld.ExecutePar("DELETE FROM leads WHERE codditt = 'DEMO' AND le_codlead = @p0", CLE__APP.DBTIPO.DBAZI, Lead)
    oCld.ExecutePar("DELETE FROM acclead WHERE codditt = 'DEMO' AND opcr_codlead = @p0", CLE__APP.DBTIPO.DBAZI, Lead)
    oCld.Execute("DELETE FROM acccrm WHERE codditt = 'DEMO' AND opcr_alopnome = 'ZZ228'")
    oCld.Execute("DELETE FROM accdito WHERE codditt = 'DEMO' AND opdi_opnome = 'admin'")
    oCld.Execute("DELETE FROM tabmast WHERE tb_codmast IN (9228, 9229)")
    oCld.Execute("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 9228")
    oCld.ExecutePar("DELETE FROM regprop WHERE rp_idaz = @p0 AND rp_liv1 = @p1", CLE__APP.DBTIPO.DBAZI, "DEMO", "BSCRSOFF")
    oCld.ExecutePar("DELETE FROM regdir WHERE rd_liv1 = @p0", CLE__APP.DBTIPO.DBAZI, "BSCRSOFF")
  End Sub

  ''' <summary>A customer and a supplier mastro, a warehouse, a lead admin may see and (bOfferta) a released offer of serie K on it.</summary>
  Private Sub Dati(ByVal oCld As CLD__BASE, ByVal bOfferta As Boolean)
    Pulisci(oCld)
    oCld.Execute("INSERT INTO tabmast (tb_codmast, tb_desmast, tb_tipomast, tb_codpcon) VALUES (9228, 'Clienti 228', 'C', ' ')")
    oCld.Execute("INSERT INTO tabmast (tb_codmast, tb_desmast, tb_tipomast, tb_codpcon) VALUES (9229, 'Fornitori 228', 'F', ' ')")
    oCld.Execute("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES ('DEMO', 9228, 'Magazzino 228')")
    oCld.ExecutePar("INSERT INTO leads (codditt, le_codlead, le_descr1) VALUES ('DEMO', @p0, 'Lead offerte 228')", CLE__APP.DBTIPO.DBAZI, Lead)
    oCld.ExecutePar("INSERT INTO acclead (codditt, opcr_opnome, opcr_codlead, opcr_crmvis, opcr_crmmod) VALUES ('DEMO', 'ZZ228', @p0, 'S', 'S')", CLE__APP.DBTIPO.DBAZI, Lead)
    oCld.Execute("INSERT INTO acccrm (codditt, opcr_opnome, opcr_alopnome, opcr_crmvis, opcr_crmmod) VALUES ('DEMO', 'admin', 'ZZ228', 'S', 'S')")
    oCld.Execute("INSERT INTO accdito (codditt, opdi_opnome, opdi_crmvis, opdi_crmmod) VALUES ('DEMO', 'admin', 'S', 'S')")
    If bOfferta Then
      oCld.ExecutePar("INSERT INTO testoff (codditt, td_tipork, td_anno, td_serie, td_numord, td_vers, td_datord, td_codlead, td_valuta, td_scorpo, td_tipobf, td_codpaga," &
                   " td_rilasciato, td_annull, td_flevas, td_abband) VALUES ('DEMO', '!', 2094, @p0, 1, 1, '2094-03-01', @p1, 0, 'N', 0, 0, 'S', 'N', 'N', 'N')", CLE__APP.DBTIPO.DBAZI, Serie, Lead)
    End If
  End Sub

  ''' <summary>The dialog through RunChild, given the entity; offers of serie K, customer mastro nMast, warehouse 9228.</summary>
  Private Function Apri(ByVal oCle As CLECRGNIC, ByRef host As Form, ByVal nMast As Integer) As Object
    Dim frm As Object = ApriForm("BNCRSOFF", "FRMCRSOFF", host)
    frm.InitEntity(oCle)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   If e.TipoEvento = "" Then lstMsg.Add(e.Message)
                                 End Sub
    frm.ckSerie.Checked = True
    frm.edSerie.Text = Serie
    frm.edNewMagazzino.Text = "9228"
    frm.edNewMagazzino_ValidatedAndChanged(frm.edNewMagazzino, EventArgs.Empty)
    Digita(frm.edCodmast, nMast.ToString)
    frm.edCodmast_ValidatedAndChanged(frm.edCodmast, EventArgs.Empty)
    Return frm
  End Function

  Private Sub Chiudi(ByVal frm As Object, ByVal host As Form)
    If frm.IsDisposed Then host.Close() : host.Dispose() Else ChiudiForm(frm, host)
  End Sub

  <Fact>
  Public Sub CmdOk_OfferteDellaSerie_SceltaDataAlChiamanteEMastroSalvato()
    Dim oCle As CLECRGNIC = Entity()
    Dim oCld As CLD__BASE = oCle.oCldGnic
    Dati(oCld, True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(oCle, host, 9228)
      Try
        ' The first showing put this year on the offer and the new commitments, dated today.
        Assert.Equal(Now.Year.ToString, frm.edAnno.Text)
        Assert.Equal("Clienti 228", frm.lbDesmast.Text)
        Assert.Equal("Magazzino 228", frm.lbNewMagazzino.Text)
        frm.cmdOk.PerformClick()
        Application.DoEvents()
        Assert.True(frm.bOk, String.Join(" | ", lstMsg))
        Assert.True(frm.bSoffSerie)
        Assert.Equal(Serie, frm.strSoffSerie)
        Assert.Equal(9228, frm.nSoffCodmast)
        Assert.Equal(9228, frm.nSoffNewMagazzino)
        Assert.Equal(Now.Year, frm.nSoffNewAnno)
        Assert.False(frm.bSoffEreditaAnnoSerie)
        ' The exchange rate at the processing date, with the nearest-rate exception the window ticks.
        Assert.Equal(3, frm.nSoffOptionOut)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT rp_nomprop, rp_valprop FROM regprop WHERE rp_idaz = @p0 AND rp_liv1 = @p1 ORDER BY rp_nomprop", CLE__APP.DBTIPO.DBAZI, "DEMO", "BSCRSOFF")
        Assert.Contains(dtt.Rows.Cast(Of DataRow), Function(r) r!rp_nomprop.ToString = "CodiceMastroCliente" AndAlso r!rp_valprop.ToString = "9228")
        Assert.Contains(dtt.Rows.Cast(Of DataRow), Function(r) r!rp_nomprop.ToString = "MagazzinoOrdineNuovo" AndAlso r!rp_valprop.ToString = "9228")
      Finally
        Chiudi(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub CmdOk_MastroFornitoreOVuotoONessunaOfferta_NonConferma()
    Dim oCle As CLECRGNIC = Entity()
    Dim oCld As CLD__BASE = oCle.oCldGnic
    Dati(oCld, False)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(oCle, host, 9229)
      Try
        ' A supplier mastro is refused and the field goes back to the value it had.
        Assert.Contains(lstMsg, Function(m) m.Contains("mastro di tipo 'Cliente'"))
        Assert.Equal(0, NTSCInt(frm.edCodmast.Text))
        frm.cmdOk.PerformClick()
        Application.DoEvents()
        Assert.False(frm.bOk)
        ' A customer mastro, but no released offer of the serie.
        frm.edCodmast.Text = "9228"
        frm.edCodmast_ValidatedAndChanged(frm.edCodmast, EventArgs.Empty)
        frm.cmdOk.PerformClick()
        Application.DoEvents()
        Assert.Contains(lstMsg, Function(m) m.Contains("Non esistono offerte"))
        Assert.False(frm.bOk)
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT rp_valprop FROM regprop WHERE rp_idaz = @p0 AND rp_liv1 = @p1", CLE__APP.DBTIPO.DBAZI, "DEMO", "BSCRSOFF").Rows.Count)
      Finally
        Chiudi(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
