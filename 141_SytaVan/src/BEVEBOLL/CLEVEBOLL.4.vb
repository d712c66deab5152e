' Validates the header row of a delivery note or invoice before it is accepted, and may correct
' some of its fields along the way. OkTestata reads header values from dttET.Rows(0) and looks up
' the reference tables it needs: causale, warehouse, document type, customer record, destination
' and country. Each failed rule raises a message through ThrowRemoteEvent and returns False; some
' rules only warn, or ask a yes/no question and stop on a negative answer. The credit check uses
' lContoOld and lTipoBFOld, which persist between calls, so it runs again only when the account or
' the document type changes. bInUscitaDaTestata and bRicalcolaCLAVM are reset on every exit, so
' callers must set them before each call.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__CPAZI
Imports SytaVan.CLS__LOG
Imports SytaVan.CLS__PARAM
Imports SytaVan.CLS__SQL
Imports SytaVan.Bnveboll
Imports SytaVan.Bnvepnfa
Imports SytaVan.Bnvefdin
Imports SytaVan.Bnvepnsx
Imports SytaVan.CLE__NEGO
Imports SytaVan.CLI__SONUM
Imports SytaVan.Bnmgdocu


Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    Overridable Function OkTestata() As Boolean
        '--- ritorna False se non OK
        Dim dttTabmaga As New DataTable
        ' Cleared when a pro-forma invoice is exempt from the credit check; otherwise
        ' CheckFidoInsol sets it to report whether the customer is blocked.
        Dim bCheckFido As Boolean = True '56805
        Dim bIgnoraFatturaProf__Fido As Boolean = False '26516
        ' Filled only by the plant checks further down; each warehouse on the header is checked in
        ' turn through this same variable.
        Dim rowTabmaga As DataRow = Nothing '  SERVE PER CONTROLLO SU STABILIMENTO
        Dim rTabmaga() As DataRow = Nothing
        Dim strFlClavo2 As String = String.Empty
        Dim bResult As Boolean
        ' Holds the customer's an_fidodoc value; it is nonzero when credit is checked per
        ' document, and it picks which credit branch runs below.
        Dim h As Integer

        ' Any exception is passed to GestErr and the function then falls through to the default
        ' Boolean value, so an error also counts as not OK.
        Try
            ' With no header table there is nothing to check, so the header is accepted.
            If dttET Is Nothing Then Return True

            ' A silent open requested by BNDBRIVA skips every header check.
            If bInApriDocSilent AndAlso strProgChiamante = "BNDBRIVA" Then Return True

            '** Controllo dati obbligatori in testata **
            If NTSCInt(dttET.Rows(0).Item("et_conto")) = 0 _
               Or NTSCInt(dttET.Rows(0).Item("et_magaz")) = 0 _
               Or NTSCInt(dttET.Rows(0).Item("et_tipobf")) = 0 _
               Or NTSCInt(dttET.Rows(0).Item("et_causale")) = 0 Then

                ' Customer/supplier account, warehouse, document type and warehouse causale must
                ' all be nonzero before any other rule can be evaluated.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222117187500, "Impostare prima il conto cliente/fornitore, il tipo Bolla/fattura, il codice magazzino e la causale di magazzino.")))
                Return False
            End If

            ' *** Controllo Lato scorporo 
            If bNew And NTSCInt(dttET.Rows(0).Item("et_codese")) <> 0 _
                And dttET.Rows(0).Item("et_scorpo").ToString = "S" Then

                ' Unless the DocScorporoConCodeseTesta option allows it, a new document with an
                ' exemption code cannot stay VAT-inclusive, so the scorporo flag is cleared
                ' instead of rejecting the header.
                If Not CBool(oCldBoll.GetSettingBus("OPZIONI", ".", ".", "DocScorporoConCodeseTesta", "0", " ", "0")) Then
                    ' Retail documents ask first, because clearing the flag also cancels receipt
                    ' printing; any answer other than YES stops validation.
                    If bDocDaRetail Then
                        Dim oNTSEvent As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 130785661562704909, "Un documento In esenzione non può essere di tipo IVA inclusa (scorporo)." & vbNewLine &
                                                                    "Il flag 'scorporo' verrà deselezionato ed eventuali stampe dello scontrino saranno annullate." & vbNewLine &
                                                                    "Proseguire con l'operazione?"))
                        ThrowRemoteEvent(oNTSEvent)
                        If oNTSEvent.RetValue <> "YES" Then
                            Return False
                        End If
                    Else
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128523167576927500, "Un documento in esenzione non può essere di tipo IVA inclusa (scorporo). Il flag 'scorporo' verrà deselezionato.")))
                    End If

                    ' Reached after the warning or after a YES answer, so the header leaves this
                    ' block with et_scorpo = "N".
                    dttET.Rows(0).Item("et_scorpo") = "N"
                End If
            ElseIf Not bNew AndAlso NTSCInt(dttET.Rows(0).Item("et_codese")) <> 0 _
                    AndAlso dttET.Rows(0).Item("et_scorpo").ToString = "S" Then

                ' For an existing document the rule runs the other way: the exemption code is
                ' removed and the VAT-inclusive flag is kept.
                If Not CBool(oCldBoll.GetSettingBus("OPZIONI", ".", ".", "DocScorporoConCodeseTesta", "0", " ", "0")) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131781905137002517, "Non è possibile aggiungere il codice esenzione su un documento di tipo IVA inclusa (scorporo). Il codice esenzione verrà eliminato.")))
                    dttET.Rows(0).Item("et_codese") = 0
                End If

            End If

            ' A foreign currency needs an exchange rate; for example et_valuta 3 with et_cambio 0
            ' is rejected.
            If NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 And NTSCDec(dttET.Rows(0).Item("et_cambio")) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128523168912287500, "Il cambio deve essere diverso da 0 quando è indicata la valuta")))
                Return False
            End If

            ' The causale row is cached in dttTabucamTesta and read only when the table is empty;
            ' later checks read its Rows(0), so they rely on the lookup having found a row.
            If dttTabucamTesta.Rows.Count = 0 Then
                oCldBoll.ValCodiceDb(NTSCInt(dttET.Rows(0).Item("et_causale")).ToString, strDittaCorrente, "TABCAUM", "N", "", dttTabucamTesta, "", "", "")
            End If

            ' *** Deve essere indicato il magazzino secondario
            If NTSCInt(dttTabucamTesta.Rows(0).Item("tb_causec")) <> 0 And NTSCInt(dttET.Rows(0).Item("et_magaz2")) = 0 Then
                ' A causale with a secondary causale (tb_causec nonzero) moves two warehouses, so
                ' the second header warehouse is required.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128666580305468750, "Il magazzino secondario DI TESTATA è obbligatorio quando è stata selezionata una causale che movimenta 2 magazzini.")))
                Return False
            End If

            ' Tipork "T" (production load) gets its own set of rules; every other document type
            ' must leave the production fields empty (see the Else branch).
            If dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                ' The flag is cleared and False is still returned, so the user sees the corrected
                ' header and must confirm it again.
                If bNew And dttET.Rows(0).Item("et_scorpo").ToString = "S" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128523170610659500, "Impossibile emettere documenti di tipo 'Carico da produzione' di tipo iva compresa (scorporo). Il flag 'scorporo' verrà deselezionato.")))
                    dttET.Rows(0).Item("et_scorpo") = "N"
                    Return False
                End If

                '20070415 (proibita creazione di carichi interni in valuta)
                If bNew And Not bTerzista And NTSCInt(dttET.Rows(0).Item("et_valuta")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128523173669033500, "Impossibile emettere documenti di tipo 'Carico da produzione' INTERNI in valuta")))
                    Return False
                End If

                If NTSCInt(dttET.Rows(0).Item("et_magimp")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128523170290859500, "Codice magazzino scarico DI TESTATA obbligatorio per gli Scarichi a produzione")))
                    Return False
                End If

                If NTSCInt(dttET.Rows(0).Item("et_causcap")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128666578969218750, "Causale magazzino impegni DI TESTATA obbligatoria per i Carichi di produzione.")))
                    Return False
                End If

                If NTSCInt(dttTabucamTesta.Rows(0).Item("tb_causec")) <> 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128666579537343750, "Impossibile utilizzare causali di magazzino DI TESTATA doppie per i Carichi di produzioni.")))
                    Return False
                End If

                'Solo se è solare questo controllo!
                If Not bNoMsgCongruenzaMagimp Then
                    ' The account-versus-commitment-warehouse comparison only warns; a mismatch
                    ' does not make the header invalid.
                    oCldBoll.ValCodiceDb( _
                                         NTSCInt(dttET.Rows(0).Item("et_magimp")).ToString, _
                                         strDittaCorrente, _
                                         "TABMAGA", "N", "", dttTabmaga, "", "", "")
                    If dttTabmaga.Rows.Count > 0 Then
                        If NTSCInt(dttET.Rows(0).Item("et_conto")) <> NTSCInt(dttTabmaga.Rows(0).Item("tb_magconto")) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128666587255468750, "Il conto indicato in testata DOVREBBE essere uguale al conto associato al Magazzino impegni.")))
                        End If
                    End If
                End If

                '030616 - Avvertimento cf. issue 60043
                If strNetProDB.Trim <> "" And Not bInNuovoDocSilent Then
                    If bNew And Not bTerzista Then
                        Dim oNtsEvent As New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 129944417667382352, "ATTENZIONE: i carichi da produzione Interni dovrebbero essere importati da Net@Pro. Diversamente è possibile che lo stesso prodotto venga caricato 2 volte. Proseguire?"))
                        ThrowRemoteEvent(oNtsEvent)
                        If oNtsEvent.RetValue = "NO" Then
                            Return False
                        End If
                    End If
                End If
            Else
                ' Tipork ")" is the one non-production type allowed to carry a commitment
                ' warehouse.
                If NTSCStr(dttET.Rows(0).Item("et_tipork")) <> ")" Then
                    If Not NTSCInt(dttET.Rows(0).Item("et_magimp")) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128666577458906250, "Il codice magazzino impegni DI TESTATA deve essere 0 per questo tipo di documento.")))
                        Return False
                    End If
                End If
                ' The production unload causale must be zero for every document type except "T".
                If Not NTSCInt(dttET.Rows(0).Item("et_causcap")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128666577537812500, "La causale di scarico di produzione DI TESTATA deve essere 0 per questo tipo di documento.")))
                    Return False
                End If
            End If

            ' dttTabmaga is reused here for the document-type row (TABTPBF); from this point on
            ' its Rows(0) is read for tb_flacconto and tb_flresocl.
            oCldBoll.ValCodiceDb( _
                                 NTSCInt(dttET.Rows(0).Item("et_tipobf")).ToString, _
                                 strDittaCorrente, _
                                 "TABTPBF", "N", "", dttTabmaga, "", "", "")

            ' An unknown document-type code stops validation here, before any of the flags below
            ' are read.
            If dttTabmaga.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128666588735937500, "Il codice Tipo Bolla/Fattura inserito non è valido.")))
                Return False
            End If

            ' *** Controllo Conto ammesso per il tipo bolla

            If dttTabmaga.Rows(0).Item("tb_flacconto").ToString = "S" Then

                '20070323 (issue 49106, aggiunto acconti su ricevute fatture ricevute)
                If dttET.Rows(0).Item("et_tipork").ToString <> "A" _
                AndAlso dttET.Rows(0).Item("et_tipork").ToString <> "F" _
                AndAlso dttET.Rows(0).Item("et_tipork").ToString <> "S" _
                AndAlso dttET.Rows(0).Item("et_tipork").ToString <> "L" _
                AndAlso dttET.Rows(0).Item("et_tipork").ToString <> "C" Then

                    '*** ERR_0160 :  Solo documenti 'Fatture immed. emesse', 'Ricevute fisc. emesse', 'Fatt. ric. fisc. emesse', 'Fatture immed. ricevute' e 'Corrispettivi emessi' possono utilizzare un Tipo bolla/fattura di acconto.

                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128666589346250000, "Solo documenti 'Fatture immed. emesse', 'Ricevute fisc. emesse', 'Fatt. ric. fisc. emesse', 'Fatture immed. ricevute' e 'Corrispettivi emessi' possono utilizzare un Tipo bolla/fattura di acconto.")))
                    Return False
                End If
            End If

            '(2) 121204_26381,  25513 7/12/2004 se è cambiato il conto precedente e il TIPO BOLLA √ è definito il fido per il cliente corrente
            bResult = False   'Default
            h = NTSCInt(dttEt_conto.Rows(0).Item("an_fidodoc"))

            ' With per-document credit control the check runs, except when called from account
            ' validation. Without it, it runs on leaving the header when the setting is "S" and on
            ' account validation when the setting is "C".
            If h Then
                If Me.bDaValidazioneConto Then
                    bResult = False
                Else
                    bResult = True
                End If
            Else
                If Me.bInUscitaDaTestata AndAlso Me.strContrFidoInsolinInsDoc = "S" Then bResult = True
                If Me.bDaValidazioneConto AndAlso Me.strContrFidoInsolinInsDoc = "C" Then bResult = True
            End If

            ' Runs only when the account or document type differs from the last checked pair. For
            ' example, account 100 with last account 100, and type 5 with last type 3, triggers
            ' the check and then stores 100/5, so an identical next call skips it.
            If bResult AndAlso (NTSCInt(dttET.Rows(0).Item("et_conto")) <> Me.lContoOld OrElse NTSCInt(dttET.Rows(0).Item("et_tipobf")) <> Me.lTipoBFOld) Then
                ' Only new documents issued to a nonzero account are checked; quotations ("Q") are
                ' skipped when bNoCheckFidoSuPrev is set.
                If bNew And bDocEmesso And NTSCInt(dttET.Rows(0).Item("et_conto")) <> 0 Then
                    If Not (NTSCStr(dttET.Rows(0).Item("et_tipork")) = "Q" And bNoCheckFidoSuPrev) Then

                        Dim objParamFido As DTOMGDOCU_ParamFido = NTSIstanziaDTO(Of DTOMGDOCU_ParamFido)()

                        ' Pro-forma invoices skip CheckFidoInsol entirely when
                        ' bIgnoraFattureProforma is set, leaving bCheckFido False.
                        If NTSCStr(dttET.Rows(0).Item("et_proforma")) = "S" AndAlso bIgnoraFattureProforma Then
                            bCheckFido = False
                        Else
                            '66026 20/08/2018: problema info blocco
                            CheckFidoInsol(False, NTSCInt(dttET.Rows(0).Item("et_conto")), dttET, bCheckFido, objParamFido)
                        End If

                        ' With per-document credit control, the message lists the exceeded limits,
                        ' but validation continues to the later checks and is not rejected here.
                        If h Then
                            If objParamFido.bBloccaSalvataggio Then
                                Dim Risp As String
                                Risp = oApp.Tr(Me, 132654579616118119, "Attenzione! A causa dello sforamento ")
                                If objParamFido.bSforamentoFido Then
                                    Risp = Risp & "FIDO/"
                                End If
                                If objParamFido.bSforamentoInsoluti Then
                                    Risp = Risp & "Insoluti/"
                                End If
                                If objParamFido.bSforamentoRD Then
                                    Risp = Risp & "RD/"
                                End If
                                ' Drops the final character, the '/' after the last flag added.
                                ' For example, exceeded credit and RD give "...dello sforamento
                                ' FIDO/RD" followed by the closing text.
                                Risp = Risp.Substring(0, Risp.Length - 1) & oApp.Tr(Me, 132654698566040880, " non è possibile salvare il documento.")
                                ThrowRemoteEvent(New NTSEventArgs("", Risp))
                            Else
                            End If
                        Else
                            'cliente bloccato per fido/insoluti
                            If bCheckFido Then
                                ' A blocked customer is never reported while documents are created
                                ' by bInCreaDocDaGnor; the import and generation callers named
                                ' here only get a notice that processing continues.
                                If Not bInCreaDocDaGnor Then
                                    If strProgChiamante = "BEECIMPO" Then
                                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130657924106637309, "L'ordine verrà importato anche se il cliente risulta bloccato a causa del superamento del Fido.")))
                                    ElseIf (strProgChiamante = "BNORGNNP" AndAlso bGnnpCheckFidoInsolu_NoBlocco) _
                                        OrElse (strProgChiamante = "BNVEGNBF" AndAlso bGnbfCheckFidoInsolu_NoBlocco) Then
                                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130736688458132925, "L'ordine verrà elaborato anche se il cliente risulta bloccato a causa del superamento del Fido.")))
                                    Else
                                        ' Pro-forma invoices excluded from the credit check also
                                        ' suppress the block warning.
                                        If bIgnoraFattureProforma AndAlso NTSCStr(dttET.Rows(0).Item("et_proforma")) = "S" Then bIgnoraFatturaProf__Fido = True
                                        If Not PermettiSalvataggioContoFuoriFido() AndAlso Not bIgnoraFatturaProf__Fido Then
                                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128521107436726000, "Blocco cliente : Inserimento possibile ma conferma dell' impegno/documento impossibile, se  non verrà sbloccato nel frattempo !! ")))
                                        End If
                                        ' Marks the customer as blocked even when the warning was
                                        ' suppressed by PermettiSalvataggioContoFuoriFido or by
                                        ' the pro-forma exemption.
                                        bEraBloccato = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' The last-checked pair is updated whenever the check was due, even when an inner
                ' condition skipped it, so the same account and type are not checked again on the
                ' next call.
                Me.lContoOld = NTSCInt(dttET.Rows(0).Item("et_conto"))
                Me.lTipoBFOld = NTSCInt(dttET.Rows(0).Item("et_tipobf"))
            End If
            '22327 
            If bRilevaBloccoDaAnagra Then
                Dim dttAnagra As New DataTable
                oCldDocu.ValCodiceDb( _
                                     NTSCInt(dttET.Rows(0).Item("et_conto")).ToString, _
                                     strDittaCorrente, "ANAGRA", "N", "", dttAnagra, "", "", "")
                dttET.Rows(0).Item("et_blocco") = dttAnagra.Rows(0).Item("an_blocco").ToString
                dttAnagra.Clear()
            End If

            ' A document type that settles a down payment ("E") is allowed only for the twelve
            ' tipork codes listed in the message.
            If dttTabmaga.Rows(0).Item("tb_flacconto").ToString = "E" Then
                With dttET.Rows(0)
                    If .Item("et_tipork").ToString <> "A" _
    AndAlso .Item("et_tipork").ToString <> "B" _
    AndAlso .Item("et_tipork").ToString <> "F" _
    AndAlso .Item("et_tipork").ToString <> "S" _
    AndAlso .Item("et_tipork").ToString <> "L" _
    AndAlso .Item("et_tipork").ToString <> "M" _
    AndAlso .Item("et_tipork").ToString <> "W" _
    AndAlso .Item("et_tipork").ToString <> "T" _
    AndAlso .Item("et_tipork").ToString <> "N" _
    AndAlso .Item("et_tipork").ToString <> "C" _
    AndAlso .Item("et_tipork").ToString <> "J" _
    AndAlso .Item("et_tipork").ToString <> "E" Then
                        '*** ERR_0164
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128666589940156250, "Attenzione!" & vbNewLine & _
                                                                     "Solo i seguneti documenti possono utilizzare un Tipo bolla/fattura che evade un documento di acconto:" & vbNewLine & _
                                                                     " . Fatture Immediate Emesse" & vbNewLine & _
                                                                     " . D.D.T. Emessi" & vbNewLine & _
                                                                     " . Ricevute Fiscali Emesse" & vbNewLine & _
                                                                     " . Fatture/Ricevute Fiscali Emesse" & vbNewLine & _
                                                                     " . Fatture Immediate Ricevute" & vbNewLine & _
                                                                     " . Note di Accredito Emesse" & vbNewLine & _
                                                                     " . D.D.T. Ricevuti" & vbNewLine & _
                                                                     " . Carichi di Produzione" & vbNewLine & _
                                                                     " . Note di Prelievo" & vbNewLine & _
                                                                     " . Corrispettivi Emessi" & vbNewLine & _
                                                                     " . Note di Addebito Emesse" & vbNewLine & _
                                                                     " . Note di Accredito Ricevute")))
                        Return False
                    End If
                End With
            End If

            '20091123 25251
            If (dttTabmaga.Rows(0).Item("tb_flacconto").ToString = "S" Or dttTabmaga.Rows(0).Item("tb_flacconto").ToString = "E") And lConclpriv = NTSCInt(dttET.Rows(0).Item("et_conto")) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128734886597361839, "Non è possibile emettere documenti di acconto, o che evadono acconti, a clienti privati generici ")))
                Return False
            End If

            ' "Segue fattura" types ("S" or "F") are refused for the generic private account and
            ' for any account that IsClientePrivato reports as private.
            If (dttTabmaga.Rows(0).Item("tb_flresocl").ToString = "S" Or dttTabmaga.Rows(0).Item("tb_flresocl").ToString = "F") And (lConclpriv = NTSCInt(dttET.Rows(0).Item("et_conto")) Or oCldBoll.IsClientePrivato(strDittaCorrente, NTSCInt(dttET.Rows(0).Item("et_conto")))) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128666590868906250, "Non è possibile emettere documenti il cui Tipo bolla/fattura ha indicato 'Segue fattura' o 'Segue fattura ric. fiscale', a clienti privati generici ")))
                Return False
            End If

            ' Type "F" (follows receipt/invoice) is further limited to tipork B and F.
            If dttTabmaga.Rows(0).Item("tb_flresocl").ToString = "F" Then
                If dttET.Rows(0).Item("et_tipork").ToString <> "B" And dttET.Rows(0).Item("et_tipork").ToString <> "F" Then

                    '*** ERR_0165 : Solo documenti 'D.D.T. emessi' e 'Ricevute fiscali' possono utilizzare un Tipo bolla/fattura con indicato 'Segue fatt. ric. fiscale'.

                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128666591854531250, "Solo documenti 'D.D.T. emessi' e 'Ricevute fiscali' possono utilizzare un Tipo bolla/fattura con indicato 'Segue fatt. ric. fiscale'.")))
                    Return False
                End If
            End If
            ' bSegueFatt records the follow-up-invoice flag of the accepted document type for
            ' later processing.
            If dttTabmaga.Rows(0).Item("tb_flresocl").ToString = "S" Or dttTabmaga.Rows(0).Item("tb_flresocl").ToString = "F" Then
                bSegueFatt = True
            Else
                bSegueFatt = False
            End If
            ' For new documents: a positive exemption code on a VAT-inclusive header is refused
            ' unless the DocScorporoConCodeseTesta option allows it. It uses the same option as
            ' the first scorporo check above.
            If NTSCInt(dttET.Rows(0).Item("et_codese")) > 0 And dttET.Rows(0).Item("et_scorpo").ToString = "S" And bNew Then
                If Not CBool(oCldDocu.GetSettingBus("OPZIONI", ".", ".", "DocScorporoConCodeseTesta", "0", " ", "0")) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128666597868125000, "Un documento in esenzione non può essere di tipo IVA inclusa (scorporo).")))
                    Return False
                End If
            End If

            ' With plant management on, each warehouse on the header must belong to the current
            ' plant dtoGestStab.nCodStab. The second warehouse and the commitment warehouse are
            ' checked only when nonzero.
            If dtoGestStab.bGestStab Then
                If CheckStabMaga(dttET.Rows(0), "T") Then
                    rowTabmaga = GetTabmagaRow(NTSCInt(dttET.Rows(0).Item("et_magaz")))
                    If Not rowTabmaga Is Nothing Then
                        If NTSCStr(rowTabmaga("tb_codstab")) <> NTSCStr(dtoGestStab.nCodStab) Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132606483443263613, _
                                                                      "Impossibile emettere documento su magazzino |" & NTSCInt(dttET.Rows(0).Item("et_magaz")) & _
                                                                      "| associato allo stabilimento |" & NTSCStr(rowTabmaga("tb_codstab")) & "|.")))
                            ' After the message, focus moves to the warehouse field that failed,
                            ' so the user can correct it at once.
                            ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "edEt_Magaz"))
                            Return False
                        End If
                    End If

                    If NTSCInt(dttET.Rows(0).Item("et_magaz2")) Then
                        rowTabmaga = GetTabmagaRow(NTSCInt(dttET.Rows(0).Item("et_magaz2")))
                        If Not rowTabmaga Is Nothing Then
                            If NTSCStr(rowTabmaga("tb_codstab")) <> NTSCStr(dtoGestStab.nCodStab) Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132606483493739349, _
                                                                          "Impossibile emettere documento su magazzino2 |" & NTSCInt(dttET.Rows(0).Item("et_magaz2")) & _
                                                                          "| associato allo stabilimento |" & NTSCStr(rowTabmaga("tb_codstab")) & "|.")))
                                ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "edEt_magaz2"))
                                Return False
                            End If
                        End If
                    End If

                    If NTSCInt(dttET.Rows(0).Item("et_magimp")) Then
                        rowTabmaga = GetTabmagaRow(NTSCInt(dttET.Rows(0).Item("et_magimp")))
                        If Not rowTabmaga Is Nothing Then
                            If NTSCStr(rowTabmaga("tb_codstab")) <> NTSCStr(dtoGestStab.nCodStab) Then
                                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132606483539819384, _
                                                                          "Impossibile emettere dcoumento su magazzino impegni |" & NTSCInt(dttET.Rows(0).Item("et_magimp")) & _
                                                                          "| associato allo stabilimento |" & NTSCStr(rowTabmaga("tb_codstab")) & "|.")))
                                ThrowRemoteEvent(New NTSEventArgs("SETFOCUS", "edEt_magimp"))
                                Return False
                            End If
                        End If
                    End If
                End If
            End If

            ' Not for orders, only with manual contract-work handling, and only when the document
            ' already has body rows.
            If Not BORDINI AndAlso bClavMan AndAlso dttEC.Rows.Count > 0 Then
                rTabmaga = dsTabmaga.Tables("TABMAGA").Select("tb_codmaga=" & NTSCInt(dttET.Rows(0).Item("et_magaz")))
                If rTabmaga.Length > 0 Then
                    strFlClavo2 = NTSCStr(rTabmaga(0)("tb_flclavo"))
                End If

                ' The prompt appears only for a causale of type "E" on a warehouse with tb_flclavo
                ' "C", and only while bRicalcolaCLAVM is set. The Finally block clears that flag,
                ' so the question is asked at most once per request.
                If NTSCStr(dttTabucamTesta.Rows(0).Item("tb_tipcaum")) = "E" AndAlso strFlClavo2 = "C" AndAlso bRicalcolaCLAVM Then
                    Dim oNTSEvent As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 132645299374981924, "Effettuare il ricalcolo dei riferimenti al c/to lavoro su tutte le righe di questo documento?"))
                    ThrowRemoteEvent(oNTSEvent)

                    If oNTSEvent.RetValue = "YES" Then
                        ' On YES, ScriviMovCla rewrites the contract-work references of each body
                        ' row in order.
                        For i As Integer = 0 To dttEC.Rows.Count - 1
                            Me.ScriviMovCla(dttEC.Rows(i))
                        Next
                    End If
                End If
            End If

            ''20171025 Issue 70569
            ''Blocco il salvataggio laddove venga utilizzata una serie con tipo documento non abilitato per il tipo operazione
            ''Per default i flag sono compilati con "Ue", ossia vengono appunto simulate le condizioni tipiche di vendita in UE.
            Dim bOK As Boolean = True
            Dim tbTabStat As New DataTable

            Dim drSel As DataRow
            drSel = dttET.Rows(0)

            'Legge dalla tabella delle serie se la serie con anno e tipo documento è abilitata
            If SerieOSS_IOSS_Valida(NTSCInt(drSel("et_anno")), NTSCStr(drSel("et_serie")), tbTabStat) AndAlso (Not tbTabStat Is Nothing) AndAlso (tbTabStat.Rows.Count > 0) Then
                ' SerieOSS_IOSS_Valida fills tbTabStat with the document types allowed for this
                ' year and series. Tipork "N" is looked up as "A".
                If tbTabStat.Select("tb_numtipo = " & CStrSQL(IIf(NTSCStr(drSel("et_tipork")) = "N", "A", NTSCStr(drSel("et_tipork"))).ToString)).Length > 0 Then

                    ' VENDITE IN UE
                    If Not ((NTSCStr(dttEt_conto.Rows(0).Item("an_privato")).ToUpper = "S" OrElse NTSCInt(oCldDocu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "OSS_IOSS_abilita_ditte", "0", ".", "0")) = True) _
                        AndAlso (NTSCStr(dttEt_conto.Rows(0).Item("an_tpsogiva")).ToUpper = "I" _
                        AndAlso Not dttEt_conto.Rows(0).Item("an_stato").Equals(DBNull.Value) _
                        AndAlso NTSCStr(dttEt_conto.Rows(0).Item("an_stato")).Trim <> "")) _
                        OrElse NTSCStr(dttEt_conto.Rows(0).Item("an_stato")).ToUpper = "I" Then
                        ' AMMESSO SOLO IL CLIENTE PRIVATO, INTRA-CEE E NON ITALIANO

                        bOK = False
                    End If

                    ' When a different destination is given, its result replaces the customer
                    ' result: a destination whose country is foreign and whose TABSTAT row has
                    ' tb_ue "S" passes even for a customer that failed above.
                    If NTSCInt(drSel("et_coddest")) > 0 Then
                        Dim dttDestinazione As New DataTable
                        ' A destination code that cannot be found rejects the header without a
                        ' message.
                        If Not oCldDocu.ValCodiceDb(NTSCStr(drSel("et_coddest")), strDittaCorrente, "DESTDIV", "N", "", dttDestinazione, NTSCStr(drSel("et_conto")), "", "") OrElse (dttDestinazione.Rows.Count = 0) Then
                            Return False
                        End If
                        If Not dttDestinazione.Rows(0).Item("dd_stato").Equals(DBNull.Value) AndAlso NTSCStr(dttDestinazione.Rows(0).Item("dd_stato")).Trim <> "" AndAlso NTSCStr(dttDestinazione.Rows(0).Item("dd_stato")).Trim <> "I" Then
                            ' ATTIVO QUANDO IL DESTINATARIO DIVERSO È PRESENTE, E IN "UE", "NORD CYPRUS" O "FINLAND IS" 
                            Dim TabStat As New DataTable
                            If oCldDocu.ValCodiceDb(NTSCStr(dttDestinazione.Rows(0).Item("dd_stato")), strDittaCorrente, "TABSTAT", "S", "", TabStat, "", "", "") AndAlso NTSCStr(TabStat.Rows(0).Item("tb_ue")).ToUpper = "S" Then
                                bOK = True
                            Else
                                bOK = False
                            End If
                        Else
                            ' A destination with a blank country or country "I" fails the rule.
                            bOK = False
                        End If
                    End If
                End If
            End If

            ' A single message covers both the customer and the destination failure, and shows the
            ' year and series that triggered the rule.
            If Not bOK Then

                ' 20190409 - #69507: Aggiunto alla stringa che viene comunicata all'utente in caso di errore,
                '  il blocco di controlli previsti nella issue. Quindi è possibile indicare solo Clienti 'Privati', di 
                ' tipo 'Intra CEE' e NON italiani, o una Destinazione di tipo 'Intra CEE' che non sia Italia.

                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132939054287142328, "Attenzione!" & vbNewLine &
                                            "Per questo tipo di documento," & vbNewLine &
                                            "con anno ('|" & NTSCStr(drSel("et_anno")) & "|') e Serie ('|" & NTSCStr(drSel("et_serie")) & "|') indicati" & vbNewLine &
                                            "è possibile indicare solo Clienti 'Privati', di tipo 'Intra CEE' e NON italiani" & vbNewLine &
                                            "oppure una Destinazione di tipo 'Intra CEE' che non sia Italia.")))
                Return False
            End If
            ' FINE CONTROLLO IVA IN UE

            '#Impiantisti
            If Not CorpoTestPreSalvaCancella_Impiantisti() Then
                Return False
            End If

            ' Reached only when every blocking rule passed; warnings raised earlier do not change
            ' the result.
            Return True

        Catch Err As Exception
            GestErr(Err, Me, "")
        Finally
            ' Runs on every exit, so the next call starts with an empty table and both one-shot
            ' flags cleared.
            dttTabmaga.Clear()
            bInUscitaDaTestata = False
            bRicalcolaCLAVM = False
        End Try
    End Function

End Class
