Imports Xunit

''' <summary>
''' 183: the call selection FRMCSSELC (BNCSICHI) on 678 CLECSICHI and 677 CLDCSICHI: the test
''' creates the entity and opens the dialog the way the call entry FRMCSICHI's tlbApri does (Init,
''' InitEntity, show).
''' </summary>
Public Class CsselcDialogTest
  Private Const IDCHIA As Integer = 987651

  Private Function Apri(ByRef oCle As CLECSICHI, ByRef oCld As CLD__BASE) As FRMCSSELC
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    oCld = New CLD__BASE
    oCld.Init(oApp)
    oCld.ExecutePar("DELETE FROM nnchiam WHERE codditt = 'DEMO' AND op_codchia = @p0", CLE__APP.DBTIPO.DBAZI, IDCHIA)
    oCld.ExecutePar("INSERT INTO nnchiam (codditt, op_codchia, op_oggetto) VALUES ('DEMO', @p0, 'Stampante guasta')", CLE__APP.DBTIPO.DBAZI, IDCHIA)
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim obj As Object = Nothing
    Dim strErr As String = ""
    Assert.True(NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCSICHI", "BECSICHI", obj, strErr, False, "", ""), strErr)
    oCle = CType(obj, CLECSICHI)
    Assert.True(oCle.Init(oApp, Nothing, oMenu.oCleComm, "NNCHIAM", False, "", ""))
    Dim frm As New FRMCSSELC
    Assert.True(frm.Init(oMenu, New CLE__CLDP, Ditta))
    frm.InitEntity(oCle)
    frm.Show()
    Application.DoEvents()
    Return frm
  End Function

  <Fact>
  Public Sub CmdOk_ChiamataEsistente_ESelezionata()
    Dim oCle As CLECSICHI = Nothing
    Dim oCld As CLD__BASE = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMCSSELC = Apri(oCle, oCld)
      Try
        frm.edCodchia.Text = IDCHIA.ToString
        frm.edCodchia_Validated(frm.edCodchia, EventArgs.Empty)
        Assert.Equal("Stampante guasta", frm.lbXxcodchia.Text)
        frm.cmdOk.PerformClick()
        Assert.False(oCle.bSelcAnnullato)
        Assert.Equal(IDCHIA, oCle.lSelcCodchia)
      Finally
        frm.Dispose()
        oCld.ExecutePar("DELETE FROM nnchiam WHERE codditt = 'DEMO' AND op_codchia = @p0", CLE__APP.DBTIPO.DBAZI, IDCHIA)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub CmdOk_ChiamataInesistente_RestaAnnullata()
    Dim oCle As CLECSICHI = Nothing
    Dim oCld As CLD__BASE = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMCSSELC = Apri(oCle, oCld)
      Try
        frm.edCodchia.Text = (IDCHIA + 1).ToString
        frm.cmdOk.PerformClick()
        ' The error is shown, the ID goes back to 0 and the dialog stays open and cancelled.
        Assert.NotEmpty(op.lstRisposte)
        Assert.Equal("0", frm.edCodchia.Text)
        Assert.True(frm.Visible)
        Assert.True(oCle.bSelcAnnullato)
      Finally
        frm.Dispose()
        oCld.ExecutePar("DELETE FROM nnchiam WHERE codditt = 'DEMO' AND op_codchia = @p0", CLE__APP.DBTIPO.DBAZI, IDCHIA)
      End Try
    End Using
  End Sub
End Class
