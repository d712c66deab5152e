Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_DB
Imports SytaVan.CLN_FISC
Imports SytaVan.CLDDWQVDA

Partial Public Class CLEDWQVDA
    Inherits CLE__BASE
    '****************************************************************************************** 
    '**** CLASSE DI GESTIONE PER QUICK FILT ****
    '****************************************************************************************** 
    '*** AREA DI DICHIARAZIONE VARIABILI

    '***variabili con i dataset condivise con il client
    '*** AREA DI DICHIARAZIONE FUNZIONI E PROCEDURE

#Region "FUNZIONI ED EVENTI SULLE COLONNE"

    ''' <summary>
    ''' Operazioni da eseguire sulla cella prima del cambio valore
    ''' Comuni per la griglia di documentazione e la griglia di filtraggio
    ''' </summary>
    Public Overridable Sub ProBeforeColUpdate_xx_pronascondi(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Try
            ' A row cannot be both selected and hidden. Putting the current cell value back into
            ' ProposedValue cancels the change, and the message tells the client why.
            If NTSCStr(e.ProposedValue) = "S" And NTSCStr(e.Row("xx_proselez")) = "S" Then
                'E' stata selezionata una colonna nascondi su una riga attiva
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129204626274090811, "Impossibile nascondere una riga selezionata")))
                Exit Sub
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try

    End Sub

    ''' <summary>
    ''' Evento che viene scatenato prima del cambio di valcombo nella griglia
    ''' </summary>
    Public Overridable Sub ProBeforeColUpdate_xx_provalcombo(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim nstrMagg As NTSEventArgs = Nothing
        Dim dsTabDime As DataSet = Nothing
        Dim NumElem As Integer

        Try
            ' The question is asked only when the combo value really changes on a selected row.
            ' Unselected rows change without any check.
            If NTSCStr(e.ProposedValue) <> NTSCStr(e.Row(e.Column.ColumnName)) And NTSCStr(e.Row("xx_proselez")) = "S" Then

                'Cerco se ci sono personalizzazioni per questa dimensione
                If RicercaTabdime(NTSCInt(e.Row("pro_coddimd")), dsTabDime) Then
                    ' Only the first TABDIME row returned is used. Its alias is the key of the
                    ' layout properties that may be deleted.
                    Dim strAlias As String = NTSCStr(dsTabDime.Tables("TABDIME").Rows(0)("tb_alias"))

                    'Se non ci sono personalizzazioni di un certo tipo (singole dimensioni filtro) elimina tutte le altre personalizzazione e non chiede conferma
                    If GetLayouteProprietaCount("DimFact", strAlias, "Filter", NumElem) Then
                        ' With zero "Filter" properties for the alias nothing is asked and nothing
                        ' is deleted, so the change goes through.
                        If NumElem > 0 Then
                            'se sono presenti campi pivot filtro personalizzati chiede conferma
                            nstrMagg = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 129914984340113130, "Attenzione verranno perse le impostazioni pivot filtri per la dimensione |" & strAlias & "| continuare?"))
                            ThrowRemoteEvent(nstrMagg)
                            ' The client's answer is read from RetValue after the event returns.
                            ' Any answer other than "YES", empty included, keeps the old value.
                            ' "YES" deletes every layout property of the alias before the new
                            ' value is accepted.
                            If nstrMagg.RetValue <> "YES" Then
                                'Non si vuole continuare e ripristina valore iniziale
                                e.ProposedValue = e.Row(e.Column.ColumnName)
                                Exit Sub
                            Else
                                'Elimina tutte le personalizzazioni della dimensione
                                LayouteProprietaDeleteAll(strAlias, False)
                            End If
                        End If
                    End If
                End If

            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub

#End Region

#Region "FUNZIONI AREA DOCUMENTAZIONE"


    Public Overridable Function CaricaGriDocu(ByRef dsDocu As DataSet) As Boolean
        'Carica la griglia di documentazione
        'dsDocu = Dataset di ritorno
        Dim rowDime As DataRow()
        Dim i As Integer = 0

        Try
            ' Clone copies the schema without rows, so only the rows selected below end up in the
            ' grid.
            dsDocu = dsTabDimeShared.Clone()

            'Prende solo le colonne di tipo dimensione
            rowDime = dsTabDimeShared.Tables("TABDIME").Select("tb_gruppo = 4 AND xx_visdet = 'S'", "tb_coddimd")

            For i = 0 To rowDime.Length - 1
                ' Only dimension rows (tb_gruppo = 4) with xx_visdet = 'S' are imported, ordered
                ' by tb_coddimd.
                dsDocu.Tables("TABDIME").ImportRow(rowDime(i))
            Next
            ' Renaming happens only after the rows are imported. The columns become xx_doc* and
            ' doc_, so they no longer share names with the TABDIME table of the shared dataset.
            RinominaColonneDocu(dsDocu, False)

            'Rende il dataset disponibile al client
            dsDocuShared = dsDocu

            'associa gli eventi alle colonne
            AddHandler dsDocuShared.Tables("TABDIME").ColumnChanging, AddressOf DocuBeforeColUpdate
            ' The handlers are attached after the renaming. Reflection therefore looks up
            ' per-column methods by the renamed names, such as xx_docselez and xx_docnascondi.
            AddHandler dsDocuShared.Tables("TABDIME").ColumnChanged, AddressOf DocuAfterColUpdate

            ' A freshly loaded grid starts with no pending changes.
            bDocuHasChanges = False

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' nRow is the position inside the rows matching strFilter, not inside the whole table. The
    ''' caller must pass the same filter the grid uses. Any exception leaves the result False.
    ''' </summary>
    Public Overridable Function DocuRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        'Questa funzione ripristina i valori originali di un record
        'nRow = Numero riga datatable 
        Try
            dsDocuShared.Tables("TABDIME").Select(strFilter)(nRow).RejectChanges()
            bDocuHasChanges = False
            DocuRipristina = True

        Catch Err As Exception
        End Try

    End Function

    Public Overridable Function DocuTestPreSalva() As Boolean
        'pre temporizzazione metodo di salva 
        Try

            DocuTestPreSalva = True

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            DocuTestPreSalva = False
        End Try

    End Function

    ''' <summary>
    ''' With bDelete True the pre-save test is skipped. Otherwise a False test stops the save and
    ''' returns False.
    ''' </summary>
    Public Overridable Function DocuSalva(ByVal bDelete As Boolean) As Boolean
        'Funzione di salvataggio del record della griglia di documentazione
        'bDelete = se TRUE non devono essere eseguiti alcuni controlli 
        'passo alla pre temporizzazione del metodo di salva
        Try
            If Not bDelete Then
                If Not DocuTestPreSalva() Then
                    DocuSalva = False
                    Exit Function
                End If
            End If

            DocuSalva = True

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Function

    ''' <summary>
    ''' Rinomina le colonne che hanno lo stesso nome in due datatable (tipicamente TABDIME) in Docufarfa dovuto al problema dei dataset condivisi fra Client e Server
    ''' </summary>
    Public Overridable Function RinominaColonneDocu(ByRef dsDocu As DataSet, ByVal bSalva As Boolean) As Boolean

        Dim tb As DataTable
        Dim tbFarfa As DataTable

        Try

            ' bSalva False renames from the shared names to the grid names, and True renames back.
            ' The two branches must stay exact mirrors, or the rename back fails on a missing
            ' column.
            tb = dsDocu.Tables("TABDIME")

            If Not bSalva Then
                tb.Columns("xx_selez").ColumnName = "xx_docselez"
                tb.Columns("xx_valcombo").ColumnName = "xx_docvalcombo"
                tb.Columns("xx_order").ColumnName = "xx_docorder"
                tb.Columns("xx_nascondi").ColumnName = "xx_docnascondi"
                ' AcceptChanges marks every imported row Unchanged, so the grid starts with no
                ' pending row states.
                tb.AcceptChanges()

                ' tbFarfa is the same table as tb. The doc_/tb_ prefix swap applies to the table
                ' whose xx_ columns were just renamed.
                tbFarfa = dsDocu.Tables("TABDIME")
                ' On failure the xx_ renames above are already applied, and the function returns
                ' False.
                If Not CambiaPrefissoCampiDatatable(tbFarfa, "TABDIME", "TABDIME", "tb_", "doc_") Then
                    RinominaColonneDocu = False
                    Exit Function
                End If
                tb.AcceptChanges()
            Else
                tb.Columns("xx_docselez").ColumnName = "xx_selez"
                tb.Columns("xx_docvalcombo").ColumnName = "xx_valcombo"
                tb.Columns("xx_docorder").ColumnName = "xx_order"
                tb.Columns("xx_docnascondi").ColumnName = "xx_nascondi"
                tb.AcceptChanges()

                tbFarfa = dsDocu.Tables("TABDIME")
                If Not CambiaPrefissoCampiDatatable(tbFarfa, "TABDIME", "TABDIME", "doc_", "tb_") Then
                    RinominaColonneDocu = False
                    Exit Function
                End If
                tb.AcceptChanges()
            End If

            tb = Nothing

            RinominaColonneDocu = True


        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Function

    Public ReadOnly Property DocuRecordIsChanged() As Boolean
        'proprieta di distacco che segnala se il dataset è cambiato 
        Get
            DocuRecordIsChanged = bDocuHasChanges
        End Get
    End Property

