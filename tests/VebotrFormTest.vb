Imports Xunit

''' <summary>
''' 089: the stamp duty settings window FRMVEBOTR (BNVEBOTR) on CLEVEBOTR (090) and CLDVEBOTR (131).
''' Its modules (Moduli 36, ModuliExt 4224) are not in the demo licence: opened behind
''' CLE__APP.CanExecute as RunChild does next. The single row of tabbotr and the two registry
''' options that saving writes are put back as they were.
''' </summary>
Public Class VebotrFormTest
  Private Const IVA As Integer = 9871
  Private Const OPZIONI As String = "SELECT * FROM regprop WHERE rp_liv1 = 'OPZIONI' AND rp_nomprop IN ('DeterminaBolliSuOperazEsenti', 'TipoCalcoloBolli')"
  ' The folder OPZIONI, which the save makes when it is not there.
  Private Const CARTELLA As String = "SELECT * FROM regdir WHERE rd_liv1 = 'OPZIONI' AND rd_liv2 = '.'"

  Private oCld As CLD__BASE
  Private dttBotr As DataTable
  Private dttOpz As DataTable
  Private dttDir As DataTable

  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    dttBotr = oCld.OpenRecordset("SELECT * FROM tabbotr")
    dttOpz = oCld.OpenRecordset(OPZIONI, CLE__APP.DBTIPO.DBPRC)
    dttDir = oCld.OpenRecordset(CARTELLA)
    oCld.Execute("DELETE FROM tabbotr")
    oCld.ExecutePar("DELETE FROM tabciva WHERE tb_codciva IN (@p0, @p1)", CLE__APP.DBTIPO.DBAZI, IVA, IVA + 1)
    oCld.ExecutePar("INSERT INTO tabciva (tb_codciva, tb_desciva) VALUES (@p0, 'Esente art. 15 (075)')", CLE__APP.DBTIPO.DBAZI, IVA)
  End Sub

  Private Sub Rimetti(ByVal strTabella As String, ByVal dtt As DataTable, ByVal dbTipo As CLE__APP.DBTIPO)
    For Each dr As DataRow In dtt.Rows
      Dim lstCol As New List(Of String), lstPar As New List(Of String)
      For Each dc As DataColumn In dtt.Columns
        lstPar.Add("@p" & lstCol.Count)
        lstCol.Add(dc.ColumnName)
      Next
      oCld.ExecutePar("INSERT INTO " & strTabella & " (" & String.Join(", ", lstCol) & ") VALUES (" & String.Join(", ", lstPar) & ")", dbTipo, dr.ItemArray)
    Next
  End Sub

  Private Sub Ripristina()
    oCld.Execute("DELETE FROM tabbotr")
    Rimetti("tabbotr", dttBotr, CLE__APP.DBTIPO.DBAZI)
    oCld.Execute(OPZIONI.Replace("SELECT *", "DELETE"), CLE__APP.DBTIPO.DBPRC)
    Rimetti("regprop", dttOpz, CLE__APP.DBTIPO.DBPRC)
    oCld.Execute(CARTELLA.Replace("SELECT *", "DELETE"))
    Rimetti("regdir", dttDir, CLE__APP.DBTIPO.DBAZI)
    oCld.ExecutePar("DELETE FROM tabciva WHERE tb_codciva = @p0", CLE__APP.DBTIPO.DBAZI, IVA)
  End Sub

  Private Function Messaggi(ByVal frm As Object) As List(Of String)
    Dim lstMsg As New List(Of String)
    AddHandler DirectCast(frm.oCleBotr, CLE__BASE).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
    Return lstMsg
  End Function

  <Fact>
  Public Sub TlbSalva_AliquoteEEsenzione_InTabbotr()
    Prepara()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMVEBOTR, host)
      Try
        Dim drv As DataRowView = DirectCast(frm.dcBotr.Current, DataRowView)
        drv("tb_botrita") = 2
        drv("tb_minimo") = 1.81D
        drv("tb_arrot") = 0.01D
        drv("tb_impftes") = 77.47D
        drv("tb_codesb_1") = IVA
        ' The exempt code is looked up in tabciva and its description shown beside it.
        Assert.Equal("Esente art. 15 (075)", NTSCStr(drv("xx_codesb_1")))
        frm.ckCalcolaBolli.Checked = True
        frm.tlbSalva.PerformClick()
        Dim dtt As DataTable = oCld.OpenRecordset("SELECT * FROM tabbotr")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(1, NTSCInt(dtt.Rows(0)!tb_codbotr))
        Assert.Equal(2D, NTSCDec(dtt.Rows(0)!tb_botrita))
        Assert.Equal(1.81D, NTSCDec(dtt.Rows(0)!tb_minimo))
        Assert.Equal(77.47D, NTSCDec(dtt.Rows(0)!tb_impftes))
        Assert.Equal(IVA, NTSCInt(dtt.Rows(0)!tb_codesb_1))
        Dim dttOpzNew As DataTable = oCld.OpenRecordset(OPZIONI & " AND rp_nomprop = 'DeterminaBolliSuOperazEsenti'", CLE__APP.DBTIPO.DBPRC)
        Assert.Equal("-1", NTSCStr(dttOpzNew.Rows(0)!rp_valprop))
      Finally
        ChiudiForm(frm, host)
        Ripristina()
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub TlbSalva_ArrotondamentoZero_NonSalva()
    Prepara()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMVEBOTR, host)
      Try
        Dim lstMsg As List(Of String) = Messaggi(frm)
        Dim drv As DataRowView = DirectCast(frm.dcBotr.Current, DataRowView)
        drv("tb_botrita") = 2
        drv("tb_arrot") = 0
        frm.tlbSalva.PerformClick()
        Assert.Contains(lstMsg, Function(s) s.Contains("Arrotondamento"))
        Assert.Equal(0, oCld.OpenRecordset("SELECT * FROM tabbotr").Rows.Count)
      Finally
        frm.dsBotr.RejectChanges()
        frm.oCleBotr.bHasChanges = False
        ChiudiForm(frm, host)
        Ripristina()
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub CodiceEsenteInesistente_Rifiutato()
    Prepara()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMVEBOTR, host)
      Try
        Dim lstMsg As List(Of String) = Messaggi(frm)
        Dim drv As DataRowView = DirectCast(frm.dcBotr.Current, DataRowView)
        drv("tb_codesb_1") = IVA + 1
        Assert.Contains(lstMsg, Function(s) s.Contains("Codice Iva esente (1)"))
        Assert.Equal(0, NTSCInt(drv("tb_codesb_1")))
      Finally
        frm.dsBotr.RejectChanges()
        frm.oCleBotr.bHasChanges = False
        ChiudiForm(frm, host)
        Ripristina()
      End Try
    End Using
  End Sub

  ''' <summary>The zoom button and F9 of an exemption's VAT code are drawn on the screen with their glyphs, over the box's right end;
  ''' a click on the zoom's button opens the zoom, one on the code's text does not.</summary>
  <Fact>
  Public Sub EdTbCodesb1_PulsantiDisegnati_ZoomDalPulsante()
    Prepara()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMVEBOTR, host)
      Try
        Dim ed As Control = frm.edTb_codesb_1
        Application.DoEvents()
        ' what the window shows at the box's right end: its two buttons, in front of the box, with their glyphs
        Dim lstBt As New List(Of Button)
        For Each nX As Integer In {ed.Right - 4, ed.Right - 15}
          lstBt.Add(TryCast(ed.Parent.GetChildAtPoint(New Point(nX, ed.Top + ed.Height \ 2)), Button))
        Next
        Assert.Equal({"F9", ChrW(&H2026).ToString}, lstBt.Select(Function(b) If(b?.Text, "")).OrderBy(Function(t) t.Length = 1))
        Assert.All(lstBt, Sub(b) Assert.True(b.Visible AndAlso ed.Parent.ClientRectangle.Contains(b.Bounds)))
        Using z As New SceltaDaZoom("tb_codciva")
          Clicca(ed, 4)
          Assert.Empty(z.lstColonne)
          Clicca(lstBt.Single(Function(b) b.Text <> "F9"), 4)
          Assert.NotEmpty(z.lstColonne)
        End Using
      Finally
        frm.dsBotr.RejectChanges()
        frm.oCleBotr.bHasChanges = False
        ChiudiForm(frm, host)
        Ripristina()
      End Try
    End Using
  End Sub

  ''' <summary>The button F9 beside an exemption's VAT code opens the program of the VAT codes (FRM__CIVA), the field's zoom's, on it.</summary>
  <Fact>
  Public Sub EdTbCodesb1_F9_ApreLaGestioneDeiCodiciIva()
    Prepara()
    Dim host As Form = Nothing
    Dim strAperto As String = ""
    Using op As New OperatoreCheRisponde, tmr As New Timer With {.Interval = 100}
      AddHandler tmr.Tick, Sub()
                             For Each f As Form In Application.OpenForms
                               If TypeOf f Is FRM__CIVA AndAlso f.Visible Then
                                 tmr.Stop()
                                 strAperto = NTSCStr(DirectCast(CType(f, Object).dcCiva.Current, DataRowView)("tb_codciva"))
                                 f.Close()
                                 Exit For
                               End If
                             Next
                           End Sub
      Dim frm As Object = ApriDietroLicenza(New FRMVEBOTR, host)
      Try
        Digita(frm.edTb_codesb_1, IVA.ToString)
        Dim btF9 As Button = BottoniDi(frm.edTb_codesb_1).Single(Function(b) b.Text = "F9")
        tmr.Start()
        Clicca(btF9, 4)
        Assert.Equal(IVA.ToString, strAperto)
        Assert.Equal(IVA.ToString, frm.edTb_codesb_1.Text)
      Finally
        frm.dsBotr.RejectChanges()
        frm.oCleBotr.bHasChanges = False
        ChiudiForm(frm, host)
        Ripristina()
      End Try
    End Using
  End Sub
End Class
