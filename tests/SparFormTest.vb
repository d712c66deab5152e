Imports Xunit

''' <summary>068: the report setups window FRM__SPAR (BN__SPAR) on CLE__SPAR (045), opened through RunChild.</summary>
Public Class SparFormTest
  ''' <summary>Setup 9681 running strSql; with bFiltro its filter field 1 is a number (Importo).</summary>
  Private Function Dati(ByVal strSql As String, ByVal bFiltro As Boolean) As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.Execute("DELETE FROM parstag WHERE pz_codform = '9681'")
    oCld.ExecutePar("INSERT INTO parstag (pz_codform, pz_titstam, pz_nomrpt, pz_sqlsql, pz_descam1, pz_column1, pz_tipo1) VALUES ('9681', 'Prova 9681', ' ', @p0, " & If(bFiltro, "'Importo', 'pz_tipo2', 7", "NULL, NULL, NULL") & ")", CLE__APP.DBTIPO.DBAZI, strSql)
    Return oCld
  End Function

  ''' <summary>Opens the window on setup 9681 and runs its action query from the toolbar (Elabora), with value strVal in filter field 1.</summary>
  Private Function Elabora(ByRef host As Form, ByVal strVal As String, ByVal lstMsg As List(Of String), Optional ByVal strOp As String = "=") As Object
    Dim frm As Object = ApriForm("BN__SPAR", "FRM__SPAR", host)
    AddHandler DirectCast(frm.oCleSpar, CLE__SPAR).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento <> "GRIAGG" Then lstMsg.Add(e.Message)
    frm.cbParstag.SelectedValue = "9681"
    Application.DoEvents()
    frm.cbPz_Op1.Text = strOp
    frm.Validate()  ' the operator picked is confirmed, as leaving its box does, before the value is typed
    frm.edPz_Val1.Text = strVal
    frm.tlbElabora.PerformClick()
    Application.DoEvents()
    Return frm
  End Function

  <Fact>
  Public Sub TlbElabora_EseguelaQueryDelFormato()
    Dim oCld As CLD__BASE = Dati("UPDATE parstag SET pz_titstam = 'Eseguita' WHERE pz_codform = '9681'", False)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Nothing
      Try
        frm = Elabora(host, "", New List(Of String))
        Assert.Equal("Eseguita", oCld.OpenRecordset("SELECT pz_titstam FROM parstag WHERE pz_codform = '9681'").Rows(0)!pz_titstam.ToString)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM parstag WHERE pz_codform = '9681'")
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbElabora_ValoreNonNumerico_NonEsegue()
    Dim oCld As CLD__BASE = Dati("UPDATE parstag SET pz_titstam = 'Eseguita' WHERE pz_codform = '9681'", True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Nothing
      Try
        Dim lstMsg As New List(Of String)
        frm = Elabora(host, "abc", lstMsg)
        Assert.Contains(lstMsg, Function(s) s.ToLower.Contains("'abc'") AndAlso s.Contains("non è numerico"))
        Assert.Equal("Prova 9681", oCld.OpenRecordset("SELECT pz_titstam FROM parstag WHERE pz_codform = '9681'").Rows(0)!pz_titstam.ToString)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM parstag WHERE pz_codform = '9681'")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A setup whose filter (field 1 on pz_tipo1, which holds 7) has no clause order (pz_stroprel): the action query
  ''' runs with the filter added to its WHERE, so it changes the row only when the value typed fits.
  ''' </summary>
  <Fact>
  Public Sub TlbElabora_FiltroSenzaOrdineDeiFiltri_EseguelaQueryFiltrata()
    Dim oCld As CLD__BASE = Dati("UPDATE parstag SET pz_titstam = 'Eseguita' WHERE pz_codform = '9681'", True)
    oCld.Execute("UPDATE parstag SET pz_column1 = 'pz_tipo1' WHERE pz_codform = '9681'")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Nothing
      Try
        Dim lstMsg As New List(Of String)
        frm = Elabora(host, "8", lstMsg)
        Assert.Equal("Prova 9681", oCld.OpenRecordset("SELECT pz_titstam FROM parstag WHERE pz_codform = '9681'").Rows(0)!pz_titstam.ToString)
        frm.edPz_Val1.Text = "7"
        frm.tlbElabora.PerformClick()
        Application.DoEvents()
        Assert.Equal("Eseguita", oCld.OpenRecordset("SELECT pz_titstam FROM parstag WHERE pz_codform = '9681'").Rows(0)!pz_titstam.ToString)
        Assert.Empty(lstMsg)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM parstag WHERE pz_codform = '9681'")
      End Try
    End Using
  End Sub

  ''' <summary>A filter with a description but no operator picked: the check asks for the operator and the query is not run.</summary>
  <Fact>
  Public Sub TlbElabora_OperatoreVuoto_ChiedeLOperatore()
    Dim oCld As CLD__BASE = Dati("UPDATE parstag SET pz_titstam = 'Eseguita' WHERE pz_codform = '9681'", True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Nothing
      Try
        Dim lstMsg As New List(Of String)
        frm = Elabora(host, "701", lstMsg, "")
        Assert.Contains(lstMsg, Function(s) s.Contains("'Importo'") AndAlso s.Contains("indicare l'operatore"))
        Assert.Equal("Prova 9681", oCld.OpenRecordset("SELECT pz_titstam FROM parstag WHERE pz_codform = '9681'").Rows(0)!pz_titstam.ToString)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM parstag WHERE pz_codform = '9681'")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Typed in a filter value, "abc" is upper-cased by the box's own TextChanged handler letter by letter: the caret
  ''' stays at the end, so the text is "ABC" (not "CBA"). A box entered selects its text, so a value typed replaces it.
  ''' </summary>
  <Fact>
  Public Sub EdPzVal1_Digitato_MaiuscoloNellOrdine()
    Dim oCld As CLD__BASE = Dati("UPDATE parstag SET pz_titstam = 'Eseguita' WHERE pz_codform = '9681'", True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__SPAR", "FRM__SPAR", host)
      Try
        frm.cbParstag.SelectedValue = "9681"
        Application.DoEvents()
        Digita(frm.edPz_Val1, "abc")
        Assert.Equal("ABC", NTSCStr(frm.edPz_Val1.Text))
        frm.cbPz_Op1.Focus()
        Digita(frm.edPz_Val1, "xy")
        Assert.Equal("XY", NTSCStr(frm.edPz_Val1.Text))
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM parstag WHERE pz_codform = '9681'")
      End Try
    End Using
  End Sub
  ''' <summary>
  ''' Setup 9681 printing PAR0010.RPT, Stampa a video: the articles of the company print with their usual
  ''' supplier, an article without one too (the program's IsNull({anagra.codditt})).
  ''' </summary>
  <Fact>
  Public Sub TlbStampaVideo_Par0010_StampaGliArticoliAncheSenzaFornitore()
    Dim oCld As CLD__BASE = Dati("SELECT ar_codart FROM artico", False)
    oCld.Execute("UPDATE parstag SET pz_nomrpt = 'PAR0010.RPT' WHERE pz_codform = '9681'")
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'SPA068'")
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_forn) VALUES ('DEMO', 'SPA068', 'Senza fornitore 068', 0)")
    Dim strRpt As String = NuovaApp().RptDir
    IO.Directory.CreateDirectory(strRpt)
    IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "PAR0010.RPT"), IO.Path.Combine(strRpt, "PAR0010.RPT"), True)
    Dim host As Form = Nothing
    Dim frmPreview As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__SPAR", "FRM__SPAR", host)
      Try
        frm.cbParstag.SelectedValue = "9681"
        Application.DoEvents()
        frm.tlbStampaVideo.PerformClick()
        For Each f As Form In Application.OpenForms
          If f.Name = "frmPreview" Then frmPreview = f
        Next
        Assert.NotNull(frmPreview)
        Assert.Contains("SPA068 | Senza fornitore 068", CStr(CObj(frmPreview.Controls("oView")).PageText))
      Finally
        If frmPreview IsNot Nothing Then frmPreview.Dispose()
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM parstag WHERE pz_codform = '9681'")
        oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'SPA068'")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' F5 on a value whose column is a customer's (TESTMAG.TM_CONTO) and on one whose column is a supplier's
  ''' (ARTICO.AR_FORN): the customers' and the suppliers' zooms (ZOOMANAGRAC, ZOOMANAGRAF) list the accounts of
  ''' anagra but the subaccounts, and the account picked goes into the field.
  ''' </summary>
  <Fact>
  Public Sub TlbZoom_ContoClienteEFornitore_ContiSenzaSottoconti()
    Dim oCld As CLD__BASE = Dati("UPDATE parstag SET pz_titstam = 'Eseguita' WHERE pz_codform = '9681'", False)
    oCld.Execute("UPDATE parstag SET pz_descam1 = 'Cliente', pz_column1 = 'TESTMAG.TM_CONTO', pz_tipo1 = 7, pz_descam2 = 'Fornitore', pz_column2 = 'ARTICO.AR_FORN', pz_tipo2 = 7 WHERE pz_codform = '9681'")
    oCld.Execute("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto IN (96810001, 96810002, 96810003)")
    oCld.Execute("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo) VALUES ('DEMO', 96810001, 'Cliente 9681', 'C'), ('DEMO', 96810002, 'Fornitore 9681', 'F'), ('DEMO', 96810003, 'Sottoconto 9681', 'S')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__SPAR", "FRM__SPAR", host)
      Try
        frm.cbParstag.SelectedValue = "9681"
        Application.DoEvents()
        frm.edPz_Val1.Focus()
        Using z As New SceltaDaZoom("an_conto", "96810001")
          frm.tlbZoom.PerformClick()
          Assert.Contains("96810002", z.lstCodici)
          Assert.DoesNotContain("96810003", z.lstCodici)
        End Using
        Assert.Equal("96810001", NTSCStr(frm.edPz_Val1.Text))
        frm.edPz_Val2.Focus()
        Using z As New SceltaDaZoom("an_conto", "96810002")
          frm.tlbZoom.PerformClick()
        End Using
        Assert.Equal("96810002", NTSCStr(frm.edPz_Val2.Text))
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM parstag WHERE pz_codform = '9681'")
        oCld.Execute("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto IN (96810001, 96810002, 96810003)")
      End Try
    End Using
  End Sub

  ''' <summary>F5 on a value whose column is a master's class (TABMAST.TB_CLASMAST): the classes' zoom (ZOOMTABCLAS) lists tabclas, and the class picked goes into the field.</summary>
  <Fact>
  Public Sub TlbZoom_ClasseDelMastro_ClasseDalloZoom()
    Dim oCld As CLD__BASE = Dati("UPDATE parstag SET pz_titstam = 'Eseguita' WHERE pz_codform = '9681'", False)
    oCld.Execute("UPDATE parstag SET pz_descam1 = 'Classe', pz_column1 = 'TABMAST.TB_CLASMAST', pz_tipo1 = 7 WHERE pz_codform = '9681'")
    oCld.Execute("DELETE FROM tabclas WHERE tb_codclas IN (9681, 9682)")
    oCld.Execute("INSERT INTO tabclas (tb_codclas, tb_desclas) VALUES (9681, 'Classe 9681'), (9682, 'Classe 9682')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__SPAR", "FRM__SPAR", host)
      Try
        frm.cbParstag.SelectedValue = "9681"
        Application.DoEvents()
        frm.edPz_Val1.Focus()
        Using z As New SceltaDaZoom("tb_codclas", "9682")
          frm.tlbZoom.PerformClick()
          Assert.Contains("9681", z.lstCodici)
        End Using
        Assert.Equal("9682", NTSCStr(frm.edPz_Val1.Text))
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM parstag WHERE pz_codform = '9681'")
        oCld.Execute("DELETE FROM tabclas WHERE tb_codclas IN (9681, 9682)")
      End Try
    End Using
  End Sub

  ''' <summary>A value not numeric stops Elabora before its query: the company-change button, disabled while it runs, is enabled again.</summary>
  <Fact>
  Public Sub TlbElabora_NonEsegue_CambioDittaDiNuovoAbilitato()
    Dim oCld As CLD__BASE = Dati("UPDATE parstag SET pz_titstam = 'Eseguita' WHERE pz_codform = '9681'", True)
    ' A second company, so that the button is there.
    oCld.Execute("DELETE FROM tabanaz WHERE codditt = 'ZZ068'")
    oCld.Execute("INSERT INTO tabanaz (codditt, tb_azrags1, tb_escomp) VALUES ('ZZ068', 'Ditta 068', 2026)")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Nothing
      Try
        frm = Elabora(host, "abc", New List(Of String))
        Assert.True(frm.tlbCambioDitta.Enabled)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM parstag WHERE pz_codform = '9681'")
        oCld.Execute("DELETE FROM tabanaz WHERE codditt = 'ZZ068'")
      End Try
    End Using
  End Sub

  ''' <summary>Setup 9681 printing PAR0010.RPT with a filter field (Importo) but no clause order (pz_stroprel): Stampa a video prints.</summary>
  <Fact>
  Public Sub TlbStampaVideo_FiltroSenzaOrdineDeiFiltri_Stampa()
    Dim oCld As CLD__BASE = Dati("SELECT ar_codart FROM artico", True)
    oCld.Execute("UPDATE parstag SET pz_nomrpt = 'PAR0010.RPT' WHERE pz_codform = '9681'")
    Dim strRpt As String = NuovaApp().RptDir
    IO.Directory.CreateDirectory(strRpt)
    IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "PAR0010.RPT"), IO.Path.Combine(strRpt, "PAR0010.RPT"), True)
    Dim host As Form = Nothing
    Dim frmPreview As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__SPAR", "FRM__SPAR", host)
      Try
        frm.cbParstag.SelectedValue = "9681"
        Application.DoEvents()
        frm.cbPz_Op1.Text = "="
        frm.Validate()
        frm.edPz_Val1.Text = "7"
        frm.tlbStampaVideo.PerformClick()
        For Each f As Form In Application.OpenForms
          If f.Name = "frmPreview" Then frmPreview = f
        Next
        Assert.Empty(op.lstTesti)
        Assert.NotNull(frmPreview)
      Finally
        If frmPreview IsNot Nothing Then frmPreview.Dispose()
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM parstag WHERE pz_codform = '9681'")
      End Try
    End Using
  End Sub

  ''' <summary>A date field (pz_tipo1 8) typed with its separators and a two-digit year, "1/2/24": leaving it keeps the date as typed.</summary>
  <Fact>
  Public Sub EdPzVal1_DataConSeparatori_Invariata()
    Dim oCld As CLD__BASE = Dati("UPDATE parstag SET pz_titstam = 'Eseguita' WHERE pz_codform = '9681'", True)
    oCld.Execute("UPDATE parstag SET pz_descam1 = 'Data', pz_tipo1 = 8 WHERE pz_codform = '9681'")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__SPAR", "FRM__SPAR", host)
      Try
        frm.cbParstag.SelectedValue = "9681"
        Application.DoEvents()
        frm.edPz_Val1.Focus()
        frm.edPz_Val1.Text = "1/2/24"
        frm.cbPz_Op1.Focus()
        frm.Validate()
        Assert.Equal("1/2/24", NTSCStr(frm.edPz_Val1.Text))
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM parstag WHERE pz_codform = '9681'")
      End Try
    End Using
  End Sub
End Class
