' Windows Forms child window for keeping the bank table (TABBANC) of one company: an entity object
' created in Init loads the rows into dsBanc, a BindingSource (dcBanc) ties them to the edit
' controls, and the toolbar browses, adds, deletes, restores, saves and prints them. Calls run in
' a set order: Init creates oCleBanc and hooks its RemoteEvent, Load fills the combo and sets up
' the controls, and the first activation runs LeggiDatiDitta, which opens the data and binds it
' before any record selected through oCallParams is located. Most actions that leave the current
' record go through Salva first, and a False result from it aborts them. ColoraCampoAbiCab runs
' after each record change, and on the entity's "AggiornaColoreAbiCab" event, to colour the ABI
' and CAB fields.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Math
Imports System.Windows.Forms.Control

Partial Public Class FRMVEBANC_F
    Inherits FRM__CHIL

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The six module values are exposed only through the read-only properties below and are passed
    ''' to oMenu.CambioDitta in LeggiDatiDitta; nothing in this class assigns them after
    ''' initialisation.
    ''' </summary>
    Private Moduli_P As Integer = 1073741823
    Private ModuliExt_P As Integer = 1073741823
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' Entity created by NTSIstanziaDll in Init; every load, save, delete, restore and pre-delete
    ''' test of the bank rows goes through it.
    ''' </summary>
    Public oCleBanc As SytaVan.CLEVEBANC

    ''' <summary>
    ''' Filled by oCleBanc.Apri in LeggiDatiDitta, holding the "TABBANC" table; it is Nothing until
    ''' then, which FormClosed tolerates by swallowing the error.
    ''' </summary>
    Public dsBanc As DataSet

    ''' <summary>
    ''' Binding source over TABBANC; its Position is the current record used by delete, restore and
    ''' the positioning done after zooms and call parameters.
    ''' </summary>
    Public dcBanc As New BindingSource()

    ''' <summary>
    ''' Caller parameters: a strParam starting with "NUOV;" asks for a new record, otherwise the
    ''' characters from position 6 on are a bank code to select.
    ''' </summary>
    Public oCallParams As CLE__CLDP

    Public dttDitta As New DataTable


#Region "Property"
    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Attached to oCleBanc.RemoteEvent in Init; it returns at once unless IsMyThrowRemoteEvent
    ''' holds, lets the base class handle the event first, and then recolours the ABI/CAB fields for
    ''' the "AggiornaColoreAbiCab" event type.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        If Not IsMyThrowRemoteEvent() Then Exit Sub
        Dim strRet As String
        MyBase.GestisciEventiEntity(sender, e)
        Try
            Select Case e.TipoEvento
                Case "AggiornaColoreAbiCab"
                    ColoraCampoAbiCab()

            End Select
        Catch ex As Exception
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Must be called before the form is shown. It returns False, leaving the form unusable, when
    ''' the entity cannot be created or its own Init fails; a non-empty Ditta argument overrides
    ''' oApp.Ditta as the current company.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        InitializeComponent()

        ' The designer size becomes the minimum, so the window cannot be shrunk below its layout.
        Me.MinimumSize = Me.Size

        'istanzio l'entity
        Dim TestoErrore As String
        Dim Entita As Object = Nothing

        TestoErrore = ""
        ' On failure the loader's error text is shown between pipe characters and Init stops
        ' before oCleBanc is assigned.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBANC", "BEVEBANC", Entita, TestoErrore, False) Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128171550173281250, "ERRORE in fase di creazione Entity:" + Chr(13) + Chr(10) + "|" + TestoErrore + "|"))
            Init = False
            Exit Function
        End If
        oCleBanc = Entita

        ' The remoting flag, server and port for BNVEBANC are read here and passed to the entity's
        ' Init below.
        bRemoting = Menu.Remoting("BNVEBANC", strRemoteServer, strRemotePort)
        ' The handler is attached before oCleBanc.Init, so events the entity raises during its own
        ' initialisation already reach this form.
        AddHandler oCleBanc.RemoteEvent, AddressOf Me.GestisciEventiEntity
        If Not oCleBanc.Init(oApp, NTSScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then
            Init = False
            Exit Function
        End If

        Init = True
    End Function

#Region "Funzioni Specifiche"

    'Se non sono in modifica funzioni specifiche
    Public Overridable Sub FRMVEBANC_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Releases the binding source and dataset; any exception, such as dsBanc still being
        ' Nothing because the data was never opened, is ignored.
        Try
            dcBanc.Dispose()
            dsBanc.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    Public Overridable Sub FRMVEBANC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Closing is cancelled whenever Salva returns False, that is when the user picks
            ' Cancel on the save prompt or the save fails.
            If Not Salva() Then e.Cancel = True : Exit Sub
        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub FRMVEBANC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The combo list is built first, then the controls are configured and GctlSetRoules
            ' applied last; no data is loaded here, binding happens on first activation.
            Me.CaricaCombo()

            Call Me.InitControls()
            Call Me.GctlSetRoules()
        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub FRMVEBANC_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst
        Dim i As Integer = 0
        Try
            ' The data must be opened and bound before the call parameters are examined, because
            ' both branches below work on dsBanc and dcBanc.
            Call LeggiDatiDitta()
            If Not oCallParams Is Nothing Then
                If Microsoft.VisualBasic.Left(oCallParams.strParam, 5) = "NUOV;" Then
                    ' LeggiDatiDitta already starts a new record when the table is empty, so a
                    ' lone Added row means a blank record exists and a second one is not created.
                    If Not (dsBanc.Tables("TABBANC").Rows.Count = 1 And dsBanc.Tables("TABBANC").Rows(0).RowState = DataRowState.Added) Then
                        tlbNuovo_ItemClick(Me, Nothing)
                    End If
                Else
                    ' Mid from position 6 drops the five-character prefix, e.g. a strParam of
                    ' "ABCD;12" gives "12"; the list is scanned linearly and, if no row has that
                    ' code, the position left by LeggiDatiDitta's MoveFirst stays.
                    If Not Mid(oCallParams.strParam, 6) = "" Then
                        For i = 0 To dcBanc.List.Count - 1
                            If CType(dcBanc.Item(i), DataRowView)("tb_codbanc").ToString = Mid(oCallParams.strParam, 6) Then
                                dcBanc.Position = i
                                Exit For
                            End If
                        Next
                    End If

                End If
            End If
            ColoraCampoAbiCab()

        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an in-memory code/label list for the relationship-type combo; the codes B, C, D, E
    ''' and Z are the values written to tb_tiprap through the binding set in Bindcontrols.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Dim dtLista As New DataTable
        Try
            dtLista.Columns.Add("cod", GetType(String))
            dtLista.Columns.Add("val", GetType(String))
            dtLista.Rows.Add(New Object() {"B", "C/C"})
            dtLista.Rows.Add(New Object() {"C", "C/SBF"})
            dtLista.Rows.Add(New Object() {"D", "Anticipi Estero"})
            dtLista.Rows.Add(New Object() {"E", "Anticipi Italia"})
            dtLista.Rows.Add(New Object() {"Z", "C/Antic. da SBF"})
            ' Marks the fixed rows as unchanged before the table becomes the combo's data source.
            dtLista.AcceptChanges()
            cbTb_tiprap.DataSource = dtLista
            cbTb_tiprap.ValueMember = "cod"
            cbTb_tiprap.DisplayMember = "val"
        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Setup is wrapped between InitControlsBeginEndInit(Me, False) and
    ''' InitControlsBeginEndInit(Me, True); the closing call sits outside the Try so it also runs
    ''' when setup throws.
    ''' </summary>
    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)
        Try
            ' Any failure loading the toolbar images is ignored, so a missing image file leaves
            ' buttons without icons instead of stopping the setup.
            Try

                'Icone sui Bottoni della toolbar
                Me.tlbNuovo.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\new.gif")
                Me.tlbSalva.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\save.gif")
                Me.tlbCancella.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\delete.gif")
                Me.tlbRipristina.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\restore.gif")
                Me.tlbZoom.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\zoom.gif")
                Me.tlbPrimo.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\movefirst.gif")
                Me.tlbPrecedente.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\moveprevious.gif")
                Me.tlbSuccessivo.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\movenext.gif")
                Me.tlbUltimo.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\movelast.gif")
                Me.tlbStrumenti.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\options.gif")
                Me.tlbStampa.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\print.gif")
                Me.tlbStampaVideo.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\prnscreen.gif")
                Me.tlbGuida.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\help.gif")
                Me.tlbEsci.Glyph = System.Drawing.Image.FromFile(oApp.ChildImageDir + "\exit.gif")
            Catch ex As System.Exception
            End Try
            Me.tlbMain.NTSSetToolTip()

            Me.edTb_codbanc.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023322337308, "Cod. Banca"), 62)
            Me.edTb_desbanc.NTSSetParam(oMenu, oApp.Tr(Me, 128230023322493481, "Descr. Banca"), 30, True)
            Me.edTb_conbanc.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023322649654, "Cod. Conto P.d.C."), 6)
            Me.edTb_abi.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023322805827, "Cod. ABI"), 48)
            Me.edTb_cab.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128230023322962000, "Cod. CAB"), 49)
            Me.edTb_rifriba.NTSSetParam(oMenu, oApp.Tr(Me, 128230023323118173, "Cod. SIA"), 12, True)
            Me.edTb_csbf.NTSSetParam(oMenu, oApp.Tr(Me, 128230023323274346, "N° Conto"), 12, True)
            ' The amount uses the application's amount format and the withholding percentage its
            ' discount format, with the numeric arguments passed as shown.
            Me.edTb_fido.NTSSetParam(oMenu, oApp.Tr(Me, 128230023323430519, "Importo Fido"), oApp.FormatImporti, 20, 0, 9999999999999)
            Me.edTb_ritfisc.NTSSetParam(oMenu, oApp.Tr(Me, 128230023323586692, "% Ritenuta Fiscale"), oApp.FormatSconti, 6, 0, 100)

            Me.cbTb_tiprap.NTSSetParam(oApp.Tr(Me, 128230023323742865, "Tipo di rapporto"))
            Me.edTb_desbanc2.NTSSetParam(oMenu, oApp.Tr(Me, 128230023323899038, "Descr. agg. 1"), 30, True)
            Me.edTb_desbanc3.NTSSetParam(oMenu, oApp.Tr(Me, 128230023324055211, "Descr. agg. 2"), 30, True)
            Me.edTb_iban.NTSSetParam(oMenu, oApp.Tr(Me, 128230023324211384, "Cod. IBAN"), 50, True)

            Me.edTb_cin.NTSSetParam(oMenu, oApp.Tr(Me, 128378861751612000, "Cin"), 1, True)
            Me.edTb_prefiban.NTSSetParam(oMenu, oApp.Tr(Me, 128378861751924000, "Prefisso IBAN"), 4, True)
            Me.edTb_conanticip.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129555559109316406, "Conto x giroconto anticipazioni su C/C"), 6)
            Me.edTb_swift.NTSSetParam(oMenu, oApp.Tr(Me, 130187110440982855, "Codice BIC/SWIFT"), 14, True)

            ' The zoom is forced visible on the description, account, ABI and CAB fields but not
            ' on the code; tlbZoom handles the description, account and CAB fields itself and
            ' sends any other field to the standard zoom.
            Me.edTb_codbanc.NTSForzaVisZoom = False
            Me.edTb_desbanc.NTSForzaVisZoom = True
            Me.edTb_conbanc.NTSForzaVisZoom = True
            Me.edTb_abi.NTSForzaVisZoom = True
            Me.edTb_cab.NTSForzaVisZoom = True

            Me.edTb_desbanc.NTSSetParamZoom("")
            Me.edTb_codbanc.NTSSetRichiesto()

            ' The "InitControls" script runs after all built-in settings, so anything it changes
            ' is applied on top of them.
            NTSScriptExec("InitControls", Me)
        Catch ex As System.Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub Bindcontrols()
        Try
            ' Existing bindings are cleared first, so repeated calls after a company change do not
            ' add a second binding to each control.
            Call Me.NTSFormClearDataBinding(Me)

            Me.edTb_codbanc.NTSDbField = "tabbanc.tb_codbanc"
            Me.edTb_desbanc.NTSDbField = "tabbanc.tb_desbanc"
            Me.edTb_conbanc.NTSDbField = "tabbanc.tb_conbanc"
            Me.edTb_abi.NTSDbField = "tabbanc.tb_abi"
            Me.edTb_cab.NTSDbField = "tabbanc.tb_cab"
            Me.edTb_rifriba.NTSDbField = "tabbanc.tb_rifriba"
            Me.edTb_swift.NTSDbField = "tabbanc.tb_swift"
            Me.edTb_csbf.NTSDbField = "tabbanc.tb_csbf"
            Me.edTb_fido.NTSDbField = "tabbanc.tb_fido"
            Me.edTb_ritfisc.NTSDbField = "tabbanc.tb_ritfisc"

            Me.cbTb_tiprap.NTSDbField = "tabbanc.tb_tiprap"
            Me.edTb_desbanc2.NTSDbField = "tabbanc.tb_desbanc2"
            Me.edTb_desbanc3.NTSDbField = "tabbanc.tb_desbanc3"
            Me.edTb_iban.NTSDbField = "tabbanc.tb_iban"

            Me.edTb_cin.NTSDbField = "tabbanc.tb_cin"
            Me.edTb_prefiban.NTSDbField = "tabbanc.tb_prefiban"
            Me.edTb_conanticip.NTSDbField = "tabbanc.tb_conanticip"


            ' The xx_ columns are shown only in labels; no edit control here is bound to them.
            Me.lbXx_conbanc.NTSDbField = "tabbanc.xx_conbanc"
            Me.lbXx_conanticip.NTSDbField = "tabbanc.xx_conanticip"

            ' Binding goes to dcBanc rather than the table, so control values follow
            ' dcBanc.Position.
            Call Me.NTSFormAddDataBinding(dcBanc, Me)
        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on first activation and again from tlbCambioDitta; it picks the company, opens its
    ''' banks and rebinds the controls.
    ''' </summary>
    Public Overridable Sub LeggiDatiDitta()
        Dim ModDitCG As Boolean = False
        Dim ModDitCGE As Boolean = False

        Try
            DittaCorrente = oMenu.CambioDitta(oCallParams, DittaCorrente, "BNVEBANC", "", Moduli, ModuliExt, ModuliSup, ModuliSupExt, ModuliPtn, ModuliPtnExt, ModDitCG, ModDitCGE)

            ' An empty company from CambioDitta closes the form without opening any data.
            If DittaCorrente = "" Then
                Me.Close()
                Exit Sub
            End If
            ' The change-company button stays visible only when both ModDitCG and ModDitCGE come
            ' back True.
            If ModDitCG = False Or ModDitCGE = False Then
                tlbCambioDitta.Visible = False
            Else
                Call GctlSetVisEnab(tlbCambioDitta, True)
            End If

            oCleBanc.strDittaCorrente = DittaCorrente
            ' The entity flags come from bit 1 of the company's module mask and bit 1024 of its
            ' extended module mask.
            oCleBanc.bModCG = ((oMenu.ModuliDittaDitt(DittaCorrente) And 1) <> 0)
            oCleBanc.bModExtCGE = ((oMenu.ModuliExtDittaDitt(DittaCorrente) And 1024) <> 0)

            Me.Text = oMenu.SetCaptionDitt(DittaCorrente, Me.Text)
            ' Apri fills dsBanc; if it fails the form closes and the binding steps below are
            ' skipped.
            If Not oCleBanc.Apri(DittaCorrente, dsBanc) Then
                Me.Close()
                Exit Sub
            End If
            'se ho il dataset si apre la form 
            Me.dcBanc.DataSource = dsBanc.Tables("TABBANC")
            ' Every loaded row is marked Unchanged, so later Added row states come only from
            ' records created in this form; the lone-Added-row checks in FRMVEBANC_ActivatedFirst
            ' and tlbRipristina depend on this.
            Me.dsBanc.AcceptChanges()
            ' The code field is disabled for existing records; only tlbNuovo and the single-row
            ' delete and restore cases enable it again.
            If Me.dsBanc.Tables("TABBANC").Rows.Count > 0 Then
                Me.edTb_codbanc.Enabled = False
            End If

            Call Me.Bindcontrols()

            ' An empty table gets a new record at once, so the bound controls always have a row to
            ' show.
            If dsBanc.Tables("TABBANC").Rows.Count = 0 Then
                tlbNuovo_ItemClick(tlbNuovo, Nothing)
            End If
            ' ResetBindings(False) refreshes the control values for the rebound data before moving
            ' to the first row.
            Me.dcBanc.ResetBindings(False)
            dcBanc.MoveFirst()
        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when nothing changed, when the user saves, or when the user chooses No; an
    ''' exception leaves the function's default False, so every caller also aborts in that case.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Try
            ' Called before RecordIsChanged is tested, the same order tlbZoom uses before its own
            ' check.
            Me.ValidaLastControl()

            If oCleBanc.RecordIsChanged Then
                ' GctlControllaOutNotEqual must pass before the user is even asked to save.
                If Not GctlControllaOutNotEqual() Then Salva = False : Exit Function
                Dim r As DialogResult = oApp.MsgBoxInfoYesNoCancel_DefYes(oApp.Tr(Me, 128171550313281250, "Salvare le modifiche apportate alla Banca?"))
                If r = DialogResult.Cancel Then Salva = False : Exit Function

                If r = DialogResult.Yes Then
                    ' A failed save returns False and keeps the record on screen; the code field
                    ' is locked once the table holds saved rows.
                    If Not oCleBanc.Salva(False) Then Salva = False : Exit Function
                    If dsBanc.Tables("TABBANC").Rows.Count > 0 Then
                        Me.edTb_codbanc.Enabled = False
                    End If
                End If

                If r = DialogResult.No Then
                    ' Passing sender Nothing makes tlbRipristina skip its own confirmation, so
                    ' choosing No discards the changes without a second prompt.
                    Call tlbRipristina_ItemClick(Nothing, Nothing)
                End If
            End If
            Salva = True
        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function

    ''' <summary>
    ''' nDestin is 1 from tlbStampa and 0 from tlbStampaVideo. The record selection limits the
    ''' report to the current company, with DittaCorrente passed through CLN__STD.CStrSQL.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        Dim nReport As Integer
        Dim ArrReport As Object

        Dim strRecSel As String = ""

        Try
            nReport = 0
            strRecSel = "{tabbanc.codditt} = " & CLN__STD.CStrSQL(DittaCorrente)
            ArrReport = oMenu.ReportPEInit(DittaCorrente, Me, "BSVEBANC", "Reports1", " ", 0, nDestin, "BSVEBANC.RPT", , "Banche")
            If ArrReport Is Nothing Then Exit Sub
            ' ArrReport is read as a two-dimensional array with one column per report from index 1
            ' up, row 0 holding the report number and row 2 the formula resolved with strRecSel;
            ' column 0 is not read.
            For i As Integer = 1 To UBound(ArrReport, 2)
                nReport = oMenu.PESetSelectionFormula(NTSCInt(CType(ArrReport, Array).GetValue(0, i)), Me.CrpeResolveFormula(Me, CStr(CType(ArrReport, Array).GetValue(2, i)), strRecSel))
                nReport = oMenu.ReportPEVai(NTSCInt(CType(ArrReport, Array).GetValue(0, i)))
            Next

        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

#End Region

#Region "Gestione Tlb"

    ''' <summary>
    ''' Any pending change is saved or discarded through Salva before moving; if Salva returns False
    ''' the position is unchanged. After the move the ABI/CAB colours are refreshed for the new
    ''' record.
    ''' </summary>
    Public Overridable Sub tlbPrimo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrimo.ItemClick
        Try
            If Not Salva() Then
                Exit Sub
            Else
                Me.dcBanc.MoveFirst()
                ColoraCampoAbiCab()

            End If
        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as tlbPrimo; at the first row MovePrevious leaves the BindingSource where it
    ''' is.
    ''' </summary>
    Public Overridable Sub tlbPrecedente_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbPrecedente.ItemClick
        Try
            If Not Salva() Then
                Exit Sub
            Else
                Me.dcBanc.MovePrevious()
                ColoraCampoAbiCab()
            End If
        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as tlbPrimo; at the last row MoveNext leaves the position unchanged.
    ''' </summary>
    Public Overridable Sub tlbSuccessivo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSuccessivo.ItemClick
        Try
            If Not Salva() Then
                Exit Sub
            Else
                Me.dcBanc.MoveNext()
                ColoraCampoAbiCab()
            End If
        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' Same save-then-move pattern as tlbPrimo, jumping to the last row.
    ''' </summary>
    Public Overridable Sub tlbUltimo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbUltimo.ItemClick
        Try
            If Not Salva() Then
                Exit Sub
            Else
                Me.dcBanc.MoveLast()
                ColoraCampoAbiCab()
            End If
        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    ''' <summary>
    ''' After Salva, the entity adds the row and MoveLast positions on it, relying on the new row
    ''' appearing last in dcBanc; defaults are applied only after the move so they reach the new
    ''' row.
    ''' </summary>
    Public Overridable Sub tlbNuovo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            If Not Salva() Then Exit Sub
            oCleBanc.Nuovo()
            Me.dcBanc.MoveLast()
            ' A new record is the one case where the code can be typed, so the field is unlocked
            ' and given focus.
            Me.edTb_codbanc.Enabled = True
            Me.edTb_codbanc.Focus()
            Me.GctlApplicaDefaultValue(False)
            ColoraCampoAbiCab()

        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try

            ' The Boolean result is not used here; Salva shows its own prompts and messages.
            Call Salva()

        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike navigation, this does not call Salva first; the current row is removed directly after
    ''' confirmation.
    ''' </summary>
    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Dim bRipristinaBinding As Boolean = False
        Dim str As String = ""

        Try
            ' Rows never saved (Added) skip TestPreCancella; stored rows must pass it, and when it
            ' refuses, its message in str is shown and nothing is deleted.
            If oCleBanc.dsShared.Tables("TABBANC").Rows.Item(dcBanc.Position).RowState <> DataRowState.Added Then
                'possibilita di check impliciti durante il TestPreDelete
                If Not oCleBanc.TestPreCancella(CLN__STD.NTSCInt(Me.edTb_codbanc.Text), str) Then
                    oApp.MsgBoxInfo(str)
                    Exit Sub
                End If
            End If

            Select Case oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128171550430781250, "Cancellare la Banca?"))
                Case Windows.Forms.DialogResult.No
                    Exit Sub
                Case Windows.Forms.DialogResult.Yes
                    ' When the last row is deleted, the bindings are cleared before RemoveAt so no
                    ' control stays bound to an empty list; after the save a new blank record is
                    ' created and the bindings restored.
                    If dsBanc.Tables("TABBANC").Rows.Count = 1 Then
                        bRipristinaBinding = True
                        Me.NTSFormClearDataBinding(Me)
                    End If
                    dcBanc.RemoveAt(dcBanc.Position)
                    ' Passing True here, where the save prompt passes False, is the call that
                    ' makes the removal permanent through the entity.
                    oCleBanc.Salva(True)
                    If bRipristinaBinding Then ' aggiunto primo abilitare la proprieta enabled sul codice...non chiaro.
                        tlbNuovo_ItemClick(tlbNuovo, Nothing)
                        Me.NTSFormAddDataBinding(Me.dcBanc, Me)
                        bRipristinaBinding = False
                        Me.edTb_codbanc.Enabled = True
                    Else
                        Me.edTb_codbanc.Enabled = False
                    End If
                    ColoraCampoAbiCab()
                Case Else
                    ColoraCampoAbiCab()
            End Select
        Catch ex As Exception
            ' If an error hits after the bindings were cleared, they are put back so the form
            ' stays bound.
            If bRipristinaBinding = True Then
                Call Me.NTSFormAddDataBinding(Me.dcBanc, Me)
            End If
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Dim bRipristinaBinding As Boolean = False
        Dim r As DialogResult

        Try
            ' A non-Nothing sender means a toolbar click and asks for confirmation; Salva calls
            ' this with Nothing to restore without asking.
            If Not sender Is Nothing Then
                r = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128171550517812500, "Ripristinare le modifiche apportate alla Banca?"))
            Else
                r = Windows.Forms.DialogResult.Yes
            End If
            Select Case r
                Case Windows.Forms.DialogResult.No
                    Exit Sub
                Case Windows.Forms.DialogResult.Yes
                    ' A table holding only one unsaved new row is handled like deleting the last
                    ' row: bindings are cleared, and after Ripristina a fresh record is started
                    ' and the bindings restored.
                    If dsBanc.Tables("TABBANC").Rows.Count = 1 And dsBanc.Tables("TABBANC").Rows(0).RowState = DataRowState.Added Then
                        bRipristinaBinding = True
                        Me.NTSFormClearDataBinding(Me)
                    End If
                    ' The current position and the binding source filter are passed so the entity
                    ' restores the row the user is looking at.
                    oCleBanc.Ripristina(dcBanc.Position, dcBanc.Filter)
                    If bRipristinaBinding Then ' aggiunto primo abilitare la proprieta enabled sul codice...non chiaro.
                        tlbNuovo_ItemClick(tlbNuovo, Nothing)
                        Call Me.NTSFormAddDataBinding(Me.dcBanc, Me)
                        bRipristinaBinding = False
                        Me.edTb_codbanc.Enabled = True
                    Else
                        Me.edTb_codbanc.Enabled = False
                    End If
            End Select
            ' Reached only after Yes, because No exits above; the colours are refreshed for
            ' whatever row is now current.
            ColoraCampoAbiCab()

        Catch ex As Exception
            If bRipristinaBinding = True Then
                Call Me.NTSFormAddDataBinding(Me.dcBanc, Me)
            End If
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try


    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Dim i As Integer
        Dim Aciz As New CLE__PATB
        Dim oControl As Control 'Used for the Stndard Zoom

        oControl = NTSFindControlForZoom()
        Try
            Dim appo As NTSTextBoxNum
            Dim ss As String
            ' From the description field, the zoom selects another bank. It is refused while
            ' changes are pending instead of prompting as navigation does; a returned code that
            ' differs is then located in dcBanc and made current.
            If Me.edTb_desbanc.Focused Then
                Call ValidaLastControl()
                If oCleBanc.RecordIsChanged Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 128777131353619988, "Salvare o Ripristinare le modifiche apportate alla Banca prima di selezionarne una nuova."))
                    Exit Sub
                End If

                NTSZOOM.strIn = Me.edTb_codbanc.Text
                NTSZOOM.ZoomStrIn("ZOOMTABBANC", DittaCorrente, Aciz)

                If Not NTSZOOM.strIn = Me.edTb_codbanc.Text Then
                    For i = 0 To dcBanc.List.Count - 1
                        If CType(dcBanc.Item(i), DataRowView)("tb_codbanc").ToString = NTSZOOM.strIn Then
                            dcBanc.Position = i
                            Exit For
                        End If
                    Next
                End If

            ElseIf Me.edTb_conbanc.Focused Then
                appo = edTb_conbanc
                ss = appo.Text
                SetFastZoom(ss, Aciz)
                appo.Text = ss
                Aciz.bTipoProposto = False
                NTSZOOM.strIn = Me.edTb_conbanc.Text
                NTSZOOM.ZoomStrIn("ZOOMANAGRAS", DittaCorrente, Aciz)
                If Not NTSZOOM.strIn = Me.edTb_conbanc.Text Then
                    Me.edTb_conbanc.NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf Me.edTb_cab.Focused Then
                appo = edTb_cab
                ss = appo.Text
                SetFastZoom(ss, Aciz)
                appo.Text = ss
                Aciz.strDescr = Me.edTb_abi.Text

                NTSZOOM.strIn = ""
                NTSZOOM.ZoomStrIn("ZOOMABICAB", DittaCorrente, Aciz)

                If NTSZOOM.strIn <> "" AndAlso Not NTSZOOM.strIn = Me.edTb_cab.Text Then
                    Me.edTb_cab.NTSTextDB = NTSZOOM.strIn
                End If

            Else
                ' Every other focused field uses the standard zoom.
                NTSCallStandardZoom()

            End If
            Exit Sub

        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        oMenu.ReportImposta(Me)
    End Sub

    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try
            If Not Salva() Then
                Exit Sub
            Else
                Call Stampa(1)
            End If
        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Try
            If Not Salva() Then
                Exit Sub
            Else
                Call Stampa(0)
            End If
        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends an F1 keystroke and waits for it to be processed, so help is handled as if the
        ' user had pressed the key.
        SendKeys.SendWait("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            ' The form closes only when Salva returns True; closing then runs
            ' FRMVEBANC_FormClosing, which calls Salva again.
            If Not Salva() Then
                Exit Sub
            Else
                Me.Close()
            End If
        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbCambioDitta_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCambioDitta.ItemClick
        Try
            ' Pending changes are settled first, because LeggiDatiDitta reloads dsBanc for the
            ' newly chosen company and may close the form if none is returned.
            If Not Salva() Then Exit Sub
            Call LeggiDatiDitta()
        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tlbCondizioni_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCondizioni.ItemClick

        Dim Entita As FRMTECOBA = Nothing
        Try

            'faccio apparire la form della condizione per tipo di operazione 
            If Not Me.Salva() Then Exit Sub

            ' The current code is stored on the shared entity before the modal form is given it
            ' with InitEntity, so the dialog works on this bank.
            oCleBanc.lCodBanc = NTSCInt(edTb_codbanc.Text)
            Entita = NTSNewFormModal("FRMTECOBA")
            If Not Entita.Init(oMenu, , DittaCorrente) Then Exit Sub
            Entita.InitEntity(oCleBanc)
            Entita.ShowDialog(Me)
        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            ' The dialog is disposed in every case, including a failed Init or an exception.
            If Not Entita Is Nothing Then Entita.Dispose()
            Entita = Nothing
        End Try

    End Sub

    Public Overridable Sub tlbTassi_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbTassi.ItemClick

        Dim Entita As FRMTETASS = Nothing
        Try

            If Not Me.Salva() Then Exit Sub

            ' Same flow as tlbCondizioni: save, pass the current code through oCleBanc, then show
            ' the modal form for this bank.
            oCleBanc.lCodBanc = NTSCInt(edTb_codbanc.Text)
            Entita = NTSNewFormModal("FRMTETASS")
            If Not Entita.Init(oMenu, , DittaCorrente) Then Exit Sub
            Entita.InitEntity(oCleBanc)
            Entita.ShowDialog(Me)
        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        Finally
            If Not Entita Is Nothing Then Entita.Dispose()
            Entita = Nothing
        End Try

    End Sub
    Public Overridable Sub ColoraCampoAbiCab()

        Dim dttDati As New DataTable
        Try

            ' A code whose NTSCInt value is 0 is left uncoloured without any lookup.
            If NTSCInt(Me.edTb_abi.Text) = 0 Then
                Me.edTb_abi.BackColor = Color.Transparent
            Else
                ' The field turns salmon when the lookup returns no row or its abiabichk column
                ' equals 1; otherwise it is uncoloured.
                oMenu.ValCodiceDb(Me.edTb_abi.Text, DittaCorrente, "ABI", "N", "", dttDati, "", , "")
                If dttDati.Rows.Count = 0 OrElse NTSCInt(dttDati.Rows(0)("abiabichk")) = 1 Then
                    Me.edTb_abi.BackColor = Color.Salmon
                Else
                    Me.edTb_abi.BackColor = Color.Transparent
                End If

            End If
            If NTSCInt(Me.edTb_cab.Text) = 0 Then
                Me.edTb_cab.BackColor = Color.Transparent
            Else
                ' The CAB lookup also receives the ABI text, and it uses the same DataTable as the
                ' ABI lookup; salmon marks no row or an abcabichk column equal to 1.
                oMenu.ValCodiceDb(Me.edTb_cab.Text, DittaCorrente, "CAB", "N", "", dttDati, Me.edTb_abi.Text, , "")
                If dttDati.Rows.Count = 0 OrElse NTSCInt(dttDati.Rows(0)("abcabichk")) = 1 Then
                    Me.edTb_cab.BackColor = Color.Salmon
                Else
                    Me.edTb_cab.BackColor = Color.Transparent
                End If

            End If
        Catch ex As System.Exception
            Dim strRet As String
            strRet = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Sub

#End Region

End Class
