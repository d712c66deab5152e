' Maps one parsed mail header, given as a name and value pair in strMsg, onto in-memory tables for
' a message being read: row 0 of dttEmail1 holds the message fields, dttDest1 collects recipient
' rows, dttBoundary1 collects multipart boundaries, dttAllegatoTmp1 holds attachment rows indexed
' by nAllegato, and row 0 of dttInfo1 carries parse-state flags. Several branches depend on state
' left by earlier calls. The bCorpo and bAllegato flags decide where an encoding or charset lands.
' nAllegato, advanced through TraduciParametro_InizializzaAllegato, picks the attachment row that
' later headers write to. The result of From and Sender depends on which of them arrives first.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Web.Mail
Imports BEXXSOCI.LibWrapV1_Wrapper
Imports BEXXSOCI.CLSXXSOCI
Imports BEXXSOCI.CLSGEMAI
Imports System.Text
Imports System.IO.Path

Partial Public Class CLEEMGMAI
    Inherits CLE__BASN

#Region " ConvertiCID"

#Region " ConvertiCID-1"

#End Region 'ConvertiCID-1

#Region " DecodificaQP: ConvertiCID-2"

#End Region 'DecodificaQP: ConvertiCID-2

#Region " Ricerca ConvertiCID: ConvertiCID-3"

#End Region 'Ricerca ConvertiCID: ConvertiCID-3

#End Region 'ConvertiCID

#Region " Funzioni"


