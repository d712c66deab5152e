' Parses a raw e-mail message into working DataTables and then writes those tables out as a body
' and as attachment files on disk. Per-message state lives in the info table's single row
' (body/attachment flags, text type, charset, encoding, message text) and in the class field
' strEncodingTmp, which hands a pending transfer encoding to the next body or attachment. SvuotaDb
' must run first, because the other methods read dttInfo1.Rows(0) and add attachment rows by
' position. The header helpers fill those tables, TrascodificaCorpo then decodes the body, and
' CreaFile saves the attachments. Most public methods first offer the call to
' CheckInvokeCustomFunction, and a handled call returns its result unchanged.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__APP
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLN
Imports <xmlns:NTSPlugIn="NTSPlugInAR.xsd">
Imports System.Xml.XPath


Partial Public Class CLEEMGMAI
    Inherits CLE__BASN


#Region "Classe di base CreaTabella - metodi pubblici"

    ''' <summary>
    ''' Records the body's text type and charset, but only when the stored type is lower than
    ''' lTipoTesto or no text has been collected yet. Otherwise the existing message is kept, so a
    ''' lower-ranked alternative part cannot wipe a body that was already read. Errors are thrown or
    ''' raised as a remote event, depending on GestErrorCallThrow, and the function then returns
    ''' False.
    ''' </summary>
    Public Overridable Function TraduciParametro_TipoDiTesto(ByVal lTipoTesto As Integer, ByVal strParametri() As String, ByRef dttInfo1 As DataTable) As Boolean

        Dim strCharset As String

        Try

            If NTSCInt(dttInfo1.Rows(0).Item("lTipotesto")) >= lTipoTesto AndAlso NTSCStr(dttInfo1.Rows(0).Item("strMsg")).Trim <> "" Then
                'Non cancellare il testo se il tipo di testo aumenta
            Else
                dttInfo1.Rows(0).Item("strMsg") = ""
                dttInfo1.Rows(0).Item("bCorpo") = True
                dttInfo1.Rows(0).Item("lTipoTesto") = lTipoTesto

                ' Type 4 stores 2 here. The calendar summary in TrascodificaCorpo runs only when
                ' bCalendar is 1.
                dttInfo1.Rows(0).Item("bCalendar") = IIf(lTipoTesto = 4, 2, 0)

                ' The pending encoding is used once and then cleared, so it cannot leak into a
                ' later part.
                If strEncodingTmp.Trim <> "" Then
                    dttInfo1.Rows(0).Item("strEncoding") = strEncodingTmp
                    strEncodingTmp = ""
                End If

                If strParametri.Length > 1 Then
                    ' Only the second header parameter is examined. For example, charset="utf-8"
                    ' splits into "charset" and "\"utf-8\"", and trimming the quotes leaves utf-8.
                    ' Anything after a second "=" is ignored.
                    strParametri = strParametri(1).Split("=")
                    If strParametri.Length > 1 AndAlso strParametri(0).IndexOf("charset", StringComparison.CurrentCultureIgnoreCase) > -1 Then
                        strCharset = strParametri(1).Trim(Chr(34))

                        ' Charsets longer than 24 characters are cut to their first 24.
                        If strCharset.Length <= 24 Then
                            dttInfo1.Rows(0).Item("strCharset") = strCharset
                        Else
                            dttInfo1.Rows(0).Item("strCharset") = strCharset.Substring(0, 24)
                        End If

                    End If
                End If
            End If

            Return True
        Catch Err As Exception
            'Gestione errori
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Scans the header parameters from index 1 onward, so the media type at index 0 is skipped.
    ''' The first parameter with "filename=" or "name=" supplies the attachment name. That value,
    ''' without surrounding quotes, is passed through CodificaTesto before it is stored. If no
    ''' parameter matches, the row keeps the name it already has.
    ''' </summary>
    Public Overridable Function TraduciParametro_TrovaNomeFile(ByVal strParametri() As String, ByRef dtrAllegato As DataRow) As Boolean

        Dim nPos As Integer
        Dim nPosParola As Integer
        Dim strNomeFile As String = ""

        Try

            For nParametri As Integer = 1 To strParametri.Length - 1

                nPos = strParametri(nParametri).IndexOf("filename=", StringComparison.CurrentCultureIgnoreCase)
                'Se non trovo "filename=" provo a vedere se trovo, comunque, il nome del file

                If nPos = -1 Then
                    nPos = strParametri(nParametri).IndexOf("name=", StringComparison.CurrentCultureIgnoreCase)
                    nPosParola = "name=".Length
                Else
                    nPosParola = "filename=".Length
                End If

                ' Exit For makes the first matching parameter win, even when later ones also carry
                ' a name.
                If nPos <> -1 Then
                    CodificaTesto(strParametri(nParametri).Substring(nPos + nPosParola).Trim(Chr(34)), strNomeFile)
                    dtrAllegato("strNomeFile") = strNomeFile
                    Exit For
                End If
            Next

            Return True
        Catch Err As Exception
            'Gestione errori
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Opens a new attachment row when no attachment is currently open, or when the counter is
    ''' still -1, and the part is not a body part. The caller owns nAllegato: it must start at -1
    ''' with an empty dttAllegatoTmp1, so that after the increment it indexes the row just added,
    ''' for example -1 becomes 0 and points to Rows(0).
    ''' </summary>
    Public Overridable Function TraduciParametro_InizializzaAllegato(ByRef nAllegato As Integer, ByRef dttInfo1 As DataTable, ByRef dttAllegatoTmp1 As DataTable) As Boolean

        Try
            If (Not CBool(dttInfo1.Rows(0).Item("bAllegato")) Or nAllegato = -1) And Not CBool(dttInfo1.Rows(0).Item("bCorpo")) Then

                nAllegato = nAllegato + 1

                dttAllegatoTmp1.Rows.Add()

                dttInfo1.Rows(0).Item("bAllegato") = True

                ' The pending encoding moves to the new attachment and is cleared, as for the
                ' body.
                If strEncodingTmp.Trim <> "" Then
                    dttAllegatoTmp1.Rows(nAllegato).Item("strEncoding") = strEncodingTmp
                    strEncodingTmp = ""
                End If

                dttAllegatoTmp1.Rows(nAllegato).Item("strFile") = ""
                ' This default name stands until TraduciParametro_TrovaNomeFile finds a name in
                ' the headers.
                dttAllegatoTmp1.Rows(nAllegato).Item("strNomeFile") = "(Senza nome).txt"
            End If

            Return True
        Catch Err As Exception
            'Gestione errori
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Checks against the class's own boundary table. If an error is handled, the function falls
    ''' through and returns False.
    ''' </summary>
    Public Overridable Function CheckBoundary(ByVal strTmp As String) As Boolean

        Try

            Return CheckBoundary(strTmp, dttBoundary)

        Catch Err As Exception
            GestioneErroriThread(Err)
        End Try

    End Function

    ''' <summary>
    ''' Returns True when the line contains "--" followed by any non-empty stored boundary. With
    ''' boundary abc, both "--abc" and the closing "--abc--" match. Null arguments return False, and
    ''' empty boundary rows are skipped so that a bare "--" never matches.
    ''' </summary>
    Public Overridable Function CheckBoundary(ByVal strTmp As String, ByRef dttBoundary1 As DataTable) As _
                                Boolean

        Dim strBoundary As String

        Try

            If strTmp Is Nothing Or dttBoundary1 Is Nothing Then : Return False : End If

            For i As Integer = 0 To dttBoundary1.Rows.Count - 1
                strBoundary = NTSCStr(dttBoundary1.Rows(i).Item("strBoundary"))

                If strBoundary.Length <> 0 AndAlso strTmp.IndexOf("--" & strBoundary) > -1 Then : Return True : End If
            Next

            Return False

        Catch Err As Exception
            GestioneErroriThread(Err)
        End Try

    End Function

