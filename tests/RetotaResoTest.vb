Imports Xunit

''' <summary>
''' 201: a return at the till FRMREGSRE, refunded in its totals FRMRETOTA (the return tab) with a voucher: the
''' return practice keeps the refund's kind, REPRATRESI.pr_tiporeso '2', which FRMREGSRE reads to print the voucher.
''' </summary>
Public Class RetotaResoTest
  Private ReadOnly t As New RegsreFormTest

  <Fact>
  Public Sub Reso_Buono_PraticaConTipoReso2()
    Dim oCld As CLD__BASE = t.Dati()
    ' The till issues stock transfer notes (Z) too, which a voucher refund makes.
    oCld.ExecutePar("INSERT INTO repers (codditt, re_tipo, re_opnome, re_valstr, re_riga) VALUES (@p0, 'RetailDocAbilitati', @p1, 'Z', 1)", CLE__APP.DBTIPO.DBAZI, Ditta, Operatore)
    ' The voucher's stock transfer note is numbered in tabnuma: a numbering the test makes goes with it.
    Dim bNuma As Boolean = oCld.OpenRecordsetPar("SELECT 1 FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = 'Z'", CLE__APP.DBTIPO.DBAZI, Ditta).Rows.Count > 0
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim lstMsg As New List(Of String)
    Dim bSalvato As Boolean = False
    Using op As New OperatoreCheRisponde
      Try
        frm = t.Apri(host, lstMsg)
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
                                                     Digita(w.edPr_ragsoc, "Cliente reso 201")
                                                     Digita(w.edPr_codfis, "RSSMRA80A01F205X")
                                                     ' The voucher, clicked. (The tab stand-in's disabled totals page disables the document types on it,
                                                     ' which VerificaPraticheDisponibili reads, so the button is hidden here; the click reaches it still.)
                                                     Clicca(w.opBuono, 10)
                                                     For Each strCk As String In {"ckPrnScontrinoReso", "ckPrnDocReso", "ckPrnScreenReso"}
                                                       DirectCast(CallByName(w, strCk, CallType.Get), CheckBox).Checked = False
                                                     Next
                                                     Digita(w.edResoOperat, Operatore)
                                                     w.cmdGeneraReso.PerformClick()
                                                     ' Without an activation key the documents entity refuses the new document (the licence's
                                                     ' expiry check); behind it (as RegsreFormTest saves) its data class writes it and the sale goes on.
                                                     Dim oBoll As CLEVEBOLL = w.oCleGsre.oCleBoll
                                                     bSalvato = oBoll.oCldBoll.SalvaDocumento(oBoll.dsShared, "N", False, False, False) AndAlso CBool(w.oCleGsre.DocumentoScritto(False))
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
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT pr_tiporeso FROM repratresi WHERE codditt = @p0 AND pr_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, RegsreFormTest.CLIENTE)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("2", NTSCStr(dtt.Rows(0)!pr_tiporeso))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM repratresi WHERE codditt = @p0 AND pr_conto = @p1", CLE__APP.DBTIPO.DBAZI, Ditta, RegsreFormTest.CLIENTE)
        If Not bNuma Then oCld.ExecutePar("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = 'Z'", CLE__APP.DBTIPO.DBAZI, Ditta)
        t.Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
