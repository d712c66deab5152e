Imports Xunit

''' <summary>
''' 138: the article promotions FRMMGPROM with its detail FRMMGARPR and the detail code dialog
''' FRMMGSEDE (423), on CLEMGPROM (422) and CLDMGPROM (202), tables tabtpro, artprom, tabdpro. Their
''' module (Moduli 36, ModuliExt 4096) is not in the licence, so CLE__APP.CanExecute stops RunChild;
''' the tests open the window behind that check, created and Init'ed as RunChild does next.
''' </summary>
Public Class PromFormTest
  Private Function Apri(ByRef host As Form) As FRMMGPROM
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim frm As New FRMMGPROM
    Assert.True(frm.Init(oMenu, Nothing, Ditta))
    host = New Form
    Dim pn As New Panel With {.Dock = DockStyle.Fill}
    host.Controls.Add(pn)
    host.Show()
    frm.TopLevel = False
    frm.FormBorderStyle = FormBorderStyle.None
    frm.Dock = DockStyle.Fill
    pn.Controls.Add(frm)
    frm.Show()
    Application.DoEvents()
    Return frm
  End Function

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr) VALUES ('DEMO', 'ZZPROM1', 'Shampoo 250 ml')")
    oCld.Execute("INSERT INTO tabdpro (codditt, tb_coddpro, tb_desdpro) VALUES ('DEMO', 985, 'Prendi 3 paghi 2')")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM artprom WHERE codditt = 'DEMO' AND apr_codtpro IN (9871, 9872)")
    oCld.Execute("DELETE FROM tabtpro WHERE codditt = 'DEMO' AND tb_codtpro IN (9871, 9872)")
    oCld.Execute("DELETE FROM tabdpro WHERE codditt = 'DEMO' AND tb_coddpro = 985")
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'ZZPROM1'")
  End Sub

  Private Sub NuovaPromozione(ByVal frm As FRMMGPROM, ByVal nCod As Integer, ByVal dtIni As Date, ByVal dtFin As Date)
    frm.tlbNuovo.PerformClick()
    Dim drv As DataRowView = DirectCast(frm.dcProm.Current, DataRowView)
    drv("tb_codtpro") = nCod
    drv("tb_destpro") = "Promo primavera"
    drv("tb_enne") = 3
    drv("tb_emme") = 2
    drv("tb_datagg") = dtIni
    drv("tb_datscad") = dtFin
    ' As the grid's CellValueChanging does on the first edit of a cell.
    frm.tlbSalva.Enabled = True
    frm.tlbSalva.PerformClick()
  End Sub

  ''' <summary>A promotion whose validity ends before it starts is refused and not written.</summary>
  <Fact>
  Public Sub TlbSalva_FineValiditaPrimaDellInizio_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde
      Dim frm As FRMMGPROM = Apri(host)
      AddHandler frm.oCleProm.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
      Try
        NuovaPromozione(frm, 9872, New Date(2026, 5, 10), New Date(2026, 5, 1))
        Assert.Contains(lstMsg, Function(s) s.Contains("9872") AndAlso s.Contains("fine validità"))
        Assert.Equal(0, oCld.OpenRecordset("SELECT tb_codtpro FROM tabtpro WHERE codditt = 'DEMO' AND tb_codtpro = 9872").Rows.Count)
      Finally
        frm.dsProm.RejectChanges()
        frm.Close()
        host.Close()
        host.Dispose()
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Deleting a promotion that has articles warns, then deletes its articles with it.</summary>
  <Fact>
  Public Sub TlbCancella_PromozioneConArticoli_CancellaAncheIDettagli()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("INSERT INTO tabtpro (codditt, tb_codtpro, tb_destpro) VALUES ('DEMO', 9871, 'Da cancellare')")
    oCld.Execute("INSERT INTO artprom (codditt, apr_codtpro, apr_codart, apr_coddpro) VALUES ('DEMO', 9871, 'ZZPROM1', 0)")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMMGPROM = Apri(host)
      Try
        Dim nPos As Integer = frm.dcProm.Find("tb_codtpro", 9871D)
        Assert.True(nPos >= 0)
        frm.dcProm.Position = nPos
        Assert.False(frm.oCleProm.TestPreCancella(DirectCast(frm.dcProm.Current, DataRowView).Row))
        frm.tlbCancella.PerformClick()
        Assert.Equal(0, oCld.OpenRecordset("SELECT tb_codtpro FROM tabtpro WHERE codditt = 'DEMO' AND tb_codtpro = 9871").Rows.Count)
        Assert.Equal(0, oCld.OpenRecordset("SELECT apr_codart FROM artprom WHERE codditt = 'DEMO' AND apr_codtpro = 9871").Rows.Count)
      Finally
        frm.Close()
        host.Close()
        host.Dispose()
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The promotion's articles (Dettagli, FRMMGARPR): "Seleziona" opens the article zoom, the two
  ''' articles picked in it (OK) are added to the promotion.
  ''' </summary>
  <Fact>
  Public Sub TlbDettagli_ArticoliSceltiNelloZoom_AggiuntiAllaPromozione()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'ZZPROM2'")
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr) VALUES ('DEMO', 'ZZPROM2', 'Balsamo 250 ml')")
    oCld.Execute("INSERT INTO tabtpro (codditt, tb_codtpro, tb_destpro) VALUES ('DEMO', 9871, 'Con articoli')")
    Dim host As Form = Nothing
    Dim nRighe As Integer = -1
    Using op As New OperatoreCheRisponde, z As New SceltaDaZoom("ar_codart", "ZZPROM1", "ZZPROM2"), tmr As New Timer
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               Dim fa As FRMMGARPR = TryCast(f, FRMMGARPR)
                               If fa IsNot Nothing AndAlso fa.Visible Then
                                 tmr.Stop()
                                 fa.cmdSeleziona.PerformClick()
                                 nRighe = fa.dsArpr.Tables("artprom").Rows.Count
                                 fa.Close()
                                 Exit For
                               End If
                             Next
                           End Sub
      tmr.Interval = 100
      tmr.Start()
      Dim frm As FRMMGPROM = Apri(host)
      Try
        frm.dcProm.Position = frm.dcProm.Find("tb_codtpro", 9871D)
        frm.tlbDettagli.PerformClick()
        Assert.Equal(2, nRighe)
        Assert.Equal(2, oCld.OpenRecordset("SELECT apr_codart FROM artprom WHERE codditt = 'DEMO' AND apr_codtpro = 9871 AND apr_codart IN ('ZZPROM1', 'ZZPROM2')").Rows.Count)
      Finally
        frm.Close()
        host.Close()
        host.Dispose()
        Pulisci(oCld)
        oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'ZZPROM2'")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Dettagli: an article picked with "Seleziona", all deleted with "Cancella", then "Seleziona" again with the zoom
  ''' left with Annulla: nothing is added, the deleted article does not come back.
  ''' </summary>
  <Fact>
  Public Sub TlbDettagli_ZoomAnnullato_NonRiaggiungeIlPrecedente()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO tabtpro (codditt, tb_codtpro, tb_destpro) VALUES ('DEMO', @p0, @p1)", CLE__APP.DBTIPO.DBAZI, 9871, "Con articoli")
    Dim host As Form = Nothing
    Dim nDopoScelta As Integer = -1, nDopoAnnulla As Integer = -1
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               Dim fa As FRMMGARPR = TryCast(f, FRMMGARPR)
                               If fa IsNot Nothing AndAlso fa.Visible Then
                                 tmr.Stop()
                                 Using z As New SceltaDaZoom("ar_codart", "ZZPROM1")
                                   fa.cmdSeleziona.PerformClick()
                                 End Using
                                 nDopoScelta = fa.dsArpr.Tables("artprom").Rows.Count
                                 fa.cmdCancella.PerformClick()
                                 Using z As New SceltaDaZoom("ar_codart")
                                   fa.cmdSeleziona.PerformClick()
                                 End Using
                                 nDopoAnnulla = fa.dsArpr.Tables("artprom").Rows.Count
                                 fa.Close()
                                 Exit For
                               End If
                             Next
                           End Sub
      tmr.Start()
      Dim frm As FRMMGPROM = Apri(host)
      Try
        frm.dcProm.Position = frm.dcProm.Find("tb_codtpro", 9871D)
        frm.tlbDettagli.PerformClick()
        Assert.Equal(1, nDopoScelta)
        Assert.Equal(0, nDopoAnnulla)
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT apr_codart FROM artprom WHERE codditt = 'DEMO' AND apr_codtpro = @p0", CLE__APP.DBTIPO.DBAZI, 9871).Rows.Count)
      Finally
        frm.Close()
        host.Close()
        host.Dispose()
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A new promotion given up (Ripristina) leaves the grid empty with no cell focused: the focus is on its
  ''' new-item line, whose code reads as not yet keyed (the row handler logs no error).
  ''' </summary>
  <Fact>
  Public Sub TlbRipristina_NuovaPromozione_GrigliaVuotaSullaRigaNuova()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMMGPROM = Apri(host)
      Try
        Dim strLog As String = CLN__STD.NTSCStr(frm.oApp.ErrorLogFile)
        Dim nPrima As Integer = If(IO.File.Exists(strLog), IO.File.ReadAllBytes(strLog).Length, 0)
        frm.tlbNuovo.PerformClick()
        DirectCast(frm.dcProm.Current, DataRowView)("tb_codtpro") = 9872
        frm.tlbRipristina_ItemClick(frm.tlbRipristina, Nothing)
        Application.DoEvents()
        Assert.Equal(0, frm.dcProm.Count)
        Assert.Equal(DevExpress.XtraGrid.GridControl.NewItemRowHandle, frm.grvProm.FocusedRowHandle)
        Dim bLog As Byte() = If(IO.File.Exists(strLog), IO.File.ReadAllBytes(strLog), New Byte() {})
        Assert.DoesNotContain("NTSFocusedRowChanged", Text.Encoding.UTF8.GetString(bLog, nPrima, bLog.Length - nPrima))
      Finally
        frm.dsProm.RejectChanges()
        frm.Close()
        host.Close()
        host.Dispose()
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' In a new promotion's Data inizio validità cell a date that can't be read is refused with its message, and then digits
  ''' are read as the date box reads them when Tab leaves the cell.
  ''' </summary>
  <Fact>
  Public Sub GrigliaDataInizio_DataInCifre_LettaAlTab()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMMGPROM = Apri(host)
      Try
        frm.tlbNuovo.PerformClick()
        Dim grid As DataGridView = frm.grProm
        grid.CurrentCell = grid.CurrentRow.Cells(grid.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.DataPropertyName = "tb_datagg").Index)
        grid.BeginEdit(True)
        Digita(grid.EditingControl, "32012026")
        PremiTasto(grid.EditingControl, Keys.Tab)
        Assert.Contains("Data non valida", op.lstTesti)
        grid.EditingControl.Text = ""
        Digita(grid.EditingControl, "01012026")
        PremiTasto(grid.EditingControl, Keys.Tab)
        Assert.False(grid.IsCurrentCellInEditMode)
        Assert.Equal(New Date(2026, 1, 1), DirectCast(frm.dcProm.Current, DataRowView)("tb_datagg"))
      Finally
        frm.dsProm.RejectChanges()
        frm.Close()
        host.Close()
        host.Dispose()
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
