' Lets the user set filter ranges (dates, warehouses, customer or supplier accounts, document
' type, series, causal, agent, articles) and then either prints reports, through a selection
' formula built from those filters, or passes the same filters to the shared entity object and
' opens a grid form that uses it. Init must run before the form loads: it stores the menu and
' application objects, creates the entity oCleSchc and hooks its events. Load then reads the
' release and CRM profile into that entity and loads the field lists, the default dates and any
' values passed in by the caller. For CRM users on the newer release, a temporary table instance
' is filled before each print or grid and released when the form closes.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__MENU
Imports SytaVan.CLE__CLDP
Imports System.Windows.Forms.SendKeys

Public Class FRMMGSCHC_F
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Fixed values set at construction; this class only reads them through the read-only
    ''' properties below and never changes them.
    ''' </summary>
    Private Moduli_P As Integer = 36
    Private ModuliExt_P As Integer = 4096
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ReadOnly Property Moduli() As Integer
        Get
            Moduli = Moduli_P
        End Get
    End Property

    ReadOnly Property ModuliExt() As Integer
        Get
            ModuliExt = ModuliExt_P
        End Get
    End Property

    ReadOnly Property ModuliSup() As Integer
        Get
            ModuliSup = ModuliSup_P
        End Get
    End Property

    ReadOnly Property ModuliSupExt() As Integer
        Get
            ModuliSupExt = ModuliSupExt_P
        End Get
    End Property
    
    ReadOnly Property ModuliPtn() As Integer
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property

    ReadOnly Property ModuliPtnExt() As Integer
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property

    ''' <summary>
    ''' Entity created in Init; every filter, CRM flag and temp-table id is copied onto it so the
    ''' report and grid paths see the same state.
    ''' </summary>
    Public oCleSchc As CLEMGSCHC
    Public oCallParams As CLE__CLDP 'collegamento da picchiatore
    ''' <summary>
    ''' Disposed in FormClosed together with dcSchc.
    ''' </summary>
    Public dsSchc As New DataSet
    Public dcSchc As New BindingSource
    ''' <summary>
    ''' Field lists for the "testmag" and "movmag" levels, each ending with an extra "." / "N.A."
    ''' row that Load appends.
    ''' </summary>
    Public dttCampi As New DataTable
    Public dttCorpocampi As New DataTable
    Public Const bsDbAzienda As Boolean = False
    ''' <summary>
    ''' Article filter returned by the article zoom; stays empty until a zoom is confirmed, and
    ''' while it is empty ComponiFormula adds no article condition.
    ''' </summary>
    Public strWhereArtico As String = ""
    ''' <summary>
    ''' Only the entity's copy of bModExtTCO is set, in Load; this form-level field is not assigned
    ''' in this class.
    ''' </summary>
    Public bModExtTCO As Boolean
    Public bModuloCrm As Boolean 'Rappresenta il modulo CRM generico
    Public bIsCRMUser As Boolean
    ''' <summary>
    ''' bAmm, strAccvis and strRegvis are filled by IsCrmUser in Load and are later read by
    ''' ComponiFormula to build the CRM part of the filter.
    ''' </summary>
    Public bAmm As Boolean
    Public strAccvis As String
    Public strRegvis As String
    Public lCodorgaOperat As Integer
    Public bFiltri As Boolean = True 'usato per gestire la stampa dal pannello proc periodico
    Public bDaGest As Boolean = False 'usato per gestire la stampa dal pannello proc periodico

#Region " Codice generato da Progress "

    ''' <summary>
    ''' Runs after Init, so oMenu, oApp and oCleSchc already exist; any exception is logged by
    ''' GestError and the form stays open as far as it got.
    ''' </summary>
    Public Overridable Sub FRMMGSCHC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim dttp As New DataTable
        Dim rwDitt As DataRow
        Try

            ' bIs15 is set to True only when the release row says major 15 or higher, or major 14
            ' with rel_pers "a"; for example, major 14 with an empty rel_pers leaves it untouched.
            If oMenu.GetBusRelease(dttp) Then
                If dttp.Rows.Count <> 0 Then
                    rwDitt = dttp.Rows(0)
                    'versione >= 15 o 14 ma di prova
                    If (NTSCInt(rwDitt("rel_maior")) >= 15) Or (NTSCInt(rwDitt("rel_maior")) = 14 And NTSCStr(rwDitt("rel_pers")) = "a") Then
                        oCleSchc.bIs15 = True
                    End If
                    rwDitt = Nothing

                End If
            End If

            'Verifica modulo CRM e profilo utente
            bModuloCrm = False
            ' Either bit 32 of the extended module mask or bit 8 of the supplementary mask turns
            ' the CRM flag on.
            If (oMenu.ModuliExtDittaDitt(DittaCorrente) And 32) <> 0 Or (oMenu.ModuliSupDittaDitt(DittaCorrente) And 8) <> 0 Then
                bModuloCrm = True
            End If
            If bModuloCrm Then
                ' Besides the Boolean result, this call is passed bAmm, strAccvis and strRegvis,
                ' which the CRM filter in ComponiFormula reads later.
                bIsCRMUser = oMenu.IsCrmUser(DittaCorrente, bAmm, strAccvis, "", strRegvis, "")
                If bIsCRMUser Then
                    'Verifica di associazione tra organizzazione dell'utente (CRM) e organizzazione della ditta corrente
                    lCodorgaOperat = oMenu.RitornaCodorgaDaOpnome(DittaCorrente, 0)
                    ' An organization code of 0 means the operator has no organization for this
                    ' company, so the form reports the problem and closes before any filter can be
                    ' built.
                    If lCodorgaOperat = 0 Then
                        oApp.MsgBoxErr(oApp.Tr(Me, 128644940096875000, "Attenzione!" & vbNewLine & "L'operatore '|" & oApp.User.Nome & "|' (CRM) non è associato all'organizzazione della ditta corrente '|" & DittaCorrente & "|'." & vbNewLine & "Impossibile continuare."))
                        Me.Close()
                        Exit Sub
                    End If
                Else
                    'Non è un c.d. "utente CRM"
                End If
            End If

            ' Only CRM users on the newer release get a temp-table instance id and a starting
            ' agent code; SvuotaTmpTable and ComponiFormula test the same three flags before they
            ' touch them.
            If bModuloCrm And bIsCRMUser And oCleSchc.bIs15 Then
                oCleSchc.lIITtsubqcrm = oMenu.GetTblInstId("TTSUBQCRM", False)
                'Calcolo del codcage 'equivalente' da cui partire per scendere nella gerarchia quando in alberatura viene selezionato l'utente operatore
                'corrente, se in questo è espresso un cage. Se non è espresso, si mette a zero
                oCleSchc.nCodcageAccdito = oCleSchc.RitornaCodcageAccdito(bModuloCrm, bIsCRMUser)
            End If

            ' Bit 4 of the extended module mask sets the entity's bModExtTCO flag.
            oCleSchc.bModExtTCO = (oMenu.ModuliExtDittaDitt(DittaCorrente) And 4) <> 0
            oCleSchc.bModuloCrm = bModuloCrm
            oCleSchc.bIsCRMUser = bIsCRMUser

            oCleSchc.bAmm = bAmm
            oCleSchc.strAccvis = strAccvis
            oCleSchc.strRegvis = strRegvis
            oCleSchc.lCodorgaOperat = lCodorgaOperat

            ' A failed read of the header field list closes the form, because the later steps
            ' depend on dttCampi.
            If Not CType(oMenu.oCleComm, CLELBMENU).LeggiCampiPerHlvl("testmag", dttCampi) Then
                Me.Close() : Exit Sub
            End If
            ' The appended row supplies six values, so the table returned by LeggiCampiPerHlvl
            ' must have six matching columns. AcceptChanges makes the row count as loaded data
            ' rather than a pending insert.
            dttCampi.Rows.Add(New Object() {".", "N.A.", 0, 0, "", ""})
            dttCampi.AcceptChanges()

            If Not CType(oMenu.oCleComm, CLELBMENU).LeggiCampiPerHlvl("movmag", dttCorpocampi) Then
                Me.Close() : Exit Sub
            End If
            dttCorpocampi.Rows.Add(New Object() {".", "N.A.", 0, 0, "", ""})
            dttCorpocampi.AcceptChanges()

            InitControls()

            ' The defaults cover the current calendar year; the date Validated handlers fall back
            ' to these same bounds.
            Me.edAldata.Text = IntSetDate("31/12/" & NTSCStr(Now.Year))
            Me.edDadata.Text = IntSetDate("01/01/" & NTSCStr(Now.Year))

            ' The setting defaults to "0", so the existence check stays off unless it is
            ' configured.
            oCleSchc.bControlloSuEsistenza = CBool(oMenu.GetSettingBus("Bsmgschc", "Opzioni", ".", "ControlloSuEsistenza", "0", " ", "0"))
            
            ' The combo must be filled before the caller's parameters are applied, so that setting
            ' SelectedValue to a code can find a matching row.
            Call CaricaCombo()
            Me.edSerie.Enabled = False
            Me.ckSerie.Checked = False
            'controllo modifica e visbilità campi editabili
            GctlSetRoules()
            'Imposta i defaultvalue
            GctlApplicaDefaultValue(False)

            'assegnazione parametri da picchiatore
            If Not oCallParams Is Nothing Then
                ' The caller's string is read by fixed positions: 1 = "C" for customers (anything
                ' else selects suppliers), 3-11 from account, 13-21 to account, 23 document type,
                ' 25-34 from date, 36-45 to date, 47 the bFiltri flag. For example, "C 000001234
                ' 000005678 B ..." selects customers 1234 to 5678 with type B.
                If Not oCallParams.strParam = "" Then
                    If Mid(oCallParams.strParam, 1, 1) = "C" Then
                        Me.opClienti.Checked = True
                    Else
                        Me.opFornitori.Checked = True
                    End If
                    ' A zero or blank account part leaves the default text in place, so only
                    ' nonzero account codes override the field.
                    If NTSCInt(Mid(oCallParams.strParam, 3, 9)) <> 0 Then Me.edDaconto.Text = NTSCInt(Mid(oCallParams.strParam, 3, 9)).ToString
                    If NTSCInt(Mid(oCallParams.strParam, 13, 9)) <> 0 Then Me.edAlconto.Text = NTSCInt(Mid(oCallParams.strParam, 13, 9)).ToString
                    Me.cbTipodoc.SelectedValue = Mid(oCallParams.strParam, 23, 1)
                    If Trim(Mid(oCallParams.strParam, 25, 10)) <> "" Then Me.edDadata.Text = Trim(Mid(oCallParams.strParam, 25, 10))
                    If Trim(Mid(oCallParams.strParam, 36, 10)) <> "" Then Me.edAldata.Text = Trim(Mid(oCallParams.strParam, 36, 10))
                    ' CBool of a single character works for "0" or "1"; "0" means print without
                    ' showing the filters.
                    bFiltri = CBool(Mid(oCallParams.strParam, 47, 1))
                    bDaGest = True
                    ' The type is written into the combo, but with the checkbox cleared
                    ' ComponiFormula does not filter on it and PassaDatiBE passes False for it.
                    Me.ckTipodoc.Checked = False
                    ' When bFiltri is False the grid runs straight from Load with the caller's
                    ' values, and the form closes without waiting for user input.
                    If Not bFiltri Then
                        StampaGriglia()
                        Me.Close()
                    End If
                End If
            End If

        Catch ex As Exception
            Dim strMessaggio As String
            strMessaggio = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Disposal errors are ignored so that closing always finishes.
    ''' </summary>
    Public Overridable Sub FRMMGSCHC_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            dcSchc.Dispose()
            dsSchc.Dispose()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Releases the CRM temp-table instance before the form goes away; SvuotaTmpTable does nothing
    ''' for other users.
    ''' </summary>
    Public Overridable Sub FRMMGSCHC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Try
            SvuotaTmpTable()
        Catch ex As Exception
            Dim strMessaggio As String
            strMessaggio = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Must be called before the form is shown. It returns False if the entity cannot be created or
    ''' its own Init fails; Load then depends on oCleSchc being set.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, _
                         ByRef Param As CLE__CLDP, _
               Optional ByVal Ditta As String = "", _
               Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta argument means the application's current company is used.
        If Not Ditta = "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        InitializeComponent()
        ' The designer size becomes the minimum size, so the window cannot be shrunk below its
        ' layout.
        MinimumSize = Size

        Dim strClas As String
        Dim objDllEntity As Object

        strClas = ""
        objDllEntity = Nothing

        ' Creates the entity from the named assembly and class; on failure strClas holds the text
        ' shown in the error.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNMGSCHC", "BEMGSCHC", objDllEntity, strClas, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128589409211093750, "ERRORE in fase di creazione Entity:" & vbNewLine & "|" & strClas & "|"))
            Init = False
        Else
            oCleSchc = objDllEntity

            'Lettura singleton per determinare se l'ambiente è in uso su client
            bRemoting = Menu.Remoting("BNMGSCHC", strRemoteServer, strRemotePort)

            'Attach degli handler agli eventi lanciati dall'Entity
            AddHandler oCleSchc.RemoteEvent, New NTSEventHandler(AddressOf Me.GestisciEventiEntity)

            If Not oCleSchc.Init(oApp, NTSScript, oMenu.oCleComm, "TABANAZ", bRemoting, strRemoteServer, strRemotePort) Then
                Return False
            End If

            Return True

        End If

    End Function

#End Region

    ''' <summary>
    ''' The begin/end init pair wraps all control setup. Glyph loading has its own Try, so a missing
    ''' image file does not stop the parameter setup below.
    ''' </summary>
    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)
        Try
            Try
                tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                tlbStampaGriglia.GlyphPath = oApp.ChildImageDir & "\prngrid.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try

            ' The option buttons carry the values "F" and "C", and the checkboxes "S"/"N"; the
            ' number given to each NTSSetParamTabe call selects the lookup used by that field.
            opFornitori.NTSSetParam(oMenu, oApp.Tr(Me, 128644695983750000, "Fornitori"), "F")
            opClienti.NTSSetParam(oMenu, oApp.Tr(Me, 128644695983906250, "Clienti"), "C")
            cbTipodoc.NTSSetParam(oApp.Tr(Me, 128644695984062500, "Tipo documento"))
            ckTipodoc.NTSSetParam(oMenu, oApp.Tr(Me, 128644695984218750, "Tipo documento"), "S", "N")
            edSerie.NTSSetParam(oMenu, oApp.Tr(Me, 128644695984375000, "Serie"), SerieMaxLen)
            edAgente.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128644695984843750, "Codice agente"), 69)
            edCausa.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128644695985000000, "Causale"), 87)
            edAlconto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128644695985468750, "Al conto"), 4)
            edDaconto.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128644695985625000, "Dal conto"), 4)
            edAlmaga.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128644695985781250, "Al magazzino"), 200)
            edDamaga.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128644695985937500, "Dal magazzino"), 200)
            edDadata.NTSSetParam(oMenu, oApp.Tr(Me, 128644695986093750, "Dalla data"), False)
            edAldata.NTSSetParam(oMenu, oApp.Tr(Me, 128644695986250000, "Alla data"), False)
            ckSerie.NTSSetParam(oMenu, oApp.Tr(Me, 128860056110311263, "Serie"), "S", "N")

            ' The script hook runs after the standard setup, so script code can change the
            ' controls configured above.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends an F1 keystroke so help opens through the same path as pressing the key.
        Call System.Windows.Forms.SendKeys.SendWait("{F1}")

    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Call Me.Close()
        Catch ex As Exception
            Dim strMessaggio As String
            strMessaggio = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' The zoom works on the focused field. Both account fields open the account zoom, limited to
    ''' customers or suppliers by the option buttons; any other field gets the standard zoom.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick

        Dim oPassaparamsBase As New CLE__PATB
        Dim strAppoggio As String
        Dim strApp As String = ""

        Try

            'codice fornitore
            If edDaconto.Focused Then
                If opClienti.Checked Then
                    strAppoggio = "C"
                Else
                    strAppoggio = "F"
                End If
                SetFastZoom(edDaconto.Text, oPassaparamsBase)
                NTSZOOM.strIn = edDaconto.Text
                oPassaparamsBase.bVisGriglia = True
                oPassaparamsBase.strTipo = strAppoggio
                oPassaparamsBase.bTipoProposto = False
                Call NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oPassaparamsBase)
                ' Only a changed value is written back, through NTSTextDB rather than Text.
                If Not NTSZOOM.strIn = edDaconto.Text Then
                    edDaconto.NTSTextDB = NTSZOOM.strIn
                End If
            ElseIf edAlconto.Focused Then
                If opClienti.Checked Then
                    strAppoggio = "C"
                Else
                    strAppoggio = "F"
                End If
                SetFastZoom(edAlconto.Text, oPassaparamsBase)
                NTSZOOM.strIn = edAlconto.Text
                oPassaparamsBase.bVisGriglia = True
                oPassaparamsBase.strTipo = strAppoggio
                oPassaparamsBase.bTipoProposto = False
                Call NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, oPassaparamsBase)
                If Not NTSZOOM.strIn = edAlconto.Text Then
                    edAlconto.NTSTextDB = NTSZOOM.strIn
                End If
            Else
                NTSCallStandardZoom()
            End If
        Catch ex As System.Exception
            Dim strMessaggio As String
            strMessaggio = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick

        Try
            oMenu.ReportImposta(Me)
        Catch ex As Exception
            Dim strMessaggio As String
            strMessaggio = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Destination 1 is passed for this button and 0 for the preview button; Stampa hands the value
    ''' on to ReportPEInit unchanged.
    ''' </summary>
    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try
            Call Stampa(1)
        Catch ex As Exception
            Dim strMessaggio As String
            strMessaggio = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Try
            Call Stampa(0)
        Catch ex As Exception
            Dim strMessaggio As String
            strMessaggio = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' When the form was opened by a caller (bDaGest), it closes after the grid is shown.
    ''' </summary>
    Public Overridable Sub tlbStampaGriglia_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaGriglia.ItemClick
        Try
            StampaGriglia()
            If bDaGest Then Me.Close()
        Catch ex As Exception
            Dim strMessaggio As String
            strMessaggio = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Each date and range handler compares the pair after the user edits one side and resets only
    ''' the edited side. Here that means resetting the from date to the first day of the current
    ''' year.
    ''' </summary>
    Public Overridable Sub edDadata_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDadata.Validated
        Try
            If NTSCDate(edDadata.Text) > NTSCDate(edAldata.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128823853829491918, "'Dalla data' deve essere precedente o uguale a 'Alla data'"))
                edDadata.Text = "01/01/" & NTSCStr(Now.Year)
            End If
        Catch ex As Exception
            Dim strMessaggio As String
            strMessaggio = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub edAldata_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAldata.Validated
        Try
            If NTSCDate(edDadata.Text) > NTSCDate(edAldata.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128644734760000000, "'Dalla data' deve essere precedente o uguale a 'Alla data'"))
                edAldata.Text = "31/12/" & NTSCStr(Now.Year)
            End If
        Catch ex As Exception
            Dim strMessaggio As String
            strMessaggio = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' For example, from 5 and to 3 gives a message, and the from warehouse is reset to "0"; the
    ''' matching to-side handler resets to "9999".
    ''' </summary>
    Public Overridable Sub edDamaga_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDamaga.Validated
        Try
            If NTSCInt(edDamaga.Text) > NTSCInt(edAlmaga.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128823853961524858, "'Dal magazzino' deve essere inferiore o uguale a 'Al magazzino'"))
                edDamaga.Text = "0"
            End If
        Catch ex As Exception
            Dim strMessaggio As String
            strMessaggio = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub edAlmaga_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAlmaga.Validated
        Try
            If NTSCInt(edDamaga.Text) > NTSCInt(edAlmaga.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128644735708281250, "'Dal magazzino' deve essere inferiore o uguale a 'Al magazzino'"))
                edAlmaga.Text = "9999"
            End If
        Catch ex As Exception
            Dim strMessaggio As String
            strMessaggio = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' After the order check, any nonzero from account is copied into the to account, so entering
    ''' 1234 selects that single account until the to field is changed. After a reset to "0" nothing
    ''' is copied.
    ''' </summary>
    Public Overridable Sub edDaconto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDaconto.Validated
        Try
            If NTSCInt(edDaconto.Text) > NTSCInt(edAlconto.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128823854044338418, "'Dal conto' deve essere inferiore o uguale a 'Al conto'"))
                edDaconto.Text = "0"
            End If
            If Not edDaconto.Text = "0" Then
                edAlconto.Text = edDaconto.Text
            End If
        Catch ex As Exception
            Dim strMessaggio As String
            strMessaggio = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    Public Overridable Sub edAlconto_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAlconto.Validated
        Try
            If NTSCInt(edDaconto.Text) > NTSCInt(edAlconto.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128644736937968750, "'Dal conto' deve essere inferiore o uguale a 'Al conto'"))
                ' The upper bound resets to nine nines, the same width as the account parts read
                ' from the caller's string.
                edAlconto.Text = "999999999"
            End If
        Catch ex As Exception
            Dim strMessaggio As String
            strMessaggio = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


    Public Overridable Sub edCausa_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCausa.Validated
        Try
            ' A code of "0" means no causal: the description is cleared and no lookup is done.
            If edCausa.Text = "0" Then
                lbDescausa.Text = "" : Exit Sub
            End If
            ' LeggiDescr looks the code up in TABCAUM. When it returns False, the code is treated
            ' as unknown and falls back to "0", which ComponiFormula ignores.
            If Not oCleSchc.LeggiDescr(edCausa.Text, "TABCAUM", "N", lbDescausa.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128644765277812500, "La causale inserita è inesistente"))
                edCausa.Text = "0"
            End If
        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edAgente_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAgente.Validated
        Try

            If edAgente.Text = "0" Then
                lbDesagente.Text = "" : Exit Sub
            End If
            ' Same pattern as the causal lookup, using TABCAGE for the agent code.
            If Not oCleSchc.LeggiDescr(edAgente.Text, "TABCAGE", "N", lbDesagente.Text) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128644765834218750, "Il codice agente inserito è inesistente"))
                edAgente.Text = "0"
            End If
        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The combo can be used only while the checkbox is ticked; ComponiFormula and PassaDatiBE
    ''' receive the checkbox state, not just the combo value.
    ''' </summary>
    Public Overridable Sub ckTipodoc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckTipodoc.CheckedChanged
        Try
            If Me.ckTipodoc.Checked = True Then
                Me.cbTipodoc.Enabled = True
                Me.cbTipodoc.Focus()
            Else
                Me.cbTipodoc.Enabled = False
            End If
        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Turns user search text into a LIKE pattern. A single trailing "*" is dropped when the text
    ''' is longer than one character, "%" is appended if requested, and after CStrSQL "?" becomes
    ''' "_" and "*" becomes "%". For example, "A?C*" with bApplicaPerc becomes the pattern A_C%. A
    ''' lone "*" is kept and becomes "%". On error the result is "''".
    ''' </summary>
    Public Overridable Function CampoTesto(ByVal strTesto As String, Optional ByVal bApplicaPerc As Boolean = False) As String

        Dim strChiave As String = ""
        Dim strPerc As String = ""
        Try
            If bApplicaPerc Then strPerc = "%"
            If strTesto.Length > 1 Then
                If strTesto.Substring(strTesto.Length - 1, 1) = "*" Then
                    strTesto = strTesto.Substring(0, strTesto.Length - 1)
                End If
            End If
            strChiave = CStrSQL(strTesto & strPerc)
            strChiave = strChiave.Replace("?", "_").Replace("*", "%")
            CampoTesto = strChiave
        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            CampoTesto = "''"

        End Try

    End Function

    ''' <summary>
    ''' The codes in "cod" are the values written into the km_tipork condition and read from the
    ''' caller's string at position 23; the "val" column is only shown to the user.
    ''' </summary>
    Public Overridable Sub CaricaCombo()

        Dim dtAgg As New DataTable
        Try
            dtAgg.Columns.Add("cod", GetType(System.String))
            dtAgg.Columns.Add("val", GetType(System.String))

            dtAgg.Rows.Add(New Object() {"A", "Fatture Imm. emesse"})
            dtAgg.Rows.Add(New Object() {"B", "D.D.T. emessi"})
            dtAgg.Rows.Add(New Object() {"C", "Corrispettivi emessi"})
            dtAgg.Rows.Add(New Object() {"E", "Note di addebito emesse"})
            dtAgg.Rows.Add(New Object() {"F", "Ric. Fiscale emessa"})
            dtAgg.Rows.Add(New Object() {"I", "Riemissione Ric. Fiscali"})
            dtAgg.Rows.Add(New Object() {"J", "Note Accr. ricevute"})
            dtAgg.Rows.Add(New Object() {"L", "Fatture Imm. ricevute"})
            dtAgg.Rows.Add(New Object() {"M", "D.D.T. ricevuti"})
            dtAgg.Rows.Add(New Object() {"N", "Note Accr. emessa"})
            dtAgg.Rows.Add(New Object() {"S", "Fatt. Ric. Fisc. emessa"})
            dtAgg.Rows.Add(New Object() {"Z", "Bolle mov. interna"})
            dtAgg.AcceptChanges()

            cbTipodoc.DataSource = dtAgg
            cbTipodoc.DisplayMember = "val"
            cbTipodoc.ValueMember = "cod"
        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub

    ''' <summary>
    ''' Builds the selection formula in the report's syntax, using ranges "In x To y" and
    ''' Date(y,m,d). It returns True only if the whole string is built; on an exception the result
    ''' stays False and Stampa stops. strWhere is rebuilt from scratch on every call.
    ''' </summary>
    Public Overridable Function ComponiFormula(ByVal bTipodoc As Boolean, ByVal strTipodoc As String, ByVal bClienti As Boolean, ByVal dtDadata As Date, _
                            ByVal dtAldata As Date, ByVal lDamaga As Integer, ByVal lAlmaga As Integer, ByVal lDaconto As Integer, _
                            ByVal lAlconto As Integer, ByVal lDacomme As Integer, ByVal lAlcomme As Integer, ByVal strSerie As String, _
                            ByVal lCausa As Integer, ByVal lAgente As Integer, ByVal lAgente2 As Integer, ByVal lClifor As Integer, ByRef strWhere As String) As Boolean

        Dim strTipo As String

        Try

            If bClienti Then
                strTipo = "C"
            Else
                strTipo = "F"
            End If
            ' The company and the customer/supplier type are always part of the formula; the
            ' optional conditions below are appended only for non-empty or nonzero values.
            strWhere = "{KEYMAG.km_aammgg} In Date(" & dtDadata.Year & "," & dtDadata.Month.ToString("00") & "," & dtDadata.Day.ToString("00") & ")" & " To Date(" & dtAldata.Year & "," & dtAldata.Month & "," & dtAldata.Day & ")" & _
            " And {KEYMAG.km_magaz} In " & lDamaga & " To " & lAlmaga & " And {KEYMAG.km_conto} In " & lDaconto & " To " & lAlconto & _
            " And {KEYMAG.km_commeca} In " & lDacomme & " To " & lAlcomme & _
            " And {ANAGRA.an_tipo} = " & CStrSQL(strTipo) & " And {KEYMAG.codditt} = " & CStrSQL(DittaCorrente)
            If bTipodoc Then
                strWhere &= " And {KEYMAG.km_tipork} = '" & strTipodoc & "'"
            End If

            ' A series of " " (set by ckSerie) still adds a condition that matches the blank
            ' series, while "" adds none.
            If Not strSerie = "" Then
                strWhere &= " And {KEYMAG.km_serie} = '" & strSerie & "'"
            End If

            If Not lCausa = 0 Then
                strWhere &= " And {KEYMAG.km_causale} = " & lCausa
            End If

            If Not lAgente = 0 Then
                strWhere &= " And {TESTMAG.tm_codagen} = " & lAgente
            End If

            If Not lAgente2 = 0 Then
                strWhere &= " And {TESTMAG.tm_codagen2} = " & lAgente2
            End If

            If Not lClifor = 0 Then
                strWhere &= " And {ANAGRA.an_categ} = " & lClifor
            End If

            If Not strWhereArtico = "" Then
                ' The article filter is converted by the entity and merged into strWhere.
                oCleSchc.TraduciWhereReport(strWhereArtico, "ARTICO", strWhere)
            End If

            'Estensione relativa al modulo CRM
            If bModuloCrm And bIsCRMUser Then
                ' On the older release, visibility is expressed directly in the formula. For
                ' example, strAccvis "P", organization 7 and bAmm False append " And
                ' (({anagra.an_tipo} = 'C' And {leads.le_coddest} = 0 And {leads.le_opinc} = 7)
                ' And {anagra.an_tipo} <> 'F')". Any strAccvis other than T, P or C gets only the
                ' type and destination part.
                If Not oCleSchc.bIs15 Then
                    strWhere &= " And ("
                    If Not strAccvis = "T" Then
                        'Profilo=PROPRIE O COLLEGHE

                        strWhere &= "({anagra.an_tipo} = 'C' And {leads.le_coddest} = 0"
                        Select Case strAccvis
                            Case "P"  'proprietario
                                strWhere &= " And {leads.le_opinc} = " & lCodorgaOperat
                            Case "C"  'creatore
                                ' strRegvis is put inside the brackets as is, so it must already
                                ' be a list in the report's syntax.
                                strWhere &= " And {leads.le_opinc} In [" & strRegvis & "]"
                        End Select

                        strWhere &= ")"
                    Else
                        'Profilo=TUTTE
                        strWhere &= " {anagra.an_tipo} = 'C'"
                    End If

                    If Not bAmm Then
                        strWhere &= " And {anagra.an_tipo} <> 'F'"
                    Else
                        strWhere &= " Or {anagra.an_tipo} <> 'C'"
                    End If

                    strWhere &= ")"
                Else
                    ' On the newer release, a nonzero agent code limits documents to those where
                    ' either agent field matches. The row restriction comes from joining the temp
                    ' table by its instance id, which RiempiTmpTable clears and refills first.
                    If oCleSchc.nCodcageAccdito <> 0 Then
                        strWhere &= " And ({TESTMAG.tm_codagen} = " & oCleSchc.nCodcageAccdito & " Or {TESTMAG.tm_codagen2} = " & oCleSchc.nCodcageAccdito & ")"
                    End If

                    RiempiTmpTable()
                    strWhere &= " And {TTSUBQCRM.instid} = " & oCleSchc.lIITtsubqcrm
                End If
            End If

            ComponiFormula = True

        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    ''' <summary>
    ''' Copies the filters onto the entity for the grid path. The header and body where clauses are
    ''' cleared on every call, and the parameter strWhereArtico hides the form field of the same
    ''' name.
    ''' </summary>
    Public Overridable Sub PassaDatiBE(ByVal bTipodoc As Boolean, ByVal strTipodoc As String, ByVal bClienti As Boolean, ByVal dtDadata As Date, _
                           ByVal dtAldata As Date, ByVal lDamaga As Integer, ByVal lAlmaga As Integer, ByVal lDaconto As Integer, _
                           ByVal lAlconto As Integer, ByVal lDacomme As Integer, ByVal lAlcomme As Integer, ByVal strSerie As String, _
                           ByVal lCausa As Integer, ByVal lAgente As Integer, ByVal lAgente2 As Integer, ByVal lClifor As Integer, ByVal strWhereArtico As String)

        Try
            oCleSchc.bTipodoc = bTipodoc
            oCleSchc.strTipodoc = strTipodoc

            oCleSchc.dtDadata = dtDadata
            oCleSchc.dtAldata = dtAldata
            oCleSchc.lDamaga = lDamaga
            oCleSchc.lAlmaga = lAlmaga
            oCleSchc.lDaconto = lDaconto
            oCleSchc.lAlconto = lAlconto
            oCleSchc.lDacomme = lDacomme
            oCleSchc.lAlcomme = lAlcomme
            oCleSchc.strSerie = strSerie
            oCleSchc.lCausa = lCausa
            oCleSchc.lAgente = lAgente
            oCleSchc.lAgente2 = lAgente2
            oCleSchc.lClifor = lClifor

            oCleSchc.strWhereArtico = strWhereArtico
            oCleSchc.strWhereTestata = ""
            oCleSchc.strWhereCorpo = ""
            If bClienti Then
                oCleSchc.strTipo = "C"
            Else
                oCleSchc.strTipo = "F"
            End If

        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Commits the last edited field, refills the CRM temp table, builds the formula and runs every
    ''' report returned by ReportPEInit. Commesse are not filtered: the full range 0 to 999999999 is
    ''' passed, and the second agent and category are passed as 0.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)

        Dim matReports(,) As Object
        Dim nRis As Integer = 0
        Dim strRis As String = ""
        Dim i As Integer, k As Integer

        Try
            ValidaLastControl()
            RiempiTmpTable()
            If Not ComponiFormula(ckTipodoc.Checked, cbTipodoc.SelectedValue, Me.opClienti.Checked, NTSCDate(Me.edDadata.Text), NTSCDate(Me.edAldata.Text), _
                  NTSCInt(Me.edDamaga.Text), NTSCInt(Me.edAlmaga.Text), NTSCInt(Me.edDaconto.Text), NTSCInt(Me.edAlconto.Text), 0, 999999999, Me.edSerie.Text, _
                  NTSCInt(Me.edCausa.Text), NTSCInt(Me.edAgente.Text), 0, 0, strRis) Then
                Exit Sub
            End If

            ' A Nothing result means the report setup was not done, and nothing is printed.
            matReports = oMenu.ReportPEInit(oApp.Ditta, Me, "BSMGSCHC", "Reports1", " ", 0, nDestin, "BSMGSCHC.RPT", False, "Stampa/Visualizzazione schede clienti/fornitori", False)
            If matReports Is Nothing Then
                Exit Sub
            End If

            ' Column 0 is skipped. For each report column, row 0 is the report handle, row 2 the
            ' selection template resolved with strRis, rows 3-12 optional formula names, and rows
            ' 13-22 their texts; so a name in row 5 takes its text from row 15.
            For i = 1 To UBound(matReports, 2)
                nRis = oMenu.PESetSelectionFormula(NTSCInt(matReports(0, i)), CrpeResolveFormula(Me, matReports(2, i), strRis))
                ' The DATA formula receives the period as a quoted literal built from the two date
                ' fields.
                nRis = oMenu.PESetFormula(NTSCInt(matReports(0, i)), "DATA", "'" & "Dal : " & Me.edDadata.Text & " al : " & Me.edAldata.Text & "'")
                For k = 3 To 12
                    If Not Trim(matReports(k, i)) = "" Then
                        nRis = oMenu.PESetFormula(NTSCInt(matReports(0, i)), matReports(k, i), CrpeResolveFormula(Me, matReports(k + 10, i), ""))
                    End If
                Next
                nRis = oMenu.ReportPEVai(NTSCInt(matReports(0, i)))
            Next


        Catch ex As Exception
            Dim strMessaggio As String
            strMessaggio = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same field values as Stampa, but hands them to the entity instead of building a
    ''' formula. The grid form shares oCleSchc and is shown modally, then disposed when it closes.
    ''' </summary>
    Public Overridable Sub StampaGriglia()

        Dim FRMMGGRCF As FRMMGGRCF
        Try

            ValidaLastControl()
            RiempiTmpTable()
            PassaDatiBE(ckTipodoc.Checked, cbTipodoc.SelectedValue, Me.opClienti.Checked, NTSCDate(Me.edDadata.Text), NTSCDate(Me.edAldata.Text), NTSCInt(Me.edDamaga.Text), NTSCInt(Me.edAlmaga.Text), NTSCInt(Me.edDaconto.Text), NTSCInt(Me.edAlconto.Text), 0, 999999999, Me.edSerie.Text, NTSCInt(Me.edCausa.Text), NTSCInt(Me.edAgente.Text), 0, 0, Me.strWhereArtico)

            FRMMGGRCF = Nothing
            FRMMGGRCF = NTSNewFormModal("FRMMGGRCF")
            FRMMGGRCF.Init(oMenu, Nothing, DittaCorrente, Nothing)
            FRMMGGRCF.InitEntity(oCleSchc)
            FRMMGGRCF.ShowDialog(Me)

            FRMMGGRCF.Dispose()
            FRMMGGRCF = Nothing

        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the article zoom without a grid. A confirmed selection replaces strWhereArtico with
    ''' the trimmed output, while cancelling keeps the previous filter.
    ''' </summary>
    Public Overridable Sub cmdSelartico_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NtsButton1.Click

        Dim oPassaparamsBase As New CLE__PATB
        Try
            oPassaparamsBase.bVisGriglia = False
            oPassaparamsBase.strTipoArticolo = "N"
            NTSZOOM.strIn = ""
            Call NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, oPassaparamsBase)
            If oPassaparamsBase.CANCELZOOM = False Then
                strWhereArtico = oPassaparamsBase.strOut.Trim
            End If
        Catch ex As System.Exception
            Dim strMessaggio As String
            strMessaggio = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Ticking the box sets the series to a single space, so a blank-series filter applies until a
    ''' value is typed. Unticking empties the field, so no series condition is added.
    ''' </summary>
    Public Overridable Sub ckSerie_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckSerie.CheckedChanged
        Try
            If Me.ckSerie.Checked = True Then
                GctlSetVisEnab(Me.edSerie, False)
                Me.edSerie.Text = " "
                Me.edSerie.Focus()
            Else
                Me.edSerie.Enabled = False
                Me.edSerie.Text = ""
            End If
        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub

    Public Overridable Sub edSerie_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edSerie.Validated

        Dim strSerie As String = ""
        Try
            ' TestSerieMaxLen may alter the text, which is written back only when it differs.
            strSerie = TestSerieMaxLen(Me.edSerie.Text, False)
            If strSerie <> Me.edSerie.Text Then
                Me.edSerie.Text = strSerie
            End If

            ' Keeps the single space while the box is ticked, so clearing the field never silently
            ' turns the series filter off.
            If Me.ckSerie.Checked And Me.edSerie.Text = "" Then
                Me.edSerie.Text = " "
            End If

        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Only CRM users on the newer release own a temp-table instance; for anyone else this returns
    ''' True at once. It returns False only when releasing the instance throws.
    ''' </summary>
    Public Overridable Function SvuotaTmpTable() As Boolean

        Try
            If Not bModuloCrm Or Not bIsCRMUser Or Not oCleSchc.bIs15 Then
                Return True
            End If

            oMenu.ResetTblInstId("TTSUBQCRM", False, oCleSchc.lIITtsubqcrm)

            Return True
        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Clears the instance before the entity refills it, so repeated prints or grids do not stack
    ''' rows from earlier runs.
    ''' </summary>
    Public Overridable Function RiempiTmpTable() As Boolean

        Try
            SvuotaTmpTable()
            oCleSchc.RiempiTmpTable(bModuloCrm, bIsCRMUser)

            Return True
        Catch ex As Exception
            Dim strMessaggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

            Return False
        End Try

    End Function

End Class
