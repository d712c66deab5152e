Imports Xunit

''' <summary>
''' The result grids of FRMCSSTAA (072) and the windows they open: the lead (FRMCSDALE), the lines of a done activity
''' (FRMCSDET2) and the spare parts (FRMCSDET3) come with the descriptions the grids show; a filter on the serial
''' numbers' extended fields lists the serial. The window is opened behind the purchase check, as CsstaaFormTest does.
''' </summary>
Public Class CsstaaDettagliTest
  Private Const Lead As Integer = 907211
  Private Const Chiamata As Integer = 9072111
  Private Const Attivita As Integer = 9072112
  Private Const Articolo As String = "ART072D"
  Private Const Conto As Integer = 907219
  Private Const Contratto As Integer = 907219
  Private oCld As CLD__BASE

  ''' <summary>
  ''' On the result grid that the statistic opens: keeps its rows, runs strBottone (a button of the grid) on its first
  ''' row, keeps what the window it opens shows (its TABELLA, or the lead's labels) and closes the windows.
  ''' </summary>
  Private Class Osservatore
    Implements IDisposable
    Private WithEvents tmr As New Timer With {.Interval = 50}
    Private strBottone As String
    Public dttGriglia As DataTable = Nothing
    Public dttDettaglio As DataTable = Nothing
    Public strStato As String = Nothing
    Public lstMessaggi As New List(Of String)
    Private frmGriglia As Form = Nothing

    Public Sub New(ByVal strBottone As String)
      Me.strBottone = strBottone
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
        If Not f.Visible Then Continue For
        Dim o As Object = f
        If f.Name.StartsWith("FRMCSGR") AndAlso frmGriglia Is Nothing Then
          frmGriglia = f
          dttGriglia = CType(o.dsGraa, DataSet).Tables("TABELLA").Copy
          If strBottone = "" Then
            f.Close()
          Else
            Dim btn As Object = f.Controls.Find(strBottone, True)(0)
            f.BeginInvoke(Sub() btn.PerformClick())
          End If
        ElseIf f.Name.StartsWith("FRMCSDET") Then
          dttDettaglio = CType(o.dsDett, DataSet).Tables("TABELLA").Copy
          f.Close()
          frmGriglia.BeginInvoke(Sub() frmGriglia.Close())
        ElseIf f.Name = "FRMCSDALE" Then
          strStato = o.lbXx_stato.Text & "|" & o.lbXx_opinc.Text & "|" & o.lbXx_listino.Text
          f.Close()
          frmGriglia.BeginInvoke(Sub() frmGriglia.Close())
        ElseIf f.Modal AndAlso f.GetType.Name.Contains("MessageBox") Then
          Dim fi As Reflection.FieldInfo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
          lstMessaggi.Add(If(fi Is Nothing, f.Text, CStr(fi.GetValue(f))))
          f.DialogResult = DialogResult.OK
        End If
      Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Stop()
      tmr.Dispose()
    End Sub
  End Class

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  ''' <summary>A lead with a call on a serial of article ART072D (call type 72), its done activity with a line and a spare part.</summary>
  Private Sub Dati()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO tabstat (tb_codstat, tb_desstat) VALUES ('Z72', 'Stato 072')")
    Sql("INSERT INTO organig (codditt, og_progr, og_descont) VALUES (@p0, 90721, 'Operatore 072')", Ditta)
    Sql("INSERT INTO tablist (codditt, tb_codlist, tb_deslist) VALUES (@p0, 9072, 'Listino 072')", Ditta)
    Sql("INSERT INTO leads (codditt, le_codlead, le_descr1, le_conto, le_coddest, le_stato, le_opinc, le_listino) VALUES (@p0, @p1, 'Lead dettagli 072', 0, 0, 'Z72', 90721, 9072)", Ditta, Lead)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis) VALUES (@p0, @p1, 'Caldaia 072', 'NR')", Ditta, Articolo)
    Sql("INSERT INTO tabtchi (codditt, tb_codtchi, tb_destchi) VALUES (@p0, 72, 'Guasto 072')", Ditta)
    Sql("INSERT INTO nnchiam (codditt, op_codchia, op_codlead, op_datchia, op_status, op_assegnato, op_rma, op_arrmat, op_restmat, op_prior, op_apcomm," &
        " op_commeca, op_codart, op_matric1, op_opresp, op_opinc, op_opricc, op_numcontr, op_idprepag, op_numcontrp, op_codtchi, op_orachia)" &
        " VALUES (@p0, @p1, @p2, @p3, 'A', 'N', 'N', 'N', 'N', 1, 'N', 0, @p4, 'M072D', 0, 0, 0, 0, 0, 0, 72, 9.5)", Ditta, Chiamata, Lead, New Date(2036, 4, 2), Articolo)
    Sql("INSERT INTO attconsc (codditt, ac_codattc, ac_codchia, ac_codlead, ac_dataesec, ac_fatturato, ac_opinc, ac_oggetto) VALUES (@p0, @p1, @p2, @p3, @p4, 'N', 0, 'Riparazione 072')",
        Ditta, Attivita, Chiamata, Lead, New Date(2036, 4, 3))
    Sql("INSERT INTO attconscd (codditt, acd_codattc, acd_riga, acd_tiporiga, acd_codart, acd_quant) VALUES (@p0, @p1, 1, 'A', @p2, 2)", Ditta, Attivita, Articolo)
    Sql("INSERT INTO nnricambi (codditt, ri_codchia, ri_codattc, ri_codrica, ri_codart, ri_descr, ri_unmis, ri_quant, ri_tipoadde, ri_monumord, ri_mmnumdoc, ri_quantfa, ri_prezzofa)" &
        " VALUES (@p0, @p1, @p2, 1, @p3, 'Valvola 072', 'NR', 3, 'P', 0, 0, 2, 4.5)", Ditta, Chiamata, Attivita, Articolo)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM tabstat WHERE tb_codstat = 'Z72'")
    Sql("DELETE FROM organig WHERE codditt = @p0 AND og_progr = 90721", Ditta)
    Sql("DELETE FROM tablist WHERE codditt = @p0 AND tb_codlist = 9072", Ditta)
    Sql("DELETE FROM leads WHERE codditt = @p0 AND le_codlead = @p1", Ditta, Lead)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart = @p1", Ditta, Articolo)
    Sql("DELETE FROM tabtchi WHERE codditt = @p0 AND tb_codtchi = 72", Ditta)
    Sql("DELETE FROM nnchiam WHERE codditt = @p0 AND op_codchia = @p1", Ditta, Chiamata)
    Sql("DELETE FROM attconsc WHERE codditt = @p0 AND ac_codattc = @p1", Ditta, Attivita)
    Sql("DELETE FROM attconscd WHERE codditt = @p0 AND acd_codattc = @p1", Ditta, Attivita)
    Sql("DELETE FROM nnricambi WHERE codditt = @p0 AND ri_codchia = @p1", Ditta, Chiamata)
    Sql("DELETE FROM nnmatrics WHERE codditt = @p0 AND rl_codart = @p1", Ditta, Articolo)
    Sql("DELETE FROM anaext WHERE codditt = @p0 AND ax_codart = @p1", Ditta, Articolo)
    Sql("DELETE FROM commess WHERE codditt = @p0 AND co_comme = 9072", Ditta)
    Sql("DELETE FROM tabcena WHERE codditt = @p0 AND tb_codcena = 72", Ditta)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Conto)
    Sql("DELETE FROM nncontras WHERE codditt = @p0 AND nnc_numcontr = @p1", Ditta, Contratto)
    Sql("DELETE FROM nnrinnovi WHERE codditt = @p0 AND nnr_numcontr = @p1", Ditta, Contratto)
    Sql("DELETE FROM nnmovctra WHERE codditt = @p0 AND nnr_numcontr = @p1", Ditta, Contratto)
  End Sub

  ''' <summary>
  ''' "Stampa su griglia" as the user runs it: a click on the statistic's option (strTipo), strCodice typed in the filter
  ''' box strCampo, a click on the toolbar's button; an Osservatore keeps the rows of the grid it opens.
  ''' </summary>
  Private Sub StampaSuGrigliaDaTastiera(ByVal strTipo As String, ByVal strCampo As String, ByVal strCodice As String)
    Dim host As Form = Nothing
    Dim frm As FRMCSSTAA = ApriDietroLicenza(New FRMCSSTAA, host)
    Try
      Dim op As Control = CType(CallByName(frm, strTipo, CallType.Get), Control)
      Clicca(op, 5)
      Assert.True(CBool(CallByName(op, "Checked", CallType.Get)), strTipo)
      Digita(CType(CallByName(frm, strCampo, CallType.Get), Control), strCodice)
      frm.tlbStampaGriglia.PerformClick()
      Application.DoEvents()
    Finally
      ChiudiForm(frm, host)
    End Try
  End Sub

  ''' <summary>Runs "Stampa su griglia" of option opTipo for the lead (or the customer lConto), with oss watching.</summary>
  Private Sub StampaSuGriglia(ByVal oss As Osservatore, ByVal strTipo As String, Optional ByVal impostazione As Action(Of FRMCSSTAA) = Nothing)
    Dim host As Form = Nothing
    Dim frm As FRMCSSTAA = ApriDietroLicenza(New FRMCSSTAA, host)
    Try
      CallByName(frm, strTipo, CallType.Get).Checked = True
      frm.edCodlead.Text = CStr(Lead)
      If impostazione IsNot Nothing Then impostazione(frm)
      frm.tlbStampaGriglia_ItemClick(frm.tlbStampaGriglia, Nothing)
      Application.DoEvents()
    Finally
      ChiudiForm(frm, host)
    End Try
  End Sub

  ''' <summary>The calls' grid, Lead: FRMCSDALE shows the lead's state, incoming operator and list descriptions.</summary>
  <Fact>
  Public Sub Chiamate_Lead_DescrizioniDelLead()
    Dati()
    Try
      Using oss As New Osservatore("cmdLead")
        StampaSuGriglia(oss, "opTipoStampa0")
        Assert.Empty(oss.lstMessaggi)
        Assert.Equal("Stato 072|Operatore 072|Listino 072", oss.strStato)
      End Using
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' "D Chiamate + Attività eseguite + Dettagli": the grid shows the article, call type, activity subject and the hour in
  ''' minutes; Visualizza dettaglio (FRMCSDET2) lists the done activity's line with its article.
  ''' </summary>
  <Fact>
  Public Sub AttivitaEseguite_Dettaglio_RigheDellAttivita()
    Dati()
    Try
      Using oss As New Osservatore("cmdVisualizza")
        StampaSuGriglia(oss, "opTipoStampa3")
        Assert.Empty(oss.lstMessaggi)
        Dim dtr As DataRow = oss.dttGriglia.Rows(0)
        Assert.Equal("Caldaia 072|Guasto 072|Riparazione 072|9,3", NTSCStr(dtr!ar_descr) & "|" & NTSCStr(dtr!tb_destchi) & "|" & NTSCStr(dtr!xx_oggetto) & "|" & NTSCStr(dtr!xx_ora))
        Assert.Equal(1, oss.dttDettaglio.Rows.Count)
        Assert.Equal("Caldaia 072", NTSCStr(oss.dttDettaglio.Rows(0)!ar_descr))
        Assert.Equal(2D, NTSCDec(oss.dttDettaglio.Rows(0)!acd_quant))
      End Using
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>"G Chiamate + Attività eseguite + Ricambi": Visualizza ricambi (FRMCSDET3) lists the done activity's spare part.</summary>
  <Fact>
  Public Sub AttivitaEseguiteRicambi_Ricambi_RicambioDellAttivita()
    Dati()
    Try
      Using oss As New Osservatore("cmdVisualizza")
        StampaSuGriglia(oss, "opTipoStampa5")
        Assert.Empty(oss.lstMessaggi)
        Assert.Equal(1, oss.dttDettaglio.Rows.Count)
        Assert.Equal("Valvola 072", NTSCStr(oss.dttDettaglio.Rows(0)!ri_descr))
        Assert.Equal(3D, NTSCDec(oss.dttDettaglio.Rows(0)!ri_quant))
        Assert.Equal(9D, NTSCDec(oss.dttDettaglio.Rows(0)!xx_valore))
      End Using
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>"H Matricole per articolo" with an extended field's filter (ax_descr1 = 'ROSSO', as FRM__HLE4 gives it): the serial whose extension matches.</summary>
  <Fact>
  Public Sub MatricolePerArticolo_FiltroEstensioni_LaMatricola()
    Dati()
    Try
      Sql("INSERT INTO nnmatrics (codditt, rl_codart, rl_matric, rl_conto, rl_coddest) VALUES (@p0, @p1, 'M072D', 0, 0)", Ditta, Articolo)
      Sql("INSERT INTO anaext (codditt, ax_codart, ax_matric, ax_descr1) VALUES (@p0, @p1, 'M072D', 'ROSSO')", Ditta, Articolo)
      Using oss As New Osservatore("")
        StampaSuGriglia(oss, "opTipoStampa6", Sub(frm)
                                                 frm.edCodlead.Text = "0"
                                                 frm.edRl_Codart.Text = Articolo
                                                 frm.ckRl_Estensioni.Checked = True
                                                 frm.oCleStaa.strFxaxWhereSQLMatr = "anaext.ax_descr1 = 'ROSSO'"
                                               End Sub)
        Assert.Empty(oss.lstMessaggi)
        Assert.Equal(1, oss.dttGriglia.Rows.Count)
        Assert.Equal("Caldaia 072", NTSCStr(oss.dttGriglia.Rows(0)!ar_descr))
      End Using
    Finally
      Pulisci()
    End Try
  End Sub

  ''' <summary>
  ''' The grids of "A Chiamate", "Contratti + righe" (FRMCSGR10) and "Ricambi" (FRMCSGR11), picked and run from the keyboard and
  ''' mouse: the call's opening hour and the descriptions of its type, article, job, billing customer and cost centre; the
  ''' renewal's canone for the whole and the current period (the sums of its rows, its own not being set); the model's
  ''' description (the call's article).
  ''' </summary>
  <Fact>
  Public Sub Griglie_ChiamateContrattiRicambi_DescrizioniECanoni()
    Dati()
    Try
      Sql("INSERT INTO commess (codditt, co_comme, co_descr1) VALUES (@p0, 9072, 'Commessa 072')", Ditta)
      Sql("INSERT INTO tabcena (codditt, tb_codcena, tb_descena) VALUES (@p0, 72, 'Centro 072')", Ditta)
      Sql("INSERT INTO anagra (codditt, an_conto, an_descr1) VALUES (@p0, @p1, 'Cliente 072')", Ditta, Conto)
      Sql("UPDATE nnchiam SET op_commeca = 9072, op_codcena = 72, op_contofat = @p1 WHERE codditt = @p0 AND op_codchia = @p2", Ditta, Conto, Chiamata)
      Sql("INSERT INTO nncontras (codditt, nnc_numcontr, nnc_conto, nnc_coddest, nnc_status) VALUES (@p0, @p1, @p2, 0, 'C')", Ditta, Contratto, Conto)
      Sql("INSERT INTO nnrinnovi (codditt, nnr_numcontr, nnr_rinnid, nnr_tpdetcan, nnr_canoneac, nnr_canonean, nnr_annocorr, nnr_percorr) VALUES (@p0, @p1, 1, 'N', 0, 0, 2036, 1)", Ditta, Contratto)
      For Each v As Object() In New Object()() {New Object() {1, 100, 1200}, New Object() {2, 50, 600}}
        Sql("INSERT INTO nnmovctra (codditt, nnr_numcontr, nnr_rinnid, nnr_riga, nnr_codart, nnr_matric, nnr_canone, nnr_canonean) VALUES (@p0, @p1, 1, @p2, @p3, 'M072D', @p4, @p5)",
            Ditta, Contratto, v(0), Articolo, v(1), v(2))
      Next
      Using oss As New Osservatore("")
        StampaSuGrigliaDaTastiera("opTipoStampa0", "edCodlead", CStr(Lead))
        Assert.Empty(oss.lstMessaggi)
        Dim dtr As DataRow = oss.dttGriglia.Rows(0)
        Assert.Equal("9,3|Guasto 072|Caldaia 072|Commessa 072|Cliente 072|Centro 072",
                     String.Join("|", New String() {NTSCStr(dtr!xx_ora), NTSCStr(dtr!tb_destchi), NTSCStr(dtr!ar_descr), NTSCStr(dtr!co_descr1), NTSCStr(dtr!xx_descontofat), NTSCStr(dtr!tb_descena)}))
      End Using
      Using oss As New Osservatore("")
        StampaSuGrigliaDaTastiera("opTipoStampa11", "edConto", CStr(Conto))
        Assert.Empty(oss.lstMessaggi)
        Assert.Equal(2, oss.dttGriglia.Rows.Count)
        Assert.Equal("1.800,00|150,00", NTSCStr(oss.dttGriglia.Rows(1)!xx_canoneint) & "|" & NTSCStr(oss.dttGriglia.Rows(1)!xx_canoneper))
      End Using
      Using oss As New Osservatore("")
        StampaSuGrigliaDaTastiera("opTipoStampa12", "edCodlead", CStr(Lead))
        Assert.Empty(oss.lstMessaggi)
        Assert.Equal("Caldaia 072", NTSCStr(oss.dttGriglia.Rows(0)!Desmodello))
      End Using
    Finally
      Pulisci()
    End Try
  End Sub
End Class
