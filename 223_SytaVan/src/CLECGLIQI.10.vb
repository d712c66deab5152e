' Works out the credit and debit carried into the VAT settlement being processed, for monthly,
' quarterly or annual periods, and stores them in class fields instead of returning them. It first
' derives the previous period and its start dates, then reads last year's compensable credit
' through a chain of fallback queries on the data object oCldLiqi. It applies a configurable
' ceiling, adds new credit and subtracts credit already used. Finally it builds the carried
' balance dCredebpre from previous-period residues, quarterly usage and refunds. VAT group
' members, the group parent and stand-alone companies follow different branches, chosen by
' strIvagrup and bCapogruppo.
Imports SytaVan.CLN__STD

Partial Public Class CLECGLIQI
  Inherits CLE__BASN

  ''' <summary>
  ''' Returns True when the calculation completes, False on the December-advance early exit or after
  ''' an error is raised as a remote event. bCapogruppo selects the group-parent queries.
  ''' strCodCapogruppo is only compared with strDitta to detect a parent that left its group during
  ''' the year.
  ''' </summary>
  Public Overridable Function TrovaCredivaPrec(ByVal bCapogruppo As Boolean, ByVal strCodCapogruppo As String) As Boolean
    Dim bAnnoPrec As Boolean
    Dim bAttivita As Boolean
    Dim bPassatoUsrCompens As Boolean = False
    Dim bTrovato As Boolean = False
    Dim nMesePrec As Integer = 0
    Dim nPeriodoprec As Integer = 0
    Dim nAttivita As Integer = 0
    Dim nSommaUsato As Decimal = 0
    ' These two hold last year's annual residue and the sum of its monthly and quarterly residues;
    ' the value -0.00001 marks that no row of that kind was read.
    Dim dVivacompannoCap As Decimal = 0
    Dim dVivacompmesetrimCap As Decimal = 0
    Dim strData1 As String = ""
    Dim strData2 As String = ""
    Dim strMessaggio As String = ""
    Dim dtTmp As System.Data.DataTable
    Dim bPrimariga As Boolean
    Dim strCondCompusr As String = ""
    nPeriodoprec = 0
    nAttivita = 0
    nSommaUsato = 0
    strData1 = ""
    strData2 = ""
    strMessaggio = ""
    dtTmp = New System.Data.DataTable
    bPrimariga = False
    dVivacompannoCap = 0
    dVivacompmesetrimCap = 0

    Try

      'trova il periodleprecedente
      If strMentriinput = "M" And nPeriodo <> ACCONTODICEMBRE Then nPeriodoprec = nPeriodo - 1
      ' The previous period is one month back for monthly or three back for quarterly, with one
      ' extra step when the current period is ACCONTODICEMBRE; e.g. quarterly period 9 gives 6.
      If strMentriinput = "M" And nPeriodo = ACCONTODICEMBRE Then nPeriodoprec = nPeriodo - 2
      If strMentriinput = "T" And nPeriodo <> ACCONTODICEMBRE Then nPeriodoprec = nPeriodo - 3
      If strMentriinput = "T" And nPeriodo = ACCONTODICEMBRE Then nPeriodoprec = nPeriodo - 4

      ' Period numbers are left-padded to two digits, so period 5 of 2020 gives "01/05/2020". A
      ' previous period of 0 (monthly 1 or quarterly 3) falls back to December or October of the
      ' prior year, e.g. "01/12/2019".
      strData1 = "01/" & Microsoft.VisualBasic.Right("".PadLeft(2, "0"c) & nPeriodo.ToString, 2) & "/" & nAnno.ToString
      If nPeriodoprec <> 0 Then
        strData2 = "01/" & Microsoft.VisualBasic.Right("".PadLeft(2, "0"c) & nPeriodoprec.ToString, 2) & "/" & nAnno.ToString
      Else
        strData2 = "01/" & IIf(strMentriinput = "T", "10", "12").ToString & "/" & (nAnno - 1).ToString
      End If

      ' All output fields are zeroed first, so every exit path, including the early return below,
      ' leaves no values from an earlier call.
      dCrcompus = 0
      dCrivacomp = 0
      dCredVersLiqPrec = 0
      dDebNonVersLiqPrec = 0
      dCredebpre = 0
      dCrivaCut = 0
      dIvaVersata = 0

      '18/10/2011
      '108111 modifiche per il passaggio da acconto in ac 3 rate
      If nPeriodo = ACCONTODICEMBRE And strCalcacc12 = "D" Then
        ' The return value is set, but the explicit Return False is what the caller receives, with
        ' every field still zero.
        TrovaCredivaPrec = True
        Return False
      End If

      ' Each "C" row sets the previous-period paid credit and each "D" row the unpaid debit. If
      ' several rows share a code, the last one wins; null amounts leave the zero in place.
      bAnnoPrec = oCldLiqi.GetIMPFromEstromis(strDitta, nAnno, nPeriodo, strMentriinput, dtTmp)
      If bAnnoPrec Then
        nAttivita = 0
        For nAttivita = 0 To dtTmp.Rows.Count - 1
          If NTSCStr(dtTmp.Rows(nAttivita)("es_origestr")) = "C" Then
            If Not dtTmp.Rows(nAttivita)("IMP") Is DBNull.Value Then dCredVersLiqPrec = NTSCDec(dtTmp.Rows(nAttivita)("IMP"))
          End If
          If NTSCStr(dtTmp.Rows(nAttivita)("es_origestr")) = "D" Then
            If Not dtTmp.Rows(nAttivita)("IMP") Is DBNull.Value Then dDebNonVersLiqPrec = NTSCDec(dtTmp.Rows(nAttivita)("IMP"))
          End If
        Next

        dtTmp.Clear()
        dtTmp.Dispose()

      End If

      ' The warning is only logged and processing continues; it fires when the company ended group
      ' membership in this year on a date other than 31 December and is itself the parent.
      If strIvagrup = "N" And NTSCDate(strDtfiivgr).Year = nAnno And _
         DateTime.Compare(NTSCDate(strDtfiivgr), NTSCDate("31/12/" & nAnno)) <> 0 And strDitta = strCodCapogruppo Then
        strMessaggio = "ATTENZIONE: La liquidazione che si sta eseguendo è relativa ad una ditta che è stata CAPOGRUPPO nell'anno e si è sciolta: la capogruppo può uscire dall'IVA di gruppo solo al 31/12. LA LIQUIDAZIONE POTREBBE NON ESSERE CORRETTA!"
        LogWrite(strMessaggio, True)
      End If

      ' A company that left its group before the current period started skips the whole
      ' compensable-credit block, so dCrivacomp and dCrivaCut stay zero.
      If strIvagrup = "N" And NTSCDate(strDtfiivgr).Year = nAnno And _
         DateTime.Compare(NTSCDate(strDtfiivgr), NTSCDate(strData1)) < 0 Then
        'se finita prima fine periodo è in ivagruppo oppure è uscita durante il periodo

      Else

        ' A group member that is not the parent, and was already in the group before 1 January,
        ' jumps past the credit block, because its share is entered manually in the periodic
        ' settlements.
        If strIvagrup = "S" AndAlso Not bCapogruppo AndAlso _
           DateTime.Compare(NTSCDate(strDtinivgr), NTSCDate(IntSetDate("01/01/" & nAnno))) < 0 Then
          GoTo SaltaControlloCreditoBiDSalda
        End If

        If strIvagrup = "N" Then
          nMesePrec = 0
        Else
          nMesePrec = 0
        End If
        ' The parent searches only activity -1. Other companies search -1 and then 0.
        If bCapogruppo Then nMesePrec = -1


        ' When the option is set, credit amounts are rounded to 2 decimals; otherwise they are
        ' rounded to whole units.
        bPassatoUsrCompens = CBool(oCldLiqi.GetSettingBusDitt(strDitta, "BSCGLIQI", "OPZIONI", ".", "NoArrCreComp", "0", " ", "0"))

        bTrovato = False
        nAttivita = -1
        If bCapogruppo Then nMesePrec = -1
        ' Setting nAttivita to nMesePrec after a hit makes Next push it past the bound, so the
        ' loop stops at the first activity with data. For a non-parent group member, nAttivita is
        ' forced to 0 and the loop runs once.
        For nAttivita = -1 To nMesePrec

          If strIvagrup = "S" AndAlso Not bCapogruppo Then nAttivita = 0
          'legge tutti gli importi di residuo annuali meriti  di dicembre e annuali
          bAnnoPrec = oCldLiqi.GetRESIDUOAnnoPrecFromTablipe(strDitta, nAnno - 1, 14, nAttivita, False, "*", dtTmp)

          If bAnnoPrec Then
            ' Reset per iteration so the coherence checks below only see rows from this activity's
            ' query.
            dVivacompannoCap = -0.00001D
            dVivacompmesetrimCap = -0.00001D
            For Each dr As DataRow In dtTmp.Rows
              If NTSCStr(dr("tb_lpmentri")) = "A" Then
                dVivacompannoCap = NTSCDec(dr("RESIDUO"))
              Else
                If dVivacompmesetrimCap = -0.00001D Then dVivacompmesetrimCap = 0
                dVivacompmesetrimCap += NTSCDec(dr("RESIDUO"))
              End If
            Next

            'CONTRONLO DI COERENZA ANNUALE MENSILE
            If dVivacompannoCap <> dVivacompmesetrimCap AndAlso dVivacompmesetrimCap <> -0.00001D Then
              LogWrite(oApp.Tr(Me, 130912760045532947, "ATTENZIONE: nella liquidazione ANNUALE anno |" & (nAnno - 1).ToString & "| sono state trovate sia mensili che trimestrali che annuali (periodicità 14) MA LA SOMMA del il credito compensabile delle righe MENSILI e TRIMESTRALI non corrisponde a quello ANNUALE. La liquidazione potrebbe non essere corretta."), True)
            End If
            ' A nonzero annual-only residue is ambiguous when this year has both monthly and
            ' quarterly activities, because both would receive the same credit; the user is told
            ' to split it by hand.
            If dtTmp.Rows.Count > 0 AndAlso dVivacompannoCap <> 0 AndAlso dVivacompannoCap <> -0.00001D Then
              If oCldLiqi.GetAttivitMensTrim(strDitta, nAnno) Then

                LogWrite(oApp.Tr(Me, 130912760045532948, "ATTENZIONE: nell'anno |" & nAnno.ToString() & "| sono state trovate attività sia mensili che trimestrali. Nella liquidazione annuale dell'anno precedente è stata trovata solo la liquidazione con periodicità ANNUALE. Per vitare che il credito compensabile venga proposto sia nelle liquidazioni MENSILI che TRIMESTRALI dell'anno |" & nAnno.ToString & "|, è necessario che manualmente vengano inserite nelle liquidazioni periodiche una liquidazione MENSILE ed una TRIMESTRALE con periodo 14 e con l'importo del credito compensabile divistro tra quanto si vuole assegnare alla liquidazione MENSILE e quanto alla TRIMESTRALE. La liquidazione in elaborazione potrebbe non essere corretta."), True)
              End If
            End If

            ' The first fallback level takes the period-14 row matching the current periodicity,
            ' else the annual "A" row.
            If dtTmp.Select("tb_lpmentri = " & CStrSQL(strMentriinput)).Length > 0 AndAlso Not dtTmp.Select("tb_lpmentri = " & CStrSQL(strMentriinput))(0)("RESIDUO") Is DBNull.Value Then
              dCrivacomp = ArrDbl(NTSCDec(dtTmp.Select("tb_lpmentri = " & CStrSQL(strMentriinput))(0)("RESIDUO")), NTSCInt(IIf(bPassatoUsrCompens, 2, 0)))
              nAttivita = nMesePrec

              bTrovato = True
            End If

            If Not bTrovato Then
              If dtTmp.Select("tb_lpmentri = " & CStrSQL("A")).Length > 0 Then
                If Not dtTmp.Select("tb_lpmentri = " & CStrSQL("A"))(0)("RESIDUO") Is DBNull.Value Then
                  dCrivacomp = ArrDbl(NTSCDec(dtTmp.Select("tb_lpmentri = " & CStrSQL("A"))(0)("RESIDUO")), NTSCInt(IIf(bPassatoUsrCompens, 2, 0)))
                  nAttivita = nMesePrec

                  bTrovato = True
                End If
              End If
            End If

          End If
          dtTmp.Clear()
          dtTmp.Dispose()


          ' The second level repeats the period-14 lookup, passing True and the current
          ' periodicity instead of "*".
          If Not bTrovato Then
            bTrovato = False
            bAnnoPrec = oCldLiqi.GetRESIDUOAnnoPrecFromTablipe(strDitta, nAnno - 1, 14, nAttivita, True, strMentriinput, dtTmp)
            If bAnnoPrec Then
              If Not dtTmp.Rows(0)("RESIDUO") Is DBNull.Value Then
                dCrivacomp = ArrDbl(NTSCDec(dtTmp.Rows(0)("RESIDUO")), NTSCInt(IIf(bPassatoUsrCompens, 2, 0)))
                nAttivita = nMesePrec
                bTrovato = True
              End If
            End If
            dtTmp.Clear()
            dtTmp.Dispose()
          End If

          ' The last level reads the December (period 12) residue of the previous year.
          If Not bTrovato Then

            bTrovato = False
            bAnnoPrec = oCldLiqi.GetRESIDUOAnnoPrecFromTablipe(strDitta, nAnno - 1, 12, nAttivita, False, "", dtTmp)
            If bAnnoPrec Then
              If Not dtTmp.Rows(0)("RESIDUO") Is DBNull.Value Then
                dCrivacomp = ArrDbl(NTSCDec(dtTmp.Rows(0)("RESIDUO")), NTSCInt(IIf(bPassatoUsrCompens, 2, 0)))
                nAttivita = nMesePrec
                bTrovato = True
              End If
            End If
            dtTmp.Clear()
            dtTmp.Dispose()
          End If

        Next

        ' When none of the levels found a value, dCrivacomp stays 0 and only a warning is logged.
        If Not bTrovato Then
          strMessaggio = "ATTENZIONE: " & vbCrLf + "Nelle liquidazioni periodiche non è stato trovato nessun record per l'attività n. 0 (o -1), anno " & (nAnno - 1).ToString & ", ANNUALE o mese di DICEMBRE, liquidazione di tipo "
          Select Case strMentriinput
            Case "M" : strMessaggio &= "'MENSILE'"
            Case "T" : strMessaggio &= "'TRIMESTRALE'"
            Case Else : strMessaggio &= "'ANNUALE'"
          End Select
          strMessaggio &= vbCrLf & " per cui non è stato possible determinare un eventuale credito compensabile maturato nell'anno precedente la liquidazione! La liquidazione potrebbe non essere corretta."
          LogWrite(strMessaggio, True)
        End If

        If strIvagrup = "S" AndAlso Not bCapogruppo Then
          ' For monthly period 4 this filters year nAnno, months up to 4, type 'M' and the
          ' company. In the first period of the year (monthly 1, quarterly 3) it also requires
          ' es_autom = 'N'.
          strCondCompusr = "es_lipeanno = " & nAnno & " AND (es_lipemese <= " & NTSCInt(IIf(nPeriodo <> ACCONTODICEMBRE, nPeriodo, nPeriodo - 1)) & ")" & IIf(strMentriinput <> "A", " AND es_lpmentri = " & CStrSQL(strMentriinput), "").ToString & IIf(strMentriinput = "T" And nPeriodo = 3 Or strMentriinput = "M" And nPeriodo = 1, " AND es_autom = 'N'", "").ToString & " AND codditt = " & CStrSQL(strDitta)
          bAttivita = oCldLiqi.GetUSATOCompensabileFromEstromis(strCondCompusr, dtTmp)
          If bAttivita Then
            If Not dtTmp.Rows(0)("USATO") Is DBNull.Value Then
            Else
              ' bPrimariga is set only when USATO is null; it then is True when a credit was
              ' found, which enables the previous-year usage query further down.
              If dCrivacomp = 0 Then
                bPrimariga = False
              Else
                bPrimariga = True
              End If
            End If
          End If
          dtTmp.Clear()
          dtTmp.Dispose()

        End If

        ' The ceiling defaults to 700000. With a credit of 750000 and that ceiling, dCrivacomp
        ' becomes 700000, and in the first period of the year (or annual) the 50000 excess goes to
        ' dCredebpre.
        nSommaUsato = NTSCDec(oCldLiqi.GetSettingBusDitt(strDitta, "BSCGLIQI", "OPZIONI", ".", "ImportoMaxCredComp", "700000,0", " ", "700000,0"))
        If dCrivacomp > nSommaUsato Then
          If nPeriodo = 1 And strMentriinput = "M" Or _
              nPeriodo = 3 And strMentriinput = "T" Or _
              strMentriinput = "A" Then dCredebpre = dCrivacomp - nSommaUsato
          dCrivacomp = nSommaUsato
        End If

        dCredCompDaAnno = 0
        '12/12/2011 Per i gruppi IVA il credito compensabile annuale non lo richiamiamo da estromis
        'viene trasportato manualmente già "diviso" nelle liquidazioni periodiche con un record o due ad attività zero o quella indicata
        If strIvagrup = "S" AndAlso Not bCapogruppo Then
        Else
          ' New credit from this year is added after the ceiling, so it can raise dCrivacomp above
          ' the limit; dCredCompDaAnno keeps that addition alone.
          bAttivita = oCldLiqi.GetNEWCREDFromEstromis(strDitta, nAnno, False, nPeriodo, strMentriinput, "V", dtTmp)
          If bAttivita Then
            If Not dtTmp.Rows(0)("NEWCRED") Is DBNull.Value Then
              dCrivacomp = ArrDbl(dCrivacomp + NTSCDec(dtTmp.Rows(0)("NEWCRED")), oCldLiqi.TrovaNdec(0))
              dCredCompDaAnno = ArrDbl(NTSCDec(dtTmp.Rows(0)("NEWCRED")), 2)
            End If
          End If
          dtTmp.Clear()
          dtTmp.Dispose()
        End If

        ' A negative total from the additions is floored at zero.
        If (dCrivacomp < 0) Then dCrivacomp = 0

        'calcola il credito utilizzato nlle liquidazioni precedenti del mese elaborato
        If Not strMentriinput = "A" Then
          ' dCrivaCut starts from the credit already used in earlier settlements; the estromis
          ' usage queries below add to it.
          bAttivita = oCldLiqi.GetUSATOFromTablipe(strDitta, nAnno, nPeriodo, strMentriinput, ACCONTODICEMBRE, bCapogruppo, dtTmp)
          If bAttivita Then
            If Not dtTmp.Rows(0)("USATO") Is DBNull.Value Then
              dCrivaCut = ArrDbl(NTSCDec(dtTmp.Rows(0)("USATO")), oCldLiqi.TrovaNdec(0))
            End If
          End If
          dtTmp.Clear()
          dtTmp.Dispose()
        End If

        'calcolo il crdvers nei mesi precedenti in estromis per dt alla liquidazione
        strCondCompusr = "es_lipeanno = " & nAnno & " AND (es_lipemese <= " & NTSCInt(IIf(nPeriodo <> ACCONTODICEMBRE, nPeriodo, nPeriodo - 1)) & ")" & IIf(strMentriinput <> "A", " AND es_lpmentri = " & CStrSQL(strMentriinput), "").ToString & IIf(strMentriinput = "T" And nPeriodo = 3 Or strMentriinput = "M" And nPeriodo = 1, " AND es_autom = 'N'", "").ToString & " AND codditt = " & CStrSQL(strDitta)
        ' Previous-year compensable usage is counted for stand-alone companies, parents, and group
        ' members for which bPrimariga was set.
        If strIvagrup = "N" Or bCapogruppo Or bPrimariga Then
          bAttivita = oCldLiqi.GetUSATOCompensabileAnnoPrecFromEstromis(strCondCompusr, dtTmp, bCapogruppo)
          If bAttivita Then
            If Not dtTmp.Rows(0)("USATO") Is DBNull.Value Then
              dCrivaCut = ArrDbl(dCrivaCut + NTSCDec(dtTmp.Rows(0)("USATO")), oCldLiqi.TrovaNdec(0))
            End If
          End If
          dtTmp.Clear()
          dtTmp.Dispose()
        End If

        If strIvagrup = "S" AndAlso Not bCapogruppo Then
          bAttivita = oCldLiqi.GetUSATOCompensabileFromEstromis(strCondCompusr, dtTmp)
          If bAttivita Then
            If Not dtTmp.Rows(0)("USATO") Is DBNull.Value Then
              dCrivaCut = ArrDbl(dCrivaCut + NTSCDec(dtTmp.Rows(0)("USATO")), oCldLiqi.TrovaNdec(0))
            End If
          End If
          dtTmp.Clear()
          dtTmp.Dispose()
        End If

        If bCapogruppo Then
          ' The parent also adds amounts marked "K" to the compensable credit.
          bAttivita = oCldLiqi.GetAGGIUNTOFromEstromis(strCondCompusr, "K", dtTmp)
          If bAttivita Then
            If Not dtTmp.Rows(0)("AGGIUNTO") Is DBNull.Value Then
              dCrivacomp = ArrDbl(dCrivacomp + NTSCDec(dtTmp.Rows(0)("AGGIUNTO")), oCldLiqi.TrovaNdec(0))
            End If
          End If
          dtTmp.Clear()
          dtTmp.Dispose()
        End If

