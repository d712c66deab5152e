' Imports payment rows onto existing documents and rebuilds orders and delivery documents (DDT)
' from transferred movement rows. Payment lines are fixed-width text: a type flag, a document code
' and an amount are cut out by column and passed to the data layer, and a counter still at zero
' after that call is reported as a missing document. Order generation loads the movement rows
' through oCldTras and opens the target key through oCleGsor, stopping if a header already exists.
' It then clears that manager's working tables, lets AggiornaOrd fill header and lines, and saves.
' DDT generation follows the same load, check, fill and save path through oCleBoll, and each
' method either rethrows errors as NTSException or raises them as remote events, as
' GestErrorCallThrow decides.
Imports System
Imports System.Data
Imports System.Data.Common
Imports Microsoft.VisualBasic
Imports System.IO

Partial Public Class CLETVTRAS
    Inherits CLE__BASN
    '*--------------------------------------------------------------------------------*
    '* Data Dictionary
    '*--------------------------------------------------------------------------------*

#Region " Tratta la riga "
    ''' <summary>
    ''' Returns True for every line it handles, including skipped or rejected ones, so one bad line
    ''' never stops the import; False only comes from the error handler when it does not rethrow.
    ''' </summary>
    Public Overridable Function TrattaRigaIncassiDocImportati(ByVal strLine As String, ByVal nAnno As Integer, _
                                                              ByVal strSerie As String, ByVal bCorrisp As Boolean) As Boolean
        '* --- Function TrattaRigaIncassiDocImportati
        ' Riporta gli incassi importati sui documenti della relativa contabile
        Try
            ' Column 81 holds the document kind; a line whose flag is neither F nor B, in either
            ' case, is skipped and still counts as handled.
            If Not (UCase(Mid(strLine, 81, 1)) = "F" Or _
                    UCase(Mid(strLine, 81, 1)) = "B") Then
                Return True
            End If
            Dim nTipoPart As String
            ' With bCorrisp set the kind is always C whatever the flag; otherwise F maps to A and
            ' B stays B.
            If bCorrisp Then
                nTipoPart = "C"
            Else
                If UCase(Mid(strLine, 81, 1)) = "F" Then
                    nTipoPart = "A"
                Else
                    nTipoPart = "B"
                End If
            End If
            ' Columns 46 to 53 hold the document code; a line shorter than 46 characters gives an
            ' empty string, which IsNumeric rejects, so the line is discarded with a message
            ' instead of failing.
            Dim strAppo As String = Mid(strLine, 46, 8)
            Dim nCodpart As Integer
            If IsNumeric(strAppo) Then
                nCodpart = NTSCInt(strAppo)
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892657196954453, "Errore nel file acquisito, incassi: codice partita/documento (prime 8 cifre) '|" & strAppo & "|' non numerico. Riga incasso scartata.")))
                Return True
            End If
            ' Columns 68 to 79 carry the amount as 12 characters, converted to Decimal only after
            ' IsNumeric accepts them.
            strAppo = Mid(strLine, 68, 12)
            Dim nImpo As Decimal
            If IsNumeric(strAppo) Then
                nImpo = NTSCDec(strAppo)
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892660596631366, "Errore nel file acquisito, incassi: campo importo '|" & strAppo & "|' non numerico. Riga incasso scartata.")))
                Return True
            End If
            ' Starts at zero so that, if the data-layer call leaves it unchanged, the check below
            ' reports the document as not found.
            Dim nCounter As Integer = 0

            ' Hands the amount, lIIGefadi, the kind, year, series and document code to the
            ' data-layer method of the same name.
            oCldTras.TrattaRigaIncassiDocImportati(nImpo, lIIGefadi, nTipoPart, nAnno, strSerie, nCodpart, nCounter)

            ' A zero counter only raises a message; the method still returns True and the import
            ' goes on.
            If nCounter = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892660969891115, "Errore nel file acquisito, incassi: impossibile aggiornare il valore incassato (|" & CStr(nImpo) & "|) sul documento |" & CStr(nCodpart) & "|. Documento non presente.")))
            End If

            Return True
        Catch Err As Exception
            ' If the error is not rethrown, the function ends without a Return and so yields
            ' False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
#End Region

