' Shows the articles loaded for one run into the TTARTINVF table of a dataset so the user can
' review them in a grid and edit them before the run goes on. The caller must call Init and
' InitEntity before the form loads, and set the date, period and trend fields too, since the Load
' handler copies them into the header controls and reads from the entity. Row edits go through the
' dcLiar binding source, and saving, restoring, deleting and printing are all handed to the
' CLEMGRCSM entity. Closing is allowed only after the OK or cancel buttons set bOk or bAnnullato,
' and closing with OK saves first.
Partial Public Class FRMMGLIAR
    Inherits FRM__CHIL

    ''' <summary>
    ''' Entity that owns the data; it must be set through InitEntity before Load runs, because Load,
    ''' save, restore and print all call it.
    ''' </summary>
    Public oCleRcsm As CLEMGRCSM
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Set only after the user confirms cancelling; together with bOk it decides in FormClosing
    ''' whether the form may close.
    ''' </summary>
    Public bAnnullato As Boolean = False
    ''' <summary>
    ''' Set only after the user confirms OK; FormClosing then saves, and if the save fails the flag
    ''' stays True, so a later close tries to save again.
    ''' </summary>
    Public bOk As Boolean = False
    ''' <summary>
    ''' Only decides on Load whether the fmTrend frame is visible.
    ''' </summary>
    Public bTrend As Boolean = False
    ''' <summary>
    ''' This and the five period strings below are copied unchanged into the header edit boxes on
    ''' Load, so later changes to them are not shown.
    ''' </summary>
    Public strAammggIni As String = ""
    Public strAammggFin As String = ""
    Public strPrimoPeriodoIni As String = ""
    Public strPrimoPeriodoFin As String = ""
    Public strSecondoPeriodoIni As String = ""
    Public strSecondoPeriodoFin As String = ""
    ''' <summary>
    ''' Filled by ApriTTARTICOX on Load and disposed when the form closes.
    ''' </summary>
    Public dsLiar As DataSet
    ''' <summary>
    ''' Sits between the TTARTINVF table and the grid; its Position and Filter tell the entity which
    ''' row to restore.
    ''' </summary>
    Public dcLiar As New BindingSource

