' Works out the values used to build invoice lines for contract renewals: the article's unit of
' measure, phase and kit data, the validity period a line covers, and the amount charged on the
' first line of that period. DeterminaInizioFineValidita must run before DeterminaPrezzoPrimaRiga,
' because the price reads the strDatini and strDatfin fields the first one sets. Both also set the
' strPeriodfc field. Results are passed through shared class fields rather than return values. On
' an exception, each method either throws NTSException or raises a remote event, depending on
' GestErrorCallThrow.
Option Strict Off
Option Explicit On

Imports BDCSFACA
Imports System.Math
Imports BEMGDOCU
Partial Public Class CLECSFACA
	Inherits CLE__BASN

    ''' <summary>
    ''' Loads the article row for strCodartIn and copies its data into class fields. It returns True
    ''' whether or not the code is found; for a blank or unknown code the fields keep whatever
    ''' values they held before.
    ''' </summary>
    Public Overridable Function DeterminaValoriArticolo(ByVal strCodartIn As String, ByVal bPrimaRiga As Boolean, ByVal dtrRinnovi As DataRow, ByVal dtrRighe As DataRow) As Boolean

        Dim rsArtico As New DataTable
        Dim bRes As Boolean
        Dim strStato As String

        Try

            ' And does not short-circuit, so ValCodiceDb is still called when the code is blank;
            ' bRes is False in that case anyway.
            bRes = Trim(strCodartIn) <> "" And oCldFaca.ValCodiceDb(strCodartIn, strDittaCorrente, "ARTICO", "S", "", rsArtico)
            If bRes Then
                'Per determinare la descrizione dell'articolo si devono controllare due casistiche:
                ' - se manualment abbiamo scritto una descrizione (non standard)
                ' - se l'articolo è diverso da quello della prima riga
                'in questi casi allora la descrizione da scrivere sulle righe successive e quella presente nella cda
                DeterminaDescrizione(bPrimaRiga, False, dtrRinnovi, dtrRighe, rsArtico, 0)

                ' strUMP always keeps the article's base unit, while strUnmis starts equal to it
                ' and may be replaced below.
                strUMP = NTSCStr(rsArtico.Rows(0)("ar_unmis"))
                strUnmis = NTSCStr(rsArtico.Rows(0)("ar_unmis"))
                dPerqta = NTSCDec(rsArtico.Rows(0)("ar_perqta"))
                strFlkit = NTSCStr(rsArtico.Rows(0)("ar_tipokit"))
                ' Articles that do not manage phases get phase 0; the others use their last phase.
                If NTSCStr(rsArtico.Rows(0)("ar_gesfasi")) = "N" Then
                    nFase = 0
                Else
                    nFase = NTSCInt(rsArtico.Rows(0)("ar_ultfase"))
                End If
                ' ar_umdapr picks which alternative unit goes on the line ("S", "C" or "Q"). An
                ' alternative unit that is blank is ignored, and the base unit stays.
                strStato = NTSCStr(rsArtico.Rows(0)("ar_umdapr"))
                If strStato = "S" Then
                    If Trim(NTSCStr(rsArtico.Rows(0)("ar_unmis2"))) <> "" Then
                        strUnmis = NTSCStr(rsArtico.Rows(0)("ar_unmis2"))
                    End If
                ElseIf strStato = "C" Then
                    If Trim(NTSCStr(rsArtico.Rows(0)("ar_confez2"))) <> "" Then
                        strUnmis = NTSCStr(rsArtico.Rows(0)("ar_confez2"))
                    End If
                ElseIf strStato = "Q" Then
                    If Trim(NTSCStr(rsArtico.Rows(0)("ar_um4"))) <> "" Then
                        strUnmis = NTSCStr(rsArtico.Rows(0)("ar_um4"))
                    End If
                End If
            End If
            DeterminaValoriArticolo = True
            Exit Function

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ' On this path no return value is set, so the function yields False.
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            End If

        End Try

    End Function


    '11/04/2005 Fatturazione ratei: estremi validita di una riga di rinnovo
    Public Overridable Function DeterminaInizioFineValidita(ByVal dtrRinnovi As DataRow) As Boolean

        Dim dataTemp As String
        Dim nNumMesi As Integer

        Try

            strDatini = ""
            strDatfin = ""

            ' The codes "U" and "R" are mapped to "S" and "Q" so that they can be compared with
            ' the contract duration code nnc_durata.
            Select Case NTSCStr(dtrRinnovi("nnr_periodfc"))
                Case "U"
                    strPeriodfc = "S"
                Case "R"
                    strPeriodfc = "Q"
                Case Else
                    strPeriodfc = NTSCStr(dtrRinnovi("nnr_periodfc"))
            End Select

            'PRIMA DATA DELLA GENERAZIONE (INIZIO)
            If NTSCStr(dtrRinnovi("nnc_durata")) = strPeriodfc Or strPeriodfc = "X" Then

                'prima data
                strDatini = NTSCStr(dtrRinnovi("nnr_datadec"))
                'seconda data
                strDatfin = NTSCStr(dtrRinnovi("nnr_datascad"))
                Return False
            End If

            'prima data
            If NTSCStr(dtrRinnovi("nnr_dtfcultf")) <> "" Then
                dataTemp = NTSCStr(dtrRinnovi("nnr_dtfcultf"))
            Else
                dataTemp = NTSCStr(DateAdd("d", -1, NTSCDate(NTSCStr(dtrRinnovi("nnr_datadec")))))
            End If
            strDatini = NTSCStr(DateAdd("d", 1, NTSCDate(dataTemp)))

            ' With gescontat set to "S", the start is never earlier than strDatiDatadecini.
            If NTSCStr(dtrRinnovi("tb_gescontat")) = "S" Then
                If NTSCDate(strDatini) < NTSCDate(strDatiDatadecini) Then
                    strDatini = strDatiDatadecini
                End If
            End If

            '-----------------------------------------
            'FATTURRAZIONE RATEI SECONDA RIGA
            '-----------------------------------------
            If NTSCStr(dtrRinnovi("nnc_fatratei")) = "S" Then
                Select Case NTSCStr(dtrRinnovi("nnr_periodfc"))
                    Case "U" 'Semestrale uscita
                        Select Case Month(NTSCDate(strDatini)) - 1
                            Case 0, 1, 2, 3, 4, 5
                                strDatfin = IntSetDate("30/06/" & Year(NTSCDate(strDatini)))
                            Case Else
                                strDatfin = IntSetDate("31/12/" & Year(NTSCDate(strDatini)))
                        End Select
                    Case "R" 'Quadrimestrale uscita
                        Select Case Month(NTSCDate(strDatini)) - 1
                            Case 0, 1, 2, 3
                                strDatfin = IntSetDate("30/04/" & Year(NTSCDate(strDatini)))
                            Case 4, 5, 6, 7
                                strDatfin = IntSetDate("31/08/" & Year(NTSCDate(strDatini)))
                            Case Else
                                strDatfin = IntSetDate("31/12/" & Year(NTSCDate(strDatini)))
                        End Select
                    Case "T" ' Trimestre
                        Select Case Month(NTSCDate(strDatini)) - 1
                            Case 0, 1, 2
                                strDatfin = IntSetDate("31/03/" & Year(NTSCDate(strDatini)))
                            Case 3, 4, 5
                                strDatfin = IntSetDate("30/06/" & Year(NTSCDate(strDatini)))
                            Case 6, 7, 8
                                strDatfin = IntSetDate("30/09/" & Year(NTSCDate(strDatini)))
                            Case Else
                                strDatfin = IntSetDate("31/12/" & Year(NTSCDate(strDatini)))
                        End Select
                    Case "B" 'Bimestre
                        Select Case Month(NTSCDate(strDatini)) - 1
                            Case 0, 1
                                ' This February bucket is the only one not written as a fixed day:
                                ' 01/02 is passed to FineMese.
                                strDatfin = IntSetDate("01/02/" & Year(NTSCDate(strDatini)))
                                strDatfin = FineMese(strDatfin)
                            Case 2, 3
                                strDatfin = IntSetDate("30/04/" & Year(NTSCDate(strDatini)))
                            Case 4, 5
                                strDatfin = IntSetDate("30/06/" & Year(NTSCDate(strDatini)))
                            Case 6, 7
                                strDatfin = IntSetDate("31/08/" & Year(NTSCDate(strDatini)))
                            Case 8, 9
                                strDatfin = IntSetDate("31/10/" & Year(NTSCDate(strDatini)))
                            Case Else
                                strDatfin = IntSetDate("31/12/" & Year(NTSCDate(strDatini)))
                        End Select
                    Case "M"
                        strDatfin = FineMese(NTSCStr(strDatini))
                End Select
            Else
                ' Without ratei billing the period is a fixed number of months from the start. If
                ' the code matches none of these cases, nNumMesi stays 0.
                Select Case NTSCStr(dtrRinnovi("nnr_periodfc"))
                    Case "A"
                        nNumMesi = 12
                    Case "U" 'prima le periodicita' che si riferiscono ad un mese
                        nNumMesi = 6
                    Case "R"
                        nNumMesi = 4
                    Case "T"
                        nNumMesi = 3
                    Case "B"
                        nNumMesi = 2
                    Case "M"
                        nNumMesi = 1
                End Select

                'seconda data
                strDatfin = NTSCStr(DateAdd("m", nNumMesi, NTSCDate(strDatini)))
                strDatfin = NTSCStr(DateAdd("d", -1, NTSCDate(strDatfin)))
            End If

            DeterminaInizioFineValidita = True

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            End If

        End Try

    End Function


    'Fatturazione ratei the day after: solo totale fatturato fino alla data iniziale della riga 
    '11/04/2005 Fatturazione ratei: calcolo della parte fattura sulla prima riga del periodo attuale
    Public Overridable Function DeterminaPrezzoPrimaRiga(ByVal dtrRinnovi As DataRow) As Boolean

        Dim nNumMesi As Integer
        Dim nNumGgResidui As Integer
        Dim datafinerata As Date
        Dim canonefatturato As Decimal
        Dim ds As DataSet = Nothing
        Dim dNumRate As Decimal
        Dim strperiodo As String

        Try
            ' This repeats the same U→S and R→Q mapping, so the method does not depend on
            ' strPeriodfc from DeterminaInizioFineValidita.
            Select Case NTSCStr(dtrRinnovi("nnr_periodfc"))
                Case "U"
                    strPeriodfc = "S"
                Case "R"
                    strPeriodfc = "Q"
                Case Else
                    strPeriodfc = NTSCStr(dtrRinnovi("nnr_periodfc"))
            End Select

            'DETER DEL CANONE 
            If NTSCStr(dtrRinnovi("nnr_tpdetcan")) = "S" Then
                'CANONE ANNUO ELEMENTARE LETTO DAL RINNOVO
                dCanoneac = NTSCDec(dtrRinnovi("nnr_canoneac"))
                ' With nnr_tpdetcan = "S" the canon values come straight from the renewal row.
                ' Otherwise they come from the first NNMOVCTRA row. If that table is empty,
                ' dCanoneac and dCanonean keep their previous values and canonefatturato stays 0.
                dCanonean = NTSCDec(dtrRinnovi("nnr_canonean"))

                'CANONE FATTURATO DAL RINNOVO
                canonefatturato = NTSCDec(dtrRinnovi("nnr_canonefat"))

            Else
                'CONTATORE CALCOLO CANONE NON DETERMINATO
                'Il canone viene determinato sui relativi movimenti di variazione contratto se presenti
                'Altrimenti canone del contratto se non ci sono movimenti di variazione/cessazione

                oCldFaca.GetNnmovctraCanone(strDittaCorrente, dtrRinnovi, ds)

                If ds.Tables("NNMOVCTRA").Rows.Count > 0 Then

                    dCanoneac = NTSCDec(ds.Tables("NNMOVCTRA").Rows(0)("Canoneac"))
                    dCanonean = NTSCDec(ds.Tables("NNMOVCTRA").Rows(0)("Canonean"))
                    canonefatturato = NTSCDec(ds.Tables("NNMOVCTRA").Rows(0)("Canonefat"))

                End If

            End If

            ' For a single-period renewal, the price is the annual canon minus what has already
            ' been billed, floored at 0. For example, 1200 - 1500 gives 0.
            If NTSCStr(dtrRinnovi("nnc_durata")) = strPeriodfc Or strPeriodfc = "X" Then
                '15/04/2005
                '      NNRINNOVI senza dettaglio canoni ma canone fatturato scritto a mano
                dPrezzo = dCanoneac - canonefatturato
                If dPrezzo < 0 Then
                    dPrezzo = 0
                End If

            Else

                ' When this period reaches the renewal's expiry, the whole remainder is charged.
                ' It is read from the row's nnr_ fields even when the canon came from movements,
                ' and the pro-rata below is skipped.
                If NTSCDate(strDatfin) = NTSCDate(dtrRinnovi("nnr_datascad")) Then
                    dPrezzo = NTSCDec(dtrRinnovi("nnr_canoneac")) - NTSCDec(dtrRinnovi("nnr_canonefat"))
                    GoTo successivo
                End If

                '19/04/2005 Spostato qua.
                strperiodo = NTSCStr(dtrRinnovi("nnc_durata"))
                ' The class field dCanonean is divided in place into a monthly amount according to
                ' the contract duration. A second pass without reloading it would divide it again.
                Select Case strperiodo
                    Case "A"
                        dCanonean = dCanonean / 12
                    Case "S"
                        dCanonean = dCanonean / 6
                    Case "Q"
                        dCanonean = dCanonean / 4
                    Case "T"
                        dCanonean = dCanonean / 3
                    Case "B"
                        dCanonean = dCanonean / 2
                    Case "M"
                        dCanonean = dCanonean / 1
                End Select

                'DateDiff rileva anche il giorno 
                '      non interviene se non cambia il mese
                nNumMesi = NTSCInt(DateDiff("m", CDate(strDatini), DateAdd("d", 1, NTSCDate(strDatfin))))

                If NTSCStr(dtrRinnovi("nnc_fatratei")) = "S" Then

                    '14/04/2005 Le rate successive sono fatturate dall'accounting e fino al primo giorno del mese successivo
                    '      non si considera la sua parte di rateo per cui tronco i mesi di un unita
                    If DateAndTime.Day(NTSCDate(strDatini)) > 1 Then
                        nNumMesi = nNumMesi - 1
                        '19/04/2005 Modificato il nuovo periodo di fatturazione.
                        datafinerata = DateAdd("m", -nNumMesi, DateAdd("d", 1, NTSCDate(strDatfin)))
                        nNumGgResidui = NTSCInt(DateDiff("d", NTSCDate(strDatini), datafinerata))

                    End If

                    ' Residual days count as thirtieths of a month, and nNumGgResidui stays 0 when
                    ' the start falls on day 1. In the example: 1 + 17/30 ≈ 1.5667 instalments, so
                    ' a monthly amount of 100 gives a price of about 156.67.
                    dNumRate = nNumMesi + ArrDbl(NTSCDec(nNumGgResidui / 30), 4)
                Else
                    dNumRate = nNumMesi
                End If

                dPrezzo = ArrDbl(dCanonean * dNumRate, 2)

            End If

' Reached directly from the expiry case above, with dPrezzo already set.
successivo:

            Return True

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            Else
                ' On this path the function falls through to its default False return.
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            End If

        End Try

    End Function

End Class
