' Drives a multidimensional statistic: it turns a calculated-column definition row into the pivot
' column settings held in class fields, rebuilds the warehouse query through CLELBMENU.CreaQuery,
' and switches the hide/visible flags of the five shared dimension datasets (dati, persone,
' clienti/fornitori, prodotti, documenti). ApplicaImpostazioniVisFactDim first derives xx_visdet
' from each dataset's own hide flag. It then copies each dataset, renames the copy's columns and
' passes it to SostituisciRigheTabdime, which swaps the matching rows into dsTabDimeShared. Every
' method follows the same error pattern: it either rethrows a wrapped NTSException or raises a
' remote event and returns False.
Imports SytaVan.CLN__STD

Partial Public Class CLEDWQVDA
    Inherits CLE__BASE


    ''' <summary>
    ''' Reads one calculated-column row and sets the class fields strTipo, strFormat, strCaption,
    ''' strFormula, strPosColonna, strVisible and strCaptionColumn, clearing dttComboColo. The
    ''' defaults are type "UN" and the amounts format, and each later Select Case only overrides
    ''' them for the codes it knows. The result is True unless an exception occurs.
    ''' </summary>
    Public Overridable Function SetLogicaProprietaColonnePivotCalc(ByVal dtrTmp As DataRow) As Boolean
        Try

            dttComboColo = Nothing
            strTipo = "UN"
            strFormat = oApp.FormatImporti
            strCaption = NTSCStr(dtrTmp("cc_alias"))
            strFormula = NTSCStr(dtrTmp("cc_formula"))
            strPosColonna = "1" 'posizione predefinita, la nuova colonna dovrebbe essere aggiunta in fondo (sotto le altre o a dx)
            strVisible = "S" 'di default visibile
            strCaptionColumn = strCaption

            Dim strOp As String
            ' The operator code "x" is mapped to the multiplication sign "*". Any other cc_tipoop
            ' value is used verbatim as the operator text in the generated formula.
            If NTSCStr(dtrTmp("cc_tipoop")) = "x" Then
                strOp = "*"
            Else
                strOp = NTSCStr(dtrTmp("cc_tipoop"))
            End If

            'definizione delle caratteristiche della colonna
            Select Case NTSCStr(dtrTmp("cc_perc"))
                ' Only when no explicit formula is given, the formula is built from the two
                ' aliases, e.g. alias1 "Qta", alias2 "Prezzo", op "x" gives "[Qta] * [Prezzo]",
                ' which becomes "[qta] * [prezzo]" after the final lowercase.
                Case "N"
                    If strFormula = "" Then
                        strFormula = "[" & NTSCStr(dtrTmp("cc_alias1")) & "] " & strOp & " [" & NTSCStr(dtrTmp("cc_alias2")) & "]"
                    End If
                ' Percentage-style columns wrap the formula in parentheses, either the generated
                ' one or the given cc_formula, and switch the type to "UNS". "[a] / [b]" thus
                ' becomes "([a] / [b])".
                Case "S"
                    If NTSCStr(dtrTmp("cc_formula")) = "" Then
                        strFormula = "([" & NTSCStr(dtrTmp("cc_alias1")) & "] " & strOp & " [" & NTSCStr(dtrTmp("cc_alias2")) & "])"
                    Else
                        strFormula = "(" & NTSCStr(dtrTmp("cc_formula")) & ")"
                    End If
                    strTipo = "UNS"
                ' The codes T, V, C and R only change the type and keep cc_formula as read, even
                ' if it is empty. Any cc_perc value not listed leaves the type at "UN" and the
                ' formula untouched.
                Case "T"
                    strTipo = "UNT"
                Case "V"
                    strTipo = "UNV"
                Case "C"
                    strTipo = "UNC"
                Case "R"
                    strTipo = "UNR"
            End Select


            'definizione del formato
            Dim vartmp As String
            ' cc_tipo chooses the display format. "S" and "D" instead overwrite strTipo, which
            ' discards whatever cc_perc chose; for example cc_perc "S" with cc_tipo "D" ends as
            ' "UD", not "UNS". For those two codes and for any unknown code, the format stays at
            ' oApp.FormatImporti.
            vartmp = NTSCStr(dtrTmp("cc_tipo"))
            Select Case vartmp
                Case "N"
                    Dim strdectmp As String
                    ' The decimal count is read as text, so only the exact strings "0" to "6"
                    ' select a pattern. An empty value or anything else falls back to "0", which
                    ' shows no decimals and no thousands grouping.
                    strdectmp = NTSCStr(dtrTmp("cc_ndec")).ToUpper
                    Select Case strdectmp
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
                    strTipo = "US"
                Case "D"
                    strTipo = "UD"
                Case "Q"
                    strFormat = oApp.FormatQta
                Case "P"
                    strFormat = oApp.FormatPrzUn
                Case "I"
                    strFormat = oApp.FormatImporti
                Case "V"
                    strFormat = oApp.FormatPrzUnVal
                Case "L"
                    strFormat = oApp.FormatImpVal
            End Select
            ' The whole formula is lowercased, including the bracketed alias names, so "[Qta]" and
            ' "[qta]" end up the same.
            strFormula = strFormula.ToLower
            Return True

        Catch ex As System.Exception
            ' GestErrorCallThrow decides the error route. Either the formatted error is rethrown
            ' as an NTSException, or it is raised as a remote event and Exit Function returns the
            ' Boolean default False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try
    End Function


    ''' <summary>
    ''' Rebuilds the analysis data in a fixed order: update TABDIME, TABDWIM and DWSELECT, refresh
    ''' the datatables, build and fill dttPar, release the previous result, then run
    ''' CLELBMENU.CreaQuery. Failure to select data, an empty result and exceptions all return
    ''' False. A result above 100000 rows only warns.
    ''' </summary>
    Public Overridable Function CreaQuery() As Boolean
        Try
            AggiornaTabdime()
            AggiornaTabdwim()
            AggiornaDwselect()
            AggiornamentoDatatable(True)
            CreadttPar()
            PopoladttPar()
            ' The previous result dataset is cleared and disposed, and the field set to Nothing,
            ' before SvuotaMemoria and the new query. The old and new results are therefore not
            ' held at once.
            If Not dsDwarehe Is Nothing Then
                dsDwarehe.Clear()
                dsDwarehe.Dispose()
            End If
            dsDwarehe = Nothing
            SvuotaMemoria()
            ' A False result from CLELBMENU.CreaQuery is reported to the user as "select at least
            ' one item from the grids" and stops here. On success, dttPar is reassigned and the
            ' history is reloaded only when it had been loaded before.
            If Not DirectCast(oCleComm, CLELBMENU).CreaQuery(dsAggiorna, dsDwarehe, dttPar) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                      129168359564501413, _
                                                      "Selezionare almeno un dato dalle griglie.")))
                Return False
            Else
                RiassegnadttPar()
                If bStoricoCaricato Then
                    CaricaStorico()
                End If
            End If
            ' An empty DWAREHE table is reported as "no data with the requested characteristics"
            ' and the method returns False.
            If dsDwarehe.Tables("DWAREHE").Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                               129168360355390867, _
                                                               "Non esistono dati con le caratteristiche richieste.")))
                Return False
            End If
            ' Above 100000 rows only an information message is raised, and the method still
            ' returns True. In batch mode the warning is skipped entirely.
            If dsDwarehe.Tables("DWAREHE").Rows.Count > 100000 And Not oApp.Batch Then
                ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, _
                                                      130700455824639050, _
                                                      "ATTENZIONE: la query sul database ha restituito più di 100.000 record!" & vbCrLf & vbCrLf & _
                                                      "La fruibilità dell'analisi potrebbe non essere ottimale." & vbCrLf & _
                                                      "Probabilmente sono stati scelti campi con un'ampia frammentazione (es: cliente, prodotto, data, ...)" & vbCrLf & vbCrLf & _
                                                      "Si consiglia di rimuovere i campi non utilizzati e di fare un uso maggiore dei Filtri per estrarre solo " & vbCrLf & _
                                                      "i dati significativi.  All'occorrenza creare più statistiche mirate.")))
            End If
            Return True
        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try
    End Function

    ''' <summary>
    ''' A lighter reload used for a cell double-click. It updates only DWSELECT through
    ''' AggiornaDwselectCellDblClick and passes Nothing as the result dataset. It shows no message
    ''' of its own when CLELBMENU.CreaQuery returns False.
    ''' </summary>
    Public Overridable Function CreaQueryCellDblClick() As Boolean
        Try
            '
            'RICARICA IL DB : CELL_DBL_CLICK
            '
            bCellDblClick = True
            AggiornaDwselectCellDblClick()
            AggiornamentoDatatable(True)
            CreadttPar()
            PopoladttPar()
            If Not DirectCast(oCleComm, CLELBMENU).CreaQuery(dsAggiorna, Nothing, dttPar) Then
                Return False
            Else
                RiassegnadttPar()
                Return True
            End If
        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        Finally
            ' The Finally block clears bCellDblClick on every exit path: success, False return or
            ' exception. The flag is therefore set only while this method runs.
            bCellDblClick = False
        End Try
    End Function

    ''' <summary>
    ''' In each of the five shared datasets, rows whose selection flag is exactly 'N' get their hide
    ''' flag set to "S" and xx_visdet set to "N". Each dataset uses its own column prefix (dat, per,
    ''' cli, pro, doc). Selected rows and rows with a null flag are not matched by Select and stay
    ''' unchanged.
    ''' </summary>
    Public Overridable Function NascondiNonSelez() As Boolean
        Try
            Dim drTemp() As DataRow
            Dim nRow As Integer
            '
            'CELL_BUTTON_CLICK_NOSELEZIONATI
            '
            drTemp = dsDatiShared.Tables("TABDIME").Select("xx_datselez = 'N'")
            For nRow = 0 To drTemp.Length - 1
                drTemp(nRow)("xx_datnascondi") = "S"
                drTemp(nRow)("xx_visdet") = "N"
            Next
            ' AcceptChanges commits the edits, so the flag changes do not stay as pending
            ' modifications in the shared dataset.
            dsDatiShared.AcceptChanges()

            drTemp = dsPerShared.Tables("TABDIME").Select("xx_perselez = 'N'")
            For nRow = 0 To drTemp.Length - 1
                drTemp(nRow)("xx_pernascondi") = "S"
                drTemp(nRow)("xx_visdet") = "N"
            Next
            dsPerShared.AcceptChanges()

            drTemp = dsCliForShared.Tables("TABDIME").Select("xx_cliselez = 'N'")
            For nRow = 0 To drTemp.Length - 1
                drTemp(nRow)("xx_clinascondi") = "S"
                drTemp(nRow)("xx_visdet") = "N"
            Next
            dsCliForShared.AcceptChanges()

            drTemp = dsProShared.Tables("TABDIME").Select("xx_proselez = 'N'")
            For nRow = 0 To drTemp.Length - 1
                drTemp(nRow)("xx_pronascondi") = "S"
                drTemp(nRow)("xx_visdet") = "N"
            Next
            dsProShared.AcceptChanges()

            drTemp = dsDocuShared.Tables("TABDIME").Select("xx_docselez = 'N'")
            For nRow = 0 To drTemp.Length - 1
                drTemp(nRow)("xx_docnascondi") = "S"
                drTemp(nRow)("xx_visdet") = "N"
            Next
            dsDocuShared.AcceptChanges()
            Return True
        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try
    End Function

    ''' <summary>
    ''' The exact inverse of NascondiNonSelez, using the same Select filters. After hiding, a call
    ''' here makes the unselected rows visible again by setting the hide flag to "N" and xx_visdet
    ''' to "S".
    ''' </summary>
    Public Overridable Function DenascondiNonSelez() As Boolean
        Try
            Dim drTemp() As DataRow
            Dim nRow As Integer
            '
            'CELL_BUTTON_CLICK_NOSELEZIONATI
            '
            drTemp = dsDatiShared.Tables("TABDIME").Select("xx_datselez = 'N'")
            For nRow = 0 To drTemp.Length - 1
                drTemp(nRow)("xx_datnascondi") = "N"
                drTemp(nRow)("xx_visdet") = "S"
            Next
            dsDatiShared.AcceptChanges()

            drTemp = dsPerShared.Tables("TABDIME").Select("xx_perselez = 'N'")
            For nRow = 0 To drTemp.Length - 1
                drTemp(nRow)("xx_pernascondi") = "N"
                drTemp(nRow)("xx_visdet") = "S"
            Next
            dsPerShared.AcceptChanges()

            drTemp = dsCliForShared.Tables("TABDIME").Select("xx_cliselez = 'N'")
            For nRow = 0 To drTemp.Length - 1
                drTemp(nRow)("xx_clinascondi") = "N"
                drTemp(nRow)("xx_visdet") = "S"
            Next
            dsCliForShared.AcceptChanges()

            drTemp = dsProShared.Tables("TABDIME").Select("xx_proselez = 'N'")
            For nRow = 0 To drTemp.Length - 1
                drTemp(nRow)("xx_pronascondi") = "N"
                drTemp(nRow)("xx_visdet") = "S"
            Next
            dsProShared.AcceptChanges()

            drTemp = dsDocuShared.Tables("TABDIME").Select("xx_docselez = 'N'")
            For nRow = 0 To drTemp.Length - 1
                drTemp(nRow)("xx_docnascondi") = "N"
                drTemp(nRow)("xx_visdet") = "S"
            Next
            dsDocuShared.AcceptChanges()
            Return True
        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try
    End Function

    ''' <summary>
    ''' FUNZIONE USATA PRE STATISTICA
    ''' DOPO LA CHIUSURA DEL FORM DI IMPOSTAZIONE VISIBILITA'
    ''' SETTA LE PROPRIETA' xx_datnascondi XX_pernascondi E xx_clinascondi
    ''' NELLE RELATIVE TABELLE 
    ''' </summary>
    ''' <history>
    '''07/11/2004 modificata per gestire righe default ed utente
    ''' </history>
    Public Overridable Function ApplicaImpostazioniVisFactDim() As Boolean
        ' Declared outside Try and reused for each of the five copies below. Each assignment
        ' replaces the previous copy.
        Dim dsTmp As DataSet = Nothing
        Try
            Dim nIndex As Integer
            '
            'APPLICAIMPOSTAZIONIVISFACTDIM
            '

            'DATI
            For nIndex = 0 To dsDatiShared.Tables("TABDIME").Rows.Count - 1
                ' Only a hide flag of "S" makes the row invisible. Any other value, such as "N" or
                ' empty, sets xx_visdet to "S". The same rule is repeated for each of the five
                ' datasets.
                If NTSCStr(dsDatiShared.Tables("TABDIME").Rows(nIndex)("xx_datnascondi")) = "S" Then
                    dsDatiShared.Tables("TABDIME").Rows(nIndex)("xx_visdet") = "N"
                Else
                    dsDatiShared.Tables("TABDIME").Rows(nIndex)("xx_visdet") = "S"
                End If
            Next
            dsDatiShared.AcceptChanges()

            'PERSONE
            For nIndex = 0 To dsPerShared.Tables("TABDIME").Rows.Count - 1
                If NTSCStr(dsPerShared.Tables("TABDIME").Rows(nIndex)("xx_pernascondi")) = "S" Then
                    dsPerShared.Tables("TABDIME").Rows(nIndex)("xx_visdet") = "N"
                Else
                    dsPerShared.Tables("TABDIME").Rows(nIndex)("xx_visdet") = "S"
                End If
            Next
            dsPerShared.AcceptChanges()

            'CLIENTI E FORNIT.
            For nIndex = 0 To dsCliForShared.Tables("TABDIME").Rows.Count - 1
                If NTSCStr(dsCliForShared.Tables("TABDIME").Rows(nIndex)("xx_clinascondi")) = "S" Then
                    dsCliForShared.Tables("TABDIME").Rows(nIndex)("xx_visdet") = "N"
                Else
                    dsCliForShared.Tables("TABDIME").Rows(nIndex)("xx_visdet") = "S"
                End If
            Next
            dsCliForShared.AcceptChanges()

            'PRODOTTI
            For nIndex = 0 To dsProShared.Tables("TABDIME").Rows.Count - 1
                If NTSCStr(dsProShared.Tables("TABDIME").Rows(nIndex)("xx_pronascondi")) = "S" Then
                    dsProShared.Tables("TABDIME").Rows(nIndex)("xx_visdet") = "N"
                Else
                    dsProShared.Tables("TABDIME").Rows(nIndex)("xx_visdet") = "S"
                End If
            Next
            dsProShared.AcceptChanges()

            'DOCUM.
            For nIndex = 0 To dsDocuShared.Tables("TABDIME").Rows.Count - 1
                If NTSCStr(dsDocuShared.Tables("TABDIME").Rows(nIndex)("xx_docnascondi")) = "S" Then
                    dsDocuShared.Tables("TABDIME").Rows(nIndex)("xx_visdet") = "N"
                Else
                    dsDocuShared.Tables("TABDIME").Rows(nIndex)("xx_visdet") = "S"
                End If
            Next
            dsDocuShared.AcceptChanges()

            ' The shared dataset is copied so that the column renaming does not alter it. The
            ' renamed copy, which already holds the xx_visdet values set above, then replaces the
            ' matching rows of dsTabDimeShared. This is why the visibility loops must run before
            ' these copies.
            dsTmp = dsDatiShared.Copy
            RinominaColonneDati(dsTmp, True)
            SostituisciRigheTabdime(dsTmp)

            dsTmp = dsPerShared.Copy
            RinominaColonnePer(dsTmp, True)
            SostituisciRigheTabdime(dsTmp)

            dsTmp = dsCliForShared.Copy
            RinominaColonneCliFor(dsTmp, True)
            SostituisciRigheTabdime(dsTmp)

            dsTmp = dsProShared.Copy
            RinominaColonnePro(dsTmp, True)
            SostituisciRigheTabdime(dsTmp)

            dsTmp = dsDocuShared.Copy
            RinominaColonneDocu(dsTmp, True)
            SostituisciRigheTabdime(dsTmp)

            ' Marks that visibility settings in dsTabDimeShared have changed. The two reset and
            ' apply methods both set this flag.
            bDwselvisHasChanges = True

            Return True
        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try
    End Function

    ''' <summary>
    ''' FUNZIONE USATA PRE STATISTICA
    ''' DOPO LA CHIUSURA DEL FORM DI IMPOSTAZIONE VISIBILITA'
    ''' SETTA LE PROPRIETA' NASCONDI 
    ''' NELLA TABELLA TABDIME
    ''' </summary>
    ''' <history>
    '''06/10/2005 Nuova
    ''' </history>
    Public Overridable Function ResettaImpostazioniVisFactDim() As Boolean
        Try
            Dim nIndex As Integer
            ' Works directly on dsTabDimeShared: every row becomes visible with xx_nascondi "N".
            ' The five per-group datasets and their own hide flags are left as they are.
            For nIndex = 0 To dsTabDimeShared.Tables("TABDIME").Rows.Count - 1
                With dsTabDimeShared.Tables("TABDIME").Rows(nIndex)
                    .Item("xx_visdet") = "S"
                    .Item("xx_nascondi") = "N"
                End With
            Next
            dsTabDimeShared.AcceptChanges()

            bDwselvisHasChanges = True

            Return True
        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try
    End Function

    ''' <summary>
    '''Funzione prima statistica 
    ''' Ricerca record con lo stesso codice 
    ''' (nella dstab ricollegata)nelle altre tabelle di appoggio (dati, fornitori, ecc...)
    ''' e li sostituisce nella dstab
    ''' </summary>
    ''' <history>
    '''07/04/2005 Nuova per spostato il codice in log verso il dettaglio)
    ''' </history>
    Public Overridable Function SostituisciRigheTabdime(ByRef dsTmp As DataSet) As Boolean
        ' For each TABDIME row of dsTmp, finds the first dsTabDimeShared row with the same
        ' tb_coddimd and replaces it at the same position. Rows of dsTmp that have no match are
        ' ignored and never added. When several rows match, only the first is replaced.
        Try
            Dim drNew As DataRow
            Dim drFound() As DataRow
            Dim nRowIndex As Integer
            Dim arrItem() As Object
            Dim drTmp As DataRow
            For Each drTmp In dsTmp.Tables("TABDIME").Rows
                With dsTabDimeShared.Tables("TABDIME")
                    '-----------------------------------------------
                    'trova una riga che interessa sostituire
                    '-----------------------------------------------
                    drFound = .Select("tb_coddimd = " & NTSCStr(drTmp("tb_coddimd")))
                    ' The code is appended to the filter unquoted, so tb_coddimd is compared as a
                    ' numeric literal in the Select expression.
                    If drFound.Length > 0 Then
                        '-----------------------------------------------
                        'trova in quale posizione del datatable dsTabDimeShared c'è da inserire drTmp
                        '-----------------------------------------------
                        nRowIndex = .Rows.IndexOf(drFound(0))
                        ' A row returned by Select belongs to the same table, so its index is
                        ' normally found. The check only guards against a -1 index.
                        If nRowIndex >= 0 Then


                            '-----------------------------------------------
                            'cancella la riga in dsTabDimeShared
                            '-----------------------------------------------
                            .Rows.RemoveAt(nRowIndex)


                            '-----------------------------------------------
                            'inserisce al suo posto la riga drTmp prendendola 
                            'dal datatable in uso 
                            '-----------------------------------------------
                            drNew = .NewRow

                            'v. 4.00.00.08
                            If .Columns.Count = dsTmp.Tables("TABDIME").Columns.Count Then
                                ' Values are copied by position, not by column name. The column
                                ' order of the renamed copy must therefore match dsTabDimeShared.
                                drNew.ItemArray = drTmp.ItemArray
                            Else
                                ' When the column counts differ, the array is resized to the
                                ' target width. For example, a source of 10 columns into a target
                                ' of 12 leaves the last two at Nothing, so they keep the new row's
                                ' defaults. A source of 12 into a target of 10 drops its last two
                                ' values.
                                arrItem = drTmp.ItemArray

                                ReDim Preserve arrItem(.Columns.Count - 1)

                                drNew.ItemArray = arrItem
                            End If

                            .Rows.InsertAt(drNew, nRowIndex)

                        End If
                    End If
                End With
            Next
            ' The inserted rows are in the Added state until this AcceptChanges. Committing here
            ' keeps the replacements from appearing as pending changes.
            dsTabDimeShared.AcceptChanges()
            Return True
        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try
    End Function

    ''' <summary>
    ''' In this class it does nothing beyond returning True. Being Overridable, a derived class can
    ''' supply its own personalised apply logic.
    ''' </summary>
    Public Overridable Function ApplicaImpostazioni_Pers() As Boolean
        Try
            Return True
        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try
    End Function

    ''' <summary>
    ''' Like ApplicaImpostazioni_Pers, it only returns True here. It is the overridable hook for a
    ''' personalised reset.
    ''' </summary>
    Public Overridable Function ResettaImpostazioni_Pers() As Boolean
        Try
            Return True
        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
                Exit Function
            End If
        End Try
    End Function

End Class
