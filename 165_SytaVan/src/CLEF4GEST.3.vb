' Builds a fixed-width F24 payment file for one payment, chosen by year, month and number, and
' writes it line by line to strNomeFile. GeneraCBI first offers the whole call to a custom
' override. Otherwise it writes a header, two records with the company's identity and address, and
' the detail and summary records of each section loaded through oCldGest. It ends with two records
' holding the debit bank and totals, then an "EF" trailer. Field widths are sized so that each
' record comes to 120 characters when every value fits its slot. Section totals arrive from the
' caller as text, while the line count and the credit sum are built up during writing.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Reflection
Imports SytaVan.CLN__STD

Partial Public Class CLEF4GEST
	Inherits CLE__BASN

    ''' <summary>
    ''' Returns True only after every record is written and the file is closed; on an exception it
    ''' either rethrows or raises a remote event and then returns the default False. Each strlb*
    ''' argument is a decimal amount as text, parsed with NTSCDec: a total debit, total credit and
    ''' balance for each section letter (E, I, R, L, N, P), plus strlbTotale for the grand total.
    ''' Several locals below are reused for unrelated fields, so their names do not describe every
    ''' value they hold.
    ''' </summary>
    Public Overridable Function GeneraCBI(ByVal strNomeFile As String, ByVal strDf24NomeFile As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer, ByVal strSia As String, ByVal lAbibon As Integer, ByVal lCabbon As Integer, ByVal strCcbon As String, ByVal strCCNonIntestato As String, ByVal strCin As String, ByVal bErede As Boolean, ByVal strlbEtotdeb As String, ByVal strlbEtotcred As String, ByVal strlbEsaldo As String, ByVal strlbItotdeb As String, ByVal strlbItotcred As String, ByVal strlbIsaldo As String, ByVal strlbRtotdeb As String, ByVal strlbRtotcred As String, ByVal strlbRsaldo As String, ByVal strlbLtotdeb As String, ByVal strlbLtotcred As String, ByVal strlbLsaldo As String, ByVal strlbNtotdeb As String, ByVal strlbNtotcred As String, ByVal strlbNsaldo As String, ByVal strlbPtotdeb As String, ByVal strlbPtotcred As String, ByVal strlbPsaldo As String, ByVal strlbTotale As String, ByVal strIOperatore As String) As Boolean

        Dim rstTabAna As DataTable
        Dim rstUlAna As DataTable
        Dim rstTestf24 As DataTable
        Dim rstMovf24 As DataTable
        Dim blnSoc As Boolean
        ' Running sum, in cents, of every detail row's credit amount (negative mf_importo values
        ' made positive) across all sections; it is written in the first "5 0" record.
        Dim lTotaleCodFiscali As Decimal
        Dim i As Integer
        ' Counts lines written so far; the trailer reports it as the file's record count.
        Dim intContarighe As Integer
        Dim fs As StreamWriter = Nothing

        Dim lAnno As Integer

        Dim strRigaCbi As String
        Dim strData As String
        Dim strProgr As String
        Dim strDataPagamento As String
        Dim strNumImpDetr As String
        Dim strNumContributi As String

        Dim strPosInps As String
        Dim strTipoImporto As String
        Dim strCodInps As String
        Dim strCitta As String
        Dim strIndir As String
        Dim strNome As String
        Dim strProv As String
        Dim strBenef As String
        Dim strScaddue As String
        Dim strDataNasc As String

        strBenef = ""
        blnSoc = False

        strProgr = "0"
        strDataPagamento = "0"

        strScaddue = ""
        strCodInps = ""
        strData = ""
        strRigaCbi = ""
        ' Eight spaces keep the birth-date field at full width when no date is set, as for
        ' companies or a null tb_datnasc.
        strDataNasc = "".PadLeft(8)
        strTipoImporto = ""
        strNome = ""
        strProv = ""
        strCitta = ""
        strIndir = ""
        strPosInps = ""
        strNumContributi = ""

        ' The four tables are created up front so the Finally block can clear and dispose them
        ' even when an early step throws.
        rstTabAna = New DataTable
        rstTestf24 = New DataTable
        rstMovf24 = New DataTable
        rstUlAna = New DataTable

        lAnno = 0

        Try
            ' Passo gli argomenti via via a CheckInvokeCustomFunction che, se
            ' è stata definita nella customclass "CheckInvokeCustomFunction"
            ' la richiamerà, e restituirà il valore di ritorno nella variabile 
            ' "ByVal oReturn As Object".
            Dim oReturn As Object = Nothing
            ' The argument list mirrors the parameter order so a custom override receives the same
            ' values; when the hook reports that it handled the call, nothing is written here and
            ' its result becomes the return value.
            Dim args As New ArrayList(New Object() {strNomeFile, strDf24NomeFile, nAnno, nMese, lNum, strSia, lAbibon, lCabbon, strCcbon, strCCNonIntestato, strCin, bErede, strlbEtotdeb, strlbEtotcred, strlbEsaldo, strlbItotdeb, strlbItotcred, strlbIsaldo, strlbRtotdeb, strlbRtotcred, strlbRsaldo, strlbLtotdeb, strlbLtotcred, strlbLsaldo, strlbNtotdeb, strlbNtotcred, strlbNsaldo, strlbPtotdeb, strlbPtotcred, strlbPsaldo, strlbTotale, strIOperatore})
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, args, oReturn) Then
                Return CBool(oReturn)
            End If

            lAnno = 0
            ' Only periods after June 2013 set lAnno: 2013/7 and 2014/1 give 2013, while 2013/6
            ' leaves 0. lAnno later decides whether strIOperatore goes into the "L" section detail
            ' records.
            If nAnno > 2013 Or (nAnno = 2013 And nMese > 6) Then lAnno = 2013

            ' An existing file with the same name is removed first, so each run produces a fresh
            ' file.
            If File.Exists(strNomeFile) Then Kill(strNomeFile)
            fs = New StreamWriter(strNomeFile)

            'record di testa "F4"
            strData = Right("0" & System.DateTime.Now.Day.ToString, 2) & Right("0" & System.DateTime.Now.Month.ToString, 2) & Right("0" & Right(System.DateTime.Now.Year.ToString, 2), 2)

            ' Two padding idioms recur throughout. Left(value & spaces, n) left-aligns text and
            ' cuts it to n characters. Right(zeros & value, n) right-aligns numbers with leading
            ' zeros and drops any leftmost excess. Here lAbibon 3069 becomes "03069" and strSia is
            ' forced to five characters.
            strRigaCbi = " F4" & Left(strSia & "".PadLeft(5), 5) & Right("".PadLeft(5, CChar("0")) & lAbibon.ToString(), 5) & strData & Left(strDf24NomeFile & "".PadLeft(20), 20) & "".PadLeft(6) & "".PadLeft(59) & "2$" & Left(strSia & "".PadLeft(5), 5) & "".PadLeft(2) & "E" & "".PadLeft(1) & "".PadLeft(5)

            fs.WriteLine(strRigaCbi)
            'incrementa il contatore delle righe
            intContarighe = intContarighe + 1

            '"1 0"
            strRigaCbi = " 10" & Right("".PadLeft(7, CChar("0")) & "1", 7)

            'controllo i dati dell'indirizzo della ditta
            'Se presente la sede Legale prevale sull'indirizzo di ALZ_ANAZI
            oCldGest.ApriTabanaz(strDittaCorrente, rstTabAna)
            ' Row 0 is read without checking the row count; if ApriTabanaz yields no rows the
            ' access throws and the method ends in the Catch block.
            strCitta = NTSCStr(rstTabAna.Rows(0).Item("tb_azcitta")).Trim
            strProv = NTSCStr(rstTabAna.Rows(0).Item("tb_azprov")).Trim
            strIndir = NTSCStr(rstTabAna.Rows(0).Item("tb_azindir")).Trim

            If lDestsedel <> 0 Then
                ' The address override applies only when lDestsedel is set and ApriAnazul reports
                ' success; otherwise the values just read from the company table stay.
                If oCldGest.ApriAnazul(strDittaCorrente, lDestsedel, rstUlAna) = True Then
                    strCitta = NTSCStr(rstUlAna.Rows(0).Item("ul_locdest")).Trim
                    strProv = NTSCStr(rstUlAna.Rows(0).Item("ul_prodest")).Trim
                    strIndir = NTSCStr(rstUlAna.Rows(0).Item("ul_inddest")).Trim
                End If
            End If

            ' "G" in tb_azpersfg selects the company layout; any other value, including empty, is
            ' handled as an individual.
            If NTSCStr(rstTabAna.Rows(0).Item("tb_azpersfg")) = "G" Then blnSoc = True

            ' The tax code is cut or space-padded to 16 characters; the same value is reused in
            ' both closing "5 0" records.
            strRigaCbi = strRigaCbi & Left(NTSCStr(rstTabAna.Rows(0).Item("tb_azcodf")) & "".PadLeft(16), 16)
            'Indicazione codice di "stato estero" se contribuente non italiano
            If blnSoc = False Then
                ' A blank value or an Italian code (I, IT, ITA) leaves strBenef empty, while any
                ' other birth country sets it to "EE". Companies skip this check entirely.
                Select Case NTSCStr(rstTabAna.Rows(0).Item("tb_azstanasc")).Trim.ToUpper()
                    Case "", "I", "IT", "ITA"
                    Case Else
                        strBenef = "EE"
                End Select
            End If

            'Indicazione provincia di nascita estera (se contrib non italiano)
            If Not strBenef = "EE" And Not NTSCStr(rstTabAna.Rows(0).Item("tb_pronasc")).Trim = "" Then
                If Not rstTabAna.Rows(0).Item("co_codcomu").Equals(System.DBNull.Value) Then
                    strBenef = NTSCStr(rstTabAna.Rows(0).Item("tb_pronasc"))
                End If
            End If

            'Conversione della data di nascita del contribuente
            If blnSoc = False Then
                If Not rstTabAna.Rows(0).Item("tb_datnasc").Equals(System.DBNull.Value) Then
                    ' Builds YYYYMMDD from the parsed birth date, zero-padding each part, so 5
                    ' March 1970 gives "19700305".
                    strDataNasc = Right("".PadLeft(4, CChar("0")) & NTSCDate(NTSCStr(rstTabAna.Rows(0).Item("tb_datnasc"))).Year, 4) & Right("".PadLeft(2, CChar("0")) & NTSCDate(NTSCStr(rstTabAna.Rows(0).Item("tb_datnasc"))).Month, 2) & Right("".PadLeft(2, CChar("0")) & NTSCDate(NTSCStr(rstTabAna.Rows(0).Item("tb_datnasc"))).Day, 2)
                End If
            End If

            'Se Azienda Individuale o persona fisica
            If blnSoc = False Then
                ' Individual layout: surname in 24, first name in 20, tb_sesso upper-cased as
                ' written, birthplace in 25, the two-character foreign/province marker and the
                ' eight-character birth date.
                strRigaCbi = strRigaCbi & Left(NTSCStr(rstTabAna.Rows(0).Item("tb_azcognome")).Trim & "".PadLeft(24), 24) & Left(NTSCStr(rstTabAna.Rows(0).Item("tb_aznome")) & "".PadLeft(20), 20) & NTSCStr(rstTabAna.Rows(0).Item("tb_sesso")).ToUpper & Left(NTSCStr(rstTabAna.Rows(0).Item("tb_locnasc")).Trim & "".PadLeft(25), 25) & Left(strBenef.Trim & "".PadLeft(2), 2) & strDataNasc

            Else      'se società
                ' The two company-name fields are trimmed, joined, cut to 44 characters and padded
                ' back to 44. The single space appended next takes the place of the sex character,
                ' so birthplace and later fields sit at the same offsets as in the individual
                ' layout.
                strNome = Left(Left(NTSCStr(rstTabAna.Rows(0).Item("tb_azrags1")).Trim & NTSCStr(rstTabAna.Rows(0).Item("tb_azrags2")).Trim, 44) & "".PadLeft(44), 44)
                strRigaCbi = strRigaCbi & strNome & "".PadLeft(1) & Left(NTSCStr(rstTabAna.Rows(0).Item("tb_locnasc")).Trim & "".PadLeft(25), 25) & Left(strBenef.Trim & "".PadLeft(2), 2) & strDataNasc
            End If

            ' Fixed sequence "0000001" and seven blanks close the record.
            strRigaCbi = strRigaCbi & Right("".PadLeft(7, CChar("0")) & "1", 7) & "".PadLeft(7)
            fs.WriteLine(strRigaCbi)
            'incrementa il contatore delle righe
            intContarighe = intContarighe + 1
            'fine record "1 0"

            'inizio record "2 0"
            oCldGest.ApriTestf24(strDittaCorrente, nAnno, nMese, lNum, rstTestf24)

            strScaddue = NTSCStr(rstTestf24.Rows(0).Item("tf_datscad")).Trim
            ' Converts the due date to YYYYMMDD; strScaddue is reused in the first "5 0" record,
            ' so it must be set before that record is built.
            strScaddue = Right("".PadLeft(4, CChar("0")) & NTSCDate(strScaddue).Year, 4) & Right("".PadLeft(2, CChar("0")) & NTSCDate(strScaddue).Month, 2) & Right("".PadLeft(2, CChar("0")) & NTSCDate(strScaddue).Day, 2)

            'Dati dell'indirizzo della ditta
            strRigaCbi = " 20" & Right("".PadLeft(7, CChar("0")) & "1", 7) & Left(strCitta & "".PadLeft(25), 25) & Left(strProv & "".PadLeft(2), 2) & Left(strIndir & "".PadLeft(35), 35) & strScaddue & IIf(NTSCStr(rstTestf24.Rows(0).Item("tf_nonsol")) = "S", "1", "0").ToString & Left(NTSCStr(rstTestf24.Rows(0).Item("tf_cferede")) & "".PadLeft(16), 16) & Left(NTSCStr(rstTestf24.Rows(0).Item("tf_iderede")) & "".PadLeft(2), 2) & "".PadLeft(21)

            fs.WriteLine(strRigaCbi)
            'incrementa il contatore delle righe
            intContarighe = intContarighe + 1

            '#### SEZIONE ENTRATE ####
            If oCldGest.ApriMovf24(strDittaCorrente, nAnno, nMese, lNum, "E", rstMovf24) = True Then

                'INAIL
                For i = 0 To rstMovf24.Rows.Count - 1

                    strProgr = "0"
                    strDataPagamento = "0"

                    ' A positive mf_importo goes to the debit column (strProgr) in cents, and a
                    ' negative one, made positive, goes to the credit column (strDataPagamento).
                    ' The other column stays "0", so -50.25 gives strProgr "0" and
                    ' strDataPagamento from 5025.00. IIf evaluates both branches, so mf_importo is
                    ' parsed several times.
                    strProgr = IIf(NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) > 0, NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) * 100, "0").ToString
                    strDataPagamento = IIf(NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) < 0, NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) * -1 * 100, "0").ToString

                    ' Decimal multiplication keeps the scale of the amount (123.45 * 100 gives
                    ' 12345.00), so the text passes through TogliSeparatoreDecimale before being
                    ' zero-padded to 15 characters.
                    strProgr = TogliSeparatoreDecimale(strProgr)
                    strDataPagamento = TogliSeparatoreDecimale(strDataPagamento)
                    ' Only the credit column is added to the running total, using the text that
                    ' TogliSeparatoreDecimale returned.
                    lTotaleCodFiscali = lTotaleCodFiscali + NTSCDec(strDataPagamento)

                    ' A blank mf_rate yields "0000"; otherwise its first four characters are used,
                    ' space-padded. The reference year is then appended zero-padded, so rate
                    ' "0102" with year 2012 gives "01022012".
                    If NTSCStr(rstMovf24.Rows(i).Item("mf_rate")).Trim = "" Then
                        strCodInps = "".PadLeft(4, CChar("0"))
                    Else
                        strCodInps = Left(NTSCStr(rstMovf24.Rows(i).Item("mf_rate")) & "".PadLeft(4), 4)
                    End If

                    strCodInps = strCodInps & Right("".PadLeft(4, CChar("0")) & NTSCStr(rstMovf24.Rows(i).Item("mf_annorif")), 4)

                    ' Subtype "01". The two-digit row index restarts at 01 in each section, and
                    ' above 99 rows only its last two digits are kept. A blank mf_matr writes 11
                    ' spaces; otherwise it is zero-padded to 11.
                    strRigaCbi = " 40" & Right("".PadLeft(7, CChar("0")) & "1", 7) & "01" & Right("".PadLeft(2, CChar("0")) & (i + 1).ToString, 2) & Left(NTSCStr(rstMovf24.Rows(i).Item("mf_codtrib")) & "".PadLeft(4), 4) & strCodInps & Right("".PadLeft(15, CChar("0")) & strProgr, 15) & Right("".PadLeft(15, CChar("0")) & strDataPagamento, 15) & Left(NTSCStr(rstMovf24.Rows(i).Item("mf_ufficio")) & "".PadLeft(3), 3) & IIf(NTSCStr(rstMovf24.Rows(i).Item("mf_matr")).Trim = "", "".PadLeft(11), Right("".PadLeft(11, CChar("0")) & NTSCStr(rstMovf24.Rows(i).Item("mf_matr")), 11)).ToString & "".PadLeft(50)


                    fs.WriteLine(strRigaCbi)
                    'incrementa il contatore delle righe
                    intContarighe = intContarighe + 1

                Next
                ' Reset so that a zero or negative total leaves the column at "0" rather than the
                ' value from the last detail row.
                strProgr = "0"
                strDataPagamento = "0"

                'Sommario INAIL
                If NTSCDec(strlbEtotdeb) > 0 Then
                    ' Summary columns take the caller's totals, not sums of the rows just written;
                    ' a total that is not positive writes zeros.
                    strProgr = (NTSCDec(strlbEtotdeb) * 100).ToString
                End If
                If NTSCDec(strlbEtotcred) > 0 Then
                    strDataPagamento = (NTSCDec(strlbEtotcred) * 100).ToString
                End If

                strProgr = TogliSeparatoreDecimale(strProgr)
                strDataPagamento = TogliSeparatoreDecimale(strDataPagamento)

                ' The balance sign becomes "N" for negative and "P" for zero or positive, and the
                ' amount is written as an absolute value in cents: "-12.50" gives "N" and 1250.00.
                strPosInps = IIf(NTSCDec(strlbEsaldo) < 0, "N", "P").ToString

                strTipoImporto = IIf(NTSCDec(strlbEsaldo) >= 0, NTSCDec(strlbEsaldo) * 100, NTSCDec(strlbEsaldo) * 100 * -1).ToString
                strTipoImporto = TogliSeparatoreDecimale(strTipoImporto)

                ' Summary subtype "02" follows the detail rows' "01". Subtypes then pair up by
                ' section: 03/04 for I, 05/06 for R, 07/08 for L, 09/10 for N and 11/12 for P.
                strRigaCbi = " 40" & Right("".PadLeft(7, CChar("0")) & "1", 7) & "02" & Right("".PadLeft(15, CChar("0")) & strProgr, 15) & Right("".PadLeft(15, CChar("0")) & strDataPagamento, 15) & strPosInps & Right("".PadLeft(15, CChar("0")) & strTipoImporto, 15) & "".PadLeft(62)

                fs.WriteLine(strRigaCbi)
                'incrementa il contatore delle righe
                intContarighe = intContarighe + 1

            End If

            ' This section's rows are cleared before the same table variable is passed to
            ' ApriMovf24 for the next section letter.
            rstMovf24.Clear()
            rstMovf24.Dispose()

            'INPS
            If oCldGest.ApriMovf24(strDittaCorrente, nAnno, nMese, lNum, "I", rstMovf24) = True Then

                'INPS
                For i = 0 To rstMovf24.Rows.Count - 1

                    strProgr = "0"
                    strDataPagamento = "0"

                    strProgr = IIf(NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) > 0, NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) * 100, "0").ToString
                    strDataPagamento = IIf(NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) < 0, NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) * -1 * 100, "0").ToString

                    strProgr = TogliSeparatoreDecimale(strProgr)
                    strDataPagamento = TogliSeparatoreDecimale(strDataPagamento)

                    lTotaleCodFiscali = lTotaleCodFiscali + NTSCDec(strDataPagamento)

                    ' The end period is written zero-padded only when it is neither blank nor "0";
                    ' otherwise six spaces are written. mf_periododa is always zero-padded.
                    If Not NTSCStr(rstMovf24.Rows(i).Item("mf_periodoa")).Trim = "" And Not NTSCStr(rstMovf24.Rows(i).Item("mf_periodoa")) = "0" Then
                        strCodInps = Right("".PadLeft(6, CChar("0")) & NTSCStr(rstMovf24.Rows(i).Item("mf_periodoa")), 6)
                    Else
                        strCodInps = "".PadLeft(6)
                    End If

                    ' Subtype "03": sede zero-padded to 4, tribute code space-padded to 4, mf_matr
                    ' left-aligned in 17, then the start and end periods.
                    strRigaCbi = " 40" & Right("".PadLeft(7, CChar("0")) & "1", 7) & "03" & Right("".PadLeft(2, CChar("0")) & (i + 1).ToString, 2) & Right("".PadLeft(4, CChar("0")) & NTSCStr(rstMovf24.Rows(i).Item("mf_sede")), 4) & Left(NTSCStr(rstMovf24.Rows(i).Item("mf_codtrib")) & "".PadLeft(4), 4) & Left(NTSCStr(rstMovf24.Rows(i).Item("mf_matr")) & "".PadLeft(17), 17) & Right("".PadLeft(6, CChar("0")) & NTSCStr(rstMovf24.Rows(i).Item("mf_periododa")), 6) & strCodInps & Right("".PadLeft(15, CChar("0")) & strProgr, 15) & Right("".PadLeft(15, CChar("0")) & strDataPagamento, 15) & "".PadLeft(39)

                    fs.WriteLine(strRigaCbi)
                    'incrementa il contatore delle righe
                    intContarighe = intContarighe + 1

                Next
                strProgr = "0"
                strDataPagamento = "0"

                'Sommario INPS
                If NTSCDec(strlbItotdeb) > 0 Then
                    ' With Option Strict Off, the Decimal product is converted to text implicitly
                    ' here, unlike the explicit ToString in the "E" summary.
                    strProgr = NTSCDec(strlbItotdeb) * 100
                End If
                If NTSCDec(strlbItotcred) > 0 Then
                    strDataPagamento = NTSCDec(strlbItotcred) * 100
                End If

                strProgr = TogliSeparatoreDecimale(strProgr)
                strDataPagamento = TogliSeparatoreDecimale(strDataPagamento)

                strPosInps = IIf(NTSCDec(strlbIsaldo) < 0, "N", "P").ToString

                strTipoImporto = IIf(NTSCDec(strlbIsaldo) >= 0, NTSCDec(strlbIsaldo) * 100, NTSCDec(strlbIsaldo) * 100 * -1).ToString

                strTipoImporto = TogliSeparatoreDecimale(strTipoImporto)

                strRigaCbi = " 40" & Right("".PadLeft(7, CChar("0")) & "1", 7) & "04" & Right("".PadLeft(15, CChar("0")) & strProgr, 15) & Right("".PadLeft(15, CChar("0")) & strDataPagamento, 15) & strPosInps & Right("".PadLeft(15, CChar("0")) & strTipoImporto, 15) & "".PadLeft(62)

                fs.WriteLine(strRigaCbi)
                'incrementa il contatore delle righe
                intContarighe = intContarighe + 1
            End If

            rstMovf24.Clear()
            rstMovf24.Dispose()

            'REGIONI
            If oCldGest.ApriMovf24(strDittaCorrente, nAnno, nMese, lNum, "R", rstMovf24) = True Then
                'REGIONI
                For i = 0 To rstMovf24.Rows.Count - 1

                    strProgr = "0"
                    strDataPagamento = "0"

                    strProgr = IIf(NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) > 0, NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) * 100, "0").ToString
                    strDataPagamento = IIf(NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) < 0, NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) * -1 * 100, "0").ToString

                    strProgr = TogliSeparatoreDecimale(strProgr)
                    strDataPagamento = TogliSeparatoreDecimale(strDataPagamento)

                    lTotaleCodFiscali = lTotaleCodFiscali + NTSCDec(strDataPagamento)

                    If NTSCStr(rstMovf24.Rows(i).Item("mf_rate")).Trim = "" Then
                        strCodInps = "".PadLeft(4, CChar("0"))
                    Else
                        strCodInps = Left(NTSCStr(rstMovf24.Rows(i).Item("mf_rate")) & "".PadLeft(4), 4)
                    End If

                    strCodInps = strCodInps & Right("".PadLeft(4, CChar("0")) & NTSCStr(rstMovf24.Rows(i).Item("mf_annorif")), 4)

                    ' Subtype "05": mf_ente, zero-padded to 2, comes before the row index, and
                    ' here the tribute code is zero-padded to 4 rather than space-padded.
                    strRigaCbi = " 40" & Right("".PadLeft(7, CChar("0")) & "1", 7) & "05" & Right("".PadLeft(2, CChar("0")) & NTSCStr(rstMovf24.Rows(i).Item("mf_ente")), 2) & Right("".PadLeft(2, CChar("0")) & (i + 1).ToString, 2) & Right("".PadLeft(4, CChar("0")) & NTSCStr(rstMovf24.Rows(i).Item("mf_codtrib")), 4) & strCodInps & Right("".PadLeft(15, CChar("0")) & strProgr, 15) & Right("".PadLeft(15, CChar("0")) & strDataPagamento, 15) & "".PadLeft(62)

                    fs.WriteLine(strRigaCbi)
                    'incrementa il contatore delle righe
                    intContarighe = intContarighe + 1

                Next
                strProgr = "0"
                strDataPagamento = "0"

                'Sommario REGIONI
                If NTSCDec(strlbRtotdeb) > 0 Then
                    strProgr = NTSCDec(strlbRtotdeb) * 100

                End If
                If NTSCDec(strlbRtotcred) > 0 Then
                    strDataPagamento = NTSCDec(strlbRtotcred) * 100
                End If

                strProgr = TogliSeparatoreDecimale(strProgr)
                strDataPagamento = TogliSeparatoreDecimale(strDataPagamento)

                strPosInps = IIf(NTSCDec(strlbRsaldo) < 0, "N", "P").ToString

                strTipoImporto = IIf(NTSCDec(strlbRsaldo) >= 0, NTSCDec(strlbRsaldo) * 100, NTSCDec(strlbRsaldo) * 100 * -1).ToString

                strTipoImporto = TogliSeparatoreDecimale(strTipoImporto)

                ' Subtype "06" puts two blanks where the detail records hold the ente code and
                ' shortens the trailing filler to 60, keeping the 120-character length.
                strRigaCbi = " 40" & Right("".PadLeft(7, CChar("0")) & "1", 7) & "06" & "".PadLeft(2) & Right("".PadLeft(15, CChar("0")) & strProgr, 15) & Right("".PadLeft(15, CChar("0")) & strDataPagamento, 15) & strPosInps & Right("".PadLeft(15, CChar("0")) & strTipoImporto, 15) & "".PadLeft(60)

                fs.WriteLine(strRigaCbi)
                'incrementa il contatore delle righe
                intContarighe = intContarighe + 1

            End If

            rstMovf24.Clear()
            rstMovf24.Dispose()

            'ENASARCO e INAIL auto
            If oCldGest.ApriMovf24(strDittaCorrente, nAnno, nMese, lNum, "L", rstMovf24) = True Then
                'ENASARCO e INAIL auto

                For i = 0 To rstMovf24.Rows.Count - 1

                    strProgr = "0"
                    strDataPagamento = "0"

                    strProgr = IIf(NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) > 0, NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) * 100, "0").ToString
                    strDataPagamento = IIf(NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) < 0, NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) * -1 * 100, "0").ToString

                    strProgr = TogliSeparatoreDecimale(strProgr)
                    strDataPagamento = TogliSeparatoreDecimale(strDataPagamento)

                    lTotaleCodFiscali = lTotaleCodFiscali + NTSCDec(strDataPagamento)

                    'Campo detrazioni
                    strNumImpDetr = "0"
                    ' mf_detrici is read only on the first row of the section and scaled by 100;
                    ' every other row writes "0" padded to 15 zeros in the deduction field.
                    If i = 0 And NTSCDec(rstMovf24.Rows(i).Item("mf_detrici")) <> 0 Then
                        strNumImpDetr = (NTSCDec(rstMovf24.Rows(i).Item("mf_detrici")) * 100).ToString
                    End If

                    If NTSCStr(rstMovf24.Rows(i).Item("mf_rate")).Trim = "" Then
                        strCodInps = "".PadLeft(4, CChar("0"))
                    Else
                        strCodInps = Left(NTSCStr(rstMovf24.Rows(i).Item("mf_rate")) & "".PadLeft(4), 4)
                    End If

                    strCodInps = strCodInps & Right("".PadLeft(4, CChar("0")) & NTSCStr(rstMovf24.Rows(i).Item("mf_annorif")), 4)

                    ' Subtype "07": mf_ente space-padded to 4. The four mf_ici* flags each become
                    ' "1" for "S" and "0" otherwise, then mf_iciimm is zero-padded to 3 and the
                    ' deduction field to 15.
                    strRigaCbi = " 40" & Right("".PadLeft(7, CChar("0")) & "1", 7) & "07" & Left(NTSCStr(rstMovf24.Rows(i).Item("mf_ente")) & "".PadLeft(4), 4) & Right("".PadLeft(2, CChar("0")) & (i + 1).ToString, 2) & Left(NTSCStr(rstMovf24.Rows(i).Item("mf_codtrib")) & "".PadLeft(4), 4) & strCodInps & Right("".PadLeft(15, CChar("0")) & strProgr, 15) & Right("".PadLeft(15, CChar("0")) & strDataPagamento, 15) & IIf(NTSCStr(rstMovf24.Rows(i).Item("mf_icirav")) = "S", "1", "0").ToString & IIf(NTSCStr(rstMovf24.Rows(i).Item("mf_icivar")) = "S", "1", "0").ToString & IIf(NTSCStr(rstMovf24.Rows(i).Item("mf_iciacc")) = "S", "1", "0").ToString & IIf(NTSCStr(rstMovf24.Rows(i).Item("mf_icisald")) = "S", "1", "0").ToString & Right("".PadLeft(3, CChar("0")) & NTSCStr(rstMovf24.Rows(i).Item("mf_iciimm")), 3) & Right("".PadLeft(15, CChar("0")) & strNumImpDetr, 15)

                    ' conterà la presenza dell'indicazione della Partita IVA
                    If lAnno = 2013 Then
                        ' PadRight only pads, so a strIOperatore longer than 18 characters would
                        ' lengthen the line; otherwise both branches add 38 characters.
                        strRigaCbi = strRigaCbi & strIOperatore.PadRight(18)
                        strRigaCbi = strRigaCbi & "".PadLeft(20)
                    Else
                        strRigaCbi = strRigaCbi & "".PadLeft(20 + 18)
                    End If

                    fs.WriteLine(strRigaCbi)
                    'incrementa il contatore delle righe
                    intContarighe = intContarighe + 1
                Next
                strProgr = "0"
                strDataPagamento = "0"

                'Sommario Enasarco e Inail Auto
                If NTSCDec(strlbLtotdeb) > 0 Then
                    strProgr = NTSCDec(strlbLtotdeb) * 100
                End If
                If NTSCDec(strlbLtotcred) > 0 Then
                    strDataPagamento = NTSCDec(strlbLtotcred) * 100
                End If

                strProgr = TogliSeparatoreDecimale(strProgr)
                strDataPagamento = TogliSeparatoreDecimale(strDataPagamento)

                strPosInps = IIf(NTSCDec(strlbLsaldo) < 0, "N", "P").ToString

                strTipoImporto = IIf(NTSCDec(strlbLsaldo) >= 0, NTSCDec(strlbLsaldo) * 100, NTSCDec(strlbLsaldo) * 100 * -1).ToString

                strTipoImporto = TogliSeparatoreDecimale(strTipoImporto)

                strRigaCbi = " 40" & Right("".PadLeft(7, CChar("0")) & "1", 7) & "08" & "".PadLeft(4) & Right("".PadLeft(15, CChar("0")) & strProgr, 15) & Right("".PadLeft(15, CChar("0")) & strDataPagamento, 15) & strPosInps & Right("".PadLeft(15, CChar("0")) & strTipoImporto, 15) & "".PadLeft(58)

                fs.WriteLine(strRigaCbi)
                'incrementa il contatore delle righe
                intContarighe = intContarighe + 1

            End If

            rstMovf24.Clear()
            rstMovf24.Dispose()
            '#### FINE SEZIONE ENTRATE ####

            '#### SEZIONE USCITE ####
            'INAIL
            If oCldGest.ApriMovf24(strDittaCorrente, nAnno, nMese, lNum, "N", rstMovf24) = True Then
                For i = 0 To rstMovf24.Rows.Count - 1

                    strProgr = "0"
                    strDataPagamento = "0"

                    strProgr = IIf(NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) > 0, NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) * 100, "0").ToString
                    strDataPagamento = IIf(NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) < 0, NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) * -1 * 100, "0").ToString

                    strProgr = TogliSeparatoreDecimale(strProgr)
                    strDataPagamento = TogliSeparatoreDecimale(strDataPagamento)

                    lTotaleCodFiscali = lTotaleCodFiscali + NTSCDec(strDataPagamento)

                    ' Subtype "09": sede in 5, mf_matr in 8 and mf_inailcc in 2, all zero-padded,
                    ' then one character of mf_inailcaus, four blanks and mf_inailnum zero-padded
                    ' to 6.
                    strRigaCbi = " 40" & Right("".PadLeft(7, CChar("0")) & "1", 7) & "09" & Right("".PadLeft(2, CChar("0")) & (i + 1).ToString, 2) & Right("".PadLeft(5, CChar("0")) & NTSCStr(rstMovf24.Rows(i).Item("mf_sede")), 5) & Right("".PadLeft(8, CChar("0")) & NTSCStr(rstMovf24.Rows(i).Item("mf_matr")), 8) & Right("".PadLeft(2, CChar("0")) & NTSCStr(rstMovf24.Rows(i).Item("mf_inailcc")), 2) & Left(NTSCStr(rstMovf24.Rows(i).Item("mf_inailcaus")) & "".PadLeft(1), 1) & "".PadLeft(4) & Right("".PadLeft(6, CChar("0")) & NTSCStr(rstMovf24.Rows(i).Item("mf_inailnum")), 6) & Right("".PadLeft(15, CChar("0")) & strProgr, 15) & Right("".PadLeft(15, CChar("0")) & strDataPagamento, 15) & "".PadLeft(50)

                    fs.WriteLine(strRigaCbi)
                    'incrementa il contatore delle righe
                    intContarighe = intContarighe + 1

                Next
                strProgr = "0"
                strDataPagamento = "0"

                'Sommario INAIL
                If NTSCDec(strlbNtotdeb) > 0 Then
                    strProgr = NTSCDec(strlbNtotdeb) * 100

                End If
                If NTSCDec(strlbNtotcred) > 0 Then
                    strDataPagamento = NTSCDec(strlbNtotcred) * 100
                End If

                strProgr = TogliSeparatoreDecimale(strProgr)
                strDataPagamento = TogliSeparatoreDecimale(strDataPagamento)

                strPosInps = IIf(NTSCDec(strlbNsaldo) < 0, "N", "P").ToString

                strTipoImporto = IIf(NTSCDec(strlbNsaldo) >= 0, NTSCDec(strlbNsaldo) * 100, NTSCDec(strlbNsaldo) * 100 * -1).ToString

                strTipoImporto = TogliSeparatoreDecimale(strTipoImporto)

                strRigaCbi = " 40" & Right("".PadLeft(7, CChar("0")) & "1", 7) & "10" & Right("".PadLeft(15, CChar("0")) & strProgr, 15) & Right("".PadLeft(15, CChar("0")) & strDataPagamento, 15) & strPosInps & Right("".PadLeft(15, CChar("0")) & strTipoImporto, 15) & "".PadLeft(62)

                fs.WriteLine(strRigaCbi)
                'incrementa il contatore delle righe
                intContarighe = intContarighe + 1

            End If

            rstMovf24.Clear()
            rstMovf24.Dispose()
            '###############################################################################################################
            'Inps di gestione
            '###############################################################################################################

            If oCldGest.ApriMovf24(strDittaCorrente, nAnno, nMese, lNum, "P", rstMovf24) = True Then
                'INPS di gestione
                strNumContributi = Left(NTSCStr(rstMovf24.Rows(0).Item("mf_ente")) & "".PadLeft(4), 4)

                For i = 0 To rstMovf24.Rows.Count - 1

                    strProgr = "0"
                    strDataPagamento = "0"

                    strProgr = IIf(NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) > 0, NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) * 100, "0").ToString
                    strDataPagamento = IIf(NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) < 0, NTSCDec(rstMovf24.Rows(i).Item("mf_importo")) * -1 * 100, "0").ToString

                    strProgr = TogliSeparatoreDecimale(strProgr)
                    strDataPagamento = TogliSeparatoreDecimale(strDataPagamento)

                    lTotaleCodFiscali = lTotaleCodFiscali + NTSCDec(strDataPagamento)

                    ' Subtype "11": ente in 4 and sede in 5, both left-aligned, tribute code in 4,
                    ' mf_matr zero-padded to 9, and both periods zero-padded to 6.
                    strRigaCbi = " 40" & Right("".PadLeft(7, CChar("0")) & "1", 7) & "11" & Right("".PadLeft(2, CChar("0")) & (i + 1).ToString, 2) & Left(NTSCStr(rstMovf24.Rows(i).Item("mf_ente")) & "".PadLeft(4), 4) & Left(NTSCStr(rstMovf24.Rows(i).Item("mf_sede")) & "".PadLeft(5), 5) & Left(NTSCStr(rstMovf24.Rows(i).Item("mf_codtrib")) & "".PadLeft(4), 4) & Right("".PadLeft(9, CChar("0")) & NTSCStr(rstMovf24.Rows(i).Item("mf_matr")), 9) & Right("".PadLeft(6, CChar("0")) & NTSCStr(rstMovf24.Rows(i).Item("mf_periododa")), 6) & Right("".PadLeft(6, CChar("0")) & NTSCStr(rstMovf24.Rows(i).Item("mf_periodoa")), 6) & Right("".PadLeft(15, CChar("0")) & strProgr, 15) & Right("".PadLeft(15, CChar("0")) & strDataPagamento, 15) & "".PadLeft(42)

                    fs.WriteLine(strRigaCbi)
                    'incrementa il contatore delle righe
                    intContarighe = intContarighe + 1

                Next
                strProgr = "0"
                strDataPagamento = "0"

                'Sommario Inps di gestione
                If NTSCDec(strlbPtotdeb) > 0 Then
                    strProgr = NTSCDec(strlbPtotdeb) * 100
                End If
                If NTSCDec(strlbPtotcred) > 0 Then
                    strDataPagamento = NTSCDec(strlbPtotcred) * 100
                End If

                strProgr = TogliSeparatoreDecimale(strProgr)
                strDataPagamento = TogliSeparatoreDecimale(strDataPagamento)

                strPosInps = IIf(NTSCDec(strlbPsaldo) < 0, "N", "P").ToString

                strTipoImporto = IIf(NTSCDec(strlbPsaldo) >= 0, NTSCDec(strlbPsaldo) * 100, NTSCDec(strlbPsaldo) * 100 * -1).ToString

                strTipoImporto = TogliSeparatoreDecimale(strTipoImporto)

                strRigaCbi = " 40" & Right("".PadLeft(7, CChar("0")) & "1", 7) & "12" & strNumContributi & Right("".PadLeft(15, CChar("0")) & strProgr, 15) & Right("".PadLeft(15, CChar("0")) & strDataPagamento, 15) & strPosInps & Right("".PadLeft(15, CChar("0")) & strTipoImporto, 15) & "".PadLeft(58)

                fs.WriteLine(strRigaCbi)
                'incrementa il contatore delle righe
                intContarighe = intContarighe + 1

            End If

            rstMovf24.Clear()
            rstMovf24.Dispose()

            '#### FINE SEZIONE USCITE ####

            '"5 0"
            If NTSCDec(strlbTotale) = 0 Then
                strData = "1"
            Else
                strData = IIf(strCCNonIntestato = "N", "2", "3").ToString
            End If

            ' Absolute grand total in cents; strTipoImporto keeps this value for the "EF" trailer
            ' as well.
            strTipoImporto = IIf(NTSCDec(strlbTotale) >= 0, NTSCDec(strlbTotale) * 100, NTSCDec(strlbTotale) * 100 * -1).ToString

            strTipoImporto = TogliSeparatoreDecimale(strTipoImporto)

            ' Uses the debit bank details passed in (lAbibon, lCabbon, strCcbon, strCin). strCin
            ' is not padded, so only a one-character value keeps the 120-character length. bErede
            ' writes "1" or "0", followed by the tax code, the flag above, the due date and the
            ' credit sum.
            strRigaCbi = " 50" & Right("".PadLeft(7, CChar("0")) & "1", 7) & "01" & Right("".PadLeft(5, CChar("0")) & lAbibon, 5) & Right("".PadLeft(5, CChar("0")) & lCabbon, 5) & Left(strCcbon & "".PadLeft(12), 12) & strCin & Right("".PadLeft(15, CChar("0")) & strTipoImporto, 15) & IIf(bErede, "1", "0").ToString & "".PadLeft(2) & Left(NTSCStr(rstTabAna.Rows(0).Item("tb_azcodf")) & "".PadLeft(16), 16) & strData & strScaddue & Right("".PadLeft(15, CChar("0")) & lTotaleCodFiscali, 15) & "".PadLeft(2) & "3" & "".PadLeft(24)

            fs.WriteLine(strRigaCbi)
            'incrementa il contatore delle righe
            intContarighe = intContarighe + 1

            'fine record "5 0"

            'inizio record "5 0" nr. 2
            strRigaCbi = " 50" & Right("".PadLeft(7, CChar("0")) & "1", 7) & "02" & Left(NTSCStr(rstTabAna.Rows(0).Item("tb_azcodf")) & "".PadLeft(16), 16) & "".PadLeft(4) & Right("".PadLeft(5, CChar("0")) & lAbi, 5) & Right("".PadLeft(5, CChar("0")) & lCab, 5) & "".PadLeft(20) & "1" & "".PadLeft(45) & "".PadLeft(12)

            fs.WriteLine(strRigaCbi)
            'incrementa il contatore delle righe
            intContarighe = intContarighe + 1
            'fine record "5 0" nr. 2

            'Inizio record "EF"
            strData = Right("".PadLeft(2, CChar("0")) & System.DateTime.Now.Day.ToString, 2) & Right("".PadLeft(2, CChar("0")) & System.DateTime.Now.Month.ToString, 2) & Right("".PadLeft(2, CChar("0")) & Right(System.DateTime.Now.Year.ToString, 2), 2)
            ' The counter is incremented before the trailer is built, so the count written in it
            ' includes the "EF" line itself. With a header, two identity records, one section of
            ' one detail and one summary, and two "5 0" records, seven lines precede it and
            ' "0000008" is written.
            intContarighe = intContarighe + 1

            ' The trailer repeats SIA, ABI, date and file name as in the header, then the fixed
            ' count "0000001", the absolute total, fifteen zeros and the line count.
            strRigaCbi = " EF" & Left(strSia & "".PadLeft(5), 5) & Right("".PadLeft(5, CChar("0")) & lAbibon.ToString(), 5) & strData & Left(strDf24NomeFile & "".PadLeft(20), 20) & "".PadLeft(6) & Right("".PadLeft(7, CChar("0")) & "1", 7) & Right("".PadLeft(15, CChar("0")) & strTipoImporto, 15) & "".PadLeft(15, CChar("0")) & Right("".PadLeft(7, CChar("0")) & intContarighe.ToString(), 7) & "".PadLeft(24) & "E" & "".PadLeft(6)

            fs.WriteLine(strRigaCbi)
            'incrementa il contatore delle righe
            intContarighe = intContarighe + 1
            'Fine record "EF"

            fs.Flush()
            ' Closing here flushes the file before True is returned; the Finally block closes it
            ' again, which StreamWriter tolerates.
            fs.Close()
            Return True

        Catch Err As Exception
            ' GestErrorCallThrow selects between propagating the error and reporting it as a
            ' remote event; in the second case control leaves the Try and the function returns
            ' False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError)))
            End If
        Finally
            ' Runs on success and failure alike: the writer is closed, but a partly written file
            ' stays on disk after an error.
            If fs IsNot Nothing Then fs.Close()
            rstTabAna.Clear()
            rstTabAna.Dispose()
            rstUlAna.Clear()
            rstUlAna.Dispose()
            rstTestf24.Clear()
            rstTestf24.Dispose()
            rstMovf24.Clear()
            rstMovf24.Dispose()
        End Try

    End Function

End Class
