' Computes the VAT settlement totals for a period and writes the settlement records.
' EseguiElabMultatt sums the figures already stored per period and per activity into shared class
' fields. EseguiElaborazioni resets those fields and checks cash-VAT causals on a final run. It
' then deletes and recreates the LIQIVA and REGRIEP header data, feeds each VAT movement to
' UpdateLiqiva/UpdateRegriep, and works out the pro-rata non-deductible VAT and its share in
' dttRegErario. The remaining functions pass straight through to oCldLiqi, and every method routes
' errors through GestError, either rethrowing or raising a remote event.
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__LOG
Imports System.Xml.XPath
Imports SytaVan.CLN_SQL
Imports System.Math
Imports SytaVan.CLS_FILE
Imports System.IO
Imports SytaVan.CLS_SICUREZZA
Imports System.Reflection

Partial Public Class CLECGLIQI
    Inherits CLE__BASN
    '************************************************************************************
    'Oggetti Dati utilizzati
    '************************************************************************************

    '************************************************************************************
    'Enunciazione strutture di comodo
    '************************************************************************************

    Public Overridable Function EseguiElabMultatt(ByVal bCapogruppo As Boolean, ByRef dAlipVersimpo As Decimal, ByRef strAlipVersdata As String, ByRef strAlipVersazcr As String, ByRef lAlipVersdipe As Integer, ByRef lAlipVersazie As Integer) As Boolean
        Dim dttAtti As New DataTable
        Dim dttTipLip As New DataTable
        Dim i As Integer
        Dim i1 As Integer
        Dim nCodatti As Integer = 0
        Dim strAtti As String = ""
        Dim lCodDitta As Integer = 0
        i = 0
        i1 = 0


        Try

            ' The activity code of -1 is passed to both tablipe reads below, so group-level
            ' figures are read instead of a single activity's.
            If bCapogruppo = True Then
                lCodDitta = -1
            End If

            If bCapogruppo = False Then
                dTotivaded = 0
                dTotivadovNI = 0
                dTotivadedNI = 0
                dTotivaindes = 0
                dTotivaindesNI = 0
                dCredebpre = 0
                dAcdicembre = 0
                dCrediva = 0
                dSaldoiva = 0
                dInteressi = 0
                dTotivsosp = 0
                dTotivincs = 0
                dTotivsospacq = 0
                dTotivincsacq = 0
                dRimbann = 0
                dRimbinfran = 0
                dIvaNoLiquiSiReg = 0
                dIvaSiLiquiNoReg = 0
                dCredspeciali = 0
                dAcdicembre = 0
                dCredaimp = 0
                strDescredaimp = ""
                dCredmarglob = 0
                dCredcosto74t = 0
                dImponcorvent = 0
                dImposcorvent = 0
                dTotivaindesProv = 0
                dNewaliqesen = 0
                dIvaVersata = 0
            End If

            ' This early return comes after the first reset but before dTotIvadov and the
            ' split-payment totals are cleared. Those three fields therefore keep their previous
            ' values. The Finally block still clears both tables.
            If nPeriodo = ACCONTODICEMBRE And strCalcacc12 = "D" Then Return True

            If bCapogruppo = False Then
                dTotIvadov = 0
                dTotIvasplit = 0
                dTotImponIvasplit = 0
            End If

            ' For period 12 or 14, the SALDO stored under the ACCONTODICEMBRE period is loaded
            ' into dAcdicembre. Rows(0) is read whenever the call returns True. A DBNull SALDO
            ' leaves dAcdicembre at its reset value.
            If nPeriodo = 12 Or nPeriodo = 14 Then
                If oCldLiqi.GetSALDOFromTablipe(strDitta, nAnno, ACCONTODICEMBRE, lCodDitta, strMentriinput, strMentri, dttTipLip) = True Then
                    If dttTipLip.Rows(0).Item("SALDO").Equals(DBNull.Value) = False Then
                        dAcdicembre = NTSCDec(dttTipLip.Rows(0).Item("SALDO"))
                    End If
                End If
                ' The same DataTable is cleared and reused for the period read that follows.
                dttTipLip.Clear()
                dttTipLip.Dispose()
            End If

            If oCldLiqi.GetDATIFromTablipe(strDitta, nAnno, nPeriodo, lCodDitta, strMentriinput, strMentri, dttTipLip) = True Then


                Dim drATT As DataRow
                ' Each sum is rounded by ArrDbl to the number of decimals given by
                ' oCldLiqi.TrovaNdec(0) after every row. Rounding therefore applies to running
                ' totals, not to a single final sum.
                For i = 0 To dttTipLip.Rows.Count - 1
                    drATT = dttTipLip.Rows(i)
                    dRimbann = ArrDbl(dRimbann + NTSCDec(drATT.Item("tb_rimbann")), oCldLiqi.TrovaNdec(0))
                    dRimbinfran = ArrDbl(dRimbinfran + NTSCDec(drATT.Item("tb_rimbinfan")), oCldLiqi.TrovaNdec(0))
                    dCredaimp = ArrDbl(dCredaimp + NTSCDec(drATT.Item("tb_credaimp")), oCldLiqi.TrovaNdec(0))
                    ' Descriptions are concatenated with a leading space for every row, including
                    ' the first.
                    strDescredaimp = strDescredaimp + " " + NTSCStr(drATT.Item("tb_descredaimp"))
                    dCredspeciali = ArrDbl(dCredspeciali + NTSCDec(drATT.Item("tb_creimpsp")), oCldLiqi.TrovaNdec(0))
                    ' The payment outputs are assigned, not summed, so the last row wins. For
                    ' example, rows with tb_versimpo 10, 20 and 30 leave dAlipVersimpo at 30.
                    ' Period 14 leaves the caller's values untouched.
                    If nPeriodo <> 14 Then
                        dAlipVersimpo = NTSCDec(drATT.Item("tb_versimpo"))
                        strAlipVersdata = CStrSQL(drATT.Item("tb_versdata"))
                        strAlipVersazcr = CStrSQL(drATT.Item("tb_versazcr"))
                        lAlipVersdipe = NTSCInt(drATT.Item("tb_versdipe"))
                        lAlipVersazie = NTSCInt(drATT.Item("tb_versazie"))
                    End If

                    drATT = Nothing
                Next
            End If


            dttTipLip.Clear()
            dttTipLip.Dispose()

            ' Per-activity detail totals are built only for a single company. Each activity row
            ' supplies its own tb_codatti and tb_atmentri to a separate tablipe read for the same
            ' period.
            If bCapogruppo = False Then
                If oCldLiqi.GetDATIFromTabatti(strDitta, nAnno, strMentriinput, dttAtti) = True Then

                    nCodatti = nPeriodo
                    i = 0
                    Dim drATT As DataRow
                    For i = 0 To dttAtti.Rows.Count - 1
                        ' dttTipLip is refilled for each activity. Whether earlier rows stay in
                        ' the table depends on how oCldLiqi fills it.
                        If oCldLiqi.GetDATIFromTablipe(strDitta, nAnno, nCodatti, NTSCInt(dttAtti.Rows(i).Item("tb_codatti")), NTSCStr(dttAtti.Rows(i).Item("tb_atmentri")), dttTipLip) = True Then

                            For i1 = 0 To dttTipLip.Rows.Count - 1
                                drATT = dttTipLip.Rows(i1)
                                dTotIvadov = ArrDbl(dTotIvadov + NTSCDec(drATT.Item("tb_totivadov")), oCldLiqi.TrovaNdec(0))
                                dTotIvasplit = ArrDbl(dTotIvasplit + NTSCDec(drATT.Item("tb_ivaautoue")), oCldLiqi.TrovaNdec(0))
                                dTotImponIvasplit = ArrDbl(dTotImponIvasplit + NTSCDec(drATT.Item("tb_fill1val")), oCldLiqi.TrovaNdec(0))

                                dTotivaded = ArrDbl(dTotivaded + NTSCDec(drATT.Item("tb_totivaded")), oCldLiqi.TrovaNdec(0))
                                dTotivadovNI = ArrDbl(dTotivadovNI + NTSCDec(drATT.Item("tb_totivadovnoint")), oCldLiqi.TrovaNdec(0))
                                dTotivadedNI = ArrDbl(dTotivadedNI + NTSCDec(drATT.Item("tb_totivadednoint")), oCldLiqi.TrovaNdec(0))
                                dTotivaindes = ArrDbl(dTotivaindes + NTSCDec(drATT.Item("tb_totivaindes")), oCldLiqi.TrovaNdec(0))
                                dTotivsosp = ArrDbl(dTotivsosp + NTSCDec(drATT.Item("tb_totivsosp")), oCldLiqi.TrovaNdec(0))
                                dTotivincs = ArrDbl(dTotivincs + NTSCDec(drATT.Item("tb_totivincs")), oCldLiqi.TrovaNdec(0))
                                dTotivsospacq = ArrDbl(dTotivsospacq + NTSCDec(drATT.Item("tb_totivsospacq")), oCldLiqi.TrovaNdec(0))
                                dTotivincsacq = ArrDbl(dTotivincsacq + NTSCDec(drATT.Item("tb_totivincsacq")), oCldLiqi.TrovaNdec(0))
                                dIvaNoLiquiSiReg = ArrDbl(dIvaNoLiquiSiReg + NTSCDec(drATT.Item("tb_ivasiregnoliqi")), oCldLiqi.TrovaNdec(0))
                                dIvaSiLiquiNoReg = ArrDbl(dIvaSiLiquiNoReg + NTSCDec(drATT.Item("tb_ivanoregsiliqi")), oCldLiqi.TrovaNdec(0))
                                dCredcosto74t = ArrDbl(dCredcosto74t + NTSCDec(drATT.Item("tb_crecos74t")), oCldLiqi.TrovaNdec(0))
                                dImponcorvent = ArrDbl(dImponcorvent + NTSCDec(drATT.Item("tb_imponcorvent")), oCldLiqi.TrovaNdec(0))
                                dImposcorvent = ArrDbl(dImposcorvent + NTSCDec(drATT.Item("tb_imposcorvent")), oCldLiqi.TrovaNdec(0))
                                dTotivaindesProv = ArrDbl(dTotivaindesProv + NTSCDec(drATT.Item("tb_totivaindesprec")), oCldLiqi.TrovaNdec(0))
                                drATT = Nothing
                            Next
                        End If
                    Next
                End If

                dttAtti.Clear()
                dttAtti.Dispose()

            End If

            ' Success is returned here. A caught exception falls through to the Return False after
            ' the Finally block.
            Return True
        Catch Err As Exception
            ' GestErrorCallThrow chooses between rethrowing as NTSException and reporting through
            ' a remote event. In the second case execution continues to Return False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If
        Finally
            ' Runs on every exit path, including the early return for the December advance, so
            ' both tables are always cleared and disposed.
            dttAtti.Clear()
            dttAtti.Dispose()
            dttTipLip.Clear()
            dttTipLip.Dispose()
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Parameterless entry point that runs the elaboration as a non-final settlement (bUltimaLiqui
    ''' = False).
    ''' </summary>
    Public Overridable Sub EseguiElaborazioni()

        Try
            Call EseguiElaborazioni(False)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If
        End Try


    End Sub


    ''' <summary>
    ''' Builds the settlement for the current period. It resets the totals, validates cash-VAT
    ''' causals on a final run, reads the period's VAT movements and rebuilds the LIQIVA and REGRIEP
    ''' data from them. Finally it derives the pro-rata non-deductible VAT and posts it into
    ''' dttRegErario.
    ''' </summary>
    Public Overridable Sub EseguiElaborazioni(ByVal bUltimaLiqui As Boolean)
        Dim dttIvaQ5 As New DataTable
        Dim dttMovivaQ2 As New DataTable
        Dim dttLiqiva As New DataTable
        Dim dttRegriep As New DataTable
        Dim strDataregini As String = ""
        Dim strDataregfin As String = ""
        Dim i As Integer = 0
        Dim strIvaCassaMsg As String = ""
        Dim strErrore As String = ""
        Dim drTot As DataRow() = Nothing
        Dim dImpErarioDaGirare As Decimal = 0
        Dim dImpSaldo As Decimal = 0
        Dim lConto As Integer = 0

        Try
            Dim oBehavior As ArrayList
            Dim oReturns As Object
            Dim vArgs As Object()

            oReturns = Nothing

            vArgs = New Object() {bUltimaLiqui}

            oBehavior = New ArrayList(vArgs)

            ' If a custom implementation handles this method, the standard elaboration is skipped
            ' entirely. bUltimaLiqui is passed to that implementation through oBehavior.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, oBehavior, oReturns) Then
                Exit Sub
            End If

            ' Every total is cleared before accumulation, because UpdateLiqiva and the Calcola
            ' routines add onto these fields. dTotivaindesProv and dNewaliqesen are not among
            ' them.
            dTotIvadov = 0
            dTotImponIvasplit = 0
            dTotIvasplit = 0
            dTotivaded = 0
            dTotivadovNI = 0
            dTotivadedNI = 0
            dTotivaindes = 0
            dTotivaindesNI = 0
            dCredebpre = 0
            dAcdicembre = 0
            dSaldoiva = 0
            dCrediva = 0
            dInteressi = 0
            dTotivsosp = 0
            dTotivincs = 0
            dTotivsospacq = 0
            dTotivincsacq = 0
            dIvaCompensaz = 0
            dRimbann = 0
            dRimbinfran = 0
            dIvaNoLiquiSiReg = 0
            dIvaSiLiquiNoReg = 0
            dCredspeciali = 0
            dCredaimp = 0
            strDescredaimp = ""
            dCredmarglob = 0
            dCredcosto74t = 0
            dImponcorvent = 0
            dImposcorvent = 0
            dIvaVersata = 0


            ' The registration dates are copied locally and used for the movement query. The
            ' cash-VAT calls use the fields directly.
            strDataregini = stredDatregini
            strDataregfin = stredDatregfin

            '***************************************************************
            '*                               *
            '*      LA LIQUIDAZIONE DEVE ESAMINARE TUTTI I DOCUMENTI         *
            '*   REGISTRATI NEL PERIODO DI LIQUIDAZIONE INDIPENDENTEMENTE    *
            '*           DALLE DATE DI COMPETENZA CONTABILE                  *
            '*                               *
            '************************************************************************
            If bIvaedintegr = True Then CalcolaTotivincsNew(stredDatregini, stredDatregfin, nLcodatti)

            ' se la liquidazione e in definitivo, controllo iva di cassa si/no
            ' col parametro IVA di cassa della gestione
            If strMentriinput <> "A" And bUltimaLiqui = True Then
                ' For an activity that is not cash-VAT, any document found with cash-VAT causals
                ' is listed in the log as date and registration number. The settlement still
                ' proceeds.
                If bIvaDiCassa = False Then
                    oCldLiqi.IvaCassacheckCausali(strDitta, nLcodatti, stredDatregini, stredDatregfin, nAnno, strPnint, dttIvaQ5)
                    If dttIvaQ5.Rows.Count > 0 Then
                        strIvaCassaMsg = "ATTENZIONE: Iva di cassa: sono presenti documenti con causali IVA di cassa su attività IVA non di tipo 'IVA di cassa'" & vbCrLf
                        strIvaCassaMsg = strIvaCassaMsg & "La liquidazione tratterà queste causali come se fossero causali NON IVA di cassa. Registrazioni da controllare: " & vbCrLf
                        strIvaCassaMsg = strIvaCassaMsg & "Data reg. - Numero reg." & vbCrLf
                        For Each dr As DataRow In dttIvaQ5.Rows
                            strIvaCassaMsg = strIvaCassaMsg & NTSCDate(dr.Item("mi_datreg")).ToShortDateString & " - " & NTSCStr(dr.Item("mi_numreg")) & vbCrLf
                        Next
                        LogWrite(strIvaCassaMsg, True)
                    End If
                    dttIvaQ5.Clear()
                Else
                    ' For a cash-VAT activity, rows are fetched with the "<>" comparison. Rows
                    ' whose tb_tipmov is O or P are then filtered out, so only genuine documents
                    ' are reported. They are sorted by date and number and include the causal, the
                    ' taxable amount and the tax.
                    oCldLiqi.IvaCassacheckCausaliEx(strDitta, nLcodatti, stredDatregini, stredDatregfin, nAnno, strPnint, dttIvaQ5, "<>")
                    If dttIvaQ5.Select("tb_tipmov <> 'O' AND tb_tipmov <> 'P'").Length > 0 Then
                        strIvaCassaMsg = "ATTENZIONE: Iva di cassa: sono presenti documenti senza causali IVA di cassa su attività IVA di tipo 'IVA di cassa'" & vbCrLf
                        strIvaCassaMsg = strIvaCassaMsg & "La liquidazione tratterà queste causali come se fossero causali NON IVA di cassa. Registrazioni da controllare: " & vbCrLf
                        strIvaCassaMsg = strIvaCassaMsg & "Data reg. - Numero reg. - Causale - Imponibile - Imposta" & vbCrLf
                        For Each dr As DataRow In dttIvaQ5.Select("tb_tipmov <> 'O' AND tb_tipmov <> 'P'", "mi_datreg, mi_numreg")
                            strIvaCassaMsg = strIvaCassaMsg & NTSCDate(dr.Item("mi_datreg")).ToShortDateString & _
                                                            " - " & NTSCStr(dr.Item("mi_numreg")) & _
                                                            " - " & NTSCStr(dr.Item("mi_causale")) & " " & _
                                                            NTSCStr(dr.Item("tb_descauc")) & " - " & _
                                                            NTSCDec(dr.Item("xx_imponib")).ToString(oApp.FormatImporti) & " - " & _
                                                            NTSCDec(dr.Item("xx_importo")).ToString(oApp.FormatImporti) & vbCrLf
                        Next
                        LogWrite(strIvaCassaMsg, True)
                    End If
                    dttIvaQ5.Clear()
                End If
            End If
            ' gestione degli i.v.a. relativi ai documenti contabili
            ' soggetti ad i.v.a. con il criterio di cassa
            '
            ' una volta determinato l'i.v.a. corrispondente ai pagamenti effettuali
            ' di ogni documento, quest'ultima è stata registrata sulla base
            ' delle condizioni di pagamento inserite all'atto della registrazione
            ' un rigo di versamento con tipo record impresa = "O" per ciascun
            ' movimento di prima  nota
            '
            ' con la differenza tra i.v.a. registrata a debito e i.v.a. registrata
            ' a credito, inseriamo il rigo con tipo record = "P" in modo tale da
            ' neutralizzare su liqiva le registrazioni corrispondenti a pagamenti
            ' ancora da effettuare

            If bIvaDiCassa = True And strMentriinput <> "A" Then CalcolaIvaCassa(stredDatregini, stredDatregfin, nLcodatti)

            '**********************************************************************
            '*      LEGGIAMO TUTTI I MOVIMENTI IVA RELATIVI ALLE                *
            '*   REGISTRAZIONI EFFETTUATE NEL CORSO DEL PERIODO DI LIQUIDAZIONE *
            '**********************************************************************

            oCldLiqi.GetDATIFromMovivaQ3(strDitta, strDataregini, strDataregfin, strPnint, nLcodatti, nAnno, bIvaedintegr, dttMovivaQ2, bIvaDiCassa)

            '**********************************************************************
            '*         CANCELLAZIONE DELLE REGISTRAZIONI PRECEDENTI
            '*                               *
            '**********************************************************************
            oCldLiqi.DeleteLIQIVAQ1(lIILiqiva, strDitta, nLcodatti)


            '**********************************************************************
            '*               SCRITTURA DEL RECORD DI INTESTAZIONE
            '*                               *
            '**********************************************************************
            oCldLiqi.GetDATIFromLIQIVAQ1(strDitta, lIILiqiva, nLcodatti, dttLiqiva)
            '**********************************************************************
            '*            CANCELLAZIONE DEI FILES DI SUPPORTO DEL REGISTRO DI       *
            '*						COMUNICAZIONE			                         *
            '**********************************************************************
            oCldLiqi.DeleteREGRIEP(lIIRegriep, strDitta)

            '**********************************************************************
            '*      SCRITTURA DEL RECORD DI INTESTAZIONE DEL FILE REGRIEP       *
            '*                               *
            '**********************************************************************
            oCldLiqi.GetDatiFromREGRIEPQ2(strDitta, lIIRegriep, dttRegriep)

            ' Movements with a null tb_tipiva are only logged as an unknown VAT code. Movements
            ' with tb_tipiva 8 are skipped. All others update LIQIVA, and they update REGRIEP only
            ' when bRegriep is set. The deletes and header reads above must come first so the
            ' updates work on freshly recreated data.
            If dttMovivaQ2.Rows.Count = 0 Then
            Else
                For i = 0 To dttMovivaQ2.Rows.Count - 1
                    If dttMovivaQ2.Rows(i).Item("tb_tipiva").Equals(DBNull.Value) = False Then
                        If NTSCInt(dttMovivaQ2.Rows(i).Item("tb_tipiva")) <> 8 Then
                            UpdateLiqiva(dttLiqiva, dttMovivaQ2.Rows(i))
                            If bRegriep Then
                                UpdateRegriep(dttRegriep, dttMovivaQ2.Rows(i))
                            End If
                        End If
                    Else

                        'Errore segnalato nel file di errore
                        strErrore = "ATTENZIONE: " & vbCrLf & "Codice Iva " & dttMovivaQ2.Rows(i).Item("mi_codiva").ToString & " inesistente ! Registrazione " & NTSCStr(dttMovivaQ2.Rows(i).Item("mi_datreg")) & " n. " & dttMovivaQ2.Rows(i).Item("mi_numreg").ToString
                        LogWrite(strErrore, True)


                    End If
                Next
            End If

            ' The non-integrated total is computed after the movement loop. The integrated variant
            ' runs before the loop instead.
            If bIvaedintegr = False Then CalcolaTotivincs()

            '******************************************************
            '
            '   MODIFICHE PER IMPORTO PRO-RATA DA GIRARE AD ERARIO
            '
            '******************************************************
            If strProrata <> "P" Then
                ' Outside the "P" pro-rata mode, the non-deductible VAT is derived from the
                ' deductible VAT. For example, dTotivaded 1000 with dedPercesen 20 gives
                ' dTotivaindes 200, rounded by ArrDbl.
                dTotivaindes = ArrDbl(dTotivaded * dedPercesen / 100, oCldLiqi.TrovaNdec(0))

                '************************************
                '   GIROCONTO RC AD ERARIO
                '************************************
                If bGenRegErario = True And strNoGenRegErario = "" And dTotivaindes <> 0 Then
                    ' The target account is resolved from the counterpart/account pair in the
                    ' first row of dttPecg. A result of 0 means no account could be resolved.
                    lConto = oCldLiqi.TrovaContoDaContrEConto(strDitta, NTSCInt(dttPecg.Rows(0).Item("tb_liqcontrcosprata")), NTSCInt(dttPecg.Rows(0).Item("tb_liqcontcosprata")))

                    If lConto = 0 Then
                        LogWrite(oApp.Tr(Me, 130415907460388042, "ATTENZIONE: in personalizzazione Contabilità non è stato impostato il conto/contropartita dei 'Cosdti inded. per pro-rata'.La registrazione di giroconto ad 'Erario c/to IVA' non stornerà l'IVA acquisti a costo"), True)
                        ' Without an account, the amount is spread over the type 'A' rows that
                        ' have a current-activity amount and is subtracted from their importo.
                        ' Every row but the last receives its own rounded percentage, and the last
                        ' row takes the remainder so the parts add up exactly. For example, 200
                        ' split over impattcorr 333.33 and 666.67 at 20% gives 66.67, then 133.33.
                        ' When there are no matching rows, nothing is changed.
                        dImpErarioDaGirare = dTotivaindes
                        drTot = dttRegErario.Select("tipo = 'A' AND impattcorr <> 0")
                        For i = 0 To drTot.Length - 1
                            If i = drTot.Length - 1 Then
                                dImpSaldo = dImpErarioDaGirare
                            Else
                                dImpSaldo = ArrDbl(NTSCDec(drTot(i).Item("impattcorr")) * dedPercesen / 100, oCldLiqi.TrovaNdec(0))
                                dImpErarioDaGirare = dImpErarioDaGirare - dImpSaldo
                            End If

                            drTot(i).Item("importo") = NTSCDec(drTot(i).Item("importo")) - dImpSaldo
                        Next
                    Else
                        ' With an account, the amount is added to that account's row in both
                        ' importo and impattcorr. If the row is missing, it is created with tipo "
                        ' " and selected again, so drTot(0) always exists here.
                        drTot = dttRegErario.Select("conto = " & lConto.ToString)
                        If drTot.Length = 0 Then
                            dttRegErario.Rows.Add(dttRegErario.NewRow())
                            dttRegErario.Rows(dttRegErario.Rows.Count - 1).Item("conto") = lConto
                            dttRegErario.Rows(dttRegErario.Rows.Count - 1).Item("tipo") = " "
                            drTot = dttRegErario.Select("conto = " & lConto.ToString)
                        End If
                        drTot(0).Item("importo") = NTSCDec(drTot(0).Item("importo")) + dTotivaindes
                        drTot(0).Item("impattcorr") = NTSCDec(drTot(0).Item("impattcorr")) + dTotivaindes
                    End If
                End If

            End If

            dttMovivaQ2.Clear()
            dttMovivaQ2.Dispose()

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If
        Finally
            ' Clears the movement and cash-check tables on every exit path. Disposing dttMovivaQ2
            ' twice on the normal path is harmless for a DataTable.
            dttIvaQ5.Clear()
            dttMovivaQ2.Clear()
            dttMovivaQ2.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Passes the ABI code through to oCldLiqi, which fills strAbiBanc. After a handled error that
    ''' is not rethrown, the result stays at its default of False.
    ''' </summary>
    Public Overridable Function GetDATIFromAbi(ByVal lAbiAbi As Integer, ByRef strAbiBanc As String) As Boolean
        Dim bResult As Boolean

        Try

            bResult = oCldLiqi.GetDATIFromAbi(lAbiAbi, strAbiBanc)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try


        Return bResult

    End Function


    ''' <summary>
    ''' Passes the tablipe query for one activity and month through to oCldLiqi, which fills dttTmp.
    ''' As with GetDATIFromAbi, a handled error that is not rethrown returns False.
    ''' </summary>
    Public Overridable Function GetDatiFromTablipeQ13(ByVal strDitta As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal nCodatti As Integer, ByVal strMentri As String, ByRef dttTmp As DataTable) As Boolean
        Dim bResult As Boolean

        Try

            bResult = oCldLiqi.GetDATIFromTablipeQ13(strDitta, nAnno, nMese, nCodatti, strMentri, dttTmp)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
            End If

        End Try


        Return bResult

    End Function


End Class
