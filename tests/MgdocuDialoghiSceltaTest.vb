Imports Xunit

''' <summary>
''' 176 BNMGDOCU's dialogs opened by their callers' buttons (each caller behind the purchase check, as its own tests open
''' it): a timer finds the dialog among the open windows, makes a choice and confirms it; the caller's job goes on.
''' </summary>
Public Class MgdocuDialoghiSceltaTest
  Private oCld As CLD__BASE

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  ''' <summary>
  ''' Answers the message boxes while it runs (No to those whose text holds strNo, Yes to the others, their texts in
  ''' lstTesti) and hands the window named strDialogo to fnDialogo each time one shows (nVisto counts them).
  ''' </summary>
  Private Class Operatore
    Implements IDisposable
    Private WithEvents tmr As New Timer With {.Interval = 100}
    Public lstTesti As New List(Of String)
    Public nVisto As Integer
    Private ReadOnly strDialogo, strNo As String
    Private ReadOnly fnDialogo As Action(Of Object)
    Private ReadOnly lstVisti As New List(Of Form)

    Public Sub New(ByVal strDialogo As String, ByVal fnDialogo As Action(Of Object), Optional ByVal strNo As String = Nothing)
      Me.strDialogo = strDialogo
      Me.fnDialogo = fnDialogo
      Me.strNo = strNo
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
        If f.Modal AndAlso f.GetType.Name.Contains("MessageBox") Then
          Dim fi As Reflection.FieldInfo = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
          Dim strTesto As String = If(fi Is Nothing, "", CStr(fi.GetValue(f)))
          lstTesti.Add(strTesto)
          f.DialogResult = If(strNo IsNot Nothing AndAlso strTesto.Contains(strNo), DialogResult.No, DialogResult.Yes)
        ElseIf f.Name = strDialogo AndAlso f.Visible AndAlso Not lstVisti.Contains(f) Then
          lstVisti.Add(f)
          nVisto += 1
          fnDialogo(f)
        End If
      Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Dispose()
    End Sub
  End Class

  Private Sub PulisciAvex()
    Sql("DELETE FROM avlavp WHERE codditt = @p0 AND lce_codcope = 1769", Ditta)
    Sql("DELETE FROM tabcope WHERE codditt = @p0 AND tb_codcope = 1769", Ditta)
    Sql("DELETE FROM tabcent WHERE codditt = @p0 AND tb_codcent IN (1761, 1762)", Ditta)
    Sql("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga = 1763", Ditta)
    Sql("DELETE FROM tabtpbf WHERE codditt = @p0 AND tb_codtpbf = 1763", Ditta)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart = 'Z176ART'", Ditta)
    Sql("DELETE FROM testord WHERE codditt = @p0 AND td_tipork = 'H' AND td_anno = 2026 AND td_serie = 'Q' AND td_numord = 176", Ditta)
    For Each strTab As String In {"movord", "attivit", "keyord", "assris"}
      Dim p As String = If(strTab = "movord", "mo", If(strTab = "attivit", "at", If(strTab = "keyord", "ko", "as")))
      Sql("DELETE FROM " & strTab & " WHERE codditt = @p0 AND " & p & "_tipork = 'H' AND " & p & "_anno = 2026 AND " & p & "_serie = 'Q' AND " & p & "_numord = 176", Ditta)
    Next
  End Sub

  ''' <summary>
  ''' FRMDBAVEX behind the purchase check, on the work of operator 1769 started and completed (10 pieces) on the single phase
  ''' of production order H 2026/Q/176 (article Z176ART) at centre 1761; with bVersabile the order's head, the centre's
  ''' warehouse and its account, the posting's causals, and the article kept by lots, so that the posting goes on.
  ''' </summary>
  Private Function ApriAvex(ByRef host As Form, ByVal bVersabile As Boolean) As Object
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    PulisciAvex()
    Sql("INSERT INTO tabcope (codditt, tb_codcope, tb_descope) VALUES (@p0, 1769, 'Operaio 176')", Ditta)
    Sql("INSERT INTO tabcent (codditt, tb_codcent, tb_descent, tb_magterz) VALUES (@p0, 1761, 'Centro 176 A', @p1), (@p0, 1762, 'Centro 176 B', 0)", Ditta, If(bVersabile, 1763, 0))
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_geslotti) VALUES (@p0, 'Z176ART', 'Articolo 176', 'PZ', @p1)", Ditta, If(bVersabile, "S", "N"))
    Sql("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_ump, mo_unmis, mo_quant, mo_colli, mo_perqta, mo_valore, mo_prezzo, mo_commeca, mo_subcommeca, mo_datcons, mo_magaz) " &
        "VALUES (@p0, 'H', 2026, 'Q', 176, 1, 'Z176ART', 'PZ', 'PZ', 10, 10, 1, 100, 10, 0, '0', '2026-12-31', 1763)", Ditta)
    Sql("INSERT INTO attivit (codditt, at_tipork, at_anno, at_serie, at_numord, at_riga, at_fase, at_codlavo, at_qtapr, at_qtaes, at_flevas, at_tempattpr, at_tempesepr) " &
        "VALUES (@p0, 'H', 2026, 'Q', 176, 1, 10, 0, 10, 0, 'C', 0, 0)", Ditta)
    Sql("INSERT INTO keyord (codditt, ko_tipork, ko_anno, ko_serie, ko_numord, ko_riga, ko_codart, ko_conto) VALUES (@p0, 'H', 2026, 'Q', 176, 1, 'Z176ART', 0)", Ditta)
    Sql("INSERT INTO assris (codditt, as_tipork, as_anno, as_serie, as_numord, as_riga, as_fase, as_codcent, as_unlav) VALUES (@p0, 'H', 2026, 'Q', 176, 1, 10, 1761, '1')", Ditta)
    If bVersabile Then
      Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga, tb_magconto) VALUES (@p0, 1763, 'Terzista 176', @p1)", Ditta, Cliente + 1)
      Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_tipobf, td_magaz, td_magaz2, td_magimp, td_valuta, td_listino, td_datord) " &
          "VALUES (@p0, 'H', 2026, 'Q', 176, @p1, 1763, 1763, 1763, 1763, 0, '0', '2026-01-10')", Ditta, Cliente + 1)
      Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tcauscap, tb_tmagazz) VALUES (@p0, 1763, 'Produzione 176', 1761, 1762, 1763)", Ditta)
    End If
    Dim frm As Object = ApriDietroLicenza(New FRMDBAVEX, host)
    For Each bCompleta As Boolean In {False, True}
      frm.edCodcope.Text = "1769"
      frm.edCodcope_Validated(frm.edCodcope, EventArgs.Empty)
      Digita(frm.edIdRiga, "H2026Q00017600010010" & vbCr)
      frm.edCentro.Text = "1761"
      frm.edCentro_Validated(frm.edCentro, EventArgs.Empty)
      If bCompleta Then
        frm.opAzione2.Checked = True
        frm.edQtaBuona.Text = "10"
        frm.edQtaBuona_Validated(frm.edQtaBuona, EventArgs.Empty)
        frm.edTempoImpiegato.Text = "1"
      End If
      frm.cmdElabora.PerformClick()
      Application.DoEvents()
    Next
    Return frm
  End Function

  ''' <summary>
  ''' Production progress (191 FRMDBAVEX): the same work completed on two centres; the posting of all rows (Versa, No to
  ''' "the current row only") asks FRMDBSECE which centre to post, and goes on with the one chosen (here it finds its
  ''' warehouse missing).
  ''' </summary>
  <Fact>
  Public Sub Dbavex_VersaDiDueCentri_ProsegueColCentroScelto()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim nRighe As Integer
    Using op As New Operatore("FRMDBSECE", Sub(f As Object)
                                              nRighe = f.grvSece.RowCount
                                              f.grvSece.FocusedRowHandle = 1
                                              f.cmdConferma.PerformClick()
                                            End Sub, "Eseguo il versamento della riga")
      Try
        frm = ApriAvex(host, False)
        Sql("INSERT INTO avlavp SELECT * FROM avlavp WHERE codditt = @p0 AND lce_codcope = 1769", Ditta)
        Sql("UPDATE avlavp SET lce_codcent = 1762, lce_progr = lce_progr + 1000000 WHERE ctid = (SELECT max(ctid) FROM avlavp WHERE codditt = @p0 AND lce_codcope = 1769)", Ditta)
        frm.Apri()
        frm.cmdVersa.PerformClick()
        Assert.Equal(2, nRighe)
        Assert.Equal(1762, CInt(frm.oCleAvex.nSeceCodcent))
        Assert.Contains(op.lstTesti, Function(s) s.Contains("magazzino associato al centro numero '1762'"))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        PulisciAvex()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The posting of a product kept by lots: the entity's FORMSLOMA asks FRMDBLOMA the lot of the load's row; the lot typed
  ''' is in the rows (TTARTICO) the entity reads on from when the window closes.
  ''' </summary>
  <Fact>
  Public Sub Dbavex_VersaArticoloALotti_LottoNelleRigheDelVersamento()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstLetti As New List(Of String)
    Using op As New Operatore("FRMDBLOMA", Sub(f As Object)
                                              Assert.True(ScriviCella(f.grLoma, 0, "ar_maxlotto", "1769"))
                                              f.cmdConferma.PerformClick()
                                            End Sub)
      Try
        frm = ApriAvex(host, True)
        AddHandler DirectCast(frm.oCleAvex, CLEDBAVEX).RemoteEvent,
          Sub(sender As Object, ByRef e As NTSEventArgs)
            If e.TipoEvento <> "FORMSLOMA:" Then Return
            For Each r As DataRow In oCld.OpenRecordsetPar("SELECT ar_codart, ar_maxlotto, ar_scosic FROM ttartico WHERE codditt = @p0 AND instid = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, frm.oCleAvex.lIITTartico).Rows
              lstLetti.Add(NTSCStr(r!ar_codart) & " " & NTSCInt(r!ar_maxlotto) & " " & NTSCInt(r!ar_scosic) & " " & e.RetValue)
            Next
          End Sub
        frm.cmdVersa.PerformClick()
        ' Each time the window showed (the posting's unload and load of the product ask), its row came back with the lot.
        Assert.NotEqual(0, op.nVisto)
        Assert.Equal(op.nVisto, lstLetti.Count)
        Assert.All(lstLetti, Sub(s) Assert.Equal("Z176ART 1769 -1 ", s))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        PulisciAvex()
      End Try
    End Using
  End Sub

  Private Const Cliente As Integer = 17610001

  Private Sub PulisciVeboll()
    Sql("DELETE FROM testmag WHERE codditt = @p0 AND tm_tipork = 'B' AND tm_anno = 2026 AND tm_serie = 'W'", Ditta)
    Sql("DELETE FROM movmag WHERE codditt = @p0 AND mm_tipork = 'B' AND mm_anno = 2026 AND mm_serie = 'W'", Ditta)
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = 'B' AND tb_numserie = 'W' AND tb_numcodl = 2026", Ditta)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto IN (@p1, @p2)", Ditta, Cliente, Cliente + 1)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart LIKE 'Z176%'", Ditta)
    Sql("DELETE FROM artest WHERE codditt = @p0 AND ae_codartf = 'F176X'", Ditta)
    Sql("DELETE FROM tabmarc WHERE codditt = @p0 AND tb_codmarc IN (1761, 1762)", Ditta)
    Sql("DELETE FROM tabciva WHERE tb_codciva = 1761")
    Sql("DELETE FROM tabmaga WHERE codditt = @p0 AND tb_codmaga = 1761", Ditta)
    Sql("DELETE FROM tabcaum WHERE tb_codcaum = 1761")
    Sql("DELETE FROM tabtpbf WHERE codditt = @p0 AND tb_codtpbf = 1761", Ditta)
    Sql("DELETE FROM tabpaga WHERE tb_codpaga = 1761")
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_nomprop = 'NoWing'")
    Sql("UPDATE tabpeve SET tb_conclpriv = 0 WHERE codditt = @p0", Ditta)
  End Sub

  ''' <summary>FRMVEBOLL behind the purchase check; with bNuovo a new DDT (series W) of the private customer, its head typed.</summary>
  Private Function ApriVeboll(ByRef host As Form, ByVal bNuovo As Boolean) As Object
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    PulisciVeboll()
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (1761, 22)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag) VALUES (@p0, @p1, 'C', 'Clienti privati 176', 1761), (@p0, @p2, 'F', 'Fornitore 176', 1761)", Ditta, Cliente, Cliente + 1)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, 1761, 'Magazzino 176')", Ditta)
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, 1761, 'Vendita 176', -1, 1, 0, 0, 0, 'N', 'V')", Ditta)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, 1761, 'DDT 176', 1761, 1761)", Ditta)
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (1761, 'Rimessa 176')")
    Sql("UPDATE tabpeve SET tb_conclpriv = @p1 WHERE codditt = @p0", Ditta, Cliente)
    Dim frm As Object = ApriDietroLicenza(New FRMVEBOLL, host)
    If bNuovo Then
      frm.cbTipoDoc.SelectedValue = "B"
      frm.edAnnoDoc.Text = "2026"
      frm.edSerieDoc.Text = "W"
      frm.edNumDoc.Text = "0"
      frm.tlbNuovo.PerformClick()
      Application.DoEvents()
      Digita(frm.edEt_conto, Cliente.ToString)
      Digita(frm.edEt_tipobf, "1761")
      Digita(frm.edEt_magaz, "1761")
      Digita(frm.edEt_causale, "1761")
      frm.edEt_codpaga.Focus()
      Application.DoEvents()
    End If
    Return frm
  End Function

  ''' <summary>
  ''' A DDT to the private customers' account (tabpeve.tb_conclpriv): the toolbar's "Dati anagrafici privato" opens
  ''' FRMMGANPR; the data typed and confirmed are the head's (et_an*, shown as the customer) and are saved with the DDT.
  ''' </summary>
  <Fact>
  Public Sub Veboll_DatiPrivato_NellaTestaESalvati()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New Operatore("FRMMGANPR", Sub(f As Object)
                                              f.edEt_andescr1.Text = "Mario Rossi"
                                              f.edEt_anindir.Text = "Via Po 1"
                                              f.edEt_ancitta.Text = "Lodi"
                                              f.edEt_anprov.Text = "lo"
                                              f.cmdConferma.PerformClick()
                                            End Sub)
      Try
        frm = ApriVeboll(host, True)
        frm.tlbDatiPrivato.PerformClick()
        Assert.Equal(1, op.nVisto)
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        Assert.Equal("Mario Rossi", NTSCStr(oCle.dttET.Rows(0)!et_andescr1))
        Assert.Equal("LO", NTSCStr(oCle.dttET.Rows(0)!et_anprov))
        Assert.StartsWith("Mario Rossi ", NTSCStr(oCle.dttET.Rows(0)!xx_conto))
        Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False))
        Assert.Equal("Lodi", NTSCStr(oCld.OpenRecordset("SELECT tm_ancitta FROM testmag WHERE codditt = 'DEMO' AND tm_tipork = 'B' AND tm_anno = 2026 AND tm_serie = 'W'").Rows(0)!tm_ancitta))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        PulisciVeboll()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A supplier's code of two catalogue rows (artest, two brands): the entity's SelCatForn event opens FRMMGCACL, the
  ''' second row chosen; the entity gets its supplier and brand.
  ''' </summary>
  <Fact>
  Public Sub Veboll_CatalogoFornitori_FornitoreEMarcaScelti()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim nRighe As Integer
    Using op As New Operatore("FRMMGCACL", Sub(f As Object)
                                              nRighe = f.grvCacl.RowCount
                                              f.grvCacl.FocusedRowHandle = 1
                                              f.cmdConferma.PerformClick()
                                            End Sub)
      Try
        frm = ApriVeboll(host, False)
        Sql("INSERT INTO tabmarc (codditt, tb_codmarc, tb_desmarc) VALUES (@p0, 1761, 'Marca A'), (@p0, 1762, 'Marca B')", Ditta)
        Sql("INSERT INTO artest (codditt, ae_codartf, ae_forn, ae_codmarc, ae_descr) VALUES (@p0, 'F176X', @p1, 1761, 'Vite A'), (@p0, 'F176X', @p1, 1762, 'Vite B')", Ditta, Cliente + 1)
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        oCle.ThrowRemoteEvent(New NTSEventArgs("SelCatFornF176X", ""))
        Assert.Equal(2, nRighe)
        Assert.False(oCle.bCaclAnnullato)
        Assert.Equal(Cliente + 1, oCle.lCaclForn)
        Assert.Equal(1762, oCle.nCaclCodmarc)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        PulisciVeboll()
      End Try
    End Using
  End Sub

  ''' <summary>The entity's SELCODART: event with a code typed opens FRM__ARTI on the articles it begins; the one chosen is the answer.</summary>
  <Fact>
  Public Sub Veboll_SelezioneArticolo_CodiceScelto()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim nRighe As Integer
    Using op As New Operatore("FRM__ARTI", Sub(f As Object)
                                              nRighe = f.grvArti.RowCount
                                              f.grvArti.FocusedRowHandle = 1
                                              f.cmdConferma.PerformClick()
                                            End Sub)
      Try
        frm = ApriVeboll(host, False)
        Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis) VALUES (@p0, 'Z176A', 'Vite 176', 'PZ'), (@p0, 'Z176B', 'Bullone 176', 'PZ')", Ditta)
        Dim e As New NTSEventArgs("SELCODART:", "Z176")
        DirectCast(frm.oCleBoll, CLEVEBOLL).ThrowRemoteEvent(e)
        Assert.Equal(2, nRighe)
        Assert.Equal("Z176B", e.RetValue)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        PulisciVeboll()
      End Try
    End Using
  End Sub
End Class
