Imports Xunit

''' <summary>
''' 571: the posts box of a document (NTSXXCOLL, FRMVEBOLL's ceColl) for a social user: the number of the
''' document's posts (170 CLDXXSOCI through 278 CLEXXSOCI), a new post written in the posts window
''' (FRMXXPOST, its + button) and the list it shows (its ... button). FRMVEBOLL is opened behind the
''' purchase check (ApriDietroLicenza).
''' </summary>
Public Class XxcollFormTest
  Private Const Serie As String = "P"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95710001
  Private oCld As CLD__BASE

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Function Leggi(ByVal strSQL As String, ByVal ParamArray par() As Object) As DataTable
    Return oCld.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Function

  Private Sub Pulisci()
    Sql("DELETE FROM supostt WHERE spt_postid IN (SELECT spd_postid FROM supostd WHERE codditt = @p0 AND spd_tipork = 'B' AND spd_anno = @p1 AND spd_serie = @p2)", Ditta, Anno, Serie)
    Sql("DELETE FROM supostd WHERE codditt = @p0 AND spd_tipork = 'B' AND spd_anno = @p1 AND spd_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM testmag WHERE codditt = @p0 AND tm_tipork = 'B' AND tm_anno = @p1 AND tm_serie = @p2", Ditta, Anno, Serie)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_nomprop = 'NoWing'")
  End Sub

  ''' <summary>In each posts window that opens, fai does the operator's part.</summary>
  Private Sub NellaFinestraPost(ByVal fai As Action(Of FRMXXPOST), ByVal azione As Action)
    Using tmr As New Timer With {.Interval = 150}
      Dim setFatte As New HashSet(Of Form)
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If TypeOf f Is FRMXXPOST AndAlso f.Visible AndAlso setFatte.Add(f) Then
                                 Dim fr As FRMXXPOST = DirectCast(f, FRMXXPOST)
                                 f.BeginInvoke(Sub() fai(fr))
                                 Exit For
                               End If
                             Next
                           End Sub
      tmr.Start()
      azione()
    End Using
  End Sub

  ''' <summary>
  ''' A saved DDT opened: its box shows 0 posts; + opens the posts window, where an empty post is refused
  ''' and a typed one published (supostt, attached to the DDT in supostd); the box then shows 1, and
  ''' ... lists it with its author and text.
  ''' </summary>
  <Fact>
  Public Sub PostDelDocumento_ContatiScrittiElencati()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES (@p0, @p1, 'C', 'Cliente post')", Ditta, Cliente)
    Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_totdoc) VALUES (@p0, 'B', @p1, @p2, 1, @p3, @p4, 10)",
        Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 1))
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriDietroLicenza(New FRMVEBOLL, host)
        frm.oApp.User.SocialUser = "I"
        frm.cbTipoDoc.SelectedValue = "B"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "1"
        frm.tlbApri.PerformClick()
        Dim ceColl As NTSXXCOLL = frm.ceColl
        Assert.True(ceColl.Visible)
        Assert.Equal("0", ceColl.lbCounter.Text)

        Dim nRigheVuoto As Integer = -1
        Dim nMessaggi As Integer = op.lstRisposte.Count
        NellaFinestraPost(Sub(f)
                            f.cmdPubblica.PerformClick()
                            nRigheVuoto = f.grdPost.Rows.Count
                            f.edTesto.Text = "Consegna anticipata al mattino"
                            f.cmdPubblica.PerformClick()
                            f.cmdChiudi.PerformClick()
                          End Sub, Sub() ceColl.cmdNuovo.PerformClick())
        Assert.Equal(0, nRigheVuoto)
        ' The empty post told (one message answered), nothing written for it.
        Assert.Equal(nMessaggi + 1, op.lstRisposte.Count)
        Dim dtt As DataTable = Leggi("SELECT spt_opnome, spt_testo, spd_tipo, spd_numdoc FROM supostt INNER JOIN supostd ON spd_postid = spt_postid" &
                                     " WHERE supostd.codditt = @p0 AND spd_tipork = 'B' AND spd_anno = @p1 AND spd_serie = @p2", Ditta, Anno, Serie)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("Consegna anticipata al mattino", CLN__STD.NTSCStr(dtt.Rows(0)!spt_testo))
        Assert.Equal(frm.oApp.User.Nome, CLN__STD.NTSCStr(dtt.Rows(0)!spt_opnome))
        Assert.Equal("D", CLN__STD.NTSCStr(dtt.Rows(0)!spd_tipo))
        Assert.Equal(1, CLN__STD.NTSCInt(dtt.Rows(0)!spd_numdoc))
        Assert.Equal("1", ceColl.lbCounter.Text)

        Dim lstTesti As New List(Of String)
        NellaFinestraPost(Sub(f)
                            For Each r As DataRow In f.dttPost.Rows
                              lstTesti.Add(CLN__STD.NTSCStr(r!spt_opnome) & ": " & CLN__STD.NTSCStr(r!spt_testo))
                            Next
                            f.cmdChiudi.PerformClick()
                          End Sub, Sub() ceColl.cmdApri.PerformClick())
        Assert.Equal(New String() {frm.oApp.User.Nome & ": Consegna anticipata al mattino"}, lstTesti.ToArray)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
