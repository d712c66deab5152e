Imports Xunit

''' <summary>
''' 194: the price lists control NTSXXLIST (BNXXLIST) on CLEXXLIST (397) and CLDXXLIST (140), hosted on
''' a program window and set up as its host screen does (NTSSetParam, LcTipo, LcCodart, LcConto).
''' </summary>
Public Class ListDialogTest
  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis) VALUES ('DEMO', 'ZZLIST1', 'Articolo listini', 'PZ')")
    oCld.Execute("INSERT INTO listini (codditt, lc_progr, lc_codart, lc_conto, lc_coddest, lc_codlavo, lc_tipo, lc_fase, lc_listino, lc_codvalu, lc_codtpro, lc_prezzo, " &
                 "lc_daquant, lc_aquant, lc_datagg, lc_datscad, lc_perqta, lc_unmis, lc_netto, lc_codcas) VALUES ('DEMO', 990001, 'ZZLIST1', 0, 0, 0, ' ', 0, 1, 0, 0, 10, " &
                 "0, 999999999, '2020-01-01', '2099-12-31', 1, '', 'N', ' ')")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM listini WHERE lc_codart = 'ZZLIST1'")
    oCld.Execute("DELETE FROM artico WHERE ar_codart = 'ZZLIST1'")
  End Sub

  ''' <summary>The control on the window, set up for the generic lists of article ZZLIST1 and opened.</summary>
  Private Function Listini(ByVal frm As FRM__CHIL) As NTSXXLIST
    Dim ctl As New NTSXXLIST
    frm.Controls.Add(ctl)
    ctl.NTSSetParam(frm.oMenu, "Listini", "BNMGARTI", Nothing)
    Assert.NotNull(ctl.oCleList)
    ctl.tlbListEsci.Enabled = True
    Dim lstDbg As New List(Of String)
    AddHandler ctl.oCleList.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstDbg.Add(e.Message)
    ctl.LcTipo = " "
    ctl.LcCodart = "ZZLIST1"
    ctl.LcConto = 0
    ctl.opValTutti.Checked = True
    Assert.True(ctl.ApriListini(), String.Join("|", lstDbg))
    ' the window's messages run before the operator's first step, as on a window shown (the list type's combo announces its item)
    Application.DoEvents()
    Return ctl
  End Function

  ''' <summary>A new row from the toolbar with list 2, price 12.5 and the dates given, saved from the toolbar.</summary>
  Private Sub NuovaRiga(ByVal ctl As NTSXXLIST, ByVal dtDa As Date, ByVal dtA As Date)
    ctl.tlbListNuovo.PerformClick()
    Dim drv As DataRowView = DirectCast(ctl.dcList.Current, DataRowView)
    drv("lc_listino") = 2
    drv("lc_prezzo") = 12.5D
    drv("lc_datagg") = dtDa
    drv("lc_datscad") = dtA
    ctl.tlbListSalva.PerformClick()
  End Sub

  <Fact>
  Public Sub ListinoArticolo_Mostrato_NuovaRigaSalvata()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRM__CHIL = DirectCast(ApriForm("BN__CIVA", "FRM__CIVA", host), FRM__CHIL)
      Try
        Dim ctl As NTSXXLIST = Listini(frm)
        Dim dtt As DataTable = ctl.dsList.Tables("LISTINI")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(10D, NTSCDec(dtt.Rows(0)!lc_prezzo))
        Assert.Equal("Articolo listini", NTSCStr(dtt.Rows(0)!xx_codart))

        NuovaRiga(ctl, New Date(2026, 1, 1), New Date(2026, 12, 31))
        Dim dttDb As DataTable = oCld.OpenRecordset("SELECT lc_prezzo, lc_listino, lc_tipo FROM listini WHERE codditt = 'DEMO' AND lc_codart = 'ZZLIST1' AND lc_listino = 2")
        Assert.Equal(1, dttDb.Rows.Count)
        Assert.Equal(12.5D, NTSCDec(dttDb.Rows(0)!lc_prezzo))
        Assert.Equal(" ", NTSCStr(dttDb.Rows(0)!lc_tipo))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub ScadenzaPrimaDellAggiornamento_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRM__CHIL = DirectCast(ApriForm("BN__CIVA", "FRM__CIVA", host), FRM__CHIL)
      Try
        Dim ctl As NTSXXLIST = Listini(frm)
        Dim lstMsg As New List(Of String)
        AddHandler ctl.oCleList.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        NuovaRiga(ctl, New Date(2026, 12, 31), New Date(2026, 1, 1))
        Assert.Contains(lstMsg, Function(s) s.Contains("scadenza"))
        Assert.Equal(0, oCld.OpenRecordset("SELECT lc_progr FROM listini WHERE lc_codart = 'ZZLIST1' AND lc_listino = 2").Rows.Count)
      Finally
        ctl_Rifiuta(frm)
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Two new rows (lists 2 and 3) written by one save of the entity: both reach listini.</summary>
  <Fact>
  Public Sub Salva_DueRigheNuove_EntrambeScritte()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRM__CHIL = DirectCast(ApriForm("BN__CIVA", "FRM__CIVA", host), FRM__CHIL)
      Try
        Dim ctl As NTSXXLIST = Listini(frm)
        Dim lstMsg As New List(Of String)
        AddHandler ctl.oCleList.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Dim dtt As DataTable = ctl.dsList.Tables("LISTINI")
        For Each nListino As Integer In {2, 3}
          Dim dtr As DataRow = dtt.NewRow
          dtr!lc_listino = nListino
          dtr!lc_prezzo = 12.5D
          dtt.Rows.Add(dtr)
        Next
        Assert.True(ctl.oCleList.Salva(False), String.Join(" | ", lstMsg))
        Assert.Equal(2, oCld.OpenRecordsetPar("SELECT lc_progr FROM listini WHERE lc_codart = @p0 AND lc_listino IN (@p1, @p2)", CLE__APP.DBTIPO.DBAZI, "ZZLIST1", 2, 3).Rows.Count)
      Finally
        ctl_Rifiuta(frm)
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  Private Sub ctl_Rifiuta(ByVal frm As FRM__CHIL)
    For Each c As Control In frm.Controls
      If TypeOf c Is NTSXXLIST Then DirectCast(c, NTSXXLIST).dsList.RejectChanges()
    Next
  End Sub

  ''' <summary>Ctrl+Del on a row of the list's grid: the list's own Cancella, its question (Yes) and its save; the row goes from listini.</summary>
  <Fact>
  Public Sub GrigliaListini_CtrlCanc_ChiedeECancellaDalDb()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As FRM__CHIL = DirectCast(ApriForm("BN__CIVA", "FRM__CIVA", host), FRM__CHIL)
      Try
        Dim grid As DataGridView = Listini(frm).grList
        Dim rc As Rectangle = grid.GetCellDisplayRectangle(grid.Columns("lc_prezzo").Index, 0, False)
        Clicca(grid, rc.Left + 5, rc.Top + rc.Height \ 2)
        PremiTasto(grid, Keys.Control Or Keys.Delete)
        Assert.Contains(op.lstTesti, Function(s) s.Contains("Confermi la cancellazione della riga"))
        Assert.Equal(0, oCld.OpenRecordset("SELECT lc_progr FROM listini WHERE lc_codart = 'ZZLIST1'").Rows.Count)
      Finally
        ctl_Rifiuta(frm)
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
