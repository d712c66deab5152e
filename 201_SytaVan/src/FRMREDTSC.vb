' Provides a child dialog for editing up to eight instalments (payment type, due date and amount)
' of the record in row 0 of oCleGsre.dttEt. The caller runs Init first, then InitEntity, and only
' then shows the form, because the Load handler reads the entity's table. Load configures the
' controls and fonts, copies the eight et_tippaga_N, et_datsca_N and et_impsca_N columns into the
' matching pnSpese controls, and sums the loaded amounts into dTotaleRate. Every payment-type
' change re-runs setStato, which enables or clears each slot. OK checks the slots against
' dTotaleRate before setting bOk and closing, and Cancel closes with bOk False.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP
Imports SytaVan.FRM__CHIL

Partial Public Class FRMREDTSC
    Inherits FRM__CHIL
    '--------------------------------------------------------------------------------------------------------------
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Set True only by cmdOk_Click after every check passes, and False by Cancel; closing the
    ''' window any other way leaves its previous value.
    ''' </summary>
    Public bOk As Boolean
    Public strTiporkOrig As String = ""
    ''' <summary>
    ''' Supplies the data table whose first row feeds Load and setStato; it must be assigned through
    ''' InitEntity before the form loads.
    ''' </summary>
    Public oCleGsre As CLEREGSRE
    '--------------------------------------------------------------------------------
    Public dTotaleRate As Decimal = 0
    Public dTotaleRatev As Decimal = 0
    '--------------------------------------------------------------------------------------------------------------
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        ' Menu and App are stored before anything else because every later call, InitControls
        ' included, goes through oApp and oMenu.
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta argument means the form works on the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        InitializeComponent()
        MinimumSize = Size
        Return True
    End Function
    '--------------------------------------------------------------------------------------------------------------
    Public Overridable Sub InitEntity(ByRef cleGsre As CLEREGSRE)
        oCleGsre = cleGsre
        ' Each call adds another subscription, so calling this twice on the same entity would run
        ' GestisciEventiEntity twice per event.
        AddHandler oCleGsre.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()
        ' Opens the begin-init block matched by the call at the end; the outer Try swallows errors
        ' so that closing call is still reached.
        InitControlsBeginEndInit(Me, False)
        Dim dttTipoDoc As New DataTable
        Try
            Dim exc As Exception
            ' A missing image file only leaves the button without a picture; the exception is
            ' caught and ignored.
            Try
                cmdOk.Image = Image.FromFile(oApp.ChildImageDir & "\recagg.gif")
                cmdAnnulla.Image = Image.FromFile(oApp.ChildImageDir & "\exit.gif")
            Catch exc
            End Try
            '
            dttTipoDoc.Columns.Add("cod", GetType(System.Int32))
            dttTipoDoc.Columns.Add("val", GetType(System.String))
            ' Code 0 marks an unused slot; setStato and cmdOk_Click both test for 0 to decide
            ' whether a slot is in use.
            dttTipoDoc.Rows.Add(0, "(Nessuno)")
            dttTipoDoc.Rows.Add(1, "Tratta")
            dttTipoDoc.Rows.Add(2, "R.B. o RIBA")
            dttTipoDoc.Rows.Add(3, "Rim.Diretta")
            dttTipoDoc.Rows.Add(4, "Contanti")
            dttTipoDoc.Rows.Add(5, "Accr.Bancario")
            dttTipoDoc.AcceptChanges()

            ' All eight combos draw their items from this one table, using the integer cod as
            ' value and the text as display.
            cbEt_tippaga_1.DataSource = dttTipoDoc
            cbEt_tippaga_1.ValueMember = "cod"
            cbEt_tippaga_1.DisplayMember = "val"
            cbEt_tippaga_2.DataSource = dttTipoDoc
            cbEt_tippaga_2.ValueMember = "cod"
            cbEt_tippaga_2.DisplayMember = "val"
            cbEt_tippaga_3.DataSource = dttTipoDoc
            cbEt_tippaga_3.ValueMember = "cod"
            cbEt_tippaga_3.DisplayMember = "val"
            cbEt_tippaga_4.DataSource = dttTipoDoc
            cbEt_tippaga_4.ValueMember = "cod"
            cbEt_tippaga_4.DisplayMember = "val"
            cbEt_tippaga_5.DataSource = dttTipoDoc
            cbEt_tippaga_5.ValueMember = "cod"
            cbEt_tippaga_5.DisplayMember = "val"
            cbEt_tippaga_6.DataSource = dttTipoDoc
            cbEt_tippaga_6.ValueMember = "cod"
            cbEt_tippaga_6.DisplayMember = "val"
            cbEt_tippaga_7.DataSource = dttTipoDoc
            cbEt_tippaga_7.ValueMember = "cod"
            cbEt_tippaga_7.DisplayMember = "val"
            cbEt_tippaga_8.DataSource = dttTipoDoc
            cbEt_tippaga_8.ValueMember = "cod"
            cbEt_tippaga_8.DisplayMember = "val"

            ' Captions pass through oApp.Tr with a numeric key and a default Italian text.
            cbEt_tippaga_8.NTSSetParam(oApp.Tr(Me, 128686243031712500L, "Tipo scadenza 8"))
            cbEt_tippaga_7.NTSSetParam(oApp.Tr(Me, 128686243031868750L, "Tipo scadenza 7"))
            cbEt_tippaga_6.NTSSetParam(oApp.Tr(Me, 128686243032025000L, "Tipo scadenza 6"))
            cbEt_tippaga_5.NTSSetParam(oApp.Tr(Me, 128686243032181250L, "Tipo scadenza 5"))
            cbEt_tippaga_4.NTSSetParam(oApp.Tr(Me, 128686243032337500L, "Tipo scadenza 4"))
            cbEt_tippaga_3.NTSSetParam(oApp.Tr(Me, 128686243032493750L, "Tipo scadenza 3"))
            cbEt_tippaga_2.NTSSetParam(oApp.Tr(Me, 128686243032650000L, "Tipo scadenza 2"))
            cbEt_tippaga_1.NTSSetParam(oApp.Tr(Me, 128686243032806250L, "Tipo scadenza 1"))

            edEt_datsca_8.NTSSetParam(oMenu, oApp.Tr(Me, 128686243032962500L, "Data scadenza 8"), True)
            edEt_datsca_7.NTSSetParam(oMenu, oApp.Tr(Me, 128686243033118750L, "Data scadenza 7"), True)
            edEt_datsca_6.NTSSetParam(oMenu, oApp.Tr(Me, 128686243033275000L, "Data scadenza 6"), True)
            edEt_datsca_5.NTSSetParam(oMenu, oApp.Tr(Me, 128686243033431250L, "Data scadenza 5"), True)
            edEt_datsca_4.NTSSetParam(oMenu, oApp.Tr(Me, 128686243033587500L, "Data scadenza 4"), True)
            edEt_datsca_3.NTSSetParam(oMenu, oApp.Tr(Me, 128686243033743750L, "Data scadenza 3"), True)
            edEt_datsca_2.NTSSetParam(oMenu, oApp.Tr(Me, 128686243033900000L, "Data scadenza 2"), True)
            edEt_datsca_1.NTSSetParam(oMenu, oApp.Tr(Me, 128686243034056250L, "Data scadenza 1"), True)

            ' Amounts use oApp.FormatImporti, the same format cmdOk_Click uses when reporting a
            ' total mismatch.
            edEt_impsca_8.NTSSetParam(oMenu, oApp.Tr(Me, 128686243036243750L, "Importo 8"), oApp.FormatImporti)
            edEt_impsca_7.NTSSetParam(oMenu, oApp.Tr(Me, 128686243036556250L, "Importo 7"), oApp.FormatImporti)
            edEt_impsca_6.NTSSetParam(oMenu, oApp.Tr(Me, 128686243036868750L, "Importo 6"), oApp.FormatImporti)
            edEt_impsca_5.NTSSetParam(oMenu, oApp.Tr(Me, 128686243037650000L, "Importo 5"), oApp.FormatImporti)
            edEt_impsca_4.NTSSetParam(oMenu, oApp.Tr(Me, 128686243037806250L, "Importo 4"), oApp.FormatImporti)
            edEt_impsca_3.NTSSetParam(oMenu, oApp.Tr(Me, 128686243037962500L, "Importo 3"), oApp.FormatImporti)
            edEt_impsca_2.NTSSetParam(oMenu, oApp.Tr(Me, 128686243038118750L, "Importo 2"), oApp.FormatImporti)
            edEt_impsca_1.NTSSetParam(oMenu, oApp.Tr(Me, 128686243038431250L, "Importo 1"), oApp.FormatImporti)

            ' The script hook runs after the standard setup, so a script sees fully configured
            ' controls.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            ' Errors are reported through GestError and the form carries on, which may leave some
            ' controls unconfigured.
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub
    '--------------------------------------------------------------------------------------------------------------
    Public Overridable Sub FRMVEDTSC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim [iN] As Integer = 0

        Try
            ' Controls are configured and fonts applied before any value is assigned, so the
            ' loaded values display with their final formats.
            InitControls()
            ModificaMaschera()
            ' Both totals are reset before the loop, so a repeated load does not add to an old
            ' sum.
            dTotaleRate = 0

            dTotaleRatev = 0
            ' For each N from 1 to 8 the names are built as text, e.g. N=3 reads column
            ' et_tippaga_3 into control cbEt_tippaga_3; the controls must sit directly inside
            ' pnSpese or the lookup returns Nothing and the exception ends the load.
            For [iN] = 1 To 8
                Dim NTSCComboBox As NTSComboBox = pnSpese.Controls("cbEt_tippaga_" & [iN].ToString)
                Dim iTipoPaga As Integer = NTSCInt(oCleGsre.dttEt.Rows(0).Item("et_tippaga_" & [iN].ToString))
                NTSCComboBox.SelectedValue = iTipoPaga.ToString()

                ' A null due date shows as empty text; setStato then fills it with et_datcom if
                ' that slot has a payment type.
                If oCleGsre.dttEt.Rows(0).Item("et_datsca_" & [iN].ToString).Equals(DBNull.Value) Then
                    CType(pnSpese.Controls("edEt_datsca_" & [iN].ToString), NTSTextBoxData).Text = ""
                Else
                    Dim dDate As DateTime = NTSCDate(oCleGsre.dttEt.Rows(0).Item("et_datsca_" & [iN].ToString))
                    CType(pnSpese.Controls("edEt_datsca_" & [iN].ToString), NTSTextBoxData).Text = dDate.ToShortDateString()
                End If

                Dim decImpsca As Decimal = NTSCDec(oCleGsre.dttEt.Rows(0).Item("et_impsca_" & [iN].ToString))
                CType(pnSpese.Controls("edEt_impsca_" & [iN].ToString), NTSTextBoxNum).Text = decImpsca.ToString()
                ' All eight amounts are summed whatever their payment type, e.g. 100 + 50 + six
                ' zeros gives 150, which becomes the total cmdOk_Click requires the edited amounts
                ' to match.
                dTotaleRate += NTSCDec(oCleGsre.dttEt.Rows(0).Item("et_impsca_" & [iN].ToString))

            Next

            ' The record's et_tipork value drives GctlSetRoules, which is applied before setStato.
            GctlTipoDoc = oCleGsre.dttEt.Rows(0).Item("et_tipork").ToString()
            GctlSetRoules()
            ' Run last so the enabling and defaults reflect the loaded payment types; it resets
            ' the amount of any type-0 slot to 0 after the total has been taken.
            setStato()
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim [iN] As Integer = 0
        Dim bNoSpesaPrecedente As Boolean = False
        Dim dSommaRate As Decimal = 0
        Try
            ' Slots must be used from slot 1 without gaps; once an unused slot is seen, any later
            ' used slot is rejected, e.g. types 2, 0, 1 fail at slot 3.
            For [iN] = 1 To 8
                ' The gap check runs before the flag update, so the first unused slot itself is
                ' not rejected, only used slots after it.
                If bNoSpesaPrecedente And CLN__STD.NTSCInt(CType(pnSpese.Controls("cbEt_tippaga_" & [iN].ToString), NTSComboBox).SelectedValue) > 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128686266267337500L, "L'inserimento delle rate deve essere consecutivo."))
                    Exit Sub
                End If

                If CLN__STD.NTSCInt(CType(pnSpese.Controls("cbEt_tippaga_" & [iN].ToString), NTSComboBox).SelectedValue) = 0 Then
                    bNoSpesaPrecedente = True
                End If

                ' If slot 1 is unused the flag is already set on the first pass, so an all-empty
                ' schedule is refused here.
                If bNoSpesaPrecedente And [iN] = 1 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128686266535775000L, "Almeno la prima rata deve essere specificata."))
                    Exit Sub
                End If
            Next
            ' Every used slot needs a due date; setStato fills an empty one automatically, but the
            ' user can still clear it before pressing OK.
            For [iN] = 1 To 8
                If CLN__STD.NTSCInt(CType(pnSpese.Controls("cbEt_tippaga_" & [iN].ToString), NTSComboBox).SelectedValue) > 0 Then
                    If CType(pnSpese.Controls("edEt_datsca_" & [iN].ToString), NTSTextBoxData).Text = "" Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128686267085306250L, "Se il tipo pagamento è diverso da (Nessuno) la data scadenza deve essere indicata"))
                        Exit Sub
                    End If
                End If
            Next
            For [iN] = 1 To 8
                ' All eight amount boxes are summed; unused slots show 0, so only used slots add
                ' to the result.
                dSommaRate += CLN__STD.NTSCDec(CType(pnSpese.Controls("edEt_impsca_" & [iN].ToString), NTSTextBoxNum).Text)
            Next

            ' Both totals are rounded with ArrDbl using oMenu.TrovaNdec(0) before comparing; if
            ' that yields 2, 150.004 and 150.00 both become 150.00 and pass.
            If CLN__STD.ArrDbl(dTotaleRate, oMenu.TrovaNdec(0)) <> CLN__STD.ArrDbl(dSommaRate, oMenu.TrovaNdec(0)) Then
                ' The message shows the required total, the entered total and their difference,
                ' all in FormatImporti.
                oApp.MsgBoxErr(oApp.Tr(Me, 128686269257181250L, "Il totale delle rate deve essere |" + dTotaleRate.ToString(oApp.FormatImporti) + "| e non |" + dSommaRate.ToString(oApp.FormatImporti) + "|; differenza = |" + (dTotaleRate - dSommaRate).ToString(oApp.FormatImporti) + "|."))
                Exit Sub
            End If
            ' bOk becomes True only after the ordering, date and total checks have all passed.
            bOk = True
            Me.Close()
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            ' Marks the edit as abandoned before closing.
            bOk = False
            Me.Close()
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '--------------------------------------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------------------------------------------------
    Public Overridable Function setStato() As Boolean
        Dim [iN] As Integer = 0

        Try

            ' Nascondo campi non in uso
            For [iN] = 1 To 8
                ' Every slot is reevaluated on each call, not just the one whose combo changed.
                If Not CLN__STD.NTSCInt(CType(pnSpese.Controls("cbEt_tippaga_" & [iN].ToString), NTSComboBox).SelectedValue) = 0 Then
                    GctlSetVisEnab(CType(pnSpese.Controls("edEt_datsca_" & [iN].ToString), NTSTextBoxData), False)
                    If CType(pnSpese.Controls("edEt_datsca_" & [iN].ToString), NTSTextBoxData).Text = "" Then
                        ' A used slot with no due date defaults to the record's et_datcom, shown
                        ' as a short date.
                        CType(pnSpese.Controls("edEt_datsca_" & [iN].ToString), NTSTextBoxData).Text = NTSCDate(oCleGsre.dttEt.Rows(0).Item("et_datcom")).ToShortDateString
                    End If

                    GctlSetVisEnab(CType(pnSpese.Controls("edEt_impsca_" & [iN].ToString), NTSTextBoxNum), False)
                Else
                    ' An unused slot is disabled and emptied, and its amount is forced to 0 so it
                    ' adds nothing to the sum checked by cmdOk_Click.
                    CType(pnSpese.Controls("edEt_datsca_" & [iN].ToString), NTSTextBoxData).Enabled = False
                    CType(pnSpese.Controls("edEt_datsca_" & [iN].ToString), NTSTextBoxData).Text = ""
                    CType(pnSpese.Controls("edEt_impsca_" & [iN].ToString), NTSTextBoxNum).Enabled = False
                    CType(pnSpese.Controls("edEt_impsca_" & [iN].ToString), NTSTextBoxNum).Text = "0"
                End If
            Next

            ' On an exception the function exits without assigning a result, so it returns the
            ' Boolean default False.
            Return True

        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Function
        End Try


    End Function
    ''' <summary>
    ''' Each of the eight combo handlers does the same thing: it re-runs setStato over all slots.
    ''' </summary>
    Public Overridable Sub cbEt_tippaga_1_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEt_tippaga_1.SelectedValueChanged
        Try
            setStato()
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cbEt_tippaga_2_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEt_tippaga_2.SelectedValueChanged
        Try
            setStato()
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cbEt_tippaga_3_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEt_tippaga_3.SelectedValueChanged
        Try
            setStato()
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cbEt_tippaga_4_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEt_tippaga_4.SelectedValueChanged
        Try
            setStato()
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cbEt_tippaga_5_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEt_tippaga_5.SelectedValueChanged
        Try
            setStato()
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cbEt_tippaga_6_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEt_tippaga_6.SelectedValueChanged
        Try
            setStato()
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cbEt_tippaga_7_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEt_tippaga_7.SelectedValueChanged
        Try
            setStato()
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cbEt_tippaga_8_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEt_tippaga_8.SelectedValueChanged
        Try
            setStato()
        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    '--------------------------------------------------------------------------------------------------------------
    Public Overridable Function ModificaMaschera() As Boolean
        Try
            '---------------------------------------------------------------------------------------------------
            Dim dFont As Decimal = CLN__STD.NTSCDec(oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "DimFont", "8,25", ".", "8,25"))
            Dim strFont As String = oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")
            ' The recursive walk runs only when the setting differs from the default 8.25-point
            ' Tahoma.
            If (dFont <> 8.25) Or (strFont <> "Tahoma") Then
                ImpostaFont(Me, strFont, dFont)
            End If
            '---------------------------------------------------------------------------------------------------
            Return True

        Catch ex As Exception
            ' On an exception the function returns False, the Boolean default.
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    '--------------------------------------------------------------------------------------------------------------
    Public Overridable Function ImpostaFont(ByVal oControl As Control, ByVal strFontName As String, ByVal dFont As Decimal) As Boolean


        '--------------------------------------------------------------------------------------------------------------
        '                              SETTAGGIO STILE FONT
        '--------------------------------------------------------------------------------------------------------------
        Dim styleFont As FontStyle = Nothing

        Try
            ' Only one style is kept, in the order Bold, Italic, Strikeout, Underline; a bold
            ' italic control therefore ends up just Bold.
            styleFont = FontStyle.Regular
            If oControl.Font.Bold Then
                styleFont = FontStyle.Bold
            ElseIf oControl.Font.Italic Then
                styleFont = FontStyle.Italic
            ElseIf oControl.Font.Strikeout Then
                styleFont = FontStyle.Strikeout
            ElseIf oControl.Font.Underline Then
                styleFont = FontStyle.Underline
            End If
            '------------------------------------------------------------------------------------
            Dim tmFont As Single
            ' Only controls still at the default 8.25 size take the configured size; any control
            ' sized differently keeps its own size.
            If oControl.Font.Size = 8.25 Then
                tmFont = CType(dFont, Single)
            Else
                tmFont = oControl.Font.Size
            End If
            '------------------------------------------------------------------------------------
            If oControl.GetType.ToString = "SytaVan.NTSComboBox" _
                Or oControl.GetType.ToString = "SytaVan.NTSTextBoxNum" _
                Or oControl.GetType.ToString = "SytaVan.NTSTextBoxStr" _
                Or oControl.GetType.ToString = "SytaVan.NTSTextBoxData" _
                Or oControl.GetType.ToString = "SytaVan.NTSMemoBox" _
            Then
                oControl.Font = New Font(strFontName, tmFont, styleFont)
            ElseIf oControl.GetType.ToString = "SytaVan.NTSGrid" Then
                ' A grid's own font is not changed; its main view gets the new font on both row
                ' and header appearances.
                CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.Row.Font = New Font(strFontName, tmFont, styleFont)
                CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.HeaderPanel.Font = New Font(strFontName, tmFont, styleFont)
            Else
                ' Other controls, labels and panels for example, keep their size and get only the
                ' new family and the chosen style.
                oControl.Font = New Font(strFontName, oControl.Font.Size, styleFont)
            End If
            '------------------------------------------------------------------------------------
            For i As Integer = 0 To oControl.Controls.Count - 1
                ImpostaFont(oControl.Controls(i), strFontName, dFont)
            Next i
            Return True

        Catch ex As Exception
            Dim strErrore As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Function
        End Try

    End Function


End Class
