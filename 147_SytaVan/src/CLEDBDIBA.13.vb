' Business logic for bill-of-materials maintenance: it checks typed codes, works out which
' bill-of-materials code a typed article resolves to, copies component rows from one bill of
' materials to another, and manages the notes table. Each method passes the work to oCldDiba with
' strDittaCorrente and reports problems by raising remote events with translated messages instead
' of returning error text. Results are shared through class fields: strDibaCoddb and
' strFilCodArtPad are set by the open checks, dMovdisMaxRiga by the row copy, and dsDbnoShared
' with bDbnoHasChanges by the notes methods. DbnoApri must run before DbnoNuovo or DbnoRipristina,
' since both work on the table it stores.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports SytaVan.CLN_SQL
Imports System.Reflection

Partial Public Class CLEDBDIBA
    Inherits CLE__BASN

#Region "Oggetti Database"
    'Oggetti da instanziare in Inizializza (metodo della LNK)

    'Dataset Database attualmente aperti

    'Flag che indica modifiche da salvare nelle tabelle correnti

    'Flag che indica modifiche nei codici delle facciate (PRG/CLI) -> per cszrel

#End Region

    '-----------------RIGHE-----------------------------
    Public Overridable Function InserisciRigheDaDistinta(ByVal stredCoddb As String, _
                                                        ByVal stredFilDataValid As String) As Boolean
        ' dttArtico is filled by ValCodiceDb and only its first row is read, to decide whether the
        ' destination article is managed by variants.
        Dim dsMovdis As DataSet = Nothing, dttArtico As DataTable = New DataTable
        Try

            ' stredCodFi is a field, not a parameter, and is read only after this event has been
            ' raised; if it is still empty afterwards the method gives False with no message.
            ThrowRemoteEvent(New NTSEventArgs("ZOOMARTIC:", ""))
            If stredCodFi = "" Then Return False
            ' The source and destination codes must be of the same kind; on a mismatch the user
            ' gets the message and nothing is inserted.
            If CheckPadreFiglio(stredCoddb, stredCodFi) = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                              128796211515734462, _
                                                            "Il codice padre di partenza e quello di destinazione devono essere " & _
                                                            "entrambi articoli normali oppure entrambi gestiti a varianti oppure " & _
                                                            "entrambi gestiti a varianti (colori).")))
                Return False
            End If
            ' For an article managed by variants (ar_gesvar = "S"), the field stredCodFi is
            ' overwritten with its root code ar_codroot, so the copy is done for the root and the
            ' field keeps the root code after the call.
            If oCldDiba.ValCodiceDb(stredCodFi, strDittaCorrente, "ARTICO", "S", "", dttArtico) Then
                If NTSCStr(dttArtico.Rows(0).Item("ar_gesvar")) = "S" Then
                    stredCodFi = NTSCStr(dttArtico.Rows(0).Item("ar_codroot"))
                End If
            End If


            'ricarico lo sdt ad ogni inserimento, per tenere traccia dell'ultima riga inserita 
            oCldDiba.InserisciRigheDaDistintaGetMovdis(strDittaCorrente, _
                                                 stredCoddb, _
                                                 dsMovdis)

            ' The row number is read from the first MOVDIS row returned for stredCoddb; it is
            ' reloaded on every call so each insertion continues after the last row already
            ' stored.
            If dsMovdis.Tables("MOVDIS").Rows.Count > 0 Then
                dMovdisMaxRiga = NTSCDec(dsMovdis.Tables("MOVDIS").Rows(0).Item("xx_riga"))

                If NTSCInt(dMovdisMaxRiga) < dMovdisMaxRiga Then
                    dMovdisMaxRiga = NTSCInt(dMovdisMaxRiga) + nIncrementaContatoreRiga
                End If
            Else
                ' With no existing rows, numbering starts from zero, so the first inserted row
                ' gets exactly nIncrementaContatoreRiga.
                dMovdisMaxRiga = 0
            End If


            '-----aumenta il movdis max, in modoa avere l'ultimo riudo disponibile
            dMovdisMaxRiga = NTSCInt(dMovdisMaxRiga) + nIncrementaContatoreRiga


            'lancio procedura sqlserver passando lo sdt passato in imput
            If Not oCldDiba.InserisciRigheDaDistinta(strDittaCorrente, _
                                                     stredCoddb, _
                                                     stredFilDataValid, _
                                                     stredCodFi, _
                                                     dMovdisMaxRiga) Then
                ' A False result from the data layer is reported to the user as no components
                ' found.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                              130058460895603428, _
                                                              "Nessun componente rilevato.")))
                Return False
            End If
            Return True
        Catch ex As Exception
            ' GestErrorCallThrow decides whether the error is rethrown as NTSException or only
            ' reported by event; in the second case the function falls through and returns its
            ' default value, False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function
