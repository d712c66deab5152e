Imports Xunit

''' <summary>
''' 084: the service contracts window FRMCSGSCO (BNCSGSCO) on CLECSGSCO (137) and CLDCSGSCO (020),
''' with its number dialog FRMCSSECO. The contracts module is not among the demo licence's, so the
''' window is opened behind CLE__APP.CanExecute, created and Init'ed as RunChild does next.
''' </summary>
Public Class GscoFormTest
  Private Const Conto As Integer = 90608401
  Private Const Numcontr As Integer = 906084
  Private Const Tipo As Integer = 9084

  ''' <summary>The application as the start (259) sets it: the report folder program folder &amp; "\Rpt", beside which the Word entity looks for its images.</summary>
  Private Function App() As CLE__APP
    Dim oApp As CLE__APP = NuovaApp()
    Dim s As Dictionary(Of String, String) = Settings()
    Dim strTmp As String = IO.Path.Combine(IO.Path.GetTempPath, "sytavan")
    oApp.InitVarGlobali(strTmp, "", s("DB_HOST"), strTmp & "\Rpt", strTmp,
                        "", "", "", "", "", "SQLServer7",
                        "", "", "", "", "", "",
                        "", "", "", "SQLOLEDB", Connessione(), "", False,
                        strTmp, strTmp, strTmp, s("DB_NAME"))
    oApp.Batch = False
    Return oApp
  End Function

  Private Function Apri(ByRef host As Form) As FRMCSGSCO
    Dim oMenu As New CLE__MENU
    oMenu.Init(App())
    Dim frm As New FRMCSGSCO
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
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES ('DEMO', @p0, 'C', 'Cliente contratti')", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("INSERT INTO tabnntc (codditt, tb_codnntc, tb_desnntc, tb_clifor, tb_gescontat, tb_durata, tb_fatratei, tb_tpdetcan) VALUES ('DEMO', @p0, 'Assistenza prova', 'C', 'N', 'A', 'N', 'S')", CLE__APP.DBTIPO.DBAZI, Tipo)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM nncontras WHERE codditt = 'DEMO' AND nnc_numcontr = @p0", CLE__APP.DBTIPO.DBAZI, Numcontr)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.ExecutePar("DELETE FROM tabnntc WHERE codditt = 'DEMO' AND tb_codnntc = @p0", CLE__APP.DBTIPO.DBAZI, Tipo)
  End Sub

  ''' <summary>Answers the number dialog (FRMCSSECO) that a new contract opens: the number nNum, then Ok.</summary>
  Private Class Numeratore
    Implements IDisposable
    Private WithEvents tmr As New Timer With {.Interval = 100}
    Private ReadOnly nNum As Integer
    Public Sub New(ByVal n As Integer)
      nNum = n
      tmr.Start()
    End Sub
    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      For Each f As Form In Application.OpenForms
        If TypeOf f Is FRMCSSECO AndAlso f.Visible Then
          Dim frmSeco As FRMCSSECO = DirectCast(f, FRMCSSECO)
          frmSeco.edNumcontr.Text = nNum.ToString
          frmSeco.cmdOk.PerformClick()
          Exit For
        End If
      Next
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Stop()
      tmr.Dispose()
    End Sub
  End Class

  ''' <summary>A new contract from the toolbar: its number from the dialog, then the customer and the type.</summary>
  Private Sub NuovoContratto(ByVal frm As FRMCSGSCO, ByVal lConto As Integer, ByVal nTipo As Integer)
    Using New Numeratore(Numcontr)
      frm.tlbNuovo.PerformClick()
    End Using
    Dim dtr As DataRow = frm.dsGsco.Tables("NNCONTRAS").Rows(0)
    Assert.Equal(Numcontr, NTSCInt(dtr!nnc_numcontr))
    dtr!nnc_conto = lConto
    dtr!nnc_codnntc = nTipo
    frm.tlbSalva.PerformClick()
  End Sub

  <Fact>
  Public Sub TlbSalva_NuovoContratto_EInNncontras()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMCSGSCO = Apri(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler frm.oCleGsco.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
        NuovoContratto(frm, Conto, Tipo)
        Assert.True(lstMsg.Count = 0, String.Join("|", lstMsg))
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT nnc_conto, nnc_codnntc, nnc_clifor, nnc_ncontrpr FROM nncontras WHERE codditt = 'DEMO' AND nnc_numcontr = @p0", CLE__APP.DBTIPO.DBAZI, Numcontr)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(Conto, NTSCInt(dtt.Rows(0)!nnc_conto))
        Assert.Equal(Tipo, NTSCInt(dtt.Rows(0)!nnc_codnntc))
        ' The save takes the customer/supplier side from the contract type.
        Assert.Equal("C", NTSCStr(dtt.Rows(0)!nnc_clifor))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>TestPreSalva: a contract with no customer is refused (the account is required) and not written.</summary>
  <Fact>
  Public Sub TlbSalva_SenzaConto_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMCSGSCO = Apri(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler frm.oCleGsco.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
        NuovoContratto(frm, 0, Tipo)
        Assert.Contains("Conto obbligatorio", lstMsg)
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT nnc_numcontr FROM nncontras WHERE codditt = 'DEMO' AND nnc_numcontr = @p0", CLE__APP.DBTIPO.DBAZI, Numcontr).Rows.Count)
      Finally
        frm.dsGsco.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>TestPreSalva: a suppliers' contract type on a customer is refused and not written.</summary>
  <Fact>
  Public Sub TlbSalva_TipoFornitoriSuCliente_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("UPDATE tabnntc SET tb_clifor = 'F' WHERE codditt = 'DEMO' AND tb_codnntc = @p0", CLE__APP.DBTIPO.DBAZI, Tipo)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMCSGSCO = Apri(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler frm.oCleGsco.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
        NuovoContratto(frm, Conto, Tipo)
        Assert.Contains(lstMsg, Function(m) m.Contains("'Clienti'") AndAlso m.Contains("'Fornitori'"))
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT nnc_numcontr FROM nncontras WHERE codditt = 'DEMO' AND nnc_numcontr = @p0", CLE__APP.DBTIPO.DBAZI, Numcontr).Rows.Count)
      Finally
        frm.dsGsco.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
  ''' <summary>
  ''' A saved contract (its bank left blank) reopened from the toolbar, its number given in the dialog: it loads with
  ''' no error (the blank CAB's lookup read a table "cab" that isn't there: 42P01).
  ''' </summary>
  <Fact>
  Public Sub TlbApri_ContrattoSalvato_SiRiapre()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMCSGSCO = Apri(host)
      Try
        NuovoContratto(frm, Conto, Tipo)
        Using New Numeratore(Numcontr)
          frm.tlbApri.PerformClick()
        End Using
        Assert.DoesNotContain(op.lstTesti, Function(t) t.Contains("does not exist"))
        Assert.Equal(Conto, NTSCInt(frm.dsGsco.Tables("NNCONTRAS").Rows(0)!nnc_conto))
        Assert.True(frm.tlbSalva.Enabled)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A new contract billed by quarters (rates "S", period "T") for three periods from 15 May: its final expiry is the end of
  ''' the third quarter, 31 December (not 30 December, the day that 30 June carried over).
  ''' </summary>
  <Fact>
  Public Sub NuovoContratto_TreTrimestriDaMaggio_ScadeIl31Dicembre()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMCSGSCO = Apri(host)
      Try
        Using New Numeratore(Numcontr)
          frm.tlbNuovo.PerformClick()
        End Using
        Dim dtr As DataRow = frm.dsGsco.Tables("NNCONTRAS").Rows(0)
        dtr!nnc_fatratei = "S"
        dtr!nnc_durata = "T"
        dtr!nnc_duranni = 3
        dtr!nnc_datastip = New Date(2026, 5, 15)
        Assert.Equal(New Date(2026, 12, 31), NTSCDate(dtr!nnc_datascan))
      Finally
        frm.dsGsco.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
