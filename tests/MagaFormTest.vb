Imports System.IO
Imports Xunit

''' <summary>
''' 124: the stores window FRMMGMAGA (BNMGMAGA: warehouses, depots, subcontractors, in a grid) on
''' CLEMGMAGA (408) and CLDMGMAGA (407), table tabmaga. Its module (Moduli 36, ModuliExt 4096) is not
''' in the licence, so CLE__APP.CanExecute stops RunChild; the tests open it behind that check,
''' created and Init'ed as RunChild does next, inside a panel of a host window.
''' </summary>
Public Class MagaFormTest
  Private Function Apri(ByRef host As Form) As Object
    Dim oApp As CLE__APP = NuovaApp()
    oApp.Batch = False
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    Dim frm As New FRMMGMAGA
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

  ''' <summary>A subcontractor's account with one other destination, a plant, and store 9125 with a definitive progressive in it.</summary>
  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO anagra (codditt, an_conto, an_descr1) VALUES ('DEMO', 99124, 'Terzista Rossi')")
    oCld.Execute("INSERT INTO destdiv (codditt, dd_conto, dd_coddest, dd_nomdest) VALUES ('DEMO', 99124, 3, 'Laboratorio Bari')")
    oCld.Execute("INSERT INTO tabstab (codditt, tb_codstab, tb_desstab) VALUES ('DEMO', 9124, 'Stabilimento Sud')")
    oCld.Execute("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_flclavo) VALUES ('DEMO', 9125, 'Magazzino ricambi', ' ')")
    oCld.Execute("INSERT INTO artdef (codditt, ad_codart, ad_magaz, ad_fase, ad_esist) VALUES ('DEMO', 'ZZMAGA1', 9125, 0, 12)")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM artdef WHERE codditt = 'DEMO' AND ad_codart = 'ZZMAGA1'")
    oCld.Execute("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga IN (9124, 9125)")
    oCld.Execute("DELETE FROM tabstab WHERE codditt = 'DEMO' AND tb_codstab = 9124")
    oCld.Execute("DELETE FROM destdiv WHERE codditt = 'DEMO' AND dd_conto = 99124")
    oCld.Execute("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = 99124")
  End Sub

  ''' <summary>A new store from the toolbar: a depot at the subcontractor, with lots kept.</summary>
  Private Function NuovoMagazzino(ByVal frm As Object, ByVal nCodice As Integer, ByVal strDescr As String) As DataRowView
    frm.tlbNuovo.PerformClick()
    Dim drv As DataRowView = DirectCast(frm.dcMaga.Current, DataRowView)
    Assert.Equal(DataRowState.Added, drv.Row.RowState)
    drv("tb_codmaga") = nCodice
    drv("tb_desmaga") = strDescr
    drv("tb_flclavo") = "F"
    drv("tb_magconto") = 99124
    drv("tb_coddest") = 3
    drv("tb_codstab") = 9124
    drv("tb_gestlot") = "S"
    drv.EndEdit()
    Return drv
  End Function

  <Fact>
  Public Sub TlbSalva_NuovoMagazzinoPressoTerzi_EInTabmagaConLeDescrizioni()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim drv As DataRowView = NuovoMagazzino(frm, 9124, "Conto lavoro Rossi")
        ' The codes typed bring their descriptions into the grid's columns.
        Assert.Equal("Terzista Rossi", NTSCStr(drv("xx_magconto")))
        Assert.Equal("Laboratorio Bari", NTSCStr(drv("xx_coddest")))
        Assert.Equal("Stabilimento Sud", NTSCStr(drv("xx_desstab")))
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT tb_desmaga, tb_flclavo, tb_magconto, tb_coddest, tb_codstab, tb_gestlot, tb_gestmat FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 9124")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("Conto lavoro Rossi", NTSCStr(dtt.Rows(0)!tb_desmaga))
        Assert.Equal("F", NTSCStr(dtt.Rows(0)!tb_flclavo))
        Assert.Equal(99124, NTSCInt(dtt.Rows(0)!tb_magconto))
        Assert.Equal(3, NTSCInt(dtt.Rows(0)!tb_coddest))
        Assert.Equal("S", NTSCStr(dtt.Rows(0)!tb_gestlot))
        Assert.Equal("N", NTSCStr(dtt.Rows(0)!tb_gestmat))
        Assert.False(CBool(frm.oCleMaga.RecordIsChanged))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Stampa: the report BSMGMAGA goes through CLE__MENU's report members and CRPE_NET to the engine stand-in, which writes the stores of the company.</summary>
  <Fact>
  Public Sub TlbStampa_ScriveIMagazziniDellaDitta()
    Dim oCld As CLD__BASE = Dati()
    Dim strRpt As String = NuovaApp().RptDir
    Directory.CreateDirectory(strRpt)
    File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSMGMAGA.RPT"), Path.Combine(strRpt, "BSMGMAGA.RPT"), True)
    Dim strPrint As String = Path.Combine(strRpt, "Print")
    If Directory.Exists(strPrint) Then Directory.Delete(strPrint, True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        frm.tlbStampa.PerformClick()
        Dim files() As String = Directory.GetFiles(strPrint)
        Assert.Single(files)
        Dim strTesto As String = File.ReadAllText(files(0))
        Assert.Contains("{tabmaga.codditt} = 'DEMO'", strTesto)
        Assert.Contains("9125 | Magazzino ricambi", strTesto)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbSalva_CodiceGiaEsistenteESenzaDescrizione_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleMaga, CLEMGMAGA).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        NuovoMagazzino(frm, 9125, " ")
        Assert.Contains(lstMsg, Function(s) s.Contains("già esistente"))
        ' The code refused stays empty: the grid's required-field check stops the save.
        frm.tlbSalva.PerformClick()
        Assert.True(CBool(frm.oCleMaga.RecordIsChanged))
        Assert.Equal(0, oCld.OpenRecordset("SELECT tb_codmaga FROM tabmaga WHERE codditt = 'DEMO' AND tb_magconto = 99124").Rows.Count)
      Finally
        frm.dsMaga.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbCancella_MagazzinoConProgressivi_NonCancellato()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleMaga, CLEMGMAGA).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        frm.dcMaga.Position = frm.dcMaga.Find("tb_codmaga", 9125)
        frm.tlbCancella.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("ARTDEF"))
        Assert.Equal(1, oCld.OpenRecordset("SELECT tb_codmaga FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 9125").Rows.Count)
        Assert.Equal(1, frm.dsMaga.Tables("TABMAGA").Select("tb_codmaga = 9125").Length)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Ctrl+Del on store 9125 (a progressive in it) in the grid, then Salva: Cancella's question and refusal, the store kept.</summary>
  <Fact>
  Public Sub CtrlCanc_MagazzinoConProgressivi_NonCancellato()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim grid As DataGridView = frm.grMaga
        Dim nRiga As Integer = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) NTSCInt(r.Cells("tb_codmaga").Value) = 9125).Index
        Dim rc As Rectangle = grid.GetCellDisplayRectangle(grid.Columns("tb_desmaga").Index, nRiga, False)
        Clicca(grid, rc.Left + 5, rc.Top + rc.Height \ 2)
        PremiTasto(grid, Keys.Control Or Keys.Delete)
        frm.tlbSalva.PerformClick()
        Assert.Contains(op.lstTesti, Function(s) s.Contains("Confermi la cancellazione"))
        Assert.Contains(op.lstTesti, Function(s) s.Contains("ARTDEF"))
        Assert.Equal(1, oCld.OpenRecordset("SELECT tb_codmaga FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 9125").Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The letter I typed while the boxes of Cancella are open (its question, then the error of the store with
  ''' progressives): each box leaves it, as on Windows, and is answered; the program goes on, nothing in the error log.
  ''' </summary>
  <Fact>
  Public Sub TlbCancella_LetteraDigitataNeiMessaggi_Ignorata()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde With {.Lettera = "i"}
      Dim frm As Object = Apri(host)
      Try
        Dim strLog As String = NTSCStr(frm.oApp.ErrorLogFile)
        Dim nPrima As Long = If(File.Exists(strLog), New FileInfo(strLog).Length, 0L)
        frm.dcMaga.Position = frm.dcMaga.Find("tb_codmaga", 9125)
        frm.tlbCancella.PerformClick()
        Assert.Contains(op.lstTesti, Function(s) s.Contains("ARTDEF"))
        Assert.Equal(1, oCld.OpenRecordset("SELECT tb_codmaga FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 9125").Rows.Count)
        Assert.Equal(nPrima, If(File.Exists(strLog), New FileInfo(strLog).Length, 0L))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The focus moved down to the grid's new-item line, from the first of two stores (the list's position is the line's, which
  ''' Mono's grid took for its last row and moved there): the line reads as a row not yet keyed, its code column opens, no error.
  ''' </summary>
  <Fact>
  Public Sub Griglia_SullaRigaNuova_CodiceDaDigitare()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES ('DEMO', 9124, 'Magazzino uffici')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim strLog As String = NTSCStr(frm.oApp.ErrorLogFile)
        Dim nPrima As Long = If(File.Exists(strLog), New FileInfo(strLog).Length, 0L)
        frm.grvMaga.FocusedRowHandle = DevExpress.XtraGrid.GridControl.NewItemRowHandle
        Application.DoEvents()
        Assert.Equal(DevExpress.XtraGrid.GridControl.NewItemRowHandle, CInt(frm.grvMaga.FocusedRowHandle))
        Assert.True(CBool(frm.tb_codmaga.Enabled))
        Assert.Equal(nPrima, If(File.Exists(strLog), New FileInfo(strLog).Length, 0L))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  Private lstZoomGest As New List(Of String)
  Private Sub ZoomGestVisto(ByVal sender As Object, ByRef e As NTSEventArgs)
    lstZoomGest.Add(e.TipoEvento & If(e.ZoomHandled, " preso", ""))
  End Sub

  ''' <summary>
  ''' The button F9 of the cell editor of "Destinazione diversa" raises the column's NTSZoomGest, "OPEN" on the row's
  ''' destination; the window's handler leaves it, so the program of the column's zoom is asked for (the destinations'
  ''' zoom has none: its message).
  ''' </summary>
  <Fact>
  Public Sub TbCoddest_F9_ApreLaGestioneDellaDestinazione()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("UPDATE tabmaga SET tb_magconto = 99124, tb_coddest = 3 WHERE codditt = 'DEMO' AND tb_codmaga = 9125")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        ' After the window's own handler: what it was asked and whether it took it.
        AddHandler DirectCast(frm.tb_coddest, NTSGridColumn).NTSZoomGest, AddressOf ZoomGestVisto
        Dim grid As DataGridView = frm.grMaga
        Dim nRiga As Integer = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) NTSCInt(r.Cells("tb_codmaga").Value) = 9125).Index
        Clicca(BottoneDellaCella(grid, nRiga, "tb_coddest", "F9"), 4)
        Assert.Equal("OPEN", Assert.Single(lstZoomGest))
        Assert.Equal("Gestione collegata allo zoom ZOOMDESTDIV non disponibile.", Assert.Single(op.lstTesti))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A letter typed in a store's description (its editor opened by the click), then Esc, that closes the editor: the grid keeps
  ''' the focus, and Up (as the keyboard sends it, to the control that has the focus) moves to the store above.
  ''' </summary>
  <Fact>
  Public Sub Griglia_EscNellaCella_LaGrigliaPrendeITasti()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES ('DEMO', 9124, 'Magazzino uffici')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim grid As DataGridView = frm.grMaga
        Dim nRiga As Integer = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) NTSCInt(r.Cells("tb_codmaga").Value) = 9125).Index
        Dim rc As Rectangle = grid.GetCellDisplayRectangle(grid.Columns("tb_desmaga").Index, nRiga, False)
        Clicca(grid, rc.Left + 5, rc.Top + rc.Height \ 2)
        Digita(grid.EditingControl, "x")
        PremiTasto(grid.EditingControl, Keys.Escape)
        Assert.False(grid.IsCurrentCellInEditMode)
        Dim tXplat As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI")
        Dim ctlFuoco As Control = Control.FromHandle(CType(tXplat.GetMethod("GetFocus", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(Nothing, Nothing), IntPtr))
        Assert.Same(grid, ctlFuoco)
        PremiTasto(ctlFuoco, Keys.Up)
        Assert.Equal(nRiga - 1, grid.CurrentCell.RowIndex)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
