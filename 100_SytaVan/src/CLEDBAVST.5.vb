' Reprices the material unload rows linked to two MOTRANS instances and writes them back through
' oCldAvst. ModificaScarichiCollegati fills a temporary TTARTICO instance and walks its rows. For
' each row it finds the matching movement, converts the quantity between units and picks a price
' list. It then queries commercial conditions, converts the price by currency, resolves VAT code,
' counterpart and account, and updates the movement. IsTerzista and ConvPrezzoUnValuta are helpers
' called inside that loop. ComunqueInsertMotrans allocates and fills a pair of MOTRANS instance
' ids of the kind the repricing takes as input, and ScriviTestmag opens a new "T" document and
' sets its header. Every method either rethrows errors or raises them as a remote event, depending
' on GestErrorCallThrow.
Imports System.Data.Common
Imports BenetlerConnectionLibrary
Imports SytaVan.CLN__STD
Partial Public Class CLEDBAVST
    Inherits CLE__BASN

    ''' <summary>
    ''' Returns True when there is nothing to process or after every temporary row has been handled.
    ''' Returns False when the host answers "NO" to the reopen event. When an exception is raised as
    ''' a remote event instead of rethrown, the function ends with its default value False.
    ''' </summary>
    Public Overridable Function ModificaScarichiCollegati(ByVal strChiamante As String, ByVal lIIMotransY As Integer, ByVal lIIMotransH As Integer, ByVal lProgr As Integer, ByVal strDitta As String, ByVal strTipoListinoMat As String, ByVal nPeacListinCStd As Integer, ByVal nValuta As Integer, ByVal dCambio As Decimal) As Boolean
        Dim dsTTartico As DataSet = Nothing
        Dim dsTestord As DataSet = Nothing

        Dim dsMotrans As DataSet = Nothing

        Dim dsTabcove As New DataTable

        Dim nListino As Integer
        Dim nCodiva As Integer
        Dim nControp As Integer
        Dim nConcova As Integer

        Dim dPreven As Decimal
        Dim dPreonID As Decimal
        Dim dPrelist As Decimal
        Dim dPrelistID As Decimal

        Dim nMaxProgr As Integer

        Try
            ' A fresh instance id is taken and its rows cleared before filling, so leftovers under
            ' the same id cannot mix in. The Finally block clears it again whatever the outcome.
            lIITTartico = oCldAvst.GetTblInstId("TTARTICO", False)
            oCldAvst.ResetTblInstId("TTARTICO", False, lIITTartico)

            'Leggo la gestione multi unità di misura sulla testata dell'ordine
            Dim bGestMUM As Boolean = (NTSCInt(oCldAvst.GetSettingBus("OPZIONI", ".", ".", "AbilitaPrezzoUM", "0", " ", "0")) <> 0)

            ' The insert reports nMaxProgr by reference. A zero value is taken as nothing to
            ' reprice, so the method returns True at once, and the Finally block still clears the
            ' instance.
            oCldAvst.ModificaScarichiCollegatiInsertTTArtico(strDitta, lIIMotransY, lIIMotransH, lIITTartico, nMaxProgr)
            If nMaxProgr = 0 Then
                ModificaScarichiCollegati = True
                Exit Function
            End If

            ' Set only after the early exit, so the flag is left untouched when there are no rows.
            bModificaMateriali = True

            ' The host can veto the whole operation by setting RetValue to "NO" on this event,
            ' before anything is read or updated.
            Dim oApriOrdine As New NTSEventArgs("FORMSLOMA:", "")
            ThrowRemoteEvent(oApriOrdine) 'Riapro eventualmente la form prima di iniziare ad effettuare i controlli

            If oApriOrdine.RetValue = "NO" Then
                ModificaScarichiCollegati = False
                Exit Function
            End If

            oCldAvst.ModificaScarichiCollegatiGetTTArtico(strDitta, lIITTartico, dsTTartico)

            ' The order header is read only when there are temporary rows. The loop body is the
            ' only reader of dsTestord and runs only in that case.
            If dsTTartico.Tables("TTARTICO").Rows.Count <> 0 Then
                oCldAvst.ModificaScarichiCollegatiGetTestord(strDitta, lProgr, dsTestord)
            End If

            For nRow As Integer = 0 To dsTTartico.Tables("TTARTICO").Rows.Count - 1
                ' The movement is matched on ar_codvar1 of the temporary row. A row with no
                ' matching movement is skipped without any update.
                oCldAvst.ModificaScarichiCollegatiGetMotrans(strDitta, lIIMotransY, lIIMotransH, NTSCStr(dsTTartico.Tables("TTARTICO").Rows(nRow).Item("ar_codvar1")), dsMotrans)

                'Uso la quantità della riga scarico per effettuare il calcolo del prezzo
                If dsMotrans.Tables("MOTRANS").Rows.Count <> 0 Then
                    ' The unload quantity is ar_scomin plus ar_scomax, passed through ArrDbl with
                    ' 3 decimals. For example, 2.5 plus 0.25 gives 2.75.
                    Dim dblQuantScarico As Decimal = ArrDbl(NTSCDec(dsTTartico.Tables("TTARTICO").Rows(nRow).Item("ar_scomin")) + NTSCDec(dsTTartico.Tables("TTARTICO").Rows(nRow).Item("ar_scomax")), 3)

                    ' Stays 0 when the movement's unit equals its price unit, or when the
                    ' conversion returns False. Otherwise it holds the quantity converted from
                    ' mo_ump to mo_unmis using the three measures.
                    Dim dQtaGasIDMM As Decimal = 0
                    With dsMotrans.Tables("MOTRANS").Rows(0)
                        If NTSCStr(.Item("mo_unmis")) <> NTSCStr(.Item("mo_ump")) Then
                            Dim dQuant As Decimal
                            If CType(oCleComm, CLELBMENU).ConvQuantUM(strDitta, NTSCStr(dsTTartico.Tables("TTARTICO").Rows(nRow).Item("ar_codart")), NTSCStr(.Item("mo_ump")), dblQuantScarico, NTSCDec(.Item("mo_misura1")), NTSCDec(.Item("mo_misura2")), NTSCDec(.Item("mo_misura3")), NTSCStr(.Item("mo_unmis")), dQuant, "", 3, ".", ".", -1, ".", -1, ".", ".") Then
                                dQtaGasIDMM = dQuant
                            End If
                        End If
                    End With
                    Dim strPrezUm As String
                    ' Decides whether the price is expressed per unit of measure. The terzista
                    ' check on the order's td_magimp is one of the inputs. The "S"/"N" flag drives
                    ' both the conditions lookup and the final update.
                    If CType(oCleComm, CLELBMENU).GestioneUMPrezzo(bGestMUM, "BSORGSOR", "H", Me.IsTerzista(NTSCInt(dsTestord.Tables("TESTORD").Rows(0).Item("td_magimp")), strDitta), NTSCStr(dsTTartico.Tables("TTARTICO").Rows(nRow).Item("ar_codart")), NTSCStr(dsMotrans.Tables("MOTRANS").Rows(0).Item("mo_unmis")), strDitta) Then
                        strPrezUm = "S"
                    Else
                        strPrezUm = "N"
                    End If

                    ' "1" uses the caller's standard list, "2" gives 0, "3" gives -2 and "4" gives
                    ' -1. Any other value, including an empty string, falls back to the order's
                    ' td_listino. For example, strTipoListinoMat "4" sets nListino to -1.
                    Dim strTL As String = strTipoListinoMat
                    If strTL = "1" Then
                        nListino = nPeacListinCStd
                    ElseIf strTL = "2" Then
                        nListino = 0
                    ElseIf strTL = "3" Then
                        nListino = -2
                    ElseIf strTL = "4" Then
                        nListino = -1
                    Else
                        nListino = NTSCInt(dsTestord.Tables("TESTORD").Rows(0).Item("td_listino"))
                    End If

                    ' The lookup uses today's date, the order's customer, destination and
                    ' currency, and the phase from ar_codvar3. Its computed price goes to dPreonID
                    ' and its list price to dPrelist.
                    Dim oCercaCondComm As NTSCondCommerciali = IstanziaNTSCondCommerciali()
                    oCercaCondComm.bCalcolaPrezzo = True
                    With oCercaCondComm
                        .Input.strDitta = strDitta
                        .Input.strCodart = NTSCStr(dsTTartico.Tables("TTARTICO").Rows(nRow).Item("ar_codart"))
                        .Input.lConto = NTSCInt(dsTestord.Tables("TESTORD").Rows(0).Item("td_conto"))
                        .Input.lDestdiv = NTSCInt(dsTestord.Tables("TESTORD").Rows(0).Item("td_coddest"))
                        .Input.nListino = nListino
                        .Input.strUnmis = NTSCStr(dsMotrans.Tables("MOTRANS").Rows(0).Item("mo_unmis"))
                        .Input.strUmp = NTSCStr(dsMotrans.Tables("MOTRANS").Rows(0).Item("mo_ump"))
                        .Input.nFase = NTSCInt(dsTTartico.Tables("TTARTICO").Rows(nRow).Item("ar_codvar3"))
                        .Input.strTipoval = "P"
                        .Input.bConspromo = True
                        .Input.dtDatdoc = Now
                        .Input.nCodvalu = NTSCInt(dsTestord.Tables("TESTORD").Rows(0).Item("td_valuta"))
                        .Input.bPrezziPerUnmis = (strPrezUm = "S")
                        .Input.bConsideraPrezziUnmis = True
                    End With
                    CType(oCleComm, CLELBMENU).CercaCondCommerciali(oCercaCondComm)
                    With oCercaCondComm
                        dPreonID = .OutputPrezzo.dPrezzo
                        dPrelist = .OutputPrezzo.dPrelist
                    End With

                    ' Whatever strPrezUm is, the outcome depends only on the order currency. For a
                    ' non-zero td_valuta the found price is kept in dPrelistID and dPreonID is
                    ' converted with the caller's nValuta and dCambio. For a zero td_valuta
                    ' dPrelistID becomes 0. dPreven ends at 0 in every case.
                    If strPrezUm <> "S" Then
                        If NTSCInt(dsTestord.Tables("TESTORD").Rows(0).Item("td_valuta")) <> 0 Then
                            dPrelistID = dPreonID
                            dPreonID = ConvPrezzoUnValuta(True, dPrelistID, nValuta, NTSCDate(Now).ToShortDateString(), NTSCDec(dCambio))
                            dPreven = 0
                        Else
                            dPreven = 0
                            dPrelistID = 0
                        End If
                    Else
                        If NTSCInt(dsTestord.Tables("TESTORD").Rows(0).Item("td_valuta")) <> 0 Then
                            dPrelistID = dPreonID
                            dPreonID = ConvPrezzoUnValuta(True, dPrelistID, nValuta, NTSCDate(Now).ToShortDateString(), NTSCDec(dCambio))
                            dPreven = 0
                        Else
                            dPreven = 0
                            dPrelistID = 0
                        End If
                    End If

                    ' For a non-zero order currency, dPreonID is recomputed from dPrelistID with
                    ' the order's own td_valuta and td_cambio. That value is the one passed to the
                    ' update.
                    If NTSCInt(dsTestord.Tables("TESTORD").Rows(0).Item("td_valuta")) <> 0 Then
                        dPreonID = ConvPrezzoUnValuta(True, dPrelistID, NTSCInt(dsTestord.Tables("TESTORD").Rows(0).Item("td_valuta")), NTSCDate(Now).ToShortDateString(), NTSCDec(dsTestord.Tables("TESTORD").Rows(0).Item("td_cambio")))
                    End If

                    ' The VAT code comes from the order's td_codese when it is non-zero, otherwise
                    ' from the article's ar_codiva, and finally from the movement's mo_codiva if
                    ' still 0. For example, td_codese 0 and ar_codiva "10" give 10.
                    nCodiva = NTSCInt(IIf(NTSCInt(dsTestord.Tables("TESTORD").Rows(0).Item("td_codese")) <> 0, NTSCInt(dsTestord.Tables("TESTORD").Rows(0).Item("td_codese")), NTSCStr(dsTTartico.Tables("TTARTICO").Rows(nRow).Item("ar_codiva"))))
                    If nCodiva = 0 Then
                        nCodiva = NTSCInt(dsMotrans.Tables("MOTRANS").Rows(0).Item("mo_codiva"))
                    End If

                    ' The counterpart comes from the article's ar_contros, falling back to the
                    ' movement's mo_controp when that is 0.
                    nControp = NTSCInt(dsTTartico.Tables("TTARTICO").Rows(nRow).Item("ar_contros"))
                    If nControp = 0 Then
                        nControp = NTSCInt(dsMotrans.Tables("MOTRANS").Rows(0).Item("mo_controp"))
                    End If

                    'Determino il conto di ricavo/costo da utilizzare
                    nConcova = 0
                    ' The account is read from the TABCOVE row of the counterpart. It stays 0 when
                    ' validation fails or returns no rows.
                    If oCldAvst.ValCodiceDb(NTSCStr(nControp), strDitta, "TABCOVE", "N", "", dsTabcove, "", "", "") Then
                        If dsTabcove.Rows.Count > 0 Then
                            nConcova = NTSCInt(dsTabcove.Rows(0).Item("tb_concova"))
                        Else
                            nConcova = 0
                        End If
                    End If

                    ' Writes the converted and unload quantities, price flag, prices, VAT,
                    ' counterpart and account back for this temporary row, within the two MOTRANS
                    ' instances.
                    oCldAvst.ModificaScarichiCollegatiUpdateMM(dsTTartico.Tables("TTARTICO").Rows(nRow), dQtaGasIDMM, dblQuantScarico, strPrezUm, dPreonID, dPrelistID, dPreven, dPrelist, nCodiva, nControp, nConcova, strDitta, lIIMotransY, lIIMotransH)
                End If
            Next

            ' Cleared here before reporting success, and again by Finally.
            oCldAvst.ResetTblInstId("TTARTICO", False, lIITTartico)
            ModificaScarichiCollegati = True

        Catch ex As Exception
            ' When GestErrorCallThrow is True the formatted error propagates to the caller.
            ' Otherwise it is sent as a remote event and the function returns its default value.
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally
            oCldAvst.ResetTblInstId("TTARTICO", False, lIITTartico)
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the warehouse code validates against TABMAGA and its tb_flclavo is
    ''' "F" or "X". An invalid code or any other flag returns False, and so does a handled
    ''' exception.
    ''' </summary>
    Public Overridable Function IsTerzista(ByVal nMaga As Integer, ByVal strDitta As String) As Boolean
        Dim strFlclavo As String
        Dim dtTabmaga As New DataTable

        Try
            If oCldAvst.ValCodiceDb(NTSCStr(nMaga), strDitta, "TABMAGA", "N", "", dtTabmaga, "", "", "") Then
                strFlclavo = NTSCStr(dtTabmaga.Rows(0).Item("tb_flclavo"))
                If strFlclavo = "F" OrElse strFlclavo = "X" Then
                    IsTerzista = True
                    Exit Function
                End If
            End If
            IsTerzista = False
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Codes 99 and 0 return the amount unchanged. Any other code reads TABVALU, and a missing row
    ''' returns 0. When tb_ue is "S" the amount is divided by tb_cambeuro if that is positive,
    ''' otherwise the result is 0, since Nothing is 0 for Decimal. When tb_ue is not "S" the amount
    ''' is divided by dCambiout. For example, 100 with dCambiout 1.25 gives 80.
    ''' </summary>
    Public Overridable Function ConvPrezzoUnValuta(ByVal bPrzun As Boolean, ByVal dImpval As Decimal, ByVal nCodVal As Integer, ByVal strDatavalidita As String, ByVal dCambiout As Decimal) As Decimal
        Dim dsTabvalu As DataSet = Nothing
        Dim dPrezzoIn As Decimal
        Dim dPrezzoOut As Decimal

        Try
            dPrezzoIn = Nothing
            Select Case nCodVal
                Case 99  'CODICE EURO
                    dPrezzoIn = 1
                    dPrezzoOut = dImpval
                Case 0
                    dPrezzoIn = Nothing
                    dPrezzoOut = dImpval
                Case Else
                    oCldAvst.GetTabvalu(nCodVal, dsTabvalu)
                    If dsTabvalu.Tables("TABVALU").Rows.Count = 0 Then
                        Return 0
                    End If
                    If NTSCStr(dsTabvalu.Tables("TABVALU").Rows(0).Item("tb_ue")) = "S" Then
                        If NTSCDec(dsTabvalu.Tables("TABVALU").Rows(0).Item("tb_cambeuro")) > 0 Then
                            dPrezzoOut = dImpval / NTSCDec(dsTabvalu.Tables("TABVALU").Rows(0).Item("tb_cambeuro"))
                        Else
                            dPrezzoOut = Nothing
                            dPrezzoIn = Nothing
                        End If
                    End If
                    If NTSCStr(dsTabvalu.Tables("TABVALU").Rows(0).Item("tb_ue")) <> "S" Then
                        dPrezzoIn = dCambiout
                        dPrezzoOut = dImpval / dCambiout
                    End If
            End Select
            Return dPrezzoOut
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Allocates two MOTRANS instance ids, Y first and then H, clearing each before use, and hands
    ''' them back by reference. RecodVersaInsertMotrans then fills them for progressive lProgr. Its
    ''' failure makes this method return False, although the ids are still returned.
    ''' </summary>
    Public Overridable Function ComunqueInsertMotrans(ByRef lIIMotransY As Integer, ByRef lIIMotransH As Integer, ByRef lProgr As Integer, ByVal strDitta As String) As Boolean

        Try

            lIIMotransY = oCldAvst.GetTblInstId("MOTRANS", False)
            oCldAvst.ResetTblInstId("MOTRANS", False, lIIMotransY)

            lIIMotransH = oCldAvst.GetTblInstId("MOTRANS", False)
            oCldAvst.ResetTblInstId("MOTRANS", False, lIIMotransH)

            If Not oCldAvst.RecodVersaInsertMotrans(strDitta, lProgr, lIIMotransY, lIIMotransH) Then
                ComunqueInsertMotrans = False
                Exit Function
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function
    '|------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    '| Metodo inserito per la procedura di ribaltamento a materiali 
    '|------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Overridable Function ScriviTestmag(ByRef dtrTestord As DataRow, ByRef oCleBoll As CLEVEBOLL, ByRef strSerieDoc As String, ByRef lNumT As Integer, ByRef lNumU As Integer, ByVal nCausale As Integer, ByVal nCauscap As Integer, ByVal strDitta As String) As Boolean

        Try

            ' Creates a new "T" document for the current year. The series and the number in lNumT
            ' are passed by reference to NuovoDocumento. Silent mode is set before the header is
            ' filled from the order row. If SettaTestataT fails the method returns False.
            oCleBoll.NuovoDocumento(strDitta, "T", NTSCInt(Year(Now)), strSerieDoc, lNumT)
            oCleBoll.bInNuovoDocSilent = True

            If Not SettaTestataT(dtrTestord, oCleBoll, strSerieDoc, lNumT, nCausale, nCauscap) Then
                ScriviTestmag = False
                Exit Function
            End If

            ' AggNuma is called for "U" numbering of the same series and year starting from lNumT.
            ' Whatever it returns, lNumU leaves this method equal to lNumT.
            lNumU = lNumT

            lNumU = oCldAvst.AggNuma(strDitta, "U", strSerieDoc, NTSCInt(Year(Now)), lNumU, False, True, "", Nothing)
            lNumU = lNumT

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw (New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function
End Class
