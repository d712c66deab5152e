' Writes a fixed-width text file of four lines: a header record A, a declarant record M, one V
' record that carries every payment section, and a closing record Z. Company, destination-site and
' period values come from oCldGest.RitornaDatiPerF24. The movement rows for each section are read
' by oCldGest.ApriMovf24 into the single reused ndtFP table, once per section code E, I, R, L, N
' and P, in that fixed order, and the final balance comes from oCldGest.SaldoMovf24. Each section
' fills a fixed number of slots with its rows, pads the unused slots with blank fields, then
' appends a totals block built from the caller's debit and credit strings. A custom-function hook
' may take over the whole call first, and any error closes and deletes the partial file.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports System.Math
Imports System.Reflection


Partial Public Class CLEF4GEST
   Inherits CLE__BASN

   ''' <summary>
   ''' The lb...deb and lb...cred strings are per-section debit and credit totals parsed with
   ''' NTSCDec; stredDatscad, srtData and strDf24DataNascita are parsed with NTSCDate. Returns True
   ''' once the Z record is written and the writer closed. Returns False when the data fetch fails,
   ''' or when an error is reported as a remote event instead of being thrown.
   ''' </summary>
   Public Overridable Function GeneraF24(ByVal strNomeFile As String, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer, ByVal strModalitaDiSpedizione As String, ByVal stredDatscad As String, ByVal strDf24CF As String, ByVal strDf24Cognome As String, ByVal strDf24Nome As String, ByVal strDf24Sesso As String, ByVal strDf24DataNascita As String, ByVal strDf24ComuneNascita As String, ByVal strDf24ProvinciaNascita As String, ByVal strDf24ComuneResidenza As String, ByVal strDf24ProvinciaResidenza As String, ByVal strDf24CapResidenza As String, ByVal strDf24IndirizzoResidenza As String, ByVal strlbTotale As String, ByVal strlbEtotdeb As String, ByVal strlbEtotcred As String, ByVal strlbItotdeb As String, ByVal strlbItotcred As String, ByVal strlbRtotdeb As String, ByVal strlbRtotcred As String, ByVal strlbLtotdeb As String, ByVal strlbLtotcred As String, ByVal strlbNtotdeb As String, ByVal strlbNtotcred As String, ByVal strlbPtotdeb As String, ByVal strlbPtotcred As String, ByVal strIOperatore As String) As Boolean
      ' Only two places set this to True: the custom-function hook and the final assignment after
      ' the Z record is written.
      Dim bEsito As Boolean = False
      Dim ndtSoc As DataTable, ndtUniloc As DataTable, ndtFP As DataTable
      ' i is the loop counter for every loop below; each For statement reassigns it, so no loop
      ' relies on its earlier value.
      Dim nEntiLoc As Integer = 0, nTotAltri As Integer = 0, nNumRighe As Integer = 0, i As Integer = 0
      Dim srtData As String = ""
      Dim strFOP As String = ""
      Dim strDataScadenza As String = ""
      Dim strLocFirmatario As String = ""
      Dim strEventoFirmatario As String = ""
      Dim strCFFirmatario As String = ""
      Dim strIndFirmatario As String = ""
      Dim strNumTel As String = ""
      Dim strProvFirmatario As String = ""
      Dim strCapFirmatario As String = ""
      Dim strCFSosttributo As String = ""
      Dim strRecord As String = ""
      Dim strEUR As String = ""
      Dim strImporto As String = ""
      Dim strImportoDB As String = ""
      Dim strSoggV As String = ""

      Dim bVerSoc As Boolean = False
      ' Declared outside the Try so the Catch block can close it and delete the partial file. It
      ' stays Nothing until any old file has been removed.
      Dim sw As System.IO.StreamWriter = Nothing

      ' *** 16/6/2014 - modifiche modelli 2013
      Dim nSaltoSez As Integer = 0, nVerifica As Integer = 0

      ' Created before the Try so the Finally block can always clear and dispose all three, even
      ' when the Try exits early.
      ndtSoc = New DataTable
      ndtUniloc = New DataTable
      ndtFP = New DataTable

      Try

         Dim oOut As Object = Nothing
         ' The arguments are packed in the same order as the parameter list, so a custom
         ' implementation receives them positionally.
         Dim myArgs() As Object = New Object() {strNomeFile, nAnno, nMese, lNum, strModalitaDiSpedizione, stredDatscad, strDf24CF, strDf24Cognome, strDf24Nome, strDf24Sesso, strDf24DataNascita, strDf24ComuneNascita, strDf24ProvinciaNascita, strDf24ComuneResidenza, strDf24ProvinciaResidenza, strDf24CapResidenza, strDf24IndirizzoResidenza, strlbTotale, strlbEtotdeb, strlbEtotcred, strlbItotdeb, strlbItotcred, strlbRtotdeb, strlbRtotcred, strlbLtotdeb, strlbLtotcred, strlbNtotdeb, strlbNtotcred, strlbPtotdeb, strlbPtotcred, strIOperatore}
         Dim arrArgs As New ArrayList(myArgs)
         ' When the hook reports that it handled the method, its output becomes the result and no
         ' file is written or deleted.
         If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, arrArgs, oOut) Then
            bEsito = CBool(oOut)
            Exit Try
         End If

         ' nVerifica chooses between two V-record layouts. nAnno 2014 with any nMese gives 2013,
         ' nAnno 2013 with nMese 7 gives 2013, and nAnno 2013 with nMese 6 gives 0. The value
         ' decides the model type character, where office and registration number sit in the first
         ' section, whether the operator field is written, and the length of the trailing filler.
         nVerifica = 0
         ' *** Controllo se il modello > 2013
         If nAnno > 2013 Or (nAnno = 2013 And nMese > 6) Then
            nVerifica = 2013
         End If

         ' On False, Exit Try leaves before any file is touched and the result stays False. Row 0
         ' of ndtSoc is read without a count check below, so a True return must come with at least
         ' one company row.
         If Not oCldGest.RitornaDatiPerF24(strDittaCorrente, lDestsedel, nAnno, nMese, lNum, nEntiLoc, nTotAltri, nNumRighe, strDataScadenza, srtData, strCFSosttributo, strFOP, ndtSoc, ndtUniloc) Then
            bEsito = False
            Exit Try
         End If

         ' tb_azpersfg equal to "G" sets bVerSoc. The header code then becomes "14" instead of
         ' "04", the A record takes the company name in place of the personal signer block, and
         ' the M record takes the signer from the strDf24 parameters.
         bVerSoc = IIf(CLN__STD.NTSCStr(ndtSoc.Rows(0).Item("tb_azpersfg")) = "G", True, False)

         ' Upper-cased, then cut or space-padded to 16 characters as the leading identifier of the
         ' A, M and V records.
         strEventoFirmatario = CLN__STD.NTSCStr(ndtSoc.Rows(0).Item("tb_azcodf")).ToUpper
         strIndFirmatario = CLN__STD.NTSCStr(ndtSoc.Rows(0).Item("tb_azemail")).Trim

         ' Se si riesce a cancellare il file precedente ok, altrimenti finisce il trasferimento...
         If IO.File.Exists(strNomeFile) Then
            ' If Kill fails, the exception reaches Catch while sw is still Nothing, so no delete
            ' is attempted there.
            Kill(strNomeFile)
         End If
         ' This StreamWriter constructor writes UTF-8, and every width below counts characters. A
         ' name with accented letters therefore takes more bytes than positions.
         sw = New System.IO.StreamWriter(strNomeFile)

         ' Testata F24: record "A"
         strRecord = "A" & "".PadLeft(14) & "F24A0" & IIf(bVerSoc = False, "04", "14").ToString & Microsoft.VisualBasic.Left(strEventoFirmatario & "".PadLeft(16), 16)

         ' Left(s & spaces, n) pads on the right and truncates to n characters. Right(zeros & s,
         ' n) zero-fills on the left and keeps the last n characters, so postcode "123" becomes
         ' "00123" and a six-character value loses its first character. strCFFirmatario holds the
         ' address column tb_azindir, not a tax code.
         strLocFirmatario = CLN__STD.NTSCStr(ndtSoc.Rows(0).Item("tb_azcitta")).Trim
         strProvFirmatario = CLN__STD.NTSCStr(ndtSoc.Rows(0).Item("tb_azprov")).Trim
         strCFFirmatario = CLN__STD.NTSCStr(ndtSoc.Rows(0).Item("tb_azindir")).Trim
         strCapFirmatario = CLN__STD.NTSCStr(ndtSoc.Rows(0).Item("tb_azcap")).Trim

         ' When lDestsedel is non-zero and a site row exists, the four destination fields replace
         ' the company's. With no site row, the company values set above are kept. These four
         ' values feed both the A and the M records.
         If lDestsedel <> 0 Then
            ' dati di destinazione
            If ndtUniloc.Rows.Count > 0 Then
               strLocFirmatario = CLN__STD.NTSCStr(ndtUniloc.Rows(0).Item("ul_locdest")).Trim
               strProvFirmatario = CLN__STD.NTSCStr(ndtUniloc.Rows(0).Item("ul_prodest")).Trim
               strCFFirmatario = CLN__STD.NTSCStr(ndtUniloc.Rows(0).Item("ul_inddest")).Trim
               strCapFirmatario = CLN__STD.NTSCStr(ndtUniloc.Rows(0).Item("ul_capdest")).Trim
            End If
         End If

         ' The personal layout writes surname 24, name 20, sex as stored, and the birth date as
         ' ddmmyyyy (day 5 and month 3 give "05" and "03", and the year is zero-padded to 4). It
         ' then writes birthplace 40, province 2, the address block, and blank or zero fillers.
         ' The company layout instead zero-fills the date area and writes the company name in 60
         ' characters.
         If bVerSoc = False Then
            ' Dati firmatario
            With ndtSoc.Rows(0)
               strRecord &= Microsoft.VisualBasic.Left(CLN__STD.NTSCStr(.Item("tb_azcognome")).Trim & "".PadLeft(24), 24) & Microsoft.VisualBasic.Left(CLN__STD.NTSCStr(.Item("tb_aznome")).Trim & "".PadLeft(20), 20) & CLN__STD.NTSCStr(.Item("tb_sesso")).ToUpper & Microsoft.VisualBasic.Right("".PadLeft(2, "0"c) & DatePart("d", CLN__STD.NTSCDate(.Item("tb_datnasc"))), 2) & Microsoft.VisualBasic.Right("".PadLeft(2, "0"c) & DatePart("m", CLN__STD.NTSCDate(.Item("tb_datnasc"))), 2) & Microsoft.VisualBasic.Right("".PadLeft(4, "0"c) & DatePart("yyyy", CLN__STD.NTSCDate(.Item("tb_datnasc"))), 4) & Microsoft.VisualBasic.Left(CLN__STD.NTSCStr(.Item("tb_locnasc")).Trim & "".PadLeft(40), 40) & Microsoft.VisualBasic.Left(CLN__STD.NTSCStr(.Item("tb_pronasc")).Trim & "".PadLeft(2), 2) & Microsoft.VisualBasic.Left(strLocFirmatario & "".PadLeft(40), 40) & Microsoft.VisualBasic.Left(strProvFirmatario & "".PadLeft(2), 2) & Microsoft.VisualBasic.Left(strCFFirmatario & "".PadLeft(35), 35) & Microsoft.VisualBasic.Right("".PadLeft(5, "0"c) & strCapFirmatario, 5) & "".PadLeft(137) & "".PadLeft(5, "0"c) & "".PadLeft(77) & "".PadLeft(5, "0"c)
            End With
         Else
            ' dati firmatario vuoti
            strRecord = strRecord & "".PadLeft(45) & "".PadLeft(8, "0"c) & "".PadLeft(119) & "".PadLeft(5, "0"c)
            ' soggetto obbligato
            strRecord &= Microsoft.VisualBasic.Left(CLN__STD.NTSCStr(ndtSoc.Rows(0).Item("tb_azrags1")).Trim & "".PadLeft(60), 60) & "".PadLeft(40) & "".PadLeft(2) & "".PadLeft(35) & "".PadLeft(5, "0"c) & Microsoft.VisualBasic.Left(strLocFirmatario & "".PadLeft(40), 40) & Microsoft.VisualBasic.Left(strProvFirmatario & "".PadLeft(2), 2) & Microsoft.VisualBasic.Left(strCFFirmatario & "".PadLeft(35), 35) & Microsoft.VisualBasic.Right("".PadLeft(5, "0"c) & strCapFirmatario, 5)
         End If

         ' idem anche per il record testata
         strRecord &= IIf(strModalitaDiSpedizione = "A", " ", "E").ToString & "".PadLeft(81) & "001001" & "".PadLeft(100) & "".PadLeft(1270) & "A"       ' alfanum. con spazi
         ' The A record ends with "A" after the delivery flag: a space when
         ' strModalitaDiSpedizione is "A", otherwise "E". The fixed string "001001" and the
         ' fillers are appended the same way in both layouts.
         sw.WriteLine(strRecord)

         ' Sezione dichiarante: record "M"
         strRecord = "M" & Microsoft.VisualBasic.Left(strEventoFirmatario & "".PadLeft(16), 16) & Microsoft.VisualBasic.Right("".PadLeft(8, "0"c) & "1", 8) & "".PadLeft(3) & "".PadLeft(25) & Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Right("".PadLeft(4, "0"c) & nAnno, 4) & Microsoft.VisualBasic.Right("".PadLeft(2, "0"c) & nMese, 2) & Microsoft.VisualBasic.Right("".PadLeft(9, "0"c) & lNum, 9) & "".PadLeft(20), 20) & "".PadLeft(16)
         ' Right(..., 1) keeps only the last digit of nEntiLoc, so 12 is written as "2".
         strRecord &= "".PadLeft(1) & "E" & Microsoft.VisualBasic.Right("".PadLeft(1, "0"c) & nEntiLoc.ToString, 1)

         ' For a company, a "1" flag precedes both the signer's code and the signer's personal
         ' data, all taken from the parameters. For a person, the same area is "0" flags with
         ' blanks and zeros of matching widths.
         If bVerSoc Then
            strRecord &= "1" & Microsoft.VisualBasic.Left(strDf24CF & "".PadLeft(16), 16) & "1" & Microsoft.VisualBasic.Left(strDf24Cognome & "".PadLeft(24), 24) & Microsoft.VisualBasic.Left(strDf24Nome & "".PadLeft(20), 20) & strDf24Sesso & Microsoft.VisualBasic.Right("".PadLeft(2, "0"c) & DatePart("d", CLN__STD.NTSCDate(strDf24DataNascita)), 2) & Microsoft.VisualBasic.Right("".PadLeft(2, "0"c) & DatePart("m", CLN__STD.NTSCDate(strDf24DataNascita)), 2) & Microsoft.VisualBasic.Right("".PadLeft(4, "0"c) & DatePart("yyyy", CLN__STD.NTSCDate(strDf24DataNascita)), 4) & Microsoft.VisualBasic.Left(strDf24ComuneNascita & "".PadLeft(40), 40) & Microsoft.VisualBasic.Left(strDf24ProvinciaNascita & "".PadLeft(2), 2) & Microsoft.VisualBasic.Left(strDf24ComuneResidenza & "".PadLeft(40), 40) & Microsoft.VisualBasic.Left(strDf24ProvinciaResidenza & "".PadLeft(2), 2) & Microsoft.VisualBasic.Right("".PadLeft(5, "0"c) & strDf24CapResidenza, 5) & Microsoft.VisualBasic.Left(strDf24IndirizzoResidenza & "".PadLeft(35), 35)
         Else
            ' X(1)="0" + X(16)=spazi + X(1)="0" + X(45)=spazi + X(8)=0 + X(84)=spazi + X(5)=0 + X(35)=spazi
            strRecord = strRecord & "0" & "".PadLeft(16) & "0" & "".PadLeft(45) & "".PadLeft(8, "0"c) & "".PadLeft(84) & "".PadLeft(5, "0"c) & "".PadLeft(35)
         End If

         ' Estrazione telefono dichiarante
         strNumTel = ""
         ' Only the characters that IsNumeric accepts one at a time are kept, so "0471 1234"
         ' becomes "04711234". The result is truncated to 12 characters below.
         If CLN__STD.NTSCStr(ndtSoc.Rows(0).Item("tb_aztelef")).Trim.Length <> 0 Then
            For i = 0 To CLN__STD.NTSCStr(ndtSoc.Rows(0).Item("tb_aztelef")).Trim.Length - 1
               If IsNumeric(CLN__STD.NTSCStr(ndtSoc.Rows(0).Item("tb_aztelef")).Trim.Substring(i, 1)) Then
                  strNumTel = strNumTel & CLN__STD.NTSCStr(ndtSoc.Rows(0).Item("tb_aztelef")).Trim.Substring(i, 1)
               End If
            Next
         End If
         ' The M record orders the address block differently from the A record: city 40, province
         ' 2, postcode 5, address 35, phone 12, then 56 spaces.
         strRecord = strRecord & Microsoft.VisualBasic.Left(strLocFirmatario & "".PadLeft(40), 40) & Microsoft.VisualBasic.Left(strProvFirmatario & "".PadLeft(2), 2) & Microsoft.VisualBasic.Right("".PadLeft(5, "0"c) & strCapFirmatario, 5) & Microsoft.VisualBasic.Left(strCFFirmatario & "".PadLeft(35), 35) & Microsoft.VisualBasic.Left(strNumTel & "".PadLeft(12), 12) & "".PadLeft(56)

         ' The second personal block puts the date before the sex and cuts the birthplace to 25
         ' characters, unlike the A record. For a company, blanks and zeros are written instead,
         ' then the company name truncated to 55.
         If bVerSoc = False Then
            With ndtSoc.Rows(0)
               strRecord = strRecord & Microsoft.VisualBasic.Left(CLN__STD.NTSCStr(.Item("tb_azcognome")).Trim & "".PadLeft(24), 24) & Microsoft.VisualBasic.Left(CLN__STD.NTSCStr(.Item("tb_aznome")).Trim & "".PadLeft(20), 20) & Microsoft.VisualBasic.Right("".PadLeft(2, "0"c) & DatePart("d", CLN__STD.NTSCDate(.Item("tb_datnasc"))), 2) & Microsoft.VisualBasic.Right("".PadLeft(2, "0"c) & DatePart("m", CLN__STD.NTSCDate(.Item("tb_datnasc"))), 2) & Microsoft.VisualBasic.Right("".PadLeft(4, "0"c) & DatePart("yyyy", CLN__STD.NTSCDate(.Item("tb_datnasc"))), 4) & CLN__STD.NTSCStr(.Item("tb_sesso")).ToUpper & Microsoft.VisualBasic.Left(CLN__STD.NTSCStr(.Item("tb_locnasc")).Trim & "".PadLeft(25), 25) & Microsoft.VisualBasic.Left(CLN__STD.NTSCStr(.Item("tb_pronasc")).Trim & "".PadLeft(2), 2) & "".PadLeft(55)
            End With
         Else
            strRecord = strRecord & "".PadLeft(44) & "".PadLeft(8, "0"c) & "".PadLeft(28) & Microsoft.VisualBasic.Left(CLN__STD.NTSCStr(ndtSoc.Rows(0).Item("tb_azrags1")).Trim & "".PadLeft(55), 55)
         End If

         ' Codice Fiscale del sostituto
         strRecord = strRecord & Microsoft.VisualBasic.Left(strFOP & "".PadLeft(2), 2) & Microsoft.VisualBasic.Left(strCFSosttributo & "".PadLeft(16), 16) & "".PadLeft(1218) & Microsoft.VisualBasic.Left(strIndFirmatario & "".PadLeft(60), 60)

         ' The sign of strlbTotale is dropped; only the absolute amount is written in the M
         ' record.
         If CLN__STD.NTSCDec(strlbTotale) < 0 Then
            strImporto = (CLN__STD.NTSCDec(strlbTotale) * -1).ToString
         Else
            strImporto = CLN__STD.NTSCDec(strlbTotale).ToString
         End If

         ' The formatted amount is rewritten with "." for grouping and "," for decimals whatever
         ' the thread culture. The two placeholders stop the two swaps from colliding. Under a
         ' culture using "," and ".", "1,234.50" becomes "1m234d50" and then "1.234,50". Only the
         ' culture's currency separators are replaced.
         strImporto = CLN__STD.NTSCDec(strImporto).ToString(oApp.FormatImporti)
         strImporto = Replace(strImporto, (Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyGroupSeparator), "m")
         strImporto = Replace(strImporto, (Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.CurrencyDecimalSeparator), "d")
         strImporto = Replace(strImporto, "m", ".")
         strImporto = Replace(strImporto, "d", ",")


         ' The amount is left-aligned in 15 characters, e.g. "1.234,50" plus seven spaces. srtData
         ' follows as dd-mm-yyyy with hyphens, and "A" closes the record.
         strRecord = strRecord & "EURO" & Microsoft.VisualBasic.Left(strImporto & "".PadLeft(15), 15) & Microsoft.VisualBasic.Right("".PadLeft(2, "0"c) & DatePart("d", CLN__STD.NTSCDate(srtData)), 2) & "-" & Microsoft.VisualBasic.Right("".PadLeft(2, "0"c) & DatePart("m", CLN__STD.NTSCDate(srtData)), 2) & "-" & Microsoft.VisualBasic.Right("".PadLeft(4, "0"c) & DatePart("yyyy", CLN__STD.NTSCDate(srtData)), 4) & "A"
         sw.WriteLine(strRecord)

         ' These tables are not read again after the M record. The Finally block clears and
         ' disposes them once more.
         ndtSoc.Clear()
         ndtSoc.Dispose()
         ndtUniloc.Clear()
         ndtUniloc.Dispose()

         ' TESTA MOVIMENTI
         strRecord = "V" & Microsoft.VisualBasic.Left(strEventoFirmatario & "".PadLeft(16), 16) & Microsoft.VisualBasic.Right("".PadLeft(8, "0"c) & "1", 8) & "".PadLeft(64)
         ' The V record starts with the identifier, an eight-digit count of 1 and 64 spaces. The
         ' model type character is then "A" for the newer layout or "3" for the older.
         If nVerifica = 2013 Then
            ' Tp_modello=A
            strRecord = strRecord & "A"
         Else
            ' Tp_modello=3
            strRecord = strRecord & "3"
         End If

         ' The first section has six slots. nSaltoSez becomes six minus the rows read, so two rows
         ' leave four slots to pad. With more than six rows it goes negative: the padding loop is
         ' skipped and the record grows beyond its usual length.
         nSaltoSez = 6
         If oCldGest.ApriMovf24(strDittaCorrente, nAnno, nMese, lNum, "E", ndtFP) Then

            nSaltoSez -= ndtFP.Rows.Count

            For i = 0 To ndtFP.Rows.Count - 1

               With ndtFP.Rows(i)
                  ' The amount goes into the debit field when positive and the credit field when
                  ' negative, in whole cents truncated by Int: 12.345 gives 1234, and -7.5 gives
                  ' 750 as a credit. IIf evaluates both branches and returns Object, so the string
                  ' "0" is converted by Int.
                  strEUR = Int(IIf((CLN__STD.NTSCDec(.Item("mf_importo")) > 0), (CLN__STD.NTSCDec(.Item("mf_importo")) * 100), "0")).ToString
                  strImportoDB = Int(IIf((CLN__STD.NTSCDec(.Item("mf_importo")) < 0), (CLN__STD.NTSCDec(.Item("mf_importo")) * -1) * 100, "0")).ToString

                  ' strNumTel is reused here to hold the four-digit year taken from the date built
                  ' from mf_annorif.
                  strNumTel = CLN__STD.NTSCDate((CLN__STD.IntSetDate("01/01/" & .Item("mf_annorif").ToString))).Year.ToString

                  ' In the newer layout, office (3) and registration number (11) are written once,
                  ' before the first row only. Each row then holds tribute code 4, 16 spaces,
                  ' instalment 4, year 4, debit 15 and credit 15. The older layout repeats office
                  ' and registration number inside every row.
                  If nVerifica = 2013 Then
                     ' mod. 2013
                     If i = 0 Then strRecord = strRecord & (Left(CLN__STD.NTSCStr(.Item("mf_ufficio")).Trim & "".PadLeft(3), 3)) & (Right("".PadLeft(11, "0"c) & CLN__STD.NTSCStr(.Item("mf_matr")).Trim, 11))

                     strRecord = strRecord & (Left(CLN__STD.NTSCStr(.Item("mf_codtrib")) & "".PadLeft(4), 4)) & "".PadLeft(16) & (Left(CLN__STD.NTSCStr(.Item("mf_rate")) & "".PadLeft(4), 4)) & (Right("".PadLeft(4, "0"c) & strNumTel, 4)) & (Right("".PadLeft(15, "0"c) & strEUR, 15)) & (Right("".PadLeft(15, "0"c) & strImportoDB, 15))
                  Else
                     strRecord = strRecord & (Left(CLN__STD.NTSCStr(.Item("mf_codtrib")) & "".PadLeft(4), 4)) & (Left(CLN__STD.NTSCStr(.Item("mf_rate")) & "".PadLeft(4), 4)) & (Right("".PadLeft(4, "0"c) & strNumTel, 4)) & (Left(CLN__STD.NTSCStr(.Item("mf_ufficio")).Trim & "".PadLeft(3), 3)) & Right("".PadLeft(11, "0"c) & CLN__STD.NTSCStr(.Item("mf_matr")).Trim, 11) & (Right("".PadLeft(15, "0"c) & strEUR, 15)) & (Right("".PadLeft(15, "0"c) & strImportoDB, 15))
                  End If
               End With
            Next

            ndtFP.Clear()
            ndtFP.Dispose()
         End If

         ' Sez. a "6"
         If nSaltoSez > 0 Then

            ' Each unused slot gets blank text fields and zeroed numeric fields of the same total
            ' width as a filled row in the active layout.
            For i = 1 To nSaltoSez
               If nVerifica = 2013 Then
                  ' When no rows were written (all six slots empty), the once-only office and
                  ' registration placeholder is emitted before the first blank slot, so the
                  ' offsets match the case with rows.
                  If nSaltoSez = 6 And i = 1 Then
                     strRecord = strRecord & ("   ") & "".PadLeft(11, "0"c)
                  End If
                  strRecord = strRecord & "".PadLeft(24) & "".PadLeft(34, "0"c)
               Else
                  strRecord = strRecord & "".PadLeft(8) & "".PadLeft(4, "0"c) & "".PadLeft(3) & "".PadLeft(41, "0"c)
               End If
            Next
         End If

         ' RIGA "D" per Erario
         If nSaltoSez = 6 Then
            ' A section with no rows gets a blank sign flag. Otherwise the flag is "N" when
            ' credits exceed debits and "P" when they do not, equal totals included.
            strSoggV = "".PadLeft(1)
         Else
            If CLN__STD.NTSCDec(strlbEtotcred) > CLN__STD.NTSCDec(strlbEtotdeb) Then
               strSoggV = "N"
            Else
               strSoggV = "P"
            End If
         End If

         strEUR = "0"
         strImportoDB = "0"
         ' Totals are written in whole cents, truncated. A zero or negative total leaves its field
         ' at "0", which is zero-filled to 15.
         If CLN__STD.NTSCDec(strlbEtotdeb) > 0 Then strEUR = Int(CLN__STD.NTSCDec(strlbEtotdeb) * 100).ToString
         If CLN__STD.NTSCDec(strlbEtotcred) > 0 Then strImportoDB = Int(CLN__STD.NTSCDec(strlbEtotcred) * 100).ToString

         ' The balance is written as an absolute value. Credits 100 and debits 250 give -150,
         ' written as 15000 with flag "P". Credits 250 and debits 100 give 15000 with flag "N".
         If CLN__STD.NTSCDec(strlbEtotcred) - CLN__STD.NTSCDec(strlbEtotdeb) > 0 Then
            strImporto = Int((CLN__STD.NTSCDec(strlbEtotcred) - CLN__STD.NTSCDec(strlbEtotdeb)) * 100).ToString
         Else
            strImporto = Int(((CLN__STD.NTSCDec(strlbEtotcred) - CLN__STD.NTSCDec(strlbEtotdeb)) * 100) * -1).ToString
         End If

         strRecord = strRecord & (Right("".PadLeft(15, "0"c) & strEUR, 15)) & (Right("".PadLeft(15, "0"c) & strImportoDB, 15)) & strSoggV & (Right("".PadLeft(15, "0"c) & strImporto, 15))


         ' INPS 
         nSaltoSez = 4
         ' The second section (code "I") has four slots and pads the same way. Rows are not
         ' limited to four.
         If oCldGest.ApriMovf24(strDittaCorrente, nAnno, nMese, lNum, "I", ndtFP) Then

            nSaltoSez -= ndtFP.Rows.Count

            For i = 0 To ndtFP.Rows.Count - 1
               With ndtFP.Rows(i)
                  strEUR = "0"
                  strImportoDB = "0"
                  If CLN__STD.NTSCDec(.Item("mf_importo")) > 0 Then
                     strEUR = Int(CLN__STD.NTSCDec(.Item("mf_importo")) * 100).ToString
                  Else
                     strImportoDB = Int((CLN__STD.NTSCDec(.Item("mf_importo")) * -1) * 100).ToString
                  End If
                  ' Each row holds office 4 (zero-filled), tribute code 4, registration number 17,
                  ' period start 6, period end 6, debit 15 and credit 15. A zero amount falls into
                  ' the credit branch and writes zero there.
                  strRecord = strRecord & (Right("".PadLeft(4, "0"c) & CLN__STD.NTSCStr(ndtFP.Rows(i).Item("mf_sede")), 4)) & (Left(CLN__STD.NTSCStr(ndtFP.Rows(i).Item("mf_codtrib")) & "".PadLeft(4), 4)) & (Left(CLN__STD.NTSCStr(ndtFP.Rows(i).Item("mf_matr")) & "".PadLeft(17), 17)) & (Right("".PadLeft(6, "0"c) & CLN__STD.NTSCStr(ndtFP.Rows(i).Item("mf_periododa")), 6)) & (Right("".PadLeft(6, "0"c) & CLN__STD.NTSCStr(ndtFP.Rows(i).Item("mf_periodoa")), 6)) & (Right("".PadLeft(15, "0"c) & strEUR, 15)) & (Right("".PadLeft(15, "0"c) & strImportoDB, 15))
               End With
            Next

            ndtFP.Clear()
            ndtFP.Dispose()
         End If
         If nSaltoSez > 0 Then
            For i = 1 To nSaltoSez
               ' A blank slot here is 4 zeros, 21 spaces and 42 zeros, which is the same 67
               ' characters as a filled row.
               strRecord = strRecord & "".PadLeft(4, "0"c) & "".PadLeft(21) & "".PadLeft(42, "0"c)
            Next
         End If


         ' RIGA "D" per INPS
         If nSaltoSez = 4 Then
            strSoggV = "".PadLeft(1)
         Else
            If CLN__STD.NTSCDec(strlbItotcred) > CLN__STD.NTSCDec(strlbItotdeb) Then
               strSoggV = "N"
            Else
               strSoggV = "P"
            End If
         End If

         strEUR = "0"
         strImportoDB = "0"
         If CLN__STD.NTSCDec(strlbItotdeb) > 0 Then strEUR = Int(CLN__STD.NTSCDec(strlbItotdeb) * 100).ToString
         If CLN__STD.NTSCDec(strlbItotcred) > 0 Then strImportoDB = Int(CLN__STD.NTSCDec(strlbItotcred) * 100).ToString

         If CLN__STD.NTSCDec(strlbItotcred) - CLN__STD.NTSCDec(strlbItotdeb) > 0 Then
            strImporto = Int((CLN__STD.NTSCDec(strlbItotcred) - CLN__STD.NTSCDec(strlbItotdeb)) * 100).ToString
         Else
            strImporto = Int(((CLN__STD.NTSCDec(strlbItotcred) - CLN__STD.NTSCDec(strlbItotdeb)) * 100) * -1).ToString
         End If

         strRecord = strRecord & (Right("".PadLeft(15, "0"c) & strEUR, 15)) & (Right("".PadLeft(15, "0"c) & strImportoDB, 15)) & strSoggV & (Right("".PadLeft(15, "0"c) & strImporto, 15))

         ' IRPEF
         nSaltoSez = 4
         ' The third section (code "R") has four slots of 44 characters: entity code 2, tribute
         ' code 4, instalment 4, year 4, debit 15 and credit 15.
         If oCldGest.ApriMovf24(strDittaCorrente, nAnno, nMese, lNum, "R", ndtFP) Then

            nSaltoSez -= ndtFP.Rows.Count

            For i = 0 To ndtFP.Rows.Count - 1
               With ndtFP.Rows(i)
                  strEUR = "0"
                  strImportoDB = "0"
                  If CLN__STD.NTSCDec(.Item("mf_importo")) > 0 Then
                     strEUR = Int(CLN__STD.NTSCDec(.Item("mf_importo")) * 100).ToString
                  Else
                     strImportoDB = Int((CLN__STD.NTSCDec(.Item("mf_importo")) * -1) * 100).ToString
                  End If
                  ' The year is again taken from mf_annorif through a date built from "01/01/" and
                  ' padded to four digits.
                  strNumTel = CLN__STD.NTSCDate((CLN__STD.IntSetDate("01/01/" & CLN__STD.NTSCStr(ndtFP.Rows(i).Item("mf_annorif"))))).Year.ToString
                  strRecord = strRecord & (Right("".PadLeft(2, "0"c) & CLN__STD.NTSCStr(ndtFP.Rows(i).Item("mf_ente")), 2)) & (Left(CLN__STD.NTSCStr(ndtFP.Rows(i).Item("mf_codtrib")) & "".PadLeft(4), 4)) & (Left(CLN__STD.NTSCStr(ndtFP.Rows(i).Item("mf_rate")) & "".PadLeft(4), 4)) & (Right("".PadLeft(4, "0"c) & strNumTel, 4)) & (Right("".PadLeft(15, "0"c) & strEUR, 15)) & (Right("".PadLeft(15, "0"c) & strImportoDB, 15))

               End With
            Next

            ndtFP.Clear()
            ndtFP.Dispose()

         End If
         If nSaltoSez > 0 Then
            For i = 1 To nSaltoSez
               strRecord = strRecord & "".PadLeft(2, "0"c) & "".PadLeft(8) & "".PadLeft(34, "0"c)
            Next
         End If

         ' RIGA "D" per IRPEF
         If nSaltoSez = 4 Then
            strSoggV = "".PadLeft(1)
         Else
            If CLN__STD.NTSCDec(strlbRtotcred) > CLN__STD.NTSCDec(strlbRtotdeb) Then
               strSoggV = "N"
            Else
               strSoggV = "P"
            End If
         End If

         strEUR = "0"
         strImportoDB = "0"
         If CLN__STD.NTSCDec(strlbRtotdeb) > 0 Then strEUR = Int(CLN__STD.NTSCDec(strlbRtotdeb) * 100).ToString
         If CLN__STD.NTSCDec(strlbRtotcred) > 0 Then strImportoDB = Int(CLN__STD.NTSCDec(strlbRtotcred) * 100).ToString

         If CLN__STD.NTSCDec(strlbRtotcred) - CLN__STD.NTSCDec(strlbRtotdeb) > 0 Then
            strImporto = Int((CLN__STD.NTSCDec(strlbRtotcred) - CLN__STD.NTSCDec(strlbRtotdeb)) * 100).ToString
         Else
            strImporto = Int(((CLN__STD.NTSCDec(strlbRtotcred) - CLN__STD.NTSCDec(strlbRtotdeb)) * 100) * -1).ToString
         End If
         strRecord = strRecord & (Right("".PadLeft(15, "0"c) & strEUR, 15)) & (Right("".PadLeft(15, "0"c) & strImportoDB, 15)) & strSoggV & (Right("".PadLeft(15, "0"c) & strImporto, 15))


         ' Only the newer layout inserts the operator field after the third section. PadRight
         ' never truncates, so an operator string longer than 18 characters shifts every later
         ' field.
         If nVerifica = 2013 Then
            strRecord = strRecord & strIOperatore.PadRight(18)
         End If


         ' Regioni 
         nSaltoSez = 4
         ' The fourth section (code "L") has four slots. Each row carries the entity code, four
         ' flags, a property count and a detraction amount before the usual tribute fields.
         If oCldGest.ApriMovf24(strDittaCorrente, nAnno, nMese, lNum, "L", ndtFP) Then

            nSaltoSez -= ndtFP.Rows.Count

            For i = 0 To ndtFP.Rows.Count - 1
               With ndtFP.Rows(i)
                  strEUR = "0"
                  strImportoDB = "0"
                  If CLN__STD.NTSCDec(.Item("mf_importo")) > 0 Then
                     strEUR = Int(CLN__STD.NTSCDec(.Item("mf_importo")) * 100).ToString
                  Else
                     strImportoDB = Int((CLN__STD.NTSCDec(.Item("mf_importo")) * -1) * 100).ToString
                  End If
                  strImporto = "0"
                  ' mf_detrici is written only for the first row in cents; later rows carry zero
                  ' in that field.
                  If i = 0 Then strImporto = Int(CLN__STD.NTSCDec(ndtFP.Rows(i).Item("mf_detrici")) * 100).ToString

                  strNumTel = CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/" & CLN__STD.NTSCStr(ndtFP.Rows(i).Item("mf_annorif")))).Year.ToString

                  ' Each of the four flag columns becomes "1" only when it is exactly "S",
                  ' otherwise "0". mf_iciimm is zero-filled to 3 characters.
                  strRecord = strRecord & (Left(CLN__STD.NTSCStr(.Item("mf_ente")) & "".PadLeft(4), 4)) & (IIf(CLN__STD.NTSCStr(.Item("mf_icirav")) = "S", "1", "0").ToString) & (IIf(CLN__STD.NTSCStr(.Item("mf_icivar")) = "S", "1", "0").ToString) & (IIf(CLN__STD.NTSCStr(.Item("mf_iciacc")) = "S", "1", "0").ToString) & (IIf(CLN__STD.NTSCStr(.Item("mf_icisald")) = "S", "1", "0").ToString) & (Right("".PadLeft(3, "0"c) & CLN__STD.NTSCStr(.Item("mf_iciimm")), 3)) & (Right("".PadLeft(15, "0"c) & strImporto, 15)) & (Left(CLN__STD.NTSCStr(.Item("mf_codtrib")) & "".PadLeft(4), 4)) & (Left(CLN__STD.NTSCStr(.Item("mf_rate")) & "".PadLeft(4), 4)) & (Right("".PadLeft(4, "0"c) & strNumTel, 4)) & (Right("".PadLeft(15, "0"c) & strEUR, 15)) & (Right("".PadLeft(15, "0"c) & strImportoDB, 15))

               End With
            Next

            ndtFP.Clear()
            ndtFP.Dispose()

         End If
         If nSaltoSez > 0 Then
            For i = 1 To nSaltoSez
               strRecord = strRecord & "".PadLeft(4) & "".PadLeft(22, "0"c) & "".PadLeft(8) & "".PadLeft(34, "0"c)
            Next
         End If

         ' RIGA "D" per Regioni
         If nSaltoSez = 4 Then
            strSoggV = "".PadLeft(1)
         Else
            If CLN__STD.NTSCDec(strlbLtotcred) > CLN__STD.NTSCDec(strlbLtotdeb) Then
               strSoggV = "N"
            Else
               strSoggV = "P"
            End If
         End If

         strEUR = "0"
         strImportoDB = "0"
         If CLN__STD.NTSCDec(strlbLtotdeb) > 0 Then strEUR = Int(CLN__STD.NTSCDec(strlbLtotdeb) * 100).ToString
         If CLN__STD.NTSCDec(strlbLtotcred) > 0 Then strImportoDB = Int(CLN__STD.NTSCDec(strlbLtotcred) * 100).ToString

         If CLN__STD.NTSCDec(strlbLtotcred) - CLN__STD.NTSCDec(strlbLtotdeb) > 0 Then
            strImporto = Int((CLN__STD.NTSCDec(strlbLtotcred) - CLN__STD.NTSCDec(strlbLtotdeb)) * 100).ToString
         Else
            strImporto = Int(((CLN__STD.NTSCDec(strlbLtotcred) - CLN__STD.NTSCDec(strlbLtotdeb)) * 100) * -1).ToString
         End If

         strRecord = strRecord & (Right("".PadLeft(15, "0"c) & strEUR, 15)) & (Right("".PadLeft(15, "0"c) & strImportoDB, 15)) & strSoggV & (Right("".PadLeft(15, "0"c) & strImporto, 15))


         ' INAIL 
         nSaltoSez = 3
         ' The fifth section (code "N") has three slots: office 5, registration number 8, control
         ' code 2, reference number 6, cause 1, debit 15 and credit 15.
         If oCldGest.ApriMovf24(strDittaCorrente, nAnno, nMese, lNum, "N", ndtFP) Then
            nSaltoSez -= ndtFP.Rows.Count
            For i = 0 To ndtFP.Rows.Count - 1
               With ndtFP.Rows(i)
                  strEUR = "0"
                  strImportoDB = "0"
                  If CLN__STD.NTSCDec(.Item("mf_importo")) > 0 Then
                     strEUR = Int(CLN__STD.NTSCDec(.Item("mf_importo")) * 100).ToString
                  Else
                     strImportoDB = Int((CLN__STD.NTSCDec(.Item("mf_importo")) * -1) * 100).ToString
                  End If
                  strRecord = strRecord & (Right("".PadLeft(5, "0"c) & CLN__STD.NTSCStr(ndtFP.Rows(i).Item("mf_sede")), 5)) & (Right("".PadLeft(8, "0"c) & CLN__STD.NTSCStr(ndtFP.Rows(i).Item("mf_matr")), 8)) & (Right("".PadLeft(2, "0"c) & CLN__STD.NTSCStr(ndtFP.Rows(i).Item("mf_inailcc")), 2)) & (Right("".PadLeft(6, "0"c) & CLN__STD.NTSCStr(ndtFP.Rows(i).Item("mf_inailnum")), 6)) & (Left(CLN__STD.NTSCStr(ndtFP.Rows(i).Item("mf_inailcaus")) & "".PadLeft(1), 1)) & (Right("".PadLeft(15, "0"c) & strEUR, 15)) & (Right("".PadLeft(15, "0"c) & strImportoDB, 15))

               End With
            Next

            ndtFP.Clear()
            ndtFP.Dispose()

         End If
         If nSaltoSez > 0 Then
            For i = 1 To nSaltoSez
               ' A blank slot is 21 zeros, a space for the cause and 30 zeros, the same 52
               ' characters as a filled row.
               strRecord = strRecord & "".PadLeft(21, "0"c) & "".PadLeft(1) & "".PadLeft(30, "0"c)
            Next
         End If
         ' RIGA "D" per Inail
         If nSaltoSez = 3 Then
            strSoggV = "".PadLeft(1)
         Else
            If CLN__STD.NTSCDec(strlbNtotcred) > CLN__STD.NTSCDec(strlbNtotdeb) Then
               strSoggV = "N"
            Else
               strSoggV = "P"
            End If
         End If

         strEUR = "0"
         strImportoDB = "0"
         If CLN__STD.NTSCDec(strlbNtotdeb) > 0 Then strEUR = Int(CLN__STD.NTSCDec(strlbNtotdeb) * 100).ToString
         If CLN__STD.NTSCDec(strlbNtotcred) > 0 Then strImportoDB = Int(CLN__STD.NTSCDec(strlbNtotcred) * 100).ToString

         If CLN__STD.NTSCDec(strlbNtotcred) - CLN__STD.NTSCDec(strlbNtotdeb) > 0 Then
            strImporto = Int((CLN__STD.NTSCDec(strlbNtotcred) - CLN__STD.NTSCDec(strlbNtotdeb)) * 100).ToString
         Else
            strImporto = Int(((CLN__STD.NTSCDec(strlbNtotcred) - CLN__STD.NTSCDec(strlbNtotdeb)) * 100) * -1).ToString
         End If

         strRecord = strRecord & (Right("".PadLeft(15, "0"c) & strEUR, 15)) & (Right("".PadLeft(15, "0"c) & strImportoDB, 15)) & strSoggV & (Right("".PadLeft(15, "0"c) & strImporto, 15))


         ' GESTIONE RIGHE "P" (altri enti previdenziali)
         nSaltoSez = 2
         ' The sixth section (code "P") has two slots. The entity code of the first row is written
         ' once, before all rows, so every row of this section is written under that single code.
         If oCldGest.ApriMovf24(strDittaCorrente, nAnno, nMese, lNum, "P", ndtFP) Then
            nSaltoSez -= ndtFP.Rows.Count

            strRecord = strRecord & (Right("".PadLeft(4, "0"c) & CLN__STD.NTSCStr(ndtFP.Rows(0).Item("mf_ente")), 4)) ' 1-4

            For i = 0 To ndtFP.Rows.Count - 1
               With ndtFP.Rows(i)
                  strEUR = "0"
                  strImportoDB = "0"
                  If CLN__STD.NTSCDec(.Item("mf_importo")) > 0 Then
                     strEUR = Int(CLN__STD.NTSCDec(.Item("mf_importo")) * 100).ToString
                  Else
                     strImportoDB = Int((CLN__STD.NTSCDec(.Item("mf_importo")) * -1) * 100).ToString
                  End If
                  strRecord = strRecord & (Left(CLN__STD.NTSCStr(ndtFP.Rows(i).Item("mf_sede")) & "".PadLeft(5), 5)) & (Left(CLN__STD.NTSCStr(ndtFP.Rows(i).Item("mf_codtrib")) & "".PadLeft(4), 4)) & (Left(CLN__STD.NTSCStr(ndtFP.Rows(i).Item("mf_matr")) & "".PadLeft(9), 9)) & (Right("".PadLeft(6, "0"c) & CLN__STD.NTSCStr(ndtFP.Rows(i).Item("mf_periododa")), 6)) & (Right("".PadLeft(6, "0"c) & CLN__STD.NTSCStr(ndtFP.Rows(i).Item("mf_periodoa")), 6)) & (Right("".PadLeft(15, "0"c) & strEUR, 15)) & (Right("".PadLeft(15, "0"c) & strImportoDB, 15))

               End With
            Next

            ndtFP.Clear()
            ndtFP.Dispose()

         End If

         'codice ente fisso 4
         If nSaltoSez = 2 Then strRecord = strRecord & "".PadLeft(4, "0"c)

         ' When no rows were read, four zeros stand in for the entity code, followed by two blank
         ' slots of 60 characters each.
         If nSaltoSez > 0 Then
            For i = 1 To nSaltoSez
               strRecord = strRecord & "".PadLeft(9) & "".PadLeft(51, "0"c)
            Next
         End If

         ' RIGA "D" per Altro INPS
         If nSaltoSez = 2 Then
            strSoggV = "".PadLeft(1)
         Else
            If CLN__STD.NTSCDec(strlbPtotcred) > CLN__STD.NTSCDec(strlbPtotdeb) Then
               strSoggV = "N"
            Else
               strSoggV = "P"
            End If
         End If

         strEUR = "0"
         strImportoDB = "0"
         If CLN__STD.NTSCDec(strlbPtotdeb) > 0 Then strEUR = Int(CLN__STD.NTSCDec(strlbPtotdeb) * 100).ToString
         If CLN__STD.NTSCDec(strlbPtotcred) > 0 Then strImportoDB = Int(CLN__STD.NTSCDec(strlbPtotcred) * 100).ToString

         If CLN__STD.NTSCDec(strlbPtotcred) - CLN__STD.NTSCDec(strlbPtotdeb) > 0 Then
            strImporto = Int((CLN__STD.NTSCDec(strlbPtotcred) - CLN__STD.NTSCDec(strlbPtotdeb)) * 100).ToString
         Else
            strImporto = Int(((CLN__STD.NTSCDec(strlbPtotcred) - CLN__STD.NTSCDec(strlbPtotdeb)) * 100) * -1).ToString
         End If

         strRecord = strRecord & (Right("".PadLeft(15, "0"c) & strEUR, 15)) & (Right("".PadLeft(15, "0"c) & strImportoDB, 15)) & strSoggV & (Right("".PadLeft(15, "0"c) & strImporto, 15))

         ' The trailing filler is 50 spaces in the newer layout and 94 in the older one; the older
         ' layout has no 18-character operator field.
         If nVerifica = 2013 Then
            ' Descrizione Altri tributi
            strRecord = strRecord & "".PadLeft(50)
         Else
            strRecord = strRecord & "".PadLeft(94)
         End If

         ' SALDO
         strImporto = oCldGest.SaldoMovf24(strDittaCorrente, nAnno, nMese, lNum).ToString

         ' The balance from SaldoMovf24 is written in absolute whole cents, so -87.6 gives 8760
         ' and the sign is not recorded.
         If CLN__STD.NTSCDec(strImporto) >= 0 Then
            strImporto = Int(CLN__STD.NTSCDec(strImporto) * 100).ToString
         Else
            strImporto = Int((CLN__STD.NTSCDec(strImporto) * 100) * -1).ToString
         End If
         strRecord = strRecord & (Right("".PadLeft(15, "0"c) & strImporto, 15))

         ' Data del versamento
         strRecord = strRecord & (Right("".PadLeft(2, "0"c) & DatePart("d", CLN__STD.NTSCDate(stredDatscad)), 2) & Microsoft.VisualBasic.Right("".PadLeft(2, "0"c) & DatePart("m", CLN__STD.NTSCDate(stredDatscad)), 2) & Right("".PadLeft(4, "0"c) & DatePart("yyyy", CLN__STD.NTSCDate(stredDatscad)), 4)) & "".PadLeft(82) & "A"
         ' The payment date is written from stredDatscad as ddmmyyyy without separators, followed
         ' by 82 spaces and the "A" terminator. The whole V record goes out as a single line.
         sw.WriteLine(strRecord)

         ' record di chiusura
         strRecord = "Z" & "".PadLeft(14) & Right("".PadLeft(9, "0"c) & "1", 9) & Right("".PadLeft(9, "0"c) & "1", 9)
         ' The Z record always carries the same two nine-digit counts of 1, whatever was written,
         ' then 1864 spaces and "A".
         strRecord = strRecord & "".PadLeft(1864) & "A"
         sw.WriteLine(strRecord)

         ' On success the writer is flushed and closed here, just before the result is set to
         ' True; on error it is closed in Catch and the partial file is removed.
         sw.Flush()
         sw.Close()

         bEsito = True


      Catch ex As Exception
         ' Closing the writer and deleting the file are wrapped in their own Try, so a failure
         ' there does not replace the original error.
         If sw IsNot Nothing Then
            Try
               sw.Close()
               IO.File.Delete(strNomeFile)
            Catch
            End Try
         End If
         ' Depending on GestErrorCallThrow, the error is either rethrown as NTSException or raised
         ' as a remote event. In the second case the method returns False.
         If GestErrorCallThrow() Then
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
         Else
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
         End If
      Finally

         ' Runs on every exit path, including the early exits and the hook. The tables may already
         ' have been disposed in the body, and they are cleared and disposed again here.
         ndtSoc.Clear()
         ndtSoc.Dispose()
         ndtUniloc.Clear()
         ndtUniloc.Dispose()
         ndtFP.Clear()
         ndtFP.Dispose()

      End Try
      ' True only after the Z record was written and the writer closed, or when the custom hook
      ' returned True.
      Return bEsito
   End Function

End Class
