Imports Xunit

''' <summary>
''' 072: the service statistics window FRMCSSTAA (BNCSSTAA) on CLECSSTAA (650) and CLDCSSTAA (651).
''' Its module is not among the demo licence's, so the window is opened behind CLE__APP.CanExecute,
''' created and Init'ed as RunChild does next. "Stampa su griglia" opens the result of the statistic
''' chosen in a modal grid (FRMCSGRA1 for the calls), which the test reads and closes.
''' </summary>
Public Class CsstaaFormTest
  Private Const Lead As Integer = 907201
  Private Const LeadSenza As Integer = 907202

  ''' <summary>
  ''' Watches the windows the statistic opens: reads the rows of the calls grid (FRMCSGRA1) and
  ''' closes it, keeps the text of every message box and answers it (as OperatoreCheRisponde does,
  ''' which keeps only their titles; the two together would race for the same box).
  ''' </summary>
  Private Class Osservatore
    Implements IDisposable
    Private WithEvents tmr As New Timer With {.Interval = 50}
    Public dttRighe As DataTable = Nothing
    Public strTitolo As String = ""
    Public lstMessaggi As New List(Of String)

    Public Sub New()
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      Dim lstForm As New List(Of Form)
      For Each f As Form In Application.OpenForms
        lstForm.Add(f)
      Next
      For Each f As Form In lstForm
        If TypeOf f Is FRMCSGRA1 AndAlso f.Visible AndAlso dttRighe Is Nothing Then
          dttRighe = DirectCast(f, FRMCSGRA1).dsGraa.Tables("TABELLA").Copy
          strTitolo = f.Text
          f.Close()
        ElseIf f.Modal AndAlso f.GetType.Name.Contains("MessageBox") Then
          Dim strTesto As String = f.Text
          For Each fi As Reflection.FieldInfo In f.GetType.GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If fi.FieldType Is GetType(String) AndAlso fi.Name.ToLower.Contains("text") Then strTesto = CStr(fi.GetValue(f))
          Next
          lstMessaggi.Add(strTesto)
          f.DialogResult = DialogResult.OK
        End If
      Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Stop()
      tmr.Dispose()
    End Sub
  End Class

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    For Each lCod As Integer In New Integer() {Lead, LeadSenza}
      oCld.ExecutePar("INSERT INTO leads (codditt, le_codlead, le_descr1, le_conto, le_coddest, le_opinc) VALUES (@p0, @p1, 'Lead statistiche 072', 0, 0, 0)",
                      CLE__APP.DBTIPO.DBAZI, Ditta, lCod)
    Next
    ' Two calls of the lead, open and closed, with the flags the window's filters test.
    Chiamata(oCld, Lead * 10 + 1, "A", New Date(2036, 3, 2))
    Chiamata(oCld, Lead * 10 + 2, "C", New Date(2036, 3, 9))
    Return oCld
  End Function

  Private Sub Chiamata(ByVal oCld As CLD__BASE, ByVal lCodchia As Integer, ByVal strStatus As String, ByVal dData As Date)
    oCld.ExecutePar("INSERT INTO nnchiam (codditt, op_codchia, op_codlead, op_datchia, op_status, op_assegnato, op_rma, op_arrmat, op_restmat, op_prior, op_apcomm," &
                    " op_commeca, op_codart, op_matric1, op_opresp, op_opinc, op_opricc, op_numcontr, op_idprepag, op_numcontrp)" &
                    " VALUES (@p0, @p1, @p2, @p3, @p4, 'N', 'N', 'N', 'N', 1, 'N', 0, ' ', ' ', 0, 0, 0, 0, 0, 0)",
                    CLE__APP.DBTIPO.DBAZI, Ditta, lCodchia, Lead, dData, strStatus)
  End Sub

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM nnchiam WHERE codditt = @p0 AND op_codlead IN (@p1, @p2)", CLE__APP.DBTIPO.DBAZI, Ditta, Lead, LeadSenza)
    oCld.ExecutePar("DELETE FROM leads WHERE codditt = @p0 AND le_codlead IN (@p1, @p2)", CLE__APP.DBTIPO.DBAZI, Ditta, Lead, LeadSenza)
  End Sub

  ''' <summary>The calls statistic (the window's first type) of lLead, through "Stampa su griglia".</summary>
  Private Sub StampaSuGriglia(ByVal frm As FRMCSSTAA, ByVal lLead As Integer)
    Assert.True(frm.opTipoStampa0.Checked)
    frm.edCodlead.Text = CStr(lLead)
    frm.tlbStampaGriglia_ItemClick(frm.tlbStampaGriglia, Nothing)
    Application.DoEvents()
  End Sub

  <Fact>
  Public Sub StampaSuGriglia_Chiamate_RigheDelLead()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using oss As New Osservatore
      Dim frm As FRMCSSTAA = ApriDietroLicenza(New FRMCSSTAA, host)
      Try
        StampaSuGriglia(frm, Lead)
        Assert.Empty(oss.lstMessaggi)
        Assert.NotNull(oss.dttRighe)
        Assert.Equal("Stampa/visualizzazione Chiamate", oss.strTitolo)
        ' The lead's two calls, in the order of their number, with the lead's name.
        Assert.Equal(2, oss.dttRighe.Rows.Count)
        Assert.Equal(Lead * 10 + 1, NTSCInt(oss.dttRighe.Rows(0)!op_codchia))
        Assert.Equal("A", NTSCStr(oss.dttRighe.Rows(0)!op_status))
        Assert.Equal(Lead * 10 + 2, NTSCInt(oss.dttRighe.Rows(1)!op_codchia))
        Assert.Equal("C", NTSCStr(oss.dttRighe.Rows(1)!op_status))
        Assert.Equal("Lead statistiche 072", NTSCStr(oss.dttRighe.Rows(1)!le_descr1))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The serial numbers' statistic chosen after the first: its page "6 - Matricole", turned off by the first, can be picked again.</summary>
  <Fact>
  Public Sub TipoMatricole_DopoLeChiamate_PaginaMatricoleSelezionabile()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMCSSTAA = ApriDietroLicenza(New FRMCSSTAA, host)
      Try
        frm.opTipoStampa6.Checked = True
        frm.tsStaa.SelectedTabPage = frm.NtsTabPage7
        Assert.Same(frm.NtsTabPage7, frm.tsStaa.SelectedTabPage)
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The serial numbers' extended fields filter (cmdRl_Estensioni, the window FRM__HLE4): a value typed for ax_descr1
  ''' with "=" and OK give the print its WHERE on anaext and the same as the report's selection.
  ''' </summary>
  <Fact>
  Public Sub Estensioni_FiltroSuUnCampo_PerLaQueryEIlReport()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 150}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If f.GetType.Name = "FRM__HLE4" AndAlso f.Visible Then
                                 tmr.Stop()
                                 Dim h As Object = f
                                 Dim grid As DataGridView = h.grCampi
                                 Dim nRiga As Integer = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) NTSCStr(r.Cells("xx_campo").Value) = "ax_descr1").Index
                                 ScriviCella(grid, nRiga, "xx_operatore", "=")
                                 ScriviCella(grid, nRiga, "xx_valore", "ROSSO")
                                 h.cmdOk.PerformClick()
                                 Exit For
                               End If
                             Next
                           End Sub
      Dim frm As FRMCSSTAA = ApriDietroLicenza(New FRMCSSTAA, host)
      Try
        frm.ckRl_Estensioni.Checked = True
        tmr.Start()
        frm.cmdRl_Estensioni_Click(frm.cmdRl_Estensioni, EventArgs.Empty)
        Assert.Equal("anaext.ax_descr1 = 'ROSSO'", frm.oCleStaa.strFxaxWhereSQLMatr)
        Assert.Equal("{anaext.ax_descr1} = 'ROSSO'", frm.oCleStaa.strFxaxWhereSQLMatrRpt)
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub StampaSuGriglia_LeadSenzaChiamate_NessunaGriglia()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using oss As New Osservatore
      Dim frm As FRMCSSTAA = ApriDietroLicenza(New FRMCSSTAA, host)
      Try
        StampaSuGriglia(frm, LeadSenza)
        ' The data check stops the statistic: one message, and the grid never opens.
        Assert.Null(oss.dttRighe)
        Assert.Equal(1, oss.lstMessaggi.Count)
        Assert.Contains("Non esistono Chiamate", oss.lstMessaggi(0))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
  ''' <summary>
  ''' "Matricole + Chiamate relative" printed on screen for a customer: its report BSCSSTA9 prints the
  ''' customer's serial number with the lead's call on it.
  ''' </summary>
  <Fact>
  Public Sub StampaVideo_MatricoleEChiamate_StampaLaChiamataDellaMatricola()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("DELETE FROM nnmatrics WHERE codditt = @p0 AND rl_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Lead)
    oCld.ExecutePar("INSERT INTO nnmatrics (codditt, rl_codart, rl_matric, rl_conto, rl_coddest) VALUES (@p0, 'ART072', 'M072', @p1, 0)", CLE__APP.DBTIPO.DBAZI, Ditta, Lead)
    oCld.ExecutePar("UPDATE nnchiam SET op_codart = 'ART072', op_matric1 = 'M072' WHERE codditt = @p0 AND op_codchia = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Lead * 10 + 1)
    Dim strRpt As String = NuovaApp().RptDir
    IO.Directory.CreateDirectory(strRpt)
    IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSCSSTA9.RPT"), IO.Path.Combine(strRpt, "BSCSSTA9.RPT"), True)
    Dim host As Form = Nothing
    Dim frmPreview As Form = Nothing
    Using oss As New Osservatore
      Dim frm As FRMCSSTAA = ApriDietroLicenza(New FRMCSSTAA, host)
      Try
        frm.opTipoStampa8.Checked = True
        frm.edConto.Text = CStr(Lead)
        frm.tlbStampaVideo_ItemClick(frm.tlbStampaVideo, Nothing)
        Application.DoEvents()
        Assert.Empty(oss.lstMessaggi)
        For Each f As Form In Application.OpenForms
          If f.Name = "frmPreview" Then frmPreview = f
        Next
        Assert.NotNull(frmPreview)
        Dim strTesto As String = CStr(CObj(frmPreview.Controls("oView")).PageText)
        Assert.Contains("Rows of nnmatrics: 1", strTesto)
        Assert.Contains("ART072 | M072 | " & Lead, strTesto)
        Assert.Contains((Lead * 10 + 1) & " | " & Lead & " | Lead statistiche 072", strTesto)
      Finally
        If frmPreview IsNot Nothing Then frmPreview.Dispose()
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM nnmatrics WHERE codditt = @p0 AND rl_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Lead)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' "Chiamate" printed on screen by a CRM operator (a crmop row of his) who may see the test's lead: its
  ''' report BSCSSTA1 links ttsubqcrm, which the selection names for him, and prints the calls of that lead alone
  ''' (PostgreSQL answered "missing FROM-clause entry for table ttsubqcrm").
  ''' </summary>
  <Fact>
  Public Sub StampaVideo_OperatoreCrm_ChiamateDeiLeadCheVede()
    Dim oCld As CLD__BASE = Dati()
    Dim strRpt As String = NuovaApp().RptDir
    IO.Directory.CreateDirectory(strRpt)
    IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSCSSTA1.RPT"), IO.Path.Combine(strRpt, "BSCSSTA1.RPT"), True)
    Dim host As Form = Nothing
    Dim frmPreview As Form = Nothing
    Try
      oCld.ExecutePar("INSERT INTO crmop (codditt, cop_opnome, cop_amm, cop_accvis) VALUES (@p0, @p1, 'N', 'T')", CLE__APP.DBTIPO.DBAZI, Ditta, Operatore)
      oCld.ExecutePar("INSERT INTO accdito (codditt, opdi_opnome, opdi_crmvis) VALUES (@p0, @p1, 'S')", CLE__APP.DBTIPO.DBAZI, Ditta, Operatore)
      oCld.ExecutePar("INSERT INTO acccrm (codditt, opcr_opnome, opcr_alopnome, opcr_crmvis) VALUES (@p0, @p1, @p1, 'S')", CLE__APP.DBTIPO.DBAZI, Ditta, Operatore)
      oCld.ExecutePar("INSERT INTO acclead (codditt, opcr_opnome, opcr_codlead, opcr_crmvis) VALUES (@p0, @p1, @p2, 'S')", CLE__APP.DBTIPO.DBAZI, Ditta, Operatore, Lead)
      Using oss As New Osservatore
        Dim frm As FRMCSSTAA = ApriDietroLicenza(New FRMCSSTAA, host)
        Try
          Assert.True(frm.oCleStaa.bIsCrmUser)
          frm.tlbStampaVideo_ItemClick(frm.tlbStampaVideo, Nothing)
          Application.DoEvents()
          Assert.Empty(oss.lstMessaggi)
          For Each f As Form In Application.OpenForms
            If f.Name = "frmPreview" Then frmPreview = f
          Next
          Assert.NotNull(frmPreview)
          Dim strTesto As String = CStr(CObj(frmPreview.Controls("oView")).PageText)
          Assert.Contains("Rows of nnchiam: 2", strTesto)
          Assert.Contains((Lead * 10 + 1) & " | " & Lead & " | Lead statistiche 072", strTesto)
          ' On the grid too: the calls of the leads he sees (ttsubqcrm of his instance).
          StampaSuGriglia(frm, Lead)
          Assert.Equal(2, oss.dttRighe.Rows.Count)
        Finally
          If frmPreview IsNot Nothing Then frmPreview.Dispose()
          ChiudiForm(frm, host)
        End Try
      End Using
    Finally
      For Each strTab As String In New String() {"crmop WHERE cop_opnome", "accdito WHERE opdi_opnome", "acccrm WHERE opcr_opnome", "acclead WHERE opcr_opnome"}
        oCld.ExecutePar("DELETE FROM " & strTab & " = @p1 AND codditt = @p0", CLE__APP.DBTIPO.DBAZI, Ditta, Operatore)
      Next
      Pulisci(oCld)
    End Try
  End Sub

  ''' <summary>"ID Chiamata": a call's number typed shows the call's subject, a number no call has says "Chiamata inesistente.".</summary>
  <Fact>
  Public Sub EdCodchia_Digitato_OggettoOChiamataInesistente()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("UPDATE nnchiam SET op_oggetto = 'Chiamata 072' WHERE codditt = @p0 AND op_codchia = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Lead * 10 + 1)
    Dim host As Form = Nothing
    Using oss As New Osservatore
      Dim frm As FRMCSSTAA = ApriDietroLicenza(New FRMCSSTAA, host)
      Try
        frm.edCodchia.Focus()
        frm.edCodchia.Text = CStr(Lead * 10 + 1)
        frm.edCodlead.Focus()
        Application.DoEvents()
        Assert.Empty(oss.lstMessaggi)
        Assert.Equal("Chiamata 072", frm.lbXx_codchia.Text)
        frm.edCodchia.Focus()
        frm.edCodchia.Text = "99999"
        frm.edCodlead.Focus()
        Application.DoEvents()
        Assert.Equal({"Chiamata inesistente."}, oss.lstMessaggi.ToArray)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' F5 on "ID prepagato" of the calls' selection (ZOOMTESTATEPREPAGATI): the prepaid cards (nnprepag) of the lead's
  ''' customer and destination, not another customer's; the one picked goes into the field.
  ''' </summary>
  <Fact>
  Public Sub EdOpIdprepag_F5_PrepagatiDelClienteDelLead()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("UPDATE leads SET le_conto = 90720101 WHERE codditt = @p0 AND le_codlead = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Lead)
    oCld.ExecutePar("DELETE FROM nnprepag WHERE codditt = @p0 AND nnp_numprep BETWEEN 907211 AND 907213", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("INSERT INTO nnprepag (codditt, nnp_numprep, nnp_conto, nnp_coddest) VALUES (@p0, 907211, 90720101, 0), (@p0, 907212, 90720101, 0), (@p0, 907213, 90720102, 0)",
                    CLE__APP.DBTIPO.DBAZI, Ditta)
    Dim host As Form = Nothing
    Using oss As New Osservatore
      Dim frm As FRMCSSTAA = ApriDietroLicenza(New FRMCSSTAA, host)
      Try
        frm.edCodlead.Text = CStr(Lead)
        frm.tsStaa.SelectedTabPage = frm.NtsTabPage3
        Application.DoEvents()
        Using z As New SceltaDaZoom("nnp_numprep", "907212")
          Digita(frm.edOp_Idprepag, "")
          PremiTasto(frm.edOp_Idprepag, Keys.F5)
          Assert.Equal({"907211", "907212"}, z.lstCodici.ToArray)
        End Using
        Assert.Empty(oss.lstMessaggi)
        Assert.Equal("907212", frm.edOp_Idprepag.Text)
      Finally
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM nnprepag WHERE codditt = @p0 AND nnp_numprep BETWEEN 907211 AND 907213", CLE__APP.DBTIPO.DBAZI, Ditta)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' "Chiamate" printed on screen by an operator who is not a CRM one, while two CRM windows have the
  ''' test's lead in ttsubqcrm under their instances: each call of the lead is printed once (once per instance before).
  ''' </summary>
  <Fact>
  Public Sub StampaVideo_NonCrmConIstanzeCrmAperte_OgniChiamataUnaVolta()
    Dim oCld As CLD__BASE = Dati()
    Dim strRpt As String = NuovaApp().RptDir
    IO.Directory.CreateDirectory(strRpt)
    IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSCSSTA1.RPT"), IO.Path.Combine(strRpt, "BSCSSTA1.RPT"), True)
    Dim host As Form = Nothing
    Dim frmPreview As Form = Nothing
    Try
      For Each nInst As Integer In New Integer() {907301, 907302}
        oCld.ExecutePar("INSERT INTO ttsubqcrm (codditt, instid, sc_codlead, sc_conto, sc_coddest) VALUES (@p0, @p1, @p2, 0, 0)", CLE__APP.DBTIPO.DBAZI, Ditta, nInst, Lead)
      Next
      Using oss As New Osservatore
        Dim frm As FRMCSSTAA = ApriDietroLicenza(New FRMCSSTAA, host)
        Try
          Assert.False(frm.oCleStaa.bIsCrmUser)
          frm.edCodlead.Text = CStr(Lead)
          frm.tlbStampaVideo.PerformClick()
          Application.DoEvents()
          Assert.Empty(oss.lstMessaggi)
          For Each f As Form In Application.OpenForms
            If f.Name = "frmPreview" Then frmPreview = f
          Next
          Assert.NotNull(frmPreview)
          Assert.Contains("Rows of nnchiam: 2", CStr(CObj(frmPreview.Controls("oView")).PageText))
        Finally
          If frmPreview IsNot Nothing Then frmPreview.Dispose()
          ChiudiForm(frm, host)
        End Try
      End Using
    Finally
      oCld.ExecutePar("DELETE FROM ttsubqcrm WHERE codditt = @p0 AND instid IN (907301, 907302)", CLE__APP.DBTIPO.DBAZI, Ditta)
      Pulisci(oCld)
    End Try
  End Sub

  ''' <summary>The calls' subject typed with "*" (a pattern, as the print takes it): the grid gives the call whose subject it matches.</summary>
  <Fact>
  Public Sub StampaSuGriglia_OggettoConAsterisco_ChiamataCheCorrisponde()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("UPDATE nnchiam SET op_oggetto = 'Caldaia in blocco' WHERE codditt = @p0 AND op_codchia = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Lead * 10 + 1)
    Dim host As Form = Nothing
    Using oss As New Osservatore
      Dim frm As FRMCSSTAA = ApriDietroLicenza(New FRMCSSTAA, host)
      Try
        frm.edOp_Oggetto.Text = "*blocco"
        StampaSuGriglia(frm, Lead)
        Assert.Empty(oss.lstMessaggi)
        Assert.Equal(1, oss.dttRighe.Rows.Count)
        Assert.Equal(Lead * 10 + 1, NTSCInt(oss.dttRighe.Rows(0)!op_codchia))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The rows of "Filtri 1" all deleted, the window closes and keeps their names, none, for the next time.</summary>
  <Fact>
  Public Sub Chiusura_FiltriTuttiCancellati_NomiSalvati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMCSSTAA = ApriDietroLicenza(New FRMCSSTAA, host)
      Dim oMenu As CLE__MENU = frm.oMenu
      Try
        oMenu.SaveSettingBus("BNCSSTAA", "RECENT", ".", "Filtri1", ".", " ", "NS.", "NS.", "...")
        Dim dtt As DataTable = DirectCast(DirectCast(frm.grFiltri1.DataSource, BindingSource).DataSource, DataTable)
        For Each dr As DataRow In dtt.Rows
          dr.Delete()
        Next
      Finally
        ChiudiForm(frm, host)
      End Try
      Assert.Equal("", oMenu.GetSettingBus("BNCSSTAA", "RECENT", ".", "Filtri1", "", " ", ""))
    End Using
  End Sub
End Class