#End Region

#Region " FUNZIONI DI GESTIONE GRIGLIA DOCUMENTAZIONE "

    ''' <summary>
    ''' Operazioni da eseguire sulla cella prima del cambio valore
    ''' </summary>
    Public Overridable Sub DocuBeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim strErrore As String = ""
        Dim strMethodName As String
        Dim metodo As System.Reflection.MethodInfo

        Try

            'se il valore è uguale al precedente esce (può succedere se si preme INVIO senza modificare il valore)
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                'Memorizza nella variabile di istanza strPrevCelValue il nome della colonna per la quale
                'l'evento è stato generato
                strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper & ";"
                ' An unchanged value skips the checks. The recorded column name also makes the
                ' after-update handler skip this column, so the row state is not touched.
                Exit Sub
            End If

            'Controlla il valore inserito
            If Not CheckCellaShort(e, strErrore) Then Throw New NTSException(strErrore)

            ' The method name uses the lower-case column name. GetMethod with only a name finds
            ' public members and matches case exactly, so a per-column handler must be public and
            ' named "DocuBeforeColUpdate_" plus the lower-case column name.
            strMethodName = "DocuBeforeColUpdate_" & e.Column.ColumnName.ToLower

            'Controlla l'esistenza di un metodo specifico per la colonna
            metodo = Me.GetType.GetMethod(strMethodName)
            If metodo Is Nothing AndAlso strMethodName = "DocuBeforeColUpdate_xx_docvalcombo" Then
                metodo = Me.GetType.GetMethod("DocuForBeforeColUpdate_xx_docvalcombo")
            End If

            If Not metodo Is Nothing Then
                metodo.Invoke(Me, New Object() {sender, e})
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try

    End Sub

    ''' <summary>
    ''' Operazioni da eseguire sulla cella dopo il cambio valore
    ''' </summary>
    Public Overridable Sub DocuAfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
        Dim metodo As System.Reflection.MethodInfo
        Dim strMethodName As String

        Try

            'Se c'è il nome della colonna nella variabile di istanza esce perchè è in presenza
            'di un reset effettuato dal metodo AbandonRow
            'In questo modo lo stato della riga non viene intaccato
            'e lo stato della riga che viene abbandonata dopo il reset
            'non è quello originale
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                'Le colonne aggiornate con procedura vengono rimosse dall'array strPrevCelValue
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                ' Each recorded name is consumed once, so the next real change of the same column
                ' is handled normally.
                Exit Sub
            End If

            'Setta il flag che indica che ci sono modifiche
            bDocuHasChanges = True

            'invia info al web-client per aggione griglia in pagina
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            'Finisce la modifica della riga
            e.Row.EndEdit()

            'Simula un Move dal campo la fine elimina lo stato "editing" qualora fosse rimasto attivo a causa
            'di validazione non andata a buon fine e perdita del focus
            e.Row.EndEdit()

            'Controlla l'esistenza di un metodo pubblico specifico per la colonna
            strMethodName = "DocuAfterColUpdate_" & e.Column.ColumnName.ToLower
            ' The same naming rule applies here: a public method named "DocuAfterColUpdate_" plus
            ' the lower-case column name.
            metodo = Me.GetType.GetMethod(strMethodName)
            If Not metodo Is Nothing Then
                metodo.Invoke(Me, New Object() {sender, e})
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try

    End Sub

    '*******************************************************************************************************
    '
    '                               EVENTI BEFORE COLUMN SULLE COLONNE DELLA PRO
    '
    '*******************************************************************************************************


    ''' <summary>
    ''' Operazioni da eseguire sulla cella prima del cambio valore 
    ''' </summary>
    Public Overridable Sub DocuBeforeColUpdate_xx_docselez(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim AliasCorrente As String
        Dim dsTabDime As DataSet = Nothing
        Dim ris As Boolean

        Try

            'Disselezionato se c'è il presente nei codici speciali
            If NTSCStr(e.ProposedValue) = "S" And NTSCStr(e.Row("xx_docnascondi")) = "S" Then
                'E' stata selezionata una colonna nascondi su una riga attiva
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ' This mirrors the hide check: a row marked as hidden cannot be selected.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129204626646709647, "Impossibile selezionare una riga etichettata come nascondi")))
                Exit Sub
            ElseIf NTSCStr(e.ProposedValue) = "N" And ControlloPresenzaCodiciTabdime() = True Then
                'Controllo se si sta togliendo la selezione da una dimensione presente nei codici speciali
                'In caso positivo blocca la deselezione
                ris = ControlloPresenzaCodiciDwfilt(NTSCInt(e.Row("doc_coddimd")))
                ' Deselection is blocked while DWFILT still holds filters on this dimension among
                ' the special codes.
                If ris = True Then
                    e.ProposedValue = e.Row(e.Column.ColumnName)
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129290180973275117, "Prima di deselezionare la dimensione presente nei codici speciali rimuovere i filtri su tale dimensione")))
                    Exit Sub
                End If
            End If

            ' A deselection clears the order and combo value and deletes the analysis properties
            ' of the dimension. These assignments raise the change events for those columns too.
            If Microsoft.VisualBasic.Right(e.ProposedValue.ToString, 1) = "N" Then
                e.Row("xx_docorder") = 0
                e.Row("xx_docvalcombo") = " "

                'Recupera l'alias della dimensione corrente
                If RicercaTabdime(NTSCInt(e.Row("doc_coddimd")), dsTabDime) Then
                    AliasCorrente = NTSCStr(dsTabDime.Tables("TABDIME").Rows(0)("tb_alias"))
                    'Cancella le proprieta-analisi della dimesnione corrente se la colonna non è selezionata
                    LayouteProprietaDeleteAll(AliasCorrente, True)
                End If
            Else
                ' lOrder only grows here, so order numbers follow the sequence of selections. For
                ' example, selecting three rows gives 1, 2, 3. Deselecting the second sets it to
                ' 0, and the next selection gets 4.
                lOrder = lOrder + 1
                e.Row("xx_docorder") = lOrder
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try

    End Sub

    ''' <summary>
    ''' Operazioni da eseguire sulla cella prima del cambio valore 
    ''' </summary>
    Public Overridable Sub DocuBeforeColUpdate_xx_docnascondi(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Try
            If NTSCStr(e.ProposedValue) = "S" And NTSCStr(e.Row("xx_docselez")) = "S" Then
                'E' stata selezionata una colonna nascondi su una riga attiva
                e.ProposedValue = e.Row(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129204626901120351, "Impossibile nascondere una riga selezionata")))
                Exit Sub
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try

    End Sub

    ''' <summary>
    ''' Operazioni da eseguire sulla cella prima del cambio valore 
    ''' relativo alla colonna della grigli di documentazione
    ''' </summary>
    Public Overridable Sub DocuForBeforeColUpdate_xx_docvalcombo(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)

        Dim nstrMagg As NTSEventArgs = Nothing
        Dim dsTabDime As DataSet = Nothing
        Dim NumElem As Integer

        Try
            If NTSCStr(e.ProposedValue) <> NTSCStr(e.Row(e.Column.ColumnName)) And NTSCStr(e.Row("xx_docselez")) = "S" Then

                'Cerco se ci sono personalizzazioni per questa dimensione
                If RicercaTabdime(NTSCInt(e.Row("doc_coddimd")), dsTabDime) Then
                    Dim strAlias As String = NTSCStr(dsTabDime.Tables("TABDIME").Rows(0)("tb_alias"))
                    'Se non ci sono personalizzazioni di un certo tipo (singole dimensioni filtro) elimina tutte le altre personalizzazione e non chiede conferma
                    If GetLayouteProprietaCount("DimFact", strAlias, "Filter", NumElem) Then
                        If NumElem > 0 Then
                            'se sono presenti campi pivot filtro personalizzati chiede conferma
                            nstrMagg = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 129915064285796401, "Attenzione verranno perse le impostazioni pivot filtri per la dimensione |" & strAlias & "| continuare?"))
                            ThrowRemoteEvent(nstrMagg)
                            If nstrMagg.RetValue <> "YES" Then
                                'Non si vuole continuare e ripristina valore iniziale
                                e.ProposedValue = e.Row(e.Column.ColumnName)
                                Exit Sub
                            Else
                                'Elimina tutte le personalizzazioni della dimensione
                                LayouteProprietaDeleteAll(strAlias, False)
                            End If
                        End If
                    End If
                End If

            End If


        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try

    End Sub

