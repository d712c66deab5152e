Option Strict Off
Option Explicit On

''' <summary>
''' Contracts and promotions on a document or an order (the contracts tab of 141 FRMVEBOLL and 074
''' FRMORGSOR), as 132 CLECRGSOF does them on an offer: the contracts of the customer (refites) in the
''' head's six slots, the promotions (tabrepr) in force on the promotions' date and hour, applied to
''' the rows and taken off again, their free goods added. The work itself is the common entity's
''' (267 CLELBMENU: CaricaContrattiCliente, CaricaPromozioni, CalcolaPromozioni, AnnullaPromozioni,
''' CalcolaOmaggiDaPromozioni, AggiungiArticoliOmaggio), on the tables handed over in NTSPromozioni.
''' A document keeps its contracts in the head's extension (TESTAC tm_codtes..6, tm_datpromo,
''' tm_orpromo), an order in its head (TESTA et_codtes..6, et_datpromo, et_orpromo). Nothing is done
''' without the module of contracts and commercial conditions (bModCCC).
''' </summary>
Partial Public Class CLEMGDOCU
  ''' <summary>The promotions loaded (PROMO) for the free goods, beside dttPromozioni.</summary>
  Public dsPromozioniOmaggi As DataSet = Nothing

  ''' <summary>The row holding the contracts (strPref "tm_" TESTAC of a document, "et_" TESTA of an order); Nothing when there is none.</summary>
  Protected Overridable Function RigaContratti(ByRef strPref As String) As DataRow
    If dttET IsNot Nothing AndAlso dttET.Columns.Contains("et_codtes") Then
      strPref = "et_"
      Return If(dttET.Rows.Count > 0, dttET.Rows(0), Nothing)
    End If
    strPref = "tm_"
    If dttETC Is Nothing OrElse Not dttETC.Columns.Contains("tm_codtes") OrElse dttETC.Rows.Count = 0 Then Return Nothing
    Return dttETC.Rows(0)
  End Function

  ''' <summary>Contract slot n (1-6): the column suffix "" for the first, "2".."6" for the others.</summary>
  Private Shared Function SuffissoContratto(ByVal n As Integer) As String
    Return If(n = 1, "", n.ToString)
  End Function

  ''' <summary>
  ''' The load-contracts button (and a new promotions' date or hour): the promotions applied are
  ''' taken off, the six slots emptied and filled with the customer's contracts in force on the
  ''' promotions' date (for the customer and its destination), then the promotions loaded again.
  ''' Without a customer the slots stay empty.
  ''' </summary>
  Public Overridable Function CaricaContrattiCliente() As Boolean
    Dim strPref As String = ""
    Try
      If Not bModCCC Then Return True
      Dim dtrC As DataRow = RigaContratti(strPref)
      If dtrC Is Nothing Then Return True
      If dttEC.Rows.Count > 0 Then AnnullaPromozioni()
      For n As Integer = 1 To 6
        dtrC(strPref & "codtes" & SuffissoContratto(n)) = 0
      Next
      If NTSCInt(dttET.Rows(0)!et_conto) = 0 Then Return True
      Dim dttContratti As DataTable = CType(oCleComm, CLELBMENU).CaricaContrattiCliente(strDittaCorrente, NTSCInt(dttET.Rows(0)!et_conto), NTSCInt(dttET.Rows(0)!et_coddest),
                                                                                          NTSCDate(dtrC(strPref & "datpromo")), NTSCDec(dtrC(strPref & "orpromo")))
      For i As Integer = 0 To Math.Min(dttContratti.Rows.Count, 6) - 1
        dtrC(strPref & "codtes" & SuffissoContratto(i + 1)) = NTSCInt(dttContratti.Rows(i)!ret_codtes)
      Next
      Return CaricaPromozioni()
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' The promotions in force for the customer on the promotions' date and hour, with the contracts
  ''' of the slots, into dttPromozioni (and dsPromozioniOmaggi); the screen shows them
  ''' ("CaricaGrigliaPromozioni"). Nothing without a customer.
  ''' </summary>
  Public Overridable Function CaricaPromozioni() As Boolean
    Dim strPref As String = ""
    Try
      If Not bModCCC Then Return True
      Dim dtrC As DataRow = RigaContratti(strPref)
      If dtrC Is Nothing OrElse NTSCInt(dttET.Rows(0)!et_conto) = 0 Then Return True
      Dim lst As New List(Of Integer)
      For n As Integer = 1 To 6
        If NTSCInt(dtrC(strPref & "codtes" & SuffissoContratto(n))) <> 0 Then lst.Add(NTSCInt(dtrC(strPref & "codtes" & SuffissoContratto(n))))
      Next
      CType(oCleComm, CLELBMENU).CaricaPromozioni(strDittaCorrente, "BEMGDOCU", NTSCInt(dttET.Rows(0)!et_conto), NTSCInt(dttET.Rows(0)!et_coddest),
                                                  NTSCDate(dtrC(strPref & "datpromo")), NTSCDec(dtrC(strPref & "orpromo")), If(lst.Count = 0, Nothing, lst.ToArray),
                                                  0, 0, lCausaleScontiPiede, dttPromozioni, dsPromozioniOmaggi)
      dttPromozioni.AcceptChanges()
      ThrowRemoteEvent(New NTSEventArgs("CaricaGrigliaPromozioni", ""))
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>The promotions' grid: those applied to some row stand out (backcolor_row).</summary>
  Public Overridable Function ColoraGrigliaPromozioni() As Boolean
    Try
      CType(oCleComm, CLELBMENU).CalcolaPromozioni_ColoreGrigliaPromozioni(PreparaParametriPromozioni())
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' Applies the promotions loaded to the rows: those applied before are taken off, each row must
  ''' pass its check (CorpoBeforeUpdate), then the promotions reached mark their rows and set their
  ''' discounts, and the free goods they give are proposed ("MostraPropostaOmaggi"). False with a
  ''' message when the document has no rows or a row is not right.
  ''' </summary>
  Public Overridable Function ApplicaPromozioni() As Boolean
    Try
      If Not bModCCC Then Return True
      If dttEC.Select().Length = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130597366296990266, "Per calcolare le promozioni è necessario inserire almeno una riga nel corpo.")))
        Return False
      End If
      For i As Integer = 0 To dttEC.Rows.Count - 1
        If dttEC.Rows(i).RowState = DataRowState.Deleted Then Continue For
        If Not CorpoBeforeUpdate(i) Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130633043021704860, "Non è possibile calcolare le promozione finchè non verranno sistemati i problemi presenti sulle righe del corpo.")))
          Return False
        End If
      Next
      Dim oPromo As NTSPromozioni = PreparaParametriPromozioni()
      Dim oComm As CLELBMENU = CType(oCleComm, CLELBMENU)
      AddHandler oComm.RemoteEvent, AddressOf GestisciEventiEntityPromozioni
      Try
        oComm.AnnullaPromozioni(oPromo)
        oComm.CalcolaPromozioni(oPromo)
        oComm.CalcolaOmaggiDaPromozioni(oPromo)
      Finally
        RemoveHandler oComm.RemoteEvent, AddressOf GestisciEventiEntityPromozioni
      End Try
      If dttOmaggi.Rows.Count > 0 Then ThrowRemoteEvent(New NTSEventArgs("MostraPropostaOmaggi", ""))
      For Each dtr As DataRow In dttEC.Rows
        If dtr.RowState <> DataRowState.Deleted Then ColoraCelle(dtr)
      Next
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>Takes the promotions off the rows: their free-goods rows go, the others get their prices and discounts again; then the totals.</summary>
  Public Overridable Function AnnullaPromozioni() As Boolean
    Try
      If Not bModCCC Then Return True
      Dim oComm As CLELBMENU = CType(oCleComm, CLELBMENU)
      AddHandler oComm.RemoteEvent, AddressOf GestisciEventiEntityPromozioni
      Try
        oComm.AnnullaPromozioni(PreparaParametriPromozioni())
      Finally
        RemoveHandler oComm.RemoteEvent, AddressOf GestisciEventiEntityPromozioni
      End Try
      For Each dtr As DataRow In dttEC.Rows
        If dtr.RowState <> DataRowState.Deleted Then ColoraCelle(dtr)
      Next
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>The free goods confirmed in dttOmaggi (the proposal's xx_sel) become rows of the document, after the others.</summary>
  Public Overridable Function AggiungiArticoliOmaggio() As Boolean
    Try
      Dim oComm As CLELBMENU = CType(oCleComm, CLELBMENU)
      AddHandler oComm.RemoteEvent, AddressOf GestisciEventiEntityPromozioni
      Try
        Return oComm.AggiungiArticoliOmaggio(PreparaParametriPromozioni())
      Finally
        RemoveHandler oComm.RemoteEvent, AddressOf GestisciEventiEntityPromozioni
      End Try
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>
  ''' A contract taken off the document (strContratto: the slot's suffix, "" for the first), once
  ''' the user confirms: the promotions applied are all taken off and those of the contracts left
  ''' loaded again. False when the slot is empty or the user says no.
  ''' </summary>
  Public Overridable Function CancellaContratto(ByVal strContratto As String) As Boolean
    Dim strPref As String = ""
    Try
      Dim dtrC As DataRow = RigaContratti(strPref)
      If dtrC Is Nothing Then Return False
      Dim lCodContratto As Integer = NTSCInt(dtrC(strPref & "codtes" & strContratto))
      If lCodContratto = 0 Then Return False
      Dim strDescr As String = If(dtrC.Table.Columns.Contains("xx_codtes" & strContratto), NTSCStr(dtrC("xx_codtes" & strContratto)), "")
      Dim evt As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 130597419720365610, "Escludere il contratto |" & lCodContratto & " - '" & strDescr & "'| da questo documento?" & vbCrLf &
                                                       "N.B. Escludendo un contratto verranno annullate tutte le promozioni applicate sul documento."))
      ThrowRemoteEvent(evt)
      If evt.RetValue <> "YES" Then Return False
      dtrC(strPref & "codtes" & strContratto) = 0
      AnnullaPromozioni()
      CaricaPromozioni()
      Return True
    Catch ex As Exception
      Return GestisciErrore(ex)
    End Try
  End Function

  ''' <summary>The document's tables and settings handed to the common entity's promotion members.</summary>
  Public Overridable Function PreparaParametriPromozioni() As NTSPromozioni
    Dim obj As Object = Nothing
    Dim strErr As String = ""
    If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEMGDOCU", "BN__STD.NTSPromozioni", obj, strErr, False, "", "") Then
      Throw New NTSException(oApp.Tr(Me, 130606969877018039, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
    End If
    Dim oPromo As NTSPromozioni = DirectCast(obj, NTSPromozioni)
    oPromo.dttPromo = dttPromozioni
    oPromo.dsPromoOmaggi = dsPromozioniOmaggi
    oPromo.dttEc = dttEC
    oPromo.dttEt = dttET
    oPromo.dttOmaggi = dttOmaggi
    With oPromo.Parametri
      .strDitta = strDittaCorrente
      .strCodRepc = " "
      .strPromoNoStornoResi = strPromoNoStornoResi
      .strStampaRigaOmaggi = strStampaRigaOmaggi
      .lCodivaOmaggi = lCodivaOmaggi
      .strOmaggiDesel = strOmaggiDesel
      .lCausaleScontiPiede = lCausaleScontiPiede
      .nIncremContatoreRiga = nIncremContatoreRiga
    End With
    Return oPromo
  End Function

  ''' <summary>
  ''' What the common entity asks while it works on the rows: a row's value again ("SettaValoriRiga",
  ''' the message its index), its price and discounts from the commercial conditions again
  ''' ("SettaPrezzoSconti"), the totals; anything else goes on to the screen.
  ''' </summary>
  Public Overridable Sub GestisciEventiEntityPromozioni(ByVal sender As Object, ByRef e As NTSEventArgs)
    Try
      Select Case e.TipoEvento
        Case "CalcolaTotali"
          CalcolaTotali()
        Case "bNoSalvaRiga"
        Case "SettaValoriRiga"
          SettaValoriRiga(dttEC.Rows(NTSCInt(e.Message)))
        Case "SettaPrezzoSconti"
          Dim dtr As DataRow = dttEC.Rows(NTSCInt(e.Message))
          SettaCondCommerciali(True, True, False, dtr, 0, nClscan, True)
          SettaValoriRiga(dtr)
        Case Else
          ThrowRemoteEvent(e)
      End Select
    Catch ex As Exception
      GestisciErrore(ex)
    End Try
  End Sub
End Class
