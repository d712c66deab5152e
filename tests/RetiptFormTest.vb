Imports Xunit

''' <summary>
''' 135: the card types window FRMRETIPT (BNRETIPT) on CLERETIPT (243). Its module is not in the
''' licence, so CLE__APP.CanExecute stops RunChild; the test opens it behind that check, created and
''' Init'ed as RunChild does next, inside a panel of a host window.
''' </summary>
Public Class RetiptFormTest
  Private Function Apri(ByRef host As Form) As Object
    Return ApriDietroLicenza(New FRMRETIPT, host)
  End Function

  <Fact>
  Public Sub TlbSalva_NuovoTipoTessera_InTabrett()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.Execute("DELETE FROM tabrett WHERE codditt = 'DEMO' AND tb_codrett = 9135")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        frm.tlbNuovo.PerformClick()
        Dim drv As DataRowView = DirectCast(frm.dcTipt.Current, DataRowView)
        drv("tb_codrett") = 9135
        drv("tb_desrett") = "Tessera dalla form"
        drv("tb_tipo") = "S"
        drv.EndEdit()
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT tb_desrett FROM tabrett WHERE codditt = 'DEMO' AND tb_codrett = 9135")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("Tessera dalla form", NTSCStr(dtt.Rows(0)!tb_desrett))
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabrett WHERE codditt = 'DEMO' AND tb_codrett = 9135")
      End Try
    End Using
  End Sub
  ''' <summary>The type picked in the grid's combo ("Card") is written as its code, which the one-letter column takes.</summary>
  <Fact>
  Public Sub GrigliaTipologia_Card_ScriveIlCodice()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.Execute("DELETE FROM tabrett WHERE codditt = 'DEMO' AND tb_codrett = 9136")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        frm.tlbNuovo.PerformClick()
        Dim grid As DataGridView = frm.grTipt
        Dim nRiga As Integer = frm.grvTipt.FocusedRowHandle
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleTipt, CLERETIPT).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Assert.True(ScriviCella(grid, nRiga, "tb_codrett", "9136"))
        Assert.True(ScriviCella(grid, nRiga, "tb_desrett", "Tessera card"))
        Assert.True(ScriviCella(grid, nRiga, "tb_tipo", "Card"))
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT tb_tipo FROM tabrett WHERE codditt = 'DEMO' AND tb_codrett = 9136")
        Assert.True(dtt.Rows.Count = 1, String.Join("|", lstMsg) & "|" & NTSCStr(frm.dcTipt.Current("tb_tipo")) & "|" & NTSCStr(frm.dcTipt.Current("tb_codrett")))
        Assert.Equal("C", NTSCStr(dtt.Rows(0)!tb_tipo))
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabrett WHERE codditt = 'DEMO' AND tb_codrett = 9136")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' F5 (Zoom) in the Promozione cell of the links grid's empty new row: the promotion picked in the zoom goes into a new
  ''' row, as a code typed there does, and Salva writes the link.
  ''' </summary>
  <Fact>
  Public Sub GrigliaPromozioni_ZoomSullaRigaNuova_ScriveIlCodice()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Dim Pulisci As Action = Sub()
                              oCld.Execute("DELETE FROM relinkpt WHERE codditt = 'DEMO' AND rel_codrett = 9137")
                              oCld.Execute("DELETE FROM tabrett WHERE codditt = 'DEMO' AND tb_codrett = 9137")
                              oCld.Execute("DELETE FROM tabrepr WHERE codditt = 'DEMO' AND tb_codrepr = 9137")
                            End Sub
    Pulisci()
    oCld.Execute("INSERT INTO tabrett (codditt, tb_codrett, tb_desrett, tb_tipo) VALUES ('DEMO', 9137, 'Tessera promo', 'S')")
    oCld.Execute("INSERT INTO tabrepr (codditt, tb_codrepr, tb_desrepr, tb_tipopr) VALUES ('DEMO', 9137, 'Promo 9137', 'S')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim gridTipt As DataGridView = frm.grTipt
        Dim nRiga As Integer = gridTipt.Rows.Cast(Of DataGridViewRow).First(Function(r) NTSCInt(r.Cells("tb_codrett").Value) = 9137).Index
        gridTipt.Focus()
        gridTipt.CurrentCell = gridTipt.Rows(nRiga).Cells("tb_desrett")
        Application.DoEvents()
        Dim grid As DataGridView = frm.grLink
        Assert.True(grid.Enabled)
        grid.Focus()
        grid.CurrentCell = grid.Rows(grid.NewRowIndex).Cells("rel_codrepr")
        Application.DoEvents()
        Using z As New SceltaDaZoom("tb_codrepr", "9137")
          frm.tlbZoom.PerformClick()
        End Using
        Application.DoEvents()
        Assert.Equal(9137, NTSCInt(frm.grvLink.GetFocusedRowCellValue("rel_codrepr")))
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT rel_codrepr FROM relinkpt WHERE codditt = 'DEMO' AND rel_codrett = 9137")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(9137, NTSCInt(dtt.Rows(0)!rel_codrepr))
      Finally
        ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A type changed and saved, a new one saved, then a second one with its code: Salva refuses it, and Ripristina (Yes)
  ''' takes away the refused row the grid shows, not another: the table holds the saved type only, nothing left to save.
  ''' </summary>
  <Fact>
  Public Sub TlbRipristina_DopoUnSalva_TogliLaRigaRifiutata()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.Execute("DELETE FROM tabrett WHERE codditt = 'DEMO' AND tb_codrett IN (9137, 9138)")
    oCld.Execute("INSERT INTO tabrett (codditt, tb_codrett, tb_desrett, tb_tipo, tb_prepagata, tb_sologpv) VALUES ('DEMO', 9138, 'Tessera esistente', 'S', 'N', 'S')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim grid As DataGridView = frm.grTipt
        frm.dcTipt.Position = frm.dcTipt.Find("tb_codrett", 9138)
        Assert.True(ScriviCella(grid, frm.dcTipt.Position, "tb_desrett", "Tessera esistente cambiata"))
        frm.tlbSalva.PerformClick()
        For Each strDes As String In New String() {"Tessera salvata", "Tessera doppia"}
          frm.tlbNuovo.PerformClick()
          Dim nRiga As Integer = frm.grvTipt.FocusedRowHandle
          Assert.True(ScriviCella(grid, nRiga, "tb_codrett", "9137"))
          Assert.True(ScriviCella(grid, nRiga, "tb_desrett", strDes))
          Assert.True(ScriviCella(grid, nRiga, "tb_tipo", "Card"))
          frm.tlbSalva.PerformClick()
        Next
        Assert.Contains(op.lstTesti, Function(s) s.Contains("Esiste già un tipo tessera con lo stesso codice"))
        Dim dtt As DataTable = frm.dsTipt.Tables("TABRETT")
        frm.tlbRipristina.PerformClick()
        Application.DoEvents()
        Assert.Equal(New String() {"Tessera salvata"}, dtt.Select("tb_codrett = 9137").Select(Function(r) NTSCStr(r!tb_desrett)).ToArray)
        Assert.Null(dtt.GetChanges)
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabrett WHERE codditt = 'DEMO' AND tb_codrett IN (9137, 9138)")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Esci on the window just opened on an empty table, as the menu opens it and as F9 on a card type's code does (NUOV;,
  ''' an untouched blank row): no question, the window closes and nothing is written.
  ''' </summary>
  <Fact>
  Public Sub TlbEsci_AppenaAperta_NessunaDomanda()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.Execute("DELETE FROM tabrett WHERE codditt = 'DEMO'")
    For Each strParam As String In New String() {"", "NUOV;"}
      Dim host As Form = Nothing
      Using op As New OperatoreCheRisponde
        Dim frm As Object = ApriDietroLicenza(New FRMRETIPT, host, If(strParam = "", Nothing, New CLE__CLDP With {.strParam = strParam}))
        Try
          DirectCast(frm.grTipt, DataGridView).Focus()
          Application.DoEvents()
          frm.tlbEsci.PerformClick()
          Application.DoEvents()
          Assert.Empty(op.lstTesti)
          Assert.True(DirectCast(frm, Form).IsDisposed OrElse Not DirectCast(frm, Form).Visible)
          Assert.Equal(0, oCld.OpenRecordset("SELECT * FROM tabrett WHERE codditt = 'DEMO'").Rows.Count)
        Finally
          ChiudiForm(frm, host)
        End Try
      End Using
    Next
  End Sub
End Class
