' Edits rows of the ARTDEFX table held in dsGsay, shown through the dcGsay data collector, while
' oCleGsay opens, adds, restores and writes the data. On load the form opens the data, binds each
' control to its column and moves to the first row, or starts a new row when the table is empty.
' Toolbar commands for new, search and the four moves all call Salva first, and they go ahead only
' when Salva returns True. Salva asks the user to confirm, saves on Yes and restores the row on
' No. The key field edAdx_codart can only be typed into for a new row, and deleting or restoring
' the last remaining row unbinds the controls, starts a new row and binds them again.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR
Imports SytaVan.CLE__CLDP
Imports DevExpress.XtraBars
Imports SytaVan.NTSStringhe.CFG__XXXX
Partial Public Class FRMMGGSAY_F
    Inherits FRM__CHIL


#Region " ROUTINE DI CARICAMENTO DELLA FORM"
    '-------------------------------------------------------------------------------
    Public Overridable Sub Bindcontrols()
        '------------------------------------
        Try

            'Tolgo i binding dal form
            NTSFormClearDataBinding(Me)

            'Collego i campi a video con quelli del dataset
            edAdx_codart.NTSDbField = "artdefx.adx_codart"
            ' The label shows xx_codart beside the article code, and Salva reads its text to name
            ' the article in its warnings.
            lbXx_codart.NTSDbField = "artdefx.xx_codart"

            ' Each NTSDbField names a table.column pair that NTSFormAddDataBinding reads at the
            ' end of this sub, so a control not assigned here stays unbound.
            edAdx_esist.NTSDbField = "artdefx.adx_esist"
            edAdx_valesi.NTSDbField = "artdefx.adx_valesi"
            edAdx_giaini.NTSDbField = "artdefx.adx_giaini"
            edAdx_vgiaini.NTSDbField = "artdefx.adx_vgiaini"
            edAdx_qtalif.NTSDbField = "artdefx.adx_qtalif"
            edAdx_vqtalif.NTSDbField = "artdefx.adx_vqtalif"
            edAdx_ultcos.NTSDbField = "artdefx.adx_ultcos"
            edAdx_peucos.NTSDbField = "artdefx.adx_peucos"
            edAdx_ultpre.NTSDbField = "artdefx.adx_ultpre"
            edAdx_dtulcar.NTSDbField = "artdefx.adx_dtulcar"
            edAdx_dtulsca.NTSDbField = "artdefx.adx_dtulsca"

            ' This second group pairs each column above with one that has an l after adx_, and it
            ' goes through the same binding call.
            edAdx_lesist.NTSDbField = "artdefx.adx_lesist"
            edAdx_lvalesi.NTSDbField = "artdefx.adx_lvalesi"
            edAdx_lgiaini.NTSDbField = "artdefx.adx_lgiaini"
            edAdx_lvgiaini.NTSDbField = "artdefx.adx_lvgiaini"
            edAdx_lqtalif.NTSDbField = "artdefx.adx_lqtalif"
            edAdx_lvqtalif.NTSDbField = "artdefx.adx_lvqtalif"
            edAdx_lultcos.NTSDbField = "artdefx.adx_lultcos"
            edAdx_lpeucos.NTSDbField = "artdefx.adx_lpeucos"
            edAdx_lprezzo.NTSDbField = "artdefx.adx_lprezzo"
            edAdx_ldtulcar.NTSDbField = "artdefx.adx_ldtulcar"
            edAdx_ldtulsca.NTSDbField = "artdefx.adx_ldtulsca"

            'Metto i binding appena assegnati
            NTSFormAddDataBinding(dcGsay, Me)

        Catch ex As Exception
            ' Exceptions are passed to GestError with the form and oApp's error settings, the same
            ' pattern used by the other handlers in this form.
            Dim Stack As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    Public Overridable Sub FRMMGGSAX_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles MyBase.Load
        '----------------------------------------------------------------------------------------
        Try

            'Inizializzo i controlli
            InitControls()

            'Carico la form (attivo gli adapter)
            If Not oCleGsay.Apri(DittaCorrente, dsGsay) Then Close()

            'Inserisco il binding tra datacolector e dataset
            dcGsay.DataSource = dsGsay.Tables("ARTDEFX")
            ' Marks every row that Apri loaded as Unchanged, so the row states start clean and
            ' only edits made after this point count as changes.
            dsGsay.AcceptChanges()

            'Associo i controlli ai dati
            Bindcontrols()

            'Imposto eventuali Codecor e Editecor sui controlli
            GctlSetRoules()

            'Disattivo il campo chiave se ci sono dati
            If dsGsay.Tables("ARTDEFX").Rows.Count > 0 Then
                ' A stored row keeps its code locked, and only tlbNuovo and the delete and restore
                ' paths enable the key field again.
                edAdx_codart.Enabled = False
            End If

            'Richiamo il comando "Nuovo"
            If dsGsay.Tables("ARTDEFX").Rows.Count = 0 Then
                ' Calls the New handler directly, so the form opens on a fresh row waiting for an
                ' article code; that handler runs Salva before it adds the row.
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If

            'Applico le modifiche al dataset al datacolector
            dcGsay.ResetBindings(False)
            ' When the table was empty, this lands on the row just added, because it is the only
            ' one in the list.
            dcGsay.MoveFirst()

        Catch ex As Exception
            Dim Stack As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

    '-------------------------------------------------------------------------------
    Public Overridable Sub FRMMGGSAX_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
    Handles Me.FormClosing
        '--------------------------------------------------------------------------------------------------------------------------
        Try

            'Salvo gli eventuali cambiamenti prima di uscire
            If Not Salva() Then e.Cancel = True : Return

        Catch ex As Exception
            ' If an exception escapes here, e.Cancel is left unset and the form goes on closing.
            Dim Stack As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#Region " ROUTINE DI CHIUSURA DELLA FORM"
    '-------------------------------------------------------------------------------
    Public Overridable Sub FRMMGGSAX_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) _
    Handles Me.FormClosed
        '--------------------------------------------------------------------------------------------------------------------------
        Try


            'Tolgo il binding dei dati
            dcGsay.Dispose()
            ' The collector is disposed before the dataset it reads from.
            dsGsay.Dispose()

        Catch
        End Try
    End Sub
