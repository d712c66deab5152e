Imports Xunit

''' <summary>
''' 158: the posting of the professional-billing documents FRMPAPNPA (BNPAPNPA, C#) on CLEVEPNFA
''' (515) and CLDVEPNFA (172). Its module (extended mask 128) is not in the demo licence, so it is
''' opened behind CLE__APP.CanExecute as RunChild does next: the selected types of the year are posted
''' from the toolbar (Elabora) and the others left alone; a missing entry date stops the run, and a
''' document whose type has no posting causal is left out with the reason in the run's log.
''' </summary>
Public Class PapnpaFormTest
  Private Const Anno As Integer = 2093
  Private Const Serie As String = "Q"

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_codcauc) VALUES ('DEMO', 9158, 9158)")
    oCld.Execute("INSERT INTO tabcauc (codditt, tb_codcauc, tb_descauc, tb_contiva) VALUES ('DEMO', 9158, 'Parcella di prova', 9158003)")
    oCld.Execute("INSERT INTO tabcove (codditt, tb_codcove, tb_concove) VALUES ('DEMO', 9158, 9158002)")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM prinot WHERE codditt = 'DEMO' AND pn_tmanno = " & Anno)
    oCld.Execute("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_anno = " & Anno & " AND tm_serie = '" & Serie & "'")
    oCld.Execute("DELETE FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'PN' AND tb_numcodl = " & Anno)
    oCld.Execute("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf IN (9158, 9159)")
    oCld.Execute("DELETE FROM tabcauc WHERE tb_codcauc = 9158")
    oCld.Execute("DELETE FROM tabcove WHERE codditt = 'DEMO' AND tb_codcove = 9158")
  End Sub

  Private Sub Documento(ByVal oCld As CLD__BASE, ByVal strTipork As String, ByVal lNumdoc As Integer, ByVal nTipobf As Integer)
    oCld.Execute("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_conto, tm_tipobf, tm_controp, tm_imponib_1, tm_imposta_1, tm_totdoc)" &
                 " VALUES ('DEMO', '" & strTipork & "', " & Anno & ", '" & Serie & "', " & lNumdoc & ", '" & Anno & "-03-10', 9158001, " & nTipobf & ", 9158, 200, 44, 244)")
  End Sub

  ''' <summary>Fills the selection as the user does: invoices and fee notices of the year, series Q, entry date strDatreg.</summary>
  Private Sub Selezione(ByVal frm As Object, ByVal strDatreg As String)
    frm.ckTipork1.Checked = True
    frm.ckTipork2.Checked = False
    frm.ckTipork3.Checked = True
    frm.ckTipork4.Checked = False
    frm.ckTipork5.Checked = False
    frm.edAnnodoc.Text = Anno.ToString
    frm.edDatdocDa.Text = New Date(Anno, 1, 1).ToShortDateString
    frm.edDatdocA.Text = New Date(Anno, 12, 31).ToShortDateString
    frm.ckSerie.Checked = True
    frm.edSeriedoc.Text = Serie
    frm.edEscomp.Text = Anno.ToString
    frm.edDatreg.Text = strDatreg
  End Sub

  <Fact>
  Public Sub TlbElabora_FattureEParcelleDellAnno_Contabilizzate()
    Dim oCld As CLD__BASE = Dati()
    Documento(oCld, "1", 1, 9158)
    Documento(oCld, "3", 2, 9158)
    Documento(oCld, "2", 3, 9158)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMPAPNPA, host)
      Try
        Selezione(frm, New Date(Anno, 3, 31).ToShortDateString)
        frm.tlbElabora.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT tm_numdoc, tm_flcont, tm_numregef FROM testmag WHERE codditt = 'DEMO' AND tm_anno = " & Anno & " AND tm_serie = '" & Serie & "' ORDER BY tm_numdoc")
        Assert.Equal("S", dtt.Rows(0)!tm_flcont.ToString)
        Assert.Equal("S", dtt.Rows(1)!tm_flcont.ToString)
        Assert.NotEqual("S", dtt.Rows(2)!tm_flcont.ToString)
        Dim dttPn As DataTable = oCld.OpenRecordset("SELECT pn_tmnumdoc, pn_darave, pn_importo, pn_escomp, pn_datreg FROM prinot WHERE codditt = 'DEMO' AND pn_tmanno = " & Anno & " ORDER BY pn_numreg, pn_riga")
        Assert.Equal(6, dttPn.Rows.Count)
        Assert.Equal(244D, NTSCDec(dttPn.Rows(0)!pn_importo))
        Assert.Equal("D", dttPn.Rows(0)!pn_darave.ToString)
        Assert.Equal(Anno, NTSCInt(dttPn.Rows(0)!pn_escomp))
        Assert.Equal(New Date(Anno, 3, 31), CDate(dttPn.Rows(0)!pn_datreg).Date)
        Assert.Equal(0, oCld.OpenRecordset("SELECT pn_riga FROM prinot WHERE codditt = 'DEMO' AND pn_tmanno = " & Anno & " AND pn_tmnumdoc = 3").Rows.Count)
        Assert.False(CType(frm.oClePnfa, CLEVEPNFA).LogError)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbElabora_SenzaDataOCausale_NonContabilizza()
    Dim oCld As CLD__BASE = Dati()
    Documento(oCld, "1", 4, 9159)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMPAPNPA, host)
      Try
        Dim oCle As CLEVEPNFA = CType(frm.oClePnfa, CLEVEPNFA)
        Dim lstMsg As New List(Of String)
        AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Selezione(frm, "")
        frm.tlbElabora.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("data di registrazione"))
        ' With the date, the document whose type has no posting causal is refused to the log.
        Selezione(frm, New Date(Anno, 3, 31).ToShortDateString)
        frm.tlbElabora.PerformClick()
        Assert.True(oCle.LogError)
        Assert.Contains("non ha una causale contabile", IO.File.ReadAllText(oCle.LogFileName))
        Assert.Equal(0, oCld.OpenRecordset("SELECT pn_riga FROM prinot WHERE codditt = 'DEMO' AND pn_tmanno = " & Anno).Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
