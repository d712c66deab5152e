' Shows the rows of the LISTINI table, loaded by a CLEMGELAR entity, in an editable grid where the
' user can save, delete or restore rows before deciding whether to go on with the elaboration. The
' caller runs Init and then InitEntity to give the form its entity; the Load handler then sets up
' the columns, opens the data through VrisApri and binds it to the grid via dcVris. Saving,
' deleting and restoring all go through the entity's Vris methods, keyed on the binding source
' position and filter. The entity's nVrisRichiesta field is the shared flag: only the elaborate
' button sets it to 1, and closing with rows while it is 0 asks the user to confirm cancelling.
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base

Partial Public Class FRMMGVRIS
    Inherits FRM__CHIL

    ''' <summary>
    ''' Entity that loads, saves and restores the grid data; InitEntity must set it before the form
    ''' loads, because InitControls and the Load handler both call it.
    ''' </summary>
    Public oCleElar As CLEMGELAR
    Public oCallParams As CLE__CLDP

    '-------------
    'Binding Source
    '-------------
    Public dcVris As New BindingSource
    ''' <summary>
    ''' Filled by oCleElar.VrisApri in the Load handler and stays Nothing until then.
    ''' </summary>
    Public dsVris As DataSet = Nothing

    '-------------
    'Variabili
    '-------------
    Public strVrisCodart As String

    ''' <summary>
    ''' Wires the form to the menu and application and builds the designer controls. It picks the
    ''' company from the Ditta argument when that is non-empty, otherwise from the application. It
    ''' always returns True, and SharedControls is not read.
    ''' </summary>
    Function Init(ByRef Menu As CLE__MENU, _
                  ByRef Param As CLE__CLDP, _
           Optional ByVal Ditta As String = "", _
           Optional ByRef SharedControls As CLE__EVNT = Nothing _
                  ) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        If Ditta <> "" Then
            Me.DittaCorrente = Ditta
        Else
            Me.DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""

        InitializeComponent()
        ' Taken after InitializeComponent, so the designer size becomes the smallest size the user
        ' can shrink the form to.
        Me.MinimumSize = Me.Size

        Return True

    End Function

    Public Overridable Sub InitEntity(ByRef cleElar As CLEMGELAR)

        oCleElar = cleElar

        ' Routes the entity's RemoteEvent to GestisciEventiEntity; the event is reached through a
        ' cast to CLE__BASE.
        AddHandler DirectCast(oCleElar, CLE__BASE).RemoteEvent, AddressOf GestisciEventiEntity

    End Sub

    Public Overridable Sub InitControls()


        ' Puts the controls into initialization mode. The closing call with True at the end still
        ' runs after an error, because the block below catches every exception.
        InitControlsBeginEndInit(Me, False)

        Try
            ' A missing toolbar image must not stop the set-up, so errors here are ignored and the
            ' column set-up below still runs.
            Try
                '------------------
                'Toolbar principale
                '------------------
                tlbElabora.GlyphPath = Me.oApp.ChildImageDir & "\elabora.gif"
                tlbSalva.GlyphPath = Me.oApp.ChildImageDir & "\save.gif"
                tlbCancella.GlyphPath = Me.oApp.ChildImageDir & "\delete.gif"
                tlbRipristina.GlyphPath = Me.oApp.ChildImageDir & "\restore.gif"
                tlbGuida.GlyphPath = Me.oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = Me.oApp.ChildImageDir & "\exit.gif"
            Catch exc As Exception
                'Non far nulla
            End Try
            Me.tlbMain.NTSSetToolTip()
            grvVris.NTSSetParam(oMenu, oApp.Tr(Me, 128563535825894188, "Visualizza risultati"))
            '######################################################################################################
            ' LISTINI RINFUSE
            lc_codart.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128695754866307740, "Cod. articolo"), 0, True)
            ' Price columns take their display format from the entity's TrovaFmtPrz, so they
            ' follow the entity's price formatting.
            lc_prezzo.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 128695754866932752, "Prezzo attuale"), oCleElar.TrovaFmtPrz(0), 15)
            ' Numeric columns get a format, a length and a range; here the price list number
            ' accepts whole values from 0 to 9999.
            lc_listino.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 128695754867245258, "Listino"), "0", 4, 0, 9999)
            lc_datagg.NTSSetParamDATA(Me.oMenu, Me.oApp.Tr(Me, 128695754867401511, "Data inizio"), True)
            lc_datscad.NTSSetParamDATA(Me.oMenu, Me.oApp.Tr(Me, 128695754867557764, "Data fine"), True)
            lc_conto.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 128695754867714017, "Cliente/forn."), "0", 9, 0, 999999999)
            lc_fase.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 128695754868026523, "Fase"), "0", 4, 0, 9999)
            lc_unmis.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128695754868339029, "U.M."), 0, True)
            lc_tipo.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128695754868495282, "Tipo"), 0, True)
            lc_daquant.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 128695754868651535, "Da quantità"), "#,##0.00", 15)
            lc_aquant.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 128695754868807788, "A quantità"), "#,##0.00", 15)
            lc_codlavo.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 128695754868964041, "Cod.lav."), "0", 4, 0, 9999)
            lc_codvalu.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 128695754869276547, "Valuta"), "0", 4, 0, 9999)
            lc_codtpro.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 128695754869589053, "Cod. promoz."), "0", 4, 0, 9999)
            lc_perqta.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 128695754869901559, "Q.tà prezzo"), "#,##0.00", 15)
            lc_note.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128695754870057812, "Note"), 0, True)
            lc_netto.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128695754870214065, "Prezzo netto"), 0, True)
            '######################################################################################################
            ' ARTICOLI EDI
            ar_codart.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128695754870370318, "Cod. articolo"), 0, True)
            ar_codpdon.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 128695754870526571, "Cod. relaz. listini"), "0", 4, 0, 9999)
            ar_gesvar.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128695754870682824, "Gest. varianti"), 0, True)
            ar_prevar.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128695754870839077, "Prezzi per var."), 0, True)
            ar_codroot.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128695754870995330, "Codice root"), 0, True)
            ar_codvar1.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128695754871151583, "Cod. variante 1"), 0, True)
            ar_conver.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 128695754871307836, "Rap. convers."), "#,##0.00", 15)
            ar_qtacon2.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 128695754871464089, "Qta confez. 2"), "#,##0.00", 15)
            ar_confez2.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128695754871620342, "Confez. 2"), 0, True)
            ar_unmis2.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128695754871776595, "U.M. 2"), 0, True)
            '/*****************/
            ' CAMPI ESTERNI  *
            '/*****************/
            xx_codart.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128695762796151613, "Descr. articolo"), 0, True)
            xx_nuovovalore.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 128695762796464097, "Prezzo nuovo"), oCleElar.TrovaFmtPrz(0), 15)
            xx_conto.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128695762797245307, "Descrizione"), 0, True)
            xx_fase.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128695762797557791, "Descr. fase"), 0, True)
            xx_codlavo.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128695762798495243, "Descr.lav."), 0, True)
            xx_codvalu.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128695762798807727, "Descr.valuta"), 0, True)
            xx_codtpro.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 128695762799120211, "Descr. promoz."), 0, True)
            xx_prezzobase.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 128814363339762804, "Prezzo base"), oCleElar.TrovaFmtPrz(0), 15)
            xx_percvar.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 130203590212944215, "% Variazione"), Me.oApp.FormatSconti, 6)
            ' Unlike the other code columns, this one accepts a minimum of -1. It is tied to
            ' lc_conto through CliePerDestdiv, so it is handled together with the
            ' customer/supplier in that column.
            lc_coddest.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 129048472787388675, "Destinazione diversa"), "0", 9, -1, 999999999)
            lc_coddest.CliePerDestdiv = lc_conto
            xx_coddest.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 130585244380533691, "Descr. destinazione diversa"), 0, True)
            '/*****************/
            ' AGGIUNTA CAMPI *
            '/*****************/
            ' Colonna backcolor_row di tipo integer non visibile che contiene il colore 
            ' di background
            Me.grvVris.AddColumnBackColor("backcolor_row")

            ' Runs after every column is set, so a script hooked on InitControls sees the finished
            ' grid.
            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch exc As Exception
            Dim strRetErr As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub

    ''' <summary>
    ''' Chiamata in caso di conferma
    ''' </summary>
    Public Overridable Function Salva() As Boolean

        Try

            ' Pushes the value of the control being edited into the data before the row is checked
            ' for changes.
            Me.ValidaLastControl()

            'Standard
            Select Case Me.grvVris.NTSSalvaRigaCorrente(dcVris, oCleElar.VrisRecordIsChanged, False)

                ' Yes means the row was changed and the save was confirmed. Field rules are
                ' checked before the entity writes the row, and a failure in either step returns
                ' False and keeps the edit.
                Case Windows.Forms.DialogResult.Yes

                    If Not Me.GctlControllaOutNotEqual() Then Return False
                    If Not oCleElar.VrisSalva(False) Then Return False

                ' No discards the edit: the entity restores the row at the current position under
                ' the current filter.
                Case Windows.Forms.DialogResult.No

                    oCleElar.VrisRipristina(dcVris.Position, dcVris.Filter)

                ' Cancel returns False, so callers keep the user on the row or keep the form open.
                Case Windows.Forms.DialogResult.Cancel

                    Return False

                Case Windows.Forms.DialogResult.Abort

                    'Non ci sono stati cambiamenti sul db quindi non fare nulla

            End Select

            ' Also reached for No and Abort. On an exception the Catch falls out of the function,
            ' which then returns the default False.
            Return True

        Catch exc As Exception
            Dim strRetErr As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    '   Window Event(s)
    Public Overridable Sub FRMMGVRIS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            ' Both disposals share one Try, so an error from dsVris still being Nothing is
            ' swallowed.
            dcVris.Dispose()
            dsVris.Dispose()
        Catch
        End Try

    End Sub

    Public Overridable Sub FRMMGVRIS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            InitControls()
            ' Cleared before loading, so a request left from an earlier run cannot skip the cancel
            ' prompt on closing.
            oCleElar.nVrisRichiesta = 0

            ' If the entity cannot supply the data, the form closes without binding anything.
            If Not oCleElar.VrisApri(Me.DittaCorrente, dsVris) Then
                Me.Close()
                Exit Sub
            End If
            dcVris.DataSource = dsVris.Tables("LISTINI")
            ' Each loaded row gets its colour before the grid is bound, so the first display
            ' already shows negative variations in red.
            For Each dtr As DataRow In dsVris.Tables("LISTINI").Rows
                Me.AssegnaColoriGriglia(dtr)
            Next
            grVris.DataSource = dcVris
            ' Rows cannot be added here; the grid only edits the rows the entity loaded.
            grvVris.NTSAllowInsert = False
            Me.GctlSetRoules()

            Me.Cursor = Windows.Forms.Cursors.Default

        Catch exc As Exception
            Me.Cursor = Windows.Forms.Cursors.Default
            Dim strRetErr As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub FRMMGVRIS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' A pending edit that the user cancels, or that fails to save, keeps the form open.
        If Not Salva() Then e.Cancel = True

        ' With no rows there is nothing to elaborate, so the form closes without asking.
        If Me.grvVris.RowCount > 0 Then
            ' A value of 1 means the elaborate button closed the form, so no confirmation is
            ' asked. With 0 the user must confirm cancelling, and answering No, the default
            ' button, keeps the form open.
            If oCleElar.nVrisRichiesta = 0 Then
                Dim res As DialogResult = Me.oApp.MsgBoxInfoYesNo_DefNo(Me.oApp.Tr(Me, 128696615682317817, _
                                           "Confermi l'annullamento del'elaborazione?"))
                If res = Windows.Forms.DialogResult.Yes Then
                    oCleElar.nVrisRichiesta = 0
                Else
                    e.Cancel = True
                End If
            Else

            End If
        Else

        End If


    End Sub

#Region " Toolbar Gestionale"

    Public Overridable Sub tlbElabora_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbElabora.ItemClick

        Try
            ' Sets the elaborate request before closing, so FormClosing skips the cancel prompt;
            ' the save check in FormClosing still applies.
            oCleElar.nVrisRichiesta = 1
            Me.Close()
        Catch exc As Exception
            Dim strRetErr As String = CLN__STD.GestError(exc, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick

        Try
            ' The result is ignored here; Salva reports its own errors and leaves a rejected edit
            ' in place.
            Me.Salva()
        Catch exc As Exception
            Dim strRetErr As String = CLN__STD.GestError(exc, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick

        Try
            ' The grid helper asks for confirmation and removes the row. Only after that does the
            ' entity write the removal, with VrisSalva called with True instead of the False used
            ' for edited rows.
            If Me.grvVris.NTSDeleteRigaCorrente(Me.dcVris, True, Nothing) Then
                oCleElar.VrisSalva(True)
            Else
                Exit Sub
            End If

        Catch exc As Exception
            Dim strRetErr As String = CLN__STD.GestError(exc, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick

        Try
            ' The Before call asks for confirmation. The entity then reloads the row at the
            ' current position and filter, and the After call refreshes the grid.
            If Not Me.grvVris.NTSRipristinaRigaCorrenteBefore(Me.dcVris, True) Then Exit Sub

            oCleElar.VrisRipristina(dcVris.Position, dcVris.Filter)
            Me.grvVris.NTSRipristinaRigaCorrenteAfter()
        Catch exc As Exception
            Dim strRetErr As String = CLN__STD.GestError(exc, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Opens help by sending the F1 key to the active window, so it relies on the form's own F1
    ''' handling.
    ''' </summary>
    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick

        'Richiama l'help
        SendKeys.Send("{F1}")

    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick

        ' The form is left only once pending changes are saved or discarded.
        If Not Me.Salva() Then Exit Sub

        'Standard
        Me.Close()

    End Sub

#End Region

#Region " Grid Event(s)"

    ''' <summary>
    ''' Saves each edited row as the grid leaves it, and a failed save blocks the row change. The
    ''' row is recoloured either way, because its percentage may have changed.
    ''' </summary>
    Public Overridable Sub grvVris_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As RowAllowEventArgs) Handles grvVris.NTSBeforeRowUpdate
        Try
            If Not Me.Salva() Then
                e.Allow = False
            End If

            Me.AssegnaColoriGriglia(grvVris.NTSGetCurrentDataRow)

        Catch exc As Exception
            Dim strRetErr As String = CLN__STD.GestError(exc, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try

    End Sub

#End Region

#Region " Eventi aggiuntivi"

    ''' <summary>
    ''' Sets backcolor_row to Color.Red's ARGB value when xx_percvar is below zero and to -1
    ''' otherwise; for example -2.5 gives red and 0 gives -1. The column is added to the table if it
    ''' is absent. Writing the colour must not make the row or the entity look modified, so an
    ''' Unchanged row is accepted again and bHasChanges is put back. Returns True, also for a
    ''' Nothing row.
    ''' </summary>
    Public Overridable Function AssegnaColoriGriglia(ByRef dtrT As DataRow) As Boolean

        Try
            Dim lStatoOrg As DataRowState
            Dim bChangeOrg As Boolean

            If dtrT Is Nothing Then Return True

            lStatoOrg = dtrT.RowState
            bChangeOrg = oCleElar.bHasChanges

            'Controllo l'esistenza della colonna backcolor_row
            If Not dtrT.Table.Columns.Contains("backcolor_row") Then
                dtrT.Table.Columns.Add("backcolor_row", GetType(System.Int32))

            End If
            'inizializzazione colore di background
            dtrT("backcolor_row") = -1

            'Impostazione colore di background
            If CLN__STD.NTSCDec(dtrT("xx_percvar")) < 0 Then

                dtrT("backcolor_row") = Color.Red.ToArgb

            End If


            ' A row that already had edits keeps them pending, because AcceptChanges here would
            ' also commit the user's changes.
            If lStatoOrg = DataRowState.Unchanged Then
                dtrT.AcceptChanges()
            End If
            oCleElar.bHasChanges = bChangeOrg

            Return True

        Catch exc As Exception
            Dim strRetErr As String = CLN__STD.GestError(exc, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

#End Region


End Class
