' Extends the data-warehouse analysis entity with helpers that work on its shared datasets: layout
' property rows, selected dimensions and calculated fields, pivot readiness checks, history
' snapshots, the list of analyses filtered by exclusions, and selected lists built from the pivot
' result. SalvaStorico flattens the result table DWAREHE into one cell row per row and column,
' writes the cells in batches through the data class, then writes the snapshot header.
' CaricaStorico reads those cells back and appends them to DWAREHE next to the current rows. The
' fields dsDwarehe, dsTabDimeShared, dsDwcamcalShared and dsDwlayouteShared are shared state that
' these methods read and change. Every method reports errors through GestError, either by throwing
' or by raising a remote event.
Imports SytaVan.CLN__STD
Imports System.Collections.Generic


Partial Public Class CLEDWQVDA
    Inherits CLE__BASE

    'pivot viewpoint
    'pivot calcolate
    'pivot layout

#Region "Metodi Pivot"

#Region "Metodi locali"

#Region "Metodi pivot viewpoint"

    ''' <summary>
    ''' Removes every layout row that matches the object type, alias and property, then commits the
    ''' change; it returns True even when nothing matched.
    ''' </summary>
    Public Overridable Function GetLayouteProprietaDelete(ByVal strTipoOggetto As String, ByVal strAlis As String, ByVal strProprieta As String) As Boolean
        Try
            Dim dtRows() As DataRow
            Dim Ind As Integer
            With dsDwlayouteShared.Tables("DWLAYOUTE")
                dtRows = .Select("dl_tipoogg = " & CStrSQL(strTipoOggetto) & " AND dl_nomeogg = " & CStrSQL(strAlis) & " AND dl_nomeprop = " & CStrSQL(strProprieta))
                Ind = dtRows.Length - 1
                ' Walks the matches from last to first; AcceptChanges below then drops the deleted
                ' rows from the shared table, so they are not left as pending deletions.
                While Ind >= 0
                    dtRows(Ind).Delete()
                    Ind = Ind - 1
                End While
            End With
            dsDwlayouteShared.AcceptChanges()
            Return True
        Catch ex As System.Exception
            ' When the error is sent as a remote event instead of thrown, execution runs off the
            ' end of the function, so the caller gets False; every method here closes with this
            ' same pattern.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns in dtrValue all layout rows of one object type that carry the property, across every
    ''' alias; when none match it returns False and leaves dtrValue as it was.
    ''' </summary>
    Public Overridable Function GetLayouteProprietaListAlias(ByVal strTipoOggetto As String, ByVal strProprieta As String, ByRef dtrValue() As DataRow) As Boolean
        Try
            Dim bTrovato As Boolean
            Dim dtRows() As DataRow

            dtRows = dsDwlayouteShared.Tables("DWLAYOUTE").Select("dl_tipoogg = " & CStrSQL(strTipoOggetto) & " AND dl_nomeprop = " & CStrSQL(strProprieta))
            bTrovato = (dtRows.Length > 0)
            If bTrovato Then
                dtrValue = dtRows
                Return True
            Else
                Return False
            End If
        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    'Ricerca se un dato alias è presente nei dati selezionati
    Public Overridable Function RicercaSelezDimeColCalcFromAlias(ByVal strAlias As String) As Boolean
        Try
            Dim dtTrd As DataRow()
            Dim bTrovato As Boolean

            ' An alias counts when it is a selected dimension of the current scenario
            ' (nTipoScenario) or any calculated field; the dimensions are checked first.
            dtTrd = dsTabDimeShared.Tables("TABDIME").Select("xx_selez = 'S' AND tb_scenario = " & nTipoScenario & " AND tb_alias = " & CStrSQL(strAlias))
            bTrovato = (dtTrd.Length > 0)
            If bTrovato Then
                Return True
            End If

            dtTrd = dsDwcamcalShared.Tables("DWCAMCAL").Select("cc_alias = " & CStrSQL(strAlias))
            bTrovato = (dtTrd.Length > 0)
            If bTrovato Then
                Return True
            End If

            Return False
        Catch ex As System.Exception
            'se la colonna non esiste va in errore
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

#End Region

#Region "Metodi pivot calcolate e layout"
    'Procedure controllo costruzione
    Public Overridable Function CheckGrafico() As Boolean
        Dim oEvent As NTSEventArgs = Nothing
        Try
            ' The PIVOTCARI: event asks the listener whether the pivot has been loaded, and only a
            ' RetValue of "S" lets the chart go ahead; otherwise, or when dsDwarehe is Nothing,
            ' the user gets the message and the function returns False.
            If dsDwarehe IsNot Nothing Then
                oEvent = New NTSEventArgs("PIVOTCARI:", "")
                Me.ThrowRemoteEvent(oEvent)
                If oEvent.RetValue = "S" Then
                    Return True
                End If
            End If
            Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129357563046847577, "Prima di caricare il grafico caricare Dati Pivot")))
            Return False

        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

