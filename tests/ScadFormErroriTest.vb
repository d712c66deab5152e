Imports Xunit

''' <summary>
''' 192: the due-dates window FRMCGSCAD on CLECGSCAD (162) and CLDCGSCAD (590), opened behind CanExecute
''' (ApriDietroLicenza): a blank series, a new row's defaults, the set-off of a debit and a credit, the
''' entity's message while the cheque window FRMCGVIAS is open.
''' </summary>
Public Class ScadFormErroriTest
  Private Const Conto As Integer = 99192021

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo) VALUES ('DEMO', @p0, 'Cliente scadenze errori', 'C')", CLE__APP.DBTIPO.DBAZI, Conto)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("DELETE FROM prinot WHERE codditt = 'DEMO' AND pn_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.Execute("DELETE FROM tabcauc WHERE tb_codcauc IN (9921, 9922, 9923)")
  End Sub

  ''' <summary>A due date of the account in the database: series strAlfpar, number nNumpar, rata nRata, amount dImporto on side strDarave.</summary>
  Private Sub Scadenza(ByVal oCld As CLD__BASE, ByVal strAlfpar As String, ByVal nNumpar As Integer, ByVal nRata As Integer, ByVal dImporto As Decimal, ByVal strDarave As String, Optional ByVal nCausale As Integer = 0)
    oCld.ExecutePar("INSERT INTO scaden (codditt, sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, sc_datsca, sc_darave, sc_importo, sc_importoda, sc_tippaga, sc_integr, sc_codvalu," &
                    " sc_flsaldato, sc_fldis, sc_insolu, sc_causale, sc_numreg, sc_datreg) VALUES ('DEMO', @p0, 2031, @p1, @p2, @p3, '2031-06-30', @p4, @p5, @p6, 3, 'N', 0, 'N', 'N', 'N', @p7, @p8, '2031-05-31')",
                    CLE__APP.DBTIPO.DBAZI, Conto, strAlfpar, nNumpar, nRata, strDarave, dImporto, Math.Abs(dImporto), nCausale, If(nCausale = 0, 0, 700 + nNumpar))
  End Sub

  ''' <summary>The window opened on the account's due dates of 2031, as FRMTFSTTE opens it (APRI).</summary>
  Private Function Apri(ByRef host As Form) As Object
    Dim oPar As New CLE__CLDP With {.strParam = "APRI;BNTFSTTE;" & Conto & ";E;E;01/01/2031;31/12/2031;E"}
    Return ApriDietroLicenza(New FRMCGSCAD, host, oPar)
  End Function

  ''' <summary>Two rate of series ' ' (no series) ticked in the grid and joined: the grid's required series takes the blank as a value.</summary>
  <Fact>
  Public Sub TlbJoinScad_SerieVuota_UnaSolaConLaSomma()
    Dim oCld As CLD__BASE = Dati()
    Scadenza(oCld, " ", 21, 1, 100D, "D")
    Scadenza(oCld, " ", 21, 2, 150D, "D")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        For Each drv As DataRowView In frm.dcScad.List
          drv("xx_selriga") = "S"
          drv.EndEdit()
        Next
        frm.tlbJoinScad.PerformClick()
        Assert.DoesNotContain(op.lstTesti, Function(t) t.Contains("obbligatorio"))
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT sc_importo FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(250D, NTSCDec(dtt.Rows(0)!sc_importo))
      Finally
        frm.dsScad.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A due date written in the grid with only its key, date and amount is saved not settled, not authorised, not unpaid, on the debit side.</summary>
  <Fact>
  Public Sub TlbRecSalva_NuovaRiga_DefaultDelDatabase()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMCGSCAD, host)
      Try
        frm.tlbNuovo.PerformClick()
        frm.tlbRecNuovo.PerformClick()
        Dim drv As DataRowView = DirectCast(frm.dcScad.Current, DataRowView)
        drv("sc_conto") = Conto
        drv("sc_annpar") = 2031
        drv("sc_alfpar") = "Z"
        drv("sc_numpar") = 22
        drv("sc_numrata") = 1
        drv("sc_datsca") = New Date(2031, 3, 31)
        drv("sc_importo") = 80D
        drv("sc_importoda") = 80D
        drv.EndEdit()
        frm.tlbRecSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT sc_flsaldato, sc_fldis, sc_insolu, sc_darave FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("N|N|N|D", String.Join("|", dtt.Rows(0).ItemArray.Select(Function(o) NTSCStr(o))))
      Finally
        frm.dsScad.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Compensa on an invoice of 300 and a credit note of -300 of the customer: one registration with the set-off
  ''' causal of the accounting settings (tabpecg), both due dates settled.
  ''' </summary>
  <Fact>
  Public Sub TlbCompensa_DareEAvereUguali_RegistrazioneESaldate()
    Dim oCld As CLD__BASE = Dati()
    Dim dttPecg As DataTable = oCld.OpenRecordset("SELECT tb_caustriscse FROM tabpecg WHERE codditt = 'DEMO'")
    If dttPecg.Rows.Count = 0 Then
      oCld.Execute("INSERT INTO tabpecg (codditt, tb_codpecg, tb_caustriscse) VALUES ('DEMO', 1, 9921)")
    Else
      oCld.Execute("UPDATE tabpecg SET tb_caustriscse = 9921 WHERE codditt = 'DEMO'")
    End If
    oCld.Execute("INSERT INTO tabcauc (tb_codcauc, tb_descauc, tb_tipmov, tb_tipreg) VALUES (9921, 'Compensazione', 'X', 'N'), " &
                 "(9922, 'Fattura', 'N', 'F'), (9923, 'Nota di accredito', 'N', 'N')")
    Scadenza(oCld, "Z", 23, 1, 300D, "D", 9922)
    Scadenza(oCld, "Z", 24, 1, -300D, "A", 9923)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        frm.tlbRigheSel.PerformClick()
        frm.tlbCompensa.PerformClick()
        Assert.Equal(2, oCld.OpenRecordsetPar("SELECT sc_numpar FROM scaden WHERE codditt = 'DEMO' AND sc_conto = @p0 AND sc_flsaldato = 'S'", CLE__APP.DBTIPO.DBAZI, Conto).Rows.Count)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT pn_causale, pn_dare, pn_avere FROM prinot WHERE codditt = 'DEMO' AND pn_conto = @p0 ORDER BY pn_riga", CLE__APP.DBTIPO.DBAZI, Conto)
        Assert.Equal(2, dtt.Rows.Count)
        Assert.Equal(9921, NTSCInt(dtt.Rows(0)!pn_causale))
        Assert.Equal(300D, NTSCDec(dtt.Rows(0)!pn_avere) + NTSCDec(dtt.Rows(1)!pn_avere))
        Assert.Equal(300D, NTSCDec(dtt.Rows(0)!pn_dare) + NTSCDec(dtt.Rows(1)!pn_dare))
      Finally
        frm.dsScad.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
        If dttPecg.Rows.Count = 0 Then
          oCld.Execute("DELETE FROM tabpecg WHERE codditt = 'DEMO'")
        Else
          oCld.ExecutePar("UPDATE tabpecg SET tb_caustriscse = @p0 WHERE codditt = 'DEMO'", CLE__APP.DBTIPO.DBAZI, dttPecg.Rows(0)!tb_caustriscse)
        End If
      End Try
    End Using
  End Sub

  ''' <summary>In the cheque window (Assegno) an ABI the database lacks is told by the entity's message, while the window is open over the screen.</summary>
  <Fact>
  Public Sub Vias_AbiInesistente_MessaggioDellEntita()
    Dim oCld As CLD__BASE = Dati()
    Scadenza(oCld, "Z", 25, 1, 40D, "D")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      Dim bAperta As Boolean = False
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If f.Name = "FRMCGVIAS" AndAlso f.Visible Then
                                 tmr.Stop()
                                 bAperta = True
                                 Dim fv As Object = f
                                 fv.edAbi.Focus()
                                 fv.edAbi.Text = "99989"
                                 fv.edCab.Focus()
                                 Application.DoEvents()
                                 fv.cmdAnnulla.PerformClick()
                                 Exit For
                               End If
                             Next
                           End Sub
      Dim frm As Object = Apri(host)
      Try
        tmr.Start()
        frm.tlbGetAssegno.PerformClick()
        Assert.True(bAperta)
        Assert.Contains(op.lstTesti, Function(t) t.Contains("ABI") AndAlso t.Contains("99989") AndAlso t.Contains("inesistente"))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