#Region "Dati Comuni"
    Public Overridable Function FileApriDocCheckApri(ByVal stredCoddb As String) As Boolean
        Try
            ' The by-reference article code is passed a fresh empty string, so callers of this
            ' overload never see which article the code resolved from.
            Return FileApriDocCheckApri(stredCoddb, "")
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function
    Public Overridable Function FileApriDocCheckApri(ByVal stredCoddb As String, ByRef strFilCodArtPadreByGest As String) As Boolean
        Dim dttDistbas As New DataTable
        Dim strFilCodArtPadre As String = ""
        Try
            ' The arguments are packed in vrParams so a custom implementation can read them and
            ' write back the by-reference code.
            Dim vrRet As Object = Nothing, vrParams As New ArrayList(New Object() {stredCoddb, strFilCodArtPadreByGest})

            ' When a custom function handles the call, its result and the code it placed in
            ' vrParams(1) are returned, and none of the standard checks below run.
            If CheckInvokeCustomFunction(CustomClass, Me, _
                                          MethodBase.GetCurrentMethod _
                                           , vrParams, vrRet) Then
                strFilCodArtPadreByGest = NTSCStr(vrParams(1))
                Return CBool(vrRet)
            End If
            If Len(stredCoddb) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                              128799464857717925, _
                                                            "Inserire il codice della Distinta Base")))
                Return False
            End If
            Dim bArtico As Boolean = False
            strFilCodArtPadre = UCase(stredCoddb)
            ' The code is looked up first as a bill of materials and, when not found there, as an
            ' article; either lookup fills dttDistbas, and later checks read its xx_coddb column.
            Call oCldDiba.GetDistbas(strDittaCorrente, strFilCodArtPadre, dttDistbas)
            If dttDistbas.Rows.Count = 0 Then
                Call oCldDiba.GetArtico(strDittaCorrente, strFilCodArtPadre, dttDistbas)
                bArtico = True
            End If
            If dttDistbas.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                              128799464885842925, _
                                                              "Codice della Distinta Base inesistente.")))
                Return False
            Else
                ' Both conditions test for an empty xx_coddb; an article found without a linked
                ' bill of materials is rejected.
                If Len(NTSCStr(dttDistbas.Rows(0).Item("xx_coddb"))) = 0 Or NTSCStr(dttDistbas.Rows(0).Item("xx_coddb")) = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                                  128799464907874175, _
                                                                  "Articolo NON associato ad una Distinta Base.")))
                    Return False
                End If
            End If
            ' When xx_coddb differs from the typed code, the typed code was an article linked to
            ' another bill of materials. Example: typing article "A1" whose xx_coddb is "db1" sets
            ' strFilCodArtPad to "A1" and strDibaCoddb to "DB1". When they match, strFilCodArtPad
            ' is cleared.
            If UCase(Trim(NTSCStr(dttDistbas.Rows(0).Item("xx_coddb")))) <> UCase(Trim(strFilCodArtPadre)) Then
                strFilCodArtPad = Trim(strFilCodArtPadre)
                strFilCodArtPadre = UCase(Trim(NTSCStr(dttDistbas.Rows(0).Item("xx_coddb"))))
            Else
                strFilCodArtPadre = Trim(strFilCodArtPadre)
                strFilCodArtPad = ""
            End If
            strDibaCoddb = strFilCodArtPadre
            ' The typed article (or empty) is handed back to the caller through the by-reference
            ' parameter.
            strFilCodArtPadreByGest = strFilCodArtPad
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function


    Public Overridable Function CaricaUnitaMisura() As DataTable
        Dim dttAppo As New DataTable
        Try
            ' On error the function gives Nothing, so callers must handle a missing table.
            oCldDiba.CaricaUnitaMisura(strDittaCorrente, dttAppo)
            Return dttAppo
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            Return Nothing
        End Try
    End Function
    Public Overridable Function GetArticoUnMis(ByVal strCodart As String) As String
        Try
            ' If oCleComm is not a CLELBMENU the cast throws, and the error path gives an empty
            ' string.
            Return CType(oCleComm, CLELBMENU).TrovaArticoUnMis(strDittaCorrente, strCodart)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            Return ""
        End Try
    End Function
    Public Overridable Function RitornaRoot(ByVal strCodartIn As String, ByVal strTctipo As String) As String
        Dim oDs As DataSet = Nothing
        Try
            RitornaRoot = strCodartIn
            ' The input is returned unchanged unless bModTCP or bModTCO is set, the type is "F"
            ' and the code is not blank; then the first ARTICO row's ar_codroot replaces it. An
            ' empty ARTICO result keeps the input, and an error gives "".
            If (bModTCP Or bModTCO) And strTctipo = "F" And Trim(strCodartIn) <> "" Then
                oCldDiba.RitornaRoot(strDittaCorrente, strCodartIn, oDs)
                If oDs.Tables("ARTICO").Rows.Count > 0 Then
                    RitornaRoot = NTSCStr(oDs.Tables("ARTICO").Rows(0).Item("ar_codroot"))
                End If
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            RitornaRoot = ""
        End Try
    End Function
    ''' <summary>
    ''' Any exception raises the error message and gives False.
    ''' </summary>
    Public Overridable Function ControllaArticolo(ByVal strCodart As String) As Boolean
        Try
            Return oCldDiba.ControllaArticolo(strDittaCorrente, _
                                               strCodart)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            Return False
        End Try
    End Function
    ''' <summary>
    ''' As in ControllaArticolo, an exception raises the error message and gives False.
    ''' </summary>
    Public Overridable Function DaFogliaARamo(ByVal strCoddb As String) As Boolean
        Try
            Return oCldDiba.DaFogliaARamo(strDittaCorrente, _
                                           strCoddb)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            Return False
        End Try
    End Function
    Public Overridable Function CercaDatiAggiuntiviMateriaPrima(ByVal strCodart As String, ByVal lFase As Integer _
                                                                , ByRef dttOut As DataTable) As Boolean
        Try
            ' dttOut is filled by the data layer; on error there is no explicit Return, so the
            ' function gives False and dttOut may be left unfilled.
            Return oCldDiba.CercaDatiAggiuntiviMateriaPrima(strDittaCorrente, _
                                                  strCodart, lFase, dttOut)


        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

    Public Overridable Function CheckApriNuovo(ByVal stredCoddb As String) As Boolean
        Dim dttCoddb As New DataTable
        Dim strFilCodArtPadre As String = ""
        Try

            If Len(stredCoddb) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                              128782360419884624, _
                                                              "Inserire il codice della Distinta Base")))
                Return False
            End If

            Dim bArtico As Boolean = False
            strFilCodArtPadre = UCase(stredCoddb)
            ' The lookup order is the same as in FileApriDocCheckApri: bill of materials first,
            ' then article. bArtico records that the second lookup was used.
            Call oCldDiba.GetDistbas(strDittaCorrente, _
                                     strFilCodArtPadre, _
                                     dttCoddb)


            If dttCoddb.Rows.Count = 0 Then
                Call oCldDiba.GetArtico(strDittaCorrente, _
                                        strFilCodArtPadre, _
                                        dttCoddb)
                bArtico = True
            End If

            ' bDibaOpen selects the mode. When opening, the code must resolve to a row with a
            ' non-empty xx_coddb. When creating, the code must not already be a bill of materials
            ' but must exist as an article.
            If bDibaOpen Then

                If dttCoddb.Rows.Count = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                                  128782360663886910, _
                                                                  "Codice della Distinta Base inesistente.")))
                    Return False
                Else
                    If Len(NTSCStr(dttCoddb.Rows(0).Item("xx_coddb"))) = 0 Or NTSCStr(dttCoddb.Rows(0).Item("xx_coddb")) = "" Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                                      128782360774098150, _
                                                                      "Articolo NON associato ad una Distinta Base.")))
                        Return False
                    End If
                End If

                ' Same resolution as in FileApriDocCheckApri: a typed article linked to a
                ' different bill of materials is kept in strFilCodArtPad, and the
                ' bill-of-materials code is used from then on.
                If UCase(Trim(NTSCStr(dttCoddb.Rows(0).Item("xx_coddb")))) <> UCase(Trim(strFilCodArtPadre)) Then
                    strFilCodArtPad = Trim(strFilCodArtPadre)
                    strFilCodArtPadre = UCase(Trim(NTSCStr(dttCoddb.Rows(0).Item("xx_coddb"))))
                Else
                    strFilCodArtPadre = Trim(strFilCodArtPadre)
                    strFilCodArtPad = ""
                End If
            Else
                ' Found in the bill-of-materials lookup means the code already exists; not found
                ' in either lookup means there is no article to attach a new one to.
                If dttCoddb.Rows.Count > 0 And Not bArtico Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                                  128782360926517950, _
                                                                  "Codice della Distinta Base già esistente.")))
                    Return False
                ElseIf dttCoddb.Rows.Count = 0 And bArtico Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                                  128782361081282670, _
                                                                  "La Nuova Distinta Base NON ha un articolo corrispondente in Anagrafica Articoli.")))
                    Return False
                End If
            End If
            ' In creation mode strFilCodArtPadre is still the upper-cased input, not trimmed, and
            ' that value becomes strDibaCoddb.
            strDibaCoddb = strFilCodArtPadre
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function

    Public Overridable Function ValidateControl(ByVal stredCodArtPad As String, ByVal stredDataValid As String, ByVal stredCodClienti As String, ByVal stredComm As String) As Boolean
        Dim dttVal As New DataTable
        Try
            ' With no current bill of materials in strDbifCodDB, nothing is validated and the
            ' result is True.
            If Len(strDbifCodDB) = 0 Then
                Return True
            End If
            'se il codice articolo è vuoto non viene controllato
            If Len(stredCodArtPad) = 0 Then
            Else


                ' dttVal is filled by ValCodiceDb; only its first row's ar_coddb is compared,
                ' case-insensitively and ignoring surrounding spaces, with the current bill of
                ' materials.
                If Not oCldDiba.ValCodiceDb(stredCodArtPad, strDittaCorrente, "ARTICO", "S", "", dttVal) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                                  128790189114074771, _
                                                                  "Articolo non presente in Anagrafica Articoli.")))
                    Return False
                End If
                If NTSCStr(dttVal.Rows(0).Item("ar_coddb")) <> "" Then
                    If UCase(Trim(NTSCStr(dttVal.Rows(0).Item("ar_coddb")))) <> UCase(Trim(strDbifCodDB)) Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                                      128790190335512289, _
                                                                      "Articolo non associato alla Distinta Base correntemente visualizzata.")))
                        Return False
                    End If
                Else
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                                  128790190551455317, _
                                                                  "Articolo non associato ad alcuna Distinta Base.")))
                    Return False
                End If
            End If

            'Codice Cliente
            If Not oCldDiba.ValCodiceDb(stredCodClienti, strDittaCorrente, "ANAGRA", "N", "", Nothing) Then
                ' The client code is checked whether or not an article was given, and whether or
                ' not the client field is empty.
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                              128790193333714041, _
                                                              "Cliente non presente in Anagrafica Clienti.")))
                Return False
            End If
            'Commessa
            If NTSCInt(stredComm) > 0 And NTSCInt(stredComm) < 999999999 Then
                ' The job code is checked only when its integer value lies between 1 and
                ' 999999998; 0, an empty or non-numeric value, or 999999999 skip the check.
                If Not oCldDiba.ValCodiceDb(stredComm, strDittaCorrente, "COMMESS", "N", "", Nothing) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                                                  128790193845582723, _
                                                                  "Commessa inesistente.")))
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function
#End Region

