Option Strict Off
Option Explicit On

''' <summary>
''' The column hooks of the document: a change in a column of the head (TESTA, dttET) or of a row
''' (CORPO, dttEC) calls BeforeColUpdate_TESTA_&lt;column&gt; / AfterColUpdate_TESTA_&lt;column&gt;
''' (and the CORPO ones) when the entity has one; a Before hook that refuses a value puts the old
''' one back in e.ProposedValue itself and gives False (as the hooks of 132 and 141 are written):
''' a row's change so refused runs no After hook, the row stays as it was.
''' </summary>
Partial Public Class CLEMGDOCU

  ''' <summary>Set while TESTA_InitSetFileds .. TESTA_EndSetFileds (and the CORPO ones) fill a row in bulk: the hooks are skipped.</summary>
  Public nInSetFields As Integer = 0

  ''' <summary>The change of a row its Before hook refused, the old value put back: its After hook doesn't run.</summary>
  Private eRifiutata As DataColumnChangeEventArgs = Nothing

  ''' <summary>Calls strNome(sender, e) of the entity when it has one (the heir's first); True when none.</summary>
  Protected Function ChiamaHook(ByVal strNome As String, ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Dim mi As System.Reflection.MethodInfo = Me.GetType.GetMethod(strNome, System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.IgnoreCase,
                                                                   Nothing, New Type() {GetType(Object), GetType(DataColumnChangeEventArgs)}, Nothing)
    If mi Is Nothing Then Return True
    Try
      Dim o As Object = mi.Invoke(Me, New Object() {sender, e})
      If o Is Nothing OrElse Not TypeOf o Is Boolean Then Return True
      Return CBool(o)
    Catch ex As System.Reflection.TargetInvocationException
      Throw ex.InnerException
    End Try
  End Function

  ''' <summary>Before a column of the head changes: the column's hook (it keeps the old value itself when it refuses).</summary>
  Public Overridable Sub BeforeColUpdate_TESTA(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    If nInSetFields > 0 Then Exit Sub
    ChiamaHook("BeforeColUpdate_TESTA_" & e.Column.ColumnName, sender, e)
  End Sub

  Public Overridable Sub AfterColUpdate_TESTA(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    If nInSetFields > 0 Then Exit Sub
    bHasChangesET = True
    bHasChanges = True
    ChiamaHook("AfterColUpdate_TESTA_" & e.Column.ColumnName, sender, e)
  End Sub

  Public Overridable Sub BeforeColUpdate_TESTAC(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    If nInSetFields > 0 Then Exit Sub
    ChiamaHook("BeforeColUpdate_TESTAC_" & e.Column.ColumnName, sender, e)
  End Sub

  Public Overridable Sub AfterColUpdate_TESTAC(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    If nInSetFields > 0 Then Exit Sub
    bHasChangesET = True
    ChiamaHook("AfterColUpdate_TESTAC_" & e.Column.ColumnName, sender, e)
  End Sub

  ''' <summary>Before a column of a row changes: the column's hook (it keeps the old value itself when it refuses).</summary>
  Public Overridable Sub BeforeColUpdate_CORPO(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    If nInSetFields > 0 Then Exit Sub
    If e.Row.RowState = DataRowState.Detached Then Exit Sub
    If Not ChiamaHook("BeforeColUpdate_CORPO_" & e.Column.ColumnName, sender, e) AndAlso Object.Equals(e.ProposedValue, e.Row(e.Column)) Then eRifiutata = e
  End Sub

  Public Overridable Sub AfterColUpdate_CORPO(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    ' dttArti follows the row's article also while fields are set in bulk (the order import reads it).
    If nInSetFields > 0 AndAlso e.Column.ColumnName = "ec_codart" Then GetMemDttArti(e.ProposedValue)
    If nInSetFields > 0 Then Exit Sub
    If e.Row.RowState = DataRowState.Detached Then Exit Sub
    If eRifiutata IsNot Nothing AndAlso eRifiutata.Row Is e.Row AndAlso eRifiutata.Column Is e.Column Then
      eRifiutata = Nothing
      Exit Sub
    End If
    ' A control writes through the row's view, which may leave the row in an edit (as CLE__BASE's AfterColUpdate): it is
    ' ended, so the row is changed when RecordSalva reads it.
    e.Row.EndEdit()
    ChiamaHook("AfterColUpdate_CORPO_" & e.Column.ColumnName, sender, e)
  End Sub

  ''' <summary>Fills a row in bulk without the column hooks (until the matching EndSetFileds).</summary>
  Public Overridable Function TESTA_InitSetFileds(ByVal dtr As DataRow) As Boolean
    nInSetFields += 1
    Return True
  End Function
  Public Overridable Function TESTA_EndSetFileds(ByVal dtr As DataRow) As Boolean
    If nInSetFields > 0 Then nInSetFields -= 1
    bHasChangesET = True
    Return True
  End Function
  Public Overridable Function CORPO_InitSetFileds(ByVal dtr As DataRow) As Boolean
    nInSetFields += 1
    Return True
  End Function
  Public Overridable Function CORPO_EndSetFileds(ByVal dtr As DataRow) As Boolean
    If nInSetFields > 0 Then nInSetFields -= 1
    Return True
  End Function
  Public Overridable Function CORPOIMP_InitSetFileds(ByVal dtr As DataRow) As Boolean
    nInSetFields += 1
    Return True
  End Function
  Public Overridable Function CORPOIMP_EndSetFileds(ByVal dtr As DataRow) As Boolean
    If nInSetFields > 0 Then nInSetFields -= 1
    Return True
  End Function

#Region " Testa "
  Public Overridable Function BeforeColUpdate_TESTA_et_datdoc(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    ' A document date must be a date.
    If Not IsDate(e.ProposedValue) Then
      e.ProposedValue = e.Row(e.Column.ColumnName)
      Return False
    End If
    Return True
  End Function
  ''' <summary>The account of the document: it must be a customer/supplier of the company; its row goes to dttEt_conto.</summary>
  Public Overridable Function BeforeColUpdate_TESTA_et_conto(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Dim dtt As New DataTable
    If NTSCInt(e.ProposedValue) = 0 Then
      dttEt_conto = New DataTable
      lContoCF = 0
      Return True
    End If
    If Not ocldBase.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "ANAGRACF", "N", "", dtt, "", "", "") OrElse dtt.Rows.Count = 0 Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000000002, "Codice conto |" & NTSCInt(e.ProposedValue).ToString & "| inesistente o non cliente/fornitore.")))
      e.ProposedValue = e.Row("et_conto")
      Return False
    End If
    dttEt_conto = dtt
    lContoCF = NTSCInt(e.ProposedValue)
    If e.Row.Table.Columns.Contains("xx_conto") Then e.Row("xx_conto") = (NTSCStr(dtt.Rows(0)!an_descr1) & " " & NTSCStr(dtt.Rows(0)!an_descr2)).Trim
    Return True
  End Function

  ' The codes of the head: the description of each, from its table (TABxxxx), to the xx_ column the screen shows beside it; a
  ' code the table lacks is refused by ValCodice (a message, the column keeps its value), as 132 CLECRGSOF's refuses one (not a
  ' price list, bRifiuta False: as 132's, its description is written whatever the lookup gives).
  Protected Function DescriviCodice(ByVal e As DataColumnChangeEventArgs, ByVal strTabella As String, ByVal strCampoDescr As String, ByVal strTipo As String,
                                    Optional ByVal bRifiuta As Boolean = True) As Boolean
    If bRifiuta Then Return ValCodice(e, strTabella.Substring(3), strCampoDescr, oApp.Tr(Me, 500000000000000003, "Codice |" & NTSCStr(e.ProposedValue).Trim & "| inesistente"), strTipo)
    Dim strDescr As String = ""
    ocldBase.ValCodiceDb(NTSCStr(e.ProposedValue), strDittaCorrente, strTabella, strTipo, strDescr)
    If e.Row.Table.Columns.Contains(strCampoDescr) Then e.Row(strCampoDescr) = strDescr
    Return True
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_magaz(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return DescriviCodice(e, "TABMAGA", "xx_magaz", "N")
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_magaz2(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return DescriviCodice(e, "TABMAGA", "xx_magaz2", "N")
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_magimp(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return DescriviCodice(e, "TABMAGA", "xx_magimp", "N")
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_codpaga(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return DescriviCodice(e, "TABPAGA", "xx_codpaga", "N")
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_tipobf(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return DescriviCodice(e, "TABTPBF", "xx_tipobf", "N")
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_listino(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return DescriviCodice(e, "TABLIST", "xx_codlist", "N", False)
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_vettor(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return DescriviCodice(e, "TABVETT", "xx_vettor", "N")
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_vettor2(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return DescriviCodice(e, "TABVETT", "xx_vettor2", "N")
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_porto(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return DescriviCodice(e, "TABPORT", "xx_porto", "N")
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_codbanc(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return DescriviCodice(e, "TABBANC", "xx_codbanc", "N")
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_valuta(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return DescriviCodice(e, "TABVALU", "xx_valuta", "N")
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_codese(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return DescriviCodice(e, "TABCIVA", "xx_codese", "N")
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_codcena(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return DescriviCodice(e, "TABCENA", "xx_codcena", "N")
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_codcfam(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return DescriviCodice(e, "TABCFAM", "xx_codcfam", "S")
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_codstag(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return DescriviCodice(e, "TABSTAG", "xx_codstag", "N")
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_controp(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return DescriviCodice(e, "TABCOVE", "xx_controp", "N")
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_codagen(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return DescriviCodice(e, "TABCAGE", "xx_codagen", "N")
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_codagen2(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return DescriviCodice(e, "TABCAGE", "xx_codagen2", "N")
  End Function
  ' A destination that the account its zoom lists (lContoCF, the document's) lacks (destdiv) is refused: a message, the column
  ' keeps its value; one it has shows its name beside it (xx_coddest, xx_coddest2), as the document opened gives it.
  Public Overridable Function BeforeColUpdate_TESTA_et_coddest(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return Destinazione(e, lContoCF, "xx_coddest", True)
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_coddest2(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return Destinazione(e, lContoCF, "xx_coddest2", False)
  End Function
  Protected Function Destinazione(ByVal e As DataColumnChangeEventArgs, ByVal lConto As Integer, ByVal strCampoDescr As String, ByVal bProvincia As Boolean) As Boolean
    If NTSCInt(e.ProposedValue) <> 0 AndAlso Not oCldDocu.EsisteDestinazione(strDittaCorrente, lConto, NTSCInt(e.ProposedValue)) Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000000005, "Destinazione inesistente")))
      e.ProposedValue = e.Row(e.Column.ColumnName)
      Return False
    End If
    e.Row(strCampoDescr) = oCldDocu.DescrDestinazione(strDittaCorrente, lConto, NTSCInt(e.ProposedValue), bProvincia)
    Return True
  End Function

  ''' <summary>
  ''' The account typed in the head of a new document (its row in dttEt_conto, read by the Before hook) gives the head
  ''' its defaults from anagra: payment (the account's for the kind of document, else an_codpag), price list (of the
  ''' destination, else the account's), discounts, VAT exemption, carriers, port, bank, currency and agents; its
  ''' customer discount class and language go to nClscan / nTabling for the rows.
  ''' </summary>
  Public Overridable Function AfterColUpdate_TESTA_et_conto(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    ' The screen shows the new account (its side panel, FRMVEBOLL's ContoCambiato).
    ThrowRemoteEvent(New NTSEventArgs("ContoCambiato", ""))
    If dttEt_conto Is Nothing OrElse dttEt_conto.Rows.Count = 0 OrElse NTSCInt(e.Row("et_conto")) = 0 Then Return True
    Dim dtrA As DataRow = dttEt_conto.Rows(0)
    nClscan = NTSCInt(dtrA!an_clascon)
    If dtrA.Table.Columns.Contains("an_codling") Then nTabling = NTSCInt(dtrA!an_codling)
    If Not bNew Then Return True
    Dim oComm As CLELBMENU = CType(oCleComm, CLELBMENU)
    Dim nCodpaga As Integer = oComm.LeggiCodpagaCltipb(strDittaCorrente, NTSCInt(e.Row("et_conto")), NTSCInt(e.Row("et_tipobf")))
    e.Row("et_codpaga") = If(nCodpaga <> 0, nCodpaga, NTSCInt(dtrA!an_codpag))
    Dim nListino As Integer = oComm.RitornaListinoDaAnagraDestdiv(strDittaCorrente, NTSCInt(e.Row("et_conto")), NTSCInt(e.Row("et_coddest")))
    e.Row("et_listino") = If(nListino <> 0, nListino, NTSCInt(dtrA!an_listino))
    For Each strCol As String() In New String()() {New String() {"et_scont1", "an_scont1"}, New String() {"et_scont2", "an_scont2"}, New String() {"et_codese", "an_codese"},
                                                  New String() {"et_vettor", "an_vett"}, New String() {"et_vettor2", "an_vett2"}, New String() {"et_porto", "an_porto"},
                                                  New String() {"et_codbanc", "an_codbanc"}, New String() {"et_abi", "an_abi"}, New String() {"et_cab", "an_cab"},
                                                  New String() {"et_banc1", "an_banc1"}, New String() {"et_banc2", "an_banc2"}, New String() {"et_valuta", "an_valuta"},
                                                  New String() {"et_codagen", "an_agente"}, New String() {"et_codagen2", "an_agente2"}}
      If e.Row.Table.Columns.Contains(strCol(0)) AndAlso dtrA.Table.Columns.Contains(strCol(1)) AndAlso Not IsDBNull(dtrA(strCol(1))) Then e.Row(strCol(0)) = dtrA(strCol(1))
    Next
    Return True
  End Function
#End Region

#Region " Corpo "
  ''' <summary>
  ''' The article typed in a row, as 132 CLECRGSOF's AfterColUpdate_CORPO_ec_codart_STD: it becomes dttArti (the derived
  ''' hooks read it after this one) and the row takes its units of measure (ar_umdapr: P main, S second, C package,
  ''' Q fourth), kit flag, quantity from the packages, VAT code (the head's exemption when it has one), counter-account
  ''' (sales ar_controp, purchases ar_controa), phase, price unit, family, descriptions and notes (in the customer's
  ''' language when it has one), then its price, discounts and commissions (SettaCondCommerciali). False when the code
  ''' is blank or no article.
  ''' </summary>
  Public Overridable Function AfterColUpdate_CORPO_ec_codart(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Dim dQtaUMP As Decimal = 0
    Dim strErr As String = ""
    Dim strDescr As String = "", strDesint As String = "", strNote As String = ""
    Try
      bInValidazCodart = True
      If GetMemDttArti(e.ProposedValue).Rows.Count = 0 OrElse NTSCStr(e.ProposedValue).Trim = "" Then Return False
      Dim dtrA As DataRow = dttArti.Rows(0)
      Dim dtr As DataRow = e.Row
      Dim oComm As CLELBMENU = CType(oCleComm, CLELBMENU)
      dtr!ec_ump = NTSCStr(dtrA!ar_unmis)
      Dim strUnmis As String = NTSCStr(dtrA!ar_unmis)
      If NTSCStr(dtr!ec_codart) <> "D" AndAlso NTSCStr(dtr!ec_codart) <> "M" Then
        Select Case NTSCStr(dtrA!ar_umdapr)
          Case "S" : If NTSCStr(dtrA!ar_unmis2).Trim <> "" Then strUnmis = NTSCStr(dtrA!ar_unmis2)
          Case "C" : If NTSCStr(dtrA!ar_confez2).Trim <> "" Then strUnmis = NTSCStr(dtrA!ar_confez2)
          Case "Q" : If dtrA.Table.Columns.Contains("ar_um4") AndAlso NTSCStr(dtrA!ar_um4).Trim <> "" Then strUnmis = NTSCStr(dtrA!ar_um4)
        End Select
      End If
      dtr!ec_unmis = strUnmis
      dtr!ec_flkit = NTSCStr(dtrA!ar_tipokit)
      If NTSCStr(dtrA!ar_tipokit).Trim = "" Then dtr!ec_ktriga = 0
      ' The quantity follows the packages when there are some (0 when the unit can't be converted).
      If NTSCDec(dtr!ec_colli) <> 0 Then
        dtr!ec_quant = If(oComm.ConvQuantUMP(strDittaCorrente, NTSCStr(dtr!ec_codart), strUnmis, NTSCDec(dtr!ec_colli), NTSCDec(dtr!ec_misura1), NTSCDec(dtr!ec_misura2),
                                              NTSCDec(dtr!ec_misura3), dQtaUMP, False, strErr, oApp.NDecQta), dQtaUMP, 0D)
        If strErr <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strErr))
      End If
      dtr!ec_codiva = If(NTSCInt(dttET.Rows(0)!et_codese) <> 0, NTSCInt(dttET.Rows(0)!et_codese), NTSCInt(dtrA!ar_codiva))
      If dtr.Table.Columns.Contains("ec_controp") Then
        dtr!ec_controp = If("LKJM(".Contains(NTSCStr(dtr!ec_tipork)) AndAlso NTSCStr(dtr!ec_tipork) <> "", NTSCInt(dtrA!ar_controa), NTSCInt(dtrA!ar_controp))
      End If
      dtr!ec_fase = If(NTSCStr(dtrA!ar_gesfasi) = "N", 0, NTSCInt(dtrA!ar_ultfase))
      dtr!ec_perqta = If(NTSCDec(dtrA!ar_perqta) = 0, 1D, NTSCDec(dtrA!ar_perqta))
      If NTSCStr(dtrA!ar_famprod) <> "" Then dtr!ec_codcfam = NTSCStr(dtrA!ar_famprod)
      If dtr.Table.Columns.Contains("xxo_gesfasi") Then dtr!xxo_gesfasi = NTSCStr(dtrA!ar_gesfasi)
      dtr!ec_descr = NTSCStr(dtrA!ar_descr)
      dtr!ec_desint = NTSCStr(dtrA!ar_desint)
      dtr!ec_note = If(NTSCStr(dtrA!ar_pesoca) = "1", "", NTSCStr(dtrA!ar_note))
      If nTabling > 0 AndAlso oComm.TrovaCodartDescrLingua(strDittaCorrente, NTSCStr(dtr!ec_codart), nTabling, strDescr, strDesint, strNote) Then
        dtr!ec_descr = strDescr
        dtr!ec_desint = strDesint
        dtr!ec_note = strNote
      End If
      ' With promotions on (option Abilita_Promozioni), a new row whose article has some in force on the document's
      ' date, of no account or of the document's, on the document's list, asks the screen which (LeggiPromo, FRMMGPROA,
      ' which lists those), as 132 CLECRGSOF's does; the price then follows it.
      If bAbilitaPromozioni AndAlso dtr.RowState = DataRowState.Added AndAlso Not bInIncollaRiga AndAlso
         oCldDocu.EsistonoPromozioniArticolo(strDittaCorrente, NTSCStr(dtr!ec_codart), NTSCDate(dttET.Rows(0)!et_datdoc), NTSCInt(dttET.Rows(0)!et_conto),
                                             NTSCInt(dttET.Rows(0)!et_listino)) Then
        Dim ePromo As New NTSEventArgs("LeggiPromo:" & NTSCStr(dtr!ec_codart), "")
        ThrowRemoteEvent(ePromo)
        dtr!ec_codtpro = NTSCInt(ePromo.RetValue)
      End If
      SettaCondCommerciali(True, True, True, dtr, NTSCInt(dtrA!ar_clascon), nClscan)
      ' dttArti is the row's article again for the hooks that follow.
      GetMemDttArti(dtr!ec_codart)
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    Finally
      bInValidazCodart = False
    End Try
  End Function
#End Region
End Class
