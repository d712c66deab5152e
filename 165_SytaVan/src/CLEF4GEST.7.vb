' Gives the entity class a small set of data-access wrappers and text formatters used when
' building a PDF. The three data methods each pass the current company code held in
' strDittaCorrente, together with the caller's arguments, to the data object oCldGest, and hand
' back whatever it returns or writes into ByRef parameters. The two number formatters turn Decimal
' values into spaced strings. PdfSostituisciTesto only relays its long argument list to another
' overload. Every method shares the same catch block, so callers must be ready for either an
' NTSException or a default return value.
Imports System.Windows.Forms
Imports SytaVan.CLE__STD
Imports SytaVan.CLN__STD
Imports System.Data.OleDb
Imports SytaVan.CLDF4GEST
Imports SytaVan.CLDPCENT
Imports System.Security.Cryptography
Imports SytaVan.CLDAMBIEN
Imports Microsoft.Win32

Partial Public Class CLEF4GEST
    Inherits CLE__BASN

#Region "Classe contabilità"

#Region "METODI CONTABILITA'"
    ''' <summary>
    ''' Returns the data object's result for the current company. bPersonaGiuridica and strSia are
    ''' ByRef, so the values the data layer writes into them reach the caller. If the error is
    ''' raised as an event instead of thrown, the function result stays False and the two ByRef
    ''' arguments keep whatever values they held when the error occurred.
    ''' </summary>
    Public Overridable Function LeggiDatiDitta(ByRef bPersonaGiuridica As Boolean, ByRef strSia As String) As Boolean
        Try
            LeggiDatiDitta = oCldGest.LeggiDatiDitta(strDittaCorrente, bPersonaGiuridica, strSia)
        Catch Err As Exception
            ' Shared error rule for every method in this class. When GestErrorCallThrow() is true,
            ' the error is wrapped in an NTSException and thrown. Otherwise it is raised as a
            ' remote event, and execution falls through to return the default value (False, 0 or
            ' Nothing).
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
        End Try
    End Function
    ''' <summary>
    ''' Fills dttTabanaz through the data object for the current company and the given year, month
    ''' and strMentri. Because the table is passed ByRef, the data layer can replace the caller's
    ''' reference rather than only add rows to it. When an error is swallowed, the caller's variable
    ''' is left as it stood at that moment, so check it before use.
    ''' </summary>
    Public Overridable Sub LeggiTablipe(ByVal nAnno As Integer, ByVal nMese As Integer, ByVal strMentri As String, ByRef dttTabanaz As DataTable)
        Try
            oCldGest.LeggiTablipe(strDittaCorrente, nAnno, nMese, strMentri, dttTabanaz)
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
        End Try
    End Sub
    ''' <summary>
    ''' Reads a number for the given type, series and year in the current company. oCldGest is cast
    ''' to CLD__BASE so the call uses the LegNuma signature declared there, which takes the company
    ''' code first and a final Boolean that this wrapper always sets to True, so callers cannot
    ''' change that flag. If oCldGest is not a CLD__BASE, CType throws InvalidCastException and the
    ''' catch rule applies.
    ''' </summary>
    Public Overridable Function LegNuma(ByVal strTipo As String, ByVal strSerie As String, ByVal nAnno As Integer) As Integer
        Try
            LegNuma = CType(oCldGest, CLD__BASE).LegNuma(strDittaCorrente, strTipo, strSerie, nAnno, True)
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
        End Try
    End Function

#End Region

#End Region

    ''' <summary>
    ''' Turns a Decimal of five or six digits into text with a space after its first two characters,
    ''' padding five-digit values with a leading zero first. Traced: 12024 becomes "012024" and then
    ''' "01 2024"; 112024 becomes "11 2024"; 0 becomes an empty string.
    ''' </summary>
    Public Overridable Function PdfFromatDateDAA(ByVal dNumber As Decimal) As String

        Dim strNumber As String = ""
        Dim strResult As String = ""
        Try
            ' Decimal.ToString uses the current culture and keeps the value's scale, so a value
            ' such as 12024.0 prints with its decimal part and skips the padding step; only inputs
            ' that print exactly as "0" are blanked on the next line.
            strNumber = dNumber.ToString
            If strNumber = "0" Then strNumber = ""

            ' Only a five-character string is padded, giving six characters; shorter or longer
            ' strings pass through unchanged, so 1234 stays "1234" and later becomes "12 34".
            If strNumber.Length = 5 Then strNumber = "0" & strNumber

            ' Left takes up to two characters and Substring(2) the rest. A two-character value
            ' such as 12 gives "12 " with a trailing space. A one-character value such as 5 makes
            ' Substring(2) throw ArgumentOutOfRangeException, which goes to the catch block and,
            ' when not thrown, leaves the result as Nothing.
            If strNumber <> "" Then strNumber = Left(strNumber, 2) & " " & strNumber.Substring(2)

            strResult = strNumber
            PdfFromatDateDAA = strResult
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
        End Try

    End Function

    ''' <summary>
    ''' Formats a non-zero Decimal with two decimals and thousands grouping, then swaps commas for
    ''' spaces; zero returns an empty string before any formatting.
    ''' </summary>
    Public Overridable Function PdfFromatNumber(ByVal dNumber As Decimal) As String

        Dim strResult As String = ""
        Try

            If dNumber = Decimal.Zero Then Return ""

            ' Format follows the current culture's separators, and Replace only touches commas.
            ' Under a culture that groups with commas, 1234.5 becomes "1,234.50" and then "1
            ' 234.50". Under a culture that uses the comma as the decimal mark, it is the decimal
            ' comma that gets replaced.
            strResult = Format(dNumber, "#,##0.00")
            strResult = Replace(strResult, ",", " ")
            ' For negatives, the text from the first Format, which would carry its own minus sign,
            ' is discarded and rebuilt from the absolute value so the sign can be placed
            ' separately.
            If dNumber < Decimal.Zero Then
                strResult = Format(Math.Abs(dNumber), "#,##0.00")
                strResult = Replace(strResult, ",", " ")
                ' The minus sign is followed by enough spaces to right-align the digits in a
                ' 13-character field, so the result is 14 characters long. For example, -1234.5
                ' gives "1 234.50" (8 characters), then "-" plus 5 spaces plus that text. Positive
                ' values get no padding. If the formatted magnitude exceeds 13 characters, such as
                ' "100 000 000.00" at 14, PadLeft receives a negative count and throws, and the
                ' catch rule applies.
                strResult = "-" & "".PadLeft(13 - strResult.Length) & strResult
            End If
            PdfFromatNumber = strResult
        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
        End Try

    End Function

    ''' <summary>
    ''' Relays every argument, in the same order, to the PdfSostituisciTesto overload that takes one
    ''' more trailing string parameter, supplying an empty string for it, and returns that
    ''' overload's text.
    ''' </summary>
    Public Overridable Function PdfSostituisciTesto(ByVal nAnno As Integer, ByVal nMese As Integer, ByVal lNum As Integer, _
                                                      ByVal stredBanc1 As String, _
                                                      ByVal stredBanc2 As String, _
                                                      ByVal bckImpnonsol As Boolean, _
                                                      ByVal strCabProv As String, _
                                                      ByVal stredCferede As String, _
                                                      ByVal stredIderede As String, _
                                                      ByVal stredEuff As String, _
                                                      ByVal stredEatto As String, _
                                                      ByVal bckErede As Boolean, _
                                                      ByVal stredEtrib() As String, _
                                                      ByVal stredErate() As String, _
                                                      ByVal stredEanno() As String, _
                                                      ByVal stredEdeb() As String, _
                                                      ByVal stredEcred() As String, _
                                                      ByVal strlbEtotdeb As String, _
                                                      ByVal strlbEtotcred As String, _
                                                      ByVal strlbEsaldo As String, _
                                                      ByVal stredIsede() As String, _
                                                      ByVal stredItrib() As String, _
                                                      ByVal stredImatr() As String, _
                                                      ByVal stredIannoDA() As String, _
                                                      ByVal stredIannoA() As String, _
                                                      ByVal stredIdeb() As String, _
                                                      ByVal stredIcred() As String, _
                                                      ByVal strlbItotdeb As String, _
                                                      ByVal strlbItotcred As String, _
                                                      ByVal strlbIsaldo As String, _
                                                      ByVal stredRreg() As String, _
                                                      ByVal stredRtrib() As String, _
                                                      ByVal stredRrate() As String, _
                                                      ByVal stredRanno() As String, _
                                                      ByVal stredRdeb() As String, _
                                                      ByVal stredRcred() As String, _
                                                      ByVal strlbRtotdeb As String, _
                                                      ByVal strlbRtotcred As String, _
                                                      ByVal strlbRsaldo As String, _
                                                      ByVal stredLente() As String, _
                                                      ByVal bckLrav() As Boolean, _
                                                      ByVal bckLvar() As Boolean, _
                                                      ByVal bckLacc() As Boolean, _
                                                      ByVal bckLsaldo() As Boolean, _
                                                      ByVal stredLimm() As String, _
                                                      ByVal stredLtrib() As String, _
                                                      ByVal stredLrate() As String, _
                                                      ByVal stredLanno() As String, _
                                                      ByVal stredLdeb() As String, _
                                                      ByVal stredLcred() As String, _
                                                      ByVal strlbLtotdeb As String, _
                                                      ByVal strlbLtotcred As String, _
                                                      ByVal strlbLsaldo As String, _
                                                       ByVal stredLdetr As String, _
                                                      ByVal stredNsede() As String, _
                                                      ByVal stredNnumpos() As String, _
                                                      ByVal stredNcc() As String, _
                                                      ByVal stredNnum() As String, _
                                                      ByVal stredNcaus() As String, _
                                                      ByVal stredNdeb() As String, _
                                                      ByVal stredNcred() As String, _
                                                      ByVal strlbNtotdeb As String, _
                                                      ByVal strlbNtotcred As String, _
                                                      ByVal strlbNsaldo As String, _
                                                      ByVal stredPente() As String, _
                                                      ByVal stredPsede() As String, _
                                                      ByVal stredPtrib() As String, _
                                                      ByVal stredPpos() As String, _
                                                      ByVal stredPannoDA() As String, _
                                                      ByVal stredPannoA() As String, _
                                                      ByVal stredPdeb() As String, _
                                                      ByVal stredPcred() As String, _
                                                      ByVal strlbPtotdeb As String, _
                                                      ByVal strlbPtotcred As String, _
                                                      ByVal strlbPsaldo As String, _
                                                      ByVal strlbTotale As String, _
                                                      ByVal stredFirma As String, _
                                                      ByVal strckErede As Boolean, _
                                                      ByVal stredDatpag As String, _
                                                      ByVal stredAbi As String, _
                                                      ByVal stredCab As String, _
                                                      ByVal stredCcbon As String, _
                                                      ByVal stredAbibon As String, _
                                                      ByVal stredCabbon As String, _
                                                      ByVal strCodfis As String, _
                                                       ByVal strSesso As String, _
                                                      ByVal strRagsoc As String, _
                                                      ByVal strCognome As String, _
                                                      ByVal strNome As String, _
                                                      ByVal strIndir As String, _
                                                      ByVal strCitta As String, _
                                                      ByVal strProv As String, _
                                                      ByVal strDtnasc As String, _
                                                      ByVal strLocnasc As String, _
                                                      ByVal strPronasc As String, _
                                                      ByVal strBook As String, _
                                                      ByVal nLen As Integer) As String
        ' Starting at an empty string means a swallowed error returns "" rather than Nothing,
        ' unlike PdfFromatDateDAA and PdfFromatNumber, whose results stay Nothing on the same
        ' path.
        Dim strResult As String = ""
        Try
            ' The argument order must match the overload's parameter order exactly. Most
            ' parameters share the String and String() types, so swapping two of them still
            ' compiles and moves values to the wrong place. The final argument is the only one not
            ' taken from this method's own parameters.
            strResult = PdfSostituisciTesto(nAnno, nMese, lNum, _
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
                                                    "")


        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me)))
        End Try
        ' Placed after the Try block so the same statement serves both the success path and the
        ' swallowed-error path.
        Return strResult
    End Function

End Class
