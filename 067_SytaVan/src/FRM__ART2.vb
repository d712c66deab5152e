' Filter dialog for an article print: the caller fills the public fields, shows the form and reads
' them back afterwards. Init stores the menu, application and company and builds the controls.
' Load configures the controls and fills the combos; ActivatedFirst then copies the fields into
' the controls and enables one of two filter groups depending on nTipoStampa. The change handlers
' keep dependent fields enabled or reset as the user edits. Confirming runs CheckSelection, which
' ends in CheckIntervalli, then writes every control back into the fields and clears bAnnullato;
' any other way of closing leaves bAnnullato True.
Imports System.Data.SqlClient

Imports SytaVan.CLN__STD

Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Partial Public Class FRM__ART2
Inherits FRM__CHIL

    ''' <summary>
    ''' Entity given by InitEntity; its RemoteEvent is routed to GestisciEventiEntity.
    ''' </summary>
    Public oCleSpaf			As CLE__SPAF
    ''' <summary>
    ''' Call parameters received by Init and kept for the form's lifetime.
    ''' </summary>
    Public oCallParams		As CLE__CLDP
    ''' <summary>
    ''' Starts True and becomes False only in cmdOk_Click after CheckSelection passes, so the caller
    ''' treats every other close as a cancel.
    ''' </summary>
    Public bAnnullato		As Boolean = True

    ''' <summary>
    ''' Chosen by the caller before the form is shown: 19 enables the price-list filters and
    ''' disables the stock filters, any other value does the reverse, and 12 or 14 also disable the
    ''' last-sale date test.
    ''' </summary>
    Public nTipoStampa      As Integer = 0
    ''' <summary>
    ''' Code selected in cbScorta, from 0 "(Nessuno)" to 4, matching the rows loaded by CaricaCombo.
    ''' </summary>
    Public nScortaminima	As Integer = 0
    ''' <summary>
    ''' Code selected in cbEsistenza, from 0 to 6; 0 means no test on stock.
    ''' </summary>
    Public nEsistenza		As Integer = 0
    ''' <summary>
    ''' Code selected in cbData: 0 no test, 1 before, 2 after the date in strData.
    ''' </summary>
    Public nUltimavendita	As Integer = 0
    ''' <summary>
    ''' Reference date as typed in edData; when it is blank, choosing a date test proposes today's
    ''' date.
    ''' </summary>
    Public strData			As String = ""
    ''' <summary>
    ''' Currency code; 0 means none, and the description is looked up only when it is non-zero.
    ''' </summary>
    Public nCodvalu			As Integer = 0
    ''' <summary>
    ''' Lower bound of the warehouse range; CheckIntervalli rejects it when it is greater than
    ''' nMagazfin.
    ''' </summary>
    Public nMagazini		As Integer = 0
    Public nMagazfin		As Integer = 0
    ''' <summary>
    ''' Price-list type: 0 generic, 1 customers, 2 suppliers, matching cbTipolistini.
    ''' </summary>
    Public nTipolistino		As Integer = 0
    ''' <summary>
    ''' Price-list number; it must be non-zero when the type is 0.
    ''' </summary>
    Public nListino			As Integer = 0
    ''' <summary>
    ''' Account range bounds, limited to 0 to 999999999 by InitControls; with type 0 they are forced
    ''' to that full range.
    ''' </summary>
    Public lContoini		As Integer = 0
    Public lContofin		As Integer = 0
    ''' <summary>
    ''' Integer used as a flag: 1 checks ckPromozione, and cmdOk stores 1 or 0 back.
    ''' </summary>
    Public bCodtpro			As Integer = 0
    Public nCodtpro			As Integer = 0
    ''' <summary>
    ''' Integer flag for ckPrimoliv, mapped the same way as bCodtpro.
    ''' </summary>
    Public bPrimoLiv		As Integer = 0

    ''' <summary>
    ''' Sets up the form before it is shown; InitializeComponent runs only here, so Init must come
    ''' before any other use of the controls.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP _
                        , Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        InitializeComponent()

        ' The designer size becomes the minimum, so the user cannot shrink the form below its
        ' layout.
        Me.MinimumSize = Me.Size
      
        Return True
    End Function

    ''' <summary>
    ''' Sets the caption and lookup settings of each control, then runs the InitControls script, all
    ''' inside the InitControlsBeginEndInit pair.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim strErrore As String

        ' The closing call is placed after the Try block, so it runs even when a control setup
        ' throws.
        InitControlsBeginEndInit(Me, False)
        Try
            cbScorta.NTSSetParam(oApp.Tr(Me, 129718765882869679, "Test su scorta minima"))
            cbEsistenza.NTSSetParam(oApp.Tr(Me, 129718766044223531, "Test su esistenza"))
            cbData.NTSSetParam(oApp.Tr(Me, 129718766238430207, "Test su data ultima vendita"))
            edData.NTSSetParam(oMenu, oApp.Tr(Me, 129718766666845095, "Data riferimento"), True)
            edCodvalu.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129718766915467923, "Codice valuta"), 301)

            edMagazini.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129718767183505559, "Da magazzino"), 200)
            edMagazfin.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129718767342622997, "A magazzino"), 200)
            cbTipolistini.NTSSetParam(oApp.Tr(Me, 129718767494093657, "tipo listino"))
            ' Both account bounds accept 0 to 999999999, nine digits, which is within Integer
            ' range (up to 2147483647), so NTSCInt in cmdOk_Click cannot overflow on them.
            edContoini.NTSSetParam(oMenu, oApp.Tr(Me, 129718767689315997, "Da fornitore"), "0", 9, 0, 999999999)
            edContofin.NTSSetParam(oMenu, oApp.Tr(Me, 129718768296233833, "a fornitore"), "0", 9, 0, 999999999)

            ckPromozione.NTSSetParam(oMenu, oApp.Tr(Me, 129718768614693327, "Prezzi in promozione"), "S", "N")
            edCodtpro.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129718768861802425, "Codice promozione"), 288)
            ckPrimoliv.NTSSetParam(oMenu, oApp.Tr(Me, 129718769126705175, "Articolo a varianti con prezzi diversi al primo livello"), "S", "N")


            edListino.NTSForzaVisZoom = False
            edContoini.NTSForzaVisZoom = True
            edContofin.NTSForzaVisZoom = True

            ' Runs after all parameters are set, so a script sees the controls fully configured.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub InitEntity(ByVal cleSpaf As CLE__SPAF)
        oCleSpaf = cleSpaf
        AddHandler oCleSpaf.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    ''' <summary>
    ''' Controls are configured and the combos filled here, so the combos already have their rows
    ''' when ActivatedFirst assigns their SelectedValue.
    ''' </summary>
    Public Overridable Sub FRM__ART2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErrore As String

        Try
            InitControls()

            CaricaCombo()
            GctlSetRoules()
            GctlApplicaDefaultValue(False)

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the caller's fields into the controls and chooses which filter group is enabled.
    ''' </summary>
    Public Overridable Sub FRM__ART2_ActivatedFirst(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.ActivatedFirst
        Dim strErrore As String
        Dim strValue As String = ""
        Dim bRet As Boolean
        Dim nResult As Integer

        Try
            cbScorta.SelectedValue = nScortaminima.ToString
            cbEsistenza.SelectedValue = nEsistenza.ToString
            cbData.SelectedValue = nUltimavendita.ToString

            ' strData is copied as it is; an empty string leaves the field empty.
            edData.Text = strData.ToString
            edCodvalu.Text = nCodvalu.ToString
            If NTSCInt(edCodvalu.Text) <> 0 Then
                ' The currency description comes back through strValue and is shown only when the
                ' lookup returns True; otherwise the label keeps its old text.
                bRet = oMenu.ValCodiceDb(NTSCStr(edCodvalu.Text), DittaCorrente, "TABVALU", "N", strValue, Nothing, "", "", "")
                If bRet Then
                    lbDescodvalu.Text = strValue
                End If
            End If
            edMagazini.Text = nMagazini.ToString
            edMagazfin.Text = nMagazfin.ToString

            ' The list type is set before the list number and accounts, so if the type change
            ' handler runs and writes its defaults, the stored values assigned next replace them.
            cbTipolistini.SelectedValue = nTipolistino.ToString
            edListino.Text = nListino.ToString

            edContoini.Text = lContoini.ToString()
            edContofin.Text = lContofin.ToString()
          
            ' Only the value 1 checks the box; 0 or any other number leaves it unchecked.
            ckPromozione.Checked = CBool(IIf(bCodtpro = 1, True, False))
            edCodtpro.Text = nCodtpro.ToString

            ' With promotions off, the code is reset to 0 and disabled, so the lookup below is
            ' skipped.
            If Not ckPromozione.Checked Then
                edCodtpro.Text = "0"
                lbDescodtpro.Text = ""
                lbCodtpro.Enabled = False
                edCodtpro.Enabled = False
            End If

            If NTSCInt(edCodtpro.Text) <> 0 Then
                bRet = oMenu.ValCodiceDb(NTSCStr(edCodtpro.Text), DittaCorrente, "TABTPRO", "N", strValue, Nothing, "", "", "")
                If bRet Then
                    lbDescodtpro.Text = strValue
                End If
            End If

            ckPrimoliv.Checked = CBool(IIf(bPrimoLiv = 1, True, False))

            ' Types 12 and 14 have no last-sale date test, so the test and date controls are
            ' disabled.
            Select Case nTipoStampa
                Case 12, 14
                    lbTestData.Enabled = False
                    cbData.Enabled = False
                    lbData.Enabled = False
                    edData.Enabled = False
            End Select

            ' Only one group stays enabled: type 19 keeps currency, price list, accounts and
            ' promotion; every other type keeps stock, date and warehouse filters.
            If nTipoStampa = 19 Then
                'Filtro specifico listini
                Me.Text = "Filtri su listini"
                Me.Height = 314
                lbScorta.Enabled = False
                cbScorta.Enabled = False
                lbEsistenza.Enabled = False
                cbEsistenza.Enabled = False
                lbTestData.Enabled = False
                cbData.Enabled = False
                lbData.Enabled = False
                edData.Enabled = False
                lbMagazini.Enabled = False
                lbMagazfin.Enabled = False
                edMagazini.Enabled = False
                edMagazfin.Enabled = False
            Else
                Me.Text = "Filtri su dati contabili"
                lbCodvalu.Enabled = False
                edCodvalu.Enabled = False
                cbTipolistini.Enabled = False
                edListino.Enabled = False
                edContoini.Enabled = False
                edContofin.Enabled = False
                ckPromozione.Enabled = False
                edCodtpro.Enabled = False
                ckPrimoliv.Enabled = False
            End If

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the currency description when the field loses focus; 0 or empty clears it.
    ''' </summary>
    Public Overridable Sub edCodvalu_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodvalu.Validated
        Dim strValue As String = ""
        Dim bRet As Boolean
        Dim strErrore As String

        Try
            If NTSCInt(edCodvalu.Text) = 0 Then
                lbDescodvalu.Text = ""
            Else
                bRet = oMenu.ValCodiceDb(NTSCStr(edCodvalu.Text), DittaCorrente, "TABVALU", "N", strValue, Nothing, "", "", "")
                If bRet Then lbDescodvalu.Text = strValue
            End If

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' Same as edCodvalu_Validated, for the promotion code.
    ''' </summary>
    Public Overridable Sub edCodtpro_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodtpro.Validated
        Dim strValue As String = ""
        Dim bRet As Boolean
        Dim strErrore As String

        Try
            If NTSCInt(edCodtpro.Text) = 0 Then
                lbDescodtpro.Text = ""
            Else
                bRet = oMenu.ValCodiceDb(NTSCStr(edCodtpro.Text), DittaCorrente, "TABTPRO", "N", strValue, Nothing, "", "", "")
                If bRet Then lbDescodtpro.Text = strValue
            End If

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''-------------------------------------------------------------------
    Public Overridable Sub cbData_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbData.SelectedIndexChanged
        ' Value 0 clears and disables the date; 1 or 2 make it available again.
        Dim strErrore As String
        Try
            Select Case NTSCInt(cbData.SelectedValue)
                Case 0
                    lbData.Enabled = False

                    edData.Text = ""
                    edData.Enabled = False
                Case Else
                    GctlSetVisEnab(lbData, False)
                    GctlSetVisEnab(edData, False)

                    ' Restores the date saved in strData, or today's date when strData is blank,
                    ' so a test chosen here never starts empty.
                    edData.Text = (IIf(strData.Trim() <> "", strData, Now().ToShortDateString)).ToString
                    edData.Focus()
            End Select

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''-------------------------------------------------------------------
    Public Overridable Sub cbTipolistini_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbTipolistini.SelectedIndexChanged
        ' Two passes: the first sets the labels and lookup of the account fields for the chosen
        ' type, the second decides whether accounts or the list number are entered.
        Dim strErrore As String

        Try
            Select Case NTSCInt(Me.cbTipolistini.SelectedValue)
                Case 0
                    Me.lbContoini.Text = "Da conto"
                    Me.lbContofin.Text = "a conto"
                    ' Type 0 has no account lookup, so the zoom is cleared.
                    Me.edContoini.NTSSetParamZoom("")
                    Me.edContofin.NTSSetParamZoom("")
                Case 1
                    Me.lbContoini.Text = "Da cliente"
                    Me.lbContofin.Text = "a cliente"
                    Me.edContoini.NTSSetParamZoom("ZOOMANAGRAC")
                    Me.edContofin.NTSSetParamZoom("ZOOMANAGRAC")
                Case 2
                    Me.lbContoini.Text = "Da fornitore"
                    Me.lbContofin.Text = "a fornitore"
                    Me.edContoini.NTSSetParamZoom("ZOOMANAGRAF")
                    Me.edContofin.NTSSetParamZoom("ZOOMANAGRAF")
            End Select

            Select Case NTSCInt(Me.cbTipolistini.SelectedValue)
                Case 0
                    Me.lbContoini.Enabled = False
                    Me.lbContofin.Enabled = False

                    ' Generic lists span every account: "0" to "999999999" (nine 9s, the bound set
                    ' in InitControls), so CheckIntervalli can never fail on them.
                    Me.edContoini.Text = "0"
                    Me.edContofin.Text = "".PadLeft(9, "9"c)

                    Me.edContoini.Enabled = False
                    Me.edContofin.Enabled = False

                    GctlSetVisEnab(lbListino, False)
                    GctlSetVisEnab(edListino, False)

                    ' The list number defaults to 1, which passes the non-zero check in
                    ' CheckSelection.
                    edListino.Text = "1"
                    edListino.Focus()
                Case Else
                    ' For customer or supplier lists the list number is 0 and disabled; the
                    ' account range is used instead.
                    edListino.Text = "0"
                    Me.lbListino.Enabled = False
                    Me.edListino.Enabled = False

                    GctlSetVisEnab(lbContoini, False)
                    GctlSetVisEnab(lbContofin, False)

                    GctlSetVisEnab(edContoini, False)
                    GctlSetVisEnab(edContofin, False)

                    edContoini.Focus()
            End Select
        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    '-----------------------------------------------------------------
    Public Overridable Sub ckPromozione_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ckPromozione.CheckedChanged
        ' Checking enables the promotion code; unchecking resets it to 0 and disables it, so
        ' CheckSelection only asks for a code while the box is checked.
        Dim strErrore As String
        Try
            If ckPromozione.Checked Then
                GctlSetVisEnab(lbCodtpro, False)
                GctlSetVisEnab(edCodtpro, False)

                edCodtpro.Focus()
            Else
                lbCodtpro.Enabled = False
                edCodtpro.Text = "0"
                edCodtpro.Enabled = False
            End If

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''-------------------------------------------------------------------
    Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim strErrore As String
        Try
            ' Called before CheckSelection and before any control is read.
            ValidaLastControl()

            ' On a failed check the form stays open and bAnnullato keeps its value.
            If Not CheckSelection() Then Exit Sub

            ' Every control is copied back, including disabled ones, so fields of the group that
            ' was not used keep whatever the controls hold.
            nScortaminima = NTSCInt(cbScorta.SelectedValue)
            nEsistenza = NTSCInt(cbEsistenza.SelectedValue)
            nUltimavendita = NTSCInt(cbData.SelectedValue)
            strData = edData.Text
            nCodvalu = NTSCInt(edCodvalu.Text)

            nMagazini = NTSCInt(edMagazini.Text)
            nMagazfin = NTSCInt(edMagazfin.Text)

            nTipolistino = NTSCInt(cbTipolistini.SelectedValue)
            nListino = NTSCInt(edListino.Text)
            ' Check boxes are stored as 1 or 0 in the Integer flag fields.
            bCodtpro = NTSCInt(IIf(ckPromozione.Checked, 1, 0))
            nCodtpro = NTSCInt(edCodtpro.Text)
            lContoini = NTSCInt(edContoini.Text)
            lContofin = NTSCInt(edContofin.Text)
            bPrimoLiv = NTSCInt(IIf(ckPrimoliv.Checked, 1, 0))

            ' Cleared only here, after all fields are written, so a caller that sees False also
            ' sees the new values.
            bAnnullato = False

            Me.Close()

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Dim strErrore As String
        Try
           
            ' Set again so the caller ignores the fields, even though they have not been changed.
            bAnnullato = True
            Me.Close()

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''-------------------------------------------------------------------
    Public Overridable Sub CaricaCombo()
        Dim strErrore As String
        Dim dtScorta As New DataTable
        Dim dtDati As New DataTable
        Dim dtData As New DataTable
        Dim dtListini As New DataTable

        Try
            ''COMBO SCORTA MINIMA
            dtScorta.Columns.Add("cod", GetType(System.Int32))
            dtScorta.Columns.Add("val", GetType(System.String))
            ' The string codes are converted to the Int32 column type when the row is added.
            dtScorta.Rows.Add("0", "(Nessuno)")
            dtScorta.Rows.Add("1", "Esistenza")
            dtScorta.Rows.Add("2", "Disponibilità")
            dtScorta.Rows.Add("3", "Esistenza - Impegnato")
            dtScorta.Rows.Add("4", "Disponibilità netta")

            ' Marks the rows as unchanged before binding.
            dtScorta.AcceptChanges()
            cbScorta.DataSource = dtScorta
            cbScorta.ValueMember = "cod"
            cbScorta.DisplayMember = "val"
            ''COMBO ESISTENZA    
            dtDati.Columns.Add("cod", GetType(System.Int32))
            dtDati.Columns.Add("val", GetType(System.String))
            dtDati.Rows.Add("0", "(Nessuno)")
            dtDati.Rows.Add("1", "Solo esistenza > 0")
            dtDati.Rows.Add("2", "Solo esistenza < 0")
            dtDati.Rows.Add("3", "Solo esistenza = 0")
            dtDati.Rows.Add("4", "Solo esistenza <> 0")
            dtDati.Rows.Add("5", "Solo esistenza >= 0")
            dtDati.Rows.Add("6", "Solo esistenza <= 0")

            dtDati.AcceptChanges()
            cbEsistenza.DataSource = dtDati
            cbEsistenza.ValueMember = "cod"
            cbEsistenza.DisplayMember = "val"
            ''COMBO DATA ULTIMA VENDITA
            dtData.Columns.Add("cod", GetType(System.Int32))
            dtData.Columns.Add("val", GetType(System.String))
            dtData.Rows.Add("0", "(Nessuno)")
            dtData.Rows.Add("1", "Anteriore")
            dtData.Rows.Add("2", "Posteriore")

            dtData.AcceptChanges()
            cbData.DataSource = dtData
            cbData.ValueMember = "cod"
            cbData.DisplayMember = "val"
            ''COMBO TIPO LISTINO
            dtListini.Columns.Add("cod", GetType(System.Int32))
            dtListini.Columns.Add("val", GetType(System.String))
            dtListini.Rows.Add("0", "Listini generici")
            dtListini.Rows.Add("1", "Listini clienti")
            dtListini.Rows.Add("2", "Listini fornitori")
            dtListini.AcceptChanges()
            cbTipolistini.DataSource = dtListini
            cbTipolistini.ValueMember = "cod"
            cbTipolistini.DisplayMember = "val"

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''-------------------------------------------------------------------
    Public Overridable Function CheckIntervalli() As Boolean
        Dim strErrore As String
        Dim strAux As String = ""

        Try
            If NTSCInt(Me.edMagazini.Text) > NTSCInt(Me.edMagazfin.Text) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129718786838241348, "Attenzione!" & vbCrLf & _
                        "Il magazzino iniziale non può essere superiore a quello di finale."))
                Return False
            End If

            ' The message says "cliente" only for type 1; type 2 uses "fornitore", and type 0
            ' cannot reach the message because its range is always 0 to 999999999.
            strAux = IIf(NTSCInt(Me.cbTipolistini.SelectedValue) = 1, "cliente", "fornitore").ToString()
            If NTSCInt(Me.edContoini.Text) > NTSCInt(Me.edContofin.Text) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 129718784652101973, "Attenzione!" & vbCrLf & _
                        "Il " & strAux & " iniziale non può essere superiore a quello di finale."))
                Return False
            End If

            Return True

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Checks run in order (date, list number, promotion code, then ranges); the first failure
    ''' shows a message, moves focus to the field and returns False. Each check applies only while
    ''' its control is enabled, so the disabled filter group is never validated.
    ''' </summary>
    Public Overridable Function CheckSelection() As Boolean
        Dim strErrore As String

        Try
            If Me.cbData.Enabled And NTSCInt(Me.cbData.SelectedValue) <> 0 Then
                If Me.edData.Text.Trim() = "" Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 129718899805246175, "Attenzione!" & vbCrLf & _
                        "Indicare una data di riferimento valida."))
                    ' Proposes today's date so that pressing OK again passes this check.
                    edData.Text = Now.ToShortDateString
                    edData.Focus()
                    Return False
                End If
            End If

            ' Only generic lists need a number; customer and supplier lists use the account range
            ' instead.
            If Me.cbTipolistini.Enabled And NTSCInt(Me.cbTipolistini.SelectedValue) = 0 Then
                If NTSCInt(Me.edListino.Text) = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 129718881060490367, "Attenzione!" & vbCrLf & _
                        "Indicare un numero di listino valido."))
                    edListino.Focus()
                    Return False
                End If
            End If

            If Me.ckPromozione.Enabled And Me.ckPromozione.Checked = True Then
                If NTSCInt(Me.edCodtpro.Text) = 0 Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 129718882173973787, "Attenzione!" & _
                        vbCrLf & "Indicare un codice promozione valido" & _
                        vbCrLf & "altrimenti deselezionare la scelta."))
                    edCodtpro.Focus()
                    Return False
                End If
            End If

            ' Runs last, after the required fields are known to be filled.
            If Not CheckIntervalli() Then
                Return False
            End If

            Return True

        Catch ex As Exception
            strErrore = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

End Class
