Imports SytaVan.CLN__STD

''' <summary>
''' The document flow of 167 NTSXXFLDO, on CLDXXFLDO (037): from one document (an offer, order,
''' pick note, delivery note or invoice; a journal entry; a due date) the documents it came from and
''' went into, as the nodes of TTFLDONOD and their links in TTFLDOLIN (one instance each per
''' control). The start node comes from the document's own table, then the links of CLDXXFLDO are
''' followed back to the origins (entries from due dates, invoices from entries, delivery notes from
''' invoices, notes/orders from delivery notes, orders from notes and open orders, offers from
''' orders) and on to the documents made from them, round after round until no new document turns
''' up.
''' </summary>
Public Class CLEXXFLDO
  Inherits CLE__BASN

  Public oCldFldo As CLDXXFLDO
  ''' <summary>The name of the window that hosts the control.</summary>
  Public strChildParent As String = ""
  ''' <summary>Instances of the work tables of this control (0 until the first flow).</summary>
  Public lIITTFldonod As Integer = 0
  Public lIITTFldolin As Integer = 0

  ' The document the flow starts from (the control sets them before CalcolaFlusso).
  Public strTipork As String = ""
  Public nAnno As Integer = 0
  Public strSerie As String = ""
  Public lNumero As Integer = 0
  Public nVers As Integer = 0
  Public lConto As Integer = 0
  Public strDatreg As String = ""
  Public lNumreg As Integer = 0
  Public nRigareg As Integer = 0
  Public nAnnpar As Integer = 0
  Public strAlfpar As String = ""
  Public lNumpar As Integer = 0
  Public nNumrata As Integer = 0

  Private Const MAXGIRI As Integer = 50

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDXXFLDO"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldFldo = CType(ocldBase, CLDXXFLDO)
    oCldFldo.Init(oApp)
    If strDittaCorrente = "" Then strDittaCorrente = oApp.Ditta
    Return True
  End Function

  ''' <summary>
  ''' Builds the flow of the document set in the public fields into TTFLDONOD/TTFLDOLIN; False
  ''' (with a message) when the document is not found.
  ''' </summary>
  Public Overridable Function CalcolaFlusso() As Boolean
    Try
      If lIITTFldonod = 0 Then lIITTFldonod = oCldFldo.GetTblInstId("TTFLDONOD") Else oCldFldo.ResetTblInstId("TTFLDONOD", False, lIITTFldonod)
      If lIITTFldolin = 0 Then lIITTFldolin = oCldFldo.GetTblInstId("TTFLDOLIN") Else oCldFldo.ResetTblInstId("TTFLDOLIN", False, lIITTFldolin)

      Dim lNew As Integer = 1
      Dim nRec As Integer = 0
      If strDatreg.Trim <> "" AndAlso lNumreg <> 0 Then
        oCldFldo.GetPrinotNodo0(strDittaCorrente, lIITTFldonod, strDatreg, lNumreg, nRigareg, lNew, nRec)
      ElseIf lNumpar <> 0 Then
        oCldFldo.GetScadenNodo0(strDittaCorrente, lIITTFldonod, lConto, nAnnpar, strAlfpar, lNumpar, nNumrata, lNew, nRec)
      Else
        ' the document is in the table of its kind: offers, orders, pick notes, delivery notes, invoices
        oCldFldo.GetOfferteNodo0(strDittaCorrente, lIITTFldonod, strTipork, nAnno, strSerie, lNumero, nVers, lNew, nRec)
        If nRec = 0 Then oCldFldo.GetOrdiniNodo0(strDittaCorrente, lIITTFldonod, strTipork, nAnno, strSerie, lNumero, lNew, nRec)
        If nRec = 0 Then oCldFldo.GetNoteNodo0(strDittaCorrente, lIITTFldonod, strTipork, nAnno, strSerie, lNumero, lNew, nRec)
        If nRec = 0 Then oCldFldo.GetDDTNodo0(strDittaCorrente, lIITTFldonod, strTipork, nAnno, strSerie, lNumero, lNew, nRec)
        If nRec = 0 Then oCldFldo.GetFattureNodo0(strDittaCorrente, lIITTFldonod, strTipork, nAnno, strSerie, lNumero, lNew, nRec)
      End If
      If nRec = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130000000000522001, "Documento di partenza del flusso inesistente")))
        Return False
      End If

      Dim strUsaContoFattDoc As String = oCldFldo.GetSettingBus("BSXXFLDO", "OPZIONI", ".", "UsaContoFattDoc", "0", " ", "0")
      Dim nGiro As Integer = 0
      Do
        Dim lPrima As Integer = lNew
        ' back to the origins
        oCldFldo.GetPrinotDaScadenze(strDittaCorrente, lIITTFldonod, lIITTFldolin, lNew, nRec)
        oCldFldo.GetFattureDaPrinot(strDittaCorrente, lIITTFldonod, lIITTFldolin, strUsaContoFattDoc, lNew, nRec)
        oCldFldo.GetDDTDaFatture(strDittaCorrente, lIITTFldonod, lIITTFldolin, lNew, nRec)
        oCldFldo.GetNoteDaDDTeFattImm(strDittaCorrente, lIITTFldonod, lIITTFldolin, True, True, lNew, nRec)
        oCldFldo.GetOrdiniDaDDTeFattImm(strDittaCorrente, lIITTFldonod, lIITTFldolin, True, True, lNew, nRec)
        oCldFldo.GetOrdiniDaNote(strDittaCorrente, lIITTFldonod, lIITTFldolin, lNew, nRec)
        oCldFldo.GetOrdiniApertiDaOrdini(strDittaCorrente, lIITTFldonod, lIITTFldolin, lNew, nRec)
        oCldFldo.GetOfferteDaOrd(strDittaCorrente, lIITTFldonod, lIITTFldolin, lNew, nRec)
        ' on to what was made from them
        oCldFldo.GetOrdiniDaOfferte(strDittaCorrente, lIITTFldonod, lIITTFldolin, lNew, nRec)
        oCldFldo.GetOrdiniDaOrdiniAperti(strDittaCorrente, lIITTFldonod, lIITTFldolin, lNew, nRec)
        oCldFldo.GetNoteDaOrdini(strDittaCorrente, lIITTFldonod, lIITTFldolin, lNew, nRec)
        oCldFldo.GetDDTeFatimmDaOrdini(strDittaCorrente, lIITTFldonod, lIITTFldolin, False, lNew, nRec)
        oCldFldo.GetDDTeFatimmDaOrdini(strDittaCorrente, lIITTFldonod, lIITTFldolin, True, lNew, nRec)
        oCldFldo.GetDDTeFatimmDaNote(strDittaCorrente, lIITTFldonod, lIITTFldolin, False, lNew, nRec)
        oCldFldo.GetDDTeFatimmDaNote(strDittaCorrente, lIITTFldonod, lIITTFldolin, True, lNew, nRec)
        oCldFldo.GetFattureDaDDT(strDittaCorrente, lIITTFldonod, lIITTFldolin, lNew, nRec)
        oCldFldo.GetPrinotDaFatture(strDittaCorrente, lIITTFldonod, lIITTFldolin, strUsaContoFattDoc, lNew, nRec)
        oCldFldo.GetScadenzeDaPrinot(strDittaCorrente, lIITTFldonod, lIITTFldolin, lNew, nRec)
        nGiro += 1
        If lNew = lPrima OrElse nGiro >= MAXGIRI Then Exit Do
      Loop
      oCldFldo.AggiornaCampoNote(strDittaCorrente, lIITTFldonod)
      Return True
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The nodes of the flow and its links, each pair of documents once (a link is found from both of its ends).</summary>
  Public Overridable Function GetFlusso(ByRef dttNodi As DataTable, ByRef dttLink As DataTable) As Boolean
    Try
      If Not oCldFldo.GetFlusso(strDittaCorrente, lIITTFldonod, lIITTFldolin, dttNodi, dttLink) Then Return False
      Dim hs As New HashSet(Of String)
      For i As Integer = dttLink.Rows.Count - 1 To 0 Step -1
        Dim l1 As Integer = NTSCInt(dttLink.Rows(i)("ttl_nodoidl")), l2 As Integer = NTSCInt(dttLink.Rows(i)("ttl_nodoidr"))
        If Not hs.Add(Math.Min(l1, l2) & "-" & Math.Max(l1, l2)) Then dttLink.Rows.RemoveAt(i)
      Next
      dttLink.AcceptChanges()
      Return True
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  Public Overridable Function GetRigaFlusso(ByVal lNodoid As Integer, ByRef dttOut As DataTable) As Boolean
    Try
      Return oCldFldo.GetRigaFlusso(strDittaCorrente, lIITTFldonod, lNodoid, dttOut)
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  Public Overridable Function IsDocRetail(ByVal strTiporkDoc As String, ByVal nAnnoDoc As Integer, ByVal strSerieDoc As String, ByVal lNumdoc As Integer) As Boolean
    Try
      Return oCldFldo.IsDocRetail(strDittaCorrente, strTiporkDoc, nAnnoDoc, strSerieDoc, lNumdoc)
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  Public Overridable Function IsDocRetailNew(ByVal strTiporkDoc As String, ByVal nAnnoDoc As Integer, ByVal strSerieDoc As String, ByVal lNumdoc As Integer) As Boolean
    Try
      Return oCldFldo.IsDocRetailNew(strDittaCorrente, strTiporkDoc, nAnnoDoc, strSerieDoc, lNumdoc)
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The currency, the VAT-inclusive flag and the print kind of a document (CLDXXFLDO.GetValutaScorpo).</summary>
  Public Overridable Function GetValutaScorpo(ByVal strDitta As String, ByVal strTiporkDoc As String, ByVal nAnnoDoc As Integer, ByVal strSerieDoc As String, ByVal lNum As Integer, _
                                              ByVal nRev As Integer, ByRef nCodvalu As Integer, ByRef bScorpo As Boolean, ByRef strPrzBoll As String) As Boolean
    Try
      Return oCldFldo.GetValutaScorpo(strDitta, strTiporkDoc, nAnnoDoc, strSerieDoc, lNum, nRev, nCodvalu, bScorpo, strPrzBoll)
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
