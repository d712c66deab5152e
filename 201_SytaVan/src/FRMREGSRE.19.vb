' Drives the rows grid of an order-entry form and the save-and-reset cycle around it, handing
' validation, cell colours, unit and size lists and the actual saving to oCleGsre. Grid events
' call GrvRighe_RowColChange so that the combo lists and editable columns follow the focused row.
' AggiornaValoriCampi copies the current CORPO row into the text boxes outside the grid. Salva
' confirms, checks every CORPO row, saves the current row and then the whole order, and can print
' it. NuovaComanda then rebuilds the dcTesta and dcCorpo binding sources over the dsGsre TESTA and
' CORPO tables for the next order.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports DevExpress.Utils
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils.ToolTip
Imports DevExpress.Utils.Win
Imports DevExpress.Utils.Frames
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports SytaVan.CLN__STD
Imports BEREGSRE

Partial Public Class FRMREGSRE
    Inherits FRM__CHIL


#Region " Variabili locali Campi database - View - Dataviews"

#End Region

#Region " Controlli"

#End Region

#Region " EVENTI Griglia Righe"

#Region " EVENTO NTSFocusedColumnChanged"
    ' Cambio colonna focus
    Public Overridable Sub grvRighe_NTSFocusedColumnChanged( _
       ByVal sender As Object, _
       ByVal e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs _
         ) Handles grvRighe.NTSFocusedColumnChanged

        ' Runs first so that combo sources and column enablement match the newly focused cell,
        ' even when the auto-advance logic below leaves early.
        Try
            ' gestione barra dati
            GrvRighe_RowColChange()

            If Not e Is Nothing And oCleGsre.bDopoArticoloNuovaRiga Then

                ' Exit Sub inside the Try leaves before SetRowState, so a missing previous column
                ' also skips marking the row state.
                If e.PrevFocusedColumn Is Nothing Then Exit Sub

                ' Auto-advance only fires when leaving the article code column for the column
                ' directly to its right, e.g. ec_codart at AbsoluteIndex 3 and the new focus at 4;
                ' tabbing backwards or jumping elsewhere does nothing here.
                If e.PrevFocusedColumn.Name = "ec_codart" And e.PrevFocusedColumn.AbsoluteIndex = e.FocusedColumn.AbsoluteIndex - 1 Then
                    If Not grvRighe.NTSGetCurrentDataRow Is Nothing Then
                        If oCleGsre.bDopoArticoloNuovaRiga Or grvRighe.GetRowCellValue(grvRighe.FocusedRowHandle, "ec_codart").ToString.Trim <> "" And grvRighe.NTSGetCurrentDataRow.RowState <> DataRowState.Unchanged Then
                            ' IsBis chooses between adding a row through grvRighe.NTSNuovo and
                            ' sending a Down key to the grid; either way focus is then put back on
                            ' the article code column.
                            If IsBis() Then
                                grvRighe.NTSNuovo("")
                            Else
                                NTSSendKeys.SendWait(0, "{Down}")
                            End If

                            grvRighe.FocusedColumn = ec_codart
                        End If
                    End If
                End If
            End If

            ' Setto lo stato della riga a modificata
            SetRowState()
        Catch ex As Exception
            ' Exceptions are passed to GestError with the application's error info and log file
            ' instead of propagating to the grid.
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " EVENTO NTSBeforeRowUpdate "
    Public Overridable Sub grvRighe_NTSBeforeRowUpdate(ByVal sender As Object, _
    ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvRighe.NTSBeforeRowUpdate
        Try
            ' With no current row, or while bSkipValidation is set, the update goes ahead
            ' unchecked.
            If grvRighe.NTSGetCurrentDataRow Is Nothing Or bSkipValidation Then Exit Sub
            ' RecordSalva validates and stores the row at the binding position; on success
            ' xxo_bnew becomes "N", and on failure Allow = False keeps the grid on the rejected
            ' row.
            If oCleGsre.RecordSalva(dcCorpo.Position, False, grvRighe.NTSGetCurrentDataRow) Then
                grvRighe.NTSGetCurrentDataRow()("xxo_bnew") = "N"
            Else
                e.Allow = False
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " EVENTO CustomDrawCell "

    ' Cambia colore
    Public Overridable Sub grvRighe_CustomDrawCell(ByVal sender As Object, _
                   ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs _
                   ) Handles grvRighe.CustomDrawCell
        Try
            ' oCleGsre picks the colour from the data row and the column name, and Transparent
            ' means keep the default appearance; both BackColor and BackColor2 are set so that a
            ' gradient paints as one solid colour.
            Dim Col As Color = oCleGsre.ImpostaColoreCella(grvRighe.GetDataRow(e.RowHandle), e.Column.Name)
            If Col <> Color.Transparent Then
                e.Appearance.BackColor = Col
                e.Appearance.BackColor2 = Col
            End If
        Catch ex As Exception
            ' Paint errors are only logged, and the returned message is not used.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#End Region

#Region " Funzioni Griglie"

#Region "GrvRighe_RowColChange"
    ' funzione che gestisce la combo della unita` di misura
    Public Overridable Function GrvRighe_RowColChange() As Boolean

        Dim i As Integer
        Dim gg As Integer
        Dim Stringa As String = ""
        Dim sUmisBarCodice As String

        Dim ItemArt() As String = Nothing
        Dim tb_codumis As New DataTable
        Dim tb_codtagl As New DataTable
        Dim view As New BindingSource
        Dim view1 As New BindingSource
        Dim strErr As String

        Try

            ' Until both the controller and the unit table exist, there is nothing to configure,
            ' and the method reports success.
            If oCleGsre Is Nothing Or dttUm Is Nothing Then
                Return True
            End If

            'gestione colonne white sul change row 
            If grvRighe.NTSGetCurrentDataRow Is Nothing Then
                ' With no current row, both combos go back to the full tables and both columns are
                ' disabled.
                If Not ec_unmis.ColumnEdit Is Nothing Then
                    CType(ec_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttUm
                End If

                If Not ec_tctaglia.ColumnEdit Is Nothing Then
                    CType(ec_tctaglia.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttTaglie
                End If
                ec_unmis.Enabled = False
                ec_tctaglia.Enabled = False

            Else
                ' Each tracking flag on the row decides its column: "S" hands the column to
                ' GctlSetVisEnab, and any other value disables it outright.
                GctlSetVisEnab(ec_unmis, False)
                GctlSetVisEnab(ec_tctaglia, False)

                ' se e` piu` taglie , il campo non deve essere modificabile
                If oCleGsre.bBloccoTagliaSuBarcode Then
                    ' When bBloccoTagliaSuBarcode is set, a row with a non-blank ec_matric has its
                    ' size column disabled after GctlSetVisEnab has run.
                    If NTSCStr(grvRighe.NTSGetCurrentDataRow("ec_matric")).Trim <> "" Then
                        ec_tctaglia.Enabled = False
                    End If
                End If

                ' Determino se disabilitare campo matrice
                If NTSCStr(grvRighe.NTSGetCurrentDataRow("xxo_gestmatr")) = "S" Then
                    GctlSetVisEnab(ec_nmatric, False)
                Else
                    ec_nmatric.Enabled = False
                End If

                ' Determino se disabilitare campo lotto
                If NTSCStr(grvRighe.NTSGetCurrentDataRow("xxo_geslotti")) = "S" Then
                    GctlSetVisEnab(xxo_lottox, False)
                Else
                    xxo_lottox.Enabled = False
                End If

                ' Determino se disabilitare campo ubicazione
                If NTSCStr(grvRighe.NTSGetCurrentDataRow("xxo_gesubic")) = "S" Then
                    GctlSetVisEnab(ec_ubicaz, False)
                Else
                    ec_ubicaz.Enabled = False
                End If

                ' Determino se disabilitare campo fase
                If NTSCStr(grvRighe.NTSGetCurrentDataRow("xxo_gesfasi")) = "S" Then
                    GctlSetVisEnab(ec_fase, False)
                Else
                    ec_fase.Enabled = False
                End If

                ' Determino se disabilitare campo commessa
                If NTSCStr(grvRighe.NTSGetCurrentDataRow("xxo_gescomm")) = "S" Or oCleGsre.bModCI Or oCleGsre.bModCAE Then
                    GctlSetVisEnab(ec_commeca, False)
                Else
                    ec_commeca.Enabled = False
                End If

            End If


            ' carica le unita ` di misura della riga scelta
            If Not ec_unmis.ColumnEdit Is Nothing Then
                ' The combo always reverts to the full dttUm first, and is narrowed only when the
                ' unit column is focused on a row that has an article code.
                CType(ec_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttUm
                If Not grvRighe.FocusedColumn Is Nothing Then
                    If grvRighe.FocusedColumn.Name = "ec_unmis" And _
                            NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)).Trim <> "" Then

                        ' liListCmb is hidden and the grid refreshed before its source is rebuilt,
                        ' and it is shown again at the end.
                        grvRighe.liListCmb.Visible = False
                        grRighe.Refresh()
                        ' GetArticoUnMis returns the article's units as one "§"-separated string,
                        ' and each piece becomes a row of a one-column table, e.g. "A§B" gives
                        ' rows "A" and "B"; an empty string gives a single empty row.
                        Stringa = oCleGsre.GetArticoUnMis(NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)))

                        ItemArt = Stringa.Split("§"c)

                        tb_codumis.Columns.Add("tb_codumis", GetType(String))

                        For gg = 0 To ItemArt.Length - 1
                            tb_codumis.Rows.Add(ItemArt(gg))
                        Next

                        tb_codumis.AcceptChanges()
                        CType(ec_unmis.ColumnEdit, NTSRepositoryItemComboBox).DataSource = tb_codumis

                        view.DataSource = tb_codumis
                        ' Moves the binding source forward until the current item equals the
                        ' cell's unit, ignoring case, so the list opens on the row's current unit;
                        ' if nothing matches, it ends on the last item.
                        For i = 0 To view.List.Count - 1
                            sUmisBarCodice = NTSCStr(CType(view.Current, DataRowView).Row("tb_codumis")).ToUpper()

                            If (sUmisBarCodice <> NTSCStr(grvRighe.GetFocusedRowCellValue(ec_unmis)).ToUpper()) Then
                                view.MoveNext()
                            Else
                                Exit For
                            End If
                        Next

                        grvRighe.liListCmb.DataSource = view
                        grvRighe.liListCmb.Visible = True

                    End If
                End If
            End If

            ' carica le taglie della riga scelta
            If Not ec_tctaglia.ColumnEdit Is Nothing Then
                CType(ec_tctaglia.ColumnEdit, NTSRepositoryItemComboBox).DataSource = dttTaglie
                If Not grvRighe.FocusedColumn Is Nothing Then
                    If grvRighe.FocusedColumn.Name = "ec_tctaglia" And _
                            Not NTSCStr(grvRighe.GetFocusedRowCellValue(ec_codart)) = "" Then

                        grvRighe.liListCmb.Visible = False
                        grRighe.Refresh()
                        ' Sizes come from GetArticoTaglie using the row's ec_tcindtagl converted
                        ' to an integer, then the list is positioned on the row's current size by
                        ' the same case-insensitive walk.
                        tb_codtagl = oCleGsre.GetArticoTaglie(NTSCInt(grvRighe.GetFocusedRowCellValue(ec_tcindtagl)))
                        tb_codtagl.AcceptChanges()
                        CType(ec_tctaglia.ColumnEdit, NTSRepositoryItemComboBox).DataSource = tb_codtagl

                        view1.DataSource = tb_codtagl
                        For i = 0 To view1.List.Count - 1
                            If (NTSCStr(CType(view1.Current, DataRowView).Row("tb_codtagl")).ToUpper() <> NTSCStr(grvRighe.GetFocusedRowCellValue(ec_tctaglia)).ToUpper()) Then
                                view1.MoveNext()
                            Else
                                Exit For
                            End If
                        Next

                        grvRighe.liListCmb.DataSource = view1
                        grvRighe.liListCmb.Visible = True
                    End If
                End If
            End If

            Return True

        Catch ex As Exception
            ' After an error is logged, the function returns its default value, False.
            strErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
