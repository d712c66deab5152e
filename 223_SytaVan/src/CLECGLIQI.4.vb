Partial Public Class CLECGLIQI
  Inherits CLE__BASN

  '-------------------------------
  ' Impostazione delle Variabili
  '-------------------------------

  Public Overridable Function CalcolaMargineGlobale() As Boolean
    Dim nMicco As Integer = 0
    Dim nAnnoprecInt As Integer
    Dim nPeriododaCercare As Integer = 0
    Dim nRighe As Integer

    nRighe = 0
    nAnnoprecInt = 0

    Dim dCreditoCorr As Decimal = 0
    Dim dQtatot As Decimal = 0
    Dim dCapitolovend As Decimal = 0
    Dim dPerc As Decimal = 0
    Dim dTotPerc As Decimal = 0
    Dim dMargine As Decimal = 0
    Dim dImponib As Decimal = 0
    Dim dIva As Decimal = 0

    Dim strMsg As String = ""
    Dim dts As New DataTable
    Dim dExternalCredit As Decimal = 0
    Dim dOrdinario As Decimal = 0

    Try 'individuazione dell'attività

      Try
        Dim drTrovec() As DataRow

        'inizializzazione tabella di appoggio
        '************************************
        nRighe = oCldLiqi.InsertIntoTTLIQUSATQ3(strDitta, lIITtliqusat, nLcodatti, nAnno, stredDatregini, stredDatregfin)

        '**************************************************
        '1. Costruzione del Capitolo Vend con monte del IVA
        '**************************************************

        dCreditoCorr = 0

        '****************************************
        'definizione del periodo di inizio calcolo
        '****************************************

        If nPeriodo = 14 Then
          'Se siamo nella regolarizzazione annuale partiamo dalla regolarizzazione dell'anno precedente
          '*******************************************************************************************
          nPeriododaCercare = 14  'regolarizzazione
          ' The annual regularization starts from the previous year's regularization.
          nAnnoprecInt = nAnno - 1
        Else
          'Per qualsiasi altro periodo partiamo dal periodo precedente l'attuale

          'CONTROLLO SE IL PERIODO MENSILE O TRIMESTRALE E' IL PRIMO DELL'ANNO
          '*******************************************************************
          If Not ((nPeriodo = 1 And strMentriinput = "M") Or (nPeriodo = 3 And strMentriinput = "T")) Then

            '**************************************************************
            ' Caso in cui il periodo non è il primo dell'anno
            '**************************************************************
            If strMentriinput = "M" And nPeriodo <> ACCONTODICEMBRE Then
              nPeriododaCercare = nPeriodo - 1
            End If
            ' Period 13 is the December advance, so the previous monthly period is 11.
            If strMentriinput = "M" And nPeriodo = ACCONTODICEMBRE Then
              nPeriododaCercare = nPeriodo - 2
            End If

            ' Quarterly periods are numbered by their last month, so period 6 looks back to 3.
            If strMentriinput = "T" And nPeriodo <> ACCONTODICEMBRE Then
              nPeriododaCercare = nPeriodo - 3
            End If
            ' For the December advance the previous quarter is 9.
            If strMentriinput = "T" And nPeriodo = ACCONTODICEMBRE Then
              nPeriododaCercare = nPeriodo - 4
            End If
            nAnnoprecInt = nAnno
          Else
            '**************************************************************
            ' Caso in cui il periodo è il primo dell'anno (es Gennaio e Marzo)
            '**************************************************************
            nPeriododaCercare = 14    'regolarizzazione dell'anno precedente
            nAnnoprecInt = nAnno - 1
          End If
        End If

        '***********************************************************************
        'recupero della liquidazzione del precedente periodo per ottenere CREDma
        '***********************************************************************
        If Not (oCldLiqi.GetDATIFromTablipeQ3(strDitta, nAnnoprecInt, nPeriododaCercare, nLcodatti, strMentri, dCreditoCorr)) Then
          'esce come msg nella log e non come eccezione interruttiva

          strMsg = "ATTENZIONE: " & Chr(13) & Chr(10) & "Per l'attività n." & nLcodatti & " (operante in regime di magine) non è stato possibile determinare l'eventuale credito di margine globale relativo al periodo precedente (" & nPeriododaCercare & " / " & nAnnoprecInt & ")" & Chr(13) & Chr(10) & "LA LIQUIDAZIONE IVA POTREBBE NON ESSERE CORRETTA!!! Controllare la tabella delle liquidazioni peridoche relative al periodo indicato"
          ' A missing previous settlement is only logged and the calculation goes on.
          Me.LogWrite(strMsg, True)

        End If

        ' The CREDma control row is written only when a credit exists.
        If Not (dCreditoCorr = 0) Then
          'scrittura nella riga di controllo di CREDma
          oCldLiqi.InsertIntoTTLIQUSATQ4(strDitta, lIITtliqusat, nLcodatti, nAnno, dCreditoCorr)
        End If

        If nPeriodo = 14 Then

          '******************************************************************
          'calcolo separato della VENDITE nell'anno  e degli ACQUISTI annuali 
          '******************************************************************

          dExternalCredit = dCreditoCorr
          dOrdinario = 0
          ' On failure it returns False before any Q5 row is written.
          If Not (oCldLiqi.BenuUsatiGlobaleRicalcolaVendacqAnno(strDitta, nLcodatti, nAnno, dts)) Then
            Return False
          Else
            '******************************************************************
            'adeguamento della VENDITA nell'anno da mensile a trimestrale(1...4)
            '******************************************************************

            If strMentri = "T" Then
              ' Quarter rows use codes 100 to 400 so that the "xx_mese < 100" filter below picks
              ' only the monthly rows.
              dts.Rows.Add(New Object() {100, 0, 0})
              dts.Rows.Add(New Object() {200, 0, 0})
              dts.Rows.Add(New Object() {300, 0, 0})
              dts.Rows.Add(New Object() {400, 0, 0})

              ' seleziono le righe mensili e ne sommo gli importi nella riga del trimestre corrispondente (tutte le operazioni vengono effettuate in memoria)
              For Each drNew As DataRow In dts.Select("xx_mese < 100", "xx_mese ASC")
                drTrovec = Nothing
                ' Months 1 to 3 go to 100, 4 to 6 to 200, 7 to 9 to 300, and any higher month to
                ' 400.
                If CLN__STD.NTSCInt(drNew("xx_mese")) <= 3 Then
                  drTrovec = dts.Select("xx_mese = 100")
                Else
                  If CLN__STD.NTSCInt(drNew("xx_mese")) <= 6 Then
                    drTrovec = dts.Select("xx_mese = 200")
                  Else
                    If CLN__STD.NTSCInt(drNew("xx_mese")) <= 9 Then
                      drTrovec = dts.Select("xx_mese = 300")
                    Else
                      drTrovec = dts.Select("xx_mese = 400")
                    End If
                  End If
                End If
                'totalizzazione delle vendite
                drTrovec(0)("xx_vend") = CLN__STD.NTSCDec(drTrovec(0)("xx_vend")) + CLN__STD.NTSCDec(drNew("xx_vend"))
                drTrovec(0)("xx_acq") = CLN__STD.NTSCDec(drTrovec(0)("xx_acq")) + CLN__STD.NTSCDec(drNew("xx_acq"))
                'cancellazione della riga
                drNew.Delete()
              Next
              ' Commits the deletes, so only the four quarter rows are left for the margin loop.
              dts.AcceptChanges()
            End If

            'TTLIQUSATQ5 
            '*******************************************************************
            'calcolo effettivo della procedura margine globale (ciclo a partire
            'da vendite sull'anno > acquistio prima chiusura)
            '*******************************************************************

            For Each drNew As DataRow In dts.Select("", "xx_mese ASC")
              ' Running credit carry-forward: when sales exceed the carried credit plus purchases,
              ' the excess is ordinary margin and the credit is used up. Otherwise the shortfall
              ' becomes the new credit. E.g. credit 100, sales 500, purchases 300 gives margin 100
              ' and credit 0; then sales 200, purchases 300 gives credit 100.
              If (CLN__STD.NTSCDec(drNew("xx_vend")) - (dExternalCredit + CLN__STD.NTSCDec(drNew("xx_acq")))) > 0 Then
                dOrdinario += (CLN__STD.NTSCDec(drNew("xx_vend")) - (dExternalCredit + CLN__STD.NTSCDec(drNew("xx_acq"))))
                dExternalCredit = 0
              Else
                dExternalCredit = (CLN__STD.NTSCDec(drNew("xx_vend")) - (dExternalCredit + CLN__STD.NTSCDec(drNew("xx_acq")))) * (-1)
              End If
            Next
            ' Emptied so the same table can receive the Q1 totals.
            dts.Clear()
            'riporto del margine ordinario nella tabella di appoggio
            oCldLiqi.InsertIntoTTLIQUSATQ5(strDitta, lIITtliqusat, nLcodatti, nAnno, dOrdinario)

          End If
        End If

        'TTLIQUSATQ1 
        '***************************************
        ' calcolo del Capitolo Vend con monte del IVA (C.1)
        '***************************************

        If oCldLiqi.GetDATIFromTTLIQUSATQ1(strDitta, lIITtliqusat, dts) Then
          If Not (dts.Rows(0)("VEND").Equals(System.DBNull.Value)) Then dQtatot = CLN__STD.ArrDbl(CLN__STD.NTSCDec(dts.Rows(0)("VEND")), oCldLiqi.TrovaNdec(0))
          If Not (dts.Rows(0)("ACQ").Equals(System.DBNull.Value)) Then dCapitolovend = CLN__STD.ArrDbl(dQtatot - CLN__STD.NTSCDec(dts.Rows(0)("ACQ")), oCldLiqi.TrovaNdec(0)) Else dCapitolovend = dQtatot
        End If
        dts.Clear()
        dts.Dispose()

        ' A negative chapter becomes the global margin credit. Outside period 14 there is then no
        ' VAT due and the method stops here.
        If (dCapitolovend < 0) Then
          dCredmarglob = Math.Abs(dCapitolovend)
          If nPeriodo = 14 Then
          Else
            Return True   'esci perchè il campo operazioni in perdita della regolarizzazione annuale non è messo a 0
          End If
        End If

        If nPeriodo = 14 Then
          ' In the annual regularization the VAT split uses the ordinary margin from the
          ' carry-forward loop, not the chapter.
          dCapitolovend = dOrdinario
        End If
        If oCldLiqi.GetDATIFromTTLIQUSATQ2(strDitta, lIITtliqusat, dts) Then

          'TTLIQUSATQ2
          '************
          'calcolo del IVA dell'attività alla aliquota X
          '**********************************************

          nRighe = dts.Rows.Count()
          For nMicco = 0 To dts.Rows.Count() - 1
            'percentuale delle vendite per aliquota sul totale vendite
            '**********************************************************
            dPerc = CLN__STD.ArrDbl(CLN__STD.NTSCDec(dts.Rows(nMicco)("lu_totvend")) / dQtatot * 100, 4)
            dTotPerc += dPerc

            'trattamento tutto tondo  CAPITOLO Vend
            '***************************************

            If (nMicco + 1) = nRighe Then
              ' The last rate absorbs the rounding so the shares add up to 100. E.g. three rates
              ' at 33.3333 total 99.9999, so the last one gets 33.3334.
              If dTotPerc <> 0 And dTotPerc <> 100 Then
                dPerc = CLN__STD.ArrDbl(dPerc + CLN__STD.ArrDbl(100 - dTotPerc, 4), 4)
              End If
            End If            'End If per trattamento del tutto tondo

            dMargine = CLN__STD.ArrDbl((dCapitolovend * dPerc) / 100, oCldLiqi.TrovaNdec(0))

            'TTLIQUSATQ1 Capitolo IVA DA VENDITE
            '***********************************
            dImponib = CLN__STD.ArrDbl(dMargine / (100 + CLN__STD.NTSCDec(dts.Rows(nMicco)("lu_aliq"))) * 100, oCldLiqi.TrovaNdec(0))
            dIva = CLN__STD.ArrDbl(dMargine - dImponib, oCldLiqi.TrovaNdec(0))
            ' dTotIvadov is never reset in this class. It accumulates across calls together with
            ' the flat-rate method.
            dTotIvadov = CLN__STD.ArrDbl(dTotIvadov + dIva, oCldLiqi.TrovaNdec(0))

            With dts.Rows(nMicco)
              !lu_percaliq = dPerc
              !lu_margine = dMargine
              !lu_imponib = dImponib
              !lu_iva = dIva
            End With

            dts.AcceptChanges()

            oCldLiqi.UpdateTTLIQUSATQ1(dPerc, dMargine, dImponib, dIva, dts.Rows(nMicco))
          Next          'Next per il ciclo di TTliqusatq2
        End If

        Return True

      Catch ex As Exception
        ' When the error is raised as a remote event instead, the function falls through and
        ' returns False.
        If CLN__STD.GestErrorCallThrow Then
          Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
        Else
          ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End If
      End Try

    Finally
      dts.Clear()
      dts.Dispose()
    End Try

  End Function

  ''' <summary>
  ''' Flat-rate scheme: each row is computed on its own, with no credit carried in or out.
  ''' </summary>
  Public Overridable Function CalcolaMargineForfettario() As Boolean
    'il regime forfettario non può spostare monte IVA a credito nè mantenere in se credito
    '****************************************************************
    Dim iMicco As Integer = 0
    Dim dImponib As Decimal
    Dim dCapforfettar As Decimal
    Dim dIvadov As Decimal
    Dim dts As New DataTable

    dCapforfettar = 0
    dImponib = 0
    dIvadov = 0

    Try
      If oCldLiqi.GetDATIFromTabusatQ2(strDitta, stredDatregini, stredDatregfin, dts) Then 'datainizio e datafine mese in ricerca/i

        For iMicco = 0 To dts.Rows.Count() - 1
          'calcolo esistenza tras. marginale(iva sul totale)
          dCapforfettar = CLN__STD.ArrDbl((CLN__STD.NTSCDec(dts.Rows(iMicco)("TOT")) * CLN__STD.NTSCDec(dts.Rows(iMicco)("tb_percforf"))) / 100, oCldLiqi.TrovaNdec(0))
          'scorporo dell'imponibile all'aliquota IVA  (x)
          dImponib = CLN__STD.ArrDbl(dCapforfettar / (100 + CLN__STD.NTSCDec(dts.Rows(iMicco)("tb_aliq"))) * 100, oCldLiqi.TrovaNdec(0))
          'Determinazione dell'imposta dovuta tab usatq2
          dIvadov = CLN__STD.ArrDbl(dCapforfettar - dImponib, oCldLiqi.TrovaNdec(0))
          'accumulo  dell'iva dovuta per RIGA
          dTotIvadov = CLN__STD.ArrDbl(dTotIvadov + dIvadov, oCldLiqi.TrovaNdec(0))

          oCldLiqi.InsertIntoTTLIQUSATQ2(strDitta, lIITtliqusat, nLcodatti, nAnno, CLN__STD.NTSCInt(dts.Rows(iMicco)("mu_codiva")), CLN__STD.NTSCStr(dts.Rows(iMicco)("tb_desciva")), CLN__STD.NTSCDec(dts.Rows(iMicco)("tb_aliq")), CLN__STD.NTSCDec(dts.Rows(iMicco)("TOT")), CLN__STD.NTSCDec(dts.Rows(iMicco)("tb_percforf")), dCapforfettar, dImponib, dIvadov)
        Next
      End If
      Return True
    Catch ex As Exception
      ' When the error is raised as a remote event instead, the function falls through and returns
      ' False.
      If CLN__STD.GestErrorCallThrow Then
        Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    Finally
      dts.Clear()
      dts.Dispose()
    End Try
  End Function

End Class
