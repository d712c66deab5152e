' Implements access-permission checks, customer contracts and promotions for a document edited in
' memory, plus reading the documents folder setting. The permission checks form a sequence.
' Accconf_CheckVis runs when an existing document is opened and records its tipo B/F in
' nCodtpbfOpen. Accconf_CheckBeforecolupdate vets single codes as they are typed.
' Accconf_CheckSalvaCancella runs at save or delete and checks both the current and the recorded
' tipo B/F. The contract codes sit in header columns et_codtes and et_codtes2 to et_codtes6:
' CaricaContrattiCliente fills them, CancellaContratto clears one, and CaricaPromozioni reads them
' back. Most methods route exceptions through GestError, then either rethrow them as NTSException
' or raise them as a remote event and return the type's default value.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports System.math
Imports SytaVan.CLE__APP


Partial Public Class CLECRGSOF
    Inherits CLE__BASN


    ''' <summary>
    ''' Returns True once strCartella_per_documenti holds an existing folder ending in a backslash,
    ''' falling back to oApp.OfficeDir; on error it only logs and returns False.
    ''' </summary>
    Public Overridable Function LeggiCartella_per_documenti() As Boolean
        Try
            strCartella_per_documenti = oCldGsof.GetSettingBus("BS--AOLE", "OPZIONI", ".", "Cartella_per_documenti", oApp.OfficeDir, " ", oApp.OfficeDir).Trim
            ' An unset, blank or no longer existing folder from the setting all end up as
            ' oApp.OfficeDir.
            If System.IO.Directory.Exists(strCartella_per_documenti) = False Then
                strCartella_per_documenti = oApp.OfficeDir
            End If
            'se non viene messo il "\" in nome cartella lo si inserisce
            If strCartella_per_documenti.Substring(strCartella_per_documenti.Length - 1) <> "\" Then
                strCartella_per_documenti = strCartella_per_documenti + "\"
            End If
            LeggiCartella_per_documenti = True
        Catch objEx As Exception
            Dim strError As String
            ' Unlike the other methods, errors here are written to oApp.ErrorLogFile and never
            ' rethrown.
            strError = GestError(objEx, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Grants viewing when security is off or the document is new; otherwise, with
    ''' nGestAccconfMagaz 0, the header tipo B/F must pass a "VIS" check for the header series. On
    ''' success it stores the loaded tipo B/F in nCodtpbfOpen, which Accconf_CheckSalvaCancella
    ''' later compares with the saved value.
    ''' </summary>
    Public Overridable Function Accconf_CheckVis() As Boolean
        Try


            'se non è gestita la sicurezza termino
            If oApp.oGvar.bGestAccconf = False Then
                Return True
            End If

            'SE NON E' VISUALIZAZIONE IN ALTERNATIVA A MODIFICA EFFETTUO SOLO CONTROLLI DI INSERIMENTO O MODIFICA
            If bNew = True Then
                Return True
            End If


            'CONTROLLO SUL TIPO BOLLA FATTURA DI IMPUTAZIONE
            'CONTROLLO SU MAGAZINO NON ESEGUITO IN QUANTO ANCORA NON PRE VISTO
            If oApp.oGvar.nGestAccconfMagaz = 0 Then
                ' A tipo B/F of 0 is not checked at all.
                If NTSCInt(dsShared.Tables("TESTA").Rows(0)("et_tipobf")) <> 0 Then
                    If oCleComm.AccconfCheck(dttAccconf, "VIS", strDittaCorrente, "!", NTSCStr(dsShared.Tables("TESTA").Rows(0)("et_serie")), _
                                                   NTSCInt(dsShared.Tables("TESTA").Rows(0)("et_tipobf")), 0, 0, 0) = False Then

                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129543506273583985, "Utente non abilitato a visualizzare documenti con tipo B/F |'" & NTSCInt(dsShared.Tables("TESTA").Rows(0)("et_tipobf")).ToString & "'|")))
                        Return False
                    End If
                End If
            End If


            'SALVO I CODICI CAUSALE INFERIORI IN UNA VARIABILE PRIVATA CHE UTILIZZERO IN CASO DI INSERIMENTO O UPDATE
            nCodtpbfOpen = NTSCInt(dsShared.Tables("TESTA").Rows(0)("et_tipobf"))

            Return True
        Catch objEx As Exception
            ' Either rethrows or raises the error as a remote event; in the second case the
            ' function falls through and returns False.
            If GestErrorCallThrow() = True Then
                Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Vets one code entered in a field, with strTipo naming the kind of code, against the "INS"
    ''' right for new documents or the "MOD" right otherwise. It returns True when the code is
    ''' allowed or the check does not apply, and False after raising a message.
    ''' </summary>
    Public Overridable Function Accconf_CheckBeforecolupdate(ByVal strTipo As String, ByVal nCod As Integer) As Boolean
        Dim strMsg As String


        Try

            strMsg = ""
            'FORZO IL BYPASS PER RIGHE CON COLONNA INIZIALE NULL
            If nCod = 0 Then
                ' A zero code, as on a row whose first column is still empty, is always accepted.
                Return True
            End If

            'se non è gestita la sicurezza termino
            If oApp.oGvar.bGestAccconf = False Then
                Return True
            End If

            'CONTROLLO MANNAMENTO PER 2 FILTRI ALTERNATIVI TRA DI LORO IN PRESENZA DI MAGAZZINO
            'ergo per verificara la accessibilità ho bisogno che sia plazato un conto di contropartita in testata
            If (strTipo = "BF") And oApp.oGvar.nGestAccconfMagaz <> 0 Then
                ' BF codes are only checked when nGestAccconfMagaz is 0, since B/F and warehouse
                ' filtering are alternatives.
                Return True
            End If


            ' Causale codes (CA, CS) are only checked when nGestAccconfMagaz is 1.
            If (strTipo = "CA" Or strTipo = "CS") And oApp.oGvar.nGestAccconfMagaz <> 1 Then
                Return True
            End If

            ' Warehouse codes (MA, M2, MS) are only checked when nGestAccconfMagaz is 2; any other
            ' strTipo goes on to the check with all three codes passed as 0.
            If (strTipo = "MA" Or strTipo = "M2" Or strTipo = "MS") And oApp.oGvar.nGestAccconfMagaz <> 2 Then
                Return True
            End If

            'controllo check
            'In documento entry per controllo preliminare su insermento o modifica devo valorizzazre comunque le 2 sere per il controllo che
            'containe una di esse
            If oCleComm.AccconfCheck(dttAccconf, IIf(bNew = True, "INS", "MOD").ToString, strDittaCorrente, "!", dttET.Rows(0)("et_serie").ToString, _
                                                       NTSCInt(IIf(strTipo = "BF", nCod, 0)), NTSCInt(IIf(strTipo = "MA" Or strTipo = "M2" Or strTipo = "MS", nCod, 0)), NTSCInt(IIf(strTipo = "CA" Or strTipo = "CS", nCod, 0)), 0) = False Then
                ' Reached when AccconfCheck refuses. nCod was placed in the tipo B/F, warehouse or
                ' causale argument according to strTipo, with the other two set to 0; for example
                ' strTipo "CA" with nCod 12 passes 0, 0, 12.
                strMsg = oApp.Tr(Me, 129543542396289063, "Utente non abilitato all'utilizzo")
                If bNew = True Then
                    strMsg = strMsg + oApp.Tr(Me, 129544092200263672, " in nuovi documenti")
                Else
                    strMsg = strMsg + oApp.Tr(Me, 129544092327705078, " in documenti in modifica")
                End If
                Select Case strTipo
                    Case "BF"
                        strMsg = strMsg + oApp.Tr(Me, 129543542722119141, " del tipo bolla/fattura")
                    Case "CA", "CS"
                        strMsg = strMsg + oApp.Tr(Me, 129543543818261719, " della causale di magazzino")
                    Case "MA", "M2", "MS"
                        strMsg = strMsg + oApp.Tr(Me, 129543543806660157, " del magazzino")
                End Select
                ' For that example on a new document the message reads "Utente non abilitato
                ' all'utilizzo in nuovi documenti della causale di magazzino '12'".
                strMsg = strMsg + " '" + nCod.ToString + "'"
                Me.ThrowRemoteEvent(New NTSEventArgs("", strMsg))
                Return False
            End If


            Return True

        Catch objEx As Exception
            If GestErrorCallThrow() = True Then
                Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Checks whether the user may perform strOperaz ("INS", "MOD" or "CANC") on the document. This
    ''' applies only when nGestAccconfMagaz is 0 and the header tipo B/F is nonzero, and on refusal
    ''' it raises a message and returns False.
    ''' </summary>
    Public Overridable Function Accconf_CheckSalvaCancella(ByVal strOperaz As String) As Boolean
        Dim strMsg As String
        Dim strSerie As String

        Try

            strMsg = ""
            strSerie = ""
            'se non è gestita la sicurezza termino
            If oApp.oGvar.bGestAccconf = False Then
                Return True
            End If

            ' Any other strOperaz leaves the message prefix empty but still runs the checks.
            Select Case strOperaz
                Case "INS"
                    strMsg = oApp.Tr(Me, 129543555604824219, "Utente non abilitato ad inserire documenti con ")
                Case "MOD"
                    strMsg = oApp.Tr(Me, 129543555591464844, "Utente non abilitato a modificare documenti con ")
                Case "CANC"
                    strMsg = oApp.Tr(Me, 129543555578984375, "Utente non abilitato a cancellare documenti con ")
            End Select

            'SE PER LE 2 COMBINAZIONI (SERIE E TPBF O MAGAZZINO E TIPO B/F ) SENZA NON POSSO UTILIZZARE LA SERIE DEVO BLOCCARE TUTTO
            If oApp.oGvar.nGestAccconfMagaz = 0 Then
                ' A new offer is checked against strAggSerie; in every other case the header
                ' series is used.
                If bNuovaOfferta Then
                    strSerie = strAggSerie
                ElseIf bNuovaRevisione = True Then
                    strSerie = NTSCStr(dsShared.Tables("TESTA").Rows(0)("et_serie"))
                Else
                    strSerie = NTSCStr(dsShared.Tables("TESTA").Rows(0)("et_serie"))
                End If

                'Verifico prima che NON sia accessibile la combinazione tpbf/serie imposta
                If NTSCInt(dsShared.Tables("TESTA").Rows(0)("et_tipobf")) <> 0 Then
                    ' First the current tipo B/F together with the chosen series.
                    If oCleComm.AccconfCheck(dttAccconf, strOperaz, strDittaCorrente, "!", strSerie, _
                                                   NTSCInt(dsShared.Tables("TESTA").Rows(0)("et_tipobf")), 0, 0, 0) = False Then

                        ThrowRemoteEvent(New NTSEventArgs("", strMsg + oApp.Tr(Me, 129543555544023438, "tipo B/F |'" & NTSCInt(dsShared.Tables("TESTA").Rows(0)("et_tipobf")).ToString & "'|")))
                        Return False
                    End If

                    'Vado a verificare se anche quella originaria
                    If bNuovaOfferta = False And bNuovaRevisione = False _
                                                    And nCodtpbfOpen <> 0 And nCodtpbfOpen <> NTSCInt(dsShared.Tables("TESTA").Rows(0)("et_tipobf")) Then
                        ' When an existing document's tipo B/F was changed after opening, the
                        ' original one must also be allowed. For example, opened as 3 and saved as
                        ' 5, both 5 and 3 are checked. A zero nCodtpbfOpen, left when
                        ' Accconf_CheckVis did not record one, skips this step.
                        If oCleComm.AccconfCheck(dttAccconf, strOperaz, strDittaCorrente, "!", NTSCStr(dsShared.Tables("TESTA").Rows(0)("et_serie")), _
                                                     nCodtpbfOpen, 0, 0, 0) = False Then
                            ThrowRemoteEvent(New NTSEventArgs("", strMsg + oApp.Tr(Me, 129543555522421875, "tipo B/F di origine |'" & nCodtpbfOpen.ToString & "'|")))
                            Return False
                        End If
                    End If


                End If
            End If


            Return True

        Catch objEx As Exception
            If GestErrorCallThrow() = True Then
                Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the header contract slots from the customer's contracts and then reloads
    ''' promotions; it does nothing unless bModCCC is set.
    ''' </summary>
    Public Overridable Sub CaricaContrattiCliente()

        Try

            If Me.bModCCC = False Then
                Exit Sub
            End If

            If Me.dttEC.Rows.Count > 0 Then
                ' Promotions already applied to body rows are cancelled before the contracts they
                ' depend on are replaced.
                AnnullaPromozioni()
            End If

            ' All six slots are cleared first, so contracts from a previous customer or
            ' destination never survive.
            Me.dttET.Rows(0)("et_codtes") = 0
            Me.dttET.Rows(0)("et_codtes2") = 0
            Me.dttET.Rows(0)("et_codtes3") = 0
            Me.dttET.Rows(0)("et_codtes4") = 0
            Me.dttET.Rows(0)("et_codtes5") = 0
            Me.dttET.Rows(0)("et_codtes6") = 0

            Dim dttContratti As DataTable

            Dim dtDataPromo As DateTime = NTSCDate(Me.dttET.Rows(0)("et_datpromo"))
            Dim decOrari As Decimal = NTSCDec(Me.dttET.Rows(0)("et_orpromo"))

            ' Without a customer the slots stay empty and no promotions are loaded.
            If NTSCInt(Me.dttET.Rows(0)("et_conto")) = 0 Then
                Exit Sub
            End If

            dttContratti = oCleComm.CaricaContrattiCliente(strDittaCorrente, NTSCInt(Me.dttET.Rows(0)("et_conto")), NTSCInt(Me.dttET.Rows(0)("et_coddest")), dtDataPromo, decOrari)

            For i As Integer = 0 To dttContratti.Rows.Count - 1
                ' Trimming '1' maps the first contract to et_codtes and the next ones to
                ' et_codtes2, et_codtes3 and so on; for example, i = 0 gives "et_codtes1", which
                ' becomes "et_codtes".
                Me.dttET.Rows(0)(("et_codtes" & (i + 1)).Trim("1"c)) = dttContratti.Rows(i)("ret_codtes")
            Next

            ' Promotions are reloaded with the new contract list.
            CaricaPromozioni()

        Catch objEx As Exception
            If GestErrorCallThrow() = True Then Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Removes one contract from the header after the user confirms. strPosContratto is the column
    ''' suffix: "" for et_codtes, "2" to "6" for the others. The description is read from the
    ''' matching xx_codtes column.
    ''' </summary>
    Public Overridable Sub CancellaContratto(ByVal strPosContratto As String)
        Dim lCodContratto As Integer = 0
        Dim strDescrContratto As String = ""

        Try

            lCodContratto = NTSCInt(Me.dttET.Rows(0)("et_codtes" & strPosContratto))
            strDescrContratto = NTSCStr(Me.dttET.Rows(0)("xx_codtes" & strPosContratto))

            If lCodContratto = 0 Then
                Exit Sub
            End If


            Dim myEvent As NTSEventArgs
            myEvent = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 130597419720365610, "Escludere il contratto |" & lCodContratto & " - '" & strDescrContratto & "'| da questo documento?" & vbCrLf & "N.B. Escludendo un contratto verranno annullate tutte le promozioni applicate sul documento."))
            ' The handler of this MSG_YESNO event writes the user's answer into RetValue; anything
            ' other than "YES" leaves the document untouched.
            ThrowRemoteEvent(myEvent)

            If myEvent.RetValue <> "YES" Then
                Exit Sub
            End If

            ' Clearing the slot and then cancelling and reloading promotions keeps the applied
            ' promotions consistent with the remaining contracts.
            Me.dttET.Rows(0)("et_codtes" & strPosContratto) = 0
            'Devo annullare le promo e ricalcolarle
            AnnullaPromozioni()
            CaricaPromozioni()
        Catch objEx As Exception
            If GestErrorCallThrow() = True Then Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Validates a typed contract code against the REFITES table and writes its description into
    ''' strCampoDescr. It returns the code to keep in the field: 0 for 0, the typed code when it is
    ''' valid, or the row's current value when it is not.
    ''' </summary>
    Public Overridable Function ValidaContratto(ByVal dtrRow As DataRow, ByVal lContratto As Integer, ByVal strCampoValore As String, ByVal strCampoDescr As String) As Integer
        Dim strtmp As String
        strtmp = ""
        Dim dttBanche As DataTable
        dttBanche = Nothing

        Try

            If lContratto = 0 Then
                dtrRow(strCampoDescr) = ""
                Return 0
            End If

            ' ValCodiceDb fills strtmp with the contract description when the code exists for the
            ' current company.
            If oCldGsof.ValCodiceDb(lContratto.ToString, strDittaCorrente, "REFITES", "N", strtmp, dttBanche, "", "", "") = True Then
                dtrRow(strCampoDescr) = strtmp
            Else
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130596757733862463, "Contratto non valido")))
                ' Returning the value still held in strCampoValore makes the caller restore the
                ' previous code.
                lContratto = NTSCInt(dtrRow(strCampoValore))
            End If



        Catch objEx As Exception
            If GestErrorCallThrow() = True Then Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
        End Try

        ' If an exception was raised and not rethrown, the typed code is returned unchanged.
        Return lContratto
    End Function

    ''' <summary>
    ''' Loads the promotions that apply to the header customer, destination, promotion date and
    ''' hours, restricted to the nonzero contract codes in the six slots. The result goes into
    ''' dttPromozioni and dsPromozioniOmaggi.
    ''' </summary>
    Public Overridable Sub CaricaPromozioni()
        Try


            If Me.bModCCC = False Then
                Exit Sub
            End If

            Dim lContratto As Integer
            Dim alContratti As New ArrayList
            Dim lsContratti() As Integer = Nothing

            For i As Integer = 1 To 6
                ' i = 1 reads et_codtes and i = 2 to 6 read et_codtes2 to et_codtes6, matching the
                ' naming used by CaricaContrattiCliente.
                lContratto = NTSCInt(Me.dttET.Rows(0)("et_codtes" & i.ToString.Trim("1"c)))
                If lContratto = 0 Then
                    Continue For
                End If
                alContratti.Add(lContratto)
            Next i

            If alContratti.Count > 0 Then
                ' When no slot holds a contract, lsContratti stays Nothing rather than becoming an
                ' empty array.
                ReDim lsContratti(alContratti.Count - 1)
                For i As Integer = 0 To alContratti.Count - 1
                    lsContratti(i) = NTSCInt(alContratti(i))
                Next i
            End If

            If NTSCInt(Me.dttET.Rows(0)("et_conto")) = 0 Then
                Exit Sub
            End If
            Dim dtDataPromo As DateTime = NTSCDate(Me.dttET.Rows(0)("et_datpromo"))
            Dim decOrari1 As Decimal = NTSCDec(Me.dttET.Rows(0)("et_orpromo"))

            ' "BECRGSOF" identifies the calling program, and lCausaleScontiPiede is passed
            ' through.
            oCleComm.CaricaPromozioni(strDittaCorrente, _
                                      "BECRGSOF", _
                                      NTSCInt(Me.dttET.Rows(0)("et_conto")), _
                                      NTSCInt(Me.dttET.Rows(0)("et_coddest")), _
                                      dtDataPromo, _
                                      decOrari1, lsContratti, _
                                      0, 0, Me.lCausaleScontiPiede, Me.dttPromozioni, Me.dsPromozioniOmaggi)
            ' Accepting changes marks the freshly loaded promotion rows as unchanged, so they are
            ' not treated as user edits.
            dttPromozioni.AcceptChanges()
            Me.ThrowRemoteEvent(New NTSEventArgs("CaricaGrigliaPromozioni", ""))
        Catch objEx As Exception
            If GestErrorCallThrow() = True Then Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Removes all promotions applied to the document through oCleComm and then recolours every
    ''' body row. It returns True when bModCCC is off or cancellation completes, and False after a
    ''' non-rethrown error.
    ''' </summary>
    Public Overridable Function AnnullaPromozioni() As Boolean
        Try

            If Me.bModCCC = False Then
                Return True
            End If

            Dim pClePromo As NTSPromozioni
            Dim dtr As DataRow

            pClePromo = PreparaParametriPromozioni()
            ' Events raised by oCleComm during the operation are routed to
            ' Belbmenu_GestisciEventiEntity; the handler is removed in Finally so repeated calls
            ' do not attach it more than once.
            AddHandler CType(oCleComm, CLELBMENU).RemoteEvent, AddressOf Me.Belbmenu_GestisciEventiEntity

            oCleComm.AnnullaPromozioni(pClePromo)

            ' Recolouring lets the rows reflect the prices and discounts restored by the
            ' cancellation.
            For Each dtr In Me.dttEC.Rows
                ColoraCelle(dtr)
            Next

            Return True
        Catch objEx As Exception
            If GestErrorCallThrow() = True Then Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
        Finally
            If Not Me.oCleComm Is Nothing Then RemoveHandler CType(oCleComm, CLELBMENU).RemoteEvent, AddressOf Me.Belbmenu_GestisciEventiEntity
        End Try
    End Function

    ''' <summary>
    ''' Recalculates the promotions on the document. It requires at least one body row, with every
    ''' row passing CorpoTestPreSalva. It cancels existing promotions before calculating new ones
    ''' and gifts, and shows the gift proposal when any gifts result.
    ''' </summary>
    Public Overridable Function ApplicaPromozioni() As Boolean
        Try

            If Me.bModCCC = False Then
                Return True
            End If

            'Niente promo senza corpo documento
            If Me.dttEC.Rows.Count = 0 Then
                Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130597366296990266, "Per calcolare le promozioni è necessario inserire almeno una riga nel corpo.")))
                Return False
            End If

            For i As Integer = 0 To Me.dttEC.Rows.Count - 1
                ' A single row failing the pre-save test stops the calculation, so promotions are
                ' never computed on an inconsistent body.
                If Me.CorpoTestPreSalva(Me.dttEC, i) = False Then
                    Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130633043021704860, "Non è possibile calcolare le promozione finchè non verranno sistemati i problemi presenti sulle righe del corpo.")))
                    Return False
                End If
            Next

            Dim pClePromo As NTSPromozioni
            pClePromo = PreparaParametriPromozioni()
            AddHandler CType(oCleComm, CLELBMENU).RemoteEvent, AddressOf Me.Belbmenu_GestisciEventiEntity

            ' Cancelling first means promotions are never applied on top of ones already present.
            oCleComm.AnnullaPromozioni(pClePromo)
            ' bInCalcoloPromozioni stays True only for the duration of the calculation, and is
            ' always reset in Finally even if it fails.
            Me.bInCalcoloPromozioni = True
            oCleComm.CalcolaPromozioni(pClePromo)
            oCleComm.CalcolaOmaggiDaPromozioni(pClePromo)
            ' dttOmaggi is filled by CalcolaOmaggiDaPromozioni; the UI handles
            ' "MostraPropostaOmaggi" to let the user choose the gifts.
            If Me.dttOmaggi.Rows.Count > 0 Then
                Me.ThrowRemoteEvent(New NTSEventArgs("MostraPropostaOmaggi", ""))
            End If

            Dim dtr As DataRow
            For Each dtr In Me.dttEC.Rows
                ColoraCelle(dtr)
            Next

            Return True
        Catch objEx As Exception

            If GestErrorCallThrow() = True Then Throw New NTSException(GestError(objEx, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(objEx, Me, "", oApp.InfoError, "", False)))
        Finally
            ' The handler is detached here only when oCleComm still exists, before the flag is
            ' reset.
            If Not Me.oCleComm Is Nothing Then RemoveHandler CType(oCleComm, CLELBMENU).RemoteEvent, AddressOf Me.Belbmenu_GestisciEventiEntity
            Me.bInCalcoloPromozioni = False
        End Try
    End Function


End Class
