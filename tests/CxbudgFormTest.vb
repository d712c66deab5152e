Imports Xunit

''' <summary>
''' 241: the budgets of the management control FRMCXBUDG (BNCXBUDG) on CLECXBUDG (671) and CLDCXBUDG (670).
''' The licence of the demo company lacks the window's module, so it is opened behind the purchase
''' check as RunChild does next. A company budget (type "Y") of a test schema of group year 91.
''' </summary>
Public Class CxbudgFormTest
  Private Const ESCOMPG As Integer = 91
  Private Const ESERCIZIO As Integer = 2091
  Private Const CLIENTE As Integer = 99241001

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM cabudget WHERE codditt = @p0 AND bu_escompg = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ESCOMPG)
    oCld.ExecutePar("DELETE FROM caschebud WHERE pb_tipork IN ('Y', 'K', 'S') AND pb_codgrua = 0 AND pb_escompg = @p0", CLE__APP.DBTIPO.DBAZI, ESCOMPG)
    oCld.ExecutePar("DELETE FROM caschebut WHERE pbt_tipork IN ('Y', 'K', 'S') AND pbt_codgrua = 0 AND pbt_escompg = @p0", CLE__APP.DBTIPO.DBAZI, ESCOMPG)
    oCld.ExecutePar("DELETE FROM tabesco WHERE codditt = @p0 AND tb_codesco = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ESERCIZIO)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, CLIENTE)
    oCld.ExecutePar("DELETE FROM artfasi WHERE codditt = @p0 AND af_codart = 'ART241'", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("DELETE FROM artico WHERE codditt = @p0 AND ar_codart = 'ART241'", CLE__APP.DBTIPO.DBAZI, Ditta)
  End Sub

  ''' <summary>The fiscal year ESERCIZIO of the company and a schema of three rows: two input rows (Dare, Avere) and a progressive total.</summary>
  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO tabesco (codditt, tb_codesco, tb_dtineser, tb_dtfieser, tb_codescg, tb_desesco) VALUES (@p0, @p1, @p2, @p3, @p4, 'Test 241')",
                    CLE__APP.DBTIPO.DBAZI, Ditta, ESERCIZIO, New Date(ESERCIZIO, 1, 1), New Date(ESERCIZIO, 12, 31), ESCOMPG)
    For Each strTipo As String In New String() {"Y", "K", "S"}
      oCld.ExecutePar("INSERT INTO caschebut (pbt_codgrua, pbt_tipork, pbt_codtcdc, pbt_coddica, pbt_escompg, pbt_rev, pbt_descr) VALUES (0, @p1, 0, '', @p0, 0, @p2)",
                      CLE__APP.DBTIPO.DBAZI, ESCOMPG, strTipo, "Schema test 241 " & strTipo)
      For Each r As Object() In New Object() {New Object() {1, 10, "I", "D"}, New Object() {2, 20, "I", "A"}, New Object() {3, 30, "T", "D"}}
        oCld.ExecutePar("INSERT INTO caschebud (pb_codgrua, pb_tipork, pb_codtcdc, pb_coddica, pb_escompg, pb_rev, pb_riga, pb_ordin, pb_codscbg, pb_codvoca, pb_tipovoc, pb_darave, pb_gestqtab, pb_coddriv) " &
                        "VALUES (0, @p5, 0, '', @p0, 0, @p1, @p2, '', '', @p3, @p4, 'S', '')", CLE__APP.DBTIPO.DBAZI, ESCOMPG, r(0), r(1), r(2), r(3), strTipo)
      Next
    Next
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES (@p0, @p1, 'C', 'Cliente 241')", CLE__APP.DBTIPO.DBAZI, Ditta, CLIENTE)
    Return oCld
  End Function

  ''' <summary>The schema of the test as the schema picker (FRMCXSESC) lists it.</summary>
  Private Function Schema(ByVal frm As Object) As DataRow
    Dim ds As DataSet = Nothing
    Assert.True(DirectCast(frm.oCleBudg, CLECXBUDG).ListaSchema(0, "Y", 0, ESCOMPG, "", False, 0, "", Ditta, False, 0, "", False, ds))
    Assert.Equal(1, ds.Tables("CASCHEBUT").Rows.Count)
    Return ds.Tables("CASCHEBUT").Rows(0)
  End Function

  <Fact>
  Public Sub TlbSalva_BudgetDelMese_EInCabudget()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCXBUDG, host)
      Try
        ' As tlbNuovo does once the schema, the year and the entity are picked: the new budget is opened.
        Dim dtrSchema As DataRow = Schema(frm)
        Assert.True(frm.oCleBudg.NuovoBudget(dtrSchema, ESERCIZIO, 0, ""))
        Assert.True(frm.Apri(dtrSchema))
        Application.DoEvents()
        Dim dttMesi As DataTable = frm.dsBudgMesi.Tables("CABUDGET")
        Assert.Equal(12, dttMesi.Rows.Count)
        dttMesi.Rows(0)!bu_val = 100D
        dttMesi.Rows(1)!bu_val = 50D
        dttMesi.Rows(1)!bu_qta = 5D
        frm.edXx_note.Text = "Nota 241"
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT bu_riga, bu_mese, bu_val, bu_qta, bu_note FROM cabudget WHERE codditt = @p0 AND bu_escompg = @p1 AND bu_anno = @p2 AND bu_mese <= 2 ORDER BY bu_riga, bu_mese",
                                                     CLE__APP.DBTIPO.DBAZI, Ditta, ESCOMPG, ESERCIZIO)
        Assert.Equal(6, dtt.Rows.Count)
        Assert.Equal(100D, NTSCDec(dtt.Rows(0)!bu_val))
        Assert.Equal(50D, NTSCDec(dtt.Rows(1)!bu_val))
        Assert.Equal(5D, NTSCDec(dtt.Rows(1)!bu_qta))
        Assert.Equal("Nota 241", NTSCStr(dtt.Rows(0)!bu_note))
        ' The progressive total of row 3, computed on saving: row 1 (Dare) less row 2 (Avere, still 0).
        Assert.Equal(100D, NTSCDec(dtt.Rows(4)!bu_val))
        Assert.Equal(50D, NTSCDec(dtt.Rows(5)!bu_val))
        Assert.Equal(36, NTSCInt(oCld.OpenRecordsetPar("SELECT COUNT(*) FROM cabudget WHERE codditt = @p0 AND bu_escompg = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ESCOMPG).Rows(0)(0)))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Nuovo, the customer schema picked in FRMCXSESC, year and customer in FRMCXNUBU, Conferma: the
  ''' customer's budget is made (anagra.an_codtcdc, its entity type, was missing from db/: a .NET error).
  ''' </summary>
  <Fact>
  Public Sub TlbNuovo_BudgetDelCliente_EInCabudget()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCXBUDG, host)
      Dim lstAperte As New List(Of String)
      Dim tmr As New Timer With {.Interval = 150}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                               If Not f.Visible OrElse lstAperte.Contains(f.GetType.Name) Then Continue For
                               Dim d As Object = f
                               Select Case f.GetType.Name
                                 Case "FRMCXSESC"
                                   d.edPbt_escompg.Text = ESCOMPG.ToString
                                   d.edPbt_descr.Text = "241 K"
                                   d.cmdRicerca.PerformClick()
                                 Case "FRMCXNUBU"
                                   d.edEsercizio.Focus()
                                   d.edEsercizio.Text = ESERCIZIO.ToString
                                   d.edCodNum.Focus()
                                   d.edCodNum.Text = CLIENTE.ToString
                                   d.cmdAnnulla.Focus()
                                 Case Else
                                   Continue For
                               End Select
                               lstAperte.Add(f.GetType.Name)
                               d.cmdConferma.PerformClick()
                               If f.Visible Then f.Close()
                             Next
                           End Sub
      Try
        tmr.Start()
        frm.tlbNuovo.PerformClick()
        tmr.Stop()
        Assert.Equal(New String() {"FRMCXSESC", "FRMCXNUBU"}, lstAperte.ToArray)
        Assert.Equal(36, NTSCInt(oCld.OpenRecordsetPar("SELECT COUNT(*) FROM cabudget WHERE codditt = @p0 AND bu_escompg = @p1 AND bu_tipork = 'K' AND bu_codcli = @p2",
                                                       CLE__APP.DBTIPO.DBAZI, Ditta, ESCOMPG, CLIENTE).Rows(0)(0)))
      Finally
        tmr.Dispose()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Nuovo, the store schema picked, in FRMCXNUBU the year but no store, Conferma: refused, no budget is made.</summary>
  <Fact>
  Public Sub TlbNuovo_StabilimentoMancante_NonCrea()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCXBUDG, host)
      Dim lstAperte As New List(Of String)
      Dim tmr As New Timer With {.Interval = 150}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                               If Not f.Visible OrElse lstAperte.Contains(f.GetType.Name) Then Continue For
                               Dim d As Object = f
                               Select Case f.GetType.Name
                                 Case "FRMCXSESC"
                                   d.edPbt_escompg.Text = ESCOMPG.ToString
                                   d.edPbt_descr.Text = "241 S"
                                   d.cmdRicerca.PerformClick()
                                 Case "FRMCXNUBU"
                                   d.edEsercizio.Focus()
                                   d.edEsercizio.Text = ESERCIZIO.ToString
                                   d.cmdAnnulla.Focus()
                                 Case Else
                                   Continue For
                               End Select
                               lstAperte.Add(f.GetType.Name)
                               d.cmdConferma.PerformClick()
                               If f.Visible Then f.Close()
                             Next
                           End Sub
      Try
        tmr.Start()
        frm.tlbNuovo.PerformClick()
        tmr.Stop()
        Assert.Equal(New String() {"FRMCXSESC", "FRMCXNUBU"}, lstAperte.ToArray)
        Assert.Equal(0, NTSCInt(oCld.OpenRecordsetPar("SELECT COUNT(*) FROM cabudget WHERE codditt = @p0 AND bu_escompg = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ESCOMPG).Rows(0)(0)))
        Assert.Contains(op.lstTesti, Function(s) s.Contains("necessario specificare l'Esericizio"))
      Finally
        tmr.Dispose()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Apri, in FRMCXSESC the type Articolo/Fase, an article and one of its phases: the entity type shown is
  ''' the phase's (artfasi.af_codtcdc was missing from db/: a .NET error, and the article's stayed).
  ''' </summary>
  <Fact>
  Public Sub TlbApri_FaseDellArticolo_SuoTipoEntita()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_codtcdc) VALUES (@p0, 'ART241', 'Articolo 241', 3)", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("INSERT INTO artfasi (codditt, af_codart, af_fase, af_descr, af_codtcdc) VALUES (@p0, 'ART241', 5, 'Fase 241', 7)", CLE__APP.DBTIPO.DBAZI, Ditta)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCXBUDG, host)
      ' the type Articolo/Fase is offered with the budget module of the company's key
      DirectCast(frm.oApp, CLE__APP).ActKey.ModuliSupAzienda = &H100
      Dim strTipo As String = Nothing
      Dim tmr As New Timer With {.Interval = 150}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                               If Not f.Visible OrElse f.GetType.Name <> "FRMCXSESC" OrElse strTipo IsNot Nothing Then Continue For
                               Dim d As Object = f
                               d.cbPbt_tipork.SelectedValue = "A"
                               d.edStr.Focus()
                               d.edStr.Text = "ART241"
                               d.edNum.Focus()
                               d.edNum.Text = "5"
                               d.cmdAnnulla.Focus()
                               strTipo = d.edPbt_codtcdc.Text
                               d.cmdAnnulla.PerformClick()
                             Next
                           End Sub
      Try
        tmr.Start()
        frm.tlbApri.PerformClick()
        tmr.Stop()
        Assert.Equal("7", strTipo)
      Finally
        tmr.Dispose()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub NuovoBudget_GiaEsistente_NonCrea()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCXBUDG, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleBudg, CLECXBUDG).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Dim dtrSchema As DataRow = Schema(frm)
        Assert.True(frm.oCleBudg.NuovoBudget(dtrSchema, ESERCIZIO, 0, ""))
        Assert.False(frm.oCleBudg.NuovoBudget(dtrSchema, ESERCIZIO, 0, ""))
        Assert.Contains(lstMsg, Function(s) s.Contains("esiste già"))
        Assert.Equal(36, NTSCInt(oCld.OpenRecordsetPar("SELECT COUNT(*) FROM cabudget WHERE codditt = @p0 AND bu_escompg = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, ESCOMPG).Rows(0)(0)))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