#Region " Genera Ordine "
    ''' <summary>
    ''' Returns False without saving when the source has no rows, the order cannot be opened, a
    ''' header already exists, or filling or saving fails.
    ''' </summary>
    Public Overridable Function GeneraOrd(ByVal strTipo As String, ByVal nAnno As Integer, _
                                         ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal nCodCaum As Integer, _
                                         ByVal nVettore As Integer) As Boolean
        '* --- Function GeneraOrd
        ' Crea un ordine a partire da un movimento
        Try
            Dim dsTrasferimento As New DataSet
            Dim dstTTMoPernp As DataSet = Nothing
            oCldTras.GeneraOrdGetTTmopernp(strDittaCorrente, lIITTMoPernp, strTipo, nAnno, strSerie, lNumdoc, dstTTMoPernp)
            ' An empty TTMOPERNP table means nothing to copy; this check is also what lets
            ' AggiornaOrd read row 0 safely.
            If dstTTMoPernp.Tables("TTMOPERNP").Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892684679562723, "Nessuna riga rilevata nell'ordine |" & lNumdoc & "|.")))
                Return False
            End If

            If Not oCleGsor.ApriOrdine(strDittaCorrente, False, strTipo, nAnno, strSerie, lNumdoc, dsTrasferimento) Then Return False
            oCleGsor.bInApriDocSilent = True
            ' Header rows present after ApriOrdine are treated as an existing order with this key,
            ' so nothing is generated.
            If Me.oCleGsor.dsShared.Tables("TESTA").Rows.Count > 0 Then
                lNumdoc = lNumdoc - 1
                Return False
            End If

            ' Reset variabili dell docmngr, mancano var test 100%
            oCleGsor.ResetVar()

            ' These flags stay set through AggiornaOrd and SalvaOrdine, which run against the same
            ' manager.
            oCleGsor.bNew = True
            oCleGsor.bHasChangesET = True

            oCleGsor.bInCreaDocDaGnor = True
            oCleGsor.bInDuplicadoc = True
            oCleGsor.bSaltaAfterInsert = True
            ' Elimina eventuali dati delle tabelle MNT
            oCleGsor.dttET.Rows.Clear()
            ' dttEC must start empty because AggiornaOrd addresses each new line by the last index
            ' of the table.
            oCleGsor.dttEC.Rows.Clear()
            oCleGsor.dttECIMP.Rows.Clear()
            'Elimina le tabelle MN per dati complementari.
            If Not (oCleGsor.dttECTC Is Nothing) Then
                ' The complementary tables are optional: they are cleared only when dttECTC
                ' exists, and dttECIMPTC is cleared with it without a check of its own.
                oCleGsor.dttECTC.Rows.Clear()
                oCleGsor.dttECIMPTC.Rows.Clear()
            End If
            oCleGsor.dttATTIVIT.Rows.Clear()
            oCleGsor.dttASSRIS.Rows.Clear()

            ' Fills header and lines from the loaded movement rows; the order is saved only if
            ' this succeeds.
            If Not AggiornaOrd(dstTTMoPernp.Tables("TTMOPERNP"), strTipo, nAnno, strSerie, lNumdoc, nVettore, nCodCaum) Then _
                                Return False

            If Not oCleGsor.SalvaOrdine("N") Then
                Return False
            End If
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
#End Region

