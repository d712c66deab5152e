Imports Xunit

''' <summary>
''' 227: the warehouse cleanup window FRMMGCMMA (BNMGCMMA) on CLEMGCMMA (435) and CLDMGCMMA (094). Its modules
''' (Moduli 36, ModuliExt 4096) are not in the licence, so CLE__APP.CanExecute stops RunChild; the
''' tests open it behind that check, created and Init'ed as RunChild does next, in a host window.
''' </summary>
Public Class CmmaFormTest
  Private dtrAnaz As Object()

  Private Function Apri(ByRef host As Form) As Object
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim frm As New FRMMGCMMA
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

  ''' <summary>Three internal movement slips (Z) of series Q7: no. 1 dated before the reference date, no. 2 too but its row is
  ''' tied to work in subcontracting, no. 3 after it. The last update date of the company is 31/12/2001.</summary>
  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    Dim dtt As DataTable = oCld.OpenRecordset("SELECT tb_dtulap, tb_dtulst FROM tabanaz WHERE codditt = 'DEMO'")
    dtrAnaz = dtt.Rows(0).ItemArray
    oCld.Execute("UPDATE tabanaz SET tb_dtulap = '2001-12-31', tb_dtulst = NULL WHERE codditt = 'DEMO'")
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_gestmatr) VALUES ('DEMO', 'ZZCMMA1', 'N')")
    Dim dtDate() As Date = {New Date(2001, 1, 15), New Date(2001, 1, 16), New Date(2001, 2, 15)}
    For n As Integer = 1 To 3
      oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc) VALUES ('DEMO', 'Z', 2001, 'Q7', @p0, @p1)", CLE__APP.DBTIPO.DBAZI, n, dtDate(n - 1))
      oCld.ExecutePar("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_quant, mm_clnum, mm_cvnum) VALUES ('DEMO', 'Z', 2001, 'Q7', @p0, 1, 'ZZCMMA1', 4, @p1, 0)", CLE__APP.DBTIPO.DBAZI, n, If(n = 2, 5, 0))
    Next
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_serie = 'Q7' AND mm_anno = 2001")
    oCld.Execute("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_serie = 'Q7' AND tm_anno = 2001")
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'ZZCMMA1'")
    If dtrAnaz IsNot Nothing Then
      oCld.ExecutePar("UPDATE tabanaz SET tb_dtulap = @p0, tb_dtulst = @p1 WHERE codditt = 'DEMO'", DBTIPO.DBAZI, dtrAnaz(0), dtrAnaz(1))
    End If
  End Sub

  Private Function Documenti(ByVal oCld As CLD__BASE) As String
    Dim s As String = ""
    For Each dtr As DataRow In oCld.OpenRecordset("SELECT tm_numdoc FROM testmag WHERE codditt = 'DEMO' AND tm_serie = 'Q7' AND tm_anno = 2001 ORDER BY tm_numdoc").Rows
      s &= NTSCStr(dtr!tm_numdoc)
    Next
    Return s
  End Function

  ''' <summary>Sets the window and presses Esegui; returns the entity's messages.</summary>
  Private Sub Deseleziona(ByVal ctl As Control)
    For Each c As Control In ctl.Controls
      If TypeOf c Is NTSCheckBox Then DirectCast(c, NTSCheckBox).Checked = False
      Deseleziona(c)
    Next
  End Sub

  Private Function Esegui(ByVal frm As Object, ByVal bBolle As Boolean, ByVal strDatrif As String) As List(Of String)
    Dim lstMsg As New List(Of String)
    AddHandler DirectCast(frm.oCleCmma, CLEMGCMMA).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Assert.Equal("31/12/2001", CStr(frm.lbDatagg.Text))
    Deseleziona(DirectCast(frm, Control)) ' the window ticks every type: only the one named stays
    frm.ckBolmoi.Checked = bBolle
    frm.edDatrif.Text = strDatrif
    frm.tlbEsegui.PerformClick()
    Application.DoEvents()
    Return lstMsg
  End Function

  <Fact>
  Public Sub TlbEsegui_BolleFinoAllaData_CancellateEDataInAnagrafica()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As List(Of String) = Esegui(frm, True, "20/01/2001")
        ' No. 1 goes with its row; no. 2 (subcontracting) and no. 3 (later) stay.
        Assert.Equal("23", Documenti(oCld))
        Assert.Equal(0, oCld.OpenRecordset("SELECT mm_riga FROM movmag WHERE codditt = 'DEMO' AND mm_serie = 'Q7' AND mm_numdoc = 1").Rows.Count)
        Assert.Contains(lstMsg, Function(s) s.Contains("conto lavoro"))
        Assert.Equal(New Date(2001, 1, 20), CDate(oCld.OpenRecordset("SELECT tb_dtulst FROM tabanaz WHERE codditt = 'DEMO'").Rows(0)!tb_dtulst))
        Assert.True(CBool(frm.tlbEsegui.Enabled))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbEsegui_SenzaData_NonCancella()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As List(Of String) = Esegui(frm, True, "")
        Assert.Contains(lstMsg, Function(s) s.Contains("data di riferimento"))
        Assert.Equal("123", Documenti(oCld))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbEsegui_NessunTipoDocumento_NonCancella()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As List(Of String) = Esegui(frm, False, "20/01/2001")
        Assert.Contains(lstMsg, Function(s) s.Contains("almeno un tipo"))
        Assert.Equal("123", Documenti(oCld))
        Assert.True(IsDBNull(oCld.OpenRecordset("SELECT tb_dtulst FROM tabanaz WHERE codditt = 'DEMO'").Rows(0)!tb_dtulst))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
