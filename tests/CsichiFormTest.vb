Imports Xunit

''' <summary>
''' 183: the service call entry FRMCSICHI (BNCSICHI, Tabelle > Controllo di gestione) on 678
''' CLECSICHI and 677 CLDCSICHI. Its module (customer service) is not in the demo licence, so it is
''' opened behind CLE__APP.CanExecute as RunChild does next. A call is made and saved from the
''' toolbar, opened again through its selection FRMCSSELC and deleted.
''' </summary>
Public Class CsichiFormTest
  Private Const Lead As Integer = 918301

  ''' <summary>Answers the call selection FRMCSSELC with the call lCodchia, once.</summary>
  Private Class Selezione
    Implements IDisposable
    Private WithEvents tmr As New Timer With {.Interval = 50}
    Public lCodchia As Integer
    Public bFatto As Boolean = False

    Public Sub New(ByVal lCod As Integer)
      lCodchia = lCod
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      For Each f As Form In Application.OpenForms
        Dim dlg As FRMCSSELC = TryCast(f, FRMCSSELC)
        If dlg IsNot Nothing AndAlso dlg.Visible AndAlso Not bFatto Then
          bFatto = True
          dlg.edCodchia.Text = lCodchia.ToString
          dlg.cmdOk.PerformClick()
          Exit For
        End If
      Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Stop()
      tmr.Dispose()
    End Sub
  End Class

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO leads (codditt, le_codlead, le_descr1, le_conto, le_coddest) VALUES (@p0, @p1, 'Lead chiamate', 0, 0)", CLE__APP.DBTIPO.DBAZI, Ditta, Lead)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM nnchiam WHERE codditt = @p0 AND op_codlead = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Lead)
    oCld.ExecutePar("DELETE FROM leads WHERE codditt = @p0 AND le_codlead = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Lead)
  End Sub

  ''' <summary>A value typed into a field of the window and left (validated), as the operator does.</summary>
  Private Sub Digita(ByVal frm As FRMCSICHI, ByVal ctl As Control, ByVal strVal As String)
    ctl.Focus()
    ctl.Text = strVal
    frm.edOp_note.Focus()
    Application.DoEvents()
  End Sub

  Private Function Chiamate(ByVal oCld As CLD__BASE) As DataTable
    Return oCld.OpenRecordsetPar("SELECT op_codchia, op_oggetto, op_status, op_codtchi FROM nnchiam WHERE codditt = @p0 AND op_codlead = @p1",
                                 CLE__APP.DBTIPO.DBAZI, Ditta, Lead)
  End Function

  <Fact>
  Public Sub Nuova_Salva_Riapri_Cancella()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMCSICHI = DirectCast(ApriDietroLicenza(New FRMCSICHI, host), FRMCSICHI)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler frm.oCleIchi.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Dim lNum As Integer = NTSCInt(frm.dsIchi.Tables("NNCHIAM").Rows(0)!op_codchia)
        Assert.True(lNum > 0)
        Assert.Equal("N° " & lNum, frm.lbTestata.Text)
        ' Without a subject the entity refuses the call: nothing is written.
        Digita(frm, frm.edOp_codlead, Lead.ToString)
        frm.tlbSalva.PerformClick()
        Assert.Equal(0, Chiamate(oCld).Rows.Count)
        Assert.Contains(lstMsg, Function(m) m.Contains("oggetto"))
        Digita(frm, frm.edOp_oggetto, "Stampante guasta")
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = Chiamate(oCld)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(lNum, NTSCInt(dtt.Rows(0)!op_codchia))
        Assert.Equal("Stampante guasta", NTSCStr(dtt.Rows(0)!op_oggetto))
        Assert.Equal("D", NTSCStr(dtt.Rows(0)!op_status))
        Assert.Equal(9999, NTSCInt(dtt.Rows(0)!op_codtchi))
        ' After the save the window is on a new call, the next number.
        Assert.Equal(lNum + 1, NTSCInt(frm.dsIchi.Tables("NNCHIAM").Rows(0)!op_codchia))

        Using sel As New Selezione(lNum)
          frm.tlbApri.PerformClick()
          Assert.True(sel.bFatto)
        End Using
        Assert.Equal("N° " & lNum, frm.lbTestata.Text)
        Assert.Equal("Stampante guasta", frm.edOp_oggetto.Text)
        Assert.True(frm.tlbSalva.Enabled)

        frm.tlbCancella.PerformClick()
        Assert.Equal(0, Chiamate(oCld).Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The lead typed shows its name; a lead that doesn't exist, saved, is refused with a message and nothing is written.</summary>
  <Fact>
  Public Sub Lead_NomeMostrato_InesistenteRifiutato()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("DELETE FROM leads WHERE codditt = @p0 AND le_codlead = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Lead + 8)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMCSICHI = DirectCast(ApriDietroLicenza(New FRMCSICHI, host), FRMCSICHI)
      Try
        Digita(frm, frm.edOp_codlead, Lead.ToString)
        Assert.Equal("Lead chiamate", frm.lbXx_codlead.Text)
        Digita(frm, frm.edOp_codlead, (Lead + 8).ToString)
        Digita(frm, frm.edOp_oggetto, "Lead inesistente")
        frm.tlbSalva.PerformClick()
        Assert.Contains("Codice lead " & Lead + 8 & " inesistente", op.lstTesti)
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT op_codchia FROM nnchiam WHERE codditt = @p0 AND op_codlead = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Lead + 8).Rows.Count)
      Finally
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM nnchiam WHERE codditt = @p0 AND op_codlead = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Lead + 8)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A call with an activity planned is no longer editable: opened, its update buttons are off.</summary>
  <Fact>
  Public Sub Apri_ChiamataConAttivita_NonModificabile()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO nnchiam (codditt, op_codchia, op_codlead, op_oggetto, op_status, op_codtchi) VALUES (@p0, 918399, @p1, 'Con attività', 'D', 9999)",
                    CLE__APP.DBTIPO.DBAZI, Ditta, Lead)
    oCld.ExecutePar("INSERT INTO attprevc (codditt, ap_codattp, ap_codchia) VALUES (@p0, 918399, 918399)", CLE__APP.DBTIPO.DBAZI, Ditta)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMCSICHI = DirectCast(ApriDietroLicenza(New FRMCSICHI, host), FRMCSICHI)
      Try
        Using sel As New Selezione(918399)
          frm.tlbApri.PerformClick()
        End Using
        Assert.Equal("Con attività", frm.edOp_oggetto.Text)
        Assert.False(frm.tlbSalva.Enabled)
        Assert.False(frm.tlbCancella.Enabled)
      Finally
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM attprevc WHERE codditt = @p0 AND ap_codattp = 918399", CLE__APP.DBTIPO.DBAZI, Ditta)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
  ''' <summary>The window's fields lie clear of the toolbar: no control of the window covers its buttons (the "N° n" label covered the first four).</summary>
  <Fact>
  Public Sub Layout_NessunCampoSullaBarra()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRMCSICHI = DirectCast(ApriDietroLicenza(New FRMCSICHI, host), FRMCSICHI)
      Try
        Dim rcBarra As Rectangle = frm.barDockControlTop.Bounds
        Assert.True(rcBarra.Height > 0)
        For Each ctl As Control In frm.Controls
          If TypeOf ctl IsNot DevExpress.XtraBars.BarDockControl Then Assert.False(ctl.Bounds.IntersectsWith(rcBarra), ctl.Name & " on the toolbar")
        Next
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Strumenti, Seleziona matricole: the serial numbers zoom (ZOOMMATRICOLE) is the window FRMCSHLMA, which opens on the
  ''' serial numbers of the lead's customer; the one picked (Seleziona) gives the call its article and serial number.
  ''' </summary>
  <Fact>
  Public Sub TlbSelMatric_FinestraMatricole_DaArticoloEMatricola()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("UPDATE leads SET le_conto = 918302 WHERE codditt = @p0 AND le_codlead = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Lead)
    oCld.ExecutePar("DELETE FROM nnmatrics WHERE codditt = @p0 AND rl_codart = 'ART183'", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("INSERT INTO nnmatrics (codditt, rl_codart, rl_matric, rl_conto, rl_coddest, rl_status, rl_tipomatr) VALUES (@p0, 'ART183', 'M183A', 918302, 0, ' ', 'P')", CLE__APP.DBTIPO.DBAZI, Ditta)
    Dim host As Form = Nothing
    Dim nRighe As Integer = -1
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If f.GetType.Name = "FRMCSHLMA" AndAlso f.Visible Then
                                 tmr.Stop()
                                 Dim z As Object = f
                                 nRighe = z.dsHlma.Tables("NNMATRICS").Rows.Count
                                 z.cmdSeleziona.PerformClick()
                                 Exit For
                               End If
                             Next
                           End Sub
      tmr.Start()
      Dim frm As FRMCSICHI = DirectCast(ApriDietroLicenza(New FRMCSICHI, host), FRMCSICHI)
      Try
        Digita(frm, frm.edOp_codlead, Lead.ToString)
        frm.tlbSelMatric.PerformClick()
        Assert.Equal(1, nRighe)
        Assert.Equal("ART183", frm.edOp_codart.Text)
        Assert.Equal("M183A", frm.edOp_matric1.Text)
      Finally
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM nnmatrics WHERE codditt = @p0 AND rl_codart = 'ART183'", CLE__APP.DBTIPO.DBAZI, Ditta)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Apri, F5 on "ID Chiamata" of the selection: the calls' zoom (table number 318) lists the calls by their number,
  ''' and the one picked is opened.
  ''' </summary>
  <Fact>
  Public Sub Apri_ZoomIdChiamata_ApreLaChiamataScelta()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO nnchiam (codditt, op_codchia, op_codlead, op_oggetto, op_status, op_codtchi) VALUES (@p0, 918398, @p1, 'Dal zoom', 'D', 9999)",
                    CLE__APP.DBTIPO.DBAZI, Ditta, Lead)
    Dim host As Form = Nothing
    Dim z As SceltaDaZoom = Nothing
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               Dim dlg As FRMCSSELC = TryCast(f, FRMCSSELC)
                               If dlg IsNot Nothing AndAlso dlg.Visible Then
                                 tmr.Stop()
                                 dlg.edCodchia.Focus()
                                 z = New SceltaDaZoom("op_codchia", "918398")
                                 PremiTasto(dlg.edCodchia, Keys.F5)
                                 z.Dispose()
                                 dlg.cmdOk.PerformClick()
                                 Exit For
                               End If
                             Next
                           End Sub
      tmr.Start()
      Dim frm As FRMCSICHI = DirectCast(ApriDietroLicenza(New FRMCSICHI, host), FRMCSICHI)
      Try
        frm.tlbApri.PerformClick()
        Assert.Equal("op_codchia", z.lstColonne(0))
        Assert.Equal("N° 918398", frm.lbTestata.Text)
        Assert.Equal("Dal zoom", frm.edOp_oggetto.Text)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
