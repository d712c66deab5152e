Imports Xunit

''' <summary>
''' 164: the zoom of the order lines to fulfil FRMORHLMO (BNORHLMO) on CLEORHLMO (208) and CLDORHLMO
''' (535, BDORHLMO). The documents open it as the zoom ZOOMMOVORD with a CLE__PATB: here it is
''' Init'ed the same way and shown in a panel of a host window.
''' </summary>
Public Class OrhlmoFormTest
  Private Const Conto As Integer = 99164

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_riferim) VALUES ('DEMO', 'R', 2091, 'Z', 9164, @p0, '2091-03-01', 'RIF164')", CLE__APP.DBTIPO.DBAZI, Conto)
    oCld.Execute("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_fase, mo_quant, mo_quaeva, mo_quapre, mo_prezzo, mo_scont1, mo_flevas, mo_datcons) VALUES ('DEMO', 'R', 2091, 'Z', 9164, 1, 'ART164A', 0, 10, 4, 0, 100, 10, 'C', '2091-03-10')")
    oCld.Execute("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_fase, mo_quant, mo_quaeva, mo_quapre, mo_prezzo, mo_scont1, mo_flevas, mo_datcons) VALUES ('DEMO', 'R', 2091, 'Z', 9164, 2, 'ART164B', 0, 5, 5, 0, 20, 0, 'S', '2091-03-11')")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM movord WHERE codditt = 'DEMO' AND mo_tipork = 'R' AND mo_anno = 2091 AND mo_numord = 9164")
    oCld.Execute("DELETE FROM testord WHERE codditt = 'DEMO' AND td_tipork = 'R' AND td_anno = 2091 AND td_numord = 9164")
  End Sub

  ''' <summary>The zoom as a delivery note opens it: the customer's open order lines (nTipologia 2, a new document).</summary>
  Private Function ApriZoom(ByVal oPar As CLE__PATB, ByRef host As Form) As Object
    oPar.strTipo = "B"
    oPar.strDescr = "(td_tipork = 'R' OR td_tipork = 'X') AND td_conto = " & Conto
    oPar.lContoCF = Conto
    oPar.nTipologia = 2
    oPar.nMastro = 1
    oPar.bFlag1 = True
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim asm As Reflection.Assembly = Reflection.Assembly.LoadFrom(IO.Path.Combine(CLN__STD.DirParti(oApp.NetDir, "BNORHLMO"), "BNORHLMO.dll"))
    Dim frm As Object = Activator.CreateInstance(asm.GetType("SytaVan.FRMORHLMO"))
    Assert.True(frm.Init(oMenu, "ZOOMMOVORD", oPar, Ditta))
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

  <Fact>
  Public Sub Apertura_ElencaRigheAperte_ConfermaRestituisceLaRiga()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim oPar As New CLE__PATB
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriZoom(oPar, host)
      Try
        ' Only the open line is listed: 10 ordered, 4 fulfilled, 6 left, net price 100 - 10%.
        Dim dtt As DataTable = frm.dsHlmo.Tables("MOVORD")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("ART164A", NTSCStr(dtt.Rows(0)!mo_codart))
        Assert.Equal(6D, NTSCDec(dtt.Rows(0)!xx_qtares))
        Assert.Equal(90D, NTSCDec(dtt.Rows(0)!xx_prezzonetto))
        Assert.Equal("RIF164", NTSCStr(dtt.Rows(0)!xx_riferim))
        ' The operator fulfils 2 of it and confirms: the line goes back to the document.
        dtt.Rows(0)!xx_quadaeva = 2D
        Assert.Equal("S", NTSCStr(dtt.Rows(0)!xx_seleziona))
        frm.cmdConferma.PerformClick()
        Dim dttOut As DataTable = DirectCast(oPar.oParam, DataTable)
        Assert.Equal(1, dttOut.Rows.Count)
        Assert.Equal(2D, NTSCDec(dttOut.Rows(0)!xx_quadaeva))
        Assert.Equal("C", NTSCStr(dttOut.Rows(0)!xx_flevasdaeva))
        Assert.Equal(9164, NTSCInt(dttOut.Rows(0)!mo_numord))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub Conferma_OltreIlResiduoSenzaSaldo_NonRestituisce()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim oPar As New CLE__PATB
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriZoom(oPar, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleHlmo, CLEORHLMO).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Dim dtt As DataTable = frm.dsHlmo.Tables("MOVORD")
        dtt.Rows(0)!xx_quadaeva = 8D
        dtt.Rows(0)!xx_flevasdaeva = "C"
        frm.cmdConferma.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("saldo"))
        Assert.Null(oPar.oParam)
        ' A job order that does not exist is refused.
        lstMsg.Clear()
        Dim strDes As String = ""
        Assert.False(DirectCast(frm.oCleHlmo, CLEORHLMO).edCommeca_Validated(991640, strDes))
        Assert.Contains(lstMsg, Function(s) s.Contains("991640"))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
