' Saves the current record, opens a modal configurator dialog that edits the shared oCleImco
' entity, and then, if alignment handling is enabled and the dialog was not cancelled, pushes a
' changed code or mandatory type to the boxes the user picks and on to other configurators,
' logging the run. The second routine marks grid rows whose validity window does not include today
' with a light grey back colour. It does this without leaving the row or the entity looking
' edited. Both routines report exceptions through GestError instead of rethrowing them.
#Region "Imports"

Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLE__APP
Imports SytaVan.NTSCalc
Imports SytaVan.NTSStrings
Imports SytaVan.CLE__CLDP
#End Region

Partial Public Class FRMCPIMCO
    Inherits FRM__CHIL

#Region "DatiConfiguratore"

    Public Overridable Sub DatiConfiguratore()

        Dim bDacoAggZoomStru As Boolean

        Dim nrow As Integer
        ' Passed to Allinea; only a value above 1 afterwards leads to the box selection dialog.
        nrow = 0

        Dim frmDaco As FRMCPDACO = Nothing
        Dim frmAlli As FRMCPALLI = Nothing

        Dim bErr As Boolean = False

        Dim strLogDett As String = ""

        Try

            ' The configurator must work on saved data, so a failed save ends the routine before
            ' any dialog opens.
            If Not Salva() Then Exit Sub


            ' These snapshots are taken before the dialog so that the later comparisons can tell
            ' whether the code, the type or both were changed in it.
            oCleImco.strOldValue_ca_codcas = oCleImco.strSe2pCodins          'valore originale pima delle elaborazioni
            oCleImco.strOldValue_ca_insobbcas = oCleImco.strSe2pTipins         'valore originale pima delle elaborazioni


            'carico il funzionale
            frmDaco = NTSNewFormModal("FRMCPDACO")
            ' Init comes before InitEntity, and the dialog receives the shared oCleImco, so its
            ' edits land directly in the entity that is checked below.
            frmDaco.Init(oMenu, New CLE__CLDP, DittaCorrente, Nothing)
            frmDaco.InitEntity(oMenu, oCleImco)
            frmDaco.ShowDialog()


            If oCleImco.bAbilitaGestioneAllineamenti Then

                If Not oCleImco.bDacoAnnullato Then

                    ' Either change is enough: for example, an unchanged code with a new type
                    ' still proceeds, and only the type flag is set further down.
                    If (oCleImco.strSe2pCodins <> oCleImco.strOldValue_ca_codcas) Or (oCleImco.strSe2pTipins <> oCleImco.strOldValue_ca_insobbcas) Then


                        ' A false result from Allinea ends the routine without a message and
                        ' without saving.
                        If Not oCleImco.Allinea(nrow, 2, oCleImco.strSe2pCodins, "", " ", "S", "-1", oCleImco.strOldValue_ca_codcas, "") Then Exit Sub

                        If nrow > 1 Then
                            oCleImco.nAlliOperaz = 2
                            oCleImco.strAlliTesto = "INDICARE LE CASELLE DA AGGIORNARE:"
                            'carico il funzionale
                            frmAlli = NTSNewFormModal("FRMCPALLI")
                            frmAlli.Init(oMenu, New CLE__CLDP, DittaCorrente, Nothing)
                            frmAlli.InitEntity(oCleImco)
                            frmAlli.ShowDialog()

                            ' Saving happens only if at least one CASELLX row came back marked
                            ' ca_default = 'S' from the selection dialog; otherwise nothing is
                            ' updated.
                            If oCleImco.dsAlli2.Tables("CASELLX").Select("ca_default = 'S'").Length > 0 Then 'allineamento descrizione terminato
                                'metto a false i flag di cambiamento su tutti i campi di testata
                                'e metto a true solo quelli interessati
                                oCleImco.bChanged_ca_posiz = False
                                oCleImco.bChanged_ca_grupr = False
                                oCleImco.bChanged_ca_summary = False

                                If oCleImco.strSe2pCodins <> oCleImco.strOldValue_ca_codcas Then
                                    ' The new code is copied into strCodCas so the update writes
                                    ' it, while the flag limits the write to this field.
                                    oCleImco.bChanged_ca_codcas = True
                                    oCleImco.strCodCas = oCleImco.strSe2pCodins
                                Else
                                    oCleImco.bChanged_ca_codcas = False
                                End If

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

                                If oCleImco.strSe2pTipins <> oCleImco.strOldValue_ca_insobbcas Then
                                    oCleImco.bChanged_ca_insobbcas = True
                                    oCleImco.strInsobb = oCleImco.strSe2pTipins
                                Else
                                    oCleImco.bChanged_ca_insobbcas = False
                                End If

                                oCleImco.bChanged_ca_casobbcas = False      'mai allineato
                                oCleImco.bChanged_ca_conssel = False        'mai allineato
                                oCleImco.bChanged_ca_consmis = False        'mai allineato
                                oCleImco.bChanged_ca_fprezzo = False        'mai allineato


                                ' A failed update shows a message and stops before the
                                ' cross-configurator alignment, so no log is started.
                                If Not FileAggiorna(True, False) Then
                                    oApp.MsgBoxInfo(oApp.Tr(Me, 129979803707960703, "Gli allineamenti richiesti non sono stati effettuati."))
                                    Exit Sub
                                End If

                                If bDacoAggZoomStru Then RefreshTreeview(oCleImco.SelNode.Name)


                                'ALLINEAMENTI SU ALTRI CONFIGURATORI
                                oCleImco.LogStart("Bscpalli", "--------------------------------------------------------------------" & vbCrLf &
                                                            "Gestione Allineamenti tra Configuratori di Prodotto" & vbCrLf &
                                                            "--------------------------------------------------------------------")


                                ' The outcome is taken from bErr and strLogDett afterwards, not
                                ' from the return value.
                                If Not oCleImco.AllineaAltriConf(False, bErr, strLogDett) Then
                                End If

                                If strLogDett <> "" Then oCleImco.LogWrite(strLogDett, False)
                                ' LogStop closes the run opened by LogStart, after any detail text
                                ' has been written.
                                oCleImco.LogStop()

                                ' The log file is opened in Notepad only when errors were
                                ' reported, so the user can read them.
                                If bErr Then NTSProcessStart("notepad", oCleImco.LogFileName)

                            End If

                        End If

                    End If

                End If

            End If

        Catch objExc As Exception

            Dim strErrore As String

            ' Exceptions are reported and swallowed, so the caller sees a normal return.
            strErrore = GestError(objExc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally

            ' The Finally block disposes whichever dialogs were created, also after an early Exit
            ' Sub or an exception.
            If Not frmDaco Is Nothing Then frmDaco.Dispose()
            frmDaco = Nothing

            If Not frmAlli Is Nothing Then frmAlli.Dispose()
            frmAlli = Nothing

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Returns True for a null row or after colouring; after an exception it keeps the default
    ''' False.
    ''' </summary>
    Public Overridable Function AssegnaColoriGriglia(ByRef dtrT As System.Data.DataRow) As Boolean

        Dim eRigaStatus As DataRowState
        Dim bHasChanges As Boolean

        Try

            If dtrT Is Nothing Then
                AssegnaColoriGriglia = True
                Exit Function
            End If

            eRigaStatus = dtrT.RowState
            ' The entity's change flag is saved here and restored at the end, so that writing the
            ' colour column does not count as a user edit.
            bHasChanges = oCleImco.bHasChanges

            ' The column is added to the table on first use, and -1 marks a row with no special
            ' colour.
            If Not dtrT.Table.Columns.Contains("backcolor_row") Then dtrT.Table.Columns.Add("backcolor_row", GetType(Integer))
            dtrT("backcolor_row") = -1

            ' For example, a start date of tomorrow or an end date of yesterday turns the row
            ' grey, while a window that contains today leaves it at -1.
            If NTSCDate(dtrT("ca_dtinval")) > NTSCDate(Now.Date) Or
               NTSCDate(dtrT("ca_dtfival")) < NTSCDate(Now.Date) Then
                dtrT("backcolor_row") = Color.LightGray.ToArgb()
            End If

            ' Only rows that were Unchanged get AcceptChanges, so added or modified rows keep
            ' their pending state while the colour write leaves no trace.
            If eRigaStatus = DataRowState.Unchanged Then dtrT.AcceptChanges()

            oCleImco.bHasChanges = bHasChanges


            AssegnaColoriGriglia = True

        Catch objExc As Exception

            Dim strErrore As String

            strErrore = GestError(objExc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function


End Class
