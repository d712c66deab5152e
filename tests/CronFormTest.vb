Imports Xunit

''' <summary>
''' 249: the CRM activity history panel NTSXXCRON (BNXXCRON) on CLEXXCRON (610) and CLDXXCRON (611),
''' hosted on a program window as a screen hosts it (NTSSetParam with the lead in dPar1).
''' </summary>
<Collection("Attivita CRM")>
Public Class CronFormTest
  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO leads (codditt, le_codlead, le_descr1) VALUES ('DEMO', 7249, 'Lead della cronologia 249')")
    oCld.Execute("INSERT INTO tabtaco (codditt, tb_codtaco, tb_destaco, tb_tipolc) VALUES ('DEMO', 7249, 'Telefonata', 'T')")
    oCld.Execute("INSERT INTO tabtaco (codditt, tb_codtaco, tb_destaco, tb_tipolc) VALUES ('DEMO', 7250, 'Appuntamento', 'A')")
    Dim dtOggi As Date = Date.Today
    oCld.ExecutePar("INSERT INTO cract (codditt, ca_codcrac, ca_codlead, ca_codtaco, ca_oggetto, ca_dataes, ca_oraes) VALUES ('DEMO', 724901, 7249, 7249, 'Prima chiamata', @p0, 930)", CLE__APP.DBTIPO.DBAZI, dtOggi.AddDays(-20))
    oCld.ExecutePar("INSERT INTO cract (codditt, ca_codcrac, ca_codlead, ca_codtaco, ca_oggetto, ca_dataes, ca_oraes) VALUES ('DEMO', 724902, 7249, 7249, 'Richiamata', @p0, 1415)", CLE__APP.DBTIPO.DBAZI, dtOggi.AddDays(-5))
    oCld.ExecutePar("INSERT INTO cract (codditt, ca_codcrac, ca_codlead, ca_codtaco, ca_oggetto, ca_dataes, ca_dataprev) VALUES ('DEMO', 724903, 7249, 7250, 'Visita', '1900-01-01', @p0)", CLE__APP.DBTIPO.DBAZI, dtOggi.AddDays(-10))
    ' Out of the default range (the last 6 months): not shown.
    oCld.ExecutePar("INSERT INTO cract (codditt, ca_codcrac, ca_codlead, ca_codtaco, ca_oggetto, ca_dataes) VALUES ('DEMO', 724904, 7249, 7249, 'Vecchia', @p0)", CLE__APP.DBTIPO.DBAZI, dtOggi.AddYears(-2))
    Return oCld
  End Function

  ''' <summary>The operator admin made a CRM operator who may see lead 7249.</summary>
  Private Sub OperatoreCrm(ByVal oCld As CLD__BASE, ByVal bAccessoLead As Boolean)
    oCld.Execute("INSERT INTO crmop (codditt, cop_opnome, cop_amm) VALUES ('DEMO', 'admin', 'S')")
    If Not bAccessoLead Then Return
    oCld.Execute("INSERT INTO acclead (codditt, opcr_opnome, opcr_codlead, opcr_crmvis, opcr_crmmod) VALUES ('DEMO', 'ZZ249', 7249, 'S', 'S')")
    oCld.Execute("INSERT INTO acccrm (codditt, opcr_opnome, opcr_alopnome, opcr_crmvis, opcr_crmmod) VALUES ('DEMO', 'admin', 'ZZ249', 'S', 'S')")
    oCld.Execute("INSERT INTO accdito (codditt, opdi_opnome, opdi_crmvis, opdi_crmmod) VALUES ('DEMO', 'admin', 'S', 'S')")
  End Sub

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM cract WHERE codditt = 'DEMO' AND ca_codlead = 7249")
    oCld.Execute("DELETE FROM tabtaco WHERE codditt = 'DEMO' AND tb_codtaco IN (7249, 7250)")
    oCld.Execute("DELETE FROM leads WHERE codditt = 'DEMO' AND le_codlead = 7249")
    oCld.Execute("DELETE FROM crmop WHERE codditt = 'DEMO' AND cop_opnome = 'admin'")
    oCld.Execute("DELETE FROM acclead WHERE codditt = 'DEMO' AND opcr_codlead = 7249")
    oCld.Execute("DELETE FROM acccrm WHERE codditt = 'DEMO' AND opcr_alopnome = 'ZZ249'")
    oCld.Execute("DELETE FROM accdito WHERE codditt = 'DEMO' AND opdi_opnome = 'admin'")
    oCld.Execute("DELETE FROM regprop WHERE rp_liv1 = 'BSXXCRON'")
    oCld.ExecutePar("DELETE FROM regdir WHERE rd_liv1 = @p0", CLE__APP.DBTIPO.DBAZI, "BSXXCRON")
  End Sub

  ''' <summary>The panel on the window, set up as its host screen does, on lead 7249.</summary>
  Private Function Cronologia(ByVal frm As FRM__CHIL) As NTSXXCRON
    Dim ctl As New NTSXXCRON
    frm.Controls.Add(ctl)
    Dim oPar As New CLE__CLDP
    oPar.dPar1 = 7249
    ctl.NTSSetParam(frm.oMenu, "Cronologia", "FRMCRLEAD", oPar)
    Application.DoEvents()
    Return ctl
  End Function

  <Fact>
  Public Sub NTSSetParam_LeadConAccesso_AttivitaPerTipo()
    Dim oCld As CLD__BASE = Dati()
    OperatoreCrm(oCld, True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRM__CHIL = DirectCast(ApriForm("BN__CIVA", "FRM__CIVA", host), FRM__CHIL)
      Try
        Dim ctl As NTSXXCRON = Cronologia(frm)
        Assert.True(ctl.pnAll.Enabled)
        ' The types picked, then Cerca: grouped by type (A before T), most recent first; the old
        ' one out of the range stays out.
        ctl.ckTelefonate.Checked = True
        ctl.ckAppuntamenti.Checked = True
        ctl.tlbCerca.PerformClick()
        Assert.Equal(3, ctl.dttCron.Rows.Count)
        Dim tv As TreeView = ctl.tvAgenda
        Assert.Equal(2, tv.Nodes.Count)
        Assert.Equal("Appuntamenti", tv.Nodes(0).Text)
        Assert.Equal("APRI;724903-DEMO", tv.Nodes(0).Nodes(0).Name)
        Assert.Equal("Telefonate", tv.Nodes(1).Text)
        Assert.Equal("APRI;724902-DEMO", tv.Nodes(1).Nodes(0).Name)
        Assert.Equal(Date.Today.AddDays(-5).ToShortDateString & " - Richiamata", tv.Nodes(1).Nodes(0).Text)
        Assert.Equal("APRI;724901-DEMO", tv.Nodes(1).Nodes(1).Name)

        ' The diary: by date, chronological after the ordering button; phone calls left out.
        ctl.ckTelefonate.Checked = False
        ctl.tlbOrdinamento.PerformClick()
        ctl.tlbDiario.PerformClick()
        Assert.True(ctl.oCleCron.bDiario)
        Assert.Equal(1, ctl.dttCron.Rows.Count)
        Dim nodoAnno As TreeNode = tv.Nodes(0)
        Assert.Equal(Date.Today.AddDays(-10).Year.ToString, nodoAnno.Text)
        Assert.Equal("APRI;724903-DEMO", nodoAnno.Nodes(0).Nodes(0).Nodes(0).Name)
        ' The choices are kept for the next opening.
        Assert.Equal("N", frm.oMenu.GetSettingBus("BSXXCRON", "RECENT", ".", "ckTelefonate", "S", ".", "S"))
        Assert.Equal("1", NTSCStr(frm.oMenu.GetSettingBus("BSXXCRON", "RECENT", ".", "Diario", "0", ".", "0")))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub NTSSetParam_OperatoreNonCrm_PannelloSpento()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRM__CHIL = DirectCast(ApriForm("BN__CIVA", "FRM__CIVA", host), FRM__CHIL)
      Try
        Dim ctl As NTSXXCRON = Cronologia(frm)
        Assert.NotEmpty(op.lstRisposte)
        Assert.False(ctl.pnAll.Enabled)
        Assert.Null(ctl.dttCron)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub NTSSetParam_LeadSenzaAccesso_LeadAzzerato()
    Dim oCld As CLD__BASE = Dati()
    OperatoreCrm(oCld, False)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRM__CHIL = DirectCast(ApriForm("BN__CIVA", "FRM__CIVA", host), FRM__CHIL)
      Try
        Dim ctl As NTSXXCRON = Cronologia(frm)
        Assert.NotEmpty(op.lstRisposte)
        Assert.Equal("0", ctl.edLead.Text)
        Assert.True(ctl.pnAll.Enabled)
        ' With no lead nor person nothing is loaded.
        Assert.Null(ctl.dttCron)
        Assert.False(ctl.pnAgenda.Enabled)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Opened on a lead, the panel shows the types as they were saved at the last opening.</summary>
  <Fact>
  Public Sub NTSSetParam_LeadPassato_SceltePrecedentiRipristinate()
    Dim oCld As CLD__BASE = Dati()
    OperatoreCrm(oCld, True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRM__CHIL = DirectCast(ApriForm("BN__CIVA", "FRM__CIVA", host), FRM__CHIL)
      Try
        frm.oMenu.SaveSettingBus("BSXXCRON", "RECENT", ".", "ckAppuntamenti", "S", ".", "NS.", "...", "...")
        frm.oMenu.SaveSettingBus("BSXXCRON", "RECENT", ".", "ckTelefonate", "N", ".", "NS.", "...", "...")
        Dim ctl As NTSXXCRON = Cronologia(frm)
        Assert.True(ctl.ckAppuntamenti.Checked)
        Assert.False(ctl.ckTelefonate.Checked)
        Assert.Equal("S", frm.oMenu.GetSettingBus("BSXXCRON", "RECENT", ".", "ckAppuntamenti", "N", ".", "N"))
        ' The lead's activities of the saved types: the appointment, not the phone calls.
        Assert.Equal({"724903"}, ctl.dttCron.Rows.Cast(Of DataRow).Select(Function(r) NTSCStr(r!ca_codcrac)))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
