Imports Xunit

''' <summary>
''' The till FRMREGSRE (201) and its windows in use, opened behind the licence check on the rows of
''' RegsreFormTest: the change in the totals, the total after a quantity, promotions and gifts of a
''' typed article, a typed customer, a return, a saved order reopened or taken, the customer's cards.
''' </summary>
Public Class RegsreCassaTest
  Private ReadOnly t As New RegsreFormTest
  Private Const CLIENTE2 As Integer = 92019002
  Private Const NUMCOM As Integer = 920191

  ''' <summary>The rows of these tests beside RegsreFormTest's.</summary>
  Private Sub PulisciAltro(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, CLIENTE2)
    oCld.ExecutePar("DELETE FROM refites WHERE codditt = @p0 AND ret_codtes IN (9211, 9212)", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("DELETE FROM repratresi WHERE codditt = @p0 AND pr_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, RegsreFormTest.CLIENTE)
  End Sub

  ''' <summary>Opens the till on RegsreFormTest's rows and runs prova(till, entity messages, operator, db); then closes it and cleans up.</summary>
  Private Sub Prova(ByVal prova As Action(Of Object, List(Of String), OperatoreCheRisponde, CLD__BASE))
    Dim oCld As CLD__BASE = t.Dati()
    PulisciAltro(oCld)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde
      Try
        frm = t.Apri(host, lstMsg)
        prova(frm, lstMsg, op, oCld)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        PulisciAltro(oCld)
        t.Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Runs fai on the first window of class strClasse shown while the returned timer runs (bOgniVolta: on each one), closing it after if still open.</summary>
  Friend Shared Function Quando(ByVal strClasse As String, ByVal fai As Action(Of Object), Optional ByVal bOgniVolta As Boolean = False) As Timer
    Dim tmr As New Timer With {.Interval = 150}
    Dim setFatte As New HashSet(Of Form)
    AddHandler tmr.Tick, Sub()
                           For Each f As Form In Application.OpenForms
                             If f.GetType.Name <> strClasse OrElse Not f.Visible OrElse Not setFatte.Add(f) Then Continue For
                             If Not bOgniVolta Then tmr.Stop()
                             Try
                               fai(f)
                             Finally
                               If f.Visible Then f.Close()
                             End Try
                             Exit For
                           Next
                         End Sub
    tmr.Start()
    Return tmr
  End Function

  ''' <summary>A saved order NUMCOM of the generic customer on this cash point: 2 of the article.</summary>
  Private Sub ComandaSalvata(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("INSERT INTO testcom (codditt, tc_numcom, tc_tipork, tc_conto, tc_codrepc, tc_datcom, tc_opnome, tc_totdoc) VALUES (@p0, @p1, 'C', @p2, @p3, @p4, @p5, 24.4)", _
                    CLE__APP.DBTIPO.DBAZI, Ditta, NUMCOM, RegsreFormTest.CLIENTE, t.PuntoCassa(), Date.Now, Operatore)
    oCld.ExecutePar("INSERT INTO movcom (codditt, mc_numcom, mc_riga, mc_codart, mc_descr, mc_quant, mc_prezzo, mc_codiva) VALUES (@p0, @p1, 1, @p2, 'Articolo 201', 2, 10, @p3)", _
                    CLE__APP.DBTIPO.DBAZI, Ditta, NUMCOM, RegsreFormTest.ART, RegsreFormTest.IVA)
  End Sub

  ''' <summary>The totals: 30,00 paid of 24,40 shows 5,60 of change; 10,00 paid is refused with what is still to pay, before any save.</summary>
  <Fact>
  Public Sub Totali_PagatoDiPiuEDiMeno_RestoERestanti()
    Prova(Sub(frm, lstMsg, op, oCld)
            frm.AggiungiArticolo(RegsreFormTest.ART, 2D)
            Dim strResto As String = ""
            t.Totali(frm, Sub(f As Form)
                            If f.GetType.Name <> "FRMRETOTA" Then Return
                            Dim w As Object = f
                            Dim drE As DataRow = w.oCleGsre.dttEt.Rows(0)
                            drE!et_pagato = 30D
                            strResto = CStr(w.edEt_resto.Text)
                            drE!et_pagato = 10D
                            w.ckPrnScontrino.Checked = False
                            w.ckPrnDoc.Checked = False
                            w.ckPrnScreen.Checked = False
                            w.edOperat.Text = Operatore
                            w.cmdConferma_Click(w.cmdConferma, EventArgs.Empty)
                            f.Close()
                          End Sub)
            Assert.Equal(5.6D, NTSCDec(strResto))
            Assert.Contains(op.lstTesti, Function(s) s.Contains("restanti") AndAlso s.Contains("14"))
            Assert.DoesNotContain(lstMsg, Function(s) s.Contains("La data del documento"))
          End Sub)
  End Sub

  ''' <summary>The quantity and then the discount of the line typed at the till: the total follows each at once.</summary>
  <Fact>
  Public Sub QuantitaESconto_TotaleSubito()
    Prova(Sub(frm, lstMsg, op, oCld)
            frm.AggiungiArticolo(RegsreFormTest.ART, 1D)
            frm.edQuant.Text = "3"
            frm.edQuant_Validated(frm.edQuant, EventArgs.Empty)
            Assert.Equal(36.6D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
            frm.edSconto.Text = "50"
            frm.edSconto_Validated(frm.edSconto, EventArgs.Empty)
            Assert.Equal(18.3D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
          End Sub)
  End Sub

  ''' <summary>
  ''' An article typed at the till opens its detail (FRMREARTI, confirmed) and takes its 10 %
  ''' promotion; the gift promotion on it brings the gifts' window (FRMMGOMGP) before the totals.
  ''' </summary>
  <Fact>
  Public Sub ArticoloDigitato_PromozioneEOmaggio()
    Prova(Sub(frm, lstMsg, op, oCld)
            oCld.ExecutePar("INSERT INTO tabrepr (codditt, tb_codrepr, tb_desrepr, tb_tipopr, tb_codart, tb_scont1) VALUES (@p0, 9201, 'Sconto 201', 'S', @p1, 10)", CLE__APP.DBTIPO.DBAZI, Ditta, RegsreFormTest.ART)
            oCld.ExecutePar("INSERT INTO tabrepr (codditt, tb_codrepr, tb_desrepr, tb_tipopr, tb_codart, tb_artomg, tb_artqta) VALUES (@p0, 9202, 'Omaggio 201', 'S', @p1, @p1, 1)", CLE__APP.DBTIPO.DBAZI, Ditta, RegsreFormTest.ART)
            Dim nDettagli As Integer = 0
            Using tmr As Timer = Quando("FRMREARTI", Sub(d)
                                                       nDettagli += 1
                                                       d.cmdConferma.PerformClick()
                                                     End Sub)
              frm.edCodart.Text = RegsreFormTest.ART
              frm.edCodart_Validated(frm.edCodart, EventArgs.Empty)
            End Using
            Assert.Equal(1, nDettagli)
            Assert.Empty(op.lstTesti)
            Assert.Equal(10D, NTSCDec(frm.dsGsre.Tables("CORPO").Rows(0)!ec_scont1))
            Assert.Equal(10.98D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
            Dim lst As List(Of String) = t.Totali(frm, Sub(f As Form) f.Close())
            Assert.Equal("FRMMGOMGP", lst(0))
          End Sub)
  End Sub

  ''' <summary>A customer typed at the till is loaded: his name and address are shown.</summary>
  <Fact>
  Public Sub ClienteDigitato_NomeEIndirizzo()
    Prova(Sub(frm, lstMsg, op, oCld)
            oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_indir, an_citta) VALUES (@p0, @p1, 'C', 'Cliente 201 Rossi', 'Via Roma 1', 'Milano')", CLE__APP.DBTIPO.DBAZI, Ditta, CLIENTE2)
            frm.edEt_conto.NTSTextDB = CLIENTE2.ToString
            Assert.Equal("Cliente 201 Rossi", CStr(frm.lbDescClie.Text))
            Assert.Contains("Via Roma 1", CStr(frm.lbInfoClie.Text))
            Assert.Equal(CLIENTE2, NTSCInt(frm.oCleGsre.dttClie.Rows(0)!an_conto))
          End Sub)
  End Sub

  ''' <summary>
  ''' A return: the totals show its practice (12,20), Genera pays it back with the cash payment
  ''' (tb_tipincecr C) and reaches the documents entity (refused by the licence's expiry check);
  ''' Ripristina then leaves the return mode on the screen too.
  ''' </summary>
  <Fact>
  Public Sub Reso_PraticaGeneraERipristina()
    Prova(Sub(frm, lstMsg, op, oCld)
            oCld.ExecutePar("UPDATE tabpaga SET tb_tipincecr = 'C' WHERE tb_codpaga = @p0", CLE__APP.DBTIPO.DBAZI, RegsreFormTest.PAGA)
            frm.cmdReso_Click(frm.cmdReso, EventArgs.Empty)
            frm.AggiungiArticolo(RegsreFormTest.ART, 1D)
            Dim dPratica As Decimal = 0, nPaga As Integer = -1
            t.Totali(frm, Sub(f As Form)
                            Dim w As Object = f
                            Select Case f.GetType.Name
                              Case "FRMRETOTA"
                                dPratica = NTSCDec(w.oCleGsre.dsShared.Tables("REPRATRESI").Rows(0)!pr_totpratica)
                                w.edResoOperat.Text = Operatore
                                w.edPr_ragsoc.Text = "Cliente reso 201"
                                w.edPr_codfis.Text = "RSSMRA80A01F205X"
                                w.opContanti.Checked = True
                                w.ckPrnScontrinoReso.Checked = False
                                w.ckPrnDocReso.Checked = False
                                w.ckPrnScreenReso.Checked = False
                                w.edResoOperat.Text = Operatore
                                w.cmdGeneraReso_Click(w.cmdGeneraReso, EventArgs.Empty)
                                nPaga = NTSCInt(w.oCleGsre.dttEt.Rows(0)!et_codpaga)
                                f.Close()
                              Case "FRMREINRE"
                                w.DialogResult = DialogResult.OK
                            End Select
                          End Sub)
            Assert.Equal(12.2D, dPratica)
            Assert.Equal(RegsreFormTest.PAGA, nPaga)
            Assert.Contains(lstMsg, Function(x) x.Contains("La data del documento, che si cerca di salvare"))
            frm.cmdRipristina_Click(frm.cmdRipristina, EventArgs.Empty)
            Assert.False(CBool(frm.oCleGsre.bReso))
            Assert.Equal("Articolo", CStr(frm.lbArticolo.Text))
          End Sub)
  End Sub

  ''' <summary>Apri (FRMREAPRI): the saved order found by its number and picked opens at the till with its line.</summary>
  <Fact>
  Public Sub Apri_ComandaCercataEScelta()
    Prova(Sub(frm, lstMsg, op, oCld)
            ComandaSalvata(oCld)
            Using tmr As Timer = Quando("FRMREAPRI", Sub(d)
                                                       d.ckComanda.Checked = True
                                                       d.edNum.Text = NUMCOM.ToString
                                                       d.cmdCerca.PerformClick()
                                                       d.cmdOk.PerformClick()
                                                     End Sub)
              frm.cmdApri_Click(frm.cmdApri, EventArgs.Empty)
            End Using
            Assert.Equal(NUMCOM, NTSCInt(frm.dsGsre.Tables("TESTA").Rows(0)!et_numcom))
            Assert.Equal(2D, NTSCDec(frm.dsGsre.Tables("CORPO").Rows(0)!ec_quant))
          End Sub)
  End Sub

  ''' <summary>Evadi (FRMREIMPE), its orders: the customer's saved order ticked and confirmed comes into the till.</summary>
  <Fact>
  Public Sub Evadi_ComandaSpuntataNellaCassa()
    Prova(Sub(frm, lstMsg, op, oCld)
            ComandaSalvata(oCld)
            Using tmr As Timer = Quando("FRMREIMPE", Sub(d)
                                                       d.opComande.Checked = True
                                                       d.cmdSelTutti.PerformClick()
                                                       d.cmdOk.PerformClick()
                                                     End Sub)
              frm.cmdEvadi_Click(frm.cmdEvadi, EventArgs.Empty)
            End Using
            Dim drC() As DataRow = frm.dsGsre.Tables("CORPO").Select("")
            Assert.Single(drC)
            Assert.Equal(RegsreFormTest.ART, NTSCStr(drC(0)!ec_codart))
            Assert.Equal(2D, NTSCDec(drC(0)!ec_quant))
          End Sub)
  End Sub

  ''' <summary>Tessera (FRMRETESS): the customer's cards are buttons with their code and description; the one pressed becomes the sale's card.</summary>
  <Fact>
  Public Sub Tessere_PulsantiELaScelta()
    Prova(Sub(frm, lstMsg, op, oCld)
            For Each n As Integer In {9211, 9212}
              oCld.ExecutePar("INSERT INTO refites (codditt, ret_codtes, ret_destes, ret_conto, ret_coddest) VALUES (@p0, @p1, @p2, @p3, 0)", CLE__APP.DBTIPO.DBAZI, Ditta, n, "Tessera " & n, RegsreFormTest.CLIENTE)
            Next
            Dim strTesto As String = ""
            Using tmr As Timer = Quando("FRMRETESS", Sub(d)
                                                       strTesto = DirectCast(d, Form).Controls.Find("cmdTess1", True)(0).Text
                                                       d.cmdButton_Click(DirectCast(d, Form).Controls.Find("cmdTess2", True)(0), EventArgs.Empty)
                                                     End Sub)
              frm.cmdTessera_Click(frm.cmdTessera, EventArgs.Empty)
            End Using
            Assert.Equal("9211 Tessera 9211", strTesto)
            Assert.Equal(9212, CInt(frm.oCleGsre.lTessera))
          End Sub)
  End Sub
End Class
