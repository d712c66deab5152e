Imports System.IO
Imports Xunit

''' <summary>
''' 206: the cash points window FRMREPUCA (BNREPUCA) on CLEREPUCA (485) and CLDREPUCA (486), and its
''' dialog of the payment methods FRMREFILP. Their module is not in the licence, so the test opens
''' them behind CanExecute, created and Init'ed as RunChild (and the toolbar's Forme pagamento) do.
''' </summary>
Public Class RepucaFormTest
  Private Const PC As String = "ZZ206CASSA"

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO tabrere (codditt, tb_codrere, tb_desrere, tb_codstab) VALUES ('DEMO', 9206, 'Reparto 206', 0)")
    oCld.Execute("INSERT INTO tabpaga (tb_codpaga, tb_despaga, tb_tipincecr) VALUES (9206, 'Contanti 206', 'C')")
    oCld.Execute("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo) VALUES ('DEMO', 92060001, 'Cassa negozio 206', 'G')")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM tabrepc WHERE codditt = 'DEMO' AND tb_codrepc IN (@p0, 'ZZ206BIS')", CLE__APP.DBTIPO.DBAZI, PC)
    oCld.ExecutePar("DELETE FROM repcpaga WHERE codditt = 'DEMO' AND pp_codrepc = @p0", CLE__APP.DBTIPO.DBAZI, PC)
    oCld.ExecutePar("DELETE FROM movcassa WHERE codditt = 'DEMO' AND mc_codrepc = @p0", CLE__APP.DBTIPO.DBAZI, PC)
    oCld.Execute("DELETE FROM tabrere WHERE codditt = 'DEMO' AND tb_codrere = 9206")
    oCld.Execute("DELETE FROM tabpaga WHERE tb_codpaga = 9206")
    oCld.Execute("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = 92060001")
  End Sub

  Private Sub PuntoCassa(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("INSERT INTO tabrepc (codditt, tb_codrepc, tb_desrepc, tb_nomepc, tb_codrere, tb_codreec, tb_fittizio) VALUES ('DEMO', @p0, 'Cassa 206', 'ZZ206PC', 9206, 0, 'N')", CLE__APP.DBTIPO.DBAZI, PC)
  End Sub

  Private Function Messaggi(ByVal oCle As CLEREPUCA) As List(Of String)
    Dim lstMsg As New List(Of String)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Return lstMsg
  End Function

  Private Function Riga(ByVal frm As Object, ByVal strCod As String) As DataRow
    Return CType(frm.dsPuca, DataSet).Tables("TABREPC").Select("tb_codrepc = '" & strCod & "'")(0)
  End Function

  ''' <summary>"Aggiungi questo" adds this computer as a cash point; its code and department set, Salva writes it; Stampa lists it.</summary>
  <Fact>
  Public Sub TlbSalva_QuestoPcComePuntoCassa_EInTabrepc()
    Dim oCld As CLD__BASE = Dati()
    ' Another cash point in the grid (an empty grid of the stand-in makes rows of its new-row line).
    oCld.Execute("INSERT INTO tabrepc (codditt, tb_codrepc, tb_desrepc, tb_nomepc, tb_codrere, tb_codreec, tb_fittizio) VALUES ('DEMO', 'ZZ206BIS', 'Altra cassa 206', 'ZZ206PC', 9206, 0, 'N')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMREPUCA, host)
      Try
        frm.cmdAggiungi.PerformClick()
        Dim dtt As DataTable = CType(frm.dsPuca, DataSet).Tables("TABREPC")
        Dim dtr As DataRow = dtt.Rows(dtt.Rows.Count - 1)
        Assert.Equal(Environment.MachineName.ToUpper, NTSCStr(dtr!tb_nomepc))
        dtr!tb_codrepc = PC
        dtr!tb_codrere = 9206
        Assert.Equal("Reparto 206", NTSCStr(dtr!xx_codrere))
        frm.tlbSalva.PerformClick()
        Dim dttDb As DataTable = oCld.OpenRecordsetPar("SELECT tb_nomepc, tb_codrere, tb_fittizio FROM tabrepc WHERE codditt = 'DEMO' AND tb_codrepc = @p0", CLE__APP.DBTIPO.DBAZI, PC)
        Assert.Equal(1, dttDb.Rows.Count)
        Assert.Equal(Environment.MachineName.ToUpper, NTSCStr(dttDb.Rows(0)!tb_nomepc))
        Assert.Equal(9206, NTSCInt(dttDb.Rows(0)!tb_codrere))
        Assert.Equal("N", NTSCStr(dttDb.Rows(0)!tb_fittizio))
        Dim strRpt As String = NuovaApp().RptDir
        Directory.CreateDirectory(strRpt)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSREPUCA.RPT"), Path.Combine(strRpt, "BSREPUCA.RPT"), True)
        Dim strPrint As String = Path.Combine(strRpt, "Print")
        If Directory.Exists(strPrint) Then Directory.Delete(strPrint, True)
        frm.tlbStampa.PerformClick()
        Assert.Contains(PC & " | ", File.ReadAllText(Directory.GetFiles(strPrint, "BSREPUCA*").Single))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A second cash point with a code already in use is not saved.</summary>
  <Fact>
  Public Sub TlbSalva_CodiceGiaUsato_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    PuntoCassa(oCld)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMREPUCA, host)
      Try
        Dim lstMsg As List(Of String) = Messaggi(frm.oClePuca)
        frm.tlbNuovo.PerformClick()
        Dim drv As DataRowView = DirectCast(frm.dcPuca.Current, DataRowView)
        drv("tb_codrepc") = PC
        drv("tb_nomepc") = "ZZ206ALTRO"
        drv("tb_codrere") = 9206
        drv.EndEdit()
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = CType(frm.dsPuca, DataSet).Tables("TABREPC")
        Assert.Contains(lstMsg, Function(s) s.Contains("Esiste già un punto cassa"))
        Assert.Equal("ZZ206PC", NTSCStr(oCld.OpenRecordsetPar("SELECT tb_nomepc FROM tabrepc WHERE codditt = 'DEMO' AND tb_codrepc = @p0", CLE__APP.DBTIPO.DBAZI, PC).Rows(0)!tb_nomepc))
        dtt.RejectChanges()
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A cash point that cash movements name can't be deleted.</summary>
  <Fact>
  Public Sub TlbCancella_PuntoCassaUsato_NonCancella()
    Dim oCld As CLD__BASE = Dati()
    PuntoCassa(oCld)
    oCld.ExecutePar("INSERT INTO movcassa (codditt, mc_progr, mc_codrepc, mc_datmov, mc_oramovi, mc_causale, mc_importo, mc_idchiusura) VALUES ('DEMO', 920601, @p0, @p1, 900, 'V', 50, 0)", CLE__APP.DBTIPO.DBAZI, PC, Today)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMREPUCA, host)
      Try
        Dim lstMsg As List(Of String) = Messaggi(frm.oClePuca)
        Dim dc As BindingSource = frm.dcPuca
        For i As Integer = 0 To dc.Count - 1
          If NTSCStr(CType(dc(i), DataRowView)!tb_codrepc) = PC Then dc.Position = i
        Next
        Assert.Equal(PC, NTSCStr(frm.grvPuca.NTSGetCurrentDataRow()!tb_codrepc))
        frm.tlbCancella.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("è utilizzato"))
        Assert.Equal(1, oCld.OpenRecordsetPar("SELECT tb_codrepc FROM tabrepc WHERE codditt = 'DEMO' AND tb_codrepc = @p0", CLE__APP.DBTIPO.DBAZI, PC).Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The dialog of the payment methods of a cash point, as Forme pagamento opens it, shown in a panel.</summary>
  Private Function ApriFilp(ByRef host As Form, ByRef oCle As CLEREPUCA) As Object
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    oCle = New CLEREPUCA
    Assert.True(oCle.Init(oApp, Nothing, oMenu.oCleComm, "TABREPC", False, "", ""))
    Dim frm As New FRMREFILP
    Assert.True(frm.Init(oMenu, New CLE__CLDP With {.strPar1 = PC}, Ditta))
    frm.InitEntity(oCle)
    host = New Form
    Dim pn As New Panel With {.Dock = DockStyle.Fill}
    host.Controls.Add(pn)
    host.Show()
    frm.TopLevel = False
    frm.Dock = DockStyle.Fill
    pn.Controls.Add(frm)
    frm.Show()
    Application.DoEvents()
    Return frm
  End Function

  ''' <summary>A payment enabled on the cash point with the account of its takings: Salva writes repcpaga.</summary>
  <Fact>
  Public Sub Filp_TlbSalva_PagamentoAbilitato_EInRepcpaga()
    Dim oCld As CLD__BASE = Dati()
    PuntoCassa(oCld)
    Dim host As Form = Nothing
    Dim oCle As CLEREPUCA = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriFilp(host, oCle)
      Try
        Dim dtt As DataTable = frm.dttFilp
        Dim dtr As DataRow = dtt.NewRow
        dtt.Rows.Add(dtr)
        dtr!pp_codpaga = 9206
        dtr!pp_contrinc = 92060001
        Assert.Equal("Contanti 206", NTSCStr(dtr!xx_codpaga))
        Assert.Equal("Cassa negozio 206", NTSCStr(dtr!xx_contrinc))
        frm.tlbSalva.PerformClick()
        Dim dttDb As DataTable = oCld.OpenRecordsetPar("SELECT pp_contrinc FROM repcpaga WHERE codditt = 'DEMO' AND pp_codrepc = @p0 AND pp_codpaga = 9206", CLE__APP.DBTIPO.DBAZI, PC)
        Assert.Equal(1, dttDb.Rows.Count)
        Assert.Equal(92060001, NTSCInt(dttDb.Rows(0)!pp_contrinc))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A payment without the account of its takings is refused.</summary>
  <Fact>
  Public Sub Filp_TlbSalva_SenzaContropartita_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    PuntoCassa(oCld)
    Dim host As Form = Nothing
    Dim oCle As CLEREPUCA = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriFilp(host, oCle)
      Try
        Dim lstMsg As List(Of String) = Messaggi(oCle)
        Dim dtt As DataTable = frm.dttFilp
        Dim dtr As DataRow = dtt.NewRow
        dtt.Rows.Add(dtr)
        dtr!pp_codpaga = 9206
        frm.tlbSalva.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("contropartita di incasso"))
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT pp_codpaga FROM repcpaga WHERE codditt = 'DEMO' AND pp_codrepc = @p0", CLE__APP.DBTIPO.DBAZI, PC).Rows.Count)
        dtt.RejectChanges()
        oCle.bHasChangesFilp = False
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
