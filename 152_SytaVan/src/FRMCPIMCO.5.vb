' Handles three toolbar actions on the grid of configurator boxes that is mirrored by a tree:
' deleting the current row, opening a lookup for the two formula columns, and turning a row into a
' question. Delete and convert both run the same sequence. First a check and the entity operation
' on oCleImco, then rebuilding the node key and its ancestor uids, then updating the tree. When
' alignment handling is enabled and Allinea reports more than one configurator, FRMCPALLI lets the
' user mark boxes. The marked rows in dsAlli2 then drive aligning the current configurator, a
' save, a tree refresh and a logged alignment of the other configurators. All of this state lives
' in oCleImco, which the dialog receives through InitEntity.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP

Partial Public Class FRMCPIMCO
    Inherits FRM__CHIL

    ''' <summary>
    ''' Grid whose focus decides whether the zoom handler does anything; its view grvImco supplies
    ''' the current row to all three handlers.
    ''' </summary>
    Public WithEvents grImco As SytaVan.NTSGrid

    ''' <summary>
    ''' Deletes the focused box, removes its tree node, and optionally propagates the deletion to
    ''' other configurators through the alignment dialog.
    ''' </summary>
    Public Overridable Sub tlbRecordCancella_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordCancella.ItemClick
        Dim strChiaveNode As String
        Dim row As DataRow = Nothing
        Dim oFRM As FRMCPALLI = Nothing
        Dim bConf As Boolean
        Dim sUid0Anc As String = "", sUid1Anc As String = "", sUid2Anc As String = ""
        Dim sUid3Anc As String = "", sUid4Anc As String = "", sUid5Anc As String = ""
        Dim iNumAltriConf As Integer = 0
        Dim bEseguiAllinea As Boolean = False
        Dim strFileLog As String = ""

        Try
            ' A new row is skipped, as is an empty grid.
            If Me.grvImco.NTSGetCurrentDataRow() Is Nothing Then Exit Sub
            If Me.grvImco.NTSGetCurrentDataRow.RowState = DataRowState.Added Then Exit Sub
            If Me.grvImco.NTSGetCurrentDataRow.RowState = DataRowState.Modified Then
                ' Pending edits on the row are discarded through Ripristina, using the current
                ' position and filter, rather than saved before deleting. The new-question handler
                ' saves them instead.
                Call oCleImco.Ripristina(dcImco.Position, dcImco.Filter)
            End If

            If oCleImco.TestPreCancella(Me.grvImco.NTSGetCurrentDataRow()) Then
                ' MyDeleteRigaCorrente receives ca_casid and fills row. All later reads use row,
                ' not the grid, because the grid row no longer holds the deleted record.
                If MyDeleteRigaCorrente(NTSCInt(Me.grvImco.NTSGetCurrentDataRow.Item("ca_casid")), row) Then
                    If Not oCleImco.Cancella(row) Then Exit Sub

                    ' The node key combines the six uid columns with ca_casid and must match the
                    ' key used when the node was added to the tree.
                    strChiaveNode = oCleImco.RicostruisciChiave(NTSCInt(row.Item("ca_uid0")), NTSCInt(row.Item("ca_uid1")), NTSCInt(row.Item("ca_uid2")), NTSCInt(row.Item("ca_uid3")), NTSCInt(row.Item("ca_uid4")), NTSCInt(row.Item("ca_uid5")), NTSCInt(row.Item("ca_casid")))

                    ' Fills the six ancestor uid strings from the level and uids. CancellaNodo
                    ' needs them to locate the node's parents.
                    oCleImco.TrovaChiaveAntenati(NTSCInt(row.Item("ca_livello")), NTSCInt(row.Item("ca_uid0")), NTSCInt(row.Item("ca_uid1")), NTSCInt(row.Item("ca_uid2")), NTSCInt(row.Item("ca_uid3")), NTSCInt(row.Item("ca_uid4")), NTSCInt(row.Item("ca_uid5")), strChiaveNode, sUid0Anc, sUid1Anc, sUid2Anc, sUid3Anc, sUid4Anc, sUid5Anc)
                    CancellaNodo(strChiaveNode, NTSCInt(row.Item("ca_livello")), sUid0Anc, sUid1Anc, sUid2Anc, sUid3Anc, sUid4Anc, sUid5Anc)

                    ' Alignment runs only when enabled. Otherwise the handler ends once the tree
                    ' node is gone.
                    If oCleImco.bAbilitaGestioneAllineamenti Then
                        ' Operation code 3 marks a deletion (the question handler passes 2).
                        ' Allinea fills iNumAltriConf, and a False result stops the handler after
                        ' the local delete has already happened.
                        If Not oCleImco.Allinea(iNumAltriConf, 3, NTSCStr(row.Item("ca_codcas")), NTSCStr(row.Item("ca_codcascorr")), NTSCStr(row.Item("ca_descase")), NTSCStr(row.Item("ca_summary")), NTSCStr(row.Item("ca_livello")), NTSCStr(row.Item("ca_codcas")), NTSCStr(row.Item("ca_codcascorr"))) Then Exit Sub

                        ' With iNumAltriConf at 0 or 1, no dialog opens. With 2 or more, the user
                        ' chooses which boxes to delete elsewhere.
                        If iNumAltriConf > 1 Then
                            ' Operation and prompt are set before the dialog is built, because
                            ' FRMCPALLI reads them from the entity passed to InitEntity.
                            oCleImco.nAlliOperaz = 3
                            oCleImco.strAlliTesto = "INDICARE LE CASELLE DA CANCELLARE"
                            oFRM = NTSNewFormModal("FRMCPALLI")
                            oFRM.Init(oMenu, New CLE__CLDP, DittaCorrente, Nothing)
                            oFRM.InitEntity(oCleImco)
                            oFRM.ShowDialog()
                            ' Only rows the dialog left with ca_default = 'S' count as chosen.
                            ' With none chosen, nothing further is aligned.
                            If oCleImco.dsAlli2.Tables("CASELLX").Select("ca_default = 'S'").Length > 0 Then
                                ' Aligns the current configurator and fills bConf, bEseguiAllinea
                                ' and strFileLog, which drive the refresh, the log and the notepad
                                ' step below.
                                If Not oCleImco.AllineaConfAttuale(False, bConf, bEseguiAllinea, strFileLog) Then Exit Sub

                                ' Save failure shows a message and stops before any other
                                ' configurator is touched.
                                If Not Me.FileAggiorna(True, False) Then
                                    oApp.MsgBoxInfo(oApp.Tr(Me, 129979803428510160, "Gli allineamenti richiesti non sono stati effettuati."))
                                    Exit Sub
                                End If

                                If bConf Then
                                    ' The tree is rebuilt around the selected node only when the
                                    ' current configurator was changed.
                                    RefreshTreeview(oCleImco.SelNode.Name)
                                End If

                                ' The log must be opened before AllineaAltriConf runs. strFileLog
                                ' from the current-configurator step is appended after it, and
                                ' LogStop closes the log whatever AllineaAltriConf returned.
                                oCleImco.LogStart("Bscpalli", "--------------------------------------------------------------------" & vbCrLf & "Gestione Allineamenti tra Configuratori di Prodotto" & vbCrLf & "--------------------------------------------------------------------")
                                If Not oCleImco.AllineaAltriConf(False, bEseguiAllinea, strFileLog) Then
                                    'Messaggio di errore impostato in funzione AllineaAltriConf
                                End If
                                If strFileLog <> "" Then oCleImco.LogWrite(strFileLog, False)

                                oCleImco.LogStop()

                                If bEseguiAllinea Then
                                    ' The log is shown to the user only when an alignment was
                                    ' actually carried out.
                                    NTSProcessStart("notepad", oCleImco.LogFileName)
                                End If
                            End If
                        End If
                    End If
                End If

            End If

        Catch ex As Exception
            ' Any exception is passed to GestError with the application's error settings instead
            ' of leaving the handler.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Disposes the alignment dialog on every exit path, including the early Exit Sub
            ' statements inside the Try.
            If oFRM IsNot Nothing Then oFRM.Dispose()
            oFRM = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Only when the grid has focus: ca_fvalcas and ca_fprezzo open the ZOOMPROCEDCONFIG lookup,
    ''' and every other column uses the standard zoom.
    ''' </summary>
    Public Overridable Sub tlbRecordZoom_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRecordZoom.ItemClick
        Dim oPat As New CLE__PATB
        Try
            If Me.grImco.Focused Then
                If Me.grvImco.FocusedColumn.Name.ToLower = "ca_fvalcas" Then
                    Call Me.SetFastZoom(CLN__STD.NTSCStr(Me.grvImco.EditingValue), oPat)
                    ' Section "4" with type "F" is used for ca_fvalcas. The ca_fprezzo branch
                    ' below uses "D" with "E" and is otherwise identical.
                    oPat.strTipoSezione = "4"
                    oPat.strTipo = "F"
                    ' The strCodart prefix "NUOVO:" or "APRI: " follows bSe2pNuovo. The
                    ' configurator code comes from strSe2pCodconf.
                    If oCleImco.bSe2pNuovo Then
                        oPat.strCodart = "NUOVO:"
                    Else
                        oPat.strCodart = "APRI: "
                    End If
                    oPat.strCodPdc = oCleImco.strSe2pCodconf
                    ' strIn is seeded with the value being edited. ZoomStrIn may replace it, and
                    ' the cell is written back only if the returned text differs.
                    NTSZOOM.strIn = NTSCStr(Me.grvImco.EditingValue)
                    Call NTSZOOM.ZoomStrIn("ZOOMPROCEDCONFIG", Me.DittaCorrente, oPat)
                    If NTSZOOM.strIn <> NTSCStr(Me.grvImco.EditingValue) Then
                        Me.grvImco.SetFocusedRowCellValue(Me.ca_fvalcas, NTSZOOM.strIn)
                    End If
                ElseIf Me.grvImco.FocusedColumn.Name.ToLower = "ca_fprezzo" Then
                    Call Me.SetFastZoom(CLN__STD.NTSCStr(Me.grvImco.EditingValue), oPat)
                    oPat.strTipoSezione = "D"
                    oPat.strTipo = "E"
                    If oCleImco.bSe2pNuovo Then
                        oPat.strCodart = "NUOVO:"
                    Else
                        oPat.strCodart = "APRI: "
                    End If
                    oPat.strCodPdc = oCleImco.strSe2pCodconf
                    NTSZOOM.strIn = NTSCStr(Me.grvImco.EditingValue)
                    Call NTSZOOM.ZoomStrIn("ZOOMPROCEDCONFIG", Me.DittaCorrente, oPat)
                    If NTSZOOM.strIn <> NTSCStr(Me.grvImco.EditingValue) Then
                        Me.grvImco.SetFocusedRowCellValue(Me.ca_fprezzo, NTSZOOM.strIn)
                    End If
                Else
                    Call NTSCallStandardZoom()
                End If
            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Turns a plain box into a question, marks its tree node, and optionally aligns other
    ''' configurators with operation code 2.
    ''' </summary>
    Public Overridable Sub tlbNuovaDomanda_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovaDomanda.ItemClick
        Dim strChiaveAll As String
        Dim strDescFoglia, strDescRamoAper As String
        Dim iNumAltriConf As Integer = 0
        Dim sUid0Figlio As String = "", sUid1Figlio As String = "", sUid2Figlio As String = ""
        Dim sUid3Figlio As String = "", sUid4Figlio As String = "", sUid5Figlio As String = ""
        Dim oFRM As FRMCPALLI = Nothing
        Dim bEseguiAllinea As Boolean = False
        Dim strFileLog As String = ""

        Dim bConf As Boolean

        Try
            If Me.grvImco.NTSGetCurrentDataRow() Is Nothing Then Exit Sub
            ' New rows are skipped. A modified row must be saved first, and a failed save stops
            ' the conversion.
            If Me.grvImco.NTSGetCurrentDataRow.RowState = DataRowState.Added Then Exit Sub
            If Me.grvImco.NTSGetCurrentDataRow.RowState = DataRowState.Modified Then
                If Not Me.Salva() Then Exit Sub
            End If

            ' Allowed only for ca_summary "N" below level 5. For example, summary "S" at level "5"
            ' shows both messages in the Else branch, while "N" at level "5" shows only the
            ' last-level one.
            If NTSCStr(Me.grvImco.NTSGetCurrentDataRow.Item("ca_summary")) = "N" And NTSCStr(Me.grvImco.NTSGetCurrentDataRow.Item("ca_livello")) <> "5" Then
                If Not oCleImco.NuovaDomanda(Me.grvImco.NTSGetCurrentDataRow()) Then Exit Sub

                ' The grid row still exists here, so key and ancestor uids are read directly from
                ' it, unlike the delete handler.
                strChiaveAll = oCleImco.RicostruisciChiave(NTSCInt(Me.grvImco.NTSGetCurrentDataRow.Item("ca_uid0")), NTSCInt(Me.grvImco.NTSGetCurrentDataRow.Item("ca_uid1")), NTSCInt(Me.grvImco.NTSGetCurrentDataRow.Item("ca_uid2")), NTSCInt(Me.grvImco.NTSGetCurrentDataRow.Item("ca_uid3")), NTSCInt(Me.grvImco.NTSGetCurrentDataRow.Item("ca_uid4")), NTSCInt(Me.grvImco.NTSGetCurrentDataRow.Item("ca_uid5")), NTSCInt(Me.grvImco.NTSGetCurrentDataRow.Item("ca_casid")))

                oCleImco.TrovaChiaveAntenati(NTSCInt(Me.grvImco.NTSGetCurrentDataRow.Item("ca_livello")), NTSCInt(Me.grvImco.NTSGetCurrentDataRow.Item("ca_uid0")), NTSCInt(Me.grvImco.NTSGetCurrentDataRow.Item("ca_uid1")), NTSCInt(Me.grvImco.NTSGetCurrentDataRow.Item("ca_uid2")), NTSCInt(Me.grvImco.NTSGetCurrentDataRow.Item("ca_uid3")), NTSCInt(Me.grvImco.NTSGetCurrentDataRow.Item("ca_uid4")), NTSCInt(Me.grvImco.NTSGetCurrentDataRow.Item("ca_uid5")), strChiaveAll, sUid0Figlio, sUid1Figlio, sUid2Figlio, sUid3Figlio, sUid4Figlio, sUid5Figlio)

                ' Both labels depend on ca_summary as read after NuovaDomanda: "S" gives "Ramo
                ' Chiuso" and "Ramo Aperto", and anything else gives "Foglia" for both.
                strDescFoglia = NTSCStr(IIf(NTSCStr(Me.grvImco.NTSGetCurrentDataRow.Item("ca_summary")) = "S", "Ramo Chiuso", "Foglia"))
                strDescRamoAper = NTSCStr(IIf(NTSCStr(Me.grvImco.NTSGetCurrentDataRow.Item("ca_summary")) = "S", "Ramo Aperto", "Foglia"))
                'Nodo Blu
                ModificaNodo(strChiaveAll, False, "", True, strDescFoglia, strDescRamoAper, False, NTSCInt(Me.grvImco.NTSGetCurrentDataRow.Item("ca_livello")), sUid0Figlio, sUid1Figlio, sUid2Figlio, sUid3Figlio, sUid4Figlio, sUid5Figlio)
                ' Same alignment flow as deletion. Allinea failing stops here, after the local
                ' conversion and node update have already happened.
                If oCleImco.bAbilitaGestioneAllineamenti Then
                    If Not oCleImco.Allinea(iNumAltriConf, 2, NTSCStr(Me.grvImco.NTSGetCurrentDataRow.Item("ca_codcas")), NTSCStr(Me.grvImco.NTSGetCurrentDataRow.Item("ca_codcascorr")), NTSCStr(Me.grvImco.NTSGetCurrentDataRow.Item("ca_descase")), NTSCStr(Me.grvImco.NTSGetCurrentDataRow.Item("ca_summary")), NTSCStr(Me.grvImco.NTSGetCurrentDataRow.Item("ca_livello")), NTSCStr(Me.grvImco.NTSGetCurrentDataRow.Item("ca_codcas")), NTSCStr(Me.grvImco.NTSGetCurrentDataRow.Item("ca_codcascorr"))) Then Exit Sub
                    ' A dialog opens only when iNumAltriConf is 2 or more.
                    If iNumAltriConf > 1 Then
                        'Aprida fare allineamento e poi aggiornamento degli allineamenti configuratori
                        oCleImco.nAlliOperaz = 2
                        oCleImco.strAlliTesto = "INDICARE LE CASELLE DA AGGIORNARE:"
                        oFRM = NTSNewFormModal("FRMCPALLI")
                        oFRM.Init(oMenu, New CLE__CLDP, DittaCorrente, Nothing)
                        oFRM.InitEntity(oCleImco)
                        oFRM.ShowDialog()
                        If oCleImco.dsAlli2.Tables("CASELLX").Select("ca_default = 'S'").Length > 0 Then
                            'nella form di allinemento è stato fatto almeno un allineamento a cascata, ................
                            'quindi devo handlizzare l'evento che c'è sulla basecpalli i_cas_summary
                            oCleImco.bChanged_ca_posiz = False
                            oCleImco.bChanged_ca_grupr = False
                            ' Among the bChanged_ flags only the summary one is raised, with
                            ' strSum set to "S". Every other flag is cleared, so only a change of
                            ' ca_summary is flagged when AllineaConfAttuale runs.
                            oCleImco.bChanged_ca_summary = True
                            oCleImco.strSum = "S"

                            oCleImco.bChanged_ca_codcas = False
                            oCleImco.bChanged_ca_descase = False
                            oCleImco.bChanged_ca_desridot = False
                            oCleImco.bChanged_ca_quotaz = False
                            oCleImco.bChanged_ca_indtesto = False
                            oCleImco.bChanged_ca_indnum = False
                            oCleImco.bChanged_ca_default = False
                            oCleImco.bChanged_ca_mispred = False
                            oCleImco.bChanged_ca_dtinval = False
                            oCleImco.bChanged_ca_dtfival = False
                            oCleImco.bChanged_ca_note = False
                            oCleImco.bChanged_ca_codcascorr = False
                            oCleImco.bChanged_ca_fvalcas = False
                            oCleImco.bChanged_ca_insobbcas = False
                            oCleImco.bChanged_ca_casobbcas = False
                            oCleImco.bChanged_ca_conssel = False
                            oCleImco.bChanged_ca_consmis = False
                            oCleImco.bChanged_ca_fprezzo = False

                            If Not oCleImco.AllineaConfAttuale(False, bConf, bEseguiAllinea, strFileLog) Then Exit Sub
                            ' A failed save reports the same message as in deletion and leaves the
                            ' other configurators untouched.
                            If Not Me.FileAggiorna(True, False) Then
                                oApp.MsgBoxInfo(oApp.Tr(Me, 129979803476821947, "Gli allineamenti richiesti non sono stati effettuati."))
                                Exit Sub
                            End If
                            If bConf Then
                                RefreshTreeview(oCleImco.SelNode.Name)
                            End If

                            ' Log order matches deletion: open, align the other configurators,
                            ' append the current-configurator log, then close.
                            oCleImco.LogStart("Bscpalli", "--------------------------------------------------------------------" & vbCrLf & "Gestione Allineamenti tra Configuratori di Prodotto" & vbCrLf & "--------------------------------------------------------------------")
                            If Not oCleImco.AllineaAltriConf(False, bEseguiAllinea, strFileLog) Then
                                'Messaggio di errore impostato in funzione AllineaAltriConf
                            End If
                            If strFileLog <> "" Then oCleImco.LogWrite(strFileLog, False)

                            oCleImco.LogStop()

                            If bEseguiAllinea Then
                                ' The log file is opened in notepad only when an alignment was
                                ' carried out.
                                NTSProcessStart("notepad", oCleImco.LogFileName)
                            End If
                        End If
                    End If

                End If
            Else
                If NTSCStr(Me.grvImco.NTSGetCurrentDataRow.Item("ca_summary")) = "S" Then
                    'Messaggio
                    oApp.MsgBoxInfo(oApp.Tr(Me, 129972761297755123, "La casella selezionata è già una domanda."))
                End If
                If NTSCStr(Me.grvImco.NTSGetCurrentDataRow.Item("ca_livello")) = "5" Then
                    'Messaggio
                    oApp.MsgBoxInfo(oApp.Tr(Me, 129972762167365903, "La casella selezionata è di ultimo livello," & vbNewLine & _
                                    "Non è pertanto possibile trasformarla in domanda."))
                End If
            End If

        Catch ex As Exception
            ' Exceptions go to GestError with the application's error-log settings.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Disposes the dialog, if one was created, on every exit path.
            If oFRM IsNot Nothing Then oFRM.Dispose()
            oFRM = Nothing
        End Try
    End Sub

End Class
