' Collects filter ranges (account, date, document series and number, carrier, year) and a document
' type, then prints a report from the rows that the entity writes to table TTSTCO. Init must run
' first: it creates the entity object, wires its RemoteEvent handler and initialises it, and Load
' relies on the oMenu and oApp it sets. Load fills defaults, reserves an instance ID for TTSTCO
' and may prefill fields from the call parameters. Stampa validates the ranges, clears and refills
' this instance's TTSTCO rows, and runs each report job filtered by company and instance ID.
' FormClosed releases the instance ID.
Imports System
Imports System.Data
Imports Microsoft.VisualBasic
Imports SytaVan.CLN__STD
Imports System.Windows.Forms
Partial Public Class FRMVESTCO
    Inherits FRM__CHIL
    'Public
    Public oCleStco As CLEVESTCO
    ''' <summary>
    ''' Set by Init and read once in Load, where its strParam is split on ";" to prefill the
    ''' filters; when it is Nothing the defaults stay.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    Public dsStco As DataSet
    Public dcStco As New BindingSource
    ''' <summary>
    ''' Stays -1 until Load reserves an ID for TTSTCO. The same ID keys the rows InserDatiTT writes,
    ''' the report selection formula and the reset in Stampa and FormClosed.
    ''' </summary>
    Public lInstID As Integer = -1
    Public Const bsDbAzienda As Boolean = False
    'Private
    Private Moduli_P As Integer = 36
    ''' <summary>
    ''' Fixed values, only exposed through the read-only properties below; nothing in this class
    ''' changes them.
    ''' </summary>
    Private ModuliExt_P As Integer = 4096
    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0
    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0
    ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property
    ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property
    ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property
    ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property
    ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property
    ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property

    ''' <summary>
    ''' Returns False, after showing the error where there is one, if the entity cannot be created
    ''' or its own Init fails; the caller should not show the form in that case.
    ''' </summary>
    Public Function Init( _
                    ByRef Menu As CLE__MENU, _
                    ByRef Param As CLE__CLDP, _
                    Optional ByVal Ditta As String = "", _
                    Optional ByRef SharedControls As CLE__EVNT = Nothing _
                   ) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta falls back to the application's current company, so DittaCorrente is
        ' always set before the report filter is built.
        If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta

        GctlTipoDoc = ""
        Dim Errore As String
        Dim oDummy


        '    $$$ Inizializzazione controlli e variabli di ambiente
        Me.InitializeComponent()
        ' The designer size becomes the minimum, so the window can grow but never shrinks below
        ' its layout.
        Me.MinimumSize = Me.Size

        ' Prova ad istanziare la dll
        Errore = ""
        oDummy = Nothing
        ' NTSIstanziaDll returns the created object through oDummy by reference; on failure Errore
        ' holds the reason, shown between pipes so empty or blank text is still visible.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVESTCO", "BEVESTCO", oDummy, Errore, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128589409211093750, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & Errore & "|"))
            Return False
        End If
        ' Late-bound assignment from Object, so a wrong type only fails here at run time.
        oCleStco = oDummy
        ' Istanzia Remoting
        bRemoting = Menu.Remoting("BNVESTCO", strRemoteServer, strRemotePort)
        ' $$$ Inizializzazione Entity e impostazioni relative
        AddHandler oCleStco.RemoteEvent, AddressOf GestisciEventiEntity

        ' $$$ istanza dei controlli standardper la manutenzione
        If Not oCleStco.Init(oApp, NTSScript, oMenu.oCleComm, "TABANAZ", bRemoting, strRemoteServer, strRemotePort) Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Setup runs between the two InitControlsBeginEndInit calls. A missing toolbar image is
    ''' swallowed by the inner Try, so setup continues without that glyph.
    ''' </summary>
    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)
        Try
            Try
                tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try

            ' The check box stores "S" or "N"; each option button stores its letter code.
            ckStapes.NTSSetParam(oMenu, oApp.Tr(Me, 128642145255625000, "Stampa peso"), "S", "N")
            opImpcli.NTSSetParam(oMenu, oApp.Tr(Me, 128642145255781250, "Impegni Clienti"), "I")
            opDdteme.NTSSetParam(oMenu, oApp.Tr(Me, 128642145255937500, "D.D.T. Emessi"), "D")
            opFatimm.NTSSetParam(oMenu, oApp.Tr(Me, 128744946307796935, "Fatture Immediate Emesse"), "F")
            ' Year takes at most 4 digits, limited to 1900–2099.
            edAnno.NTSSetParam(oMenu, oApp.Tr(Me, 128642145257500000, "Anno"), "0", 4, 1900, 2099)
            edDalcon.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128642145257343750, "Dal conto"), 4)
            edAlcont.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128642145257187500, "al conto"), 4)
            ' Nine digits match the 999999999 upper bound that CheckIntervalli restores on a bad
            ' range.
            edDaldoc.NTSSetParam(oMenu, oApp.Tr(Me, 128642145257031250, "Dal numero documento"), "0", 9, 0, 999999999)
            edAldocu.NTSSetParam(oMenu, oApp.Tr(Me, 128642145256875000, "al numero documento"), "0", 9, 0, 999999999)
            ' Series fields are limited to SerieMaxLen characters, which also sizes the default
            ' upper bound below.
            edDalser.NTSSetParam(oMenu, oApp.Tr(Me, 128642145256250000, "Dalla serie"), SerieMaxLen)
            edAlseri.NTSSetParam(oMenu, oApp.Tr(Me, 128744946421859435, "alla serie"), SerieMaxLen)
            edDaldat.NTSSetParam(oMenu, oApp.Tr(Me, 128642145256562500, "Dalla data"), True)
            edAlldat.NTSSetParam(oMenu, oApp.Tr(Me, 128642145256406250, "alla data"), False)
            edDalvet.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128642145257656250, "dal vettore"), 304)
            edAlvett.NTSSetParamTabe(oMenu, oApp.Tr(Me, 128642145256718750, "al vettore"), 304)

            ' Upper series defaults to SerieMaxLen "Z"s (three Zs when SerieMaxLen is 3), so the
            ' series range starts out covering every series up to that string.
            edAlseri.Text = "Z".PadRight(SerieMaxLen, "Z"c)

            ' The script hook runs after the standard setup, so a script sees and can override
            ' every parameter set above.
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub FRMVESTCO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim strT() As String
        Try
            InitControls()

            ' Dates default to the whole current year, from 01/01 to 31/12 of the year just
            ' written to edAnno.
            edAnno.Text = NTSCStr(DateTime.Now.Year)
            edAlldat.Text = IntSetDate("31/12/" & edAnno.Text)
            edDaldat.Text = IntSetDate("01/01/" & edAnno.Text)

            ' Rules and default values are applied after the date defaults, so they can override
            ' them.
            GctlSetRoules()
            GctlApplicaDefaultValue(False)

            ' Reserved once per open form and reused for every print.
            lInstID = oMenu.GetTblInstId("TTSTCO", False)

            If Not oCallParams Is Nothing Then
                strT = oCallParams.strParam.Split(";"c)
                ' Only the first four characters choose the format, so the leading "DOC" or "ELA"
                ' needs its semicolon. Type code R, A or B selects the matching option; any other
                ' code keeps the current selection.
                Select Case Microsoft.VisualBasic.Left(oCallParams.strParam, 4)
                    Case "DOC;"
                        Select Case strT(1)
                            Case "R"
                                opImpcli.Checked = True
                            Case "A"
                                opFatimm.Checked = True
                            Case "B"
                                opDdteme.Checked = True
                        End Select
                        ' DOC format: field 2 is the year, field 3 the series and field 4 the
                        ' number. Both bounds get the same values, so one document is selected.
                        ' Too few fields raise an exception, caught below, and fields already set
                        ' remain.
                        edAnno.Text = strT(2)
                        edDalser.Text = strT(3)
                        edAlseri.Text = strT(3)
                        edDaldoc.Text = strT(4)
                        edAldocu.Text = strT(4)
                    Case "ELA;"
                        Select Case strT(1)
                            Case "R"
                                opImpcli.Checked = True
                            Case "A"
                                opFatimm.Checked = True
                            Case "B"
                                opDdteme.Checked = True
                        End Select
                        edAnno.Text = strT(2)
                        edDalser.Text = strT(3)
                        edAlseri.Text = strT(3)
                        ' ELA format: field 4 is the first number and field 6 the last; field 5 is
                        ' not read. Numbers are trimmed, while the series is taken as given.
                        edDaldoc.Text = strT(4).Trim
                        edAldocu.Text = strT(6).Trim
                End Select
            End If
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Releases the TTSTCO instance and disposes the data objects. Any exception is swallowed, so
    ''' closing always completes.
    ''' </summary>
    Public Overridable Sub FRMVESTCO_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            oMenu.ResetTblInstId("TTSTCO", False, lInstID)
            dcStco.Dispose()
            dsStco.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends F1 so help opens through the same path as pressing the key.
        SendKeys.SendWait("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Close()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Try
            NTSCallStandardZoom()
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        Try
            oMenu.ReportImposta(Me)
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try
            ' Destination 1 goes straight to ReportPEInit; the preview button passes 0.
            Stampa(1)
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Try
            Stampa(0)
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edDalcon_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDalcon.Validated
        Try
            ' A start account other than "0" is copied to the end account, so entering one account
            ' selects only it; "0" leaves the upper bound alone.
            If edDalcon.Text <> "0" Then edAlcont.Text = edDalcon.Text
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edAlcont_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAlcont.Validated
        Try
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub edDaldat_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDaldat.Validated
        Try
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub edAlldat_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAlldat.Validated
        Try
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub edDalser_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDalser.Validated
        Try
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edDaldoc_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDaldoc.Validated
        Try
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub edAlseri_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAlseri.Validated
        Try
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub edAldocu_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAldocu.Validated
        Try
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub edDalvet_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edDalvet.Validated
        Try
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub edAlvett_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edAlvett.Validated
        Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Checks pairs in order (account, date, series, document number, carrier) and stops at the
    ''' first bad one. The offending pair is reset to its full range or yearly default and focus
    ''' moves to the start field. An exception is logged and the function returns its default False,
    ''' so Stampa never prints on error.
    ''' </summary>
    Public Overridable Function CheckIntervalli() As Boolean
        Dim strSerie As String = ""
        Try
            If NTSCInt(edDalcon.Text) > NTSCInt(edAlcont.Text) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128744947937911081, "Attenzione!" & vbCrLf & "Il conto iniziale non può essere superiore a quello finale."))
                edDalcon.Text = "0"
                ' Nine "9"s, the widest account bound.
                edAlcont.Text = "".PadLeft(9, "9"c)
                edDalcon.Focus()
                Return False
            End If

            If NTSCDate(edDaldat.Text) > NTSCDate(edAlldat.Text) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128744946721078185, "Attenzione!" & vbCrLf & "La data iniziale non può essere superiore a quella finale."))
                edDaldat.Text = IntSetDate("01/01/" & edAnno.Text)
                edAlldat.Text = IntSetDate("31/12/" & edAnno.Text)
                edDaldat.Focus()
                Return False
            End If

            ' The start series is normalised before comparing, and the field is rewritten only
            ' when that changes it.
            strSerie = TestSerieMaxLen(edDalser.Text, False)
            If strSerie <> edDalser.Text Then edDalser.Text = strSerie

            ' Series compare as strings, not numbers. Only the start series is cleared, leaving
            ' the upper "Z…" bound.
            If edDalser.Text > edAlseri.Text Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128744947738273423, "Attenzione!" & vbCrLf & "La serie iniziale non può essere superiore a quella finale."))
                edDalser.Text = ""
                edDalser.Focus()
                Return False
            End If

            ' Numbers are compared only within a single series, since numbers from different
            ' series are not ordered against each other. And evaluates both sides.
            If edDalser.Text = edAlseri.Text And NTSCInt(edDaldoc.Text) > NTSCInt(edAldocu.Text) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128744947435067872, "Attenzione!" & vbCrLf & "Il numero documento iniziale non può essere superiore a quello finale."))
                edDaldoc.Text = "0"
                edAldocu.Text = "".PadLeft(9, "9"c)
                edDaldoc.Focus()
                Return False
            End If

            If NTSCInt(edDalvet.Text) > NTSCInt(edAlvett.Text) Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 128744947150920063, "Attenzione!" & vbCrLf & "Il vettore iniziale non può essere superiore a quello finale."))
                edDalvet.Text = "0"
                ' Four "9"s, 9999, the widest carrier bound.
                edAlvett.Text = "".PadLeft(4, "9"c)
                edDalvet.Focus()
                Return False
            End If

            Return True
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' nDestin is passed untouched to ReportPEInit.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim nPjob As Object
        Dim nRis As Integer = 0
        Dim strCrpe As String = ""
        Try
            ' Commits any edit still pending in the focused control before the fields are read.
            ValidaLastControl()

            If Not CheckIntervalli() Then Return

            ' With company X and instance 7 this gives {ttstco.codditt} = 'X' And {ttstco.instid}
            ' = 7, limiting the report to rows written for this form.
            strCrpe = "{ttstco.codditt} = '" & DittaCorrente & "' And {ttstco.instid} = " & lInstID

            ' Nothing means no job was prepared, so nothing is written to TTSTCO.
            nPjob = oMenu.ReportPEInit(oApp.Ditta, Me, "BSVESTCO", "Reports1", " ", 0, nDestin, "BSVESTCO.RPT", False, "Stampa etichette sovracollo", False)
            If nPjob Is Nothing Then Return

            ' Clears earlier rows for this instance so a repeated print does not accumulate data
            ' before InserDatiTT refills it.
            oMenu.ResetTblInstId("TTSTCO", False, lInstID)

            ' The entity fills TTSTCO from the ranges and flags. Of the three options, only
            ' opFatimm and opImpcli are passed, along with the weight flag and the year. On False
            ' the print stops.
            If Not oCleStco.InserDatiTT(lInstID, NTSCInt(edDalcon.Text), NTSCInt(edAlcont.Text), _
                                        NTSCDate(edDaldat.Text), NTSCDate(edAlldat.Text), _
                                        NTSCInt(edDaldoc.Text), NTSCInt(edAldocu.Text), _
                                        NTSCStr(edDalser.Text), NTSCStr(edAlseri.Text), _
                                        NTSCInt(edDalvet.Text), NTSCInt(edAlvett.Text), _
                                        opFatimm.Checked, ckStapes.Checked, opImpcli.Checked, _
                                        NTSCInt(edAnno.Text)) Then Return

            ' Column i of nPjob is one job. Row 0 is its handle, row 2 an optional selection
            ' formula, and rows 3–12 formula names whose value texts sit ten rows lower (name in
            ' row 3, value in row 13). Column 1 is the main report; column 0 is not read.
            For i = 1 To UBound(nPjob, 2)
                If i = 1 Then
                    nRis = oMenu.PESetSelectionFormula(NTSCInt(nPjob(0, i)), strCrpe)
                    nRis = oMenu.ReportPEVai(NTSCInt(nPjob(0, i)))
                Else
                    ' A subreport's own selection formula is resolved against the main filter, so
                    ' it can include that filter text. nRis return codes are not checked.
                    If Trim(NTSCStr(nPjob(2, i))) <> "" Then nRis = oMenu.PESetSelectionFormula(NTSCInt(nPjob(0, i)), CrpeResolveFormula(Me, NTSCStr(nPjob(2, i)), strCrpe))
                    For j = 3 To 12
                        If Trim(NTSCStr(nPjob(j, i))) <> "" Then nRis = oMenu.PESetFormula(CInt(nPjob(0, i)), NTSCStr(nPjob(j, i)), CrpeResolveFormula(Me, NTSCStr(nPjob(j + 10, i)), ""))
                    Next
                    nRis = oMenu.ReportPEVai(NTSCInt(nPjob(0, i)))
                End If
            Next
        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
