' Handles the toolbar and combo-box events of a form that edits transport-cost records held in
' table SPETRASP of dsSprt, shown through the binding source dcSprt, with loading, change tracking
' and saving handed to oCleVett. Apri loads the rows for the current company, binds the controls
' and moves to the first row, starting a new record when the table is empty. Every navigation
' button first calls Salva, which asks the user about pending changes and then saves them,
' discards them or stops the move. The zoom button opens a dedicated lookup for the code field and
' the standard lookup for any other control. Three combo boxes switch the unit and caption labels
' of the bracket rows between weight, currency, percentage and value wording.
#Region "Imports"
Imports System
Imports System.Data
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Drawing
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_DB
Imports SytaVan.CLN__APP
Imports SytaVan.CLU__STR
Imports SytaVan.CLNENT01
Imports SytaVan.CLNENT03
Imports SytaVan.CLNENT07
Imports SytaVan.CLNAZ
#End Region

Partial Public Class FRMVESPRT
    Inherits FRM__CHIL

#Region " Dichiarazioni "

    'Propieta locali

#End Region ' Dichiarazioni

#Region " Eventi "

    ''' <summary>
    ''' Opens a lookup for the control that has focus. The code field gets the "ZOOMTABPORT" lookup
    ''' scoped to the current company, and every other control falls back to the standard zoom.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim oControl As System.Windows.Forms.Control
        Dim oCleZoom As CLE__PATB
        Dim ex As Exception
        Dim strTitle As String

        Try

            ' Nothing here means no control on the form can take a zoom, so the button does
            ' nothing.
            oControl = NTSFindControlForZoom()
            If oControl Is Nothing Then Exit Sub

            oCleZoom = New CLE__PATB

            ' The code field is tested through Focused, so the special lookup applies only while
            ' the caret is in that field.
            If edSt_codport.Focused Then

                'Setto FastZoom
                SetFastZoom(edSt_codport.Text, oCleZoom)

                'Da Zoom START
                NTSZOOM.strIn = edSt_codport.Text
                ' ZoomStrIn starts from the text placed in NTSZOOM.strIn and leaves the chosen
                ' code in the same property.
                NTSZOOM.ZoomStrIn("ZOOMTABPORT", DittaCorrente, oCleZoom)
                ' The value is written back only when the lookup returned a different code, so a
                ' cancelled lookup or the same pick leaves the field as it was.
                If NTSZOOM.strIn <> edSt_codport.Text Then
                    edSt_codport.NTSTextDB = NTSZOOM.strIn
                End If

            Else
                NTSCallStandardZoom()
            End If

        Catch ex
            ' As in every handler here, the exception goes to GestError with this form and the
            ' application's error settings, and it is not rethrown. The user stays on the form.
            strTitle = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    ''' <summary>
    ''' The move runs only after Salva returns True. If the user cancels, a check fails, the save
    ''' fails or an error occurs, the form stays on the current row and keeps the unsaved edits.
    ''' Previous, next and last below follow the same rule.
    ''' </summary>
    Public Overridable Sub tlbPrimo_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrimo.ItemClick
        Dim ex As Exception
        Dim strTitle As String

        Try
            If Not Salva() Then Exit Sub
            dcSprt.MoveFirst()

        Catch ex
            strTitle = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbPrecedente_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecedente.ItemClick
        Dim ex As Exception
        Dim strTitle As String

        Try
            If Not Salva() Then Exit Sub
            dcSprt.MovePrevious()

        Catch ex
            strTitle = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbSuccessivo_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSuccessivo.ItemClick
        Dim ex As Exception
        Dim strTitle As String

        Try
            If Not Salva() Then Exit Sub
            dcSprt.MoveNext()

        Catch ex
            strTitle = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbUltimo_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbUltimo.ItemClick
        Dim ex As Exception
        Dim strTitle As String

        Try
            If Not Salva() Then Exit Sub
            dcSprt.MoveLast()

        Catch ex
            strTitle = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Sends an F1 keystroke to the active window and waits for it to be processed, so help opens
    ''' through the normal F1 handling.
    ''' </summary>
    Public Overridable Sub tlbGuida_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        SendKeys.SendWait("{F1}")
    End Sub

    ''' <summary>
    ''' Closing goes through the normal form-close path, and any error raised there is reported
    ''' instead of escaping the toolbar event.
    ''' </summary>
    Public Overridable Sub tlbEsci_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Dim ex As Exception
        Dim strTitle As String

        Try
            Me.Close()
        Catch ex
            strTitle = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region ' Eventi

