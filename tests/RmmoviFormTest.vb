Imports Xunit

''' <summary>
''' 160: stock moves between locations FRMRMMOVI (BNRMMOVI) on CLERMMOVI (237) and CLDRMMOVI (612).
''' Its module is not in the licence, so CLE__APP.CanExecute stops RunChild; the tests open it
''' behind that check (ApriDietroLicenza). The operator's pending moves (movubic) load on opening.
''' </summary>
Public Class RmmoviFormTest
  Private Const Art As String = "ZZMV160"
  Private Const Id As Integer = 916001

  Private Function Dati(ByVal strIdPall As String) As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO movubic (codditt, mu_idmovub, mu_datmov, mu_opnome, mu_idpall, mu_codart, mu_unmis, mu_colli, mu_quant, mu_magaz1, mu_magaz2, mu_ubicazp, mu_flsosp)" &
                    " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, 'PZ', 2, 10, 1, 1, 'A1', 'N')", CLE__APP.DBTIPO.DBAZI, Ditta, Id, Now.Date, Operatore, strIdPall, Art)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM movubic WHERE codditt = @p0 AND mu_codart = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Art)
  End Sub

  Private Function Righe(ByVal oCld As CLD__BASE) As DataTable
    Return oCld.OpenRecordsetPar("SELECT mu_idmovub, mu_quant, mu_colli, mu_flsosp FROM movubic WHERE codditt = @p0 AND mu_codart = @p1 ORDER BY mu_idmovub",
                                 CLE__APP.DBTIPO.DBAZI, Ditta, Art)
  End Function

  ''' <summary>
  ''' The pending move is loaded; split (3 of 10 to a new move with the next id, colli in
  ''' proportion), then cmdSospendi saves the moves and marks them suspended.
  ''' </summary>
  <Fact>
  Public Sub Apri_Spezza_Sospendi()
    Dim oCld As CLD__BASE = Dati(" ")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMRMMOVI, host)
      Try
        Assert.Equal(1, CType(frm.dsMovi, DataSet).Tables("MOVUBIC").Select("mu_codart = '" & Art & "'").Length)
        ' Load's InitExt, before PassaDitta, works on the company and makes the document entity.
        Assert.NotNull(frm.oCleMovi.oCleBoll)
        Assert.True(frm.oCleMovi.Spezza(Id, 3D, frm.dsMovi))
        Assert.Equal(2, CType(frm.dsMovi, DataSet).Tables("MOVUBIC").Select("mu_codart = '" & Art & "'").Length)
        frm.cmdSospendi.PerformClick()
        Application.DoEvents()
        Dim dtt As DataTable = Righe(oCld)
        Assert.Equal(2, dtt.Rows.Count)
        Assert.Equal(7D, NTSCDec(dtt.Rows(0)("mu_quant")))
        Assert.Equal(1.4D, NTSCDec(dtt.Rows(0)("mu_colli")))
        Assert.Equal(3D, NTSCDec(dtt.Rows(1)("mu_quant")))
        Assert.True(NTSCInt(dtt.Rows(1)("mu_idmovub")) > Id)
        Assert.Equal("S", NTSCStr(dtt.Rows(0)("mu_flsosp")))
        Assert.Equal("S", NTSCStr(dtt.Rows(1)("mu_flsosp")))
      Finally
        frm.bPuoiUscire = True
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A move of a pallet (UdC) cannot be split: the form refuses it and the table stays as it was.</summary>
  <Fact>
  Public Sub Spezza_RigaDiPallet_Rifiutata()
    Dim oCld As CLD__BASE = Dati("800000916")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMRMMOVI, host)
      Try
        Dim dtt As DataTable = CType(frm.dsMovi, DataSet).Tables("MOVUBIC")
        Dim lRiga As Integer = dtt.Rows.IndexOf(dtt.Select("mu_codart = '" & Art & "'")(0))
        frm.grvMovi.FocusedRowHandle = lRiga
        Dim nRisposte As Integer = op.lstRisposte.Count
        frm.cmdSpezza_Click(frm.cmdSpezza, EventArgs.Empty)
        Application.DoEvents()
        Assert.True(op.lstRisposte.Count > nRisposte)
        dtt = Righe(oCld)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(10D, NTSCDec(dtt.Rows(0)("mu_quant")))
      Finally
        frm.bPuoiUscire = True
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Dividi on the pending move of 10, with 0.4 typed as the quantity of the new move: the move is split into 9.6 and 0.4.</summary>
  <Fact>
  Public Sub Spezza_QuantitaDecimale_Divisa()
    Dim oCld As CLD__BASE = Dati(" ")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If f.Modal AndAlso f.Controls.OfType(Of TextBox).Any Then
                                 tmr.Stop()
                                 f.Controls.OfType(Of TextBox).First.Text = "0.4"
                                 DirectCast(f.AcceptButton, Button).PerformClick()
                                 Exit For
                               End If
                             Next
                           End Sub
      Dim frm As Object = ApriDietroLicenza(New FRMRMMOVI, host)
      Try
        Dim dtt As DataTable = CType(frm.dsMovi, DataSet).Tables("MOVUBIC")
        frm.grvMovi.FocusedRowHandle = dtt.Rows.IndexOf(dtt.Select("mu_codart = '" & Art & "'")(0))
        tmr.Start()
        frm.cmdSpezza_Click(frm.cmdSpezza, EventArgs.Empty)
        Application.DoEvents()
        Dim aQuant As Decimal() = CType(frm.dsMovi, DataSet).Tables("MOVUBIC").Select("mu_codart = '" & Art & "'", "mu_quant").Select(Function(r) NTSCDec(r!mu_quant)).ToArray
        Assert.Equal(New Decimal() {0.4D, 9.6D}, aQuant)
      Finally
        frm.bPuoiUscire = True
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A source warehouse that does not exist, left (Validated): the message, and the source warehouse goes back to 0 while the destination one stays as typed.</summary>
  <Fact>
  Public Sub MagazzinoDiPartenzaInesistente_TornaAZero()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMRMMOVI, host)
      Try
        frm.edMagaDest.Text = "1"
        frm.edMagapar.Text = "9169"
        frm.edMagapar_Validated(frm.edMagapar, EventArgs.Empty)
        Assert.Contains(op.lstTesti, Function(s) s.Contains("Magazzino inesistente"))
        Assert.Equal("0", frm.edMagapar.Text)
        Assert.Equal("1", frm.edMagaDest.Text)
      Finally
        frm.bPuoiUscire = True
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The locations are worked only with the company's "Logistica estesa" module (ModuliExt 32768):
  ''' with it the location field is open and located articles are accepted; with the "Easy" bit 4096
  ''' alone they are not, and the field, closed after Load gave it the focus, passes the focus on
  ''' (a key typed there went to FRMRMMOVI_KeyDown, which sent it back to the field without end).
  ''' </summary>
  <Fact>
  Public Sub Load_UbicazioniSoloColModuloLogisticaEstesa()
    For Each nModuli As Integer In New Integer() {32768, 4096}
      Dim oApp As CLE__APP = NuovaApp()
      oApp.Batch = False
      oApp.ActKey.ModuliExtAzienda = nModuli
      Dim oMenu As New CLE__MENU
      oMenu.Init(oApp)
      Dim frm As New FRMRMMOVI
      Assert.True(frm.Init(oMenu, Nothing, Ditta))
      Dim host As New Form
      Using op As New OperatoreCheRisponde
        Try
          frm.TopLevel = False
          host.Controls.Add(frm)
          host.Show()
          frm.Show()
          Application.DoEvents()
          Assert.Equal(nModuli = 32768, frm.oCleMovi.bExtended)
          Assert.Equal(nModuli = 32768, frm.edUbicaz.Enabled)
          Assert.Equal(nModuli = 32768, frm.edUbicaz.Focused)
        Finally
          frm.bPuoiUscire = True
          ChiudiForm(frm, host)
        End Try
      End Using
    Next
  End Sub
  ''' <summary>
  ''' Picking: the article's barcode (an EAN of its barcode table) scanned into the article field, then Enter: it finds
  ''' the article, and the move takes it with the barcode and its unit.
  ''' </summary>
  <Fact>
  Public Sub Prelievo_BarcodeDellArticolo_TrovaLArticolo()
    Dim oCld As CLD__BASE = Dati(" ")
    Pulisci(oCld)
    oCld.Execute("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 9160")
    oCld.Execute("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_gestubi, tb_gestmat, tb_gestlot) VALUES ('DEMO', 9160, 'Magazzino 160', 'N', 'N', 'N')")
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_gesubic, ar_gescomm, ar_gestmatr, ar_geslotti, ar_gesfasi, ar_codtagl) VALUES ('DEMO', @p0, 'Articolo 160', 'PZ', 'N', 'N', 'N', 'N', 'N', 0)", CLE__APP.DBTIPO.DBAZI, Art)
    oCld.ExecutePar("INSERT INTO barcode (codditt, bc_code, bc_codart, bc_unmis, bc_fase, bc_tagl) VALUES ('DEMO', '8009160000013', @p0, 'PZ', 0, ' ')", CLE__APP.DBTIPO.DBAZI, Art)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMRMMOVI, host)
      Try
        frm.edMagapar.Text = "9160"
        frm.edMagaDest.Text = "9160"
        frm.cmdPrelievo.PerformClick()
        frm.edArtico.Text = "8009160000013"
        PremiTasto(frm.edArtico, Keys.Enter)
        Assert.NotEqual(Color.Red, CType(frm.lbArtico.BackColor, Color))
        Dim dtr As DataRow = CType(frm.dsMovi, DataSet).Tables("MOVUBIC").Select("mu_codart = '" & Art & "'").Single
        Assert.Equal("8009160000013", NTSCStr(dtr!mu_barcode))
        Assert.Equal("PZ", NTSCStr(dtr!mu_unmis))
      Finally
        frm.bPuoiUscire = True
        ChiudiForm(frm, host)
        Pulisci(oCld)
        oCld.Execute("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 9160")
        oCld.ExecutePar("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art)
        oCld.ExecutePar("DELETE FROM barcode WHERE codditt = 'DEMO' AND bc_codart = @p0", CLE__APP.DBTIPO.DBAZI, Art)
      End Try
    End Using
  End Sub
End Class
