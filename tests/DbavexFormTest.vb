Imports Xunit

''' <summary>
''' 191: the production progress screen FRMDBAVEX (BNDBAVEX) on CLEDBAVEX (077, on CLEDBAVST 100)
''' and CLDDBAVEX (255, on CLDDBAVST 203), opened behind the licence (its module isn't bought).
''' An operator starts the work of a production order phase by its row id (barcode).
''' </summary>
Public Class DbavexFormTest
  Private Const Codcope As Integer = 9871
  Private Const IdRiga As String = "H2026Q00098700010010"

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    oCld.ExecutePar("INSERT INTO tabcope (codditt, tb_codcope, tb_descope) VALUES ('DEMO', @p0, 'Operaio di prova 191')", CLE__APP.DBTIPO.DBAZI, Codcope)
    oCld.Execute("INSERT INTO tabcent (codditt, tb_codcent, tb_descent) VALUES ('DEMO', 9871, 'Centro di prova 191')")
    oCld.Execute("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis) VALUES ('DEMO', 'Z191ART', 'Articolo di prova 191', 'PZ')")
    oCld.Execute("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_ump, mo_quant, mo_commeca, mo_subcommeca, mo_datcons) " &
                 "VALUES ('DEMO', 'H', 2026, 'Q', 987, 1, 'Z191ART', 'PZ', 10, 0, '0', '2026-12-31')")
    oCld.Execute("INSERT INTO attivit (codditt, at_tipork, at_anno, at_serie, at_numord, at_riga, at_fase, at_codlavo, at_qtapr, at_qtaes, at_flevas, at_tempattpr, at_tempesepr) " &
                 "VALUES ('DEMO', 'H', 2026, 'Q', 987, 1, 10, 0, 10, 0, 'C', 0, 0)")
    oCld.Execute("INSERT INTO assris (codditt, as_tipork, as_anno, as_serie, as_numord, as_riga, as_fase, as_codcent, as_unlav) VALUES ('DEMO', 'H', 2026, 'Q', 987, 1, 10, 9871, '1')")
    Return oCld
  End Function

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    oCld.ExecutePar("DELETE FROM avlavp WHERE codditt = 'DEMO' AND lce_codcope = @p0", CLE__APP.DBTIPO.DBAZI, Codcope)
    oCld.ExecutePar("DELETE FROM tabcope WHERE codditt = 'DEMO' AND tb_codcope = @p0", CLE__APP.DBTIPO.DBAZI, Codcope)
    oCld.Execute("DELETE FROM tabcent WHERE codditt = 'DEMO' AND tb_codcent = 9871")
    oCld.Execute("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'Z191ART'")
    oCld.Execute("DELETE FROM movord WHERE codditt = 'DEMO' AND mo_tipork = 'H' AND mo_anno = 2026 AND mo_serie = 'Q' AND mo_numord = 987")
    oCld.Execute("DELETE FROM attivit WHERE codditt = 'DEMO' AND at_tipork = 'H' AND at_anno = 2026 AND at_serie = 'Q' AND at_numord = 987")
    oCld.Execute("DELETE FROM assris WHERE codditt = 'DEMO' AND as_tipork = 'H' AND as_anno = 2026 AND as_serie = 'Q' AND as_numord = 987")
  End Sub

  ''' <summary>Operator, row id (typed in its box and Enter, as the operator or the barcode reader does) and work centre validated as the screen does on leaving each field.</summary>
  Private Sub Imposta(ByVal frm As Object, ByVal strIdRiga As String, Optional ByVal bShift As Boolean = False)
    frm.edCodcope.Text = Codcope.ToString
    frm.edCodcope_Validated(frm.edCodcope, EventArgs.Empty)
    If bShift Then DigitaConShift(frm.edIdRiga, strIdRiga & vbCr) Else Digita(frm.edIdRiga, strIdRiga & vbCr)
    frm.edCentro.Text = "9871"
    frm.edCentro_Validated(frm.edCentro, EventArgs.Empty)
    Application.DoEvents()
  End Sub

  <Fact>
  Public Sub CmdElabora_AvviaECompleta_RigaInAvlavp()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMDBAVEX, host)
      Try
        Imposta(frm, IdRiga)
        frm.cmdElabora.PerformClick()
        Application.DoEvents()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT lce_stato, lce_barcode, lce_codcent, lce_orfase FROM avlavp WHERE codditt = 'DEMO' AND lce_codcope = @p0", CLE__APP.DBTIPO.DBAZI, Codcope)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("A", NTSCStr(dtt.Rows(0)!lce_stato))
        Assert.Equal(IdRiga, NTSCStr(dtt.Rows(0)!lce_barcode))
        Assert.Equal(9871, NTSCInt(dtt.Rows(0)!lce_codcent))
        ' The grid shows the started row.
        Assert.Equal(1, DirectCast(frm.dsAvex, DataSet).Tables("AVLAVP").Select("lce_codcope = " & Codcope).Length)
        ' The same operator and row again: the work is completed with 10 good pieces.
        Imposta(frm, IdRiga)
        Assert.Equal(2, CInt(frm.nStato))
        frm.opAzione2.Checked = True
        frm.edQtaBuona.Text = "10"
        frm.edQtaBuona_Validated(frm.edQtaBuona, EventArgs.Empty)
        frm.edTempoImpiegato.Text = "1"
        frm.cmdElabora.PerformClick()
        Application.DoEvents()
        dtt = oCld.OpenRecordsetPar("SELECT lce_stato, lce_qtaes FROM avlavp WHERE codditt = 'DEMO' AND lce_codcope = @p0", CLE__APP.DBTIPO.DBAZI, Codcope)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("C", NTSCStr(dtt.Rows(0)!lce_stato))
        Assert.Equal(10D, NTSCDec(dtt.Rows(0)!lce_qtaes))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A work started and another grouped under it, the phase with no planned time: completing lays the grouped row from the main row's start, not from year 1.</summary>
  <Fact>
  Public Sub CmdElabora_CompletaConRigaRaggruppata_PartenzaDellaPrincipale()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMDBAVEX, host)
      Try
        Imposta(frm, IdRiga)
        frm.cmdElabora.PerformClick()
        Application.DoEvents()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT lce_progr, lce_start FROM avlavp WHERE codditt = 'DEMO' AND lce_codcope = @p0", CLE__APP.DBTIPO.DBAZI, Codcope)
        oCld.ExecutePar("INSERT INTO avlavp (codditt, lce_progr, lce_progrgrup, lce_barcode, lce_ortipo, lce_oranno, lce_orserie, lce_ornum, lce_orriga, lce_orfase, lce_codcope, lce_codcopesup, lce_stato, lce_flattrezz, lce_qtaes, lce_start) " &
                        "VALUES ('DEMO', @p0 + 1000, @p0, 'H2026Q00098700010020', 'H', 2026, 'Q', 987, 1, 20, @p1, @p1, 'A', 'N', 0, @p2)", CLE__APP.DBTIPO.DBAZI, dtt.Rows(0)!lce_progr, Codcope, dtt.Rows(0)!lce_start)
        Imposta(frm, IdRiga)
        frm.opAzione2.Checked = True
        frm.edQtaBuona.Text = "10"
        frm.edQtaBuona_Validated(frm.edQtaBuona, EventArgs.Empty)
        frm.edTempoImpiegato.Text = "1"
        frm.cmdElabora.PerformClick()
        Application.DoEvents()
        Dim dttGrup As DataTable = oCld.OpenRecordsetPar("SELECT lce_start, lce_stato FROM avlavp WHERE codditt = 'DEMO' AND lce_progr = @p0", CLE__APP.DBTIPO.DBAZI, NTSCInt(dtt.Rows(0)!lce_progr) + 1000)
        Assert.Equal("C", NTSCStr(dttGrup.Rows(0)!lce_stato))
        Assert.Equal(NTSCDate(dtt.Rows(0)!lce_start), NTSCDate(dttGrup.Rows(0)!lce_start))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The posted rows' query (CaricaQuery) gives the order line's delivery date under xx_codcopesup, the grid's 'Data consegna'.</summary>
  <Fact>
  Public Sub CaricaQuery_Versati_DataConsegnaNellaColonnaDellaGriglia()
    Dim oCld As CLD__BASE = Dati()
    Dim oCldAvex As New CLDDBAVEX
    oCldAvex.Init(NuovaApp())
    Try
      oCld.ExecutePar("INSERT INTO avlavp (codditt, lce_progr, lce_ortipo, lce_oranno, lce_orserie, lce_ornum, lce_orriga, lce_orfase, lce_codcope, lce_stato, lce_stop, lce_tempese) " &
                      "VALUES ('DEMO', 98710001, 'H', 2026, 'Q', 987, 1, 10, @p0, 'V', '2026-06-01', 1)", CLE__APP.DBTIPO.DBAZI, Codcope)
      Dim strQuery As String = ""
      Assert.True(oCldAvex.CaricaQuery(Ditta, True, strQuery, Codcope.ToString, Codcope.ToString, "01/01/1900", "31/12/2099", "01/01/1900", "31/12/2099", "0", "999999", "0", "9999", "0", "9999", "Q", "0"))
      Dim dtt As DataTable = oCldAvex.OpenRecordset(strQuery)
      Assert.Equal(1, dtt.Rows.Count)
      Assert.Equal(New Date(2026, 12, 31), NTSCDate(dtt.Rows(0)!xx_codcopesup))
    Finally
      Pulisci(oCld)
    End Try
  End Sub

  ''' <summary>
  ''' A valid row id typed over the one the box holds (entering the box selects it): the typed id replaces it and is
  ''' taken, though the window holds back its first H (the start of a scanned command) and puts it back with the next key.
  ''' </summary>
  <Fact>
  Public Sub EdIdRiga_DigitatoSulPrecedente_Accettato()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMDBAVEX, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleAvex, CLEDBAVEX).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Imposta(frm, IdRiga)
        Digita(frm.edIdRiga, IdRiga & vbCr)
        Assert.DoesNotContain(lstMsg, Function(s) s.Contains("non valido"))
        Assert.Equal(IdRiga, CStr(frm.edIdRiga.Text))
        frm.cmdElabora.PerformClick()
        Application.DoEvents()
        Assert.Equal(IdRiga, NTSCStr(oCld.OpenRecordsetPar("SELECT lce_barcode FROM avlavp WHERE codditt = 'DEMO' AND lce_codcope = @p0", CLE__APP.DBTIPO.DBAZI, Codcope).Rows(0)!lce_barcode))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>Types strText in ctl as Digita does, its capitals with Shift held: under Mono the key's value then carries the modifier.</summary>
  Private Sub DigitaConShift(ByVal ctl As Control, ByVal strText As String)
    ctl.Focus()
    Application.DoEvents()
    Dim mi As Reflection.MethodInfo = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
    For Each ch As Char In strText
      Dim nKey As Integer = Asc(Char.ToUpper(ch)) Or If(Char.IsUpper(ch), Keys.Shift, 0)
      For Each m As Message In {Message.Create(ctl.Handle, &H100, New IntPtr(nKey), IntPtr.Zero), Message.Create(ctl.Handle, &H102, New IntPtr(AscW(ch)), IntPtr.Zero), Message.Create(ctl.Handle, &H101, New IntPtr(nKey), IntPtr.Zero)}
        mi.Invoke(ctl, New Object() {m})
      Next
      Application.DoEvents()
    Next
  End Sub

  ''' <summary>The row id typed with Shift for its capitals (as a barcode reader types them): read by its key, it is taken, no error.</summary>
  <Fact>
  Public Sub EdIdRiga_MaiuscoleConShift_Accettato()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMDBAVEX, host)
      Try
        Imposta(frm, IdRiga, True)
        Assert.Empty(op.lstTesti)
        Assert.Equal(IdRiga, CStr(frm.edIdRiga.Text))
        Assert.True(CBool(frm.cmdElabora.Enabled))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub EdIdRiga_OrdineInesistente_Rifiutato()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMDBAVEX, host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleAvex, CLEDBAVEX).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        ' Order 986 has no phase 10 of row 1.
        Imposta(frm, "H2026Q00098600010010")
        Assert.Contains(lstMsg, Function(s) s.Contains("Non esistono dati relativi all'identificativo riga di lavorazione"))
        Assert.Equal("", CStr(frm.edIdRiga.Text))
        Assert.False(CBool(frm.cmdElabora.Enabled))
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT lce_progr FROM avlavp WHERE codditt = 'DEMO' AND lce_codcope = @p0", CLE__APP.DBTIPO.DBAZI, Codcope).Rows.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>A responsible that is no row, left with Tab: refused once, the box back to 0.</summary>
  <Fact>
  Public Sub EdCodcope_Inesistente_UnSoloMessaggio()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMDBAVEX, host)
      Try
        Digita(frm.edCodcope, "8899")
        PremiTasto(frm.edCodcope, Keys.Tab)
        Assert.Single(op.lstTesti, Function(s) s.Contains("Codice responsabile lavorazione inesistente"))
        Assert.Equal("0", CStr(frm.edCodcope.Text))
      Finally
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub
End Class
