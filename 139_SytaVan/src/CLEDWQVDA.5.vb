' Keeps a class's in-memory dimension table, filters, calculated fields and selected-view rows in
' step with user edits, and turns a dimension row into the display settings of a grid column.
' Several methods work on shared datasets held by the class: dsTabDimeShared is edited in place
' and committed, dsDwselvisShared is filled by GetDwselvis and then read by AggiornaTabdimeVisDet,
' so that order of calls is needed. SetLogicaProprietaColonne returns its results through class
' fields that the caller reads afterwards. Every method handles errors the same way:
' GestErrorCallThrow decides whether to throw an NTSException or to raise a remote event and
' return the default value (False, or an empty string).
Imports SytaVan.CLN__STD
Imports System.Collections.Generic

Partial Public Class CLEDWQVDA
    Inherits CLE__BASE

    ''' <summary>
    ''' Removes every dot and space from the text, e.g. "A. B.C" becomes "ABC".
    ''' </summary>
    Public Overridable Function PulisciStringa(ByVal strAlias As String) As String
        Try
            PulisciStringa = ""
            Dim strDescrTmp As String = Replace(strAlias, ".", "")
            strDescrTmp = Replace(strDescrTmp, " ", "")
            PulisciStringa = strDescrTmp
            Exit Function
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
                PulisciStringa = ""
                Exit Function
            End If
        End Try

    End Function

    ''' <summary>
    ''' Syncs the description of one dimension in scenario 1, group 1 with a new text, or deletes it
    ''' from the shared table. strCoddimd is inserted unquoted into the filter, so it must be text
    ''' the Select expression reads as a number, e.g. 12.
    ''' </summary>
    Public Overridable Function AggiornaTabdimeAnaExtDescrAlias(ByVal strCoddimd As String, ByVal strDescrizione As String) As Boolean
        Dim dtrTmp() As DataRow

        Try
            dtrTmp = dsTabDimeShared.Tables("TABDIME").Select("tb_coddimd = " & strCoddimd & " AND tb_scenario = 1 AND tb_gruppo = 1")

            ' A blank description deletes the row. A description that EsisteTabdimeFromAlias
            ' reports as found also deletes the row. Otherwise the matching row, if any, takes the
            ' new description.
            If Trim(strDescrizione) <> "" Then
                If EsisteTabdimeFromAlias(strDescrizione) AndAlso dtrTmp.Length > 0 Then
                    dsTabDimeShared.Tables("TABDIME").Rows.Remove(dtrTmp(0))
                Else
                    If dtrTmp.Length > 0 Then
                        dtrTmp(0)("tb_desdimd") = strDescrizione
                    End If
                End If
            Else
                If dtrTmp.Length > 0 Then
                    dsTabDimeShared.Tables("TABDIME").Rows.Remove(dtrTmp(0))
                End If
            End If
            ' Commits the edit or removal so the shared table holds no pending changes.
            dsTabDimeShared.AcceptChanges()
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
                Exit Function
            End If
        End Try

    End Function

    ''' <summary>
    ''' Same logic as the group 1 version, but for group 2 rows in the current scenario held in
    ''' nTipoScenario, not in a fixed scenario 1.
    ''' </summary>
    Public Overridable Function AggiornaTabdimeArtExtDescrAlias(ByVal strCoddimd As String, ByVal strDescrizione As String) As Boolean
        Dim dtrTmp() As DataRow

        Try
            dtrTmp = dsTabDimeShared.Tables("TABDIME").Select("tb_coddimd = " & strCoddimd & " AND tb_scenario = " & nTipoScenario & " AND tb_gruppo = 2")

            If strDescrizione.Trim <> "" Then
                If EsisteTabdimeFromAlias(strDescrizione) AndAlso dtrTmp.Length > 0 Then
                    dsTabDimeShared.Tables("TABDIME").Rows.Remove(dtrTmp(0))
                Else
                    If dtrTmp.Length > 0 Then
                        dtrTmp(0)("tb_desdimd") = strDescrizione
                    End If
                End If
            Else
                If dtrTmp.Length > 0 Then
                    dsTabDimeShared.Tables("TABDIME").Rows.Remove(dtrTmp(0))
                End If
            End If
            dsTabDimeShared.AcceptChanges()
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
                Exit Function
            End If
        End Try

    End Function

    ''' <summary>
    ''' Recomputes the unbound columns of the shared filter dataset after its rows change.
    ''' </summary>
    Public Overridable Function AggiornaFiltri() As Boolean
        Try
            FiltriRiempiColonneUnbound(dsDwfiltShared)

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
                Exit Function
            End If
        End Try
    End Function

    ''' <summary>
    ''' Clears every per-area change flag and the overall bHasChanges, e.g. after a save or a
    ''' reload.
    ''' </summary>
    Public Overridable Function ResetHasChanges() As Boolean
        Try
            bDatiHasChanges = False
            bPerHasChanges = False
            bCliForHasChanges = False
            bProHasChanges = False
            bDocuHasChanges = False
            bFiltriHasChanges = False
            bCalcHasChanges = False
            bDwselvisHasChanges = False
            bAlimHasChanges = False
            bCrusHasChanges = False
            bHasChanges = False
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
                Exit Function
            End If
        End Try
    End Function

    ''' <summary>
    ''' Recomputes the unbound columns of the shared calculated-field dataset.
    ''' </summary>
    Public Overridable Function AggiornaCalc() As Boolean
        Try
            CalcRiempiColonneUnbound(dsDwcamcalShared)

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
                Exit Function
            End If
        End Try
    End Function

    ''' <summary>
    ''' Fills ds with the selected-view rows and keeps it as dsDwselvisShared. AggiornaTabdimeVisDet
    ''' reads that field, so this must run first.
    ''' </summary>
    Public Overridable Function GetDwselvis(ByRef ds As DataSet) As Boolean
        Try
            ' When a historical snapshot is loaded, the rows are read for strDataoraStoricoCarica.
            ' The timestamp column is then dropped and the table renamed to DWSELVIS, so callers
            ' see the same shape as the live table.
            If bStoricoCaricato Then
                CType(oCleComm, CLELBMENU).GetDwsevsto(strDittaCorrente, lCoddwim, strDataoraStoricoCarica, ds)
                ds.Tables("DWSEVSTO").Columns.Remove("dsv_dataora")
                ds.Tables("DWSEVSTO").TableName = "DWSELVIS"
                ds.AcceptChanges()
            Else
                CType(oCleComm, CLELBMENU).GetDwselvis(strDittaCorrente, lCoddwim, ds)
            End If
            dsDwselvisShared = ds

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
                Exit Function
            End If
        End Try
    End Function

    ''' <summary>
    ''' Passes the shared dimension table and the selected-view table to the menu component, which
    ''' updates the dimension details from them.
    ''' </summary>
    Public Overridable Function AggiornaTabdimeVisDet() As Boolean
        Try
            CType(oCleComm, CLELBMENU).AggiornaTabdimeVisDet(dsTabDimeShared.Tables("TABDIME"), dsDwselvisShared.Tables("DWSELVIS"))

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
                Exit Function
            End If
        End Try
    End Function

    ''' <summary>
    ''' Works out type, caption, format, position, visibility and an optional combo list for the
    ''' grid column of one dimension row. The results go into class fields rather than a return
    ''' value.
    ''' </summary>
    Public Overridable Function SetLogicaProprietaColonne(ByVal dtrTmp As DataRow) As Boolean
        Try
            Dim dtrFind() As DataRow

            ' Resets the combo table so that no list from a previous row carries over.
            dttComboColo = Nothing
            strTipo = NTSCStr(dtrTmp("tb_tipo"))
            strCaption = NTSCStr(dtrTmp("tb_alias"))

            ' For dimensions that IsTabdimeAnaext or IsTabdimeArtext recognise, the caption is the
            ' description, because their alias is not what the user edits.
            If IsTabdimeAnaext(NTSCStr(dtrTmp("tb_coddimd"))) Then
                strCaption = NTSCStr(dtrTmp("tb_desdimd"))
            Else
                If IsTabdimeArtext(NTSCStr(dtrTmp("tb_coddimd"))) Then
                    strCaption = NTSCStr(dtrTmp("tb_desdimd"))
                End If
            End If
            strCaptionColumn = strCaption
			' With this option on, the column caption always uses the description, even when
			' strCaption keeps the alias.
			If bUsaDescrizioneCampiInCaption Then
				strCaptionColumn = NTSCStr(dtrTmp("tb_desdimd"))
			End If
			strFormat = "0"
			strPosColonna = "0"
			strVisible = "S"
            strFormula = ""
            If NTSCInt(dtrTmp("tb_gruppo")) <> 5 Then 'Se non è un campo calcolato
                ' Ordinary fields take their type from tb_tipo only when they are not combos, or
                ' when the combo setting is "C". Any other combo is shown as text.
                If Trim(NTSCStr(dtrTmp("tb_flcombo"))) = "N" Or (Trim(NTSCStr(dtrTmp("tb_flcombo"))) <> "N" And NTSCStr(dtrTmp("xx_valcombo")).ToUpper = "C") Then
                    Select Case NTSCStr(dtrTmp("tb_tipo"))
                        Case "N"
                            strTipo = "N"
                            ' The tb_ndec digit sets the number of decimals, e.g. "2" gives
                            ' "#,##0.00". Any value outside 0 to 6 falls back to "0".
                            Select Case NTSCStr(dtrTmp("tb_ndec")).ToUpper
                                Case "0"
                                    strFormat = "0"
                                Case "1"
                                    strFormat = "#,#0.0"
                                Case "2"
                                    strFormat = "#,##0.00"
                                Case "3"
                                    strFormat = "#,###0.000"
                                Case "4"
                                    strFormat = "#,####0.0000"
                                Case "5"
                                    strFormat = "#,#####0.00000"
                                Case "6"
                                    strFormat = "#,######0.000000"
                                Case Else
                                    strFormat = "0"
                            End Select
                        Case "S"
                            strTipo = "S"
                        Case "D"
                            strTipo = "D"
                        ' Quantity, unit price, amount and their currency variants are numeric
                        ' columns that use the application-wide formats, not tb_ndec.
                        Case "Q"
                            strTipo = "N"
                            strFormat = oApp.FormatQta
                        Case "P"
                            strTipo = "N"
                            strFormat = oApp.FormatPrzUn
                        Case "I"
                            strTipo = "N"
                            strFormat = oApp.FormatImporti
                        Case "V"
                            strTipo = "N"
                            strFormat = oApp.FormatPrzUnVal
                        Case "L"
                            strTipo = "N"
                            strFormat = oApp.FormatImpVal
                        Case Else
                            strTipo = "S"
                    End Select
                Else
                    strTipo = "S"
                End If
                ' Ordinary fields take position "3". Calculated fields below take "1".
                strPosColonna = "3"
            Else
                ' Calculated fields follow the same type mapping, except that an unknown tb_tipo
                ' gives a numeric column with format "0" rather than text.
                Select Case NTSCStr(dtrTmp("tb_tipo"))
                    Case "N"
                        strTipo = "N"
                        Select Case NTSCStr(dtrTmp("tb_ndec")).ToUpper
                            Case "0"
                                strFormat = "0"
                            Case "1"
                                strFormat = "#,#0.0"
                            Case "2"
                                strFormat = "#,##0.00"
                            Case "3"
                                strFormat = "#,###0.000"
                            Case "4"
                                strFormat = "#,####0.0000"
                            Case "5"
                                strFormat = "#,#####0.00000"
                            Case "6"
                                strFormat = "#,######0.000000"
                            Case Else
                                strFormat = "0"
                        End Select
                    Case "S"
                        strTipo = "S"
                    Case "D"
                        strTipo = "D"
                    Case "Q"
                        strTipo = "N"
                        strFormat = oApp.FormatQta
                    Case "P"
                        strTipo = "N"
                        strFormat = oApp.FormatPrzUn
                    Case "I"
                        strTipo = "N"
                        strFormat = oApp.FormatImporti
                    Case "V"
                        strTipo = "N"
                        strFormat = oApp.FormatPrzUnVal
                    Case "L"
                        strTipo = "N"
                        strFormat = oApp.FormatImpVal
                    Case Else
                        strTipo = "N"
                        strFormat = "0"
                End Select
                strPosColonna = "1"

                ' When strAlimSolofsel is "N", a calculated column is visible only if dsDatiShared
                ' has a row for this dimension marked xx_datselez = 'S'.
                If strAlimSolofsel = "N" Then
                    dtrFind = dsDatiShared.Tables("TABDIME").Select("xx_datselez = 'S' AND dat_coddimd = " & NTSCStr(dtrTmp("tb_coddimd")))

                    If dtrFind.Length = 0 Then
                        strVisible = "N"
                    Else
                        strVisible = "S"
                    End If
                Else
                    strVisible = "S"
                End If

            End If
            If strTipo = "S" Then
                Try
                    ' tb_valtipo holds one "code;text" entry per line. Line breaks are changed to
                    ' "§" to split it, and entries without ";" are skipped.
                    If NTSCStr(dtrTmp("tb_valtipo")).Trim <> "" Then
                        dttComboColo = New DataTable

                        dttComboColo.Columns.Add("cod", GetType(System.String))
                        dttComboColo.Columns.Add("val", GetType(System.String))

                        Dim arrValTipo() As String
                        Dim strVal As String

                        arrValTipo = NTSCStr(dtrTmp("tb_valtipo")).Replace(vbCrLf, "§").Split(New [Char]() {"§"c})

                        For Each strVal In arrValTipo
                            If strVal.IndexOf(";") < 0 Then Continue For
                            ' The combo style picks the display text. For "01;Rosso", "E" or blank
                            ' gives "01 - Rosso", "F" gives "Rosso - 01", and any other style
                            ' gives "Rosso".
                            strFormat = NTSCStr(dtrTmp("xx_valcombo")).ToUpper
                            Select Case strFormat
                                Case "E", " "
                                    dttComboColo.Rows.Add(New Object() {strVal.Substring(0, strVal.IndexOf(";")), strVal.Substring(0, strVal.IndexOf(";")) & " - " & strVal.Substring(strVal.IndexOf(";") + 1)})
                                Case "F"
                                    dttComboColo.Rows.Add(New Object() {strVal.Substring(0, strVal.IndexOf(";")), strVal.Substring(strVal.IndexOf(";") + 1) & " - " & strVal.Substring(0, strVal.IndexOf(";"))})
                                Case Else
                                    dttComboColo.Rows.Add(New Object() {strVal.Substring(0, strVal.IndexOf(";")), strVal.Substring(strVal.IndexOf(";") + 1)})
                            End Select
                        Next
                    End If
                    dttComboColo.AcceptChanges()
                Catch ex As Exception
                    ' Any failure while building the list is swallowed here and leaves the column
                    ' without a combo table instead of aborting the whole method.
                    dttComboColo = Nothing
                End Try
                ' When a combo table exists, strFormat carries the raw combo style, not a numeric
                ' mask, for the caller to read.
                If Not dttComboColo Is Nothing Then
                    strFormat = NTSCStr(dtrTmp("xx_valcombo"))
                End If
            End If

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
                Exit Function
            End If
        End Try
    End Function


End Class
