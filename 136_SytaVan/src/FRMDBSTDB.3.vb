' Runs a child form that builds a cost-calculation entity and drives it from a set of edit fields.
' Init must run first: it creates the entity through NTSIstanziaDll, hooks its RemoteEvent and
' initializes it, and Load, the toolbar handlers and FormClosed all use the resulting oCleStdb.
' Load fills the fields with defaults, reads an optional fixed-width parameter string from the
' caller, restores saved list and work codes and can print at once. FormClosed saves those same
' codes under the same keys, so the next Load finds them.
Imports SytaVan.CLN__STD

Partial Public Class FRMDBSTDB
    Inherits FRM__CHIL

#Region "Dichiarazioni"

    ' Oggetto pubblico che rappresenta la mia classe entity utilizzata dalla form

#End Region

#Region "Controlli Maschera"

    ''' <summary>
    ''' Returns False if the entity cannot be created or its own Init fails, and True otherwise. The
    ''' caller should only show the form on True, because every later handler dereferences oCleStdb.
    ''' A non-empty Ditta argument overrides the application's current company.
    ''' </summary>
    Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        'Impostazione della DittaCorrente
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        ' Imposto a "" il tipo documento gestito questo per evitare che l'eredita mi
        ' calcoli uno sbagliato.
        ' Nel caso di form che utilizzano una entity trattata da singolo documento questo 
        ' verra' impostato al valore corretto nelle classi che ereditano da queste.
        GctlTipoDoc = ""

        InitializeComponent() ' * NECESSARIO *

        ' Runs after InitializeComponent so the designer size is already set and becomes the
        ' smallest size the user can shrink the form to.
        Me.MinimumSize = Me.Size

        ' strDBNModName is never used here; oDBNClass only receives, by reference, the instance
        ' created by NTSIstanziaDll.
        Dim strDBNModName As String = "" ' finto
        Dim oDBNClass As Object = Nothing ' finto
        Dim strMsgErr As String = ""

        ' Istanzio l'entity
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, _
                        "BNDBSTDB", _
                        "BEDBSTDB", _
                        oDBNClass, strMsgErr, False, "", "") Then

            ' The error text returned by NTSIstanziaDll is shown between pipes. The form then
            ' stops before any entity reference is taken.
            oApp.MsgBoxErr(oApp.Tr(Me, 128666353134259345, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strMsgErr & "|"))
            Return False
        End If

        ' Acquisizione riferimento class
        oCleStdb = CType(oDBNClass, CLEDBSTDB)

        ' Fills strRemoteServer and strRemotePort by reference; these two values and the returned
        ' flag are passed on to the entity's Init below.
        bRemoting = Menu.Remoting("BNDBSTDB", strRemoteServer, strRemotePort)

        ' Attached before the entity's Init, so any RemoteEvent raised during that call already
        ' reaches GestisciEventiEntity.
        AddHandler oCleStdb.RemoteEvent, AddressOf GestisciEventiEntity

        ' Inizializzo la form
        If Not oCleStdb.Init(oApp, oScript, oMenu.oCleComm, _
                                "TTSTDB", bRemoting, strRemoteServer, strRemotePort) Then
            Return False
        End If 'Init

        ' Assigning to the function name sets the return value that the caller sees.
        Init = True

    End Function

    ''' <summary>
    ''' Depends on Init having succeeded, because it reads oCleStdb and oCallParams. Any exception
    ''' ends the remaining steps and goes to GestError.
    ''' </summary>
    Public Overridable Sub FRMMGELCT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' La linea sotto serve per copiare i valori dell'oggetto class nei controlli
            ' della form.
            InitControls()

            ' Defaults the validity date to today. A caller's parameter string can replace it
            ' further down.
            edDataValidita.Text = NTSCStr(NTSCDate(Date.Now))
            ' Both price-list fields start from the same entity value nListcstd.
            edListinoCostoStandard.Text = NTSCStr(oCleStdb.nListcstd)  'Vecchia IOSTDBX.CSTDLIST
            edCodListPF.Text = NTSCStr(oCleStdb.nListcstd)    'Vecchia IOSTDBX.CSTDLIST

            edFase.Text = "0"
            edQuant.Text = "1"
            edColli.Text = "0"
            edMisura1.Text = "0"
            edMisura2.Text = "0"
            edMisura3.Text = "0"
            edCodCliente.Text = "0"

            edCodiceMagazzino.Text = "1"
            edLotto.Text = "0"
            edCommessa.Text = "0"
            edEsplosioneFinoFasciaLivello.Text = "9999"

            ' Later in this method each of these list and work code fields is overwritten from the
            ' recent settings saved at close, with "0" as the fallback. A saved value therefore
            ' wins over these zeros.
            edCodListMat.Text = "0"
            edCodListLavInt.Text = "0"
            edCodListLavEst.Text = "0"
            edDaquant.Text = "0"
            ' Together with the zero above, the quantity range starts as wide as the field allows.
            edAquant.Text = "9999999999"

            edCodLavoMat.Text = "0"
            edCodLavoLavInt.Text = "0"
            edCodLavoLavEst.Text = "0"

            edCodListIndInd.Text = "0"
            edCodListFissi.Text = "0"
            edCodLavoIndInd.Text = "0"
            edCodLavoFissi.Text = "0"

            ' Each CheckedChanged handler is invoked once by hand with Nothing for sender and e.
            ' This applies the effects for the starting option values, so those handlers must not
            ' rely on their arguments.
            opCostostd_CheckedChanged(Nothing, Nothing)
            ckListAggPfSl_CheckedChanged(Nothing, Nothing)
            ckListAggMat_CheckedChanged(Nothing, Nothing)
            ckListAggLavInt_CheckedChanged(Nothing, Nothing)
            ckListAggLavEst_CheckedChanged(Nothing, Nothing)
            ckIndInd_CheckedChanged(Nothing, Nothing)
            ckFissi_CheckedChanged(Nothing, Nothing)

            tsStdb.SelectedTabPageIndex = 0

            '-------------------------------------------------------------------------------------------
            '--- PARAMETRI IN INPUT: stringa di parametri ricevuta dal chiamante
            '-------------------------------------------------------------------------------------------
            If Not oCallParams Is Nothing Then

                ' With CodartMaxLen = L, the string has one separator character between fields.
                ' From-article is at 1 (L chars), to-article at L+2 (L), quantity at 2L+3 (13),
                ' date at 2L+17 (10), then single flags at 2L+28, 2L+30 and 2L+32. For example,
                ' with L = 20 these start at 1, 22, 43, 57, 68, 70 and 72.
                If oCallParams.strParam <> "" Then

                    bStdbDagest = True
                    strDaCodart = Trim(Mid(oCallParams.strParam, 1, CodartMaxLen))
                    strAcodart = Trim(Mid(oCallParams.strParam, (CodartMaxLen + 2), CodartMaxLen))
                    dQuant = NTSCDec(Trim(Mid(oCallParams.strParam, ((CodartMaxLen * 2) + 3), 13)))
                    strDatval = Trim(Mid(oCallParams.strParam, ((CodartMaxLen * 2) + 17), 10))
                    strConsidera = Mid(oCallParams.strParam, ((CodartMaxLen * 2) + 28), 1)
                    strTipoStampa = Mid(oCallParams.strParam, ((CodartMaxLen * 2) + 30), 1)

                    '"S" considera comunque i materiali forniti da TERZISTA
                    bConsFornitoDaTerz = IIf(Mid(oCallParams.strParam, ((CodartMaxLen * 2) + 32), 1) = "S", True, False)

                    edDaCodart.Text = strDaCodart
                    edAcodart.Text = strAcodart
                    edQuant.Text = NTSCStr(dQuant)
                    edDataValidita.Text = strDatval


                    ' Any letter other than T, M or L leaves the option buttons as the designer
                    ' set them.
                    Select Case strConsidera
                        Case "T"
                            opConsideraMaterialiLavo.Checked = True

                        Case "M"
                            opConsideraSoloMateriali.Checked = True

                        Case "L"
                            opConsideraSoloLavorazioni.Checked = True

                    End Select

                    ckConsMatFornitiDaTerzista.Checked = bConsFornitoDaTerz

                Else
                    ' With an empty string, bStdbDagest stays False, so the automatic print at the
                    ' end of Load is skipped.
                    bStdbDagest = False

                End If 'If oCallParams.strParam <> ""

            End If 'If Not oCallParams Is Nothing Then


            'gestione del settings 
            edCodListMat.Text = oCleStdb.GetSettingBusRecent("Materiali", "0")
            'leggo cod lav da settings
            edCodLavoMat.Text = oCleStdb.GetSettingBusRecent("CodMat", "0")
            'leggo listino lav da settings
            edCodListLavInt.Text = oCleStdb.GetSettingBusRecent("LavInt", "0")
            'leggo cod lav da settings
            edCodLavoLavInt.Text = oCleStdb.GetSettingBusRecent("CodLavInt", "0")


            'leggo listino lav da settings
            edCodListLavEst.Text = oCleStdb.GetSettingBusRecent("LavEst", "0")
            'leggo cod lav da settings
            edCodLavoLavEst.Text = oCleStdb.GetSettingBusRecent("CodLavEst", "0")


            'leggo listino lav da settings
            edCodListIndInd.Text = oCleStdb.GetSettingBusRecent("IndInd", "0")
            'leggo cod lav da settings
            edCodLavoIndInd.Text = oCleStdb.GetSettingBusRecent("CodIndInd", "0")

            'leggo listino lav da settings
            edCodListFissi.Text = oCleStdb.GetSettingBusRecent("Fissi", "0")
            'leggo cod lav da settings
            edCodLavoFissi.Text = oCleStdb.GetSettingBusRecent("CodFissi", "0")

            ' A failure here is only reported; loading continues with whatever options the entity
            ' already holds.
            If Not oCleStdb.LeggiOpzioniRegitro() Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128775208675156250, "Errore durante la lettura delle opzioni di registro del programma."))
            End If

            ' In VB, And binds tighter than Or. The test is therefore (flags And MLxMS) Or (flags
            ' And MLxIN), and bModLEX becomes True when either bit is set for the current company.
            oCleStdb.bModLEX = False
            If oMenu.ModuliExtDittaDitt(DittaCorrente) And CLE__MENU.MNU__DITTMOD.MLxMS Or _
               oMenu.ModuliExtDittaDitt(DittaCorrente) And CLE__MENU.MNU__DITTMOD.MLxIN Then
                oCleStdb.bModLEX = True
            End If

            ' Runs after all the fields above have their starting values.
            GctlSetRoules()
            GctlApplicaDefaultValue(False)
            ' bModTcp is set only when the MLxIN bit is present. In that case the first and last
            ' buttons go through GctlSetVisEnab; otherwise they are just disabled.
            If oMenu.ModuliExtDittaDitt(DittaCorrente) And CLE__MENU.MNU__DITTMOD.MLxIN Then
                bModTcp = True
                'Left arrow/right arrow
                GctlSetVisEnab(cmdPrimo, False)
                GctlSetVisEnab(cmdUltimo, False)
            Else
                'Left arrow/right arrow
                cmdPrimo.Enabled = False
                cmdUltimo.Enabled = False
            End If

            ' Printing starts by itself only when Load was given a parameter string. "N", or any
            ' letter other than S, V or G, prints nothing.
            If bStdbDagest And strTipoStampa <> "N" Then

                Select Case strTipoStampa

                    Case "S"    'Stampante
                        Call Stampa(REPORT__DEST.DESTSTA)

                    Case "V"    'Video
                        Call Stampa(REPORT__DEST.DESTWIN)

                    Case "G"    'Griglia
                        Call StampaSuGriglia()

                End Select

            End If 'If bStdbDagest And strTipoStampa <> "N" Then

        Catch ex As Exception
            ' The returned text is not used further; GestError itself handles reporting of the
            ' error.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the ten list and work codes under the keys that Load reads, so the values survive to
    ''' the next opening. Then it disposes the dataset, if one was created.
    ''' </summary>
    Public Overridable Sub FRMMGELCT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' Called before the settings are saved.
            oCleStdb.ResetTblInstId()

            'gestione del settings 
            oCleStdb.SaveSettingBusRecent("Materiali", NTSCStr(edCodListMat.Text))
            'salvo cod lav nei settings
            oCleStdb.SaveSettingBusRecent("CodMat", NTSCStr(edCodLavoMat.Text))
            'salvo listino lav nei settings
            oCleStdb.SaveSettingBusRecent("LavInt", NTSCStr(edCodListLavInt.Text))
            'salvo cod lav nei settings
            oCleStdb.SaveSettingBusRecent("CodLavInt", NTSCStr(edCodLavoLavInt.Text))
            'salvo listino lav nei settings
            oCleStdb.SaveSettingBusRecent("LavEst", NTSCStr(edCodListLavEst.Text))
            'salvo cod lav nei settings
            oCleStdb.SaveSettingBusRecent("CodLavEst", NTSCStr(edCodLavoLavEst.Text))

            'salvo listino lav nei settings
            oCleStdb.SaveSettingBusRecent("IndInd", NTSCStr(edCodListIndInd.Text))
            'salvo cod lav nei settings
            oCleStdb.SaveSettingBusRecent("CodIndInd", NTSCStr(edCodLavoIndInd.Text))

            'salvo listino lav nei settings
            oCleStdb.SaveSettingBusRecent("Fissi", NTSCStr(edCodListFissi.Text))
            'salvo cod lav nei settings
            oCleStdb.SaveSettingBusRecent("CodFissi", NTSCStr(edCodLavoFissi.Text))

            'Distrugge Dataset che contiene la Distinta Base   
            If Not dsStdb Is Nothing Then
                ' dsStdb stays Nothing until something fills it, hence the check.
                dsStdb.Dispose()
            End If

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick

        Try

            Call Stampa(REPORT__DEST.DESTSTA)

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick

        Try

            Call Stampa(REPORT__DEST.DESTWIN)

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the other print buttons, this handler has no Try block, so an exception from
    ''' StampaSuGriglia is not routed through GestError here.
    ''' </summary>
    Public Overridable Sub tlbStampaGriglia_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaGriglia.ItemClick

        Call StampaSuGriglia()

    End Sub

    ''' <summary>
    ''' Picks the lookup by which field has focus: phases of one article, articles for the range
    ''' fields, or the standard zoom for anything else.
    ''' </summary>
    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick

        Try

            'Prendere riferimento al controllo con il Focus
            Dim zctlFocused As System.Windows.Forms.Control = NTSFindControlForZoom()
            ' NTSFindControlForZoom can return Nothing, for example when the button was pressed
            ' while no usable control held focus; the zoom then does nothing.
            If zctlFocused Is Nothing Then Exit Sub
            'Nel caso sia stato attivato da toolbar puo' non avere il focus

            Dim zCris As New CLE__PATB

            ' Phases belong to one article, so this lookup needs the from and to codes to be
            ' equal, as checked by SingoloArticolo.
            If edFase.Focused Then

                If Not SingoloArticolo() Then
                    oApp.MsgBoxInfo(oApp.Tr(Me, 128572396555468750, "Attenzione!" & vbCrLf & "Indicare lo stesso codice articolo, nei campi:" & vbCrLf & " - Da codice articolo" & vbCrLf & " - A codice articolo" & vbCrLf & "Se si vuole effettuare una ricerca delle fasi associate."))
                    Exit Sub
                End If

                'Parziale differente
                zCris.strTipo = NTSCStr(edDaCodart.Text)
                SetFastZoom(edDaCodart.Text, zCris)
                NTSZOOM.strIn = edDaCodart.Text
                NTSZOOM.ZoomStrIn("ZOOMARTFASI", DittaCorrente, zCris)
                ' The phase is written back only when the lookup returned a different value. It
                ' goes through NTSTextDB rather than Text.
                If NTSZOOM.strIn <> edFase.Text Then edFase.NTSTextDB = NTSZOOM.strIn

            ElseIf edDaCodart.Focused Or edAcodart.Focused Then

                ' The same code serves both article fields by working on whichever one has focus.
                SetFastZoom(zctlFocused.Text, zCris)

                NTSZOOM.strIn = zctlFocused.Text

                zCris.bVisGriglia = True
                ' These two filter values are passed unchanged to the ZOOMARTICO lookup along with
                ' the visible grid flag.
                zCris.strTipoArticolo = "N"    ' Altro    :  Parziale Differente
                zCris.strCodPdc = "D"           ' Costi : Parziale Differente

                NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, zCris)

                ' The chosen article replaces the field text only if it differs from what was
                ' typed.
                If NTSZOOM.strIn <> zctlFocused.Text Then zctlFocused.Text = NTSZOOM.strIn

            Else
                ' Any other focused field uses the generic zoom of the base form.
                NTSCallStandardZoom()

            End If

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Help works by simulating an F1 key press, so whatever F1 handling is active on the
        ' focused form responds.
        SendKeys.SendWait("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub

    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        ' Passes this form to the menu's printer setup.
        oMenu.ReportImposta(Me)
    End Sub

    ''' <summary>
    ''' Each glyph is set in its own Try with an empty Catch. A missing or bad image file only
    ''' leaves that one button without an icon, and the others still load.
    ''' </summary>
    Public Overridable Sub LoadImage()
        Try
            tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
        Catch : End Try
        Try
            tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
        Catch : End Try
        Try
            tlbStampaGriglia.GlyphPath = oApp.ChildImageDir & "\prngrid.gif"
        Catch : End Try
        Try
            tlbZoom.GlyphPath = oApp.ChildImageDir & "\zoom.gif"
        Catch : End Try
        Try
            tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
        Catch : End Try
        Try
            tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
        Catch : End Try
        Try
            tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
        Catch : End Try
    End Sub

#End Region

End Class