#End Region
#End Region

#Region "Metodi per lo storico"

    ''' <summary>
    ''' Stamps the snapshot with the current user and the present moment as text; that text is the
    ''' snapshot key in every history table, so loading it later needs exactly the same string.
    ''' </summary>
    Public Overridable Function SalvaStorico() As Boolean
        Dim oDsDatiSto As DataSet
        Dim oTb As DataTable = New DataTable()
        oDsDatiSto = Nothing

        Try
            'Object nella quale verranno inserite le colonne da storicizzare
            strUtenteStoricoSalva = oApp.User.Nome
            strDataoraStoricoSalva = Now.ToString

            SvuotaMemoria()

            'creo la tabella che uso per singolo insert
            oDsDatiSto = New DataSet
            ' The DWDATISTO structure is copied into a new dataset, and the column defaults put
            ' the analysis code and the snapshot moment on every cell row added below.
            oCldQvda.GetTableStructure("DWDATISTO", False, oTb, Nothing)
            oDsDatiSto.Tables.Add(oTb.Copy)
            oDsDatiSto.Tables("DWDATISTO").Columns("dds_coddwim").DefaultValue = lCoddwim
            oDsDatiSto.Tables("DWDATISTO").Columns("dds_dataora").DefaultValue = strDataoraStoricoSalva

            'inserisco tutti i dati di dw_arhe passati nella tabella
            For IndRow As Integer = 0 To dsDwarehe.Tables("DWAREHE").Rows.Count - 1
                ' Adds one cell row per column, with dds_idrk as the result row index and
                ' dds_valcol as the value in text form; row 0 therefore lists every column name,
                ' which is how CaricaStorico rebuilds the column set.
                For IndCol As Integer = 0 To dsDwarehe.Tables("DWAREHE").Columns.Count - 1
                    oDsDatiSto.Tables("DWDATISTO").Rows.Add(oDsDatiSto.Tables("DWDATISTO").NewRow)
                    oDsDatiSto.Tables("DWDATISTO").Rows(oDsDatiSto.Tables("DWDATISTO").Rows.Count - 1)("dds_idrk") = IndRow
                    oDsDatiSto.Tables("DWDATISTO").Rows(oDsDatiSto.Tables("DWDATISTO").Rows.Count - 1)("dds_nomecol") = dsDwarehe.Tables("DWAREHE").Columns(IndCol).ColumnName
                    oDsDatiSto.Tables("DWDATISTO").Rows(oDsDatiSto.Tables("DWDATISTO").Rows.Count - 1)("dds_valcol") = NTSCStr(dsDwarehe.Tables("DWAREHE").Rows(IndRow).Item(IndCol))
                Next

                ' Flushes every 5000 rows so the in-memory table never holds much more than that.
                ' The first flush, at IndRow 5000, carries rows 0 to 5000; with 3 columns that is
                ' 15003 cells, and the flush at 10000 carries 15000. Clearing the table after each
                ' write keeps cells from being inserted twice.
                If IndRow > 0 And IndRow Mod 5000 = 0 Then
                    oDsDatiSto.Tables("DWDATISTO").AcceptChanges()
                    If Not oCldQvda.SalvaStoricoDwdatisto(strDittaCorrente, lCoddwim, strDataoraStoricoSalva, strUtenteStoricoSalva, oDsDatiSto) Then
                        Return False
                    End If

                    oDsDatiSto.Tables("DWDATISTO").Clear()
                    oDsDatiSto.Tables("DWDATISTO").AcceptChanges()
                    SvuotaMemoria()
                End If
            Next

            'inserisco la parte relativa alla struttura
            oDsDatiSto.Tables("DWDATISTO").AcceptChanges()

            ' Writes whatever is left after the last flush; when the row count ended exactly on a
            ' flush, this batch is empty.
            If Not oCldQvda.SalvaStoricoDwdatisto(strDittaCorrente, lCoddwim, strDataoraStoricoSalva, strUtenteStoricoSalva, oDsDatiSto) Then
                Return False
            End If

            oDsDatiSto.Clear()
            oDsDatiSto.Dispose()
            oDsDatiSto = Nothing

            SvuotaMemoria()
            ' The header is written last, after all the cells: the data class copies the analysis
            ' header and its detail tables into the history tables under the same moment. If this
            ' write returns False, the function returns False with the cell batches already
            ' stored.
            If Not oCldQvda.SalvaStorico(strDittaCorrente, lCoddwim, strDataoraStoricoSalva, strUtenteStoricoSalva, Nothing) Then
                Return False
            End If

            Return True

        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
    ''' <summary>
    ''' Loads the snapshot strDataoraStoricoCarica of lCoddwim into dsDwarehe next to the rows
    ''' already there, and adds a dataorastorico column that tells the two sets apart.
    ''' </summary>
    Public Overridable Function CaricaStorico() As Boolean
        Dim oDsDatiSto As DataSet = Nothing
        Dim Ind As Integer
        Dim strCurrentCol As String = ""
        Dim strCurrentRow As String = ""
        Dim strValCol As String = ""
        Try
            'Caricamento di Dwarehe storicizzato
            dsDwarehe.AcceptChanges()

            oCldQvda.CaricaStorico(strDittaCorrente, lCoddwim, strDataoraStoricoCarica, oDsDatiSto)

            listColumnsStorico = Nothing
            listColumnsStorico = New List(Of String)
            ' The cells arrive ordered by dds_idrk, so the row-0 cells come first and supply the
            ' saved column names; the loop stops at the first cell of any other row.
            For Ind = 0 To oDsDatiSto.Tables("DWDATISTO").Rows.Count - 1
                'per definizione dsto_idrk = 0 indica che il record rappresenta il nome di una colonna
                If NTSCStr(oDsDatiSto.Tables("DWDATISTO").Rows(Ind).Item("dds_idrk")) = "0" Then
                    strCurrentCol = NTSCStr(oDsDatiSto.Tables("DWDATISTO").Rows(Ind).Item("dds_nomecol"))

                    listColumnsStorico.Add(strCurrentCol)
                Else
                    Exit For
                End If
            Next

            'Elimino tutte le colonne non storicizzate
            For Ind = dsDwarehe.Tables("DWAREHE").Columns.Count - 1 To 0 Step -1
                If Not ControlloPresenzaColonneStoricizzate(NTSCStr(dsDwarehe.Tables("DWAREHE").Columns(Ind).ColumnName)) Then
                    dsDwarehe.Tables("DWAREHE").Columns.Remove(dsDwarehe.Tables("DWAREHE").Columns(Ind))
                End If
            Next
            dsDwarehe.AcceptChanges()

            'inserisco la doppia dimensione
            dsDwarehe.Tables("DWAREHE").Columns.Add("dataorastorico", GetType(String))
            For Ind = 0 To dsDwarehe.Tables("DWAREHE").Rows.Count - 1
                ' The current rows are tagged "Adesso". The DefaultValue set next then gives every
                ' row added below the snapshot moment, so the pivot can split the data on this
                ' column.
                dsDwarehe.Tables("DWAREHE").Rows(Ind)("dataorastorico") = "Adesso"
            Next
            dsDwarehe.AcceptChanges()

            dsDwarehe.Tables("DWAREHE").Columns("dataorastorico").DefaultValue = strDataoraStoricoCarica
            dsDwarehe.AcceptChanges()

            'inserisco il numero di riga in cui copio i dati
            For Ind = 0 To oDsDatiSto.Tables("DWDATISTO").Rows.Count - 1
                ' A new result row starts whenever dds_idrk changes, and because strCurrentRow
                ' begins as "", the first cell always opens one. Example: the cells (0,A), (0,B),
                ' (1,A), (1,B) give two rows.
                If strCurrentRow <> NTSCStr(oDsDatiSto.Tables("DWDATISTO").Rows(Ind).Item("dds_idrk")) Then
                    'aggiungo un record
                    dsDwarehe.Tables("DWAREHE").Rows.Add(dsDwarehe.Tables("DWAREHE").NewRow)
                    strCurrentRow = NTSCStr(oDsDatiSto.Tables("DWDATISTO").Rows(Ind).Item("dds_idrk"))
                End If

                strCurrentCol = NTSCStr(oDsDatiSto.Tables("DWDATISTO").Rows(Ind).Item("dds_nomecol"))
                ' Cells of columns dropped above are skipped; the values are text and are
                ' converted to the column type when assigned.
                If dsDwarehe.Tables("DWAREHE").Columns.Contains(strCurrentCol) Then
                    strValCol = NTSCStr(oDsDatiSto.Tables("DWDATISTO").Rows(Ind).Item("dds_valcol"))
                    dsDwarehe.Tables("DWAREHE").Rows(dsDwarehe.Tables("DWAREHE").Rows.Count - 1).Item(strCurrentCol) = strValCol
                End If

            Next
            dsDwarehe.AcceptChanges()

            Return True

        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            ' Runs on every exit, including errors.
            SvuotaMemoria()
        End Try
    End Function

