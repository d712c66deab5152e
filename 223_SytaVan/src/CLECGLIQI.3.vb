Imports System.Math

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD

Partial Public Class CLECGLIQI
    Inherits CLE__BASN


    '*****PROPRIETA A LIVELLO DI ATTIVITA******************************************************************
    '*****PARAMETRI DA PASSARE ALLA FORM MOTIVI E ALIPERIO********************************************************


    '****** parametri repos iva registrazione attuali

    '******************************************************************************************
    '*****PARAMETRI per form Alip ************************************************************



    Public Overridable Function CalcolaLiqIvaGruppo(ByVal strProdefx As String, ByVal strMentrix As String, ByVal nPeriodox As Integer, ByVal nAnnox As Integer,
                                     ByVal strDatIniLiqui As String, ByVal strDatFinLiqui As String, ByVal strCodCapogruppo As String,
                                     ByVal strUtilcredx As String, ByVal dAlipVersimpo As Decimal, ByVal strAlipVersdata As String, ByVal strAlipVersazcr As String,
                                     ByVal lAlipVersdipe As Integer, ByVal lAlipVersazie As Integer) As Boolean


        Dim dttPReg As New DataTable
        Dim dttCurPreg As New DataTable

        Dim nConta As Integer = 0

        Dim nAnnocredperiodoprec As Integer = 0
        Dim nMesecredperiodoprec As Integer = 0
        Dim strNextDataFin As String = ""
        Dim strliqancora As String = ""
        Dim strdatafinpp As String = ""

        Try
            strMentri = strMentrix
            strMentriinput = strMentrix
            nPeriodo = nPeriodox
            nAnno = nAnnox
            strProdef = strProdefx

            nLcodatti = -1

            strUtilcred = strUtilcredx
            strIvagrup = "N"
            strDtinivgr = CLN__STD.IntSetDate("01/01/1900")
            strDtfiivgr = CLN__STD.IntSetDate("31/12/2099")
            stredDatregini = strDatIniLiqui
            stredDatregfin = strDatFinLiqui
            ' These accumulators are instance fields that persist between calls. They must be
            ' zeroed before the member loop adds into them, or a second run would add onto the
            ' first.
            dTotIvadov = 0
            dTotImponIvasplit = 0   'modifica 30/03/2017
            dTotIvasplit = 0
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
            dImponcorvent = 0
            dImposcorvent = 0
            dIvaSiLiquiNoReg = 0
            dCredspeciali = 0
            dAcdicembre = 0
            dCredaimp = 0
            strDescredaimp = ""
            dCredmarglob = 0
            dCredcosto74t = 0
            dTotivaindesProv = 0
            dNewaliqesen = 0
            dIvaVersata = 0


            LogWrite("Elaborazione IVA DI GRUPPO ditta '" & Me.strDitta & "' con i seguenti parametri: liquidazione tipo '" & Me.strMentriinput & "', anno " & Me.nAnno & ", periodo " & Me.nPeriodo, False)

            ' Without R, an existing definitive settlement for the same year, period and type
            ' stops the run. R reprocesses over it.
            If Me.strProdef <> "R" Then
                If oCldLiqi.GetDEFINITIVOFromTablipe(strDitta, nAnno, nPeriodo, strMentriinput) Then
                    'se esiste la liquidazione in definitiva e non è richiesta una rielaborazione esco
                    strliqancora = "Elaborazione interrotta. La liquidazione richiesta è già stata stampata in definitivo! Se necessario eseguire una rielaborazione."
                    LogWrite(strliqancora, True)
                    Return False
                End If
            End If
            '****************************CONTROLLI TABLIPE ******************************************
            '*** determino data fine eventuale ultima liquidazione definitiva
            oCldLiqi.GetDATIFromTablipeQ1(strDitta, strMentriinput, stredDtuliqi)

            '*** data ultima liquidazione definitiva == 01/01/1900 indica nessuna liquidaz. mai fatta
            '*** non deve essere fatto questo controllo se presentazione unificata
            If Me.strProdef <> "P" And Me.strMentriinput <> "A" And nPeriodox <> ACCONTODICEMBRE Then
                ' A last definitive end date of 01/01/1900 means no definitive settlement exists
                ' yet, so the order is not checked. Otherwise the new period must start the day
                ' after the last definitive one ended. For example, a last end of 31/03 requires a
                ' start of 01/04.
                If Not (NTSCDate(stredDtuliqi) = NTSCDate(CLN__STD.IntSetDate("01/01/1900")) Or NTSCDate(stredDtuliqi) = NTSCDate(CLN__STD.IntSetDate("01/01/1900"))) Then
                    strNextDataFin = DateAdd("d", 1, NTSCDate(stredDtuliqi)).ToString
                    If NTSCDate(strNextDataFin) <> NTSCDate(Me.stredDatregini) Then
                        strliqancora = "Elaborazione interrotta. Periodo di Liquidazione non in ordine col periodo precedente. " & _
                      "Ultima liquidazione definitiva per questa attività: " & stredDtuliqi
                        LogWrite(strliqancora, True)
                        Return False
                    End If
                End If
            End If

            '************************************************
            'lettura movimenti del gruppo
            '************************************************
            If Not oCldLiqi.GetDATIFromAnazivaQ1(Me.strDitta, Me.strMentriinput, Me.nAnno, strDatIniLiqui, dttPReg) Then
                'errore oleodbc
                strliqancora = "Elaborazione interrotta: per il periodo impostato non è stata trovata nessuna ditta appartenente al gruppo " & Me.strDitta & _
                    IIf(Me.strMentriinput <> "A", " con periodicità " & Chr(39) & Me.strMentriinput & Chr(39), "").ToString()
                ' A failed read here means no member company of the group was found for the
                ' period, and the run stops.
                LogWrite(strliqancora, True)
                Return False
            End If


            ' Every member must already have a definitive (tb_prodef D) settlement for the period
            ' unless strProdef is P. One non-definitive member stops the whole group run, so the
            ' totals never mix provisional and definitive figures.
            For nConta = 0 To dttPReg.Rows.Count - 1
                '***************calcolo liquidazione***********
                If Not oCldLiqi.GetDATIFromTablipeQ2(CLN__STD.NTSCStr(dttPReg.Rows(nConta).Item("codditt")),
                                                     Me.nAnno,
                                                     Me.nPeriodo,
                                                     Me.strMentriinput,
                                                     dttCurPreg) Then
                    'errore oleodbc
                    strliqancora = "Elaborazione interrotta: per la ditta " & CLN__STD.NTSCStr(dttPReg.Rows(nConta).Item("codditt")) & " non è stata trovata nessuna liquidazione IVA"
                    LogWrite(strliqancora, True)
                    Return False
                Else
                    '20/11/2012 occorre controllare che le liquidazioni siano tutte "pareggia" non è possibile che una liq sia in acconto e altre in definitiva!!!
                    '***************************
                    If Not (NTSCStr(dttCurPreg.Rows(0).Item("tb_prodef")) = "D") And Not Me.strProdef = "P" Then
                        strliqancora = "Elaborazione interrotta: è stata chiesta una elaborazione definitiva (o rielaborazione) ma per la ditta " & CLN__STD.NTSCStr(dttPReg.Rows(nConta).Item("codditt")) & " la liquidazione del periodo interessato non è stata eseguita in definitivo."
                        LogWrite(strliqancora, True)
                        Return False
                    End If
                    '*******************************************
                    Dim r As DataRow = dttCurPreg.Rows(0)
                    LogWrite("Aggiunto saldi ditta " & CLN__STD.NTSCStr(dttPReg.Rows(nConta).Item("codditt")) & ": Iva dovuta " & r("tb_totivadov").ToString & ", Iva deducibile " & r("totivaded").ToString & ", Interessi per trim. " & r("tb_interessi").ToString, False)

                    ' Each running total is rounded after every addition, so the group figure is a
                    ' rounded sum of rounded member amounts.
                    dTotIvadov = ArrDbl(dTotIvadov + NTSCDec(r("tb_totivadov")), oCldLiqi.TrovaNdec(0))
                    dTotIvasplit = ArrDbl(dTotIvasplit + NTSCDec(r("tb_ivaautoue")), oCldLiqi.TrovaNdec(0))                      'modifica 30/03/2017
                    dTotImponIvasplit = ArrDbl(dTotImponIvasplit + NTSCDec(r("tb_fill1val")), oCldLiqi.TrovaNdec(0))
                    dTotivaded = ArrDbl(dTotivaded + NTSCDec(r("totivaded")), oCldLiqi.TrovaNdec(0))
                    dInteressi = ArrDbl(dInteressi + NTSCDec(r("tb_interessi")), oCldLiqi.TrovaNdec(0))

                    r = Nothing
                End If

                dttCurPreg.Clear()
                dttCurPreg.Dispose()

            Next

            dttPReg.Clear()
            dttPReg.Dispose()
            '**************************************************************************************************

            dTotIVADeb = dTotIvadov - dTotIvasplit        'modifica 30/03/2017
            ' The group debit above is the VAT due less the split/reverse-charge VAT from
            ' tb_ivaautoue. For example, 1000 due with 150 split gives 850. Deductible VAT passes
            ' through unchanged.
            dTotivadetr = dTotivaded


            '*************************************************************************
            ' ciclo su ditte per verificare se esiste credito iva di anni precedenti
            '*************************************************************************
            TrovaCredivaPrec(True, strCodCapogruppo)

            '30/03/2017 modificato decimali in stampa
            If nAnno < 2002 Then
                ' TrovaCredivaPrec runs before this rounding, so dCredebpre is rounded together
                ' with the totals. Years before 2002 use fiscal rounding, and later years use the
                ' decimals from TrovaNdec(0).
                dTotIVADeb = ArrDblFisc(dTotIVADeb)
                dTotivadetr = ArrDblFisc(dTotivadetr)
                dCredebpre = ArrDblFisc(dCredebpre)
            Else
                dTotIVADeb = ArrDbl(dTotIVADeb, oCldLiqi.TrovaNdec(0))
                dTotivadetr = ArrDbl(dTotivadetr, oCldLiqi.TrovaNdec(0))
                dCredebpre = ArrDbl(dCredebpre, oCldLiqi.TrovaNdec(0))
            End If

            ' This is a preliminary balance, computed before the form is shown. It is debit minus
            ' deductible minus special credits, minus credit paid in the previous settlement, plus
            ' debt left unpaid there. For example, 850 - 600 - 0 - 50 + 20 = 220. It is recomputed
            ' after the form.
            dSaldoiva = ArrDbl(dTotIVADeb - dTotivadetr - dCredspeciali, oCldLiqi.TrovaNdec(0))
            dSaldoiva = ArrDbl(dSaldoiva - dCredVersLiqPrec + dDebNonVersLiqPrec, oCldLiqi.TrovaNdec(0))


            '*********************** alIP di gruppo********************************
            EseguiElabMultatt(True, dAlipVersimpo, strAlipVersdata, strAlipVersazcr, lAlipVersdipe, lAlipVersazie)


            '***********************************************************************************
            ' OK elaborazione AllIP
            '***********************************************************************************

            'modifica 30/03/2017
            'Spostata la valorizzazione di dtot.. all'interno del ciclo attività
            '*********************************************************************************
            ' Qui occorrono due rilettura TABLIPE capogruppo una per l'anno precedente, nel caso di compensazione in/ultra dell'anno precedente
            ' e una lettura per l'anno corrente, sia per compensazione in/ultra sia per compensazione ENTRO l'anno corrente, 
            ' per decrementare il credito Iva eventualmente usato nella attività precedente
            '*********************************************************************************
            nAnnocredperiodoprec = nAnno
            ' This is the month of the period end date, e.g. 31/03 gives 3, or the period number
            ' itself for the December advance and annual summary periods. It is passed to the
            ' form as the period month.
            nMesecredperiodoprec = NTSCDate(stredDatregfin).Month
            If nPeriodo = ACCONTODICEMBRE Or nPeriodo = 14 Then nMesecredperiodoprec = nPeriodo
            '16/05/2007 credito anche se liq definitiva
            If (nPeriodo = 12 Or nPeriodo = 14) And dCrivacomp - dCrivaCut <> 0 Then
                ' riaggiorna dcrcompus cpn il cr.iva compensato solo su quell'aliquota
                dCrcompus = dCrivacomp - dCrivaCut
            End If



            'OK sia sulla rilettura in input sia sulla rilettura dopo gestione attività il periodo ES:GENNAIO
            'letto non è lo stesso di quello di elaborazione. ES: dicembre
            'Modifica 25/05/2005 su 02/2005 affinchè sul campo dCredeb e su campo dCredcesspre di TABLIPE
            'venga scritto il cred iva periodo precedente
            'qui rilegge pregresso dell'anno e prossimo ordine
            '*****************a livello di attività gestione liquidazione di gruppo**************************

            ' mult att
            ' chiamata 1
            ' alipgrup
            ' dich iva
            ' tablipe agg
            ' agg tablipe

            Dim evntShowForm As New NTSEventArgs("SHOWFORM.:", "")

            ' Values for the form travel only through the fmAlip_ fields. They must all be set
            ' before ThrowRemoteEvent and are read back right after it, so an assignment moved
            ' past the event leaves the form with stale values.
            fmAlip_strMentri = strMentriForm
            fmAlip_nCodatti = -1
            fmAlip_nAnno = nAnnocredperiodoprec
            fmAlip_nMese = nMesecredperiodoprec


            fmAlip_dCrediva = dTotivadetr 'qui dTotivadetr a Total iva detraibile (se dic si patrio, cessioni bene ammort. dell'anno
            fmAlip_dSaldoiva = ArrDbl((dTotIVADeb) - dCredVersLiqPrec - dCredspeciali + dDebNonVersLiqPrec, oCldLiqi.TrovaNdec(0))


            '***************************************************************************************
            'imposto i campi delle liq non di gruppo
            '***************************************************************************************
            If nMesecredperiodoprec <> 14 Then
                fmAlip_dCredebpre = dCredebpre
                fmAlip_dCrcompus = dCrcompus
                ' This is the residual unpaid debt shown in the form, floored at zero in this
                ' branch. For example, 850 - 600 - 300 - 0 - 0 + 0 = -50 becomes 0. The other
                ' branch applies no floor.
                fmAlip_dResiduo = ArrDbl(Me.dTotIVADeb - dTotivadetr - dCredebpre - dCredspeciali - dCredVersLiqPrec + dDebNonVersLiqPrec, oCldLiqi.TrovaNdec(0)) 'residuo debito non versato 
                If fmAlip_dResiduo < 0 Then fmAlip_dResiduo = 0
            Else
                fmAlip_dCredebpre = dIvaVersata 'su campo cred.eb.periodo prec riporta credito iva non compens verso t1 
                fmAlip_dCrcompus = dCrcompus
                fmAlip_dResiduo = ArrDbl(Me.dTotIVADeb - dTotivadetr - dIvaVersata - dCredspeciali - dCredVersLiqPrec + dDebNonVersLiqPrec, oCldLiqi.TrovaNdec(0)) 'residuo debito non versato 
            End If

            fmAlip_dInteressi = dInteressi
            fmAlip_dAccontodic = dAcdicembre

            fmAlip_dPercint = 0
            ' The interest percentage reaches the form only when strMentriForm is T, the month is
            ' not 13, dPercint is nonzero and the activity's tb_regautotr is N. Otherwise the form
            ' gets 0 and the credit is carried without interest.
            If nMesecredperiodoprec <> ACCONTODICEMBRE And strMentriForm = "T" Then
                ' 04/08/2003 aggiunto NCF 
                If dPercint <> 0 Then
                    oCldLiqi.GetDATIFromTabattiQ3(Me.strDitta, nAnnocredperiodoprec, strMentriForm, dttCurPreg)
                    If NTSCStr(dttCurPreg.Rows(0).Item("tb_regautotr")) = "N" Then
                        fmAlip_dPercint = dPercint
                    Else
                        'non si fa niente
                        ' si riporta credito iva senza interessi poiche annualita al 100%
                    End If

                    dttCurPreg.Clear()
                    dttCurPreg.Dispose()
                End If
            End If

            ' The residual compensation credit is the credit carried in minus the credit used so
            ' far. For example, 500 carried and 200 used leaves 300.
            fmAlip_dCrivacompres = dCrivacomp - dCrivaCut
            '07/10/2005
            'Se liquidazione di dicembre o liquidazione riepilogativa di gruppo blocco il credito iva di gruppo di anni precedenti
            If nMesecredperiodoprec = 12 Or
               nMesecredperiodoprec = 14 Then
                fmAlip_bBloccaCredComp = True
            Else
                fmAlip_bBloccaCredComp = False
            End If
            '09/07/2007
            'se liq. definitiva e le attività sono accorpate non può essere usato il credito dell'altra attività se oprzione calcacc="D"
            'MODIFICATO PER ACCONTO A DICEMBRE

            If nMesecredperiodoprec = ACCONTODICEMBRE And Me.strCalcacc12 = "D" Then
                ' For period 13 with strCalcacc12 D, this overrides the values set just above. The
                ' credit is blocked and the residual is zeroed.
                fmAlip_bBloccaCredComp = True
                fmAlip_dCrivacompres = 0
            End If

            fmAlip_gnAnno = nAnno
            fmAlip_bCapog = True
            ' end edit
            ThrowRemoteEvent(evntShowForm)

            ' dCrcompus becomes the compensation the user chose to use. fmAlip_dDiffCrivacut is
            ' added to the cumulative used credit, so later periods see a smaller residual.
            dCrcompus = fmAlip_dCrcompus
            dCrivaCut = ArrDbl(dCrivaCut + fmAlip_dDiffCrivacut, oCldLiqi.TrovaNdec(0))

            'operazioni svolte in origine inline:
            dCrediva = 0

            '30/03/2017
            'aggiunto CREDITI SPECIALI
            dSaldoiva = ArrDbl(dTotIVADeb - dTotivadetr - dCrcompus, oCldLiqi.TrovaNdec(0))
            ' The final balance also takes off the compensation credit confirmed in the form. For
            ' example, 850 - 600 - 30 - 50 + 20 - 0 = 190. A positive result is VAT due and a
            ' negative one is a credit.
            dSaldoiva = ArrDbl(dSaldoiva - dCredVersLiqPrec + dDebNonVersLiqPrec - dCredspeciali, oCldLiqi.TrovaNdec(0))

            'modifica 30/03/2017
            'aggiunto ALTRI VERSAMENTI, INTERESSI e ACCONTO
            dAlipVersimpo = fmAlip_gdAlipVersimpo
            ' The ByVal parameters are overwritten with the payment data from the form so that
            ' AggTablipe saves the user's edits. The caller's own variables stay unchanged.
            strAlipVersdata = fmAlip_gstrAlipVersdata
            strAlipVersazcr = fmAlip_gstrAlipVersazcr
            lAlipVersdipe = fmAlip_glAlipVersdipe
            lAlipVersazie = fmAlip_glAlipVersazie
            ' Interest edited in the form replaces the summed member interest before
            ' TrattaSaldoIva processes the balance and AggTablipe saves it.
            dInteressi = fmAlip_dInteressi
            ' end add

            TrattaSaldoIva(True, True, True)

            ''''''''''''''''''''
            ' aggiornamento tablipe appn input
            ''''''''''''''''''''

            'Cont 92 AGGIUNTA VARIABILE BGENREGERARIO
            AggTablipe(True, True, dAlipVersimpo, strAlipVersdata, strAlipVersazcr, lAlipVersdipe, lAlipVersazie, True)

            Return True
        Catch ex As Exception

            ' Errors are either rethrown wrapped or raised as an event. In the event case the
            ' function ends without a Return and yields False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If

        Finally

            ' dt iva dell' impresa capogruppo
            dttPReg.Clear()
            ' This block also runs on every early Return, so the tables are released on each
            ' interrupted run too.
            dttPReg.Dispose()

            dttCurPreg.Clear()
            dttCurPreg.Dispose()
        End Try

    End Function

    Public Overridable Function CalcolaMargine() As Boolean
        '******************************************************************
        'caso 1 if margine art.36 DL 00
        '******************************************************************
        Dim bGiaEsegPerUsato As Boolean = False
        Dim dCalcolato As Decimal

        Dim RigaRegErario() As System.Data.DataRow = Nothing

        Try
            ' The VAT due is saved before the margin methods reset and rebuild dTotIvadov. Only
            ' the difference is then posted to the tax register row.
            dCalcolato = dTotIvadov

            dTotIvadov = 0
            dTotivadovNI = 0
            dTotivaindes = 0
            dTotivaindesNI = 0

            ' A, F and G each run one method. T runs analytic, forfettario and global in that
            ' order and stops at the first that returns False. Any other value runs none, leaving
            ' dTotIvadov at zero and returning False.
            Select Case strMargine
                Case "A"
                    'chiama su cursore di gruppo anche mentre fa attività
                    bGiaEsegPerUsato = CalcolaMargineAnalitico()
                Case "F"
                    bGiaEsegPerUsato = CalcolaMargineForfettario()
                Case "G"
                    bGiaEsegPerUsato = CalcolaMargineGlobale()
                Case "T"
                    If CalcolaMargineAnalitico() Then
                        If CalcolaMargineForfettario() Then
                            bGiaEsegPerUsato = CalcolaMargineGlobale()
                        Else
                            bGiaEsegPerUsato = False
                        End If
                    Else
                        bGiaEsegPerUsato = False
                    End If
            End Select

            If dTotIvadov <> dCalcolato Then
                ' The difference is posted only when register generation is on and
                ' strNoGenRegErario is empty.
                If bGenRegErario And strNoGenRegErario = "" Then

                    ' Rows of type C or V are sorted by tipo descending, so a V row is taken
                    ' before a C row. Only that first row receives the difference, in both importo
                    ' and impattcorr. For example, 200 before and 260 after adds 60.
                    RigaRegErario = dttRegErario.Select("tipo = " & Chr(39) & "C" & Chr(39) & " OR tipo = " & Chr(39) & "V" & Chr(39), "tipo DESC")
                    RigaRegErario(0).Item("importo") = NTSCDec(RigaRegErario(0).Item("importo")) + (dTotIvadov - dCalcolato)
                    RigaRegErario(0).Item("impattcorr") = NTSCDec(RigaRegErario(0).Item("impattcorr")) + (dTotIvadov - dCalcolato)
                End If
            End If

            Return bGiaEsegPerUsato

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If
        End Try

    End Function

    Public Overridable Function CalcolaMargineAnalitico() As Boolean

        Dim dAliquota As Decimal
        Dim nCodiva As Integer = 0
        Dim dTotimponibiledettaglio As Decimal = 0
        Dim nPrece As Integer = 0
        Dim nConta As Integer = 0
        Dim dQuotaimpdett As Decimal = 0
        Dim dPercdett As Decimal = 0
        Dim dImppercdett As Decimal = 0
        Dim dImpponcorvent As Decimal = 0
        Dim strDesciva As String = ""

        Dim strMsgwarn As String = ""

        Dim dttPreg As New DataTable
        Dim dttappoggio As New DataTable

        Dim dAnticedReg As Decimal
        Dim rowUsato As DataRow
        Try
            'se ci sono acquisti usati
            'lettura acquisti
            ' conta restituisce il numero di acquisti usati 
            ' se piu di uno si va commentato senno nell'analitico vorebbe 
            ' commentare tante volte la vendita quante sono vendite 
            If oCldLiqi.GetDATIFromTabusatQ1(Me.strDitta, Me.stredDatregini, Me.stredDatregfin, dttPreg) Then
                ' The grouping below closes a group only when mu_codiva changes, so the rows must
                ' arrive ordered by VAT code. Rows of one code separated by another code would
                ' produce two separate TTLIQUSAT rows for that code.
                For nConta = 0 To dttPreg.Rows.Count - 1
                    ' A good sold more than once is skipped with a warning because analytic mode
                    ' cannot handle partial sales. It adds nothing to the totals.
                    If oCldLiqi.GetDATIFromMovusatQ1(Me.strDitta, NTSCInt(dttPreg.Rows(nConta).Item("mu_codusat"))) > 1 Then
                        strMsgwarn = "ATTENZIONE: " & vbCrLf & "Per l'attività n." & Me.nLcodatti & " (operante in regime di magine) il bene n° " & dttPreg.Rows(nConta).Item("mu_codusat").ToString & " - " & NTSCStr(dttPreg.Rows(nConta).Item("tb_desusat")) & "  risulta essere stato venduto più di una volta" & vbCrLf & "Non essendo possibile vendere parzialmente beni in regime ANALITICO, il calcolo su tale bene non verrà eseguito." & vbCrLf & "LA LIQUIDAZIONE IVA POTREBBE NON ESSERE CORRETTA!!!"
                        LogWrite(strMsgwarn, True)
                    Else

                        'leggere data registrazione e data registrazione ultimo acq. del prodotto
                        dAnticedReg = oCldLiqi.GetDATIFromMovusatQ2(Me.strDitta, NTSCInt(dttPreg.Rows(nConta).Item("mu_codusat")), Me.stredDatregini, Me.stredDatregfin)

                        'controlla la data del acquisto/i se successiva alla data reg. vendita commenta in log dandogli warning
                        If Not oCldLiqi.GetDATIFromMovusatQ3(Me.strDitta, NTSCInt(dttPreg.Rows(nConta).Item("mu_codusat")), dttappoggio) Then
                            'errore oleodbc in estrazione attività
                            Return False
                        End If

                        If dttappoggio.Rows.Count > 0 Then
                            'controlliamo data acquisto successivamente alla data vendita 
                            If NTSCStr(dttappoggio.Rows(0).Item("mu_tipmov")) = "V" Then
                                ' This check applies only when the first movement is a sale. Any
                                ' non-I movement dated after the end of that sale's month logs one
                                ' warning and ends the loop, and the calculation still proceeds.
                                For Each rowUsato In dttappoggio.Select("mu_tipmov <> 'I'")
                                    'il max della data di registrazione deve avvenire entro il mese seguente della vendita 
                                    Dim dtMaxAnticedReg As Date = CLN__STD.NTSCDate(rowUsato.Item("xx_datreg"))
                                    If dtMaxAnticedReg > NTSCDate(FineMese(NTSCDate(dttappoggio.Rows(0).Item("xx_datreg")).ToShortDateString)) Then
                                        LogWrite(oApp.Tr(Me, 129727513871237772, "ATTENZIONE: Regime del margine ANALITICO: nel bene usato |" & NTSCInt(dttPreg.Rows(nConta).Item("mu_codusat")).ToString & " - '" & NTSCStr(dttappoggio.Rows(0).Item("xx_descr")) & "'|" & vbCrLf & "sono stati trovati dei movimenti in Acquisto/incremento/decremento con data oltre la fine del mese del movimento di Cessione: ciò comporterà una differenza di calcolo del margine in sede di liquidazione annuale rispetto alla liquidazione in elaborazione"), True)
                                        Exit For
                                    End If
                                Next
                            End If
                        End If

                        dttappoggio.Clear()

                        '**********************************************************
                        ' determinare aliquota e tira entro dturat e tot.

                        'raggruppamento per codice iva
                        If nCodiva <> NTSCInt(dttPreg.Rows(nConta).Item("mu_codiva")) Then
                            ' A change of VAT code first flushes the finished group into
                            ' dTotIvadov and TTLIQUSAT, then resets the group totals. nCodiva 0
                            ' means no group has started yet, so the first row flushes nothing.
                            If nCodiva <> 0 Then
                                dTotIvadov = ArrDbl(dTotIvadov + dImppercdett, oCldLiqi.TrovaNdec(0))
                                oCldLiqi.InsertIntoTTLIQUSATQ1(Me.strDitta, lIITtliqusat, nLcodatti, Me.nAnno, nCodiva, strDesciva, dAliquota, dTotimponibiledettaglio, dImpponcorvent, dQuotaimpdett, dPercdett, dImppercdett)

                                'azzero partiamo con nuovo gruppo
                                dQuotaimpdett = 0
                                dPercdett = 0
                                dImppercdett = 0
                                dTotimponibiledettaglio = 0
                                dImpponcorvent = 0
                            End If
                            ' qui NEW AZZERATA LA QUOTA SPETTANTE
                            nCodiva = NTSCInt(dttPreg.Rows(nConta).Item("mu_codiva"))
                            strDesciva = NTSCStr(dttPreg.Rows(nConta).Item("tb_desciva"))
                            dAliquota = NTSCDec(dttPreg.Rows(nConta).Item("tb_aliq"))
                        End If
                        ' accumulo imponibile dei beni usati venduti base per calcolare % rispetto al totale
                        If dAnticedReg > 0 Then
                            ' The purchase cost is added to the group's cost base only when it is
                            ' positive.
                            dImpponcorvent = ArrDbl(dImpponcorvent + dAnticedReg, oCldLiqi.TrovaNdec(0))
                        End If

                        dTotimponibiledettaglio = ArrDbl(dTotimponibiledettaglio + NTSCDec(dttPreg.Rows(nConta).Item("TOT")), oCldLiqi.TrovaNdec(0))
                        '**********************************************

                        'commentare ad uno ad uno le cessioni di beni usati di importo diverso da quello dell'acquisto(anticipo)

                        If ArrDbl(NTSCDec(dttPreg.Rows(nConta).Item("TOT")) - dAnticedReg, oCldLiqi.TrovaNdec(0)) > 0 Then
                            ' Margin is counted only when the sale total exceeds the purchase
                            ' cost, so a loss on one good never reduces the margin of the others.
                            ' VAT is split out of the accumulated gross margin at the row's rate.
                            ' For example, sale 1220 and cost 1000 at rate 22 give margin 220,
                            ' taxable 180.33 and VAT 39.67. dPercdett and dImppercdett are
                            ' recomputed from the running group margin each time, not summed.
                            dQuotaimpdett = ArrDbl(dQuotaimpdett + NTSCDec(dttPreg.Rows(nConta).Item("TOT")) - dAnticedReg, oCldLiqi.TrovaNdec(0))
                            dPercdett = ArrDbl((dQuotaimpdett / (100 + NTSCDec(dttPreg.Rows(nConta).Item("tb_aliq"))) * 100), oCldLiqi.TrovaNdec(0))
                            dImppercdett = ArrDbl(dQuotaimpdett - dPercdett, oCldLiqi.TrovaNdec(0))
                        End If


                    End If

                Next

            End If

            dttPreg.Clear()
            dttPreg.Dispose()

            ' ultimo gruppo se non ci sono altri codici iva 
            dTotIvadov = ArrDbl(dTotIvadov + dImppercdett, oCldLiqi.TrovaNdec(0))
            ' This flush of the last group also runs when no used goods were read. In that case it
            ' adds zero and inserts a row with VAT code 0.
            oCldLiqi.InsertIntoTTLIQUSATQ1(Me.strDitta, lIITtliqusat, nLcodatti, Me.nAnno, nCodiva, strDesciva, dAliquota, dTotimponibiledettaglio, dImpponcorvent, dQuotaimpdett, dPercdett, dImppercdett)

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
            End If
        Finally
            dttPreg.Clear()
            dttPreg.Dispose()

            dttappoggio.Clear()
            dttappoggio.Dispose()
        End Try

    End Function


End Class