#Region "Svuota Database"
    'Svuota amchi 
    Public Overridable Function SvuotaDb() As Boolean
        Try

            ' Resets the class's own tables in the same order as the overload below.
            Return SvuotaDb(dttEmail, dttDest, dttAllegato, dttInfo, dttAllegatoTmp, dttBoundary)

        Catch Err As Exception
            GestioneErroriThread(Err)
        End Try

    End Function

    'Svuota amchi 
    Public Overridable Function SvuotaDb(ByRef dttEmail1 As DataTable, ByRef dttDest1 As DataTable, ByRef dttAllegato1 As DataTable, ByRef dttInfo1 As DataTable, _
                                         ByRef dttAllegatoTmp1 As DataTable, ByRef dttBoundary1 As DataTable) As Boolean
        Try

            Dim objResult As Object = Nothing
            Dim lstPar As New ArrayList(New Object() {dttEmail1, dttDest1, dttAllegato1, _
                                                      dttInfo1, dttAllegatoTmp1, dttBoundary1})
            ' When a custom implementation handles the call, the tables it returns through lstPar
            ' replace the caller's references and its result is returned without the default
            ' reset.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, lstPar, objResult) Then
                dttEmail1 = lstPar(0)
                dttDest1 = lstPar(1)
                dttAllegato1 = lstPar(2)
                dttInfo1 = lstPar(3)
                dttAllegatoTmp1 = lstPar(4)
                dttBoundary1 = lstPar(5)
                Return objResult
            End If

            dttEmail1.Clear()

            ' The e-mail table is left with exactly one row of defaults, because later code writes
            ' to Rows(0).
            dttEmail1.Rows.Add()
            dttEmail1.Rows(0).Item("em_dtorsent") = Now
            dttEmail1.Rows(0).Item("em_tipo") = "O"
            dttEmail1.Rows(0).Item("em_prior") = 3
            dttEmail1.Rows(0).Item("em_richric") = " "
            dttEmail1.Rows(0).Item("em_dtorscad") = New DateTime(2099, 12, 31)
            dttEmail1.Rows(0).Item("em_indrisp") = " "
            dttEmail1.Rows(0).Item("em_tptesto") = "P"
            dttEmail1.Rows(0).Item("em_charset") = " "
            dttEmail1.Rows(0).Item("em_charset") = " "
            dttEmail1.Rows(0).Item("em_inoltrrepl") = "N"
            dttEmail1.Rows(0).Item("em_contomitt") = "0"
            dttEmail1.Rows(0).Item("em_idmsgest") = " "
            dttEmail1.Rows(0).Item("em_meeting") = "N"
            dttEmail1.Rows(0).Item("em_numrata") = 0
            dttEmail1.Rows(0).Item("em_numcontr") = 0
            dttEmail1.Rows(0).Item("em_codchia") = 0
            dttEmail1.Rows(0).Item("em_vers") = 0
            dttEmail1.Rows(0).Item("em_numord") = 0
            dttEmail1.Rows(0).Item("em_serie") = " "
            dttEmail1.Rows(0).Item("em_anno") = 0
            dttEmail1.Rows(0).Item("em_tipork") = " "
            dttEmail1.Rows(0).Item("em_codcrac") = 0
            dttEmail1.Rows(0).Item("em_codoppo") = 0
            ' These two columns may be absent, so they are set only when the table has them.
            If dttEmail1.Columns.Contains("em_qsprogr") Then : dttEmail1.Rows(0).Item("em_qsprogr") = 0 : End If
            If dttEmail1.Columns.Contains("em_socodsolu") Then : dttEmail1.Rows(0).Item("em_socodsolu") = 0 : End If

            dttDest1.Clear()
            ' The default of 0 applies to every recipient row added later, since the table itself
            ' is left empty.
            dttDest1.Columns("emd_leaddest").DefaultValue = 0

            dttAllegato1.Clear()

            dttInfo1.Clear()
            ' The info table gets its single state row back with both flags False, so the next
            ' part starts with no body and no attachment open. The blank charset is not a valid
            ' encoding name, so a conversion attempted with it fails and is skipped in
            ' TrascodificaCorpo.
            dttInfo1.Rows.Add()
            dttInfo1.Rows(0).Item("bAllegato") = False
            dttInfo1.Rows(0).Item("bCorpo") = False
            dttInfo1.Rows(0).Item("strCharset") = " "
            dttInfo1.Rows(0).Item("lTipoTesto") = 0
            dttInfo1.Rows(0).Item("bNonScaricare") = False
            dttInfo1.Rows(0).Item("bInvioSmtp") = False
            dttInfo1.Rows(0).Item("bBnet") = False

            dttAllegatoTmp1.Clear()

            dttBoundary1.Clear()

            Return True

        Catch Err As Exception
            GestioneErroriThread(Err)
        End Try

    End Function
