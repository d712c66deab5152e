' Exposes the operations on a spesometro elaboration for the company in strDittaCorrente, mostly
' by forwarding to oCldSpes along with the current elaboration id in lIdelab. ProponiProgressivo
' assigns lIdelab, and most of the other methods read that field; CheckEsistenzaDati and
' RitornaDatiTestata take their own id parameter instead. EstraiDati fills the shared dataset
' dsShared through oCldSpes and then calls EliminaOperazioniBLSottoSoglia. That method may ask the
' user, through a remote event, whether to keep Black List rows whose total is below a
' configurable threshold, and it removes them if the user declines. Every method uses the same
' error pattern: the exception is either rethrown as NTSException or sent as a remote event, and
' in the second case the function returns its type's default value.
Option Strict Off
Option Explicit On

Imports System.io

Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D

Imports BasicFrameWork.mReport

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLDUTIEF
Imports System.Data.SqlClient
Imports SB21

Partial Public Class CLEEFSPES
    Inherits CLE__BASE

    ''' <summary>
    ''' Returns the data layer's result for deleting the elaboration identified by the lIdelab
    ''' field.
    ''' </summary>
    Public Overridable Function CancellaElaborazione() As Boolean
        Try
            CancellaElaborazione = oCldSpes.CancellaElaborazione(strDittaCorrente, lIdelab)
        Catch ex As Exception
            ' When GestErrorCallThrow is true, the caller receives the error as an NTSException,
            ' and the remote event below is never raised.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ' When the error is not rethrown, it goes out as a remote event, and the function ends
            ' without an assignment, so it returns False.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function CancellaSPTESTATE_Annullamento() As Boolean
        Try
            ' Uses the same company and lIdelab pair as CancellaElaborazione, but only for the
            ' header data tied to annulment.
            CancellaSPTESTATE_Annullamento = oCldSpes.CancellaSPTESTATE_Annullamento(strDittaCorrente, lIdelab)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' The lIdelab parameter hides the field of the same name, so this check can target any
    ''' elaboration; strDescriz is passed ByRef so the data layer can send a description back.
    ''' </summary>
    Public Overridable Function CheckEsistenzaDati(ByVal lIdelab As Integer, ByRef strDescriz As String) As Boolean
        Try
            CheckEsistenzaDati = oCldSpes.CheckEsistenzaDati(strDittaCorrente, lIdelab, strDescriz)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function CheckEsistenzaRegEscluse(ByVal nAnno As Integer) As Boolean
        Try
            ' Checks the current elaboration for the given year; GetDatiRegEscluse reads the
            ' matching rows.
            CheckEsistenzaRegEscluse = oCldSpes.CheckEsistenzaRegEscluse(strDittaCorrente, lIdelab, nAnno)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Duplicates the elaboration named in lDuplIdelabOu, using the description, communication type
    ''' and protocol values held in the strDupl and lDupl fields.
    ''' </summary>
    Public Overridable Function DuplicaElaborazione() As Boolean
        Dim lOut As Integer = 0
        Try
            If Not oCldSpes.DuplicaElaborazione(strDittaCorrente, lDuplIdelabOu, strDuplDescriz, strDuplTipocom, strDuplProtcom, lDuplProtdoc, lOut) Then
                DuplicaElaborazione = False
                Exit Function
            Else
                ' The id of the new copy goes into lApspIdelab, so lIdelab still points at the
                ' elaboration that was current before the copy.
                lApspIdelab = lOut

                DuplicaElaborazione = True
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function ElaborazioniEsistenti() As Boolean
        Try
            ElaborazioniEsistenti = oCldSpes.ElaborazioniEsistenti(strDittaCorrente)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function EliminaOperazioniBLSottoSoglia() As Boolean
        ' The threshold is read before the Try, so a failure while reading or converting the
        ' setting skips the usual error handling; when the setting is absent it defaults to 10000.
        Dim dSogliaBL As Decimal = NTSCDec(oCldSpes.GetSettingBus("BSEFSPES", "OPZIONI", ".", "SogliaBLAnnuale", "10000", " ", "10000"))

        Try
            ' The filter applies only from year 2015 onwards and only when the Black List option
            ' is on; otherwise it returns True and leaves every row in place.
            If (nNuspAnno < 2015) Or (bNuspBlackList = False) Then
                EliminaOperazioniBLSottoSoglia = True
                Exit Function
            End If

            ' A zero threshold turns the filter off, so all BL rows are kept.
            If dSogliaBL = Decimal.Zero Then
                EliminaOperazioniBLSottoSoglia = True
                Exit Function
            End If

            ' Only the BL rows whose sp_tipopbl is 'A' are summed and may be deleted; the other BL
            ' rows are never touched here.
            Dim dRowsattSpRighe() As DataRow = dsShared.Tables("SPRIGHE").Select("sp_quadro = 'BL' AND sp_tipopbl = 'A'")

            If dRowsattSpRighe.Length = 0 Then
                EliminaOperazioniBLSottoSoglia = True
                Exit Function
            End If

            Dim ii As Integer = 0
            Dim sumAttive As Decimal = Decimal.Zero
            Dim sumAttiveTot As Decimal = Decimal.Zero
            Dim sumPassive As Decimal = Decimal.Zero
            Dim sumPassiveTot As Decimal = Decimal.Zero
            Dim sumVarAttive As Decimal = Decimal.Zero
            Dim sumVarPassive As Decimal = Decimal.Zero

            For ii = 0 To dRowsattSpRighe.Length - 1
                ' The value compared with the threshold is the sum of all eleven amount columns,
                ' active, passive and variation alike. For example, a row with imponibatt 3000,
                ' impostaatt 660 and imponibpass 5000 gives 8660, which is below 10000, so the
                ' user is asked.
                sumAttive = sumAttive + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_imponibatt")) + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_impostaatt")) + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_ivanonespatt")) + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_impserv")) + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_imponibpass")) + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_impostapass")) + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_ivanonesppass")) + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_imponibvaratt")) + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_impvaratt")) + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_imponibvarpass")) + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_impvarpass"))

                ' The four partial sums below only break the same amounts down for the message;
                ' none of them affects the decision.
                sumAttiveTot = sumAttiveTot + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_imponibatt")) + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_impostaatt")) + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_ivanonespatt")) + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_impserv"))

                sumVarAttive = sumVarAttive + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_imponibvaratt")) + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_impvaratt"))

                sumPassive = sumPassive + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_imponibpass")) + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_impostapass")) + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_ivanonesppass"))

                sumVarPassive = sumVarPassive + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_imponibvarpass")) + _
                    NTSCDec(dRowsattSpRighe(ii)("sp_impvarpass"))
            Next

            ' A total equal to or above the threshold keeps every row, and no question is asked.
            If sumAttive >= dSogliaBL Then
                EliminaOperazioniBLSottoSoglia = True
                Exit Function
            End If

            ' A MSG_NOYES event expects its handler to set RetValue; any value other than "YES"
            ' deletes the rows below the threshold.
            Dim nRet As NTSEventArgs = New NTSEventArgs("MSG_NOYES", _
                oApp.Tr(Me, 130809994625104528, "Attenzione!" & vbCrLf & "Esistono operazioni con soggetti Black List" + vbCrLf + "il cui importo complessivo annuale è inferiore alla soglia prevista dalla normativa di '|" + Format(dSogliaBL, oApp.FormatImporti) + "|' €, a partire dalla quale è prevista la comunicazione." + vbCrLf + " . Operazioni attive: |" + Format(sumAttiveTot, oApp.FormatImporti) + "|" + vbCrLf + " . Note di variazione attive: |" + Format(sumVarAttive, oApp.FormatImporti) + "|" + vbCrLf + " . Operazioni passive: |" + Format(sumPassive, oApp.FormatImporti) + "|" + vbCrLf + " . Note di variazione passive: |" + Format(sumVarPassive, oApp.FormatImporti) + "|" + vbCrLf + "Vuoi estrarre e comunicare anche questi dati?"))
            Me.ThrowRemoteEvent(nRet)
            If nRet.RetValue = "YES" Then
                EliminaOperazioniBLSottoSoglia = True
                Exit Function
            End If

            ' The loop runs from the end of the Select array. AcceptChanges then commits the
            ' deletions in memory, so the rows leave SPRIGHE instead of staying as pending
            ' deletes, and the header check below no longer finds them.
            For ii = dRowsattSpRighe.Length - 1 To 0 Step -1
                dRowsattSpRighe(ii).Delete()
            Next
            dsShared.Tables("SPRIGHE").AcceptChanges()

            ' The array variable is reused for the BL headers. A header is removed when no SPRIGHE
            ' row is left with the same quadro and idencf, so headers that still have other BL
            ' rows survive.
            dRowsattSpRighe = dsShared.Tables("SPTESTATE").Select("spt_quadro = 'BL'")
            For ii = dRowsattSpRighe.Length - 1 To 0 Step -1
                If dsShared.Tables("SPRIGHE").Select("sp_quadro = " + CStrSQL(NTSCStr(dRowsattSpRighe(ii)("spt_quadro"))) + _
                                                     " AND " + _
                                                     "sp_idencf = " + CStrSQL(NTSCStr(dRowsattSpRighe(ii)("spt_idencf")))).Length = 0 Then dRowsattSpRighe(ii).Delete()
            Next
            dsShared.Tables("SPTESTATE").AcceptChanges()

            ' If SPTESTATE ends up empty for every quadro, the method returns False, and
            ' EstraiDati reports this as "no data to extract".
            If dsShared.Tables("SPTESTATE").Rows.Count = 0 Then
                EliminaOperazioniBLSottoSoglia = False
                Exit Function
            End If

            EliminaOperazioniBLSottoSoglia = True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function EstraiDati() As Boolean
        Try
            ' The data layer receives every extraction option field and fills dttTestata and
            ' dsShared; a False result means nothing matched, and the user is told so.
            If Not oCldSpes.EstraiDati(strDittaCorrente, bModuloANG, bAggiornaDaANASTO, strPartitaIvaAzienda, strCodiceFiscaleAzienda, lIdelab, nNuspAnno, bNuspSpesometro, strNuspFormato, bModuloBL, bNuspBlackList, nNuspMeseBL, bNuspAcquistiRSM, nNuspMeseSE, nNuspUsa, dttTestata, dsShared, bNuspVenditeRSM, bNuspTurismo) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130235567780126788, "Attenzione!" & vbCrLf & "Non esistono dati da estrarre/elaborare con le caratteristiche richieste.")))
                EstraiDati = False
                Exit Function
            End If

            ' The Black List filter can empty the extracted data, or it can fail inside its own
            ' handler and return False; either case ends the extraction with the same message.
            If Not EliminaOperazioniBLSottoSoglia() Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130809959790053728, "Attenzione!" & vbCrLf & "Non esistono dati da estrarre/elaborare con le caratteristiche richieste.")))
                EstraiDati = False
                Exit Function
            End If

            ' Default column values from the database are applied only after filtering, and only
            ' to the rows that survived in both tables.
            oCldSpes.SetTableDefaultValueFromDB("SPTESTATE", dsShared)
            oCldSpes.SetTableDefaultValueFromDB("SPRIGHE", dsShared)

            EstraiDati = True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function GetDatiRegEscluse(ByVal nAnno As Integer, ByRef ds As System.Data.DataSet) As Boolean
        Try
            GetDatiRegEscluse = oCldSpes.GetDatiRegEscluse(strDittaCorrente, lIdelab, nAnno, ds)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function InviaEmail(ByVal strOggetto As String, _
                                     ByVal strTesto As String, _
                                     ByVal strAllegato As String, _
                                     ByRef strSendErrors As String) _
    As Boolean
        Try
            Dim strArrAttach As String()

            ' With no recipient configured, nothing is sent, and the method still returns True.
            If strDatiEmail1.Trim = "" And strDatiEmail2.Trim = "" Then
                InviaEmail = True
                Exit Function
            End If

            ' The report PDF is added to the attachment list with "|" as the separator. For
            ' example, "a.txt" plus "c:\r.pdf" gives "a.txt|c:\r.pdf", which the Split below turns
            ' into two entries.
            If strNamePathFilePDF.Trim <> "" Then
                strAllegato = strAllegato & IIf(strAllegato.Trim <> "", "|", "").ToString() & strNamePathFilePDF
            End If
            strArrAttach = strAllegato.Split("|"c)

            If strDatiEmail1.Trim <> "" Then
                ' Each recipient gets a separate send with the same subject, text and attachments.
                ' A failure is reported as a remote event, but the method carries on.
                If Not oCleSend.InviaMail(strDittaCorrente, strDatiEmail1, "", "", strOggetto, strArrAttach, False, strTesto, strSendErrors) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129357501467157052, strSendErrors)))
                End If
            End If

            If strDatiEmail2.Trim <> "" Then
                ' strSendErrors is passed ByRef to both sends, so after the call it holds what the
                ' second send left in it, and the method returns True even when a send failed.
                If Not oCleSend.InviaMail(strDittaCorrente, strDatiEmail2, "", "", strOggetto, strArrAttach, False, strTesto, strSendErrors) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129357501679125907, strSendErrors)))
                End If

            End If

            InviaEmail = True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Unlike its neighbours this method is not Overridable; it uses Return inside the Try, so
    ''' after a non-rethrown error it returns False.
    ''' </summary>
    Public Function IsAcquistiRSM() As Boolean
        Try
            Return oCldSpes.IsAcquistiRSM(strDittaCorrente, lIdelab)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function ProponiProgressivo() As Boolean
        Try
            strMessageNumerazione = ""
            ' LegNuma reads the next number of the "$$" series, and AggNuma then records that
            ' number, returning the value assigned to lIdelab and any message in
            ' strMessageNumerazione, which is cleared first.
            lIdelab = oCldSpes.LegNuma(strDittaCorrente, "$$", " ", 0, True)
            lIdelab = oCldSpes.AggNuma(strDittaCorrente, "$$", " ", 0, lIdelab, True, True, strMessageNumerazione, Nothing)

            ProponiProgressivo = True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' strQuadro and strIdencf are ByRef, so the data layer can send back which quadro and party
    ''' have rows with a null VAT id.
    ''' </summary>
    Public Overridable Function RigheConIdivaNullo(ByRef strQuadro As String, ByRef strIdencf As String) As Boolean
        Try
            RigheConIdivaNullo = oCldSpes.RigheConIdivaNullo(strDittaCorrente, lIdelab, strQuadro, strIdencf)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Like CheckEsistenzaDati, this takes an explicit id and fills the caller's DataTable with the
    ''' header rows.
    ''' </summary>
    Public Overridable Function RitornaDatiTestata(ByVal lIdelab As Integer, ByRef dttTmp As DataTable) As Boolean
        Try
            RitornaDatiTestata = oCldSpes.RitornaDatiTestata(strDittaCorrente, lIdelab, dttTmp)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' For a new elaboration the format comes from strNuspFormato in memory, because no saved
    ''' header exists yet; otherwise it is read from the stored header.
    ''' </summary>
    Public Overridable Function RitornaFormato() As String
        Dim dttTmp As New System.Data.DataTable
        Try
            RitornaFormato = ""
            If bNew Then
                RitornaFormato = strNuspFormato
                Exit Function
            End If

            If oCldSpes.RitornaDatiTestata(strDittaCorrente, lIdelab, dttTmp) Then
                ' Only the first header row is read, on the assumption that a True result from
                ' RitornaDatiTestata means at least one row came back.
                RitornaFormato = NTSCStr(dttTmp.Rows(0)("spt_formato"))
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            ' After an error that was not rethrown, the result is set back to an empty string.
            RitornaFormato = ""
        Finally
            ' The temporary table is cleared and disposed in every case, including the early exit
            ' for a new elaboration.
            dttTmp.Clear()
            dttTmp.Dispose()
        End Try
    End Function

    Public Overridable Function RitornaRigheGenFile(ByRef dttTmp As DataTable) As Boolean
        Try
            ' Fills the caller's table with the rows used to generate the file for the current
            ' elaboration.
            RitornaRigheGenFile = oCldSpes.RitornaRigheGenFile(strDittaCorrente, lIdelab, dttTmp)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function RitornaRigheBLAggregate(ByRef dttTmp As DataTable) As Boolean
        Try
            ' Returns the aggregated Black List rows for the current lIdelab into dttTmp.
            RitornaRigheBLAggregate = oCldSpes.RitornaRigheBLAggregate(strDittaCorrente, lIdelab, dttTmp)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    Public Overridable Function RitornaRigheTUAnalitiche(ByRef dttTmp As DataTable) As Boolean
        Try
            ' Returns the detailed tourism rows for the current lIdelab into dttTmp, with the same
            ' error behaviour as the other wrappers.
            RitornaRigheTUAnalitiche = oCldSpes.RitornaRigheTUAnalitiche(strDittaCorrente, lIdelab, dttTmp)

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

End Class
