' These are the folder, filter, search and copy operations of the CLEXXCMAI business class, and
' most of them hand their work to the oCldCmai data object. SpostaCartella reads the child folders
' under a folder and rebuilds each one's three-level path (ed_liv1..ed_liv3) under a destination,
' then saves each through AggiornaCartelle. The three ComponiFiltro* methods share the class-level
' strFiltroEmail, which the data layer fills. RicercaVeloce and the DataTable helpers build filter
' strings and detached copies in memory. Every method handles exceptions the same way:
' GestErrorCallThrow decides whether an NTSException is thrown or a remote event is raised, and in
' the latter case the function returns False.
Imports System.Text


Partial Public Class CLEXXCMAI
    Inherits CLE__BASE

    
#Region " INTEGRAZIONI OUTLOOK "

    ''' <summary>
    ''' Moves the children of strCartella (at depth lLivello) under strDest, a path of zero or one
    ''' backslashes, so that each child keeps at most three levels. It returns False if the children
    ''' can't be read, if strDest already has two backslashes, or if any single update fails. Rows
    ''' already updated before a failure are not undone here.
    ''' </summary>
    Public Overridable Function SpostaCartella(ByVal strEmail As String, ByVal strDittaPar As String, ByVal strCartella As String, ByVal lLivello As Integer, ByVal strDest As String, ByVal strDittaDest As String) As Boolean
        '                                  A01  x      livello 1 \liv1
        '                                  A01\B01 x   livello 2 \liv1\liv2
        '                                  A01\B01\C01 livello 3 \liv1\liv2\liv3
        '                                  A01                   x       livello 1  \liv1
        '						           A01\B01               x       livello 1\2	  \liv1\liv2
        '						           C01\B01               x           \liv2
        '                                  A01\B01\C01           x
        '                                  A01\B01\C01\D01       x       livello 4  impossibile inserire livello 4
        Try

            Dim dttFigli As New DataTable
            Dim lRiga As Integer
            Dim stTest As String = ""
            Dim strDest1 As String = ""
            Dim strDest2 As String = ""
            Dim strDest3 As String = ""


            ' dttFigli receives one row per folder below strCartella, with its ed_liv1..ed_liv3
            ' segments and ed_cartella; an empty table skips the loop and yields True.
            If Not oCldCmai.CercaCartelleFiglio(strDittaPar, strEmail, strCartella, lLivello, dttFigli) Then
                SpostaCartella = False
                Exit Function
            End If

            For lRiga = 0 To dttFigli.Rows.Count - 1
                ' Counting backslashes picks the shape of the destination: 0 means "X" or empty, 1
                ' means "X\Y", 2 means a destination already three levels deep.
                Select Case strDest.Split("\").Length - 1
                    Case 0
                        ' Inside each depth, lLivello chooses which source segments survive: the
                        ' moved folder's own level and those below it, so the levels above it are
                        ' dropped.
                        Select Case lLivello
                            Case 1
                                stTest = strDest.Split("\")(0) & "\" & CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv1) & "\" & CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv2)

                                ' Drops one trailing backslash, which appears when the last
                                ' appended segment is empty (e.g. "X\A01\" becomes "X\A01").
                                If stTest.Substring(stTest.Length - 1, 1) = "\" Then
                                    stTest = stTest.Substring(0, stTest.Length - 1)
                                End If

                                ' A leading backslash means strDest's first segment is empty, so
                                ' the child keeps its own top segment as level 1. Example:
                                ' strDest="", ed_liv1=A01, ed_liv2=B01 gives stTest "A01\B01" with
                                ' levels A01/B01/liv3. With strDest="X", the result is "X\A01\B01"
                                ' with levels X/A01/B01.
                                If stTest.Substring(0, 1) = "\" Then   'LA RADICE NON VIENE SPOSTATA
                                    '                                                                                                                        A01                  x       livello 1  \liv1
                                    '						                                                                                                 A01\B01              x       livello 1\2	\liv1\liv2
                                    '                                                                                                                        A01\B01\C01          x       0
                                    stTest = stTest.Substring(1)

                                    strDest1 = CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv1)
                                    strDest2 = CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv2)
                                    strDest3 = CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv3)
                                Else 'LA RADICE VIENE SPOSTATA
                                    '                                                                                                            A01                   x       livello 1  \liv1
                                    '						                                                                                     A01\B01               x       livello 1\2	\liv1\liv2
                                    '                                                                                                            A01\B01\C01           x       0

                                    strDest1 = strDest.Split("\")(0)
                                    strDest2 = CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv1)
                                    strDest3 = CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv2)

                                End If
                            ' Moving a level-2 folder discards ed_liv1; with strDest="X",
                            ' ed_liv2=B01 and ed_liv3=C01, the path becomes "X\B01\C01".
                            Case 2
                                stTest = strDest.Split("\")(0) & "\" & CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv2) & "\" & CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv3)

                                If stTest.Substring(stTest.Length - 1, 1) = "\" Then
                                    stTest = stTest.Substring(0, stTest.Length - 1)
                                End If

                                If stTest.Substring(0, 1) = "\" Then  'LA RADICE NON VIENE SPOSTATA
                                    '                                                                                                            A01                   x       livello 1  \liv1
                                    '						                                                                                     A01\B01               x       livello 1\2	\liv1\liv2
                                    '                                                                                                            A01\B01\C01           x       0

                                    stTest = stTest.Substring(1)

                                    strDest1 = CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv2)
                                    strDest2 = CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv3)
                                    strDest3 = ""

                                Else 'LA RADICE VIENE SPOSTATA
                                    '                                                                                                            A01                   x       livello 1  \liv1
                                    '						                                                                                     A01\B01               x       livello 1\2	\liv1\liv2
                                    '                                                                                                            A01\B01\C01           x       0

                                    strDest1 = strDest.Split("\")(0)
                                    strDest2 = CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv2)
                                    strDest3 = CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv3)
                                End If

                            ' A level-3 folder keeps only ed_liv3, so the result has at most two
                            ' levels and strDest3 is always empty here.
                            Case 3
                                stTest = strDest.Split("\")(0) & "\" & CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv3)

                                If stTest.Substring(stTest.Length - 1, 1) = "\" Then
                                    stTest = stTest.Substring(0, stTest.Length - 1)
                                End If

                                If stTest.Substring(0, 1) = "\" Then  'LA RADICE NON VIENE SPOSTATA
                                    '                                                                                                            A01                   x       livello 1  \liv1
                                    '						                                                                                     A01\B01               x       livello 1\2	\liv1\liv2
                                    '                                                                                                            A01\B01\C01           x       0

                                    stTest = stTest.Substring(1)

                                    ' Empty root: the moved level-3 folder becomes a top-level
                                    ' folder by itself.
                                    strDest1 = CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv3)
                                    strDest2 = ""
                                    strDest3 = ""

                                Else 'LA RADICE VIENE SPOSTATA
                                    '                                                                                                            A01                   x       livello 1  \liv1
                                    '						                                                                                     A01\B01               x       livello 1\2	\liv1\liv2
                                    '                                                                                                            A01\B01\C01           x       0

                                    strDest1 = strDest.Split("\")(0)
                                    strDest2 = CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv3)
                                    strDest3 = ""
                                End If

                        End Select
                    ' With a two-segment destination "X\Y", only one source level fits below it.
                    ' Example, lLivello=1, ed_liv1=A01: the path is "X\Y\A01" with levels X/Y/A01.
                    ' If X is empty ("\Y"), Y moves up to level 1, giving Y/A01 plus ed_liv2 as
                    ' level 3.
                    Case 1
                        Select Case lLivello
                            Case 1
                                stTest = strDest.Split("\")(0) & "\" & strDest.Split("\")(1) & "\" & CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv1)

                                If stTest.Substring(stTest.Length - 1, 1) = "\" Then
                                    stTest = stTest.Substring(0, stTest.Length - 1)
                                End If

                                ' Same rule as the single-segment case: an empty first destination
                                ' segment leaves a leading backslash that is stripped, and the
                                ' levels shift up by one.
                                If stTest.Substring(0, 1) = "\" Then  'LA RADICE NON VIENE SPOSTATA
                                    '                                                                                                            A01                   x       livello 1  \liv1
                                    '						                                                                                     A01\B01               x       livello 1\2	\liv1\liv2
                                    '                                                                                                            A01\B01\C01           x       0

                                    stTest = stTest.Substring(1)

                                    strDest1 = strDest.Split("\")(1)
                                    strDest2 = CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv1)
                                    strDest3 = CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv2)

                                Else 'LA RADICE VIENE SPOSTATA
                                    '                                                                                                            A01                   x       livello 1  \liv1
                                    '						                                                                                     A01\B01               x       livello 1\2	\liv1\liv2
                                    '                                                                                                            A01\B01\C01           x       0

                                    strDest1 = strDest.Split("\")(0)
                                    strDest2 = strDest.Split("\")(1)
                                    strDest3 = CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv1)
                                End If

                            Case 2
                                stTest = strDest.Split("\")(0) & "\" & strDest.Split("\")(1) & "\" & CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv2)

                                If stTest.Substring(stTest.Length - 1, 1) = "\" Then
                                    stTest = stTest.Substring(0, stTest.Length - 1)
                                End If

                                If stTest.Substring(0, 1) = "\" Then  'LA RADICE NON VIENE SPOSTATA
                                    '                                                                                                            A01                   x       livello 1  \liv1
                                    '						                                                                                     A01\B01               x       livello 1\2	\liv1\liv2
                                    '                                                                                                            A01\B01\C01           x       0
                                    stTest = stTest.Substring(1)

                                    strDest1 = strDest.Split("\")(1)
                                    strDest2 = CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv2)
                                    strDest3 = CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv3)

                                Else 'LA RADICE VIENE SPOSTATA
                                    '                                                                                                            A01                   x       livello 1  \liv1
                                    '						                                                                                     A01\B01               x       livello 1\2	\liv1\liv2
                                    '                                                                                                            A01\B01\C01           x       0

                                    strDest1 = strDest.Split("\")(0)
                                    strDest2 = strDest.Split("\")(1)
                                    strDest3 = CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv2)

                                End If


                            Case 3
                                stTest = strDest.Split("\")(0) & "\" & strDest.Split("\")(1) & "\" & CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv3)

                                If stTest.Substring(stTest.Length - 1, 1) = "\" Then
                                    stTest = stTest.Substring(0, stTest.Length - 1)
                                End If

                                If stTest.Substring(0, 1) = "\" Then  'LA RADICE NON VIENE SPOSTATA
                                    '                                                                                                            A01                   x       livello 1  \liv1
                                    '						                                                                                     A01\B01               x       livello 1\2	\liv1\liv2
                                    '                                                                                                            A01\B01\C01           x       0
                                    stTest = stTest.Substring(1)

                                    strDest1 = strDest.Split("\")(1)
                                    strDest2 = CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv3)
                                    strDest3 = ""

                                Else 'LA RADICE VIENE SPOSTATA
                                    '                                                                                                            A01                   x       livello 1  \liv1
                                    '						                                                                                     A01\B01               x       livello 1\2	\liv1\liv2
                                    '                                                                                                            A01\B01\C01           x       0

                                    strDest1 = strDest.Split("\")(0)
                                    strDest2 = strDest.Split("\")(1)
                                    strDest3 = CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_liv3)

                                End If

                        End Select
                    ' Two backslashes already fill the three available levels, so nothing more can
                    ' be nested and the method stops with False.
                    Case 2
                        Return False
                End Select

                ' Saves the rebuilt path and its three level values for the row's ed_cartella, in
                ' the destination company strDittaDest, reading from the source company
                ' strDittaPar.
                If Not oCldCmai.AggiornaCartelle(strDittaDest, strDittaPar, strEmail, stTest, _
                                                 strDest1, strDest2, strDest3, _
                                                 CLN__STD.NTSCStr(dttFigli.Rows(lRiga)!ed_cartella)) Then
                    SpostaCartella = False
                    Exit Function
                End If
            Next

            ' Reached only when every child row was updated.
            SpostaCartella = True

        Catch e As Exception
            ' If the error isn't thrown, the function exits without an assignment and so returns
            ' False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(e, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(e, Me, "", oApp.InfoError, "", False)))
            End If

        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the data layer call succeeds and returns at least one configuration
    ''' row for the company and operator.
    ''' </summary>
    Public Overridable Function ControllaConfigurazione(ByVal strDitta As String, ByVal strOperat As String) As Boolean

        Try


            Dim dttConf As New DataTable

            If Not oCldCmai.ControllaConfigurazione(strDitta, strOperat, dttConf) Then
                ControllaConfigurazione = False
                Exit Function
            End If

            ' An empty result counts as "not configured", even though the query itself succeeded.
            ControllaConfigurazione = dttConf.Rows.Count <> 0

        Catch e As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(e, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(e, Me, "", oApp.InfoError, "", False)))
            End If

        End Try
    End Function

#End Region


    ''' <summary>
    ''' Passes the logged-in user (oApp.User.Nome) together with the owner strOrgUser; note that the
    ''' data layer takes the arguments in a different order from this method.
    ''' </summary>
    Public Overridable Function CancellaCondivisa(ByVal strDir As String, ByVal strDitta As String, ByVal strOrgUser As String) As Boolean
        Try
            CancellaCondivisa = oCldCmai.CancellaCondivisa(strDitta, strOrgUser, oApp.User.Nome, strDir)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Pure pass-through: dttOut is filled by the data layer and the Boolean comes back unchanged.
    ''' </summary>
    Public Overridable Function LeadInOrganig(ByVal strDitta As String, ByVal lLead As Integer, ByRef dttOut As DataTable) As Boolean
        Try
            LeadInOrganig = oCldCmai.LeadInOrganig(strDitta, lLead, dttOut)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function ContoInOrganig(ByVal strDitta As String, ByVal lConto As Integer, ByRef dttOut As DataTable) As Boolean
        Try
            ContoInOrganig = oCldCmai.ContoInOrganig(strDitta, lConto, dttOut)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function CercaDitte(ByVal strUser As String, ByRef dttDitta As DataTable) As Boolean
        Try
            CercaDitte = oCldCmai.CercaDitte(strUser, dttDitta)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function


    ''' <summary>
    ''' strFiltroEmail is cleared first, so each composition starts from an empty filter instead of
    ''' building on the previous one.
    ''' </summary>
    Public Overridable Function ComponiFiltroMultiploLead(ByVal dttLead As DataTable, ByVal dttEmail As DataTable) As Boolean
        Try
            strFiltroEmail = ""
            ComponiFiltroMultiploLead = oCldCmai.ComponiFiltroMultiploLead(dttLead, dttEmail, strFiltroEmail)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same as the lead variant, but built from a table of accounts; the result again goes into the
    ''' shared strFiltroEmail.
    ''' </summary>
    Public Overridable Function ComponiFiltroMultiploConto(ByVal dttConto As DataTable, ByVal dttEmail As DataTable) As Boolean
        Try
            strFiltroEmail = ""
            ComponiFiltroMultiploConto = oCldCmai.ComponiFiltroMultiploConto(dttConto, dttEmail, strFiltroEmail)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Resets strFiltroEmail and builds it from a single filter value, not from tables.
    ''' </summary>
    Public Overridable Function ComponiFiltroSingolo(ByVal strFiltroSingolo As String) As Boolean
        Try
            strFiltroEmail = ""
            ComponiFiltroSingolo = oCldCmai.ComponiFiltroSingolo(strFiltroSingolo, strFiltroEmail)
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function


    ''' <summary>
    ''' Builds a DataTable-style filter from the words of strRicerca and returns it in strFiltro.
    ''' All terms are joined with OR, so a row matches if any word matches any chosen field. LIKE
    ''' patterns use "*" wildcards around each word. Multiple spaces give empty tokens, which are
    ''' skipped, so a blank search adds no word terms.
    ''' </summary>
    Public Overridable Function RicercaVeloce(ByVal strRicerca As String, ByVal bOggetto As Boolean, ByVal bMessaggio As Boolean, ByVal bAllegato As Boolean, ByRef strFiltro As String, ByVal bCmai As Boolean) As Boolean
        Try
            Dim arrRicerca() As String
            Dim i As Integer
            Dim j As Integer
            Dim sbFiltro As New StringBuilder
            Dim dttAllegati As New DataTable
            Dim dttTestoSempl As New DataTable
            Dim bTestoSempl As Boolean = False
            Dim lConta As Integer = 0
            Dim sbIds As New StringBuilder

            strFiltro = ""

            ' Splits only on single spaces; the word list is used both for message text and for
            ' the sender and recipient fields.
            arrRicerca = strRicerca.Split(" ")

            If bMessaggio Then
                ' GeneraTestoSemplice decides through bTestoSempl whether message text is matched
                ' by a list of ids from dttTestoSempl, or by a LIKE on xx_testo.
                GeneraTestoSemplice(bCmai, strRicerca, bTestoSempl, dttTestoSempl)
                If bTestoSempl Then
                    For i = 0 To dttTestoSempl.Rows.Count - 1
                        sbIds.Append(dttTestoSempl.Rows(i)("em_id").ToString & ", ")
                        lConta = lConta + 1
                        ' Ids are grouped into IN lists of 500 joined by OR. Example: 1200
                        ' matching rows give IN lists of 500, 500 and 200 ids.
                        If lConta = 500 Then
                            If sbFiltro.Length <> 0 Then sbFiltro.Append(" OR ")
                            ' Substring drops the trailing ", " left after the last id in the
                            ' group.
                            sbFiltro.Append("em_id IN (" & sbIds.ToString.Substring(0, sbIds.ToString.Length - 2) & ") ")
                            sbIds = New StringBuilder
                            lConta = 0
                        End If
                    Next

                    ' Flushes the last partial group; if the count was an exact multiple of 500,
                    ' sbIds is empty and nothing is added.
                    If Not sbIds.ToString.Trim = "" Then
                        If sbFiltro.Length <> 0 Then sbFiltro.Append(" OR ")
                        sbFiltro.Append("em_id IN (" & sbIds.ToString.Substring(0, sbIds.ToString.Length - 2) & ") ")
                    End If
                Else
                    For i = 0 To arrRicerca.Length - 1
                        If arrRicerca(i).Trim = "" Then Continue For
                        If sbFiltro.Length <> 0 Then sbFiltro.Append(" OR ")
                        sbFiltro.Append("xx_testo LIKE " & CStrSQL("*" & arrRicerca(i) & "*"))

                    Next
                End If
            End If

            ' For each word, the four sender and recipient fields are always searched; the subject
            ' and attachments only when their flags are set.
            For i = 0 To arrRicerca.Length - 1

                If arrRicerca(i).Trim = "" Then Continue For

                If sbFiltro.Length <> 0 Then sbFiltro.Append(" OR ")
                sbFiltro.Append("em_mitt LIKE " & CStrSQL("*" & arrRicerca(i) & "*") & " OR " & _
                                "em_nomemitt LIKE " & CStrSQL("*" & arrRicerca(i) & "*") & " OR " & _
                                "xx_nomedest LIKE " & CStrSQL("*" & arrRicerca(i) & "*") & " OR " & _
                                "xx_dest LIKE " & CStrSQL("*" & arrRicerca(i) & "*"))

                If bOggetto Then
                    sbFiltro.Append(" OR em_oggetto LIKE " & CStrSQL("*" & arrRicerca(i) & "*"))
                End If

                If bAllegato Then
                    ' TrovaAllegati returns the messages (ema_id) whose attachments match the
                    ' word; each one becomes an "em_id = n" alternative.
                    If oCldCmai.TrovaAllegati(arrRicerca(i), dttAllegati) Then
                        If dttAllegati.Rows.Count = 0 Then
                            If sbFiltro.Length = 0 Then sbFiltro.Append("em_id = -999")
                        Else
                            If sbFiltro.Length <> 0 Then sbFiltro.Append(" OR ")

                            For j = 0 To dttAllegati.Rows.Count - 1
                                sbFiltro.Append("em_id = " & NTSCInt(dttAllegati.Rows(j)!ema_id) & " OR ")
                            Next

                            ' Removes the final " OR " (4 characters) left by the loop.
                            sbFiltro.Remove(sbFiltro.Length - 4, 4)
                        End If
                    End If

                End If

            Next

            ' strFiltro stays empty if no word produced a term and no id list was built.
            strFiltro = sbFiltro.ToString

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Adds to dttBase a table EMAILSI with the same schema and rows as EMAILS, then renames its
    ''' column prefixes em_, eda_ and xx_ to emi_, edai_ and xxi_. The dataset must contain EMAILS
    ''' and not yet EMAILSI, because Tables.Add fails on a duplicate name.
    ''' </summary>
    Public Overridable Function GeneraDttInvio(ByRef dttBase As DataSet) As Boolean
        Try
            Dim dttInvio As DataTable
            Dim i As Integer

            ' Clone copies the schema only; the rows are imported next.
            dttInvio = dttBase.Tables("EMAILS").Clone
            dttInvio.TableName = "EMAILSI"
            dttBase.Tables.Add(dttInvio)

            ' Rows are imported while the column names still match EMAILS; the prefixes are
            ' renamed only afterwards.
            For i = 0 To dttBase.Tables("EMAILS").Rows.Count - 1
                dttBase.Tables("EMAILSI").ImportRow(dttBase.Tables("EMAILS").Rows(i))
            Next

            ' Each rename must succeed; the first failure returns False and leaves EMAILSI partly
            ' renamed in the dataset.
            If Not CambiaPrefissoCampiDatatable(dttBase.Tables("EMAILSI"), "EMAILSI", "EMAILSI", "em_", "emi_") Then Return False
            If Not CambiaPrefissoCampiDatatable(dttBase.Tables("EMAILSI"), "EMAILSI", "EMAILSI", "eda_", "edai_") Then Return False
            If Not CambiaPrefissoCampiDatatable(dttBase.Tables("EMAILSI"), "EMAILSI", "EMAILSI", "xx_", "xxi_") Then Return False

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns in dtrOut a copy of row lRow that belongs to a new one-row table with the same
    ''' schema. Changes to the copy don't affect dttTbl. An lRow outside the range raises an error,
    ''' which goes through the shared handler.
    ''' </summary>
    Public Overridable Function CopiaDatarow(ByVal dttTbl As DataTable, ByVal lRow As Integer, ByRef dtrOut As DataRow) As Boolean
        Try

            Dim dttNew As DataTable

            dttNew = dttTbl.Clone
            dttNew.ImportRow(dttTbl.Rows(lRow))

            ' ImportRow appends to the empty clone, so the copied row is always at index 0.
            dtrOut = dttNew.Rows(0)

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Stores strBlocca as a new numbered rule in the BSEMGMAI/OPZIONIUT settings. It scans
    ''' Regola000, Regola001 and so on until it finds the first empty value, writes the rule there,
    ''' and clears the next slot.
    ''' </summary>
    Public Overridable Function BloccaEmail(ByVal strBlocca As String) As Boolean
        Dim i As Integer

        Try
            i = 0
            ' The scan stops at the first empty slot. Example: if Regola000 and Regola001 are set,
            ' i ends at 2, the rule goes to Regola002 and Regola003 is cleared. PadLeft keeps
            ' three digits up to 999.
            Do While oCldCmai.GetSettingBus("BSEMGMAI", "OPZIONIUT", ".", "Regola" & i.ToString.PadLeft(3, "0"), "", ".", "") <> ""
                i = i + 1
            Loop
            oCldCmai.SaveSettingBus("BSEMGMAI", "OPZIONIUT", ".", "Regola" & i.ToString.PadLeft(3, "0"), strBlocca, ".", "NS.", "...", "...")
            ' Writing an empty value to the next slot keeps a terminator after the last rule, so
            ' the same scan finds the end again on the next call.
            oCldCmai.SaveSettingBus("BSEMGMAI", "OPZIONIUT", ".", "Regola" & (i + 1).ToString.PadLeft(3, "0"), "", ".", "NS.", "...", "...")
            BloccaEmail = True
            Exit Function

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

End Class
