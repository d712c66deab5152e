Imports System.IO
Imports Xunit

''' <summary>
''' 175: the customer/supplier cards FRMMGSCHC (BNMGSCHC) with its grid FRMMGGRCF, on CLEMGSCHC (470)
''' and CLDMGSCHC (471). Its module (Moduli 36) is not in the licence, so CLE__APP.CanExecute stops
''' RunChild; the tests open it behind that check (FormHost.ApriDietroLicenza), as RunChild does next.
''' </summary>
Public Class MgschcFormTest
  Private Const Cli1 As Integer = 917501
  Private Const Cli2 As Integer = 917502
  Private Const ArtA As String = "ZZSC175A"
  Private Const ArtB As String = "ZZSC175B"

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    For Each c As Integer In New Integer() {Cli1, Cli2}
      oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_categ) VALUES (@p0, @p1, 'C', @p2, 0)", CLE__APP.DBTIPO.DBAZI, Ditta, c, "Cliente schede " & c)
    Next
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis) VALUES (@p0, @p1, 'Vite schede', 'PZ'), (@p0, @p2, 'Dado schede', 'PZ')", CLE__APP.DBTIPO.DBAZI, Ditta, ArtA, ArtB)
    'a delivery note to the first customer (two rows of A, one of B) and one to the second (A)
    Movimento(oCld, 917501, Cli1, New Object(,) {{ArtA, 2D, 20D}, {ArtA, 3D, 36D}, {ArtB, 1D, 5D}})
    Movimento(oCld, 917502, Cli2, New Object(,) {{ArtA, 4D, 40D}})
    Return oCld
  End Function

  Private Sub Movimento(ByVal oCld As CLD__BASE, ByVal lNum As Integer, ByVal lConto As Integer, ByVal righe(,) As Object)
    oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_codagen, tm_codagen2) VALUES (@p0, 'B', 2024, 'Z', @p1, @p2, @p3, 0, 0)", _
                    CLE__APP.DBTIPO.DBAZI, Ditta, lNum, lConto, New Date(2024, 3, 1))
    For i As Integer = 0 To righe.GetUpperBound(0)
      oCld.ExecutePar("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_magaz, mm_quant, mm_valore, mm_perqta) VALUES (@p0, 'B', 2024, 'Z', @p1, @p2, @p3, 1, @p4, @p5, 1)", _
                      CLE__APP.DBTIPO.DBAZI, Ditta, lNum, i + 1, righe(i, 0), righe(i, 1), righe(i, 2))
      oCld.ExecutePar("INSERT INTO keymag (codditt, km_tipork, km_anno, km_serie, km_numdoc, km_riga, km_codart, km_magaz, km_fase, km_conto, km_aammgg, km_causale, km_carscar, km_commeca) VALUES (@p0, 'B', 2024, 'Z', @p1, @p2, @p3, 1, 0, @p4, @p5, 0, -1, 0)", _
                      CLE__APP.DBTIPO.DBAZI, Ditta, lNum, i + 1, righe(i, 0), lConto, New Date(2024, 3, 1))
    Next
  End Sub

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    For Each t As String In New String() {"keymag|km", "movmag|mm", "testmag|tm"}
      Dim p() As String = t.Split("|"c)
      oCld.ExecutePar("DELETE FROM " & p(0) & " WHERE codditt = @p0 AND " & p(1) & "_tipork = 'B' AND " & p(1) & "_anno = 2024 AND " & p(1) & "_serie = 'Z' AND " & p(1) & "_numdoc IN (917501, 917502)", CLE__APP.DBTIPO.DBAZI, Ditta)
    Next
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = @p0 AND an_conto IN (@p1, @p2)", CLE__APP.DBTIPO.DBAZI, Ditta, Cli1, Cli2)
    oCld.ExecutePar("DELETE FROM artico WHERE codditt = @p0 AND ar_codart IN (@p1, @p2)", CLE__APP.DBTIPO.DBAZI, Ditta, ArtA, ArtB)
  End Sub

  ''' <summary>The selection of the tests: the customers of the test, the year 2024.</summary>
  Private Sub Selezione(ByVal frm As Object, ByVal lDa As Integer, ByVal lA As Integer)
    frm.opClienti.Checked = True
    frm.edDaconto.Text = lDa.ToString
    frm.edAlconto.Text = lA.ToString
    frm.edDadata.Text = "01/01/2024"
    frm.edAldata.Text = "31/12/2024"
  End Sub

  ''' <summary>Runs azione on the grid window FRMMGGRCF once the screen has opened it (ShowDialog), then closes it.</summary>
  Friend Class SuGriglia
    Implements IDisposable
    Private WithEvents tmr As New Timer With {.Interval = 150}
    Private ReadOnly azione As Action(Of Object)
    Public bAperto As Boolean = False
    Public exAzione As Exception

    Public Sub New(ByVal a As Action(Of Object))
      azione = a
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      Dim frm As Form = Nothing
      For Each f As Form In Application.OpenForms
        If f.GetType.Name = "FRMMGGRCF" AndAlso f.Visible Then frm = f
      Next
      If frm Is Nothing Then Return
      tmr.Stop()
      bAperto = True
      Try
        azione(frm)
      Catch ex As Exception
        exAzione = ex
      Finally
        If frm.Visible Then frm.Close()
      End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Stop()
      tmr.Dispose()
      If exAzione IsNot Nothing Then Throw New Exception("FRMMGGRCF: " & exAzione.Message, exAzione)
    End Sub
  End Class

  Private Function Righe(ByVal grid As Object) As DataTable
    Return DirectCast(DirectCast(grid.dcGrcf, BindingSource).DataSource, DataTable)
  End Function

  ''' <summary>
  ''' tlbStampaGriglia: the card of the first customer (his articles with quantity, amount and average
  ''' price, the total), tlbSuccessivo the second's; tlbStampa prints the movements of the selection.
  ''' </summary>
  <Fact>
  Public Sub StampaGriglia_SchedeDeiClienti_EStampa()
    Dim oCld As CLD__BASE = Dati()
    Dim strRpt As String = NuovaApp().RptDir
    Directory.CreateDirectory(strRpt)
    File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSMGSCHC.RPT"), Path.Combine(strRpt, "BSMGSCHC.RPT"), True)
    Dim strPrint As String = Path.Combine(strRpt, "Print")
    If Directory.Exists(strPrint) Then Directory.Delete(strPrint, True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMMGSCHC, host)
      Try
        Selezione(frm, Cli1, Cli2)
        Dim strConto1 As String = "", strTot1 As String = "", strConto2 As String = ""
        Dim dtt1 As DataTable = Nothing, dtt2 As DataTable = Nothing
        Using g As New SuGriglia(Sub(f)
                                   Assert.Equal(7, DirectCast(f, Form).Controls.Count)
                                   Assert.Same(f.dcGrcf, f.grGrcf.DataSource)
                                   strConto1 = f.lbConto.Text
                                   strTot1 = f.lbTot.Text
                                   dtt1 = Righe(f)
                                   f.tlbSuccessivo.PerformClick()
                                   strConto2 = f.lbConto.Text
                                   dtt2 = Righe(f)
                                 End Sub)
          frm.tlbStampaGriglia.PerformClick()
          Assert.True(g.bAperto)
        End Using
        Assert.Equal(Cli1.ToString, strConto1)
        Assert.Equal(2, dtt1.Rows.Count)
        Dim rA As DataRow = dtt1.Select("km_codart = '" & ArtA & "'")(0)
        Assert.Equal(5D, CDec(rA!Espr1))
        Assert.Equal(56D, CDec(rA!Espr2))
        Assert.Equal(11.2D, CDec(rA!xx_przmedio))
        Assert.Equal("Vite schede", rA!ar_descr.ToString)
        Assert.Equal(61D, Decimal.Parse(strTot1, Globalization.NumberStyles.Any))
        Assert.Equal(Cli2.ToString, strConto2)
        Assert.Equal(1, dtt2.Rows.Count)
        Assert.Equal(4D, CDec(dtt2.Rows(0)!Espr1))

        frm.tlbStampa.PerformClick()
        Dim stampe() As String = Directory.GetFiles(strPrint, "BSMGSCHC*")
        Assert.Single(stampe)
        Dim strTesto As String = File.ReadAllText(stampe(0))
        Assert.Contains(ArtB, strTesto)
        Assert.Contains("Rows of keymag: 4", strTesto)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The checked paths: a selection without movements gives the entity's message and no grid; a reason
  ''' that isn't there is refused and set back to 0; a start date after the end is set back.
  ''' </summary>
  <Fact>
  Public Sub SelezioneVuota_CausaleInesistente_DateInvertite()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMMGSCHC, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleSchc, CLEMGSCHC).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Selezione(frm, 917509, 917509)
        'the grid window closes at its load without binding a card
        Using g As New SuGriglia(Sub(f) Assert.Null(DirectCast(f.dcGrcf, BindingSource).DataSource))
          frm.tlbStampaGriglia.PerformClick()
        End Using
        Assert.Contains(lstMsg, Function(s) s.Contains("Nessun movimento"))

        Dim nRisposte As Integer = op.lstRisposte.Count
        frm.edCausa.Text = "9175"
        frm.edCausa_Validated(frm.edCausa, EventArgs.Empty)
        Assert.Equal("0", frm.edCausa.Text)
        frm.edDadata.Text = "01/06/2024"
        frm.edAldata.Text = "01/01/2024"
        frm.edDadata_Validated(frm.edDadata, EventArgs.Empty)
        Assert.Equal("01/01/" & Now.Year, frm.edDadata.Text)
        Assert.Equal(nRisposte + 2, op.lstRisposte.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>FRMMGSCHC_F (the cards without the extended filters): tlbStampa prints the first customer's movements.</summary>
  <Fact>
  Public Sub SchedeSenzaFiltri_Stampa()
    Dim oCld As CLD__BASE = Dati()
    Dim strRpt As String = NuovaApp().RptDir
    Directory.CreateDirectory(strRpt)
    File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSMGSCHC.RPT"), Path.Combine(strRpt, "BSMGSCHC.RPT"), True)
    Dim strPrint As String = Path.Combine(strRpt, "Print")
    If Directory.Exists(strPrint) Then Directory.Delete(strPrint, True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMMGSCHC_F, host)
      Try
        Selezione(frm, Cli1, Cli1)
        frm.tlbStampa.PerformClick()
        Dim stampe() As String = Directory.GetFiles(strPrint, "BSMGSCHC*")
        Assert.Single(stampe)
        Dim strTesto As String = File.ReadAllText(stampe(0))
        Assert.Contains("Rows of keymag: 3", strTesto)
        Assert.Contains(Cli1.ToString, strTesto)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>F5 on the reason: the one picked in the zoom is validated as one typed, so its description shows.</summary>
  <Fact>
  Public Sub EdCausa_SceltaConF5_MostraLaDescrizione()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM tabcaum WHERE codditt = 'DEMO' AND tb_codcaum = 9176")
    oCld.Execute("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_causec, tb_esist, tb_tipcaum, tb_testci, tb_codcacadd, tb_codcacalv) VALUES ('DEMO', 9176, 'Causale schede zoom', 0, -1, 'S', 'N', 0, 0)")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMMGSCHC, host)
      Try
        Using z As New SceltaDaZoom("tb_codcaum", "9176")
          Digita(frm.edCausa, "")
          PremiTasto(frm.edCausa, Keys.F5)
        End Using
        Assert.Equal("9176", frm.edCausa.Text)
        Assert.Equal("Causale schede zoom", frm.lbDescausa.Text)
        Assert.Empty(op.lstRisposte)
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabcaum WHERE codditt = 'DEMO' AND tb_codcaum = 9176")
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' F5 on the "from" value of a head filter on a field that is no table's code (testmag.tm_serie): the zoom (ZOOMHLVL)
  ''' lists the field's values, each once; the one picked is the filter's value.
  ''' </summary>
  <Fact>
  Public Sub FiltroTestata_F5_ValoriDelCampo()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMMGSCHC, host)
      Try
        ' The filter's field, as the user picks it in the list of the head's fields.
        DirectCast(frm.dsTestata, DataSet).Tables("FILTRI1").Rows(0)!xx_nome = NTSCStr(DirectCast(frm.dttCampi, DataTable).Select("cb_nomcampo = 'testmag.tm_serie'")(0)!cb_nomcampo)
        frm.tsSchc.SelectedTabPage = frm.tsSchc2
        Application.DoEvents()
        Dim grid As DataGridView = frm.grTestata
        grid.Focus()
        grid.CurrentCell = grid.Rows(0).Cells(grid.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.Name = "xx_valoreda" OrElse c.DataPropertyName = "xx_valoreda").Index)
        Application.DoEvents()
        Using z As New SceltaDaZoom("tm_serie", "Z")
          frm.tlbZoom.PerformClick()
          Assert.Equal(1, z.lstCodici.FindAll(Function(c) c = "Z").Count)
        End Using
        Assert.Equal("Z", NTSCStr(DirectCast(frm.dsTestata, DataSet).Tables("FILTRI1").Rows(0)!xx_valoreda))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' "Dalla data" 870002, then Stampa a video: the box refuses the date ("Data non valida") and puts back its
  ''' last valid one, which the print reads (it read the text: "String was not recognized as a valid DateTime.").
  ''' </summary>
  <Fact>
  Public Sub DallaDataIllegibile_StampaAVideo_RiprendeLUltimaValida()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMMGSCHC, host)
      Try
        Selezione(frm, Cli1, Cli1)
        frm.edDadata.Focus()
        frm.edDadata.SelectAll()
        Digita(frm.edDadata, "870002")
        frm.tlbStampaVideo.PerformClick()
        Assert.Contains(op.lstTesti, Function(s) s.Contains("Data non valida"))
        Assert.DoesNotContain(op.lstTesti, Function(s) s.Contains("DateTime"))
        Assert.Equal("01/01/2024", frm.edDadata.Text)
      Finally
        For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Name = "frmPreview").ToList
          f.Dispose()
        Next
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>"Alla data" before "Dalla data" in the current year: it is set back so that the range holds.</summary>
  <Fact>
  Public Sub AllaDataPrimaDellaDallaData_IntervalloRimessoInOrdine()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMMGSCHC, host)
      Try
        frm.edDadata.Text = "01/06/" & Now.Year
        frm.edAldata.Text = "01/02/" & Now.Year
        frm.edAldata_Validated(frm.edAldata, EventArgs.Empty)
        Assert.True(NTSCDate(frm.edAldata.Text) >= NTSCDate(frm.edDadata.Text), frm.edAldata.Text)
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub
End Class
