' Holds extra operations of a document entity that keeps its header in dttET, its body lines in
' dttEC, serial rows in dttMOVMATR and optional per-size quantities in dttECTC. One check blocks
' editing or deleting a document whose lines point at orders that an external order database
' reports as in progress. Another fills the current document from an already issued document's
' warehouse movements. Three companion entities are loaded by name, created at most once per
' instance, and have their events relayed through this entity with a prefix. ChiamaFecons caches
' in nGeneraFE whether electronic invoices are generated, and the remaining functions pass the
' current company code on to oCldBoll.
Imports System.Math
Imports System.Data.SqlClient
Imports System.Security
Imports System.Security.Cryptography

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__BASN
Imports SytaVan.CLE__APP
Imports SytaVan.CLDUTIL
Imports SytaVan.CLE__LOGIN
Imports SytaVan.ERPDOC
Imports SytaVan.CLDEvent
Imports SytaVan.CLDPost
Imports SytaVan.CLDCostanti
Imports SytaVan.NTSCalc

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU


#Region " NetPro "
    ''' <summary>
    ''' Returns True when no check applies. That covers no external database name, bInBNNPIENP set,
    ''' no header row, a header type other than "T", or type "T" with bTerzista set. Returns False
    ''' on a grouping failure or a blocked order. After an exception, GestErr runs and the function
    ''' yields the Boolean default False.
    ''' </summary>
    Public Overridable Function NetProCheckOrdModifCanc(ByVal bOpen As Boolean) As Boolean

        Dim dttGroupByTmp As New DataTable
        Dim oGroupBy As New CLEGROUPBY

        Try
            'controllo su tabella ATTPRNP (tabella di blocco degli ordini inseriti sul Net@Pro che non possono essere modificati o canc
            If strNetProDB = "" Then
                Return True
            End If
            If bInBNNPIENP Then
                Return True
            End If
            'controllo su tipo ord.
            If dttET.Rows.Count = 0 Then
                Return True
            ElseIf dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                If bTerzista Then
                    Return True
                End If
            Else
                Return True
            End If

            ' bNetProOrdLock is set by the loop below when a blocked order is found. Later calls
            ' therefore fail here without querying again.
            If bNetProOrdLock Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129932150324547199, "Documento non modificabile/cancellabile: contiene degli ordini che su Net@Pro sono in corso di evasione. Per poterlo modificare riportare su Net@Pro lo status su 'REL'")))
                Return False
            End If

            oGroupBy = New CLEGROUPBY
            dttGroupByTmp.Clear()
            If Not oGroupBy.NTSGroupBy(dttEC, dttGroupByTmp, "ec_ortipo, ec_oranno, ec_orserie, ec_ornum, ec_orriga", "ec_ornum <> 0 AND ec_ortipo IN ('R', 'O', 'H')", "ec_ortipo, ec_oranno, ec_orserie, ec_ornum, ec_orriga") Then
                Return False
            End If

            ' Stops at the first order line that the data layer reports as in progress. It raises
            ' the message and sets the flag that later calls read.
            For Each drOrdine As DataRow In dttGroupByTmp.Rows
                If oCldBoll.GetStatusEXEOrdineNetpro(strDittaCorrente, NTSCStr(drOrdine.Item("ec_ortipo")), NTSCInt(drOrdine.Item("ec_oranno")), NTSCStr(drOrdine.Item("ec_orserie")), NTSCInt(drOrdine.Item("ec_ornum")), NTSCInt(drOrdine.Item("ec_orriga"))) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129932143269873695, "Documento non modificabile/cancellabile: contiene degli ordini che su Net@Pro sono in corso di evasione. Per poterlo modificare riportare su Net@Pro lo status su 'REL'")))
                    bNetProOrdLock = True
                    Return False
                End If
            Next
            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function
#End Region

