' Manages a header filter grid of field-name/from/to rows for this child form, kept in the FILTRI1
' table of dsTestata and checked against the field list in dttCampi. CreaDatatableTestata must run
' first: it adds FILTRI1 with fifteen placeholder rows and puts saved field names into them.
' CheckTestata then checks that each filled row has both bounds and that values match the field's
' numeric or date type. ComponiWhereTestataEstesi turns the complete rows into filter text, in
' either a braced AND form or a §-separated form. The event handlers enable the document-type
' combo and check typed codes against their tables.
Imports SytaVan.CLN__STD
Partial Public Class FRMMGSCHC
    Inherits SytaVan.FRM__CHIL
#Region " Dichiarazione oggetti del Form "
#End Region

#Region " Inizializzazione "

    ''' <summary>
    ''' Builds FILTRI1 and seeds it, returning True on success; any exception goes to GestError and
    ''' the function returns False. A second call fails because Tables.Add throws when a table named
    ''' FILTRI1 already exists.
    ''' </summary>
    Public Overridable Function CreaDatatableTestata() As Boolean
        Dim row() As DataRow = Nothing
        Dim i As Integer
        Dim vetArray() As String
        Dim vetguid As String = ""

        Try

            dsTestata.Tables.Add("FILTRI1")
            dsTestata.Tables("FILTRI1").Columns.Add("xx_nome", GetType(String))
            dsTestata.Tables("FILTRI1").Columns.Add("xx_valoreda", GetType(String))
            dsTestata.Tables("FILTRI1").Columns.Add("xx_valorea", GetType(String))
            ' Each of the fifteen rows takes its name from the dttCampi row whose cb_nomcampo is
            ' "."; if dttCampi has no such row, row(0) throws and the whole setup returns False.
            row = dttCampi.Select("cb_nomcampo = '" & "." & "'")
            dsTestata.Tables("FILTRI1").Rows.Add(New Object() {row(0)("cb_nomcampo").ToString, "", ""})
            row = dttCampi.Select("cb_nomcampo = '" & "." & "'")
            dsTestata.Tables("FILTRI1").Rows.Add(New Object() {row(0)("cb_nomcampo").ToString, "", ""})
            row = dttCampi.Select("cb_nomcampo = '" & "." & "'")
            dsTestata.Tables("FILTRI1").Rows.Add(New Object() {row(0)("cb_nomcampo").ToString, "", ""})
            row = dttCampi.Select("cb_nomcampo = '" & "." & "'")
            dsTestata.Tables("FILTRI1").Rows.Add(New Object() {row(0)("cb_nomcampo").ToString, "", ""})
            row = dttCampi.Select("cb_nomcampo = '" & "." & "'")
            dsTestata.Tables("FILTRI1").Rows.Add(New Object() {row(0)("cb_nomcampo").ToString, "", ""})
            row = dttCampi.Select("cb_nomcampo = '" & "." & "'")
            dsTestata.Tables("FILTRI1").Rows.Add(New Object() {row(0)("cb_nomcampo").ToString, "", ""})
            row = dttCampi.Select("cb_nomcampo = '" & "." & "'")
            dsTestata.Tables("FILTRI1").Rows.Add(New Object() {row(0)("cb_nomcampo").ToString, "", ""})
            row = dttCampi.Select("cb_nomcampo = '" & "." & "'")
            dsTestata.Tables("FILTRI1").Rows.Add(New Object() {row(0)("cb_nomcampo").ToString, "", ""})
            row = dttCampi.Select("cb_nomcampo = '" & "." & "'")
            dsTestata.Tables("FILTRI1").Rows.Add(New Object() {row(0)("cb_nomcampo").ToString, "", ""})
            row = dttCampi.Select("cb_nomcampo = '" & "." & "'")
            dsTestata.Tables("FILTRI1").Rows.Add(New Object() {row(0)("cb_nomcampo").ToString, "", ""})
            row = dttCampi.Select("cb_nomcampo = '" & "." & "'")
            dsTestata.Tables("FILTRI1").Rows.Add(New Object() {row(0)("cb_nomcampo").ToString, "", ""})
            row = dttCampi.Select("cb_nomcampo = '" & "." & "'")
            dsTestata.Tables("FILTRI1").Rows.Add(New Object() {row(0)("cb_nomcampo").ToString, "", ""})
            row = dttCampi.Select("cb_nomcampo = '" & "." & "'")
            dsTestata.Tables("FILTRI1").Rows.Add(New Object() {row(0)("cb_nomcampo").ToString, "", ""})
            row = dttCampi.Select("cb_nomcampo = '" & "." & "'")
            dsTestata.Tables("FILTRI1").Rows.Add(New Object() {row(0)("cb_nomcampo").ToString, "", ""})
            row = dttCampi.Select("cb_nomcampo = '" & "." & "'")
            dsTestata.Tables("FILTRI1").Rows.Add(New Object() {row(0)("cb_nomcampo").ToString, "", ""})

            ' Marks the placeholder rows as unchanged before the saved names are applied.
            dsTestata.AcceptChanges()
            ' Reads the saved list of field names for the recent filters; an empty or blank result
            ' leaves all fifteen rows on ".".
            vetguid = NTSCStr(oMenu.GetSettingBus("BNMGSCHC", "RECENT", ".", "FiltriTestata", "", " ", ""))

            If vetguid.Trim.Length > 0 Then
                ' Names are positional: entry i of the ';'-separated list goes into row i, and a
                ' blank entry leaves that row on ".".
                vetArray = vetguid.Split(";"c)

                For i = 0 To (vetArray.Length - 1)
                    If vetArray(i).Trim <> "" Then
                        dsTestata.Tables("FILTRI1").Rows(i)("xx_nome") = vetArray(i)
                    End If
                    ' The check runs after the write, so indices 0 to 11 are filled and the loop
                    ' stops at i = 11. A list of 20 names therefore fills rows 0–11 and leaves
                    ' rows 12–14 on ".".
                    If i > 10 Then Exit For
                Next

            End If

            dsTestata.AcceptChanges()
            Return True

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

            Exit Try

        End Try

        Return False

    End Function

#End Region

#Region " Tracciatori degli eventi dell utente "

    ''' <summary>
    ''' Enables the document-type combo only while its check box is ticked.
    ''' </summary>
    Public Overridable Sub ckTipodoc_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckTipodoc.CheckedChanged
        Try

            If ckTipodoc.Checked = True Then
                cbTipodoc.Enabled = True
            Else
                cbTipodoc.Enabled = False
            End If

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

            Exit Try

        End Try

    End Sub

    ''' <summary>
    ''' A code of "0" means no agent: the description is cleared and no lookup is made.
    ''' </summary>
    Public Overridable Sub edAgente2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAgente2.Validated
        Try
            If edAgente2.Text = "0" Then
                lbDesagente2.Text = ""
                Exit Sub
            End If

            ' LeggiDescr is given the code, the TABCAGE table and the description label text. When
            ' it returns False, an error is shown and the field goes back to "0".
            If oCleSchc.LeggiDescr(edAgente2.Text, "TABCAGE", "N", lbDesagente2.Text) = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128644766122343750, "Il codice agente 2 inserito è inesistente"))
                edAgente2.Text = ("0")
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Try
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the agent field, with the TABCATE table: "0" clears the description, and an
    ''' unknown code shows an error and resets the field to "0".
    ''' </summary>
    Public Overridable Sub edClifor_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edClifor.Validated
        Try
            If edClifor.Text = "0" Then
                lbDesclifor.Text = ""
                Exit Sub
            End If

            If oCleSchc.LeggiDescr(edClifor.Text, "TABCATE", "N", lbDesclifor.Text) = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128644766395468750, "La categoria Cli/For inserita è inesistente"))
                edClifor.Text = ("0")
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Try
        End Try
    End Sub

#End Region

#Region " Controllo dati filtri testata "
    ''' <summary>
    ''' Stops at the first invalid row after showing a message, and returns True only when every row
    ''' passes.
    ''' </summary>
    Public Overridable Function CheckTestata() As Boolean
        Dim i As Integer = 0
        Dim row() As DataRow = Nothing
        Try

            For i = 0 To dsTestata.Tables("FILTRI1").Rows.Count - 1
                ' A row still on "." is unused, so any bounds typed into it are cleared rather
                ' than checked.
                If NTSCStr(dsTestata.Tables("FILTRI1").Rows(i)("xx_nome")) = "." Then
                    dsTestata.Tables("FILTRI1").Rows(i)("xx_valoreda") = ""
                    dsTestata.Tables("FILTRI1").Rows(i)("xx_valorea") = ""
                Else


                    If NTSCStr(dsTestata.Tables("FILTRI1").Rows(i)("xx_valoreda")) <> "" Then
                        ' Looks up the chosen field in dttCampi to get its type code and its
                        ' xx_nome for the message.
                        row = dttCampi.Select("cb_nomcampo = " & CStrSQL(dsTestata.Tables("FILTRI1").Rows(i)("xx_nome")))
                        ' Bounds must come in pairs. For example, a row with from "5" and an empty
                        ' to value shows the "filtro A" message and returns False.
                        If NTSCStr(dsTestata.Tables("FILTRI1").Rows(i)("xx_valorea")) = "" Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 128584505571093750, "Se impostato un valore nel filtro DA '|" & NTSCStr(row(0)("xx_nome")) & "|' deve essere impostato un valore anche nel filtro A"))

                            Return False
                        End If
                        ' Type codes 3 to 7 must pass IsNumeric and code 8 must pass IsDate; any
                        ' other code is accepted as text. For example, "abc" in a code-8 field is
                        ' rejected.
                        Select Case NTSCInt(row(0)("cb_tipocampo").ToString)
                            Case 3, 4, 5, 6, 7
                                If Not IsNumeric(NTSCStr(dsTestata.Tables("FILTRI1").Rows(i)("xx_valoreda"))) Then
                                    oApp.MsgBoxErr(oApp.Tr(Me, 128823854194809094, "Nel filtro DA '|" & NTSCStr(row(0)("xx_nome")) & "|' sono ammessi solo numeri"))
                                    Return False
                                End If
                            Case 8
                                If Not IsDate(NTSCStr(dsTestata.Tables("FILTRI1").Rows(i)("xx_valoreda"))) Then
                                    oApp.MsgBoxErr(oApp.Tr(Me, 128492077570882500, "Nel filtro DA '|" & NTSCStr(row(0)("xx_nome")) & "|' sono ammesse solo date"))
                                    Return False
                                End If
                        End Select
                    End If


                    ' Mirrors the from-side checks for the to value. A pair with both values set
                    ' is checked from both sides.
                    If NTSCStr(dsTestata.Tables("FILTRI1").Rows(i)("xx_valorea")) <> "" Then
                        row = dttCampi.Select("cb_nomcampo = " & CStrSQL(dsTestata.Tables("FILTRI1").Rows(i)("xx_nome")))
                        If NTSCStr(dsTestata.Tables("FILTRI1").Rows(i)("xx_valoreda")) = "" Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 128584506055937500, "Se impostato un valore nel filtro A '|" & NTSCStr(row(0)("xx_nome")) & "|' deve essere impostato un valore anche nel filtro DA"))
                            Return False
                        End If
                        Select Case NTSCInt(row(0)("cb_tipocampo").ToString)
                            Case 3, 4, 5, 6, 7
                                If Not IsNumeric(NTSCStr(dsTestata.Tables("FILTRI1").Rows(i)("xx_valorea"))) Then
                                    oApp.MsgBoxErr(oApp.Tr(Me, 128584503331406250, "Nel filtro A '|" & NTSCStr(row(0)("xx_nome")) & "|' sono ammessi solo numeri"))
                                    Return False
                                End If
                            Case 8
                                If Not IsDate(NTSCStr(dsTestata.Tables("FILTRI1").Rows(i)("xx_valorea"))) Then
                                    oApp.MsgBoxErr(oApp.Tr(Me, 128584503236718750, "Nel filtro A '|" & NTSCStr(row(0)("xx_nome")) & "|' sono ammesse solo date"))
                                    Return False
                                End If
                        End Select
                    End If

                End If
            Next i

            ' Commits the cleared values of unused rows so they are not left as pending edits.
            dsTestata.Tables("FILTRI1").AcceptChanges()

            Return True

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

            Exit Try

        End Try

    End Function

    ''' <summary>
    ''' Builds the filter text from FILTRI1 and returns "" when no row qualifies or an exception
    ''' occurs. With bCrystal True, each clause is " AND {field} op value", so the text starts with
    ''' " AND ". Otherwise clauses are "field op value" joined by §.
    ''' </summary>
    Public Overridable Function ComponiWhereTestataEstesi(ByVal bCrystal As Boolean) As String
        Dim i As Integer = 0
        Dim row() As DataRow = Nothing
        Dim StrWhere As String = ""

        Try
            If bCrystal = True Then
                For i = 0 To dsTestata.Tables("FILTRI1").Rows.Count - 1
                    ' Only rows with a real field name and both bounds set produce clauses; a row
                    ' with a single bound is skipped here, although CheckTestata would reject it.
                    If NTSCStr(dsTestata.Tables("FILTRI1").Rows(i)("xx_nome")).Trim <> "." And
                        NTSCStr(dsTestata.Tables("FILTRI1").Rows(i)("xx_valoreda")).Trim <> "" And
                        NTSCStr(dsTestata.Tables("FILTRI1").Rows(i)("xx_valorea")).Trim <> "" Then

                        ' The field's cb_tipocampo decides how each bound is rendered, using the
                        ' same grouping as CheckTestata.
                        row = dttCampi.Select("cb_nomcampo = " & CStrSQL(dsTestata.Tables("FILTRI1").Rows(i)("xx_nome")))

                        Select Case NTSCInt(row(0)("cb_tipocampo").ToString)
                            Case 3, 4, 5, 6, 7
                                ' Numeric bounds are converted with NTSCDec, then formatted by
                                ' CDblSQL, giving an inclusive range of two clauses.
                                StrWhere &= " AND {" & dsTestata.Tables("FILTRI1").Rows(i)("xx_nome").ToString &
                                            "} >= " & CDblSQL(NTSCDec(dsTestata.Tables("FILTRI1").Rows(i)("xx_valoreda")))
                                StrWhere &= " AND {" & dsTestata.Tables("FILTRI1").Rows(i)("xx_nome").ToString &
                                            "} <= " & CDblSQL(NTSCDec(dsTestata.Tables("FILTRI1").Rows(i)("xx_valorea")))
                            Case 8
                                ' Dates are turned into the current culture's short date string,
                                ' and ConvDataRpt formats that string for the report filter.
                                StrWhere &= " AND {" & dsTestata.Tables("FILTRI1").Rows(i)("xx_nome").ToString &
                                            "} >= " & ConvDataRpt(NTSCDate(dsTestata.Tables("FILTRI1").Rows(i)("xx_valoreda")).ToShortDateString)
                                StrWhere &= " AND {" & dsTestata.Tables("FILTRI1").Rows(i)("xx_nome").ToString &
                                            "} <= " & ConvDataRpt(NTSCDate(dsTestata.Tables("FILTRI1").Rows(i)("xx_valorea")).ToShortDateString)
                            Case Else
                                ' Any other type is treated as text and formatted through
                                ' CampoTesto.
                                StrWhere &= " AND {" & dsTestata.Tables("FILTRI1").Rows(i)("xx_nome").ToString &
                                            "} >= " & CampoTesto(NTSCStr(dsTestata.Tables("FILTRI1").Rows(i)("xx_valoreda")), False)
                                StrWhere &= " AND {" & dsTestata.Tables("FILTRI1").Rows(i)("xx_nome").ToString &
                                            "} <= " & CampoTesto(NTSCStr(dsTestata.Tables("FILTRI1").Rows(i)("xx_valorea")), False)
                        End Select

                    End If
                Next i
            Else
                For i = 0 To dsTestata.Tables("FILTRI1").Rows.Count - 1
                    If NTSCStr(dsTestata.Tables("FILTRI1").Rows(i)("xx_nome")).Trim <> "." And
                        NTSCStr(dsTestata.Tables("FILTRI1").Rows(i)("xx_valoreda")).Trim <> "" And
                        NTSCStr(dsTestata.Tables("FILTRI1").Rows(i)("xx_valorea")).Trim <> "" Then


                        row = dttCampi.Select("cb_nomcampo = " & CStrSQL(dsTestata.Tables("FILTRI1").Rows(i)("xx_nome")))

                        ' Same type choice as the braced branch, but each clause ends with §
                        ' instead of being prefixed by AND.
                        Select Case NTSCInt(row(0)("cb_tipocampo").ToString)
                            Case 3, 4, 5, 6, 7
                                ' For example, a numeric field X from 10 to 20 adds "X >= a§X <=
                                ' b§", where a and b are CDblSQL's renderings of 10 and 20.
                                StrWhere &= dsTestata.Tables("FILTRI1").Rows(i)("xx_nome").ToString & " >= " & CDblSQL(NTSCDec(dsTestata.Tables("FILTRI1").Rows(i)("xx_valoreda"))) & "§"
                                StrWhere &= dsTestata.Tables("FILTRI1").Rows(i)("xx_nome").ToString & " <= " & CDblSQL(NTSCDec(dsTestata.Tables("FILTRI1").Rows(i)("xx_valorea"))) & "§"
                            Case 8
                                ' Date bounds use CDataSQL here, not the report date conversion.
                                StrWhere &= dsTestata.Tables("FILTRI1").Rows(i)("xx_nome").ToString & " >= " & CDataSQL(NTSCDate(dsTestata.Tables("FILTRI1").Rows(i)("xx_valoreda"))) & "§"
                                StrWhere &= dsTestata.Tables("FILTRI1").Rows(i)("xx_nome").ToString & " <= " & CDataSQL(NTSCDate(dsTestata.Tables("FILTRI1").Rows(i)("xx_valorea"))) & "§"
                            Case Else
                                StrWhere &= dsTestata.Tables("FILTRI1").Rows(i)("xx_nome").ToString & " >= " & CampoTesto(NTSCStr(dsTestata.Tables("FILTRI1").Rows(i)("xx_valoreda")), False) & "§"
                                StrWhere &= dsTestata.Tables("FILTRI1").Rows(i)("xx_nome").ToString & " <= " & CampoTesto(NTSCStr(dsTestata.Tables("FILTRI1").Rows(i)("xx_valorea")), False) & "§"
                        End Select

                    End If
                Next i

                ' Drops the single trailing § left by the last clause, so the text can be split on
                ' § with no empty last part.
                If StrWhere.Length > 0 Then StrWhere = StrWhere.Substring(0, StrWhere.Length - 1)

            End If

            Return StrWhere

        Catch ex As Exception

            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return ""

        End Try

    End Function
#End Region

End Class
