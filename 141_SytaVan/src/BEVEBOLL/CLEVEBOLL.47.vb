' Builds lines in the document body table dttEC from other sources and checks project-management
' task links before a body row is written. A receipt, or corrispettivo, becomes either one summary
' line per VAT code or a set of descriptive child lines tied to a parent line. Project rows are
' imported together with their kit components. All of these read the header from row 0 of dttEC's
' companion table dttET, use strDittaCorrente as the company key and fetch data through oCldBoll.
' Any exception goes to GestErr, and the Function then ends without a Return, so it yields False.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL


Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    ''' <summary>
    ''' Appends one descriptive line ("D") carrying the receipt's taxable amount and tax for a
    ''' single VAT code; quantity is always 1, so the whole amount sits in the price.
    ''' </summary>
    Public Overridable Function ImportaCorrispettivoInFatFigurativa_AggiungiRiga(ByVal dtrCorr As DataRow, ByVal lCodiva As Integer, ByVal dImponib As Decimal, ByVal dImposta As Decimal) As Boolean
        Try
            dttEC.Rows.Add()
            ' Rows.Add() with no values creates a row with column defaults and appends it, so the
            ' new row is the last one in the collection.
            Dim dtrFig As DataRow = dttEC.Rows(dttEC.Rows.Count - 1)
            dtrFig("codditt") = "."
            dtrFig("codditt") = strDittaCorrente
            dtrFig("ec_codart") = "D"
            ' Looks the receipt up by its full key (company, type, year, series, number) to find
            ' whether it was issued with a till slip.
            Dim dttCorr As DataTable = oCldBoll.EstremiCorrispettivo(New NTSDoc(NTSCStr(dtrCorr("codditt")), NTSCStr(dtrCorr("tm_tipork")), NTSCInt(dtrCorr("tm_anno")), NTSCStr(dtrCorr("tm_serie")), NTSCInt(dtrCorr("tm_numdoc"))))
            ' With no matching row, or a slip number of 0, the description cites the receipt
            ' itself, and the series gets a "/" prefix only when it isn't blank (number 15, series
            ' "A" gives 15/A). Otherwise the description cites the slip's number and date.
            If dttCorr.Rows.Count = 0 OrElse NTSCInt(dttCorr.Rows(0)("tm_numsco")) = 0 Then
                dtrFig("ec_descr") = oApp.Tr(Me, 130671243846153220, "Rif. corr. n.|" & NTSCInt(dtrCorr("tm_numdoc")) & NTSCStr(IIf(NTSCStr(dtrCorr("tm_serie")).Trim() <> "", "/" & NTSCStr(dtrCorr("tm_serie")), "")) & "| del |" & NTSCDate(dtrCorr("tm_datdoc")).ToShortDateString & "|")
            Else
                dtrFig("ec_descr") = oApp.Tr(Me, 130651915544610263, "Rif. scontrino n.|" & NTSCInt(dttCorr.Rows(0)("tm_numsco")) & "| del |" & NTSCDate(dttCorr.Rows(0)("tm_datsco")).ToShortDateString & "|")
            End If
            dtrFig("ec_quant") = 1
            dtrFig("ec_codiva") = lCodiva
            ' When the header says prices include VAT (et_scorpo "S"), the gross amount goes to
            ' ec_preziva; for example, 100 taxable plus 22 tax gives 122. Otherwise only the net
            ' 100 goes to ec_prezzo.
            If NTSCStr(dttET.Rows(0)("et_scorpo")) = "S" Then
                dtrFig("ec_preziva") = dImponib + dImposta
            Else
                dtrFig("ec_prezzo") = dImponib
            End If
            ' Se non e' specificato il magazzino prendo quello associato al corrispettivo
            If NTSCInt(dtrFig("ec_magaz")) = 0 Then dtrFig("ec_magaz") = dtrCorr("tm_magaz")
            ' The key tipork|year|series|number|VAT code ties this line back to the receipt and
            ' VAT code it came from, so one receipt split over two VAT codes gives two distinct
            ' keys.
            dtrFig("xx_rifcorr") = NTSCStr(dtrCorr("tm_tipork")) & "|" & NTSCStr(dtrCorr("tm_anno")) & "|" & NTSCStr(dtrCorr("tm_serie")) & "|" & NTSCStr(dtrCorr("tm_numdoc")) & "|" & lCodiva
            dtrFig = Nothing
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Copies every warehouse movement of the receipt as a descriptive child line. VAT code,
    ''' counter-account and price are zeroed, and ec_misura3 holds the parent's ec_riga, so amounts
    ''' stay on the parent line.
    ''' </summary>
    Public Overridable Function ImportaCorrispettivoInFatFigurativa_AggiungiCorpoCorr(ByVal dtrCorr As DataRow, ByVal dtrPadre As DataRow) As Boolean
        Dim dttMovm As New DataTable
        Try
            With dtrCorr
                ' A failed movement read stops the copy with False before any row is added.
                If Not oCldBoll.GetMovmag(strDittaCorrente, NTSCStr(.Item("tm_tipork")), NTSCInt(.Item("tm_anno")), NTSCStr(.Item("tm_serie")), NTSCInt(.Item("tm_numdoc")), dttMovm) Then Return False 'Controllo sui movimenti del documento
            End With
            ' A parent must have lines, so an empty movement set returns False and nothing is
            ' appended.
            If dttMovm.Rows.Count = 0 Then Return False 'Se ci sono padre figlio il padre deve avere delle righe
            For Each dtrRigaCorr As DataRow In dttMovm.Rows
                Dim dtrRigaFig As DataRow = dttEC.Rows.Add()
                dtrRigaFig("codditt") = "."
                dtrRigaFig("codditt") = strDittaCorrente
                dtrRigaFig("ec_codart") = "D"
                dtrRigaFig("ec_descr") = NTSCStr(dtrRigaCorr("mm_descr"))
                dtrRigaFig("ec_codiva") = 0
                dtrRigaFig("ec_controp") = 0
                dtrRigaFig("ec_unmis") = NTSCStr(dtrRigaCorr("mm_unmis"))
                dtrRigaFig("ec_colli") = NTSCDec(dtrRigaCorr("mm_colli"))
                dtrRigaFig("ec_ump") = NTSCStr(dtrRigaCorr("mm_ump"))
                dtrRigaFig("ec_quant") = NTSCDec(dtrRigaCorr("mm_quant"))
                dtrRigaFig("ec_prezzo") = 0
                ' This parent-line number is the only link between child and parent, so it must be
                ' read after the parent row has its ec_riga.
                dtrRigaFig("ec_misura3") = NTSCInt(dtrPadre("ec_riga"))
                dtrRigaFig = Nothing
            Next
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            ' Finally runs on every exit, including the early Return False paths, so the temporary
            ' table is always cleared and disposed.
            dttMovm.Clear()
            dttMovm.Dispose()
        End Try
    End Function


    ''' <summary>
    ''' Resets the class-level task fields to defaults, then, only for a nonzero task on a header
    ''' type other than T or U, loads the task and rejects it on the first failed rule with a
    ''' message and False. Residuals are copied into the fields only after every check passes.
    ''' </summary>
    Public Overridable Function ScriviRigaOrdNota_InsertIntoPM(ByRef dttCorpo As DataTable, ByVal bDocumentoU As Boolean, ByVal lRifRigaT As Integer, _
                                                           ByVal lCommeca As Integer, ByVal lPmtaskid As Integer) As Boolean

        Dim PMstrSalConsuntivo As String = ""
        Dim PMstrDaraved As String = ""
        Dim PMstrStatoAv As String = ""
        Dim PMstrStatoGest As String = ""
        Dim PMdFCostores As Decimal = 0
        Dim PMdFQtares As Decimal = 0
        Dim PMdFQtadis As Decimal = 0
        Dim PMdFValdis As Decimal = 0
        Dim PMstrOperaz As String = ""
        Dim PMstrPrevGroup As String = ""
        Dim PMstrOperazGrp As String = ""
        Dim PMdFQtarese As Decimal = 0
        Dim PMdFCostorese As Decimal = 0
        Dim PMdFDispFrazion As Decimal = 0

        ' Per poter verificare i dati indifferentemente su qualsiasi riga
        Dim dtrOneRec As DataRow

        Try
            ' The last row stands for all rows, since the checks below read commessa, causale,
            ' quantity and value that are the same on any row; an empty table throws and ends in
            ' False.
            dtrOneRec = dttCorpo.Rows(dttCorpo.Rows.Count - 1)

            ' These defaults (residuals 0, salcon "C", prevgrup "N", gestcost "1") are what
            ' remains in effect when no task is involved.
            dFQtarim = 0
            dFCostorim = 0
            dFQtares = 0
            dFCostores = 0
            dFQtadisda = 0
            dFValdisda = 0
            dFQtadis = 0
            dFValdis = 0
            strFSalcon = "C"
            PMstrSalConsuntivo = ""
            strFPrevgrup = "N"
            strFGestcost = "1"

            ' gestione update TASKS e familiari se presente un ec_idtask 

            If (lPmtaskid <> 0 And dttET.Rows(0)("et_tipork").ToString <> "T" And dttET.Rows(0)("et_tipork").ToString <> "U") Then

                If oCldBoll.LegTaskGr(strDittaCorrente, NTSCStr(lCommeca), NTSCStr(lPmtaskid), "TASKS", 0, False, strOut, PMstrDaraved, PMstrStatoAv, PMstrStatoGest, PMstrPrevGroup, PMstrOperazGrp, Nothing) = False Then Return False

                ' The task's dare/avere values "R" and "S" are treated as "A" before comparing
                ' with the causale's sign; any other value is compared unchanged.
                If PMstrDaraved = "R" OrElse PMstrDaraved = "S" Then
                    strDaravedef = "A"
                Else
                    strDaravedef = PMstrDaraved
                End If
                If strDaravedef <> strFDarave Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129443060733632813, "Task |" & NTSCStr(lPmtaskid) & "| ha un segno Dare/avere di C.A. non compatibile con quello della causale! Non ammesso.")))
                    Return False
                End If
                If PMstrPrevGroup = "S" Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129443060747148438, "Task |" & NTSCStr(lPmtaskid) & "| di preventivazione di gruppo non compatibile con il tipo di registrazioni correnti")))
                    Return False
                End If
                If PMstrOperazGrp = "S" Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129443060761708985, "Task |" & NTSCStr(lPmtaskid) & "| di gruppo non compatibile con il tipo di registrazioni correnti")))
                    Return False
                End If
                ' The value returned in strOut is kept as the running balance setting before the
                ' complete-task read below.
                PMstrSalConsuntivo = strOut
                '------------------------------------------------------------------------------------------
                ' CARICO I RECORD DA PROESEB SU TTPROESEBAPPO -
                '------------------------------------------------------------------------------------------
                If oCldBoll.Caricattproesebappo(strDittaCorrente, lIIttproesebappo, lCommeca, lPmtaskid, Nothing) = False Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129443061200029297, "Problemi a caricare i record di proeseb su ttproesebappo  ! ")))
                    Return False
                End If

                ' lEseddaes is zeroed before being passed to the complete-task read.
                lEseddaes = 0
                If oCldBoll.LegTasksCompleteDao(strDittaCorrente, "TTPROESEC", lIIttproesebappo, lIItttasks, lCommeca, lPmtaskid, lEseddaes, _
                                                    IntSetDate("31/12/2099"), bPMControllaBaseCostMG, PMstrSalConsuntivo, PMstrDaraved, PMstrStatoAv, _
                                                    PMstrStatoGest, PMdFQtares, PMdFQtadis, PMdFCostores, PMdFValdis, _
                                                    PMdFQtarese, PMdFCostorese, PMdFDispFrazion, PMstrPrevGroup, False, PMstrOperaz) = False Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129443061222421875, "Sul Task |" & NTSCStr(lPmtaskid) & "| è stato rilevato  un problema in LegTaskCompleteDao ! ")))
                    Return False
                End If

                ' And binds tighter than Or, so status 1, 3 or 5 always passes, 7 passes only for
                ' header type B or W, and 8 only for A, B, C or W. For example, status 7 with type
                ' A passes only if IdTaskOk agrees. Or does not short-circuit, so IdTaskOk is
                ' called every time.
                If Not (PMstrStatoAv = "1" Or PMstrStatoAv = "3" Or PMstrStatoAv = "5" Or _
                        PMstrStatoAv = "7" And (dttET.Rows(0)("et_tipork").ToString = "B" Or dttET.Rows(0)("et_tipork").ToString = "W") Or _
                        PMstrStatoAv = "8" And (dttET.Rows(0)("et_tipork").ToString = "A" Or dttET.Rows(0)("et_tipork").ToString = "B" Or dttET.Rows(0)("et_tipork").ToString = "C" Or dttET.Rows(0)("et_tipork").ToString = "W") Or _
                        oCldBoll.IdTaskOk(strDittaCorrente, PMstrStatoAv, NTSCInt(dtrOneRec("ec_commeca")), lPmtaskid, NTSCInt(dtrOneRec("ec_causale")))) Then

                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129443061241464844, "Task |" & NTSCStr(lPmtaskid) & "| non compatibile con il tipo di registrazioni correnti")))
                    Return False
                End If

                ' Only cost-management types 2 and 3 are accepted.
                If PMstrStatoGest <> "2" And PMstrStatoGest <> "3" Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129443061262744141, "Task |" & NTSCStr(lPmtaskid) & "| con tipo gest. costi non compatibile con il tipo di registrazioni correnti")))
                    Return False
                End If

                ' A task is treated as finished only when both residual cost and residual quantity
                ' are 0; either one nonzero lets it through.
                If (PMdFCostores = 0 And PMdFQtares = 0) Then
                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129443061277226563, "Task |" & NTSCStr(lPmtaskid) & "| già completato (costo residuo = 0), non evadibile")))
                    Return False
                End If

                ' The release check applies only when the setting bPMSoloTaskRilasciatiMG is on;
                ' PMstrOperaz "S" means released.
                If bPMSoloTaskRilasciatiMG = True Then
                    ' Verifica del rilascio: "N" non rilasciato, "S" rilasciato
                    If PMstrOperaz <> "S" Then
                        MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129443061291386719, "Task |" & NTSCStr(lPmtaskid) & "| non ancora rilasciato , non evadibile")))
                        Return False
                    End If

                End If
                ' Task values are copied into the shared fields here, after all checks pass, so a
                ' rejected task leaves the defaults set above.
                strFPrevgrup = PMstrPrevGroup
                strFGestcost = PMstrStatoGest
                dFCostores = PMdFCostores
                dFQtares = PMdFQtares

                ' The balance is worked out from the representative row's quantity and value.
                SistemaPMSalconDaQta_VarF(NTSCDec(dtrOneRec("ec_quant")), NTSCDec(dtrOneRec("ec_valore")))

                '-----------------------------------------------------------------------------
                ' Restituisce False se NON va bene , va bene True 
                '------------------------------------------------------------------------------------------
                If Not CheckCongruenzaDati(lCommeca, lPmtaskid, NTSCDec(dtrOneRec("ec_valore"))) Then Return False

            End If

            '------------------------------------------------------------------------------------------------------------------------
            dtrOneRec = Nothing

            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Each row of the table passed in oParam.oParam names a project (year, series, id, version).
    ''' Its lines are read, and for issued documents the user is asked about commesse whose project
    ''' account differs from the header's et_conto. The lines are then added, each kit header
    ''' followed by its components.
    ''' </summary>
    Public Overridable Function ImportaRigheProgetto(ByVal oParam As CLE__CLDP) As Boolean
        Dim oEvent As NTSEventArgs = Nothing
        Dim dttRighe As New DataTable
        Try
            ' The flag marks that rows are being imported for the whole run, and Finally clears it
            ' on every exit.
            bInImportRigheOrd = True
            dttRighe = CType(oParam.oParam, DataTable)

            For Each dtrRigaProg As DataRow In dttRighe.Rows
                Dim iAnno As Integer = NTSCInt(dtrRigaProg("ipr_anno"))
                Dim sSerie As String = NTSCStr(dtrRigaProg("ipr_serie"))
                Dim lIdProj As Integer = NTSCInt(dtrRigaProg("ipr_idproj"))
                Dim iVers As Integer = NTSCInt(dtrRigaProg("ipr_vers"))
                Dim dttRigheProgetto As DataTable = oCldBoll.GetRigheProgetto(strDittaCorrente, iAnno, sSerie, lIdProj, iVers, oParam.strOut)

                Dim sComm As String = ""
                For Each dtrRigaCommeca As DataRow In dttRigheProgetto.Rows
                    If IsDocumentoEmesso(NTSCStr(dttET.Rows(0)("et_tipork")), False) Then
                        ' A result of 0 means the commessa has no project account, so it can't
                        ' conflict and is skipped.
                        Dim sIdCommeca As Integer = oCldBoll.ContoProgettoDaCommeca(NTSCInt(dtrRigaCommeca("ivm_commeca")))
                        If sIdCommeca <> 0 Then
                            ' sComm looks like "12, 5, ", so searching ", 12, 5, " for ", x, "
                            ' matches whole entries only: 5 is found, but 1 is not mistaken for
                            ' 12.
                            If sIdCommeca <> NTSCInt(dttET.Rows(0)("et_conto")) AndAlso Not (", " & sComm).Contains(", " & NTSCStr(dtrRigaCommeca("ivm_commeca")) & ", ") Then
                                sComm &= NTSCStr(dtrRigaCommeca("ivm_commeca")) & ", "
                            End If
                        End If
                    End If
                Next
                If Not String.IsNullOrWhiteSpace(sComm) Then
                    ' Drops the trailing ", " so the message lists "12, 5".
                    sComm = sComm.Substring(0, sComm.Length - 2)
                    Dim lsMsg As String = oApp.Tr(Me, 132888932442610034,
                                              "Il cliente del documento non corrisponde col cliente delle righe di progetto associate alle commesse " & sComm & ". Procedere?" & vbNewLine &
                                              "'Si', la commessa sarà riportata sulle righe." & vbNewLine &
                                              "'No', la commessa non sarà riportata sulle righe." & vbNewLine &
                                              "'Annulla', annulla l'importazione.")
                    oEvent = New NTSEventArgs("MSG_YESNOCANC", lsMsg)
                    MyBase.ThrowRemoteEvent(oEvent)
                    ' "YES" stores -1 and "NO" stores -2. Any other reply leaves the setting as it
                    ' was, and the setting stays in force for later projects that raise no prompt,
                    ' until Finally puts it back to 0.
                    Select Case oEvent.RetValue
                        Case "CANCEL"
                            Return False
                        Case "YES"
                            nSetCommecaRigaProgetto = -1
                        Case "NO"
                            nSetCommecaRigaProgetto = -2
                    End Select
                End If

                For Each dtrRiga As DataRow In dttRigheProgetto.Rows
                    AggiungiRigaDaProgetto(dtrRiga, 0, oParam.strTipo)
                    ' Kit flag "S" or "A" means component lines follow. Their parent number is
                    ' read from the last row in dttEC right after the header line is added.
                    If NTSCStr(dtrRiga("ivm_flkit")) = "S" Or NTSCStr(dtrRiga("ivm_flkit")) = "A" Then
                        Dim lRigaPadre As Integer = NTSCInt(dttEC.Rows(dttEC.Rows.Count - 1)("ec_riga"))
                        Dim dttKit As DataTable = oCldBoll.GetRigheKitProgetto(strDittaCorrente, iAnno, sSerie, lIdProj, iVers, NTSCInt(dtrRiga("ivm_ktriga")), NTSCInt(dtrRiga("ivm_ivlid")))
                        For Each dtrKit As DataRow In dttKit.Rows
                            AggiungiRigaDaProgetto(dtrKit, lRigaPadre, oParam.strTipo)
                        Next
                    End If
                Next
            Next
            ' Marks every row in dttEC as unchanged once all projects have been added.
            dttEC.AcceptChanges()
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            bInImportRigheOrd = False
            nSetCommecaRigaProgetto = 0
        End Try
    End Function


End Class