#Region " Aggiorna Ordine "
    ''' <summary>
    ''' Fills the manager's header from the first source row and adds one order line per source row;
    ''' an empty dttRiga would make Rows(0) throw, ending in the handler.
    ''' </summary>
    Public Overridable Function AggiornaOrd(ByRef dttRiga As DataTable, ByVal strTipork As String, _
                          ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, _
                          ByVal nVettore As Integer, ByVal nCausale As Integer) As Boolean
        '* --- Function AggiornaOrd
        ' Aggiorna i campi di testata e riga dopo averlo creato
        Try
            Dim dQuant As Decimal = 0
            Dim nCount As Integer = 0

            ' Mette a posto le testate della bolla n°
            oCleGsor.dttET.Rows.Add(oCleGsor.dttET.NewRow)

            ' Rows(0) is the row just added only because GeneraOrd cleared dttET beforehand.
            Dim drET As DataRow = oCleGsor.dttET.Rows(0)
            drET("codditt") = "."
            drET("codditt") = strDittaCorrente
            drET("et_tipork") = strTipork
            drET("et_anno") = nAnno
            drET("et_serie") = strSerie
            drET("et_numdoc") = lNumdoc
            ' The order date serves as both document and delivery date; every header value comes
            ' from the first source row, whatever later rows hold.
            drET("et_datdoc") = dttRiga.Rows(0)("mn_datord")
            drET("et_datcons") = dttRiga.Rows(0)("mn_datord")
            drET("et_codpaga") = dttRiga.Rows(0)("td_codpaga")
            drET("et_tipobf") = dttRiga.Rows(0)("mn_tipobf")
            drET("et_conto") = dttRiga.Rows(0)("mn_conto")
            drET("et_datapag") = dttRiga.Rows(0)("mn_datapag")

            drET("et_codagen") = dttRiga.Rows(0)("mn_codagen")
            drET("et_listino") = dttRiga.Rows(0)("mn_commen")

            drET("et_scont1") = dttRiga.Rows(0)("mn_tmscont1")
            drET("et_scont2") = dttRiga.Rows(0)("mn_tmscont2")
            drET("et_scopag") = dttRiga.Rows(0)("mn_scopag")

            drET("et_magaz") = dttRiga.Rows(0)("mn_magaz")
            drET("et_magaz2") = dttRiga.Rows(0)("mn_magaz2")

            drET("et_valuta") = dttRiga.Rows(0)("mn_valuta")
            drET("et_acuradi") = "V"
            ' Carrier and transport reason come from the caller's arguments, not from the movement
            ' rows.
            drET("et_vettor") = nVettore
            drET("et_caustra") = nCausale
            drET("et_coddest") = dttRiga.Rows(0)("mn_coddest")
            drET("et_codese") = dttRiga.Rows(0)("mn_codese")
            drET("et_codcena") = dttRiga.Rows(0)("mn_codcena")
            drET("et_abi") = dttRiga.Rows(0)("mn_abi")
            drET("et_cab") = dttRiga.Rows(0)("mn_cab")
            drET("et_banc1") = dttRiga.Rows(0)("mn_banc1")
            drET("et_banc2") = dttRiga.Rows(0)("mn_banc2")
            drET("et_ultagg") = Now
            drET = Nothing

            ' Aggiorna le righe
            If Not oCleGsor.OkTestata() Then
                Return False
            End If
            ' Source rows are copied in order; with three rows on the cleared table the new lines
            ' get indexes 0, 1 and 2, each finished before the next is added.
            For r As Integer = 0 To dttRiga.Rows.Count - 1
                nCount = nCount + 1
                oCleGsor.dttEC.Rows.Add(oCleGsor.dttEC.NewRow)
                Dim drEC As DataRow = oCleGsor.dttEC.Rows(oCleGsor.dttEC.Rows.Count - 1)
                drEC("codditt") = "."
                drEC("codditt") = strDittaCorrente

                drEC("ec_codart") = dttRiga.Rows(r)("mn_codart")
                drEC("ec_descr") = dttRiga.Rows(r)("mn_descr")
                drEC("ec_desint") = dttRiga.Rows(r)("mn_desint")
                drEC("ec_magaz") = dttRiga.Rows(r)("mn_magaz")
                drEC("ec_magaz2") = dttRiga.Rows(r)("mn_magaz2")
                drEC("ec_unmis") = dttRiga.Rows(r)("mn_unmis")
                drEC("ec_colli") = dttRiga.Rows(r)("mn_mmcolli")
                drEC("ec_quant") = dttRiga.Rows(r)("mn_mmquant")
                drEC("ec_prezzo") = dttRiga.Rows(r)("mn_prezzo")
                drEC("ec_scont1") = dttRiga.Rows(r)("mn_scont1")
                drEC("ec_scont2") = dttRiga.Rows(r)("mn_scont2")
                drEC("ec_scont3") = dttRiga.Rows(r)("mn_scont3")
                drEC("ec_provv") = dttRiga.Rows(r)("mn_provv")
                drEC("ec_codiva") = dttRiga.Rows(r)("mn_codiva")
                drEC("ec_preziva") = dttRiga.Rows(r)("mn_preziva")
                drEC("ec_prezvalc") = dttRiga.Rows(r)("mn_prezvalc")
                drEC("ec_controp") = dttRiga.Rows(r)("mn_controp")
                drEC("ec_stasino") = dttRiga.Rows(r)("mn_stasino")
                drEC("ec_prelist") = dttRiga.Rows(r)("mn_prelist")
                drEC("ec_codcfam") = dttRiga.Rows(r)("mn_codcfam")
                drEC("ec_commeca") = dttRiga.Rows(r)("mn_commeca")
                drEC("ec_subcommeca") = dttRiga.Rows(r)("mn_subcommeca")
                drEC("ec_valore") = dttRiga.Rows(r)("mn_mmvalore")
                drEC("ec_contocontr") = dttRiga.Rows(r)("mn_contocontr")
                drEC("ec_codcena") = dttRiga.Rows(r)("mn_codcena")
                drEC("ec_vprovv") = dttRiga.Rows(r)("mn_mmvprovv")
                drEC("ec_vprovv2") = dttRiga.Rows(r)("mn_mmvprovv2")
                drEC("ec_ump") = dttRiga.Rows(r)("mn_ump")
                drEC("ec_lotto") = dttRiga.Rows(r)("mn_lotto")
                drEC("ec_ricimp") = dttRiga.Rows(r)("mn_flstat")

                ' Each line takes the same order date as its delivery date.
                drEC("ec_datconsor") = dttRiga.Rows(r)("mn_datord")
                drEC("ec_ultagg") = Now
                drEC("ec_perqta") = dttRiga.Rows(r)("mn_perqta")
                drEC("ec_valore") = dttRiga.Rows(r)("mn_mmvalore")
                drEC("ec_scont4") = dttRiga.Rows(r)("mn_scont4")
                drEC("ec_scont5") = dttRiga.Rows(r)("mn_scont5")
                drEC("ec_scont6") = dttRiga.Rows(r)("mn_scont6")
                drEC = Nothing
                ' Both calls target the line just filled, by last index, so SettaValoriRiga
                ' completes its values before RecordSalva records it.
                oCleGsor.SettaValoriRiga(oCleGsor.dttEC.Rows(oCleGsor.dttEC.Rows.Count - 1))
                oCleGsor.RecordSalva(oCleGsor.dttEC.Rows.Count - 1, False, Nothing)
            Next

            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
