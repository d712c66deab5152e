Imports System.IO
Imports Xunit

''' <summary>
''' 171: the lot register FRMMGANLO (BNMGANLO) on CLEMGANLO (156) and CLDMGANLO (195), with its
''' article/lot dialog FRMMGSELO (430). Its module (Moduli 134217760) is not in the licence, so
''' CLE__APP.CanExecute stops RunChild; the tests open it behind that check, created and Init'ed as
''' RunChild does next, inside a panel of a host window.
''' </summary>
Public Class MganloFormTest
  Private Const Art As String = "ZZLOT171"

  Private Function Apri(ByRef host As Form) As Object
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim frm As Object = New FRMMGANLO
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
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_sotgru) VALUES (@p0, @p1, 'Farina lotti', 0)", CLE__APP.DBTIPO.DBAZI, Ditta, Art)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM analotti WHERE alo_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art)
    oCld.ExecutePar("DELETE FROM vallotti WHERE alv_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art)
    oCld.ExecutePar("DELETE FROM movmag WHERE mm_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art)
    oCld.ExecutePar("DELETE FROM artico WHERE ar_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art)
  End Sub

  ''' <summary>Works the dialog strClasse once, when the screen opens it (ShowDialog), and closes it if the action left it open.</summary>
  Private Class SuDialogo
    Implements IDisposable
    Private WithEvents tmr As New Timer
    Private ReadOnly strClasse As String
    Private ReadOnly azione As Action(Of Object)
    Public bAperto As Boolean = False
    Public exAzione As Exception

    Public Sub New(ByVal strNome As String, ByVal a As Action(Of Object))
      strClasse = strNome
      azione = a
      tmr.Interval = 150
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      Dim frm As Form = Nothing
      For Each f As Form In Application.OpenForms
        If f.GetType.Name = strClasse AndAlso f.Visible Then frm = f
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
      Assert.True(bAperto, strClasse & " non aperta")
      If exAzione IsNot Nothing Then Throw New Exception(strClasse & ": " & exAzione.Message, exAzione)
    End Sub
  End Class

  ''' <summary>tlbNuovo: article and lot asked in FRMMGSELO, the new row of the grid filled and saved.</summary>
  Private Sub NuovoLotto(ByVal frm As Object, ByVal strLotto As String, ByVal strDescr As String)
    Using dlg As New SuDialogo("FRMMGSELO", Sub(f)
                                              f.edCodart.Text = Art
                                              f.edLotto.Text = strLotto
                                              f.cmdOk.PerformClick()
                                              Assert.False(CBool(f.bAnnullato))
                                            End Sub)
      frm.tlbNuovo.PerformClick()
    End Using
    Dim drv As DataRowView = DirectCast(frm.dcAnlo.Current, DataRowView)
    drv("alo_descr") = strDescr
    frm.tlbSalva.PerformClick()
  End Sub

  ''' <summary>
  ''' A new lot is kept in analotti, the article's lots are listed again through tlbApri, and the
  ''' print (CLE__MENU report members, CRPE_NET, the report engine stand-in) lists the lot.
  ''' </summary>
  <Fact>
  Public Sub TlbNuovo_LottoSalvato_ApriLoElencaEStampaLo()
    Dim oCld As CLD__BASE = Dati()
    Dim strRpt As String = NuovaApp().RptDir
    Directory.CreateDirectory(strRpt)
    File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSMGANLO.RPT"), Path.Combine(strRpt, "BSMGANLO.RPT"), True)
    Dim strPrint As String = Path.Combine(strRpt, "Print")
    If Directory.Exists(strPrint) Then Directory.Delete(strPrint, True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        NuovoLotto(frm, "17", "Lotto di prova")
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT alo_lotto, alo_lottox, alo_descr, alo_dtscad FROM analotti WHERE codditt = 'DEMO' AND alo_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(17, NTSCInt(dtt.Rows(0)!alo_lotto))
        Assert.Equal("000000017", NTSCStr(dtt.Rows(0)!alo_lottox))
        Assert.Equal("Lotto di prova", NTSCStr(dtt.Rows(0)!alo_descr))
        Assert.Equal(2099, NTSCDate(dtt.Rows(0)!alo_dtscad).Year)

        ' Apri with no lot lists every lot of the article.
        Using dlg As New SuDialogo("FRMMGSELO", Sub(f)
                                                  f.edCodart.Text = Art
                                                  f.cmdOk.PerformClick()
                                                End Sub)
          frm.tlbApri.PerformClick()
        End Using
        Assert.Equal(1, CInt(frm.dsAnlo.Tables("ANALOTTI").Rows.Count))
        Assert.Contains("Farina lotti", CStr(frm.lbDescrizioneArticolo.Text))

        frm.tlbStampa.PerformClick()
        Dim files() As String = Directory.GetFiles(strPrint)
        Assert.Single(files)
        Dim strTesto As String = File.ReadAllText(files(0))
        Assert.Contains("BSMGANLO", strTesto)
        Assert.Contains(Art, strTesto)
        Assert.Contains("Lotto di prova", strTesto)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>An unknown quality parameter on the new lot: the entity refuses it (the code stays 0), the lot is saved without it.</summary>
  <Fact>
  Public Sub TlbSalva_ParametroQualitaInesistente_Rifiutato()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleAnlo, CLEMGANLO).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Using dlg As New SuDialogo("FRMMGSELO", Sub(f)
                                                  f.edCodart.Text = Art
                                                  f.edLotto.Text = "18"
                                                  f.cmdOk.PerformClick()
                                                End Sub)
          frm.tlbNuovo.PerformClick()
        End Using
        Dim drv As DataRowView = DirectCast(frm.dcAnlo.Current, DataRowView)
        drv("alo_codpqua") = 9871
        Assert.Contains(lstMsg, Function(s) s.Contains("Parametro qualità lotto inesistente"))
        Assert.Equal(0, NTSCInt(drv("alo_codpqua")))
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT alo_codpqua FROM analotti WHERE alo_codart = @p0 AND alo_lotto = 18", CLE__APP.DBTIPO.DBAZI, Art)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(0, NTSCInt(dtt.Rows(0)!alo_codpqua))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A lot of a stock movement is not deleted and keeps its analysis values; an unused lot goes with its values.</summary>
  <Fact>
  Public Sub TlbCancella_LottoUsato_LottoEValoriRestano()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO analotti (codditt, alo_codart, alo_lotto, alo_lottox, alo_descr) VALUES ('DEMO', @p0, 21, '000000021', 'Usato'), ('DEMO', @p0, 22, '000000022', 'Libero')", CLE__APP.DBTIPO.DBAZI, Art)
    oCld.ExecutePar("INSERT INTO vallotti (codditt, alv_codart, alv_lotto, alv_ncampo) VALUES ('DEMO', @p0, 21, 1), ('DEMO', @p0, 22, 1)", CLE__APP.DBTIPO.DBAZI, Art)
    oCld.ExecutePar("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_lotto) VALUES ('DEMO', 'Z', 2026, ' ', 9171, 1, @p0, 21)", CLE__APP.DBTIPO.DBAZI, Art)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Using dlg As New SuDialogo("FRMMGSELO", Sub(f)
                                                  f.edCodart.Text = Art
                                                  f.cmdOk.PerformClick()
                                                End Sub)
          frm.tlbApri.PerformClick()
        End Using
        For Each nLotto As Integer In New Integer() {22, 21}
          frm.dcAnlo.Position = frm.dcAnlo.Find("alo_lotto", nLotto)
          frm.tlbCancella.PerformClick()
        Next
        Assert.Equal({21}, oCld.OpenRecordsetPar("SELECT alo_lotto FROM analotti WHERE alo_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art).Rows.Cast(Of DataRow).Select(Function(r) NTSCInt(r!alo_lotto)))
        Assert.Equal({21}, oCld.OpenRecordsetPar("SELECT alv_lotto FROM vallotti WHERE alv_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art).Rows.Cast(Of DataRow).Select(Function(r) NTSCInt(r!alv_lotto)))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A lot already in the register: the dialog refuses it and stays open; an unknown article too.</summary>
  <Fact>
  Public Sub TlbNuovo_LottoEsistenteOArticoloInesistente_Rifiutati()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO analotti (codditt, alo_codart, alo_lotto, alo_lottox, alo_descr) VALUES ('DEMO', @p0, 19, '000000019', 'Esistente')", CLE__APP.DBTIPO.DBAZI, Art)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Using dlg As New SuDialogo("FRMMGSELO", Sub(f)
                                                  f.edCodart.Text = Art
                                                  f.edLotto.Text = "19"
                                                  f.cmdOk.PerformClick()
                                                  Assert.True(CBool(f.Visible))
                                                  f.edCodart.Text = "ZZNONCE171"
                                                  f.edLotto.Text = "20"
                                                  f.cmdOk.PerformClick()
                                                  Assert.True(CBool(f.Visible))
                                                  Assert.True(CBool(f.bAnnullato))
                                                End Sub)
          frm.tlbNuovo.PerformClick()
        End Using
        Assert.False(CBool(frm.pnGriglia.Visible))
        Assert.Equal(1, oCld.OpenRecordsetPar("SELECT alo_lotto FROM analotti WHERE alo_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art).Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
