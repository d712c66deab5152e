Imports System.IO
Imports Xunit

''' <summary>
''' The dialogs of parts 682-686, each opened by its caller as the operator does and its answer taken up by the
''' caller's job: FRMMGGACC (BNMGGACC) by FRMVEBOLL's Acconti, FRMMGPROA (BNMGPROA) by an article with promotions typed
''' in a new row of FRMVEBOLL, FRMPDGENP (BNPDGENP) by FRMVEBOLL's Stampa PDF, FRMPMAUTS (BNPMAUTS) by FRMPMAVUT's save
''' of a row over its task's budget, FRM__STW3 (BN__STWO) by FRMORGSOR's Word print. The screens' modules are not in
''' the licence: they are opened behind the purchase check, as their own tests do.
''' </summary>
Public Class DialoghiDaiChiamantiTest
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 96820001
  Private Const Comm As Integer = 968501
  Private Const Ope As Integer = 9685
  Private oCld As CLD__BASE
  Private bAnaditac As Boolean = False

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCld.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Function Leggi(ByVal strSQL As String, ByVal ParamArray par() As Object) As DataTable
    Return oCld.OpenRecordsetPar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Function

  Private Sub Pulisci()
    For Each t As String() In New String()() {New String() {"testmag", "tm_"}, New String() {"testmagc", "tm_"}, New String() {"movmag", "mm_"}}
      Sql("DELETE FROM " & t(0) & " WHERE codditt = @p0 AND " & t(1) & "tipork = 'B' AND " & t(1) & "anno = @p1 AND " & t(1) & "serie IN ('AC', 'PR', 'PD')", Ditta, Anno)
    Next
    Sql("DELETE FROM movord WHERE codditt = @p0 AND mo_tipork = 'R' AND mo_anno = @p1 AND mo_serie = 'SW'", Ditta, Anno)
    Sql("DELETE FROM testord WHERE codditt = @p0 AND td_tipork = 'R' AND td_anno = @p1 AND td_serie = 'SW'", Ditta, Anno)
    Sql("DELETE FROM keyord WHERE codditt = @p0 AND ko_tipork = 'R' AND ko_anno = @p1 AND ko_serie = 'SW'", Ditta, Anno)
    Sql("DELETE FROM tabnuma WHERE codditt = @p0 AND tb_numcodl = @p1 AND tb_numserie IN ('AC', 'PR', 'PD', 'SW')", Ditta, Anno)
    Sql("DELETE FROM acconti WHERE codditt = @p0 AND ac_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM allole WHERE codditt = @p0 AND ao_tipodoc = 'B' AND ao_seriedoc = 'PD'", Ditta)
    Sql("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, Cliente)
    Sql("DELETE FROM artico WHERE codditt = @p0 AND ar_codart IN ('GAC682A', 'PRO683A')", Ditta)
    Sql("DELETE FROM listini WHERE codditt = @p0 AND lc_codart IN ('GAC682A', 'PRO683A')", Ditta)
    Sql("DELETE FROM tabtpro WHERE codditt = @p0 AND tb_codtpro IN (6831, 6832)", Ditta)
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9682")
    For Each t As String In New String() {"tabmaga WHERE tb_codmaga", "tabcaum WHERE tb_codcaum", "tabtpbf WHERE tb_codtpbf", "tabpaga WHERE tb_codpaga"}
      Sql("DELETE FROM " & t & " = 9682")
    Next
    Sql("DELETE FROM regprop WHERE rp_liv1 = @p0 AND rp_nomprop = @p1", "OPZIONI", "Abilita_Promozioni")
    Sql("DELETE FROM regprop WHERE rp_nomprop IN ('NoWing', 'PMControllaBaseCostOM')")
    Sql("DELETE FROM priana WHERE codditt = @p0 AND pa_commeca = @p1", Ditta, Comm)
    Sql("DELETE FROM ttprianax WHERE codditt = @p0 AND pa_commeca = @p1", Ditta, Comm)
    Sql("DELETE FROM proeseb WHERE codditt = @p0 AND pes_commeca = @p1", Ditta, Comm)
    Sql("DELETE FROM tasks WHERE codditt = @p0 AND tsk_commeca = @p1", Ditta, Comm)
    Sql("DELETE FROM commess WHERE codditt = @p0 AND co_comme = @p1", Ditta, Comm)
    Sql("DELETE FROM tabcope WHERE codditt = @p0 AND tb_codcope = @p1", Ditta, Ope)
    If bAnaditac Then Sql("DELETE FROM anaditac WHERE codditt = @p0", Ditta) : bAnaditac = False
  End Sub

  ''' <summary>A customer (list 1, payment 9682) and the tables of a DDT of its articles; the side panel off.</summary>
  Private Sub Prepara()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    ' The company's document settings, which a new document reads (its registry, LeggiRegistroDoc).
    If Leggi("SELECT codditt FROM anaditac WHERE codditt = @p0", Ditta).Rows.Count = 0 Then
      Sql("INSERT INTO anaditac (codditt, ac_flgiobol) VALUES (@p0, 'N')", Ditta)
      bAnaditac = True
    End If
    Sql("INSERT INTO tabciva (tb_codciva, tb_desciva, tb_aliq) VALUES (9682, 'IVA 682', 22)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_codpag, an_listino) VALUES (@p0, @p1, 'C', 'Cliente 682', 9682, 1)", Ditta, Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES (@p0, 'GAC682A', 'Articolo 682', 'PZ', 9682, 'N'), (@p0, 'PRO683A', 'Articolo 683', 'PZ', 9682, 'N')", Ditta)
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES (@p0, 9682, 'Magazzino 682')", Ditta)
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES (@p0, 9682, 'Vendita 682', -1, 1, 0, 0, 0, 'N', 'V')", Ditta)
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tcaumag, tb_tmagazz) VALUES (@p0, 9682, 'DDT 682', 9682, 9682)", Ditta)
    Sql("INSERT INTO tabpaga (tb_codpaga, tb_despaga) VALUES (9682, 'Rimessa 682')")
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('BSVEBOLL', 'OPZIONI', '.', 'NoWing', '1', ' ')")
  End Sub

  ''' <summary>Runs fAzione on the window strNome when it shows (a timer, while the caller's click waits on it).</summary>
  Friend Class SuFinestra
    Implements IDisposable
    Private WithEvents tmr As New Timer With {.Interval = 100}
    Private ReadOnly strNome As String
    Private ReadOnly fAzione As Action(Of Object)
    Public bVista As Boolean
    Private exAzione As Exception

    Public Sub New(ByVal n As String, ByVal f As Action(Of Object))
      strNome = n
      fAzione = f
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      For Each f As Form In Application.OpenForms
        If (f.Name = strNome OrElse f.GetType.Name = strNome) AndAlso f.Visible Then
          tmr.Stop()
          bVista = True
          Try
            fAzione(f)
          Catch ex As Exception
            exAzione = ex
            f.Close()
          End Try
          Exit For
        End If
      Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Dispose()
      If exAzione IsNot Nothing Then Throw New Exception(strNome & ": " & exAzione.Message, exAzione)
    End Sub
  End Class

  ''' <summary>FRMVEBOLL behind the purchase check, New pressed for a DDT of series strSerie, its head the customer's.</summary>
  Private Function NuovoDdt(ByRef host As Form, ByVal strSerie As String) As Object
    Dim frm As Object = ApriDietroLicenza(New FRMVEBOLL, host)
    frm.cbTipoDoc.SelectedValue = "B"
    frm.edAnnoDoc.Text = Anno.ToString
    frm.edSerieDoc.Text = strSerie
    frm.edNumDoc.Text = "0"
    frm.tlbNuovo.PerformClick()
    Dim dtrT As DataRow = frm.oCleBoll.dttET.Rows(0)
    dtrT!et_conto = Cliente
    dtrT!et_magaz = 9682
    dtrT!et_causale = 9682
    dtrT!et_tipobf = 9682
    Return frm
  End Function

  ''' <summary>A new row of the document, its article typed.</summary>
  Private Function Riga(ByVal oCle As CLEVEBOLL, ByVal strCodart As String) As DataRow
    Assert.True(oCle.AggiungiRigaCorpo(False, "", 0, 0, 0, 0))
    Dim dtr As DataRow = oCle.dttEC.Rows(oCle.dttEC.Rows.Count - 1)
    dtr!ec_codart = strCodart
    dtr!ec_quant = 2
    Return dtr
  End Function

  ''' <summary>
  ''' FRMVEBOLL's Acconti on a new DDT: a down payment typed and one of the customer's that no note holds (an order's)
  ''' taken; the note's ACCONTI are those, and saved with the DDT (behind the expiry check) they belong to it.
  ''' </summary>
  <Fact>
  Public Sub Acconti_DellaBolla_SalvatiColDocumento()
    Prepara()
    Sql("INSERT INTO acconti (codditt, ac_conto, ac_datacc, ac_impacc1, ac_codciva1, ac_impacc2, ac_codciva2, ac_descrizione, ac_note, ac_codvalu, ac_cambio, ac_tdtipork, ac_tdanno," &
        " ac_tdserie, ac_tdnumord, ac_tmtipork, ac_tmanno, ac_tmserie, ac_tmnumdoc, ac_tmtiporkfatt, ac_tmannofatt, ac_tmseriefatt, ac_tmnumdocfatt, ac_numreg)" &
        " VALUES (@p0, @p1, @p2, 50, 9682, 0, 0, 'Acconto ordine 682', ' ', 0, 0, 'R', @p3, ' ', 7, ' ', 0, ' ', 0, ' ', 0, ' ', 0, 0)", Ditta, Cliente, New Date(Anno, 2, 1), Anno)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoDdt(host, "AC")
        Dim oCle As CLEVEBOLL = frm.oCleBoll
        Riga(oCle, "GAC682A")
        Assert.True(oCle.RecordSalva(0, False, Nothing))
        Using New SuFinestra("FRMMGGACC", Sub(f)
                                             f.edAc_descrizione.Text = "Caparra 682"
                                             f.edAc_impacc1.Text = "122"
                                             f.edAc_codciva1.Text = "9682"
                                             f.cmdAggiungi.PerformClick()
                                             f.cmdAccontiConto.PerformClick()
                                             f.cmdConferma.PerformClick()
                                           End Sub)
          Dim c As Control = frm.cmdAcconti
          Do While c IsNot Nothing
            If TypeOf c Is DevExpress.XtraTab.XtraTabPage Then DirectCast(c.Parent, DevExpress.XtraTab.XtraTabControl).SelectedTabPage = c
            c = c.Parent
          Loop
          Application.DoEvents()
          frm.cmdAcconti.PerformClick()
        End Using
        Dim dtt As DataTable = oCle.dsShared.Tables("ACCONTI")
        Assert.Equal(2, dtt.Rows.Count)
        Assert.True(oCle.bHasChangesET)
        Assert.True(oCle.CalcolaScadenzeStandard(False))
        Assert.True(oCle.oCldBoll.SalvaDocumento(oCle.dsShared, "N", False, False, False))
        dtt = Leggi("SELECT ac_descrizione, ac_impacc1, ac_codciva1, ac_tdnumord FROM acconti WHERE codditt = @p0 AND ac_conto = @p1 AND ac_tmtipork = 'B' AND ac_tmanno = @p2" &
                    " AND ac_tmserie = 'AC' AND ac_tmnumdoc = 1 ORDER BY ac_progr", Ditta, Cliente, Anno)
        Assert.Equal(2, dtt.Rows.Count)
        Assert.Equal(7, NTSCInt(dtt.Rows(0)!ac_tdnumord))
        Assert.Equal("Caparra 682", NTSCStr(dtt.Rows(1)!ac_descrizione))
        Assert.Equal(122D, NTSCDec(dtt.Rows(1)!ac_impacc1))
        Assert.Equal(9682, NTSCInt(dtt.Rows(1)!ac_codciva1))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Promotions on (Abilita_Promozioni): an article with two in force typed in a new row of FRMVEBOLL opens FRMMGPROA
  ''' with both; the second chosen, the row takes its code and its price.
  ''' </summary>
  <Fact>
  Public Sub Promozioni_ArticoloDellaRiga_PrezzoDellaScelta()
    Prepara()
    Sql("INSERT INTO regprop (rp_idaz, rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES (@p0, @p1, @p2, @p2, @p3, @p4, @p5)", " ", "OPZIONI", ".", "Abilita_Promozioni", "-1", " ")
    Sql("INSERT INTO tabtpro (codditt, tb_codtpro, tb_destpro) VALUES (@p0, 6831, 'Promo 683 A'), (@p0, 6832, 'Promo 683 B')", Ditta)
    For Each r As Object() In New Object()() {New Object() {0, 10D}, New Object() {6831, 8D}, New Object() {6832, 7.5D}}
      Sql("INSERT INTO listini (codditt, lc_codart, lc_listino, lc_codvalu, lc_conto, lc_coddest, lc_codtpro, lc_codlavo, lc_fase, lc_unmis, lc_daquant, lc_aquant, lc_prezzo, lc_netto, lc_perqta, lc_codcas, lc_datagg, lc_datscad)" &
          " VALUES (@p0, 'PRO683A', 1, 0, 0, 0, @p1, 0, 0, ' ', 0, 0, @p2, 'N', 0, ' ', @p3, @p4)", Ditta, r(0), r(1), New Date(2000, 1, 1), New Date(2099, 12, 31))
    Next
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim nPromo As Integer = 0
    Using op As New OperatoreCheRisponde
      Try
        frm = NuovoDdt(host, "PR")
        Dim dtr As DataRow
        Using New SuFinestra("FRMMGPROA", Sub(f)
                                             nPromo = f.dttPromo.Rows.Count
                                             f.grvPromo.FocusedRowHandle = 1
                                             f.cmdConferma.PerformClick()
                                           End Sub)
          dtr = Riga(frm.oCleBoll, "PRO683A")
        End Using
        Assert.Equal(2, nPromo)
        Assert.Equal(6832, NTSCInt(dtr!ec_codtpro))
        Assert.Equal(7.5D, NTSCDec(dtr!ec_prezzo))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' A DDT of the home panel's list printed to PDF from the toolbar: FRMPDGENP makes its PDF by the layout BSVEBOLL.RPT
  ''' (its rows) in the Pdf folder.
  ''' </summary>
  <Fact>
  Public Sub StampaPdf_DdtDellaLista_PdfGenerato()
    Prepara()
    Sql("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_totdoc, tm_tipobf, tm_scorpo, tm_valuta, tm_przstp) VALUES (@p0, 'B', @p1, 'PD', 1, @p2, @p3, 20, 9682, 'N', 0, 1)",
        Ditta, Anno, Cliente, New Date(Anno, 3, 1))
    Sql("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_descr, mm_quant, mm_prezzo, mm_valore, mm_stasino) VALUES (@p0, 'B', @p1, 'PD', 1, 1, 'GAC682A', 'Articolo 682', 2, 10, 20, 'S')",
        Ditta, Anno)
    Dim strRpt As String = NuovaApp().RptDir
    Directory.CreateDirectory(strRpt)
    File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Rpt", "BSVEBOLL.RPT"), Path.Combine(strRpt, "BSVEBOLL.RPT"), True)
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim nDoc As Integer = 0
    Using op As New OperatoreCheRisponde
      Try
        frm = ApriDietroLicenza(New FRMVEBOLL, host)
        frm.cbTipoDoc.SelectedValue = "B"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = "PD"
        frm.edNumDoc.Text = "0"
        Assert.True(frm.RicercaDoc())
        Using New SuFinestra("FRMPDGENP", Sub(f)
                                             nDoc = f.dttDoc.Rows.Count
                                             f.cmdGenera.PerformClick()
                                           End Sub)
          frm.tlbStampaPdf.PerformClick()
        End Using
        Assert.Equal(1, nDoc)
        Dim strPdf As String = Path.Combine(CStr(frm.oApp.AscDir), "Pdf", "BSVEBOLL_B_" & Anno & "_PD_1.pdf")
        Assert.True(File.Exists(strPdf))
        Assert.Contains("GAC682A", File.ReadAllText(strPdf))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' FRMPMAVUT with the budget check on (PMControllaBaseCostOM): 2 hours at 50 on a task with 120 of budget and 40 left to
  ''' do; the save asks, FRMPMAUTS authorises the overrun of 20 (the task's budget cost 140) and the row is saved.
  ''' </summary>
  <Fact>
  Public Sub SforamentoBudget_Autorizzato_RigaSalvata()
    oCld = New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci()
    Sql("INSERT INTO commess (codditt, co_comme, co_descr1, co_conto, co_codcena) VALUES (@p0, @p1, 'Commessa 685', 0, 0)", Ditta, Comm)
    Sql("INSERT INTO tasks (codditt, tsk_commeca, tsk_taskid, tsk_uidpadre, tsk_descr, tsk_darave, tsk_gestcost, tsk_prevgrup, tsk_rilasciato, tsk_approvato, tsk_codcope," &
        " tsk_baseqta, tsk_basecost, tsk_remqta, tsk_remcost, tsk_actqta, tsk_actcost) VALUES (@p0, @p1, 1, 0, 'Collaudo', 'D', '3', 'N', 'S', 'S', @p2, 10, 120, 10, 120, 0, 0)", Ditta, Comm, Ope)
    Sql("INSERT INTO tabcope (codditt, tb_codcope, tb_descope, tb_ocosora, tb_oprzora) VALUES (@p0, @p1, 'Operaio 685', 50, 80)", Ditta, Ope)
    Sql("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_valprop, rp_idut) VALUES ('OPZIONI', '.', '.', 'PMControllaBaseCostOM', '1', ' ')")
    Dim host As Form = Nothing
    Dim strSforamento As String = ""
    Using op As New OperatoreCheRisponde
      Dim frm As Object = ApriDietroLicenza(New FRMPMAVUT, host)
      Try
        Using New SuFinestra("FRMPMSEOM", Sub(f)
                                             f.edCodcope.Text = Ope.ToString
                                             f.edComme.Text = Comm.ToString
                                             f.edDatreg.Text = "10/03/2024"
                                             f.cmdOk.PerformClick()
                                           End Sub)
          frm.tlbNuovo.PerformClick()
        End Using
        frm.dsAvut.Tables("TTPRIANAX").Rows(0)!xx_quant = 2
        frm.dsAvut.Tables("TTPRIANAX").Rows(0)!pa_pmvalrim = 40
        Using aut As New SuFinestra("FRMPMAUTS", Sub(f)
                                                   strSforamento = f.lbXx_sforamento.Text
                                                   f.cmdAutorizza.PerformClick()
                                                 End Sub)
          frm.tlbSalva.PerformClick()
          Assert.True(aut.bVista)
        End Using
        Assert.Equal(20D, NTSCDec(strSforamento))
        Assert.Equal(140D, NTSCDec(Leggi("SELECT tsk_basecost FROM tasks WHERE codditt = @p0 AND tsk_commeca = @p1", Ditta, Comm).Rows(0)(0)))
        Dim dtt As DataTable = Leggi("SELECT pa_importo FROM priana WHERE codditt = @p0 AND pa_commeca = @p1", Ditta, Comm)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(100D, NTSCDec(dtt.Rows(0)!pa_importo))
      Finally
        ChiudiForm(frm, host)
        Pulisci()
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' An order of FRMORGSOR printed on Word: FRM__STW3 merges the order's head and row into the template chosen (an ODF
  ''' template of the Office folder); the order is marked printed only when the document is printed.
  ''' </summary>
  <Fact>
  Public Sub StampaWord_Ordine_DocumentoEStampato()
    Prepara()
    ' The application as the start sets it (the report folder "...\Rpt", beside which the Word entity finds its images).
    Dim oApp As CLE__APP = NuovaApp()
    Dim s As Dictionary(Of String, String) = Settings()
    Dim strTmp As String = Path.Combine(Path.GetTempPath, "sytavan")
    oApp.InitVarGlobali(strTmp, "", s("DB_HOST"), strTmp & "\Rpt", strTmp, "", "", "", "", "", "SQLServer7", "", "", "", "", "", "",
                        "", "", "", "SQLOLEDB", Connessione(), "", False, strTmp, strTmp, strTmp, s("DB_NAME"))
    oApp.Batch = False
    Dim strSrc As String = Path.Combine(strTmp, "stw686")
    Directory.CreateDirectory(Path.Combine(strSrc, "META-INF"))
    File.WriteAllText(Path.Combine(strSrc, "mimetype"), "application/vnd.oasis.opendocument.text-template")
    File.WriteAllText(Path.Combine(strSrc, "META-INF", "manifest.xml"), "<?xml version=""1.0"" encoding=""UTF-8""?><manifest:manifest xmlns:manifest=""urn:oasis:names:tc:opendocument:xmlns:manifest:1.0""><manifest:file-entry manifest:full-path=""/"" manifest:media-type=""application/vnd.oasis.opendocument.text-template""/><manifest:file-entry manifest:full-path=""content.xml"" manifest:media-type=""text/xml""/></manifest:manifest>")
    File.WriteAllText(Path.Combine(strSrc, "content.xml"), "<?xml version=""1.0"" encoding=""UTF-8""?><office:document-content xmlns:office=""urn:oasis:names:tc:opendocument:xmlns:office:1.0"" " &
      "xmlns:text=""urn:oasis:names:tc:opendocument:xmlns:text:1.0"" xmlns:table=""urn:oasis:names:tc:opendocument:xmlns:table:1.0"" " &
      "xmlns:style=""urn:oasis:names:tc:opendocument:xmlns:style:1.0"" xmlns:fo=""urn:oasis:names:tc:opendocument:xmlns:xsl-fo-compatible:1.0"" " &
      "xmlns:draw=""urn:oasis:names:tc:opendocument:xmlns:drawing:1.0"" office:version=""1.2""><office:automatic-styles/><office:body><office:text>" &
      "<text:p>Ordine {td_numord} del cliente {td_conto}</text:p><table:table table:name=""Righe""><table:table-column/>" &
      "<table:table-row><table:table-cell><text:p>{InizioCorpo}{mo_codart}</text:p></table:table-cell></table:table-row>" &
      "<table:table-row><table:table-cell><text:p>{FineCorpo}</text:p></table:table-cell></table:table-row></table:table></office:text></office:body></office:document-content>")
    Dim strModello As String = Path.Combine(oApp.OfficeDir, "BNORGSOR_686.ott")
    Assert.True(New CLE__ZIP().Zip(strModello, strSrc))
    Dim host As Form = Nothing
    Dim frm As Object = Nothing
    Dim strDoc As String = ""
    Dim lstDoc As New List(Of String)
    Using op As New OperatoreCheRisponde
      Try
        Dim oMenu As New CLE__MENU
        oMenu.Init(oApp)
        frm = New FRMORGSOR
        Assert.True(frm.Init(oMenu, Nothing, Ditta))
        host = New Form
        Dim pn As New Panel With {.Dock = DockStyle.Fill}
        host.Controls.Add(pn)
        host.Show()
        frm.TopLevel = False
        frm.FormBorderStyle = FormBorderStyle.None
        frm.Dock = DockStyle.Fill
        pn.Controls.Add(frm)
        frm.Show()
        Application.DoEvents()
        frm.cbTipoDoc.SelectedValue = "R"
        frm.edAnnoDoc.Text = Anno.ToString
        frm.edSerieDoc.Text = "SW"
        frm.edNumDoc.Text = "0"
        frm.tlbNuovo.PerformClick()
        Dim oCle As CLEORGSOR = frm.oCleGsor
        oCle.dttET.Rows(0)!et_conto = Cliente
        oCle.dttET.Rows(0)!et_magaz = 9682
        oCle.dttET.Rows(0)!et_codpaga = 9682
        Dim dtr As DataRow = oCle.dttEC.NewRow
        oCle.dttEC.Rows.Add(dtr)
        dtr!codditt = Ditta
        dtr!ec_codart = "GAC682A"
        dtr!ec_magaz = 9682
        dtr!ec_quant = 3
        Assert.True(oCle.RecordSalva(0, False, Nothing))
        ' The new order saved behind the licence's expiry check (see OrgsorFormTest), then opened from the home panel.
        Dim strErr As String = ""
        Assert.True(oCle.oCldGsor.SalvaOrdine(oCle.dsShared, "N", strErr), strErr)
        ' Made without "Stampa il documento", then printed: only the print marks the order printed.
        For Each bStampa As Boolean In New Boolean() {False, True}
          frm.SetStato(0, False)
          frm.edNumDoc.Text = "1"
          frm.tlbApri.PerformClick()
          Using New SuFinestra("FRM__STW3", Sub(f)
                                               f.liModelli.SelectedItem = "BNORGSOR_686.ott"
                                               f.ckStampa.Checked = bStampa
                                               f.cmdGenera.PerformClick()
                                               lstDoc.Add(f.oCallParams.strPar3)
                                             End Sub)
            frm.tlbStampaWord.PerformClick()
          End Using
          Assert.Equal(bStampa, File.Exists(Path.ChangeExtension(lstDoc.Last, ".ps")))
          Assert.Equal(bStampa, "S" = NTSCStr(Leggi("SELECT td_flstam FROM testord WHERE codditt = @p0 AND td_tipork = 'R' AND td_anno = @p1 AND td_serie = 'SW' AND td_numord = 1", Ditta, Anno).Rows(0)(0)))
        Next
        strDoc = lstDoc(0)
        Dim oWord As New Microsoft.Office.Interop.Word.ApplicationClass
        oWord.Documents.Open(strDoc).SaveAs(strDoc & ".txt", Microsoft.Office.Interop.Word.WdSaveFormat.wdFormatText)
        oWord.Quit()
        Dim arTesto() As String = File.ReadAllLines(strDoc & ".txt")
        Assert.Equal("Ordine 1 del cliente " & Cliente, arTesto(0))
        Assert.Contains("GAC682A", arTesto(1))
      Finally
        If frm IsNot Nothing Then ChiudiForm(frm, host)
        For Each f As String In lstDoc.SelectMany(Function(d) {d, d & ".txt", Path.ChangeExtension(d, ".ps")}).Concat({strModello})
          If f <> "" AndAlso File.Exists(f) Then File.Delete(f)
        Next
        Directory.Delete(strSrc, True)
        Pulisci()
      End Try
    End Using
  End Sub
End Class
