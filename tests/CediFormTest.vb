Imports Xunit

''' <summary>
''' 059: the company data screen FRM__CEDI (BN__CEDI) on CLE__CEDI (038) and CLD__CEDI (002), opened
''' through RunChild; its dialogs FRM__ELDA (383, the groups of data to delete) and FRM__IMPD (the
''' import from another company) are worked by a test timer as a user would. Two test companies.
''' </summary>
Public Class CediFormTest
  Private Const Dest As String = "ZZCEDI1"
  Private Const Orig As String = "ZZCEDI2"
  ''' <summary>The company's numbers that "Tutti i dati" copies (CLD__CEDI.CopiaDatiTabanaz) as bare text: 0, as in DEMO's row.</summary>
  Private Const NumeriAnaz As String = "tb_codanaz, tb_escomp, tb_mascli_1, tb_mascli_2, tb_mascli_3, tb_mascli_4, tb_mascli_5, tb_mascli_6, " &
    "tb_mascli_7, tb_mascli_8, tb_mascli_9, tb_mascli_10, tb_masfor_1, tb_masfor_2, tb_masfor_3, tb_masfor_4, tb_masfor_5, tb_masfor_6, " &
    "tb_masfor_7, tb_masfor_8, tb_masfor_9, tb_masfor_10, tb_mesech, tb_aztmacq_1, tb_aztmacq_2, tb_aztmacq_3, tb_aztmacq_4, tb_aztmacq_5, " &
    "tb_aztmacq_6, tb_aztmacq_7, tb_aztmacq_8, tb_aztmacq_9, tb_rgullg, tb_riullg, tb_rgulel, tb_riulgm, tb_oratsw, tb_oravsw, tb_rgulrci, " &
    "tb_rgulrcv, tb_natura, tb_subcdat, tb_azcodstud, tb_azcodgrua, tb_pgullg, tb_escompp, tb_rgullgp, tb_riullgp, tb_pgullgp, tb_aznranid, " &
    "tb_aznranrf, tb_codstatos, tb_azcodabi, tb_azcodcab, tb_azcodcaf"

  Private Sub Pulisci(ByVal oCld As CLD__BASE)
    For Each t As String In New String() {"anacesp", "movcesp", "statven", "tabzone", "tabanaz"}
      oCld.ExecutePar("DELETE FROM " & t & " WHERE codditt IN (@p0, @p1)", CLE__APP.DBTIPO.DBAZI, Dest, Orig)
    Next
    oCld.ExecutePar("DELETE FROM actlog WHERE al_prog = 'BS--CEDI' AND al_descr LIKE @p0", CLE__APP.DBTIPO.DBAZI, "%" & Dest & "%")
  End Sub

  Private Function Dati() As CLD__BASE
    Dim oCld As New CLD__BASE
    oCld.Init(NuovaApp())
    Pulisci(oCld)
    For Each d As String In New String() {Dest, Orig}
      oCld.ExecutePar("INSERT INTO tabanaz (codditt, tb_azrags1, tb_azrags2, tb_azcodpcon, " & NumeriAnaz & ") VALUES (@p0, @p1, ' ', ' '" &
                   String.Concat(Enumerable.Repeat(", 0", NumeriAnaz.Split(","c).Length)) & ")", CLE__APP.DBTIPO.DBAZI, d, "Ditta prova " & d)
      oCld.ExecutePar("INSERT INTO anacesp (codditt, ae_codcesp, ae_descr1) VALUES (@p0, 1, 'Cespite prova')", CLE__APP.DBTIPO.DBAZI, d)
      oCld.ExecutePar("INSERT INTO movcesp (codditt, me_codcesp, me_datreg, me_riga) VALUES (@p0, 1, '2024-01-31', 1)", CLE__APP.DBTIPO.DBAZI, d)
      oCld.ExecutePar("INSERT INTO statven (codditt) VALUES (@p0)", CLE__APP.DBTIPO.DBAZI, d)
    Next
    Return oCld
  End Function

  Private Function Conta(ByVal oCld As CLD__BASE, ByVal strTab As String, ByVal strDitta As String) As Integer
    Return NTSCInt(oCld.OpenRecordsetPar("SELECT COUNT(*) FROM " & strTab & " WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, strDitta).Rows(0)(0))
  End Function

  ''' <summary>The screen on the destination company (as after its zoom: posizionaAfterApri).</summary>
  Private Function Apri(ByRef host As Form) As Object
    Dim frm As Object = ApriForm("BN__CEDI", "FRM__CEDI", host)
    frm.posizionaAfterApri(Dest)
    Application.DoEvents()
    ' The deletion works on the company shown: never go on with another one.
    Assert.Equal(Dest, CStr(frm.edCodditt.Text))
    Return frm
  End Function

  ''' <summary>Works the dialog strClasse once, when the screen opens it (ShowDialog), and closes it if the action left it open.</summary>
  Private Class SuDialogo
    Implements IDisposable
    Private WithEvents tmr As New Timer
    Private ReadOnly strClasse As String
    Private ReadOnly azione As Action(Of Object)
    Public bAperto As Boolean = False
    Public exAzione As Exception

    Public Sub New(ByVal strNome As String, ByVal a As Action(Of Object))
      strClasse = strNome
      azione = a
      tmr.Interval = 150
      tmr.Start()
    End Sub

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
      Dim frm As Form = Nothing
      For Each f As Form In Application.OpenForms
        If f.GetType.Name = strClasse AndAlso f.Visible Then frm = f
      Next
      If frm Is Nothing Then Return
      tmr.Stop()
      bAperto = True
      Try
        azione(frm)
      Catch ex As Exception
        exAzione = ex
      Finally
        If frm.Visible Then frm.Close()
      End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      tmr.Stop()
      tmr.Dispose()
      Assert.True(bAperto, strClasse & " non aperta")
      If exAzione IsNot Nothing Then Throw New Exception(strClasse & ": " & exAzione.Message, exAzione)
    End Sub
  End Class

  <Fact>
  Public Sub CmdElimina_CespitiEStatistiche_SoloDellaDittaMostrata()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        ' Asset records without their movements: the screen asks to delete the movements too (Yes).
        Using dlg As New SuDialogo("FRM__ELDA", Sub(f)
                                                   f.ckAnac.Checked = True
                                                   f.ckStatistiche.Checked = True
                                                   f.cmdConferma.PerformClick()
                                                 End Sub)
          frm.cmdElimina.PerformClick()
        End Using
        For Each t As String In New String() {"anacesp", "movcesp", "statven"}
          Assert.Equal(0, Conta(oCld, t, Dest))
          Assert.Equal(1, Conta(oCld, t, Orig))
        Next
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT al_descr FROM actlog WHERE al_prog = 'BS--CEDI' AND al_descr LIKE @p0", CLE__APP.DBTIPO.DBAZI, "%" & Dest & "%")
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Contains("Statistiche di vendita", NTSCStr(dtt.Rows(0)!al_descr))
        ' Each question and message once: the dialog sharing the entity answers while it is open.
        Assert.Equal(4, op.lstRisposte.Count)
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' Everything ticked, every area deleted to the end (the .PIK folder beside Rpt missing stopped the
  ''' run, and so did columns and tables missing from db/: the budget tables, tasks.tsk_basedur, the kept progressives).
  ''' The .PIK folder is there as the build ships it (out/asc), and its .PIK files are deleted.
  ''' </summary>
  <Fact>
  Public Sub CmdElimina_OgniArea_FinoAllaFine()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO budven (codditt, bv_tipork, bv_anno) VALUES (@p0, 'V', 2024)", CLE__APP.DBTIPO.DBAZI, Dest)
    oCld.ExecutePar("INSERT INTO provvig (codditt) VALUES (@p0)", CLE__APP.DBTIPO.DBAZI, Dest)
    ' the test's installation folder (the reports' folder less "Rpt") takes the asc folder that the build ships beside Rpt
    Assert.True(IO.Directory.Exists(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "asc")))
    Dim strAsc As String = IO.Path.Combine(IO.Path.GetDirectoryName(NuovaApp().RptDir), "asc")
    IO.Directory.CreateDirectory(strAsc)
    IO.File.WriteAllText(IO.Path.Combine(strAsc, "CEDI84.PIK"), "")
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Using dlg As New SuDialogo("FRM__ELDA", Sub(f)
                                                   For Each ck As CheckBox In DirectCast(f, Form).Controls.OfType(Of CheckBox)()
                                                     ck.Checked = True
                                                   Next
                                                   f.cmdConferma.PerformClick()
                                                 End Sub)
          frm.cmdElimina.PerformClick()
        End Using
        Assert.Contains("Eliminazione dati relativi alla ditta '" & Dest & "' terminata.", op.lstTesti)
        Assert.Contains("Procedere con la cancellazione dei file .PIK?", op.lstTesti)
        Assert.False(IO.File.Exists(IO.Path.Combine(strAsc, "CEDI84.PIK")))
        Assert.Equal(0, Conta(oCld, "budven", Dest))
        Assert.Equal(0, Conta(oCld, "provvig", Dest))
      Finally
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM budven WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, Dest)
        oCld.ExecutePar("DELETE FROM provvig WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, Dest)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub CmdElimina_NessunaSceltaPoiAnnulla_NonElimina()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Using dlg As New SuDialogo("FRM__ELDA", Sub(f)
                                                   ' Conferma without a group: refused, the dialog stays open.
                                                   f.cmdConferma.PerformClick()
                                                   Assert.True(CBool(f.Visible))
                                                   f.cmdAnnulla.PerformClick()
                                                 End Sub)
          frm.cmdElimina.PerformClick()
        End Using
        Assert.True(CBool(frm.oCleCedi.bEldaAnnullato))
        Assert.Equal(1, Conta(oCld, "anacesp", Dest))
        Assert.Equal(1, Conta(oCld, "statven", Dest))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>The origin company typed in FRM__IMPD, then the field left (its check runs on leaving).</summary>
  Private Sub Digita(ByVal f As Object, ByVal strCod As String)
    f.edCoddittOr.Focus()
    f.edCoddittOr.Text = strCod
    f.liTabelle.Focus()
    Application.DoEvents()
  End Sub

  <Fact>
  Public Sub CmdImporta_AlcuniDati_ZoneDallaDittaDiOrigine()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO tabzone (codditt, tb_codzone, tb_deszone) VALUES (@p0, 901, 'Zona prova')", CLE__APP.DBTIPO.DBAZI, Orig)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleCedi, CLE__CEDI).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Using dlg As New SuDialogo("FRM__IMPD", Sub(f)
                                                   f.opImporta1.Checked = True
                                                   ' The origin may be neither the destination nor a company that does not exist.
                                                   For Each strCod As String In New String() {Dest, "ZZNOCEDI"}
                                                     Digita(f, strCod)
                                                     Assert.Equal("", CStr(f.edCoddittOr.Text))
                                                   Next
                                                   ' The origin picked in the zoom of the companies (F5: FRM__HLDI through CLE__MENU.RunZoomNet).
                                                   f.edCoddittOr.Focus()
                                                   Using zoom As New SuDialogo("FRM__HLDI", Sub(z)
                                                                                              For Each r As DataGridViewRow In z.grDitte.Rows
                                                                                                If NTSCStr(r.Cells("codditt").Value) = Orig Then z.grDitte.CurrentCell = r.Cells(0)
                                                                                              Next
                                                                                              z.cmdOk.PerformClick()
                                                                                            End Sub)
                                                     f.Zoom()
                                                   End Using
                                                   Assert.Equal(Orig, CStr(f.edCoddittOr.Text))
                                                   f.edCoddittOr.Focus()
                                                   f.liTabelle.Focus()
                                                   Application.DoEvents()
                                                   Assert.Equal("Ditta prova " & Orig, CStr(f.lbDesdittOr.Text))
                                                   f.liTabelle.SetSelected(1, True)
                                                   f.cmdOk.PerformClick()
                                                   f.cmdAnnulla.PerformClick()
                                                 End Sub)
          frm.cmdImporta.PerformClick()
        End Using
        Assert.Contains(lstMsg, Function(s) s.Contains("Procedere con l'importazione dei dati dalla ditta '" & Orig & "'"))
        Assert.Equal(5, op.lstRisposte.Count)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tb_codzone, tb_deszone FROM tabzone WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, Dest)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(901, NTSCInt(dtt.Rows(0)!tb_codzone))
        Assert.Equal("Zona prova", NTSCStr(dtt.Rows(0)!tb_deszone))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' "Sovrascrivi a parità di codice", a zone the destination has already: the insert's duplicate key gives way
  ''' to the update of its row (CLD__CEDI.CopiaDatiEsegui), and the import goes on to its end.
  ''' </summary>
  <Fact>
  Public Sub CmdImporta_Sovrascrivi_ZonaGiaPresenteAggiornata()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO tabzone (codditt, tb_codzone, tb_deszone) VALUES (@p0, 901, 'Zona prova')", CLE__APP.DBTIPO.DBAZI, Orig)
    oCld.ExecutePar("INSERT INTO tabzone (codditt, tb_codzone, tb_deszone) VALUES (@p0, 901, 'Zona da sostituire')", CLE__APP.DBTIPO.DBAZI, Dest)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Using dlg As New SuDialogo("FRM__IMPD", Sub(f)
                                                   f.opImporta1.Checked = True
                                                   f.opSovrascrivi.Checked = True
                                                   Digita(f, Orig)
                                                   f.liTabelle.SetSelected(1, True)
                                                   f.cmdOk.PerformClick()
                                                   f.cmdAnnulla.PerformClick()
                                                 End Sub)
          frm.cmdImporta.PerformClick()
        End Using
        Assert.Contains("Operazione terminata.", op.lstTesti)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tb_deszone FROM tabzone WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, Dest)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("Zona prova", NTSCStr(dtt.Rows(0)!tb_deszone))
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' "Tutti i dati" imports the origin company into the one shown, table by table in the order of
  ''' ordertbl (which db/ left empty: "Tabella 'OrderTbl' vuota"): the destination's rows give way to the origin's, and
  ''' the origin keeps its own.
  ''' </summary>
  <Fact>
  Public Sub CmdImporta_TuttiIDati_DatiDellaDittaDiOrigine()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("INSERT INTO tabzone (codditt, tb_codzone, tb_deszone) VALUES (@p0, 901, 'Zona prova')", CLE__APP.DBTIPO.DBAZI, Orig)
    oCld.ExecutePar("INSERT INTO tabzone (codditt, tb_codzone, tb_deszone) VALUES (@p0, 902, 'Zona da sostituire')", CLE__APP.DBTIPO.DBAZI, Dest)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim lstMsg As New List(Of String)
        AddHandler DirectCast(frm.oCleCedi, CLE__CEDI).RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs) lstMsg.Add(e.Message)
        Using dlg As New SuDialogo("FRM__IMPD", Sub(f)
                                                   Assert.True(CBool(f.opImporta0.Checked))
                                                   f.edCoddittOr.Focus()
                                                   f.edCoddittOr.Text = Orig
                                                   f.opImporta0.Focus()
                                                   Application.DoEvents()
                                                   Assert.Equal("Ditta prova " & Orig, CStr(f.lbDesdittOr.Text))
                                                   f.cmdOk.PerformClick()
                                                   f.cmdAnnulla.PerformClick()
                                                 End Sub)
          frm.cmdImporta.PerformClick()
        End Using
        Assert.DoesNotContain(lstMsg, Function(s) s.Contains("OrderTbl"))
        ' After the two questions, the end and no error (tabanaz's settings are copied last).
        Assert.Equal(New String() {"Operazione terminata."}, op.lstTesti.Skip(2).ToArray)
        Dim dtt As DataTable = oCld.OpenRecordsetPar("SELECT tb_codzone, tb_deszone FROM tabzone WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, Dest)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(901, NTSCInt(dtt.Rows(0)!tb_codzone))
        For Each t As String In New String() {"anacesp", "movcesp", "statven", "tabzone"}
          Assert.Equal(1, Conta(oCld, t, Dest))
          Assert.Equal(1, Conta(oCld, t, Orig))
        Next
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' "Alcuni dati", "Seleziona tutto": every table the list offers is imported, those after "Classi
  ''' provvigioni clienti" too (tabcpcl was not in db/: 42P01, and the import stopped there).
  ''' </summary>
  <Fact>
  Public Sub CmdImporta_SelezionaTutto_OgniTabellaImportata()
    Dim oCld As CLD__BASE = Dati()
    oCld.ExecutePar("DELETE FROM tabcpar WHERE codditt IN (@p0, @p1)", CLE__APP.DBTIPO.DBAZI, Dest, Orig)
    oCld.ExecutePar("INSERT INTO tabcpar (codditt, tb_codcpar) VALUES (@p0, 7)", CLE__APP.DBTIPO.DBAZI, Orig)
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Using dlg As New SuDialogo("FRM__IMPD", Sub(f)
                                                   f.opImporta1.Checked = True
                                                   Digita(f, Orig)
                                                   Clicca(f.cmdSelAll, 10)
                                                   Clicca(f.cmdOk, 10)
                                                   f.cmdAnnulla.PerformClick()
                                                 End Sub)
          frm.cmdImporta.PerformClick()
        End Using
        Assert.DoesNotContain(op.lstTesti, Function(s) s.Contains("does not exist"))
        Assert.Equal(1, Conta(oCld, "tabcpar", Dest))
      Finally
        ChiudiForm(frm, host)
        oCld.ExecutePar("DELETE FROM tabcpar WHERE codditt IN (@p0, @p1)", CLE__APP.DBTIPO.DBAZI, Dest, Orig)
        Pulisci(oCld)
      End Try
    End Using
  End Sub

  ''' <summary>
  ''' "Importa dati da altra ditta", wider than its 24 pixel button, reads on one line: the caption marks one
  ''' band of rows clear of the face's top (wrapped, the button showed the foot of one line and, below a gap, the head of the next).
  ''' </summary>
  <Fact>
  Public Sub CmdImporta_DidascaliaSuUnaRiga()
    Dim oCld As CLD__BASE = Dati()
    Dim host As Form = Nothing
    Using op As New OperatoreCheRisponde
      Dim frm As Object = Apri(host)
      Try
        Dim bt As Button = frm.cmdImporta
        Using bmp As New Bitmap(bt.Width, bt.Height)
          bt.DrawToBitmap(bmp, New Rectangle(0, 0, bt.Width, bt.Height))
          Dim cFondo As Color = bmp.GetPixel(bt.Width \ 2, 3)
          Dim righe As List(Of Integer) = Enumerable.Range(3, bt.Height - 6).Where(Function(y) Enumerable.Range(3, bt.Width - 6).Any(Function(x) bmp.GetPixel(x, y) <> cFondo)).ToList
          Assert.True(righe.Count > 5 AndAlso righe.First > 3 AndAlso righe.Last - righe.First + 1 = righe.Count, "caption's rows: " & String.Join(",", righe))
        End Using
      Finally
        ChiudiForm(frm, host)
        Pulisci(oCld)
      End Try
    End Using
  End Sub
End Class
