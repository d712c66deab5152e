Imports System.IO
Imports Xunit

''' <summary>
''' 680 BNRECORE, the till's dialogs, through the point of sale's own calls (201 FRMREGSRE, FRMRETOTA), on the
''' register's rows of RegsreFormTest: the payments (FRMREPAGA), another operator (FRMRECAMU) and the step a setting
''' refuses (FRMREERRO).
''' </summary>
Partial Public Class RegsreFormTest
  Private Const CARTA As Integer = 9211
  Private Const CAPO As String = "t201capo"

  ''' <summary>
  ''' A sale paid 10.00 in cash and the rest by card, each payment picked in FRMREPAGA from the totals' buttons (the
  ''' second's list leaves out the first payment and those in more instalments); the totals show the payments and
  ''' open the amounts, and open with no error on the sale's TESTAC row. The save meets the expiry check; behind it
  ''' the cash takes the sale and the terminal the card's 2.20.
  ''' </summary>
  <Fact>
  Public Sub Pagamenti_ContantiECarta_ScelteNellaFinestraDeiPagamenti()
    Dim oCld As CLD__BASE = Dati()
    Dim strDir As String = Path.Combine(Path.GetTempPath, "sytavan")
    Directory.CreateDirectory(strDir)
    Dim strIn As String = Path.Combine(strDir, "pos9201.in"), strOut As String = Path.Combine(strDir, "pos9201.out")
    File.Delete(strIn) : File.Delete(strOut)
    oCld.ExecutePar("UPDATE tabpaga SET tb_tipincecr = 'C' WHERE tb_codpaga = @p0", CLE__APP.DBTIPO.DBAZI, PAGA)
    oCld.ExecutePar("DELETE FROM tabpaga WHERE tb_codpaga IN (9203, @p0)", CLE__APP.DBTIPO.DBAZI, CARTA)
    oCld.ExecutePar("INSERT INTO tabpaga (tb_codpaga, tb_despaga, tb_tippaga, tb_numrate, tb_tipincecr) VALUES (@p0, 'Bancomat 201', 3, 1, 'B'), (9203, 'Tre rate 201', 3, 3, 'C')", CLE__APP.DBTIPO.DBAZI, CARTA)
    oCld.ExecutePar("DELETE FROM tabcpos WHERE codditt = @p0 AND tb_codcpos = 9201", CLE__APP.DBTIPO.DBAZI, Ditta)
    oCld.ExecutePar("INSERT INTO tabcpos (codditt, tb_codcpos, tb_descpos, tb_filein, tb_fileout, tb_timeout, tb_bloccapaga, tb_cfgnum1) VALUES (@p0, 9201, 'POS 201', @p1, @p2, 1, 'S', @p3)", CLE__APP.DBTIPO.DBAZI, Ditta, strIn, strOut, CARTA)
    oCld.ExecutePar("UPDATE tabrepc SET tb_codcpos = 9201 WHERE codditt = @p0 AND tb_codrepc = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, PuntoCassa())
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstMsg As New List(Of String)
    Dim lstCodici As New List(Of String), lstPulsanti As New List(Of String), lstPagati As New List(Of Boolean)
    Using op As New OperatoreCheRisponde
      Try
        frm = Apri(host, lstMsg)
        frm.AggiungiArticolo(ART, 1D)
        Dim lst As List(Of String) =
          Totali(frm, Sub(f As Form)
                        Dim t As Object = f
                        If f.GetType.Name = "FRMREPAGA" Then
                          ' The first time cash, then the card.
                          Dim dtt As DataTable = t.dttPaga
                          lstCodici.Add("," & String.Join(",", dtt.Rows.Cast(Of DataRow).Select(Function(r) NTSCStr(r!tb_codpaga))) & ",")
                          t.grvPaga.FocusedRowHandle = dtt.Rows.IndexOf(dtt.Select("tb_codpaga = " & If(lstCodici.Count = 1, PAGA, CARTA))(0))
                          t.cmdConferma_Click(t.cmdConferma, EventArgs.Empty)
                          Return
                        End If
                        t.cmdPaga1_Click(t.cmdPaga1, EventArgs.Empty)
                        t.cmdPaga2_Click(t.cmdPaga2, EventArgs.Empty)
                        lstPulsanti.AddRange({CStr(t.cmdPaga1.Text), CStr(t.cmdPaga2.Text)})
                        lstPagati.AddRange({CBool(t.edEt_pagato.Enabled), CBool(t.edEt_pagato2.Enabled)})
                        Dim drE As DataRow = t.oCleGsre.dttEt.Rows(0)
                        drE!et_pagato = 10D
                        drE!et_pagato2 = 2.2D
                        t.ckPrnScontrino.Checked = False
                        t.ckPrnDoc.Checked = False
                        t.ckPrnScreen.Checked = False
                        t.edOperat.Text = Operatore
                        t.cmdConferma_Click(t.cmdConferma, EventArgs.Empty)
                        f.Close()
                      End Sub)
        Assert.Equal({"FRMRETOTA", "FRMREPAGA", "FRMREPAGA"}, lst.ToArray)
        Assert.DoesNotContain(op.lstTesti, Function(s) s.Contains("position 0"))
        Assert.True({PAGA, CARTA, 9203}.All(Function(n) lstCodici(0).Contains("," & n & ",")), lstCodici(0))
        Assert.True(lstCodici(1).Contains("," & CARTA & ",") AndAlso Not lstCodici(1).Contains("," & PAGA & ",") AndAlso Not lstCodici(1).Contains(",9203,"), lstCodici(1))
        Assert.Equal({"Contanti 201", "Bancomat 201"}, lstPulsanti.ToArray)
        Assert.Equal({True, True}, lstPagati.ToArray)
        Assert.Contains(lstMsg, Function(x) x.Contains("La data del documento, che si cerca di salvare"))
        Dim drT As DataRow = frm.oCleGsre.dttEt.Rows(0)
        Assert.Equal({PAGA, CARTA}, {NTSCInt(drT!et_codpaga), NTSCInt(drT!et_codpaga2)})
        Dim oBoll As CLEVEBOLL = frm.oCleGsre.oCleBoll
        Assert.True(oBoll.oCldBoll.SalvaDocumento(oBoll.dsShared, "N", False, False, False))
        Assert.True(frm.oCleGsre.DocumentoScritto(False))
        Dim dttCassa As DataTable = oCld.OpenRecordsetPar("SELECT mc_importo, mc_codpaga FROM movcassa WHERE codditt = @p0 AND mc_codrepc = @p1 AND mc_causale = 'A'", CLE__APP.DBTIPO.DBAZI, Ditta, PuntoCassa())
        Assert.Equal(12.2D, NTSCDec(dttCassa.Rows(0)!mc_importo))
        Assert.Equal(PAGA, NTSCInt(dttCassa.Rows(0)!mc_codpaga))
        ' The terminal takes no more than the card's 2.20 (the sale's 12.20 it would refuse).
        Using pos As New TerminalePOS.Terminale(strIn, strOut) With {.Massimale = 220}
          pos.Avvia()
          Assert.True(frm.oCleGsre.RichiestaPagamentoPOS(), String.Join(" | ", lstMsg))
        End Using
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM tabcpos WHERE codditt = @p0 AND tb_codcpos = 9201", CLE__APP.DBTIPO.DBAZI, Ditta)
        oCld.ExecutePar("DELETE FROM tabpaga WHERE tb_codpaga IN (9203, @p0)", CLE__APP.DBTIPO.DBAZI, CARTA)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Another operator with his password, in the window that opens when the timer's window is shown: a wrong
  ''' password is refused and the window stays; then the right one closes it.
  ''' </summary>
  Private Function CapoConPassword(ByVal strNomeFinestra As String) As Timer
    Dim tmr As New Timer With {.Interval = 150}
    Dim nVolte As Integer = 0
    AddHandler tmr.Tick, Sub()
                           For Each f As Form In Application.OpenForms
                             If f.GetType.Name = strNomeFinestra AndAlso f.Visible Then
                               Dim t As Object = f
                               nVolte += 1
                               t.edOperatore.Text = CAPO
                               t.edPassword.Text = If(nVolte = 1, "sbagliata", "pw201")
                               t.cmdConferma_Click(t.cmdConferma, EventArgs.Empty)
                               Exit For
                             End If
                           Next
                         End Sub
    tmr.Start()
    Return tmr
  End Function

  ''' <summary>The boss operator (CAPO, password pw201) with the retail setting strTipo at -1 (the register's operator at 0).</summary>
  Private Sub CreaCapo(ByVal oCld As CLD__BASE, ByVal strTipo As String, ByVal bCrea As Boolean)
    oCld.ExecutePar("DELETE FROM operat WHERE opnome = @p0", CLE__APP.DBTIPO.DBAZI, CAPO)
    oCld.ExecutePar("DELETE FROM repers WHERE codditt = @p0 AND re_tipo = @p1 AND re_opnome IN (@p2, @p3)", CLE__APP.DBTIPO.DBAZI, Ditta, strTipo, Operatore, CAPO)
    If Not bCrea Then Return
    oCld.ExecutePar("INSERT INTO operat (opnome, oppasswd, opabil, opdatscad, opazienda, opcodling, opgruppo, opsulimiti, opsumail, opsutipouser) VALUES (@p0, 'pw201', 'S', @p1, 'sytavan', 0, 0, 'N', ' ', 'N')",
                    CLE__APP.DBTIPO.DBAZI, CAPO, New Date(2099, 12, 31))
    oCld.ExecutePar("INSERT INTO repers (codditt, re_tipo, re_opnome, re_valnum) VALUES (@p0, @p1, @p2, 0), (@p0, @p1, @p3, -1)", CLE__APP.DBTIPO.DBAZI, Ditta, strTipo, Operatore, CAPO)
  End Sub

  ''' <summary>"Eleva utente" (cmdEleva): the boss taken in FRMRECAMU, the till works with his settings (the price open to changes) until it goes back.</summary>
  <Fact>
  Public Sub ElevaUtente_IlCapoAbilitaIlPrezzo()
    Dim oCld As CLD__BASE = Dati()
    CreaCapo(oCld, "RetailPrezzoEnab", True)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde, tmr As Timer = CapoConPassword("FRMRECAMU")
      Try
        frm = Apri(host, New List(Of String))
        Assert.False(CBool(frm.edPrezzo.Enabled))
        frm.cmdEleva()
        Assert.Equal(1, op.lstTesti.FindAll(Function(s) s.Contains("password non corretti")).Count)
        Assert.Equal(CAPO, CStr(frm.strElevaUtente))
        Assert.True(CBool(frm.edPrezzo.Enabled))
        frm.cmdEleva()
        Assert.Equal("", CStr(frm.strElevaUtente))
        Assert.False(CBool(frm.edPrezzo.Enabled))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        CreaCapo(oCld, "RetailPrezzoEnab", False)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>RetailBloccoVisPrezzi on for the operator, none for the boss: the new sale's price box hidden, shown while the boss is taken by "Eleva utente", hidden again when the till goes back.</summary>
  <Fact>
  Public Sub ElevaUtente_BloccoVisPrezziDellOperatoreCheSta()
    Dim oCld As CLD__BASE = Dati()
    CreaCapo(oCld, "RetailBloccoVisPrezzi", True)
    oCld.ExecutePar("UPDATE repers SET re_valnum = 1 WHERE codditt = @p0 AND re_tipo = 'RetailBloccoVisPrezzi' AND re_opnome = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, Operatore)
    oCld.ExecutePar("DELETE FROM repers WHERE codditt = @p0 AND re_tipo = 'RetailBloccoVisPrezzi' AND re_opnome = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, CAPO)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde, tmr As Timer = CapoConPassword("FRMRECAMU")
      Try
        frm = Apri(host, New List(Of String))
        Dim lstVisto As New List(Of Boolean) From {CBool(frm.edPrezzo.Visible)}
        frm.cmdEleva()
        lstVisto.Add(CBool(frm.edPrezzo.Visible))
        frm.cmdEleva()
        lstVisto.Add(CBool(frm.edPrezzo.Visible))
        Assert.Equal({False, True, False}, lstVisto.ToArray)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        CreaCapo(oCld, "RetailBloccoVisPrezzi", False)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A step the operator's setting refuses (the entity's ERRORPERS): FRMREERRO shows it, the boss whose setting allows it authorizes it and the register answers OK.</summary>
  <Fact>
  Public Sub ErrorePersonalizzato_AutorizzatoDalCapo()
    Dim oCld As CLD__BASE = Dati()
    CreaCapo(oCld, "RetailScont1Enab", True)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde, tmr As Timer = CapoConPassword("FRMREERRO")
      Try
        frm = Apri(host, New List(Of String))
        Dim e As New NTSEventArgs("ERRORPERS:RetailScont1Enab:-1:Sconto", "Sconto non consentito all'operatore.")
        DirectCast(frm.oCleGsre, CLEREGSRE).ThrowRemoteEvent(e)
        Assert.Equal(1, op.lstTesti.FindAll(Function(s) s.Contains("password non corretti")).Count)
        Assert.Equal("OK", e.RetValue)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        CreaCapo(oCld, "RetailScont1Enab", False)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
