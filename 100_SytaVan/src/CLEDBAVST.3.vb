' Forwards production-advancement and posting work to the data-layer object oCldAvst and reads the
' options that drive it. Two methods pass a long list of movement values straight through to
' oCldAvst to insert document rows. LeggePeac reads the standard-cost list from TABPEAC, and
' SelezioneDati checks which work centres have rows to post and lets the user pick one. Prepara
' loads settings into its ByRef arguments and into the bNoMsgCongruenzaMagimp field. SelezioneDati
' shares the fields bSeceAnnullato, lSeceIITTTabcent and nSeceCodcent with whatever handles its
' "FORMSSECE:" event. Every method routes exceptions through GestError, and only the first Prepara
' overload never rethrows.
Imports SytaVan.CLN__STD
Imports SytaVan.CLA__DB
Imports SytaVan.CLN__APP

Partial Public Class CLEDBAVST
    Inherits CLE__BASN

    ''' <summary>
    ''' Passes every argument unchanged, in the same order, to the data-layer method of the same
    ''' name and returns its Boolean. Because the parameters are ByRef, any change the data-layer
    ''' call makes to arguments it also takes ByRef, such as the new lIIMmtransT, reaches the
    ''' caller.
    ''' </summary>
    Public Overridable Function RecodVersaInsertMotransT(ByRef strDitta As String, ByRef nMag1 As Integer, ByRef nMag2 As Integer, _
       ByRef nCau1 As Integer, ByRef dColli As Decimal, ByRef dQuant As Decimal, ByRef dPrezzo As Decimal, ByRef dScont1 As Decimal, _
       ByRef dScont2 As Decimal, ByRef dScont3 As Decimal, ByRef nCodiva As Integer, ByRef dPreziva As Decimal, ByRef dPrezvalc As Decimal, _
       ByRef dProvv1 As Decimal, ByRef strFlstat As String, ByRef dProvv2 As Decimal, ByRef dPrelist As Decimal, ByRef dMassaKg As Decimal, _
       ByRef dMassaUM2 As Decimal, ByRef dValstat As Decimal, ByRef strProorig As String, ByRef dmmValore As Decimal, ByRef dQtadisimp As Decimal, _
       ByRef dColdisimp As Decimal, ByRef dValdisimp As Decimal, ByRef dVProvv As Decimal, ByRef dVProvv2 As Decimal, ByRef dMmValorev As Decimal, _
       ByRef dScont4 As Decimal, ByRef dScont5 As Decimal, ByRef dScont6 As Decimal, ByRef lIIMotransY As Integer, ByRef dtrMovord As DataRow, _
       ByRef strSerieDoc As String, ByRef lNumT As Integer, ByRef lMmriga As Integer, ByRef lIIMmtransT As Integer) As Boolean
        Try
            RecodVersaInsertMotransT = oCldAvst.RecodVersaInsertMotransT(strDitta, nMag1, nMag2, nCau1, dColli, dQuant, dPrezzo, _
                                                                         dScont1, dScont2, dScont3, nCodiva, dPreziva, dPrezvalc, _
                                                                         dProvv1, strFlstat, dProvv2, dPrelist, dMassaKg, dMassaUM2, _
                                                                         dValstat, strProorig, dmmValore, dQtadisimp, dColdisimp, _
                                                                         dValdisimp, dVProvv, dVProvv2, dMmValorev, dScont4, dScont5, dScont6, _
                                                                         lIIMotransY, dtrMovord, strSerieDoc, lNumT, lMmriga, lIIMmtransT)
        Catch ex As System.Exception
            ' When GestErrorCallThrow is false, the error is only raised as a remote event and the
            ' function falls through returning False, the default Boolean, so callers must check
            ' the result.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same pass-through as the T variant, but it also carries lNumU, lMmrigaY and the T document's
    ''' lNumT and lMmriga, so the U rows can be linked to a T document already inserted.
    ''' </summary>
    Public Overridable Function RecodVersaInsertMotransU(ByRef strDitta As String, ByRef nMag1 As Integer, _
                                                         ByRef nMag2 As Integer, ByRef nCauscap As Integer, ByRef dColli As Decimal, _
                                                         ByRef dQuant As Decimal, ByRef dPrezzo As Decimal, ByRef dScont1 As Decimal, _
                                                         ByRef dScont2 As Decimal, ByRef dScont3 As Decimal, ByRef nCodiva As Integer, _
                                                         ByRef dPreziva As Decimal, ByRef dPrezvalc As Decimal, ByRef dProvv1 As Decimal, _
                                                         ByRef strFlstat As String, ByRef dProvv2 As Decimal, ByRef dPrelist As Decimal, _
                                                         ByRef dMassaKg As Decimal, ByRef dMassaUM2 As Decimal, ByRef dValstat As Decimal, _
                                                         ByRef strProorig As String, ByRef dmmValore As Decimal, ByRef dQtadisimp As Decimal, _
                                                         ByRef dColdisimp As Decimal, ByRef dValdisimp As Decimal, ByRef dVProvv As Decimal, _
                                                         ByRef dVProvv2 As Decimal, ByRef dMmValorev As Decimal, ByRef dScont4 As Decimal, _
                                                         ByRef dScont5 As Decimal, ByRef dScont6 As Decimal, ByRef lIIMotransY As Integer, _
                                                         ByRef dtrMovordY As DataRow, ByRef strSerieDoc As String, ByRef lNumU As Integer, _
                                                         ByRef lMmrigaY As Integer, ByRef lNumT As Integer, ByRef lMmriga As Integer, _
                                                         ByRef lIIMmtransU As Integer) As Boolean
        Try
            RecodVersaInsertMotransU = oCldAvst.RecodVersaInsertMotransU(strDitta, nMag1, nMag2, nCauscap, dColli, dQuant, dPrezzo, dScont1, _
                dScont2, dScont3, nCodiva, dPreziva, dPrezvalc, dProvv1, strFlstat, dProvv2, dPrelist, dMassaKg, dMassaUM2, _
                dValstat, strProorig, dmmValore, dQtadisimp, dColdisimp, dValdisimp, dVProvv, _
                dVProvv2, dMmValorev, dScont4, dScont5, dScont6, lIIMotransY, dtrMovordY, strSerieDoc, lNumU, lMmrigaY, lNumT, lMmriga, lIIMmtransU)
        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns True and sets nPeacListinCStd only when the TABPEAC record can be read. Otherwise it
    ''' returns False and leaves nPeacListinCStd unchanged.
    ''' </summary>
    Public Overridable Function LeggePeac(ByRef nPeacListinCStd As Integer, ByVal strDitta As String) As Boolean
        Dim myTable As New DataTable
        Dim sMsgInfoRecupCent As String = ""

        Try
            ' Legge il record in TABPEAC
            If Not oCldAvst.ValCodiceDb("1", strDitta, "TABPEAC", _
                                        "N", "", myTable, "", "", "") Then
                sMsgInfoRecupCent = "Mancano informazioni indispensabili nella tabella 'Personalizzazioni acquisti'." & vbCrLf & _
                    "Impossibile avviare 'Avanzamento e versamenti produzione' (listino costi standard)."
                LeggePeac = False
                Exit Function
            End If
            ' Takes only the first row of the result, so a successful ValCodiceDb must return at
            ' least one row. Otherwise Rows(0) throws and the catch below handles it.
            nPeacListinCStd = NTSCInt(myTable.Rows(0).Item("tb_listcstd"))
            LeggePeac = True
        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns True when there are rows to post and, if several centres qualify, the user has
    ''' picked one. nCodcent is non-zero only in that multi-centre case. It returns False on
    ''' refusal, cancellation, no rows, or a non-throwing error.
    ''' </summary>
    Public Overridable Function SelezioneDati(ByVal strElencoCentri As String, ByVal lIITTTabcent As Integer, ByVal lProgr As Integer, ByRef nCodcent As Integer, _
                                              ByRef lMmriga As Integer, ByVal strDitta As String) As Boolean
        'IN: lProgr: progr. riga in lavorazione; deve cercare su AVLAVP (e progr-1..2) lo stato del centro (iniziale, intermedio, finale)
        'Then: impostare OUT lMmriga e chiamare prima RecodVersaInsertMotrans (T), poi InsertMotrans (U)
        'OUT: codcent (x leggere fase da AVLAVP)
        'OUT: lMmriga (x leggere droria riga da ORDCLI)
        'OUT: nCodcent solo se utente seleziona centro da versare
        'IN: strElencoCentri: centri su cui la routine può caricare i centri da versare (se lavora in multi-utenza); se "" allora qualsiasi centro
        'IN: lIITTTabcent: key per il caricamento temporaneo di TTTabcent
        Dim myDsAvlavp As DataSet = Nothing
        Dim msgrouting As NTSEventArgs = Nothing
        Dim i As Integer
        Dim bMoreCentri As Boolean
        Dim dtr As DataRow
        ' Agg. 07/01/2010
        Dim bGestIDPEZZO As Boolean

        Try


            ' Agg. 07/01/2010
            bGestIDPEZZO = NTSCInt(oCldAvst.GetSettingBus("BSDBAVMG", "Opzioni", ".", "PeldatraIdpezzo", "0", " ", "0")) <> 0

            SelezioneDati = False

            ' Outputs and the cancel flag are reset first, so every early exit returns nCodcent =
            ' 0 and lMmriga = 0. A cancel left over from an earlier call cannot abort this one.
            bSeceAnnullato = False
            nCodcent = 0
            lMmriga = 0

            If Not bGestIDPEZZO Then
                'levo oks x obbligare ad usare i seriali
                If lProgr = 0 Then
                    msgrouting = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128858939588281250, "Procedere con il versamento dei dati visualizzati?"))
                    ThrowRemoteEvent(msgrouting)
                    If msgrouting.RetValue <> "YES" Then
                        SelezioneDati = False
                        Exit Function
                    End If
                End If
            End If
            ' myDsAvlavp starts as Nothing and is filled by the data layer. The next line assumes
            ' it comes back holding a table named AVLAVP.
            oCldAvst.SelezioneDatiGetAvlavp(strDitta, lProgr, strElencoCentri, myDsAvlavp)
            ' No qualifying rows means nothing to post, so the user is told and the method returns
            ' False.
            If myDsAvlavp.Tables("AVLAVP").Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128858946707968750, "Non esistono attività da versare (ovvero righe con fase di tipo 'finale' completate)." & vbCrLf & "Operazione annullata.")))
                SelezioneDati = False
                Exit Function
            End If

            ' With exactly one row, no choice is needed and nCodcent stays 0. With, say, three
            ' rows, three centre/description pairs are written to the temporary table under key
            ' lIITTTabcent.
            If myDsAvlavp.Tables("AVLAVP").Rows.Count > 1 Then
                'chiamare form ecc.
                bMoreCentri = True
                For i = 0 To myDsAvlavp.Tables("AVLAVP").Rows.Count - 1
                    dtr = myDsAvlavp.Tables("AVLAVP").Rows(i)
                    oCldAvst.SelezioneDatiInsertTTTabcent(strDitta, lIITTTabcent, _
                        NTSCStr(dtr.Item("lce_codcent")), NTSCStr(dtr.Item("tb_descent")))
                    dtr = Nothing
                Next
            End If
            If bMoreCentri Then
                ' The temporary-table key is kept in a field because the selection step triggered
                ' by the "FORMSSECE:" event has no other way to receive it.
                lSeceIITTTabcent = lIITTTabcent
                ThrowRemoteEvent(New NTSEventArgs("FORMSSECE:", ""))
                ' After the event returns, the method reads bSeceAnnullato and nSeceCodcent. The
                ' outcome of the selection must therefore be written back into those fields before
                ' the event handling finishes.
                If bSeceAnnullato Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128858946914843750, "Operazione di versamento annullata.")))
                    SelezioneDati = False
                    Exit Function
                End If
                nCodcent = nSeceCodcent
            End If
            SelezioneDati = True

        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Five-argument overload that delegates with bConservaMagImpProd = False. Since that argument
    ''' is a literal, its result is discarded. Errors here are logged through GestError to the error
    ''' log file and then swallowed, never rethrown.
    ''' </summary>
    Public Overridable Sub Prepara(ByRef nIncremContatoreRiga As Integer, ByRef bMantieniMagRigheOrdine As Boolean, ByRef nRicalcPrezziOrd As Integer, ByRef strTipoListinoMat As String, ByRef strTipValSemPf As String)
        Try
            Prepara(nIncremContatoreRiga, bMantieniMagRigheOrdine, nRicalcPrezziOrd, strTipoListinoMat, strTipValSemPf, False)
        Catch ex As System.Exception
            Dim sErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub Prepara(ByRef nIncremContatoreRiga As Integer, ByRef bMantieniMagRigheOrdine As Boolean, ByRef nRicalcPrezziOrd As Integer, ByRef strTipoListinoMat As String, ByRef strTipValSemPf As String, ByRef bConservaMagImpProd As Boolean)
        Dim ParamRipetuti As ArrayList
        Dim oggi As Object
        Dim bMantieniMagRigheOrdineComodo As Boolean
        Try

            oggi = Nothing
            ' The arguments are boxed in this order so that a custom override can read and replace
            ' them by index.
            ParamRipetuti = New ArrayList(New Object() {nIncremContatoreRiga, bMantieniMagRigheOrdine, nRicalcPrezziOrd, strTipoListinoMat, strTipValSemPf, bConservaMagImpProd})
            ' When a custom implementation handles the call, its values are copied back from the
            ' list by the same indices and the settings below are not read.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), ParamRipetuti, oggi) Then
                nIncremContatoreRiga = NTSCInt(ParamRipetuti.Item(0))
                bMantieniMagRigheOrdine = CBool(ParamRipetuti.Item(1))
                nRicalcPrezziOrd = NTSCInt(ParamRipetuti.Item(2))
                strTipoListinoMat = NTSCStr(ParamRipetuti.Item(3))
                strTipValSemPf = NTSCStr(ParamRipetuti.Item(4))
                bConservaMagImpProd = CBool(ParamRipetuti.Item(5))
                Return
            End If

            ' Defaults to 1 when the IncremContatoreRiga option is absent.
            nIncremContatoreRiga = NTSCInt(oCldAvst.GetSettingBus("Bsveboll", "Opzioni", ".", "IncremContatoreRiga", "1", " ", "1"))
            bMantieniMagRigheOrdine = NTSCInt(oCldAvst.GetSettingBus("Bsveboll", "Opzioni", ".", "MantieniMagazRigheOrdine", "0", " ", "0")) <> 0
            ' Agg. 16/06/2005
            If Val(oCldAvst.GetSettingBus("Bsveboll", "Opzioni", ".", "LeggiOpzioniDoc", "0", " ", "0")) <> 0 Then
                bMantieniMagRigheOrdineComodo = bMantieniMagRigheOrdine
                bMantieniMagRigheOrdine = Not (Val(oCldAvst.GetSettingBus("Bsveboll", "OpzioniDoc", ".", "MantieniMagazRigheOrdine", "0", "T", IIf(bMantieniMagRigheOrdineComodo, "-1", "0").ToString)) = 0)
            End If
            ' Agg. 16/06/2005-end-

            nRicalcPrezziOrd = NTSCInt(oCldAvst.GetSettingBus("Bsveboll", "Opzioni", ".", "RicalcolaPrezziOrdini", "0", " ", "0"))
            ' Agg. 02/07/2009
            nRicalcPrezziOrd = NTSCInt(Val(oCldAvst.GetSettingBus("Bsveboll", "OpzioniDoc", ".", "RicalcolaPrezziOrdini", "0", "T", nRicalcPrezziOrd.ToString)))

            ' Both list and valuation types default to a single space, not an empty string, when
            ' unset.
            strTipoListinoMat = oCldAvst.GetSettingBus("Bsveboll", "Opzioni", ".", "Tipo_list_costi_mat_carichi", " ", " ", " ")
            strTipValSemPf = oCldAvst.GetSettingBus("Bsveboll", "Opzioni", ".", "Tipo_valorizz_sem_pf", " ", " ", " ")
            ' Agg. 19/10/2009
            bConservaMagImpProd = NTSCInt(oCldAvst.GetSettingBus("BSDBAVMG", "Opzioni", ".", "ConservaMagImpProd", "0", " ", "0")) <> 0
            ' Agg. 05/03/2010
            bNoMsgCongruenzaMagimp = Val(oCldAvst.GetSettingBusDitt(strDittaCorrente, "Bsveboll", "Opzioni", ".", "NoMsgCongruenzaMagimp", "0", " ", "0")) <> 0

        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

End Class
