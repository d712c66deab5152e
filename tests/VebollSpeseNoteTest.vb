Imports Xunit

''' <summary>
''' 141/500: a DDT that imports two picking notes (CLEVEBOLL.ImportaNote, FRMVEBOLL's tlbNotaPrel with the
''' notes picked): its transport charges by the document's option CumulaSpeseTraspInEvasNote: 0 the first
''' note's, 1 the two notes' summed (SommaSpeseTrasporto), 2 those of the orders the notes' rows took, each
''' order once (CalcolaSpeseTrasportoDaOrdiniCollegati).
''' </summary>
Public Class VebollSpeseNoteTest
  Private Const Serie As String = "N"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95300011
  Private lstMsg As New List(Of String)
  Private oCle As CLEVEBOLL
  Private bAnaditac As Boolean = False

  Private Sub Sql(ByVal strSQL As String, ByVal ParamArray par() As Object)
    oCle.oCldBoll.ExecutePar(strSQL, CLE__APP.DBTIPO.DBAZI, par)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM testprb WHERE codditt = 'DEMO' AND tm_anno = @p0 AND tm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM movprb WHERE codditt = 'DEMO' AND mm_anno = @p0 AND mm_serie = @p1", Anno, Serie)
    Sql("DELETE FROM testord WHERE codditt = 'DEMO' AND td_anno = @p0 AND td_serie = @p1", Anno, Serie)
    Sql("DELETE FROM movord WHERE codditt = 'DEMO' AND mo_anno = @p0 AND mo_serie = @p1", Anno, Serie)
    Sql("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = @p0", Cliente)
    Sql("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'VEBNOT1'")
    Sql("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 9581")
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9581")
    Sql("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf = 9581")
    Sql("DELETE FROM tabcaum WHERE tb_codcaum = 9581")
    Sql("DELETE FROM regprop WHERE rp_idaz = @p0 AND rp_liv1 = @p1 AND rp_nomprop = @p2", "DEMO", "BSVEBOLL", "CumulaSpeseTraspInEvasNote")
    Sql("DELETE FROM regdir WHERE rd_liv1 = @p0 AND rd_liv2 = @p1", "BSVEBOLL", "OPZIONI")
    If bAnaditac Then Sql("DELETE FROM anaditac WHERE codditt = 'DEMO'") : bAnaditac = False
  End Sub

  ''' <summary>The entity, the DDTs' option CumulaSpeseTraspInEvasNote at nCumula (read with the document's settings when the DDT is made), and the data.</summary>
  Private Sub Prepara(ByVal nCumula As Integer)
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    Dim oEnt As Object = Nothing
    Dim strErr As String = ""
    Assert.True(CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVEBOLL", oEnt, strErr), strErr)
    oCle = DirectCast(oEnt, CLEVEBOLL)
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   lstMsg.Add(e.TipoEvento & ":" & e.Message)
                                   If e.TipoEvento.StartsWith("MSG_YESNO") Then e.RetValue = "YES"
                                 End Sub
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""), String.Join(" | ", lstMsg))
    oCle.strDittaCorrente = oApp.Ditta
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
    Pulisci()
    ' The company's document settings (anaditac), without which the document's options are not read.
    If oCle.oCldBoll.OpenRecordset("SELECT codditt FROM anaditac WHERE codditt = 'DEMO'").Rows.Count = 0 Then
      Sql("INSERT INTO anaditac (codditt, ac_flgiobol) VALUES ('DEMO', 'N')")
      bAnaditac = True
    End If
    ' The option of the DDTs among the company's document options, as the user sets it (in a folder depending on company and type).
    Cartella(oCle.oCldBoll, "BSVEBOLL", "OPZIONI", ".", "N", "S", "S")
    Sql("INSERT INTO regprop (rp_idaz, rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_idtdoc, rp_nomprop, rp_valprop) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)",
        "DEMO", "BSVEBOLL", "OPZIONI", ".", " ", "B", "CumulaSpeseTraspInEvasNote", CStr(nCumula))
    Sql("INSERT INTO tabciva (tb_codciva, tb_aliq) VALUES (9581, 22)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES ('DEMO', @p0, 'C', 'Cliente note')", Cliente)
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES ('DEMO', 'VEBNOT1', 'Articolo note', 'PZ', 9581, 'N')")
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES ('DEMO', 9581, 'Magazzino note')")
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES ('DEMO', 9581, 'Vendita note', -1, 1, 0, 0, 0, 'N', 'V')")
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tprofor, tb_tcaumag, tb_tmagazz) VALUES ('DEMO', 9581, 'DDT note', 'N', 9581, 9581)")
    ' Two orders with transport charges 7.00 and 5.00.
    Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_speacc, td_speaccv) VALUES " &
        "('DEMO', 'R', @p0, @p1, 1, @p2, 7, 0), ('DEMO', 'R', @p0, @p1, 2, @p2, 5, 0)", Anno, Serie, Cliente)
    ' Two picking notes with charges 3.00 and 4.00: the first takes order 1, the second orders 1 and 2.
    Sql("INSERT INTO testprb (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_magaz, tm_tipobf, tm_valuta, tm_scorpo, tm_speacc, tm_speaccv) VALUES " &
        "('DEMO', 'W', @p0, @p1, 1, @p2, '2026-03-01', 9581, 9581, 0, 'N', 3, 0), " &
        "('DEMO', 'W', @p0, @p1, 2, @p2, '2026-03-02', 9581, 9581, 0, 'N', 4, 0)", Anno, Serie, Cliente)
    Sql("INSERT INTO movprb (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_magaz, mm_quant, mm_prezzo, mm_codiva, mm_ortipo, mm_oranno, mm_orserie, mm_ornum, mm_orriga, mm_nprflevas) VALUES " &
        "('DEMO', 'W', @p0, @p1, 1, 1, 'VEBNOT1', 9581, 1, 10, 9581, 'R', @p0, @p1, 1, 1, 'N'), " &
        "('DEMO', 'W', @p0, @p1, 2, 1, 'VEBNOT1', 9581, 2, 10, 9581, 'R', @p0, @p1, 1, 2, 'N'), " &
        "('DEMO', 'W', @p0, @p1, 2, 2, 'VEBNOT1', 9581, 3, 10, 9581, 'R', @p0, @p1, 2, 1, 'N')", Anno, Serie)
  End Sub

  ''' <summary>A new DDT for the customer that imports the two notes picked; its transport charges.</summary>
  Private Function SpeseDopoImportazione() As Decimal
    Assert.True(oCle.NuovoDocumento("DEMO", "B", Anno, Serie, 1, ""), String.Join(" | ", lstMsg))
    oCle.dttET.Rows(0)!et_conto = Cliente
    oCle.dttET.Rows(0)!et_tipobf = 9581
    oCle.dttET.Rows(0)!et_magaz = 9581
    oCle.dttET.Rows(0)!et_causale = 9581
    Dim dttNote As DataTable = oCle.oCldBoll.OpenRecordsetPar("SELECT * FROM testprb WHERE codditt = 'DEMO' AND tm_tipork = 'W' AND tm_anno = @p0 AND tm_serie = @p1 ORDER BY tm_numdoc", CLE__APP.DBTIPO.DBAZI, Anno, Serie)
    Assert.Equal(2, dttNote.Rows.Count)
    Assert.True(oCle.ImportaNote(dttNote), String.Join(" | ", lstMsg))
    Assert.Equal(3, oCle.dttEC.Rows.Count)
    Return CLN__STD.NTSCDec(oCle.dttET.Rows(0)!et_speacc)
  End Function

  <Fact>
  Public Sub SpeseTrasportoDelleNoteEDegliOrdini()
    Try
      Prepara(0)
      Assert.Equal(3D, SpeseDopoImportazione())
      Prepara(1)
      Assert.Equal(7D, SpeseDopoImportazione())
      Prepara(2)
      Assert.Equal(12D, SpeseDopoImportazione())
    Finally
      Pulisci()
    End Try
  End Sub
End Class
