Imports Xunit

''' <summary>
''' 141 FRMVEBOLL (opened behind the purchase check) and the windows it opens for a row with RunChild, reading their answer
''' back: the production cycle of a production load's row (176 FRMDBSECL, the zoom of column Ciclo), the serial numbers
''' of a row (687 FRMMGMATR, the Matricole button), the tasks of its job (the zoom of column Id Task) and the variants of a sizes-and-colours article (176 FRMMGDERO, on the
''' entity's SelMatrTCO). A timer finds the window, makes a choice and confirms it while the caller's step runs.
''' </summary>
Public Class VebollDialoghiRigaTest
  Private Const Serie As String = "DR"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 91764001
  Private Const Cod As Integer = 9764
  Private oCld As CLD__BASE

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    For Each t As String() In New String()() {New String() {"testmag", "tm"}, New String() {"movmag", "mm"}, New String() {"movmatr", "mma"}}
      Sql("DELETE FROM " & t(0) & " WHERE codditt = @p0 AND " & t(1) & "_anno = @p1 AND " & t(1) & "_serie = @p2", Ditta, Anno, Serie)
    Next
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numserie = @p1 AND tb_numcodl = @p2", Ditta, Serie, Anno)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart LIKE 'VDR%'", Ditta)
    Sql("DELETE FROM cicli WHERE codditt = @p0 AND dd_coddb LIKE 'VDR%'", Ditta)
    For Each t As String In New String() {"tabmaga WHERE tb_codmaga", "tabtpbf WHERE tb_codtpbf", "tabtagl WHERE tb_codtagl"}
      Sql("DELETE FROM " & t & " = @p1 AND codditt = @p0", Ditta, Cod)
    Next
    For Each t As String In New String() {"tabciva WHERE tb_codciva", "tabpaga WHERE tb_codpaga", "tabcaum WHERE tb_codcaum"}
      Sql("DELETE FROM " & t & " = @p0", Cod)
    Next
    Sql("DELETE FROM regprop WHERE rp_liv1 = 'BSVEBOLL' AND rp_nomprop = 'NoWing'")
    Sql("DELETE FROM tasks WHERE codditt = @p0 AND tsk_commeca IN (@p1, @p2)", Ditta, Cod, Cod + 1)
    Sql("DELETE FROM commess WHERE codditt = @p0 AND co_comme IN (@p1, @p2)", Ditta, Cod, Cod + 1)
  End Sub

  ''' <summary>A customer, a warehouse, a payment, a DDT's type and causal.</summary>
  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (@p0, 22)", Cod)
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_listino, an_codpag) VALUES (@p0, @p1, 'C', 'Cliente righe 176', 1, @p2)", Ditta, Cliente, Cod)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, @p1, 'Magazzino 176')", Ditta, Cod)
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (@p0, 'Rimessa 176')", Cod)
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, @p1, 'Vendita 176', -1, 1, 0, 0, 0, 'N', 'V')", Ditta, Cod)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, @p1, 'DDT 176', @p1, @p1)", Ditta, Cod)
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
  End Sub

  ''' <summary>FRMVEBOLL on a new document of type strTipo (a DDT with its head typed), before its rows.</summary>
  Private Function NuovoDocumento(ByRef host As Form, ByVal strTipo As String, Optional ByVal bTco As Boolean = False) As Object
    Dim frm As Object = ApriDietroLicenza(New FRMVEBOLL, host)
    frm.oApp.oGvar.CicliEsterni = True
    If bTco Then frm.oCleBoll.bModTCO = True
    frm.cbTipoDoc.SelectedValue = strTipo
    frm.edAnnoDoc.Text = Anno.ToString
    frm.edSerieDoc.Text = Serie
    frm.edNumDoc.Text = "0"
    frm.tlbNuovo.PerformClick()
    Application.DoEvents()
    If strTipo = "B" OrElse strTipo = "T" Then
      Digita(frm.edEt_conto, Cliente.ToString)
      For Each ed As Object In New Object() {frm.edEt_tipobf, frm.edEt_magaz, frm.edEt_causale}
        Digita(ed, Cod.ToString)
      Next
      ' A production load unloads its materials from the head's commitments warehouse, with its causal.
      If strTipo = "T" Then
        Digita(frm.edEt_magimp, Cod.ToString)
        Digita(frm.edEt_causcap, Cod.ToString)
      End If
    End If
    frm.tsBoll.SelectedTabPage = frm.TabPage2
    Application.DoEvents()
    Return frm
  End Function

  ''' <summary>A row of the article strCodart, quantity dQuant, saved and focused in the grid on column col.</summary>
  Private Sub NuovaRiga(ByVal frm As Object, ByVal strCodart As String, ByVal dQuant As Decimal, ByVal col As Object)
    Dim oCle As CLEVEBOLL = frm.oCleBoll
    Assert.True(oCle.AggiungiRigaCorpo(False, strCodart, 0, 0, 0, 0))
    Dim dtr As DataRow = oCle.dttEC.Rows(oCle.dttEC.Rows.Count - 1)
    dtr!ec_quant = dQuant
    Assert.True(oCle.RecordSalva(oCle.dttEC.Rows.Count - 1, False, Nothing))
    Application.DoEvents()
    frm.grRighe.Focus()
    frm.grvRighe.FocusedRowHandle = oCle.dttEC.Rows.Count - 1
    frm.grvRighe.FocusedColumn = col
    Application.DoEvents()
  End Sub

  ''' <summary>strText typed where the focus of frm is (the grid, then its cell editor), each character as its key messages.</summary>
  Private Sub Tasti(ByVal frm As Form, ByVal strText As String)
    Dim wp As Reflection.MethodInfo = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
    For Each ch As Char In strText
      Dim ctl As Control = frm
      While TypeOf ctl Is ContainerControl AndAlso DirectCast(ctl, ContainerControl).ActiveControl IsNot Nothing
        ctl = DirectCast(ctl, ContainerControl).ActiveControl
      End While
      Dim nKey As Integer = Asc(Char.ToUpper(ch))
      For Each m As Message In New Message() {Message.Create(ctl.Handle, &H100, New IntPtr(nKey), IntPtr.Zero),
                                               Message.Create(ctl.Handle, &H102, New IntPtr(AscW(ch)), IntPtr.Zero),
                                               Message.Create(ctl.Handle, &H101, New IntPtr(nKey), IntPtr.Zero)}
        wp.Invoke(ctl, New Object() {m})
      Next
      Application.DoEvents()
    Next
  End Sub

  ''' <summary>Runs fn on the window strNome once it shows (while the caller's step runs); the timer to start before the step.</summary>
  Private Function AlDialogo(ByVal strNome As String, ByVal fn As Action(Of Object)) As Timer
    Dim tmr As New Timer With {.Interval = 100}
    AddHandler tmr.Tick, Sub()
                           For Each f As Form In Application.OpenForms
                             If f.Name = strNome AndAlso f.Visible Then
                               tmr.Stop()
                               fn(f)
                               Exit For
                             End If
                           Next
                         End Sub
    tmr.Start()
    Return tmr
  End Function

  ''' <summary>
  ''' The zoom of column Ciclo on a production load's row: FRMDBSECL lists the article's cycles (its bill's, and the one
  ''' whose phases' filter takes it, not another's); the one picked is the row's cycle.
  ''' </summary>
  <Fact>
  Public Sub Ciclo_SceltoNellaRigaDelCarico()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim strCicli As String = ""
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_coddb) VALUES (@p0, 'VDRA', 'Articolo cicli 176', 'PZ', @p1, 'N', 'VDRDB')", Ditta, Cod)
        Sql("INSERT INTO cicli (codditt, dd_coddb, dd_riga, dd_fase) VALUES (@p0, 'VDRDB', 1, 1), (@p0, 'VDRDB', 2, 2), (@p0, 'VDRFAM', 1, 1), (@p0, 'VDRALTRO', 1, 1)", Ditta)
        Sql("UPDATE cicli SET dd_filtart = 'VDRA%' WHERE codditt = @p0 AND dd_coddb = 'VDRFAM'", Ditta)
        frm = NuovoDocumento(host, "T")
        NuovaRiga(frm, "VDRA", 1, frm.ec_ciclo)
        Using tmr As Timer = AlDialogo("FRMDBSECL", Sub(f)
                                                      Dim dtt As DataTable = f.dsSecl.Tables("CICLI")
                                                      For Each dtr As DataRow In dtt.Rows
                                                        strCicli &= dtr!dd_coddb.ToString & ":" & dtr!xx_fasi.ToString & " "
                                                      Next
                                                      f.grvSecl.FocusedRowHandle = dtt.Rows.IndexOf(dtt.Select("dd_coddb = 'VDRFAM'")(0))
                                                      f.cmdConferma.PerformClick()
                                                    End Sub)
          frm.tlbZoom.PerformClick()
        End Using
        Assert.Equal("VDRDB:2 VDRFAM:1 ", strCicli)
        Assert.Equal("VDRFAM", CLN__STD.NTSCStr(frm.oCleBoll.dttEC.Rows(0)!ec_ciclo))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
  ''' <summary>
  ''' The Matricole button on the row of 3 pieces of an article with serial numbers of a DDT opened, which has one (VDR000):
  ''' FRMMGMATR takes two serial numbers typed in its grid's new-item row (a click on the line, the keys), Conferma clicked;
  ''' they go back into the document's serial numbers for that row and Salva writes the three to movmatr with the row, each
  ''' once; Cancella documento deletes them with the document.
  ''' </summary>
  <Fact>
  Public Sub Matricole_NelDocumentoDellaRiga()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_gestmatr) VALUES (@p0, 'VDRM', 'Articolo matricole 176', 'PZ', @p1, 'N', 'S')", Ditta, Cod)
        Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_tipobf, tm_magaz, tm_causale, tm_codpaga, tm_scorpo, tm_valuta, tm_flcont, tm_flprov, tm_intra, tm_codntra, tm_proforma) VALUES (@p0, 'B', @p1, @p2, 1, @p3, @p4, @p5, @p5, @p5, @p5, 'N', 0, 'N', 'N', 'N', 0, 'N')",
            Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 1), Cod)
        Sql("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_descr, mm_unmis, mm_magaz, mm_causale, mm_quant, mm_codiva, mm_stasino) VALUES (@p0, 'B', @p1, @p2, 1, 1, 'VDRM', 'Articolo matricole 176', 'PZ', @p3, @p3, 3, @p3, 'S')",
            Ditta, Anno, Serie, Cod)
        Sql("INSERT INTO movmatr (codditt, mma_tipork, mma_anno, mma_serie, mma_numdoc, mma_riga, mma_rigaa, mma_matric, mma_quant) VALUES (@p0, 'B', @p1, @p2, 1, 1, 1, 'VDR000', 1)", Ditta, Anno, Serie)
        frm = ApriDietroLicenza(New FRMVEBOLL, host)
        frm.cbTipoDoc.SelectedValue = "B"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "1"
        frm.tlbApri.PerformClick()
        frm.tsBoll.SelectedTabPage = frm.TabPage2
        Application.DoEvents()
        frm.grRighe.Focus()
        frm.grvRighe.FocusedRowHandle = 0
        Application.DoEvents()
        Using tmr As Timer = AlDialogo("FRMMGMATR", Sub(f)
                                                      Dim grid As DataGridView = f.grMatr
                                                      Try
                                                        For Each strMatric As String In New String() {"VDR001", "VDR002"}
                                                          Dim rc As Rectangle = grid.GetCellDisplayRectangle(grid.Columns("mma_matric").Index, grid.NewRowIndex, False)
                                                          Clicca(grid, rc.Left + 5, rc.Top + rc.Height \ 2)
                                                          Tasti(f, strMatric)
                                                        Next
                                                        Clicca(f.cmdConferma, 10)
                                                      Finally
                                                        ' a window Conferma left open (or a step that failed) is closed, as Annulla
                                                        If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                                                      End Try
                                                    End Sub)
          frm.tlbDetMatricole.PerformClick()
        End Using
        Dim nRiga As Integer = CLN__STD.NTSCInt(frm.oCleBoll.dttEC.Rows(0)!ec_riga)
        Dim aMatr() As DataRow = frm.dsBoll.Tables("MOVMATR").Select("mma_riga = " & nRiga, "mma_rigaa")
        Assert.Equal("VDR000 VDR001 VDR002", String.Join(" ", aMatr.Select(Function(r) CLN__STD.NTSCStr(r!mma_matric))))
        Assert.Equal(1D, CLN__STD.NTSCDec(aMatr(2)!mma_quant))
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT mma_matric, m.mm_quant FROM movmatr INNER JOIN movmag m ON m.mm_tipork = mma_tipork AND m.mm_anno = mma_anno AND m.mm_serie = mma_serie AND m.mm_numdoc = mma_numdoc AND m.mm_riga = mma_riga AND m.codditt = movmatr.codditt" &
                                                     " WHERE movmatr.codditt = @p0 AND mma_anno = @p1 AND mma_serie = @p2 ORDER BY mma_matric", CLE__APP.DBTIPO.DBAZI, Ditta, Anno, Serie)
        Assert.Equal("VDR000 3 VDR001 3 VDR002 3", String.Join(" ", dtt.Rows.Cast(Of DataRow).Select(Function(r) r!mma_matric.ToString & " " & CLN__STD.NTSCDec(r!mm_quant).ToString)))
        ' Back on the home panel after the save: the DDT opened again and deleted.
        frm.edNumDoc.Text = "1"
        frm.tlbApri.PerformClick()
        frm.tlbCancella.PerformClick()
        Assert.Equal(0, oCld.OpenRecordsetPar("SELECT mma_matric FROM movmatr WHERE codditt = @p0 AND mma_anno = @p1 AND mma_serie = @p2", CLE__APP.DBTIPO.DBAZI, Ditta, Anno, Serie).Rows.Count)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A new row of a sizes-and-colours article (the sizes module taken as bought) and the entity's SelMatrTCO: FRMMGDERO lists
  ''' its variants under the captions of its sizes; the quantities given by size come back as a row per variant.
  ''' </summary>
  <Fact>
  Public Sub Varianti_RighePerLeQuantitaPerTaglia()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim strTaglie As String = ""
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO tabtagl (codditt, tb_codtagl, tb_dest01, tb_dest02) VALUES (@p0, @p1, 'S', 'M')", Ditta, Cod)
        Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_gesvar, ar_codtagl, ar_codroot) VALUES " &
            "(@p0, 'VDRT', 'Maglia 176', 'PZ', @p1, 'N', 'S', @p1, ''), (@p0, 'VDRTBLU', 'Maglia 176 blu', 'PZ', @p1, 'N', 'S', @p1, 'VDRT'), " &
            "(@p0, 'VDRTROS', 'Maglia 176 rossa', 'PZ', @p1, 'N', 'S', @p1, 'VDRT')", Ditta, Cod)
        frm = NuovoDocumento(host, "B", True)
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        Assert.True(oCle.AggiungiRigaCorpo(False, "VDRT", 0, 0, 0, 0))
        Application.DoEvents()
        Using tmr As Timer = AlDialogo("FRMMGDERO", Sub(f)
                                                      For Each col As Object In f.grvDero.Columns
                                                        If col.FieldName.StartsWith("xx_quant") Then strTaglie &= col.Caption
                                                      Next
                                                      Dim dtt As DataTable = f.dttDero
                                                      dtt.Select("ar_codart = 'VDRTROS'")(0)!xx_quant01 = 2D
                                                      dtt.Select("ar_codart = 'VDRTROS'")(0)!xx_quant02 = 1D
                                                      f.cmdConferma.PerformClick()
                                                    End Sub)
          oCle.strCodartNuovaSelezioneQtaTCO = "VDRT"
          oCle.ThrowRemoteEvent(New NTSEventArgs("SelMatrTCO", ""))
        End Using
        Assert.Equal("SM", strTaglie)
        Assert.Empty(op.lstTesti)
        Dim aRighe() As DataRow = oCle.dttEC.Select("ec_codart = 'VDRTROS'")
        Assert.Equal(1, aRighe.Length)
        Assert.Equal(3D, CLN__STD.NTSCDec(aRighe(0)!ec_quant))
        Assert.Equal(0, oCle.dttEC.Select("ec_codart = 'VDRTBLU'").Length)
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' The zoom of column Id Task (ZOOMTASK): the tasks of the row's job, not another job's; the one picked is the row's task.
  ''' </summary>
  <Fact>
  Public Sub IdTask_SceltoTraITaskDellaCommessa()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, 'VDRK', 'Articolo task 176', 'PZ', @p1, 'N')", Ditta, Cod)
        Sql("INSERT INTO commess (codditt, co_comme, co_descr1) VALUES (@p0, @p1, 'Commessa task 176'), (@p0, @p2, 'Altra commessa 176')", Ditta, Cod, Cod + 1)
        Sql("INSERT INTO tasks (codditt, tsk_commeca, tsk_taskid, tsk_descr) VALUES (@p0, @p1, 10, 'Montaggio'), (@p0, @p1, 20, 'Collaudo'), (@p0, @p2, 30, 'Altrove')", Ditta, Cod, Cod + 1)
        frm = NuovoDocumento(host, "B")
        ' The column shows in the grid's Project Management layout, which the company's key (no PM module) leaves out.
        frm.ec_pmtaskid.Visible = True
        NuovaRiga(frm, "VDRK", 1, frm.ec_pmtaskid)
        frm.oCleBoll.dttEC.Rows(0)!ec_commeca = Cod
        Using z As New SceltaDaZoom("tsk_taskid", "20")
          frm.tlbZoom.PerformClick()
          Assert.Equal({"10", "20"}, z.lstCodici.ToArray)
        End Using
        Assert.Equal(20, CLN__STD.NTSCInt(frm.oCleBoll.dttEC.Rows(0)!ec_pmtaskid))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' FRMMGMATR on a DDT's row with serial VDR000: VDR009 typed in the grid's new line by mistake, its note cell clicked and
  ''' Ctrl+Delete: the serial goes, and Conferma gives back the row's VDR000 alone.
  ''' </summary>
  <Fact>
  Public Sub Matricole_DigitataCancellataConCtrlCanc()
    Prepara()
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo, ar_gestmatr) VALUES (@p0, 'VDRM', 'Articolo matricole 176', 'PZ', @p1, 'N', 'S')", Ditta, Cod)
        Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_tipobf, tm_magaz, tm_causale, tm_codpaga, tm_scorpo, tm_valuta, tm_flcont, tm_flprov, tm_intra, tm_codntra, tm_proforma) VALUES (@p0, 'B', @p1, @p2, 1, @p3, @p4, @p5, @p5, @p5, @p5, 'N', 0, 'N', 'N', 'N', 0, 'N')",
            Ditta, Anno, Serie, Cliente, New Date(Anno, 3, 1), Cod)
        Sql("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_descr, mm_unmis, mm_magaz, mm_causale, mm_quant, mm_codiva, mm_stasino) VALUES (@p0, 'B', @p1, @p2, 1, 1, 'VDRM', 'Articolo matricole 176', 'PZ', @p3, @p3, 3, @p3, 'S')",
            Ditta, Anno, Serie, Cod)
        Sql("INSERT INTO movmatr (codditt, mma_tipork, mma_anno, mma_serie, mma_numdoc, mma_riga, mma_rigaa, mma_matric, mma_quant) VALUES (@p0, 'B', @p1, @p2, 1, 1, 1, 'VDR000', 1)", Ditta, Anno, Serie)
        frm = ApriDietroLicenza(New FRMVEBOLL, host)
        frm.cbTipoDoc.SelectedValue = "B"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = Serie
        frm.edNumDoc.Text = "1"
        frm.tlbApri.PerformClick()
        frm.tsBoll.SelectedTabPage = frm.TabPage2
        Application.DoEvents()
        frm.grRighe.Focus()
        frm.grvRighe.FocusedRowHandle = 0
        Application.DoEvents()
        Dim strMatricole As String = ""
        Using tmr As Timer = AlDialogo("FRMMGMATR", Sub(f)
                                                      Dim grid As DataGridView = f.grMatr
                                                      Try
                                                        Dim rc As Rectangle = grid.GetCellDisplayRectangle(grid.Columns("mma_matric").Index, grid.NewRowIndex, False)
                                                        Clicca(grid, rc.Left + 5, rc.Top + rc.Height \ 2)
                                                        Tasti(f, "VDR009")
                                                        rc = grid.GetCellDisplayRectangle(grid.Columns("mma_note").Index, 1, False)
                                                        Clicca(grid, rc.Left + 5, rc.Top + rc.Height \ 2)
                                                        PremiTasto(grid, Keys.Control Or Keys.Delete)
                                                        strMatricole = String.Join(" ", DirectCast(f.dttMatr, DataTable).Select().Select(Function(r) CLN__STD.NTSCStr(r!mma_matric)))
                                                        Clicca(f.cmdConferma, 10)
                                                      Finally
                                                        If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                                                      End Try
                                                    End Sub)
          frm.tlbDetMatricole.PerformClick()
        End Using
        Assert.Equal("VDR000", strMatricole)
        Dim aMatr() As DataRow = frm.dsBoll.Tables("MOVMATR").Select("mma_riga = " & CLN__STD.NTSCInt(frm.oCleBoll.dttEC.Rows(0)!ec_riga))
        Assert.Equal("VDR000", String.Join(" ", aMatr.Select(Function(r) CLN__STD.NTSCStr(r!mma_matric))))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub
  ''' <summary>FRMMGMATR on row 1 of DDT 1 (article VDRM, quantity 4) with the serials given, opened as RunChild opens it.</summary>
  Private Function Matricole(ByRef host As Form, ByVal ParamArray astrMatric As String()) As Object
    Dim ds As New DataSet
    Dim dtt As DataTable = ds.Tables.Add("MOVMATR")
    For Each c As String In {"codditt", "mma_tipork", "mma_serie", "mma_matric", "mma_note"}
      dtt.Columns.Add(c, GetType(String))
    Next
    For Each c As String In {"mma_anno", "mma_numdoc", "mma_riga", "mma_rigaa", "mma_quant"}
      dtt.Columns.Add(c, If(c = "mma_quant", GetType(Decimal), GetType(Integer)))
    Next
    For i As Integer = 0 To astrMatric.Length - 1
      dtt.Rows.Add(Ditta, "B", Serie, astrMatric(i), "", Anno, 1, 1, i + 1, 1D)
    Next
    dtt.AcceptChanges()
    Return ApriDietroLicenza(New FRMMGMATR, host, New CLE__CLDP With {.strPar1 = "B", .dPar1 = Anno, .strPar2 = Serie, .dPar2 = 1, .dPar3 = 1, .dPar4 = 4, .strPar3 = "VDRM", .ctlPar1 = ds})
  End Function

  ''' <summary>The serials left in FRMMGMATR's table.</summary>
  Private Shared Function Rimaste(ByVal f As Object) As String
    Return String.Join(" ", DirectCast(f.dttMatr, DataTable).Select().Select(Function(r) CLN__STD.NTSCStr(r!mma_matric)))
  End Function

  ''' <summary>FRMMGMATR, the focus on 81S000, a click on 81S009's row indicator and Ctrl+Del: 81S009 goes.</summary>
  <Fact>
  Public Sub Matricole_ClicSullIndicatore_CtrlCancLaSuaRiga()
    Dim host As Form = Nothing
    Dim f As Object = Matricole(host, "81S000", "81S001", "81S009", "81S010")
    Try
      Dim grid As DataGridView = f.grMatr
      grid.Focus()
      Dim rc As Rectangle = grid.GetCellDisplayRectangle(-1, 2, False)
      Clicca(grid, rc.Left + rc.Width \ 2, rc.Top + rc.Height \ 2)
      PremiTasto(grid, Keys.Control Or Keys.Delete)
      Assert.Equal("81S000 81S001 81S010", Rimaste(f))
    Finally
      ChiudiForm(f, host)
    End Try
  End Sub

  ''' <summary>FRMMGMATR, 81S001's note being typed in its cell's editor, Ctrl+Del there: 81S001 goes.</summary>
  <Fact>
  Public Sub Matricole_CtrlCancNellEditorDellaCella()
    Dim host As Form = Nothing
    Dim f As Object = Matricole(host, "81S000", "81S001")
    Try
      Dim grid As DataGridView = f.grMatr
      Dim rc As Rectangle = grid.GetCellDisplayRectangle(grid.Columns("mma_note").Index, 1, False)
      Clicca(grid, rc.Left + 5, rc.Top + rc.Height \ 2)
      PremiTasto(grid, Keys.F2)
      Assert.NotNull(grid.EditingControl)
      PremiTasto(grid.EditingControl, Keys.Control Or Keys.Delete)
      Assert.Equal("81S000", Rimaste(f))
    Finally
      ChiudiForm(f, host)
    End Try
  End Sub
End Class