#End Region

#Region "FUNZIONI AREA FILTRI"

    ''' <summary>
    ''' bStoricoCaricato chooses between the archived list for strDataoraStoricoCarica and the
    ''' current list. Both end up as a DWFILT table, so the steps after this work the same way.
    ''' </summary>
    Public Overridable Function CaricaFiltri(ByRef ds As DataSet) As Boolean
        'Carica la lista dei filtri
        Dim cmio As CLELBMENU

        Try
            If bStoricoCaricato Then
                'Carica la lista dal dwfilsto
                cmio = oCleComm
                cmio.CaricaDwfilsto(strDittaCorrente, lCoddwim, strDataoraStoricoCarica, ds)

                'Renome il datatable e cambia alcuni nomi perchè sul dwfilsto non ci sono tutti i campi
                'Prima elimina la colonna che non esiste in dwfilt
                ds.Tables("DWFILSTO").Columns.Remove("fi_dataora")
                ds.Tables("DWFILSTO").TableName = "DWFILT"
                ' AcceptChanges leaves the loaded archive rows Unchanged, so they do not count as
                ' edits.
                ds.AcceptChanges()
            Else
                'Carica la lista dal dwfilt
                cmio = oCleComm
                cmio.CaricaFiltri(strDittaCorrente, lCoddwim, ds)
            End If

            'Aggiunge le colonne unbound sul datatable DWFILT
            FiltriRiempiColonneUnbound(ds)

            'Setta i valori di default sulla tabella
            'con i valori di default impostati in modo globale 
            oCldQvda.SetTableDefaultValueFromDB("DWFILT", ds)

            'Imposta alcuni campi come valore di default
            FiltriSetDefaultValue(ds)

            'Rende il dataset disponibile al client
            dsDwfiltShared = ds

            'associa gli eventi alle colonne
            AddHandler dsDwfiltShared.Tables("DWFILT").ColumnChanging, AddressOf FiltriBeforeColUpdate
            ' Handlers are attached only after loading and defaults, so filling the table raises
            ' no change tracking.
            AddHandler dsDwfiltShared.Tables("DWFILT").ColumnChanged, AddressOf FiltriAfterColUpdate
            CaricaFiltri = True

            'resetta i flag di modifiche sui dataset 
            bFiltriHasChanges = False


        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Function

    Public Overridable Function FiltriRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        'Questa funzione ripristina i valori originali di un record
        'nRow = Numero riga datatable 
        Try
            dsDwfiltShared.Tables("DWFILT").Select(strFilter)(nRow).RejectChanges()
            bFiltriHasChanges = False
            FiltriRipristina = True

        Catch Err As Exception
        End Try

    End Function

    Public Overridable Function FiltriTestPreSalva() As Boolean
        ' A Nothing filter with this row state returns only the added or modified rows, meaning
        ' the rows that would be saved.
        Dim rowFilt As DataRow() = dsDwfiltShared.Tables("DWFILT").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        Dim i As Integer = 0

        Try

            For i = 0 To rowFilt.Length - 1
            Next

            FiltriTestPreSalva = True

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
            FiltriTestPreSalva = False
        End Try

    End Function

    Public Overridable Function FiltriSalva(ByVal bDelete As Boolean) As Boolean
        'Funzione di salvataggio del record nelle tabelle DWFILT 
        'bDelete = se TRUE non devono essere eseguiti alcuni controlli 
        'passo alla pre temporizzazione del metodo di salva
        Try
            If Not bDelete Then
                If Not FiltriTestPreSalva() Then
                    FiltriSalva = False
                    Exit Function
                End If
            End If

            'esegue l'aggiornamento logico utilizzando il dataset condiviso
            bFiltriHasChanges = True

            ' AcceptChanges marks all DWFILT rows Unchanged in memory. After this a new pre-save
            ' selection finds no added or modified rows.
            dsDwfiltShared.AcceptChanges()

            FiltriSalva = True

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Function

    Public Overridable Sub FiltriSetDefaultValue(ByRef ds As DataSet)

        Try
            ' New DWFILT rows take the current company code when they are added.
            ds.Tables("DWFILT").Columns("codditt").DefaultValue = strDittaCorrente

        Catch Err As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, , oApp.InfoError)))
        End Try
    End Sub

    Public ReadOnly Property FiltriRecordIsChanged() As Boolean
        'proprieta di distacco che segnala se il dataset è cambiato 
        Get
            FiltriRecordIsChanged = bFiltriHasChanges
        End Get
    End Property

#End Region


End Class
