' Lists activity rows in a read-only grid and, from the selected row, opens either the activity's
' own form or the document it is linked to. Init must run first: it sets oMenu, oApp and the
' company that every handler uses, then builds the controls. The Load handler configures the
' columns, binds dttData to the grid through dcData and applies the form rules. Nothing in this
' class fills dttData; it is only bound, shown and disposed. Each open action builds an "APRI;..."
' string and passes it to oMenu.RunChild.
Imports SytaVan.CLN__STD

Partial Public Class FRMCRDETT
    Inherits FRM__CHIL

    ''' <summary>
    ''' Set by InitEntity, which also routes the entity's RemoteEvent to GestisciEventiEntity.
    ''' </summary>
    Public oCleCron As CLEXXCRON
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Rows shown in grCrac; dcData sits between this table and the grid, and both are disposed
    ''' when the form closes.
    ''' </summary>
    Public dttData As New DataTable
    Public dcData As New BindingSource

#Region " Codice generato da Progettazione Windows Form "

    ''' <summary>
    ''' Always returns True; oMenu and oApp must be set here before InitializeComponent, because the
    ''' rest of the form reads them.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param

        ' An empty Ditta falls back to the application's current company, e.g. Ditta "" gives
        ' DittaCorrente = oApp.Ditta.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""

        InitializeComponent()

        ' Taken after InitializeComponent, so the designer size becomes the smallest size the user
        ' can shrink the form to.
        Me.MinimumSize = Me.Size

        Return True
    End Function

    Public Overridable Sub InitEntity(ByRef cleCron As CLEXXCRON)
        oCleCron = cleCron
        ' Each call adds the handler again, so one call per entity keeps events from being handled
        ' twice.
        AddHandler oCleCron.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()
        ' Opens a begin/end pair with the call after the outer Try, which runs even when an error
        ' has been reported.
        Me.InitControlsBeginEndInit(Me, False)
        Try
            ' A failure while assigning toolbar images is swallowed so the grid setup below still
            ' runs.
            Try
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
                tlbApriAttivita.GlyphPath = oApp.ChildImageDir & "\open.gif"
                tlbApriCollegato.GlyphPath = oApp.ChildImageDir & "\open2.gif"
            Catch ex As Exception
            End Try

            tlbMain.NTSSetToolTip()
            '*************************************************
            'Dichiarazione delle variabili usate per i parametri della griglia
            '*************************************************

            grvCrac.NTSSetParam(oMenu, oApp.Tr(Me, 128517787751994000, "Attività"))
            ' Each column gets a translated caption; the trailing True on the date and string
            ' columns is passed the same way on every such column here.
            ca_dataes.NTSSetParamDATA(oMenu, oApp.Tr(Me, 130492206207967142, "Data"), True)
            xx_oraes.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130492206208123395, "Ora"), 5, True)
            ca_codtaco.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130492206208279619, "Tipo Attività"), 268)
            tb_destaco.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130492206208435872, "Descr. Tipo Attività"), 0, True)
            ca_oggetto.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130492206208592125, "Oggetto"), 0, True)
            ca_codlead.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130492206208748382, "Lead"), 14)
            xx_lead.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130492206208904619, "Descr. Lead"), 0, True)
            ' Numeric columns pass a default of "0", a digit count and a range, e.g. 9 digits from
            ' 0 to 999999999, while the offer year allows 4 digits from 0 to 9999.
            ca_organig.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130492206209060872, "Referente"), "0", 9, 0, 999999999)
            xx_organig.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130492206209217125, "Descr. Referente"), 0, True)
            ca_note.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130492206209373382, "Note"), 0, True)
            ca_luogo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130492206209529639, "Luogo"), 0, True)
            ca_codoppo.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130492206209685892, "Opportunità"), 312)
            xx_codoppo.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130492206209842145, "Descr. Opportunità"), 0, True)
            ca_tdanno.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130492206209998402, "Anno Offerta"), "0", 4, 0, 9999)
            ca_tdserie.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130492206210154655, "Serie Offerta"), CLN__STD.SerieMaxLen, True)
            ca_tdnumord.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130492206210310912, "Numero Offerta"), "0", 9, 0, 999999999)
            ca_tdvers.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130492206210467170, "Versione Offerta"), "0", 9, 0, 999999999)
            ca_opnomeinc.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130492206210623423, "Proprietario"), 0, True)
            ca_persona.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130492206210779680, "Persona del Lead"), 0, True)
            ca_altrep.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130492206210935933, "Altre Persone Coinvolte"), 0, True)
            ca_codcrac.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130492206211092190, "Codice Attività"), 317)


            ' The grid is disabled and refuses delete, update and insert, so it only displays
            ' rows.
            grvCrac.Enabled = False
            grvCrac.NTSAllowDelete = False
            grvCrac.NTSAllowUpdate = False
            grvCrac.NTSAllowInsert = False

            ' Runs any script hook attached to InitControls after the built-in setup.
            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub

#End Region


#Region " Menu functions "

#End Region