#Region " Inizializzazioni "

    ''' <summary>
    ''' Stores the menu, application and call parameters, then builds the designer controls; it
    ''' always returns True.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An explicit company code takes precedence over the application's current one.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""
        InitializeComponent()
        ' Taken after InitializeComponent so the form cannot be shrunk below its designed size.
        Me.MinimumSize = Me.Size
        Return True
    End Function

    ''' <summary>
    ''' Sets toolbar icons and grid column settings, wrapped in a begin/end init pair; any error is
    ''' logged, and the closing end-init call still runs.
    ''' </summary>
    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)
        Try
            ' A missing image folder or file is ignored here so that column setup still runs.
            Try
                tlbSalva.GlyphPath = oApp.ChildImageDir & "\save.gif"
                tlbRipristina.GlyphPath = oApp.ChildImageDir & "\restore.gif"
                tlbCancella.GlyphPath = oApp.ChildImageDir & "\delete.gif"
                tlbStrumenti.GlyphPath = oApp.ChildImageDir & "\options.gif"
                tlbStampa.GlyphPath = oApp.ChildImageDir & "\print.gif"
                tlbStampaVideo.GlyphPath = oApp.ChildImageDir & "\prnscreen.gif"
                tlbGuida.GlyphPath = oApp.ChildImageDir & "\help.gif"
                tlbEsci.GlyphPath = oApp.ChildImageDir & "\exit.gif"
            Catch ex As Exception
            End Try
            tlbMain.NTSSetToolTip()

            ' Lookup table for the policy combo column: the single-letter code in "cod" is stored
            ' in the row and the text in "val" is displayed.
            Dim dtPolRior As New DataTable
            dtPolRior.Columns.Add("cod", GetType(String))
            dtPolRior.Columns.Add("val", GetType(String))
            dtPolRior.Rows.Add(New Object() {"F", "Su fabbisogno con lotto"})
            dtPolRior.Rows.Add(New Object() {"G", "Su fabbisogno puro"})
            dtPolRior.Rows.Add(New Object() {"M", "A punto di riordino con lotto"})
            dtPolRior.Rows.Add(New Object() {"N", "A punto di riordino a ric. scorta"})
            dtPolRior.Rows.Add(New Object() {"O", "Su fabbisogno con lotto minimo"})
            dtPolRior.AcceptChanges()

            '###########################
            '######### grvLiar #########
            '###########################

            grvLiar.NTSSetParam(oMenu, oApp.Tr(Me, 128577287111245259, "Griglia Lista Articoli Movimentati"))

            ' The grid columns reuse ar_ field names with captions that do not match them, e.g.
            ' ar_pesoca is captioned as the new minimum stock; go by the caption text when
            ' changing a column.
            ar_codart.NTSSetParamSTRTabe(oMenu, oApp.Tr(Me, 130175053184041896, "Articolo"), 1, True)
            ar_descr.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130175053507374624, "Descrizione articolo"), 0, True)
            ar_polriord.NTSSetParamCMB(oMenu, oApp.Tr(Me, 128577398402576142, "Politica di riordino"), dtPolRior, "val", "cod")
            ' Every quantity column uses the application quantity format and accepts values from
            ' -999999999 to 999999999.
            ar_conver.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128577295563345510, "Qtà scartata"), oApp.FormatQta, 0, -999999999, 999999999)
            ar_qtacon2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128577295582350146, "Qtà media giornaliera"), oApp.FormatQta, 0, -999999999, 999999999)
            ar_pesoca.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128577295600270756, "Nuova scorta minima"), oApp.FormatQta, 0, -999999999, 999999999)
            ar_scomin.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128577295616609274, "Scorta minima originaria"), oApp.FormatQta, 0, -999999999, 999999999)
            ar_rrfence.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128577295636746766, "RR Fence"), oApp.FormatQta, 0, -999999999, 999999999)
            ar_minord.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128577295655184974, "Qtà lotto standard"), oApp.FormatQta, 0, -999999999, 999999999)
            ar_scomax.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128577295671572322, "Scorta massima originaria"), oApp.FormatQta, 0, -999999999, 999999999)
            ar_misura1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128577295701036344, "Qtà impegni residui"), oApp.FormatQta, 0, -999999999, 999999999)
            ar_misura2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128577295718185440, "Qtà imp. tot. periodo"), oApp.FormatQta, 0, -999999999, 999999999)
            ar_ricar1.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128577295744348554, "Esistenza"), oApp.FormatQta, 0, -999999999, 999999999)
            ar_ricar2.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128577295773812576, "Disp. netta"), oApp.FormatQta, 0, -999999999, 999999999)
            ar_misura3.NTSSetParamNUM(oMenu, oApp.Tr(Me, 128577295803442620, "Disponibilità"), oApp.FormatQta, 0, -999999999, 999999999)

            ar_pesonet.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129006800399887270, "Scarichi rettificati col trend"), oApp.FormatQta, 0, -999999999, 999999999)
            ' Format sections force a sign in front, so 5 shows as +5.00 and -2.5 as -2.50.
            ar_volume.NTSSetParamNUM(oMenu, oApp.Tr(Me, 129006887392206015, "Percentuale incremento/decremento trend"), "+#,##0.00;-#,##0.00", 0, -999999999, 999999999)

            ar_magaz.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 130175052485118574, "Magazzino"), 200)
            xx_magaz.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130175053765431408, "Descrizione magazzino"), 0, True)
            ' Whole-number column limited to 0 through 9999.
            ar_fase.NTSSetParamNUM(oMenu, oApp.Tr(Me, 130175053875972762, "Fase"), "0", 4, 0, 9999)
            xx_fase.NTSSetParamSTR(oMenu, oApp.Tr(Me, 130175054166628454, "Descrizione fase"), 0, True)

            ' Of all the columns, only the new minimum stock column is marked as required.
            ar_pesoca.NTSSetRichiesto()
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)
    End Sub

    ''' <summary>
    ''' Keeps the entity and subscribes GestisciEventiEntity to its RemoteEvent; it must run before
    ''' Load.
    ''' </summary>
    Public Overridable Sub InitEntity(ByRef cleRcsm As CLEMGRCSM)
        oCleRcsm = cleRcsm
        AddHandler oCleRcsm.RemoteEvent, AddressOf Me.GestisciEventiEntity
    End Sub
#End Region

#Region " Control events "

    ''' <summary>
    ''' Builds the controls, applies user rights, then loads the article rows; if loading fails it
    ''' returns early, leaving the grid unbound.
    ''' </summary>
    Public Overridable Sub FRMMGGSLD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            InitControls()
            GctlSetRoules() 'controlla i diritti dell'utente

            If Not oCleRcsm.ApriTTARTICOX(DittaCorrente, oCleRcsm.lIITTArticox, dsLiar) Then
                Exit Sub
            End If
            edAammggIni.Text = strAammggIni
            edAammggFin.Text = strAammggFin
            fmTrend.Visible = bTrend
            edPrimoPeriodoIni.Text = strPrimoPeriodoIni
            edPrimoPeriodoFin.Text = strPrimoPeriodoFin
            edSecondoPeriodoIni.Text = strSecondoPeriodoIni
            edSecondoPeriodoFin.Text = strSecondoPeriodoFin

            'definizione del DataSource per le griglie
            dcLiar.DataSource = dsLiar.Tables("TTARTINVF")
            ' Accepting changes right after binding marks the loaded rows as unchanged, so only
            ' later user edits count as pending changes.
            dsLiar.AcceptChanges()
            grLiar.DataSource = dcLiar
            ' Puts the first row in focus so the toolbar actions have a current row to work on.
            dcLiar.MoveFirst()
            grvLiar.Focus()

            ' The warehouse and phase columns are shown only when the entity's bAggiornaARTMAGA is
            ' set.
            If Not oCleRcsm.bAggiornaARTMAGA Then
                ar_magaz.Visible = False
                xx_magaz.Visible = False
                ar_fase.Visible = False
                xx_fase.Visible = False
            End If

        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub FRMMGGSLD_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            dcLiar.Dispose()
            dsLiar.Dispose()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Closing with neither flag set, e.g. from the window's close box, is cancelled. With bOk, a
    ''' failed Salva keeps the form open. With only bAnnullato, the form closes without saving.
    ''' </summary>
    Public Overridable Sub FRMMGGSLD_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If Not bOk And Not bAnnullato Then
                e.Cancel = True
                Exit Sub
            End If
            If bOk Then
                If Not Salva() Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " Toolbar events "
    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            Salva()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Asks the grid whether the current row may be restored, has the entity reload it at the
    ''' binding source position, then refreshes the grid.
    ''' </summary>
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            If Not grvLiar.NTSRipristinaRigaCorrenteBefore(dcLiar, True) Then Exit Sub
            oCleRcsm.Ripristina(dcLiar.Position, dcLiar.Filter)
            grvLiar.NTSRipristinaRigaCorrenteAfter()
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The entity save runs only when the grid confirms the row deletion.
    ''' </summary>
    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Try
            If Not grvLiar.NTSDeleteRigaCorrente(dcLiar, True, Nothing) Then Exit Sub
            oCleRcsm.Salva(True)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbImpostaStampante_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpostaStampante.ItemClick
        oMenu.ReportImposta(Me)
    End Sub

    ''' <summary>
    ''' Destination 1 is used here and 0 by the screen preview button.
    ''' </summary>
    Public Overridable Sub tlbStampa_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try
            Stampa(1)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbStampaVideo_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Try
            Stampa(0)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        SendKeys.Send("{F1}")
    End Sub

    ''' <summary>
    ''' Goes through the cancel button so the same confirmation and flag apply.
    ''' </summary>
    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            cmdAnnulla_Click(cmdAnnulla, Nothing)
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " Grid events "
    ''' <summary>
    ''' A negative row handle is not a data row, so focus returns to the previously focused row.
    ''' </summary>
    Public Overridable Sub grvLiar_NTSFocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvLiar.NTSFocusedRowChanged
        Try
            If e.FocusedRowHandle < 0 Then grvLiar.FocusedRowHandle = e.PrevFocusedRowHandle
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region

#Region " Pannello Bottoni events "
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        ' The question defaults to No, so the cancel is not applied by accident.
        If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128577307575525510, "Annullare l'elaborazione degli articoli visualizzati?")) = DialogResult.No Then
            Exit Sub
        End If
        bAnnullato = True
        Me.Close()
    End Sub

    Public Overridable Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim strMsg As String = ""
        ' The question defaults to Yes; the save itself happens in FormClosing once bOk is set.
        If oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128577300465359912, "Procedere con l'elaborazione degli articoli visualizzati?")) = DialogResult.No Then
            Exit Sub
        End If
        bOk = True
        Me.Close()
    End Sub

#End Region

#Region "Salva"
    ''' <summary>
    ''' Validates the last edited control, then lets the grid ask what to do with the current row.
    ''' Yes saves after the GctlControllaOutNotEqual check, No restores the row, Cancel returns
    ''' False, and Abort falls through to True. An exception is logged and the function returns the
    ''' Boolean default, False.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Dim ris As DialogResult

        Try
            ValidaLastControl()
            ris = grvLiar.NTSSalvaRigaCorrente(dcLiar, oCleRcsm.RecordIsChanged, False)
            Select Case ris
                Case DialogResult.Yes ' Richiesto di salvare le modifiche
                    If Not GctlControllaOutNotEqual() Then Return False
                    If Not oCleRcsm.Salva(False) Then
                        Return False
                    End If

                Case DialogResult.No ' Richiesto di annullare le modifiche
                    Call oCleRcsm.Ripristina(dcLiar.Position, dcLiar.Filter)

                Case DialogResult.Cancel
                    Return False

                Case DialogResult.Abort
            End Select
            Return True
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function
#End Region

