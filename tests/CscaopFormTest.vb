Imports Xunit

''' <summary>
''' 076: the operators' availability zoom FRMCSCAOP (BNCSCAOP) and its daily plan FRMCSHLPG, on
''' CLECSCAOP (232) and CLDCSCAOP (145). The customer-service screens open the zoom with a
''' CLE__PATB and read the operator and date it gives back: here it is Init'ed the same way and
''' shown in a panel of a host window; the plan is opened as the zoom's button opens it.
''' </summary>
Public Class CscaopFormTest
  Private Const Operaio As Integer = 99761
  Private Const Cope As Integer = 976

  ''' <summary>The operator of the test; the customer-service settings of the company (tabpecs, a row of the schema) get the working hours strMattino-strFineMattino and 14-18.</summary>
  Private Function Dati(ByVal strMattino As String, ByVal strFineMattino As String) As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO tabpecs (codditt, tb_codpecs) SELECT @p0, 1 WHERE NOT EXISTS (SELECT 1 FROM tabpecs WHERE codditt = @p0 AND tb_codpecs = 1)", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("UPDATE tabpecs SET tb_orainizm = @p1, tb_orafinem = @p2, tb_orainizp = '14', tb_orafinep = '18' WHERE codditt = @p0 AND tb_codpecs = 1", CLE__APP.DBTIPO.DBAZI, Ditta, strMattino, strFineMattino)
    oCld.ExecutePar("INSERT INTO tabcope (codditt, tb_codcope, tb_descope, tb_flcs) VALUES (@p0, @p1, 'TECNICI 076', 'S')", CLE__APP.DBTIPO.DBAZI, Ditta, Cope)
    oCld.ExecutePar("INSERT INTO organig (codditt, og_progr, og_tipork, og_conto, og_codcope, og_descont, og_descont2) VALUES (@p0, @p1, 'I', 0, @p2, 'TECNICO', '076')", CLE__APP.DBTIPO.DBAZI, Ditta, Operaio, Cope)
    ' The call, customer and kind of the activities.
    oCld.ExecutePar("INSERT INTO nnchiam (codditt, op_codchia, op_orascad, op_codart, op_codtchi, op_matric1) VALUES (@p0, @p1, 0, '', 0, 'M076')", CLE__APP.DBTIPO.DBAZI, Ditta, Operaio)
    oCld.ExecutePar("INSERT INTO leads (codditt, le_codlead, le_descr1, le_citta) VALUES (@p0, @p1, 'CLIENTE 076', 'PADOVA')", CLE__APP.DBTIPO.DBAZI, Ditta, Operaio)
    oCld.ExecutePar("INSERT INTO tabtaco (codditt, tb_codtaco, tb_destaco, tb_color) VALUES (@p0, @p1, 'MANUTENZIONE', 0)", CLE__APP.DBTIPO.DBAZI, Ditta, Cope)
    Return oCld
  End Function

  ''' <summary>A service activity of the operator tomorrow at 9:00, confirmed or not by customer service.</summary>
  Private Sub Attivita(ByVal oCld As CLD__BASE, ByVal nCod As Integer, ByVal strConfermato As String, Optional ByVal lOperaio As Integer = Operaio)
    oCld.ExecutePar("INSERT INTO attprevc (codditt, ap_codattp, ap_opinc, ap_opinc1, ap_opinc2, ap_opinc3, ap_opinc4, ap_opinc5, ap_opinc6, ap_opinc7, ap_opinc8, ap_flevas, ap_dataprev, ap_oraprev, ap_confermato, ap_oggetto, ap_codchia, ap_codlead, ap_codtaco)" &
                    " VALUES (@p0, @p1, @p2, 0, 0, 0, 0, 0, 0, 0, 0, 'C', @p3, 9, @p4, 'INTERVENTO 076', @p6, @p6, @p5)", CLE__APP.DBTIPO.DBAZI, Ditta, nCod, lOperaio, Date.Today.AddDays(1), strConfermato, Cope, Operaio)
  End Sub

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM attprevc WHERE codditt = @p0 AND ap_opinc BETWEEN @p1 AND @p2", CLE__APP.DBTIPO.DBAZI, Ditta, Operaio, Operaio + 30)
    oCld.ExecutePar("DELETE FROM organig WHERE codditt = @p0 AND og_progr BETWEEN @p1 AND @p2", CLE__APP.DBTIPO.DBAZI, Ditta, Operaio, Operaio + 30)
    oCld.ExecutePar("DELETE FROM nnchiam WHERE codditt = @p0 AND op_codchia = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Operaio)
    oCld.ExecutePar("DELETE FROM leads WHERE codditt = @p0 AND le_codlead = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Operaio)
    oCld.ExecutePar("DELETE FROM tabtaco WHERE codditt = @p0 AND tb_codtaco = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Cope)
    oCld.ExecutePar("DELETE FROM tabcope WHERE codditt = @p0 AND tb_codcope = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Cope)
    oCld.ExecutePar("UPDATE tabpecs SET tb_orainizm = NULL, tb_orafinem = NULL, tb_orainizp = NULL, tb_orafinep = NULL WHERE codditt = @p0 AND tb_codpecs = 1", CLE__APP.DBTIPO.DBAZI, Ditta)
  End Sub

  Private Function Menu() As CLE__MENU
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Return oMenu
  End Function

  Private Function Mostra(ByVal frm As Object, ByRef host As Form) As Object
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

  Private Function ApriZoom(ByVal oPar As CLE__PATB, ByRef host As Form) As Object
    Dim frm As New FRMCSCAOP
    Assert.True(frm.Init(Menu(), "ZOOMCSCAOP", oPar, Ditta))
    Return Mostra(frm, host)
  End Function

  Private Function RigaOperaio(ByVal frm As Object) As DataRow
    Return DirectCast(frm.dsCaop, DataSet).Tables("TTCAOP").Select("tt_codorga = " & Operaio).FirstOrDefault
  End Function

  <Fact>
  Public Sub Conferma_GiornoDellOperaio_TornaAlChiamante()
    Dim oCld As CLD__BASE = Dati("8", "12")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim oPar As New CLE__PATB
      Try
        Attivita(oCld, 99761, "S")
        Dim frm As Object = ApriZoom(oPar, host)
        ' Tomorrow (day 2) the operator has one job in the morning: its half-hours are marked.
        Dim dtr As DataRow = RigaOperaio(frm)
        Assert.NotNull(dtr)
        Assert.Equal("TECNICO 076", NTSCStr(dtr!tt_desorga))
        Assert.Equal(1, NTSCInt(dtr!tt_nimp02m))
        Assert.EndsWith(" :1", NTSCStr(dtr!tt_tempo02m))
        Assert.NotEqual(NTSCStr(dtr!tt_tempo01m), NTSCStr(dtr!tt_tempo02m).Replace(" :1", ""))
        ' The operator's morning of tomorrow picked and confirmed: the caller gets him and the date.
        Dim dcCaop As BindingSource = frm.dcCaop
        For i As Integer = 0 To dcCaop.Count - 1
          If NTSCInt(DirectCast(dcCaop(i), DataRowView)!tt_codorga) = Operaio Then dcCaop.Position = i
        Next
        frm.grvCaop.FocusedColumn = frm.grvCaop.Columns("tt_tempo02m")
        frm.cmdConferma.PerformClick()
        Assert.Equal(Operaio.ToString, oPar.strOut)
        Assert.Equal(Date.Today.AddDays(1), NTSCDate(oPar.strTipo))
      Finally
        If host IsNot Nothing Then host.Close() : host.Dispose()
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub Apertura_MattinoCheFiniscePrimaDiIniziare_SiChiude()
    Dim oCld As CLD__BASE = Dati("12", "8")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Dim frm As Object = ApriZoom(New CLE__PATB, host)
        ' The refusal is shown, the window closes before it reads anything.
        Assert.NotEmpty(op.lstRisposte)
        Assert.True(frm.IsDisposed)
        Assert.Null(frm.dsCaop)
      Finally
        If host IsNot Nothing Then host.Close() : host.Dispose()
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The daily plan: "Anche non confermati" (joined here) reads the plan again with the activities not confirmed yet.</summary>
  <Fact>
  Public Sub PianoGiornaliero_AncheNonConfermati_MostraLAttivita()
    Dim oCld As CLD__BASE = Dati("8", "12")
    Dim host As Form = Nothing, hostPiano As Form = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Attivita(oCld, 99762, "N")
        Dim frm As Object = ApriZoom(New CLE__PATB, host)
        Dim oCle As CLECSCAOP = frm.oCleCaop
        oCle.strHlpgData = Date.Today.AddDays(1).ToShortDateString
        ' As the zoom's "Piano giornaliero" opens it, here shown in a panel.
        Dim frmPiano As New FRMCSHLPG
        frmPiano.Init(frm.oMenu, New CLE__CLDP, Ditta, Nothing)
        frmPiano.InitEntity(oCle)
        frmPiano.ckAncheNonConfermati.Checked = False
        Mostra(frmPiano, hostPiano)
        Dim dtt As DataTable = DirectCast(frmPiano.dsHlpg, DataSet).Tables("TTHLEA")
        Dim strCol As String = Nothing
        For n As Integer = 1 To 30
          If frmPiano.grvHlpg.Columns("tt_testo" & n.ToString("00")).Caption.Contains("TECNICO") Then strCol = "tt_testo" & n.ToString("00")
        Next
        Assert.NotNull(strCol)
        Assert.Equal(0, dtt.Select(strCol & " IS NOT NULL AND " & strCol & " <> ''").Length)
        frmPiano.ckAncheNonConfermati.Checked = True
        Application.DoEvents()
        dtt = DirectCast(frmPiano.dsHlpg, DataSet).Tables("TTHLEA")
        Assert.NotEmpty(dtt.Select(strCol & " IS NOT NULL AND " & strCol & " <> ''"))
        ' Dettaglio on the activity's cell: FRMCSDAAT shows its call, with the serial number.
        frmPiano.grvHlpg.FocusedRowHandle = dtt.Rows.IndexOf(dtt.Select(strCol & " <> ''")(0))
        frmPiano.grvHlpg.FocusedColumn = frmPiano.grvHlpg.Columns(strCol)
        Dim strMatric As String = Nothing
        Using tmr As New Timer With {.Interval = 100}
          AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                   If f.Name = "FRMCSDAAT" AndAlso f.Visible Then
                                     tmr.Stop()
                                     strMatric = CObj(f).edOp_Matric.Text
                                     f.Close()
                                     Exit For
                                   End If
                                 Next
                               End Sub
          tmr.Start()
          frmPiano.cmdDettaglio.PerformClick()
        End Using
        Assert.Equal("M076", strMatric)
      Finally
        If hostPiano IsNot Nothing Then hostPiano.Close() : hostPiano.Dispose()
        If host IsNot Nothing Then host.Close() : host.Dispose()
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The daily plan of a company with 31 technicians on call, each with an activity tomorrow: it is built with no error,
  ''' its 30 columns (as many as the plan has) each show a technician and his activity.
  ''' </summary>
  <Fact>
  Public Sub PianoGiornaliero_TrentunoTecnici_TrentaColonneSenzaErrore()
    Dim oCld As CLD__BASE = Dati("8", "12")
    Dim host As Form = Nothing, hostPiano As Form = Nothing
    Using op As New OperatoreCheRisponde
      Try
        For i As Integer = 1 To 30
          oCld.ExecutePar("INSERT INTO organig (codditt, og_progr, og_tipork, og_conto, og_codcope, og_descont, og_descont2) VALUES (@p0, @p1, 'I', 0, @p2, 'TECNICO', @p3)", CLE__APP.DBTIPO.DBAZI, Ditta, Operaio + i, Cope, "076-" & i.ToString)
        Next
        For i As Integer = 0 To 30
          Attivita(oCld, 99800 + i, "S", Operaio + i)
        Next
        Dim frm As Object = ApriZoom(New CLE__PATB, host)
        Dim oCle As CLECSCAOP = frm.oCleCaop
        oCle.strHlpgData = Date.Today.AddDays(1).ToShortDateString
        Dim frmPiano As New FRMCSHLPG
        frmPiano.Init(frm.oMenu, New CLE__CLDP, Ditta, Nothing)
        frmPiano.InitEntity(oCle)
        Mostra(frmPiano, hostPiano)
        Assert.Empty(op.lstTesti)
        Dim dtt As DataTable = DirectCast(frmPiano.dsHlpg, DataSet).Tables("TTHLEA")
        For n As Integer = 1 To 30
          Assert.Contains("TECNICO", frmPiano.grvHlpg.Columns("tt_testo" & n.ToString("00")).Caption)
          Assert.NotEmpty(dtt.Select("tt_testo" & n.ToString("00") & " LIKE '%INTERVENTO 076%'"))
        Next
      Finally
        If hostPiano IsNot Nothing Then hostPiano.Close() : hostPiano.Dispose()
        If host IsNot Nothing Then host.Close() : host.Dispose()
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The morning 8-12 (10 cells, the first before hours): a 12-slot activity from 9:30 and one before 8 keep the half-day string at its template's length.</summary>
  <Fact>
  Public Sub Mattino_AttivitaTagliataEPrimaDelleOtto_StessaLunghezza()
    Dim oCle As New CLECSCAOP
    oCle.strStringaMattino = "----------"
    Dim strX As String = ""
    oCle.ConvertiDurataInStringa(12, True, 5, strX)
    Dim strValore As String = oCle.strStringaMattino
    oCle.ConvertiValoreCampo(True, False, 5, strX, 12, strValore)
    Assert.Equal("----XXXXX0", strValore)
    strValore = oCle.strStringaMattino
    oCle.ConvertiValoreCampo(True, True, 1, "X", 1, strValore)
    Assert.Equal("0---------", strValore)
  End Sub
End Class