#Region "Dibanote"
    Public Overridable Function DbnoApri(ByRef ds As DataSet) As Boolean
        Try
            ' The notes for strDbnoCodDB are loaded into the caller's DataSet, and the table
            ' defaults are applied before the table is shared.
            Call oCldDiba.DbnoApri(strDittaCorrente, strDbnoCodDB, ds)
            Call oCldDiba.SetTableDefaultValueFromDB("DBNOTE", ds)


            ' The caller's DataSet becomes the shared one, so later edits through either reference
            ' affect the same DBNOTE table that DbnoNuovo and DbnoRipristina use.
            dsDbnoShared = ds
            ' The column-change handlers are attached on every call, to whatever DBNOTE table was
            ' just loaded.
            AddHandler dsDbnoShared.Tables("DBNOTE").ColumnChanging, New DataColumnChangeEventHandler(AddressOf DbnoBeforeColUpdate)
            AddHandler dsDbnoShared.Tables("DBNOTE").ColumnChanged, New DataColumnChangeEventHandler(AddressOf DbnoAfterColUpdate)
            ' The flag is cleared after loading, so a fresh load starts with no pending changes.
            bDbnoHasChanges = False
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Function
    Public Overridable Sub DbnoNuovo()
        Try
            ' A blank row is appended and the table is marked as changed; if DbnoApri was not
            ' called first, dsDbnoShared is Nothing and the call fails through the error path.
            dsDbnoShared.Tables("DBNOTE").Rows.Add(dsDbnoShared.Tables("DBNOTE").NewRow)
            bDbnoHasChanges = True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try
    End Sub
    Public Overridable Function DbnoRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            ' nRow indexes the rows matching strFilter, not the whole table; an index out of range
            ' raises the error message and gives False.
            dsDbnoShared.Tables("DBNOTE").Select(strFilter)(nRow).RejectChanges()
            ' The flag is cleared even though other DBNOTE rows may still hold unsaved edits.
            bDbnoHasChanges = False
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
            Return False
        End Try
    End Function

#End Region

End Class
