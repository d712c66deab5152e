' Drives the tabbed editing of a contract's renewals and of each renewal's detail rows, with the
' tab-change handler as the main controller. Leaving the first page checks the header first:
' customer code, contract type, and agreement between the type's counter-cost flag and the
' fee-determination mode. Leaving page 2 saves pending renewal and row edits. Entering page 0
' rebuilds the renewals grid, and entering page 2 opens or creates a renewal and loads its rows.
' State is shared through dsGsco, dsRinnovi/dcRinnovi, dsCorpo/dcCorpo, oCleGsco.nIdRin and
' lLastTabindex, and the file buttons open or create a document whose path sits in edNnr_pathfile.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils

Partial Public Class FRMCSGSCO
    Inherits FRM__CHIL

    ''' <summary>
    ''' Binding source behind grRinnovi; ApriGrigliaRinnovi points it at a freshly built copy of the
    ''' renewals sorted by descending id, so its positions do not match the rows of dsGsco.
    ''' </summary>
    Public dcGrigliaRinnovi As BindingSource

    ''' <summary>
    ''' Holds the renewal currently edited on page 2, filled by oCleGsco.RinnoviApri or
    ''' oCleGsco.RinnoviNuovo; its first row supplies the id that the list page repositions on.
    ''' </summary>
    Public dsRinnovi As DataSet
    ''' <summary>
    ''' Binds dsRinnovi's NNRINNOVI table to the detail controls; CorpoSalva writes the fee totals
    ''' into the row at this source's Position.
    ''' </summary>
    Public dcRinnovi As BindingSource


    ''' <summary>
    ''' Page index that was selected before the current tab change, used to save renewal and row
    ''' edits only when page 2 is being left; the Finally of the tab handler updates it, and failed
    ''' header checks reset it to 0.
    ''' </summary>
    Public lLastTabindex As Integer

    ''' <summary>
    ''' Functions in this class whose Catch does not return give back False by default, so an
    ''' exception inside RinnoviApri, RinnoviSalva or CorpoApri is treated here as a failure.
    ''' </summary>
    Public Overridable Sub tsGsco_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tsGsco.SelectedPageChanged
        Dim sGescontat As String = ""
        Dim dtTipi As New DataTable
        Try
            ' Tab changes raised before the form's first activation are ignored.
            If NTSActiveFirstOccured = False Then Exit Sub
            ' Header checks apply to every page except the first, so the user cannot reach
            ' renewals or rows without a valid header.
            If e.Page.Name <> tsGsco.TabPages(0).Name Then
                ' Text that converts to 0, empty text included, counts as a missing
                ' customer/supplier code.
                If NTSCInt(edNnc_conto.Text) = 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 130286610617565013, "Codice cliente/fornitore obbligatorio")) 'CONTO
                    tsGsco.SelectedTabPageIndex = 0
                    Me.lLastTabindex = 0
                    Exit Sub
                End If
                If NTSCInt(edNnc_codnntc.Text) = 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 130286613135076146, "Tipo contratto di testata obbligatorio")) 'CODNNTC
                    tsGsco.SelectedTabPageIndex = 0
                    Me.lLastTabindex = 0
                    Exit Sub
                End If

                'RICHIEDI ESSE PER VERIFICARE SE IL TIPO CONTRATTO RIGUARDA IL GESTIONE DEL COSTO DEI CONTATORI.
                sGescontat = "N"
                'VERIFICO  VALIDITA TIPO CONTRATTO
                If NTSCInt(edNnc_codnntc.Text) <> 0 Then
                    ' The type code is looked up in TABNNTC; only when the lookup succeeds is the
                    ' counter-cost flag read from the first returned row, otherwise it stays "N".
                    If oMenu.ValCodiceDb(NTSCInt(edNnc_codnntc.Text).ToString, DittaCorrente, "TABNNTC", "N", "", dtTipi, "", "", "") = True Then
                        sGescontat = NTSCStr(dtTipi.Rows(0)("tb_gescontat"))
                    End If
                End If
                'pulisco datatable
                dtTipi.Clear()
                ' A type with tb_gescontat = "S" requires the fee-determination mode "A"; any
                ' other mode sends the user back to the header page.
                If sGescontat = "S" And NTSCStr(cbNnc_tpdetcan.SelectedValue) <> "A" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 130475745328529444, "Attenzione!" & vbCrLf & _
                            "Il tipo di contratto prevede una gestione del costo dei contatori," & vbCrLf & _
                            "mentre il 'Tipo determinazione canoni' NON è 'Sulle righe'."))
                    tsGsco.SelectedTabPageIndex = 0
                    Me.lLastTabindex = 0
                    Exit Sub
                End If

            End If

            ' rinnovi se cambiati
            If Me.oCleGsco.bRinnoviHasChanges And Me.lLastTabindex = 2 Then
                ' When renewal edits cannot be saved, the user is put back on the detail page so
                ' the data is not lost.
                If RinnoviSalva() = False Then
                    tsGsco.SelectedTabPageIndex = 2
                    Exit Sub
                End If
            End If

            ' corpo se cambiato
            If Me.oCleGsco.bCorpoHasChanges And Me.lLastTabindex = 2 Then
                ' A failed row save stops the handler before the new page loads its data.
                If CorpoSalva() = False Then Exit Sub
            End If

            ' Only pages 0 and 2 load data; other pages go straight to the toolbar step.
            Select Case tsGsco.SelectedTabPageIndex
                Case 0 ' elenco rinnovi

                    ' The grid is rebuilt so that renewals added or deleted on page 2 show up in
                    ' the list.
                    Call ApriGrigliaRinnovi()

                    ' mi posiziono sull'ultimo rinnovo 
                    If Me.dsRinnovi IsNot Nothing AndAlso Me.dsRinnovi.Tables.Contains("NNRINNOVI") Then

                        If Me.dsRinnovi.Tables("NNRINNOVI").Rows.Count > 0 Then
                            ' The grid is sorted by descending id, so the renewal last opened
                            ' (first row of dsRinnovi) has to be found by comparing nnr_rinnid row
                            ' by row rather than by index.
                            For nRec As Integer = 0 To dcGrigliaRinnovi.List.Count - 1
                                ' sul rinnovo selezionato
                                If NTSCInt(CType(dcGrigliaRinnovi.Item(nRec), DataRowView)("nnr_rinnid")) = NTSCInt(Me.dsRinnovi.Tables("NNRINNOVI").Rows(0)("nnr_rinnid")) Then
                                    Me.dcGrigliaRinnovi.Position = nRec
                                    Exit For
                                End If
                            Next nRec
                        End If
                    End If

                    SetStato(1)

                Case 2
                    ' The label takes the contract duration text shown in cbNnc_durata.
                    lbNnr_canonean.Text = oApp.Tr(Me, 130475609262317386, "Imp. totale Contratto riferito ad 1 ") & cbNnc_durata.Text

                    ' When no grid row is focused, RinnoviApri returns False and a new renewal is
                    ' created instead.
                    If RinnoviApri() = False Then RinnoviNuovo()
                    SetStato(3)
                    ' Rows can only be loaded after a renewal exists; on failure the user is sent
                    ' back to the list.
                    If CorpoApri() = False Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 129496819132180783, "Inserire un rinnovo prima di indicare i dettagli relativi")) ' DI SERVIZIO
                        tsGsco.SelectedTabPageIndex = 0
                        Exit Sub
                    End If

            End Select

            ' Both toolbar buttons go through GctlSetVisEnab on the detail page, while on every
            ' other page they are disabled directly.
            If tsGsco.SelectedTabPageIndex = 2 Then
                Call GctlSetVisEnab(tlbRilevContatori, False)
                Call GctlSetVisEnab(tlbApriMatricola, False)
            Else
                tlbRilevContatori.Enabled = False
                tlbApriMatricola.Enabled = False
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Runs after every Exit Sub too, so the next change knows which page is being left.
            Me.lLastTabindex = tsGsco.SelectedTabPageIndex
            dtTipi.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Checked: the start-date field is passed to GctlSetVisEnab only when it is currently
    ''' disabled; unchecked: the field is disabled.
    ''' </summary>
    Public Overridable Sub ckNnc_assbloc_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If ckNnc_assbloc.Checked = True Then
                If edNnc_dtinibl.Enabled = False Then GctlSetVisEnab(edNnc_dtinibl, False)

            Else
                If edNnc_dtinibl.Enabled = True Then edNnc_dtinibl.Enabled = False

            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Crea il data set dei rinnovi da usare in griglia
    ''' </summary>
    ''' <returns>True o False </returns>
    Public Overridable Function ApriGrigliaRinnovi() As Boolean
        ' Builds a new dataset with the NNRINNOVI schema and imports the rows sorted by nnr_rinnid
        ' descending, so ids 1, 2, 3 appear as 3, 2, 1. It then adds a text column xx_rinnid
        ' holding each id for the grid label; the added column has no type, so it is a String.
        Dim drRinnovi() As DataRow, i As Integer
        Try
            ' definisco il dataset per la griglia
            dsGrigliaRinnovi = New DataSet
            dsGrigliaRinnovi.Clear()
            dsGrigliaRinnovi.Tables.Add(dsGsco.Tables("NNRINNOVI").Clone)

            ' An empty filter selects every row; only the sort order is applied.
            drRinnovi = dsGsco.Tables("NNRINNOVI").Select("", "nnr_rinnid DESC")
            For i = 0 To drRinnovi.Length - 1
                dsGrigliaRinnovi.Tables("NNRINNOVI").ImportRow(drRinnovi(i))
            Next i
            ' ImportRow keeps each row's RowState, and AcceptChanges marks the copies unchanged so
            ' the grid copy carries no pending edits.
            dsGrigliaRinnovi.AcceptChanges()

            ' aggiungo colonna fittizia x label griglie
            dsGrigliaRinnovi.Tables("NNRINNOVI").Columns.Add("xx_rinnid")
            dsGrigliaRinnovi.AcceptChanges()

            For i = 0 To dsGrigliaRinnovi.Tables("NNRINNOVI").Rows.Count - 1
                dsGrigliaRinnovi.Tables("NNRINNOVI").Rows(i)("xx_rinnid") = NTSCStr(dsGrigliaRinnovi.Tables("NNRINNOVI").Rows(i)("nnr_rinnid"))
            Next i
            dsGrigliaRinnovi.AcceptChanges()

            ' Rebinding the source and the grid makes the grid show the new table; the focus is
            ' then moved to the first row and column.
            dcGrigliaRinnovi.DataSource = dsGrigliaRinnovi.Tables("NNRINNOVI")
            dsGrigliaRinnovi.AcceptChanges()
            grRinnovi.DataSource = dcGrigliaRinnovi
            grvRinnovi.NTSMoveFirstRowColunn()

            Return True

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Carica il dataset per il dettaglio del rinnovo e lo lega ai controlli
    ''' </summary>
    ''' <returns>True o False </returns>
    Public Overridable Function RinnoviApri() As Boolean
        Dim bCambTot As Boolean = False
        Try
            ' Without a focused grid row there is nothing to open; the caller then creates a new
            ' renewal.
            If grvRinnovi.NTSGetCurrentDataRow Is Nothing Then
                Return False
            Else
                ' nIdRin is assigned from the focused grid row before oCleGsco.RinnoviApri is
                ' called.
                oCleGsco.nIdRin = NTSCInt(grvRinnovi.NTSGetCurrentDataRow!nnr_rinnid)
            End If

            ' con un solo rinnovo disabilito i Ctrl e disconnetto la grid dai datasource
            If dsGsco.Tables("NNRINNOVI").Rows.Count = 1 Then
                bCambTot = True
                NTSFormClearDataBinding(Me)
            End If
            ' Fills dsRinnovi with the renewal's data, which is then bound through dcRinnovi.
            oCleGsco.RinnoviApri(dsRinnovi)
            dcRinnovi.DataSource = dsRinnovi.Tables("NNRINNOVI")

            ' Bindcontrols attaches the controls, ResetBindings refreshes their values and
            ' MoveFirst puts them on the loaded row.
            Me.Bindcontrols()
            dcRinnovi.ResetBindings(False)

            dcRinnovi.MoveFirst()
            If bCambTot Then
                ' Bindings cleared above are restored here and also in the Catch, so the form is
                ' not left unbound after an error.
                NTSFormAddDataBinding(dcRinnovi, Me)
                bCambTot = False
            End If
            lbRinnovi.Text = "RINNOVO N°" & oCleGsco.nIdRin

            Return True
        Catch ex As Exception
            If bCambTot Then
                NTSFormAddDataBinding(dcRinnovi, Me)
            End If
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Crea un nuovo rinnovo 
    ''' </summary>
    ''' <returns>True o False </returns>
    Public Overridable Function RinnoviNuovo() As Boolean
        Dim bCambTot As Boolean = False

        Try
            ' When dsGsco has no renewals yet, form bindings are cleared while the new renewal is
            ' created and restored afterwards.
            If dsGsco.Tables("NNRINNOVI").Rows.Count = 0 Then
                bCambTot = True
                NTSFormClearDataBinding(Me)
            End If
            oCleGsco.RinnoviNuovo(dsRinnovi)
            dcRinnovi.DataSource = dsRinnovi.Tables("NNRINNOVI")

            Me.Bindcontrols()
            dcRinnovi.ResetBindings(False)

            dcRinnovi.MoveFirst()
            If bCambTot Then
                NTSFormAddDataBinding(dcRinnovi, Me)
                bCambTot = False
            End If

            ' The new renewal's id is read from the first row of dsRinnovi and becomes nIdRin,
            ' which the label shows; the control default values are applied after that.
            lbRinnovi.Text = "RINNOVO N°" & NTSCStr(dsRinnovi.Tables("NNRINNOVI").Rows(0)("nnr_rinnid"))
            oCleGsco.nIdRin = NTSCInt(dsRinnovi.Tables("NNRINNOVI").Rows(0)("nnr_rinnid"))

            ' CICLO I SINGOLI CTRL ED APPLICO IL DEFAULT
            GctlApplicaDefaultValue(False)

            Return True
        Catch ex As Exception
            If bCambTot Then
                NTSFormAddDataBinding(dcRinnovi, Me)
            End If
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Cancella il rinnovo selezionato
    ''' </summary>
    ''' <returns>True o False </returns>
    Public Overridable Function RinnoviCancella() As Boolean
        Dim bCambTot As Boolean = False

        Try
            ' The renewal to delete is the focused grid row; with none focused nothing is deleted
            ' and False is returned.
            If grvRinnovi.NTSGetCurrentDataRow Is Nothing Then
                Return False
            Else
                oCleGsco.nIdRin = NTSCInt(grvRinnovi.NTSGetCurrentDataRow!nnr_rinnid)
            End If

            ' The bindings are cleared only when dsGsco holds no renewals at this point, and they
            ' are restored right after the delete.
            If dsGsco.Tables("NNRINNOVI").Rows.Count = 0 Then
                bCambTot = True
                NTSFormClearDataBinding(Me)
            End If
            ' Deletes the renewal and then its rows through CorpoCancella; the grid is rebuilt
            ' afterwards so the deleted renewal disappears from the list.
            oCleGsco.RinnoviCancella()

            If bCambTot Then
                NTSFormAddDataBinding(dcRinnovi, Me)
                bCambTot = False
            End If

            oCleGsco.CorpoCancella()

            ApriGrigliaRinnovi()

            Return True
        Catch ex As Exception
            If bCambTot Then
                NTSFormAddDataBinding(dcRinnovi, Me)
            End If
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function CorpoApri() As Boolean
        Try

            ' Loads the NNMOVCTRA rows into dsCorpo and shows them in grRighe through dcCorpo.
            oCleGsco.CorpoApri(dsCorpo)
            dcCorpo.DataSource = dsCorpo.Tables("NNMOVCTRA")
            grRighe.DataSource = dcCorpo

            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Saves the row grid and then updates the current renewal's fee totals; True means the caller
    ''' may go on, False means the save was refused or cancelled.
    ''' </summary>
    Public Overridable Function CorpoSalva() As Boolean
        Dim eMsg As DialogResult, nCont As Integer = 0, nCanoneTot As Decimal = 0, nCanoneAC As Decimal = 0, rOwner As System.Data.DataRow
        Try
            ' Commits the value still being edited in the focused control before the row is
            ' checked.
            ValidaLastControl()

            ' Yes leads to a save, No restores the current row, and Cancel aborts with False.
            eMsg = grvRighe.NTSSalvaRigaCorrente(dcCorpo, oCleGsco.RecordIsChanged, False)

            Select Case eMsg

                Case Windows.Forms.DialogResult.Yes
                    ' continua con salvataggio 
                    If GctlControllaOutNotEqual() = False Then Return False

                    ' Returns False before any total is touched when the output checks or the save
                    ' fail.
                    If oCleGsco.CorpoSalva(False) = False Then Return False

                    ' aggiconrno su padre nnrinnovi i valori del canone
                    If NTSCStr(dsGsco.Tables("NNCONTRAS").Rows(0)("nnc_tpdetcan")) = "A" Then
                        ' in questo caso bisogna ricalcolare i valori del canone
                        For nCont = 0 To dsCorpo.Tables("NNMOVCTRA").Rows.Count - 1
                            ' Mode "A" sums the fees from the rows: two rows with nnr_canonean 100
                            ' and 50 and nnr_canone 10 and 5 give totals 150 and 15. Other modes
                            ' take the totals from the edit fields.
                            rOwner = dsCorpo.Tables("NNMOVCTRA").Rows(nCont)
                            nCanoneTot = nCanoneTot + NTSCDec(rOwner!nnr_canonean)
                            nCanoneAC = nCanoneAC + NTSCDec(rOwner!nnr_canone)
                            rOwner = Nothing
                        Next nCont
                    Else
                        nCanoneTot = NTSCDec(edNnr_canonean.Text)
                        nCanoneAC = NTSCDec(edNnr_canoneac.Text)
                    End If
                    ' The totals go into the renewal row at dcRinnovi.Position, and AcceptChanges
                    ' marks that row unchanged afterwards.
                    dsRinnovi.Tables("NNRINNOVI").Rows(dcRinnovi.Position)("nnr_canonean") = nCanoneTot
                    dsRinnovi.Tables("NNRINNOVI").Rows(dcRinnovi.Position)("nnr_canoneac") = nCanoneAC
                    dsRinnovi.Tables("NNRINNOVI").Rows(dcRinnovi.Position).AcceptChanges()

                Case Windows.Forms.DialogResult.No
                    ' Restores the current row, using its position and the active filter.
                    oCleGsco.Ripristina(dcCorpo.Position, dcCorpo.Filter)

                Case Windows.Forms.DialogResult.Cancel
                    Return False

            End Select

            ' Reached after both Yes and No; only Cancel, failed checks or an exception give
            ' False.
            Return True

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub grRinnovi_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grRinnovi.MouseDoubleClick
        Try
            ' Changing the page raises SelectedPageChanged, so the double click goes through the
            ' same checks and opens the focused renewal on page 2.
            tsGsco.SelectedTabPageIndex = 2
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grRighe_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grRighe.Enter
        Try
            ' salvo siamo in rinnovo
            If RinnoviSalva() = False Then cbNnr_tpdetcan.Focus()

            ' The focused-row handler is called directly with Nothing for its event data, so an
            ' override must not rely on that argument.
            grvRighe_NTSFocusedRowChanged(grvRighe, Nothing)

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub grvRighe_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvRighe.NTSBeforeRowUpdate
        Try
            ' When the save is refused the grid is told not to commit the row, so the user stays
            ' on it.
            If CorpoSalva() = False Then e.Allow = False

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Empty here; grRighe_Enter calls it explicitly as well as the grid's focus change.
    ''' </summary>
    Public Overridable Sub grvRighe_NTSFocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvRighe.NTSFocusedRowChanged
    End Sub

    ''' <summary>
    ''' Header text with the contract number; on error an empty string is returned.
    ''' </summary>
    Public Overridable Function DescrizioneTestata() As String
        Try
            Return "CONTRATTO DI ASSISTENZA N° " & oCleGsco.lSecoNumcontr
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Apre il file associato al rinnovo.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Overridable Sub cmdApriFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdApriFile.Click
        Dim nModalita As Integer = 0

        Try
            ' Focus is moved first because FileAssociato acts on edNnr_pathfile only while it is
            ' focused.
            edNnr_pathfile.Focus()

            FileAssociato(nModalita)

            Exit Sub
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdNuovoFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNuovoFile.Click
        ' Mode 1 asks for a file name that does not exist yet and creates the document there.
        Dim nModalita As Integer = 1

        Try
            edNnr_pathfile.Focus()

            FileAssociato(nModalita)

            Exit Sub
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Apre il file associato al rinnovo.
    ''' Se espressamente richiesto è possibile creare un nuovo documento e associarlo.
    ''' </summary>
    ''' <param name="nModalita">0=APRE IL FILE GIA ASSOCIATO, 1=CREA UN NUOVO DOCUMENTO.</param>
    ''' <remarks></remarks>
    Public Overridable Sub FileAssociato(ByVal nModalita As Integer)
        Dim sFile As String, sFileUnico As String, sPathFile As String = ""
        Dim cTipoControllo As Control = Nothing

        Try
            Select Case nModalita
                Case 0
                    ' Mode 0 starts the stored path with the associated program; an empty path or
                    ' an unfocused field does nothing.
                    If edNnr_pathfile.Focused Then
                        If edNnr_pathfile.Text = "" Then Exit Sub
                        NTSProcessStart(edNnr_pathfile.Text, "")
                    End If

                Case 1
                    ' CheckFileExists is off so a new name can be typed; the dialog repeats until
                    ' the chosen path does not exist, and an empty name, as left on cancel, ends
                    ' the method.
                    Do
                        sFileUnico = ""
                        sFile = ""
                        sPathFile = ""
                        If OpenFileDialog1 Is Nothing Then OpenFileDialog1 = New NTSOpenFileDialog

                        OpenFileDialog1.CheckFileExists = False
                        OpenFileDialog1.ShowReadOnly = False
                        OpenFileDialog1.ShowHelp = False
                        OpenFileDialog1.DefaultExt = "*.DOC|*.DOCX"
                        OpenFileDialog1.Title = "Documenti di Word per Business"
                        OpenFileDialog1.Filter = "Documenti Word (*.doc)|*.doc|Documenti di Word (*.docx)|*.docx"

                        ' DIRECTORY DI DEFAULT
                        If nModalita = 0 Then
                            OpenFileDialog1.InitialDirectory = "C:\"
                        Else ' NOMODALITA = 1 CREA NUOVO
                            OpenFileDialog1.InitialDirectory = "C:\"
                        End If
                        ' The name is cleared before showing the dialog so that a cancel leaves it
                        ' empty.
                        OpenFileDialog1.FileName = ""
                        OpenFileDialog1.oMenu = oMenu
                        OpenFileDialog1.ShowDialog()

                        ' Legge percorso e nome file associato 
                        If OpenFileDialog1.FileName <> "" Then
                            sPathFile = OpenFileDialog1.FileName
                        Else
                            sPathFile = ""
                        End If

                        If sPathFile = "" Then Exit Sub

                        ' A name that does not exist yet ends the loop; an existing one shows the
                        ' message and the dialog reopens.
                        If System.IO.File.Exists(sPathFile) = False Then Exit Do

                        ' Esegue la routine  ma senza uscire 
                        oApp.MsgBoxErr(oApp.Tr(Me, 128939630835486827, "Percorso e nome file di testo da creare già esistenti." & vbCrLf & _
                                                    "Indicare un percorso e/o un nome file di testo differenti."))

                    Loop

                    ' isolo il percorso togliendo il nome del file
                    sFileUnico = Mid(sPathFile, 1, InStrRev(sPathFile, "\") - 1)
                    ' Prendo solo il nome del file separando il percorso
                    sFile = Mid(sPathFile, Len(sFileUnico) + 2)

                    ' creo nuovo file
                    oCleGsco.NuovoDoc(sPathFile)

                    If cTipoControllo IsNot Nothing AndAlso cTipoControllo.GetType.ToString.IndexOf("NTSGrid") > -1 Then
                        grvRighe.NTSGetCurrentDataRow("ec_pathfile") = sPathFile
                    End If

                    ' Once oCleGsco.NuovoDoc has created the file, its path is written back to the
                    ' field (only while the field is focused) and the file is opened.
                    If edNnr_pathfile.Focused Then edNnr_pathfile.Text = sPathFile
                    NTSProcessStart(sPathFile, "")

            End Select

            Exit Sub
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The dialog is disposed and set to Nothing, so the next call builds a fresh one.
            If OpenFileDialog1 IsNot Nothing Then
                OpenFileDialog1.Dispose()
                OpenFileDialog1 = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick an existing .doc, .docx or image file and writes its path into
    ''' edNnr_pathfile; a cancel leaves the field unchanged because the name is cleared before
    ''' showing.
    ''' </summary>
    Public Overridable Sub cmdPathfileApri()
        Try
            If OpenFileDialog1 Is Nothing Then OpenFileDialog1 = New NTSOpenFileDialog

            OpenFileDialog1.CheckFileExists = True
            OpenFileDialog1.ShowReadOnly = False
            OpenFileDialog1.ShowHelp = False
            OpenFileDialog1.DefaultExt = "*.DOC|*.DOCX|*.BMP;*.JPG;*.GIF;*.PNG|"
            OpenFileDialog1.Title = "Documenti di Word per Business"
            OpenFileDialog1.Filter = "Documenti Word (*.doc)|*.doc|Documenti di Word (*.docx)|*.docx|Images (*.BMP;*.JPG;*.GIF;*.PNG)|*.BMP;*.JPG;*.GIF;*.PNG"
            OpenFileDialog1.InitialDirectory = "C:\"
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.ShowDialog()

            If OpenFileDialog1.FileName <> "" Then
                edNnr_pathfile.Text = OpenFileDialog1.FileName
            End If

            Exit Sub
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If OpenFileDialog1 IsNot Nothing Then
                OpenFileDialog1.Dispose()
                OpenFileDialog1 = Nothing
            End If
        End Try
    End Sub


End Class
