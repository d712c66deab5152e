' Shows up to eight payment instalments for the single header row in ocleDocu.dttET, each as a
' payment type combo, a due date, an amount and a currency amount in panel pnSpese. A caller runs
' Init first, which stores the session references and builds the controls, and sets ocleDocu
' before the form loads. On Load, InitControls fills and labels the controls, the header's
' et_tippaga_N, et_datsca_N, et_impsca_N and et_impscav_N columns are copied into the controls
' whose names carry the same suffix, and SetStato then makes each slot agree with its payment
' type. OK only closes the form.
Imports SytaVan.CLN__STD

Public Class FRMORDTSC
    Inherits FRM__CHIL

#Region "DEFINIZIONI VARIABILI PUBBLICHE"
    Public oCallParams As CLE__CLDP

    ''' <summary>
    ''' Document object whose dttET table must already hold at least one row when Load runs, because
    ''' Load and SetStato read Rows(0) without checking the row count.
    ''' </summary>
    Public ocleDocu As CLEMGDOCU

#End Region

    ''' <summary>
    ''' The controls are made by Init (InitializeComponent): a designer-generated class without a constructor of its own
    ''' would make them here too, a second set that shows and that Load and Esci never reach.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Must run before the form is shown, because Load and SetStato work on controls that only
    ''' InitializeComponent creates; always returns True.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, _
                         ByRef Param As CLE__CLDP, _
                         Optional ByVal Ditta As String = "", _
                         Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        'PASSAGGIO DI RIFERIMENTI E VARIABILI di SESSIONE
        MyBase.oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta makes the current company fall back to the application's one.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        InitializeComponent()
        ' Taken after InitializeComponent, so the designer size becomes the smallest size the user
        ' can shrink the form to.
        MinimumSize = Me.Size

        Return True

    End Function

    ''' <summary>
    ''' Fills the eight payment type combos from one lookup table and sets the caption and format of
    ''' every instalment field. If an exception occurs, GestError logs it, and the closing
    ''' BeginEndInit call still runs because it sits after the Try.
    ''' </summary>
    Public Overridable Sub InitControls()

        'Inserisce gli items nei combobox
        Me.InitControlsBeginEndInit(Me, False)

        Dim Dtt As New DataTable
        Dim NewRow As Object()

        Try

            ' Codes 0 to 5 with labels; code 0, "(Nessuno)", is the value that SetStato treats as
            ' an unused slot.
            Dtt.Columns.Add("cod", GetType(Integer))
            Dtt.Columns.Add("val", GetType(String))

            NewRow = New Object() {0, "(Nessuno)"} : Dtt.Rows.Add(NewRow)
            NewRow = New Object() {1, "Tratta"} : Dtt.Rows.Add(NewRow)
            NewRow = New Object() {2, "R.B. o RIBA"} : Dtt.Rows.Add(NewRow)
            NewRow = New Object() {3, "Rim.Diretta"} : Dtt.Rows.Add(NewRow)
            NewRow = New Object() {4, "Contanti"} : Dtt.Rows.Add(NewRow)
            NewRow = New Object() {5, "Accr.Bancario"} : Dtt.Rows.Add(NewRow)
            Dtt.AcceptChanges()

            ' Each combo gets its own DataView over the shared table, so each has its own current
            ' position, and choosing a value in one does not move the others.
            Me.cbEt_tippaga_1.DataSource = New DataView(Dtt) : Me.cbEt_tippaga_1.ValueMember = "cod" : Me.cbEt_tippaga_1.DisplayMember = "val"
            Me.cbEt_tippaga_2.DataSource = New DataView(Dtt) : Me.cbEt_tippaga_2.ValueMember = "cod" : Me.cbEt_tippaga_2.DisplayMember = "val"
            Me.cbEt_tippaga_3.DataSource = New DataView(Dtt) : Me.cbEt_tippaga_3.ValueMember = "cod" : Me.cbEt_tippaga_3.DisplayMember = "val"
            Me.cbEt_tippaga_4.DataSource = New DataView(Dtt) : Me.cbEt_tippaga_4.ValueMember = "cod" : Me.cbEt_tippaga_4.DisplayMember = "val"
            Me.cbEt_tippaga_5.DataSource = New DataView(Dtt) : Me.cbEt_tippaga_5.ValueMember = "cod" : Me.cbEt_tippaga_5.DisplayMember = "val"
            Me.cbEt_tippaga_6.DataSource = New DataView(Dtt) : Me.cbEt_tippaga_6.ValueMember = "cod" : Me.cbEt_tippaga_6.DisplayMember = "val"
            Me.cbEt_tippaga_7.DataSource = New DataView(Dtt) : Me.cbEt_tippaga_7.ValueMember = "cod" : Me.cbEt_tippaga_7.DisplayMember = "val"
            Me.cbEt_tippaga_8.DataSource = New DataView(Dtt) : Me.cbEt_tippaga_8.ValueMember = "cod" : Me.cbEt_tippaga_8.DisplayMember = "val"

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

            ' Currency amounts use oApp.FormatImpVal, while the plain amounts below use
            ' oApp.FormatImporti.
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

            ' Called last, after the defaults above are in place.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            ' On failure, the combos and fields set before the exception keep their settings, and
            ' the rest stay as the designer made them.
            Dim ErrStr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        Me.InitControlsBeginEndInit(Me, True)

    End Sub

    Public Overridable Sub FRMVEDTSC_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Dim i As Integer
            Dim etTippaga As Integer
            Dim etDatSca As DateTime
            Dim etImpSca As Decimal

            ' Must come before the loop, because setting SelectedValue below only selects an item
            ' once the combo has its DataSource.
            InitControls() 'inizializza in local i controlli a video

            ' GctlTipoDoc is taken from the header's et_tipork before GctlSetRoules is called.
            GctlTipoDoc = ocleDocu.dttET.Rows(0).Item("et_tipork").ToString()

            GctlSetRoules()

            ' Slot i maps to controls with suffix _i inside pnSpese and to columns with the same
            ' suffix. For i = 3 it uses cbEt_tippaga_3, edEt_datsca_3, edEt_impsca_3 and
            ' edEt_impscav_3. A control moved out of pnSpese comes back as Nothing and raises an
            ' exception, which is logged by the Catch below and stops the remaining slots.
            For i = 1 To 8

                'imposta il Tipo pagamento in local 
                Dim comboTipPag As NTSComboBox = pnSpese.Controls("cbEt_tippaga_" & i.ToString)
                etTippaga = NTSCInt(ocleDocu.dttET.Rows(0).Item("et_tippaga_" & i.ToString))
                comboTipPag.SelectedValue = etTippaga.ToString()

                'imposta la Data scadenza in local 
                If ocleDocu.dttET.Rows(0).Item("et_datsca_" & i.ToString).Equals(DBNull.Value) Then
                    Dim textDatSca As NTSTextBoxData = pnSpese.Controls("edEt_datsca_" & i.ToString)
                    textDatSca.Text = ""
                Else
                    Dim textDatSca As NTSTextBoxData = pnSpese.Controls("edEt_datsca_" & i.ToString)
                    etDatSca = NTSCDate(ocleDocu.dttET.Rows(0).Item("et_datsca_" & i.ToString))
                    ' Shown in the short date format of the current culture.
                    textDatSca.Text = etDatSca.ToShortDateString
                End If

                'imposta l'importo in local 
                Dim textImpSca As NTSTextBoxNum = pnSpese.Controls("edEt_impsca_" & i.ToString)
                etImpSca = NTSCDec(ocleDocu.dttET.Rows(0).Item("et_impsca_" & i.ToString))
                textImpSca.Text = etImpSca.ToString()

                'imposta l'importo in valuta in local 
                Dim textImpScav As NTSTextBoxNum = pnSpese.Controls("edEt_impscav_" & i.ToString)
                ' etImpSca is reused here to hold the currency amount.
                etImpSca = NTSCDec(ocleDocu.dttET.Rows(0).Item("et_impscav_" & i.ToString))
                textImpScav.Text = etImpSca.ToString()

            Next i

            ' Runs after every slot is loaded, so its clearing and defaults act on the values just
            ' shown.
            SetStato()

        Catch ex As Exception
            Dim ErrStr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Only closes the form.
    ''' </summary>
    Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click

        Try
            Me.Close()

        Catch ex As Exception
            Dim ErrStr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    ''' <summary>
    ''' Makes each of the eight slots agree with its payment type. Returns True, or False when an
    ''' exception is logged, since Exit Function leaves the default Boolean value. A slot with a
    ''' non-zero type keeps its values, with an empty date set to the header's et_datdoc and the
    ''' currency amount set to 0 when et_valuta is 0. A slot with type 0 has its date cleared and
    ''' both amounts set to 0.
    ''' </summary>
    Public Overridable Function SetStato() As Boolean

        Try
            Dim i As Integer
            For i = 1 To 8
                ' For example, slot 2 with type 4 and an empty date gets the document date, while
                ' slot 5 with type 0 and amount 100 is reset to an empty date and 0 amounts.
                If NTSCInt(CType(pnSpese.Controls("cbEt_tippaga_" & i.ToString), NTSComboBox).SelectedValue) <> 0 Then
                    If CType(pnSpese.Controls("edEt_datsca_" & i.ToString), NTSTextBoxData).Text = "" Then
                        'data scadenza vuota: imposta la data del documento
                        CType(pnSpese.Controls("edEt_datsca_" & i.ToString), NTSTextBoxData).Text = _
                        NTSCDate(ocleDocu.dttET.Rows(0).Item("et_datdoc")).ToShortDateString
                    End If
                    ' With et_valuta at 0, the currency amount is shown as 0 whatever the row
                    ' held.
                    If NTSCInt(ocleDocu.dttET.Rows(0).Item("et_valuta")) = 0 Then
                        CType(pnSpese.Controls("edEt_impscav_" & i.ToString), NTSTextBoxNum).Text = "0"
                    End If
                Else
                    CType(pnSpese.Controls("edEt_datsca_" & i.ToString), NTSTextBoxData).Text = ""
                    CType(pnSpese.Controls("edEt_impsca_" & i.ToString), NTSTextBoxNum).Text = "0"
                    CType(pnSpese.Controls("edEt_impscav_" & i.ToString), NTSTextBoxNum).Text = "0"

                End If

            Next
            Return True
        Catch ex As Exception
            Dim ErrStr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Function

        End Try

    End Function

End Class
