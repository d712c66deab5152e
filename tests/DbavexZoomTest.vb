Imports Xunit

''' <summary>
''' FRMDBAVEX's zoom on the work line (behind the licence check, as DbavexFormTest opens it): FRMDBTTA1 lists the open
''' phases of the production orders; the one picked comes back as the row id.
''' </summary>
Public Class DbavexZoomTest
  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = 98801001")
    oCld.Execute("DELETE FROM tabcope WHERE codditt = 'DEMO' AND tb_codcope = 9881")
    oCld.Execute("DELETE FROM testord WHERE codditt = 'DEMO' AND td_tipork = 'H' AND td_anno = 2026 AND td_serie = 'Z' AND td_numord = 988")
    oCld.Execute("DELETE FROM movord WHERE codditt = 'DEMO' AND mo_tipork = 'H' AND mo_anno = 2026 AND mo_serie = 'Z' AND mo_numord = 988")
    oCld.Execute("DELETE FROM attivit WHERE codditt = 'DEMO' AND at_tipork = 'H' AND at_anno = 2026 AND at_serie = 'Z' AND at_numord = 988")
    oCld.Execute("DELETE FROM assris WHERE codditt = 'DEMO' AND as_tipork = 'H' AND as_anno = 2026 AND as_serie = 'Z' AND as_numord = 988")
  End Sub

  <Fact>
  Public Sub TlbZoom_FaseScelta_DiventaLIdRiga()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO tabcope (codditt, tb_codcope, tb_descope) VALUES ('DEMO', 9881, 'Operaio 988')")
    oCld.Execute("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES ('DEMO', 98801001, 'C', 'Cliente 988')")
    oCld.Execute("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto) VALUES ('DEMO', 'H', 2026, 'Z', 988, 98801001)")
    oCld.Execute("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_quant) VALUES ('DEMO', 'H', 2026, 'Z', 988, 1, ' ', 10)")
    oCld.Execute("INSERT INTO attivit (codditt, at_tipork, at_anno, at_serie, at_numord, at_riga, at_fase, at_codlavo, at_qtapr, at_qtaes, at_flevas, at_tempattpr, at_tempesepr, at_terzista, at_datcons) " &
                 "VALUES ('DEMO', 'H', 2026, 'Z', 988, 1, 10, 0, 10, 0, 'C', 0, 0, 'N', '2026-12-31')")
    oCld.Execute("INSERT INTO assris (codditt, as_tipork, as_anno, as_serie, as_numord, as_riga, as_fase, as_codcent, as_unlav) VALUES ('DEMO', 'H', 2026, 'Z', 988, 1, 10, 9881, '1')")
    Dim host As Form = Nothing
    Dim bVisto As Boolean
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, Sub()
                             Dim f As Object = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Name = "FRMDBTTA1" AndAlso x.Visible)
                             If f Is Nothing Then Return
                             If bVisto Then f.cmdCancel.PerformClick() : Return
                             bVisto = True
                             f.edAnno.Text = "2026"
                             f.edSerie.Text = "Z"
                             f.cmdContinue.PerformClick()
                             f.cmdOk.PerformClick()
                           End Sub
      tmr.Start()
      Dim frm As Object = ApriDietroLicenza(New FRMDBAVEX, host)
      Try
        ' The operator, then the zoom of the row id box, the box focused.
        frm.edCodcope.Text = "9881"
        frm.edCodcope_Validated(frm.edCodcope, EventArgs.Empty)
        Digita(frm.edIdRiga, "")
        frm.tlbZoom.PerformClick()
        Assert.True(bVisto)
        Assert.Empty(op.lstTesti)
        Assert.Equal("H2026Z00098800010010", CStr(frm.edIdRiga.Text))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' F5 in "Responsabile lavorazione" while the grid has no rows: the window asks for the grid's focused column first
  ''' (the sub-job's zoom), and the operators' zoom opens with no error; the one picked comes back. A zoom window still
  ''' open after 20 s is closed, so that the test can't hang on it.
  ''' </summary>
  <Fact>
  Public Sub TlbZoom_ResponsabileConGrigliaVuota_ApreLoZoomDegliOperai()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO tabcope (codditt, tb_codcope, tb_descope) VALUES ('DEMO', 9881, 'Operaio 988')")
    Dim host As Form = Nothing
    Dim nTick As Integer = 0
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, Sub()
                             nTick += 1
                             If nTick < 200 Then Return
                             For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList
                               f.Close()
                             Next
                           End Sub
      tmr.Start()
      Dim frm As Object = ApriDietroLicenza(New FRMDBAVEX, host)
      Try
        Assert.Equal(0, CInt(frm.grvAvex.DataRowCount))
        Using z As New SceltaDaZoom("tb_codcope", "9881")
          Digita(frm.edCodcope, "")
          PremiTasto(frm.edCodcope, Keys.F5)
          Assert.NotEmpty(z.lstColonne)
        End Using
        Assert.Empty(op.lstTesti)
        Assert.Equal("9881", CStr(frm.edCodcope.Text))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>With the station's work centres listed (CentriAbilitati), a phase of the last centre of the list is picked like any other.</summary>
  <Fact>
  Public Sub TlbZoom_FaseDellUltimoCentroAbilitato_DiventaLIdRiga()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO tabcope (codditt, tb_codcope, tb_descope) VALUES ('DEMO', 9881, 'Operaio 988')")
    oCld.Execute("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES ('DEMO', 98801001, 'C', 'Cliente 988')")
    oCld.Execute("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto) VALUES ('DEMO', 'H', 2026, 'Z', 988, 98801001)")
    oCld.Execute("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_quant) VALUES ('DEMO', 'H', 2026, 'Z', 988, 1, ' ', 10)")
    oCld.Execute("INSERT INTO attivit (codditt, at_tipork, at_anno, at_serie, at_numord, at_riga, at_fase, at_codlavo, at_qtapr, at_qtaes, at_flevas, at_tempattpr, at_tempesepr, at_terzista, at_datcons) " &
                 "VALUES ('DEMO', 'H', 2026, 'Z', 988, 1, 10, 0, 10, 0, 'C', 0, 0, 'N', '2026-12-31')")
    oCld.Execute("INSERT INTO assris (codditt, as_tipork, as_anno, as_serie, as_numord, as_riga, as_fase, as_codcent, as_unlav) VALUES ('DEMO', 'H', 2026, 'Z', 988, 1, 10, 9881, '1')")
    Dim host As Form = Nothing
    Dim bVisto As Boolean
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, Sub()
                             Dim f As Object = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Name = "FRMDBTTA1" AndAlso x.Visible)
                             If f Is Nothing Then Return
                             If bVisto Then f.cmdCancel.PerformClick() : Return
                             bVisto = True
                             f.edAnno.Text = "2026"
                             f.edSerie.Text = "Z"
                             f.cmdContinue.PerformClick()
                             f.cmdOk.PerformClick()
                           End Sub
      tmr.Start()
      Dim frm As Object = ApriDietroLicenza(New FRMDBAVEX, host)
      Try
        frm.edCodcope.Text = "9881"
        frm.edCodcope_Validated(frm.edCodcope, EventArgs.Empty)
        frm.oCleAvex.strElencoCentri = "9880,9881"
        Digita(frm.edIdRiga, "")
        frm.tlbZoom.PerformClick()
        Assert.True(bVisto)
        Assert.Empty(op.lstTesti)
        Assert.Equal("H2026Z00098800010010", CStr(frm.edIdRiga.Text))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
