Imports Xunit

''' <summary>
''' 119: the transport charges of a carrier, FRMVESPRT (BNVESPRT), on CLEVEVETT (540) and CLDVEVETT
''' (541, spetrasp), opened as the carriers screen opens it: Init, then InitEntity with the entity
''' of the carrier.
''' </summary>
Public Class VesprtFormTest
  Private Const Vett As Integer = 9119

  Private Function Db(ByVal oApp As CLE__APP) As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(oApp)
    oCld.Execute("DELETE FROM spetrasp WHERE codditt = 'DEMO' AND st_codvett = 9119")
    oCld.Execute("DELETE FROM tabport WHERE codditt = 'DEMO' AND tb_codport IN (9119, 9120)")
    oCld.Execute("DELETE FROM tabvett WHERE codditt = 'DEMO' AND tb_codvett = 9119")
    Return oCld
  End Function

  Private Function Apri(ByVal oApp As CLE__APP, ByRef host As Form) As FRMVESPRT
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim oCle As New CLEVEVETT
    oCle.Init(oApp, Nothing, oMenu.oCleComm, "TABVETT", False, "", "")
    oCle.nCodvett = Vett
    Dim frm As New FRMVESPRT
    Assert.True(frm.Init(oMenu, Nothing, Ditta))
    frm.InitEntity(oCle)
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

  ''' <summary>Puts transport mode nPort, bracket 1 (up to 100 Kg: 12.5) and the minimum 4 in the current row and saves from the toolbar.</summary>
  Private Sub Scrivi(ByVal frm As FRMVESPRT, ByVal nPort As Integer)
    Dim drv As DataRowView = DirectCast(frm.dcSprt.Current, DataRowView)
    drv("st_codport") = nPort
    drv("st_base1") = 100
    drv("st_val1") = 12.5
    drv("st_minimo") = 4
    drv.EndEdit()
    frm.tlbSalva.PerformClick()
    Application.DoEvents()
  End Sub

  <Fact>
  Public Sub TlbSalva_NuovaSpesa_EInSpetrasp()
    Dim oApp As CLE__APP = NuovaApp()
    Dim oCld As CLD__BASE = Db(oApp)
    oCld.Execute("INSERT INTO tabport (codditt, tb_codport, tb_desport) VALUES ('DEMO', 9119, 'Porto prova 119')")
    oCld.Execute("INSERT INTO tabvett (codditt, tb_codvett, tb_desvett) VALUES ('DEMO', 9119, 'Vettore prova 119')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMVESPRT = Apri(oApp, host)
      Try
        ' No charges yet: the screen starts on a new row of the carrier, its code shown, not editable.
        Assert.Equal(1, frm.dsSprt.Tables("SPETRASP").Rows.Count)
        Assert.False(frm.edSt_codvett.Enabled)
        Scrivi(frm, 9119)
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT * FROM spetrasp WHERE codditt = 'DEMO' AND st_codvett = 9119")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(9119, NTSCInt(dtt.Rows(0)!st_codport))
        Assert.Equal(12.5D, NTSCDec(dtt.Rows(0)!st_val1))
        Assert.Equal(4D, NTSCDec(dtt.Rows(0)!st_minimo))
        Assert.Equal("P", NTSCStr(dtt.Rows(0)!st_addclie))
        Assert.Equal("Porto prova 119", NTSCStr(frm.dsSprt.Tables("SPETRASP").Rows(0)!xx_desport))
        Assert.False(frm.edSt_codport.Enabled)
      Finally
        ChiudiForm(frm, host)
        Db(oApp)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbSalva_ModalitaInesistenteVuotaOGiaPresente_NonSalva()
    Dim oApp As CLE__APP = NuovaApp()
    Dim oCld As CLD__BASE = Db(oApp)
    oCld.Execute("INSERT INTO tabport (codditt, tb_codport, tb_desport) VALUES ('DEMO', 9119, 'Porto prova 119')")
    oCld.Execute("INSERT INTO spetrasp (codditt, st_codvett, st_codport, st_addclie, st_percval, st_percvalcs) VALUES ('DEMO', 9119, 9119, 'P', 'P', 'P')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMVESPRT = Apri(oApp, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler frm.oCleVett.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        frm.tlbNuovo.PerformClick()
        Application.DoEvents()
        Assert.Equal(2, frm.dsSprt.Tables("SPETRASP").Rows.Count)
        ' A transport mode that tabport lacks is refused, and the row keeps no code.
        Scrivi(frm, 9120)
        Assert.Contains(lstMsg, Function(s) s.Contains("inesistente"))
        Assert.Contains(lstMsg, Function(s) s.Contains("obbligatorio"))
        ' The carrier has this one already.
        Scrivi(frm, 9119)
        Assert.Contains(lstMsg, Function(s) s.Contains("già presente"))
        Assert.Equal(1, oCld.OpenRecordset("SELECT st_codport FROM spetrasp WHERE codditt = 'DEMO' AND st_codvett = 9119").Rows.Count)
      Finally
        frm.dsSprt.RejectChanges()
        ChiudiForm(frm, host)
        Db(oApp)
      End Try
    End Using
  End Sub
End Class
