Imports Xunit

''' <summary>
''' 167: the document flow control NTSXXFLDO (BNXXFLDO) on CLEXXFLDO (522) and CLDXXFLDO (037), its
''' nodes drawn with NTSXXNODO (126), hosted on a program window as a host screen places it.
''' </summary>
Public Class FldoDialogTest
  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.Execute("INSERT INTO anagra (codditt, an_conto, an_descr1) VALUES ('DEMO', 99167, 'Cliente flusso')")
    oCld.Execute("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord) VALUES ('DEMO', 'R', 2026, 'Z', 92001, 99167, '2026-03-01')")
    oCld.Execute("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_quant) VALUES ('DEMO', 'R', 2026, 'Z', 92001, 1, 'ZZFLDO1', 4)")
    ' the delivery note 92002 ships the order 92001
    oCld.Execute("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc) VALUES ('DEMO', 'B', 2026, 'Z', 92002, 99167, '2026-03-05')")
    oCld.Execute("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_quant, mm_ortipo, mm_oranno, mm_orserie, mm_ornum, mm_orriga, mm_npnum)" & _
                 " VALUES ('DEMO', 'B', 2026, 'Z', 92002, 1, 'ZZFLDO1', 4, 'R', 2026, 'Z', 92001, 1, 0)")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.Execute("DELETE FROM movmag WHERE codditt = 'DEMO' AND mm_serie = 'Z' AND mm_numdoc = 92002")
    oCld.Execute("DELETE FROM testmag WHERE codditt = 'DEMO' AND tm_serie = 'Z' AND tm_numdoc = 92002")
    oCld.Execute("DELETE FROM movord WHERE codditt = 'DEMO' AND mo_serie = 'Z' AND mo_numord = 92001")
    oCld.Execute("DELETE FROM testord WHERE codditt = 'DEMO' AND td_serie = 'Z' AND td_numord = 92001")
    oCld.Execute("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = 99167")
  End Sub

  ''' <summary>The control on the window, set up as a host screen does.</summary>
  Private Function Flusso(ByVal frm As FRM__CHIL, ByVal lstMsg As List(Of String)) As NTSXXFLDO
    Dim ctl As New NTSXXFLDO
    frm.Controls.Add(ctl)
    ctl.NTSSetParam(frm.oMenu, "Flusso", frm.Name, Nothing)
    Assert.NotNull(ctl.oCleFldo)
    AddHandler ctl.oCleFldo.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Return ctl
  End Function

  Private Function Nodi(ByVal ctl As NTSXXFLDO) As List(Of NTSXXNODO)
    Dim lst As New List(Of NTSXXNODO)
    For Each c As Control In ctl.pnNodi.Controls
      If TypeOf c Is NTSXXNODO Then lst.Add(DirectCast(c, NTSXXNODO))
    Next
    lst.Sort(Function(a, b) a.IDNodo.CompareTo(b.IDNodo))
    Return lst
  End Function

  <Fact>
  Public Sub CalcolaFlusso_OrdineCliente_NodiOrdineEDdtCollegati()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde
      Dim frm As FRM__CHIL = DirectCast(ApriForm("BN__CIVA", "FRM__CIVA", host), FRM__CHIL)
      Try
        Dim ctl As NTSXXFLDO = Flusso(frm, lstMsg)
        Assert.True(ctl.CalcolaFlusso("R", 2026, "Z", 92001, 0, 0, "", 0, 0, 0, "", 0, 0))
        Dim lst As List(Of NTSXXNODO) = Nodi(ctl)
        Assert.True(2 = lst.Count, String.Join("|", lstMsg))
        Assert.Contains("92001", lst(0).lbTesto.Text)
        Assert.Contains("92002", lst(1).lbTesto.Text)
        ' one link between them, from the order's node to the delivery note's
        Assert.Equal(1, ctl.dttLink.Rows.Count)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT ttn_tipoogg FROM ttfldonod WHERE codditt = 'DEMO' AND instid = @p0 ORDER BY ttn_nodoid", CLE__APP.DBTIPO.DBAZI, ctl.oCleFldo.lIITTFldonod)
        Assert.Equal("1,2", String.Join(",", dtt.Rows.Cast(Of DataRow).Select(Function(r) NTSCInt(r(0)).ToString)))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub CalcolaFlusso_DocumentoInesistente_NessunNodo()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim lstMsg As New List(Of String)
    Using op As New OperatoreCheRisponde
      Dim frm As FRM__CHIL = DirectCast(ApriForm("BN__CIVA", "FRM__CIVA", host), FRM__CHIL)
      Try
        Dim ctl As NTSXXFLDO = Flusso(frm, lstMsg)
        Assert.True(ctl.CalcolaFlusso("R", 2026, "Z", 92999, 0, 0, "", 0, 0, 0, "", 0, 0))
        Assert.Empty(Nodi(ctl))
        Assert.Contains(lstMsg, Function(s) s.Contains("inesistente"))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
