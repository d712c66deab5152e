' Business-layer methods for a document entity, mostly thin wrappers that pass the current company
' and the first header row of dttET to the data object oCldBoll and route any exception to GestErr
' instead of letting it escape. The project invoicing methods run a pre-check first and then call
' the same data-layer invoicing routine, with a flag that marks cancellation. The
' automatic-warehouse methods share the lazily created oCleMdSend entity: IstanziaMDSend must run
' before the reflection calls to Cancella, InviaDocumenti or VerificaSuDbMga, and that entity's
' events are re-raised through this one. TestInvioMagazzinoAutomatico and
' TestPreSalvaTestmag_ControlloIncassatoCorrispetivo are save-time gates that ask the user
' questions through remote events and return False to stop the operation.
Imports SytaVan.CLN__STD
Imports System.Reflection

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

#Region " Interfaccia sicurezza lavoro"
    'ISERCLDVEBOLL.FatturaProgettoImpiantisti
    Public Overridable Function FatturaProgettoImpiantisti(ByRef ds As DataSet) As Boolean
        Try
            ' A failed pre-check returns False here, while the two cancel methods below return
            ' True on the same outcome. The second argument is False here and True when
            ' cancelling.
            If Not TestPreFatturazioneProgettoImpiantisti(ds, False) Then
                Return False
            End If

            ' strRigheRicavoImpianto is passed as it stands here. Only the cancel path fills it
            ' when it is empty.
            Return oCldBoll.FatturaProgettoImpiantisti(strDittaCorrente, ds, bChiamatoDaImpianto, False, strRigheRicavoImpianto)

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
            Return False
        End Try
    End Function
    'ISERCLDVEBOLL.CancellaConsuntivazioneProgettoImpiantisti()
    Public Overridable Function CancellaConsuntivazioneProgettoImpiantisti(ByRef ds As DataSet, ByVal bCancellaDoc As Boolean) As Boolean
        Try
            ' When the pre-check fails, the method returns True, so a failed pre-check is reported
            ' as success rather than as an error.
            If Not TestPreConsuntivaProgettoImpiantisti(ds, True) Then
                Return True
            End If

            Return oCldBoll.CancellaConsuntivazioneProgettoImpiantisti(strDittaCorrente, ds, bCancellaDoc)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
            Return False
        End Try
    End Function
    Public Overridable Function CancellaFatturazioneProgettoImpiantisti(ByRef ds As DataSet) As Boolean
        Dim dttFatturatoPerStati As New DataTable

        Try

            ' Same pre-check as invoicing, but with True. A failure again returns True and nothing
            ' is cancelled.
            If Not TestPreFatturazioneProgettoImpiantisti(ds, True) Then
                Return True
            End If

            ' The revenue row is looked up once from the first header row and kept in the field,
            ' so later calls reuse it without asking the data layer again.
            If strRigheRicavoImpianto = "" Then
                strRigheRicavoImpianto = CLN__STD.NTSCStr(oCldBoll.GetRigaRicavoProgetto(strDittaCorrente, dttET.Rows(0)))
            End If

            ' Cancellation goes through the same invoicing routine as FatturaProgettoImpiantisti,
            ' with True as the fourth argument.
            Return oCldBoll.FatturaProgettoImpiantisti(strDittaCorrente, ds, bChiamatoDaImpianto, True, strRigheRicavoImpianto)

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
            Return False
        End Try
    End Function
    Public Overridable Function RitornaDatiDistintaBase(ByVal strCoddb As String, _
                                                       ByRef dttOut As DataTable) As Boolean
        Try
            ' dttOut is filled ByRef by the data layer. On an exception the function exits with
            ' its default value, False.
            RitornaDatiDistintaBase = oCldBoll.RitornaDatiDistintaBase(strDittaCorrente, strCoddb, dttOut)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
            Exit Function
        End Try
    End Function
    Public Overridable Function GetReleaseMinorDB() As Boolean
        Try
            Return oCldBoll.GetReleaseMinorDB
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
            Return False
        End Try
    End Function
    Public Overridable Function TagliaBloccata(ByVal strCodart As String, ByVal nIndex As Integer) As Boolean
        Try
            ' On an exception Exit Function leaves the default result, False.
            TagliaBloccata = oCldBoll.TagliaBloccata(strDittaCorrente, strCodart, nIndex)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
            Exit Function
        End Try
    End Function
    Public Overridable Function GetStaPrezzScoList(ByVal nTipoBF As Integer, ByVal nPrzstp As Integer) As String
        Dim dttTemp As New DataTable
        Dim strOkCodDb As String
        Dim bok As Boolean

        Try
            ' Values outside 0 to 4 match no Case and fall out of the Select, so the String
            ' function returns Nothing, not "N". An exception returns "".
            Select Case CLN__STD.NTSCInt(nPrzstp)
                Case 0  'si controlla lo stato
                    Return "N"
                Case 1, 2, 3   'stato listino = -1, +1, +2
                    Return "S"
                Case 4   'determina tab. tipi busta falso
                    ' For 4 the outcome comes from the TABTPBF table row keyed by nTipoBF. A
                    ' failed lookup or an empty result gives "N", otherwise the row's tb_przbol
                    ' value is returned as stored.
                    bok = oCldBoll.ValCodiceDb(nTipoBF.ToString, strDittaCorrente, "TABTPBF", "N", "", dttTemp)
                    If Not bok Then
                        Return "N"
                    End If
                    If dttTemp.Rows.Count > 0 Then
                        strOkCodDb = CLN__STD.NTSCStr(dttTemp.Rows(0).Item("tb_przbol"))
                        Return strOkCodDb
                    Else
                        Return "N"
                    End If
            End Select
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
            Return ""
        End Try
    End Function
    'Interfaccia esterna con entity CLECOCTE
    Public Overridable Function CheckEsist_DocumentoProformaGiaDuplicato(ByRef strError As String) As Boolean
        Try
            ' The whole header table is passed, and strError comes back ByRef with the data
            ' layer's message.
            Return oCldBoll.CheckEsist_DocumentoProformaGiaDuplicato(strDittaCorrente, dttET, strError)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
            Return False
        End Try
    End Function
    Public Overridable Function FatturaProformaEvasa() As Boolean
        Try
            ' A document not yet saved returns False without querying the data layer.
            If bNew Then
                Return False
            End If
            If oCldBoll.FatturaProformaEvasa(strDittaCorrente, dttET.Rows(0)) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
            Return False
        End Try
    End Function
    'ISERCLDMOVMAG.ZoomClavArti()
    Public Overridable Function ZoomClavArti(ByVal dtrEC As DataRow, _
                                          ByVal strCodArt As String, _
                                          ByVal strDesArt As String, _
                                          ByVal strTipoDoc As String, _
                                          ByVal nAnno As Integer, _
                                          ByVal strSerie As String, _
                                          ByVal nNumDoc As Integer) As DataTable
        Try
            ' The in-memory dttMOVCLA table is passed along, so the zoom can take unsaved
            ' allocation rows into account.
            Return oCldBoll.ZoomClavArti(strDittaCorrente, dttMOVCLA, dtrEC, strCodArt, strDesArt, strTipoDoc, nAnno, strSerie, nNumDoc)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
            Return New DataTable
        End Try
    End Function
    'ISERCLDMOVMAG.GetClavAltrISCarichi()
    Public Overridable Function GetClavAltriScarichi( _
                        ByVal dtrEc As DataRow, _
                        ByVal dtrMovCla As DataRow) As Decimal
        ' The result starts from the data layer's figure, and then the quantities already
        ' allocated in memory are subtracted from it.
        Dim dblRetQ As Decimal = 0
        Try
            dblRetQ = oCldBoll.GetClavAltriScarichi(strDittaCorrente, dtrEc, dtrMovCla)

            ' The filter selects in-memory rows for the same inbound document line and article,
            ' but linked to a different outbound row than dtrEc. String keys are quoted with
            ' CStrSQL; numeric keys are concatenated as text.
            For Each dtr As DataRow In dttMOVCLA.Select("mc_intipo = " & _
                                                        CLN__STD.CStrSQL(dtrMovCla("mc_intipo")) & _
                                                        " AND mc_inanno = " & dtrMovCla("mc_inanno").ToString & _
                                                        " AND mc_inserie = " & CLN__STD.CStrSQL(dtrMovCla("mc_inserie")) & _
                                                        " AND mc_innum = " & dtrMovCla("mc_innum").ToString & _
                                                        " AND mc_inriga = " & dtrMovCla("mc_inriga").ToString & _
                                                        " AND mc_incodart = " & CLN__STD.CStrSQL(dtrMovCla("mc_incodart")) & _
                                                        " AND mc_ouriga <> " & dtrEc("ec_riga").ToString)

                ' Example: the data layer returns 10 and two other rows hold 3 and 2, so 10 - 3 -
                ' 2 = 5 is left.
                dblRetQ = dblRetQ - CLN__STD.NTSCDec(dtr("mc_inquant"))
            Next

            ' The result is rounded to the decimal count given by TrovaNdec. An exception returns
            ' 0.
            Return CLN__STD.ArrDbl(dblRetQ, oCldBoll.TrovaNdec)

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
            Return 0
        End Try
    End Function
    'ISERCLDMOVMAG.ZoomClavDocu()
    Public Overridable Function ZoomClavDocu(ByVal dtrEC As DataRow, _
                                          ByVal dtrMovCla As DataRow, _
                                          ByVal strCodArt As String, _
                                          ByVal strDesArt As String, _
                                          ByVal strTipoDoc As String, _
                                          ByVal nAnno As Integer, _
                                          ByVal strSerie As String, _
                                          ByVal nNumDoc As Integer) As DataTable
        Dim dtrDocCla As DataRow

        Try
            Dim dttFinale As New DataTable
            'Riempie la dataTable dei movimenti di scarico
            dttFinale = oCldBoll.ZoomClavDocu(strDittaCorrente, dttMOVCLA, dsShared.Tables("MOVCLAORIG"), dtrEC, dtrMovCla, strCodArt, strDesArt, strTipoDoc, nAnno, strSerie, nNumDoc)
            'Esclude i clienti diversi
            For Each dtrDocCla In dttFinale.Select("km_conto <> " & CLN__STD.NTSCInt(dttET.Rows(0).Item("et_conto")))
                ' Select returns an array snapshot, so deleting rows while looping over it does
                ' not disturb the iteration.
                dtrDocCla.Delete()
            Next
            ' AcceptChanges removes the rows marked Deleted, so the caller gets only rows whose
            ' km_conto equals the header's et_conto. For example, with et_conto 1001, rows for
            ' 1002 are dropped.
            dttFinale.AcceptChanges()
            Return dttFinale
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
            Return New DataTable
        End Try
    End Function

    'Invio bolla al magazzino
    Public Overridable Function InviaAMga(ByVal strState As String, ByVal bSilent As Boolean) As Boolean
        Try
            ' Without the automatic-warehouse module the method returns False before anything else
            ' runs.
            If Not bsModIMD Then Return False

            If dttET.Rows.Count = 0 Then
                Return False
            End If
            ' When called from BEMDSEND or BEMDRICE, the method returns True and sends nothing.
            Select Case strProgChiamante
                Case "BEMDSEND", "BEMDRICE"
                    Return True
            End Select

            ' For a completed transfer nothing is sent. With state "D" only the document's
            ' warehouse references are cleared through the data layer, keyed by type, year, series
            ' and number.
            If StatusTrasferimentoMga() = "C" Then
                If strState = "D" Then
                    oCldBoll.SvuotaRiferimentiMGA(strDittaCorrente, CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")), _
                                                  CLN__STD.NTSCInt(dttET.Rows(0).Item("et_anno")), _
                                                  CLN__STD.NTSCStr(dttET.Rows(0).Item("et_serie")), _
                                                  CLN__STD.NTSCInt(dttET.Rows(0).Item("et_numdoc")))
                End If
                Return True
            End If

            ' The result of IstanziaMDSend is not checked. If oCleMdSend stays Nothing, the
            ' GetType call below throws and the Catch turns the outcome into False.
            IstanziaMDSend()
            If strState = "D" Then
                Dim dc As New NTSDoc(strDittaCorrente, _
                                        CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")), _
                                        CLN__STD.NTSCInt(dttET.Rows(0).Item("et_anno")), _
                                        CLN__STD.NTSCStr(dttET.Rows(0).Item("et_serie")), _
                                        CLN__STD.NTSCInt(dttET.Rows(0).Item("et_numdoc")))
                ' The sending entity is reached by reflection, by method name. If the method is
                ' not found, execution falls through to the end and the Boolean function returns
                ' False.
                Dim mi As MethodInfo = oCleMdSend.GetType().GetMethod("Cancella")
                If Not mi Is Nothing Then
                    Return CBool(mi.Invoke(oCleMdSend, New Object() {dc}))
                Else
                    'a posto così
                End If
            Else
                Dim mi As MethodInfo = oCleMdSend.GetType().GetMethod("InviaDocumenti")
                If Not mi Is Nothing Then
                    ' Eleven arguments in this exact order: type, year, account twice, date twice,
                    ' series, number twice, bSilent and Nothing. The target's signature must
                    ' match, or Invoke throws.
                    Return CBool(mi.Invoke(oCleMdSend, New Object() {CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")),
                                                                     CLN__STD.NTSCInt(dttET.Rows(0).Item("et_anno")),
                                                                     CLN__STD.NTSCInt(dttET.Rows(0).Item("et_conto")),
                                                                     CLN__STD.NTSCInt(dttET.Rows(0).Item("et_conto")),
                                                                     CLN__STD.NTSCDate(dttET.Rows(0).Item("et_datdoc")),
                                                                     CLN__STD.NTSCDate(dttET.Rows(0).Item("et_datdoc")),
                                                                     CLN__STD.NTSCStr(dttET.Rows(0).Item("et_serie")),
                                                                     CLN__STD.NTSCInt(dttET.Rows(0).Item("et_numdoc")),
                                                                     CLN__STD.NTSCInt(dttET.Rows(0).Item("et_numdoc")),
                                                                     bSilent, Nothing}))
                Else
                    'a posto così
                End If
            End If

        Catch ex As Exception
            ' Any error, including one raised inside the invoked method, ends with the default
            ' result, False.
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function RiferimentiBollaMga() As DataTable
        Try
            ' The key comes from the first header row, so dttET must hold a row. On an error the
            ' function returns Nothing.
            Return oCldBoll.RiferimentiBollaMga(strDittaCorrente, CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")), _
                                                CLN__STD.NTSCInt(dttET.Rows(0).Item("et_anno")), _
                                                CLN__STD.NTSCStr(dttET.Rows(0).Item("et_serie")), _
                                                CLN__STD.NTSCInt(dttET.Rows(0).Item("et_numdoc")))
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
            'a posto così
        End Try
    End Function
    Public Overridable Function RiferimentiDocumentoOriginaleDaBollaMga() As DataTable
        Try
            ' Same key and error behaviour as RiferimentiBollaMga, but it asks the data layer for
            ' the original document number.
            Return oCldBoll.RiferimentiNumeroDocumentoOriginaleDaBollaMga(strDittaCorrente, CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")), _
                                                CLN__STD.NTSCInt(dttET.Rows(0).Item("et_anno")), _
                                                CLN__STD.NTSCStr(dttET.Rows(0).Item("et_serie")), _
                                                CLN__STD.NTSCInt(dttET.Rows(0).Item("et_numdoc")))
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
            'a posto così
        End Try
    End Function

    Public Overridable Function IstanziaMDSend() As Boolean
        Try
            ' The entity is created only once per instance, and every later call reuses it.
            If oCleMdSend IsNot Nothing Then
                Return True
            End If

            'Istanza Entity principale
            Dim strError As String = ""
            Dim objIstanza As Object = Nothing
            ' The entity is loaded dynamically from the server or network directory. A load
            ' failure throws an NTSException that the Catch below hands to GestErr, so the
            ' function returns False.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEVEBOLL", "BEMDSEND", objIstanza, strError) Then
                Throw New NTSException(oApp.Tr(Me, 131661035167518800, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strError & "|"))
            Else
                oCleMdSend = CType(objIstanza, CLE__BASE)
                ' The handler is attached before Init, so events raised during Init are already
                ' forwarded.
                AddHandler oCleMdSend.RemoteEvent, AddressOf GestisciEventiEntityMdSend
            End If

            ' Init receives the same application, script and communication objects as this entity.
            If Not oCleMdSend.Init(oApp, oScript, oCleComm) Then
                Return False
            End If

            ' The sending entity uses the same stab code as this one.
            oCleMdSend.dtoGestStab.nCodStab = Me.dtoGestStab.nCodStab
            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function
    Public Overridable Sub GestisciEventiEntityMdSend(sender As Object, ByRef e As NTSEventArgs)
        Try
            ' Events from the sending entity are re-raised to this entity's own listeners through
            ' the same event object, so a value they set in RetValue is on the object the sender
            ' raised.
            MyBase.ThrowRemoteEvent(e)
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' Eseguo i test di inserimento bolla al magazzino automatico
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function TestInvioMagazzinoAutomatico() As Boolean
        Try
            ' Checks run only when the module is active and the caller is not BEMDSEND or
            ' BEMDRICE. In every other case the method returns True.
            If bsModIMD Then
                If strProgChiamante = "BEMDSEND" Then
                    'man-stesso
                Else
                    If strProgChiamante = "BEMDRICE" Then
                        'man-stesso
                    Else
                        'Controllo se la bolla è stato trasferita al magazzino automatico
                        If CLN__STD.NTSCStr(dttET.Rows(0).Item("et_mgastato")).Trim <> "" Then
                            'Ho già trasferito la bolla al magazzino automatico
                            'Controllo se il documento appartiene ad un ciclo superiore, allora non concedo l'apultaione del documento
                            If CLN__STD.NTSCInt(dttEC.Rows(0).Item("ec_mgaanno")) <> 0 Then
                                ' A nonzero ec_mgaanno on the first row of dttEC always blocks the
                                ' change, with no password option.
                                Dim evnt As New NTSEventArgs(String.Empty, Me.oApp.Tr(Me, 131218597800338300, "Non è possibile modificare o cancellare una bolla di trasferimento al magazzino automatico"))
                                MyBase.ThrowRemoteEvent(evnt)
                                Return False
                            Else
                                'Mi faccio inserire la password di sblocco
                                Dim strPwdSblocco As String = Me.oCldBoll.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "PwdCancDocMGA", "nts", ".", "nts")
                                Dim strInputPwd As String
                                ' The loop repeats until the typed password matches, which lets
                                ' the change proceed. An empty answer cancels with False. Any
                                ' other answer shows an error and asks again.
                                Do
                                    Dim evntPwd As New NTSEventArgs("INPUTPWD", Me.oApp.Tr(Me, 131931678588497415, "Indicare la password per consentire la modifica\cancellazione dei documenti di trasferimento al magazzino automatico."))
                                    MyBase.ThrowRemoteEvent(evntPwd)
                                    strInputPwd = evntPwd.RetValue
                                    Select Case strInputPwd
                                        Case strPwdSblocco
                                            Exit Do
                                        Case String.Empty
                                            Return False
                                        Case Else
                                            Dim evntErr As New NTSEventArgs(String.Empty, Me.oApp.Tr(Me, 131931679568952378, "Password errata."))
                                            MyBase.ThrowRemoteEvent(evntErr)
                                    End Select
                                Loop

                            End If
                            ' Reached only after the correct password has been entered.
                            Return True
                        Else
                            ' The new-document-number check must pass before the transfer status
                            ' is looked at.
                            If Not TestNuovoNumeroDocumentoInSalvataggio() Then
                                Return False
                            End If
                            ' Status "I" blocks only if the sending entity confirms that the
                            ' document is on the warehouse database. "C" asks the user to confirm.
                            ' "E" always blocks. Any other status falls through to True.
                            Select Case Me.oCldBoll.StatusTrasferimentoMga(strDittaCorrente, CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")), _
                                                                CLN__STD.NTSCInt(dttET.Rows(0).Item("et_anno")), _
                                                                CLN__STD.NTSCStr(dttET.Rows(0).Item("et_serie")), _
                                                                CLN__STD.NTSCInt(dttET.Rows(0).Item("et_numdoc")))

                                Case "I"  'Invio corrente
                                    'Istanzio l'Entity che si interfaccia con il server MGA
                                    'Va verificato se sono in grado di completare l'invio verso il magazzino automatico
                                    IstanziaMDSend()
                                    Dim dc As New NTSDoc(strDittaCorrente, _
                                                         CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")), _
                                                         CLN__STD.NTSCInt(dttET.Rows(0).Item("et_anno")), _
                                                         CLN__STD.NTSCStr(dttET.Rows(0).Item("et_serie")), _
                                                         CLN__STD.NTSCInt(dttET.Rows(0).Item("et_numdoc")))
                                    ' If VerificaSuDbMga is not found by reflection, the check is
                                    ' skipped and the change is allowed.
                                    Dim mi As MethodInfo = oCleMdSend.GetType().GetMethod("VerificaSuDbMga")
                                    If Not mi Is Nothing Then
                                        If CBool(mi.Invoke(oCleMdSend, New Object() {dc})) Then
                                            Dim evnt As New NTSEventArgs(String.Empty, Me.oApp.Tr(Me, 131218607451034291, "Il documento è in corso di trasferimento al magazzino automatico. Impossibile proseguire con l'operazione."))
                                            MyBase.ThrowRemoteEvent(evnt)
                                            Return False
                                        End If
                                    Else
                                        'Versione non aggiornata
                                    End If

                                Case "C"  'Completo
                                    Dim evntYesNo As New NTSEventArgs("MSG_YESNO", Me.oApp.Tr(Me, 131218598866231098, "Il trasferimento al magazzino automatico è stato completato. Procedere ugualmente?" & vbCrLf & _
                                                            "La bolla di trasferimento al magazzino automatico potrebbe non essere più allineata al documento corrente."))
                                    MyBase.ThrowRemoteEvent(evntYesNo)
                                    ' Only the exact answer "NO" stops the save. Any other
                                    ' RetValue goes on.
                                    If evntYesNo.RetValue = "NO" Then
                                        Return False
                                    End If
                                Case "E"  'In esecuzione
                                    Dim evnt As New NTSEventArgs(String.Empty, Me.oApp.Tr(Me, 131188358967479093, "Non è possibile modificare i documenti in stato 'In Esecuzione' sul magazzino automatico."))
                                    MyBase.ThrowRemoteEvent(evnt)
                                    Return False
                            End Select
                        End If
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            ' An exception ends with the Boolean default, False, so the operation is blocked.
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function
#End Region


    Public Overridable Function TestPreSalvaTestmag_ControlloIncassatoCorrispetivo() As Boolean
        Try
            'Se c'è già differenza di pagamento vuol dire che il corrispettivo è già stato pagato
            'Qui controllo che non venga fatto nuovamente pagato/pagato_2 = 0 impostando il Resto = 0 Lasciando quindi Incassatoaperto
            'Questo perchè l'interfaccia in alcuni punti permette ancora di saldare come resto il corrispettivo e questo ci da problemi in Contabilità semplificata
            If Not bFattCorrNoInc Then
                ' The check runs only when bFattCorrNoInc is set, or when the document comes from
                ' retail and its et_tipork is "C". In all other cases the method passes at once.
                If Not bDocDaRetail OrElse CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) <> "C" Then
                    Return True
                End If
            End If

            ' The check rejects a "C" document that has some payment while the open balance is not
            ' zero. Balance = (totdoc - totomag - abbuono) - pagato - pagato2 + resto. Example:
            ' 100 - 0 - 0 - 60 - 0 + 0 = 40, so it is rejected. With pagato 120 and resto 20 the
            ' balance is 100 - 120 + 20 = 0, so it passes. With nothing paid the check never
            ' applies.
            If CLN__STD.NTSCStr(dttET.Rows(0).Item("et_tipork")) = "C" AndAlso (CLN__STD.NTSCDec(dttET.Rows(0).Item("et_pagato")) + CLN__STD.NTSCDec(dttET.Rows(0).Item("et_pagato2"))) > 0 _
                                                                         AndAlso ((CLN__STD.NTSCDec(dttET.Rows(0).Item("et_totdoc")) - CLN__STD.NTSCDec(dttET.Rows(0).Item("et_totomag")) - CLN__STD.NTSCDec(dttET.Rows(0).Item("et_abbuono"))) - CLN__STD.NTSCDec(dttET.Rows(0).Item("et_pagato")) - CLN__STD.NTSCDec(dttET.Rows(0).Item("et_pagato2")) + CLN__STD.NTSCDec(dttET.Rows(0).Item("et_resto"))) <> 0 Then

                Dim evnt As New NTSEventArgs(String.Empty, Me.oApp.Tr(Me, 132048868392930863, "Un corrispettivo non può essere incassato parzialmente"))
                MyBase.ThrowRemoteEvent(evnt)
                Return False
            End If

            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
            ' Nothing converts to False for a Boolean, so an exception blocks the save.
            Return Nothing

        End Try
    End Function


End Class
