Imports SytaVan.CLN__STD

Partial Public Class CLEMGDOCU
  ''' <summary>
  ''' The code typed in a row (of a document or an order) that is no article: when the suppliers' catalogue has it, its entry becomes one
  ''' (RicercaImportDaArtest); else the screen lets the operator choose an article beginning with it ("SELCODART:", FRM__ARTI;
  ''' its answer the event's RetValue). None: the row keeps its article, as 132 CLECRGSOF refuses it.
  ''' </summary>
  Public Overridable Function BeforeColUpdate_CORPO_ec_codart(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
    Try
      Dim strCodice As String = NTSCStr(e.ProposedValue).Trim.ToUpper
      ' Looked up in the table, not in the articles kept in memory, which would keep it as missing once made.
      Dim dttArt As New DataTable
      If strCodice = "" OrElse bInIncollaRiga OrElse (ocldBase.ValCodiceDb(strCodice, strDittaCorrente, "ARTICO", "S", "", dttArt, "", "", "") AndAlso dttArt.Rows.Count > 0) Then Return True
      Dim strArt As String = ""
      Dim dttArtest As New DataTable
      oCldDocu.GetArticoFromArttest(strDittaCorrente, strCodice, dttArtest)
      If dttArtest.Rows.Count > 0 Then
        RicercaImportDaArtest(strCodice, strArt)
      Else
        Dim eSel As New NTSEventArgs("SELCODART:", strCodice)
        ThrowRemoteEvent(eSel)
        strArt = NTSCStr(eSel.RetValue).Trim
      End If
      If strArt = "" OrElse GetMemDttArti(strArt).Rows.Count = 0 Then
        e.ProposedValue = e.Row("ec_codart")
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222092812500, "Codice Articolo inserito non presente in archivio")))
        Return False
      End If
      e.ProposedValue = strArt
      Return True
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Function

  ''' <summary>
  ''' The article of the suppliers' catalogue (artest) with code strCodArtf, made as 132 CLECRGSOF's RicercaImportDaArtest does
  ''' (the operator allowed, asked, the company's block checked); of several suppliers or brands, the one the screen chooses
  ''' ("SelCatForn" and the code, FRMMGCACL: bCaclAnnullato, lCaclForn, nCaclCodmarc). strArtImport the article made.
  ''' </summary>
  Public Overridable Function RicercaImportDaArtest(ByVal strCodArtf As String, ByRef strArtImport As String) As Boolean
    Dim dttArtest As New DataTable
    Dim strMsg As String = ""
    Dim strRet As String = ""
    Try
      If Not oCldDocu.GetArticoFromArttest(strDittaCorrente, strCodArtf, dttArtest) OrElse dttArtest.Rows.Count = 0 Then Return False
      If Not CBool(oCldDocu.GetSettingBusDitt(strDittaCorrente, "OPZIONIUT", ".", ".", "OperatoreAbilCreazArticoli", "-1", " ", "-1")) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129949556238458210, "Attenzione!" & vbCrLf & "L'utente '" & oApp.User.Nome & "'" & vbCrLf &
                                                      "non è abilitato all'mportazione/creazione degli articoli da catalogo fornitori." & vbCrLf & "Operazione annullata.")))
        Return False
      End If
      Dim oEvent As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128578259597343750, "Vuoi importare l'articolo |" & strCodArtf & "| dal catalogo fornitori in anagrafica articoli?"))
      ThrowRemoteEvent(oEvent)
      If oEvent.RetValue = "NO" Then Return False
      If Not CType(oCleComm, CLELBMENU).TestPreImportaArticoDaArtest(strDittaCorrente, strMsg) Then
        ThrowRemoteEvent(New NTSEventArgs("", strMsg))
        Return False
      End If
      Dim dtrAe As DataRow = dttArtest.Rows(0)
      If dttArtest.Rows.Count > 1 Then
        bCaclAnnullato = True
        ThrowRemoteEvent(New NTSEventArgs("SelCatForn" & strCodArtf, ""))
        If bCaclAnnullato Then Return False
        Dim dtrScelta() As DataRow = dttArtest.Select("ae_forn = " & lCaclForn & " AND ae_codmarc = " & nCaclCodmarc)
        If dtrScelta.Length = 0 Then Return False
        dtrAe = dtrScelta(0)
      End If
      If Not CType(oCleComm, CLELBMENU).CreaArticoDaArtest(strDittaCorrente, NTSCStr(dtrAe!ae_codartf), NTSCStr(dtrAe!ae_forn), NTSCStr(dtrAe!ae_codmarc), strRet, strMsg) Then
        ThrowRemoteEvent(New NTSEventArgs("", strMsg))
        Return False
      End If
      strArtImport = strRet
      Return True
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Function
End Class