' The GoTo target; execution continues with the carried-balance part, which every path reaches.
SaltaControlloCreditoBiDSalda:
      End If


      ' Periodic settlements build dCredebpre from several sources; annual ones only subtract
      ' refunds in the Else branch.
      If Not strMentriinput = "A" Then
        If bCapogruppo Then
          ' strCondCompusr is still empty when the credit block was skipped, so this query and the
          ' one below then run with an empty filter.
          bAttivita = oCldLiqi.GetAGGIUNTOFromEstromis(strCondCompusr, "Y", dtTmp)
          If bAttivita Then
            If Not dtTmp.Rows(0)("AGGIUNTO") Is DBNull.Value Then
              dCredebpre = ArrDbl(dCredebpre + NTSCDec(dtTmp.Rows(0)("AGGIUNTO")), oCldLiqi.TrovaNdec(0))
            End If
          End If
          dtTmp.Clear()
          dtTmp.Dispose()
        End If

        ' In the first period of the year the balance comes from last year's excess above, not
        ' from the previous period residue.
        If Not (nPeriodo = 1 And strMentriinput = "M" Or _
           nPeriodo = 3 And strMentriinput = "T") Then

          If strIvagrup = "N" OrElse bCapogruppo Then

            ' nPeriodoprec is used here as derived at the top, e.g. 2 for monthly period 3.
            bAttivita = oCldLiqi.GetRESIDUOFromTablipe(strDitta, nAnno, nPeriodoprec, bCapogruppo, strMentriinput, dtTmp)
            If bAttivita Then
              If Not dtTmp.Rows(0)("RESIDUO") Is DBNull.Value Then
                dCredebpre = ArrDbl(dCredebpre + NTSCDec(dtTmp.Rows(0)("RESIDUO")), oCldLiqi.TrovaNdec(0))
              End If
            End If
            dtTmp.Clear()
            dtTmp.Dispose()

            If strIvagrup = "N" AndAlso strCodditcg <> "" Then
              'se in ivagruppo prende il credito se è appena uscita dall'iva gruppo sua credbpre=0 in quel mese
              If DateTime.Compare(NTSCDate(strDtinivgr), NTSCDate(strData1)) <= 0 AndAlso _
                 DateTime.Compare(NTSCDate(strDtfiivgr), NTSCDate(strData2)) > 0 AndAlso _
                 strCodditcg <> strDitta Then dCredebpre = 0
            End If
          End If

        End If

        If strIvagrup = "N" OrElse bCapogruppo Then
          ' Quarterly usage read from estromis is added to the carried balance.
          If oCldLiqi.GetUSATOTrimestraleFromEstromis(strDitta, strMentriinput, nAnno, nPeriodo, dtTmp) Then
            If Not dtTmp.Rows(0)("USATO") Is DBNull.Value Then
              dCredebpre = ArrDbl(dCredebpre + NTSCDec(dtTmp.Rows(0)("USATO")), oCldLiqi.TrovaNdec(0))
            End If
          End If
          dtTmp.Clear()
          dtTmp.Dispose()
        End If

        '12/12/2011 Per i gruppi IVA il credito compensabile annuale non lo richiamiamo da estromis
        'viene trasportato manualmente già "diviso" nelle liquidazioni periodiche con un record o due ad attività zero o quella indicata
        If strIvagrup = "S" AndAlso Not bCapogruppo Then
        Else
          ' Previous-period new credit is subtracted, since it already reaches dCrivacomp;
          ' bPrimariga is reused only as a result flag here.
          bPrimariga = oCldLiqi.GetNEWCREDFromEstromis(strDitta, nAnno, True, nPeriodo, strMentriinput, "V", dtTmp)
          If bPrimariga Then
            If Not dtTmp.Rows(0)("NEWCRED") Is DBNull.Value Then
              dCredebpre = ArrDbl(dCredebpre - NTSCDec(dtTmp.Rows(0)("NEWCRED")), oCldLiqi.TrovaNdec(0))
            End If
          End If
          dtTmp.Clear()
          dtTmp.Dispose()
        End If

      Else


        ' For annual settlements the refund is negated and added, so a refund of 1000 lowers
        ' dCredebpre by 1000.
        bPrimariga = oCldLiqi.GetRIMBORSOFromTablipe(strDitta, nAnno, bCapogruppo, dtTmp)
        If bPrimariga Then
          If Not dtTmp.Rows(0)("RIMBORSO") Is DBNull.Value Then
            dCredebpre = ArrDbl(dCredebpre + (NTSCDec(dtTmp.Rows(0)("RIMBORSO")) * -1), oCldLiqi.TrovaNdec(0))
          End If
        End If
        dtTmp.Clear()
        dtTmp.Dispose()
      End If


      ' Reaching here means every query ran without an exception, whatever was found.
      Return True

    Catch ex As Exception
      ' Depending on the error setting, the exception is rethrown or raised as an event; in the
      ' latter case the function ends returning False.
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      End If
    Finally
      ' dtTmp is cleared again here so the table is released on both the success and the error
      ' path.
      dtTmp.Clear()
      dtTmp.Dispose()
    End Try


  End Function

End Class