#Region " Procedure "

    ''' <summary>
    ''' Loads the records and prepares the form. It returns True when the form is ready and False
    ''' when loading fails or an exception occurs. A Function that leaves through the Catch block
    ''' returns the default value, False.
    ''' </summary>
    Public Overridable Function Apri() As Boolean
        Dim ex As Exception
        Dim strTitle As String

        Try

            ' Existing bindings are cleared before Bindcontrols runs again, so no control stays
            ' bound to an earlier copy of the data.
            NTSFormClearDataBinding(Me)

            ' If the load for the current company fails, the form closes at once and the caller
            ' gets False.
            If Not oCleVett.SprtApri(DittaCorrente, dsSprt) Then Me.Close() : Return False

            ' The binding source is pointed at the SPETRASP table before binding, because
            ' Bindcontrols binds the controls to dcSprt.
            dcSprt.DataSource = dsSprt.Tables("SPETRASP")
            ' AcceptChanges marks the rows just loaded as Unchanged, so they start from a clean
            ' state and are not seen as edits.
            dsSprt.AcceptChanges()

            ' With existing rows, the code field is disabled, so the key of a stored record cannot
            ' be edited. On an empty table it stays enabled for the new record.
            If dsSprt.Tables("SPETRASP").Rows.Count > 0 Then edSt_codport.Enabled = False
            'Bind dei controls a dcSprt
            Bindcontrols()

            ' An empty table starts a new record at once by calling the New button handler
            ' directly.
            If dsSprt.Tables("SPETRASP").Rows.Count = 0 Then
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If

            ' ResetBindings(False) refreshes the values shown in the bound controls without
            ' rebuilding their structure, and then the position is set to the first row.
            dcSprt.ResetBindings(False)
            dcSprt.MoveFirst()

            Return True

        Catch ex
            strTitle = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Function
    ''' <summary>
    ''' Makes pending edits final or dismisses them before the form leaves the current row. It
    ''' returns False only when the caller must stop: a failed check, a cancel, a failed save or an
    ''' exception, which leaves through Catch with the default False. With no changes, it returns
    ''' True without prompting.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Dim ex As Exception
        Dim strTitle As String
        Dim AsvButton As DialogResult

        Try
            'Mi assicuro che l'ultimo controllo il cui testo e' stato cambiato
            ValidaLastControl()

            'Se non ci sono stati cambiamenti ritorno True
            If oCleVett.SprtRecordIsChanged Then

                ' A failed check ends the save before the user is asked anything, and the edits
                ' stay in place.
                If Not GctlControllaOutNotEqual() Then Return False

                'Richiedo l'OK all'utente
                AsvButton = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128306257061636669, "Salvo la spesa di trasporto?"))
                ' Cancel is treated like a failed check, so the caller keeps the current row.
                If AsvButton = DialogResult.Cancel Then Return False
                If AsvButton = DialogResult.Yes Then
                    ' SprtSalva is called with False. If it fails, False goes back so navigation
                    ' does not discard the edits.
                    If Not oCleVett.SprtSalva(False) Then Return False
                    ' After a successful save the table has at least one row, so the code field is
                    ' locked in the same way as in Apri.
                    If dsSprt.Tables("SPETRASP").Rows.Count > 0 Then edSt_codport.Enabled = False
                End If
                ' Answering No undoes the edits by calling the restore button handler directly,
                ' and Salva still returns True so the pending move goes ahead.
                If AsvButton = DialogResult.No Then tlbRipristina_ItemClick(Nothing, Nothing)

            End If

            Return True
        Catch ex
            strTitle = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