#End Region

#Region " Genera DDT "
    ''' <summary>
    ''' Same load, check, fill and save flow as GeneraOrd but through oCleBoll; a rejected key or
    ''' failed save is written to the log instead of being raised as an event.
    ''' </summary>
    Public Overridable Function GeneraDoc(ByVal strTipo As String, ByVal nAnno As Integer, _
                                           ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal nCodCaum As Integer, _
                                           ByVal nVettore As Integer) As Boolean
        '* --- Function GeneraDoc
        ' Crea un DDT a partire da un movimento
        Try
            Dim dstTTMoPernp As DataSet = Nothing
            oCldTras.GeneraDocGetTTmopernp(strDittaCorrente, lIITTMoPernp, strTipo, nAnno, strSerie, lNumdoc, dstTTMoPernp)
            ' No movement rows means no document; this also keeps AggiornaDoc from receiving an
            ' empty table.
            If dstTTMoPernp.Tables("TTMOPERNP").Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128892907608281393, "Nessuna riga rilevata nel documento |" & lNumdoc & "|.")))
                Return False
            End If

            ' A False from NuovoDocumento is logged as a key already present in the archive, and
            ' the document is skipped.
            If Not oCleBoll.NuovoDocumento(strDittaCorrente, strTipo, nAnno, strSerie, lNumdoc) Then
                LogWrite("Documento tipo '" & strTipo & "', anno " & nAnno & ", serie '" & strSerie & "', numero " & lNumdoc & " già presente in archivio. Documento scartato.", True)
                Return False
            End If
            oCleBoll.bInNuovoDocSilent = True
            ' A failure here returns False without a log entry of its own.
            If Not AggiornaDoc(dstTTMoPernp.Tables("TTMOPERNP"), strTipo, nAnno, strSerie, lNumdoc, nVettore, nCodCaum) Then Return False
            ' Saves the new DDT; a failed save is logged and the method returns False.
            If Not oCleBoll.SalvaDocumento("N") Then
                LogWrite(oApp.Tr(Me, 128843594045134000, "Documento non salvato"), True)
                Return False
            End If
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
#End Region

End Class
