Imports Xunit

''' <summary>
''' 201: a return at the till FRMREGSRE, refunded in its totals FRMRETOTA (the return tab): the refunds the till's
''' documents allow are offered, the return practice keeps the refund's kind (REPRATRESI.pr_tiporeso, which FRMREGSRE
''' reads to print the voucher) and a known customer's data.
''' </summary>
Public Class RetotaResoTest
  Private ReadOnly t As New RegsreFormTest
  Private Const CLIENTE2 As Integer = 92019012

  ''' <summary>A voucher refund, picked among the refunds shown: the return is a stock transfer note (Z), the practice keeps pr_tiporeso '2'.</summary>
  <Fact>
  Public Sub Reso_Buono_PraticaConTipoReso2()
    Dim bVisibile As Boolean = False
    Dim strTipork As String = ""
    Dim strTiporeso As String = Reso(RegsreFormTest.CLIENTE, Sub(w)
                                                                Digita(w.edPr_ragsoc, "Cliente reso 201")
                                                                Digita(w.edPr_codfis, "RSSMRA80A01F205X")
                                                                bVisibile = CBool(w.opBuono.Visible)
                                                                Clicca(w.opBuono, 10)
                                                              End Sub, Sub(oBoll) strTipork = NTSCStr(oBoll.dttET.Rows(0)!et_tipork))
    Assert.True(bVisibile)
    Assert.Equal("2", strTiporeso)
    Assert.Equal("Z", strTipork)
  End Sub

  ''' <summary>
  ''' A known customer's return refunded in cash, with C and Z allowed: the practice holds the customer's name and tax
  ''' code with nothing typed, cash and voucher are offered, and the return is a receipt (C) with pr_tiporeso '1'.
  ''' </summary>
  <Fact>
  Public Sub Reso_ClienteNoto_ContantiCorrispettivo()
    Dim strDati As String = ""
    Dim strTipork As String = ""
    Dim strTiporeso As String = Reso(CLIENTE2, Sub(w)
                                                 strDati = String.Join("|", w.edPr_ragsoc.Text, w.edPr_codfis.Text, w.opContanti.Visible, w.opBuono.Visible)
                                                 Clicca(w.opContanti, 10)
                                               End Sub, Sub(oBoll) strTipork = NTSCStr(oBoll.dttET.Rows(0)!et_tipork))
    Assert.Equal("Cliente reso 201|BNCLRA80A41F205X|True|True", strDati)
    Assert.Equal("1", strTiporeso)
    Assert.Equal("C", strTipork)
  End Sub

  ''' <summary>
  ''' The article returned at the till for customer lConto (typed in Cliente unless it is the generic one), with C and Z
  ''' allowed; in the totals' return tab scegli picks the refund, then the operator and Genera. Gives the practice's
  ''' pr_tiporeso, once salvato has read the document written.
  ''' </summary>
  Private Function Reso(ByVal lConto As Integer, ByVal scegli As Action(Of Object), ByVal salvato As Action(Of CLEVEBOLL)) As String
    Dim oCld As CLD__BASE = t.Dati()
    ' The till issues stock transfer notes (Z) too, which a voucher refund makes.
    oCld.ExecutePar("INSERT INTO repers (codditt, re_tipo, re_opnome, re_valstr, re_riga) VALUES (@p0, 'RetailDocAbilitati', @p1, 'Z', 1)", CLE__APP.DBTIPO.DBAZI, Ditta, Operatore)
    oCld.ExecutePar("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codfis) VALUES (@p0, @p1, 'C', 'Cliente reso 201', 'BNCLRA80A41F205X')", CLE__APP.DBTIPO.DBAZI, Ditta, CLIENTE2)
    ' The voucher's stock transfer note is numbered in tabnuma: a numbering the test makes goes with it.
    Dim bNuma As Boolean = oCld.OpenRecordsetPar("SELECT 1 FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = 'Z'", CLE__APP.DBTIPO.DBAZI, Ditta).Rows.Count > 0
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstMsg As New List(Of String)
    Dim bSalvato As Boolean = False
    Using op As New OperatoreCheRisponde
      Try
        frm = t.Apri(host, lstMsg)
        If lConto <> RegsreFormTest.CLIENTE Then
          Digita(frm.edEt_conto, CStr(lConto))
          PremiTasto(frm.edEt_conto, Keys.Enter)
        End If
        frm.cmdReso.PerformClick()
        Using tmr As Timer = RegsreCassaTest.Quando("FRMREARTI", Sub(d) d.cmdConferma.PerformClick())
          Digita(frm.edCodart, RegsreFormTest.ART)
          PremiTasto(frm.edCodart, Keys.Enter)
        End Using
        Using tmr As New Timer With {.Interval = 150}
          AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                   If f.GetType.Name <> "FRMRETOTA" OrElse Not f.Visible OrElse Not CBool(CObj(f).tcPaga.Visible) Then Continue For
                                   tmr.Stop()
                                   Dim w As Object = f
                                   f.BeginInvoke(Sub()
                                                   Try
                                                     scegli(w)
                                                     For Each strCk As String In {"ckPrnScontrinoReso", "ckPrnDocReso", "ckPrnScreenReso"}
                                                       DirectCast(CallByName(w, strCk, CallType.Get), CheckBox).Checked = False
                                                     Next
                                                     Digita(w.edResoOperat, Operatore)
                                                     w.cmdGeneraReso.PerformClick()
                                                     ' Without an activation key the documents entity refuses the new document (the licence's
                                                     ' expiry check); behind it (as RegsreFormTest saves) its data class writes it and the sale goes on.
                                                     Dim oBoll As CLEVEBOLL = w.oCleGsre.oCleBoll
                                                     bSalvato = oBoll.oCldBoll.SalvaDocumento(oBoll.dsShared, "N", False, False, False) AndAlso CBool(w.oCleGsre.DocumentoScritto(False))
                                                     If bSalvato Then salvato(oBoll)
                                                   Finally
                                                     f.Close()
                                                   End Try
                                                 End Sub)
                                   Exit For
                                 Next
                               End Sub
          tmr.Start()
          frm.cmdTotale.PerformClick()
        End Using
        Assert.True(bSalvato, String.Join(" | ", lstMsg.Concat(op.lstTesti)))
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT pr_tiporeso FROM repratresi WHERE codditt = @p0 AND pr_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, lConto)
        Assert.Equal(1, dtt.Rows.Count)
        Return NTSCStr(dtt.Rows(0)!pr_tiporeso)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM repratresi WHERE codditt = @p0 AND pr_conto IN (@p1, @p2)", CLE__APP.DBTIPO.DBAZI, Ditta, RegsreFormTest.CLIENTE, CLIENTE2)
        oCld.ExecutePar("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, CLIENTE2)
        If Not bNuma Then oCld.ExecutePar("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = 'Z'", CLE__APP.DBTIPO.DBAZI, Ditta)
        t.Pulisci(oCld)
      End Try
    End Using
  End Function
End Class
