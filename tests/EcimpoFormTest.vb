Imports System.IO
Imports System.Text
Imports Xunit

''' <summary>
''' 087: the e-commerce import's list of external orders FRMECIMPC (BNECIMPO), a dialog that the
''' import screen opens on its entity CLEECIMPO (198) and the transit database's connection string
''' (Init, InitVars, shown): an order the test leaves in the transit tables is listed to import,
''' imported into a customer commitment, then listed as imported with the commitment's key; a
''' date range that ends before it starts is refused. The import screen itself is in no part.
''' </summary>
Public Class EcimpoFormTest
  Private Function Apri(ByVal oCle As CLEECIMPO, ByRef host As Form, Optional ByVal frm As Object = Nothing) As Object
    Dim oApp As CLE__APP = oCle.oApp
    oApp.Batch = True
    Dim oMenu As New CLE__MENU
    oMenu.Init(oApp)
    If frm Is Nothing Then frm = New FRMECIMPC
    Assert.True(frm.Init(oMenu, Nothing, Ditta))
    frm.InitVars(oCle, Connessione())
    host = New Form
    frm.TopLevel = False
    frm.Dock = DockStyle.Fill
    host.Controls.Add(frm)
    host.Show()
    frm.Show()
    Application.DoEvents()
    Return frm
  End Function

  ''' <summary>Searches the orders of the test's month with status option op checked.</summary>
  Private Function Cerca(ByVal frm As Object, ByVal op As NTSRadioButton, Optional ByVal nMese As Integer = 5) As DataTable
    frm.edDaData.Text = New Date(EcimpoTest.Anno, nMese, 1).ToShortDateString
    frm.edAData.Text = New Date(EcimpoTest.Anno, nMese, 28).ToShortDateString
    op.Checked = True
    frm.cmdCerca.PerformClick()
    Application.DoEvents()
    If TypeOf frm Is FRMECCLIE Then Return CType(frm, FRMECCLIE).dttClie
    If TypeOf frm Is FRMECDEST Then Return CType(frm, FRMECDEST).dttDest
    Return frm.dttImpc
  End Function

  <Fact>
  Public Sub ListaOrdini_OrdineImportato_ElencatoConImpegno()
    Dim t As New EcimpoTest
    Dim oCle As CLEECIMPO = t.Entity()
    Dim oCld As CLD__BASE = oCle.oCldImpo
    t.Pulisci(oCld)
    Dim host As Form = Nothing
    Try
      t.Dati(oCld, True, 1)
      Dim frm As Object = Apri(oCle, host)
      Dim dtt As DataTable = Cerca(frm, frm.opDaImportare)
      Assert.Contains(dtt.Rows.Cast(Of DataRow), Function(r) r!td_numordx.ToString = EcimpoTest.Numordx)
      ' The import screen's action: the order becomes a commitment.
      Dim bLog As Boolean = False, strLog As String = "", strbMess As StringBuilder = Nothing
      Assert.True(oCle.Importa(Connessione(), Nothing, bLog, strLog, strbMess), String.Join(" | ", t.lstMsg))
      ' Without an activation key the orders entity refuses the new commitment (the licence's expiry
      ' check); behind it (as EcimpoTest) its data class writes it as the import made it, and the
      ' import's next step marks the external order imported with the commitment's key.
      Dim strErr As String = ""
      Assert.True(oCle.oCleGsor.oCldGsor.SalvaOrdine(oCle.oCleGsor.dsShared, "N", strErr), strErr)
      Dim dttOrd As DataTable = oCld.OpenRecordsetPar("SELECT td_numord, td_riferim FROM testord WHERE codditt = 'DEMO' AND td_tipork = 'R' AND td_anno = @p0" &
                                                   " AND td_serie = @p1", CLE__APP.DBTIPO.DBAZI, EcimpoTest.Anno, EcimpoTest.Serie)
      Assert.Equal(1, dttOrd.Rows.Count)
      Assert.True(oCle.oCldImpo.SetRifBusPerImpegnoEsterno(Connessione(), "DEMO", EcimpoTest.Numordx, EcimpoTest.Serie, EcimpoTest.Anno, CInt(dttOrd.Rows(0)!td_numord)))
      dtt = Cerca(frm, frm.opImportato)
      Dim dtr As DataRow = dtt.Select("td_numordx = '" & EcimpoTest.Numordx & "'")(0)
      Assert.Equal("S", dtr!td_impbus.ToString)
      Assert.Equal(CInt(dttOrd.Rows(0)!td_numord), CInt(dtr!td_numord))
      Assert.Equal(EcimpoTest.Numordx, dttOrd.Rows(0)!td_riferim.ToString)
      ' No longer among those to import.
      dtt = Cerca(frm, frm.opDaImportare)
      Assert.True(dtt Is Nothing OrElse dtt.Select("td_numordx = '" & EcimpoTest.Numordx & "'").Length = 0)
      frm.Close()
    Finally
      If host IsNot Nothing Then host.Close() : host.Dispose()
      t.Pulisci(oCld)
    End Try
  End Sub

  <Fact>
  Public Sub Cerca_ADataPrimaDiDaData_Rifiutata()
    Dim t As New EcimpoTest
    Dim oCle As CLEECIMPO = t.Entity()
    Dim oCld As CLD__BASE = oCle.oCldImpo
    t.Pulisci(oCld)
    Dim host As Form = Nothing
    Try
      t.Dati(oCld, True, 1)
      Dim frm As Object = Apri(oCle, host)
      Dim dtt As DataTable = Cerca(frm, frm.opDaImportare)
      Assert.Equal(1, dtt.Select("td_numordx = '" & EcimpoTest.Numordx & "'").Length)
      Dim strLog As String = Path.Combine(If(CLN__STD.LogDir = "", Path.GetTempPath, CLN__STD.LogDir), "BusNet_msgbox.log")
      If File.Exists(strLog) Then File.Delete(strLog)
      ' A range that ends before it starts: the message, and the list stays as it was.
      frm.edDaData.Text = New Date(EcimpoTest.Anno, 6, 1).ToShortDateString
      frm.edAData.Text = New Date(EcimpoTest.Anno, 5, 1).ToShortDateString
      frm.cmdCerca.PerformClick()
      Application.DoEvents()
      Assert.Contains("non può essere minore", If(File.Exists(strLog), File.ReadAllText(strLog), ""))
      Assert.Same(dtt, frm.dttImpc)
      frm.Close()
    Finally
      If host IsNot Nothing Then host.Close() : host.Dispose()
      t.Pulisci(oCld)
    End Try
  End Sub
  ''' <summary>A range of one day (the order's) is searched and lists the order.</summary>
  <Fact>
  Public Sub Cerca_UnSoloGiorno_Elencato()
    Dim t As New EcimpoTest
    Dim oCle As CLEECIMPO = t.Entity()
    Dim oCld As CLD__BASE = oCle.oCldImpo
    t.Pulisci(oCld)
    Dim host As Form = Nothing
    Try
      t.Dati(oCld, True, 1)
      Dim frm As Object = Apri(oCle, host)
      frm.opDaImportare.Checked = True
      Dim strLog As String = Path.Combine(If(CLN__STD.LogDir = "", Path.GetTempPath, CLN__STD.LogDir), "BusNet_msgbox.log")
      If File.Exists(strLog) Then File.Delete(strLog)
      frm.edDaData.Text = New Date(EcimpoTest.Anno, 5, 2).ToShortDateString
      frm.edAData.Text = New Date(EcimpoTest.Anno, 5, 2).ToShortDateString
      frm.cmdCerca.PerformClick()
      Application.DoEvents()
      Assert.DoesNotContain("non può essere minore", If(File.Exists(strLog), File.ReadAllText(strLog), ""))
      Dim dtt As DataTable = frm.dttImpc
      Assert.True(dtt IsNot Nothing AndAlso dtt.Select("td_numordx = '" & EcimpoTest.Numordx & "'").Length = 1)
      frm.Close()
    Finally
      If host IsNot Nothing Then host.Close() : host.Dispose()
      t.Pulisci(oCld)
    End Try
  End Sub

  ''' <summary>
  ''' FRMECCLIE / FRMECDEST: a customer and its destination left by the e-commerce site (month 6 of the
  ''' test's year) are listed to import; imported, the customer (account of the mastro, chart "S") and its
  ''' destination are listed as imported with the codes Business gave them.
  ''' </summary>
  <Fact>
  Public Sub ListeClientiDestinazioni_Importati_ElencatiConCodici()
    Dim t As New EcimpoTest
    Dim oCle As CLEECIMPO = t.Entity()
    Dim oCld As CLD__BASE = oCle.oCldImpo
    t.Pulisci(oCld)
    Dim strPcon As String = NTSCStr(oCld.OpenRecordset("SELECT tb_azcodpcon FROM tabanaz WHERE codditt = 'DEMO'").Rows(0)!tb_azcodpcon)
    Dim hostC As Form = Nothing, hostD As Form = Nothing
    Try
      t.Dati(oCld, True, 0)
      oCld.ExecutePar("DELETE FROM testordx WHERE codditt = 'DEMO' AND td_numordx = @p0", CLE__APP.DBTIPO.DBAZI, EcimpoTest.Numordx)
      oCld.Execute("INSERT INTO tabpcon (tb_codpcon, tb_struttura, tb_despcon) VALUES ('Z98', 'S', 'Piano e-commerce')")
      oCld.Execute("UPDATE tabanaz SET tb_azcodpcon = 'Z98' WHERE codditt = 'DEMO'")
      oCld.ExecutePar("INSERT INTO anagrax (codditt, an_contox, an_dtins, an_descr1, an_persfg, an_sesso, an_citta, an_impbus) VALUES ('DEMO', 'WEB-198-C', @p0, 'Rossi Mario', 'F', 'M', 'Verona', 'N')", CLE__APP.DBTIPO.DBAZI, New Date(EcimpoTest.Anno, 6, 3))
      oCld.ExecutePar("INSERT INTO destdivx (codditt, dd_contox, dd_coddestx, dd_dtins, dd_nomdest, dd_locdest, dd_impbus) VALUES ('DEMO', 'WEB-198-C', 'CASA', @p0, 'Rossi Mario casa', 'Padova', 'N')", CLE__APP.DBTIPO.DBAZI, New Date(EcimpoTest.Anno, 6, 3))
      Dim frmC As Object = Apri(oCle, hostC, New FRMECCLIE)
      Dim frmD As Object = Apri(oCle, hostD, New FRMECDEST)
      Assert.Equal(1, Cerca(frmC, frmC.opDaImportare, 6).Select("an_contox = 'WEB-198-C'").Length)
      Assert.Equal(1, Cerca(frmD, frmD.opDaImportare, 6).Select("dd_coddestx = 'CASA'").Length)
      Dim bLog As Boolean = False, strLog As String = "", strbMess As StringBuilder = Nothing
      Assert.True(oCle.Importa(Connessione(), Nothing, bLog, strLog, strbMess), String.Join(" | ", t.lstMsg))
      Dim dttC As DataTable = Cerca(frmC, frmC.opImportato, 6)
      Assert.True(dttC IsNot Nothing AndAlso dttC.Select("an_contox = 'WEB-198-C'").Length = 1, strbMess.ToString & If(bLog, File.ReadAllText(Path.Combine(oCle.LOG_FILE_DIR, strLog)), ""))
      Dim dtrC As DataRow = dttC.Select("an_contox = 'WEB-198-C'")(0)
      Dim lConto As Integer = NTSCInt(dtrC!an_conto)
      Assert.Equal(96150001, lConto)
      Dim dttAn As DataTable = oCld.OpenRecordsetPar("SELECT an_descr1, an_webuid, an_codmast FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", CLE__APP.DBTIPO.DBAZI, lConto)
      Assert.Equal("Rossi Mario", dttAn.Rows(0)!an_descr1.ToString)
      Assert.Equal("WEB-198-C", dttAn.Rows(0)!an_webuid.ToString)
      Dim dtrD As DataRow = Cerca(frmD, frmD.opImportato, 6).Select("dd_coddestx = 'CASA'")(0)
      Assert.Equal(lConto, NTSCInt(dtrD!dd_conto))
      Assert.Equal(1, NTSCInt(dtrD!dd_coddest))
      Assert.Equal("CASA", oCld.OpenRecordsetPar("SELECT dd_turno FROM destdiv WHERE codditt = 'DEMO' AND dd_conto = @p0 AND dd_coddest = 1", CLE__APP.DBTIPO.DBAZI, lConto).Rows(0)!dd_turno.ToString)
      frmC.Close() : frmD.Close()
    Finally
      For Each h As Form In {hostC, hostD}
        If h IsNot Nothing Then h.Close() : h.Dispose()
      Next
      oCld.ExecutePar("UPDATE tabanaz SET tb_azcodpcon = @p0 WHERE codditt = 'DEMO'", CLE__APP.DBTIPO.DBAZI, strPcon)
      oCld.Execute("DELETE FROM tabpcon WHERE tb_codpcon = 'Z98'")
      oCld.Execute("DELETE FROM destdiv WHERE codditt = 'DEMO' AND dd_conto = 96150001")
      oCld.Execute("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = 96150001")
      oCld.Execute("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'CC' AND tb_numcodl = 9615")
      oCld.Execute("DELETE FROM destdivx WHERE codditt = 'DEMO' AND dd_contox = 'WEB-198-C'")
      oCld.Execute("DELETE FROM anagrax WHERE codditt = 'DEMO' AND an_contox = 'WEB-198-C'")
      t.Pulisci(oCld)
    End Try
  End Sub
End Class