#Region " Stampa "
    ''' <summary>
    ''' Prints the current run's rows from TTARTINVF to the given destination; errors are logged and
    ''' the cursor is reset in Finally.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        Dim nCount As Integer
        Dim reportEngine As Object
        Dim nRes As Integer = 0
        Dim strFilt As String = "", strFilt1 As String, strFilt2 As String

        Dim strSelection As String = "" 'Comando SQL usato per la stampa
        Dim strTitlePage As String 'Testata pagina personalizzata
        Dim strPiede As String = ""
        Dim strStampaPrzCar As String = "0"

        Try
            ' Limits the report to this run and company, e.g. instid 42 gives "{TTARTINVF.instid}
            ' = 42 And {TTARTINVF.codditt} = " followed by ConvStrRpt of the company code.
            strFilt = "{TTARTINVF.instid} = " & oCleRcsm.lIITTArticox & " And {TTARTINVF.codditt} = " & ConvStrRpt(DittaCorrente)

            reportEngine = oMenu.ReportPEInit(oApp.Ditta, Me, "BSMGRCSM", "Reports1", " ", 0, nDestin, "BSMGRCSM.RPT", False, "Ricalcolo Scorta Minima (lista articoli)", False)
            ' No report engine means nothing to print, and Finally still resets the cursor.
            If reportEngine Is Nothing Then Exit Sub

            ' Passed to the report as P_AGGIORNA_ARTMAGA: "1" when the entity's bAggiornaARTMAGA
            ' is set, otherwise "0".
            If oCleRcsm.bAggiornaARTMAGA Then strStampaPrzCar = "1"

            ' reportEngine is a two-dimensional array with one column per report job; row 0 holds
            ' the job handle and row 2 its base selection formula.
            For nCount = LBound(reportEngine, 2) To UBound(reportEngine, 2)

                nRes = oMenu.PESetFormula(NTSCInt(CType(reportEngine, Array).GetValue(0, nCount)), "P_AGGIORNA_ARTMAGA", ConvStrRpt(strStampaPrzCar))

                'impostazione della selection formula
                nRes = oMenu.PESetSelectionFormula(NTSCInt(CType(reportEngine, Array).GetValue(0, nCount)), CrpeResolveFormula(Me, CStr(CType(reportEngine, Array).GetValue(2, nCount)), strFilt))
                ' The nRes result codes are not checked, so a failing job does not stop the later
                ' ones.
                nRes = oMenu.ReportPEVai(NTSCInt(CType(reportEngine, Array).GetValue(0, nCount)))

            Next
        Catch ex As Exception
            Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub
#End Region

End Class
