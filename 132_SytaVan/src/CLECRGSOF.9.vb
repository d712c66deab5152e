' Fills a document row's commercial conditions (net price, list price and six discount
' percentages) from the header table dttET and the row's own fields. SettaCondCommerciali is the
' entry point: it may hand the price or the discounts to the older SettaPrezzo or SettaSconti
' routines, then checks the row, gets or empties the shared oCondCommerciali object, fills its
' Input through the two PreparaDati methods, runs one CercaCondCommerciali search and writes the
' outputs back to the row. TrovaPrezzoListino reuses that same object for a second search, so it
' must run after the writers. Every method reads the header from dttET.Rows(0), so that row must
' exist. Each method either throws NTSException or raises a remote event on error, as
' GestErrorCallThrow decides.
Imports SytaVan.CLN__STD

Partial Public Class CLECRGSOF
    Inherits CLE__BASN

    ''' <summary>
    ''' Older discount path: asks CercaSconti for the six discounts of the row's article and
    ''' customer and copies them into ec_scont1..6. dtrEC is ByRef, but only its items are changed.
    ''' </summary>
    Public Overridable Sub SettaSconti(ByRef dtrEC As DataRow, ByVal nClascon As Integer, ByVal nClscan As Integer)
      Dim nsconto1 As Decimal = 0
      Dim nsconto2 As Decimal = 0
      Dim nsconto3 As Decimal = 0
      Dim nsconto4 As Decimal = 0
      Dim nsconto5 As Decimal = 0
      Dim nsconto6 As Decimal = 0
      Dim nNumProm As Integer = 0
      ' The article code is read before the Try, so an error reading ec_codart is not caught by
      ' the handler below.
      Dim strCodart As String = NTSCStr(dtrEC.Item("ec_codart"))

      Try
        ' Rows with ec_flkit "A" keep their discounts untouched.
        If dtrEC.Item("ec_flkit").ToString = "A" Then Exit Sub

        If strCodart.Trim = "" Then Exit Sub
        ' An existing row is only re-read when a forced discount read, an article validation or a
        ' line recalculation is in progress; new (Added) rows are always processed.
        If dtrEC.RowState <> DataRowState.Added AndAlso Not bForzaLetturaScontiQta AndAlso (Not bInValidazCodart And Not bRicalcolaValoriRiga) Then Exit Sub

        ' The six discount variables are read back after the call, so they carry its results. When
        ' the search returns False, the row keeps its previous discounts.
        If oCleComm.CercaSconti(strDittaCorrente, _
                                strCodart, _
                                NTSCInt(dttET.Rows(0).Item("et_conto")), _
                                nClascon, _
                                nClscan, _
                                "P", True, 0, _
                                NTSCDate(dttET.Rows(0).Item("et_datdoc")), _
                                NTSCDec(dtrEC.Item("ec_quant")), _
                                nsconto1, _
                                nsconto2, _
                                nsconto3, _
                                nsconto4, _
                                nsconto5, _
                                nsconto6, _
                                nNumProm, _
                                NTSCStr(dtrEC.Item("ec_flprznet")), _
                                Date.MinValue, Date.MinValue, _
                                nScperqta, 0, 9999999999D, "", " ", _
                                NTSCInt(dttET.Rows(0).Item("et_listino")) _
                               ) Then
              dtrEC.Item("ec_scont1") = nsconto1
              dtrEC.Item("ec_scont2") = nsconto2
              dtrEC.Item("ec_scont3") = nsconto3
              dtrEC.Item("ec_scont4") = nsconto4
              dtrEC.Item("ec_scont5") = nsconto5
              dtrEC.Item("ec_scont6") = nsconto6
      End If

        ' Setting nScperqta to 2 here is repeated in Finally, so the forced value is applied even
        ' when the search throws.
        If bForzaLetturaScontiQta Then nScperqta = 2

      Catch ex As Exception
        If GestErrorCallThrow() Then
          Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
          ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If
      Finally
        If bForzaLetturaScontiQta Then nScperqta = 2
      End Try

    End Sub
    ''' <summary>
    ''' Sets price and/or discounts of a row. Whatever the old routines handle is cleared from the
    ''' flags, so the new engine only computes what is left. For example, with both flags True and
    ''' bUsaVecchiaSettaSconti True, SettaSconti writes the discounts and the engine is asked only
    ''' for the price.
    ''' </summary>
    Public Overridable Sub SettaCondCommerciali(ByVal bSettaPrezzo As Boolean, ByVal bSettaSconti As Boolean, ByVal dtrEC As DataRow, ByVal nClascon As Integer, ByVal nClscan As Integer)

      Dim nCodtpro As Integer = 0
      Dim strErr As String = ""

      Try

        If bSettaPrezzo AndAlso (bUsaVecchiaSettaPrezzo OrElse oCleComm.bUsaVecchiaCercaPrezzo) Then
          SettaPrezzo(dtrEC, NTSCStr(dtrEC.Item("ec_codart")), strVisMemList1, nVisMemNumList)
          bSettaPrezzo = False
        End If
        If bSettaSconti AndAlso (bUsaVecchiaSettaSconti OrElse oCleComm.bUsaVecchiaCercaSconti) Then
          SettaSconti(dtrEC, nClascon, nClscan)
          bSettaSconti = False
        End If
        ' Nothing is left for the engine when both parts went to the old routines or were not
        ' requested.
        If Not bSettaPrezzo AndAlso Not bSettaSconti Then Exit Sub

        nCodtpro = NTSCInt(dtrEC.Item("ec_codtpro"))

        ' Passed ByRef: the test can switch off price or discounts for an existing row, and
        ' returning False ends the whole operation.
        If Not SettaCondCommerciali_TestPreElabora(dtrEC, bSettaPrezzo, bSettaSconti) Then Exit Sub

        If Not SettaCondCommerciali_IstanziaNTSCondCommerciali() Then Exit Sub
        '-- Preparo i Dati della condizioneCommerciali
        SettaCondCommerciali_PreparaDatiPrezzo(bSettaPrezzo, dtrEC, nCodtpro)
        ' Both preparers write into the same Input; fields they share, such as article, customer
        ' and date, get the same values from either.
        SettaCondCommerciali_PreparaDatiSconti(bSettaSconti, dtrEC, nClascon, nClscan, nCodtpro)
        '-- Effettuo La Ricerca di PREZZI e SCONTI
        oCleComm.CercaCondCommerciali(oCondCommerciali)
        ' The error text is only read from the price output. It is raised as a remote event but
        ' does not stop the write-back steps below.
        strErr = oCondCommerciali.OutputPrezzo.strErr
        If strErr <> "" Then
          ThrowRemoteEvent(New SytaVan.NTSEventArgs("", strErr))
        End If
        '-- Gestione Output
        SettaCondCommerciali_ScriviPrezzo(bSettaPrezzo, dtrEC)
        SettaCondCommerciali_ScriviSconti(bSettaSconti, dtrEC)
        ' Must stay last: it empties and reuses oCondCommerciali, so the outputs used by the two
        ' writers above would be lost if it ran first.
        SettaCondCommerciali_TrovaPrezzoListino(bSettaPrezzo, dtrEC, nCodtpro)

      Catch ex As Exception
        If GestErrorCallThrow() Then
          Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
          ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If
      End Try

    End Sub
    ''' <summary>
    ''' Decides which parts may still be computed and returns True only if at least one is left.
    ''' When an error is reported as a remote event, the function ends without a Return and so
    ''' yields False, which stops the caller.
    ''' </summary>
    Public Overridable Function SettaCondCommerciali_TestPreElabora(ByVal dtrEc As DataRow, _
                                                                    ByRef bSettaPrezzo As Boolean, _
                                                                    ByRef bSettaSconti As Boolean _
                                                                   ) As Boolean

      Dim strCodart As String = ""
      Dim strTipoRk As String = ""

      Try

        strCodart = NTSCStr(dtrEc("ec_codart"))
        strTipoRk = NTSCStr(dtrEc("ec_tipork"))

        '-- Codice Articolo vuoto
        If strCodart.Trim = "" Then Return False
        '-- Kit
        If NTSCStr(dtrEc("ec_flkit")) = "A" Then Return False

        ' For a row already stored and not being validated or recalculated, each part survives
        ' only if its own force flag (prices or discounts by quantity) is set.
        If dtrEc.RowState <> DataRowState.Added AndAlso (Not bInValidazCodart AndAlso Not bRicalcolaValoriRiga) Then
          If Not bForzaLetturaPrezziQta Then bSettaPrezzo = False
          If Not bForzaLetturaScontiQta Then bSettaSconti = False
        End If

        If Not bSettaPrezzo AndAlso Not bSettaSconti Then Return False

        Return True

      Catch ex As Exception
        If GestErrorCallThrow() Then
          Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
          ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If
      End Try

    End Function
    ''' <summary>
    ''' Returns a ready oCondCommerciali. An existing instance is kept and only emptied with
    ''' SvuotaDati, so its inputs and outputs from an earlier search do not leak into the next one.
    ''' </summary>
    Public Overridable Function SettaCondCommerciali_IstanziaNTSCondCommerciali() As Boolean

      Dim oTmp As Object = Nothing
      Dim strErr As String = ""

      Try

        '-- Istanzio Oggetto
        If Not oCondCommerciali Is Nothing Then
          oCondCommerciali.SvuotaDati()
          Return True
        End If

        strErr = ""
        oTmp = Nothing
        ' The class is created at run time from the BECRGSOF component through NTSIstanziaDll; a
        ' False result carries its message in strErr, which is wrapped into the exception.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BECRGSOF", "BN__STD.NTSCondCommerciali", oTmp, strErr, False, "", "") Then
          Throw New NTSException(oApp.Tr(Me, 127791222114531250, "ERRORE in fase di creazione Entity:" & ControlChars.CrLf & "|" & strErr & "|"))
        End If
        ' The object is stored in the shared field, so later calls take the reuse branch above.
        oCondCommerciali = CType(oTmp, NTSCondCommerciali)

        Return True

      Catch ex As Exception
        If GestErrorCallThrow() Then
          Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
          ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If
      End Try

    End Function
    ''' <summary>
    ''' Loads the price-search input from the row (article, phase, packages, quantity, units of
    ''' measure, net-price flag) and from the header (date, currency, price list, customer,
    ''' destination), plus the promotion code.
    ''' </summary>
    Public Overridable Sub SettaCondCommerciali_PreparaDatiPrezzo(ByVal bSettaPrezzo As Boolean, ByVal dtrEc As DataRow, ByVal nCodtpro As Integer)

      Dim strTipor As String

      Try

        If Not bSettaPrezzo Then Exit Sub

        strTipor = NTSCStr(dtrEc.Item("ec_tipork"))

        With oCondCommerciali
          .bCalcolaPrezzo = True

          With .Input
            .strDitta = strDittaCorrente
            .strTipoRk = strTipor
            .strCodart = NTSCStr(dtrEc.Item("ec_codart"))
            .nFase = NTSCInt(dtrEc.Item("ec_fase"))
            .dColli = NTSCDec(dtrEc.Item("ec_colli"))
            .dQuant = NTSCDec(dtrEc.Item("ec_quant"))
            ' The type value "P" and promotions switched on are fixed for every price search here,
            ' as in the older SettaSconti call.
            .strTipoval = "P"
            .bConspromo = True
            .dtDatdoc = NTSCDate(dttET.Rows(0).Item("et_datdoc"))
            .nCodvalu = NTSCInt(dttET.Rows(0).Item("et_valuta"))
            .bNoPrelist = False
            .strUnmis = NTSCStr(dtrEc.Item("ec_unmis"))
            .strUmp = NTSCStr(dtrEc.Item("ec_ump"))
            .bGestionePrezzi = bGestionePrezzi
            .bConsideraPrezziUnmis = True
            .nListino = NTSCInt(dttET.Rows(0).Item("et_listino"))
            .strPrzNet = NTSCStr(dtrEc.Item("ec_flprznet"))
            .lConto = NTSCInt(dttET.Rows(0).Item("et_conto"))
            .lDestdiv = NTSCInt(dttET.Rows(0).Item("et_coddest"))
            .nCodpromo = nCodtpro
            ' bPrezziPerUnmis is only set when ec_umprz is "S"; otherwise it keeps the value of
            ' the freshly emptied or created object.
            If NTSCStr(dtrEc.Item("ec_umprz")) = "S" Then .bPrezziPerUnmis = True
          End With

        End With

      Catch ex As Exception
        If GestErrorCallThrow() Then
          Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
          ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If
      End Try
    End Sub
    ''' <summary>
    ''' Loads the discount-search input. Unlike the price input, it carries the two class codes from
    ''' the caller (nClascon goes into nClscar) and has no phase or price-management settings.
    ''' </summary>
    Public Overridable Sub SettaCondCommerciali_PreparaDatiSconti(ByVal bSettaSconti As Boolean, ByVal dtrEc As DataRow, ByVal nClascon As Integer, ByVal nClscan As Integer, ByVal nCodtpro As Integer)

      Try
        If Not bSettaSconti Then Exit Sub

        With oCondCommerciali
          .bCalcolaSconti = True

          With .Input
            .strDitta = strDittaCorrente
            .strTipoRk = NTSCStr(dtrEc.Item("ec_tipork"))
            .strCodart = NTSCStr(dtrEc.Item("ec_codart"))
            .lConto = NTSCInt(dttET.Rows(0).Item("et_conto"))
            .lDestdiv = NTSCInt(dttET.Rows(0).Item("et_coddest"))
            .nCodvalu = NTSCInt(dttET.Rows(0).Item("et_valuta"))
            .nClscar = nClascon
            .nClscan = nClscan
            .strTipoval = "P"
            .bConspromo = True
            .nCodpromo = nCodtpro
            .dtDatdoc = NTSCDate(dttET.Rows(0).Item("et_datdoc"))
            .dColli = NTSCDec(dtrEc.Item("ec_colli"))
            .dQuant = NTSCDec(dtrEc.Item("ec_quant"))
            .strPrzNet = NTSCStr(dtrEc.Item("ec_flprznet"))
            .nListino = NTSCInt(dttET.Rows(0).Item("et_listino"))
            .strUnmis = NTSCStr(dtrEc.Item("ec_unmis"))
            .strUmp = NTSCStr(dtrEc.Item("ec_ump"))
          End With

        End With

      Catch ex As Exception
        If GestErrorCallThrow() Then
          Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
          ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If
      End Try

    End Sub
    ''' <summary>
    ''' Writes the found price into the row. Which price column is filled depends on the header:
    ''' foreign currency, prices including VAT (et_scorpo "S"), or plain.
    ''' </summary>
    Public Overridable Sub SettaCondCommerciali_ScriviPrezzo(ByVal bSettaPrezzo As Boolean, ByVal dtrEC As DataRow)

      Dim ndPrezzoScorp As Decimal
      Dim ndIvaScorp As Decimal

      Try

        If Not bSettaPrezzo Then Exit Sub

        With oCondCommerciali
          ' The per-quantity setting comes from the search, but a forced quantity read overrides
          ' it with 2 at the end.
          nPrperqta = .OutputPrezzo.nPerqta
          dtrEC.Item("ec_prelist") = .OutputPrezzo.dPrelist
          ' A non-zero et_valuta means the search price is in document currency: it goes to
          ' ec_prezvalc, and ec_prezzo gets the amount converted with ConvImpValuta using the
          ' header date and exchange rate.
          If NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then
            dtrEC.Item("ec_prezvalc") = .OutputPrezzo.dPrezzo
            dtrEC.Item("ec_prezzo") = oCldGsof.ConvImpValuta(strDittaCorrente, True, .OutputPrezzo.dPrezzo, NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCDate(dttET.Rows(0).Item("et_datdoc")), NTSCDec(dttET.Rows(0).Item("et_cambio")), False)
          Else
            ' With et_scorpo "S" the found price includes VAT. It is kept in ec_preziva, and
            ' Scorporo, using the row's VAT code, splits it so ec_prezzo receives only the net
            ' part.
            If dttET.Rows(0).Item("et_scorpo").ToString = "S" Then
              dtrEC.Item("ec_preziva") = .OutputPrezzo.dPrezzo

              '--- Leva L'Iva
              ndPrezzoScorp = 0
              ndIvaScorp = 0
              oCldGsof.Scorporo(.OutputPrezzo.dPrezzo, NTSCInt(dtrEC.Item("ec_codiva")), ndPrezzoScorp, ndIvaScorp, oCldGsof.TrovaNdecSuPrzUn(0))
              dtrEC.Item("ec_prezzo") = ndPrezzoScorp

            Else
              dtrEC.Item("ec_prezzo") = .OutputPrezzo.dPrezzo
            End If
          End If
          dtrEC.Item("ec_flprznet") = .OutputPrezzo.strPrzNet
          ' Flagging the price as not modified marks the value as coming from the search rather
          ' than from the user.
          dtrEC.Item("ec_flprzmod") = "N"
          If bForzaLetturaPrezziQta Then nPrperqta = 2
        End With

      Catch ex As Exception
        If GestErrorCallThrow() Then
          Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
          ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If
      End Try

    End Sub

    ''' <summary>
    ''' Copies the six found discounts into the row and resets each matching "modified" flag to "N".
    ''' </summary>
    Public Overridable Sub SettaCondCommerciali_ScriviSconti(ByVal bSettaSconti As Boolean, ByVal dtrEC As DataRow)

      Try

        If Not bSettaSconti Then Exit Sub

        With oCondCommerciali
          dtrEC.Item("ec_scont1") = .OutputSconti.dSconto1
          dtrEC.Item("ec_scont2") = .OutputSconti.dSconto2
          dtrEC.Item("ec_scont3") = .OutputSconti.dSconto3
          dtrEC.Item("ec_scont4") = .OutputSconti.dSconto4
          dtrEC.Item("ec_scont5") = .OutputSconti.dSconto5
          dtrEC.Item("ec_scont6") = .OutputSconti.dSconto6
          dtrEC.Item("ec_flsc1mod") = "N"
          dtrEC.Item("ec_flsc2mod") = "N"
          dtrEC.Item("ec_flsc3mod") = "N"
          dtrEC.Item("ec_flsc4mod") = "N"
          dtrEC.Item("ec_flsc5mod") = "N"
          dtrEC.Item("ec_flsc6mod") = "N"
          ' The per-quantity discount setting follows the search result unless a forced quantity
          ' read is active, which fixes it to 2.
          If bForzaLetturaScontiQta Then nScperqta = 2 Else nScperqta = .OutputSconti.nPerqta
        End With

      Catch ex As Exception
        If GestErrorCallThrow() Then
          Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
          ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If
      End Try

    End Sub

    ''' <summary>
    ''' When strVisMemList1 is "S", runs a second price search on the price list nVisMemNumList and
    ''' stores its list price in ec_prelist. This overwrites the value set by ScriviPrezzo.
    ''' </summary>
    Public Overridable Sub SettaCondCommerciali_TrovaPrezzoListino(ByVal bSettaPrezzo As Boolean, ByVal dtrEc As DataRow, ByVal nCodtpro As Integer)

      Try

        If Not bSettaPrezzo Then Exit Sub

        If strVisMemList1 = "S" Then

          ' Reusing the instance empties it, which is why the price and discount outputs have to
          ' be written to the row before this point.
          If Not SettaCondCommerciali_IstanziaNTSCondCommerciali() Then Exit Sub
          With oCondCommerciali
            .bCalcolaPrezzo = True

            With .Input
              .strDitta = strDittaCorrente
              .strTipoRk = NTSCStr(dtrEc.Item("ec_tipork"))
              .strCodart = NTSCStr(dtrEc.Item("ec_codart"))
              .nFase = NTSCInt(dtrEc.Item("ec_fase"))
              .dColli = NTSCDec(dtrEc.Item("ec_colli"))
              .dQuant = NTSCDec(dtrEc.Item("ec_quant"))
              ' Customer and destination are not set here, unlike the main price search; the list
              ' number comes from nVisMemNumList instead of the header.
              .nListino = nVisMemNumList
              .strTipoval = "P"
              .bConspromo = True
              .dtDatdoc = NTSCDate(dttET.Rows(0).Item("et_datdoc"))
              .nCodvalu = NTSCInt(dttET.Rows(0).Item("et_valuta"))
              .bNoPrelist = False
              .strUnmis = NTSCStr(dtrEc.Item("ec_unmis"))
              .strUmp = NTSCStr(dtrEc.Item("ec_ump"))
              .bGestionePrezzi = bGestionePrezzi
              .bConsideraPrezziUnmis = True
              .nCodpromo = nCodtpro
              If NTSCStr(dtrEc.Item("ec_umprz")) = "S" Then .bPrezziPerUnmis = True
            End With

            oCleComm.CercaCondCommerciali(oCondCommerciali)
            With oCondCommerciali
              ' A zero list price falls back to the found price: with dPrelist 0 and dPrezzo
              ' 12.50, ec_prelist becomes 12.50.
              If .OutputPrezzo.dPrelist = 0 Then .OutputPrezzo.dPrelist = .OutputPrezzo.dPrezzo
              dtrEc.Item("ec_prelist") = .OutputPrezzo.dPrelist
            End With

          End With

        End If

      Catch ex As Exception
        If GestErrorCallThrow() Then
          Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
          ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If
      End Try

    End Sub
    ''' <summary>
    ''' Returns a new table filled by CaricaUmMis for the current company, or Nothing when an error
    ''' is reported as a remote event instead of thrown.
    ''' </summary>
    Public Overridable Function CaricaUnMis() As DataTable

      Dim dttUnMis As New DataTable

      Try

        oCldGsof.CaricaUmMis(strDittaCorrente, dttUnMis)
        Return dttUnMis

      Catch ex As Exception
        If GestErrorCallThrow() Then
          Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
          ThrowRemoteEvent(New SytaVan.NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
          Return Nothing
        End If
      End Try

    End Function

  End Class