#Region " Toolbar functions "

    Public Overridable Sub FRMCRDETT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Columns are configured before the data source is attached.
            InitControls()

            dcData.DataSource = dttData
            grCrac.DataSource = dcData

            ' Form rules are applied last, once the grid is bound.
            GctlSetRoules()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub FRMCRDETT_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Errors while disposing are ignored so closing the form never reports a failure.
            dttData.Dispose()
            dcData.Dispose()

        Catch ex As Exception

        End Try
    End Sub


    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbApriAttivita_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriAttivita.ItemClick
        Try
            ' With no current row the button does nothing.
            If grvCrac.NTSGetCurrentDataRow() Is Nothing Then Exit Sub

            ' A row with ca_codcrac 57 opens the activity form with "APRI;57".
            ApriCract("APRI;" & NTSCInt(grvCrac.NTSGetCurrentDataRow().Item("ca_codcrac")))

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbApriCollegato_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriCollegato.ItemClick
        Try
            If grvCrac.NTSGetCurrentDataRow() Is Nothing Then Exit Sub

            ApriOggettoCollegato(grvCrac.NTSGetCurrentDataRow())

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        Try
            ' Help is shown by sending an F1 keystroke to the focused control.
            SendKeys.SendWait("{F1}")
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " Commands implementations "


    Public Overridable Sub ApriCract(ByVal strNomeNodo As String)
        Dim oClParams As New CLE__CLDP
        Try
            ' Only strings beginning with "APRI" go on; any other value returns without opening
            ' anything.
            If Not (strNomeNodo.StartsWith("APRI")) Then Exit Sub

            ' The string travels in strParam of a fresh CLE__CLDP, unlike ApriOggettoCollegato,
            ' which passes it as a separate RunChild argument.
            oClParams.strParam = strNomeNodo
            'strNomeNodo é definita come proprietà nel figlio che volgiamo aprire, nel quale si ricaverà il codice valore
            'o il numero documento, con la propria logica di interpretazione.
            oMenu.RunChild("SytaVan", "FRMCRCRAC", "", DittaCorrente, "", "BNCRCRAC", oClParams, "", False, True)

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    ''' <summary>
    ''' Chooses the target form from tb_tipolc on the given row; the type codes and fallbacks follow
    ''' the Select Case below.
    ''' </summary>
    Public Overridable Sub ApriOggettoCollegato(ByVal dtrCron As DataRow)

        Try
            With dtrCron
                ' "O" opens the offer, "U" the opportunity, "E" the e-mail console when available,
                ' and any other value the activity itself.
                Select Case NTSCStr(dtrCron("tb_tipolc"))
                    Case "O"    'Offerta
                        ' Joins year, series, number and version with semicolons, e.g. year 1,
                        ' series "A", number 15, version 0 gives "APRI;1;A;15;0".
                        Dim cODOF As String = "APRI;" & NTSCInt(dtrCron("ca_tdanno")) & ";" & _
                                              NTSCStr(dtrCron("ca_tdserie")) & ";" & _
                                              NTSCInt(dtrCron("ca_tdnumord")) & ";" & _
                                              NTSCInt(dtrCron("ca_tdvers"))

                        oMenu.RunChild("SytaVan", "FRMCRGSOF", "", DittaCorrente, "", "BNCRGSOF", New CLE__CLDP, cODOF, False, True)
                    Case "U"    'Opportunità
                        Dim cODOP As String = "APRI;" & NTSCInt(dtrCron("ca_codoppo"))
                        oMenu.RunChild("SytaVan", "FRMCROPPO", "", DittaCorrente, "", "BNCROPPO", New CLE__CLDP, cODOP, False, True)
                    Case "E"    'E-mail
                        ' The console opens when bit value 32 is set in the company's
                        ' ModuliSupDittaDitt or the UsaEmailIntegrata setting reads true;
                        ' otherwise the activity form opens instead.
                        If (oMenu.ModuliSupDittaDitt(DittaCorrente) And 32) <> 0 OrElse CBool(oMenu.GetSettingBus("OPZIONI", ".", ".", "UsaEmailIntegrata", "0", "", "0")) Then
                            Dim oCLP = New CLE__CLDP
                            ' strPar2 is set to "^" and dPar1 carries the activity code, rather
                            ' than an "APRI;" string.
                            oCLP.strPar2 = "^"
                            oCLP.dPar1 = NTSCInt(dtrCron("ca_codcrac"))
                            ' The two trailing flags are True and False here, the reverse of every
                            ' other RunChild call in this form.
                            oMenu.RunChild("SytaVan", "FRMEMCMAI", oApp.Tr(Me, 130493709609768621, "Console e-mail"), DittaCorrente, "", "BNEMCMAI", oCLP, "", True, False)
                        Else
                            ApriCract("APRI;" & NTSCInt(dtrCron("ca_codcrac")))
                        End If
                    Case Else
                        ApriCract("APRI;" & NTSCInt(dtrCron("ca_codcrac")))
                End Select
            End With
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


#End Region


End Class
