Imports Xunit

''' <summary>
''' 152: the product configurator's set-up FRMCPIMCO (BNCPIMCO) on CLECPIMCO (660) and CLDCPIMCO
''' (661): a new configurator is chosen in FRMCPSE2P, a casella added in the grid and the
''' configurator written (artconf, casellx). Its module is not in the demo licence, so the window
''' is opened behind the licence check.
''' </summary>
Public Class CpimcoFormTest
  Private Const Codice As String = "ZZ152CONF"
  Private Const Copia As String = "ZZ152COPIA"

  ''' <summary>Answers the choice dialog FRMCPSE2P with the article strCodice.</summary>
  Private Class SceltaConfiguratore
    Implements IDisposable
    Private WithEvents tmr As New Timer
    Private strCodice As String

    Public Sub New(ByVal strCodice As String)
      Me.strCodice = strCodice
      tmr.Interval = 100
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      For Each f As Form In Application.OpenForms
        If TypeOf f Is FRMCPSE2P AndAlso f.Visible Then
          Dim dlg As FRMCPSE2P = DirectCast(f, FRMCPSE2P)
          dlg.edConfiguratore.Text = strCodice
          dlg.edConfiguratore_Validated(dlg.edConfiguratore, EventArgs.Empty)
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
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr) VALUES ('DEMO', @p0, 'Armadio configurabile 152')", CLE__APP.DBTIPO.DBAZI, Codice)
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM casellx WHERE codditt = 'DEMO' AND ca_codconf = @p0", CLE__APP.DBTIPO.DBAZI, Codice)
    oCld.ExecutePar("DELETE FROM listini WHERE codditt = 'DEMO' AND lc_codart = @p0", CLE__APP.DBTIPO.DBAZI, Codice)
    oCld.ExecutePar("DELETE FROM artconf WHERE codditt = 'DEMO' AND ac_codart = @p0", CLE__APP.DBTIPO.DBAZI, Codice)
    oCld.ExecutePar("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = @p0", CLE__APP.DBTIPO.DBAZI, Codice)
    oCld.Execute("DELETE FROM confproc WHERE codditt = 'DEMO' AND pr_codice BETWEEN 91520 AND 91540")
    oCld.ExecutePar("DELETE FROM listini WHERE codditt = 'DEMO' AND lc_codart = @p0", CLE__APP.DBTIPO.DBAZI, Copia)
    oCld.ExecutePar("DELETE FROM artconf WHERE codditt = 'DEMO' AND ac_codart = @p0", CLE__APP.DBTIPO.DBAZI, Copia)
    oCld.ExecutePar("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = @p0", CLE__APP.DBTIPO.DBAZI, Copia)
  End Sub

  ''' <summary>
  ''' A new casella (code, description) taken with the row's save: the first typed in the grid's
  ''' new row (tlbRecordNuovo); a further one put straight in the grid's rows, since the stand-in
  ''' grid (a DataGridView) does not keep a new row of a sorted list focused.
  ''' </summary>
  Private Sub NuovaCasella(ByVal frm As Object, ByVal strCod As String, ByVal strDescr As String)
    Dim dtt As DataTable = DirectCast(frm.dsImco, DataSet).Tables("CASELLX")
    If dtt.Select("ca_casid > 0").Length = 0 Then
      frm.tlbRecordNuovo.PerformClick()
      Dim drv As DataRowView = DirectCast(frm.dcImco.Current, DataRowView)
      drv("ca_codcas") = strCod
      drv("ca_descase") = strDescr
      drv.EndEdit()
    Else
      Dim dtr As DataRow = dtt.NewRow
      dtt.Rows.Add(dtr)
      dtr("ca_codcas") = strCod
      dtr("ca_descase") = strDescr
    End If
    frm.tlbRecordSalva.PerformClick()
  End Sub

  <Fact>
  Public Sub TlbSalva_NuovoConfiguratoreConUnaCasella_EInArtconfECasellx()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, dlg As New SceltaConfiguratore(Codice)
      Dim frm As Object = ApriDietroLicenza(New FRMCPIMCO, host)
      Try
        frm.tlbNuovo.PerformClick()
        Assert.Equal(Codice, DirectCast(frm.oCleImco, CLECPIMCO).strSe2pCodconf)
        Assert.True(frm.pnImco.Visible)
        NuovaCasella(frm, "ZZC1", "Colore anta")
        Assert.Equal(1, DirectCast(frm.dsImco, DataSet).Tables("CASELLX").Select("ca_codcas = 'ZZC1' AND ca_casid > 0").Length)
        frm.tlbSalva.PerformClick()
        Dim dttConf As DataTable = oCld.OpenRecordsetPar("SELECT ac_insobbcas, ac_opnome FROM artconf WHERE codditt = 'DEMO' AND ac_codart = @p0", CLE__APP.DBTIPO.DBAZI, Codice)
        Assert.Equal(1, dttConf.Rows.Count)
        Assert.Equal("O", NTSCStr(dttConf.Rows(0)!ac_insobbcas))
        Dim dttCas As DataTable = oCld.OpenRecordsetPar("SELECT ca_casid, ca_livello, ca_uidpadre, ca_descase, ca_summary FROM casellx WHERE codditt = 'DEMO' AND ca_codconf = @p0 AND ca_codcas = 'ZZC1'", CLE__APP.DBTIPO.DBAZI, Codice)
        Assert.Equal(1, dttCas.Rows.Count)
        Assert.Equal(1, NTSCInt(dttCas.Rows(0)!ca_casid))
        Assert.Equal(0, NTSCInt(dttCas.Rows(0)!ca_livello))
        Assert.Equal(0, NTSCInt(dttCas.Rows(0)!ca_uidpadre))
        Assert.Equal("Colore anta", NTSCStr(dttCas.Rows(0)!ca_descase))
        Assert.Equal("N", NTSCStr(dttCas.Rows(0)!ca_summary))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A casella typed by the user in the grid's new row (at its bottom) is taken with the row's save and the configurator's.</summary>
  ''' <summary>Salva with a casella typed and not yet saved, Annulla to "Salvare le modifiche?": nothing is written, the casella stays in the grid.</summary>
  <Fact>
  Public Sub TlbSalva_AnnullaAlSalvataggioDellaRiga_NonScriveIlConfiguratore()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, dlg As New SceltaConfiguratore(Codice)
      Dim frm As Object = ApriDietroLicenza(New FRMCPIMCO, host)
      Try
        frm.tlbNuovo.PerformClick()
        frm.tlbRecordNuovo.PerformClick()
        Dim drv As DataRowView = DirectCast(frm.dcImco.Current, DataRowView)
        drv("ca_codcas") = "ZZC1"
        drv("ca_descase") = "Colore anta"
        drv.EndEdit()
        ' Yes to the update of the configurator, Annulla to saving the row.
        Dim nBox As Integer = 0
        op.AllaDomanda = Sub(f)
                           nBox += 1
                           op.Risposta = If(nBox = 1, DialogResult.Yes, DialogResult.Cancel)
                         End Sub
        frm.tlbSalva.PerformClick()
        Assert.Equal(2, nBox)
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT ac_codart FROM artconf WHERE codditt = 'DEMO' AND ac_codart = @p0", CLE__APP.DBTIPO.DBAZI, Codice).Rows.Count)
        Assert.Equal(1, DirectCast(frm.dsImco, DataSet).Tables("CASELLX").Select("ca_codcas = 'ZZC1'").Length)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub GrigliaRigaNuova_CasellaDigitata_InCasellx()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, dlg As New SceltaConfiguratore(Codice)
      Dim frm As Object = ApriDietroLicenza(New FRMCPIMCO, host)
      Try
        frm.tlbNuovo.PerformClick()
        Dim grid As DataGridView = frm.grImco
        ' The user clicks the grid's new row (nothing may go wrong there), then types its code and description.
        Dim strLog As String = IO.Path.Combine(If(CLN__STD.LogDir = "", IO.Path.GetTempPath, CLN__STD.LogDir), "BusNet_msgbox.log")
        Dim nPrima As Integer = If(IO.File.Exists(strLog), IO.File.ReadAllText(strLog).Length, 0)
        grid.Focus()
        grid.CurrentCell = grid.Rows(grid.Rows.Count - 1).Cells("ca_codcas")
        Application.DoEvents()
        Assert.DoesNotContain("FRMCPIMCO", If(IO.File.Exists(strLog), IO.File.ReadAllText(strLog).Substring(nPrima), ""))
        ' Typing starts the row: the grid adds it and opens the cell's editor.
        grid.BeginEdit(True)
        Assert.True(grid.IsCurrentCellInEditMode)
        grid.EditingControl.Text = "ZZC2"
        grid.NotifyCurrentCellDirty(True)
        Assert.True(grid.EndEdit())
        Dim nRiga As Integer = grid.CurrentCell.RowIndex
        Assert.True(ScriviCella(grid, nRiga, "ca_descase", "Maniglia"))
        frm.tlbRecordSalva.PerformClick()
        frm.tlbSalva.PerformClick()
        Dim dttCas As DataTable = oCld.OpenRecordsetPar("SELECT ca_descase FROM casellx WHERE codditt = 'DEMO' AND ca_codconf = @p0 AND ca_codcas = 'ZZC2'", CLE__APP.DBTIPO.DBAZI, Codice)
        Assert.Equal(1, dttCas.Rows.Count)
        Assert.Equal("Maniglia", NTSCStr(dttCas.Rows(0)!ca_descase))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbRecordSalva_CodiceCasellaRipetuto_NonScriveIlConfiguratore()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, dlg As New SceltaConfiguratore(Codice)
      Dim frm As Object = ApriDietroLicenza(New FRMCPIMCO, host)
      Try
        Dim lstMsg As New List(Of String)
        frm.tlbNuovo.PerformClick()
        AddHandler DirectCast(frm.oCleImco, CLECPIMCO).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        NuovaCasella(frm, "ZZC1", "Colore anta")
        NuovaCasella(frm, "ZZC1", "Colore maniglia")
        Assert.Contains(lstMsg, Function(s) s.Contains("non è univoco"))
        frm.tlbSalva.PerformClick()
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT ac_codart FROM artconf WHERE codditt = 'DEMO' AND ac_codart = @p0", CLE__APP.DBTIPO.DBAZI, Codice).Rows.Count)
      Finally
        DirectCast(frm.dsImco, DataSet).RejectChanges()
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
  ''' <summary>Listini of a casella (FRMCPLISC): a new row dropped with Ripristina goes without an error; a price typed is the casella's, of the list type shown, and the configurator's save writes it.</summary>
  <Fact>
  Public Sub TlbListini_PrezzoDellaCasella_ScrittoConIlConfiguratore()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim nLog As Integer = 0
    Dim strErrori As String = Nothing
    Using op As New OperatoreCheRisponde, dlg As New SceltaConfiguratore(Codice), tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If TypeOf f Is FRMCPLISC AndAlso f.Visible Then
                                 tmr.Stop()
                                 Dim ce As NTSXXLIST = DirectCast(f, FRMCPLISC).ceListini
                                 ' A new row dropped with Ripristina leaves nothing behind, and no error.
                                 Dim strLog As String = DirectCast(f, FRMCPLISC).oApp.ErrorLogFile
                                 nLog = If(IO.File.Exists(strLog), IO.File.ReadAllText(strLog).Length, 0)
                                 ce.dcList.AddNew()
                                 ce.Ripristina()
                                 strErrori = If(IO.File.Exists(strLog), IO.File.ReadAllText(strLog).Substring(nLog), "")
                                 Dim drv As DataRowView = DirectCast(ce.dcList.AddNew, DataRowView)
                                 drv("lc_listino") = 1
                                 drv("lc_prezzo") = 25
                                 drv.EndEdit()
                                 f.Close()
                                 Exit For
                               End If
                             Next
                           End Sub
      Dim frm As Object = ApriDietroLicenza(New FRMCPIMCO, host)
      Try
        frm.tlbNuovo.PerformClick()
        NuovaCasella(frm, "ZZC1", "Colore anta")
        tmr.Start()
        frm.tlbListini.PerformClick()
        Assert.Equal("", strErrori)
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT lc_codcas, lc_tipo, lc_prezzo FROM listini WHERE codditt = 'DEMO' AND lc_codart = @p0", CLE__APP.DBTIPO.DBAZI, Codice)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("ZZC1|K|25", NTSCStr(dtt.Rows(0)!lc_codcas).Trim & "|" & NTSCStr(dtt.Rows(0)!lc_tipo) & "|" & NTSCDec(dtt.Rows(0)!lc_prezzo))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Duplica, "Duplica Listini" ticked with the configurator to duplicate: the new configurator's save writes its prices.</summary>
  <Fact>
  Public Sub TlbDuplica_DuplicaListini_PrezziNelNuovoConfiguratore()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr) VALUES ('DEMO', @p0, 'Armadio copia 152')", CLE__APP.DBTIPO.DBAZI, Copia)
    oCld.ExecutePar("INSERT INTO artconf (codditt, ac_codart, ac_insobbcas, ac_codcas, ac_formgencod, ac_formgendes, ac_fvalconf, ac_fvalini, ac_fpostcreaz, ac_ultagg, ac_opnome) " &
                    "VALUES ('DEMO', @p0, 'O', ' ', 0, 0, 0, 0, 0, @p1, 'Admin')", CLE__APP.DBTIPO.DBAZI, Codice, New Date(2026, 1, 15))
    oCld.ExecutePar("INSERT INTO listini (codditt, lc_codart, lc_codcas, lc_tipo, lc_listino, lc_prezzo) VALUES ('DEMO', @p0, 'ZZC1', 'K', 1, 25)", CLE__APP.DBTIPO.DBAZI, Codice)
    Dim host As Form = Nothing
    Dim nPasso As Integer = 0
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      ' The first dialog picks the configurator to duplicate, with the copy options; the second the new one.
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If TypeOf f Is FRMCPSE2P AndAlso f.Visible Then
                                 Dim dlg As FRMCPSE2P = DirectCast(f, FRMCPSE2P)
                                 nPasso += 1
                                 dlg.edConfiguratore.Text = If(nPasso = 1, Codice, Copia)
                                 dlg.edConfiguratore_Validated(dlg.edConfiguratore, EventArgs.Empty)
                                 If nPasso = 1 Then dlg.ckListini.Checked = True
                                 dlg.cmdOk.PerformClick()
                                 Exit For
                               End If
                             Next
                           End Sub
      tmr.Start()
      Dim frm As Object = ApriDietroLicenza(New FRMCPIMCO, host)
      Try
        frm.tlbDuplica.PerformClick()
        Assert.Equal(2, nPasso)
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT lc_codcas, lc_prezzo FROM listini WHERE codditt = 'DEMO' AND lc_codart = @p0", CLE__APP.DBTIPO.DBAZI, Copia)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("ZZC1|25", NTSCStr(dtt.Rows(0)!lc_codcas).Trim & "|" & NTSCDec(dtt.Rows(0)!lc_prezzo))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' F5 on a casella's "Cod. Funz. di validazione" (ZOOMPROCEDCONFIG): the configurator's procedures (confproc) of the
  ''' validation's context (4), functions only, not an expression nor another context's; the one picked is the casella's.
  ''' </summary>
  <Fact>
  Public Sub F5_FunzioneDiValidazione_TraLeProcedureDelContesto()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("INSERT INTO confproc (codditt, pr_codice, pr_nome, pr_tipo, pr_context) VALUES ('DEMO', 91520, 'Valida colore', 'F', '4')," &
                 " ('DEMO', 91530, 'Espressione colore', 'E', '4'), ('DEMO', 91540, 'Genera codice', 'F', '1')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde, dlg As New SceltaConfiguratore(Codice)
      Dim frm As Object = ApriDietroLicenza(New FRMCPIMCO, host)
      Try
        frm.tlbNuovo.PerformClick()
        NuovaCasella(frm, "ZZC1", "Colore anta")
        Dim grid As DataGridView = frm.grImco
        Dim nRiga As Integer = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) NTSCStr(r.Cells("ca_codcas").Value) = "ZZC1").Index
        grid.Focus()
        grid.CurrentCell = grid.Rows(nRiga).Cells("ca_fvalcas")
        Application.DoEvents()
        Using z As New SceltaDaZoom("pr_codice", "91520")
          frm.tlbRecordZoom.PerformClick()
          Assert.Contains("91520", z.lstCodici)
          Assert.DoesNotContain("91530", z.lstCodici)
          Assert.DoesNotContain("91540", z.lstCodici)
        End Using
        Assert.Equal(91520, NTSCInt(DirectCast(frm.dsImco, DataSet).Tables("CASELLX").Select("ca_codcas = 'ZZC1'")(0)!ca_fvalcas))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Nuovo, 88NO typed (no article) and Ok: the code is refused once and the box gets back its last good value (blank),
  ''' not a code typed on the way (88N) that is refused in turn, without end.
  ''' </summary>
  <Fact>
  Public Sub TlbNuovo_CodiceInesistente_RiprendeIlValorePrecedente()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim strRipreso As String = Nothing
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      Dim dlg As FRMCPSE2P = Nothing
      AddHandler tmr.Tick, Sub()
                             ' Boxes without end (each code put back refused in turn) are ended by Annulla.
                             If dlg IsNot Nothing Then
                               If op.lstTesti.Count > 3 Then tmr.Stop() : dlg.cmdAnnulla.PerformClick()
                               Return
                             End If
                             For Each f As Form In Application.OpenForms
                               If TypeOf f Is FRMCPSE2P AndAlso f.Visible Then
                                 dlg = DirectCast(f, FRMCPSE2P)
                                 Digita(dlg.edConfiguratore, "88NO")
                                 Clicca(dlg.cmdOk, 5)
                                 strRipreso = dlg.edConfiguratore.Text
                                 tmr.Stop()
                                 dlg.cmdAnnulla.PerformClick()
                                 Exit For
                               End If
                             Next
                           End Sub
      tmr.Start()
      Dim frm As Object = ApriDietroLicenza(New FRMCPIMCO, host)
      Try
        frm.tlbNuovo.PerformClick()
        Assert.Equal(1, op.lstTesti.Where(Function(s) s.Contains("inesistente")).Count)
        Assert.Equal("", strRipreso.Trim)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