#End Region ' funzioni di gestione righe
#End Region

    ''' <summary>
    ''' Fills the quantity, discount, price and allowance boxes from the current CORPO row, or shows
    ''' "0" in all four when there is no row or reading it fails.
    ''' </summary>
    Public Overridable Function AggiornaValoriCampi() As Boolean
        Try

            Dim dRiga As DataRow
            ' se cambio riga aggiorno i valori dei campi bindati fuori dalla 
            ' data grid
            If grvRighe.NTSGetCurrentDataRow() Is Nothing Then
                edQuant.Text = "0"
                edSconto.Text = "0"
                edPrezzo.Text = "0"
                edAbbuono.Text = "0"
                grvRighe.FocusedColumn = ec_codart
            Else
                Try
                    If GetCurrentCorpoRow() Is Nothing = False Then
                        dRiga = GetCurrentCorpoRow()
                        ' For rows whose xxo_reso is "R" or "D", the quantity is shown with its
                        ' sign flipped, e.g. an ec_quant of -2 displays as 2.
                        If NTSCStr(dRiga("xxo_reso")) = "R" Or NTSCStr(dRiga("xxo_reso")) = "D" Then
                            edQuant.Text = NTSCStr(-NTSCDec(dRiga("ec_quant")))
                        Else
                            edQuant.Text = NTSCStr(dRiga("ec_quant"))
                        End If

                        edSconto.Text = NTSCStr(dRiga("ec_scont1"))
                        ' Reads et_scorpo from TESTA row 0: "N" shows the net ec_prezzo, and any
                        ' other value shows ec_preziva; a missing header row falls into the inner
                        ' Catch, which zeros the fields.
                        If NTSCStr(dsGsre.Tables("TESTA").Rows(0)("et_scorpo")) = "N" Then
                            edPrezzo.Text = NTSCStr(dRiga("ec_prezzo"))
                        Else
                            edPrezzo.Text = NTSCStr(dRiga("ec_preziva"))
                        End If
                        edAbbuono.Text = NTSCStr(dRiga("ec_scontv"))
                        dRiga = Nothing
                    Else
                        edQuant.Text = "0"
                        edSconto.Text = "0"
                        edPrezzo.Text = "0"
                        edAbbuono.Text = "0"
                    End If
                Catch ex As Exception
                    ' Any failure while reading the row resets the four boxes to "0" without
                    ' reporting an error.
                    edQuant.Text = "0"
                    edSconto.Text = "0"
                    edPrezzo.Text = "0"
                    edAbbuono.Text = "0"
                End Try
            End If

            Return True
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function Salva(ByVal bAllowCancel As Boolean) As Boolean

        Dim nReturn As Integer
        Dim ris As DialogResult
        Dim bStampaOrd, bStampaNoPrz As Boolean
        Dim strMsgConferma As String = ""
        Dim strTipork As String = "U"

        ' The FRMRESTCO dialog is created before the Try and disposed in Finally on every path,
        ' including the ones where it is never shown.
        Dim frm As FRMRESTCO = CType(NTSNewFormModal("FRMRESTCO"), FRMRESTCO)

        Try

            ' se non è visibile è dopo elapsed time vuol dire che la form è stata chiusa 
            ' con la X oppure è già stato salvato un comando e non deve fare nulla
            If edEt_conto.Visible = False Then Return True

            ' Commits the control being edited so that the checks below see its value.
            ValidaLastControl()

            If dsGsre.Tables.Count = 0 Then Return True
            If dsGsre.Tables("CORPO").Rows.Count = 0 Then Return True

            ' Any CORPO row with xxo_comanda greater than 0 blocks the save with an error.
            If dsGsre.Tables("CORPO").Select("xxo_comanda > 0").Length > 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 130794335699681839, "Non è possibile sospendere una comanda che evade altre comande"))
                Return False
            End If

            ' strTipork is "U" for an existing order and "N" for a new one, and it is passed to
            ' SalvaComanda.
            If oCleGsre.bNew Then
                strTipork = "N"
            End If

            If Not GctlControllaOutNotEqual() Then Return False

            Select Case oCleGsre.strTipo
                Case "C"
                    ' FRMRESTCO's nReturn: 0 aborts, 1 saves only, 2 saves and prints with prices,
                    ' 3 saves and prints without prices; any other value leaves ris unset, so
                    ' nothing is saved and True is returned.
                    If Not bAllowCancel Then
                        If Not frm.Init(oMenu, Nothing, DittaCorrente, Nothing) Then Return False
                        frm.ShowDialog()
                        Select Case frm.nReturn
                            Case 0
                                Return False
                            Case 1
                                ris = DialogResult.Yes
                            Case 2
                                bStampaOrd = True
                                bStampaNoPrz = False
                                ris = DialogResult.Yes
                            Case 3
                                bStampaOrd = True
                                bStampaNoPrz = True
                                ris = DialogResult.Yes
                        End Select
                    Else
                        strMsgConferma = oApp.Tr(Me, 129405273072988062, "Salvare la comanda?")
                    End If
                Case "D"
                    strMsgConferma = oApp.Tr(Me, 129665122656093750, "Confermi le modifiche al documento?")
                Case "O"
                    strMsgConferma = oApp.Tr(Me, 129665122664062500, "Confermi le modifiche all'ordine?")
            End Select

            ' Every case except "C" without bAllowCancel asks strMsgConferma; with bAllowCancel,
            ' Cancel returns False and No returns True without saving, while without it No returns
            ' False.
            If oCleGsre.strTipo <> "C" Or bAllowCancel Then

                If bAllowCancel Then
                    ris = oApp.MsgBoxInfoYesNoCancel_DefYes(strMsgConferma)
                    If ris = DialogResult.Cancel Then Return False
                    If ris = DialogResult.No Then Return True
                Else
                    ris = oApp.MsgBoxInfoYesNo_DefYes(strMsgConferma)
                    If ris = DialogResult.No Then Return False
                End If

            End If

            If ris = DialogResult.Yes Then

                ' aggiunto per gestire le cancellazioni
                Me.Cursor = Cursors.WaitCursor

                ' bReqAuth stays True while each CorpoTestPreSalva check runs, and the first
                ' failing row aborts the save; Finally clears the flag even on that early return.
                oCleGsre.bReqAuth = True
                For nReturn = 0 To dsGsre.Tables("CORPO").Rows.Count - 1
                    If Not oCleGsre.CorpoTestPreSalva(dsGsre.Tables("CORPO"), nReturn) Then
                        Return False
                    End If
                Next
                oCleGsre.bReqAuth = False

                ' Ripresa dalla funzione Aggiorna del CLE ...
                If Not oCleGsre.RecordSalva(dcCorpo.Position, False, grvRighe.NTSGetCurrentDataRow) Then Return False

                ' necessario per accettare le modifiche nel caso in cui non vengano previste
                ' righe di spese o bolli
                oCleGsre.dttEc.AcceptChanges()

                ' scarica il comando
                If Not oCleGsre.SalvaComanda(strTipork) Then Return False

                ' se è andato a buon fine salva la configurazione della griglia nel caso in cui
                ' fossero state fatte delle modifiche all'ampiezza delle colonne della gridcontrol
                GctlSaveConfigGrid()

                ' memorizzo l`ultimo numero doc per stampare correttamente il documento
                ' qui non leggo il contatore nuovo perchè viene incrementato con minTransactionStart
                nReturn = NTSCInt(dsGsre.Tables("TESTA").Rows(0)("et_numcom"))

                ' messaggio nuovo comanda cliente/documento ecc
                NuovaComanda()

                ' stampa automatica della comanda
                If bStampaOrd Then
                    ' IIf maps bStampaNoPrz to 0 and otherwise 1; nReturn now holds the et_numcom
                    ' read before NuovaComanda reset the header, so the saved order's number is
                    ' printed.
                    StampaComanda(NTSCInt(IIf(bStampaNoPrz, 0, 1)), nReturn)
                End If

            End If

            ' Also reached when the user did not confirm with Yes, so True does not by itself mean
            ' data was saved.
            Return True

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Disposes the dialog, restores the cursor and clears bReqAuth on every exit, errors
            ' included.
            If Not frm Is Nothing Then frm.Dispose()
            frm = Nothing
            Me.Cursor = Cursors.Default
            oCleGsre.bReqAuth = False
        End Try
    End Function

    Public Overridable Function NuovaComanda() As Boolean

        Try

            ' If the controller cannot prepare a new order, the form closes and False is returned.
            If Not oCleGsre.NuovaComanda(DittaCorrente, dsGsre) Then
                Close()
                Return False
            End If

            DisattivaVenditaGiftCard()

            GctlSetVisEnab(grvRighe, False)

            ' nasconde le colonne scorpo
            VisualizzaColonneScorporo()

            GctlSetVisEnab(grvRighe, False)

            ' A non-empty strElevaUtente is cleared and ModificaMaschera applied again, so the
            ' value does not carry over into the next order.
            If strElevaUtente.Trim <> "" Then
                strElevaUtente = ""
                ModificaMaschera()
            End If

            lbN.Visible = True
            lbEt_serie.Visible = False
            lbEt_anno.Visible = False
            lbXx_tipork.Visible = False

            ' bNoAperturaCassa disables the suspend and cancel buttons; otherwise GctlSetVisEnab
            ' decides their state.
            If oCleGsre.bNoAperturaCassa Then
                cmdSospendi.Enabled = False
                cmdCancella.Enabled = False
            Else
                GctlSetVisEnab(cmdSospendi, False)
                GctlSetVisEnab(cmdCancella, False)
            End If

            lbEt_numcom.TextAlign = ContentAlignment.MiddleCenter

            ' The binding sources are disposed and recreated over the TESTA and CORPO tables that
            ' oCleGsre.NuovaComanda has just refilled: Bindcontrols runs after dcTesta exists, and
            ' the grid and filter after dcCorpo.
            dcTesta.Dispose()
            dcTesta = New BindingSource
            dcTesta.DataSource = dsGsre.Tables("TESTA")
            Bindcontrols()

            dcCorpo.Dispose()
            dcCorpo = New BindingSource
            dcCorpo.DataSource = dsGsre.Tables("CORPO")
            grRighe.DataSource = dcCorpo

            ApplicaDcFilter()

            ' AcceptChanges marks every row of the reloaded dataset Unchanged, so the new order
            ' starts with no pending edits.
            dsGsre.AcceptChanges()

            ' rimettiamo a zero i totali della scrivania
            edQuant.Text = "0"
            ' Resets the quantity, price, discount, allowance and stock boxes shown beside the
            ' grid.
            edPrezzo.Text = "0"
            edSconto.Text = "0"
            edAbbuono.Text = "0"
            edDisponib.Text = "0"
            edDispNetta.Text = "0"
            edOrdinato.Text = "0"
            edImpegnato.Text = "0"
            edEsistenza.Text = "0"

            ' Hides the fulfilment columns for the new order.
            ec_flevas.Visible = False
            ec_quaeva.Visible = False
            ec_coleva.Visible = False

            ' Puts input on the article code box and the grid's article column, ready for the
            ' first line.
            edCodart.Focus()
            grvRighe.FocusedColumn = ec_codart

            Return True

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' GC.Collect runs in Finally after every reset, whether it succeeded or not.
            System.GC.Collect()
        End Try
    End Function

End Class
