Imports SytaVan.CLN__STD
Imports SytaVan.CLNServer__STD

Partial Public Class CLECGLIQI
    Inherits CLE__BASN


    '************************************************
    ' Determinazione saldo IVA o credito IVA trim.successivo
    '------------------------------------------------
    Public Overridable Function TrattaSaldoIva(ByVal bCapogruppo As Boolean, _
                                                ByVal bMantieniCredComp As Boolean, _
                                               ByVal bUltimaLiqui As Boolean) As Boolean

        ' Works on the instance fields in place: dSaldoiva, dCrediva, dCrcompus, dIvaVersata,
        ' dTotivaindesNI and dInteressi are its outputs. Returns True on success.
        Dim bRet As Boolean

        Dim nGgregini As Decimal
        Dim dCerca As Decimal

        Dim dTotIVDeb As Decimal
        Dim dCredComp As Decimal

        nGgregini = 0
        dCerca = 0

        dTotIVDeb = 0
        dCredComp = 0

        Dim dTotIVADebPrec As Decimal
        Dim dTotivadetrPrec As Decimal
        Dim dTotIvasplitPrec As Decimal
        Dim dCredebprePrec As Decimal

        Dim dt As DataTable = New DataTable

        dTotIVADebPrec = 0
        dTotivadetrPrec = 0
        dTotIvasplitPrec = 0
        dCredebprePrec = 0

        Try
            If strIvagrup = "S" Then
                dAcdicembre = 0
            End If
            ' Rounded first so every comparison below works on rounded amounts.
            dCrediva = ArrDbl(dCrediva, oCldLiqi.TrovaNdec(0))
            dSaldoiva = ArrDbl(dSaldoiva, oCldLiqi.TrovaNdec(0))

            If nPeriodo = 14 And dCredaimp <> 0 Then
                If dCrediva <> 0 Then
                    dCrediva = ArrDbl(dCrediva + dCredaimp, oCldLiqi.TrovaNdec(0))
                Else
                    dSaldoiva = ArrDbl(dSaldoiva - dCredaimp, oCldLiqi.TrovaNdec(0))
                End If
            End If

            ' Early exit for the advance when strCalcacc12 is "D". No payments, offsets or
            ' interest apply here. The Return still runs the Finally block, so dt is disposed.
            If nPeriodo = ACCONTODICEMBRE And strCalcacc12 = "D" Then
                If dCrediva <> 0 Then
                    dCrediva = 0
                End If
                ' The test also catches negative balances, so they become zero, not credit.
                ' Example: 100.00 gives 0, while 103.29 is kept.
                If dSaldoiva < 103.29 Then
                    dSaldoiva = 0
                End If
                bRet = True
                Return True
            End If

            '' Calcolo saldo iva
            dCredComp = ArrDbl(dCrivacomp - dCrivaCut, oCldLiqi.TrovaNdec(0))
            '!OSSERVAZIONE PRE RUNTIME #20
            '!In caso di prorata annuale l'IVA da escludere per studio del settore è stata calcolata
            '!nel momento della determinazione dell'iva esigibile od indetraibile.
            '!Si è deciso, quindi, di non ricalcolarla. (Testo della correzione)
            If Not strProrata = "P" Then
                ' Not recomputed under annual pro-rata "P". Example: 1000 with dedPercesen 10
                ' gives 100.
                dTotivaindesNI = ArrDbl(dTotivadedNI * dedPercesen / 100, oCldLiqi.TrovaNdec(0))
                '----------------- RIPORTO DA ELABORAZIONE SALDO IVA ----------------------

            End If
            dTotIVDeb = ArrDbl(dTotivadovNI - dTotivsosp, oCldLiqi.TrovaNdec(0))
            dTotIVDeb = ArrDbl(dTotIVDeb - ((dTotivadedNI - dTotivaindesNI) - dTotivsospacq), oCldLiqi.TrovaNdec(0))
            dTotIVDeb = ArrDbl(dTotIVDeb - dCredVersLiqPrec + dDebNonVersLiqPrec, oCldLiqi.TrovaNdec(0))

            If dCrediva < 0 Then dTotIVDeb = dCrediva * -1
            If dTotIVDeb < 0 Then dTotIVDeb = 0

            If dCredebpre >= 0 Then
                If dTotIVDeb - dCredebpre > 0 Then
                    dTotIVDeb = dTotIVDeb - dCredebpre
                Else
                    dTotIVDeb = 0
                End If
            Else
                If dTotIVDeb > 0 Then
                    dTotIVDeb = dTotIVDeb - dCredebpre
                Else
                    dTotIVDeb = 0
                End If
            End If

            ' These two steps run in this order so that afterwards neither dCrediva nor dSaldoiva
            ' is negative.
            If dCrediva < 0 Then
                ' La sottrazione di credito iva va calcolata solo se il credito Iva è negativo
                dSaldoiva = (dCrediva * -1)
                dCrediva = 0
            End If

            If dSaldoiva < 0 Then
                ' Se Il SALDO IVA è negativo il trattamento diventa identico a quello di un credito iva
                dCrediva = (dSaldoiva * -1)
                dSaldoiva = 0
            End If
            '/////////////////////////////////////////////
            '' Il calcolo viene trattato solo se si tratta della liquidazione di Dicembre
            dIvaVersata = 0
            If nPeriodo = 14 Then

                ' Period 14 reads the amount recorded under period 13 (ACCONTODICEMBRE). Row 0 is
                ' read only when this call returns True.
                If oCldLiqi.GetDAVERSARE_VERSATOFromTablipe(strDitta, nAnno, ACCONTODICEMBRE, "A", bCapogruppo, dt) Then

                    With dt.Rows(0)
                        ' With the setting on, only VERSATO is used. Otherwise VERSATO is used
                        ' when non-zero, else DAVERSARE, and only if both are non-null. Example:
                        ' VERSATO 0 and DAVERSARE 500 give 500.
                        If CType(oCldLiqi.GetSettingBusDitt(strDitta, "BSCGLIQI", "OPZIONI", ".", "AnnualeUsaIvaVersataEffettiva", "0", " ", "0"), Boolean) = True Then
                            If Not (.Item("VERSATO")).Equals(DBNull.Value) Then
                                dIvaVersata = NTSCDec(.Item("VERSATO"))
                            End If
                        Else
                            If Not (.Item("DAVERSARE")).Equals(DBNull.Value) And Not (.Item("VERSATO")).Equals(DBNull.Value) Then
                                dIvaVersata = NTSCDec(IIf(NTSCDec(.Item("VERSATO")) <> 0, NTSCDec(.Item("VERSATO")), NTSCDec(.Item("DAVERSARE"))))
                            End If
                        End If
                    End With

                End If
                dt.Clear()
                dt.Dispose()

                If strIvagrup = "S" Then dIvaVersata = 0

            End If

            ' The sign of dCredebpre + dIvaVersata decides direction. A positive sum lowers the
            ' balance or adds to credit; a negative sum raises the balance or eats into credit.
            ' Example: credit 100 with sum -250 leaves balance 150 and credit 0.
            If ArrDbl(dCredebpre + dIvaVersata, oCldLiqi.TrovaNdec(0)) <> 0 Then
                If ArrDbl(dCredebpre + dIvaVersata, oCldLiqi.TrovaNdec(0)) > 0 Then
                    '''' Scalo preventivamente L iva debito di dell'IVA versata
                    If dSaldoiva > 0 Then
                        If dSaldoiva - dCredebpre + dIvaVersata > 0 Then
                            dSaldoiva = ArrDbl(dSaldoiva - (dCredebpre + dIvaVersata), oCldLiqi.TrovaNdec(0))
                        Else
                            dCrediva = ArrDbl(dCredebpre + dIvaVersata - dSaldoiva, oCldLiqi.TrovaNdec(0))
                            dSaldoiva = 0
                        End If
                        ' If the subtraction leaves the balance below zero, the excess becomes
                        ' credit and the balance is cleared.
                        If dSaldoiva < 0 Then
                            dCrediva = dSaldoiva * -1
                            dSaldoiva = 0
                        End If
                    Else
                        dCrediva = ArrDbl(dCrediva + (dCredebpre + dIvaVersata), oCldLiqi.TrovaNdec(0))
                    End If
                Else
                    If dSaldoiva > 0 Then
                        '''' Scalo preventivamente L iva debito di dell'IVA versata
                        dSaldoiva = ArrDbl(dSaldoiva - (dCredebpre + dIvaVersata), oCldLiqi.TrovaNdec(0))
                    Else
                        If dCrediva + (dCredebpre + dIvaVersata) > 0 Then
                            dCrediva = ArrDbl(dCrediva + (dCredebpre + dIvaVersata), oCldLiqi.TrovaNdec(0))
                        Else
                            dSaldoiva = ArrDbl(((dCredebpre + dIvaVersata) * -1) - dCrediva, oCldLiqi.TrovaNdec(0))
                            dCrediva = 0
                        End If

                    End If
                End If
            End If
            '/////////////////////////////////////////////
            '' Leggo LE ACCONTO ------------------------------------ !*****************
            If nPeriodo = 12 Or nPeriodo = 14 Then
                ' Periods 12 and 14 subtract the December advance from the balance. When no
                ' balance is owed, the advance is added to credit instead.
                If dSaldoiva > 0 Then
                    dSaldoiva = ArrDbl(dSaldoiva - dAcdicembre, oCldLiqi.TrovaNdec(0))
                    If dSaldoiva < 0 Then
                        dCrediva = dSaldoiva * -1
                        dSaldoiva = 0
                    End If
                Else
                    If dCrediva >= 0 Then
                        dCrediva = ArrDbl(dCrediva + dAcdicembre, oCldLiqi.TrovaNdec(0))
                    Else
                        dCrediva = ArrDbl(dCrediva - dAcdicembre, oCldLiqi.TrovaNdec(0))
                    End If
                End If
            End If
            '/////////////////////////////////////////////
            '' Considero il credito compensato in sede di versamento
            ' S 27/00: NON è DA CONSIDERARE PER L'ULTIMA LIQUIDAZIONE

            '' riammesso per l'ultimo trimestra perchè può essere stato stampanto 
            '' se il credito era stato compensato in periodo di controllo
            ' S 27/00: diventato CONDIZIONALE
            If (nPeriodo = 12 Or nPeriodo = 14) And dCredComp <> 0 And bMantieniCredComp = False Then
                ' Compensated credit is added only when nothing is owed and credit is not
                ' negative. dCrcompus records the amount used.
                If (dSaldoiva = 0 And dCrediva >= 0) Then
                    dCrediva = ArrDbl(dCrediva + dCredComp, oCldLiqi.TrovaNdec(0))
                    '' S 27 00/: deve essere registrata la compensazxione effettuata
                    dCrcompus = dCredComp
                End If
            End If
            If nPeriodo = 14 Then

                '!----------------------------------------------------------------------------------------------------------------
                '! Correzione prerun #146 . Al passaggio fra anni, all'iva a credito 
                '! dell'anno precedente vengono sempre sottratti i crediti compensati durante l'anno 
                '! precedente, anche se in tabelle personalizzate i crediti non vengono considerati.
                '!----------------------------------------------------------------------------------------------------------------
                If dCrediva <> 0 Then
                    ' Not rounded here; rounding is done at the end of the method.
                    dCrediva = dCrediva - dCredCompDaAnno
                Else
                    dSaldoiva = dSaldoiva + dCredCompDaAnno
                End If

            End If
            '/////////////////////////////////////////////
            If Not bMantieniCredComp Then
                ' VB evaluates And before Or, so this reads: in period 1 with "M" or period 3 with
                ' "T", continue only when strUtilcred is "A" or "I"; in every other period, always
                ' continue.
                If (nPeriodo = 1 And strMentriinput = "M" Or nPeriodo = 3 And strMentriinput = "T") And (strUtilcred = "A" Or strUtilcred = "I") Or Not ((nPeriodo = 1 And strMentriinput = "M" Or nPeriodo = 3 And strMentriinput = "T")) Then
                    '' S 20 00/ il credito compensato deve coincidere con quello della precedente liquidazione(SOLO NEL CASO DI UTILIZZAZIONE IN ANNO
                    If dSaldoiva > 0 And dCredComp > 0 Then
                        dt.Clear()
                        ' With no stored row, all earlier figures are zero. The match test then
                        ' needs the current totals to be zero as well.
                        oCldLiqi.GetDATIPerAggiornamentoFromTablipe(strDitta, nAnno, nPeriodo, nLcodatti, True, strMentriinput, strMentri, dt)

                        If dt.Rows.Count > 0 Then
                            dTotIVADebPrec = NTSCDec(dt.Rows(0).Item("tb_totivadov"))
                            dTotIvasplitPrec = NTSCDec(dt.Rows(0).Item("tb_ivaautoue"))
                            dTotivadetrPrec = NTSCDec(dt.Rows(0).Item("tb_totivaded"))
                            dCredebprePrec = NTSCDec(dt.Rows(0).Item("tb_crepreccomp"))
                        Else
                            dTotIVADebPrec = 0
                            dTotIvasplitPrec = 0
                            dTotivadetrPrec = 0
                            dCredebprePrec = 0
                        End If
                        dt.Clear()

                        ' The earlier period's compensation is reused only when all three totals
                        ' match the stored row exactly, the run is not annual, not the last and
                        ' before period 12, and dCredComp is at least the earlier amount. These
                        ' And operands are all evaluated, not short-circuited.
                        If Not bUltimaLiqui And strMentriinput <> "A" And nPeriodo < 12 And dSaldoiva > 0 And dTotIVADebPrec = dTotIVADeb And dTotivadetrPrec = dTotivadetr And dTotIvasplitPrec = dTotIvasplit And dCredComp >= dCredebprePrec Then
                            ' Il credito compensato verra' confermata solo se il Saldo iva e' pari al credito usato nel mese precedente)
                            ' Inoltre tale condizione si verifica solo se la liquidazione in esame
                            ' non e' l'ultima e se il credito compensato e' maggiore di quello
                            ' utilizzato in mesioni precedenti. 
                            dSaldoiva = ArrDbl(dSaldoiva - dCredebprePrec, oCldLiqi.TrovaNdec(0))
                            dCrcompus = dCredebprePrec
                        Else
                            ' Alcuni casi nascono in auomatico in quanto l'utente puo' non averlo considerato
                            ' Caso 1: Gennaio , febbraio .... Unica stampa
                            ' Caso 2: Annullo un altra dichiarazione precedente al 4 ed aggiungo un credito 

                            If dSaldoiva > dCredComp Then
                                ' Se il saldo iva e' maggiore del credito compensato viene confermata la compensazione
                                dSaldoiva = ArrDbl(dSaldoiva - dCredComp, oCldLiqi.TrovaNdec(0))
                                dCrcompus = dCredComp
                            Else
                                ' Se il credito compensato e' maggiore del sado allora la differenza tra il
                                ' credito ed il saldo iva dovrebbe essere riportato a credito
                                dCrcompus = ArrDbl(dSaldoiva, oCldLiqi.TrovaNdec(0))
                                dSaldoiva = 0
                                If nPeriodo = 12 Or nPeriodo = 14 Then
                                    ' 16/03/09 in questo caso va ad aumentare di DIFFERENZA
                                    dCrediva = ArrDbl(dCredComp - dCrcompus, oCldLiqi.TrovaNdec(0))
                                    dCrcompus = dCredComp
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            '/////////////////////////////////////////////////////////////////////////////////////
            'SE E' UN ACCONTO NON CALCOLO GLI INTERESSI E RETURN

            If nPeriodo = ACCONTODICEMBRE Then
                If dCrediva <> 0 Then
                    dCrediva = 0
                End If
                If dSaldoiva < 103.29 Then
                    dSaldoiva = 0
                End If
                bRet = True
                Return True
            End If
            '/////////////////////////////////////////////////////////////////////////////////////
            'Controllo importi trascurabili
            If dSaldoiva <> 0 And dSaldoiva < dMinvivap Then
                dCrediva = (dSaldoiva * -1)
                dSaldoiva = 0
            End If

            ' The group leader never gets interest; dInteressi keeps its earlier value.
            If Not bCapogruppo Then
                '' Calcolo gli Interessi sugli interessi scoperti
                dInteressi = 0
                Dim bTraspAut As Boolean = False
                ' For annual runs, quarterly interest applies only when some row is "T". The table
                ' must hold a single row, and the activity must not be flagged tb_regautotr "S".
                ' More than one row of any kind clears the flag and raises a warning.
                If strMentriinput = "A" Then

                    oCldLiqi.SelectTablipe(nAnno, strDitta, dt)
                    If dt.Select("tb_lpmentri = 'T'").Length <> 0 Then
                        bTraspAut = True
                    End If
                    If bTraspAut = True Then
                        ' Il check di verifica che la compensazione è stata attuata durante 
                        ' un unico trimestre ora non vale più.
                        ' Condizione non prevista:  all'interno dell'anno uno o più trimestre sono stati eseguiti mensilmente
                        ' i restanti trimestri restano in forma di compensazione con autotrasportatore.
                        If dt.Rows.Count > 1 Then
                            ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129301624473349785, "ATTENZIONE: non verranno calcolati gli interessi TRIMESTRALI in quanto durante l'anno sono state eseguite sia liquidazioni trimestrali che mensili.")))
                            bTraspAut = False
                        End If

                        oCldLiqi.SelectTabatti(nAnno, strDitta, dt)
                        If dt.Rows.Count > 0 Then
                            If NTSCStr(dt.Rows(0).Item("tb_regautotr")) = "S" Then bTraspAut = False
                        End If
                    End If

                End If
                If dSaldoiva > 0 And (strMentriinput = "T" Or (bTraspAut = True And strMentriinput = "A")) Then
                    '' Al saldo va applicata la percentuale dell'interessi in vigore al
                    '' momento della registrazione.
                    '' Nel caso di variazione della percentuale dell'interesse
                    '' e' AB_TABINT su AB_ lo stesso ha la precedenza su PR_INTGG

                    If CDate(stredDatregini) < CDate(strDtvarperint) And CDate(stredDatregfin) > CDate(strDtvarperint) Then

                        nGgregini = Math.Abs(DateDiff("D", stredDatregini, stredDatregfin))
                        dCerca = Math.Abs(DateDiff("D", stredDatregini, strDtvarperint))
                        dInteressi = ArrDbl((dSaldoiva * dPercintold / 100 / nGgregini) * dCerca, oCldLiqi.TrovaNdec(0))

                        dCerca = DateDiff("D", strDtvarperint, stredDatregfin)
                        dInteressi = ArrDbl(dInteressi + (dSaldoiva * dPercint / 100 / nGgregini) * dCerca, oCldLiqi.TrovaNdec(0))

                    Else
                        ' When the change date is not strictly inside, one rate covers the whole
                        ' balance. The new rate applies only if the period starts on or after the
                        ' change, so a period ending exactly on the change date uses the old rate.
                        If CDate(stredDatregini) >= CDate(strDtvarperint) Then
                            dInteressi = ArrDbl(dSaldoiva * dPercint / 100, oCldLiqi.TrovaNdec(0))
                        Else
                            dInteressi = ArrDbl(dSaldoiva * dPercintold / 100, oCldLiqi.TrovaNdec(0))
                        End If
                    End If

                    ' Years before 2002 use ArrDblFisc rounding instead of the TrovaNdec(0)
                    ' decimals.
                    If nAnno < 2002 Then
                        dInteressi = ArrDblFisc(dInteressi)
                    Else
                        dInteressi = ArrDbl(dInteressi, oCldLiqi.TrovaNdec(0))
                    End If

                    ' A negative balance can never produce negative interest; it is cleared.
                    If dInteressi < 0 Then
                        dInteressi = 0
                    End If
                    '' Azzerare gli interessi nel caso si tratti di trimestre
                    '' in cui si è verificato un evento autoCDR

                    If dInteressi <> 0 Then

                        ' An activity flagged tb_regautotr "S" for this year and frequency pays no
                        ' interest.
                        If oCldLiqi.GetAUTOTRASPORTATOREFromTabatti(strDitta, nAnno, strMentriinput, dt) Then
                            If NTSCStr(dt.Rows(0).Item("tb_regautotr")) = "S" Then dInteressi = 0
                        End If

                        dt.Clear()
                        dt.Dispose()

                    End If

                    ' Nel caso che sulla periodica di fine anno (2^trimestre) è previsto di annullare gli interessi (TFR+CREDITI
                    If nPeriodo = 12 And oCldLiqi.GetSettingBusDitt(strDitta, "BSCGLIQI", "OPZIONI", ".", "InteressiUltimaTrimestrale", "-1", " ", "-1") = False Then
                        dInteressi = 0
                    End If

                End If

            End If

            ' Final rounding covers the unrounded steps above, such as dCredCompDaAnno.
            dCrediva = ArrDbl(dCrediva, oCldLiqi.TrovaNdec(0))
            dSaldoiva = ArrDbl(dSaldoiva, oCldLiqi.TrovaNdec(0))

            bRet = True

        Catch ex As Exception
            ' On error bRet stays False, so the method returns False unless the error is thrown.
            If GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If

        Finally
            dt.Clear()
            dt.Dispose()
        End Try
        Return bRet
    End Function

End Class
