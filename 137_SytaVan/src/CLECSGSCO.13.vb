' Fills the price, the six discounts and the two agent commissions of a row whenever a column
' change calls for it, using the NNRINNOVI row whose nnr_rinnid equals nIdRin and row 0 of
' NNCONTRAS as shared context. SettaCondCommerciali is the entry point: each requested part either
' runs an older routine such as SettaProvv, or is left to the combined search. That search runs in
' four steps: TestPreElabora may narrow the flags, InizializzaDati fills an NTSCondCommerciali
' input, CercaCondCommerciali on the menu object runs the search, and SettaValori copies the
' outputs back into the row. Every method catches its own errors and either throws an NTSException
' or raises a remote event. In the second case a function falls through and returns False.
Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Math
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLV__FORMAT
Imports SytaVan.CLN_SQL
Imports SytaVan.CLN__STR


Partial Public Class CLECSGSCO
  Inherits CLE__BASE


  ''' <summary>
  ''' Sets nnr_provv and nnr_provv2 separately through CercaProvv on the menu object. It returns
  ''' False when bGestPrezzoUnCanone is off, the article code is empty or the article's ar_tipokit
  ''' is "A". Otherwise it returns True, even if neither agent lookup succeeds. When bProposed is
  ''' set, the code comes from the value being proposed for the changing column, which the row does
  ''' not hold yet.
  ''' </summary>
  Public Overridable Function SettaProvv(ByVal e As DataColumnChangeEventArgs _
                                         , ByVal bProposed As Boolean _
                                         ) As Boolean
    Dim oTb As New DataTable
    Dim strStart_Date As String = ""
    Dim nClaProv_Ar As Integer
    Dim nClaProv_An As Integer
    Dim oCodart As String

    Try

      If bProposed Then
        oCodart = e.ProposedValue.ToString
      Else
        oCodart = NTSCStr(e.Row("nnr_cartcanas"))
      End If

      If bGestPrezzoUnCanone = False OrElse _
         oCodart = "" _
      Then
        Return False
      End If

      ' If the article is not found, the article commission class stays 0 and the lookup still
      ' goes on. oTb is then reused for the account lookup.
      If oCldGsco.ValCodiceDb(oCodart, strDittaCorrente, "ARTICO", "S", "", oTb, "", "", "") Then

        If NTSCStr(oTb.Rows(0)("ar_tipokit")) = "A" Then
          Return False
        End If

        nClaProv_Ar = NTSCInt(oTb.Rows(0)("ar_claprov"))

      End If

      ' The account is read from row 0 of NNCONTRAS, so an empty table ends in the catch block.
      If oCldGsco.ValCodiceDb(NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_conto")), strDittaCorrente, "ANAGRA", "S", "", oTb, "", "", "") Then
        nClaProv_An = NTSCInt(oTb.Rows(0)("an_claprov"))
      End If

      Dim nCodAge1 As Integer = 0
      Dim nCodAge2 As Integer = 0
      Dim i As Integer

      ' Only the first NNRINNOVI row matching nIdRin counts. With no match, both agent codes stay
      ' 0 and no commission is written.
      For i = 0 To dsShared.Tables("NNRINNOVI").Rows.Count - 1
        If NTSCInt(dsShared.Tables("NNRINNOVI").Rows(i)("nnr_rinnid")) = nIdRin Then
          nCodAge1 = NTSCInt(dsShared.Tables("NNRINNOVI").Rows(i)("nnr_codcage"))
          nCodAge2 = NTSCInt(dsShared.Tables("NNRINNOVI").Rows(i)("nnr_codcage2"))
          Exit For
        End If
      Next

      ' The same row is scanned again for nnr_datadec, only when some agent exists. That date is
      ' passed to the lookup in place of a document date.
      If Not nCodAge1 = 0 Or Not nCodAge2 = 0 Then
        For i = 0 To dsShared.Tables("NNRINNOVI").Rows.Count - 1
          If NTSCInt(dsShared.Tables("NNRINNOVI").Rows(i)("nnr_rinnid")) = nIdRin Then
            strStart_Date = NTSCStr(dsShared.Tables("NNRINNOVI").Rows(i)("nnr_datadec"))
            Exit For
          End If
        Next
      End If

      Dim dProvv As Decimal

      ' The two agents get identical lookups except for the agent code. A column is overwritten
      ' only when CercaProvv returns True, otherwise its old value stays.
      If Not nCodAge1 = 0 Then
        dProvv = 0
        If CType(oCleComm, CLELBMENU).CercaProvv(strDittaCorrente, oCodart, _
                            NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_conto")), _
                            nClaProv_Ar, _
                            nClaProv_An, _
                            "P", _
                            True, _
                            0, _
                            NTSCDate(strStart_Date), _
                            nCodAge1, _
                            NTSCDec(e.Row("nnr_scont1")), _
                            NTSCDec(e.Row("nnr_scont2")), _
                            NTSCDec(e.Row("nnr_scont3")), _
                            NTSCDec(e.Row("nnr_scont4")), _
                            NTSCDec(e.Row("nnr_scont5")), _
                            NTSCDec(e.Row("nnr_scont6")), _
                            0, 0, _
                            NTSCDec(e.Row("nnr_prezzoun")), _
                            "", _
                            NTSCDec(e.Row("nnr_quant")), _
                            dProvv, "", 0, 0, "") Then
          e.Row("nnr_provv") = dProvv
        End If
      End If


      If Not nCodAge2 = 0 Then
        ' dProvv is reset so that the second call starts from zero, as the first did, rather than
        ' from the first agent's result.
        dProvv = 0
        If CType(oCleComm, CLELBMENU).CercaProvv(strDittaCorrente, oCodart, _
                            NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_conto")), _
                            nClaProv_Ar, _
                            nClaProv_An, _
                            "P", _
                            True, _
                            0, _
                            NTSCDate(strStart_Date), _
                            nCodAge2, _
                            NTSCDec(e.Row("nnr_scont1")), _
                            NTSCDec(e.Row("nnr_scont2")), _
                            NTSCDec(e.Row("nnr_scont3")), _
                            NTSCDec(e.Row("nnr_scont4")), _
                            NTSCDec(e.Row("nnr_scont5")), _
                            NTSCDec(e.Row("nnr_scont6")), _
                            0, 0, _
                            NTSCDec(e.Row("nnr_prezzoun")), _
                            "", _
                            NTSCDec(e.Row("nnr_quant")), _
                            dProvv, "", 0, 0, "") Then
          e.Row("nnr_provv2") = dProvv
        End If

      End If

      ' True means the preconditions held, not that any value was written.
      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      End If
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End Try

  End Function


  ''' <summary>
  ''' Each flag asks for one of price, discounts or commissions. Flags handled by an older routine
  ''' are cleared, and only the remaining ones reach the combined search.
  ''' </summary>
  Public Overridable Function SettaCondCommerciali(ByVal bSettaPrezzo As Boolean _
                                                   , ByVal bSettaSconti As Boolean _
                                                   , ByVal bSettaProvv As Boolean _
                                                   , ByVal e As DataColumnChangeEventArgs _
                                                   , ByVal bProposed As Boolean _
                                                  ) As Boolean

    Dim oTb As New DataTable
    Dim oCodart As String
    Dim oCondCommerciali As NTSCondCommerciali

    Try

      ' Each part uses the old routine when this class or the menu asks for it. That part is then
      ' switched off for the new search below, so its values are kept.
      If (bSettaPrezzo AndAlso (bUsaVecchiaSettaPrezzo OrElse CType(oCleComm, CLELBMENU).bUsaVecchiaCercaPrezzo)) Then
        SettaPrezzo(e, bProposed)
        bSettaPrezzo = False
      End If

      If (bSettaSconti AndAlso (bUsaVecchiaSettaSconti OrElse CType(oCleComm, CLELBMENU).bUsaVecchiaCercaSconti)) Then
        SettaSconti(e, bProposed)
        bSettaSconti = False
      End If

      If (bSettaProvv AndAlso (bUsaVecchiaSettaProvvigioni OrElse CType(oCleComm, CLELBMENU).bUsaVecchiaCercaProvvigioni)) Then
        SettaProvv(e, bProposed)
        bSettaProvv = False
      End If

      ' The article code is taken the same way as in SettaProvv.
      If bProposed Then
        oCodart = e.ProposedValue.ToString
      Else
        oCodart = NTSCStr(e.Row("nnr_cartcanas"))
      End If

      ' The lookup result is not checked. If oTb has no rows, TestPreElabora returns False before
      ' oTb.Rows(0) is read below.
      oCldGsco.ValCodiceDb(oCodart, strDittaCorrente, "ARTICO", "S", "", oTb, "", "", "")

      ' The flags are passed ByRef, so TestPreElabora can clear some of them. Later
      ' InizializzaDati can also clear bSettaProvv, and the cleared values decide what the search
      ' computes.
      If Not SettaCondCommerciali_TestPreElabora(bSettaPrezzo, bSettaSconti, bSettaProvv, e, oTb) Then
        Return False
      End If

      oCondCommerciali = IstanziaNTSCondCommerciali()

      SettaCondCommerciali_InizializzaDati(bSettaPrezzo, bSettaSconti, bSettaProvv _
                                          , oCondCommerciali, oTb.Rows(0), e.Row)

      ' SettaValori then reads the Output parts of this same object.
      CType(oCleComm, CLELBMENU).CercaCondCommerciali(oCondCommerciali)

      SettaCondCommerciali_SettaValori(oCondCommerciali, e)

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      End If
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End Try

  End Function


  ''' <summary>
  ''' Decides whether the combined search is worth running and may clear flags. If the matching
  ''' NNRINNOVI row has nnr_tpdetcan "S", price and discounts are dropped but commissions stay. For
  ''' example, with all three requested and "S" set, only commissions remain and it returns True.
  ''' With only price and discounts requested, it returns False. The flags stay changed in the
  ''' caller even when False is returned.
  ''' </summary>
  Public Overridable Function SettaCondCommerciali_TestPreElabora(ByRef bSettaPrezzo As Boolean _
                                                                  , ByRef bSettaSconti As Boolean _
                                                                  , ByRef bSettaProvv As Boolean _
                                                                  , ByVal e As DataColumnChangeEventArgs _
                                                                  , ByVal dttArtico As DataTable _
                                                                 ) As Boolean
    Try

      If bGestPrezzoUnCanone = False OrElse _
         dttArtico.Rows.Count = 0 _
      Then
        Return False
      End If

      For Each oRigaRin As DataRow In dsShared.Tables("NNRINNOVI").Rows
        If (NTSCInt(oRigaRin("nnr_rinnid")) = nIdRin AndAlso _
            NTSCStr(oRigaRin("nnr_tpdetcan")) = "S") _
        Then
          bSettaPrezzo = False
          bSettaSconti = False
          Exit For
        End If
      Next

      ' A kit article of type "A" gets none of the values, the same rule SettaProvv applies.
      If NTSCStr(dttArtico.Rows(0)("ar_tipokit")) = "A" Then
        Return False
      End If

      If bSettaPrezzo = False AndAlso _
         bSettaSconti = False AndAlso _
         bSettaProvv = False _
      Then
        Return False
      End If

      Return True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      End If
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End Try

  End Function


  ''' <summary>
  ''' Builds the search input from the article row, the NNCONTRAS account and the matching NNRINNOVI
  ''' row. It also turns commissions off when there is no agent to compute them for.
  ''' </summary>
  Public Overridable Sub SettaCondCommerciali_InizializzaDati(ByRef bSettaPrezzo As Boolean _
                                                              , ByRef bSettaSconti As Boolean _
                                                              , ByRef bSettaProvv As Boolean _
                                                              , ByVal oCondCommerciali As NTSCondCommerciali _
                                                              , ByVal dtrArtico As DataRow _
                                                              , ByVal dtrCurrentRow As DataRow _
                                                             )
    Dim oTbAnagra As New DataTable
    Dim nListino As Integer = 0
    Dim nFase As Integer = 0
    Dim nClaScon_Ar As Integer = 0
    Dim nClaScon_An As Integer = 0
    Dim nClaProv_Ar As Integer = 0
    Dim nClaProv_An As Integer = 0
    Dim nCodAge1 As Integer = 0
    Dim nCodAge2 As Integer = 0
    Dim dtStart_Date As DateTime

    Try

      nFase = NTSCInt(dtrArtico("ar_ultfase"))

      nClaScon_Ar = NTSCInt(dtrArtico("ar_clascon"))
      nClaProv_Ar = NTSCInt(dtrArtico("ar_claprov"))

      ' If the account is not found, the customer discount and commission classes and nListino all
      ' stay 0.
      If oCldGsco.ValCodiceDb(NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_conto")), strDittaCorrente, "ANAGRA", "S", "", oTbAnagra, "", "", "") Then
        nClaScon_An = NTSCInt(oTbAnagra.Rows(0)("an_clascon"))
        nClaProv_An = NTSCInt(oTbAnagra.Rows(0)("an_claprov"))
        ' The price list depends on both the account and nnc_coddest.
        nListino = CType(oCleComm, CLELBMENU).RitornaListinoDaAnagraDestdiv(strDittaCorrente _
                                                          , NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_conto")) _
                                                          , NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_coddest")) _
                                                         )
      End If

      ' With no matching row, dtStart_Date keeps the DateTime default value and both agent codes
      ' stay 0.
      For Each oRigaRin As DataRow In dsShared.Tables("NNRINNOVI").Rows
        If NTSCInt(oRigaRin("nnr_rinnid")) = nIdRin Then
          dtStart_Date = NTSCDate(oRigaRin("nnr_datadec"))
          nCodAge1 = NTSCInt(oRigaRin("nnr_codcage"))
          nCodAge2 = NTSCInt(oRigaRin("nnr_codcage2"))
          Exit For
        End If
      Next

      ' Both agents 0 clears bSettaProvv, so SettaValori will not overwrite nnr_provv and
      ' nnr_provv2.
      If nCodAge1 = 0 AndAlso nCodAge2 = 0 Then
        bSettaProvv = False
      End If

      With oCondCommerciali
        .bCalcolaPrezzo = bSettaPrezzo
        .bCalcolaSconti = bSettaSconti
        .bCalcolaProvvigioni = bSettaProvv

        With .Input
          .strDitta = strDittaCorrente
          .strCodart = NTSCStr(dtrArtico("ar_codart"))
          .lConto = NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_conto"))
          .lDestdiv = NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_coddest"))

          .nListino = nListino
          .nFase = nFase
          .strTipoval = "P"
          ' The row's current discounts and price are passed in as input, so parts that are not
          ' being recalculated can still be used by the search.
          .bConspromo = True

          .dtDatdoc = dtStart_Date

          .dQuant = NTSCDec(dtrCurrentRow("nnr_quant"))

          .nClscar = nClaScon_Ar
          .nClscan = nClaScon_An
          .nClprar = nClaProv_Ar
          .nClpran = nClaProv_An

          .nCodage1 = nCodAge1
          .nCodage2 = nCodAge2

          .dSconto1 = NTSCDec(dtrCurrentRow("nnr_scont1"))
          .dSconto2 = NTSCDec(dtrCurrentRow("nnr_scont2"))
          .dSconto3 = NTSCDec(dtrCurrentRow("nnr_scont3"))
          .dSconto4 = NTSCDec(dtrCurrentRow("nnr_scont4"))
          .dSconto5 = NTSCDec(dtrCurrentRow("nnr_scont5"))
          .dSconto6 = NTSCDec(dtrCurrentRow("nnr_scont6"))

          .dPrezzo = NTSCDec(dtrCurrentRow("nnr_prezzoun"))

          ' nnc_durata selects the divisor: "A" 1, "S" 2, "Q" 3, "T" 4, "B" 6, "M" 12, so "T"
          ' gives 4. Any other value leaves dDivisorePrezzo unchanged in the object.
          Select Case NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0)("nnc_durata"))
            Case "A"
              .dDivisorePrezzo = 1
            Case "S"
              .dDivisorePrezzo = 2
            Case "Q"
              .dDivisorePrezzo = 3
            Case "T"
              .dDivisorePrezzo = 4
            Case "B"
              .dDivisorePrezzo = 6
            Case "M"
              .dDivisorePrezzo = 12
          End Select

        End With

      End With

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      End If
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End Try

  End Sub


  ''' <summary>
  ''' Writes back only the parts whose flag stayed on. The price is rounded, while discounts and
  ''' commissions are copied as the search returned them.
  ''' </summary>
  Public Overridable Sub SettaCondCommerciali_SettaValori(ByVal oCondCommerciali As NTSCondCommerciali _
                                                          , ByVal e As DataColumnChangeEventArgs _
                                                         )

    Try

      If oCondCommerciali.bCalcolaPrezzo Then
        ' The price is rounded with ArrDbl to the number of decimals TrovaNdec(0) returns.
        e.Row("nnr_prezzoun") = ArrDbl(oCondCommerciali.OutputPrezzo.dPrezzo, oCldGsco.TrovaNdec(0))
      End If

      If oCondCommerciali.bCalcolaSconti Then
        With oCondCommerciali
          e.Row("nnr_scont1") = .OutputSconti.dSconto1
          e.Row("nnr_scont2") = .OutputSconti.dSconto2
          e.Row("nnr_scont3") = .OutputSconti.dSconto3
          e.Row("nnr_scont4") = .OutputSconti.dSconto4
          e.Row("nnr_scont5") = .OutputSconti.dSconto5
          e.Row("nnr_scont6") = .OutputSconti.dSconto6
        End With
      End If

      If oCondCommerciali.bCalcolaProvvigioni Then
        ' Both commissions are written together, so an agent with code 0 receives whatever the
        ' search produced for that slot.
        e.Row("nnr_provv") = oCondCommerciali.OutputProvvAgente1.dProvv
        e.Row("nnr_provv2") = oCondCommerciali.OutputProvvAgente2.dProvv
      End If

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      End If
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End Try

  End Sub


  ''' <summary>
  ''' Forwards to the five-argument overload with False as the last argument. A handled error makes
  ''' this overload return False.
  ''' </summary>
  Public Overridable Function CalcolaCanoneRiga(ByVal e As DataColumnChangeEventArgs _
                                                , ByVal bProposed As Boolean _
                                                , ByVal nProposedSconti As Integer _
                                                , ByVal bNnr_prezzoun As Boolean _
                                               ) As Boolean

    Try
      Return CalcolaCanoneRiga(e, bProposed, nProposedSconti, bNnr_prezzoun, False)
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      End If
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End Try

  End Function


End Class
