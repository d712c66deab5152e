' Provides overridable string helpers: counting a character or a substring, swapping one character
' for another, turning line breaks and tabs into spaces, and stripping spaces while keeping "OR
' NOT" and "AND NOT" split. The rest is a family of selectors. Each takes an index and a fixed set
' of 15 or 5 arguments, and returns the argument at that position, or an empty string or 0 when
' the index matches none. Apart from the error path, which uses oApp, each method works only on
' its own parameters. Every method catches its own exceptions and, depending on
' GestErrorCallThrow(), either rethrows them wrapped in an NTSException or raises them as a remote
' event.
Imports SytaVan.CLN__STD


Partial Public Class CLE__SPAR
    Inherits CLE__BASN

    'Conta il numero di occorrenze di un carattere dentro una stringa
    Overridable Function NumOccorrenze(ByVal strPara As String, ByVal cCar As String) As Integer
        ' Walks the string one 1-based position at a time and compares each single-character slice
        ' with cCar, so a cCar longer than one character never matches and the result is 0. A
        ' Nothing or empty strPara has Len 0, so the loop body never runs and 0 comes back.
        ' Example: "a,b,,c" with "," matches at positions 2, 4 and 5 and returns 3.
        Try
            Dim nNumOccorrenze As Integer
            Dim nc As Integer

            nNumOccorrenze = 0
            For nc = 1 To Len(strPara)
                If Mid(strPara, nc, 1) = cCar Then
                    nNumOccorrenze = nNumOccorrenze + 1
                End If
            Next
            NumOccorrenze = nNumOccorrenze
        Catch errCatch As Exception

            ' Error routing used by every method here: when GestErrorCallThrow() is true, the text
            ' built by GestError is raised to the caller as an NTSException. Otherwise it goes out
            ' through ThrowRemoteEvent and the function ends normally, returning whatever its
            ' result holds at that moment, which is 0 here because the result was never assigned.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(errCatch, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(errCatch, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    'Conta il numero di occorrenze di una stringa dentro una stringa
    Overridable Function NumOccorrenzeStringa(ByVal pstrSource As String, ByVal pstrSearch As String, ByVal pnSearchLen As Integer) As Integer
        ' Counting relies on pnSearchLen being the length of pstrSearch, because every slice taken
        ' is exactly pnSearchLen long and a slice of another length never compares equal. A
        ' negative pnSearchLen makes Mid raise an ArgumentException, which lands in the handler
        ' below.
        Try
            Dim nNumOccorrenzeStringa As Integer
            Dim nc As Integer

            nNumOccorrenzeStringa = 0
            ' The upper bound is the last start where a full slice still fits, so a source shorter
            ' than the search gives an empty loop and 0. Starts advance by one, so overlapping
            ' matches all count: "aaaa" searched for "aa" with length 2 checks starts 1 to 3 and
            ' returns 3.
            For nc = 1 To Len(pstrSource) - pnSearchLen + 1
                If Mid(pstrSource, nc, pnSearchLen) = pstrSearch Then
                    nNumOccorrenzeStringa = nNumOccorrenzeStringa + 1
                End If
            Next
            NumOccorrenzeStringa = nNumOccorrenzeStringa
        Catch errCatch As Exception

            ' Same routing as in NumOccorrenze; on the non-throwing path the result stays 0.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(errCatch, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(errCatch, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Replaces each cCarV with cCarN by rebuilding the string around the matching position.
    ''' Positions stay aligned with the original text only while cCarN is exactly one character,
    ''' since then the length never changes and i steps through every character once. Example:
    ''' "12.345" with "." and "," is rebuilt at i = 3 as "12" &amp; "," &amp; "345", giving
    ''' "12,345".
    ''' </summary>
    Overridable Function SostituisciC(ByVal strPara As String, ByVal cCarV As String, ByVal cCarN As String) As String
        Try
            Dim nLunghezza As Integer
            Dim i As Integer

            ' The length is read once before the loop, so positions past the original end are
            ' never examined even if the string changes size.
            nLunghezza = Len(strPara)
            i = 1
            While i <= nLunghezza
                If Mid(strPara, i, 1) = cCarV Then
                    ' Left with i - 1 keeps everything before the match and Mid from i + 1 keeps
                    ' everything after it, so only the one character at i is swapped; at i = 1 the
                    ' prefix is empty.
                    strPara = Left(strPara, i - 1) & cCarN & Mid(strPara, i + 1)
                End If
                i = i + 1
            End While
            SostituisciC = strPara
        Catch errCatch As Exception

            ' On the non-throwing path the function name was never assigned, so the caller gets
            ' Nothing rather than the input text.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(errCatch, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(errCatch, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Turns carriage return, line feed and tab characters into spaces one for one, so the length
    ''' is kept and a CR/LF pair becomes two spaces: "a" &amp; vbCrLf &amp; "b" returns "a  b". Any
    ''' other control character passes through unchanged.
    ''' </summary>
    Overridable Function ConvEnterInSpace(ByVal strPara As String) As String
        Try
            Dim nLunghezza As Integer
            Dim i As Integer

            nLunghezza = Len(strPara)
            i = 1
            While i <= nLunghezza
                If Mid(strPara, i, 1) = Chr(13) Or Mid(strPara, i, 1) = Chr(10) Or Mid(strPara, i, 1) = Chr(9) Then
                    ' Both branches build the same string, because Left with length 0 is empty;
                    ' the first position simply has no prefix to keep.
                    If i > 1 Then
                        strPara = Left(strPara, i - 1) & " " & Mid(strPara, i + 1)
                    Else
                        strPara = " " & Mid(strPara, i + 1)
                    End If
                End If
                i = i + 1
            End While
            ConvEnterInSpace = strPara
        Catch errCatch As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(errCatch, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(errCatch, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Removes every space, not only leading and trailing ones, then puts back a single space
    ''' inside each "ORNOT" and "ANDNOT" that the removal produced. A condition like " a or not b "
    ''' therefore comes out as "aor notb". Only the plain space character is removed; tabs and line
    ''' breaks stay unless they were first turned into spaces, as ConvEnterInSpace does.
    ''' </summary>
    Overridable Function AllTrim(ByVal strP As String) As String
        Try
            Dim strBuffer As String
            Dim i As Integer
            Dim k As Integer
            strBuffer = strP
            i = 1
            ' The length is re-read on every pass because each removal shortens the buffer. i
            ' advances only past a non-space, since after a removal the next character has moved
            ' into position i and must be checked too. Example: "a  b" removes position 2 twice
            ' before i moves on, leaving "ab".
            While i <= Len(strBuffer)
                If Mid$(strBuffer, i, 1) = " " Then
                    If i = 1 Then
                        strBuffer = Right$(strBuffer, Len(strBuffer) - 1)
                    Else
                        ' Right$ with Len - i keeps everything after position i; at the last
                        ' position there is nothing after it, so only the prefix is kept.
                        If i < Len(strBuffer) Then
                            strBuffer = Left$(strBuffer, i - 1) & Right$(strBuffer, Len(strBuffer) - i)
                        Else
                            strBuffer = Left$(strBuffer, i - 1)
                        End If
                    End If
                Else
                    i = i + 1
                End If
            End While
            'ripristina eventuali spazi tra "or" o "and" e "not"
            k = InStr(1, strBuffer, "ORNOT", CompareMethod.Text)
            While k > 0
                strBuffer = Left$(strBuffer, k + 1) & " " & Right$(strBuffer, Len(strBuffer) - (k + 1))
                k = InStr(1, strBuffer, "ORNOT", CompareMethod.Text)
            End While
            ' Same step for "ANDNOT", keeping three letters (k + 2) before the inserted space, so
            ' "xANDNOTy" becomes "xAND NOTy".
            k = InStr(1, strBuffer, "ANDNOT", CompareMethod.Text)
            While k > 0
                strBuffer = Left$(strBuffer, k + 2) & " " & Right$(strBuffer, Len(strBuffer) - (k + 2))
                k = InStr(1, strBuffer, "ANDNOT", CompareMethod.Text)
            End While
            AllTrim = strBuffer
        Catch errCatch As Exception

            ' On the non-throwing path the function name was never assigned, so Nothing is
            ' returned.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(errCatch, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(errCatch, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns the i-th of fifteen string arguments, counting from 1; i = 3 returns strcbPz_Op3.
    ''' Any i outside 1 to 15 matches no Case, so the preset empty string is the result. The other
    ''' get methods below repeat this index-to-argument selection over their own 15 or 5 slots.
    ''' </summary>
    Overridable Function getcbPz_Op(ByVal i As Integer, ByVal strcbPz_Op1 As String, ByVal strcbPz_Op2 As String, ByVal strcbPz_Op3 As String, ByVal strcbPz_Op4 As String, ByVal strcbPz_Op5 As String, ByVal strcbPz_Op6 As String, ByVal strcbPz_Op7 As String, ByVal strcbPz_Op8 As String, ByVal strcbPz_Op9 As String, ByVal strcbPz_Op10 As String, ByVal strcbPz_Op11 As String, ByVal strcbPz_Op12 As String, ByVal strcbPz_Op13 As String, ByVal strcbPz_Op14 As String, ByVal strcbPz_Op15 As String) As String
        ' Preset so that an unmatched index, and also the non-throwing error path, returns ""
        ' rather than Nothing.
        Dim cbPz_Op As String = ""
        Try
            Select Case i
                Case 1
                    cbPz_Op = strcbPz_Op1
                Case 2
                    cbPz_Op = strcbPz_Op2
                Case 3
                    cbPz_Op = strcbPz_Op3
                Case 4
                    cbPz_Op = strcbPz_Op4
                Case 5
                    cbPz_Op = strcbPz_Op5
                Case 6
                    cbPz_Op = strcbPz_Op6
                Case 7
                    cbPz_Op = strcbPz_Op7
                Case 8
                    cbPz_Op = strcbPz_Op8
                Case 9
                    cbPz_Op = strcbPz_Op9
                Case 10
                    cbPz_Op = strcbPz_Op10
                Case 11
                    cbPz_Op = strcbPz_Op11
                Case 12
                    cbPz_Op = strcbPz_Op12
                Case 13
                    cbPz_Op = strcbPz_Op13
                Case 14
                    cbPz_Op = strcbPz_Op14
                Case 15
                    cbPz_Op = strcbPz_Op15
            End Select
        Catch errCat As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(errCat, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(errCat, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return cbPz_Op
    End Function
    ''' <summary>
    ''' Five-slot form of getcbPz_Op: i from 1 to 5 picks the matching argument, so i = 5 returns
    ''' strcbPz_Ops5, while i = 0 or 6 returns "".
    ''' </summary>
    Overridable Function getcbPz_OpS(ByVal i As Integer, ByVal strcbPz_Ops1 As String, ByVal strcbPz_Ops2 As String, ByVal strcbPz_Ops3 As String, ByVal strcbPz_Ops4 As String, ByVal strcbPz_Ops5 As String) As String
        Dim cbPz_Ops As String = ""
        Try
            Select Case i
                Case 1
                    cbPz_Ops = strcbPz_Ops1
                Case 2
                    cbPz_Ops = strcbPz_Ops2
                Case 3
                    cbPz_Ops = strcbPz_Ops3
                Case 4
                    cbPz_Ops = strcbPz_Ops4
                Case 5
                    cbPz_Ops = strcbPz_Ops5
            End Select
        Catch errCat As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(errCat, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(errCat, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return cbPz_Ops
    End Function
    ''' <summary>
    ''' Fifteen-slot selector that writes straight into the function name. The empty string set
    ''' first is what comes back for i outside 1 to 15, so an unmatched index cannot be told apart
    ''' from a slot that holds "".
    ''' </summary>
    Overridable Function getPz_Column(ByVal i As Integer, ByVal strPz_Column1 As String, ByVal strPz_Column2 As String, ByVal strPz_Column3 As String, ByVal strPz_Column4 As String, ByVal strPz_Column5 As String, ByVal strPz_Column6 As String, ByVal strPz_Column7 As String, ByVal strPz_Column8 As String, ByVal strPz_Column9 As String, ByVal strPz_Column10 As String, ByVal strPz_Column11 As String, ByVal strPz_Column12 As String, ByVal strPz_Column13 As String, ByVal strPz_Column14 As String, ByVal strPz_Column15 As String) As String
        getPz_Column = ""
        Try
            Select Case i
                Case 1
                    getPz_Column = strPz_Column1
                Case 2
                    getPz_Column = strPz_Column2
                Case 3
                    getPz_Column = strPz_Column3
                Case 4
                    getPz_Column = strPz_Column4
                Case 5
                    getPz_Column = strPz_Column5
                Case 6
                    getPz_Column = strPz_Column6
                Case 7
                    getPz_Column = strPz_Column7
                Case 8
                    getPz_Column = strPz_Column8
                Case 9
                    getPz_Column = strPz_Column9
                Case 10
                    getPz_Column = strPz_Column10
                Case 11
                    getPz_Column = strPz_Column11
                Case 12
                    getPz_Column = strPz_Column12
                Case 13
                    getPz_Column = strPz_Column13
                Case 14
                    getPz_Column = strPz_Column14
                Case 15
                    getPz_Column = strPz_Column15
            End Select
        Catch errCat As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(errCat, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(errCat, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Five-slot counterpart of getPz_Column, with the same "" result for i outside 1 to 5.
    ''' </summary>
    Overridable Function getPz_ColumnS(ByVal i As Integer, ByVal strPz_Columns1 As String, ByVal strPz_Columns2 As String, ByVal strPz_Columns3 As String, ByVal strPz_Columns4 As String, ByVal strPz_Columns5 As String) As String
        getPz_ColumnS = ""
        Try
            Select Case i
                Case 1
                    getPz_ColumnS = strPz_Columns1
                Case 2
                    getPz_ColumnS = strPz_Columns2
                Case 3
                    getPz_ColumnS = strPz_Columns3
                Case 4
                    getPz_ColumnS = strPz_Columns4
                Case 5
                    getPz_ColumnS = strPz_Columns5
            End Select
        Catch errCat As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(errCat, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(errCat, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Integer selector over fifteen values; i = 15 returns lPz_Tipo15. The preset 0 is returned
    ''' for any i outside 1 to 15, so a slot holding 0 and an unmatched index give the same result.
    ''' </summary>
    Overridable Function getPz_Tipo(ByVal i As Integer, ByVal lPz_Tipo1 As Integer, ByVal lPz_Tipo2 As Integer, ByVal lPz_Tipo3 As Integer, ByVal lPz_Tipo4 As Integer, ByVal lPz_Tipo5 As Integer, ByVal lPz_Tipo6 As Integer, ByVal lPz_Tipo7 As Integer, ByVal lPz_Tipo8 As Integer, ByVal lPz_Tipo9 As Integer, ByVal lPz_Tipo10 As Integer, ByVal lPz_Tipo11 As Integer, ByVal lPz_Tipo12 As Integer, ByVal lPz_Tipo13 As Integer, ByVal lPz_Tipo14 As Integer, ByVal lPz_Tipo15 As Integer) As Integer
        getPz_Tipo = 0
        Try
            Select Case i
                Case 1
                    getPz_Tipo = lPz_Tipo1
                Case 2
                    getPz_Tipo = lPz_Tipo2
                Case 3
                    getPz_Tipo = lPz_Tipo3
                Case 4
                    getPz_Tipo = lPz_Tipo4
                Case 5
                    getPz_Tipo = lPz_Tipo5
                Case 6
                    getPz_Tipo = lPz_Tipo6
                Case 7
                    getPz_Tipo = lPz_Tipo7
                Case 8
                    getPz_Tipo = lPz_Tipo8
                Case 9
                    getPz_Tipo = lPz_Tipo9
                Case 10
                    getPz_Tipo = lPz_Tipo10
                Case 11
                    getPz_Tipo = lPz_Tipo11
                Case 12
                    getPz_Tipo = lPz_Tipo12
                Case 13
                    getPz_Tipo = lPz_Tipo13
                Case 14
                    getPz_Tipo = lPz_Tipo14
                Case 15
                    getPz_Tipo = lPz_Tipo15
            End Select
        Catch errCat As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(errCat, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(errCat, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Five-slot form of getPz_Tipo, returning 0 for i outside 1 to 5.
    ''' </summary>
    Overridable Function getPz_TipoS(ByVal i As Integer, ByVal lPz_Tipos1 As Integer, ByVal lPz_Tipos2 As Integer, ByVal lPz_Tipos3 As Integer, ByVal lPz_Tipos4 As Integer, ByVal lPz_Tipos5 As Integer) As Integer
        getPz_TipoS = 0
        Try
            Select Case i
                Case 1
                    getPz_TipoS = lPz_Tipos1
                Case 2
                    getPz_TipoS = lPz_Tipos2
                Case 3
                    getPz_TipoS = lPz_Tipos3
                Case 4
                    getPz_TipoS = lPz_Tipos4
                Case 5
                    getPz_TipoS = lPz_Tipos5
            End Select
        Catch errCat As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(errCat, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(errCat, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Selects the i-th of fifteen string values. The local starts as "" and is returned after the
    ''' Try block, so an unmatched index and the non-throwing error path both yield "".
    ''' </summary>
    Overridable Function getPz_Descam(ByVal i As Integer, ByVal stredPz_Descam1 As String, ByVal stredPz_Descam2 As String, ByVal stredPz_Descam3 As String, ByVal stredPz_Descam4 As String, ByVal stredPz_Descam5 As String, ByVal stredPz_Descam6 As String, ByVal stredPz_Descam7 As String, ByVal stredPz_Descam8 As String, ByVal stredPz_Descam9 As String, ByVal stredPz_Descam10 As String, ByVal stredPz_Descam11 As String, ByVal stredPz_Descam12 As String, ByVal stredPz_Descam13 As String, ByVal stredPz_Descam14 As String, ByVal stredPz_Descam15 As String) As String
        Dim strPz_Descam As String = ""
        Try
            Select Case i
                Case 1
                    strPz_Descam = stredPz_Descam1
                Case 2
                    strPz_Descam = stredPz_Descam2
                Case 3
                    strPz_Descam = stredPz_Descam3
                Case 4
                    strPz_Descam = stredPz_Descam4
                Case 5
                    strPz_Descam = stredPz_Descam5
                Case 6
                    strPz_Descam = stredPz_Descam6
                Case 7
                    strPz_Descam = stredPz_Descam7
                Case 8
                    strPz_Descam = stredPz_Descam8
                Case 9
                    strPz_Descam = stredPz_Descam9
                Case 10
                    strPz_Descam = stredPz_Descam10
                Case 11
                    strPz_Descam = stredPz_Descam11
                Case 12
                    strPz_Descam = stredPz_Descam12
                Case 13
                    strPz_Descam = stredPz_Descam13
                Case 14
                    strPz_Descam = stredPz_Descam14
                Case 15
                    strPz_Descam = stredPz_Descam15
            End Select
        Catch errCat As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(errCat, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(errCat, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return strPz_Descam
    End Function
    ''' <summary>
    ''' Five-slot version of getPz_Descam with the same "" fallback for i outside 1 to 5.
    ''' </summary>
    Overridable Function getPz_DescamS(ByVal i As Integer, ByVal stredPz_Descams1 As String, ByVal stredPz_Descams2 As String, ByVal stredPz_Descams3 As String, ByVal stredPz_Descams4 As String, ByVal stredPz_Descams5 As String) As String
        Dim strPz_Descams As String = ""
        Try
            Select Case i
                Case 1
                    strPz_Descams = stredPz_Descams1
                Case 2
                    strPz_Descams = stredPz_Descams2
                Case 3
                    strPz_Descams = stredPz_Descams3
                Case 4
                    strPz_Descams = stredPz_Descams4
                Case 5
                    strPz_Descams = stredPz_Descams5
            End Select
        Catch errCat As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(errCat, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(errCat, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return strPz_Descams
    End Function
    ''' <summary>
    ''' Same fifteen-way string selection for the stredPz_Val arguments: i = 7 returns stredPz_Val7,
    ''' and i = 16 returns "".
    ''' </summary>
    Overridable Function getPz_Val(ByVal i As Integer, ByVal stredPz_Val1 As String, ByVal stredPz_Val2 As String, ByVal stredPz_Val3 As String, ByVal stredPz_Val4 As String, ByVal stredPz_Val5 As String, ByVal stredPz_Val6 As String, ByVal stredPz_Val7 As String, ByVal stredPz_Val8 As String, ByVal stredPz_Val9 As String, ByVal stredPz_Val10 As String, ByVal stredPz_Val11 As String, ByVal stredPz_Val12 As String, ByVal stredPz_Val13 As String, ByVal stredPz_Val14 As String, ByVal stredPz_Val15 As String) As String
        Dim strPz_Val As String = ""
        Try
            Select Case i
                Case 1
                    strPz_Val = stredPz_Val1
                Case 2
                    strPz_Val = stredPz_Val2
                Case 3
                    strPz_Val = stredPz_Val3
                Case 4
                    strPz_Val = stredPz_Val4
                Case 5
                    strPz_Val = stredPz_Val5
                Case 6
                    strPz_Val = stredPz_Val6
                Case 7
                    strPz_Val = stredPz_Val7
                Case 8
                    strPz_Val = stredPz_Val8
                Case 9
                    strPz_Val = stredPz_Val9
                Case 10
                    strPz_Val = stredPz_Val10
                Case 11
                    strPz_Val = stredPz_Val11
                Case 12
                    strPz_Val = stredPz_Val12
                Case 13
                    strPz_Val = stredPz_Val13
                Case 14
                    strPz_Val = stredPz_Val14
                Case 15
                    strPz_Val = stredPz_Val15
            End Select
        Catch errCat As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(errCat, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(errCat, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return strPz_Val
    End Function
    ''' <summary>
    ''' Five-slot version of getPz_Val: i = 2 returns stredPz_Vals2, and anything outside 1 to 5
    ''' returns "".
    ''' </summary>
    Overridable Function getPz_ValS(ByVal i As Integer, ByVal stredPz_Vals1 As String, ByVal stredPz_Vals2 As String, ByVal stredPz_Vals3 As String, ByVal stredPz_Vals4 As String, ByVal stredPz_Vals5 As String) As String
        Dim strPz_Vals As String = ""
        Try
            Select Case i
                Case 1
                    strPz_Vals = stredPz_Vals1
                Case 2
                    strPz_Vals = stredPz_Vals2
                Case 3
                    strPz_Vals = stredPz_Vals3
                Case 4
                    strPz_Vals = stredPz_Vals4
                Case 5
                    strPz_Vals = stredPz_Vals5
            End Select
        Catch errCat As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(errCat, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(errCat, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
        Return strPz_Vals
    End Function
    ''' <summary>
    ''' Integer selector over fifteen lOperat values, with 0 as the fallback for any i outside 1 to
    ''' 15. Unlike the string selectors it keeps no local and returns through the function name.
    ''' Example: i = 1 returns lOperat1.
    ''' </summary>
    Overridable Function getPz_Op(ByVal i As Integer, ByVal lOperat1 As Integer, ByVal lOperat2 As Integer, ByVal lOperat3 As Integer, ByVal lOperat4 As Integer, ByVal lOperat5 As Integer, ByVal lOperat6 As Integer, ByVal lOperat7 As Integer, ByVal lOperat8 As Integer, ByVal lOperat9 As Integer, ByVal lOperat10 As Integer, ByVal lOperat11 As Integer, ByVal lOperat12 As Integer, ByVal lOperat13 As Integer, ByVal lOperat14 As Integer, ByVal lOperat15 As Integer) As Integer
        getPz_Op = 0
        Try
            Select Case i
                Case 1
                    getPz_Op = lOperat1
                Case 2
                    getPz_Op = lOperat2
                Case 3
                    getPz_Op = lOperat3
                Case 4
                    getPz_Op = lOperat4
                Case 5
                    getPz_Op = lOperat5
                Case 6
                    getPz_Op = lOperat6
                Case 7
                    getPz_Op = lOperat7
                Case 8
                    getPz_Op = lOperat8
                Case 9
                    getPz_Op = lOperat9
                Case 10
                    getPz_Op = lOperat10
                Case 11
                    getPz_Op = lOperat11
                Case 12
                    getPz_Op = lOperat12
                Case 13
                    getPz_Op = lOperat13
                Case 14
                    getPz_Op = lOperat14
                Case 15
                    getPz_Op = lOperat15
            End Select
        Catch errCat As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(errCat, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(errCat, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
End Class