#End Region
#End Region

    ''' <summary>
    ''' Performs no check and always returns True.
    ''' </summary>
    Public Overridable Function CheckFiltriMultipli() As Boolean
        Try
            Return True

        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function CheckOpzioneFrom() As Boolean
        Try
            ' Scenarios above 1000 need a FROM clause from GetFromTabscen, and an empty one stops
            ' the operation with a message; lower scenario codes always pass.
            If nTipoScenario > 1000 Then
                If GetFromTabscen(nTipoScenario) = "" Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129761326673989214, "Attenzione per gli scenari personalizzati nel programma 'tabella scenari' valorizzare il campo 'Clausola FROM' con la sintassi sql della FROM da utilizzare per la statistica.")))
                    Return False
                End If
            End If
            Return True
        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same as the overload below, ordered by tb_coddwim.
    ''' </summary>
    Public Overridable Function GetTabdwim(ByVal nScenario As Integer, ByRef dttOut As DataTable) As Boolean
        Try
            Return GetTabdwim(nScenario, dttOut, "tb_coddwim")
        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Fills dttOut with the analyses of nScenario through the data class, then removes those the
    ''' current user may not see, using the DWESCL exclusions of every analysis (-1).
    ''' </summary>
    Public Overridable Function GetTabdwim(ByVal nScenario As Integer, ByRef dttOut As DataTable, ByVal strOrderBy As String) As Boolean
        Dim ds As DataSet = New DataSet
        Dim rowFil() As DataRow = Nothing
        Try
            If Not oCldQvda.GetTabdwim(strDittaCorrente, nScenario, dttOut, strOrderBy) Then
                Return False
            End If

            'Recupero eventuali limitazioni specifiche dell'utente
            If Not oCldQvda.GetLimitazioni(strDittaCorrente, -1, ds) Then
                Return False
            End If

            If oApp.User.Nome.ToUpper = "NTS" And oApp.User.Pwd.ToUpper = "NTS" Then
                'l'utente deve poter visualizzare il tutto
            Else
                'se sono presenti delle limitazioni le recupero per poter filtrare solo quello che può vedere l'utente
                If ds.Tables("DWESCL").Rows.Count > 0 Then
                    For Each rowCamp As DataRow In dttOut.Rows
                        'elimino eventuali limitazioni sull'utente
                        rowFil = ds.Tables("DWESCL").Select("dw_coddwim = " & rowCamp("cod").ToString() & " AND dw_opnome = " & CStrSQL(oApp.User.Nome))
                        If rowFil.Length > 0 Then
                            If NTSCStr(rowFil(0).Item("dw_escludi")) = "S" Then
                                rowCamp.Delete()
                            End If
                        Else
                            'elimino eventuali ruoli che siano stati esclusi
                            rowFil = ds.Tables("DWESCL").Select("dw_coddwim = " & rowCamp("cod").ToString() & " AND dw_ruolo = " & CStrSQL(oApp.User.Gruppo))
                            If rowFil.Length > 0 Then
                                If NTSCStr(rowFil(0).Item("dw_escludi")) = "S" Then
                                    rowCamp.Delete()
                                End If
                            End If
                        End If
                    Next

                    ' Commits the deletions so that callers see only the analyses that remain.
                    dttOut.AcceptChanges()
                End If
            End If

            Return True
        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            ' ds is cleared on every exit.
            ds.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Builds a selected list from the grouped article codes (when bArticoli) or customer/supplier
    ''' codes of the pivot result, and saves it through the data class as list nCodLista titled
    ''' strTitolo.
    ''' </summary>
    Public Overridable Function CreaListaSelez(ByVal bArticoli As Boolean, ByVal nCodLista As Integer, ByVal strTitolo As String) As Boolean
        'da dati tabelle costruiamo la lista selezionata
        Dim dtr() As DataRow = Nothing
        Dim dtt As DataTable
        Dim Trovato As Boolean
        Dim StrAliasMast As String = ""
        Dim strTipoLst As String
        Dim strFatt As String = ""
        Dim IndSuf As Integer
        Dim oGrByCdli As CLEGROUPBY
        Dim dtr2 As DataRow

        dtt = New DataTable
        oGrByCdli = New CLEGROUPBY
        IndSuf = 0

        Try
            'bArticoli indica se prelevare lo 'Articolo' o il 'Cliente/Fornitore o Lead'
            If dsDwarehe.Tables("DWAREHE").Rows.Count = 0 Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129888025729016225, "Non esistono dati da esportare. Operazione interrotta.")))
                Return False
            End If
            ' The dimension must be selected and must not be set to show the description only
            ' (xx_valcombo "D"); only the first match is used.
            If bArticoli Then
                dtr = dsTabDimeShared.Tables("TABDIME").Select("tb_fieldname = 'dwarehe.dw_codart' AND xx_selez = 'S' AND xx_valcombo <> 'D'")
                If dtr.Length = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129888022034505725, "Non è possibile generare la lista selezionata in quanto tra le dimensioni scelte non è stato selezionato 'Articolo' oppure di questa dimensione è stato impostato di vedere solo la descrizione")))
                    Return False
                End If
            Else
                dtr = dsTabDimeShared.Tables("TABDIME").Select("tb_fieldname = 'dwarehe.dw_conto' AND xx_selez = 'S' AND xx_valcombo <> 'D'")
                If dtr.Length = 0 Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129888022830107131, "Non è possibile generare la lista selezionata in quanto tra le dimensioni scelte non è stato selezionato 'Cliente/fornitore o lead' oppure di questa dimensione è stato impostato di vedere solo la descrizione")))
                    Return False
                End If
                ' Trovato marks the codes as leads when the customer dimension's alias is Lead;
                ' for articles it stays False.
                Trovato = (NTSCStr(dtr(0).Item("tb_alias")) = "Lead")
            End If
            strFatt = NTSCStr(dtr(0).Item("xx_valcombo"))
            StrAliasMast = NTSCStr(dtr(0).Item("tb_alias"))
            ' Scenarios 2 to 5 and scenario 10 give list type "L"; all others give "C".
            If (NTSCInt(dtr(0).Item("tb_scenario")) >= 2 And NTSCInt(dtr(0).Item("tb_scenario")) <= 5) Or NTSCInt(dtr(0).Item("tb_scenario")) = 10 Then
                strTipoLst = "L"
            Else
                strTipoLst = "C"
            End If
            'Per ogni cliente prendo il primo campo disponibile e se presente lo inserisco sf_valoreris
            oGrByCdli = New CLEGROUPBY
            dtt.Clear()
            ' dtt receives the rows of DWAREHE grouped on the dimension's alias column.
            If Not oGrByCdli.NTSGroupBy(dsDwarehe.Tables("DWAREHE"), dtt, StrAliasMast, "", StrAliasMast) Then
                Return False
            End If

            'rimuovo i codici cliente e lascio le descrizioni
            If strFatt <> "C" Then
                For Each dtr2 In dtt.Rows
                    ' An xx_valcombo of "C" keeps each value unchanged; "E" keeps the text before
                    ' the first " - ", and "F" or " " keeps the text after the last one. Example:
                    ' "12 - A - B" gives "12" with E and "B" with F.
                    Select Case strFatt
                        Case "E"
                            dtr2(StrAliasMast) = NTSCStr(dtr2(StrAliasMast)).Substring(0, NTSCStr(dtr2(StrAliasMast)).IndexOf(" - ")).Trim
                        Case "F", " "
                            'recupero l'ultimo indice dove è presente il nostro separatore
                            IndSuf = NTSCStr(dtr2(StrAliasMast)).Length - 3
                            Do Until NTSCStr(dtr2(StrAliasMast)).Substring(IndSuf, 3) = " - "
                                IndSuf = IndSuf - 1
                            Loop

                            'ho trovato l'indice di separazione...estraggo la descrizione
                            dtr2(StrAliasMast) = NTSCStr(dtr2(StrAliasMast)).Substring(IndSuf + 3).Trim
                    End Select
                Next
                dtt.AcceptChanges()
            End If

            ' The data class replaces any list with this code and inserts the non-empty codes from
            ' the first column of dtt; it returns False when no code was written.
            Return oCldQvda.CreaListaSelez(strDittaCorrente, bArticoli, nCodLista, strTitolo, strTipoLst, dtt, Trovato)
        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        Finally
            ' dtt is emptied on every exit.
            dtt.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Runs a full garbage collection, waits for pending finalizers, then collects again so that
    ''' objects released by those finalizers are freed too; SalvaStorico and CaricaStorico call it
    ''' between heavy steps.
    ''' </summary>
    Public Overridable Function SvuotaMemoria() As Boolean
        Try
            GC.Collect()
            GC.WaitForPendingFinalizers()
            GC.Collect()
            Return True
        Catch ex As System.Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function
End Class
