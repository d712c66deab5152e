Imports Xunit

''' <summary>
''' 116: the LIFO history FRMMGGSAL (BNMGGSAL) on CLEMGGSAL (415) and CLDMGGSAL (416); its article
''' dialog FRMMGCOAF is answered as the user would. Its modules (Moduli 32, ModuliExt 4096) are not
''' in the licence, so CLE__APP.CanExecute stops RunChild; the tests open it behind that check,
''' created and Init'ed as RunChild does next, inside a panel of a host window.
''' </summary>
Public Class GsalFormTest
  Private Const Articolo As String = "ZZGSAL116"

  ''' <summary>Answers FRMMGCOAF with the article and phase 0 (when no message box is open).</summary>
  Private Class SceltaArticolo
    Implements IDisposable
    Private WithEvents tmr As New Timer

    Public Sub New()
      tmr.Interval = 150
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      Dim lstForm As New List(Of Form)
      For Each f As Form In Application.OpenForms
        lstForm.Add(f)
      Next
      If lstForm.Exists(Function(f) f.GetType.Name.Contains("MessageBox")) Then Exit Sub
      For Each f As Form In lstForm
        If f.GetType.Name = "FRMMGCOAF" AndAlso f.Visible Then
          Dim dlg As Object = f
          dlg.edAl_codart.Text = Articolo
          dlg.edAl_fase.Text = "0"
          dlg.cmdOK.PerformClick()
          Exit For
        End If
      Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Stop()
      tmr.Dispose()
    End Sub
  End Class

  Private Function ApriGsal(ByRef host As Form) As Object
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim frm As New FRMMGGSAL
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
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_gesfasi) VALUES ('DEMO', @p0, 'Articolo storico LIFO', 'N')", CLE__APP.DBTIPO.DBAZI, Articolo)
    oCld.Execute("INSERT INTO tabesco (codditt, tb_codesco, tb_desesco) VALUES ('DEMO', 2091, 'Esercizio 2091')")
    oCld.Execute("INSERT INTO tabesco (codditt, tb_codesco, tb_desesco) VALUES ('DEMO', 2092, 'Esercizio 2092')")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM artlif WHERE al_codart = @p0", CLE__APP.DBTIPO.DBAZI, Articolo)
    oCld.ExecutePar("DELETE FROM artico WHERE ar_codart = @p0", CLE__APP.DBTIPO.DBAZI, Articolo)
    oCld.Execute("DELETE FROM tabesco WHERE codditt = 'DEMO' AND tb_codesco IN (2091, 2092)")
  End Sub

  ''' <summary>Fills the grid's current row with a year's closing stock and value and saves it from the toolbar.</summary>
  Private Sub Riga(ByVal frm As Object, ByVal nAnno As Integer, ByVal dEsist As Decimal, ByVal dValore As Decimal)
    Dim drv As DataRowView = DirectCast(frm.dcGsal.Current, DataRowView)
    drv("al_anno") = nAnno
    drv("al_esist") = dEsist
    drv("al_valore") = dValore
    drv("al_tipval") = "L"
    frm.tlbSalva.PerformClick()
  End Sub

  <Fact>
  Public Sub TlbNuovo_DueEsercizi_StratiCalcolati()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, dlg As New SceltaArticolo
      Dim frm As Object = ApriGsal(host)
      Try
        frm.tlbNuovo.PerformClick()
        Assert.True(frm.grGsal.Visible)
        Assert.Equal(Articolo, frm.strCodart)
        Riga(frm, 2091, 10D, 100D)
        frm.grvGsal.NTSNuovo("")
        Riga(frm, 2092, 15D, 160D)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT al_anno, al_qtadelta, al_valdelta FROM artlif WHERE codditt = 'DEMO' AND al_codart = @p0 AND al_fase = 0 ORDER BY al_anno", CLE__APP.DBTIPO.DBAZI, Articolo)
        Assert.Equal(2, dtt.Rows.Count)
        ' Each year's layer is its change of stock and value from the year before.
        Assert.Equal(10D, NTSCDec(dtt.Rows(0)!al_qtadelta))
        Assert.Equal(100D, NTSCDec(dtt.Rows(0)!al_valdelta))
        Assert.Equal(5D, NTSCDec(dtt.Rows(1)!al_qtadelta))
        Assert.Equal(60D, NTSCDec(dtt.Rows(1)!al_valdelta))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbSalva_EsercizioInesistente_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, dlg As New SceltaArticolo
      Dim frm As Object = ApriGsal(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleGsal, CLEMGGSAL).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        frm.tlbNuovo.PerformClick()
        Riga(frm, 2093, 10D, 100D)
        Assert.Contains(lstMsg, Function(s) s.Contains("2093") AndAlso s.Contains("inesistente"))
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT al_anno FROM artlif WHERE al_codart = @p0", CLE__APP.DBTIPO.DBAZI, Articolo).Rows.Count)
      Finally
        frm.dsGsal.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbNuovo_StoricoGiaPresente_Rifiutato()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO artlif (codditt, al_codart, al_fase, al_anno, al_esist, al_valore, al_qtadelta, al_valdelta, al_tipval) VALUES ('DEMO', @p0, 0, 2091, 1, 1, 1, 1, 'L')", CLE__APP.DBTIPO.DBAZI, Articolo)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, dlg As New SceltaArticolo
      Dim frm As Object = ApriGsal(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleGsal, CLEMGGSAL).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        frm.tlbNuovo.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("già presente"))
        Assert.False(frm.grGsal.Visible)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