#End Region ' Procedure

    ''' <summary>
    ''' When the combo box changes, the eight unit labels are set to kilograms for "P" or to the
    ''' application's current currency for "V". Any other value, including no selection, leaves the
    ''' labels as they are.
    ''' </summary>
    Public Overridable Sub cbSt_addclie_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbSt_addclie.SelectedIndexChanged

        Dim ex As Exception
        Dim strTitle As String

        Try
            ' SelectedValue is an Object, so each Case compares it with the string at run time.
            Select Case cbSt_addclie.SelectedValue
                Case "P"
                    lb1.Text = "Kg"
                    lb2.Text = "Kg"
                    lb3.Text = "Kg"
                    lb4.Text = "Kg"
                    lb5.Text = "Kg"
                    lb6.Text = "Kg"
                    lb7.Text = "Kg"
                    lb8.Text = "Kg"
                Case "V"
                    lb1.Text = oApp.ValutaCorrente
                    lb2.Text = oApp.ValutaCorrente
                    lb3.Text = oApp.ValutaCorrente
                    lb4.Text = oApp.ValutaCorrente
                    lb5.Text = oApp.ValutaCorrente
                    lb6.Text = oApp.ValutaCorrente
                    lb7.Text = oApp.ValutaCorrente
                    lb8.Text = oApp.ValutaCorrente
            End Select

        Catch ex
            strTitle = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' Sets the nine bracket captions to percentage wording for "P" or value wording for "V". Each
    ''' text goes through oApp.Tr with its own numeric key, so it can be translated. Other values
    ''' leave the captions unchanged.
    ''' </summary>
    Public Overridable Sub cbSt_percval_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbSt_percval.SelectedIndexChanged

        Dim ex As Exception
        Dim strTitle As String

        Try
            Select Case cbSt_percval.SelectedValue
                Case "P"
                    lbSt_val1Label.Text = oApp.Tr(Me, 130420504708519346, "Percentuale scaglione 1")
                    lbSt_val2Label.Text = oApp.Tr(Me, 130420505296648110, "Percentuale scaglione 2")
                    lbSt_val3Label.Text = oApp.Tr(Me, 130420505532743371, "Percentuale scaglione 3")
                    lbSt_val4Label.Text = oApp.Tr(Me, 130420505604775082, "Percentuale scaglione 4")
                    lbSt_val5Label.Text = oApp.Tr(Me, 130420505680400566, "Percentuale scaglione 5")
                    lbSt_val6Label.Text = oApp.Tr(Me, 130420505756182301, "Percentuale scaglione 6")
                    lbSt_val7Label.Text = oApp.Tr(Me, 130420505892901926, "Percentuale scaglione 7")
                    lbSt_val8Label.Text = oApp.Tr(Me, 130420505968214908, "Percentuale scaglione 8")
                    lbSt_val9Label.Text = oApp.Tr(Me, 130420506051652942, "Percentuale scaglione 9")
                Case "V"
                    lbSt_val1Label.Text = oApp.Tr(Me, 130420506134622223, "Valore scaglione 1")
                    lbSt_val2Label.Text = oApp.Tr(Me, 130420506202278906, "Valore scaglione 2")
                    lbSt_val3Label.Text = oApp.Tr(Me, 130420506294623247, "Valore scaglione 3")
                    lbSt_val4Label.Text = oApp.Tr(Me, 130420506364311193, "Valore scaglione 4")
                    lbSt_val5Label.Text = oApp.Tr(Me, 130420506439155422, "Valore scaglione 5")
                    lbSt_val6Label.Text = oApp.Tr(Me, 130420506508843368, "Valore scaglione 6")
                    lbSt_val7Label.Text = oApp.Tr(Me, 130420506580562577, "Valore scaglione 7")
                    lbSt_val8Label.Text = oApp.Tr(Me, 130420506652281786, "Valore scaglione 8")
                    lbSt_val9Label.Text = oApp.Tr(Me, 130420506722750987, "Valore scaglione 9")
            End Select

        Catch ex
            strTitle = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' Applies the same "P"/"V" switch to the second set of nine bracket captions. These texts are
    ''' assigned directly, without going through oApp.Tr.
    ''' </summary>
    Public Overridable Sub cbSt_percvalcs_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbSt_percvalcs.SelectedIndexChanged

        Dim ex As Exception
        Dim strTitle As String

        Try
            Select Case cbSt_percvalcs.SelectedValue
                Case "P"
                    lbSt_valcs1Label.Text = "Percentuale scaglione 1"
                    lbSt_valcs2Label.Text = "Percentuale scaglione 2"
                    lbSt_valcs3Label.Text = "Percentuale scaglione 3"
                    lbSt_valcs4Label.Text = "Percentuale scaglione 4"
                    lbSt_valcs5Label.Text = "Percentuale scaglione 5"
                    lbSt_valcs6Label.Text = "Percentuale scaglione 6"
                    lbSt_valcs7Label.Text = "Percentuale scaglione 7"
                    lbSt_valcs8Label.Text = "Percentuale scaglione 8"
                    lbSt_valcs9Label.Text = "Percentuale scaglione 9"
                Case "V"
                    lbSt_valcs1Label.Text = "Valore scaglione 1"
                    lbSt_valcs2Label.Text = "Valore scaglione 2"
                    lbSt_valcs3Label.Text = "Valore scaglione 3"
                    lbSt_valcs4Label.Text = "Valore scaglione 4"
                    lbSt_valcs5Label.Text = "Valore scaglione 5"
                    lbSt_valcs6Label.Text = "Valore scaglione 6"
                    lbSt_valcs7Label.Text = "Valore scaglione 7"
                    lbSt_valcs8Label.Text = "Valore scaglione 8"
                    lbSt_valcs9Label.Text = "Valore scaglione 9"
            End Select

        Catch ex
            strTitle = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub
    ''' <summary>
    ''' Runs all three label mappings in one call, with the same results as the three
    ''' SelectedIndexChanged handlers. The labels then match the current combo values even when no
    ''' selection-change event has fired.
    ''' </summary>
    Public Overridable Sub SettaLabelScaglioni()

        Dim ex As Exception
        Dim strTitle As String

        Try
            ' Unit labels follow cbSt_addclie: "P" gives Kg, "V" gives the current currency.
            Select Case cbSt_addclie.SelectedValue
                Case "P"
                    lb1.Text = "Kg"
                    lb2.Text = "Kg"
                    lb3.Text = "Kg"
                    lb4.Text = "Kg"
                    lb5.Text = "Kg"
                    lb6.Text = "Kg"
                    lb7.Text = "Kg"
                    lb8.Text = "Kg"
                Case "V"
                    lb1.Text = oApp.ValutaCorrente
                    lb2.Text = oApp.ValutaCorrente
                    lb3.Text = oApp.ValutaCorrente
                    lb4.Text = oApp.ValutaCorrente
                    lb5.Text = oApp.ValutaCorrente
                    lb6.Text = oApp.ValutaCorrente
                    lb7.Text = oApp.ValutaCorrente
                    lb8.Text = oApp.ValutaCorrente
            End Select
            ' The captions of the first set of brackets follow cbSt_percval, with the same
            ' translation keys as its handler.
            Select Case cbSt_percval.SelectedValue
                Case "P"
                    lbSt_val1Label.Text = oApp.Tr(Me, 130420504708519346, "Percentuale scaglione 1")
                    lbSt_val2Label.Text = oApp.Tr(Me, 130420505296648110, "Percentuale scaglione 2")
                    lbSt_val3Label.Text = oApp.Tr(Me, 130420505532743371, "Percentuale scaglione 3")
                    lbSt_val4Label.Text = oApp.Tr(Me, 130420505604775082, "Percentuale scaglione 4")
                    lbSt_val5Label.Text = oApp.Tr(Me, 130420505680400566, "Percentuale scaglione 5")
                    lbSt_val6Label.Text = oApp.Tr(Me, 130420505756182301, "Percentuale scaglione 6")
                    lbSt_val7Label.Text = oApp.Tr(Me, 130420505892901926, "Percentuale scaglione 7")
                    lbSt_val8Label.Text = oApp.Tr(Me, 130420505968214908, "Percentuale scaglione 8")
                    lbSt_val9Label.Text = oApp.Tr(Me, 130420506051652942, "Percentuale scaglione 9")
                Case "V"
                    lbSt_val1Label.Text = oApp.Tr(Me, 130420506134622223, "Valore scaglione 1")
                    lbSt_val2Label.Text = oApp.Tr(Me, 130420506202278906, "Valore scaglione 2")
                    lbSt_val3Label.Text = oApp.Tr(Me, 130420506294623247, "Valore scaglione 3")
                    lbSt_val4Label.Text = oApp.Tr(Me, 130420506364311193, "Valore scaglione 4")
                    lbSt_val5Label.Text = oApp.Tr(Me, 130420506439155422, "Valore scaglione 5")
                    lbSt_val6Label.Text = oApp.Tr(Me, 130420506508843368, "Valore scaglione 6")
                    lbSt_val7Label.Text = oApp.Tr(Me, 130420506580562577, "Valore scaglione 7")
                    lbSt_val8Label.Text = oApp.Tr(Me, 130420506652281786, "Valore scaglione 8")
                    lbSt_val9Label.Text = oApp.Tr(Me, 130420506722750987, "Valore scaglione 9")
            End Select

            ' The captions of the second set of brackets follow cbSt_percvalcs, again with
            ' untranslated text as in its handler.
            Select Case cbSt_percvalcs.SelectedValue
                Case "P"
                    lbSt_valcs1Label.Text = "Percentuale scaglione 1"
                    lbSt_valcs2Label.Text = "Percentuale scaglione 2"
                    lbSt_valcs3Label.Text = "Percentuale scaglione 3"
                    lbSt_valcs4Label.Text = "Percentuale scaglione 4"
                    lbSt_valcs5Label.Text = "Percentuale scaglione 5"
                    lbSt_valcs6Label.Text = "Percentuale scaglione 6"
                    lbSt_valcs7Label.Text = "Percentuale scaglione 7"
                    lbSt_valcs8Label.Text = "Percentuale scaglione 8"
                    lbSt_valcs9Label.Text = "Percentuale scaglione 9"
                Case "V"
                    lbSt_valcs1Label.Text = "Valore scaglione 1"
                    lbSt_valcs2Label.Text = "Valore scaglione 2"
                    lbSt_valcs3Label.Text = "Valore scaglione 3"
                    lbSt_valcs4Label.Text = "Valore scaglione 4"
                    lbSt_valcs5Label.Text = "Valore scaglione 5"
                    lbSt_valcs6Label.Text = "Valore scaglione 6"
                    lbSt_valcs7Label.Text = "Valore scaglione 7"
                    lbSt_valcs8Label.Text = "Valore scaglione 8"
                    lbSt_valcs9Label.Text = "Valore scaglione 9"
            End Select

        Catch ex
            strTitle = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


End Class ' Public Class FRMVESPRT