#Region " TerzismoEsterno - AGGIUNTA DA ENTITA ORIGINE "
    ''' <summary>
    ''' Passes the request to the data layer with the current company code. The data layer fills the
    ''' three ByRef tables with movement, serial and size rows. After an exception it returns False.
    ''' </summary>
    Public Overridable Function GetMovmagPerAutoCarprod(ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, _
                                                        ByVal lNumdoc As Integer, ByVal bTestEsist As Boolean, _
                                                        ByRef dttMMOut As DataTable, ByRef dttMatrOut As DataTable, ByRef dttTCOut As DataTable) As Boolean

        Try
            Return oCldBoll.GetMovmagPerAutoCarprod(strDittaCorrente, strTipoDoc, nAnno, strSerie, lNumdoc, bTestEsist, dttMMOut, dttMatrOut, dttTCOut)

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function
    ''' <summary>
    ''' Rewrites header row 0 from the first row of dttTestaCopy and from the first suitable
    ''' warehouse. It then appends one body line per row of dttMM, copying that line's serial and
    ''' size rows. The header table and dttTestaCopy must each hold at least one row. A missing
    ''' account row in ANAGRA raises an exception, which GestErr handles, and the function returns
    ''' False.
    ''' </summary>
    Public Overridable Function CreaCarprodDaDocEmesso(ByVal strTipoDoc As String, ByVal nAnno As Integer, ByVal strSerie As String, _
                                                       ByVal lNumdoc As Integer, ByVal nCarProdInVendita As Integer, _
                                                       ByVal dttTestaCopy As DataTable, _
                                                       ByVal dttMM As DataTable, ByVal dttMatr As DataTable, ByVal dttTc As DataTable) As Boolean

        Dim drsMagaz() As DataRow = Nothing
        Dim dttAnagra As New DataTable
        Dim nCodtpbf As Integer

        Try
            ' Keeps warehouses with a blank tb_flclavo and a nonzero linked account, sorted by
            ' code. The lowest code wins: if warehouses 3 and 1 both qualify, the account of
            ' warehouse 1 becomes et_conto.
            drsMagaz = dsTabmaga.Tables("TABMAGA").Select("tb_flclavo = ' ' AND tb_magconto <> 0", "tb_codmaga ASC")

            If drsMagaz.Length = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129948589296554823,
                                                              "Creazione carico da produzione interrotto. Nella tabella dei magazzini non è stato trovato nessun magazzino di tipo 'Merce propria' con un codice cliente/fornitore diverso da 0")))
                Return False
            End If
            With dttET.Rows(0)
                .Item("et_datdoc") = dttTestaCopy.Rows(0).Item("et_datdoc")
                ' Builds the reference from the source document's key. For example, type "B", year
                ' 24, series "A" and number 15 give "B-24-A-15".
                .Item("et_riferim") = strTipoDoc & "-" & nAnno.ToString & "-" & strSerie & "-" & lNumdoc.ToString
                .Item("et_conto") = NTSCInt(drsMagaz(0).Item("tb_magconto"))
                dttAnagra.Clear()
                oCldBoll.ValCodiceDb(NTSCStr(.Item("et_conto")), strDittaCorrente, "ANAGRA", "N", "", dttAnagra)
                ' et_tipobf is replaced only when the account's own an_codtpbf is zero. Otherwise
                ' the header keeps the type it already had.
                If NTSCInt(dttAnagra.Rows(0).Item("an_codtpbf")) = 0 Then
                    nCodtpbf = oCldBoll.GetTipoBfProdInterna(strDittaCorrente)
                    If nCodtpbf = 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129948639609629013,
                                                                      "Creazione carico da produzione interrotto. Nella tabella dei tipi bolle/fatture non è stato trovato nessun codice con magazzino impegni diverso da 0 e magazzino 1 di tipo 'Merce propria'")))
                        Return False
                    Else
                        .Item("et_tipobf") = nCodtpbf
                    End If
                End If
                .Item("et_magaz") = dttTestaCopy.Rows(0).Item("et_magaz")
                ' The commitment warehouse takes the source's main warehouse, so both fields hold
                ' the same code.
                .Item("et_magimp") = dttTestaCopy.Rows(0).Item("et_magaz")
                .Item("et_codcena") = dttTestaCopy.Rows(0).Item("et_codcena")
                .Item("et_codcfam") = dttTestaCopy.Rows(0).Item("et_codcfam")
                .Item("et_commeca") = dttTestaCopy.Rows(0).Item("et_commeca")
                .Item("et_subcommeca") = dttTestaCopy.Rows(0).Item("et_subcommeca")
                .Item("et_coddivi") = dttTestaCopy.Rows(0).Item("et_coddivi")
                .Item("et_codcli") = dttTestaCopy.Rows(0).Item("et_codcli") 'CommNumOrdCli 
            End With

            For Each drMovmag As DataRow In dttMM.Rows

                'Scrivo le righe corrispondenti nelle ridotte tratte dalle carprod con rif doc emesso 
                AggiungiRigaCorpo(False, NTSCStr(drMovmag.Item("mm_codart")), NTSCInt(drMovmag.Item("mm_fase")))
                ' AggiungiRigaCorpo appends the new line at the end of dttEC. Each reference to
                ' the last row below therefore means the line just added.
                With dttEC.Rows(dttEC.Rows.Count - 1)
                    'Dal movmag
                    .Item("ec_unmis") = NTSCStr(drMovmag.Item("mm_unmis"))
                    .Item("ec_colli") = NTSCDec(drMovmag.Item("mm_colli"))
                    .Item("ec_misura1") = NTSCDec(drMovmag.Item("mm_misura1"))
                    .Item("ec_misura2") = NTSCDec(drMovmag.Item("mm_misura2"))
                    .Item("ec_misura3") = NTSCDec(drMovmag.Item("mm_misura3"))
                    .Item("ec_quant") = NTSCDec(drMovmag.Item("mm_quant"))
                    .Item("ec_lotto") = NTSCInt(drMovmag.Item("mm_lotto"))
                    .Item("ec_ubicaz") = NTSCStr(drMovmag.Item("mm_ubicaz"))
                    .Item("ec_codcena") = NTSCInt(drMovmag.Item("mm_codcena"))
                    .Item("ec_codcfam") = NTSCStr(drMovmag.Item("mm_codcfam")) '18/06/2020 (c'era il cod commessa)
                    .Item("ec_commeca") = NTSCInt(drMovmag.Item("mm_commeca"))
                    .Item("ec_subcommeca") = NTSCStr(drMovmag.Item("mm_subcommeca"))
                    .Item("ec_coddivi") = NTSCInt(drMovmag.Item("mm_coddivi"))
                    Dim drTmp() As DataRow
                    Dim drRigaMovmatr As DataRow
                    ' Serial rows of the source movement line are copied in mma_rigaa order and
                    ' take the new line number, keeping the other values they had in dttMatr.
                    drTmp = dttMatr.Select("mma_riga = " & drMovmag.Item("mm_riga").ToString, "mma_rigaa")
                    For Each drRigaMovmatr In drTmp
                        dttMOVMATR.ImportRow(drRigaMovmatr)
                        dttMOVMATR.Rows(dttMOVMATR.Rows.Count - 1).Item("mma_riga") = .Item("ec_riga")
                    Next

                    ' Size quantities are copied only when the size table exists, holds a row for
                    ' the new ec_riga, and dttTc holds a row for the source mm_riga. Only the
                    ' first match on each side is used.
                    If Not dttECTC Is Nothing Then
                        Dim drElemEC() As DataRow
                        Dim drElemTC() As DataRow
                        drElemEC = dttECTC.Select("ec_riga = " & .Item("ec_riga").ToString)
                        If drElemEC.Length > 0 Then
                            drElemTC = dttTc.Select("mm_riga = " & drMovmag.Item("mm_riga").ToString)
                            If drElemTC.Length > 0 Then
                                ' Copies the columns pairwise with two-digit suffixes. For
                                ' example, i = 1 copies mm_quant01 into ec_quant01, and i = 24
                                ' copies mm_quant24 into ec_quant24.
                                For i As Integer = 1 To 24
                                    drElemEC(0)("ec_quant" & i.ToString("00")) = drElemTC(0)("mm_quant" & i.ToString("00"))
                                Next i
                            End If
                        End If
                    End If

                End With

                ' A line that RecordSalva rejects is removed together with the serial rows and
                ' size rows just attached to its ec_riga. Nothing stays orphaned in the other
                ' tables.
                If Not RecordSalva(dttEC.Rows(dttEC.Rows.Count - 1)) Then

                    Dim drTmp() As DataRow
                    Dim drItem As DataRow

                    drTmp = dttMOVMATR.Select("mma_riga = " & dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_riga").ToString, "mma_rigaa")
                    For Each drItem In drTmp
                        drItem.Delete()
                    Next

                    If Not dttECTC Is Nothing Then
                        drTmp = dttECTC.Select("ec_riga = " & dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_riga").ToString)
                        For Each drItem In drTmp
                            drItem.Delete()
                        Next
                    End If

                    dttEC.Rows(dttEC.Rows.Count - 1).Delete()

                End If

                ' Changes are accepted on every pass, so rows marked as deleted are dropped before
                ' the next movement row adds its line.
                dttMOVMATR.AcceptChanges()
                If Not dttECTC Is Nothing Then dttECTC.AcceptChanges()
                dttEC.AcceptChanges()

            Next

            ' Returns True even when some lines were dropped because RecordSalva rejected them. It
            ' fails only on the missing-warehouse and missing-type checks, or after an exception.
            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function
#End Region
#Region " Fatture differite - AGGIUNTA DA CLEVEPNFA"
    ''' <summary>
    ''' Loads the BEVEPNFA entity by name, hooks its events, and initializes it with this entity's
    ''' application, script and communication objects. A load failure throws an NTSException, which
    ''' the Catch hands to GestErr, and the function then returns False.
    ''' </summary>
    Public Overridable Function CreaPnfa() As Boolean

        Dim strErrori As String
        Dim objTmp As Object

        Try
            ' The entity is created once per instance. The field is assigned before Init and
            ' cleared again if Init fails, so a later call retries the creation.
            If Not oClePnfa Is Nothing Then
                Return True
            End If
            strErrori = ""
            objTmp = Nothing

            If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEVEBOLL", "BEVEPNFA", objTmp, strErrori) = False Then
                Throw New NTSException(oApp.Tr(Me, 131661035199669113, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrori & "|"))
            End If
            oClePnfa = CType(objTmp, CLEVEPNFA)

            ' The handler is attached before Init, so any event raised during Init already reaches
            ' GestisciEventiEntityPnfa.
            AddHandler oClePnfa.RemoteEvent, New NTSEventHandler(AddressOf GestisciEventiEntityPnfa)
            If oClePnfa.Init(oApp, oScript, oCleComm) = False Then
                RemoveHandler oClePnfa.RemoteEvent, New NTSEventHandler(AddressOf GestisciEventiEntityPnfa)
                oClePnfa = Nothing
                Return False
            End If

            ' The companion works on the same plant code as this entity.
            oClePnfa.dtoGestStab.nCodStab = dtoGestStab.nCodStab

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function
    ''' <summary>
    ''' Prefixes the companion's message and raises it as this entity's own event. The answer is
    ''' copied back into e.RetValue, so the companion reads the reply through its ByRef argument.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntityPnfa(sender As Object, ByRef e As NTSEventArgs)
        Dim EventSolver As NTSEventArgs
        Try

            EventSolver = New NTSEventArgs(e.TipoEvento, oApp.Tr(Me, 133136885855584616, "Messaggio da contabilizzazione documenti: ") & e.Message)
            ThrowRemoteEvent(EventSolver)
            e.RetValue = EventSolver.RetValue
            EventSolver = Nothing

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
#End Region
#Region " Stanziamenti (clevepnsx) "
    ''' <summary>
    ''' Follows the same once-per-instance pattern as CreaPnfa for the BEVEPNSX entity. oClePnsx is
    ''' cleared when Init fails, so a later call tries the creation again.
    ''' </summary>
    Public Overridable Function CreaPnsx() As Boolean

        Dim strErrori As String
        Dim objTmp As Object

        Try
            If Not oClePnsx Is Nothing Then
                Return True
            End If
            strErrori = ""
            objTmp = Nothing

            If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEVEBOLL", "BEVEPNSX", objTmp, strErrori) = False Then
                Throw New NTSException(oApp.Tr(Me, 131661035199669114, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrori & "|"))
            End If
            oClePnsx = CType(objTmp, CLEVEPNSX)

            AddHandler oClePnsx.RemoteEvent, New NTSEventHandler(AddressOf GestisciEventiEntityPnsx)
            If oClePnsx.Init(oApp, oScript, oCleComm) = False Then
                RemoveHandler oClePnsx.RemoteEvent, New NTSEventHandler(AddressOf GestisciEventiEntityPnsx)
                oClePnsx = Nothing
                Return False
            End If

            oClePnsx.dtoGestStab.nCodStab = dtoGestStab.nCodStab

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function
    ''' <summary>
    ''' Works like the deferred-invoice relay, but puts a line break between the prefix and the
    ''' companion's message.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntityPnsx(sender As Object, ByRef e As NTSEventArgs)

        Dim EventSolver As NTSEventArgs

        Try

            EventSolver = New NTSEventArgs(e.TipoEvento, oApp.Tr(Me, 132575921622406541, "Messaggio da contabilizzazione stanziamenti:") & vbCrLf & e.Message)
            ThrowRemoteEvent(EventSolver)
            e.RetValue = EventSolver.RetValue
            EventSolver = Nothing

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Sub
#End Region
#Region " Fecons "
    ''' <summary>
    ''' nGeneraFE acts as a cache: -1 means not yet decided, -2 means never generate, 0 means
    ''' disabled and 1 means generate. Only -1 triggers the database lookups, and the module check
    ''' runs on every call. For example, starting from -1 with FETESTMAG present and tb_flgenmaga
    ''' "S", the value becomes 1 and the result is True. Later calls then return True without
    ''' querying.
    ''' </summary>
    Public Overridable Function ChiamaFecons() As Boolean
        Dim dttTabPEFE As New DataTable

        Try
            ' A bitwise And with the module mask yields zero when the module is not initialized
            ' for the company. That forces -2 even if an earlier call had cached 1.
            If (ModuliSupExtDittaDitt(strDittaCorrente) And SuModuliExt.isFECONS_INIZIALIZZATO) = 0 Then
                nGeneraFE = -2
                Return False
            End If
            If nGeneraFE = 0 Or nGeneraFE = -2 Then
                Return False
            End If
            If nGeneraFE = -1 Then
                If oCldBoll.EsisteTabella("FETESTMAG") = False Then
                    nGeneraFE = -2 'se non c'è la tabella delle fatture non esisteteppo modulo quindi mai generare
                    Return False
                End If
                ' A failure while reading TABPEFE raises no message. It sets -2, which disables
                ' generation for the rest of this instance's life.
                Try
                    oCldBoll.ValCodiceDb("1", strDittaCorrente, "TABPEFE", "N", "", dttTabPEFE)
                    ' A missing row 1 counts the same as a flag of "N": generation is disabled
                    ' with 0.
                    If dttTabPEFE.Rows.Count > 0 AndAlso NTSCStr(dttTabPEFE.Rows(0).Item("tb_flgenmaga")) <> "N" Then
                        nGeneraFE = 1
                    Else
                        nGeneraFE = 0
                    End If
                Catch ex As Exception
                    nGeneraFE = -2
                    Return False
                End Try
            End If

            If nGeneraFE = 0 Or nGeneraFE = -2 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            ' Clears the lookup table on every exit path, including the early returns.
            dttTabPEFE.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Unlike CreaPnfa, a load failure is reported through an event saying the document was still
    ''' saved, and the function returns False instead of throwing. The entity is typed only as
    ''' CLE__BASN, so extra setup goes through reflection.
    ''' </summary>
    Public Overridable Function CreaFecons() As Boolean

        Dim strErrori As String
        Dim objTmp As Object

        Try

            If Not oCleFecons Is Nothing Then
                Return True
            End If

            strErrori = ""
            objTmp = Nothing

            If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEVEBOLL", "BEFECONS", objTmp, strErrori) = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131692314202634790, "ERRORE in fase di creazione Entity:" & vbCrLf &
                                                                                         "|" & strErrori & "|" & vbCrLf & vbCrLf &
                                                                                         "Impossibile generare la fattura elettronica, ma documento salvato correttamente.")))
                Return False
            End If
            oCleFecons = CType(objTmp, CLE__BASN)
            AddHandler oCleFecons.RemoteEvent, New NTSEventHandler(AddressOf GestisciEventiEntityFecons)
            If oCleFecons.Init(oApp, oScript, oCleComm) = False Then
                RemoveHandler oCleFecons.RemoteEvent, New NTSEventHandler(AddressOf GestisciEventiEntityFecons)
                oCleFecons = Nothing
                Return False
            End If
            oCleFecons.dtoGestStab.nCodStab = dtoGestStab.nCodStab

            Dim oMethodInfo As System.Reflection.MethodInfo

            ' InitEx is looked up by name on the loaded type and called with no arguments only
            ' when it exists. If it returns False, oCleFecons stays assigned, so a later call
            ' returns True at the top without running InitEx again.
            oMethodInfo = oCleFecons.GetType.GetMethod("InitEx")


            If Not oMethodInfo Is Nothing Then
                If Not CBool(oMethodInfo.Invoke(oCleFecons, New Object() {})) Then
                    Return False
                End If
            End If
            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function
    ''' <summary>
    ''' Events of type "VISFILEFE:" pass their message through unchanged. All other events get the
    ''' electronic-invoice prefix and a line break. In both cases the reply goes back into
    ''' e.RetValue.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntityFecons(sender As Object, ByRef e As NTSEventArgs)

        Dim EventSolver As NTSEventArgs

        Try
            EventSolver = Nothing
            If e.TipoEvento <> "VISFILEFE:" Then
                EventSolver = New NTSEventArgs(e.TipoEvento, oApp.Tr(Me, 131680903582473526, "Messaggio da generazione fattura elettronica:") & vbCrLf & e.Message)
            Else
                EventSolver = New NTSEventArgs(e.TipoEvento, e.Message)
            End If
            ThrowRemoteEvent(EventSolver)
            e.RetValue = EventSolver.RetValue
            EventSolver = Nothing

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub
#End Region
#Region "CheckSoloSerieInTRKTPBF"

    ''' <summary>
    ''' The data-layer check runs only when bSoloSerieInTRKTPBF is set. If no document type matches
    ''' the given document type and series, the user is told and the function returns False. After
    ''' an exception it also returns False.
    ''' </summary>
    Public Overridable Function CheckSoloSerieInTRKTPBF(ByVal strDitta As String, ByVal strTipoDoc As String, ByVal strSerie As String) As Boolean
        Try
            If bSoloSerieInTRKTPBF = True Then
                If oCldBoll.CheckSoloSerieInTRKTPBF(strDitta, strTipoDoc, strSerie) = False Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130512911001454327, "Con attiva l'opzione SoloSerieInTRKTPBF non è presente un tipo bolla/fattura per il doc |'" &
                                                                                           DescrTipork(strTipoDoc) &
                                                                                           "'| serie '|" & strSerie & "|'." & vbCrLf &
                                                                                           "Creazione documento annullata.")))
                    Return False

                End If
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me)

        End Try

    End Function

#End Region
#Region "RitornaCodicePagamentoPerScaglioni"
    ''' <summary>
    ''' Passes the arguments through to the data layer with the current company code. Every ByRef
    ''' output, from the amounts and payment code to the minimum and maximum flags, is filled there.
    ''' </summary>
    Public Overridable Function RitornaCodicePagamentoPerScaglioni(ByVal strTipork As String, ByVal nCodtpbf As Integer, ByVal lConto As Integer,
                                                                   ByVal lImportoIn As Decimal, ByRef lImportoOut As Decimal, ByVal nCodpagaIn As Integer, ByRef nCodpagaOut As Integer, ByRef strDespagaOut As String,
                                                                   ByRef bInferioreAImportoMinimo As Boolean, ByRef lImportoOut2 As Decimal, ByRef bInferioreAImportoMassimo As Boolean, ByVal bDocArtDeterior As Boolean) As Boolean
        Try

            Return oCldBoll.RitornaCodicePagamentoPerScaglioni(strDittaCorrente, strTipork, nCodtpbf, lConto, lImportoIn, lImportoOut, nCodpagaIn, nCodpagaOut, strDespagaOut, bInferioreAImportoMinimo, lImportoOut2, bInferioreAImportoMassimo, bDocArtDeterior)

        Catch ex As Exception
            GestErr(ex, Me)

        End Try
    End Function

#End Region
#Region "CheckSoggDichiarazioni"
    ''' <summary>
    ''' Returns False explicitly after an exception, so a failure reads as "no declarations".
    ''' </summary>
    Public Overridable Function IsSoggettoconDichiarazioni(lConto As Integer) As Boolean
        Try
            Return oCldBoll.IsSoggettoconDichiarazioni(strDittaCorrente, lConto)

        Catch ex As Exception
            GestErr(ex, Me)
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Calls the data layer with fixed arguments plus the requested date and bMantieniPlafondMG,
    ''' and the results land in dsHldi. After an exception it returns False.
    ''' </summary>
    Public Overridable Function GetDichint(ByRef dsHldi As DataSet, lConto As Integer, strDatval As String) As Boolean

        Dim dttTmp As New DataTable

        Try

            Return oCldBoll.GetDichint(strDittaCorrente, lConto, "T", False, False, True, strDatval, dsHldi, False, bMantieniPlafondMG)

        Catch ex As Exception
            GestErr(ex, Me)

        End Try

    End Function

    ''' <summary>
    ''' Unlike the other wrappers, this one passes no company code. It returns an empty string after
    ''' an exception.
    ''' </summary>
    Public Overridable Function GetTipoCollImpiantisti(ByVal nCausale As Integer) As String

        Try
            Return oCldBoll.GetTipoCollImpiantisti(nCausale)

        Catch ex As Exception
            GestErr(ex, Me)
            Return ""
        End Try

    End Function

#End Region
End Class
