' A dialog for choosing one field from a fixed list, a value to replace in that field and a new
' value for it. Init sets the menu, application and firm, and builds the controls; InitEntity
' supplies the contract object used for checks. On load, the field list is filled before the
' editors are reset, because every later step branches on cbCampi.SelectedValue. Picking a field
' resets both editors and their zoom tables. Validation checks each edited value against that
' field's range and lookup. Procedi sets bOk only after the user confirms.
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports SytaVan.CLN__STD

Partial Public Class FRMCSVAMA
    Inherits SytaVan.FRM__CHIL
#Region "Variabili Locali"
    ''' <summary>
    ''' Assigned through InitEntity. While it is Nothing, both Validated handlers skip checking, and
    ''' the nnc_opabit check relies on its GetOrganig.
    ''' </summary>
    Public oCleGsco As CLECSGSCO  ' Puntatore all'oggetto contratti selezionato
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Stays False when the form is closed with Annulla or the confirmation is refused; only
    ''' cmdProcedi_Click sets it to True.
    ''' </summary>
    Public bOk As Boolean = False ' Variabile che gestisce l'OK
#End Region

#Region "Gestione Controlli"
    ''' <summary>
    ''' Must run before the form is shown, since InitializeComponent is called here and the controls
    ''' do not exist until then. An empty Ditta falls back to the application's current firm.
    ''' Returns True on every path.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        MyBase.oMenu = Menu : MyBase.oApp = oMenu.App
        oCallParams = Param
        If Ditta <> "" Then
            MyBase.DittaCorrente = Ditta
        Else
            MyBase.DittaCorrente = oApp.Ditta
        End If
        MyBase.GctlTipoDoc = ""

        Me.InitializeComponent()
        ' Taken right after InitializeComponent, so the user cannot shrink the window below its
        ' layout size.
        MyBase.MinimumSize = MyBase.Size
        Return True
    End Function

    Public Overridable Sub InitEntity(ByRef cleGsco As CLECSGSCO)
        ' Metodo di associazione della property oCleGsco con il dato passato come parametro

        Me.oCleGsco = cleGsco

    End Sub


    ''' <summary>
    ''' The control setup sits between the begin and end init calls. The end call is outside the
    ''' Try, so it still runs when setting a caption or the script hook throws.
    ''' </summary>
    Public Overridable Sub InitControls()
        MyBase.InitControlsBeginEndInit(Me, False)
        Try
            ' INIZIALIZZA I COMBO
            Me.cbCampi.NTSSetParam(oApp.Tr(Me, 128503018096130046, "Campo da variare"))
            edNuovoValore.NTSSetParam(oMenu, oApp.Tr(Me, 128503058793743166, "Nuovo valore da inserire"), 0)
            edValore.NTSSetParam(oMenu, oApp.Tr(Me, 128503058793899071, "Valore da sostituire"), 0)

            ' The script hook runs after the three editors have their captions, so it sees them
            ' already set up.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        MyBase.InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' Builds the in-memory field list. "cod" is the bound value, "val" is the label the user sees.
    ''' The "cod" strings are the keys that CheckValore, SettaTabellaZoom, Zoom, AzzeraControlli and
    ''' InizializzaControlli switch on, so a new row needs matching cases there. A failure is logged
    ''' and leaves the combo unbound.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim dt As New DataTable
        Dim dtRic As New DataTable
        Try
            dt.Columns.Add("cod", GetType(String))
            dt.Columns.Add("val", GetType(String))
            dt.Columns.Add("tipo", GetType(Int16))
            ' The only entry handled as text: a blank default, left alignment and an article
            ' lookup. Every other entry is treated as a number with default "0".
            dt.Rows.Add("nnc_cartcanas", "Articolo canone", 8)
            dt.Rows.Add("nnc_commeca", "Commessa", 3)
            dt.Rows.Add("nnc_codcena", "Centro", 3)
            dt.Rows.Add("nnc_codiva", "Codice IVA", 3)
            dt.Rows.Add("nnc_controp", "Contropartita", 3)
            dt.Rows.Add("nnc_contocontr", "Conto CA", 3)
            dt.Rows.Add("nnc_vprovv", "Abi", 3)
            dt.Rows.Add("nnc_vprovv2", "Cab", 3)
            dt.Rows.Add("nnc_opabit", "Tecnico abituale", 3)
            ' Marks the hand-added rows as unchanged before the table becomes the combo's data
            ' source.
            dt.AcceptChanges()
            Me.cbCampi.DataSource = dt
            Me.cbCampi.ValueMember = "cod"
            Me.cbCampi.DisplayMember = "val"
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region "Eventi Form"
    ''' <summary>
    ''' The order matters: CaricaCombo binds the list first, because InizializzaControlli reads
    ''' cbCampi.SelectedValue to pick the default text, the alignment and the zoom table.
    ''' </summary>
    Public Overridable Sub FRMCSVAMA_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            CaricaCombo()
            InitControls()
            InizializzaControlli(edNuovoValore)
            GctlSetRoules()
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub FRMCSVAMA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Only a bare F5 opens the zoom. With Ctrl, Alt or Shift held, the key passes through.
            ' Handled stops further processing of the key.
            If e.KeyCode = Keys.F5 And Not e.Control And Not e.Alt And Not e.Shift Then
                Me.Zoom()
                e.Handled = True
            End If
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region "Eventi Controlli"
    ''' <summary>
    ''' Changing the field throws away both typed values and resets them to the new field's default.
    ''' It also re-points both zoom tables.
    ''' </summary>
    Public Overridable Sub cbCampi_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCampi.SelectedIndexChanged
        Try
            InizializzaControlli(edNuovoValore)
            InizializzaControlli(edValore)
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' CheckValore shows its own message, resets the text and refocuses the editor. Its result is
    ''' not used any further here.
    ''' </summary>
    Public Overridable Sub edNuovoValore_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edNuovoValore.Validated
        Dim strTmp As String = ""
        Try
            If oCleGsco Is Nothing Then Exit Sub
            If CheckValore(edNuovoValore) = False Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edValore_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edValore.Validated
        Dim strTmp As String = ""
        Try
            If oCleGsco Is Nothing Then Exit Sub
            If CheckValore(edValore) = False Then
                Exit Sub
            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region "Funzioni di utilità"
    ''' <summary>
    ''' Resets the editor to its default. It aligns the article code to the left and numeric codes
    ''' to the right. It then sets the zoom table for both editors, not just edText, so a combo
    ''' change sets the zoom tables twice.
    ''' </summary>
    Public Overridable Sub InizializzaControlli(ByVal edText As NTSTextBoxStr)
        Dim dtFile As New DataTable
        Try

            AzzeraControlli(edText)
            If cbCampi.SelectedValue = "nnc_cartcanas" Then
                edText.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
            Else
                edText.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
            End If
            SettaTabellaZoom()
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Returns False after showing a message, resetting the editor to its default (" " or "0") and
    ''' moving focus back to it. Returns True when the value passes, or when the selected field has
    ''' no case below. An exception is logged, and the result stays False.
    ''' </summary>
    Public Overridable Function CheckValore(ByVal edText As NTSTextBoxStr) As Boolean
        Dim strTmp As String = ""
        Try
            CheckValore = False
            If edText.Name = "edValore" Then
                strTmp = "Valore da sostituire"
            Else
                strTmp = "Nuovo valore da inserire"
            End If
            Select Case cbCampi.SelectedValue
                Case "nnc_cartcanas"
                    ' A blank article code is accepted only as exactly one space. For example, ""
                    ' or three spaces trim to "", differ from " ", and get rewritten to " ". Any
                    ' other text must exist in ARTICO for the current firm.
                    If edText.Text.Trim = "" Then
                        If edText.Text <> " " Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 130063702300847157, "Il valore del campo, se non indicato, deve contenere un solo spazio."))
                            edText.Text = " "
                            edText.Focus()
                            CheckValore = False
                            Exit Function
                        End If
                    Else
                        If Not oMenu.ValCodiceDb(edText.Text, DittaCorrente, "ARTICO", "S", "", Nothing, "", "", "") Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 130476413620478959, "Codice articolo '|" & edText.Text & "|' inesistente"))
                            edText.Text = " "
                            edText.Focus()
                            CheckValore = False
                            Exit Function
                        End If
                    End If
                Case "nnc_commeca"
                    ' Passing 0 as the decimals argument makes ValNumEx use 10 decimal places, so
                    ' this step checks the numeric form and the 0–999999999 range, not that the
                    ' value is whole.
                    If Not Me.ValNumEx(edText, 0, 999999999, 0) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 130476415411061271, "Il valore del campo da cambiare deve avere un valore compreso tra 0 e 999999999"))
                        edText.Text = "0"
                        edText.Focus()
                        Return False
                    End If
                    ' Zero means no code, so the lookup is skipped and "0" is accepted.
                    If NTSCInt(edText.Text) <> 0 Then
                        If Not oMenu.ValCodiceDb(edText.Text, DittaCorrente, "COMMESS", "N", "", Nothing, "", "", "") Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 130476415394563897, "Codice commessa '|" & edText.Text & "|' inesistente"))
                            edText.Text = "0"
                            edText.Focus()
                            CheckValore = False
                            Exit Function
                        End If
                    End If
                Case "nnc_controp"
                    ' Contropartita codes are limited to 0–9999 and, when not zero, checked
                    ' against TABCOVE.
                    If Not Me.ValNumEx(edText, 0, 9999, 0) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 130476415779647399, "Il valore del campo da cambiare deve avere un valore compreso tra 0 e 9999"))
                        edText.Text = "0"
                        edText.Focus()
                        Return False
                    End If
                    If NTSCInt(edText.Text) <> 0 Then
                        If Not oMenu.ValCodiceDb(edText.Text, DittaCorrente, "TABCOVE", "N", "", Nothing, "", "", "") Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 130476415806553034, "Codice contropartita '|" & edText.Text & "|' inesistente"))
                            edText.Text = "0"
                            edText.Focus()
                            CheckValore = False
                            Exit Function
                        End If
                    End If
                Case "nnc_contocontr"
                    ' Conto CA codes are limited to 0–999999999 and, when not zero, checked
                    ' against ANAGCA.
                    If Not Me.ValNumEx(edText, 0, 999999999, 0) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 130476416468504784, "Il valore del campo da cambiare deve avere un valore compreso tra 0 e 999999999"))
                        edText.Text = "0"
                        edText.Focus()
                        Return False
                    End If
                    If NTSCInt(edText.Text) <> 0 Then
                        If Not oMenu.ValCodiceDb(edText.Text, DittaCorrente, "ANAGCA", "N", "", Nothing, "", "", "") Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 130476416486713441, "Codice sottoconto CA '|" & edText.Text & "|' inesistente"))
                            edText.Text = "0"
                            edText.Focus()
                            CheckValore = False
                            Exit Function
                        End If
                    End If
                Case "nnc_codiva"
                    ' IVA codes are limited to 0–9999 and, when not zero, checked against TABCIVA.
                    If Not Me.ValNumEx(edText, 0, 9999, 0) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 130476419764733108, "Il valore del campo da cambiare deve avere un valore compreso tra 0 e 9999"))
                        edText.Text = "0"
                        edText.Focus()
                        Return False
                    End If
                    If NTSCInt(edText.Text) <> 0 Then
                        If Not oMenu.ValCodiceDb(edText.Text, DittaCorrente, "TABCIVA", "N", "", Nothing, "", "", "") Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 130476419783342019, "Codice IVA '|" & edText.Text & "|' inesistente"))
                            edText.Text = "0"
                            edText.Focus()
                            CheckValore = False
                            Exit Function
                        End If
                    End If
                Case "nnc_codcena"
                    ' Centro codes are limited to 0–999 and, when not zero, checked against
                    ' TABCENA.
                    If Not Me.ValNumEx(edText, 0, 999, 0) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 130476420176975645, "Il valore del campo da cambiare deve avere un valore compreso tra 0 e 999"))
                        edText.Text = "0"
                        edText.Focus()
                        Return False
                    End If
                    If NTSCInt(edText.Text) <> 0 Then
                        If Not oMenu.ValCodiceDb(edText.Text, DittaCorrente, "TABCENA", "N", "", Nothing, "", "", "") Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 130476420161362705, "Codice CENTRO '|" & edText.Text & "|' inesistente"))
                            edText.Text = "0"
                            edText.Focus()
                            CheckValore = False
                            Exit Function
                        End If
                    End If
                Case "nnc_opabit"
                    ' Unlike the other codes, the usual technician is checked through the contract
                    ' object's GetOrganig, not ValCodiceDb. The Validated handlers reach this only
                    ' when oCleGsco is set.
                    If Not Me.ValNumEx(edText, 0, 999999999, 0) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 130476420332140315, "Il valore del campo da cambiare deve avere un valore compreso tra 0 e 999999999"))
                        edText.Text = "0"
                        edText.Focus()
                        Return False
                    End If
                    If NTSCInt(edText.Text) <> 0 Then
                        If Not oCleGsco.GetOrganig(edText.Text) Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 130476420496504104, "Attenzione!" & vbCrLf & "L'operatore abituale '|" & edText.Text & "|' non fa parte dell'organizzazione corrente oppure non è stato associato un codice operaio nell'organizzazione del conto."))
                            edText.Text = "0"
                            edText.Focus()
                            CheckValore = False
                            Exit Function
                        End If
                    End If

                Case "nnc_vprovv"
                    ' Abi codes are limited to 0–999999 and, when not zero, checked against the
                    ' ABI table.
                    If Not Me.ValNumEx(edText, 0, 999999, 0) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 130476421984893576, "Il valore del campo da cambiare deve avere un valore compreso tra 0 e 999999"))
                        edText.Text = "0"
                        edText.Focus()
                        Return False
                    End If
                    If NTSCInt(edText.Text) <> 0 Then
                        If Not oMenu.ValCodiceDb(edText.Text, DittaCorrente, "ABI", "N", "", Nothing, "", "", "") Then
                            oApp.MsgBoxErr(oApp.Tr(Me, 130476422122368123, "Codice ABI '|" & edText.Text & "|' inesistente"))
                            edText.Text = "0"
                            edText.Focus()
                            CheckValore = False
                            Exit Function
                        End If
                    End If
                Case "nnc_vprovv2"
                    ' Cab values get only the 0–99999 range check, with no lookup.
                    If Not Me.ValNumEx(edText, 0, 99999, 0) Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 130476423009196171, "Il valore del campo da cambiare deve avere un valore compreso tra 0 e 99999"))
                        edText.Text = "0"
                        edText.Focus()
                        Return False
                    End If
            End Select
            ' Reached only when no case rejected the value.
            CheckValore = True
        Catch ex As Exception
            Dim strTmp2 As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
    ''' <summary>
    ''' These defaults are also the values CheckValore writes back after a rejection, so a reset and
    ''' a failed check leave the editor in the same state.
    ''' </summary>
    Public Overridable Sub AzzeraControlli(ByVal edText As NTSTextBoxStr)
        If cbCampi.SelectedValue = "nnc_cartcanas" Then
            edText.Text = " "
        Else
            edText.Text = "0"
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the text passes three checks in turn: it is numeric, it lies inside
    ''' nMin..nMax, and it is unchanged when ArrDbl is applied with nDecMax places. For example,
    ''' with 0..9999, "abc" fails the first check and "10000" and "-1" fail the second.
    ''' </summary>
    Public Overridable Function ValNumEx(ByVal edCampo As NTSTextBoxStr, ByVal nMin As Decimal, ByVal nMax As Decimal, ByVal nDecMax As Integer) As Boolean
        Try
            ' A value of 0 is read as "up to 10 decimals", not "no decimals". Every caller in this
            ' form passes 0.
            If nDecMax = 0 Then nDecMax = 10
            ValNumEx = True
            If Not IsNumeric(edCampo.Text) Then
                ValNumEx = False
                Exit Function
            End If
            Dim value As Decimal = NTSCDec(edCampo.Text)
            ' Both bounds are inclusive, so nMin and nMax themselves pass.
            If Not (NTSCDec(edCampo.Text) >= nMin And NTSCDec(edCampo.Text) <= nMax) Then
                ValNumEx = False
                Exit Function
            End If
            If ArrDbl(value, nDecMax) <> value Then
                ValNumEx = False
                Exit Function
            End If
        Catch ex As Exception
            Dim strTmp2 As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
    ''' <summary>
    ''' Closes without touching bOk, so it stays False.
    ''' </summary>
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            Me.Close()
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The question defaults to No. Only a Yes answer reaches the line that sets bOk, and then the
    ''' form closes.
    ''' </summary>
    Public Overridable Sub cmdProcedi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdProcedi.Click
        Try
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 130476387843294125, "Procedere con l'elaborazione?")) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            bOk = True
            Me.Close()
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' First clears the forced zoom display on both editors, then gives both the same zoom name for
    ''' the selected field. A value with no case keeps the earlier zoom names. Returns True on
    ''' success; after a logged exception the result stays False.
    ''' </summary>
    Public Overridable Function SettaTabellaZoom() As Boolean
        Try
            edValore.NTSForzaVisZoom = False
            edNuovoValore.NTSForzaVisZoom = False
            Select Case cbCampi.SelectedValue
                Case "nnc_cartcanas"
                    edValore.NTSSetParamZoom("ZOOMARTICO")
                    edNuovoValore.NTSSetParamZoom("ZOOMARTICO")
                Case "nnc_commeca"
                    edValore.NTSSetParamZoom("ZOOMCOMMESS")
                    edNuovoValore.NTSSetParamZoom("ZOOMCOMMESS")
                Case "nnc_controp"
                    edValore.NTSSetParamZoom("ZOOMTABCOVE")
                    edNuovoValore.NTSSetParamZoom("ZOOMTABCOVE")
                Case "nnc_contocontr"
                    edValore.NTSSetParamZoom("ZOOMANAGCA2")
                    edNuovoValore.NTSSetParamZoom("ZOOMANAGCA2")
                Case "nnc_codiva"
                    edValore.NTSSetParamZoom("ZOOMTABCIVA")
                    edNuovoValore.NTSSetParamZoom("ZOOMTABCIVA")
                Case "nnc_codcena"
                    edValore.NTSSetParamZoom("ZOOMTABCENA")
                    edNuovoValore.NTSSetParamZoom("ZOOMTABCENA")
                Case "nnc_opabit"
                    edValore.NTSSetParamZoom("ZOOMORGANIG")
                    edNuovoValore.NTSSetParamZoom("ZOOMORGANIG")
                Case "nnc_vprovv"
                    edValore.NTSSetParamZoom("ZOOMABI")
                    edNuovoValore.NTSSetParamZoom("ZOOMABI")
                Case "nnc_vprovv2"
                    edValore.NTSSetParamZoom("ZOOMABICAB")
                    edNuovoValore.NTSSetParamZoom("ZOOMABICAB")
            End Select
            SettaTabellaZoom = True
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' For the usual technician, it runs the ZOOMORGANIG zoom with its own CLE__PATB parameters. It
    ''' prefills the zoom with the text of whichever editor has focus, and writes the result back to
    ''' that same editor only if it changed. Every other field uses the standard zoom set up by
    ''' SettaTabellaZoom.
    ''' </summary>
    Public Overridable Sub Zoom()
        Dim oPatb As New CLE__PATB
        Try
            Select Case cbCampi.SelectedValue
                Case "nnc_opabit"
                    oPatb.strTipo = "I"
                    oPatb.lContoCF = 0
                    If edValore.Focused Then
                        Me.SetFastZoom(edValore.Text, oPatb)
                        NTSZOOM.strIn = edValore.Text
                    ElseIf edNuovoValore.Focused Then
                        Me.SetFastZoom(edNuovoValore.Text, oPatb)
                        NTSZOOM.strIn = edNuovoValore.Text
                    End If
                    ' NTSZOOM.strIn carries the value both ways: it is set before the call and
                    ' read back after it.
                    NTSZOOM.ZoomStrIn("ZOOMORGANIG", Me.DittaCorrente, oPatb)
                    If edValore.Focused Then
                        If NTSZOOM.strIn <> edValore.Text Then edValore.Text = NTSZOOM.strIn
                    ElseIf edNuovoValore.Focused Then
                        If NTSZOOM.strIn <> edNuovoValore.Text Then edNuovoValore.Text = NTSZOOM.strIn
                    End If
                Case Else
                    ' Relies on the zoom name that SettaTabellaZoom has given the editors for the
                    ' current field.
                    Me.NTSCallStandardZoom()
            End Select
        Catch ex As Exception
            Dim strTmp As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region


End Class
