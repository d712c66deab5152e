' Works on the offer currently loaded in the dttET header row 0 and in DataSets with "TESTA" and
' "CORPO" tables. It recomputes up to 8 payment installments from the header totals through
' CalcolaScad, renumbers a document's header and body keys, and hands zoom searches, print queries
' and the printed-flag update to oCldGsof. It also builds a price format mask and loads default
' fields from TABPEVE and TABPEAC. Methods that read dttET.Rows(0) need a header row to be loaded
' first. Most errors go through GestError: they are rethrown as NTSException when
' GestErrorCallThrow is true and raised as a remote event otherwise, while TrovaFmtPrz and
' LeggePevePeac always rethrow.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR
Imports System.Windows.Forms
Imports SytaVan.CLDCRGSOF
Imports SytaVan.CLE__BASN
Imports SytaVan.CLE__BASE

Partial Public Class CLECRGSOF
    Inherits CLE__BASN

    ' Variabili per passaggio di informazioni fra le maschere

    ' parametri di default, letti dalla TABPEVE

    ' parametri di default, letti dalla TABPEAC

    Public Overridable Function CalcolaScadenzeStandard(ByVal bVisMessageSaldo0 As Boolean) As Boolean
        ' Net amount to be split into installments, in the company currency, with dTotfatval as
        ' its foreign-currency twin.
        Dim dTotfat As Decimal = 0
        Dim dTotfatval As Decimal = 0
        Dim dIva As Decimal = 0
        Dim dIvaval As Decimal = 0
        Dim strDatrif As String = ""
        Dim i As Integer
        Dim lErrore As Integer = 0
        ' Payment types filled by CalcolaScad, indexed by installment number; only indexes 1 to 8
        ' are copied back to the header.
        Dim nTippaga(0 To 60) As Integer
        Dim strMessageErr As String = ""
        Dim structCalcScad As New CLELBMENU.ParamCalcScad

        'Dati testata
        Dim rstET As DataTable = New DataTable

        ' If an exception is caught, the function falls through without a Return and so yields
        ' False.
        Try
            ' Totali del documento
            Dim rowTesta As DataRow = dttET.Rows(0)
            ' Worked example: et_totdoc 1000, et_abbuono 10 and et_totomag 90 give dTotfat = 900.
            dTotfat = NTSCDec(rowTesta("et_totdoc")) - NTSCDec(rowTesta("et_abbuono")) - NTSCDec(rowTesta("et_totomag"))
            dTotfatval = NTSCDec(rowTesta("et_totdocv")) - NTSCDec(rowTesta("et_abbuonov")) - NTSCDec(rowTesta("et_totomagv"))
            ' With nothing left to pay, all 8 installment slots are cleared; the result is False
            ' with a message when bVisMessageSaldo0 is set, and a silent True otherwise.
            If dTotfat = 0 Then
                For i = 1 To 8
                    dttET.Rows(0)("et_tippaga_" & i.ToString) = 0
                    dttET.Rows(0)("et_datsca_" & i.ToString) = System.DBNull.Value
                    dttET.Rows(0)("et_impsca_" & i.ToString) = 0
                    dttET.Rows(0)("et_impscav_" & i.ToString) = 0
                Next
                If bVisMessageSaldo0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128669130316250000, "La modifica delle rate di scadenza è consentita solo documenti dove la rimanenza a pagare è maggiore di zero.")))
                    Return False
                End If
                Return True
            End If
            ' The delivery date, as a short date string, is the reference date the due dates are
            ' calculated from.
            strDatrif = NTSCDate(dttET.Rows(0)("et_datcons")).ToShortDateString()

            ' VAT is summed over the 8 tax slots of the header, in both currencies.
            For i = 1 To 8
                dIva += NTSCDec(dttET.Rows(0)("et_imposta_" & i.ToString))
                dIvaval += NTSCDec(dttET.Rows(0)("et_impostav_" & i.ToString))
            Next

            structCalcScad.nCodpaga = NTSCInt(dttET.Rows(0)("et_codpaga"))
            structCalcScad.strDatrif = strDatrif
            structCalcScad.dTotfat = dTotfat
            structCalcScad.dTotfatval = dTotfatval
            structCalcScad.dIva = dIva
            structCalcScad.dIvaval = dIvaval
            ' Expenses are the sum of et_speacc, et_speinc, et_bolli and et_speimb, with the same
            ' four "v" columns for the foreign currency.
            structCalcScad.dSpese = (NTSCDec(rowTesta("et_speacc")) + NTSCDec(rowTesta("et_speinc")) + NTSCDec(rowTesta("et_bolli")) + NTSCDec(rowTesta("et_speimb")))
            structCalcScad.dSpeseval = (NTSCDec(rowTesta("et_speaccv")) + NTSCDec(rowTesta("et_speincv")) + NTSCDec(rowTesta("et_bolliv")) + NTSCDec(rowTesta("et_speimbv")))

            ' Gestione Split Payment
            If oCldGsof.CheckCausaleSplitPaymentFromTpbf(strDittaCorrente, NTSCInt(rowTesta("et_tipobf"))) Then
                ' Lo split payment VA sempre applicato prima del calcolo delle scadenze
                structCalcScad.dTotfat -= structCalcScad.dIva
                ' With split payment, VAT comes off the total before the calculation and dIva
                ' becomes 0; for example, total 1220 with VAT 220 is passed as total 1000 with VAT
                ' 0.
                dTotfat -= structCalcScad.dIva
                structCalcScad.dIva = 0
            End If

            ' The return value is used as the number of installments produced; dates, amounts and
            ' types come back by index in strDatsca, dImpsca, dImpscaval and nTippaga.
            lErrore = CType(oCleComm, CLELBMENU).CalcolaScad(strDittaCorrente, structCalcScad.nCodpaga, structCalcScad.strDatrif, _
                                        structCalcScad.dTotfat, structCalcScad.dTotfatval, structCalcScad.dIva, _
                                        structCalcScad.dIvaval, structCalcScad.dSpese, structCalcScad.dSpeseval, _
                                        structCalcScad.strDatsca, structCalcScad.dImpsca, structCalcScad.dImpscaval, _
                                        nTippaga, strMessageErr, NTSCInt(dttET.Rows(0)("et_valuta")), lContoCF)
            ' A message from the calculation is only shown; it does not stop the installments from
            ' being written.
            If strMessageErr <> "" Then
                ThrowRemoteEvent(New NTSEventArgs("", strMessageErr))
            End If

            'Messaggi errori
            If lErrore < 1 Or lErrore > 8 Then
                ' Only when bVisMessageSaldo0 is set does a count outside 1..8 clear the slots and
                ' return False; otherwise execution continues, so a count below 1 leaves all slots
                ' empty.
                If bVisMessageSaldo0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128669136551718750, "E' possibile modificare pagamenti con al massimo 8 rate.")))
                    For i = 1 To 8
                        dttET.Rows(0)("et_tippaga_" & i.ToString) = 0
                        dttET.Rows(0)("et_datsca_" & i.ToString) = System.DBNull.Value
                        dttET.Rows(0)("et_impsca_" & i.ToString) = 0
                        dttET.Rows(0)("et_impscav_" & i.ToString) = 0
                    Next
                    Return False
                End If
            End If

            ' All 8 slots are reset before copying, so a shorter plan cannot keep stale rows; for
            ' example, going from 4 installments to 2 clears slots 3 and 4.
            For i = 1 To 8
                dttET.Rows(0)("et_tippaga_" & i.ToString) = 0
                dttET.Rows(0)("et_datsca_" & i.ToString) = System.DBNull.Value
                dttET.Rows(0)("et_impsca_" & i.ToString) = 0
                dttET.Rows(0)("et_impscav_" & i.ToString) = 0
            Next
            For i = 1 To lErrore
                dttET.Rows(0)("et_tippaga_" & i.ToString) = nTippaga(i)
                dttET.Rows(0)("et_datsca_" & i.ToString) = structCalcScad.strDatsca(i)
                dttET.Rows(0)("et_impsca_" & i.ToString) = structCalcScad.dImpsca(i)
                dttET.Rows(0)("et_impscav_" & i.ToString) = structCalcScad.dImpscaval(i)
                ' Stops at the eighth slot, so a count above 8 that reaches this loop is cut to 8
                ' installments.
                If i = 8 Then Exit For
            Next
            rowTesta = Nothing
            Return True
        Catch exc As Exception
            ' The same error pattern recurs in this class: rethrow when GestErrorCallThrow is
            ' true, otherwise report the error as a remote event.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me,, oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me,, oApp.InfoError)))
        Finally
            rstET.Clear()
        End Try
    End Function

    Public Overridable Function CambiaNumdoc(ByRef ds As DataSet, ByVal lNewProgr As Integer, Optional ByVal strNewSerie As String = "", _
                               Optional ByVal nNewAnno As Integer = 0, Optional ByVal bTestNumdoc As Boolean = False, Optional nNewVers As Integer = 0) As Boolean
        Dim i As Integer = 0
        Try

            ' Zero or empty arguments mean "leave unchanged", so a call that changes nothing
            ' returns True at once.
            If lNewProgr = 0 And strNewSerie = "" And nNewAnno = 0 And nNewVers = 0 Then
                Return True
            End If

            ' The duplicate check uses the arguments exactly as passed, together with the current
            ' et_tipork.
            If bTestNumdoc Then
                ' Test se esiste un'offerta con i parametri indicati. Se esiste restituisce false
                If oCldGsof.EsisteOfferta(strDittaCorrente, ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString(), nNewAnno, strNewSerie, lNewProgr, nNewVers) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222099375000, "Esiste già un offerta con le stesse caratteristiche di quello che si desidera creare.")))
                    Return False
                End If
            End If

            ' Only the first header row is renumbered.
            If lNewProgr <> 0 Then
                ds.Tables("TESTA").Rows(0).Item("et_numdoc") = lNewProgr
            End If
            ' i is still 0 here, so Rows(i) is the same first header row.
            If strNewSerie <> "" Then
                ds.Tables("TESTA").Rows(i).Item("et_serie") = strNewSerie
            End If
            If nNewAnno <> 0 Then
                ds.Tables("TESTA").Rows(i).Item("et_anno") = nNewAnno
            End If
            If nNewVers <> 0 Then
                ds.Tables("TESTA").Rows(i).Item("et_vers") = nNewVers
            End If

            'DataSet Corpo
            For i = 0 To ds.Tables("CORPO").Rows.Count - 1
                ' Each body row gets the same changed keys, so the body stays consistent with the
                ' header.
                If lNewProgr <> 0 Then
                    ds.Tables("CORPO").Rows(i).Item("ec_numdoc") = lNewProgr
                End If
                If strNewSerie <> "" Then
                    ds.Tables("CORPO").Rows(i).Item("ec_serie") = strNewSerie
                End If
                If nNewAnno <> 0 Then
                    ds.Tables("CORPO").Rows(i).Item("ec_anno") = nNewAnno
                End If
                If nNewVers <> 0 Then
                    ds.Tables("CORPO").Rows(i).Item("ec_vers") = nNewVers
                End If
            Next
            Return True
        Catch exc As Exception
            ' When an error is reported as an event rather than thrown, the function returns False
            ' by default.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me,, oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me,, oApp.InfoError)))
        End Try
    End Function


    'Funzione che esegue la query che effettua lo zoom
    Public Overridable Function ZoomSeor(ByVal nAnno As Integer, ByVal strSerie As String, ByVal lContoDa As Integer, ByVal lContoA As Integer, _
    ByVal strDataDa As String, ByVal strDataA As String, ByVal strDatConsDa As String, ByVal strDatConsA As String, _
    ByVal strOggetto As String, ByVal strDitta As String) As DataSet
        Try
            Dim oggetto As Object = Nothing
            ' The arguments are packed in declaration order so that a custom override can receive
            ' them.
            Dim args(9) As Object
            args(0) = nAnno
            args(1) = strSerie
            args(2) = lContoDa
            args(3) = lContoA
            args(4) = strDataDa
            args(5) = strDataA
            args(6) = strDatConsDa
            args(7) = strDatConsA
            args(8) = strOggetto
            args(9) = strDitta
            Dim alParameters As New ArrayList(args)

            ' If a custom implementation handles the call, its DataSet is returned and the
            ' standard query is skipped.
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, alParameters, oggetto) Then
                Return CType(oggetto, DataSet)
            End If
            ' The standard path calls the overload with empty extended filters for the header and
            ' for the rows.
            Return ZoomSeor(nAnno, strSerie, lContoDa, lContoA, strDataDa, strDataA, strDatConsDa, strDatConsA, strOggetto, strDitta, "", "")
        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me,, oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me,, oApp.InfoError)))
            Return Nothing
        End Try
    End Function

    'Funzione che esegue la query che effettua lo zoom
    Public Overridable Function ZoomSeor(ByVal nAnno As Integer, ByVal strSerie As String, ByVal lContoDa As Integer, ByVal lContoA As Integer, _
    ByVal strDataDa As String, ByVal strDataA As String, ByVal strDatConsDa As String, ByVal strDatConsA As String, _
    ByVal strOggetto As String, ByVal strDitta As String, ByVal strWhereFiltriEstesi As String, ByVal strWhereFiltriEstesiRighe As String) As DataSet
        Try
            ' Adds the CRM state held by the class (bModuloCRM, bIsCRMUser, nSedoCodageAccdito) to
            ' the caller's filters.
            Return oCldGsof.ZoomSeor(nAnno, strSerie, lContoDa, lContoA, strDataDa, strDataA, strDatConsDa, strDatConsA, strOggetto, strDitta, bModuloCRM, bIsCRMUser, nSedoCodageAccdito, strWhereFiltriEstesi, strWhereFiltriEstesiRighe)
        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me,, oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me,, oApp.InfoError)))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Restituisce la query di stampa
    ''' </summary>
    Public Overridable Function GetQueryStampaWord() As String
        Dim strMessageErrore As String = ""
        Dim oObject As Object = Nothing
        Try
            ' Setting the result to an empty string first means any early exit returns an empty
            ' query.
            GetQueryStampaWord = ""
            ' BDORCONF is loaded at run time; if that fails, the load error text is shown and an
            ' empty string is returned.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, Me.GetType.Assembly.GetName.Name, _
                           "BDORCONF", oObject, strMessageErrore) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128480830865991500, "ERRORE in fase di istanziazione Dll:") & vbCrLf & strMessageErrore))
                Return ""
            End If
            Dim oBdOrconf As CLDORCONF = CType(oObject, CLDORCONF)
            ' Init must run before the object is used to build its part of the query.
            oBdOrconf.Init(oApp)

            ' The query is built by concatenation: the select part comes from BDORCONF, then the
            ' part for the current document's year, series, number and version, then the ordering
            ' chosen by nOrdrig.
            GetQueryStampaWord = oBdOrconf.GsofGetQuerySelectFromStampaWord()

            GetQueryStampaWord += oCldGsof.GetQueryStampaWord(strDittaCorrente, "!", NTSCInt(dttET.Rows(0)("et_anno")), _
                            dttET.Rows(0)("et_serie").ToString(), NTSCInt(dttET.Rows(0)("et_numdoc").ToString()), NTSCInt(dttET.Rows(0)("et_vers").ToString()))
            GetQueryStampaWord += oCldGsof.getqueryorderstampaword(nOrdrig)
            Return GetQueryStampaWord
        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me,, oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me,, oApp.InfoError)))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Restituisce la query di stampa Pdf
    ''' </summary>
    Public Overridable Function GetQueryStampaPdf() As String
        Try
            ' The document keys (type, year, series, number, version) all come from the loaded
            ' header row.
            Return oCldGsof.GetQueryStampaPdf(strDittaCorrente, dttET.Rows(0)("et_tipork").ToString(), _
                            NTSCInt(dttET.Rows(0)("et_anno")), dttET.Rows(0)("et_serie").ToString(), _
                            NTSCInt(dttET.Rows(0)("et_numdoc").ToString()), NTSCInt(dttET.Rows(0)("et_vers").ToString()))
        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me,, oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me,, oApp.InfoError)))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' aggiorna il flagstampatu dell'offerta visualizzata
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Sub AggiornaFlagStampato()
        Try
            ' Uses the same five document keys read from the header row as the PDF query.
            oCldGsof.AggiornaFlagStampato(strDittaCorrente, _
                                          NTSCStr(dttET.Rows(0)("et_tipork")), _
                                          NTSCInt(dttET.Rows(0)("et_anno").ToString), _
                                          NTSCStr(dttET.Rows(0)("et_serie")), _
                                          NTSCInt(dttET.Rows(0)("et_numdoc").ToString), _
                                          NTSCInt(dttET.Rows(0)("et_vers").ToString))
        Catch exc As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(exc, Me,, oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(exc, Me,, oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' ritorna il formato prezzo
    ''' </summary>
    ''' <param name="nCodvalu">0=Euro/Lire, Altrimenti valuta</param>
    ''' <returns>Il formato prezzo</returns>
    ''' <remarks></remarks>
    Public Overridable Function TrovaFmtPrz(Optional ByVal nCodvalu As Integer = 0) As String
        Dim i As Integer
        Dim strPrz As String
        Try
            ' The mask always starts with thousands grouping and at least one integer digit.
            strPrz = "#,##0"
            ' Code 0 uses the base-currency decimals; any other code uses the foreign-currency
            ' decimals. For example, with NDecPrzUn = 3 the mask is "#,##0.000", and with 0 it
            ' stays "#,##0".
            If nCodvalu = 0 Then
                If oApp.NDecPrzUn > 0 Then strPrz = strPrz & "."
                For i = 1 To oApp.NDecPrzUn
                    strPrz = strPrz & "0"
                Next
            Else
                If oApp.NDecPrzUnVal > 0 Then
                    strPrz = strPrz & "."
                    For i = 1 To oApp.NDecPrzUnVal
                        strPrz = strPrz & "0"
                    Next
                End If
            End If
        Catch exc As Exception
            ' Unlike most methods here, errors are always rethrown.
            Throw New NTSException(GestError(exc, Me,, oApp.InfoError))
        End Try
        Return strPrz
    End Function


    Public Overridable Function LeggePevePeac() As Boolean
        Dim rstCodice As DataTable = New DataTable
        Try
            ' The TABPEVE record is loaded into rstCodice; if it cannot be read, a message is
            ' shown and loading stops with False.
            If Not oCldGsof.ValCodiceDb("1", strDittaCorrente, "TABPEVE", "N", "", rstCodice) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128914265992859527, "Mancano informazioni indispensabili nella tabella 'Personalizzazioni vendite'. Impossibile avviare 'Gestione offerte'.")))
                Return False
            End If
            With rstCodice.Rows(0)
                nPeveIva15 = NTSCInt(.Item("tb_iva15"))
                nPeveIvaInc = NTSCInt(.Item("tb_ivainc"))
                nPeveIvaInc2 = NTSCInt(.Item("tb_ivainc2"))
                nPeveIvaInc3 = NTSCInt(.Item("tb_ivainc3"))
                ' The VAT end dates are kept as short date strings.
                strPeveIvaInc3Fine = NTSCDate(.Item("tb_datfinivainc3")).ToShortDateString()
                strPeveIvaInc2Fine = NTSCDate(.Item("tb_datfinivainc2")).ToShortDateString()
                nPeveTipobf = NTSCInt(.Item("tb_vtipobf"))
                'Aggiunto per gestione rkquery configurati
                If NTSCInt(.Item("tb_tipobfrkq")) <> Nothing Then
                    nPeveTipobf = NTSCInt(.Item("tb_tipobfrkq"))
                End If
                lPeveContro = NTSCInt(.Item("tb_vcontro"))
                nPeveMagazz = NTSCInt(.Item("tb_vmagazz"))
                nPeveCaumag = NTSCInt(.Item("tb_vcaumag"))
                nPeveListin = NTSCInt(.Item("tb_vlistin"))
                strPeveScorpo = NTSCStr(.Item("tb_vscorpo"))
                nPeveCautra = NTSCInt(.Item("tb_vcautra"))
                strPeveAcurad = NTSCStr(.Item("tb_vacurad"))
                strPeveDatora = NTSCStr(.Item("tb_vdatora"))
                lConclpriv = NTSCInt(.Item("tb_conclpriv"))
            End With
            ' rstCodice is reused for TABPEAC, and its values are again read from the first row.
            If Not oCldGsof.ValCodiceDb("1", strDittaCorrente, "TABPEAC", "N", "", rstCodice) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128914266275974968, "Mancano informazioni indispensabili nella tabella 'Personalizzazioni acquisti'. Impossibile avviare 'Gestione offerte'.")))
                Return False
            End If
            With rstCodice.Rows(0)
                nPeacIva15 = NTSCInt(.Item("tb_aiva15"))
                nPeacIvainc = NTSCInt(.Item("tb_aivainc"))
                nPeacIvaInc2 = NTSCInt(.Item("tb_aivainc2"))
                nPeacIvaInc3 = NTSCInt(.Item("tb_aivainc3"))
                strPeacIvaInc3Fine = NTSCDate(.Item("tb_adatfinivainc3")).ToShortDateString()
                strPeacIvaInc2Fine = NTSCDate(.Item("tb_adatfinivainc2")).ToShortDateString()
                nPeacTipobf = NTSCInt(.Item("tb_atipobf"))
                lPeacContro = NTSCInt(.Item("tb_acontro"))
                nPeacMagazz = NTSCInt(.Item("tb_amagazz"))
                nPeacCaumag = NTSCInt(.Item("tb_acaumag"))
                nPeacListin = NTSCInt(.Item("tb_alistin"))
                nPeacListinCStd = NTSCInt(.Item("tb_listcstd"))
                strPeacScorpo = NTSCStr(.Item("tb_ascorpo"))
            End With
            Return True
        Catch exc As Exception
            ' Any error is rethrown rather than reported as an event.
            Throw New NTSException(GestError(exc, Me,, oApp.InfoError))
        End Try
    End Function
End Class
