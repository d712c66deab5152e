' Lets the user review and edit up to eight installment slots (payment type, due date, amount,
' currency amount) of the first header row in ocleDocu.dttET. Load copies the row into controls
' and records the original totals. setStato then enables or clears each slot by its payment type,
' and it reruns whenever a type combo changes. OK checks that the slots are consecutive and dated
' and that the totals match the originals, then sets bOk and bHasChangesDTSC for the caller.
' Controls are looked up by name in pnSpese, so the "cbEt_tippaga_N", "edEt_datsca_N",
' "edEt_impsca_N" and "edEt_impscav_N" names must stay in step with the loops.
Option Strict Off
Option Explicit On

Partial Public Class FRMVEDTSC
	Inherits SytaVan.FRM__CHIL
    ' ''''MODIFICATO IN DATA 29/04/2010
	Public oCallParams As CLE__CLDP
	''' <summary>
	''' Set True only at the end of a fully validated OK and False on Annulla, so it keeps its False
	''' default if the form is closed any other way.
	''' </summary>
	Public bOk As Boolean
	''' <summary>
	''' Set True by OK at the first slot that differs from the header row; nothing here resets it to
	''' False, so a reused instance keeps a True from an earlier OK.
	''' </summary>
	Public bHasChangesDTSC As Boolean = False
	''' <summary>
	''' Must be assigned before the form loads: Load, setStato and cmdOk_Click all read
	''' dttET.Rows(0), and the currency handlers call ConvImpValuta on it.
	''' </summary>
	Public ocleDocu As CLEMGDOCU
	Public strTiporkOrig As String = ""
	''' <summary>
	''' Sum of et_impsca_1..8 taken from the header row at load; OK rejects the edit unless the
	''' rounded sum of the amount boxes equals this rounded value.
	''' </summary>
	Public dTotaleRate As Decimal = 0
	''' <summary>
	''' Same as dTotaleRate but for et_impscav_1..8; it is only checked by OK when the document's
	''' et_valuta is nonzero.
	''' </summary>
	Public dTotaleRatev As Decimal = 0
    '''''' FINE MODIFICA

	Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
		
		' Menu, application and call parameters are stored before InitializeComponent, so they are
		' available to anything the designer code triggers.
		oMenu = Menu
		oApp = oMenu.App
        oCallParams = Param
		' An empty Ditta falls back to the application's current company.
		If Ditta <> "" Then
			DittaCorrente = Ditta
		Else
			DittaCorrente = oApp.Ditta
		End If
		
        InitializeComponent()

        '** Size minima
        Me.MinimumSize = Me.Size

        ' Always returns True; any failure above surfaces as an exception to the caller.
        Return True
	End Function
    Public Overridable Sub InitControls()

        ' Brackets the setup with InitControlsBeginEndInit(False) here and (True) at the end; the
        ' closing call sits outside the Try, so it still runs after an error is reported.
        Call InitControlsBeginEndInit(Me, False)

        ' Shared lookup for all eight payment-type combos. Code 0 "(Nessuno)" is the empty-slot
        ' marker that setStato and cmdOk_Click test for.
        Dim odttCau As DataTable
        odttCau = New DataTable
        Try
            With odttCau
                .Columns.Add("cod", GetType(Int32))
                .Columns.Add("val", GetType(String))
                .Rows.Add(New Object() {0, "(Nessuno)"})
                ' Only the label of code 1 depends on the GestRID setting ("Tratta" when it
                ' evaluates to 0, "RID" otherwise); the stored code stays 1 either way.
                If Val(oMenu.GetSettingBus("OPZIONI", ".", ".", "GestRID", "0", "".PadLeft(1), "0")) = 0 Then
                    .Rows.Add(New Object() {1, "Tratta"})
                Else
                    .Rows.Add(New Object() {1, "RID"})
                End If
                .Rows.Add(New Object() {2, "R.B. o RIBA"})
                .Rows.Add(New Object() {3, "Rim.Diretta"})
                .Rows.Add(New Object() {4, "Contanti"})
                .Rows.Add(New Object() {5, "Accr.Bancario"})
                .AcceptChanges()
            End With
            ' Each combo gets its own DataView over the same table, so each has its own binding
            ' position and choosing a value in one combo does not move the others.
            cbEt_tippaga_1.DataSource = New DataView(odttCau)
            cbEt_tippaga_1.ValueMember = "cod"
            cbEt_tippaga_1.DisplayMember = "val"
            cbEt_tippaga_2.DataSource = New DataView(odttCau)
            cbEt_tippaga_2.ValueMember = "cod"
            cbEt_tippaga_2.DisplayMember = "val"
            cbEt_tippaga_3.DataSource = New DataView(odttCau)
            cbEt_tippaga_3.ValueMember = "cod"
            cbEt_tippaga_3.DisplayMember = "val"
            cbEt_tippaga_4.DataSource = New DataView(odttCau)
            cbEt_tippaga_4.ValueMember = "cod"
            cbEt_tippaga_4.DisplayMember = "val"
            cbEt_tippaga_5.DataSource = New DataView(odttCau)
            cbEt_tippaga_5.ValueMember = "cod"
            cbEt_tippaga_5.DisplayMember = "val"
            cbEt_tippaga_6.DataSource = New DataView(odttCau)
            cbEt_tippaga_6.ValueMember = "cod"
            cbEt_tippaga_6.DisplayMember = "val"
            cbEt_tippaga_7.DataSource = New DataView(odttCau)
            cbEt_tippaga_7.ValueMember = "cod"
            cbEt_tippaga_7.DisplayMember = "val"
            cbEt_tippaga_8.DataSource = New DataView(odttCau)
            cbEt_tippaga_8.ValueMember = "cod"
            cbEt_tippaga_8.DisplayMember = "val"

            ' Labels go through oApp.Tr with a numeric key and an Italian default text.
            cbEt_tippaga_8.NTSSetParam(oApp.Tr(Me, 128686243031712500, "Tipo scadenza 8"))
            cbEt_tippaga_7.NTSSetParam(oApp.Tr(Me, 128686243031868750, "Tipo scadenza 7"))
            cbEt_tippaga_6.NTSSetParam(oApp.Tr(Me, 128686243032025000, "Tipo scadenza 6"))
            cbEt_tippaga_5.NTSSetParam(oApp.Tr(Me, 128686243032181250, "Tipo scadenza 5"))
            cbEt_tippaga_4.NTSSetParam(oApp.Tr(Me, 128686243032337500, "Tipo scadenza 4"))
            cbEt_tippaga_3.NTSSetParam(oApp.Tr(Me, 128686243032493750, "Tipo scadenza 3"))
            cbEt_tippaga_2.NTSSetParam(oApp.Tr(Me, 128686243032650000, "Tipo scadenza 2"))
            cbEt_tippaga_1.NTSSetParam(oApp.Tr(Me, 128686243032806250, "Tipo scadenza 1"))

            edEt_datsca_8.NTSSetParam(oMenu, oApp.Tr(Me, 128686243032962500, "Data scadenza 8"), True)
            edEt_datsca_7.NTSSetParam(oMenu, oApp.Tr(Me, 128686243033118750, "Data scadenza 7"), True)
            edEt_datsca_6.NTSSetParam(oMenu, oApp.Tr(Me, 128686243033275000, "Data scadenza 6"), True)
            edEt_datsca_5.NTSSetParam(oMenu, oApp.Tr(Me, 128686243033431250, "Data scadenza 5"), True)
            edEt_datsca_4.NTSSetParam(oMenu, oApp.Tr(Me, 128686243033587500, "Data scadenza 4"), True)
            edEt_datsca_3.NTSSetParam(oMenu, oApp.Tr(Me, 128686243033743750, "Data scadenza 3"), True)
            edEt_datsca_2.NTSSetParam(oMenu, oApp.Tr(Me, 128686243033900000, "Data scadenza 2"), True)
            edEt_datsca_1.NTSSetParam(oMenu, oApp.Tr(Me, 128686243034056250, "Data scadenza 1"), True)

            ' Currency amounts use the currency format, while the edEt_impsca boxes below use the
            ' standard amount format.
            edEt_impscav_8.NTSSetParam(oMenu, oApp.Tr(Me, 128686243034212500, "Importo valuta 8"), oApp.FormatImpVal)
            edEt_impscav_7.NTSSetParam(oMenu, oApp.Tr(Me, 128686243034368750, "Importo valuta 7"), oApp.FormatImpVal)
            edEt_impscav_6.NTSSetParam(oMenu, oApp.Tr(Me, 128686243034525000, "Importo valuta 6"), oApp.FormatImpVal)
            edEt_impscav_5.NTSSetParam(oMenu, oApp.Tr(Me, 128686243034681250, "Importo valuta 5"), oApp.FormatImpVal)
            edEt_impscav_4.NTSSetParam(oMenu, oApp.Tr(Me, 128686243034837500, "Importo valuta 4"), oApp.FormatImpVal)
            edEt_impscav_3.NTSSetParam(oMenu, oApp.Tr(Me, 128686243034993750, "Importo valuta 3"), oApp.FormatImpVal)
            edEt_impscav_2.NTSSetParam(oMenu, oApp.Tr(Me, 128686243035150000, "Importo valuta 2"), oApp.FormatImpVal)
            edEt_impscav_1.NTSSetParam(oMenu, oApp.Tr(Me, 128686243035306250, "Importo valuta 1"), oApp.FormatImpVal)

            edEt_impsca_8.NTSSetParam(oMenu, oApp.Tr(Me, 128686243036243750, "Importo 8"), oApp.FormatImporti)
            edEt_impsca_7.NTSSetParam(oMenu, oApp.Tr(Me, 128686243036556250, "Importo 7"), oApp.FormatImporti)
            edEt_impsca_6.NTSSetParam(oMenu, oApp.Tr(Me, 128686243036868750, "Importo 6"), oApp.FormatImporti)
            edEt_impsca_5.NTSSetParam(oMenu, oApp.Tr(Me, 128686243037650000, "Importo 5"), oApp.FormatImporti)
            edEt_impsca_4.NTSSetParam(oMenu, oApp.Tr(Me, 128686243037806250, "Importo 4"), oApp.FormatImporti)
            edEt_impsca_3.NTSSetParam(oMenu, oApp.Tr(Me, 128686243037962500, "Importo 3"), oApp.FormatImporti)
            edEt_impsca_2.NTSSetParam(oMenu, oApp.Tr(Me, 128686243038118750, "Importo 2"), oApp.FormatImporti)
            edEt_impsca_1.NTSSetParam(oMenu, oApp.Tr(Me, 128686243038431250, "Importo 1"), oApp.FormatImporti)

            ' The script hook runs after all standard setup, so a script can override any of the
            ' settings above.
            Call NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try

        Call InitControlsBeginEndInit(Me, True)

    End Sub
    Public Overridable Sub FRMVEDTSC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer = 0

        Try
            ' Combos must have their DataSource before the loop below assigns SelectedValue.
            InitControls()
            'MODIFICATO IN DATA 29/04/2010
            dTotaleRate = 0
            dTotaleRatev = 0
            'fine modifica
            Me.GctlTipoDoc = ocleDocu.dttET.Rows(0).Item("et_tipork").ToString
            Me.GctlSetRoules()
            ' Assigning SelectedValue raises SelectedValueChanged, which runs setStato while later
            ' slots still hold their old text; the explicit setStato after the loop sets the final
            ' state.
            For i = 1 To 8
                CType(Me.pnSpese.Controls("cbEt_tippaga_" + i.ToString), NTSComboBox).SelectedValue = NTSCInt(ocleDocu.dttET.Rows(0).Item("et_tippaga_" + i.ToString)).ToString
                ' A null due date shows as an empty box; setStato later fills it with et_datdoc if
                ' that slot has a nonzero type.
                If ocleDocu.dttET.Rows(0).Item("et_datsca_" + i.ToString).Equals(DBNull.Value) Then
                    CType(Me.pnSpese.Controls("edEt_datsca_" + i.ToString), NTSTextBox).Text = ""
                Else
                    CType(Me.pnSpese.Controls("edEt_datsca_" + i.ToString), NTSTextBox).Text = NTSCDate(ocleDocu.dttET.Rows(0).Item("et_datsca_" + i.ToString)).ToShortDateString()
                End If
                CType(Me.pnSpese.Controls("edEt_impsca_" + i.ToString), NTSTextBox).Text = NTSCDec(ocleDocu.dttET.Rows(0).Item("et_impsca_" + i.ToString)).ToString
                CType(Me.pnSpese.Controls("edEt_impscav_" + i.ToString), NTSTextBox).Text = NTSCDec(ocleDocu.dttET.Rows(0).Item("et_impscav_" + i.ToString)).ToString
                'MODIFICATO IN DATA 29/04/2010
                dTotaleRate = dTotaleRate + NTSCDec(ocleDocu.dttET.Rows(0).Item("et_impsca_" + i.ToString))
                dTotaleRatev = dTotaleRatev + NTSCDec(ocleDocu.dttET.Rows(0).Item("et_impscav_" + i.ToString))
                'fine modifica
            Next
            setStato()
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        'verificare presenza della data scadenza quando vi è un tipo pagamento
        Dim i As Integer = 0
        ' Turns True at the first slot whose type is 0 and stays True for the rest of the loop.
        Dim bEmpty As Boolean = False
        Dim dTot As Decimal = 0

        Try
            For i = 1 To 8
                ' Tested before bEmpty is updated for slot i, so the empty slot itself is not
                ' flagged. Example: types 2,0,4 pass at slot 2 and fail at slot 3.
                If bEmpty = True And NTSCInt(CType(Me.pnSpese.Controls("cbEt_tippaga_" + i.ToString), NTSComboBox).SelectedValue) > 0 Then
                    Me.oApp.MsgBoxErr(Me.oApp.Tr(Me, _
                                                           128686266267337500, _
                                                           "L'inserimento delle rate deve essere consecutivo."))
                    Exit Sub
                End If
                If NTSCInt(CType(Me.pnSpese.Controls("cbEt_tippaga_" + i.ToString), NTSComboBox).SelectedValue) = 0 Then
                    bEmpty = True
                End If
                ' If slot 1 is (Nessuno), bEmpty is already True here at i = 1, so at least one
                ' installment is required.
                If bEmpty = True And i = 1 Then
                    Me.oApp.MsgBoxErr(Me.oApp.Tr(Me, _
                                                           128686266535775000, _
                                                           "Almeno la prima rata deve essere specificata."))
                    Exit Sub
                End If
            Next
            ' setStato pre-fills a date for active slots, but the user can clear it, so this check
            ' is still needed.
            For i = 1 To 8
                If NTSCInt(CType(Me.pnSpese.Controls("cbEt_tippaga_" + i.ToString), NTSComboBox).SelectedValue) > 0 Then
                    If CType(Me.pnSpese.Controls("edEt_datsca_" + i.ToString), NTSTextBox).Text = "" Then
                        Me.oApp.MsgBoxErr(Me.oApp.Tr(Me, _
                                                               128686267085306250, _
                                                               "Se il tipo pagamento è diverso da (Nessuno) la data scadenza deve essere indicata"))
                        Exit Sub
                    End If
                End If
            Next
            ' Sums all eight boxes; setStato forces inactive slots to "0", so only active slots
            ' add to the total.
            For i = 1 To 8
                dTot = dTot + NTSCDec(CType(Me.pnSpese.Controls("edEt_impsca_" + i.ToString), NTSTextBox).Text)
            Next
            'MODIFICATO IN DATA 29/04/2010
            If ArrDbl(dTotaleRate, oMenu.TrovaNdec(0)) <> ArrDbl(dTot, oMenu.TrovaNdec(0)) Then
                'fine modifica
                Me.oApp.MsgBoxErr(Me.oApp.Tr(Me, _
                                                       128686269257181250, _
                                                       "Il totale delle rate deve essere |" + dTotaleRate.ToString(Me.oApp.FormatImporti) + "| e non |" + dTot.ToString(Me.oApp.FormatImporti) + _
                                                       "|; differenza = |" + (dTotaleRate - dTot).ToString(Me.oApp.FormatImporti) + "|."))
                Exit Sub
            End If
            ' The currency total is only compared when the document has a nonzero et_valuta.
            If NTSCInt(ocleDocu.dttET.Rows(0).Item("et_valuta")) <> 0 Then
                dTot = 0
                For i = 1 To 8
                    dTot = dTot + NTSCDec(CType(Me.pnSpese.Controls("edEt_impscav_" + i.ToString), NTSTextBox).Text)
                Next
                ' Rounds with the decimals of the document currency (et_valuta).
                If ArrDbl(dTotaleRatev, oMenu.TrovaNdec(NTSCInt(ocleDocu.dttET.Rows(0).Item("et_valuta")))) <> ArrDbl(dTot, oMenu.TrovaNdec(NTSCInt(ocleDocu.dttET.Rows(0).Item("et_valuta")))) Then
                    Me.oApp.MsgBoxErr(Me.oApp.Tr(Me, _
                                                           128686271094525000, _
                                                           "Il totale delle rate in valuta deve essere |" + dTotaleRatev.ToString(Me.oApp.FormatImporti) + "| e non |" + dTot.ToString(Me.oApp.FormatImporti) + _
                                                           "|; differenza = |" + (dTotaleRatev - dTot).ToString(Me.oApp.FormatImporti) + "|."))
                    Exit Sub
                End If
            End If
            'se tutti ok, scrivo all'uscita i parametri!
            For i = 1 To 8
                If Not NTSCInt(ocleDocu.dttET.Rows(0).Item("et_tippaga_" + i.ToString)) = NTSCInt(CType(Me.pnSpese.Controls("cbEt_tippaga_" + i.ToString), NTSComboBox).SelectedValue) Then
                    Me.bHasChangesDTSC = True
                    Exit For
                Else
                    ' An empty box counts as a change only if the row holds a non-null date.
                    If CType(Me.pnSpese.Controls("edEt_datsca_" + i.ToString), NTSTextBox).Text = "" Then
                        If Not ocleDocu.dttET.Rows(0).Item("et_datsca_" + i.ToString).Equals(DBNull.Value) Then
                            Me.bHasChangesDTSC = True
                            Exit For
                        End If
                    Else
                        ' Dates are compared as short-date strings, the same form Load and
                        ' setStato write into the boxes.
                        If Not NTSCDate(ocleDocu.dttET.Rows(0).Item("et_datsca_" + i.ToString)).ToShortDateString = CType(Me.pnSpese.Controls("edEt_datsca_" + i.ToString), NTSTextBox).Text Then
                            Me.bHasChangesDTSC = True
                            Exit For
                        End If
                    End If
                    If NTSCDec(ocleDocu.dttET.Rows(0).Item("et_impsca_" + i.ToString)) <> NTSCDec(CType(Me.pnSpese.Controls("edEt_impsca_" + i.ToString), NTSTextBox).Text) Then
                        Me.bHasChangesDTSC = True
                        Exit For
                    End If
                    If NTSCDec(ocleDocu.dttET.Rows(0).Item("et_impscav_" + i.ToString)) <> NTSCDec(CType(Me.pnSpese.Controls("edEt_impscav_" + i.ToString), NTSTextBox).Text) Then
                        Me.bHasChangesDTSC = True
                        Exit For
                    End If
                End If
            Next
            ' Reached only after every check above has passed; each failure exits earlier and
            ' leaves the form open.
            bOk = True

            Me.Close()
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try

            ' Marks the form as cancelled, whatever the controls now hold.
            bOk = False

            Me.Close()
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Recomputes all eight slots from their combo values. An active slot gets its date and amount
    ''' fields through GctlSetVisEnab, and an empty date defaults to the document date et_datdoc. An
    ''' inactive slot is disabled and cleared to "" and "0", which discards whatever was typed in
    ''' it.
    ''' </summary>
    Public Overridable Function setStato() As Boolean
        Dim i As Integer = 0
        Try
            For i = 1 To 8
                If NTSCInt(CType(Me.pnSpese.Controls("cbEt_tippaga_" + i.ToString), NTSComboBox).SelectedValue) <> 0 Then
                    ' The same named control is cast to NTSTextBoxData here and to NTSTextBox when
                    ' its text is set.
                    GctlSetVisEnab(CType(Me.pnSpese.Controls("edEt_datsca_" + i.ToString), NTSTextBoxData), False)
                    If CType(Me.pnSpese.Controls("edEt_datsca_" + i.ToString), NTSTextBoxData).Text = "" Then
                        CType(Me.pnSpese.Controls("edEt_datsca_" + i.ToString), NTSTextBox).Text = NTSCDate(ocleDocu.dttET.Rows(0).Item("et_datdoc")).ToShortDateString()
                    End If
                    GctlSetVisEnab(CType(Me.pnSpese.Controls("edEt_impsca_" + i.ToString), NTSTextBoxNum), False)
                    ' For a document without a currency, the currency amount stays disabled and is
                    ' forced to "0", even for active slots.
                    If NTSCInt(ocleDocu.dttET.Rows(0).Item("et_valuta")) <> 0 Then
                        GctlSetVisEnab(CType(Me.pnSpese.Controls("edEt_impscav_" + i.ToString), NTSTextBoxNum), False)
                    Else
                        CType(Me.pnSpese.Controls("edEt_impscav_" + i.ToString), NTSTextBoxNum).Enabled = False
                        CType(Me.pnSpese.Controls("edEt_impscav_" + i.ToString), NTSTextBox).Text = "0"
                    End If
                Else
                    CType(Me.pnSpese.Controls("edEt_datsca_" + i.ToString), NTSTextBoxData).Enabled = False
                    CType(Me.pnSpese.Controls("edEt_datsca_" + i.ToString), NTSTextBox).Text = ""
                    CType(Me.pnSpese.Controls("edEt_impsca_" + i.ToString), NTSTextBoxNum).Enabled = False
                    CType(Me.pnSpese.Controls("edEt_impsca_" + i.ToString), NTSTextBox).Text = "0"
                    CType(Me.pnSpese.Controls("edEt_impscav_" + i.ToString), NTSTextBoxNum).Enabled = False
                    CType(Me.pnSpese.Controls("edEt_impscav_" + i.ToString), NTSTextBox).Text = "0"
                End If
            Next
            ' Returns True on success; after a reported error, Exit Function leaves the Boolean
            ' default of False.
            Return True
        Catch ex As Exception
            Call GestErr(ex, Me, "")
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Any type change re-runs setStato for all eight slots, not just slot 1, so enabling and
    ''' defaults stay in step.
    ''' </summary>
    Public Overridable Sub cbEt_tippaga_1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEt_tippaga_1.SelectedValueChanged
        Try
            Call setStato()
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub cbEt_tippaga_2_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEt_tippaga_2.SelectedValueChanged
        Try
            Call setStato()
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub cbEt_tippaga_3_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEt_tippaga_3.SelectedValueChanged
        Try
            Call setStato()
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub cbEt_tippaga_4_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEt_tippaga_4.SelectedValueChanged
        Try
            Call setStato()
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub cbEt_tippaga_5_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEt_tippaga_5.SelectedValueChanged
        Try
            Call setStato()
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub cbEt_tippaga_6_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEt_tippaga_6.SelectedValueChanged
        Try
            Call setStato()
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub cbEt_tippaga_7_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEt_tippaga_7.SelectedValueChanged
        Try
            Call setStato()
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Slot 8 handler, identical to the others.
    ''' </summary>
    Public Overridable Sub cbEt_tippaga_8_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEt_tippaga_8.SelectedValueChanged
        Try
            Call setStato()
        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Editing a currency amount overwrites the matching base amount with ocleDocu.ConvImpValuta of
    ''' the new value, which changes what OK sums against dTotaleRate.
    ''' </summary>
    Public Overridable Sub edEt_impscav_1_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_impscav_1.ValidatedAndChanged
        Try

            ' Skips the conversion while NTSActiveFirstOccured is still False.
            If Not Me.NTSActiveFirstOccured Then
                Exit Sub
            End If

            Me.edEt_impsca_1.Text = Me.ocleDocu.ConvImpValuta(NTSCDec(Me.edEt_impscav_1.Text)).ToString

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try

    End Sub
    Public Overridable Sub edEt_impscav_2_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_impscav_2.ValidatedAndChanged
        Try

            If Not Me.NTSActiveFirstOccured Then
                Exit Sub
            End If

            Me.edEt_impsca_2.Text = Me.ocleDocu.ConvImpValuta(NTSCDec(Me.edEt_impscav_2.Text)).ToString

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub edEt_impscav_3_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_impscav_3.ValidatedAndChanged
        Try

            If Not Me.NTSActiveFirstOccured Then
                Exit Sub
            End If

            Me.edEt_impsca_3.Text = Me.ocleDocu.ConvImpValuta(NTSCDec(Me.edEt_impscav_3.Text)).ToString

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub edEt_impscav_4_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_impscav_4.ValidatedAndChanged
        Try

            If Not Me.NTSActiveFirstOccured Then
                Exit Sub
            End If

            Me.edEt_impsca_4.Text = Me.ocleDocu.ConvImpValuta(NTSCDec(Me.edEt_impscav_4.Text)).ToString

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub edEt_impscav_5_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_impscav_5.ValidatedAndChanged
        Try

            If Not Me.NTSActiveFirstOccured Then
                Exit Sub
            End If

            Me.edEt_impsca_5.Text = Me.ocleDocu.ConvImpValuta(NTSCDec(Me.edEt_impscav_5.Text)).ToString

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub edEt_impscav_6_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_impscav_6.ValidatedAndChanged
        Try

            If Not Me.NTSActiveFirstOccured Then
                Exit Sub
            End If

            Me.edEt_impsca_6.Text = Me.ocleDocu.ConvImpValuta(NTSCDec(Me.edEt_impscav_6.Text)).ToString

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub edEt_impscav_7_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_impscav_7.ValidatedAndChanged
        Try

            If Not Me.NTSActiveFirstOccured Then
                Exit Sub
            End If

            Me.edEt_impsca_7.Text = Me.ocleDocu.ConvImpValuta(NTSCDec(Me.edEt_impscav_7.Text)).ToString

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
    ''' <summary>
    ''' Slot 8 follows the same pattern: the conversion is skipped while NTSActiveFirstOccured is
    ''' False, then edEt_impsca_8 is overwritten.
    ''' </summary>
    Public Overridable Sub edEt_impscav_8_ValidatedAndChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles edEt_impscav_8.ValidatedAndChanged
        Try

            If Not Me.NTSActiveFirstOccured Then
                Exit Sub
            End If

            Me.edEt_impsca_8.Text = Me.ocleDocu.ConvImpValuta(NTSCDec(Me.edEt_impscav_8.Text)).ToString

        Catch ex As Exception
            Call GestErr(ex, Me, "")
        End Try
    End Sub
End Class
