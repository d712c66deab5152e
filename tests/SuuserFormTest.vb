Imports Xunit

''' <summary>
''' 226: the operator's card FRMSUUSER (BNSUUSER) on CLESUUSER (606), opened through RunChild with
''' the operator's name as call parameter (strPar1), as the program that shows it calls it.
''' </summary>
Public Class SuuserFormTest
  Private Const OpNome As String = "zz226"
  Private Const Cli As Integer = 917226

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO operat (opnome, oppasswd, opabil, opdatscad, opazienda, opcodling, opgruppo, opsulimiti, opsumail, opsutipouser, opdescont, opsuimage)" &
                    " VALUES (@p0, 'pw', 'S', @p1, 'sytavan', 0, 0, 'N', ' ', 'N', 'Mario Rossi', ' ')", CLE__APP.DBTIPO.DBAZI, OpNome, Date.Today.AddDays(30))
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_indir, an_cap, an_citta, an_prov, an_telef) VALUES (@p0, @p1, 'C', 'Cliente scheda', 'Via Roma 1', '00100', 'Roma', 'RM', '06123')",
                    CLE__APP.DBTIPO.DBAZI, Ditta, Cli)
    oCld.ExecutePar("INSERT INTO organig (codditt, og_progr, og_coperat, og_conto, og_descont, og_telef, og_email) VALUES (@p0, @p1, @p2, @p1, 'Mario Rossi', '06999', 'mario@cliente.it')",
                    CLE__APP.DBTIPO.DBAZI, Ditta, Cli, OpNome)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM organig WHERE codditt = @p0 AND og_progr = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Cli)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Cli)
    oCld.ExecutePar("DELETE FROM operat WHERE opnome = @p0", CLE__APP.DBTIPO.DBAZI, OpNome)
  End Sub

  ''' <summary>The card of operator strOp opened by RunChild in a panel of host; the panel (empty when the card closed itself).</summary>
  Private Function Apri(ByVal strOp As String, ByRef host As Form) As Panel
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    host = New Form
    Dim pn As New Panel With {.Dock = DockStyle.Fill}
    host.Controls.Add(pn)
    host.Show()
    Dim oPar As New CLE__CLDP
    oPar.strPar1 = strOp
    oMenu.RunChild("SytaVan", "FRMSUUSER", "", Ditta, "", "BNSUUSER", oPar, "", False, True, 0, pn)
    Application.DoEvents()
    Return pn
  End Function

  ''' <summary>The card shows the operator's entry of the organization chart with the address of the customer he belongs to.</summary>
  <Fact>
  Public Sub Apri_SchedaOperatore_ContattoEIndirizzo()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim pn As Panel = Apri(OpNome, host)
      Try
        Assert.Equal(1, pn.Controls.Count)
        Dim frm As Object = pn.Controls(0)
        Assert.Equal("Mario Rossi", NTSCStr(frm.lbXx_nome.Text))
        Assert.Equal("Cliente scheda", NTSCStr(frm.lbXx_azienda.Text))
        Assert.Equal("06999", NTSCStr(frm.lbOg_telef.Text))
        Assert.Contains("Via Roma 1", NTSCStr(frm.lbIndirizzo.Text))
        Assert.Contains("00100 Roma (RM)", NTSCStr(frm.lbIndirizzo.Text))
        frm.Close()
      Finally
        host.Close()
        host.Dispose()
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>An operator that does not exist: the entity refuses and the card closes at once.</summary>
  <Fact>
  Public Sub Apri_OperatoreInesistente_SiChiude()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim pn As Panel = Apri(OpNome & "x", host)
      Try
        Assert.Equal(0, pn.Controls.Count)
      Finally
        host.Close()
        host.Dispose()
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