#End Region

#Region "Crea Files"
    'Loop attraverso i files non scaricati e li salva in disco 
    Public Overridable Function CreaFile(ByVal strIndEmail As String, ByVal strId As String) As Boolean
        Try

            Return CreaFile(strIndEmail, strId, dttAllegatoTmp)

        Catch Err As Exception
            GestioneErroriThread(Err)
        End Try

    End Function

    ''' <summary>
    ''' Writes each attachment row to strAllegatiDir\Allegati\&lt;address&gt;\&lt;id&gt;\. Rows
    ''' typed rfc822 (embedded messages) are skipped. Each file name is built from the row position
    ''' and the content length, not from strNomeFile. Returns True after the loop. On an unexpected
    ''' error it reports and returns False, and LiberaMemoria runs in either case.
    ''' </summary>
    Public Overridable Function CreaFile(ByVal strIndEmail As String, ByVal strId As String, ByRef dttAllegatoTmp1 As DataTable) As Boolean
        Dim nRiga As Integer
        Dim StreamWriter As StreamWriter
        Dim strDirDestinazione As String
        Dim strNomeFile As String
        Dim strDimensione As String
        Dim nPosindiceOrd As Integer
        Dim i As Integer
        Dim Err As Exception
        Dim strTmp() As String

        Try

            Dim lstPar As New ArrayList(New Object() {strIndEmail, strId, dttAllegatoTmp1})
            Dim objResult As Object = Nothing
            If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, lstPar, objResult) Then
                dttAllegatoTmp1 = lstPar(2)
                Return objResult
            End If
            StreamWriter = Nothing
            For nRiga = 0 To dttAllegatoTmp1.Rows.Count - 1

                If NTSCStr(dttAllegatoTmp1.Rows(nRiga).Item("strTipologia")).ToLower = "rfc822" Then Continue For
                strTmp = strIndEmail.Split(":")

                If strTmp.Length > 1 Then
                    strIndEmail = strTmp(1)
                Else
                    strIndEmail = strTmp(0)
                End If

                strDirDestinazione = strAllegatiDir & "\Allegati\" & NormalizzaNomeCartella(strIndEmail) & "\" & NormalizzaNomeCartella(strId) & "\"

                ' Characters that Windows forbids in file names become underscores in the stored
                ' attachment name.
                dttAllegatoTmp1.Rows(nRiga).Item("strNomeFile") = NTSCStr(dttAllegatoTmp1.Rows(nRiga).Item("strNomeFile")).Replace("\", "_").Replace("/", "_").Replace(":", "_").Replace("*", "_").Replace("?", "_").Replace(Chr(34), "_").Replace("<", "_").Replace(">", "_").Replace("|", "_")

                If Not Directory.Exists(strDirDestinazione) Then : Directory.CreateDirectory(strDirDestinazione) : End If

                ' Removes quoted-printable soft line breaks ("=" followed by CRLF) and stores the
                ' joined content back in the row.
                dttAllegatoTmp1.Rows(nRiga).Item("strFile") = NTSCStr(dttAllegatoTmp1.Rows(nRiga).Item("strFile")).Trim.Replace("=" & vbCrLf, String.Empty)

                ' The index starts at 10, so row 0 is named 010 and names stay three digits until
                ' row 990.
                nPosindiceOrd = nRiga + 10

                strNomeFile = nPosindiceOrd.ToString("000")
                ' The size part is the length in KB times 100, converted with NTSCInt. For
                ' example, 512 characters give 0.5 × 100 = 50, and file 010 plus 50 is padded to
                ' 010500.
                strDimensione = NTSCStr(NTSCInt((NTSCStr(dttAllegatoTmp1.Rows(nRiga).Item("strFile")).Length / 1024) * 100))

                ' Up to 101 attempts 100 ms apart, about 10 seconds in all, ride out a file that
                ' is briefly locked. Err keeps the last failure for the report below.
                For i = 0 To 100
                    Try
                        StreamWriter = New StreamWriter(strDirDestinazione & (strNomeFile & strDimensione).PadRight(6, "0"), False, Encoding.Default)
                        Exit For
                    Catch Err
                        Threading.Thread.Sleep(100)
                    End Try

                Next
                ' A file that could not be opened is reported and the next attachment is saved.
                If StreamWriter Is Nothing Then GestioneErroriThread(Err) : Continue For
                ' Finally closes the writer and resets it to Nothing, so the next row's check sees
                ' only its own open attempt.
                Try
                    StreamWriter.Write(dttAllegatoTmp1.Rows(nRiga).Item("strFile").ToString)
                    StreamWriter.Flush()
                Finally
                    StreamWriter.Close()
                    StreamWriter = Nothing
                End Try

            Next

            Return True

        Catch Err
            GestioneErroriThread(Err)
        Finally
            strDirDestinazione = Nothing
            strTmp = Nothing
            LiberaMemoria()
        End Try

    End Function

    ''' <summary>
    ''' Replaces characters Windows forbids with underscores. A non-empty name made only of dots and
    ''' spaces has its dots replaced too, so ".." becomes "__" and cannot refer to a parent folder.
    ''' An empty name is returned unchanged.
    ''' </summary>
    Private Function NormalizzaNomeCartella(ByVal strNome As String) As String
        strNome = NTSCStr(strNome).Replace("\", "_").Replace("/", "_").Replace(":", "_").Replace("*", "_").Replace("?", "_").Replace(Chr(34), "_").Replace("<", "_").Replace(">", "_").Replace("|", "_")
        If strNome.Length > 0 AndAlso strNome.Trim.Trim("."c).Length = 0 Then strNome = strNome.Replace(".", "_")
        Return strNome
    End Function

#End Region

#Region "Trascodifica"
    'Trascodifica il corpo dell'email da Quoted-printable in format leggibile
    Public Overridable Function TrascodificaCorpo() As Boolean
        Try

            ' Decodes the body held in the class's info table.
            Return TrascodificaCorpo(dttInfo)

        Catch Err As Exception
            GestioneErroriThread(Err)
        End Try

    End Function

    'Trascodifica il corpo dell'email da Quoted-printable in format leggibile
    Public Overridable Function TrascodificaCorpo(ByRef dttInfo1 As DataTable) As Boolean
        ' Decodes the stored body according to its transfer encoding, then converts it from the
        ' declared charset. When bCalendar is 1, it swaps the body for a short translated
        ' appointment summary. The result goes back into strMsg. Decoding and conversion failures
        ' are swallowed, and the text is kept as it was at that point.
        Dim strVet() As Byte
        Dim strTmp As String
        Dim strEncoding As String
        Dim strApp As String
        Dim Err As Exception
        Dim i As Integer
        Dim lPos As Integer

        Try

            Dim lstPar As New ArrayList(New Object() {dttInfo1})
            Dim objResult As Object = Nothing
            If CheckInvokeCustomFunction(CustomClass, Me, MethodInfo.GetCurrentMethod, lstPar, objResult) Then
                dttInfo1 = lstPar(0)
                Return objResult
            End If

            strTmp = NTSCStr(dttInfo1.Rows(0).Item("strMsg")).Trim
            strEncoding = NTSCStr(dttInfo1.Rows(0).Item("strEncoding")).ToLower.Trim

            If strEncoding = "quoted-printable" Then
                strTmp = DecodeQP(strTmp.ToCharArray)

            ElseIf strEncoding = "base64" Then
                Try
                    ' Only the first space-separated token is decoded, with trailing dots removed.
                    ' If the Base64 is malformed, the exception is ignored and the encoded text
                    ' stays as the body.
                    strVet = Convert.FromBase64String(strTmp.Trim.Split(" ")(0).TrimEnd("."))
                    strTmp = New String(Encoding.Default.GetChars(strVet))
                Catch Err
                End Try

            End If

            If strTmp.Trim <> "" Then
                Try
                    ' Text that already holds these accented letters is treated as correctly
                    ' decoded and is not converted.
                    If strTmp.IndexOfAny("èàùìòé".ToCharArray) = -1 Then
                        ' HTML (type 3) that declares its own charset through an http-equiv
                        ' content-type tag is not converted. Every other text is converted.
                        If NTSCInt(dttInfo1.Rows(0).Item("lTipoTesto")) <> 3 Or Not (NTSCInt(dttInfo1.Rows(0).Item("lTipoTesto")) = 3 And strTmp.IndexOf("http-equiv=", StringComparison.CurrentCultureIgnoreCase) <> -1 And strTmp.IndexOf("content-type", StringComparison.CurrentCultureIgnoreCase) <> -1 And strTmp.IndexOf("charset", StringComparison.CurrentCultureIgnoreCase) <> -1) Then
                            ' The text is turned into bytes with the default encoding, read as the
                            ' declared charset, and rebuilt. An unknown charset name throws, and
                            ' the catch keeps the text unchanged.
                            strVet = Encoding.Convert(Encoding.GetEncoding(NTSCStr(dttInfo1.Rows(0).Item("strCharset"))), Encoding.Default, Encoding.Default.GetBytes(strTmp.ToCharArray))
                            strTmp = New String(Encoding.Default.GetChars(strVet))
                        End If
                    End If
                Catch Err
                End Try
            End If

            If NTSCInt(dttInfo1.Rows(0).Item("bCalendar")) = 1 Then
                strApp = ""
                strApp = oApp.Tr(Me, 129509762923244989, "Appuntamento")

                ' Each property is taken from its key up to the next CRLF, and only the piece
                ' between the first and second colon is used. For example, LOCATION:Room 1 adds
                ' "Luogo: Room 1". The check i > 0 means a key at position 0 is never matched.
                i = strTmp.ToUpper.IndexOf("SUMMARY")

                If i > 0 AndAlso strTmp.IndexOf(vbCrLf, i) - i > 0 AndAlso strTmp.Substring(strTmp.IndexOf(vbCrLf, i) - i).Contains(":") Then : strApp = strApp & vbCrLf & oApp.Tr(Me, 129509769712055569, "Oggetto: ") & strTmp.Substring(i, strTmp.IndexOf(vbCrLf, i) - i).Split(":")(1) : End If

                i = strTmp.ToUpper.IndexOf("LOCATION")

                If i > 0 AndAlso strTmp.IndexOf(vbCrLf, i) - i > 0 AndAlso strTmp.Substring(strTmp.IndexOf(vbCrLf, i) - i).Contains(":") Then : strApp = strApp & vbCrLf & oApp.Tr(Me, 129509769725964934, "Luogo: ") & strTmp.Substring(i, strTmp.IndexOf(vbCrLf, i) - i).Split(":")(1) : End If

                i = strTmp.ToUpper.IndexOf("DTSTART;TZID")

                If i > 0 AndAlso strTmp.IndexOf(vbCrLf, i) - i > 0 AndAlso strTmp.Substring(strTmp.IndexOf(vbCrLf, i) - i).Contains(":") Then : strApp = strApp & vbCrLf & oApp.Tr(Me, 129509769738936589, "Dal: ") & TraduciDataCalendario(strTmp.Substring(i, strTmp.IndexOf(vbCrLf, i) - i).Split(":")(1)) : End If

                i = strTmp.ToUpper.IndexOf("DTEND;TZID")

                If i > 0 AndAlso strTmp.IndexOf(vbCrLf, i) - i > 0 AndAlso strTmp.Substring(strTmp.IndexOf(vbCrLf, i) - i).Contains(":") Then : strApp = strApp & vbCrLf & oApp.Tr(Me, 129509769746907124, "Al: ") & TraduciDataCalendario(strTmp.Substring(i, strTmp.IndexOf(vbCrLf, i) - i).Split(":")(1)) : End If

                ' DESCRIPTION may continue on folded lines, where a CRLF is followed by a space.
                ' The loop below walks past each of these.
                i = strTmp.ToUpper.IndexOf("DESCRIPTION")

                If i > 0 AndAlso strTmp.IndexOf(vbCrLf, i) - i > 0 AndAlso strTmp.Substring(strTmp.IndexOf(vbCrLf, i) - i).Contains(":") Then
                    lPos = i
                    Do While True
                        ' The loop ends at the first CRLF that is not followed by a space, which
                        ' marks the end of the description.
                        lPos = strTmp.IndexOf(vbCrLf, lPos)
                        If strTmp.Substring(lPos + 2, 1) <> " " Then
                            Exit Do
                        End If
                        lPos = lPos + 2
                    Loop

                    ' This split at the first colon only keeps colons inside the description.
                    ' Literal \n sequences become line breaks and literal \r sequences are
                    ' dropped.
                    strApp = strApp & vbCrLf & strTmp.Substring(i, lPos - i).Split(New Char() {":"c}, 2)(1).Replace("\n", vbCrLf).Replace("\r", String.Empty)
                End If

                ' The whole body is replaced by the appointment summary.
                strTmp = strApp
            End If

            dttInfo1.Rows(0).Item("strMsg") = strTmp

            Return True

        Catch Err
            'Gestione errori
            GestioneErroriThread(Err)

        Finally

            ' The Finally block runs on every path, including the early custom return, and
            ' releases the working strings before LiberaMemoria.
            strTmp = Nothing
            strVet = Nothing
            LiberaMemoria()

        End Try

    End Function

    ''' <summary>
    ''' Decodes quoted-printable text. "=XX" becomes the character with hex code XX, and "="
    ''' followed by CRLF is dropped as a soft line break. A "=" among the last two characters is
    ''' dropped. Returns "" if an error is handled.
    ''' </summary>
    Public Overridable Function DecodeQP(ByVal Chars() As Char) As String
        Dim i As Integer
        Dim sbTesto As StringBuilder
        Dim strHex As String
        Dim nCodice As Integer

        Try
            sbTesto = New StringBuilder

            For i = 0 To Chars.Length - 1
                If Chars(i) = "=" Then
                    If Not i + 2 > Chars.Length - 1 Then
                        ' Skipping two positions here plus the loop step removes "=", CR and LF
                        ' together.
                        If Chars(i + 1) & Chars(i + 2) <> vbCrLf Then
                            strHex = Chars(i + 1) & Chars(i + 2)
                            nCodice = NTSCInt(Val("&H" & strHex))
                            ' Only an exact uppercase two-digit hex pair is decoded. "3D"
                            ' round-trips through Val and Hex and gives "=". A pair like "3d" or
                            ' "G1" fails the comparison, so the "=" becomes a space and the two
                            ' characters are copied as plain text.
                            If strHex = Hex(nCodice).PadLeft(2, "0"c) Then
                                sbTesto.Append(Chr(nCodice))
                                i = i + 2
                            Else
                                sbTesto.Append(" "c)
                            End If
                        Else
                            i = i + 2
                        End If
                    End If
                Else
                    sbTesto.Append(Chars(i))
                End If
            Next

            Return sbTesto.ToString

        Catch Err As Exception
            GestioneErroriThread(Err)
            Return ""
        End Try

    End Function

#End Region

End Class
