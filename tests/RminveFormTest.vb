Imports Xunit

''' <summary>180: the stock-count lists window FRMRMINVE (BNRMINVE) on CLERMINVE (242) and CLDRMINVE (630), opened behind the licence check (the demo licence lacks its module).</summary>
Public Class RminveFormTest
  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_gestubi, tb_gestmat, tb_gestlot, tb_dubicaz) VALUES ('DEMO', 9630, 'Mag Z630', 'N', 'N', 'N', '')")
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_unmis2, ar_confez2, ar_tipoopz, ar_gesubic, ar_gesfasi, ar_codtagl, ar_gescomm, ar_geslotti, ar_gestmatr, ar_ultfase, ar_conver) VALUES " & _
                 "('DEMO', 'Z630ART', 'Articolo Z630', 'PZ', '', '', ' ', 'N', 'N', 0, 'N', 'N', 'N', 0, 1), ('DEMO', 'Z630KIT', 'Kit Z630', 'PZ', '', '', 'K', 'N', 'N', 0, 'N', 'N', 'N', 0, 1)")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM listsar WHERE codditt = 'DEMO' AND lsa_codlsar IN (SELECT tb_codlsar FROM tablsar WHERE codditt = 'DEMO' AND tb_deslsar = 'Lista Z630')")
    oCld.Execute("DELETE FROM tablsar WHERE codditt = 'DEMO' AND tb_deslsar = 'Lista Z630'")
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart IN ('Z630ART', 'Z630KIT')")
    oCld.Execute("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 9630")
  End Sub

  ''' <summary>A new list on warehouse 9630 from the start panel, then the article scanned and its quantity typed.</summary>
  Private Sub NuovaListaELettura(ByVal frm As Object, ByVal strArt As String)
    frm.ckChiediQta.Checked = True
    frm.cmdNuovo_Click(frm.cmdNuovo, EventArgs.Empty)
    frm.edTitoloLista.Text = "Lista Z630"
    frm.edMaga.Text = "9630"
    frm.cmdConfermaNuovo_Click(frm.cmdConfermaNuovo, EventArgs.Empty)
    frm.edArtico.Text = strArt
    frm.edArtico_KeyDown(frm.edArtico, New KeyEventArgs(Keys.Enter))
  End Sub

  <Fact>
  Public Sub Lettura_Sospendi_RigaContataInListsar()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      ' The demo licence lacks the window's module: the start refuses it, so it is opened behind the check.
      Dim strErr As String = ""
      Assert.False(NuovaApp().CanExecute(New FRMRMINVE, "FRMRMINVE", strErr))
      Dim frm As Object = ApriDietroLicenza(New FRMRMINVE, host)
      Try
        NuovaListaELettura(frm, "Z630ART")
        frm.cbUm.SelectedValue = "PZ"
        frm.edQta.Text = "3"
        frm.edQta_KeyDown(frm.edQta, New KeyEventArgs(Keys.Enter))
        frm.cmdSospendi_Click(frm.cmdSospendi, EventArgs.Empty)
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT tb_status, tb_codmagap, lsa_codart, lsa_esist FROM tablsar INNER JOIN listsar ON listsar.codditt = tablsar.codditt AND lsa_codlsar = tb_codlsar " & _
                                                  "WHERE tablsar.codditt = 'DEMO' AND tb_deslsar = 'Lista Z630'")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("S", NTSCStr(dtt.Rows(0)!tb_status))
        Assert.Equal(9630, NTSCInt(dtt.Rows(0)!tb_codmagap))
        Assert.Equal("Z630ART", NTSCStr(dtt.Rows(0)!lsa_codart))
        Assert.Equal(3D, NTSCDec(dtt.Rows(0)!lsa_esist))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub Lettura_ArticoloNonReale_Rifiutato()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMRMINVE, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleInve, CLERMINVE).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        NuovaListaELettura(frm, "Z630KIT")
        Assert.Contains(lstMsg, Function(s) s.Contains("non reali"))
        Assert.Equal(0, DirectCast(frm.dsInve, DataSet).Tables("LISTSAR").Rows.Count)
        frm.cmdSospendi_Click(frm.cmdSospendi, EventArgs.Empty)
        Assert.Equal(0, oCld.OpenRecordset("SELECT lsa_riga FROM listsar INNER JOIN tablsar ON listsar.codditt = tablsar.codditt AND lsa_codlsar = tb_codlsar WHERE tablsar.codditt = 'DEMO' AND tb_deslsar = 'Lista Z630'").Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Nuovo, the warehouse the combo shows by itself confirmed as it is: the list is made on that warehouse.</summary>
  <Fact>
  Public Sub Nuovo_MagazzinoMostratoDalCombo_ListaSuQuelMagazzino()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMRMINVE, host)
      Try
        frm.cmdNuovo.PerformClick()
        Application.DoEvents()
        frm.edTitoloLista.Text = "Lista Z630"
        Dim nMaga As Integer = NTSCInt(frm.cbMaga.SelectedValue)
        Assert.NotEqual(0, nMaga)
        frm.cmdConfermaNuovo.PerformClick()
        Application.DoEvents()
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT tb_codmagap FROM tablsar WHERE codditt = 'DEMO' AND tb_deslsar = 'Lista Z630'")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(nMaga, NTSCInt(dtt.Rows(0)!tb_codmagap))
        Assert.Empty(op.lstRisposte)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Spezza, a quantity below one typed with a comma (0,4 of the 3 counted): the row is split in two, 2.6 and 0.4.</summary>
  <Fact>
  Public Sub Spezza_QuantitaSottoUno_RigaDivisa()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               Dim ed As TextBox = f.Controls.OfType(Of TextBox).FirstOrDefault
                               If f.Modal AndAlso ed IsNot Nothing Then
                                 ed.Text = "0,4"
                                 f.DialogResult = DialogResult.OK
                                 Exit For
                               End If
                             Next
                           End Sub
      Dim frm As Object = ApriDietroLicenza(New FRMRMINVE, host)
      Try
        NuovaListaELettura(frm, "Z630ART")
        frm.cbUm.SelectedValue = "PZ"
        frm.edQta.Text = "3"
        frm.edQta_KeyDown(frm.edQta, New KeyEventArgs(Keys.Enter))
        tmr.Start()
        frm.cmdSpezza_Click(frm.cmdSpezza, EventArgs.Empty)
        tmr.Stop()
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT lsa_esist FROM listsar INNER JOIN tablsar ON listsar.codditt = tablsar.codditt AND lsa_codlsar = tb_codlsar " & _
                                                  "WHERE tablsar.codditt = 'DEMO' AND tb_deslsar = 'Lista Z630' ORDER BY lsa_riga")
        Assert.Equal({2.6D, 0.4D}, dtt.Rows.Cast(Of DataRow).Select(Function(r) NTSCDec(r!lsa_esist)))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