#Region " TraduciParametro"
    ''' <summary>
    ''' Returns True once the header has been applied or deliberately ignored. If an exception is
    ''' caught, it is passed to GestioneErroriThread and the function falls through to the default
    ''' Boolean result, False. The ByRef tables and nAllegato carry state across calls, so callers
    ''' must pass the same objects for every header of one message.
    ''' </summary>
    Public Overridable Function TraduciParametro(ByVal strMsg() As String, ByRef nAllegato As Integer, ByRef dttInfo1 As DataTable, ByRef dttAllegatoTmp1 As DataTable, ByRef dttBoundary1 As DataTable,
                                    ByRef dttEmail1 As DataTable, ByRef dttDest1 As DataTable) As Boolean
        Dim strParametri() As String
        Dim nRigaNuovoDestinatario As Integer
        Dim strParametri2() As String
        Dim strParola As String = ""
        Dim bAccettata As Boolean = True
        Try
            ' The argument order here fixes the indexes read back below. strMsg sits at index 0
            ' and is not copied back, while index 1 and indexes 2 to 6 map onto nAllegato and the
            ' five tables.
            Dim v() As Object = {strMsg, nAllegato, dttInfo1, dttAllegatoTmp1, dttBoundary1, dttEmail1, dttDest1}
            Dim args As New System.Collections.ArrayList(v)
            Dim result As Object = Nothing
            ' If a custom override handles the call, its possibly replaced ByRef values are taken
            ' from the argument list and its result is returned, so none of the standard parsing
            ' below runs.
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, args, result) Then
                nAllegato = NTSCInt(args.Item(1))
                dttInfo1 = DirectCast(args.Item(2), DataTable)
                dttAllegatoTmp1 = DirectCast(args.Item(3), DataTable)
                dttBoundary1 = DirectCast(args.Item(4), DataTable)
                dttEmail1 = DirectCast(args.Item(5), DataTable)
                dttDest1 = DirectCast(args.Item(6), DataTable)
                Return CBool(result)
            End If

            ' strMsg(0) is the header name, matched case-insensitively after trimming, and
            ' strMsg(1) is its raw value. Header names not listed in any Case are ignored and
            ' still return True.
            Select Case strMsg(0).ToLower.Trim
                Case "content-type"
                    'lavoro su più parametri
                    strParametri = strMsg(1).Split(CChar("/"))
                    ' The media type before the slash picks the branch. A value with no slash
                    ' leaves strParametri with a single element, which the text and default
                    ' branches check for.
                    Select Case strParametri(0).Trim.ToLower
                        Case "multipart"
                            ' Looks for the fragment after a slash that mentions boundary and
                            ' re-splits only that one on semicolons. If none mentions it,
                            ' strParametri stays as the slash split, and the loop below finds no
                            ' boundary parameter.
                            For i As Integer = 1 To strParametri.Length - 1
                                If strParametri(i).IndexOf("boundary", StringComparison.CurrentCultureIgnoreCase) <> -1 Then
                                    'l'ho trovato: spezzo
                                    strParametri = strParametri(i).Split(CChar(";"))
                                    Exit For
                                End If
                            Next
                            For i As Integer = 0 To strParametri.Length - 1
                                ' Splitting on equals signs also breaks boundaries that themselves
                                ' contain '=', so the pieces after the boundary key are glued back
                                ' together below.
                                strParametri2 = strParametri(i).Split(CChar("="))
                                For j As Integer = 0 To strParametri2.Length - 1
                                    If strParametri2(j).ToLower.Trim = "boundary" Then
                                        strParola = ""
                                        ' Rebuilds the value by appending each piece plus '='. An
                                        ' empty piece stands for a doubled '='. The loop stops at
                                        ' a piece ending in a quote, unless that piece is the
                                        ' first one. For boundary="abc==" the pieces are "abc,
                                        ' empty and a lone quote, giving "abc==" plus the quote
                                        ' before the trim.
                                        For k As Integer = j + 1 To strParametri2.Length - 1
                                            If strParametri2(k) <> "" Then
                                                If strParametri2(k).Substring(strParametri2(k).Length - 1, 1) <> """" _
                                                    Or strParola = "" Then
                                                    strParola = strParola & strParametri2(k) & "="
                                                Else
                                                    strParola = strParola & strParametri2(k)
                                                    Exit For
                                                End If
                                            Else
                                                strParola = strParola & "="
                                            End If
                                        Next
                                        ' Drops the last character: the extra '=' appended after
                                        ' an unquoted value (boundary=abc gives abc=, then abc),
                                        ' or the closing quote of a quoted one. The Trim of quotes
                                        ' on the next lines removes what is left.
                                        strParola = strParola.Substring(0, strParola.Length - 1)
                                        dttBoundary1.Rows.Add()
                                        ' Each multipart header adds one boundary row, so nested
                                        ' multiparts accumulate in order of appearance.
                                        dttBoundary1.Rows(dttBoundary1.Rows.Count - 1)("strBoundary") = strParola.Trim(""""c)
                                        Exit For
                                    End If
                                Next
                            Next
                        Case "text"
                            ' A bare "text" with no subtype is left alone.
                            If strParametri.Length = 1 Then
                                Exit Select
                            End If
                            strParametri = strParametri(1).Split(CChar(";"))
                            If strParametri.Length > 1 Then
                                ' Index 0 is the subtype. A name or filename parameter among the
                                ' rest means the text part is a file, so it is treated as an
                                ' attachment instead of body text.
                                For i As Integer = 1 To strParametri.Length - 1
                                    strParametri2 = strParametri(i).Split(CChar("="))
                                    If strParametri2(0).ToLower.Trim = "name" Or _
                                        strParametri2(0).ToLower.Trim = "filename" Then
                                        bAccettata = False
                                    End If
                                Next
                            End If
                            If bAccettata Then
                                ' Codes passed to TraduciParametro_TipoDiTesto: 3 for html, 2 for
                                ' plain, 4 for calendar, and 1 for any other text subtype.
                                Select Case strParametri(0).ToLower
                                    Case "html"
                                        TraduciParametro_TipoDiTesto(3, strParametri, dttInfo1)
                                    Case "plain"
                                        TraduciParametro_TipoDiTesto(2, strParametri, dttInfo1)
                                    Case "calendar"
                                        TraduciParametro_TipoDiTesto(4, strParametri, dttInfo1)
                                    Case Else
                                        TraduciParametro_TipoDiTesto(1, strParametri, dttInfo1)
                                End Select
                            Else
                                ' A calendar part carrying a file name is skipped entirely: no
                                ' attachment row is created.
                                If strParametri(0).ToLower = "calendar" Then
                                    Return True
                                End If
                                ' Creates or advances the current attachment row before it is
                                ' indexed with nAllegato, so this call must come first.
                                TraduciParametro_InizializzaAllegato(nAllegato, dttInfo1, dttAllegatoTmp1)
                                dttAllegatoTmp1.Rows(nAllegato)("strTipologia") = strParametri(0)
                                TraduciParametro_TrovaNomeFile(strParametri, dttAllegatoTmp1.Rows(nAllegato))
                            End If

                        ' Any other major type, such as image, application or message, always
                        ' opens an attachment. The subtype is stored as its tipologia only when a
                        ' slash part exists.
                        Case Else
                            'tipo allegato nuovo allegato allegato_messaggio e immagine
                            TraduciParametro_InizializzaAllegato(nAllegato, dttInfo1, dttAllegatoTmp1)
                            If strParametri.Length > 1 Then
                                strParametri = strParametri(1).Split(CChar(";"))
                                dttAllegatoTmp1.Rows(nAllegato)("strTipologia") = strParametri(0)
                                TraduciParametro_TrovaNomeFile(strParametri, dttAllegatoTmp1.Rows(nAllegato))
                            End If
                    End Select
                Case "content-transfer-encoding"
                    ' The encoding goes to the body, to the current attachment, or, before either
                    ' flag is set, to strEncodingTmp as the message-level default.
                    If dttInfo1.Rows(0)("bCorpo") Then
                        dttInfo1.Rows(0)("strEncoding") = strMsg(1)
                    ElseIf dttInfo1.Rows(0)("bAllegato") Then
                        dttAllegatoTmp1.Rows(nAllegato)("strEncoding") = strMsg(1)
                    Else
                        strEncodingTmp = strMsg(1) 'Encoding che ha definito nella testata del msg.
                    End If
                Case "content-disposition"
                    TraduciParametro_InizializzaAllegato(nAllegato, dttInfo1, dttAllegatoTmp1)
                    ' The guard keeps the row lookup from using a negative index if no attachment
                    ' row was made.
                    If nAllegato >= 0 Then
                        TraduciParametro_TrovaNomeFile(strMsg(1).Split(CChar(";")), dttAllegatoTmp1.Rows(nAllegato))
                    End If
                Case "date"
                    strParola = strMsg(1)
                    ' A trailing comment in parentheses, such as a zone name, is cut off. This
                    ' drops the closing parenthesis first and then keeps only the text before the
                    ' opening one.
                    If strParola.Contains("(") Then
                        strParola = strParola.Substring(0, strParola.Length - 1).Split(CChar("("))(0)
                    End If

                    ' Strips trailing non-digits, such as spaces, so the value ends on the last
                    ' digit of the time or offset.
                    While Not IsNumeric(strParola.Substring(strParola.Length - 1, 1))
                        strParola = strParola.Substring(0, strParola.Length - 1)
                    End While
                    ' Keeps only the part after the last comma, which removes a leading weekday
                    ' name.
                    strParametri = strParola.Split(CChar(","))
                    Dim strData As String = strParametri(strParametri.Length - 1)
                    Dim dDataOraRicevimento As Date
                    If Not Date.TryParse(strData, dDataOraRicevimento) Then
                        ' Fallback parse: dots become colons for times written with dots, and
                        ' anything from the first '-' or '+' on is dropped to remove the zone
                        ' offset.
                        Date.TryParse(strData.Replace(".", ":").Split(CChar("-"), CChar("+"))(0), dDataOraRicevimento)
                    End If
                    ' If both parses fail, the date keeps its default value and the sent date is
                    ' left unchanged.
                    If dDataOraRicevimento <> Nothing Then dttEmail1.Rows(0)("em_dtorsent") = dDataOraRicevimento
                Case "subject"
                    ' CodificaTesto returns the text through strParola. Leading tabs and spaces
                    ' are removed, folded line breaks become spaces, and the result is cut to 255
                    ' characters.
                    CodificaTesto(strMsg(1), strParola)
                    strParola = strParola.TrimStart(CChar(vbTab), " "c).Replace(vbCrLf, " ")
                    If strParola.Length > 255 Then strParola = strParola.Substring(0, 255)
                    dttEmail1.Rows(0)("em_oggetto") = strParola
                Case "from"
                    ' From fills the sender only while no reply address exists. Once Sender has
                    ' moved an earlier sender into em_indrisp, a later From value is stored there
                    ' as the raw reply address.
                    If NTSCStr(dttEmail1.Rows(0)("em_indrisp")).Trim = "" Then
                        ' Splitting on '<' separates a display name from an address in angle
                        ' brackets. Without brackets, the whole value is used for both the address
                        ' and the name.
                        strParametri = strMsg(1).Split(CChar("<"))
                        If strParametri.Length > 1 Then
                            CodificaTesto(strParametri(0).Trim.Trim(CChar("""")), strParola)
                            dttEmail1.Rows(0)("em_mitt") = strParametri(1).Trim.Trim(CChar(">")).Replace(vbCrLf, " ")
                            dttEmail1.Rows(0)("em_nomemitt") = strParola.Replace(vbCrLf, " ")
                        Else
                            dttEmail1.Rows(0)("em_mitt") = strParametri(0).Trim.Trim(CChar("""")).Replace(vbCrLf, " ")
                            dttEmail1.Rows(0)("em_nomemitt") = strParametri(0).Trim.Trim(CChar("""")).Replace(vbCrLf, " ")
                        End If
                    Else
                        'un messaggio di reply
                        dttEmail1.Rows(0)("em_indrisp") = strMsg(1)
                    End If
                Case "to"
                    ' A value containing undisclosed-recipient adds no To rows.
                    If strMsg(1).IndexOf("undisclosed-recipient", StringComparison.CurrentCultureIgnoreCase) = -1 Then
                        ' Splitting on commas also splits quoted display names that contain a
                        ' comma. A fragment without '@' is then merged into the next fragment when
                        ' that fragment holds '<'.
                        strParametri = strMsg(1).Split(CChar(","))
                        For i As Integer = 0 To strParametri.Length - 1
                            If strParametri(i).Trim <> "" Then
                                If strParametri(i).IndexOf("@") > -1 Then
                                    dttDest1.Rows.Add()
                                    nRigaNuovoDestinatario = dttDest1.Rows.Count - 1
                                    dttDest1.Rows(nRigaNuovoDestinatario)("emd_dest") = " "
                                    strParametri2 = strParametri(i).Split(CChar("<"))
                                    If strParametri2.Length > 1 Then
                                        ' The display name is stripped of spaces, tabs and single
                                        ' or double quotes before CodificaTesto. Address and name
                                        ' are each capped at 255 characters.
                                        CodificaTesto(strParametri2(0).TrimStart(" "c, vbTab, CChar("'"), CChar("""")).TrimEnd(" "c, vbTab, " "c, CChar("'"), CChar("""")), strParola)
                                        dttDest1.Rows(nRigaNuovoDestinatario)("emd_dest") = MaxStringLen(strParametri2(1).Trim(" "c, CChar(">"), vbTab).Replace(vbCrLf, " "), 255)
                                        dttDest1.Rows(nRigaNuovoDestinatario)("emd_nomedest") = MaxStringLen(strParola.Replace(vbCrLf, " "), 255)
                                    Else
                                        dttDest1.Rows(nRigaNuovoDestinatario)("emd_dest") = MaxStringLen(strParametri2(0).TrimStart(" "c, vbTab, " "c, CChar("'"), CChar("""")).TrimEnd(" "c, vbTab, " "c, CChar("'"), CChar("""")).Replace(vbCrLf, " "), 255)
                                        dttDest1.Rows(nRigaNuovoDestinatario)("emd_nomedest") = MaxStringLen(NTSCStr(dttDest1.Rows(nRigaNuovoDestinatario)("emd_dest")).Replace(vbCrLf, " "), 255)
                                    End If
                                    If NTSCStr(dttDest1.Rows(nRigaNuovoDestinatario)("emd_dest")).Trim = "" Then dttDest1.Rows(nRigaNuovoDestinatario)("emd_dest") = " "
                                    dttDest1.Rows(nRigaNuovoDestinatario)("emd_nomedest") = NTSCStr(dttDest1.Rows(nRigaNuovoDestinatario)("emd_nomedest")).Trim.Replace(vbCrLf, " ")
                                    ' Recipient kind codes used in this method: T for To, C for
                                    ' Cc, D for Bcc, and B for the reference rows built from the
                                    ' tilde-separated header further down.
                                    dttDest1.Rows(nRigaNuovoDestinatario)("emd_tipodes") = "T"
                                    ' emd_riga is the row's position in dttDest1, so it keeps
                                    ' counting across To, Cc and Bcc rows of the same message.
                                    dttDest1.Rows(nRigaNuovoDestinatario)("emd_riga") = nRigaNuovoDestinatario
                                Else
                                    ' Prepends the name fragment to the next one with a space, so
                                    ' the comma inside the name is lost. A fragment without '@'
                                    ' that is not followed by a bracketed address is dropped.
                                    If i < strParametri.Length - 1 AndAlso strParametri(i + 1).IndexOf("<") > -1 Then
                                        strParametri(i + 1) = strParametri(i) & " " & strParametri(i + 1)
                                    End If
                                End If
                            End If
                        Next
                    End If
                Case "cc"
                    ' Same parsing as To, but these rows are tagged C and get no final
                    ' blank-address or name-trim pass.
                    If Not strMsg(1).ToLower.Contains("undisclosed-recipient") Then
                        strParametri = strMsg(1).Split(","c)
                        For i As Integer = 0 To strParametri.Length - 1
                            If strParametri(i).Trim <> "" Then
                                If strParametri(i).IndexOf("@") > -1 Then
                                    dttDest1.Rows.Add()
                                    nRigaNuovoDestinatario = dttDest1.Rows.Count - 1
                                    dttDest1.Rows(nRigaNuovoDestinatario)("emd_dest") = " "
                                    strParametri2 = strParametri(i).Split(CChar("<"))
                                    If strParametri2.Length > 1 Then
                                        CodificaTesto(strParametri2(0).TrimStart(" "c, vbTab, CChar("'"), CChar("""")).TrimEnd(" "c, vbTab, " "c, CChar("'"), CChar("""")), strParola)
                                        dttDest1.Rows(nRigaNuovoDestinatario)("emd_dest") = MaxStringLen(strParametri2(1).Trim(" "c, CChar(">"), vbTab).Replace(vbCrLf, " "), 255)
                                        dttDest1.Rows(nRigaNuovoDestinatario)("emd_nomedest") = MaxStringLen(strParola.Replace(vbCrLf, " "), 255)
                                    Else
                                        dttDest1.Rows(nRigaNuovoDestinatario)("emd_dest") = MaxStringLen(strParametri2(0).TrimStart(" "c, vbTab, CChar("'"), CChar("""")).TrimEnd(" "c, vbTab, " "c, CChar("'"), CChar("""")).Replace(vbCrLf, " "), 255)
                                        dttDest1.Rows(nRigaNuovoDestinatario)("emd_nomedest") = MaxStringLen(NTSCStr(dttDest1.Rows(nRigaNuovoDestinatario)("emd_dest")).Replace(vbCrLf, " "), 255)
                                    End If
                                    dttDest1.Rows(nRigaNuovoDestinatario)("emd_tipodes") = "C"
                                    dttDest1.Rows(nRigaNuovoDestinatario)("emd_riga") = nRigaNuovoDestinatario
                                Else
                                    If i < strParametri.Length - 1 AndAlso strParametri(i + 1).IndexOf("<") > -1 Then
                                        strParametri(i + 1) = strParametri(i) & " " & strParametri(i + 1)
                                    End If
                                End If
                            End If
                        Next
                    End If

                Case "bcc"
                    ' Same parsing as Cc, with rows tagged D.
                    If Not strMsg(1).ToLower.Contains("undisclosed-recipient") Then
                        strParametri = strMsg(1).Split(","c)
                        For i As Integer = 0 To strParametri.Length - 1
                            If strParametri(i).Trim <> "" Then
                                If strParametri(i).IndexOf("@") > -1 Then
                                    dttDest1.Rows.Add()
                                    nRigaNuovoDestinatario = dttDest1.Rows.Count - 1
                                    dttDest1.Rows(nRigaNuovoDestinatario)("emd_dest") = " "
                                    strParametri2 = strParametri(i).Split(CChar("<"))
                                    If strParametri2.Length > 1 Then
                                        CodificaTesto(strParametri2(0).TrimStart(" "c, vbTab, CChar("'"), CChar("""")).TrimEnd(" "c, vbTab, " "c, CChar("'"), CChar("""")), strParola)
                                        dttDest1.Rows(nRigaNuovoDestinatario)("emd_dest") = MaxStringLen(strParametri2(1).Trim(" "c, CChar(">"), vbTab).Replace(vbCrLf, " "), 255)
                                        dttDest1.Rows(nRigaNuovoDestinatario)("emd_nomedest") = MaxStringLen(strParola.Replace(vbCrLf, " "), 255)
                                    Else
                                        dttDest1.Rows(nRigaNuovoDestinatario)("emd_dest") = MaxStringLen(strParametri2(0).TrimStart(" "c, vbTab, CChar("'"), CChar("""")).TrimEnd(" "c, vbTab, " "c, CChar("'"), CChar("""")).Replace(vbCrLf, " "), 255)
                                        dttDest1.Rows(nRigaNuovoDestinatario)("emd_nomedest") = MaxStringLen(NTSCStr(dttDest1.Rows(nRigaNuovoDestinatario)("emd_dest")).Replace(vbCrLf, " "), 255)
                                    End If
                                    dttDest1.Rows(nRigaNuovoDestinatario)("emd_tipodes") = "D"
                                    dttDest1.Rows(nRigaNuovoDestinatario)("emd_riga") = nRigaNuovoDestinatario
                                Else
                                    If i < strParametri.Length - 1 AndAlso strParametri(i + 1).IndexOf("<") > -1 Then
                                        strParametri(i + 1) = strParametri(i) & " " & strParametri(i + 1)
                                    End If
                                End If
                            End If
                        Next
                    End If
                Case "charset"
                    ' The charset goes to the body while no attachment is open, otherwise to the
                    ' current attachment row. Both body branches store the value as given.
                    If Not dttInfo1.Rows(0)("bAllegato") Then
                        If strMsg(1).Length <= 25 Then
                            dttInfo1.Rows(0)("strCharset") = strMsg(1)
                        Else
                            dttInfo1.Rows(0)("strCharset") = strMsg(1)
                        End If
                    Else
                        dttAllegatoTmp1.Rows(nAllegato)("strCharset") = strMsg(1).Trim
                    End If
                Case "content-id"
                    ' The content id is attached only to an existing attachment row. For the body
                    ' it is ignored.
                    If nAllegato >= 0 Then
                        dttAllegatoTmp1.Rows(nAllegato)("strCid") = strMsg(1).Trim
                    End If
                    'non è vero che ci mette solo l'indirizzo col nome ci mette anche altre cose, oppure solo il nome senza l'indirizzo
                Case "sender"
                    If strMsg(1).Trim <> "" Then
                        ' If a sender is already set, it is kept as the reply address in the form
                        ' "name" <address> before this header replaces the sender.
                        If NTSCStr(dttEmail1.Rows(0)("em_mitt")) <> "" Then dttEmail1.Rows(0)("em_indrisp") = """" & NTSCStr(dttEmail1.Rows(0)("em_nomemitt")) & """ <" & NTSCStr(dttEmail1.Rows(0)("em_mitt")) & ">"
                        strParametri = strMsg(1).Split(CChar("<"))
                        If strParametri.Length > 1 Then
                            dttEmail1.Rows(0)("em_mitt") = strParametri(1).Trim(" "c, CChar(">"))
                            dttEmail1.Rows(0)("em_nomemitt") = strParametri(0).Trim(" "c, CChar(""""))
                        Else
                            dttEmail1.Rows(0)("em_mitt") = strParametri(0).Trim(" "c, CChar(""""))
                            dttEmail1.Rows(0)("em_nomemitt") = strParametri(0).Trim(" "c, CChar(""""))
                        End If
                    End If
                Case "message-id"
                    If strMsg(1).Trim <> "" Then
                        dttEmail1.Rows(0)("em_idmsgest") = strMsg(1).Trim
                        ' In an IMAP session, a message id containing a fixed host name marks the
                        ' message through the bInvioSmtp flag.
                        If bImapSession AndAlso NTSCStr(dttEmail1.Rows(0)("em_idmsgest")).IndexOf("outbound.mailhub.example", StringComparison.CurrentCultureIgnoreCase) > -1 Then
                            dttInfo1.Rows(0)("bInvioSmtp") = True
                        End If
                    End If
                Case "in-reply-to", "references"
                    If strMsg(1).Trim <> "" Then
                        ' Only the first space-separated id is used. A single id, or the first of
                        ' several, is stored only if it fits in 255 characters, and a later
                        ' matching header overwrites an earlier one.
                        strParametri = strMsg(1).Trim.Split(CChar(" "))
                        If strParametri.Length = 1 Then
                            'Conta soltanto fino a 255 il campo non ha questa lunghezza
                            If strMsg(1).Trim.Length <= 255 Then dttEmail1.Rows(0)("em_inrispa") = strMsg(1).Trim
                        ElseIf strParametri(0).Trim.Length <= 255 Then
                            dttEmail1.Rows(0)("em_inrispa") = strParametri(0).Trim
                        End If
                    End If
                Case "x-priority"
                    If strMsg(1).Trim <> "" Then
                        ' Keeps the text before any parenthesis and its first character. For
                        ' example, "1 (Highest)" gives 1, while "High" gives H, which is not
                        ' numeric and falls back to 3. Values outside 1 to 5 also become 3.
                        strParola = strMsg(1).Trim.Split(CChar("("))(0).Trim
                        If strParola.Length > 1 Then strParola = strParola.Substring(0, 1)
                        If Not IsNumeric(strParola) Then strParola = "3"
                        If NTSCInt(strParola) < 1 Or NTSCInt(strParola) > 5 Then strParola = "3"
                        dttEmail1.Rows(0)("em_prior") = NTSCInt(strParola)
                    End If
                Case "disposition-notification-to"
                    If strMsg(1).Trim <> "" Then
                        dttEmail1.Rows(0)("em_richric") = strMsg(1)
                    End If
                ' Each custom header from here on copies its trimmed, non-empty value into one
                ' message column. Both the conto and contr variants write em_numcontr, so the
                ' later header wins.
                Case "x-bnetcodditt"
                    If strMsg(1).Trim <> "" Then
                        dttEmail1.Rows(0)("codditt") = strMsg(1).Trim
                    End If
                Case "x-bnetcrac"
                    If strMsg(1).Trim <> "" Then
                        dttEmail1.Rows(0)("em_codcrac") = strMsg(1).Trim
                    End If
                Case "x-bnetoppo"
                    If strMsg(1).Trim <> "" Then
                        dttEmail1.Rows(0)("em_codoppo") = strMsg(1).Trim
                    End If
                Case "x-bnetcamp"
                    If strMsg(1).Trim <> "" Then
                        dttEmail1.Rows(0)("em_codcamp") = strMsg(1).Trim
                    End If
                Case "x-bnettipork"
                    If strMsg(1).Trim <> "" Then
                        dttEmail1.Rows(0)("em_tipork") = strMsg(1).Trim
                    End If
                Case "x-bnetanno"
                    If strMsg(1).Trim <> "" Then
                        dttEmail1.Rows(0)("em_anno") = strMsg(1).Trim
                    End If
                Case "x-bnetserie"
                    If strMsg(1).Trim <> "" Then
                        dttEmail1.Rows(0)("em_serie") = strMsg(1).Trim
                    End If
                Case "x-bnetnum"
                    If strMsg(1).Trim <> "" Then
                        dttEmail1.Rows(0)("em_numord") = strMsg(1).Trim
                    End If
                Case "x-bnetvers"
                    If strMsg(1).Trim <> "" Then
                        dttEmail1.Rows(0)("em_vers") = strMsg(1).Trim
                    End If
                Case "x-bnetrata"
                    If strMsg(1).Trim <> "" Then
                        dttEmail1.Rows(0)("em_numrata") = strMsg(1).Trim
                    End If
                Case "x-bnetconto"
                    If strMsg(1).Trim <> "" Then
                        dttEmail1.Rows(0)("em_numcontr") = strMsg(1).Trim
                    End If
                Case "x-bnetcontr"
                    If strMsg(1).Trim <> "" Then
                        dttEmail1.Rows(0)("em_numcontr") = strMsg(1).Trim
                    End If
                Case "x-bnetquesito"
                    If strMsg(1).Trim <> "" Then
                        dttEmail1.Rows(0)("em_qsprogr") = strMsg(1).Trim
                    End If
                Case "x-bnetsoluzione"
                    If strMsg(1).Trim <> "" Then
                        dttEmail1.Rows(0)("em_socodsolu") = strMsg(1).Trim
                    End If
                Case "x-bnetchia"
                    If strMsg(1).Trim <> "" Then
                        dttEmail1.Rows(0)("em_codchia") = strMsg(1).Trim
                    End If
                Case "x-bnetmeeting"
                    If strMsg(1).Trim <> "" Then
                        dttEmail1.Rows(0)("em_meeting") = strMsg(1).Trim
                    End If
                Case "x-bnetriferim"
                    If strMsg(1).Trim <> "" Then
                        ' The value must have at least five tilde-separated fields: recipient
                        ' type, account number, lead number, operator and a progressive number.
                        ' Extra fields are ignored, and fewer add no row.
                        strParametri = strMsg(1).Split(CChar("~"))
                        If strParametri.Length >= 5 Then
                            dttDest1.Rows.Add()
                            nRigaNuovoDestinatario = dttDest1.Rows.Count - 1
                            dttDest1.Rows(nRigaNuovoDestinatario)("emd_tipodes") = "B"
                            dttDest1.Rows(nRigaNuovoDestinatario)("emd_riga") = nRigaNuovoDestinatario
                            dttDest1.Rows(nRigaNuovoDestinatario)("emd_tipodest") = NTSCStr(strParametri(0)).Trim
                            dttDest1.Rows(nRigaNuovoDestinatario)("emd_contodest") = NTSCInt(strParametri(1))
                            dttDest1.Rows(nRigaNuovoDestinatario)("emd_leaddest") = NTSCInt(strParametri(2))
                            dttDest1.Rows(nRigaNuovoDestinatario)("emd_opdest") = NTSCStr(strParametri(3))
                            ' An empty operator is stored as a single space, like the placeholder
                            ' address below.
                            If NTSCStr(dttDest1.Rows(nRigaNuovoDestinatario)("emd_opdest")) = "" Then dttDest1.Rows(nRigaNuovoDestinatario)("emd_opdest") = " "
                            dttDest1.Rows(nRigaNuovoDestinatario)("emd_ogprogr") = NTSCInt(strParametri(4))
                            dttDest1.Rows(nRigaNuovoDestinatario)("emd_nomedest") = ""
                            dttDest1.Rows(nRigaNuovoDestinatario)("emd_dest") = " "

                        End If
                    End If
                Case "x-bnetcopiaccn"
                    ' Outside an IMAP session, any non-empty value sets bNonScaricare for this
                    ' message.
                    If Not bImapSession Then
                        ' segnala che non deve scaricare la mail;
                        If strMsg(1).Trim <> "" Then
                            dttInfo1.Rows(0)("bNonScaricare") = True
                        End If
                    End If
                Case "x-bnet"
                    If strMsg(1).Trim <> "" Then
                        ' Any non-empty value sets the bBnet flag in the parse state.
                        dttInfo1.Rows(0)("bBnet") = True
                    End If
            End Select
            ' Reached for every handled or unrecognised header when no exception occurs.
            Return True
        Catch CEx As Exception
            GestioneErroriThread(CEx)
        End Try
    End Function
#End Region

#End Region

End Class
