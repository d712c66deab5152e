Imports Xunit

''' <summary>
''' 126: the MRP navigation window FRMDBNMRP (BNDBNMRP) on CLEDBNMRP (521) and CLDDBNMRP (520), over
''' the allocations of the MRP run (ttallmrp): a customer commitment met by a production order,
''' whose component commitment is met by a supplier order; the flow is drawn with NTSXXNODO. Its
''' module (Moduli &H2020) is not in the licence, so the start refuses it; the tests open it behind
''' that check, created and Init'ed as RunChild does next.
''' </summary>
Public Class DbnmrpFormTest
  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr) VALUES ('DEMO', 'ZZNMRP1', 'Tavolo finito'), ('DEMO', 'ZZNMRP2', 'Piano in legno')")
    oCld.Execute("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_quant, mo_quaeva) VALUES" & _
                 " ('DEMO', 'R', 2026, 'Z', 91001, 1, 'ZZNMRP1', 10, 0), ('DEMO', 'H', 2026, 'Z', 91002, 1, 'ZZNMRP1', 10, 0)," & _
                 " ('DEMO', 'Y', 2026, 'Z', 91002, 1, 'ZZNMRP2', 10, 0), ('DEMO', 'O', 2026, 'Z', 91003, 1, 'ZZNMRP2', 25, 5)")
    ' the customer commitment R 91001 is met by the production order H 91002; its component commitment Y 91002 by the supplier order O 91003
    oCld.Execute("INSERT INTO ttallmrp (codditt, tta_progr, tta_codart, tta_fase, tta_codmaga, tta_quant, tta_dstipork, tta_dsanno, tta_dsserie, tta_dsnumord, tta_dsriga," & _
                 " tta_fatipork, tta_faanno, tta_faserie, tta_fanumord, tta_fariga) VALUES" & _
                 " ('DEMO', 991001, 'ZZNMRP1', 0, 1, 10, 'H', 2026, 'Z', 91002, 1, 'R', 2026, 'Z', 91001, 1)," & _
                 " ('DEMO', 991002, 'ZZNMRP2', 0, 1, 10, 'O', 2026, 'Z', 91003, 1, 'Y', 2026, 'Z', 91002, 1)")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM ttallmrp WHERE codditt = 'DEMO' AND tta_progr IN (991001, 991002)")
    oCld.Execute("DELETE FROM movord WHERE codditt = 'DEMO' AND mo_serie = 'Z' AND mo_numord IN (91001, 91002, 91003)")
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart IN ('ZZNMRP1', 'ZZNMRP2')")
  End Sub

  Private Function Righe(ByVal frm As Object, ByVal strTabella As String, ByVal strCol As String) As String
    Dim lst As New List(Of String)
    For Each dr As DataRow In DirectCast(frm.dsGri, DataSet).Tables(strTabella).Rows
      lst.Add(NTSCStr(dr(strCol)))
    Next
    Return String.Join(",", lst)
  End Function

  <Fact>
  Public Sub TabFlusso_DaImpegnoCliente_OrdiniLivelliEGrafico()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMDBNMRP, host)
      Try
        frm.cbDirezione.SelectedValue = "I"
        frm.edArticolo.Text = "ZZNMRP1"
        frm.edArticolo_ValidatedAndChanged(frm.edArticolo, EventArgs.Empty)
        Assert.Equal("Tavolo finito", NTSCStr(frm.lbArticolo.Text))
        ' Results: the customer commitments of the article.
        frm.ckIm1.Checked = True
        frm.tsNmrp.SelectedTabPageIndex = 1
        Application.DoEvents()
        Assert.Equal("IC", Righe(frm, "DOCS", "dxx_dstipork"))
        Assert.Equal(991001, NTSCInt(DirectCast(frm.dsGri, DataSet).Tables("DOCS").Rows(0)("dtta_progr")))
        ' Flow: the production order meeting it, and the component commitment of that order.
        frm.tsNmrp.SelectedTabPageIndex = 2
        Application.DoEvents()
        Assert.Equal("OP", Righe(frm, "IMPEGNI", "ixx_dstipork"))
        Assert.Equal("IP", Righe(frm, "ORDINI", "oxx_tipork"))
        ' Next level: the supplier order meeting the component commitment (25 ordered, 5 received).
        frm.tlbLivSucc.PerformClick()
        Application.DoEvents()
        Assert.Equal(1, CInt(frm.oCleNmrp.nLiv))
        Assert.Equal("OF", Righe(frm, "IMPEGNI", "ixx_dstipork"))
        Assert.Equal(20D, NTSCDec(DirectCast(frm.dsGri, DataSet).Tables("IMPEGNI").Rows(0)("ixx_qtares")))
        Assert.StartsWith("IP ", NTSCStr(frm.lbCaption.Text))
        ' The drawing: OP, under it IP, under that OF, as in ttstnmrp.
        frm.tlbCreaGrafico.PerformClick()
        Application.DoEvents()
        Dim lstNodi As New List(Of String)
        For Each ctl As Control In DirectCast(frm.pnNodi, Control).Controls
          If TypeOf ctl Is NTSXXNODO Then lstNodi.Add(DirectCast(ctl, NTSXXNODO).strTipork & ":" & DirectCast(ctl, NTSXXNODO).nLivello)
        Next
        Assert.Equal("OP:0,IP:1,OF:2", String.Join(",", lstNodi))
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tts_tipork FROM ttstnmrp WHERE codditt = 'DEMO' AND instid = @p0 ORDER BY tts_id", CLE__APP.DBTIPO.DBAZI, CInt(frm.oCleNmrp.lIITTstnmrp))
        Assert.Equal(3, dtt.Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub Ricerca_SenzaArticoloOArticoloInesistente_Rifiutata()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMDBNMRP, host)
      Try
        AddHandler DirectCast(frm.oCleNmrp, CLEDBNMRP).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Digita(frm.edArticolo, "ZZNMRPX")
        frm.edArticolo_ValidatedAndChanged(frm.edArticolo, EventArgs.Empty)
        Assert.Contains(lstMsg, Function(s) s.Contains("ZZNMRPX") AndAlso s.Contains("inesistente"))
        Assert.Equal("", NTSCStr(frm.edArticolo.Text).Trim)
        ' No article: the search stays on the filters.
        frm.tsNmrp.SelectedTabPageIndex = 1
        Application.DoEvents()
        Assert.Contains(lstMsg, Function(s) s.Contains("Indicare il codice articolo"))
        Assert.Equal(0, CInt(frm.tsNmrp.SelectedTabPageIndex))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A refused article, typed and left with Tab, puts back the one before, its description stays, and the next is checked as usual.</summary>
  <Fact>
  Public Sub Articolo_Rifiutato_RimetteIlPrecedente()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMDBNMRP, host)
      Try
        AddHandler DirectCast(frm.oCleNmrp, CLEDBNMRP).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        For Each strCodice As String In {"ZZNMRP1", "88nope", "ZZNMRP2"}
          Digita(frm.edArticolo, strCodice)
          PremiTasto(frm.edArticolo, Keys.Tab)
          Application.DoEvents()
          If strCodice = "88nope" Then
            Assert.Contains(lstMsg, Function(s) s.Contains("88NOPE") AndAlso s.Contains("inesistente"))
            Assert.Equal("ZZNMRP1", NTSCStr(frm.edArticolo.Text))
            Assert.Equal("Tavolo finito", NTSCStr(frm.lbArticolo.Text))
          End If
        Next
        Assert.Equal("Piano in legno", NTSCStr(frm.lbArticolo.Text))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
