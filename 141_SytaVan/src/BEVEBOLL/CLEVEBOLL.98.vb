' Reacts to edits of document body rows (article, both warehouses, project row id, causal and
' commessa), either copying dependent values into the row or rejecting the edit. The Before
' handlers reject by returning False, and usually also put the row's current value back into
' e.ProposedValue. The override handlers run the base logic first and stop if it refuses. All of
' them read the header from the first row of dttET. A project row check is shared between the
' ec_ivmid and ec_commeca handlers through VerificaCommessaRigaProgetto, which can hand back the
' matched project row.
Imports System.Data.OleDb
Imports System.text
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDOCU
Imports SytaVan.CLM__STD
Imports SytaVan.COLLDITTE
Imports System.Reflection
Imports SytaVan.CLE__APP
Imports SytaVan.CLDDocServ
Imports System.Web
Imports DevExpress.XtraEditors

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

    '*********************************************************************************************
    'Evento AfterColUpdate del corpo
    '*********************************************************************************************
    Public Overrides Function AfterColUpdate_CORPO_ec_codart(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try
            ' A detached row is not yet in the body table, so it gets no propagation and even the
            ' base handler is skipped.
            If e.Row.RowState = DataRowState.Detached Then
                Return False
            End If

            ' The base result gates everything below, so the fields this override fills never
            ' change when the base logic refuses the article.
            If MyBase.AfterColUpdate_CORPO_ec_codart(sender, e) = False Then
                Return False
            End If

            ' The value is read from the first row of dttArti as it stands after the base call,
            ' before the GetMemDttArti call further down.
            If dttEC.Columns.Contains("xxo_conaicodimb") Then
                e.Row("xxo_conaicodimb") = dttArti.Rows(0)("ar_conaicodimb")
            End If

            ' ec_mgainvia becomes "S" when the article flag is "S" and either the last-phase
            ' restriction is off, the article has ar_gesfasi "N", or the row phase equals
            ' ar_ultfase. For example, with ar_ultfase 3, ec_fase 2, ar_gesfasi "S" and the
            ' restriction on, the field is left untouched rather than set to "N".
            If bsModIMD Then
                Me.GetMemDttArti(NTSCStr(e.ProposedValue))
                If NTSCStr(dttArti.Rows(0)("ar_mgainvia")) = "S" Then
                    If bMgaInviaSoloUltimaFase Then
                        If NTSCStr(dttArti.Rows(0)("ar_gesfasi")) = "N" _
                            OrElse NTSCInt(e.Row("ec_fase")) = NTSCInt(dttArti.Rows(0)("ar_ultfase")) Then
                            e.Row("ec_mgainvia") = "S"
                        End If
                    Else
                        e.Row("ec_mgainvia") = "S"
                    End If
                Else
                    e.Row("ec_mgainvia") = "N"
                End If
            End If

            ' The new code comes from ProposedValue because the row column is not yet updated.
            ' Both warehouse and location pairs are refreshed, since the article change affects
            ' both.
            Me.AssegnaUbicazioneDefault(NTSCStr(e.ProposedValue), NTSCInt(e.Row("ec_magaz")), e.Row("ec_ubicaz"))
            Me.AssegnaUbicazioneDefault(NTSCStr(e.ProposedValue), NTSCInt(e.Row("ec_magaz2")), e.Row("ec_ubicaz2"))

            Return True

        Catch ex As Exception
            ' After GestErr the function ends without a Return, so it yields the Boolean default
            ' False and the caller treats the edit as refused.
            GestErr(ex, Me)
        End Try
    End Function

    Public Overrides Function AfterColUpdate_CORPO_ec_magaz(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try
            If MyBase.AfterColUpdate_CORPO_ec_magaz(sender, e) = False Then
                Return False
            End If

            ' Pairs the proposed warehouse with the article already on the row to choose the
            ' default for ec_ubicaz only.
            Me.AssegnaUbicazioneDefault(NTSCStr(e.Row("ec_codart")), NTSCInt(e.ProposedValue), e.Row("ec_ubicaz"))

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    Public Overrides Function AfterColUpdate_CORPO_ec_magaz2(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean

        Try
            If MyBase.AfterColUpdate_CORPO_ec_magaz2(sender, e) = False Then
                Return False
            End If

            ' Same as the first warehouse, but refreshes ec_ubicaz2 from the proposed second
            ' warehouse.
            Me.AssegnaUbicazioneDefault(NTSCStr(e.Row("ec_codart")), NTSCInt(e.ProposedValue), e.Row("ec_ubicaz2"))

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_CORPO_ec_ivmid(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        ' The caller's bNonValidare is saved so the Finally block can restore it on every exit
        ' path, including early returns and exceptions.
        Dim bNonValid As Boolean = Me.bNonValidare
        Dim dttTmp As New DataTable

        Try

            If Me.dttET.Rows.Count = 0 Then
                ' Without header data there is no document type to check, so the old value is put
                ' back before the message.
                e.ProposedValue = e.Row("ec_ivmid")
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132243338380719201, "Inserire prima i dati di testata.")))
                Return False
            End If

            If NTSCStr(dttET.Rows(0)("et_tipork")) = "T" Then
                e.ProposedValue = e.Row("ec_ivmid")
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132243333903746486, "Funzionalità non consentita per i carichi da produzione.")))
                Return False
            End If

            ' While body rows are being imported from orders, the project row is accepted without
            ' any check or copying.
            If Me.bInImportRigheOrd Then
                Return True
            End If

            Dim drProgetto As DataRow = Nothing
            ' On success drProgetto holds the matching project row, or stays Nothing when the
            ' check was skipped, for example for id 0.
            If VerificaCommessaRigaProgetto("", NTSCInt(e.Row("ec_commeca")), NTSCInt(e.ProposedValue), drProgetto) = False Then
                e.ProposedValue = e.Row("ec_ivmid")
                Return False
            End If

            If Not drProgetto Is Nothing Then
                Dim strCodartOld As String = NTSCStr(e.Row("ec_codart"))

                ' bNonValidare is raised while the article, unit and description fields are
                ' overwritten from the project row, and put back right after.
                Me.bNonValidare = True
                ' Article fields are copied only when the project article differs from the row's
                ' article and exists in ARTICO.
                If strCodartOld <> NTSCStr(drProgetto("ivm_codart")) AndAlso oCldBoll.ValCodiceDb(NTSCStr(drProgetto("ivm_codart")), Me.strDittaCorrente, "ARTICO", "S") Then
                    ' Confirmation is asked only when the row already has a real article; a blank
                    ' code or "D" or "M" is overwritten silently.
                    If Not String.IsNullOrWhiteSpace(NTSCStr(e.Row("ec_codart"))) _
                      AndAlso NTSCStr(e.Row("ec_codart")) <> "D" AndAlso NTSCStr(e.Row("ec_codart")) <> "M" Then
                        Dim nRet As New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 131574551230440955, "Il codice articolo della riga di progetto " + CStrSQL(drProgetto("ivm_codart")) & vbCrLf &
                                                                                                   "non corrispondente a quello della riga del documento " + CStrSQL(e.Row("ec_codart")) & "." & vbCrLf &
                                                                                                   "Procedere ugualmente aggiornando il codice articolo nella riga del documento?"))
                        MyBase.ThrowRemoteEvent(nRet)
                        If nRet.RetValue = "NO" Then
                            e.ProposedValue = e.Row("ec_ivmid")
                            Return False
                        End If
                    End If
                    e.Row("ec_codart") = drProgetto("ivm_codart")
                    e.Row("ec_ump") = drProgetto("ivm_ump")
                    e.Row("ec_unmis") = drProgetto("ivm_unmis")
                End If
                ' The description is copied whenever a project row was returned, even when the
                ' article code was kept.
                e.Row("ec_descr") = drProgetto("ivm_descr")
                Me.bNonValidare = bNonValid
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Me.bNonValidare = bNonValid
        End Try
    End Function

    ''' <summary>
    ''' Runs the full check but throws away the matched project row.
    ''' </summary>
    <Obsolete()>
    Public Overridable Function VerificaCommessaRigaProgetto(strCodArt As String, nCommeca As Integer, nIdRigaPj As Integer) As Boolean
        Try
            Return VerificaCommessaRigaProgetto(strCodArt, nCommeca, nIdRigaPj, Nothing)
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function


    Public Overridable Function VerificaCommessaRigaProgetto(strCodArt As String, nCommeca As Integer, nIdRigaPj As Integer, ByRef drPjOut As DataRow) As Boolean

        Dim dttInt As New DataTable
        Try
            ' The output is cleared first, so every True return before the final assignment leaves
            ' the caller with Nothing.
            drPjOut = Nothing
            Dim objOutDef As Object = Nothing

            Dim args As New ArrayList({strCodArt, nCommeca, nIdRigaPj, drPjOut}) 'servono in out per poterli ritornare
            ' A custom function registered on CustomClass can replace the whole check; its output
            ' value, read as Boolean, becomes the result.
            If CLN__STD.CheckInvokeCustomFunction(Me.CustomClass, Me, MethodInfo.GetCurrentMethod, args, objOutDef) Then
                Return CBool(objOutDef)
            End If

            ' While rows are being added or an order is being saved, the check is skipped and True
            ' is returned without a project row.
            If Me.bInOnAddNewRow Then
                Return True
            End If

            If Me.bInOnAddNewRowImp Then
                Return True
            End If
            If Me.bInSalvaOrdine Then
                Return True
            End If

            ' A zero row id means no project row is linked, so there is nothing to verify.
            If nIdRigaPj = 0 Then
                Return True
            End If

            If Me.bChiamatoDaImpianto Then
                Return True 'dall'impianto sono arrivato qua senza sale e senza pepe 
            End If

            ' The data-layer check uses et_tipobf from the header and fills dttInt with the
            ' matching project rows. Its refusal is returned as is, with no message added here.
            If Not Me.oCldBoll.VerificaCommessaRigaProgetto(Me.strDittaCorrente,
                                                            NTSCInt(Me.dttET.Rows(0)("et_tipobf")),
                                                            strCodArt, nCommeca, nIdRigaPj, dttInt) Then
                Return False
            End If


            ' An empty result covers both a missing row and a row that is closed and cannot be
            ' booked. The article is mentioned in the message only when one was passed.
            If dttInt.Rows.Count = 0 Then
                MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131574551757175181,
                    $"Nel progetto collegato alla commessa {nCommeca} non è presente una riga con codice {nIdRigaPj}{IIf(String.IsNullOrWhiteSpace(strCodArt), "", $" e codice articolo {CStrSQL(strCodArt)}")}{ " oppure la riga risulta essere chiusa e non consuntivabile."}")))
                Return False
            End If

            ' Over-booking is questioned only for rows of type "C" and only when
            ' ConsentiEvasioneMultiDoc is enabled. One row with ivm_quantcons 10 against ivm_quant
            ' 10 is enough to prompt, and so is colli reaching its limit.
            If NTSCStr(dttInt.Rows(0)("xx_tipo")) = "C" Then
                If CBool(Me.oCldBoll.GetSettingBusDitt(Me.strDittaCorrente, "BSIMGSPJ", "OPZIONI", ".", "ConsentiEvasioneMultiDoc", "0", "", "0")) Then
                    If dttInt.Select("ivm_quantcons >= ivm_quant OR ivm_collicons >= ivm_colli").Length > 0 Then
                        Dim nRet As New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 133773607706202806,
                                                                                                           $"Nel progetto collegato alla commessa {nCommeca} la riga con codice {nIdRigaPj} " &
                                                                                                                             "risulta essere già consuntivata a saldo." & vbCrLf &
                                                                                                                             "Consuntivare una quantità maggiore di quella dichiarata sul progetto?"))
                        MyBase.ThrowRemoteEvent(nRet)
                        If nRet.RetValue = "NO" Then
                            Return False
                        End If
                    End If
                End If
            End If

            ' Only the first returned row is passed back, and only after every check has passed.
            drPjOut = dttInt.Rows(0)

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function BeforeColUpdate_CORPO_ec_causale(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim dttCaum As New DataTable
        Dim strSegno As String = ""
        Dim strSegnoOld As String = ""
        Try
            ' When the row causal equals the header causal outside PM mode, the dependent fields
            ' are copied from the cached header tables with no lookup. The non-short-circuit And
            ' evaluates both operands.
            If NTSCInt(e.ProposedValue) = NTSCInt(dttET.Rows(0)("et_causale")) And Me.bModPM = False Then
                e.Row("xxo_causale") = NTSCStr(dttET.Rows(0)("xx_causale"))
                e.Row("ec_causale2") = NTSCStr(dttTabucamTesta.Rows(0)("tb_causec"))
                e.Row("xxo_causec") = NTSCStr(dttTabucamTesta.Rows(0)("tb_causec"))
                e.Row("xxo_testci") = NTSCStr(dttTabucamTesta.Rows(0)("tb_testci"))
                e.Row("xxo_esist") = NTSCInt(dttTabucamTesta.Rows(0)("tb_esist"))
                e.Row("xxo_tipcaum") = dttTabucamTesta.Rows(0)("tb_tipcaum")
                e.Row("xxo_codcacadd") = NTSCStr(dttTabucamTesta.Rows(0)("tb_codcacadd"))
                e.Row("xxo_codcacalv") = NTSCStr(dttTabucamTesta.Rows(0)("tb_codcacalv"))
            Else
                strSegnoOld = NTSCStr(e.Row("xxo_causale"))
                ' Any other causal is validated against CAUM. Its description goes into
                ' xxo_causale and its record into dttCaum, which drive the copies below.
                If Me.ValCodice(e, "CAUM", "xxo_causale", oApp.Tr(Me, 128669162259062500, "Codice causale di magazzino non corretto"), "N", dttCaum) = True Then
                    If dttCaum.Rows.Count > 0 Then
                        ' In PM mode tb_testci is mapped to a sign: blank stays blank, "A" or "B"
                        ' gives "A", and "D" or "E" gives "D". Any other value leaves strFDarave
                        ' as the last mapping set it.
                        If bModPM = True Then
                            'Label per testcia nel task
                            Select Case dttCaum.Rows(0)("tb_testci").ToString
                                Case " "
                                    strFDarave = " "
                                Case "A", "B"
                                    strFDarave = "A"
                                Case "D", "E"
                                    strFDarave = "D"
                            End Select
                            strSegno = strFDarave
                            ' The sign is compared only when a task is linked. On a mismatch both
                            ' the proposed causal and the saved description are restored.
                            If NTSCInt(e.Row("ec_pmtaskid")) <> 0 Then
                                If strSegno <> NTSCStr(e.Row("xxo_darave")) Then
                                    MyBase.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129443309829580079, "Causale magazzino avente Segno Dare/avere non compatibile con quello del Task indicato nella riga corrente. Causale non ammessa.")))
                                    e.ProposedValue = e.Row("ec_causale")
                                    e.Row("xxo_causale") = strSegnoOld
                                    Return False
                                End If
                            End If
                        End If
                        e.Row("ec_causale2") = NTSCStr(dttCaum.Rows(0)("tb_causec"))
                        e.Row("xxo_causec") = NTSCStr(dttCaum.Rows(0)("tb_causec"))
                        e.Row("xxo_testci") = NTSCStr(dttCaum.Rows(0)("tb_testci"))
                        e.Row("xxo_esist") = NTSCInt(dttCaum.Rows(0)("tb_esist"))
                        e.Row("xxo_tipcaum") = dttCaum.Rows(0)("tb_tipcaum")
                        e.Row("xxo_codcacadd") = NTSCStr(dttCaum.Rows(0)("tb_codcacadd"))
                        e.Row("xxo_codcacalv") = NTSCStr(dttCaum.Rows(0)("tb_codcacalv"))
                        ' The cv reference fields are cleared unless either causal type is "V" or
                        ' "U". For example, types "C" and "C" wipe them, while "C" and "V" keep
                        ' them.
                        If NTSCStr(e.Row("xxo_tipcaum")) <> "V" And NTSCStr(e.Row("xxo_tipcaum")) <> "U" And NTSCStr(e.Row("xxo_tipcaum2")) <> "V" And NTSCStr(e.Row("xxo_tipcaum2")) <> "U" Then
                            e.Row("ec_cvtipo") = DBNull.Value
                            e.Row("ec_cvanno") = 0
                            e.Row("ec_cvserie") = DBNull.Value
                            e.Row("ec_cvnum") = 0
                            e.Row("ec_cvriga") = 0
                        End If
                    End If
                End If
            End If


            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            ' The lookup table is emptied on every exit, since it is a local scratch table.
            dttCaum.Clear()
        End Try
    End Function
    Public Overrides Function BeforeColUpdate_CORPO_ec_commeca(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim nProposte As Integer
        Dim nCorrenti As Integer
        Dim nContoPro As Integer
        Dim strMsg As String = ""
        Dim nRetVal As NTSEventArgs = Nothing
        Dim bRet As Boolean = False

        Try
            ' The base validation must pass before any project logic runs.
            bRet = MyBase.BeforeColUpdate_CORPO_ec_commeca(sender, e)

            If bRet = False Then
                Return bRet
            End If

            nProposte = NTSCInt(e.ProposedValue)
            nCorrenti = NTSCInt(e.Row("ec_commeca"))
            ' strPrevCelValue records the previous commessa only when the value actually changes.
            If Not nProposte = nCorrenti Then
                strPrevCelValue = nCorrenti.ToString
            End If

            ' Project checks apply only in IMP mode and for a non-zero commessa.
            If Me.bModIMP And NTSCInt(e.ProposedValue) <> 0 Then
                ' The customer mismatch is checked only for issued documents whose causal has a
                ' collection type.
                If IsDocumentoEmesso(Me.dttET.Rows(0)("et_tipork").ToString, False) AndAlso Me.oCldBoll.GetTipoCollImpiantisti(NTSCInt(e.Row("ec_causale"))) <> "" Then
                    nContoPro = Me.oCldBoll.ContoProgettoDaCommeca(NTSCInt(e.ProposedValue))
                    If nContoPro <> 0 Then
                        If nContoPro <> NTSCInt(Me.dttET.Rows(0)("et_conto")) Then
                            ' nSetCommecaRigaProgetto picks the reaction to a customer mismatch: 0
                            ' asks, -1 keeps the commessa, -2 silently drops it. Any other value
                            ' does nothing.
                            Select Case nSetCommecaRigaProgetto
                                Case 0
                                    nRetVal = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 128679562036873452, "Il cliente del documento non corrisponde col cliente del progetto associato alla commessa " + NTSCStr(e.ProposedValue) + "." & vbCrLf & _
                                                        "Se si risponde 'No', la commessa non sarà riportata sulla riga. Procedere?"))
                                    MyBase.ThrowRemoteEvent(nRetVal)
                                    If nRetVal.RetValue = "NO" Then
                                        e.ProposedValue = 0
                                        Return False
                                    End If
                                Case -1 'non devo settare la commessa

                                Case -2
                                    e.ProposedValue = 0
                                    Return False
                            End Select
                        End If
                    End If
                End If

                ' Clearing the commessa also clears the linked project row. A new non-zero
                ' commessa is checked against the project row already chosen, and refused if they
                ' do not match.
                If NTSCInt(e.ProposedValue) = 0 And NTSCInt(e.Row("ec_ivmid")) <> 0 Then
                    e.Row("ec_ivmid") = 0
                ElseIf NTSCInt(e.ProposedValue) <> 0 And NTSCInt(e.Row("ec_ivmid")) <> 0 Then
                    Dim drProgetto As DataRow = Nothing
                    'se è già stata selezionata una riga di progetto allora la commessa non può essere una a cui non corrisponde la riga progetto selezionata perchè i sottocentri non sono combacianti
                    If VerificaCommessaRigaProgetto(NTSCStr(e.Row("ec_codart")), NTSCInt(e.ProposedValue), NTSCInt(e.Row("ec_ivmid")), drProgetto) = False Then
                        e.ProposedValue = e.Row("ec_commeca")
                        Return False
                    End If
                End If
            End If


            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

End Class
