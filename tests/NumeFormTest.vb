Imports Xunit

''' <summary>064: the numerators window FRM__NUME (BN__NUME) on CLE__NUME (190) and CLD__NUME, opened through RunChild.</summary>
Public Class NumeFormTest
  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.Execute("DELETE FROM tabnuma WHERE tb_numtipo = 'Q' AND tb_numserie = 'Z9'")
    Return oCld
  End Function

  ''' <summary>Picks the quotations' numbering (Q) in the list and writes a new row of year nAnno from the toolbar.</summary>
  Private Sub NuovoNumeratore(ByVal frm As Object, ByVal nAnno As Integer)
    frm.liTipo.SelectedValue = "Q"
    Application.DoEvents()
    Assert.Equal("Q", frm.strTipoSelected)
    frm.tlbNuovo.PerformClick()
    Dim drv As DataRowView = DirectCast(frm.dcNume.Current, DataRowView)
    drv("tb_numserie") = "Z9"
    drv("tb_numcodl") = nAnno
    drv("tb_numprog") = 41
    frm.tlbSalva.PerformClick()
  End Sub

  <Fact>
  Public Sub TlbSalva_NuovoNumeratore_EInTabnuma()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__NUME", "FRM__NUME", host)
      Try
        NuovoNumeratore(frm, 2031)
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT tb_numprog FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'Q' AND tb_numserie = 'Z9' AND tb_numcodl = 2031")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(41, NTSCInt(dtt.Rows(0)!tb_numprog))
        ' The next number of the series follows the saved one.
        Assert.Equal(42, oCld.LegNuma(Ditta, "Q", "Z9", 2031))
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabnuma WHERE tb_numtipo = 'Q' AND tb_numserie = 'Z9'")
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbSalva_AnnoFuoriIntervallo_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__NUME", "FRM__NUME", host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleNume, CLE__NUME).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        NuovoNumeratore(frm, 1800)
        Assert.Contains(lstMsg, Function(s) s.Contains("1900"))
        Assert.Equal(0, oCld.OpenRecordset("SELECT tb_numprog FROM tabnuma WHERE tb_numtipo = 'Q' AND tb_numserie = 'Z9'").Rows.Count)
      Finally
        frm.dsNume.RejectChanges()
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub
  ''' <summary>A new numerator row from the toolbar is in the table (Added), so its series and year cells take input.</summary>
  <Fact>
  Public Sub TlbNuovo_NuovaRiga_SerieEAnnoScrivibili()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__NUME", "FRM__NUME", host)
      Try
        frm.liTipo.SelectedValue = "Q"
        Application.DoEvents()
        frm.tlbNuovo.PerformClick()
        Dim grid As DataGridView = frm.grDati
        Dim nRiga As Integer = frm.grvDati.FocusedRowHandle
        Assert.Equal(DataRowState.Added, DirectCast(frm.dcNume.Current, DataRowView).Row.RowState)
        Assert.True(ScriviCella(grid, nRiga, "tb_numserie", "Z9"))
        Assert.Equal("Z9", NTSCStr(grid.Rows(nRiga).Cells("tb_numserie").Value))
        Assert.True(ScriviCella(grid, nRiga, "tb_numcodl", "2032"))
      Finally
        frm.dsNume.RejectChanges()
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabnuma WHERE tb_numtipo = 'Q' AND tb_numserie = 'Z9'")
      End Try
    End Using
  End Sub

  ''' <summary>The numerators already in tabnuma show their values in the grid's cells once the type is picked (the grid bound anew).</summary>
  <Fact>
  Public Sub LiTipo_NumeratoriEsistenti_NelleCelle()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("INSERT INTO tabnuma (codditt, tb_numtipo, tb_numserie, tb_numcodl, tb_numprog) VALUES ('DEMO', 'Q', 'Z9', 2030, 12)")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__NUME", "FRM__NUME", host)
      Try
        frm.liTipo.SelectedValue = "Q"
        Application.DoEvents()
        Dim grid As DataGridView = frm.grDati
        Dim riga As DataGridViewRow = grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) NTSCStr(r.Cells("tb_numserie").Value) = "Z9")
        Assert.Equal(2030, NTSCInt(riga.Cells("tb_numcodl").Value))
        Assert.Equal(12, NTSCInt(riga.Cells("tb_numprog").Value))
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabnuma WHERE tb_numtipo = 'Q' AND tb_numserie = 'Z9'")
      End Try
    End Using
  End Sub

  ''' <summary>A numerator typed in the grid's cells after Nuovo is saved by Salva, and the grid shows no other row than the table's.</summary>
  <Fact>
  Public Sub TlbSalva_NumeratoreDigitato_EInTabnuma()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__NUME", "FRM__NUME", host)
      Try
        frm.liTipo.SelectedValue = "Q"
        Application.DoEvents()
        frm.tlbNuovo.PerformClick()
        Dim grid As DataGridView = frm.grDati
        Dim nRiga As Integer = frm.grvDati.FocusedRowHandle
        Assert.True(ScriviCella(grid, nRiga, "tb_numserie", "Z9"))
        Assert.True(ScriviCella(grid, nRiga, "tb_numcodl", "2033"))
        Assert.True(ScriviCella(grid, nRiga, "tb_numprog", "7"))
        frm.tlbSalva.PerformClick()
        Application.DoEvents()
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT tb_numprog FROM tabnuma WHERE codditt = 'DEMO' AND tb_numtipo = 'Q' AND tb_numserie = 'Z9' AND tb_numcodl = 2033")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(7, NTSCInt(dtt.Rows(0)!tb_numprog))
        Assert.Equal(DirectCast(frm.dcNume, BindingSource).Count, grid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
      Finally
        frm.dsNume.RejectChanges()
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabnuma WHERE tb_numtipo = 'Q' AND tb_numserie = 'Z9'")
      End Try
    End Using
  End Sub
  ''' <summary>
  ''' A year out of range, refused when a click on another row leaves the new one: after the message the grid still
  ''' has the focus (Mono gave it back to no control, so the year cell took no more typing until another control was
  ''' clicked), and the year typed again is the one saved.
  ''' </summary>
  <Fact>
  Public Sub AnnoFuoriIntervallo_ClicSuAltraRiga_GrigliaTieneIlFuoco()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("INSERT INTO tabnuma (codditt, tb_numtipo, tb_numserie, tb_numcodl, tb_numprog) VALUES ('DEMO', 'Q', 'Z9', 2030, 12)")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__NUME", "FRM__NUME", host)
      Try
        frm.liTipo.SelectedValue = "Q"
        Application.DoEvents()
        frm.tlbNuovo.PerformClick()
        Dim grid As DataGridView = frm.grDati
        Dim nRiga As Integer = frm.grvDati.FocusedRowHandle
        Assert.True(ScriviCella(grid, nRiga, "tb_numserie", "Z9"))
        Assert.True(ScriviCella(grid, nRiga, "tb_numcodl", "1800"))
        Dim rc As Rectangle = grid.GetCellDisplayRectangle(grid.Columns("tb_numprog").Index, 1 - nRiga, False)
        Dim lp As New IntPtr((rc.Top + rc.Height \ 2) << 16 Or (rc.Left + 5))
        Dim wp As Reflection.MethodInfo = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        wp.Invoke(grid, New Object() {Message.Create(grid.Handle, &H201, New IntPtr(1), lp)})
        wp.Invoke(grid, New Object() {Message.Create(grid.Handle, &H202, IntPtr.Zero, lp)})
        Application.DoEvents()
        Assert.Contains(op.lstTesti, Function(t) t.Contains("1900 e 2100"))
        Assert.Equal(nRiga, CInt(frm.grvDati.FocusedRowHandle))
        Assert.True(grid.ContainsFocus)
        Assert.True(ScriviCella(grid, nRiga, "tb_numcodl", "2034"))
        frm.tlbSalva.PerformClick()
        Assert.Equal(1, oCld.OpenRecordset("SELECT tb_numprog FROM tabnuma WHERE tb_numtipo = 'Q' AND tb_numserie = 'Z9' AND tb_numcodl = 2034").Rows.Count)
      Finally
        frm.dsNume.RejectChanges()
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabnuma WHERE tb_numtipo = 'Q' AND tb_numserie = 'Z9'")
      End Try
    End Using
  End Sub
  ''' <summary>
  ''' In the window at its own size, a DDT numerator (type B) typed in the grid's new row and saved, then a click on another
  ''' type: the grid takes that type's rows and the window stays (Tab had scrolled the grid to the right, and Mono's grid
  ''' read the column it was scrolled to among the columns made anew for the new list: "Index was out of range", and the
  ''' window was gone).
  ''' </summary>
  <Fact>
  Public Sub DdtSalvato_AltroTipo_GrigliaSulNuovoTipo()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM tabnuma WHERE tb_numtipo = 'B' AND tb_numserie = 'Z9'")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__NUME", "FRM__NUME", host)
      Try
        host.ClientSize = New Size(792, 516)
        Application.DoEvents()
        Dim li As ListBox = frm.liTipo
        Clic(li, li.GetItemRectangle(IndiceTipo(li, "B")))
        Assert.Equal("B", frm.strTipoSelected)
        Dim grid As DataGridView = frm.grDati
        Clic(grid, grid.GetCellDisplayRectangle(grid.Columns("tb_numserie").Index, grid.NewRowIndex, False))
        Tasti(host, "Z9")
        Tasto(host, Keys.Tab)
        Tasti(host, "2035")
        frm.tlbSalva.PerformClick()
        Assert.Equal(1, oCld.OpenRecordset("SELECT tb_numprog FROM tabnuma WHERE tb_numtipo = 'B' AND tb_numserie = 'Z9' AND tb_numcodl = 2035").Rows.Count)
        Clic(li, li.GetItemRectangle(IndiceTipo(li, "M")))
        Assert.False(DirectCast(frm, Form).IsDisposed)
        Assert.Equal("M", frm.strTipoSelected)
        Assert.Equal(DirectCast(frm.dcNume, BindingSource).Count, grid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabnuma WHERE tb_numtipo = 'B' AND tb_numserie = 'Z9'")
      End Try
    End Using
  End Sub

  ''' <summary>A click on "Clienti": the grid shows the customers' numerators, each with its ledger's description (tabmast, the installation's, beside the company's tabnuma).</summary>
  <Fact>
  Public Sub Clienti_NumeratoriConIlMastro()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM tabnuma WHERE tb_numtipo = 'CC' AND tb_numserie = 'Z9'")
    oCld.Execute("DELETE FROM tabmast WHERE tb_codpcon = ' ' AND tb_codmast = 958")
    oCld.Execute("INSERT INTO tabmast (tb_codpcon, tb_codmast, tb_tipomast, tb_desmast) VALUES (' ', 958, 'C', 'Clienti 58')")
    oCld.Execute("INSERT INTO tabnuma (codditt, tb_numtipo, tb_numserie, tb_numcodl, tb_numprog) VALUES ('DEMO', 'CC', 'Z9', 958, 5)")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__NUME", "FRM__NUME", host)
      Try
        Dim li As ListBox = frm.liTipo
        Clic(li, li.GetItemRectangle(IndiceTipo(li, "CC")))
        Assert.Equal("CC", frm.strTipoSelected)
        Dim grid As DataGridView = frm.grDati
        Dim riga As DataGridViewRow = grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) Not r.IsNewRow AndAlso NTSCStr(r.Cells("tb_numserie").Value) = "Z9")
        Assert.Equal("Clienti 58", NTSCStr(DirectCast(riga.DataBoundItem, DataRowView)!xx_numcodl))
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabnuma WHERE tb_numtipo = 'CC' AND tb_numserie = 'Z9'")
        oCld.Execute("DELETE FROM tabmast WHERE tb_codpcon = ' ' AND tb_codmast = 958")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The CRM activities' counter (C7) that db/ makes, its last number changed in the grid and saved: the
  ''' row is written (db/ left its other numeric columns NULL, which the save wrote as nothing: "42601: syntax error").
  ''' </summary>
  <Fact>
  Public Sub ContatoreC7DelDb_Modificato_Salvato()
    Dim oCld As CLD__BASE = Dati()
    Dim nProg As Integer = oCld.LegNuma(Ditta, "C7", " ", 0, False)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__NUME", "FRM__NUME", host)
      Try
        Dim li As ListBox = frm.liTipo
        Clic(li, li.GetItemRectangle(IndiceTipo(li, "C7")))
        Assert.Equal("C7", frm.strTipoSelected)
        Dim grid As DataGridView = frm.grDati
        Dim riga As DataGridViewRow = grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) Not r.IsNewRow AndAlso NTSCInt(r.Cells("tb_numcodl").Value) = 0)
        Assert.True(ScriviCella(grid, riga.Index, "tb_numprog", CStr(nProg + 5)))
        frm.tlbSalva.PerformClick()
        Application.DoEvents()
        Assert.DoesNotContain(op.lstTesti, Function(t) t.Contains("42601"))
        Assert.Equal(nProg + 5, oCld.LegNuma(Ditta, "C7", " ", 0, False))
      Finally
        frm.dsNume.RejectChanges()
        ChiudiForm(frm, host)
        oCld.ExecutePar("UPDATE tabnuma SET tb_numprog = @p0 WHERE codditt = 'DEMO' AND tb_numtipo = 'C7' AND tb_numserie = ' ' AND tb_numcodl = 0", CLE__APP.DBTIPO.DBAZI, nProg)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A numerator that a document's save creates (CLD__BASE.AggNuma, its last number only), its last
  ''' number changed in the grid and saved: the row is written (the table left its other numbers NULL: "42601").
  ''' </summary>
  <Fact>
  Public Sub NumeratoreDaAggNuma_Modificato_Salvato()
    Dim oCld As CLD__BASE = Dati()
    oCld.AggNuma(Ditta, "Q", "Z9", 2036, 3, False, True)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__NUME", "FRM__NUME", host)
      Try
        Dim li As ListBox = frm.liTipo
        Clic(li, li.GetItemRectangle(IndiceTipo(li, "Q")))
        Dim grid As DataGridView = frm.grDati
        Dim riga As DataGridViewRow = grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) Not r.IsNewRow AndAlso NTSCStr(r.Cells("tb_numserie").Value) = "Z9")
        Assert.True(ScriviCella(grid, riga.Index, "tb_numprog", "8"))
        frm.tlbSalva.PerformClick()
        Application.DoEvents()
        Assert.DoesNotContain(op.lstTesti, Function(t) t.Contains("42601"))
        Assert.Equal(8, oCld.LegNuma(Ditta, "Q", "Z9", 2036, False))
      Finally
        frm.dsNume.RejectChanges()
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabnuma WHERE tb_numtipo = 'Q' AND tb_numserie = 'Z9'")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A D.D.T. numerator (type B) typed in the grid's new row with the Serie cell left empty and saved is
  ''' the counter of the blank series that the documents read, ' ' as db/ stores it (tabnuma declared no default for it, so the new row took '').
  ''' </summary>
  <Fact>
  Public Sub DdtSerieVuota_Salvato_LettoDaiDocumenti()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__NUME", "FRM__NUME", host)
      Try
        Dim li As ListBox = frm.liTipo
        Clic(li, li.GetItemRectangle(IndiceTipo(li, "B")))
        Assert.Equal("B", frm.strTipoSelected)
        Dim grid As DataGridView = frm.grDati
        Clic(grid, grid.GetCellDisplayRectangle(grid.Columns("tb_numserie").Index, grid.NewRowIndex, False))
        Tasto(host, Keys.Tab)
        Tasti(host, "2086")
        Tasto(host, Keys.Tab)
        Tasti(host, "861")
        frm.tlbSalva.PerformClick()
        Assert.Equal(861, oCld.LegNuma(Ditta, "B", " ", 2086, False))
      Finally
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = @p1 AND tb_numcodl = @p2", CLE__APP.DBTIPO.DBAZI, Ditta, "B", 2086)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A blank series is one series whether it is stored or asked for as '' or ' '. A D.D.T. series typed and
  ''' erased in the grid (stored '') is the counter that a document of that year takes its number from (it asks for ' '); the
  ''' attachments' counter (OO) saved with its series left blank (stored ' ') is the one its callers read (they ask for "").
  ''' </summary>
  <Fact>
  Public Sub SerieVuota_DigitataOLasciata_UnSoloContatore()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__NUME", "FRM__NUME", host)
      Try
        Dim li As ListBox = frm.liTipo
        Clic(li, li.GetItemRectangle(IndiceTipo(li, "B")))
        Dim grid As DataGridView = frm.grDati
        Clic(grid, grid.GetCellDisplayRectangle(grid.Columns("tb_numserie").Index, grid.NewRowIndex, False))
        Tasti(host, "C" & vbBack)
        Tasto(host, Keys.Tab)
        Tasti(host, "2084")
        Tasto(host, Keys.Tab)
        Tasti(host, "840")
        frm.tlbSalva.PerformClick()
        Assert.Equal(841, oCld.LegNuma(Ditta, "B", " ", 2084))
        Clic(li, li.GetItemRectangle(IndiceTipo(li, "OO")))
        Assert.Equal("OO", frm.strTipoSelected)
        Clic(grid, grid.GetCellDisplayRectangle(grid.Columns("tb_numprog").Index, grid.NewRowIndex, False))
        Tasti(host, "17")
        frm.tlbSalva.PerformClick()
        Assert.Equal(18, oCld.LegNuma(Ditta, "OO", "", 0))
      Finally
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM tabnuma WHERE codditt = @p0 AND ((tb_numtipo = @p1 AND tb_numcodl = @p2) OR tb_numtipo = @p3)", CLE__APP.DBTIPO.DBAZI, Ditta, "B", 2084, "OO")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Tabnuma's series compares as SQL Server compares it, so '' and ' ' are one blank counter. A D.D.T.
  ''' counter of 2081 with its series erased (stored ''), then with Nuovo another of 2081 with the series left blank (' '):
  ''' Numeratori refuses the second (CLD__NUME.CheckTable asks for ' ') and tabnuma keeps one row. Of 2082 the first is
  ''' left blank (' ') and the second erased: CheckTable, given '', finds the first and refuses the second too.
  ''' </summary>
  <Fact>
  Public Sub SerieVuota_SecondoContatoreDelloStessoAnno_Rifiutato()
    Dim oCld As CLD__BASE = Dati()
    Try
      For Each bLasciata As Boolean In {False, True}
        Dim nAnno As Integer = If(bLasciata, 2082, 2081)
        Dim host As Form = Nothing
        Using op As New OperatoreCheRisponde
          Dim frm As Object = ApriForm("BN__NUME", "FRM__NUME", host)
          Try
            Dim lstMsg As New List(Of String)
            AddHandler DirectCast(frm.oCleNume, CLE__NUME).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
            Dim li As ListBox = frm.liTipo
            Clic(li, li.GetItemRectangle(IndiceTipo(li, "B")))
            RigaNuova(frm, If(bLasciata, Nothing, ""), nAnno, 500)
            frm.tlbSalva.PerformClick()
            Assert.DoesNotContain(lstMsg, Function(m) m.Contains("esistenti"))
            RigaNuova(frm, If(bLasciata, "", Nothing), nAnno, 700)
            frm.tlbSalva.PerformClick()
            Assert.Contains(lstMsg, Function(m) m.Contains("Serie e anno già esistenti"))
            Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tb_numprog FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = @p1 AND tb_numcodl = @p2", CLE__APP.DBTIPO.DBAZI, Ditta, "B", nAnno)
            Assert.Equal(1, dtt.Rows.Count)
            Assert.Equal(500, NTSCInt(dtt.Rows(0)!tb_numprog))
          Finally
            frm.dsNume.RejectChanges()
            ChiudiForm(frm, host)
          End Try
        End Using
      Next
    Finally
      oCld.ExecutePar("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = @p1 AND tb_numcodl IN (@p2, @p3)", CLE__APP.DBTIPO.DBAZI, Ditta, "B", 2081, 2082)
    End Try
  End Sub

  ''' <summary>
  ''' "Inizializza nuovo anno" from 2089, whose D.D.T. counter was stored with series '', to 2090, which has the
  ''' D.D.T. counter of series ' ': CLD__NUME.FileElaboraSetTabNuma, given '', finds the counter of 2090 and adds no row.
  ''' </summary>
  <Fact>
  Public Sub InizializzaNuovoAnno_SerieVuotaGiaNellAnnoNuovo_NessunaRiga()
    Dim oCld As CLD__BASE = Dati()
    Dim strIns As String = "INSERT INTO tabnuma (codditt, tb_numtipo, tb_numserie, tb_numcodl, tb_numprog) VALUES (@p0, @p1, @p2, @p3, @p4)"
    oCld.ExecutePar(strIns, CLE__APP.DBTIPO.DBAZI, Ditta, "B", "", 2089, 90)
    oCld.ExecutePar(strIns, CLE__APP.DBTIPO.DBAZI, Ditta, "B", " ", 2090, 4)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__NUME", "FRM__NUME", host)
      Try
        Dim lstAnni As New Queue(Of String)({"2089", "2090"})
        Using tmr As New Timer
          tmr.Interval = 100
          AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                   If f.Modal AndAlso f.Controls.OfType(Of TextBox).Any AndAlso lstAnni.Count > 0 Then
                                     f.Controls.OfType(Of TextBox).First.Text = lstAnni.Dequeue
                                     f.AcceptButton.PerformClick()
                                     Exit For
                                   End If
                                 Next
                               End Sub
          tmr.Start()
          frm.tlbInizAnno.PerformClick()
        End Using
        Assert.Contains(op.lstTesti, Function(m) m.Contains("terminata"))
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tb_numprog FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = @p1 AND tb_numcodl = @p2", CLE__APP.DBTIPO.DBAZI, Ditta, "B", 2090)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(4, NTSCInt(dtt.Rows(0)!tb_numprog))
      Finally
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numtipo = @p1 AND tb_numcodl IN (@p2, @p3)", CLE__APP.DBTIPO.DBAZI, Ditta, "B", 2089, 2090)
      End Try
    End Using
  End Sub

  ''' <summary>A new row from the toolbar (Nuovo): its series strSerie ("" as typed and erased; Nothing: left as it is), year and number.</summary>
  Private Sub RigaNuova(ByVal frm As Object, ByVal strSerie As String, ByVal nAnno As Integer, ByVal nProg As Integer)
    frm.tlbNuovo.PerformClick()
    Dim drv As DataRowView = DirectCast(frm.dcNume.Current, DataRowView)
    If strSerie IsNot Nothing Then drv("tb_numserie") = strSerie
    drv("tb_numcodl") = nAnno
    drv("tb_numprog") = nProg
  End Sub

  Private Function IndiceTipo(ByVal li As ListBox, ByVal strCod As String) As Integer
    Dim n As Integer = li.Items.Cast(Of DataRowView).ToList.FindIndex(Function(r) NTSCStr(r!cod) = strCod)
    li.TopIndex = n
    Return n
  End Function

  Private ReadOnly wp As Reflection.MethodInfo = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)

  ''' <summary>A click of the left button inside rc of ctl, as the window system sends it.</summary>
  Private Sub Clic(ByVal ctl As Control, ByVal rc As Rectangle)
    Dim lp As New IntPtr((rc.Top + rc.Height \ 2) << 16 Or (rc.Left + 5))
    wp.Invoke(ctl, New Object() {Message.Create(ctl.Handle, &H201, New IntPtr(1), lp)})
    Application.DoEvents()
    wp.Invoke(ctl, New Object() {Message.Create(ctl.Handle, &H202, IntPtr.Zero, lp)})
    Application.DoEvents()
  End Sub

  ''' <summary>The control of host that has the focus (the grid, or its cell editor).</summary>
  Private Function ConFuoco(ByVal host As Form) As Control
    Dim c As Control = host
    While TypeOf c Is ContainerControl AndAlso DirectCast(c, ContainerControl).ActiveControl IsNot Nothing
      c = DirectCast(c, ContainerControl).ActiveControl
    End While
    Return c
  End Function

  ''' <summary>A key pressed where the focus is: its key-down (after the window's shortcuts) and, where the focus is then, its key-up.</summary>
  Private Sub Tasto(ByVal host As Form, ByVal k As Keys)
    Dim ctl As Control = ConFuoco(host)
    Dim m As Message = Message.Create(ctl.Handle, &H100, New IntPtr(CInt(k)), IntPtr.Zero)
    If Not ctl.PreProcessMessage(m) Then wp.Invoke(ctl, New Object() {m})
    Application.DoEvents()
    ctl = ConFuoco(host)
    wp.Invoke(ctl, New Object() {Message.Create(ctl.Handle, &H101, New IntPtr(CInt(k)), IntPtr.Zero)})
    Application.DoEvents()
  End Sub

  ''' <summary>strText typed where the focus is, each character as its key-down, character and key-up messages.</summary>
  Private Sub Tasti(ByVal host As Form, ByVal strText As String)
    For Each ch As Char In strText
      Dim ctl As Control = ConFuoco(host)
      Dim nKey As Integer = Asc(Char.ToUpper(ch))
      For Each m As Message In New Message() {Message.Create(ctl.Handle, &H100, New IntPtr(nKey), IntPtr.Zero),
                                               Message.Create(ctl.Handle, &H102, New IntPtr(AscW(ch)), IntPtr.Zero),
                                               Message.Create(ctl.Handle, &H101, New IntPtr(nKey), IntPtr.Zero)}
        wp.Invoke(ctl, New Object() {m})
      Next
      Application.DoEvents()
    Next
  End Sub
End Class
