' Validates the codes typed for agent, carrier, warehouse, document number and warehouse cause,
' and loads the registry options used for sending data to and receiving data from the terminal.
' Each code check goes through oCldTras.ValCodiceDb against a company table, and each setting is
' read through oCldTras.GetSettingBus with a default. Every function returns True on success. On a
' rejected value it raises a remote event with a translated message and returns False. Some
' options are stored in instance fields rather than returned, so they stay available to the rest
' of the class after a read.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLDTVTRAS
Imports System.Data.SqlClient

Partial Public Class CLETVTRAS
    Inherits CLE__BASN

#Region " Public Function "

    ' *** Verifica se i campi chiave sono corretti 
    ' *** ritorna .t. se ok
    Overridable Function ControllaCodici(ByRef stredCodagenSCPPC As String, ByRef nAgente As Integer _
                                       , ByRef stredCodvettSCPPC As String, ByRef nVettore As Integer _
                                       , ByRef stredCodmagaSCPPC As String, ByRef strTmpVett As String _
                                       , ByRef nMagaz As Integer) As Boolean

        ' Checks agent, then carrier, then warehouse, and stops at the first failure, so outputs
        ' for the later codes keep whatever value the caller passed. A code passes only if
        ' ValCodiceDb accepts it and its integer value is non-zero, so "0" or an empty field is
        ' rejected even before the table result matters. Only the carrier lookup passes strTmpVett
        ' as the fifth argument.
        Try
            ' controllo agente se inserito
            If oCldTras.ValCodiceDb(stredCodagenSCPPC, strDittaCorrente, "TABCAGE", "N", "") _
                    And NTSCInt(stredCodagenSCPPC) <> 0 Then
                nAgente = NTSCInt(stredCodagenSCPPC)
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                    128895508100638635, _
                    "Il codice agente inserito non è valido.")))
                Return False
            End If

            ' *** controllo vettore 
            If oCldTras.ValCodiceDb(stredCodvettSCPPC, strDittaCorrente, "TABVETT", "N", strTmpVett) _
                    And NTSCInt(stredCodvettSCPPC) <> 0 Then
                nVettore = NTSCInt(stredCodvettSCPPC)
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                128895509060312365, _
                                "Il codice vettore inserito non è valido.")))
                Return False
            End If

            ' *** Controllo magazzino 
            If oCldTras.ValCodiceDb(stredCodmagaSCPPC, strDittaCorrente, "TABMAGA", "N", "") _
                And NTSCInt(stredCodmagaSCPPC) <> 0 Then
                nMagaz = NTSCInt(stredCodmagaSCPPC)
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                128895510084185850, _
                                "Il codice magazzino inserito non è valido.")))
                Return False
            End If

            Return True
        Catch Err As Exception
            ' When GestErrorCallThrow is true, the error is rethrown as NTSException. Otherwise it
            ' is reported as an event, and the function falls through to its end and returns the
            ' Boolean default False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, ""))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "")))
        End Try

    End Function

    ' *** Inizializza le variabili, 
    Overridable Function InizializzaVariabili(ByRef nMagaz As Integer, ByRef strdtDatBol As String _
                                            , ByRef lNumBol As Integer, ByRef nCauCar As Integer _
                                            , ByRef bPVCE As Boolean, ByRef stredCodmagaPPC As String _
                                            , ByRef bExpGiac As Boolean, ByRef stredNumeroPPC As String _
                                            , ByRef stredDataPPC As String, ByRef stredCausalePPC As String) As Boolean

        ' Sets the four outputs to their defaults before any check, so callers see defaults on
        ' early returns. Example: with bPVCE True nothing else runs, and the result is True with
        ' warehouse 0, date "1/1/1900", number 0 and cause 0.
        Try

            nMagaz = 0
            strdtDatBol = "1/1/1900"
            lNumBol = 0
            nCauCar = 0

            ' With bPVCE False the warehouse is always required. Number, date and cause are read
            ' only when bExpGiac is True.
            If Not bPVCE Then
                ' *** Controllo magazzino 
                If oCldTras.ValCodiceDb(stredCodmagaPPC, strDittaCorrente, "TABMAGA", "N", "") _
                        And NTSCInt(stredCodmagaPPC) <> 0 Then
                    nMagaz = NTSCInt(stredCodmagaPPC)
                Else
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                    128895505381645380, _
                    "Il codice magazzino inserito non è valido.")))
                    Return False
                End If

                ' *** Carica documento ed evade, controlla numerazione, data e magazzino
                If bExpGiac Then
                    ' Rejects any document number that converts to 0. For example, an empty field
                    ' gives 0 and returns False, with lNumBol left at 0.
                    If NTSCInt(stredNumeroPPC) = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                          128896430063802239, _
                          "Il numero documento inserito non è valido.")))
                        Return False
                    Else
                        lNumBol = NTSCInt(stredNumeroPPC)
                    End If

                    ' The date string is copied as entered, with no check of its format or value
                    ' here.
                    strdtDatBol = stredDataPPC

                    ' *** Controllo causale 
                    If oCldTras.ValCodiceDb(stredCausalePPC, strDittaCorrente, "TABCAUM", "N", "") _
                            And NTSCInt(stredCausalePPC) <> 0 Then
                        nCauCar = NTSCInt(stredCausalePPC)
                    Else
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                        128895506971540005, _
                        "Il causale magazzino inserito non è valido.")))
                        Return False
                    End If
                End If
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, ""))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "")))
        End Try

    End Function

    Overridable Function InizializzaVettoreAgente(ByRef stredCodagenPPC As String, ByRef nAgente As Integer _
                                                , ByRef stredCodvettPPC As String, ByRef nVettore As Integer) As Boolean
        ' Applies the same agent-then-carrier checks as ControllaCodici, but without the
        ' warehouse. The carrier lookup passes an empty fifth argument.
        Try

            ' *** controllo agente se inserito
            If oCldTras.ValCodiceDb(stredCodagenPPC, strDittaCorrente, "TABCAGE", "N", "") _
                And NTSCInt(stredCodagenPPC) <> 0 Then
                nAgente = NTSCInt(stredCodagenPPC)
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                128895498302009933, _
                "Il codice agente inserito non è valido.")))
                Return False
            End If

            ' *** controllo vettore se inserito 
            If oCldTras.ValCodiceDb(stredCodvettPPC, strDittaCorrente, "TABVETT", "N", "") _
                    And NTSCInt(stredCodvettPPC) <> 0 Then
                nVettore = NTSCInt(stredCodvettPPC)
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                128895505359299927, _
                "Il codice vettore inserito non è valido.")))
                Return False
            End If

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, ""))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "")))
        End Try

    End Function

    Overridable Function LeggiRegistroCaricaTerminale(ByRef strNoteDoc As String, ByRef nCopieDoc As Integer, ByRef strDir As String _
                                                        , ByRef strCommand As String, ByRef bHide As Boolean) As Boolean
        ' The copy count comes from Bstvtras/Opzioni/NumeroCopieDoc with a default of 1 and must
        ' be between 1 and 9. For example, a setting of "12" returns False before the notes,
        ' folder and command are read, so those outputs stay unchanged.
        Try

            'Numero di copie del documento
            nCopieDoc = NTSCInt(oCldTras.GetSettingBus("Bstvtras", "Opzioni", ".", "NumeroCopieDoc", "1", " ", "1"))
            If nCopieDoc < 1 Or nCopieDoc > 9 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                129524277381015527, _
                                "Il numero di copie indicato nella opzione di registro \Bstvtras\Opzioni\NumeroCopieDoc deve essere compreso tra 1 e 9.")))
                Return False
            End If

            ' Document notes are read from the Bsveboll section rather than Bstvtras, with an
            ' empty default.
            strNoteDoc = oCldTras.GetSettingBus("Bsveboll", "Opzioni", ".", "NoteNuoviDocumenti", "", " ", "")

            ' *** Lotto presente in articolo o variante automaticamente --
            Me.bLottoAlfaSePresente = CBool(oCldTras.GetSettingBus("Bstvtras", "Opzioni", ".", "LottoAlfaSePresente", "0", " ", "0"))
            ' The upload folder falls back to the application directory when the
            ' PocketPC/PercorsoUpload setting is absent.
            strDir = oCldTras.GetSettingBus("Bstvtras", "PocketPC", ".", "PercorsoUpload", oApp.Dir, " ", oApp.Dir)
            strCommand = oCldTras.GetSettingBus("Bstvtras", "PocketPC", ".", "ComandoUpload", "", " ", "")
            ' Any non-zero integer in ComandoUploadHide sets bHide. The default of "0" leaves it
            ' False.
            bHide = NTSCInt(oCldTras.GetSettingBus("Bstvtras", "PocketPC", ".", "ComandoUploadHide", "0", " ", "0")) <> 0

            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, ""))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "")))
        End Try

    End Function

    Overridable Function LeggiRegistroScaricaTerminale(ByRef strDir As String, ByRef strFileExt As String, ByRef strCommand As String, ByRef bHide As Boolean) As Boolean
        ' The table is created outside Try so the Finally block can clear and dispose it on every
        ' path, including early returns and errors.
        Dim dtTMP As New DataTable
        Try
            ' *** Lotto presente in articolo o variante automaticamente--
            Me.bLottoAlfaSePresente = NTSCInt(oCldTras.GetSettingBus("Bstvtras", "Opzioni", ".", "LottoAlfaSePresente", "0", " ", "0")) <> 0
            ' The placeholder lot number defaults to 999999999 and must be between 1 and
            ' 999999999. For example, a value of 0 makes the function return False before any
            ' download setting is read.
            Me.lLottoFittizio = NTSCInt(NTSCInt(oCldTras.GetSettingBus("Bstvtras", "Opzioni", ".", "LottoFittizio", "999999999", " ", "999999999")))
            If Me.lLottoFittizio < 1 Or Me.lLottoFittizio > 999999999 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                129524271688618927, _
                               "Il lotto fittizio indicato nella opzione di registro \Bstvtras\Opzioni\LottoFittizio deve essere compreso tra 1 e 999999999.")))
                Return False
            End If

            ' Download folder, file pattern and command are read from the PocketPC section. The
            ' pattern defaults to "OUT*".
            strDir = oCldTras.GetSettingBus("Bstvtras", "PocketPC", ".", "PercorsoDownload", oApp.Dir, " ", oApp.Dir)
            strFileExt = oCldTras.GetSettingBus("Bstvtras", "PocketPC", ".", "EstensioneFileDownload", "OUT*", " ", "OUT*")
            strCommand = oCldTras.GetSettingBus("Bstvtras", "PocketPC", ".", "ComandoDownload", "", " ", "")
            bHide = NTSCInt(oCldTras.GetSettingBus("Bstvtras", "PocketPC", ".", "ComandoDownloadHide", "0", " ", "0")) <> 0

            ' This flag is read only here. It is set when the setting holds a non-zero integer.
            bRilevaAgente2DaAnagrafica = NTSCInt(oCldTras.GetSettingBus("Bstvtras", "Opzioni", ".", "RilevaAgente2DaAnagrafica", "0", " ", "0")) <> 0

            ' A value of 0, the default, leaves the placeholder customer feature off. The payment
            ' code is reset to 0 first, so a value from an earlier read is not kept.
            Me.lCodClientePerNuoviClienti = NTSCInt(oCldTras.GetSettingBus("BSTVTRAS", "OPZIONI", ".", "CodClientePerNuoviClienti", "0", " ", "0"))
            Me.nCodPagamentoPerNuoviClienti = 0
            If Me.lCodClientePerNuoviClienti > 0 Then
                ' *** Controllo che il cliente indicato nell'opzione esiste e abbia un codice pagamento
                If Not oCldTras.ValCodiceDb(NTSCStr(Me.lCodClientePerNuoviClienti), strDittaCorrente, "ANAGRA", "N", "", dtTMP) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                    130117030227440817, _
                                  "Attenzione!" & vbCrLf & _
                                  "Il codice Cliente 'fittizio' (|" & Me.lCodClientePerNuoviClienti.ToString & "|) per la creazione di nuovi documenti" & vbCrLf & _
                                  "con codice Cliente non esistente in Anagrafica Clienti/Fornitori" & vbCrLf & _
                                  "indicato nell'opzione di registro BSTVTRAS/OPZIONI/CodClientePerNuoviClienti" & vbCrLf & _
                                  "non è valido." & vbCrLf & _
                                  "Pertanto, i documenti con tali codici saranno scartati.")))
                    Me.lCodClientePerNuoviClienti = 0
                    Me.nCodPagamentoPerNuoviClienti = 0
                Else
                    ' The payment code is taken from an_codpag of the first returned row. A zero
                    ' payment code also turns the feature off, after its own warning.
                    Me.nCodPagamentoPerNuoviClienti = NTSCInt(dtTMP.Rows(0).Item("an_codpag"))
                    If Me.nCodPagamentoPerNuoviClienti = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, _
                                        130117176963474633, _
                                      "Attenzione!" & vbCrLf & _
                                      "Il codice pagamento del Cliente 'fittizio' (|" & Me.lCodClientePerNuoviClienti.ToString & "|) per la creazione di nuovi documenti" & vbCrLf & _
                                      "con codice Cliente non esistente in Anagrafica Clienti/Fornitori" & vbCrLf & _
                                      "indicato nell'opzione di registro BSTVTRAS/OPZIONI/CodClientePerNuoviClienti" & vbCrLf & _
                                      "non possiede un codice pagamento valido valido." & vbCrLf & _
                                      "Pertanto, i documenti con tali codici saranno scartati.")))
                        Me.lCodClientePerNuoviClienti = 0
                        Me.nCodPagamentoPerNuoviClienti = 0
                    End If
                End If
            End If
            ' Returns True even after either placeholder-customer warning. Those cases only zero
            ' the two fields and do not stop the read.
            Return True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, ""))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "")))
        Finally
            ' Runs on every exit, so the lookup table is released whether the function returned
            ' early, succeeded or raised an error.
            dtTMP.Clear()
            dtTMP.Dispose()
        End Try
    End Function

#End Region

End Class
