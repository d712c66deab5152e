Imports Xunit

''' <summary>066: the payment terms window FRM__PAGA (BN__PAGA) on CLE__PAGA (332) and CLD__PAGA (331), opened through RunChild.</summary>
Public Class PagaFormTest
  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    oCld.Execute("DELETE FROM tabpaga WHERE tb_codpaga IN (9871, 9872)")
    Return oCld
  End Function

  ''' <summary>The new row of the window from the toolbar (the window opens on one when the table is empty), with the entity's messages.</summary>
  Private Function NuovaRiga(ByVal frm As Object, ByVal lstMsg As List(Of String)) As DataRowView
    AddHandler DirectCast(frm.oClePaga, CLE__PAGA).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    If DirectCast(frm.dsPaga, DataSet).Tables("TABPAGA").Select("", "", DataViewRowState.Added).Length = 0 Then frm.tlbNuovo.PerformClick()
    Return DirectCast(frm.dcPaga.Current, DataRowView)
  End Function

  <Fact>
  Public Sub TlbSalva_PagamentoConRate_EInTabpaga()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__PAGA", "FRM__PAGA", host)
      Try
        Dim drv As DataRowView = NuovaRiga(frm, New List(Of String))
        drv("tb_codpaga") = 9871
        drv("tb_despaga") = "Test 30/60 gg"
        drv("tb_flcondp") = "S"
        drv("tb_numrate") = 2
        drv("tb_quota_1") = 40 : drv("tb_giorni_1") = 30
        drv("tb_quota_2") = 60 : drv("tb_giorni_2") = 60 : drv("tb_base_2") = "R"
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT * FROM tabpaga WHERE tb_codpaga = 9871")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("Test 30/60 gg", NTSCStr(dtt.Rows(0)!tb_despaga))
        Assert.Equal(2, NTSCInt(dtt.Rows(0)!tb_numrate))
        Assert.Equal(40D, NTSCDec(dtt.Rows(0)!tb_quota_1))
        Assert.Equal(60, NTSCInt(dtt.Rows(0)!tb_giorni_2))
        Assert.Equal("R", NTSCStr(dtt.Rows(0)!tb_base_2))
        Assert.False(DirectCast(frm.oClePaga, CLE__PAGA).RecordIsChanged)
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabpaga WHERE tb_codpaga IN (9871, 9872)")
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbSalva_SenzaDescrizione_NonSalva()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__PAGA", "FRM__PAGA", host)
      Try
        Dim lstMsg As New List(Of String)
        Dim drv As DataRowView = NuovaRiga(frm, lstMsg)
        drv("tb_codpaga") = 9872
        frm.tlbSalva.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("Descrizione pagamento obbligatoria"))
        Assert.Equal(0, oCld.OpenRecordset("SELECT tb_codpaga FROM tabpaga WHERE tb_codpaga = 9872").Rows.Count)
      Finally
        frm.dsPaga.RejectChanges()
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub CodiceFuoriIntervalloOGiaUsato_Rifiutato()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9871, 'Test esistente')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__PAGA", "FRM__PAGA", host)
      Try
        Dim lstMsg As New List(Of String)
        Dim drv As DataRowView = NuovaRiga(frm, lstMsg)
        drv("tb_codpaga") = 10000
        Assert.Contains(lstMsg, Function(s) s.Contains("9999"))
        drv("tb_codpaga") = 9871
        Assert.Contains(lstMsg, Function(s) s.Contains("già esistente"))
        Assert.Equal(0, NTSCInt(drv("tb_codpaga")))
      Finally
        frm.dsPaga.RejectChanges()
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabpaga WHERE tb_codpaga IN (9871, 9872)")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Calcola scadenze: the trial window FRM__TEST (modal, handled as the operator would while it is
  ''' open) takes the document date it proposes (today, written as dates are in Italy) and shows the
  ''' two instalments of the payment.
  ''' </summary>
  <Fact>
  Public Sub TlbCalcolaScadenze_DataProposta_MostraLeRate()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Dim lstImporti As New List(Of Decimal)
    Dim tmr As New Timer With {.Interval = 200}
    AddHandler tmr.Tick, Sub()
                           For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                             If f.GetType.Name <> "FRM__TEST" OrElse Not f.Visible Then Continue For
                             tmr.Stop()
                             Dim ft As Object = f
                             ft.cmdCalcola.PerformClick()
                             Dim dtt As DataTable = TryCast(ft.grScad.DataSource, DataTable)
                             If dtt IsNot Nothing Then
                               For Each r As DataRow In dtt.Rows
                                 lstImporti.Add(NTSCDec(r!importo))
                               Next
                             End If
                             f.Close()
                           Next
                         End Sub
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__PAGA", "FRM__PAGA", host)
      Try
        Dim drv As DataRowView = NuovaRiga(frm, New List(Of String))
        drv("tb_codpaga") = 9872
        drv("tb_despaga") = "Test scadenze"
        drv("tb_flcondp") = "S"
        drv("tb_numrate") = 2
        drv("tb_quota_1") = 40 : drv("tb_giorni_1") = 30
        drv("tb_quota_2") = 60 : drv("tb_giorni_2") = 60
        tmr.Start()
        frm.tlbCalcolaScadenze.PerformClick()
        ' Only the window's "save?" before the trial: no "Data documento non valida".
        Assert.Equal(New String() {"Salvo la forma di pagamento?"}, op.lstTesti.ToArray)
        Assert.Equal(New Decimal() {400D, 600D}, lstImporti.ToArray)
      Finally
        tmr.Dispose()
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabpaga WHERE tb_codpaga IN (9871, 9872)")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' F5 on "Contropartita vendite/acquisti" (table number 127) lists the counter-accounts (tabcove) and the one picked is
  ''' taken, with its description: the field checks the same table.
  ''' </summary>
  <Fact>
  Public Sub TlbZoom_Contropartita_PresaConLaDescrizione()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM tabcove WHERE codditt = 'DEMO' AND tb_codcove = 98731")
    oCld.Execute("INSERT INTO tabcove (codditt, tb_codcove, tb_descove, tb_concove) VALUES ('DEMO', 98731, 'Vendite 9873', 0)")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__PAGA", "FRM__PAGA", host)
      Try
        Dim lstMsg As New List(Of String)
        Dim drv As DataRowView = NuovaRiga(frm, lstMsg)
        frm.edTb_concassp.Focus()
        Using z As New SceltaDaZoom("tb_codcove", "98731")
          frm.tlbZoom.PerformClick()
        End Using
        frm.edTb_despaga.Focus()
        Application.DoEvents()
        Assert.DoesNotContain(lstMsg, Function(m) m.Contains("Contropartita inesistente"))
        Assert.Equal(98731, NTSCInt(drv("tb_concassp")))
        Assert.Equal("Vendite 9873", NTSCStr(drv("xx_concassp")))
      Finally
        frm.dsPaga.RejectChanges()
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabcove WHERE codditt = 'DEMO' AND tb_codcove = 98731")
      End Try
    End Using
  End Sub

  ''' <summary>A payment in the table: a description typed in its field and saved reaches tabpaga (it stayed on the screen only).</summary>
  <Fact>
  Public Sub TlbSalva_DescrizioneDiUnPagamentoSalvato_InTabpaga()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9871, 'Test prima')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__PAGA", "FRM__PAGA", host)
      Try
        frm.tlbUltimo.PerformClick()
        Assert.Equal("9871", NTSCStr(frm.edTb_codpaga.Text).Trim)
        Digita(frm.edTb_despaga, "Test dopo")
        Dim strTesto As String = NTSCStr(frm.edTb_despaga.Text).Trim
        frm.tlbSalva.PerformClick()
        Assert.Contains("Test dopo", strTesto)
        Assert.Equal(strTesto, NTSCStr(oCld.OpenRecordset("SELECT tb_despaga FROM tabpaga WHERE tb_codpaga = 9871").Rows(0)!tb_despaga).Trim)
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabpaga WHERE tb_codpaga IN (9871, 9872)")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' On an empty table the window starts a blank payment: untouched, it is no change (Nuovo asks nothing, starts no second one),
  ''' and the payment typed in it is saved. The table's rows are put back as they were.
  ''' </summary>
  <Fact>
  Public Sub Nuovo_TabellaVuota_SalvaIlPagamentoDigitato()
    Dim oCld As CLD__BASE = Dati()
    Dim dttPrima As DataTable = oCld.OpenRecordset("SELECT * FROM tabpaga")
    oCld.Execute("DELETE FROM tabpaga")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__PAGA", "FRM__PAGA", host)
      Try
        frm.tlbNuovo.PerformClick()
        Digita(frm.edTb_codpaga, "9871")
        Digita(frm.edTb_despaga, "Test vuota")
        frm.tlbSalva.PerformClick()
        Assert.Equal(New String() {"Salvo la forma di pagamento?"}, op.lstTesti.ToArray)
        Assert.Equal(1, oCld.OpenRecordset("SELECT tb_codpaga FROM tabpaga").Rows.Count)
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabpaga")
        Dim aCol As IEnumerable(Of DataColumn) = dttPrima.Columns.Cast(Of DataColumn)
        For Each r As DataRow In dttPrima.Rows
          oCld.ExecutePar("INSERT INTO tabpaga (" & String.Join(", ", aCol.Select(Function(c) c.ColumnName)) & ") VALUES (" & String.Join(", ", aCol.Select(Function(c) "@p" & c.Ordinal)) & ")", CLE__APP.DBTIPO.DBAZI, r.ItemArray)
        Next
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A new payment's code, 9871, typed in its box at the designer's 48 px: the whole code shows, clear of the box's buttons, and a
  ''' click on its digits puts the caret there and opens nothing; the zoom's button and F9 draw their captions (the two buttons
  ''' stood over the box's right end, blank: "1" showed, and a click on the digits opened F9's "Condizioni di pagamento" again).
  ''' </summary>
  <Fact>
  Public Sub EdTbCodpaga_CodiceInteroEPulsantiConLaDidascalia()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__PAGA", "FRM__PAGA", host)
      Try
        NuovaRiga(frm, New List(Of String))
        Dim ed As TextBox = frm.edTb_codpaga
        Digita(ed, "9871")
        Digita(frm.edTb_despaga, "Test codice")
        Assert.Equal("9871", ed.Text.Trim)
        ' the digits, from the first one's left to the last one's right, in the box's parent
        Dim nDa As Integer = ed.Left + ed.GetPositionFromCharIndex(ed.Text.IndexOf("9"c)).X
        Dim nA As Integer = ed.Left + ed.GetPositionFromCharIndex(ed.Text.IndexOf("1"c)).X + TextRenderer.MeasureText("1", ed.Font, Size.Empty, TextFormatFlags.NoPadding).Width
        Assert.InRange(nDa, ed.Left, nA)
        Assert.InRange(nA, nDa, ed.Right)
        For nX As Integer = nDa To nA
          Assert.Same(ed, ed.Parent.GetChildAtPoint(New Point(nX, ed.Top + ed.Height \ 2)))
        Next
        Dim lstBt As List(Of Button) = BottoniDi(ed).ToList
        Assert.Equal({ChrW(&H2026).ToString, "F9"}, lstBt.Select(Function(b) b.Text).OrderBy(Function(t) t.Length = 2))
        For Each bt As Button In lstBt
          Assert.True(bt.Visible)
          ' the caption is drawn: inside its edge, the button's face has other pixels than its ground
          Using bmp As New Bitmap(bt.Width, bt.Height)
            bt.DrawToBitmap(bmp, New Rectangle(0, 0, bt.Width, bt.Height))
            Dim cFondo As Color = bmp.GetPixel(bt.Width \ 2, 1)
            Dim nTratti As Integer = 0
            For x As Integer = 1 To bmp.Width - 2
              For y As Integer = 1 To bmp.Height - 2
                If bmp.GetPixel(x, y) <> cFondo Then nTratti += 1
              Next
            Next
            Assert.True(nTratti > 0, "the button " & bt.Text & " shows no caption")
          End Using
        Next
        Dim nForm As Integer = Application.OpenForms.Count
        Clicca(ed, nDa - ed.Left + 2)
        Assert.True(ed.Focused)
        Assert.Equal(nForm, Application.OpenForms.Count)
        Assert.Empty(op.lstTesti)
      Finally
        frm.dsPaga.RejectChanges()
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabpaga WHERE tb_codpaga IN (9871, 9872)")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Every item of the toolbar can be clicked, at its place in the bar or in its overflow list: the items that the bar, shown
  ''' wider than it was made, takes back from its overflow stand at their own places (Precedente stood over Nuovo, where a
  ''' click gave Nuovo); a click on Precedente shows the payment before the last.
  ''' </summary>
  <Fact>
  Public Sub Barra_OgniVoceCliccabile_PrecedenteDalClic()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("DELETE FROM tabpaga WHERE tb_codpaga IN (9873, 9874)")
    For Each n As Integer In New Integer() {9873, 9874}
      oCld.ExecutePar("INSERT INTO tabpaga (tb_codpaga, tb_despaga, tb_tippaga, tb_decpaga, tb_numrate, tb_gioiniz, tb_gioiniz2, tb_gioperi, tb_giofiss, tb_mesees1, tb_mesees2, tb_prirata, tb_flcondp, tb_shiftm, tb_ggcalend) " &
                      "VALUES (@p0, @p1, 2, 1, 1, 30, 0, 0, 0, 0, 0, '0', 'N', 'N', ' ')", CLE__APP.DBTIPO.DBAZI, n, "Pagamento " & n)
    Next
    Dim host As New Form
    Using op As New OperatoreCheRisponde
      ' Opened as the menu opens it, a window of its own at its size (its bar wider than when it was made).
      Dim oApp As CLE__APP = NuovaApp()
      oApp.Batch = False
      Dim oMenu As New CLE__MENU
      oMenu.Init(oApp)
      Assert.True(oMenu.RunChild("SytaVan", "FRM__PAGA", "", Ditta, "", "BN__PAGA", Nothing, "", False, True))
      Application.DoEvents()
      Dim frm As Object = Application.OpenForms.Cast(Of Form).Single(Function(f) f.Name = "FRM__PAGA")
      Try
        Dim ts As ToolStrip = DirectCast(frm.barDockControlTop, Control).Controls.OfType(Of ToolStrip).Single
        For Each it As ToolStripItem In ts.Items
          If TypeOf it Is ToolStripSeparator OrElse Not it.Available Then Continue For
          If it.Placement = ToolStripItemPlacement.Main Then
            Assert.Same(it, ts.GetItemAt(New Point(it.Bounds.X + it.Bounds.Width \ 2, it.Bounds.Y + it.Bounds.Height \ 2)))
          Else
            Assert.Equal(ToolStripItemPlacement.Overflow, it.Placement)
          End If
        Next
        frm.dcPaga.MoveLast()
        Assert.Equal(9874, NTSCInt(DirectCast(frm.dcPaga.Current, DataRowView)!tb_codpaga))
        ' The pointer goes on Precedente (the strip finds the item under it), then clicks.
        Dim rc As Rectangle = ts.Items.Cast(Of ToolStripItem).Single(Function(it) it.Text = "Precedente").Bounds
        Dim pt As New Point(rc.X + rc.Width \ 2, rc.Y + rc.Height \ 2)
        GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ts, New Object() {Message.Create(ts.Handle, &H200, IntPtr.Zero, New IntPtr(pt.Y << 16 Or pt.X))})
        Clicca(ts, pt.X, pt.Y)
        Assert.Equal(9873, NTSCInt(DirectCast(frm.dcPaga.Current, DataRowView)!tb_codpaga))
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabpaga WHERE tb_codpaga IN (9873, 9874)")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A code box with the description close at its right shows its whole code, and on the screen only the digits typed: its buttons,
  ''' in front of its end, left room for three digits (8123 typed in Contropartita showed "8122": the first digit cut, and the last
  ''' place kept the 2 drawn before; so too a code longer than the box).
  ''' </summary>
  <Fact>
  Public Sub EdTbConcassp_CodiceInteroAccantoAllaDescrizione()
    Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__PAGA", "FRM__PAGA", host)
      Try
        host.Size = New Size(640, 480)
        NuovaRiga(frm, New List(Of String))
        Dim ed As TextBox = frm.edTb_concassp
        Dim nCifra As Integer = TextRenderer.MeasureText("8", ed.Font, Size.Empty, TextFormatFlags.NoPadding).Width
        ' the digits shown, up to the caret, as the screen has them
        Dim Schermo As Func(Of String) = Function() Schermata(ed, ed.GetPositionFromCharIndex(ed.TextLength - 1).X + nCifra - 1)
        Digita(ed, "8123")
        Assert.InRange(ed.GetPositionFromCharIndex(0).X, 0, ed.ClientSize.Width)
        Assert.InRange(ed.GetPositionFromCharIndex(3).X + nCifra, 0, BottoniDi(ed).Min(Function(b) b.Left) - ed.Left - (ed.Width - ed.ClientSize.Width) \ 2)
        Dim strVisto As String = Schermo()
        ed.Refresh()
        Assert.Equal(Schermo(), strVisto)
        ' a code longer than the box
        Digita(ed, "0001")
        strVisto = Schermo()
        ed.Refresh()
        Assert.Equal(Schermo(), strVisto)
      Finally
        frm.dsPaga.RejectChanges()
        ChiudiForm(frm, host)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A payment made and saved in the session, its description then changed and dropped with F8 Ripristina: the box shows the
  ''' description as stored, and a later save writes nothing dropped (the box kept the dropped text, which the next save wrote).
  ''' </summary>
  <Fact>
  Public Sub TlbRipristina_PagamentoAppenaSalvato_MostraEsalvaIlRecordMemorizzato()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriForm("BN__PAGA", "FRM__PAGA", host)
      Try
        NuovaRiga(frm, New List(Of String))
        Digita(frm.edTb_codpaga, "9871")
        Digita(frm.edTb_despaga, "Contanti r9871")
        PremiTasto(frm.edTb_despaga, Keys.F9)
        Assert.Equal("Contanti r9871", NTSCStr(oCld.OpenRecordset("SELECT tb_despaga FROM tabpaga WHERE tb_codpaga = 9871").Rows(0)!tb_despaga).Trim)
        Digita(frm.edTb_despaga, "QQ")
        PremiTasto(frm.edTb_despaga, Keys.Tab)
        PremiTasto(frm.edTb_despaga, Keys.F8)
        Assert.Equal("Contanti r9871", NTSCStr(frm.edTb_despaga.Text).Trim)
        Digita(frm.edTb_despaga, "")
        PremiTasto(frm.edTb_despaga, Keys.Tab)
        PremiTasto(frm.edTb_despaga, Keys.F9)
        Assert.Equal("Contanti r9871", NTSCStr(oCld.OpenRecordset("SELECT tb_despaga FROM tabpaga WHERE tb_codpaga = 9871").Rows(0)!tb_despaga).Trim)
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabpaga WHERE tb_codpaga IN (9871, 9872)")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Esci chosen from the toolbar's overflow list (▾) on a changed payment: the list is closed before Esci runs, so it is
  ''' not drawn under "Salvo la forma di pagamento?".
  ''' </summary>
  <Fact>
  Public Sub Barra_EsciDallaListaDiOverflow_ListaChiusaPrimaDellaDomanda()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde With {.Risposta = DialogResult.No}
      Dim frm As Object = ApriForm("BN__PAGA", "FRM__PAGA", host)
      Try
        Dim drv As DataRowView = NuovaRiga(frm, New List(Of String))
        drv("tb_codpaga") = 9871
        drv("tb_despaga") = "Test overflow"
        Dim ts As ToolStrip = DirectCast(frm.barDockControlTop, Control).Controls.OfType(Of ToolStrip).Single
        ' The pointer goes on ▾, then on Esci in its list (each strip finds the item under it), and clicks.
        Dim wp As Reflection.MethodInfo = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Dim rc As Rectangle = ts.OverflowButton.Bounds
        Dim pt As New Point(rc.X + rc.Width \ 2, rc.Y + rc.Height \ 2)
        wp.Invoke(ts, New Object() {Message.Create(ts.Handle, &H200, IntPtr.Zero, New IntPtr(pt.Y << 16 Or pt.X))})
        Clicca(ts, pt.X, pt.Y)
        Dim dd As ToolStripDropDown = ts.OverflowButton.DropDown
        Assert.True(dd.Visible)
        Dim it As ToolStripItem = ts.Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Esci")
        Assert.Equal(ToolStripItemPlacement.Overflow, it.Placement)
        ' While the question is up: is the list still shown?
        Dim lstListaAperta As New List(Of Boolean)
        op.AllaDomanda = Sub(f) lstListaAperta.Add(dd.Visible)
        pt = New Point(it.Bounds.X + it.Bounds.Width \ 2, it.Bounds.Y + it.Bounds.Height \ 2)
        wp.Invoke(dd, New Object() {Message.Create(dd.Handle, &H200, IntPtr.Zero, New IntPtr(pt.Y << 16 Or pt.X))})
        Clicca(dd, pt.X, pt.Y)
        Assert.Contains("Salvo la forma di pagamento?", op.lstTesti)
        Assert.NotEmpty(lstListaAperta)
        Assert.DoesNotContain(True, lstListaAperta)
      Finally
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabpaga WHERE tb_codpaga IN (9871, 9872)")
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A stored payment's description changed, then Esci: at the question whether to save, the operator steps back with Esc
  ''' (No when the box has no way back): the window stays open with the change on screen, unsaved.
  ''' </summary>
  <Fact>
  Public Sub TlbEsci_ConModifiche_EscAllaDomanda_ModificaResta()
    Dim oCld As CLD__BASE = Dati()
    oCld.Execute("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9871, 'Test prima')")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde With {.Tasto = Keys.Escape, .Risposta = DialogResult.No}
      Dim frm As Object = ApriForm("BN__PAGA", "FRM__PAGA", host)
      Try
        frm.tlbUltimo.PerformClick()
        Assert.Equal("9871", NTSCStr(frm.edTb_codpaga.Text).Trim)
        Digita(frm.edTb_despaga, "Test dopo")
        frm.tlbEsci.PerformClick()
        Assert.False(DirectCast(frm, Form).IsDisposed)
        Assert.Contains("Test dopo", NTSCStr(frm.edTb_despaga.Text))
        Assert.Equal("Test prima", NTSCStr(oCld.OpenRecordset("SELECT tb_despaga FROM tabpaga WHERE tb_codpaga = 9871").Rows(0)!tb_despaga).Trim)
      Finally
        ' No drops the change, so the window closes.
        op.Tasto = Keys.None
        ChiudiForm(frm, host)
        oCld.Execute("DELETE FROM tabpaga WHERE tb_codpaga IN (9871, 9872)")
      End Try
    End Using
  End Sub
End Class
