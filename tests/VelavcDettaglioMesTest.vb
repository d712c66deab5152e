Imports System.IO
Imports Xunit

''' <summary>
''' FRMVELAVC's "Dettaglio lavorazioni eseguite" on a work row of a production load (document "T" of FRMVEBOLL, behind
''' the purchase check) whose article the shop-floor system (MES, its stand-in; the MES module taken as in the key)
''' handles: FRMVEAVME shows what the MES recorded of that work; a row taken from a production order the MES has started
''' is locked in FRMVEBOLL's grid.
''' </summary>
Public Class VelavcDettaglioMesTest
  Private Const Serie As String = "M"
  Private oCld As CLD__BASE

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart = 'MES748A'", Ditta)
    Sql("DELETE FROM tabcent WHERE codditt = @p0 AND tb_codcent = 9748", Ditta)
    Sql("DELETE FROM tabcope WHERE codditt = @p0 AND tb_codcope = 9748", Ditta)
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = 'T' AND tb_numserie = @p1 AND tb_numcodl = 2026", Ditta, Serie)
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_nomprop = 'NoWing'")
    Sql("DELETE FROM movord WHERE codditt = @p0 AND mo_tipork = 'H' AND mo_anno = 2026 AND mo_serie = @p1", Ditta, Serie)
    Sql("DELETE FROM testord WHERE codditt = @p0 AND td_tipork = 'H' AND td_anno = 2026 AND td_serie = @p1", Ditta, Serie)
  End Sub

  <Fact>
  Public Sub DettaglioLavorazioni_ArticoloDelMes_EventiDelMes()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    MES.SistemaMes.Cartella = Path.Combine(Path.GetTempPath(), "sytavan", "mes748")
    If Directory.Exists(MES.SistemaMes.Cartella) Then Directory.Delete(MES.SistemaMes.Cartella, True)
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_tipo) VALUES (@p0, 'MES748A', 'Prodotto MES', 'PZ', 'N')", Ditta)
    Sql("INSERT INTO tabcent (codditt, tb_codcent, tb_descent) VALUES (@p0, 9748, 'Centro MES')", Ditta)
    Sql("INSERT INTO tabcope (codditt, tb_codcope, tb_descope) VALUES (@p0, 9748, 'Operaio MES')", Ditta)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim dttVisto As DataTable = Nothing
    Dim tmr As New Timer With {.Interval = 100}
    AddHandler tmr.Tick, Sub()
                           For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                             If TypeOf f Is FRMVEAVME AndAlso f.Visible Then
                               tmr.Stop()
                               dttVisto = DirectCast(f, FRMVEAVME).dsAvme.Tables("LAVCENTD")
                               f.Close()
                             ElseIf f.Modal AndAlso f.GetType.Name.Contains("MessageBox") Then
                               f.DialogResult = DialogResult.OK
                             End If
                           Next
                         End Sub
    Try
      frm = ApriDietroLicenza(New FRMVEBOLL, host)
      Dim oCle As CLEVEBOLL = frm.oCleBoll
      Dim lNum As Integer = oCle.LegNuma("T", Serie, 2026)
      Assert.True(oCle.NuovoDocumento(Ditta, "T", 2026, Serie, lNum, ""))
      Assert.True(oCle.AggiungiRigaCorpo(False, "MES748A", 0, 0, 0, 0))
      oCle.bModMES = True
      MES.SistemaMes.RegistraArticolo(Ditta, "MES748A")
      MES.SistemaMes.RegistraAvanzamento(Ditta, "T", 2026, Serie, lNum, 1, 1, "ME", New Date(2026, 3, 2, 9, 30, 0), "", "9748", 4, 1.5D)
      MES.SistemaMes.RegistraAvanzamento(Ditta, "T", 2026, Serie, lNum, 1, 1, "ME", New Date(2026, 3, 2, 15, 0, 0), "", "9748", 6, 2D)
      MES.SistemaMes.RegistraAvanzamento(Ditta, "T", 2026, Serie, lNum, 1, 2, "MS", New Date(2026, 3, 2, 8, 0, 0), "", "9748", 0, 0.5D)
      oCle.dtrHT = oCle.dttEC.Rows(0)
      Dim ds As DataSet = Nothing
      Assert.True(oCle.ApriLavorazioniCollegateRiga(oCle.dttEC.Rows(0), ds))
      ds.Tables("LAVCENT").Rows.Add(ds.Tables("LAVCENT").NewRow)
      For Each c As Object() In New Object()() {New Object() {"lce_tipork", "T"}, New Object() {"lce_anno", 2026}, New Object() {"lce_serie", Serie},
                                                New Object() {"lce_numdoc", lNum}, New Object() {"lce_riga", 1}, New Object() {"lce_rigaa", 1}, New Object() {"lce_codcent", 9748}}
        ds.Tables("LAVCENT").Rows(0)(CStr(c(0))) = c(1)
      Next
      Using frmLavc As FRMVELAVC = CType(frm.NTSNewFormModal("FRMVELAVC"), FRMVELAVC)
        frmLavc.InitEntity(frm.oMenu, CType(frm, FRMVEBOLL), ds)
        frmLavc.InitEntityEx(oCle, ds)
        frmLavc.Show()
        Application.DoEvents()
        tmr.Start()
        frmLavc.tlbDettaglioLav.PerformClick()
        frmLavc.Close()
      End Using
      Assert.NotNull(dttVisto)
      Assert.Equal(2, dttVisto.Rows.Count)
      Assert.Equal(10D, NTSCDec(dttVisto.Rows(1)!lcd_totqta))
      Assert.Equal("Operaio MES", NTSCStr(dttVisto.Rows(0)!xx_codcope))
    Finally
      tmr.Dispose()
      If frm IsNot Nothing Then ChiudiForm(frm, host)
      Pulisci()
      If Directory.Exists(MES.SistemaMes.Cartella) Then Directory.Delete(MES.SistemaMes.Cartella, True)
    End Try
  End Sub

  ''' <summary>
  ''' A production load (FRMVEBOLL, document "T", the MES module taken as in the key) whose row takes a production order's
  ''' row the MES has started (its status mo_statusopmes): the row focused in the grid, its quantity and article are
  ''' locked, as the MES's own, with no error (the document's head left empty).
  ''' </summary>
  <Fact>
  Public Sub CaricoDaOrdineDelMes_QuantitaBloccata()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    MES.SistemaMes.Cartella = Path.Combine(Path.GetTempPath(), "sytavan", "mes748")
    If Directory.Exists(MES.SistemaMes.Cartella) Then Directory.Delete(MES.SistemaMes.Cartella, True)
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_tipo, ar_gesmes) VALUES (@p0, 'MES748A', 'Prodotto MES', 'PZ', 'N', 'S')", Ditta)
    Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_flevas) VALUES (@p0, 'H', 2026, @p1, 748, 0, @p2, 'C')", Ditta, Serie, New Date(2026, 3, 1))
    Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_unmis, mo_quant, mo_flevas, mo_statusopmes) VALUES (@p0, 'H', 2026, @p1, 748, 1, 'MES748A', 'PZ', 5, 'C', 'AV')", Ditta, Serie)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriDietroLicenza(New FRMVEBOLL, host)
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        ' The MES module as the entity's Init takes it from the key: its flag and the MES documents' entity.
        oCle.bModMES = True
        Dim oSb As New CLESBDOCU
        oSb.Init(oCle.oApp, Nothing, oCle.oCleComm, "", False, "", "")
        oCle.oCleSbDocu = oSb
        frm.cbTipoDoc.SelectedValue = "T"
        frm.edAnnoDoc.Text = "2026"
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "0"
        frm.tlbNuovo.PerformClick()
        Assert.True(oCle.AggiungiRigaCorpo(False, "MES748A", 0, 0, 0, 0))
        For Each c As Object() In New Object()() {New Object() {"ec_ortipo", "H"}, New Object() {"ec_oranno", 2026}, New Object() {"ec_orserie", Serie},
                                                  New Object() {"ec_ornum", 748}, New Object() {"ec_orriga", 1}}
          oCle.dttEC.Rows(0)(CStr(c(0))) = c(1)
        Next
        frm.tsBoll.SelectedTabPageIndex = 1
        Dim grid As DataGridView = frm.grRighe
        grid.Focus()
        Application.DoEvents()
        grid.CurrentCell = grid.Rows(0).Cells(grid.Columns.Cast(Of DataGridViewColumn).First(Function(col) col.DataPropertyName = "ec_descr").Index)
        Application.DoEvents()
        Assert.True(oCle.bCarProdDaMES)
        Assert.False(CBool(frm.ec_quant.Enabled))
        ' No message but the grid's own, which asks for the empty head's account, kind and causal first.
        Assert.All(op.lstTesti, Sub(t) Assert.StartsWith("Impostare prima il conto", t))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
        If Directory.Exists(MES.SistemaMes.Cartella) Then Directory.Delete(MES.SistemaMes.Cartella, True)
      End Try
    End Using
  End Sub
End Class
