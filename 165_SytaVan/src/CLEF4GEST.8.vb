' Builds the text for one fixed-width field of a PDF form from the many header, section and
' payment arguments, choosing the field by the code in strBook. The whole argument list is first
' offered to CheckInvokeCustomFunction. Only when that call declines does the built-in Select Case
' run: it picks a value, formats it with NTSCDec, PdfFromatNumber, PdfFromatDateDAA or
' AddSpaceSep, and chooses left, centred or right alignment. The second character of the code is a
' row digit that indexes the per-row arrays of each section. The result is padded or cut to
' exactly nLen characters, and any exception goes to GestError, then is either rethrown or raised
' as a remote event.
Imports System.Reflection
Imports SytaVan.CLN__STD

Partial Public Class CLEF4GEST
    Inherits CLE__BASN

#Region "Partial Function"

    ''' <summary>
    ''' Returns the string for one form field of width nLen. strBook is expected to be a
    ''' four-character code such as "E31-": a section letter, a row digit, a column digit and a
    ''' dash. A code that matches no Case gives nLen spaces. Array arguments hold one element per
    ''' printed row, so each must be long enough for the highest row requested; otherwise the index
    ''' error ends in the Catch block.
    ''' </summary>
    Public Overridable Function PdfSostituisciTesto(ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer, _
                                                    ByVal stredBanc1 As String, _
                                                    ByVal stredBanc2 As String, ByVal bckImpnonsol As Boolean, ByVal strCabProv As String, _
                                                    ByVal stredCferede As String, ByVal stredIderede As String, _
                                                    ByVal stredEuff As String, ByVal stredEatto As String, ByVal bckErede As Boolean, _
                                                    ByVal stredEtrib() As String, ByVal stredErate() As String, ByVal stredEanno() As String, ByVal stredEdeb() As String, ByVal stredEcred() As String, _
                                                    ByVal strlbEtotdeb As String, ByVal strlbEtotcred As String, ByVal strlbEsaldo As String, _
                                                    ByVal stredIsede() As String, ByVal stredItrib() As String, ByVal stredImatr() As String, ByVal stredIannoDA() As String, ByVal stredIannoA() As String, ByVal stredIdeb() As String, ByVal stredIcred() As String, _
                                                    ByVal strlbItotdeb As String, ByVal strlbItotcred As String, ByVal strlbIsaldo As String, _
                                                    ByVal stredRreg() As String, ByVal stredRtrib() As String, ByVal stredRrate() As String, ByVal stredRanno() As String, ByVal stredRdeb() As String, ByVal stredRcred() As String, _
                                                    ByVal strlbRtotdeb As String, ByVal strlbRtotcred As String, ByVal strlbRsaldo As String, _
                                                    ByVal stredLente() As String, ByVal bckLrav() As Boolean, ByVal bckLvar() As Boolean, ByVal bckLacc() As Boolean, ByVal bckLsaldo() As Boolean, ByVal stredLimm() As String, ByVal stredLtrib() As String, ByVal stredLrate() As String, ByVal stredLanno() As String, ByVal stredLdeb() As String, ByVal stredLcred() As String, _
                                                    ByVal strlbLtotdeb As String, ByVal strlbLtotcred As String, ByVal strlbLsaldo As String, ByVal stredLdetr As String, _
                                                    ByVal stredNsede() As String, ByVal stredNnumpos() As String, ByVal stredNcc() As String, ByVal stredNnum() As String, ByVal stredNcaus() As String, ByVal stredNdeb() As String, ByVal stredNcred() As String, _
                                                    ByVal strlbNtotdeb As String, ByVal strlbNtotcred As String, ByVal strlbNsaldo As String, _
                                                    ByVal stredPente() As String, ByVal stredPsede() As String, ByVal stredPtrib() As String, ByVal stredPpos() As String, ByVal stredPannoDA() As String, ByVal stredPannoA() As String, ByVal stredPdeb() As String, ByVal stredPcred() As String, _
                                                    ByVal strlbPtotdeb As String, ByVal strlbPtotcred As String, ByVal strlbPsaldo As String, ByVal strlbTotale As String, _
                                                    ByVal stredFirma As String, ByVal strckErede As Boolean, ByVal stredDatpag As String, _
                                                    ByVal stredAbi As String, ByVal stredCab As String, ByVal stredCcbon As String, ByVal stredAbibon As String, ByVal stredCabbon As String, _
                                                    ByVal strCodfis As String, ByVal strSesso As String, ByVal strRagsoc As String, ByVal strCognome As String, ByVal strNome As String, _
                                                    ByVal strIndir As String, ByVal strCitta As String, ByVal strProv As String, _
                                                    ByVal strDtnasc As String, ByVal strLocnasc As String, ByVal strPronasc As String, ByVal strBook As String, _
                                                    ByVal nLen As Integer, ByVal strIOperatore As String) As String
        ' oParams carries every argument to the custom-function hook, and oRet receives that
        ' hook's result.
        Dim oParams As ArrayList
        Dim oRet As Object

        Dim i As Int32
        Dim stredFinal As String = ""
        ' Cases that never assign nPosAlign keep this default. So every amount from
        ' PdfFromatNumber, plus C07-, C09-, C12- and P00-, comes out right-aligned, as does the
        ' blank from an unknown code.
        Dim nPosAlign As Integer = 2 '0 Left 1 Centro 2 Right
        Dim ind As Integer
        Dim k As Integer

        ind = 0
        k = 0
        i = 0

        Try
            'Call CustomFunction
            oRet = Nothing
            ' The entries follow the parameter list one for one. When a parameter is added,
            ' removed or moved, this list has to change the same way, or the custom-function call
            ' receives different arguments from the ones this method got.
            oParams = New System.Collections.ArrayList(New Object() {nAnno, _
                                                       nMese, _
                                                       lNum, _
                                                       stredBanc1, _
                                                       stredBanc2, _
                                                       bckImpnonsol, _
                                                       strCabProv, _
                                                       stredCferede, _
                                                       stredIderede, _
                                                       stredEuff, _
                                                       stredEatto, _
                                                       bckErede, _
                                                       stredEtrib, _
                                                       stredErate, _
                                                       stredEanno, _
                                                       stredEdeb, _
                                                       stredEcred, _
                                                       strlbEtotdeb, _
                                                       strlbEtotcred, _
                                                       strlbEsaldo, _
                                                       stredIsede, _
                                                       stredItrib, _
                                                       stredImatr, _
                                                       stredIannoDA, _
                                                       stredIannoA, _
                                                       stredIdeb, _
                                                       stredIcred, _
                                                       strlbItotdeb, _
                                                       strlbItotcred, _
                                                       strlbIsaldo, _
                                                       stredRreg, _
                                                       stredRtrib, _
                                                       stredRrate, _
                                                       stredRanno, _
                                                       stredRdeb, _
                                                       stredRcred, _
                                                       strlbRtotdeb, _
                                                       strlbRtotcred, _
                                                       strlbRsaldo, _
                                                       stredLente, _
                                                       bckLrav, _
                                                       bckLvar, _
                                                       bckLacc, _
                                                       bckLsaldo, _
                                                       stredLimm, _
                                                       stredLtrib, _
                                                       stredLrate, _
                                                       stredLanno, _
                                                       stredLdeb, _
                                                       stredLcred, _
                                                       strlbLtotdeb, _
                                                       strlbLtotcred, _
                                                       strlbLsaldo, _
                                                       stredLdetr, _
                                                       stredNsede, _
                                                       stredNnumpos, _
                                                       stredNcc, _
                                                       stredNnum, _
                                                       stredNcaus, _
                                                       stredNdeb, _
                                                       stredNcred, _
                                                       strlbNtotdeb, _
                                                       strlbNtotcred, _
                                                       strlbNsaldo, _
                                                       stredPente, _
                                                       stredPsede, _
                                                       stredPtrib, _
                                                       stredPpos, _
                                                       stredPannoDA, _
                                                       stredPannoA, _
                                                       stredPdeb, _
                                                       stredPcred, _
                                                       strlbPtotdeb, _
                                                       strlbPtotcred, _
                                                       strlbPsaldo, _
                                                       strlbTotale, _
                                                       stredFirma, _
                                                       strckErede, _
                                                       stredDatpag, _
                                                       stredAbi, _
                                                       stredCab, _
                                                       stredCcbon, _
                                                       stredAbibon, _
                                                       stredCabbon, _
                                                       strCodfis, _
                                                       strSesso, _
                                                       strRagsoc, _
                                                       strCognome, _
                                                       strNome, _
                                                       strIndir, _
                                                       strCitta, _
                                                       strProv, _
                                                       strDtnasc, _
                                                       strLocnasc, _
                                                       strPronasc, _
                                                       strBook, _
                                                       nLen, _
                                                       strIOperatore})
            ' When CheckInvokeCustomFunction reports that a custom implementation handled the
            ' call, its oRet is converted with NTSCStr and returned unchanged. Both the field
            ' lookup and the padding to nLen below are skipped.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, oParams, oRet) Then
                PdfSostituisciTesto = NTSCStr(oRet)
                Exit Function
            End If
            ' ind turns the row digit into a zero-based array index: "E31-" gives 3 - 1 = 2, the
            ' third row. Substring(1, 1) throws for a code shorter than two characters, which
            ' lands in the Catch block. Codes that never read ind still compute it; "B00-" gives
            ' -1, which nothing uses.
            ind = NTSCInt(strBook.Substring(1, 1)) - 1
            ' k serves the second block of N codes, whose rows are numbered from 5. "N52-" gives 5
            ' - 5 = 0 and "N62-" gives 6 - 5 = 1, so those arrays are read only at index 0 or 1.
            k = NTSCInt(strBook.Substring(1, 1)) - 5
            Select Case strBook
                Case "B00-"
                    ' The numbers use plain ToString with no zero padding, followed by the value
                    ' of strDittaCorrente. For example, nAnno 24, nMese 3 and lNum 15 give
                    ' "R.Int:24/3/15-" followed by that value.
                    stredFinal = "R.Int:" + nAnno.ToString + "/" + nMese.ToString + "/" + lNum.ToString + "-" + strDittaCorrente
                    nPosAlign = 0
                Case "B01-"
                    stredFinal = strBanc1
                    nPosAlign = 0
                Case "B02-"
                    stredFinal = strBanc2
                    nPosAlign = 0
                Case "B03-"
                    stredFinal = strCabProv
                    nPosAlign = 0

                Case "C00-"
                    ' A check-box field: True prints "X". False leaves stredFinal at its initial
                    ' empty value, so the field comes out as nLen spaces.
                    If bckImpnonsol Then
                        stredFinal = "X"
                    End If
                    nPosAlign = 0
                Case "C01-"
                    stredFinal = AddSpaceSep(strCodfis)
                    nPosAlign = 0
                Case "C03-"
                    ' When strSesso is empty the field shows strRagsoc. Otherwise the surname is
                    ' padded with spaces and cut to exactly 42 characters, then the first name
                    ' follows: "ABC" and "DEF" give "ABC", 39 spaces, then "DEF".
                    If strSesso = "" Then
                        stredFinal = strRagsoc
                    Else
                        stredFinal = Left(strCognome & "".PadLeft(42), 42) & strNome
                    End If
                    nPosAlign = 0
                Case "C04-"
                    stredFinal = AddSpaceSep(strDtnasc)
                    nPosAlign = 0
                Case "C05-"
                    stredFinal = strSesso
                    nPosAlign = 0
                Case "C06-"
                    stredFinal = strLocnasc
                    nPosAlign = 0
                Case "C07-"
                    ' C07-, C09- and C12- set no alignment and so keep the right-alignment default
                    ' of 2, unlike the neighbouring C codes.
                    stredFinal = AddSpaceSep(strPronasc)

                Case "C08-"
                    stredFinal = strCitta
                    nPosAlign = 0
                Case "C09-"
                    stredFinal = AddSpaceSep(strProv)

                Case "C10-"
                    stredFinal = strIndir
                    nPosAlign = 0
                Case "C11-"
                    stredFinal = AddSpaceSep(stredCferede)
                    nPosAlign = 0
                Case "C12-"
                    stredFinal = AddSpaceSep(stredIderede)
                ' Rows 1 to 6 of the E section share one case per column, because the row digit
                ' has already become ind: "E11-" reads element 0 and "E61-" reads element 5 of the
                ' same array.
                Case "E11-", "E21-", "E31-", "E41-", "E51-", "E61-"
                    stredFinal = stredEtrib(ind)
                    nPosAlign = 1
                Case "E12-", "E22-", "E32-", "E42-", "E52-", "E62-"
                    stredFinal = stredErate(ind)
                    nPosAlign = 1
                Case "E13-", "E23-", "E33-", "E43-", "E53-", "E63-"
                    stredFinal = stredEanno(ind)
                    nPosAlign = 1
                    'Formatto X escludere lo 0 in caso di anno = '0'
                    If stredFinal = "0" Then stredFinal = ""
                Case "E14-", "E24-", "E34-", "E44-", "E54-", "E64-"
                    ' Amount columns pass through NTSCDec before PdfFromatNumber and set no
                    ' alignment. They are right-aligned, so text longer than nLen loses its
                    ' leftmost characters, not its last digits.
                    stredFinal = PdfFromatNumber(NTSCDec(stredEdeb(ind)))
                Case "E15-", "E25-", "E35-", "E45-", "E55-", "E65-"
                    stredFinal = PdfFromatNumber(NTSCDec(stredEcred(ind)))
                Case "E71-"
                    ' The 71 to 73 codes read single strings rather than arrays, so they do not
                    ' depend on ind.
                    stredFinal = PdfFromatNumber(NTSCDec(strlbEtotdeb))
                Case "E72-"
                    stredFinal = PdfFromatNumber(NTSCDec(strlbEtotcred))
                Case "E73-"
                    stredFinal = PdfFromatNumber(NTSCDec(strlbEsaldo))
                Case "E81-"
                    stredFinal = AddSpaceSep(stredEuff)
                    nPosAlign = 0
                Case "E82-"
                    stredFinal = AddSpaceSep(stredEatto)
                    nPosAlign = 0

                Case "I11-", "I21-", "I31-", "I41-"
                    stredFinal = stredIsede(ind)
                    nPosAlign = 1
                Case "I12-", "I22-", "I32-", "I42-"
                    stredFinal = stredItrib(ind)
                    nPosAlign = 1
                Case "I13-", "I23-", "I33-", "I43-"
                    ' stredImatr is left-aligned, while the other text columns of this section are
                    ' centred.
                    stredFinal = stredImatr(ind)
                    nPosAlign = 0
                Case "I14-", "I24-", "I34-", "I44-"
                    ' The period columns convert the text with NTSCDec and hand the resulting
                    ' number, not the raw string, to PdfFromatDateDAA.
                    stredFinal = PdfFromatDateDAA(NTSCDec(stredIannoDA(ind)))
                    nPosAlign = 1
                Case "I15-", "I25-", "I35-", "I45-"
                    stredFinal = PdfFromatDateDAA(NTSCDec(stredIannoA(ind)))
                    nPosAlign = 1
                Case "I16-", "I26-", "I36-", "I46-"
                    stredFinal = PdfFromatNumber(NTSCDec(stredIdeb(ind)))
                Case "I17-", "I27-", "I37-", "I47-"
                    stredFinal = PdfFromatNumber(NTSCDec(stredIcred(ind)))
                Case "I51-"
                    stredFinal = PdfFromatNumber(NTSCDec(strlbItotdeb))
                Case "I52-"
                    stredFinal = PdfFromatNumber(NTSCDec(strlbItotcred))
                Case "I53-"
                    stredFinal = PdfFromatNumber(NTSCDec(strlbIsaldo))

                Case "R11-", "R21-", "R31-", "R41-"
                    ' stredRreg values go through AddSpaceSep and are left-aligned, while the
                    ' other R text columns are centred.
                    stredFinal = AddSpaceSep(stredRreg(ind))
                    nPosAlign = 0
                Case "R12-", "R22-", "R32-", "R42-"
                    stredFinal = stredRtrib(ind)
                    nPosAlign = 1
                Case "R13-", "R23-", "R33-", "R43-"
                    stredFinal = stredRrate(ind)
                    nPosAlign = 1
                Case "R14-", "R24-", "R34-", "R44-"
                    stredFinal = stredRanno(ind)
                    nPosAlign = 1
                    'Formatto X escludere lo 0 in caso di anno = '0'
                    If stredFinal = "0" Then stredFinal = ""
                Case "R15-", "R25-", "R35-", "R45-"
                    stredFinal = PdfFromatNumber(NTSCDec(stredRdeb(ind)))
                Case "R16-", "R26-", "R36-", "R46-"
                    stredFinal = PdfFromatNumber(NTSCDec(stredRcred(ind)))
                Case "R51-"
                    stredFinal = PdfFromatNumber(NTSCDec(strlbRtotdeb))
                Case "R52-"
                    stredFinal = PdfFromatNumber(NTSCDec(strlbRtotcred))
                Case "R53-"
                    stredFinal = PdfFromatNumber(NTSCDec(strlbRsaldo))

                Case "L10-"
                    ' L10- is a single value rather than a row; it prints strIOperatore through
                    ' AddSpaceSep.
                    stredFinal = AddSpaceSep(strIOperatore)
                    nPosAlign = 0
                Case "L11-", "L21-", "L31-", "L41-"
                    stredFinal = AddSpaceSep(stredLente(ind))
                    nPosAlign = 0

                Case "L12-", "L22-", "L32-", "L42-"
                    ' Packs four check boxes and stredLimm into one left-aligned string. The slots
                    ' are fixed at 2, 3, 2 and 2 characters, each holding "X" or blanks, so
                    ' stredLimm always starts at the tenth character whatever the flags are. With
                    ' only bckLrav and bckLacc set, the result is "X " + "   " + "X " + "  "
                    ' followed by stredLimm.
                    stredFinal = IIf(bckLrav(ind), "X ", "  ").ToString
                    stredFinal = stredFinal & IIf(bckLvar(ind), "X  ", "   ").ToString
                    stredFinal = stredFinal & IIf(bckLacc(ind), "X ", "  ").ToString
                    stredFinal = stredFinal & IIf(bckLsaldo(ind), "X ", "  ").ToString
                    stredFinal = stredFinal & stredLimm(ind)
                    nPosAlign = 0
                Case "L13-", "L23-", "L33-", "L43-"
                    stredFinal = stredLtrib(ind)
                    nPosAlign = 1
                Case "L14-", "L24-", "L34-", "L44-"
                    stredFinal = stredLrate(ind)
                    nPosAlign = 1
                Case "L15-", "L25-", "L35-", "L45-"
                    stredFinal = stredLanno(ind)
                    nPosAlign = 1
                    'Formatto X escludere lo 0 in caso di anno = '0'
                    If stredFinal = "0" Then stredFinal = ""
                Case "L16-", "L26-", "L36-", "L46-"
                    stredFinal = PdfFromatNumber(NTSCDec(stredLdeb(ind)))
                Case "L17-", "L27-", "L37-", "L47-"
                    stredFinal = PdfFromatNumber(NTSCDec(stredLcred(ind)))
                Case "L51-"
                    stredFinal = PdfFromatNumber(NTSCDec(strlbLtotdeb))
                Case "L52-"
                    stredFinal = PdfFromatNumber(NTSCDec(strlbLtotcred))
                Case "L53-"
                    stredFinal = PdfFromatNumber(NTSCDec(strlbLsaldo))
                Case "L61-"
                    ' L61- is a single amount taken from stredLdetr and formatted like the other
                    ' amount columns.
                    stredFinal = PdfFromatNumber(NTSCDec(stredLdetr))

                Case "N11-", "N21-", "N31-"
                    ' The first N block has three rows, so ind runs from 0 to 2 and these arrays
                    ' need three elements.
                    stredFinal = stredNsede(ind)
                    nPosAlign = 1
                Case "N12-", "N22-", "N32-"
                    stredFinal = stredNnumpos(ind)
                    nPosAlign = 0
                Case "N13-", "N23-", "N33-"
                    stredFinal = stredNcc(ind)
                    nPosAlign = 0
                Case "N14-", "N24-", "N34-"
                    stredFinal = stredNnum(ind)
                    nPosAlign = 0
                Case "N15-", "N25-", "N35-"
                    stredFinal = stredNcaus(ind)
                    nPosAlign = 0
                Case "N16-", "N26-", "N36-"
                    stredFinal = PdfFromatNumber(NTSCDec(stredNdeb(ind)))
                Case "N17-", "N27-", "N37-"
                    stredFinal = PdfFromatNumber(NTSCDec(stredNcred(ind)))
                Case "N41-"
                    stredFinal = PdfFromatNumber(NTSCDec(strlbNtotdeb))
                Case "N42-"
                    stredFinal = PdfFromatNumber(NTSCDec(strlbNtotcred))
                Case "N43-"
                    stredFinal = PdfFromatNumber(NTSCDec(strlbNsaldo))

                ' N51- has no N61- partner, so it always reads stredPente(0) through k. After
                ' AddSpaceSep, text longer than six characters keeps its first five characters and
                ' its last one: "ABCDEFGH" becomes "ABCDEH".
                Case "N51-"
                    stredFinal = AddSpaceSep(stredPente(k))
                    If Len(stredFinal) > 6 Then
                        stredFinal = Microsoft.VisualBasic.Left(stredFinal, 5) & Microsoft.VisualBasic.Right(stredFinal, 1)
                    End If
                    nPosAlign = 0
                ' N52- to N58- and N62- to N68- are the two rows of the second N block. They are
                ' read through k rather than ind, so these arrays need only two elements.
                Case "N52-", "N62-"
                    stredFinal = stredPsede(k)
                    nPosAlign = 1
                Case "N53-", "N63-"
                    stredFinal = stredPtrib(k)
                    nPosAlign = 1
                Case "N54-", "N64-"
                    stredFinal = stredPpos(k)
                    nPosAlign = 0
                Case "N55-", "N65-"
                    stredFinal = PdfFromatDateDAA(NTSCDec(stredPannoDA(k)))
                    nPosAlign = 1
                Case "N56-", "N66-"
                    stredFinal = PdfFromatDateDAA(NTSCDec(stredPannoA(k)))
                    nPosAlign = 1
                Case "N57-", "N67-"
                    stredFinal = PdfFromatNumber(NTSCDec(stredPdeb(k)))
                Case "N58-", "N68-"
                    stredFinal = PdfFromatNumber(NTSCDec(stredPcred(k)))
                Case "N71-"
                    stredFinal = PdfFromatNumber(NTSCDec(strlbPtotdeb))
                Case "N72-"
                    stredFinal = PdfFromatNumber(NTSCDec(strlbPtotcred))
                Case "N73-"
                    stredFinal = PdfFromatNumber(NTSCDec(strlbPsaldo))
                Case "P00-"
                    ' A zero total prints the literal "0.00" instead of PdfFromatNumber's output.
                    ' IIf evaluates both branches, so PdfFromatNumber is still called when the
                    ' total is zero.
                    stredFinal = IIf(NTSCDec(strlbTotale) <> 0, PdfFromatNumber(NTSCDec(strlbTotale)), "0.00").ToString
                Case "P01-"
                    stredFinal = stredFirma
                    nPosAlign = 0
                Case "P02-"
                    ' Same check-box pattern as C00-: "X" when the flag is True, otherwise a blank
                    ' field.
                    If bckErede Then
                        stredFinal = "X"
                    End If
                    nPosAlign = 0
                Case "P11-"
                    ' An empty payment date leaves the field blank. Otherwise NTSCDate converts
                    ' the text, which is written as eight digits (day, month, four-digit year)
                    ' before AddSpaceSep.
                    If stredDatpag <> "" Then
                        stredFinal = AddSpaceSep(NTSCDate(stredDatpag).ToString("ddMMyyyy"))
                    End If
                    nPosAlign = 0
                Case "P12-"
                    stredFinal = stredAbi
                    ' A value that NTSCInt reads as 0 is blanked, so a stredAbi of "00000" prints
                    ' nothing rather than zeros.
                    If NTSCInt(stredFinal) = 0 Then
                        stredFinal = ""
                    End If
                    nPosAlign = 1
                Case "P13-"
                    stredFinal = stredCab
                    If NTSCInt(stredFinal) = 0 Then
                        stredFinal = ""
                    End If
                    nPosAlign = 1
                Case "P21-"
                    stredFinal = stredCcbon
                    nPosAlign = 0
                Case "P22-"
                    ' These codes are blanked on zero in the same way as P12- and P13-, but they
                    ' stay left-aligned while those two are centred.
                    stredFinal = stredAbibon
                    If NTSCInt(stredFinal) = 0 Then
                        stredFinal = ""
                    End If
                    nPosAlign = 0
                Case "P23-"
                    stredFinal = stredCabbon
                    If NTSCInt(stredFinal) = 0 Then
                        stredFinal = ""
                    End If
                    nPosAlign = 0

            End Select

            ' For a non-negative nLen every branch yields exactly nLen characters. A negative nLen
            ' makes the Left or PadLeft calls throw, which ends in the Catch block.
            Select Case nPosAlign

                Case 0
                    ' Left alignment cuts the text to its first nLen characters and pads with
                    ' trailing spaces: with nLen 5, "ABC" gives "ABC  " and "ABCDEFG" gives
                    ' "ABCDE".
                    PdfSostituisciTesto = Left(stredFinal & "".PadLeft(nLen - Len(Left(stredFinal, nLen))), nLen)

                Case 1
                    'Right 
                    stredFinal = Microsoft.VisualBasic.Right(stredFinal, nLen)
                    ' i is the leading pad, half the spare width: nLen 6 with "AB" gives (6 - 2) /
                    ' 2 = 2 and the field "  AB  ". The division yields a Double that NTSCInt
                    ' converts, and the trailing pad takes whatever i leaves, so the total stays
                    ' nLen.
                    i = NTSCInt((nLen - Len(stredFinal)) / 2)
                    PdfSostituisciTesto = "".PadLeft(i) & stredFinal & "".PadLeft(nLen - (Len(stredFinal) + i))
                Case 2
                    'Right 
                    stredFinal = Microsoft.VisualBasic.Right(stredFinal, nLen)
                    ' Right alignment keeps the rightmost nLen characters and pads on the left:
                    ' "12" with nLen 5 gives "   12".
                    PdfSostituisciTesto = "".PadLeft(nLen - Len(stredFinal)) & stredFinal
            End Select

            Return PdfSostituisciTesto

        Catch objErr As Exception
            ' GestErrorCallThrow decides whether the error described by GestError is thrown to the
            ' caller as an NTSException or only reported through ThrowRemoteEvent.
            If (GestErrorCallThrow()) Then
                Throw New NTSException(GestError(objErr, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(objErr, Me, , oApp.InfoError)))
            End If
        End Try
        ' Reached when ThrowRemoteEvent returns after an error. The function then returns
        ' PdfSostituisciTesto, which is still Nothing because it is assigned only just before each
        ' exit.
        Exit Function

    End Function

#End Region

End Class
