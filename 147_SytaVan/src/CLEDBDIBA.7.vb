Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports System.Data.OleDb

Partial Public Class CLEDBDIBA
    Inherits CLE__BASN


    '----------------------------------------------------------------------------------------------
    '                                       Lib bom
    '----------------------------------------------------------------------------------------------

    Public Overridable Sub MovdisBeforeColUpdate_md_tctaglia(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        '----------------------------------
        'Eventi lanciati prima della write
        '----------------------------------
        'Parameters :
        '       sender as object
        '           Evento scatenante
        '       e As System.Data.DataColumnChangeEventArgs
        '           Parametri di colonna
        '----------------------------------
        'Return Value :
        '----------------------------------
        Try

            Dim dttTaglie As New DataTable
            Dim nIndice As Integer
            Dim strCampiTaglie As String = "tb_dest0"
            Dim strTemp As String
            Dim bTaglieTrovate As Boolean

            ' A blank size is accepted without any lookup and clears the size index to 0.
            If Trim(NTSCStr(e.ProposedValue)) = "" Then
                e.Row("md_tcindtagl") = 0
                Exit Sub
            End If

            'controllo se il valore inserito è presente nella tabella delle taglie riferita al padre
            If Not (oCldDiba.ValCodiceDb(strDibaCoddb, strDittaCorrente, "ARTICO", "S", , dttTaglie)) Then
                ' Putting the current value back into ProposedValue discards the edit, so the
                ' column keeps its old size before the message is raised.
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128786608913054310, "Taglia del padre inesistente.")))
                Exit Sub
            End If

            'controllo che la tabella taglie abbia codice valido
            If Not (oCldDiba.ValCodiceDb(NTSCStr(dttTaglie.Rows(0)("ar_codtagl")), strDittaCorrente, "TABTAGL", "N", , dttTaglie)) Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128786608928684010, "Taglia del padre inesistente.")))
                Exit Sub
            End If

            bTaglieTrovate = False
            nIndice = 0
            ' Size columns are named tb_dest01 to tb_dest09 ("tb_dest0" plus one digit), then
            ' tb_dest10 to tb_dest24. The match ignores case, and nIndice keeps the matching
            ' position after Exit For. For example, a match in tb_dest12 stores 12 in
            ' md_tcindtagl.
            For nIndice = 1 To 9
                strTemp = strCampiTaglie & nIndice
                If UCase(NTSCStr(dttTaglie.Rows(0).Item(strTemp))) = UCase(e.ProposedValue.ToString) Then
                    bTaglieTrovate = True
                    Exit For
                End If
            Next

            If Not bTaglieTrovate Then
                strCampiTaglie = "tb_dest"
                For nIndice = 10 To 24
                    strTemp = strCampiTaglie & nIndice
                    If UCase(NTSCStr(dttTaglie.Rows(0).Item(strTemp))) = UCase(e.ProposedValue.ToString) Then
                        bTaglieTrovate = True
                        Exit For
                    End If
                Next
            End If

            If bTaglieTrovate Then
                e.Row("md_tcindtagl") = nIndice
            Else
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128786614184604792, "Taglia del padre inesistente.")))
                Exit Sub
            End If
        Catch ex As Exception
            ' The rethrow depends on GestErrorCallThrow. Otherwise the error is only reported, and
            ' the column change goes ahead.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try


    End Sub

    Public Overridable Sub MovdisBeforeColUpdate_md_tctipo(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        '----------------------------------
        'Eventi lanciati prima della write
        '----------------------------------
        'Parameters :
        '       sender as object
        '           Evento scatenante
        '       e As System.Data.DataColumnChangeEventArgs
        '           Parametri di colonna
        '----------------------------------
        'Return Value :
        '----------------------------------
        Try

            ' Writing md_codfigli here raises that column's own change events while md_tctipo is
            ' still changing.
            e.Row("md_codfigli") = RitornaRoot(NTSCStr(e.Row.Item("md_codfigli")), NTSCStr(e.ProposedValue))

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    Public Overridable Sub MovdisAfterColUpdate_md_codfigli(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        '----------------------------------
        'Eventi lanciati prima della write
        '----------------------------------
        'Parameters :
        '       sender as object
        '           Evento scatenante
        '       e As System.Data.DataColumnChangeEventArgs
        '           Parametri di colonna
        '----------------------------------
        'Return Value :
        '----------------------------------

        Dim dttArticolo As New DataTable
        Dim strCodFase As String = ""
        Dim bFiglioTrovato As Boolean = False
        Try
            'codice db_codice figlio
            'Se esiste metto la gesfasi di dibacoddb come predefinita
            If Not (oCldDiba.ValCodiceDb(strDibaCoddb, strDittaCorrente, "ARTICO", "S", , dttArticolo)) Then
                e.Row("md_faseiniz") = 0
            Else
                If NTSCStr(dttArticolo.Rows(0).Item("ar_gesfasi")) = "S" Then
                    ' The start phase is only overwritten when the parent manages phases.
                    ' xx_faseiniz is only set when the phase is non-zero and is found, otherwise
                    ' it keeps its previous text.
                    e.Row("md_faseiniz") = NTSCInt(dttArticolo.Rows(0).Item("ar_ultfase"))
                    If NTSCInt(dttArticolo.Rows(0).Item("ar_ultfase")) <> 0 Then
                        If oCldDiba.ValCodiceDb(NTSCStr(dttArticolo.Rows(0).Item("ar_ultfase")), strDittaCorrente, _
                                                    "ARTFASI", "N", strCodFase, Nothing, strDibaCoddb) Then
                            e.Row("xx_faseiniz") = strCodFase
                        End If
                    End If
                End If
            End If

            ' dttArticolo is refilled here with the child article, replacing the parent row read
            ' above.
            bFiglioTrovato = oCldDiba.ValCodiceDb(e.ProposedValue.ToString(), strDittaCorrente, _
                                        "ARTICO", "S", , dttArticolo)
            If bFiglioTrovato Then

                ' This branch is empty on purpose. For a child with no unit of measure, the unit
                ' and phase are left untouched unless the code is "D" or "M".
                If (Trim(NTSCStr(dttArticolo.Rows(0).Item("ar_unmis"))) = "" And _
                    e.ProposedValue.ToString() <> "D" And e.ProposedValue.ToString() <> "M") Then

                Else
                    'se scrivo nella colonna un codice figlio valido allora penso anche a 
                    '       impostare la giusta U.M.
                    e.Row("md_unmis") = NTSCStr(dttArticolo.Rows(0).Item("ar_unmis"))
                    e.Row("md_fasefigli") = NTSCStr(dttArticolo.Rows(0).Item("ar_ultfase"))
                    'se gestione fasi non attiva annullo il valore di default
                    If NTSCStr(dttArticolo.Rows(0).Item("ar_gesfasi")) = "S" Then
                        'metto il valore x leggero nella colonna xx_fasefigli
                        If Not oCldDiba.ValCodiceDb(NTSCStr(dttArticolo.Rows(0).Item("ar_ultfase")), strDittaCorrente, "ARTFASI", "S", strCodFase, Nothing, NTSCStr(dttArticolo.Rows(0).Item("ar_codart"))) Then

                            e.Row("md_fasefigli") = 0
                            e.Row("xx_fasefigli") = ""
                        Else
                            e.Row("xx_fasefigli") = strCodFase
                        End If
                    Else
                        e.Row("md_fasefigli") = 0
                        e.Row("xx_fasefigli") = ""
                    End If

                End If
            End If

            If bVisualizzaNoteArticoloFiglio AndAlso bFiglioTrovato Then
                If Not NTSCStr(dttArticolo.Rows(0).Item("ar_note")) = "" Then
                    ' The note text travels in the event name after the "NOTEARTIC:" prefix, with
                    ' an empty message. Nothing is raised when the note is blank.
                    ThrowRemoteEvent(New NTSEventArgs("NOTEARTIC:" & NTSCStr(dttArticolo.Rows(0).Item("ar_note")), ""))
                End If
            End If

            ' Each change of the child code resets both quantities to dQtaMovDis, overwriting any
            ' quantity entered before.
            e.Row("md_quantump") = dQtaMovDis
            e.Row("md_quant") = dQtaMovDis
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
        End Try
    End Sub

    ''' <summary>
    ''' Reports bMovdisHasChanges as it stands. This property never sets it.
    ''' </summary>
    Public ReadOnly Property MovdisRecordIsChanged() As Boolean
        '----------------------------------
        'Ritorna il flag di modifica della tabella MOVDIS
        '----------------------------------
        'Parameters :
        '----------------------------------
        'Return Value :
        '----------------------------------
        Get
            MovdisRecordIsChanged = bMovdisHasChanges
        End Get
    End Property

    ''' <summary>
    ''' Fills the display-only xx_ columns of every MOVDIS row. It returns True on success and False
    ''' when an error is reported instead of rethrown.
    ''' </summary>
    Public Overridable Function MovdisRiempiColonneUnbound(ByRef ds As DataSet) As Boolean
        '----------------------------------
        'Ricerca nelle tabelle di collegamento le eventuali descrizioni da 
        'caricare nelle colonne unbound, e ritorna il dataset caricato.
        '----------------------------------
        'Parameters :
        '           ds dataset da popolare 
        '----------------------------------
        'Return Value :
        '   MovdisRiempiColonneUnbound = true se è andato tutto bene; false altrimenti
        '----------------------------------
        Dim dttArticolo As New DataTable
        Dim nRiga As Integer
        Dim strError As String = ""
        Dim drLetta As DataRow
        Try

            For nRiga = 0 To ds.Tables("MOVDIS").Rows.Count - 1

                drLetta = ds.Tables("MOVDIS").Rows(nRiga)

                'xx_fasefigli
                If oCldDiba.ValCodiceDb(NTSCStr(drLetta("md_codfigli")), _
                                            strDittaCorrente, "ARTICO", "S", , dttArticolo) Then
                    If NTSCStr(dttArticolo.Rows(0).Item("ar_gesfasi")) = "S" Then
                        If NTSCInt(drLetta("md_fasefigli")) <> 0 Then
                            If oCldDiba.ValCodiceDb(NTSCStr(drLetta("md_fasefigli")), _
                                                        strDittaCorrente, "ARTFASI", "S", strError, Nothing, _
                                                        NTSCStr(drLetta("md_codfigli"))) Then
                                drLetta.Item("xx_fasefigli") = NTSCStr(strError)
                            Else
                                ' A phase code not found for a phase-managing article is shown as
                                ' the fixed placeholder "xxxxxxxxxx".
                                drLetta.Item("xx_fasefigli") = "xxxxxxxxxx"
                            End If
                        Else
                            drLetta.Item("xx_fasefigli") = ""
                        End If
                    Else
                        drLetta.Item("xx_fasefigli") = ""
                    End If
                Else
                    drLetta.Item("xx_fasefigli") = ""
                End If

                ' xx_faseiniz is only recalculated for rows with a start phase. Rows with phase 0
                ' keep whatever the column already holds.
                If NTSCInt(drLetta("md_faseiniz")) <> 0 Then

                    If oCldDiba.ValCodiceDb(NTSCStr(drLetta("md_coddb")), _
                                                strDittaCorrente, "ARTICO", "S", , dttArticolo) Then
                        If NTSCStr(dttArticolo.Rows(0).Item("ar_gesfasi")) = "S" Then
                            If oCldDiba.ValCodiceDb(NTSCStr(drLetta("md_faseiniz")), _
                                                        strDittaCorrente, "ARTFASI", "S", strError, Nothing, _
                                                        NTSCStr(drLetta("md_coddb"))) Then
                                drLetta.Item("xx_faseiniz") = NTSCStr(strError)
                            Else
                                drLetta.Item("xx_faseiniz") = "xxxxxxxxxx"
                            End If
                        Else
                            drLetta.Item("xx_faseiniz") = ""
                        End If
                    Else
                        drLetta.Item("xx_faseiniz") = ""
                    End If

                End If


                ' Only -1 and 0 get fixed labels. Any other warehouse code leaves xx_codmaga
                ' unchanged, and the same applies to xx_ultmaga.
                If NTSCInt(drLetta("md_codmaga")) = -1 Then
                    drLetta.Item("xx_codmaga") = "Fornitore"
                ElseIf NTSCInt(drLetta("md_codmaga")) = 0 Then
                    drLetta.Item("xx_codmaga") = "Predefinito"
                End If
                If NTSCInt(drLetta("md_ultmaga")) = -1 Then
                    drLetta.Item("xx_ultmaga") = "Fornitore"
                ElseIf NTSCInt(drLetta("md_ultmaga")) = 0 Then
                    drLetta.Item("xx_ultmaga") = "Predefinito"
                End If

                drLetta = Nothing
            Next
            MovdisRiempiColonneUnbound = True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))

        End Try
    End Function

    Public Overridable Function CaricaTaglie2(ByVal strCodart As String) As DataTable
        '----------------------------------
        'Carica una DataTable che contiene i valori delle descrizioni delle Taglie
        '----------------------------------
        'Parameters :
        'strCodart
        '----------------------------------
        'Return Value :
        '----------------------------------
        Dim dttTaglie As New DataTable

        Try
            oCldDiba.CaricaDescrizioniTaglie2(strDittaCorrente, strCodart, dttTaglie)
            CaricaTaglie2 = dttTaglie
        Catch Ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            ' When the error is not rethrown, the caller receives Nothing instead of a table.
            CaricaTaglie2 = Nothing
        End Try
    End Function

    Public Overridable Function LeggiAbbinamenti(ByVal strCoddb As String, ByVal dRiga As Decimal, ByRef dsAbbi As DataSet) As Boolean
        '----------------------------------
        ' Carica il contenuto della tabella abbinamenti per un determinato codice.
        '----------------------------------
        'Parameters :
        '           strCoddb codice della distinta base origine
        '           dRiga numero della riga
        '           dsAbbi dataset riempito da questa function
        '----------------------------------
        'Return Value :
        '----------------------------------
        Try

            ' The result and the contents of dsAbbi come straight from the data layer.
            LeggiAbbinamenti = oCldDiba.LeggiAbbinamenti(strDittaCorrente, strCoddb, dRiga, dsAbbi)

        Catch Ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            LeggiAbbinamenti = False
        End Try

    End Function

    Public Overridable Function CopiaAbbinamenti(ByVal strCoddb As String, ByVal dRiga As Decimal, ByVal strCoddb2 As String, ByVal dRiga2 As Decimal, ByVal bIncollaTaglie As Boolean, ByVal bIncollaColori As Boolean, ByRef strMsg As String, ByVal strCodfiglio2 As String, ByRef strMsg2 As String) As Boolean
        '----------------------------------
        '   Incolla le righe da una distinta ad un'altra
        '----------------------------------
        'Parameters :
        ' strCoddb codice della distinta base origine
        ' dRiga numero della riga origine
        ' strCoddb2 codice della distinta base destinazione
        ' dRiga2 numero della riga destinazione
        '----------------------------------
        'Return Value :
        '----------------------------------
        Try

            ' The "" goes to a ByRef parameter, so any strMsg0 text the full overload returns is
            ' discarded here.
            CopiaAbbinamenti = CopiaAbbinamenti(strCoddb, dRiga, strCoddb2, dRiga2, bIncollaTaglie, bIncollaColori, strMsg, strCodfiglio2, strMsg2, "")

        Catch Ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            CopiaAbbinamenti = False
        End Try
    End Function

    Public Overridable Function CopiaAbbinamenti(ByVal strCoddb As String, ByVal dRiga As Decimal, ByVal strCoddb2 As String, ByVal dRiga2 As Decimal, ByVal bIncollaTaglie As Boolean, ByVal bIncollaColori As Boolean, ByRef strMsg As String, ByVal strCodfiglio2 As String, ByRef strMsg2 As String, ByRef strMsg0 As String) As Boolean

        '----------------------------------
        '   Incolla le righe da una distinta ad un'altra
        '----------------------------------
        'Parameters :
        ' strCoddb codice della distinta base origine
        ' dRiga numero della riga origine
        ' strCoddb2 codice della distinta base destinazione
        ' dRiga2 numero della riga destinazione
        '----------------------------------
        'Return Value :
        '----------------------------------

        'Customization
        Dim oCustomClassReturnValue As Object
        Dim arrCustomFunctionParameters As ArrayList

        Try
            'Customization
            oCustomClassReturnValue = Nothing

            ' The parameters go in declared order. The indexes read back below (6 = strMsg, 8 =
            ' strMsg2, 9 = strMsg0) depend on this order, so it must not change.
            arrCustomFunctionParameters = New ArrayList(New Object() {strCoddb, dRiga, strCoddb2, dRiga2, bIncollaTaglie, bIncollaColori, strMsg, strCodfiglio2, strMsg2, strMsg0})
            'Customization
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), arrCustomFunctionParameters, oCustomClassReturnValue) Then
                strMsg = CType(arrCustomFunctionParameters.Item(6), String)
                strMsg2 = CType(arrCustomFunctionParameters.Item(8), String)
                strMsg0 = CType(arrCustomFunctionParameters.Item(9), String)
                Return CBool(oCustomClassReturnValue)
            End If
            'End Customization


            CopiaAbbinamenti = oCldDiba.CopiaAbbinamenti(strDittaCorrente, strCoddb, dRiga, strCoddb2, dRiga2, bIncollaTaglie, bIncollaColori, strMsg, strCodfiglio2, strMsg2, strMsg0)


        Catch Ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(Ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Ex, Me, , oApp.InfoError)))
            CopiaAbbinamenti = False
        End Try
    End Function

    '----------------------------------------------------------------------------------------------
    '                               CICLI
    '----------------------------------------------------------------------------------------------
    Public Overridable Function CicliApri(ByVal strSelNodekey As String, ByVal stredFilCodArtPad As String, ByVal stredDb_coddb As String, ByVal stredFilDataValid As String, ByVal stredFilLotto As String, ByVal stredFilCodClienti As String, ByVal stredFilComm As String, ByRef ds As DataSet) As Boolean
        '------------------
        'Carica i cicli in ds
        '------------------
        'Parametri:
        '       strSelnodekey indica il nodo da aprire
        '       stredFilCodArtPad come filtro
        '       stredDb_coddb indica la distinta base corrente
        '       stredFilDateValid come filtro
        '       ds dataset da caricare
        '------------------
        'Return Value :
        '       False se ci sono stati dei problemi
        '------------------
        Dim ds2 As DataSet = Nothing
        Dim strCodart As String
        Dim strCoddb As String
        Dim strCodartPad As String

        Try
            'setto il codice del padre
            strCodartPad = stredFilCodArtPad

            strCoddb = EstraiDaNome(EstraiDaKey(strSelNodekey, 0, True), 3)
            ' An empty second key part means the selected node is the head. The article then comes
            ' from the parent filter if one is given, otherwise from the current bill of
            ' materials.
            If Len(EstraiDaKey(strSelNodekey, 1, True)) = 0 Then
                'siamo in testa
                'sono entrato dalla ricerca a partire da una distinta base
                'Analogamente alle righe bisogna spostarlo a 21 cifre
                If Len(stredFilCodArtPad) > 0 Then
                    ' The code is upper-cased, padded with spaces and cut to exactly CodartMaxLen
                    ' characters. For example, "ab" becomes "AB" followed by spaces, and a longer
                    ' code loses its tail.
                    strCodart = UCase(Left(stredFilCodArtPad & Space(CodartMaxLen), CodartMaxLen))
                Else
                    strCodart = UCase(Left(stredDb_coddb & Space(CodartMaxLen), CodartMaxLen))
                End If
            Else
                strCodart = UCase(Left(EstraiDaNome(EstraiDaKey(strSelNodekey, 0, True), 3) & Space(CodartMaxLen), CodartMaxLen))
            End If

            'correzione bug 2859  - se il root inizia con ! devo rimuoverlo per fare 
            'leggere la GESVAR della cartella giusta
            If Left(strCodart, 1) = "!" Then
                ' Mid drops the leading "!" and the appended space restores the length. For
                ' example, a code of CodartMaxLen characters stays CodartMaxLen characters, so
                ' later comparisons on the padded code still line up.
                strCodart = Mid(strCodart, 2) & " "
            End If
            ' fine corr bug 2859

            strGesvar = TrovaGesvar(strCoddb)
            oCldDiba.CicliApri(strDittaCorrente, strCoddb, stredFilCodArtPad, stredFilDataValid, strGesvar, bUsaFiltroPadre, strTipoOpz, strCodart, stredFilLotto, stredFilCodClienti, bUsaFiltroCommessa, stredFilComm, TrovaCoddb(strCoddb), ds)
            'carico i default x la tabella Cicli
            oCldDiba.SetTableDefaultValueFromDB("CICLI", ds)

            CicliSetDefaultValue(ds)
            CicliRiempiColonneUnbound(ds)

            dsCicliShared = ds

            'setta i flag di modifica del dataset a false e aggancia l'evento
            AddHandler dsCicliShared.Tables("CICLI").ColumnChanging, AddressOf CicliBeforeColUpdate
            AddHandler dsCicliShared.Tables("CICLI").ColumnChanged, AddressOf CicliAfterColUpdate
            ' AcceptChanges makes the loaded and defaulted values the baseline, so only later user
            ' edits count as changes.
            dsCicliShared.Tables("CICLI").AcceptChanges()
            bCicliHasChanges = False

            'cerco la riga col numero massimo fra quelle che si aggiungeranno
            'Se non ci sono righe deve cmq esserci un valore. Se ci sono righe, il valore puo' essere anche
            'un decimale per cui serve diventi un intero. Lo prendo dal DataSet ds2 riempito dalla Get
            If Len(strDibaCoddb) > 0 Then
                ' ds2 starts as Nothing and is filled by GetMaxCicli. The maximum is only looked
                ' up when a parent code is set; otherwise it is 0.
                oCldDiba.GetMaxCicli(strDittaCorrente, strDibaCoddb, ds2)
                If ds2.Tables("CICLI").Rows.Count > 0 Then
                    dCicliMaxRiga = NTSCDec(ds2.Tables("CICLI").Rows(0).Item("xx_maxriga"))
                    ' A fractional maximum is raised to the next whole number whenever its NTSCInt
                    ' value is below it, so new cycle rows start from an integer.
                    If NTSCInt(dCicliMaxRiga) < dCicliMaxRiga Then
                        'decimale
                        dCicliMaxRiga = NTSCInt(dCicliMaxRiga) + 1
                    End If
                Else
                    dCicliMaxRiga = 0
                End If
            Else
                dCicliMaxRiga = 0
            End If

            CicliApri = True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            ' When the error is not rethrown, the function returns its default value False.
            Exit Try
        End Try

    End Function


End Class
