' Checks lot (batch) data on the document rows before the document is saved, and returns True only
' when saving may go on. First, lot checks can be switched off entirely, and proforma documents of
' type "A" are skipped. Next, rows of lot-managed articles that have no lot number are reported:
' for unobliged arrival/picking notes this is only an information message, and otherwise it
' blocks. For type "T" documents, the generated production unload rows in dttECIMP are checked the
' same way. When stock checking is active, CheckEsistenzaLotto_RaggruppaArticoli groups the rows
' into dttAppoggio, and each group's quantity is compared with the stock of its lot, size by size
' when strTestEsistArtTc is "T". A shortfall either blocks the save or asks the user whether to go
' on.
#Region "Imports"

Option Strict Off
Imports System
Imports System.Data.SqlClient
Imports System.Data
Imports System.Math
Imports Microsoft.VisualBasic
Imports SytaVan.CLN__STD

#End Region

#Region " CLEVEBOLL (righe documento) "


Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    ''' <summary>
    ''' Returns False at the first blocking problem or when the user answers NO to a warning.
    ''' Information messages and accepted warnings do not change the outcome, and the function
    ''' reaches True at the end.
    ''' </summary>
    Public Overridable Function TestPreSalvaTestmag_CheckLotto() As Boolean
        ' TestPreSalva - verifiche su disponibilità netta per documenti che generano movimenti di magazzino propri
        Dim drCheck() As DataRow = Nothing, oGroupBy As CLEGROUPBY = Nothing
        ' Filled by CheckEsistenzaLotto_RaggruppaArticoli with one row per grouped article/lot,
        ' and cleared in Finally whatever the outcome.
        Dim dttAppoggio As DataTable = New DataTable
        Dim dttAppoggioCaricoSoloRifer As DataTable = New DataTable
        Dim nRow As Integer = 0, strEsistenzaComeQta As String = ""
        ' decQtaMovSatuz is passed to the stock lookups and later subtracted when net
        ' availability, rather than plain existence, is the measure.
        Dim decQtaEsist As Decimal = 0, decQtaMovSatuz As Decimal = 0
        Dim decDispoNettaOppureQtaEsist As Decimal = 0
        Dim _NTSEventArgs As NTSEventArgs = Nothing

        Try

            ' A global switch-off returns True at once, so none of the checks below run and no
            ' message is raised.
            If bDisabilitaCheckLotti Then
                TestPreSalvaTestmag_CheckLotto = True
                Exit Function
            End If

            ' Proforma documents of type "A" skip every check and fall straight through to the
            ' True result.
            If Not (dttET.Rows(0).Item("et_proforma").ToString = "S" And dttET.Rows(0).Item("et_tipork").ToString = "A") Then

                ' Altrimenti esegue i test sulla gestione lotti 
                If Not bDisabilitaCheckLotti AndAlso (NTSCStr(dttET.Rows(0).Item("et_tipork")) = NTSTipoRk.Tipi.Nota_Arr__ParentesiChiusa AndAlso Not bObbligaLottoInNoteArr OrElse NTSCStr(dttET.Rows(0).Item("et_tipork")) = NTSTipoRk.Tipi.Nota_Prel__W AndAlso Not bObbligaLottoInNotePrel) AndAlso dttEC.Select("xxo_geslotti = 'S' And ec_lotto = 0").Length > 0 Then
                    ' The condition above groups as (arrival note and lot not obliged) or (picking
                    ' note and lot not obliged), because AndAlso binds tighter than OrElse. In
                    ' that case missing lots only raise MSG_INFO, and the function does not
                    ' return, so the stock checks below still run.
                    ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 133828125189125307, "Attenzione!" & vbCrLf & "Esistono articoli gestiti a lotti per cui non è stato specificato il lotto da assegnare." & vbCrLf &
                                                 "Completare prima di generare il documento di evasione Nota di Arrivo/Prelievo.")))
                    ' Vado a vedere se ci sono articoli gestiti a lotti senza numero di lotto indicato: lo segnalo 
                Else
                    ' In every other case, a lot-managed row with lot 0 blocks the save. Only the
                    ' first such row found by Select is named in the message.
                    drCheck = dttEC.Select("ec_lotto = 0 and xxo_geslotti = 'S'")
                    If drCheck.Length > 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667361031250000, "L'articolo |" & UCase(NTSCStr(drCheck(0).Item("ec_codart"))) & "| nella riga |" &
                                                                      drCheck(0).Item("ec_riga").ToString & "|  è gestito a lotti e non è indicato nessun numero di lotto.")))
                        TestPreSalvaTestmag_CheckLotto = False
                        Exit Function
                    End If
                End If

                ' se si tratta di scarichi da produzione per il check delle riga degli scarichi generati dai carichi
                If dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                    ' Vado a vedere se ci sono articoli gestiti a lotti senza numero di lotto indicato: lo segnalo 
                    drCheck = dttECIMP.Select("ec_lotto = 0 and ec_quant <> 0 and xxo_geslotti = 'S'")
                    ' Only generated unload rows with a non-zero quantity count here, so zeroed
                    ' rows without a lot do not block.
                    If drCheck.Length > 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667365210156250, "L'articolo |" & UCase(NTSCStr(drCheck(0).Item("ec_codart"))) & "| nella riga |" &
                                                                      drCheck(0).Item("ec_riga").ToString & "|  degli SCARICHI DA PRODUZIONE (associata alla riga |" & drCheck(0).Item("ec_prriga").ToString & "| dei CARICHI DA PRODUZIONE) è gestito a lotti e non è indicato nessun numero di lotto.")))
                        TestPreSalvaTestmag_CheckLotto = False
                        Exit Function
                    End If
                End If

                ' Controlla se gestiti i lotti, 
                If strTestEsistQuando.Trim <> "" Then
                    ' Se è nota di Carico, viene escluso il controllo, tranne che nel caso di modifica di documento già generato
                    If bCheckLottiInScarico AndAlso bNew OrElse bCheckLottiInScaricoModif AndAlso Not bNew Then

                        ' The stock check runs for a new document when bCheckLottiInScarico is
                        ' set, or for an existing one when bCheckLottiInScaricoModif is set. As
                        ' above, each AndAlso pair is evaluated before the OrElse.
                        oGroupBy = New CLEGROUPBY
                        Dim strAddWhere As String = ""

                        ' Mode "D" limits the grouping to rows with ec_npnum = 0. The same mode
                        ' also switches the comparison below to net availability.
                        If strCheckLottiInScaricoCome = "D" Then strAddWhere = " AND ec_npnum = 0 "


                        ''Modifica del 12/02/2015
                        ''se flag TC valorizzato verifica i lotti su più articoli per problema su saldi lotti

                        'ho inserito questo check perchè nel check esistenza lotti vengono solo considerate le righe
                        'e non vengono considerate le righe dei carichi da produzione

                        If strTestEsistArtTc = "T" Then
                            ''= richiamo funzione che controlla esistenza lotti
                            CheckEsistenzaLotto_RaggruppaArticoli(strAddWhere, dttAppoggio, True)
                        Else
                            ''= richiamo funzione che controlla esistenza lotti
                            CheckEsistenzaLotto_RaggruppaArticoli(strAddWhere, dttAppoggio, False)
                        End If

                        ' The label is chosen with the same test (type "W" or ")", or mode "D")
                        ' that later decides whether decQtaMovSatuz is subtracted, so the message
                        ' names the quantity that was actually compared.
                        If (dttET.Rows(0).Item("et_tipork").ToString = "W" OrElse dttET.Rows(0).Item("et_tipork").ToString = ")") OrElse strCheckLottiInScaricoCome = "D" Then
                            strEsistenzaComeQta = oApp.Tr(Me, 128734887286283839, "disponibilità netta")
                        Else
                            strEsistenzaComeQta = oApp.Tr(Me, 128734887391115839, "quantità esistente")
                        End If

                        Dim strMsg As String
                        ' Each grouped row carries article, warehouse, lot, phase, the quantity to
                        ' unload (xx_quant, or xx_quant01 to xx_quant24 per size) and
                        ' xx_quantorig. The first row that fails and is not accepted by the user
                        ' ends the whole loop.
                        For nRow = 0 To dttAppoggio.Rows.Count - 1

                            With dttAppoggio.Rows(nRow)
                                ' Built for every row, but only appended to the messages when the
                                ' document type is "T".
                                strMsg = oApp.Tr(Me, 129078750199042495, "(riga |" & NTSCInt(.Item("xx_rigascar")).ToString & "| dello SCARICO DI PRODUZIONE)")

                                ' The per-size path is used only in TC mode and only when the
                                ' article has a size code. Articles without one fall to the
                                ' single-quantity check in the Else branch.
                                If strTestEsistArtTc = "T" AndAlso NTSCInt(.Item("xxo_codtagl")) <> 0 Then
                                    ' Sizes are indexed 1 to 24 and map to columns xx_quant01 to
                                    ' xx_quant24 through the two-digit format.
                                    For y As Integer = 1 To 24

                                        ' A size with nothing to unload is skipped, so no stock
                                        ' lookup or message is made for it.
                                        If NTSCDec(.Item("xx_quant" & y.ToString("00"))) = 0 Then Continue For

                                        ' Looks up stock for this lot, warehouse, phase and size
                                        ' index y. The same decQtaMovSatuz variable passed here is
                                        ' what is subtracted just below.
                                        decQtaEsist = oCldBoll.TrovaEsistDaLotproTC(strDittaCorrente, .Item("ec_codart").ToString, NTSCInt(.Item("ec_magaz")), y, 0, NTSCInt(.Item("ec_lotto")), NTSCInt(.Item("ec_fase")), "", 0, 0, decQtaMovSatuz)
                                        ' xx_quantorig is added to the stock found. For example,
                                        ' stock 10 with xx_quantorig 4 gives 14; with
                                        ' decQtaMovSatuz 3 the net figure is 11, so unloading 12
                                        ' fails and unloading 11 passes.
                                        decQtaEsist = decQtaEsist + NTSCDec(.Item("xx_quantorig"))

                                        ' Net availability (existence minus decQtaMovSatuz) is
                                        ' used for type "W" or ")" documents or in mode "D".
                                        ' Otherwise plain existence is compared.
                                        If (strCheckLottiInScaricoCome = "D" OrElse dttET.Rows(0).Item("et_tipork").ToString = "W") OrElse dttET.Rows(0).Item("et_tipork").ToString = ")" Then
                                            decDispoNettaOppureQtaEsist = decQtaEsist - decQtaMovSatuz
                                        Else
                                            decDispoNettaOppureQtaEsist = decQtaEsist
                                        End If

                                        ' Se non c'è capienza sullo specifico lotto
                                        If NTSCDec(.Item("xx_quant" & y.ToString("00"))) > decDispoNettaOppureQtaEsist Then
                                            ' Without the warning-only flag a shortfall is a hard
                                            ' error. The message names the lot, article, size
                                            ' description, phase (only when non-zero), warehouse,
                                            ' both quantities and the row.
                                            If Not bCheckLottiInScaricoSoloAvviso Then
                                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667379321093750, "La |" & strEsistenzaComeQta & "| per il lotto " & _
                                                        "|'" & NTSCStr(.Item("xxo_lottox")) & "'| dell'articolo |" & .Item("ec_codart").ToString & "| taglia |" &
                                                                                              oCldBoll.TrovaDesTagliadaIndice(strDittaCorrente, NTSCInt(.Item("xxo_codtagl")), y) & "|" &
                                                                                              If(NTSCInt(.Item("ec_fase")) <> 0, " (fase |" & NTSCInt(.Item("ec_fase")).ToString & "|)", "") &
                                                                                              " nel magazzino |" & NTSCInt(.Item("ec_magaz")).ToString & "| (|" & decDispoNettaOppureQtaEsist.ToString(oApp.FormatQta) & _
                                                        "|) è inferiore alla quantità che sta per essere scaricata (|" & NTSCDec(.Item("xx_quant" & y.ToString("00"))).ToString(oApp.FormatQta) & _
                                                        "|) nella riga |" & NTSCInt(.Item("ec_riga")).ToString & "| del corpo |" & IIf(dttET.Rows(0).Item("et_tipork").ToString = "T", strMsg, "").ToString & "|")))
                                                TestPreSalvaTestmag_CheckLotto = False
                                                Exit Function
                                            Else
                                                ' se il flag è S visualizza solo l'avviso senza bloccare il completamento del documento
                                                Dim strMessaggio As String

                                                ' This text matches the blocking message except for
                                                ' the trailing separator, which is added in the
                                                ' yes/no prompt below.
                                                strMessaggio = "La |" & strEsistenzaComeQta & "| per il lotto " & _
                                                    "|'" & NTSCStr(.Item("xxo_lottox")) & "'| dell'articolo |" &
                                                    .Item("ec_codart").ToString & "| taglia |" & oCldBoll.TrovaDesTagliadaIndice(strDittaCorrente, NTSCInt(.Item("xxo_codtagl")), y) & "|" & _
                                                    If(NTSCInt(.Item("ec_fase")) <> 0, " (fase |" & NTSCInt(.Item("ec_fase")).ToString & "|)", "") & _
                                                    " nel magazzino |" & NTSCInt(.Item("ec_magaz")).ToString & "| (|" & decDispoNettaOppureQtaEsist.ToString(oApp.FormatQta) & _
                                                    "|) è inferiore alla quantità che sta per essere scaricata (|" & NTSCDec(.Item("xx_quant" & y.ToString("00"))).ToString(oApp.FormatQta) & _
                                                    "|) nella riga |" & NTSCInt(.Item("ec_riga")).ToString & "| del corpo |" & IIf(dttET.Rows(0).Item("et_tipork").ToString = "T", strMsg, "").ToString

                                                ' Only a "NO" answer stops the save. Any other
                                                ' return value lets the loop continue with the next
                                                ' size and then the next row.
                                                _NTSEventArgs = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 131713701021527391, strMessaggio & _
                                                                                                                     "|" & vbCrLf & _
                                                                                                                     "Proseguire ugualmente?"))
                                                ThrowRemoteEvent(_NTSEventArgs)
                                                If _NTSEventArgs.RetValue = "NO" Then
                                                    TestPreSalvaTestmag_CheckLotto = False
                                                    Exit Function
                                                End If
                                            End If
                                        End If
                                    Next
                                Else
                                    ' The non-size lookup goes through oCleComm cast to CLELBMENU
                                    ' and takes no size index. Otherwise it gets the same article,
                                    ' warehouse, lot and phase and the same decQtaMovSatuz
                                    ' variable as the per-size call.
                                    decQtaEsist = CType(oCleComm, CLELBMENU).TrovaEsistDaXpro(strDittaCorrente, .Item("ec_codart").ToString, NTSCInt(.Item("ec_magaz")), 0, NTSCInt(.Item("ec_lotto")), NTSCInt(.Item("ec_fase")), "", 0, 0, decQtaMovSatuz)
                                    ' As in the per-size branch, the original row quantity is
                                    ' added to the stock found before the comparison.
                                    decQtaEsist = decQtaEsist + NTSCDec(.Item("xx_quantorig"))

                                    ' Same choice between net availability and existence as in the
                                    ' per-size branch, so both paths measure stock alike.
                                    If (strCheckLottiInScaricoCome = "D" OrElse dttET.Rows(0).Item("et_tipork").ToString = "W") OrElse dttET.Rows(0).Item("et_tipork").ToString = ")" Then
                                        decDispoNettaOppureQtaEsist = decQtaEsist - decQtaMovSatuz
                                    Else
                                        decDispoNettaOppureQtaEsist = decQtaEsist
                                    End If

                                    ' Se non c'è capienza
                                    If NTSCDec(.Item("xx_quant")) > decDispoNettaOppureQtaEsist Then
                                        ' Here the phase is always printed, even when it is 0,
                                        ' unlike the per-size message, which shows it only when
                                        ' non-zero.
                                        If Not bCheckLottiInScaricoSoloAvviso Then
                                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667379321093750, "La |" & strEsistenzaComeQta & "| per il lotto " & _
                                                                                                  "|'" & NTSCStr(.Item("xxo_lottox")) & "'| dell'articolo |" &
                                                                                                  .Item("ec_codart").ToString & "| (fase |" & NTSCInt(.Item("ec_fase")).ToString & "|) " & _
                                                                                          "nel magazzino |" & NTSCInt(.Item("ec_magaz")).ToString & "| (|" & decDispoNettaOppureQtaEsist.ToString(oApp.FormatQta) & _
                                                                                          "|) è inferiore alla quantità che sta per essere scaricata (|" & NTSCDec(.Item("xx_quant")).ToString(oApp.FormatQta) & _
                                                                                          "|) nella riga |" & NTSCInt(.Item("ec_riga")).ToString & "| del corpo |" & IIf(dttET.Rows(0).Item("et_tipork").ToString = "T", strMsg, "").ToString & "|")))
                                            TestPreSalvaTestmag_CheckLotto = False
                                            Exit Function
                                        Else
                                            ' se il flag è S visualizza solo l'avviso senza bloccare il completamento del documento

                                            Dim strMessaggio As String

                                            ' Same wording as the blocking message above, reused
                                            ' for the yes/no prompt when only a warning is wanted.
                                            strMessaggio = "La |" & strEsistenzaComeQta & "| per il lotto " & _
                                        "|'" & NTSCStr(.Item("xxo_lottox")) & "'| dell'articolo |" & .Item("ec_codart").ToString & "| (fase |" & NTSCInt(.Item("ec_fase")).ToString & "|) " & _
                                        "nel magazzino |" & NTSCInt(.Item("ec_magaz")).ToString & "| (|" & decDispoNettaOppureQtaEsist.ToString(oApp.FormatQta) & _
                                        "|) è inferiore alla quantità che sta per essere scaricata (|" & NTSCDec(.Item("xx_quant")).ToString(oApp.FormatQta) & _
                                        "|) nella riga |" & NTSCInt(.Item("ec_riga")).ToString & "| del corpo |" & IIf(dttET.Rows(0).Item("et_tipork").ToString = "T", strMsg, "").ToString

                                            _NTSEventArgs = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 131713701021527391, strMessaggio & _
                                                                                                                         "|" & vbCrLf & _
                                                                                                                         "Proseguire ugualmente?"))
                                            ThrowRemoteEvent(_NTSEventArgs)
                                            ' Answering NO returns False, and the Finally block
                                            ' still clears the temporary tables.
                                            If _NTSEventArgs.RetValue = "NO" Then
                                                TestPreSalvaTestmag_CheckLotto = False
                                                Exit Function
                                            End If
                                        End If
                                    End If
                                End If
                            End With
                        Next
                    End If
                End If
            End If

            ' Reached when no check applied, every check passed, or every warning was accepted by
            ' the user.
            TestPreSalvaTestmag_CheckLotto = True

        Catch ex As Exception

            ' After GestErr returns, the function result keeps its default of False unless it was
            ' already set, so an error during the checks does not let the save proceed.
            GestErr(ex, Me, "")

        Finally
            ' Clearing in Finally empties the working tables on every exit path, including the
            ' early Exit Function returns.
            dttAppoggio.Clear()
            dttAppoggioCaricoSoloRifer.Clear()
        End Try

    End Function

End Class

#End Region
