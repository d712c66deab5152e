Imports Xunit

''' <summary>
''' 141/500: a DDT that imports a picking note (CLEVEBOLL.ImportaNote) under a field correspondence
''' (GAP_GetCorrispondenzaCampi_Evasione): the program keeps no such configuration, so the entity derived
''' here gives it, on the base's empty mapping tables: the note's number into the head's reference (a number
''' into a text), the note row's notes into the row's internal description. GAP_SetCorrispondenzaCampi_Evasione
''' carries them into the new document.
''' </summary>
Public Class VebollGapTest
  Private Const Serie As String = "G"
  Private Const Anno As Integer = 2026
  Private Const Cliente As Integer = 95300021
  Private lstMsg As New List(Of String)
  Private oCle As CLEVEBOLL
  Private bAnaditac As Boolean = False

  ''' <summary>The entity with a mapping for notes of type W.</summary>
  Private Class CLEVEBOLLGap
    Inherits CLEVEBOLL
    Public Overrides Function GAP_GetCorrispondenzaCampi_Evasione(ByVal strTipork As String, ByVal strSerie As String, ByVal nTipobf As Integer, ByVal lConto As Integer,
                                                                  ByRef dttTestata As DataTable, ByRef dttCorpo As DataTable) As Boolean
      If Not MyBase.GAP_GetCorrispondenzaCampi_Evasione(strTipork, strSerie, nTipobf, lConto, dttTestata, dttCorpo) Then Return False
      If strTipork = "W" Then
        dttTestata.Rows.Add("tm_numdoc", "et_riferim")
        dttCorpo.Rows.Add("mm_note", "ec_desint")
        dttCorpo.Rows.Add("mm_nessuno", "ec_note")
      End If
      Return True
    End Function
  End Class

  Private Sub Sql(ByVal strSQL As String)
    oCle.oCldBoll.Execute(strSQL)
  End Sub

  Private Sub Pulisci()
    Sql("DELETE FROM testprb WHERE codditt = 'DEMO' AND tm_anno = " & Anno & " AND tm_serie = '" & Serie & "'")
    Sql("DELETE FROM movprb WHERE codditt = 'DEMO' AND mm_anno = " & Anno & " AND mm_serie = '" & Serie & "'")
    Sql("DELETE FROM testord WHERE codditt = 'DEMO' AND td_anno = " & Anno & " AND td_serie = '" & Serie & "'")
    Sql("DELETE FROM anagra WHERE codditt = 'DEMO' AND an_conto = " & Cliente)
    Sql("DELETE FROM artico WHERE codditt = 'DEMO' AND ar_codart = 'VEBGAP1'")
    Sql("DELETE FROM tabmaga WHERE codditt = 'DEMO' AND tb_codmaga = 9591")
    Sql("DELETE FROM tabciva WHERE tb_codciva = 9591")
    Sql("DELETE FROM tabtpbf WHERE codditt = 'DEMO' AND tb_codtpbf = 9591")
    Sql("DELETE FROM tabcaum WHERE tb_codcaum = 9591")
    If bAnaditac Then Sql("DELETE FROM anaditac WHERE codditt = 'DEMO'") : bAnaditac = False
  End Sub

  Private Sub Prepara()
    Dim oApp As CLE__APP = NuovaApp()
    Dim oComm As New CLELBMENU
    Assert.True(oComm.Init(oApp, Nothing, Nothing, "", False, "", ""))
    oCle = New CLEVEBOLLGap
    AddHandler oCle.RemoteEvent, Sub(sender As Object, ByRef e As NTSEventArgs)
                                   lstMsg.Add(e.TipoEvento & ":" & e.Message)
                                   If e.TipoEvento.StartsWith("MSG_YESNO") Then e.RetValue = "YES"
                                 End Sub
    Assert.True(oCle.Init(oApp, Nothing, oComm, "", False, "", ""), String.Join(" | ", lstMsg))
    oCle.strDittaCorrente = oApp.Ditta
    Assert.True(oCle.InitExt(), String.Join(" | ", lstMsg))
    Pulisci()
    If oCle.oCldBoll.OpenRecordset("SELECT codditt FROM anaditac WHERE codditt = 'DEMO'").Rows.Count = 0 Then
      Sql("INSERT INTO anaditac (codditt, ac_flgiobol) VALUES ('DEMO', 'N')")
      bAnaditac = True
    End If
    Sql("INSERT INTO tabciva (codditt, tb_codciva, tb_aliq) VALUES ('DEMO', 9591, 22)")
    Sql("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1) VALUES ('DEMO', " & Cliente & ", 'C', 'Cliente corrispondenza')")
    Sql("INSERT INTO artico (codditt, ar_codart, ar_descr, ar_unmis, ar_codiva, ar_tipo) VALUES ('DEMO', 'VEBGAP1', 'Articolo corrispondenza', 'PZ', 9591, 'N')")
    Sql("INSERT INTO tabmaga (codditt, tb_codmaga, tb_desmaga) VALUES ('DEMO', 9591, 'Magazzino corrispondenza')")
    Sql("INSERT INTO tabcaum (codditt, tb_codcaum, tb_descaum, tb_esist, tb_scacli, tb_causec, tb_codcacalv, tb_codcacadd, tb_testci, tb_tipcaum) VALUES ('DEMO', 9591, 'Vendita corrispondenza', -1, 1, 0, 0, 0, 'N', 'V')")
    Sql("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf, tb_tprofor, tb_tcaumag, tb_tmagazz) VALUES ('DEMO', 9591, 'DDT corrispondenza', 'N', 9591, 9591)")
    Sql("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto) VALUES ('DEMO', 'R', " & Anno & ", '" & Serie & "', 1, " & Cliente & ")")
    Sql("INSERT INTO testprb (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_magaz, tm_tipobf, tm_valuta, tm_scorpo) VALUES " &
        "('DEMO', 'W', " & Anno & ", '" & Serie & "', 7, " & Cliente & ", '2026-03-01', 9591, 9591, 0, 'N')")
    Sql("INSERT INTO movprb (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_magaz, mm_quant, mm_prezzo, mm_codiva, mm_note, mm_ortipo, mm_oranno, mm_orserie, mm_ornum, mm_orriga, mm_nprflevas) VALUES " &
        "('DEMO', 'W', " & Anno & ", '" & Serie & "', 7, 1, 'VEBGAP1', 9591, 2, 10, 9591, 'Consegna al piano', 'R', " & Anno & ", '" & Serie & "', 1, 1, 'N')")
  End Sub

  ''' <summary>The note's number reaches the head's reference, its row's notes the row's internal description; a field the note lacks is left out.</summary>
  <Fact>
  Public Sub ImportaNote_CampiCorrispondentiNelDocumento()
    Try
      Prepara()
      Assert.True(oCle.NuovoDocumento("DEMO", "B", Anno, Serie, 1, ""), String.Join(" | ", lstMsg))
      With oCle.dttET.Rows(0)
        !et_conto = Cliente
        !et_tipobf = 9591
        !et_magaz = 9591
        !et_causale = 9591
      End With
      Dim dttNote As DataTable = oCle.oCldBoll.OpenRecordset("SELECT * FROM testprb WHERE codditt = 'DEMO' AND tm_tipork = 'W' AND tm_anno = " & Anno & " AND tm_serie = '" & Serie & "'")
      Assert.True(oCle.ImportaNote(dttNote), String.Join(" | ", lstMsg))
      Assert.Equal("7", CLN__STD.NTSCStr(oCle.dttET.Rows(0)!et_riferim).Trim)
      Assert.Equal(1, oCle.dttEC.Rows.Count)
      Assert.Equal("Consegna al piano", CLN__STD.NTSCStr(oCle.dttEC.Rows(0)!ec_desint))
      Assert.Equal("Consegna al piano", CLN__STD.NTSCStr(oCle.dttEC.Rows(0)!ec_note))
    Finally
      Pulisci()
    End Try
  End Sub
End Class
