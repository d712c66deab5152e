Imports Xunit

''' <summary>FRMDBSTDB (behind the licence check, as DbstdbFormTest opens it): the quantities by size window FRMDBDQTA of a sizes article.</summary>
Public Class DbstdbTaglieTest
  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'ZZ136TG'")
    oCld.Execute("DELETE FROM tabtagl WHERE codditt = 'DEMO' AND tb_codtagl = 9136")
  End Sub

  ''' <summary>
  ''' A size table S/M/L: the window shows its captions and name, the quantity goes to the first size
  ''' and comes back to the screen when the window closes.
  ''' </summary>
  <Fact>
  Public Sub CmdTaglie_MostraLeTaglieDellaScalaEDaLaQuantitaAllaPrima()
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO tabtagl (codditt, tb_codtagl, tb_destagl, tb_dest01, tb_dest02, tb_dest03) VALUES ('DEMO', 9136, 'Scala ZZ', 'S', 'M', 'L')")
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_gesfasi, ar_codtagl, ar_perqta, ar_tipoopz, ar_ultfase) " &
                 "VALUES ('DEMO', 'ZZ136TG', 'Articolo a taglie', 'PZ', 'N', 9136, 1, ' ', 0)")
    Dim strVisto As String = Nothing
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      ' The window, once shown, is read and closed as the operator leaving it.
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               Dim dqta As FRMDBDQTA = TryCast(f, FRMDBDQTA)
                               If dqta IsNot Nothing AndAlso dqta.Visible AndAlso strVisto Is Nothing Then
                                 strVisto = dqta.lbDest01.Text & dqta.lbDest02.Text & dqta.lbDest03.Text & "|" & CInt(NTSCDec(dqta.edQuant01.Text)) & "|" &
                                            dqta.lbDescr1.Text & "|" & dqta.edQuant04.Visible
                                 dqta.Close()
                                 Exit For
                               End If
                             Next
                           End Sub
      tmr.Start()
      Dim frm As FRMDBSTDB = DirectCast(ApriDietroLicenza(New FRMDBSTDB, host), FRMDBSTDB)
      Try
        Digita(frm.edDaCodart, "ZZ136TG")
        Digita(frm.edQuant, "5")
        Clicca(frm.cmdTaglie, 5)
        Assert.Empty(op.lstTesti)
        Assert.Equal("SML|5|Scala taglie: 9136 - Scala ZZ|False", strVisto)
        Assert.Equal(5D, NTSCDec(frm.edQuant.Text))
        Assert.Equal(5D, frm.oCleStdb.dQuantTaglie(0))
        Assert.Equal("S", frm.oCleStdb.strDescrTaglie(0))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
