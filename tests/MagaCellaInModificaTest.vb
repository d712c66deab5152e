Imports Xunit

''' <summary>
''' 124: the stores window FRMMGMAGA, opened behind the licence check as RunChild does next: a cell still in edit when
''' Salva is pressed.
''' </summary>
Public Class MagaCellaInModificaTest
  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 9126")
  End Sub

  ''' <summary>The reorder flag of a store ticked in the grid, Salva pressed without leaving the cell: asked, and saved.</summary>
  <Fact>
  Public Sub TlbSalva_PuntoRiordinoSpuntatoNellaCella_Salvato()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_flclavo, tb_appscmin) VALUES ('DEMO', 9126, 'Magazzino riordino', ' ', 'N')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMMGMAGA, host)
      Try
        Dim grid As DataGridView = frm.grMaga
        Dim nRiga As Integer = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) NTSCInt(r.Cells("tb_codmaga").Value) = 9126).Index
        grid.Focus()
        grid.CurrentCell = grid.Rows(nRiga).Cells("tb_appscmin")
        Application.DoEvents()
        PremiTasto(grid, Keys.Space)
        Assert.True(grid.IsCurrentCellInEditMode)
        frm.tlbSalva.PerformClick()
        Assert.Equal(1, op.lstRisposte.Count)
        Assert.Equal("S", NTSCStr(oCld.OpenRecordset("SELECT tb_appscmin FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 9126").Rows(0)!tb_appscmin))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
