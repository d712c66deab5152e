Imports Xunit

''' <summary>
''' The till FRMREGSRE (201) and its windows in use, opened behind the licence check on the rows of
''' RegsreFormTest and driven as the operator drives them, by keys and clicks: the change in the totals,
''' the total after a quantity, promotions and gifts of a typed article kept in the totals, a typed
''' customer and the generic one after Cancella, a return, a saved order found (its customer's name and
''' date shown), reopened or taken, the customer's cards.
''' </summary>
Public Class RegsreCassaTest
  Private ReadOnly t As New RegsreFormTest
  Private Const CLIENTE2 As Integer = 92019002
  Private Const NUMCOM As Integer = 920191

  ''' <summary>The rows of these tests beside RegsreFormTest's.</summary>
  Private Sub PulisciAltro(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, CLIENTE2)
    oCld.ExecutePar("DELETE FROM refites WHERE codditt = @p0 AND ret_codtes BETWEEN 9211 AND 9216", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("DELETE FROM tabrett WHERE codditt = @p0 AND tb_codrett = 9211", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("DELETE FROM relinkpt WHERE codditt = @p0 AND rel_codrett = 9211", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("DELETE FROM repers WHERE codditt = @p0 AND re_tipo IN ('RetailBloccoVisPrezzi', 'RetailStpVideoSel') AND re_opnome = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Operatore)
    oCld.ExecutePar("DELETE FROM repratresi WHERE codditt = @p0 AND pr_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, RegsreFormTest.CLIENTE)
    oCld.ExecutePar("DELETE FROM artico WHERE codditt = @p0 AND ar_codart = 'Z201AR2'", CLE__APP.DBTIPO.DBAZI, Ditta)
  End Sub

  ''' <summary>Opens the till on RegsreFormTest's rows and runs prova(till, entity messages, operator, db); then closes it and cleans up.</summary>
  Private Sub Prova(ByVal prova As Action(Of Object, List(Of String), OperatoreCheRisponde, CLD__BASE), Optional ByVal prima As Action(Of CLD__BASE) = Nothing)
    Dim oCld As CLD__BASE = t.Dati()
    PulisciAltro(oCld)
    If prima IsNot Nothing Then prima(oCld)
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

  ''' <summary>Types strTesto in ctl and presses Enter, as the operator does at the till.</summary>
  Private Shared Sub Batti(ByVal ctl As Control, ByVal strTesto As String)
    Digita(ctl, strTesto)
    PremiTasto(ctl, Keys.Enter)
  End Sub

  ''' <summary>The article typed at the till and Enter, its detail (FRMREARTI) confirmed.</summary>
  Private Shared Sub BattiArticolo(ByVal frm As Object)
    Using tmr As Timer = Quando("FRMREARTI", Sub(d) d.cmdConferma.PerformClick())
      Batti(frm.edCodart, RegsreFormTest.ART)
    End Using
  End Sub

  ''' <summary>The totals opened by their button (Totale), fai doing the operator's part in each window that opens (by its class name); the windows seen, in order.</summary>
  Private Shared Function Totali(ByVal frm As Object, ByVal fai As Action(Of Form)) As List(Of String)
    Dim lstViste As New List(Of String)
    Dim setFatte As New HashSet(Of Form)
    Using tmr As New Timer With {.Interval = 150}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If f.Visible AndAlso Not setFatte.Contains(f) AndAlso f.GetType.Name Like "FRM*" AndAlso f.GetType.Name <> "FRMREGSRE" AndAlso
                                  (f.GetType.Name <> "FRMRETOTA" OrElse CBool(CObj(f).tcPaga.Visible)) Then
                                 setFatte.Add(f)
                                 lstViste.Add(f.GetType.Name)
                                 Dim fr As Form = f
                                 f.BeginInvoke(Sub() fai(fr))
                                 Exit For
                               End If
                             Next
                           End Sub
      tmr.Start()
      frm.cmdTotale.PerformClick()
    End Using
    Return lstViste
  End Function

  ''' <summary>The totals' print boxes (strSuffisso: of the return) cleared, as before a confirmation.</summary>
  Private Shared Sub SenzaStampe(ByVal w As Object, ByVal strSuffisso As String)
    For Each strCk As String In {"ckPrnScontrino", "ckPrnDoc", "ckPrnScreen"}
      DirectCast(CallByName(w, strCk & strSuffisso, CallType.Get), CheckBox).Checked = False
    Next
  End Sub

  ''' <summary>The totals: 30,00 paid of 24,40 shows 5,60 of change; 10,00 paid is refused with what is still to pay, before any save.</summary>
  <Fact>
  Public Sub Totali_PagatoDiPiuEDiMeno_RestoERestanti()
    Prova(Sub(frm, lstMsg, op, oCld)
            BattiArticolo(frm)
            Batti(frm.edQuant, "2")
            Dim strResto As String = ""
            Totali(frm, Sub(f As Form)
                          If f.GetType.Name <> "FRMRETOTA" Then Return
                          Dim w As Object = f
                          Digita(w.edEt_pagato, "30")
                          Digita(w.edOperat, Operatore)
                          strResto = CStr(w.edEt_resto.Text)
                          Digita(w.edEt_pagato, "10")
                          SenzaStampe(w, "")
                          Digita(w.edOperat, Operatore)
                          w.cmdConferma.PerformClick()
                          f.Close()
                        End Sub)
            Assert.Equal(5.6D, NTSCDec(strResto))
            Assert.Contains(op.lstTesti, Function(s) s.Contains("restanti") AndAlso s.Contains("14"))
            Assert.DoesNotContain(lstMsg, Function(s) s.Contains("La data del documento"))
          End Sub)
  End Sub

  ''' <summary>The totals: 10,00 paid of 12,20, a click on Salda adds the 2,20 still owed to that payment, no message.</summary>
  <Fact>
  Public Sub Totali_Salda_IlPagamentoPrendeIlDovuto()
    Prova(Sub(frm, lstMsg, op, oCld)
            BattiArticolo(frm)
            Dim decPagato As Decimal
            Totali(frm, Sub(f As Form)
                          If f.GetType.Name <> "FRMRETOTA" Then Return
                          Dim w As Object = f
                          Digita(w.edEt_pagato, "10")
                          Clicca(w.cmdSalda, 5)
                          decPagato = NTSCDec(w.oCleGsre.dttEt.Rows(0)!et_pagato)
                          f.Close()
                        End Sub)
            Assert.Equal(12.2D, decPagato)
            Assert.Empty(op.lstTesti)
          End Sub)
  End Sub

  ''' <summary>The totals' captions Imponibile, Imposta, Da pagare and Resto (Rimanenza while unpaid) are drawn: their labels are as tall as their font.</summary>
  <Fact>
  Public Sub Totali_DidascalieDisegnate()
    Prova(Sub(frm, lstMsg, op, oCld)
            BattiArticolo(frm)
            Dim lstDisegnate As New List(Of String)
            Totali(frm, Sub(f As Form)
                          If f.GetType.Name <> "FRMRETOTA" Then Return
                          Dim w As Object = f
                          For Each lb As Control In New Control() {w.lbTotale, w.lbXx_totiva, w.lbDaPagare, w.lbResto}
                            If lb.Visible AndAlso Disegnato(lb) Then lstDisegnate.Add(lb.Name)
                          Next
                          f.Close()
                        End Sub)
            Assert.Equal({"lbTotale", "lbXx_totiva", "lbDaPagare", "lbResto"}, lstDisegnate.ToArray)
          End Sub)
  End Sub

  ''' <summary>Whether ctl draws its text: its picture with the text differs from the one without.</summary>
  Private Shared Function Disegnato(ByVal ctl As Control) As Boolean
    Dim strTesto As String = ctl.Text
    Dim bmp(1) As Drawing.Bitmap
    For i As Integer = 0 To 1
      bmp(i) = New Drawing.Bitmap(ctl.Width, ctl.Height)
      ctl.DrawToBitmap(bmp(i), New Drawing.Rectangle(0, 0, ctl.Width, ctl.Height))
      ctl.Text = ""
    Next
    ctl.Text = strTesto
    For x As Integer = 0 To ctl.Width - 1
      For y As Integer = 0 To ctl.Height - 1
        If bmp(0).GetPixel(x, y) <> bmp(1).GetPixel(x, y) Then Return True
      Next
    Next
    Return False
  End Function

  ''' <summary>The quantity and then the discount of the line typed at the till: the total follows each at once.</summary>
  <Fact>
  Public Sub QuantitaESconto_TotaleSubito()
    Prova(Sub(frm, lstMsg, op, oCld)
            BattiArticolo(frm)
            Batti(frm.edQuant, "3")
            Assert.Equal(36.6D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
            Batti(frm.edSconto, "50")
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
              Batti(frm.edCodart, RegsreFormTest.ART)
            End Using
            Assert.Equal(1, nDettagli)
            Assert.Empty(op.lstTesti)
            Assert.Equal(10D, NTSCDec(frm.dsGsre.Tables("CORPO").Rows(0)!ec_scont1))
            Assert.Equal(10.98D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
            Dim lst As List(Of String) = Totali(frm, Sub(f As Form) f.Close())
            Assert.Equal("FRMMGOMGP", lst(0))
          End Sub)
  End Sub

  ''' <summary>
  ''' F5 in the article box of a new sale, the article with a 10 % promotion picked in the zoom: it comes in as
  ''' one typed, its detail (FRMREARTI) opened at once, its 10 % taken (10,98), the quantity box showing its piece.
  ''' </summary>
  <Fact>
  Public Sub ArticoloDalloZoom_DettaglioEPromozioneSubito()
    Dim nDettagli As Integer = 0
    ' The details (FRMREARTI) are confirmed as they show, up to the till's closing.
    Using dett As Timer = Quando("FRMREARTI", Sub(d)
                                                nDettagli += 1
                                                d.cmdConferma.PerformClick()
                                              End Sub, True)
      Prova(Sub(frm, lstMsg, op, oCld)
              oCld.ExecutePar("INSERT INTO tabrepr (codditt, tb_codrepr, tb_desrepr, tb_tipopr, tb_codart, tb_scont1) VALUES (@p0, 9201, 'Sconto 201', 'S', @p1, 10)", CLE__APP.DBTIPO.DBAZI, Ditta, RegsreFormTest.ART)
              frm.edCodart.Focus()
              Application.DoEvents()
              Using z As New SceltaDaZoom("ar_codart", RegsreFormTest.ART)
                PremiTasto(frm.edCodart, Keys.F5)
              End Using
              Application.DoEvents()
              Assert.Equal(1, nDettagli)
              Dim drC() As DataRow = frm.dsGsre.Tables("CORPO").Select("")
              Assert.Single(drC)
              Assert.Equal(10D, NTSCDec(drC(0)!ec_scont1))
              Assert.Equal(10.98D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
              Assert.Equal(1D, NTSCDec(frm.edQuant.Text))
            End Sub)
    End Using
  End Sub

  ''' <summary>
  ''' The totals keep the promotions of a new sale: they show its 10 % (10,98) with the promotions
  ''' box clear, and the line keeps its discount after them.
  ''' </summary>
  <Fact>
  Public Sub Totali_PromozioniDellaVenditaNuovaTenute()
    Prova(Sub(frm, lstMsg, op, oCld)
            oCld.ExecutePar("INSERT INTO tabrepr (codditt, tb_codrepr, tb_desrepr, tb_tipopr, tb_codart, tb_scont1) VALUES (@p0, 9201, 'Sconto 201', 'S', @p1, 10)", CLE__APP.DBTIPO.DBAZI, Ditta, RegsreFormTest.ART)
            BattiArticolo(frm)
            Dim strTotale As String = "", bBloccate As Boolean = True
            Totali(frm, Sub(f As Form)
                          If f.GetType.Name <> "FRMRETOTA" Then Return
                          strTotale = CStr(CObj(f).edXx_dapagare.Text)
                          bBloccate = CBool(CObj(f).ckPromoAbil.Checked)
                          f.Close()
                        End Sub)
            Assert.False(bBloccate)
            Assert.Equal(10.98D, NTSCDec(strTotale))
            Assert.Equal(10D, NTSCDec(frm.dsGsre.Tables("CORPO").Rows(0)!ec_scont1))
            Assert.Equal(10.98D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
          End Sub)
  End Sub

  ''' <summary>The gift the promotion gives, confirmed in the gifts' window, is a free line: the totals show the article alone (12,20).</summary>
  <Fact>
  Public Sub Omaggio_RigaGratuitaNeiTotali()
    Prova(Sub(frm, lstMsg, op, oCld)
            oCld.ExecutePar("INSERT INTO tabrepr (codditt, tb_codrepr, tb_desrepr, tb_tipopr, tb_codart, tb_artomg, tb_artqta) VALUES (@p0, 9202, 'Omaggio 201', 'S', @p1, @p1, 1)", CLE__APP.DBTIPO.DBAZI, Ditta, RegsreFormTest.ART)
            BattiArticolo(frm)
            Dim strTotale As String = ""
            Dim lst As List(Of String) = Totali(frm, Sub(f As Form)
                                                       Select Case f.GetType.Name
                                                         Case "FRMMGOMGP"
                                                           CObj(f).cmdConferma.PerformClick()
                                                         Case "FRMRETOTA"
                                                           strTotale = CStr(CObj(f).edXx_dapagare.Text)
                                                           f.Close()
                                                       End Select
                                                     End Sub)
            Assert.Equal({"FRMMGOMGP", "FRMRETOTA"}, lst.ToArray)
            Assert.Equal(12.2D, NTSCDec(strTotale))
            Dim drO() As DataRow = frm.dsGsre.Tables("CORPO").Select("ec_stasino = 'O'")
            Assert.Single(drO)
            Assert.Equal(0D, NTSCDec(drO(0)!ec_prezzo))
            Assert.Equal(0D, NTSCDec(drO(0)!xxo_valoreiva))
          End Sub)
  End Sub

  ''' <summary>The gift given once counts: the totals opened again offer it no more, the sale keeps one gift line.</summary>
  <Fact>
  Public Sub Omaggio_TotaliRiaperti_NonRidato()
    Prova(Sub(frm, lstMsg, op, oCld)
            oCld.ExecutePar("INSERT INTO tabrepr (codditt, tb_codrepr, tb_desrepr, tb_tipopr, tb_codart, tb_artomg, tb_artqta) VALUES (@p0, 9202, 'Omaggio 201', 'S', @p1, @p1, 1)", CLE__APP.DBTIPO.DBAZI, Ditta, RegsreFormTest.ART)
            BattiArticolo(frm)
            Dim lst As New List(Of String)
            For i As Integer = 1 To 2
              lst.AddRange(Totali(frm, Sub(f As Form)
                                         If f.GetType.Name = "FRMMGOMGP" Then CObj(f).cmdConferma.PerformClick() Else f.Close()
                                       End Sub))
            Next
            Assert.Equal({"FRMMGOMGP", "FRMRETOTA", "FRMRETOTA"}, lst.ToArray)
            Assert.Single(frm.dsGsre.Tables("CORPO").Select("ec_stasino = 'O'"))
          End Sub)
  End Sub

  ''' <summary>A customer code that is no account typed at the till is refused with a message: the customer before stays, in the sale and on the panel.</summary>
  <Fact>
  Public Sub ClienteInesistente_Rifiutato()
    Prova(Sub(frm, lstMsg, op, oCld)
            Batti(frm.edEt_conto, "92019099")
            Assert.Contains(lstMsg, Function(s) s.Contains("92019099") AndAlso s.Contains("inesistente"))
            Assert.Equal(RegsreFormTest.CLIENTE, NTSCInt(frm.dsGsre.Tables("TESTA").Rows(0)!et_conto))
            Assert.Equal("Cliente banco 201", CStr(frm.lbDescClie.Text))
          End Sub)
  End Sub

  ''' <summary>A return line of the article just sold (Reso, no message), Cancella riga: that line alone goes, the sale keeps the one before.</summary>
  <Fact>
  Public Sub Reso_CancellaRiga_SoloLaRigaDelReso()
    Prova(Sub(frm, lstMsg, op, oCld)
            BattiArticolo(frm)
            frm.cmdReso.PerformClick()
            BattiArticolo(frm)
            Assert.Empty(op.lstTesti)
            Assert.Equal(2, frm.dsGsre.Tables("CORPO").Rows.Count)
            frm.cmdAnnulla.PerformClick()
            Dim drC() As DataRow = frm.dsGsre.Tables("CORPO").Select("")
            Assert.Single(drC)
            Assert.Equal(1D, NTSCDec(drC(0)!ec_quant))
          End Sub)
  End Sub

  ''' <summary>
  ''' A return's totals, its document ticked and the sale's not: the return's preview the operator ticks stays
  ''' ticked (personal default RetailStpVideoSel 0), and unticked stays so (default -1).
  ''' </summary>
  <Fact>
  Public Sub Reso_AnteprimaSceltaDallOperatore()
    Prova(Sub(frm, lstMsg, op, oCld)
            oCld.ExecutePar("INSERT INTO repers (codditt, re_tipo, re_opnome, re_valnum) VALUES (@p0, 'RetailStpVideoSel', @p1, 0)", CLE__APP.DBTIPO.DBAZI, Ditta, Operatore)
            frm.cmdReso.PerformClick()
            BattiArticolo(frm)
            Dim lst As New List(Of Boolean)
            Totali(frm, Sub(f As Form)
                          If f.GetType.Name <> "FRMRETOTA" Then Return
                          Dim w As Object = f
                          w.ckPrnDoc.Checked = False
                          w.ckPrnDocReso.Checked = True
                          w.ckPrnScreenReso.Checked = False
                          Clicca(w.ckPrnScreenReso, 5)
                          lst.Add(CBool(w.ckPrnScreenReso.Checked))
                          oCld.ExecutePar("UPDATE repers SET re_valnum = -1 WHERE codditt = @p0 AND re_tipo = 'RetailStpVideoSel' AND re_opnome = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Operatore)
                          Clicca(w.ckPrnScreenReso, 5)
                          lst.Add(CBool(w.ckPrnScreenReso.Checked))
                          f.Close()
                        End Sub)
            Assert.Equal({True, False}, lst.ToArray)
          End Sub)
  End Sub

  ''' <summary>Reso and Difettoso say "Annulla" while their mode is on, and their own name again once it is off (by the other one, or by themselves).</summary>
  <Fact>
  Public Sub ResoEDifettoso_PulsantiTornanoAlLoroNome()
    Prova(Sub(frm, lstMsg, op, oCld)
            frm.cmdReso.PerformClick()
            Assert.Equal("Annulla", CStr(frm.cmdReso.Text))
            frm.cmdDifetto.PerformClick()
            Assert.Equal("Reso", CStr(frm.cmdReso.Text))
            Assert.Equal("Annulla", CStr(frm.cmdDifetto.Text))
            frm.cmdDifetto.PerformClick()
            Assert.Equal("Difettoso", CStr(frm.cmdDifetto.Text))
          End Sub)
  End Sub

  ''' <summary>The sale saved by Sospendi (Salva) keeps the hour of its promotions with the minutes it was begun at.</summary>
  <Fact>
  Public Sub Sospendi_OraPromozioneConIMinuti()
    Prova(Sub(frm, lstMsg, op, oCld)
            Dim lNum As Integer = NTSCInt(frm.dsGsre.Tables("TESTA").Rows(0)!et_numcom)
            BattiArticolo(frm)
            Using tmr As Timer = Quando("FRMRESTCO", Sub(d) d.cmdSalva.PerformClick())
              frm.cmdSospendi.PerformClick()
            End Using
            Dim dr As DataRow = oCld.OpenRecordsetPar("SELECT tc_datcom, tc_orpromo FROM testcom WHERE codditt = @p0 AND tc_numcom = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, lNum).Rows(0)
            Dim dt As Date = NTSCDate(dr!tc_datcom)
            Assert.Equal(dt.Hour + dt.Minute / 100D, NTSCDec(dr!tc_orpromo))
          End Sub)
  End Sub

  ''' <summary>
  ''' A customer typed at the till is loaded: his name and address are shown; after Cancella the
  ''' generic customer's name is shown, and so when his code is typed again.
  ''' </summary>
  <Fact>
  Public Sub ClienteDigitato_NomeEIndirizzo_DopoCancellaIlGenerico()
    Prova(Sub(frm, lstMsg, op, oCld)
            oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_indir, an_citta) VALUES (@p0, @p1, 'C', 'Cliente 201 Rossi', 'Via Roma 1', 'Milano')", CLE__APP.DBTIPO.DBAZI, Ditta, CLIENTE2)
            Batti(frm.edEt_conto, CLIENTE2.ToString)
            Assert.Equal("Cliente 201 Rossi", CStr(frm.lbDescClie.Text))
            Assert.Contains("Via Roma 1", CStr(frm.lbInfoClie.Text))
            Assert.Equal(CLIENTE2, NTSCInt(frm.oCleGsre.dttClie.Rows(0)!an_conto))
            frm.cmdCancella.PerformClick()
            Assert.Equal(RegsreFormTest.CLIENTE, NTSCInt(frm.dsGsre.Tables("TESTA").Rows(0)!et_conto))
            Assert.Equal("Cliente banco 201", CStr(frm.lbDescClie.Text))
            Batti(frm.edEt_conto, RegsreFormTest.CLIENTE.ToString)
            Assert.Equal("Cliente banco 201", CStr(frm.lbDescClie.Text))
            Assert.DoesNotContain("Via Roma 1", CStr(frm.lbInfoClie.Text))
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
            frm.cmdReso.PerformClick()
            BattiArticolo(frm)
            Dim dPratica As Decimal = 0, nPaga As Integer = -1
            Totali(frm, Sub(f As Form)
                          Dim w As Object = f
                          Select Case f.GetType.Name
                            Case "FRMRETOTA"
                              dPratica = NTSCDec(w.oCleGsre.dsShared.Tables("REPRATRESI").Rows(0)!pr_totpratica)
                              Digita(w.edResoOperat, Operatore)
                              Digita(w.edPr_ragsoc, "Cliente reso 201")
                              Digita(w.edPr_codfis, "RSSMRA80A01F205X")
                              w.opContanti.Checked = True
                              SenzaStampe(w, "Reso")
                              Digita(w.edResoOperat, Operatore)
                              w.cmdGeneraReso.PerformClick()
                              nPaga = NTSCInt(w.oCleGsre.dttEt.Rows(0)!et_codpaga)
                              f.Close()
                            Case "FRMREINRE"
                              w.DialogResult = DialogResult.OK
                          End Select
                        End Sub)
            Assert.Equal(12.2D, dPratica)
            Assert.Equal(RegsreFormTest.PAGA, nPaga)
            Assert.Contains(lstMsg, Function(x) x.Contains("La data del documento, che si cerca di salvare"))
            frm.cmdRipristina.PerformClick()
            Assert.False(CBool(frm.oCleGsre.bReso))
            Assert.Equal("Articolo", CStr(frm.lbArticolo.Text))
          End Sub)
  End Sub

  ''' <summary>
  ''' Apri (FRMREAPRI): the saved order found by its number shows its customer's name, its date and its
  ''' cash point's description; picked, it opens at the till with its line.
  ''' </summary>
  <Fact>
  Public Sub Apri_ComandaCercataEScelta()
    Prova(Sub(frm, lstMsg, op, oCld)
            ComandaSalvata(oCld)
            Dim strCliente As String = "", strData As String = "", strPostazione As String = ""
            Using tmr As Timer = Quando("FRMREAPRI", Sub(d)
                                                       d.ckComanda.Checked = True
                                                       Digita(d.edNum, NUMCOM.ToString)
                                                       d.cmdCerca.PerformClick()
                                                       Dim gr As DataGridView = d.grZoom
                                                       Dim riga As DataGridViewRow = gr.Rows(0)
                                                       strCliente = NTSCStr(riga.Cells(gr.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.DataPropertyName = "xx_conto").Index).FormattedValue)
                                                       strData = NTSCStr(riga.Cells(gr.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.DataPropertyName = "et_datcom").Index).FormattedValue)
                                                       strPostazione = NTSCStr(riga.Cells(gr.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.DataPropertyName = "xx_codrepc").Index).FormattedValue)
                                                       d.cmdOk.PerformClick()
                                                     End Sub)
              frm.cmdApri.PerformClick()
            End Using
            Assert.Equal("Cliente banco 201", strCliente)
            Assert.Equal(Date.Today, NTSCDate(strData).Date)
            Assert.Equal("Cassa 201", strPostazione)
            Assert.Equal(NUMCOM, NTSCInt(frm.dsGsre.Tables("TESTA").Rows(0)!et_numcom))
            Assert.Equal(2D, NTSCDec(frm.dsGsre.Tables("CORPO").Rows(0)!ec_quant))
          End Sub)
  End Sub

  ''' <summary>Apri (FRMREAPRI): a saved order of another customer, picked, shows its customer on the panel.</summary>
  <Fact>
  Public Sub Apri_ComandaDiUnAltroCliente_IlSuoNome()
    Prova(Sub(frm, lstMsg, op, oCld)
            oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES (@p0, @p1, 'C', 'Cliente 201 Rossi')", CLE__APP.DBTIPO.DBAZI, Ditta, CLIENTE2)
            ComandaSalvata(oCld)
            oCld.ExecutePar("UPDATE testcom SET tc_conto = @p2 WHERE codditt = @p0 AND tc_numcom = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, NUMCOM, CLIENTE2)
            Using tmr As Timer = Quando("FRMREAPRI", Sub(d)
                                                       d.ckComanda.Checked = True
                                                       Digita(d.edNum, NUMCOM.ToString)
                                                       d.cmdCerca.PerformClick()
                                                       d.cmdOk.PerformClick()
                                                     End Sub)
              frm.cmdApri.PerformClick()
            End Using
            Assert.Equal(NUMCOM, NTSCInt(frm.dsGsre.Tables("TESTA").Rows(0)!et_numcom))
            Assert.Equal("Cliente 201 Rossi", CStr(frm.lbDescClie.Text))
          End Sub)
  End Sub

  ''' <summary>The price box of the till shows its format: for an article typed in a new sale, and for the line of a saved order opened (Apri), whatever the database's scale.</summary>
  <Fact>
  Public Sub Apri_PrezzoNelFormatoDelBox()
    Prova(Sub(frm, lstMsg, op, oCld)
            ComandaSalvata(oCld)
            ' As the till saves it: prices with VAT, kept at the database's scale (12,200000).
            oCld.ExecutePar("UPDATE testcom SET tc_scorpo = 'S' WHERE codditt = @p0 AND tc_numcom = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, NUMCOM)
            oCld.ExecutePar("UPDATE movcom SET mc_preziva = 12.2 WHERE codditt = @p0 AND mc_numcom = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, NUMCOM)
            BattiArticolo(frm)
            Dim strNuova As String = CStr(frm.edPrezzo.Text)
            frm.cmdCancella.PerformClick()
            Using tmr As Timer = Quando("FRMREAPRI", Sub(d)
                                                       d.ckComanda.Checked = True
                                                       Digita(d.edNum, NUMCOM.ToString)
                                                       d.cmdCerca.PerformClick()
                                                       d.cmdOk.PerformClick()
                                                     End Sub)
              frm.cmdApri.PerformClick()
            End Using
            Assert.Equal(NUMCOM, NTSCInt(frm.dsGsre.Tables("TESTA").Rows(0)!et_numcom))
            Assert.True(strNuova = CStr(frm.edPrezzo.Text), strNuova & " | " & CStr(frm.edPrezzo.Text))
            Assert.Equal(NTSCDec(strNuova).ToString(CStr(frm.edPrezzo.NTSFormat)), strNuova)
          End Sub)
  End Sub

  ''' <summary>Evadi (FRMREIMPE), its orders: the customer's saved order, listed with his name, ticked and confirmed comes into the till.</summary>
  <Fact>
  Public Sub Evadi_ComandaSpuntataNellaCassa()
    Prova(Sub(frm, lstMsg, op, oCld)
            ComandaSalvata(oCld)
            Dim strCliente As String = ""
            Using tmr As Timer = Quando("FRMREIMPE", Sub(d)
                                                       d.opComande.Checked = True
                                                       Dim gr As DataGridView = d.grComm
                                                       strCliente = NTSCStr(gr.Rows(0).Cells(gr.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.DataPropertyName = "xxt_conto").Index).FormattedValue)
                                                       d.cmdSelTutti.PerformClick()
                                                       d.cmdOk.PerformClick()
                                                     End Sub)
              frm.cmdEvadi.PerformClick()
            End Using
            Assert.Equal("Cliente banco 201", strCliente)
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
                                                       DirectCast(DirectCast(d, Form).Controls.Find("cmdTess2", True)(0), Button).PerformClick()
                                                     End Sub)
              frm.cmdTessera.PerformClick()
            End Using
            Assert.Equal("9211 Tessera 9211", strTesto)
            Assert.Equal(9212, CInt(frm.oCleGsre.lTessera))
          End Sub)
  End Sub

  ''' <summary>Tessera (FRMRETESS): six cards fill the first page, so no Avanti leads to an empty page.</summary>
  <Fact>
  Public Sub Tessere_SeiTessere_SenzaAvanti()
    Prova(Sub(frm, lstMsg, op, oCld)
            For n As Integer = 9211 To 9216
              oCld.ExecutePar("INSERT INTO refites (codditt, ret_codtes, ret_destes, ret_conto, ret_coddest) VALUES (@p0, @p1, @p2, @p3, 0)", CLE__APP.DBTIPO.DBAZI, Ditta, n, "Tessera " & n, RegsreFormTest.CLIENTE)
            Next
            Dim bAvanti As Boolean = True
            Using tmr As Timer = Quando("FRMRETESS", Sub(d)
                                                       bAvanti = DirectCast(d, Form).Controls.Find("cmdNext", True)(0).Visible
                                                       DirectCast(DirectCast(d, Form).Controls.Find("cmdTess6", True)(0), Button).PerformClick()
                                                     End Sub)
              frm.cmdTessera.PerformClick()
            End Using
            Assert.False(bAvanti)
            Assert.Equal(9216, CInt(frm.oCleGsre.lTessera))
          End Sub)
  End Sub

  ''' <summary>
  ''' F5 on the article box after an article was typed: the retail articles' zoom (ZOOMRETAILARTICO) lists the articles,
  ''' and the one picked comes into the sale.
  ''' </summary>
  <Fact>
  Public Sub Articolo_F5_ArticoloDalloZoomNellaVendita()
    Dim oCld As CLD__BASE = t.Dati()
    oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_controp) VALUES (@p0, 'Z201AR2', 'Articolo zoom 201', 'PZ', @p1, 'N', 92010002)", CLE__APP.DBTIPO.DBAZI, Ditta, RegsreFormTest.IVA)
    oCld.ExecutePar("INSERT INTO listini (codditt, lc_codart, lc_listino, lc_prezzo, lc_conto) VALUES (@p0, 'Z201AR2', 1, 10, 0)", CLE__APP.DBTIPO.DBAZI, Ditta)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    ' The details of the articles (FRMREARTI) are confirmed as they show.
    Using op As New OperatoreCheRisponde, dett As Timer = Quando("FRMREARTI", Sub(d) d.cmdConferma.PerformClick(), True)
      Try
        frm = t.Apri(host, New List(Of String))
        Batti(frm.edCodart, RegsreFormTest.ART)
        frm.edCodart.Focus()
        Application.DoEvents()
        Using z As New SceltaDaZoom("ar_codart", "Z201AR2")
          PremiTasto(frm.edCodart, Keys.F5)
          Assert.Contains(RegsreFormTest.ART, z.lstCodici)
        End Using
        Assert.Equal("Z201AR2", NTSZOOM.strIn)
        Application.DoEvents()
        Dim lst As New List(Of String)
        For Each r As DataRow In frm.dsGsre.Tables("CORPO").Rows
          lst.Add(NTSCStr(r!ec_codart))
        Next
        Assert.Contains("Z201AR2", lst)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM movcom WHERE codditt = @p0 AND mc_codart = 'Z201AR2'", CLE__APP.DBTIPO.DBAZI, Ditta)
        oCld.ExecutePar("DELETE FROM listini WHERE codditt = @p0 AND lc_codart = 'Z201AR2'", CLE__APP.DBTIPO.DBAZI, Ditta)
        oCld.ExecutePar("DELETE FROM artico WHERE codditt = @p0 AND ar_codart = 'Z201AR2'", CLE__APP.DBTIPO.DBAZI, Ditta)
        t.Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>F5 on the article box of the line's detail (FRMREARTI), the zoom left with Annulla: the box keeps the line's article.</summary>
  <Fact>
  Public Sub Dettaglio_F5Annullato_ArticoloResta()
    Prova(Sub(frm, lstMsg, op, oCld)
            Dim strCod As String = Nothing
            Using tmr As Timer = Quando("FRMREARTI", Sub(d)
                                                       d.edEc_codart.Focus()
                                                       Application.DoEvents()
                                                       Using z As New SceltaDaZoom("ar_codart", "Z201NESSUNO")
                                                         PremiTasto(d.edEc_codart, Keys.F5)
                                                       End Using
                                                       strCod = NTSCStr(d.edEc_codart.Text)
                                                       d.cmdEsci.PerformClick()
                                                     End Sub)
              Batti(frm.edCodart, RegsreFormTest.ART)
            End Using
            Assert.Equal(RegsreFormTest.ART, strCod)
          End Sub)
  End Sub

  ''' <summary>Annulla on the sale's new line answered No keeps it; the focus then moved to the first line shows that line's quantity.</summary>
  <Fact>
  Public Sub AnnullaRigaNo_AltraRigaMostraLaSuaQuantita()
    Prova(Sub(frm, lstMsg, op, oCld)
            BattiArticolo(frm)
            BattiArticolo(frm)
            Batti(frm.edQuant, "3")
            op.Risposta = DialogResult.No
            frm.cmdAnnulla.PerformClick()
            frm.grvRighe.FocusedRowHandle = 0
            Assert.Equal(1D, NTSCDec(frm.edQuant.Text))
          End Sub)
  End Sub

  ''' <summary>Evadi (FRMREIMPE), its orders: the order's line comes into the sale as the order holds it, at its price (11,00) and its 5 % (20,90 for 2).</summary>
  <Fact>
  Public Sub Evadi_RigaComeNellaComanda()
    Prova(Sub(frm, lstMsg, op, oCld)
            ComandaSalvata(oCld)
            oCld.ExecutePar("UPDATE movcom SET mc_preziva = 11, mc_scont1 = 5 WHERE codditt = @p0 AND mc_numcom = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, NUMCOM)
            Using tmr As Timer = Quando("FRMREIMPE", Sub(d)
                                                       d.opComande.Checked = True
                                                       d.cmdSelTutti.PerformClick()
                                                       d.cmdOk.PerformClick()
                                                     End Sub)
              frm.cmdEvadi.PerformClick()
            End Using
            Assert.Equal(5D, NTSCDec(frm.dsGsre.Tables("CORPO").Rows(0)!ec_scont1))
            Assert.Equal(20.9D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
          End Sub)
  End Sub

  ''' <summary>
  ''' Apri (FRMREAPRI), its filters on orders and receipts (Corrispettivo): "con questo PC" ticked lists this cash
  ''' point's alone, not a receipt of another; a receipt number typed lists that receipt alone (TESTMAGC tm_numsco), showing its number.
  ''' </summary>
  <Fact>
  Public Sub Apri_FiltriQuestoPcENumeroScontrino()
    Prova(Sub(frm, lstMsg, op, oCld)
            ComandaSalvata(oCld)
            For Each o As Object() In {New Object() {920192, t.PuntoCassa(), 0}, New Object() {920193, "CASSA201B", 77}}
              oCld.ExecutePar("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_conto, tm_codrepc, tm_totdoc) VALUES (@p0, 'C', @p1, ' ', @p2, @p3, @p4, @p5, 10)", _
                              CLE__APP.DBTIPO.DBAZI, Ditta, Date.Today.Year, o(0), Date.Today, RegsreFormTest.CLIENTE, o(1))
              oCld.ExecutePar("INSERT INTO testmagc (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_numsco) VALUES (@p0, 'C', @p1, ' ', @p2, @p3)", CLE__APP.DBTIPO.DBAZI, Ditta, Date.Today.Year, o(0), o(2))
            Next
            Dim lstPc As New List(Of Integer), lstSco As New List(Of Integer), strNumSco As String = ""
            Dim Numeri = Function(d As Object) CType(d.grZoom, DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) NTSCInt(CType(r.DataBoundItem, DataRowView)!et_numcom)).OrderBy(Function(n) n).ToList
            Try
              Using tmr As Timer = Quando("FRMREAPRI", Sub(d)
                                                         d.ckComanda.Checked = True
                                                         d.ckCorrispettivo.Checked = True
                                                         Clicca(d.ckQuestoPc, 5)
                                                         d.cmdCerca.PerformClick()
                                                         lstPc = Numeri(d)
                                                         Clicca(d.ckQuestoPc, 5)
                                                         Digita(d.edNumSco, "77")
                                                         d.cmdCerca.PerformClick()
                                                         lstSco = Numeri(d)
                                                         strNumSco = NTSCStr(d.grZoom.Rows(0).Cells(CType(d.grZoom, DataGridView).Columns.Cast(Of DataGridViewColumn).First(Function(c) c.DataPropertyName = "et_numsco").Index).FormattedValue)
                                                         d.ckCorrispettivo.Checked = False
                                                       End Sub)
                frm.cmdApri.PerformClick()
              End Using
            Finally
              oCld.ExecutePar("DELETE FROM testmagc WHERE codditt = @p0 AND tm_tipork = 'C' AND tm_numdoc IN (920192, 920193)", CLE__APP.DBTIPO.DBAZI, Ditta)
            End Try
            Assert.Equal({NUMCOM, 920192}, lstPc.ToArray)
            Assert.Equal({920193}, lstSco.ToArray)
            Assert.Equal("77", strNumSco)
          End Sub)
  End Sub

  ''' <summary>
  ''' F5 in the grid's Cod. Art. cell of a new sale, the article with a 10 % promotion picked in the zoom: it comes in
  ''' as one typed there, its detail (FRMREARTI) opened at once, its 10 % taken (10,98), the quantity box showing its piece.
  ''' </summary>
  <Fact>
  Public Sub CellaArticolo_F5_DettaglioEPromozioneSubito()
    Dim nDettagli As Integer = 0
    Using dett As Timer = Quando("FRMREARTI", Sub(d)
                                                nDettagli += 1
                                                d.cmdConferma.PerformClick()
                                              End Sub, True)
      Prova(Sub(frm, lstMsg, op, oCld)
              oCld.ExecutePar("INSERT INTO tabrepr (codditt, tb_codrepr, tb_desrepr, tb_tipopr, tb_codart, tb_scont1) VALUES (@p0, 9201, 'Sconto 201', 'S', @p1, 10)", CLE__APP.DBTIPO.DBAZI, Ditta, RegsreFormTest.ART)
              Dim gr As DataGridView = frm.grRighe
              Dim rc As Drawing.Rectangle = gr.GetCellDisplayRectangle(gr.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.DataPropertyName = "ec_codart").Index, gr.NewRowIndex, False)
              Clicca(gr, rc.X + 5, rc.Y + 5)
              Using z As New SceltaDaZoom("ar_codart", RegsreFormTest.ART)
                PremiTasto(If(gr.EditingControl, CType(gr, Control)), Keys.F5)
              End Using
              Application.DoEvents()
              Assert.Equal(1, nDettagli)
              Assert.Equal(10D, NTSCDec(frm.dsGsre.Tables("CORPO").Rows(0)!ec_scont1))
              Assert.Equal(10.98D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
              Assert.Equal(1D, NTSCDec(frm.edQuant.Text))
            End Sub)
    End Using
  End Sub

  ''' <summary>A sale with a line, a click into the Cod. Art. cell of the grid's new row (its editor opens), F5 there: the zoom's article comes in as the second line.</summary>
  <Fact>
  Public Sub CellaArticoloInModifica_F5_ZoomNellaCella()
    Prova(Sub(frm, lstMsg, op, oCld)
            BattiArticolo(frm)
            Dim gr As DataGridView = frm.grRighe
            Dim rc As Drawing.Rectangle = gr.GetCellDisplayRectangle(gr.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.DataPropertyName = "ec_codart").Index, gr.NewRowIndex, False)
            Clicca(gr, rc.X + 5, rc.Y + 5)
            Assert.NotNull(gr.EditingControl)
            Using dett As Timer = Quando("FRMREARTI", Sub(d) d.cmdConferma.PerformClick())
              Using z As New SceltaDaZoom("ar_codart", RegsreFormTest.ART)
                PremiTasto(gr.EditingControl, Keys.F5)
              End Using
            End Using
            Application.DoEvents()
            Assert.Equal({RegsreFormTest.ART, RegsreFormTest.ART}, DirectCast(frm.dsGsre.Tables("CORPO"), DataTable).Select().Select(Function(r) NTSCStr(r!ec_codart)).ToArray)
          End Sub)
  End Sub

  ''' <summary>Reso, the article (its detail confirmed), 2 typed in the quantity box: the line stays a return (-2, -24,40), the box showing its pieces as 1 and then 2.</summary>
  <Fact>
  Public Sub Reso_QuantitaDigitata_RestaUnReso()
    Prova(Sub(frm, lstMsg, op, oCld)
            frm.cmdReso.PerformClick()
            BattiArticolo(frm)
            Assert.Equal(1D, NTSCDec(frm.edQuant.Text))
            Batti(frm.edQuant, "2")
            Assert.Equal(-2D, NTSCDec(frm.dsGsre.Tables("CORPO").Rows(0)!ec_quant))
            Assert.Equal(-24.4D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
            Assert.Equal(2D, NTSCDec(frm.edQuant.Text))
          End Sub)
  End Sub
  ''' <summary>
  ''' A 3 x 2 promotion on the article: the till lists it among those in force, and 3 typed in the quantity box of
  ''' its line runs the promotions again, one piece of three given (24,40).
  ''' </summary>
  <Fact>
  Public Sub Promozioni_MostrateERicalcolateSullaQuantita()
    Prova(Sub(frm, lstMsg, op, oCld)
            oCld.ExecutePar("INSERT INTO tabrepr (codditt, tb_codrepr, tb_desrepr, tb_tipopr, tb_codart, tb_quantm, tb_quantn) VALUES (@p0, 9201, 'Tre per due 201', 'S', @p1, 3, 2)", CLE__APP.DBTIPO.DBAZI, Ditta, RegsreFormTest.ART)
            BattiArticolo(frm)
            Assert.Equal(12.2D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
            Assert.Contains("9201 - Tre per due 201", CStr(frm.edInfoPromoRich.Text))
            Batti(frm.edQuant, "3")
            Assert.Equal(24.4D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
          End Sub)
  End Sub

  ''' <summary>A subtotal of the sale is listed in the promotions' box (SCONTI); the new sale after Cancella lists it no more.</summary>
  <Fact>
  Public Sub Subtotale_NelBoxPromozioni_NonNellaVenditaDopo()
    Prova(Sub(frm, lstMsg, op, oCld)
            BattiArticolo(frm)
            frm.cmdSubtotale.PerformClick()
            Assert.Contains("SUBTOTALE", CStr(frm.edInfoPromoRich.Text))
            frm.cmdCancella.PerformClick()
            Assert.DoesNotContain("SUBTOTALE", CStr(frm.edInfoPromoRich.Text))
          End Sub)
  End Sub

  ''' <summary>The article with a 10 % promotion typed twice: the second line, promoted after its detail, shows its 10 in the Sconto box.</summary>
  <Fact>
  Public Sub PromozioneSullaSecondaRiga_ScontoNelBox()
    Prova(Sub(frm, lstMsg, op, oCld)
            oCld.ExecutePar("INSERT INTO tabrepr (codditt, tb_codrepr, tb_desrepr, tb_tipopr, tb_codart, tb_scont1) VALUES (@p0, 9201, 'Sconto 201', 'S', @p1, 10)", CLE__APP.DBTIPO.DBAZI, Ditta, RegsreFormTest.ART)
            BattiArticolo(frm)
            BattiArticolo(frm)
            Assert.Equal(2, frm.dsGsre.Tables("CORPO").Rows.Count)
            Assert.Equal(10D, NTSCDec(frm.dsGsre.Tables("CORPO").Rows(1)!ec_scont1))
            Assert.Equal(10D, NTSCDec(frm.edSconto.Text))
          End Sub)
  End Sub

  ''' <summary>A card typed in the Cliente box: its customer and the card are the sale's (the card's button shows it), and the promotion of its card type gives the article its 10 % (10,98).</summary>
  <Fact>
  Public Sub TesseraNelCliente_PromozioneDellaTessera()
    Prova(Sub(frm, lstMsg, op, oCld)
            oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES (@p0, @p1, 'C', 'Cliente 201 Rossi')", CLE__APP.DBTIPO.DBAZI, Ditta, CLIENTE2)
            oCld.ExecutePar("INSERT INTO tabrett (codditt, tb_codrett, tb_desrett) VALUES (@p0, 9211, 'Oro 201')", CLE__APP.DBTIPO.DBAZI, Ditta)
            oCld.ExecutePar("INSERT INTO refites (codditt, ret_codtes, ret_destes, ret_intest, ret_conto, ret_coddest, ret_codrett) VALUES (@p0, 9211, 'Tessera 9211', 'Rossi 201', @p1, 0, 9211)", CLE__APP.DBTIPO.DBAZI, Ditta, CLIENTE2)
            oCld.ExecutePar("INSERT INTO tabrepr (codditt, tb_codrepr, tb_desrepr, tb_tipopr, tb_codart, tb_scont1) VALUES (@p0, 9201, 'Sconto oro 201', 'S', @p1, 10)", CLE__APP.DBTIPO.DBAZI, Ditta, RegsreFormTest.ART)
            oCld.ExecutePar("INSERT INTO relinkpt (codditt, rel_codrett, rel_codrepr, rel_abilitato, rel_prior) VALUES (@p0, 9211, 9201, 'S', 1)", CLE__APP.DBTIPO.DBAZI, Ditta)
            Batti(frm.edEt_conto, "9211")
            Assert.Equal(CLIENTE2, NTSCInt(frm.dsGsre.Tables("TESTA").Rows(0)!et_conto))
            Assert.Equal("Rossi 201", CStr(frm.cmdTessera.Text))
            BattiArticolo(frm)
            Assert.Equal(10.98D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
          End Sub)
  End Sub

  ''' <summary>With RetailBloccoVisPrezzi on for the operator, the till hides the prices of a sale: the grid's price and value, the price box and Da pagare.</summary>
  <Fact>
  Public Sub BloccoVisPrezzi_PrezziNascosti()
    Prova(Sub(frm, lstMsg, op, oCld)
            BattiArticolo(frm)
            Assert.Equal(12.2D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
            Assert.Equal({False, False, False, False, True}, {CBool(frm.ec_preziva.Visible), CBool(frm.xxo_valoreiva.Visible), CBool(frm.edPrezzo.Visible), CBool(frm.lbXx_dapagare.Visible), CBool(frm.lbNotAvailable.Visible)})
          End Sub, Sub(oCld) oCld.ExecutePar("INSERT INTO repers (codditt, re_tipo, re_opnome, re_valnum) VALUES (@p0, 'RetailBloccoVisPrezzi', @p1, 1)", CLE__APP.DBTIPO.DBAZI, Ditta, Operatore))
  End Sub

  ''' <summary>Esci with a line sold, Annulla on "Salvare la comanda?": the till stays open with the sale as it was, its line in the grid.</summary>
  <Fact>
  Public Sub Esci_Annulla_LaVenditaResta()
    Prova(Sub(frm, lstMsg, op, oCld)
            BattiArticolo(frm)
            op.Risposta = DialogResult.Cancel
            frm.cmdEsci.PerformClick()
            op.Risposta = DialogResult.No
            Assert.Contains(op.lstTesti, Function(s) s.Contains("Salvare la comanda?"))
            Assert.True(CBool(frm.Visible))
            Assert.Equal(1, CInt(frm.dcCorpo.Count))
            Assert.Equal(12.2D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
          End Sub)
  End Sub

  ''' <summary>Clicks the grid's Cod. Art. cell of line nRiga (-1: the new line), types strCodice and presses Enter (unless not bInvio).</summary>
  Private Shared Sub BattiNellaCella(ByVal frm As Object, ByVal nRiga As Integer, ByVal strCodice As String, Optional ByVal bInvio As Boolean = True)
    Dim gr As DataGridView = frm.grRighe
    Dim rc As Drawing.Rectangle = gr.GetCellDisplayRectangle(gr.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.DataPropertyName = "ec_codart").Index, If(nRiga < 0, gr.NewRowIndex, nRiga), False)
    Clicca(gr, rc.X + 5, rc.Y + 5)
    Digita(If(gr.EditingControl, CType(gr, Control)), strCodice)
    If bInvio Then PremiTasto(gr, Keys.Enter)
  End Sub

  ''' <summary>A code that is no article typed in the grid's Cod. Art. cell of a new sale, Enter: refused with its message, no line left, and the sale goes on.</summary>
  <Fact>
  Public Sub CellaArticolo_CodiceIgnoto_RifiutatoLaVenditaProsegue()
    Prova(Sub(frm, lstMsg, op, oCld)
            BattiNellaCella(frm, -1, "Z201XX")
            Assert.Contains(lstMsg, Function(s) s.Contains("Z201XX") AndAlso s.Contains("inesistente"))
            Assert.Empty(frm.dsGsre.Tables("CORPO").Select(""))
            BattiArticolo(frm)
            Assert.Equal(12.2D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
          End Sub)
  End Sub

  ''' <summary>Difettoso, the article (its detail confirmed): a return line marked D, -1 piece, -12,20 to pay.</summary>
  <Fact>
  Public Sub Difettoso_RigaDiResoMarcataD()
    Prova(Sub(frm, lstMsg, op, oCld)
            frm.cmdDifetto.PerformClick()
            BattiArticolo(frm)
            Dim dr As DataRow = frm.dsGsre.Tables("CORPO").Rows(0)
            Assert.Equal("D", NTSCStr(dr!xxo_reso))
            Assert.Equal(-1D, NTSCDec(dr!ec_quant))
            Assert.Equal(-12.2D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
          End Sub)
  End Sub

  ''' <summary>Two lines of the article, the first changed to another article in its Cod. Art. cell: the detail (FRMREARTI) opens for that line.</summary>
  <Fact>
  Public Sub CellaArticolo_RigaPrecedenteCambiata_SuoDettaglio()
    Prova(Sub(frm, lstMsg, op, oCld)
            oCld.ExecutePar("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, 'Z201AR2', 'Articolo 201 due', 'PZ', @p1, 'N')", CLE__APP.DBTIPO.DBAZI, Ditta, RegsreFormTest.IVA)
            BattiArticolo(frm)
            BattiArticolo(frm)
            Dim strDettaglio As String = ""
            Using tmr As Timer = Quando("FRMREARTI", Sub(d)
                                                       strDettaglio = CStr(d.edEc_codart.Text)
                                                       d.cmdConferma.PerformClick()
                                                     End Sub)
              BattiNellaCella(frm, 0, "Z201AR2")
            End Using
            Assert.Equal("Z201AR2", strDettaglio)
          End Sub)
  End Sub

  ''' <summary>A code that is no article typed in the grid's Cod. Art. cell of a new sale, Enter: refused; the article then typed in that row's cell is taken, and no other message comes.</summary>
  <Fact>
  Public Sub CellaArticolo_CodiceIgnoto_LaCellaPrendeIlSeguente()
    Prova(Sub(frm, lstMsg, op, oCld)
            BattiNellaCella(frm, -1, "Z201XX")
            Using tmr As Timer = Quando("FRMREARTI", Sub(d) d.cmdConferma.PerformClick())
              BattiNellaCella(frm, 0, RegsreFormTest.ART)
            End Using
            Assert.Equal(12.2D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
            Assert.Equal({"Articolo Z201XX inesistente."}, op.lstTesti.ToArray)
          End Sub)
  End Sub

  ''' <summary>With a line sold, a code that is no article typed in the new line's Cod. Art. cell, Enter: refused, and the next code typed in the cell where it was is taken as the second line.</summary>
  <Fact>
  Public Sub CellaArticolo_CodiceIgnotoDopoUnaRiga_LaCellaPrendeIlSeguente()
    Prova(Sub(frm, lstMsg, op, oCld)
            BattiArticolo(frm)
            BattiNellaCella(frm, -1, "Z201XX")
            Using tmr As Timer = Quando("FRMREARTI", Sub(d) d.cmdConferma.PerformClick())
              BattiNellaCella(frm, 1, RegsreFormTest.ART)
            End Using
            Assert.Equal(24.4D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
            Assert.Equal({"Articolo Z201XX inesistente."}, op.lstTesti.ToArray)
          End Sub)
  End Sub

  ''' <summary>A code that is no article typed in the Cod. Art. cell of a new sale, then a click on the Qta box: refused, the till stays, and the next code typed in the cell is taken.</summary>
  <Fact>
  Public Sub CellaArticolo_CodiceIgnotoPoiClicSuQta_LaCassaResta()
    Prova(Sub(frm, lstMsg, op, oCld)
            BattiNellaCella(frm, -1, "Z201XX", False)
            Clicca(frm.edQuant, 5)
            Using tmr As Timer = Quando("FRMREARTI", Sub(d) d.cmdConferma.PerformClick())
              BattiNellaCella(frm, 0, RegsreFormTest.ART)
            End Using
            Assert.Equal(12.2D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
            Assert.Equal({"Articolo Z201XX inesistente."}, op.lstTesti.ToArray)
          End Sub)
  End Sub

  ''' <summary>With a line sold, a code that is no article typed in the new line's Cod. Art. cell, then a click on the column's header: refused, no blank line left, and the next code typed in the cell is taken as the second line.</summary>
  <Fact>
  Public Sub CellaArticolo_CodiceIgnotoDopoUnaRigaPoiClicSullIntestazione_LaCellaPrendeIlSeguente()
    Prova(Sub(frm, lstMsg, op, oCld)
            BattiArticolo(frm)
            BattiNellaCella(frm, -1, "Z201XX", False)
            Dim gr As DataGridView = frm.grRighe
            Dim rc As Drawing.Rectangle = gr.GetCellDisplayRectangle(gr.CurrentCell.ColumnIndex, -1, False)
            Clicca(gr, rc.X + 5, rc.Y + 5)
            Using tmr As Timer = Quando("FRMREARTI", Sub(d) d.cmdConferma.PerformClick())
              BattiNellaCella(frm, 1, RegsreFormTest.ART)
            End Using
            Assert.Equal(24.4D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
            Assert.Equal({"Articolo Z201XX inesistente."}, op.lstTesti.ToArray)
          End Sub)
  End Sub

  ''' <summary>A code that is no article typed in the Cod. Art. cell of a new sale, then a click on the grid's empty area below the rows: refused, the till stays, and the next code typed in the cell is taken.</summary>
  <Fact>
  Public Sub CellaArticolo_CodiceIgnotoPoiClicSottoLeRighe_LaCassaResta()
    Prova(Sub(frm, lstMsg, op, oCld)
            BattiNellaCella(frm, -1, "Z201XX", False)
            Dim gr As DataGridView = frm.grRighe
            Clicca(gr, 50, gr.ClientSize.Height - 10)
            Using tmr As Timer = Quando("FRMREARTI", Sub(d) d.cmdConferma.PerformClick())
              BattiNellaCella(frm, 0, RegsreFormTest.ART)
            End Using
            Assert.Equal(12.2D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
            Assert.Equal({"Articolo Z201XX inesistente."}, op.lstTesti.ToArray)
          End Sub)
  End Sub

  ''' <summary>A code that is no article typed in the Cod. Art. cell of a new sale, then a click with the mouse on the Qta box, the refusal answered: the first click back in the cell takes the focus there, and the code then typed is taken.</summary>
  <Fact>
  Public Sub CellaArticolo_CodiceIgnotoPoiClicSuQta_IlPrimoClicTornaNellaCella()
    Prova(Sub(frm, lstMsg, op, oCld)
            BattiNellaCella(frm, -1, "Z201XX", False)
            Dim gr As DataGridView = frm.grRighe
            Dim nCol As Integer = gr.CurrentCell.ColumnIndex
            ' the till large enough to show its boxes where the mouse clicks them
            CType(frm, Control).TopLevelControl.Size = New Drawing.Size(800, 600)
            Application.DoEvents()
            CliccaColMouse(frm.edQuant, 5, 5)
            Dim rc As Drawing.Rectangle = gr.GetCellDisplayRectangle(nCol, gr.NewRowIndex, False)
            CliccaColMouse(gr, rc.X + 5, rc.Y + 5)
            Dim tXplat As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI")
            Dim ctlFuoco As Control = Control.FromHandle(CType(tXplat.GetMethod("GetFocus", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(Nothing, Nothing), IntPtr))
            Using tmr As Timer = Quando("FRMREARTI", Sub(d) d.cmdConferma.PerformClick())
              Batti(ctlFuoco, RegsreFormTest.ART)
            End Using
            Assert.Equal(12.2D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
            Assert.Equal({"Articolo Z201XX inesistente."}, op.lstTesti.ToArray)
          End Sub)
  End Sub

  ''' <summary>The lines of the sale on screen: the quantity of each line the grid shows.</summary>
  Private Shared Function QuantitaNellaGriglia(ByVal frm As Object) As Decimal()
    Dim gr As DataGridView = frm.grRighe
    Dim nCol As Integer = gr.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.DataPropertyName = "ec_quant").Index
    Return gr.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) NTSCDec(r.Cells(nCol).Value)).ToArray
  End Function

  ''' <summary>A saved order of three lines (2, 3 and 4 pieces) opened by Apri, a click on the second line, Cancella riga, Yes: that line alone goes, on screen (73,20 to pay) and in MOVCOM after Sospendi, Salva.</summary>
  <Fact>
  Public Sub Apri_CancellaRiga_SoloQuellaRigaAncheDopoSalva()
    Prova(Sub(frm, lstMsg, op, oCld)
            ' The till as big as a screen: in the host's small window its grid has no room for a row.
            DirectCast(frm, Control).TopLevelControl.Size = New Drawing.Size(1024, 768)
            ComandaSalvata(oCld)
            For n As Integer = 2 To 3
              oCld.ExecutePar("INSERT INTO movcom (codditt, mc_numcom, mc_riga, mc_codart, mc_descr, mc_quant, mc_prezzo, mc_codiva) VALUES (@p0, @p1, @p2, @p3, 'Articolo 201', @p4, 10, @p5)", _
                              CLE__APP.DBTIPO.DBAZI, Ditta, NUMCOM, n, RegsreFormTest.ART, n + 1, RegsreFormTest.IVA)
            Next
            Using tmr As Timer = Quando("FRMREAPRI", Sub(d)
                                                       d.ckComanda.Checked = True
                                                       Digita(d.edNum, NUMCOM.ToString)
                                                       d.cmdCerca.PerformClick()
                                                       d.cmdOk.PerformClick()
                                                     End Sub)
              frm.cmdApri.PerformClick()
            End Using
            Dim gr As DataGridView = frm.grRighe
            Dim rc As Drawing.Rectangle = gr.GetCellDisplayRectangle(gr.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.DataPropertyName = "ec_codart").Index, 1, False)
            Clicca(gr, rc.X + 5, rc.Y + 5)
            frm.cmdAnnulla.PerformClick()
            Application.DoEvents()
            Assert.Equal({2D, 4D}, QuantitaNellaGriglia(frm))
            Assert.Equal(73.2D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
            Using tmr As Timer = Quando("FRMRESTCO", Sub(d) d.cmdSalva.PerformClick())
              frm.cmdSospendi.PerformClick()
            End Using
            Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT mc_quant FROM movcom WHERE codditt = @p0 AND mc_numcom = @p1 ORDER BY mc_riga", CLE__APP.DBTIPO.DBAZI, Ditta, NUMCOM)
            Assert.Equal({2D, 4D}, dtt.Rows.Cast(Of DataRow).Select(Function(r) NTSCDec(r!mc_quant)).ToArray)
          End Sub)
  End Sub

  ''' <summary>A new sale of three lines of the article, a click on the second line, Cancella riga, Yes: no error box, the line goes and the total is of the two left.</summary>
  <Fact>
  Public Sub VenditaNuova_CancellaRiga_NessunErrore()
    Prova(Sub(frm, lstMsg, op, oCld)
            DirectCast(frm, Control).TopLevelControl.Size = New Drawing.Size(1024, 768)
            For i As Integer = 1 To 3
              BattiArticolo(frm)
            Next
            Dim gr As DataGridView = frm.grRighe
            Dim rc As Drawing.Rectangle = gr.GetCellDisplayRectangle(gr.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.DataPropertyName = "ec_codart").Index, 1, False)
            Clicca(gr, rc.X + 5, rc.Y + 5)
            op.lstTesti.Clear()
            frm.cmdAnnulla.PerformClick()
            Application.DoEvents()
            Assert.Equal({"Annullare le modifiche apportate alla riga?"}, op.lstTesti.ToArray)
            Assert.Equal({1D, 1D}, QuantitaNellaGriglia(frm))
            Assert.Equal(24.4D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
          End Sub)
  End Sub

  ''' <summary>Two lines typed, a code refused on the new line (the cell left on it, untouched), Cancella riga: no line goes, the total stays 24,40.</summary>
  <Fact>
  Public Sub RigaNuovaIntatta_CancellaRiga_NessunaRigaTolta()
    Prova(Sub(frm, lstMsg, op, oCld)
            DirectCast(frm, Control).TopLevelControl.Size = New Drawing.Size(1024, 768)
            BattiArticolo(frm)
            BattiArticolo(frm)
            BattiNellaCella(frm, -1, "Z201XX")
            frm.cmdAnnulla.PerformClick()
            Application.DoEvents()
            Assert.Equal({1D, 1D}, QuantitaNellaGriglia(frm))
            Assert.Equal(24.4D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
          End Sub)
  End Sub

  ''' <summary>Two lines sold, Dettaglio (the current row on *: the last line), its quantity changed and Esci: no error box, the line stays as it was (1 piece), the total counts it (24,40), and Salva writes both lines, tc_totdoc 24,40.</summary>
  <Fact>
  Public Sub Dettaglio_Esci_LaRigaRestaComeEra()
    Prova(Sub(frm, lstMsg, op, oCld)
            Dim lNum As Integer = NTSCInt(frm.dsGsre.Tables("TESTA").Rows(0)!et_numcom)
            BattiArticolo(frm)
            BattiArticolo(frm)
            Using tmr As Timer = Quando("FRMREARTI", Sub(d)
                                                      Digita(d.edEc_quant, "5")
                                                      PremiTasto(d.edEc_quant, Keys.Tab)
                                                      d.cmdEsci.PerformClick()
                                                    End Sub)
              frm.cmdDettaglio.PerformClick()
            End Using
            Assert.Empty(op.lstTesti)
            Assert.Equal({1D, 1D}, QuantitaNellaGriglia(frm))
            Assert.Equal(24.4D, NTSCDec(frm.dsGsre.Tables("TESTA").Rows(0)!xx_dapagare))
            Using tmr As Timer = Quando("FRMRESTCO", Sub(d) d.cmdSalva.PerformClick())
              frm.cmdSospendi.PerformClick()
            End Using
            Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tc_totdoc, mc_quant FROM testcom INNER JOIN movcom ON movcom.codditt = testcom.codditt AND movcom.mc_numcom = testcom.tc_numcom" & _
                                                         " WHERE testcom.codditt = @p0 AND testcom.tc_numcom = @p1 ORDER BY mc_riga", CLE__APP.DBTIPO.DBAZI, Ditta, lNum)
            Assert.Equal({1D, 1D}, dtt.Rows.Cast(Of DataRow).Select(Function(r) NTSCDec(r!mc_quant)).ToArray)
            Assert.Equal(24.4D, NTSCDec(dtt.Rows(0)!tc_totdoc))
          End Sub)
  End Sub

  ''' <summary>Two gift cards on the sale, the second clicked in the promotions' window (FRMREDETP) and Cancella Gift Card: the second goes, the first stays.</summary>
  <Fact>
  Public Sub Promozioni_CancellaGiftCard_QuellaCliccata()
    Prova(Sub(frm, lstMsg, op, oCld)
            Dim dttEc As DataTable = frm.oCleGsre.dttEc
            For Each strMatric As String In {"Z201GIFT1", "Z201GIFT2"}
              Dim dr As DataRow = dttEc.NewRow
              dr!ec_riga = dttEc.Rows.Count + 1
              dr!ec_descr = "Gift card " & strMatric
              dr!ec_matric = strMatric
              dr!ec_prezzo = -5D
              dr!xxo_giftres = 50D
              dr!xxo_gift = "U"
              dttEc.Rows.Add(dr)
            Next
            Using tmr As Timer = Quando("FRMREDETP", Sub(d)
                                                      Dim gr As DataGridView = d.grGift
                                                      Dim rc As Drawing.Rectangle = gr.GetCellDisplayRectangle(0, 1, False)
                                                      CliccaColMouse(gr, rc.X + 5, rc.Y + 5)
                                                      d.cmdCancGiftCard.PerformClick()
                                                    End Sub)
              ' The promotions' module is not in the demo licence and hides the button: its handler, as the button runs it.
              frm.cmdPromo_Click(frm.cmdPromo, EventArgs.Empty)
            End Using
            Assert.Equal({"Z201GIFT1"}, dttEc.Select("xxo_gift <> 'N'").Select(Function(r) NTSCStr(r!ec_matric)).ToArray)
          End Sub)
  End Sub
End Class
