' Validates, saves, restores and edits one document held in dsShared, made of a header row in
' dttET and detail rows in dttEC. CheckExpireDate blocks new documents dated after the activation
' key's expiry, and blocks them in demo mode once the company has more than 500 rows.
' SalvaDocumento runs the checks, rebuilds payment instalments, stamps the update time and user,
' hands persistence to oCldBoll, and puts the stamps back if that fails. BeforeColUpdate_TESTA
' sends each header column change to a public method named after the column, found by reflection.
' Errors go through GestError and are either thrown as NTSException or raised as a remote event.
Imports SytaVan.CLN__STD
Imports SytaVan.CLDUTIL
Imports System.Data.SqlTypes
Imports System.Data.SqlDbType
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System


Partial Public Class CLEPABOLL
    Inherits CLE__BASN

#Region " CheckExpireDate"
    ''' <summary>
    ''' Returns True when the save must be blocked and False when it may go on. Only new documents
    ''' (bNew) are checked. If an error is raised as an event rather than thrown, the function ends
    ''' with no Return, so the caller gets False.
    ''' </summary>
    Public Overridable Function CheckExpireDate(ByVal strDatdoc As String) As Boolean
        Try
            Dim lNumRec As Integer = 0


            If bNew = False Then
                Return False
            End If


            ' A document dated even one day after the key's DataScad is refused.
            If NTSCDate(strDatdoc) > NTSCDate(oApp.ActKey.DataScad) Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128526534944286000, "La data del documento, che si cerca di salvare, (|" & NTSCDate(strDatdoc).ToShortDateString & "|) è succesiva alla data di scadenza della chiave di attivazione del programma (|" & NTSCDate(oApp.ActKey.DataScad).ToShortDateString & "|)." & vbCrLf & vbCrLf & "Impossibile proseguire.")))
                Return True
            End If

            If oApp.ActKey.Demo = "S" Then

                ' The count covers the current company (strDittaCorrente). The test is strictly
                ' greater than, so 500 rows still pass and 501 are blocked.
                lNumRec = oCldBoll.GetNrecTot(strDittaCorrente)

                If lNumRec > 500 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129709347416594556, "Questa è una versione dimostrativa del prodotto pertanto non consente di inserire oltre le 500 righe di documento: attualmente sono presenti |" & lNumRec & "| righe." & vbCrLf & vbCrLf & "Impossibile proseguire.")))

                    Return True
                End If

            End If

            Return False

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, ""))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "")))
        End Try
    End Function

#End Region

#Region " SalvaDocumento"
    ''' <summary>
    ''' A strState of "D" runs only TestPreCancella. Any other state runs the full header validation
    ''' first. The result is whatever oCldBoll.SalvaDocumento returns, or False when a check fails.
    ''' </summary>
    Public Overridable Function SalvaDocumento(ByVal strState As String) As Boolean
        Dim bRet As Boolean = False
        Dim strMsg As String = ""
        ' These are captured before anything is changed so that both the failure branch and the
        ' Catch can put them back. This requires dttET to have a row 0.
        Dim dtUltAggOrig As Date = NTSCDate(dttET.Rows(0).Item("et_ultagg"))
        Dim strOpNomeOrig As String = NTSCStr(dttET.Rows(0).Item("et_opnome"))

        Dim Drrw As DataRow
        Dim intTipPagaDec As Integer = 0
        Dim dtbTipPaga As New DataTable
        Dim bNoProgri As Boolean = False
        Dim strMsgWarning As String = ""
        Dim lNumScade As Integer = 0
        Dim eRetEnum As CLELBMENU.OutTestata = Nothing
        Dim decArM As Decimal = 0
        Dim decArV As Decimal = 0
        Dim decArS As Decimal = 0
        Dim decSpMe As Decimal = 0
        Dim strMsgQuest As String = ""
        Dim oEve As NTSEventArgs = Nothing

        Try

            If (CheckTimeStamp(strState) = False) Then
                Return False
            End If

            If (strState = "D") Then
                If TestPreCancella() = False Then Return False
            Else

                If OkTestata() = False Then Return False

                If CalcolaTotali(eRetEnum) = False Then Return False

                If TestPreSalva() = False Then Return False

                dsShared.AcceptChanges()

                ' Looks up the payment code in TABPAGA. If no row comes back, Rows(0) below throws
                ' and control goes to the Catch.
                oCldBoll.ValCodiceDb(NTSCInt(dttET.Rows(0).Item("et_codpaga")).ToString, strDittaCorrente, "TABPAGA", "N", "", dtbTipPaga, "", "", "")

                intTipPagaDec = NTSCInt(dtbTipPaga.Rows(0).Item("tb_decpaga"))
                dtbTipPaga.Clear()
                dsShared.AcceptChanges()

                ' Bit 1 of et_ccambiati marks due dates that were changed by hand. With a value of
                ' 3 the stored instalments are kept. With a value of 2 all five slots (type, date,
                ' amount) are cleared and CalcolaScadenzeStandard rebuilds them.
                If (NTSCInt(dttET.Rows(0).Item("et_ccambiati")) And 1) Then
                Else
                    Dim iDim As Integer
                    For iDim = 1 To 5
                        dttET.Rows(0).Item("et_tippaga_" & iDim.ToString()) = 0
                        dttET.Rows(0).Item("et_datsca_" & iDim.ToString()) = System.DBNull.Value
                        dttET.Rows(0).Item("et_impsca_" & iDim.ToString()) = 0
                    Next

                    If Not CalcolaScadenzeStandard(False) Then Return False

                End If

                ' For type "3", a non-blank second due date means the payment form produced more
                ' than one instalment.
                If dttET.Rows(0).Item("et_tipork").ToString = "3" And NTSCStr(dttET.Rows(0).Item("et_datsca_2")).Trim <> "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129709378464807388, "Nei documenti di tipo 'Avviso di parcella/notula' la forma di pagamento deve prevedere una sola rata!")))
                    Return False
                End If

                With dttET.Rows(0)
                    ' The remainder is the total less the amount paid, the discount, the
                    ' withholding and other deductions. For example, 100 - 80 - 10 - 15 - 0 = -5,
                    ' which is rejected.
                    If NTSCDec(.Item("et_totdoc")) - NTSCDec(.Item("et_pagato")) _
                       - NTSCDec(.Item("et_abbuono")) - NTSCDec(.Item("et_ritenut")) - _
                       NTSCDec(.Item("et_altriprev")) < 0 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129709384343373714, "Non è possibile salvare documenti con il valore del campo 'Rimanenza' minore di 0")))
                        Return False
                    End If
                End With

                'NELLE NOTE DI CREDITO A STORNO FATTURA abbuono e incassato DEVONO ESSERE = 0
                If (NTSCDec(dttET.Rows(0).Item("et_pagato")) <> 0 Or NTSCDec(dttET.Rows(0).Item("et_abbuono")) <> 0) _
                   And dttET.Rows(0).Item("et_tipork").ToString = "2" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129709384567950115, "Nelle note di accredito a storno fattura non è possibile indicare abbuoni e l'incassato deve essere uguale a 0")))
                    Return False
                End If

                'Verifica percentuale ritenuta in note di accredito

                If dttET.Rows(0).Item("et_tipork").ToString = "4" And NTSCDec(dttET.Rows(0).Item("et_perrite")) <> 0 Then
                    ' Only an explicit "NO" reply aborts. Any other RetValue lets the save
                    ' continue.
                    Dim oEveCeck As New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 129709386172684935, "Normalmente nelle note di accredito che non stornano direttamente " & _
                    vbCrLf & "una fattura la percentuale ritenuta dovrebbe avere valore 0. " & vbCrLf & "Proseguo?"))
                    ThrowRemoteEvent(oEveCeck)
                    If oEveCeck.RetValue = "NO" Then
                        Return False
                    End If
                End If

            End If

            ' Every detail row gets the same timestamp as the header. dttEC.AcceptChanges then
            ' returns those rows to the unchanged state.
            dttET.Rows(0).Item("et_ultagg") = Now
            dttET.Rows(0).Item("et_opnome") = oApp.User.Nome


            For Each Drrw In dttEC.Rows
                Drrw.Item("ec_ultagg") = dttET.Rows(0).Item("et_ultagg")
            Next

            dttEC.AcceptChanges()

            ' An F24 progressive is assigned only while lProgF24 is still 0. That needs et_versrt
            ' "S", a type of "1" or "5", and bit 16384 set in ModuliExtDittaDitt. The next number
            ' is read with LegNuma, written back with AggNuma and stored in et_mfprogr. Because
            ' lProgF24 is a field, a retry after a failed save reuses the same number.
            If NTSCStr(dttET.Rows(0).Item("et_versrt")) = "S" And (dttET.Rows(0).Item("et_tipork").ToString() = "1" Or dttET.Rows(0).Item("et_tipork").ToString() = "5") And (ModuliExtDittaDitt(strDittaCorrente) And 16384) <> 0 _
               And lProgF24 = 0 Then
                lProgF24 = oCldBoll.LegNuma(strDittaCorrente, "F4", " ", 0, True)
                oCldBoll.AggNuma(strDittaCorrente, "F4", " ", 0, lProgF24, True, True, "", Nothing)
                dttET.Rows(0).Item("et_mfprogr") = lProgF24
            End If

            ' strMsg receives any message from the save layer. It is shown further down whether
            ' the save succeeded or not.
            bRet = oCldBoll.SalvaDocumento(dsShared, strState, bProgrCambiato, bNuovoDaImportExport, dtInizEser, strMsg)

            If bRet Then
                bHasChangesET = False
            Else
                ' On failure the header and row stamps go back to their values from before this
                ' attempt.
                dttET.Rows(0).Item("et_ultagg") = dtUltAggOrig
                dttET.Rows(0).Item("et_opnome") = strOpNomeOrig

                For Each Drrw In dttEC.Rows
                    Drrw.Item("ec_ultagg") = dtUltAggOrig
                Next

                dttEC.AcceptChanges()
            End If

            If strMsg <> "" Then
                ' A "*N*" prefix marks a message about the document number. The prefix is stripped
                ' and CambiaNumdoc is called with the current type and number before the message
                ' is raised.
                If strMsg.Substring(0, 3) = "*N*" Then
                    strMsg = strMsg.Substring(3, strMsg.Length - 3)
                    CambiaNumdoc(dsShared, dttET.Rows(0).Item("et_tipork").ToString(), _
                                 NTSCInt(dttET.Rows(0).Item("et_numdoc")), "", 0, False)
                End If
                ThrowRemoteEvent(New NTSEventArgs("", strMsg))
            End If

            If bRet Then
                ' Only successful saves reach here. For new documents the date and account are
                ' kept in dtDataNewDoc and lContoNewDoc, and the causal code is stored as the
                ' recent setting. GeneraF24 receives lProgF24, which is still 0 when no
                ' progressive was assigned.
                If bNew Then
                    dtDataNewDoc = NTSCDate(dttET.Rows(0).Item("et_datdoc"))
                    lContoNewDoc = NTSCInt(dttET.Rows(0).Item("et_conto"))
                End If
                oCldBoll.SaveSettingBus("BSPABOLL", "RECENT", ".", "CausaleRicorrente", dsShared.Tables("TESTA").Rows(0).Item("et_codcaus").ToString(), " ", ".S.", ".N.", ".N.")

                GeneraF24(lProgF24)
            End If

            Return bRet

        Catch Err As Exception

            ' In the Catch only the header stamps are restored.
            dttET.Rows(0).Item("et_ultagg") = dtUltAggOrig
            dttET.Rows(0).Item("et_opnome") = strOpNomeOrig

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, ""))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "")))
        Finally
            eRetEnum = Nothing
        End Try
    End Function
#End Region
    
#Region " RipristinaDocumento"
    ''' <summary>
    ''' Clears the header change flag and reinitialises state through ResetVar. It returns False
    ''' only when an error is raised as an event instead of thrown.
    ''' </summary>
    Public Overridable Function RipristinaDocumento() As Boolean
        Try
            bHasChangesET = False
            ResetVar()
            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, ""))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "")))
        End Try
    End Function
#End Region

#Region " Eventi Colonne Testata"
    ''' <summary>
    ''' Does nothing while unloading or when validation is switched off. When the proposed value
    ''' equals the current one, the column name is kept in strPrevCelValue and no validation runs.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_TESTA(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        If bInUnload Then Exit Sub
        If bNonValidare Then Exit Sub
        Dim strErr As String = ""

        Try
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then strPrevCelValue = e.Column.ColumnName.ToUpper & ";" : Exit Sub
            ' CheckCellaShort runs the generic cell check first. A failure is thrown with its
            ' message and so reaches the Catch.
            If Not CheckCellaShort(e, strErr) Then Throw New NTSException(oApp.Tr(Me, 128740035534001000, strErr))
            Dim strMeth As String = "BeforeColUpdate_TESTA_" & e.Column.ColumnName.ToLower
            ' The handler name is "BeforeColUpdate_TESTA_" plus the column name in lower case, for
            ' example BeforeColUpdate_TESTA_et_datdoc. GetMethod with only a name finds public
            ' methods alone, and a column without a handler gets no extra check.
            Dim iMB As System.Reflection.MethodInfo = Me.GetType().GetMethod(strMeth)
            ' The handler's Boolean result is ignored here. A handler rejects a value by resetting
            ' e.ProposedValue, as the et_datdoc handler does.
            If Not iMB Is Nothing Then iMB.Invoke(Me, New Object() {sender, e})

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, ""))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "")))
        End Try
    End Sub

    ''' <summary>
    ''' A year that differs from et_anno only raises a warning. A new document dated on or before
    ''' dtUlap gets its old date back and the handler returns False.
    ''' </summary>
    Public Overridable Function BeforeColUpdate_TESTA_et_datdoc(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs) As Boolean
        Dim ofrmEve As NTSEventArgs = Nothing
        Dim strHistTrackChanges As String = ""
        Try
            Dim intAnno As Integer = NTSCInt(e.Row.Item("et_anno"))
            If Not intAnno = NTSCDate(e.ProposedValue).Year Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222102500000, "La data del documento non è inclusa nell'anno indicato")))
            End If
            If bNew = True And NTSCDate(e.ProposedValue) <= dtUlap Then
                e.ProposedValue = e.Row.Item("et_datdoc")
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128661944549843750, "La data del nuovo documento deve essere successiva alla data ultimo aggiornamento progressivi di magazzino.")))
                Return False
            End If

            ' At this point the string is always "CambioDtPg:S|". The event below therefore always
            ' fires, carrying "CambioDtPg:S" without the trailing "|".
            strHistTrackChanges = strHistTrackChanges & "CambioDtPg:S|"

            ' When detail rows already exist and the document is not being duplicated, the user is
            ' told that header data has changed.
            If dttEC.Rows.Count > 0 And bInDuplicadoc = False Then
                ThrowRemoteEvent(New NTSEventArgs("", strMsgCambioDatiTestata))
            End If

            If Not strHistTrackChanges = "" Then ThrowRemoteEvent(New NTSEventArgs(strHistTrackChanges.Substring(0, strHistTrackChanges.Length - 1), ""))

            ' A payment date that matched the old document date moves with it to the new date.
            If NTSCDate(dttET.Rows(0).Item("et_datapag")) = NTSCDate(dttET.Rows(0).Item("et_datdoc")) Then
                dttET.Rows(0).Item("et_datapag") = NTSCDate(e.ProposedValue).ToShortDateString
            End If

            ' Hand-set due dates are dropped. Bit 1 of et_ccambiati is cleared by subtracting 1
            ' only when it is set (3 becomes 2), and the instalments are then rebuilt.
            If bModifCastScad = True Then
                ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 129563224214521484, "ATTENZIONE: nel documento erano state forzate manualmente le date di scadenza." & vbCrLf & "Modificando la data del documento verranno ricalcolate le scadenze")))
                If NTSCInt(dttET.Rows(0).Item("et_ccambiati")) And 1 Then dttET.Rows(0).Item("et_ccambiati") = NTSCInt(dttET.Rows(0).Item("et_ccambiati")) - 1
                bModifCastScad = False
                CalcolaScadenzeStandard(False)
            End If
            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, ""))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "")))
        End Try
    End Function
#End Region


End Class
