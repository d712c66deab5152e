Imports Xunit

''' <summary>
''' 096: the CRM activity window FRMCRCRAC (BNCRCRAC) on CLECRCRAC (086) and CLDCRCRAC (122). The
''' CRM module is not among the demo licence's, so the window is opened behind CLE__APP.CanExecute,
''' created and Init'ed as RunChild does next; the operator is made a CRM user (crmop).
''' </summary>
<Collection("Attivita CRM")>
Public Class CracFormTest
  Private Const Lead As Integer = 7961

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO crmop (codditt, cop_opnome, cop_amm) VALUES ('DEMO', 'admin', 'S')")
    oCld.ExecutePar("INSERT INTO leads (codditt, le_codlead, le_descr1) VALUES ('DEMO', @p0, 'Lead della finestra 096')", CLE__APP.DBTIPO.DBAZI, Lead)
    oCld.ExecutePar("INSERT INTO tabtaco (codditt, tb_codtaco, tb_destaco, tb_tipolc, tb_prevcons) VALUES ('DEMO', @p0, 'Visita', ' ', 'S')", CLE__APP.DBTIPO.DBAZI, Lead)
    oCld.Execute("INSERT INTO operat (opnome, opdescont, opdescont2) VALUES ('ZZ096OP', 'Operatore', 'della finestra')")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM cractopp WHERE codditt = 'DEMO' AND cap_codcrac IN (SELECT ca_codcrac FROM cract WHERE codditt = 'DEMO' AND ca_codlead = @p0)", CLE__APP.DBTIPO.DBAZI, Lead)
    oCld.ExecutePar("DELETE FROM cract WHERE codditt = 'DEMO' AND ca_codlead = @p0", CLE__APP.DBTIPO.DBAZI, Lead)
    oCld.ExecutePar("DELETE FROM leads WHERE codditt = 'DEMO' AND le_codlead = @p0", CLE__APP.DBTIPO.DBAZI, Lead)
    oCld.ExecutePar("DELETE FROM tabtaco WHERE codditt = 'DEMO' AND tb_codtaco = @p0", CLE__APP.DBTIPO.DBAZI, Lead)
    oCld.Execute("DELETE FROM crmop WHERE codditt = 'DEMO' AND cop_opnome = 'admin'")
    oCld.Execute("DELETE FROM operat WHERE opnome = 'ZZ096OP'")
  End Sub

  ''' <summary>A new activity (the window opens on one), its lead, type and subject, saved from the toolbar.</summary>
  Private Sub NuovaAttivita(ByVal frm As FRMCRCRAC, ByVal strOggetto As String)
    Dim dtr As DataRow = frm.dsCrac.Tables("CRACT").Rows(0)
    dtr!ca_codlead = Lead
    dtr!ca_codtaco = Lead
    dtr!ca_oggetto = strOggetto
    dtr!ca_dataprev = New Date(2026, 6, 8)
    ' The operator in charge, in the grid of the involved operators.
    frm.dsCrac.Tables("CRACTOPP").Rows(0)!cap_opcrmincpr = "zz096op"
    frm.tlbSalva.PerformClick()
  End Sub

  <Fact>
  Public Sub TlbSalva_NuovaAttivita_EInCract()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMCRCRAC = ApriDietroLicenza(New FRMCRCRAC, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler frm.oCleCrac.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
        NuovaAttivita(frm, "Visita al cliente")
        Assert.True(lstMsg.Count = 0, String.Join("|", lstMsg))
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT ca_oggetto, ca_codtaco FROM cract WHERE codditt = 'DEMO' AND ca_codlead = @p0", CLE__APP.DBTIPO.DBAZI, Lead)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("Visita al cliente", dtt.Rows(0)!ca_oggetto.ToString)
        Assert.Equal(Lead, NTSCInt(dtt.Rows(0)!ca_codtaco))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The entity's check before saving: an activity without a subject is refused and not written.</summary>
  <Fact>
  Public Sub TlbSalva_SenzaOggetto_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMCRCRAC = ApriDietroLicenza(New FRMCRCRAC, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler frm.oCleCrac.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
        NuovaAttivita(frm, "")
        Assert.Contains(lstMsg, Function(s) s.Contains("L'oggetto è un campo obbligatorio"))
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT ca_codcrac FROM cract WHERE codditt = 'DEMO' AND ca_codlead = @p0", CLE__APP.DBTIPO.DBAZI, Lead).Rows.Count)
      Finally
        frm.dsCrac.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A saved activity, Ctrl+Del on its operator in the operators grid: Cancella riga's question (Yes), not the activity's; the activity stays.</summary>
  <Fact>
  Public Sub GrigliaOperatori_CtrlCanc_CancellaRigaNonLAttivita()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMCRCRAC = ApriDietroLicenza(New FRMCRCRAC, host)
      Try
        NuovaAttivita(frm, "Visita al cliente")
        Dim grid As DataGridView = frm.grCractop
        Dim rc As Rectangle = grid.GetCellDisplayRectangle(grid.Columns("cap_opcrmincpr").Index, 0, False)
        Clicca(grid, rc.Left + 5, rc.Top + rc.Height \ 2)
        PremiTasto(grid, Keys.Control Or Keys.Delete)
        Assert.Contains(op.lstTesti, Function(s) s.Contains("Confermi la cancellazione della riga"))
        Assert.Equal(1, oCld.OpenRecordsetPar("SELECT ca_codcrac FROM cract WHERE codditt = @p0 AND ca_codlead = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Lead).Rows.Count)
      Finally
        frm.dsCrac.RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Operator codes are upper-cased by the entity ("zz096lc" becomes "ZZ096LC") and looked up in operat, which
  ''' holds them as written: text compares without case, as on SQL Server, so the operator is found.
  ''' </summary>
  <Fact>
  Public Sub GrigliaOperatori_CodiceInMinuscolo_Trovato()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("INSERT INTO operat (opnome, opdescont, opdescont2) VALUES ('zz096lc', 'Operatore', 'in minuscolo')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMCRCRAC = ApriDietroLicenza(New FRMCRCRAC, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler frm.oCleCrac.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) If e.TipoEvento = "" Then lstMsg.Add(e.Message)
        frm.grvCractop.FocusedRowHandle = 0
        frm.grvCractop.FocusedColumn = frm.cap_opcrmincpr
        frm.grvCractop.SetFocusedRowCellValue(frm.cap_opcrmincpr, "zz096lc")
        frm.grvCractop.UpdateCurrentRow()
        Assert.DoesNotContain(lstMsg, Function(s) s.Contains("Codice operatore inesistente"))
        Assert.Equal("ZZ096LC", NTSCStr(frm.dsCrac.Tables("CRACTOPP").Rows(0)!cap_opcrmincpr))
      Finally
        frm.dsCrac.RejectChanges()
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM operat WHERE opnome = 'zz096lc'")
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