#End Region

#Region " COMANDI PER IL ToolBar"
    '-------------------------------------------------------------------------------
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbNuovo.ItemClick
        '----------------------------------------------------------------------------------
        Try

            'Salvo gli eventuali cambiamenti del record
            If Not Salva() Then Return

            'Eseguo il comando
            oCleGsay.Nuovo()

            'Vado all'ultima riga della lista
            dcGsay.MoveLast()

            'Attivo il campo chiave
            edAdx_codart.Enabled = True
            ' Focus goes to the code so the user can type the key of the new row right away.
            edAdx_codart.Focus()

            'Imposto eventuali Defaultvalue sui controlli
            GctlApplicaDefaultValue(False)

        Catch ex As Exception
            Dim Stack As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    Public Overridable Sub tlbApri_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbApri.ItemClick
        '----------------------------------------------------------------------------------
        Dim nIndexTrovato As Integer = 0
        ' clePatb carries the parameters for the article zoom, and SetFastZoom prepares it from
        ' the current code text.
        Dim clePatb As New CLE__PATB
        Try

            'Salvo gli eventuali cambiamenti del record
            If Not Salva() Then Return

            'Eseguo la ricerca
            SetFastZoom(edAdx_codart.Text, clePatb)

            ' strIn is cleared before the zoom so that an empty strIn afterwards means the user
            ' left without choosing, which is what the next test checks. nMagaz 0 and nListino 1
            ' are passed to ZOOMARTICO as they stand.
            NTSZOOM.strIn = ""
            clePatb.nMagaz = 0
            clePatb.nListino = 1
            NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, clePatb)

            'Se ho premuto Esc esco senza fare niente
            If NTSZOOM.strIn.ToString = "" Then Return

            'Posso entrare se 'non' ho premuto su "Annulla"
            If NTSZOOM.strIn <> edAdx_codart.Text Then

                'Controllo se è presente il record
                If dsGsay.Tables("ARTDEFX").Select("adx_codart = " & CStrSQL(NTSZOOM.strIn.ToString)).Length = 0 Then
                    ' A chosen code must exist among the loaded rows, and CStrSQL quotes it for
                    ' the Select filter expression. Choosing the code already shown skips this
                    ' block, so the position stays where it is.
                    oApp.MsgBoxErr(oApp.Tr(Me, 128565222686775424, "Codice articolo inesistente"))
                    Return
                End If

                ' Select searches the whole table, while this loop walks dcGsay's list and stops
                ' at the first matching adx_codart. A row that is in the table but not in the list
                ' therefore leaves the position unchanged.
                For nIndexTrovato = 0 To dcGsay.List.Count - 1
                    If DirectCast(dcGsay.Item(nIndexTrovato), System.Data.DataRowView)("adx_codart").ToString = NTSZOOM.strIn.ToString Then
                        dcGsay.Position = nIndexTrovato
                        Exit For
                    End If
                Next

            End If

        Catch ex As Exception
            Dim Stack As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbSalva.ItemClick
        '----------------------------------------------------------------------------------
        Try

            'Salvo gli eventuali cambiamenti del record
            Salva()

        Catch ex As Exception
            ' The Boolean returned by Salva does not matter here, because no move follows the
            ' save.
            Dim Stack As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbCancella.ItemClick
        '--------------------------------------------------------------------------------------
        Dim Status0 As Boolean = False
        Dim Stack As String
        Dim ris As DialogResult
        Try


            'Se sicuro, rimuovo la riga selezionata
            Select Case oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128547959003989217, "Cancellare il progressivo definitivo articolo?"))
                Case MsgBoxResult.Yes

                    'Se ho un solo record devo gestire la situazione
                    If dsGsay.Tables("ARTDEFX").Rows.Count = 1 Then
                        ' Removing the only row would leave the controls bound to an empty list,
                        ' so they are unbound first and rebound once a new row exists. Salva(True)
                        ' then writes the delete without the confirmation dialogs of the form's
                        ' Salva.
                        Status0 = True
                        'Scollego il datacolector dal controls
                        NTSFormClearDataBinding(Me)
                    End If

                    'Rimuovo la riga
                    dcGsay.RemoveAt(dcGsay.Position)

                    'Salvo senza chiedere conferma
                    oCleGsay.Salva(True)

                    If Status0 Then
                        'Richiamo il comando nuovo
                        tlbNuovo_ItemClick(tlbNuovo, Nothing)
                        'Ricollego il datacolector
                        NTSFormAddDataBinding(dcGsay, Me)
                        ' Reset so that the catch block does not bind a second time if a later
                        ' step throws.
                        Status0 = False
                        edAdx_codart.Enabled = True
                    Else
                        ' With rows still left, the collector is on another stored row, whose key
                        ' stays locked.
                        edAdx_codart.Enabled = False
                    End If

                Case Else

            End Select

        Catch ex As Exception
            ' Rebinds only when the controls were unbound and not yet rebound, so the form is not
            ' left without bindings after an error.
            If Status0 Then

                NTSFormAddDataBinding(dcGsay, Me)
            End If
            Stack = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbRipristina.ItemClick
        '-------------------------------------------------------------------------------------------------------------------
        Dim Status0 As Boolean = False
        Dim Stack As String
        Dim ris As DialogResult
        Try

            'Controllo le informazioni sull'ultimo contorllo della form prima di uscire
            ValidaLastControl()

            ' A Nothing sender means the call came from code, as when Salva handles a No answer,
            ' so the confirmation is skipped and the restore goes ahead as Yes.
            If (Not sender Is Nothing) Then
                ris = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128547959516801717, "Ripristinare le modifiche apportate al progressivo definitivo articolo?"))
            Else
                ris = DialogResult.Yes
            End If

            Select Case ris

                Case DialogResult.Yes
                    'Se ho un solo record devo gestire la situazione
                    If dsGsay.Tables("ARTDEFX").Rows.Count = 1 And dsGsay.Tables("ARTDEFX").Rows(0).RowState = DataRowState.Added Then
                        ' Only a single row still in the Added state is affected, because
                        ' restoring it leaves the table empty and needs the same unbind, new row
                        ' and rebind sequence as delete.
                        Status0 = True
                        'Scollego il datacolector dal controls
                        NTSFormClearDataBinding(Me)
                    End If

                    'Ripristino i dati del record corrente
                    oCleGsay.Ripristina(dcGsay.Position, dcGsay.Filter)

                    ' Ripristina receives the collector's position and filter, and when the sole
                    ' row was a new one a fresh row is started right after.
                    If Status0 Then
                        'Richiamo il comando nuovo
                        tlbNuovo_ItemClick(tlbNuovo, Nothing)
                        'Ricollego il datacolector
                        NTSFormAddDataBinding(dcGsay, Me)
                        ' Cleared for the same reason as in delete, so that the catch does not
                        ' rebind twice.
                        Status0 = False
                        edAdx_codart.Enabled = True
                    Else
                        ' The key of an existing row stays locked after its values are restored.
                        edAdx_codart.Enabled = False
                    End If

                Case Else

            End Select

        Catch ex As Exception
            ' Rebinds if the controls were unbound before the error.
            If Status0 Then NTSFormAddDataBinding(dcGsay, Me)
            Stack = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbZoom.ItemClick
        '--------------------------------------------------------------------------
        Dim cZoomCtrl As Control
        Dim clePatb As CLE__PATB
        Try

            'Vedo se il controllo supporta lo zoom
            cZoomCtrl = NTSFindControlForZoom()
            ' Zoom does nothing when no focused control supports it.
            If cZoomCtrl Is Nothing Then Return

            clePatb = New CLE__PATB

            ' Only the article code uses the article zoom; any other control gets
            ' NTSCallStandardZoom.
            If edAdx_codart.Focused Then

                'Lancio lo zoom in base al controllo che lo implementa
                SetFastZoom(edAdx_codart.Text, clePatb)

                ' Unlike tlbApri, strIn is seeded with the current text, so the zoom starts from
                ' the code already typed.
                NTSZOOM.strIn = NTSCStr(edAdx_codart.Text)
                clePatb.nMagaz = 0
                clePatb.nListino = 1
                NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, clePatb)

                ' The chosen code is written through NTSTextDB only when it differs, so leaving
                ' the zoom unchanged does not touch the record.
                If NTSZOOM.strIn <> edAdx_codart.Text Then edAdx_codart.NTSTextDB = NTSZOOM.strIn

            Else

                NTSCallStandardZoom()

            End If

        Catch ex As Exception
            Dim Stack As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbGuida.ItemClick
        '------------------------------------------------------------------------------
        SendKeys.SendWait("{F1}")

    End Sub

    '-------------------------------------------------------------------------------
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbEsci.ItemClick
        '-------------------------------------------------------------------------------
        Try

            'Esco
            Close()

        Catch ex As Exception
            ' Close raises FormClosing, where Salva can set e.Cancel, so the form may stay open
            ' after this call.
            Dim Stack As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    Public Overridable Sub tlbPrimo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbPrimo.ItemClick
        '---------------------------------------------------------------------------
        Try

            'Salvo gli eventuali cambiamenti del record
            If Not Salva() Then Return

            'Primo record
            dcGsay.MoveFirst()

        Catch ex As Exception
            ' A False result from Salva keeps the collector on the current row, so edits that were
            ' refused or failed are not left behind by the move.
            Dim Stack As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    Public Overridable Sub tlbPrecedente_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbPrecedente.ItemClick
        '-------------------------------------------------------------------------------
        Try

            'Salvo gli eventuali cambiamenti del record
            If Not Salva() Then Return

            'Record precedente
            dcGsay.MovePrevious()

        Catch ex As Exception
            ' Same save-then-move pattern as tlbPrimo, but it moves to the previous row.
            Dim Stack As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    Public Overridable Sub tlbSuccessivo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbSuccessivo.ItemClick
        '----------------------------------------------------------------------------
        Try

            'Salvo gli eventuali cambiamenti del record
            If Not Salva() Then Return

            'Record successivo
            dcGsay.MoveNext()

        Catch ex As Exception
            ' Same save-then-move pattern as tlbPrimo, but it moves to the next row.
            Dim Stack As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '-------------------------------------------------------------------------------
    Public Overridable Sub tlbUltimo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) _
    Handles tlbUltimo.ItemClick
        '-----------------------------------------------------------------------------
        Try

            'Salvo gli eventuali cambiamenti del record
            If Not Salva() Then Return

            'Ultimo record
            dcGsay.MoveLast()

        Catch ex As Exception
            ' Same save-then-move pattern as tlbPrimo, but it moves to the last row.
            Dim Stack As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " ROUTINE AGGIUNTIVE"

    '----------------------------------------------------------------------
    '  Salva progressivo definitivo articolo
    '----------------------------------------------------------------------
    Public Overridable Function Salva() As Boolean
        '--------------------------------------------------------------------
        Dim ris As Windows.Forms.DialogResult
        Dim nRow As Integer = 0
        Dim MsgString As String = ""
        ' Both tables are filled by RitornaArtdefLotcpro for the code in edAdx_codart. They are
        ' read only for their row counts and their ad_magaz and ld_magaz values, and the Finally
        ' block clears and disposes them on every path, including each Return.
        Dim dtADMag0 As New DataTable
        Dim dtLDMag0 As New DataTable
        Try

            'Controllo l'ultimo campo controllato da parte dell'utente
            ValidaLastControl()

            'Salvo (solo se son cambiati i dati)
            If oCleGsay.RecordIsChanged Then

                ' If this control check fails, nothing is saved, and False stops the caller's
                ' move, new row or close.
                If Not GctlControllaOutNotEqual() Then Return False

                'Controllo se Esistono dati CORRENTI/DEFINITIVI del codice articolo
                oCleGsay.RitornaArtdefLotcpro(edAdx_codart.Text, 0, dtADMag0, dtLDMag0)

                ' Either table being empty leads to a warning that lists one line for each empty
                ' table. For example, two rows in dtADMag0 and none in dtLDMag0 give only the
                ' PROGRESSIVI CORRENTI line.
                If dtADMag0.Rows.Count = 0 Or dtLDMag0.Rows.Count = 0 Then

                    MsgString = oApp.Tr(Me, 129071818708979159, "Attenzione!" & vbCrLf & _
                          "Per l'articolo '|" & edAdx_codart.Text & "|' - |" & lbXx_codart.Text & "|" & vbCrLf & _
                          "NON esistono dati relativi in: " & vbCrLf)
                    If dtADMag0.Rows.Count = 0 Then
                        MsgString &= oApp.Tr(Me, 129071820141349374, " --> PROGRESSIVI DEFINITIVI ARTICOLO/MAGAZZINO" & vbCrLf)
                    End If
                    If dtLDMag0.Rows.Count = 0 Then
                        MsgString &= oApp.Tr(Me, 129071820161193759, " --> PROGRESSIVI CORRENTI ARTICOLO" & vbCrLf)
                    End If
                    MsgString &= oApp.Tr(Me, 129071820179788104, "Confermare ugualmente il salvataggio del progressivo definitivo articolo?")

                    ' This warning defaults to No, unlike the question in the other branch, which
                    ' defaults to Yes.
                    ris = oApp.MsgBoxInfoYesNo_DefNo(MsgString)

                Else

                    MsgString = oApp.Tr(Me, 129071820794651529, "Attenzione!" & vbCrLf & _
                                "Ricordarsi di sistemare le quantità e i valori esistenza in: " & vbCrLf)
                    MsgString &= oApp.Tr(Me, 129071820820277349, " --> PROGRESSIVI DEFINITIVI ARTICOLO/MAGAZZINO:" & vbCrLf)
                    ' Adds one line for each row's ad_magaz; rows with values 1 and 3 produce two
                    ' magazzino lines.
                    For nRow = 0 To dtADMag0.Rows.Count - 1
                        MsgString &= oApp.Tr(Me, 129071820845121894, "      magazzino: |" & dtADMag0.Rows(nRow).Item("ad_magaz").ToString & "|" & vbCrLf)
                    Next

                    MsgString &= oApp.Tr(Me, 129071821017158649, " --> PROGRESSIVI CORRENTI ARTICOLO" & vbCrLf)
                    ' Adds one line for each ld_magaz in the second table, in the same way as
                    ' above.
                    For nRow = 0 To dtLDMag0.Rows.Count - 1
                        With dtLDMag0.Rows(nRow)
                            MsgString &= oApp.Tr(Me, 129071821051065984, "      mag.: |" & .Item("ld_magaz").ToString & "| / " & vbCrLf)
                        End With
                    Next

                    ' The full list appears in NTSBigBox first, and a separate yes/no question
                    ' asks for the confirmation itself.
                    NTSBigBox(MsgString, oApp.Tr(Me, 130681191122899777, "Attenzione"), 0, False, True, False)
                    ris = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 129071821082942004, "Confermare il salvataggio del progressivo definitivo articolo?"))

                End If

                '-----------------------------------------------
                Select Case ris
                    ' 2, 6 and 7 are the DialogResult values Cancel, Yes and No. Cancel returns
                    ' False, so the caller stays where it is.
                    Case 2 'Cancel
                        Return False

                    Case 6 'Yes
                        ' A failed write returns False and blocks the caller's action.
                        If Not oCleGsay.Salva(False) Then Return False

                        If dsGsay.Tables("ARTDEFX").Rows.Count > 0 Then
                            ' Once saved, the row is a stored record, so its key is locked.
                            edAdx_codart.Enabled = False
                        End If

                    Case 7 'No
                        ' No discards the edits by calling the restore handler with a Nothing
                        ' sender, which skips the extra question. The code then reaches Return
                        ' True, so the caller's move goes ahead without the changes.
                        tlbRipristina_ItemClick(Nothing, Nothing)
                    Case Else

                End Select
            End If

            ' Also reached when nothing changed, so an unedited row never blocks navigation or
            ' closing.
            Return True

        Catch ex As Exception
            ' After an exception, control falls off the end of the function, which returns the
            ' Boolean default False, so callers treat a failed save as a refusal.
            Dim Stack As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            dtADMag0.Clear()
            dtADMag0.Dispose()
            dtLDMag0.Clear()
            dtLDMag0.Dispose()
        End Try
    End Function

#End Region

End Class
