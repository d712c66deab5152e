' Maintains one customer record in a child form, with the data held in the dsClie dataset, bound
' through dcClie, and managed by the oCleClie entity. On first activation the form reads the
' company data, then reads the call parameters once to open either a new record or an existing
' one. After that the toolbar drives the same Apri / Salva / Ripristina cycle, and SetStato hides
' or shows the panels to match. When the form closes it saves unless bNoModifica is set; after it
' has closed, the binding and the dataset are disposed. The Strumenti button opens a modal menu
' that returns a method name, and that method is then called on this form by reflection. Several
' actions also launch other programs through oMenu.RunChild.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports System.Threading.Thread
Imports System.Reflection

Imports NTSProvider
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__BASE


Partial Public Class FRMRECLIE
    Inherits SytaVan.FRM__CHIL

#Region " Da sovrascrivere nei programmi figli"

    ''' <summary>
    ''' Questa routine accade sul primo ACTIVATEDFIRST della maschera
    ''' (sostituzione dell'evento nei programmi figli)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Overridable Sub FRMRECLIE_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst

        Dim dt As New DataTable 'DataTable aggiuntivo nel caso servisse

        Try

            ' If the company data cannot be read, the form closes at once and no record is opened.
            If Not LeggiDatiDitta() Then
                ' Mio decadimento
                Close()
                Exit Sub
            End If

            ' A parameter that starts with "NUOV;" opens a blank record. Otherwise the text from
            ' the 8th character onward is taken as a number. For example, "APRI;C;1234" gives
            ' 1234, and any nonzero value opens an existing record with Apri(False).
            If Not oCallParams Is Nothing Then

                ' Mio assegnazione
                If Strings.Left(CType(oCallParams, CLE__CLDP).strParam, 5) = "NUOV;" Then
                    If Not Apri(True) Then
                        Exit Sub
                    End If
                ElseIf NTSCInt(Mid(CType(oCallParams, CLE__CLDP).strParam, 8)) <> 0 Then
                    Apri(False)
                End If

            End If

            ' The parameters are cleared so that they are used only on this first activation.
            oCallParams = Nothing

        Catch ex As Exception

            Dim sKey As String
            ' Every handler in this form sends exceptions to GestError together with the
            ' application's error info and log file, so nothing propagates to the caller.
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Questa routine accade in chiusura
    ''' (sostituzione dell'evento nei programmi figli)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Overridable Sub FRMRECLIE_FormClosing(ByVal sender As Object, _
                                              ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                              Handles Me.FormClosing

        Try

            ' When bNoModifica is False, a failed Salva sets e.Cancel, and the form stays open
            ' with its data intact.
            If Not bNoModifica Then

                If Not Salva() Then
                    e.Cancel = True
                    Exit Sub
                End If

            End If

        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    ''' <summary>
    ''' Questa routine accade dopo la chiusura
    ''' (sostituzione dell'evento nei programmi figli)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Overridable Sub FRMRECLIE_FormClosed(ByVal sender As Object, _
                                                 ByVal e As System.Windows.Forms.FormClosedEventArgs) _
                                                 Handles Me.FormClosed
        ' Runs after the form has closed. Any error during disposal is swallowed so that closing
        ' always completes.
        Try

            dcClie.Dispose()
            dsClie.Dispose()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Evento che gestisce il ModificaMaschera (che va sovrascritto nei programmi figli)
    ''' </summary>
    ''' <returns>True se a buon fine, altrimenti False</returns>
    ''' <remarks></remarks>
    Public Overridable Function ModificaMaschera() As Boolean
        Try
            '  Modifica dimensione Font ed eventuale cambiamento tipo di Font nei campi della Maschera
            Dim dtFont As Decimal
            Dim strFont As String
            With oMenu
                ' The size is read with "8,25" as its default and the font name with "Tahoma" as
                ' its default. The controls are only walked when either setting differs from those
                ' defaults.
                dtFont = NTSCDec(.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "DimFont", "8,25", ".", "8,25"))
                strFont = .GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")
            End With

            If dtFont <> 8.25 Or strFont <> "Tahoma" Then ImpostaFont(Me, strFont, dtFont)

            Return True

        Catch ex As Exception
            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Applies the font to oControl and then recurses into all of its children. If an exception
    ''' occurs, the function ends without reaching Return, so the Boolean result is False.
    ''' </summary>
    Public Overridable Function ImpostaFont(ByVal oControl As Control, ByVal strFontName As String, ByVal dFont As Decimal) As Boolean

        Dim i As Integer

        Try

            Dim dFontSize As Single
            Dim nStileFont As Drawing.FontStyle = Drawing.FontStyle.Regular

            ' Only one style is kept, picked in the order Bold, Italic, Strikeout, Underline. A
            ' bold italic control therefore comes out Bold only.
            If oControl.Font.Bold Then
                nStileFont = Drawing.FontStyle.Bold
            Else
                If oControl.Font.Italic Then
                    nStileFont = Drawing.FontStyle.Italic
                Else
                    If oControl.Font.Strikeout Then
                        nStileFont = Drawing.FontStyle.Strikeout
                    Else
                        If oControl.Font.Underline Then
                            nStileFont = Drawing.FontStyle.Underline
                        End If
                    End If
                End If
            End If

            ' Only controls still at the default 8.25 take the new size. For example, with dFont
            ' 10 an 8.25 control becomes 10, while a 12 control stays 12.
            If oControl.Font.Size = 8.25 Then
                dFontSize = dFont
            Else
                dFontSize = oControl.Font.Size
            End If

            ' Controls are matched by the full name of their runtime type. The listed input
            ' controls get the new name, size and style.
            If oControl.GetType.ToString = "SytaVan.NTSComboBox" _
            Or oControl.GetType.ToString = "SytaVan.NTSTextBoxNum" _
            Or oControl.GetType.ToString = "SytaVan.NTSTextBoxStr" _
            Or oControl.GetType.ToString = "SytaVan.NTSTextBoxData" _
            Or oControl.GetType.ToString = "SytaVan.NTSMemoBox" Then

                oControl.Font = New System.Drawing.Font(strFontName, dFontSize, nStileFont)

            ElseIf oControl.GetType.ToString = "SytaVan.NTSGrid" Then

                ' For grids, the font goes on the row and header appearance of the main view
                ' rather than on the control's own Font.
                CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.Row.Font = New System.Drawing.Font(strFontName, dFontSize, nStileFont)
                CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.HeaderPanel.Font = New System.Drawing.Font(strFontName, dFontSize, nStileFont)

            Else

                ' All other controls keep their current size and only change font name and style.
                oControl.Font = New System.Drawing.Font(strFontName, oControl.Font.Size, nStileFont)

            End If

            ' Children receive the original dFont rather than dFontSize, so each child makes its
            ' own 8.25 check.
            For i = 0 To oControl.Controls.Count - 1
                ImpostaFont(oControl.Controls(i), strFontName, dFont)
            Next

            Return True

        Catch ex As Exception
            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

#End Region

#Region " Gestione finestra"

    ''' <summary>
    ''' Evento che gestisce la base della funzione keypreview (da sovrascrivere nei programmi figli)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Overridable Sub FRMRECLIE_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            ' F5 runs the same zoom as the Zoom button. Marking the key as handled stops it from
            ' being processed any further.
            If e.KeyCode = Keys.F5 Then
                ' il tasto F5 chiama Zoom
                cmdZoom_Click(Me, Nothing)
                e.Handled = True
            End If


        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub SetStato(ByVal nStato As Integer)

        Try
            ' NOTINIT is the state with no record loaded: both panels and every toolbar action
            ' except New, Open and Exit are hidden. In any other state, cmdCreaTessera and
            ' cmdPromozioni are only touched when oCleClie.bModuloGpe is set; otherwise they keep
            ' whatever state they had.
            If nStato = CLEAPPSTA.NOTINIT Then
                pnTop.Visible = False
                pnMain.Visible = False
                cmdStrumenti.Visible = False
                cmdPromozioni.Visible = False
                cmdCreaTessera.Visible = False
                cmdSalva.Visible = False
                cmdRipristina.Visible = False
                cmdZoom.Visible = False
            Else
                GctlSetVisEnab(pnTop, True)
                GctlSetVisEnab(pnMain, True)
                GctlSetVisEnab(cmdStrumenti, True)
                GctlSetVisEnab(cmdSalva, True)
                GctlSetVisEnab(cmdRipristina, True)
                GctlSetVisEnab(cmdZoom, True)
                If oCleClie.bModuloGpe Then
                    GctlSetVisEnab(cmdCreaTessera, True)
                    GctlSetVisEnab(cmdCreaTessera, False)
                    GctlSetVisEnab(cmdPromozioni, True)
                    GctlSetVisEnab(cmdPromozioni, False)
                End If
            End If

        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

#Region " viifica gestione visual di note conto"


    ''' <summary>
    ''' Returns True without showing anything in three cases: for a new record, when
    ''' strVis_Note_Conto is "N", or when the note is blank. Otherwise it shows the trimmed note in
    ''' a large box whose title includes the account code.
    ''' </summary>
    Public Overridable Function VisualizzaNoteconto() As Boolean
        Try

            If oCleClie.bNew Then Return True

            If strVis_Note_Conto = "N" Then
                Return True
            End If

            If edAn_note2.Text.Trim = "" Then Return True

            NTSBigBox(edAn_note2.Text.Trim, oApp.Tr(Me, 128686404046250000, "Note conto |" & edAn_conto.Text & "|"), 0, True, True, False)

            Return True

        Catch ex As Exception
            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

#End Region

#End Region

#Region " Toolbar"

    Public Overridable Sub cmdNuovo_Click(ByVal sender As System.Object, _
                                       ByVal e As System.EventArgs) Handles cmdNuovo.Click

        Try

            ' A visible top panel means a record is loaded. That record is saved first if saving
            ' is available, and the whole action stops if the save fails.
            If pnTop.Visible = True Then

                ' Salvo il corrente 
                If cmdSalva.Enabled And cmdSalva.Visible Then
                    If Not Salva() Then
                        Exit Sub
                    End If
                End If

                'il decadimento serve per evitare messaggio su salda
                cmdRipristina_Click(Me, Nothing)

            End If

            If Not Apri(True) Then
                Exit Sub
            End If

        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub cmdRipristina_Click(ByVal sender As System.Object, _
                                         ByVal e As System.EventArgs) Handles cmdRipristina.Click

        Dim sKey As String
        Dim ua As System.Windows.Forms.DialogResult

        Try

            ' With no pending changes, the entity is reset straight away without asking.
            If Not oCleClie.bHasChanges Then
                oCleClie.Ripristina()
                SetStato(CLEAPPSTA.NOTINIT)
                Exit Sub
            End If

            ' Only a Nothing sender skips the question, and that case is treated as Yes. Any other
            ' result apart from Yes or No leaves the record as it is.
            If Not sender Is Nothing Then
                ua = oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128271029890194656, _
                                                         "Ripristinare le modifiche apportate?"))
            Else
                ua = System.Windows.Forms.DialogResult.Yes
            End If

            Select Case ua

                Case System.Windows.Forms.DialogResult.No

                    Exit Sub

                Case System.Windows.Forms.DialogResult.Yes

                    oCleClie.Ripristina()

                    SetStato(CLEAPPSTA.NOTINIT)

            End Select

            Exit Sub
        Catch ex As Exception

            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try
    End Sub

    Public Overridable Sub cmdApri_Click(ByVal sender As System.Object, _
                                           ByVal e As System.EventArgs) Handles cmdApri.Click


        Try
            If pnTop.Visible = True Then

                ' Salvo il corrente 
                If cmdSalva.Enabled And cmdSalva.Visible Then
                    If Not Salva() Then
                        Exit Sub
                    End If
                End If

                'il decadimento serve per evitare messaggio su salda
                cmdRipristina_Click(Me, Nothing)

            End If

            ' Apri(False) opens an existing record, in contrast to Apri(True) used by New.
            If Not Apri(False) Then
                Exit Sub
            End If


        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdSalva_Click(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) Handles cmdSalva.Click

        Try
            ' After a successful save, the unbound columns are reloaded from the row that dcClie
            ' currently points to.
            If Salva() Then
                CaricaColonneUnbound(DirectCast(dcClie.Current, DataRowView).Row)
            End If

        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdZoom_Click(ByVal sender As System.Object, _
                          ByVal e As System.EventArgs) Handles cmdZoom.Click
        Dim strValRet As String = ""
        Dim nCounter As Integer = 0
        Dim oParZoom As New CLE__PATB
        Dim dsFineS As New System.Data.DataSet
        Dim oControl As Control
        Try

            ' Zoom only runs when a control that can be zoomed has focus.
            oControl = NTSFindControlForZoom()

            If oControl Is Nothing Then Exit Sub

            ' From the city or postal code field, the zoom searches on the municipality code. The
            ' field is only written back when the value changed. Focus still returns to oControl
            ' at the end.
            If edAn_citta.ContainsFocus Or edAn_cap.ContainsFocus Then
                NTSZOOM.strIn = NTSCStr(edAn_codcomu.Text)
                NTSZOOM.ZoomStrIn("ZOOMCOMUNI", DittaCorrente, oParZoom)
                If NTSZOOM.strIn <> edAn_codcomu.Text Then edAn_codcomu.Text = NTSZOOM.strIn
                edAn_codcomu.Focus()
            ElseIf edAn_destin.ContainsFocus Then
                ' The zoom receives a separate copy of the DESTDIV rows in its own dataset.
                ' AcceptChanges marks the copied rows as unchanged, and edits made to the copy do
                ' not reach dsClie.
                dsFineS.Tables.Add(dsClie.Tables("DESTDIV").Clone)
                dsFineS.Tables(0).TableName = "DESTDIV"
                For nCounter = 0 To dsClie.Tables("DESTDIV").Rows.Count - 1
                    dsFineS.Tables(0).ImportRow(dsClie.Tables("DESTDIV").Rows(nCounter))
                Next
                dsFineS.Tables(0).AcceptChanges()

                NTSZOOM.strIn = edAn_destin.Text

                oParZoom.lContoCF = 1
                oParZoom.oParam = dsFineS

                NTSZOOM.ZoomStrIn("ZOOMDESTDIV", DittaCorrente, oParZoom)
                If NTSZOOM.strIn <> edAn_destin.Text Then edAn_destin.Text = NTSZOOM.strIn
            Else
                ' Any other control uses the standard zoom of the base form.
                NTSCallStandardZoom()
            End If
            oControl.Focus()

        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub

#Region "pulsanti vecchia gestione"

    ''' <summary>
    ''' This handler has no Handles clause. It launches the same program as the parameterless
    ''' cmdPremi, which the tools menu calls.
    ''' </summary>
    Public Overridable Sub cmdPremi_Click(ByVal sender As System.Object, _
          ByVal e As System.EventArgs)
        Try
            AvviaProgrammaPunti("BNRERITP")

        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdMovPunti_Click(ByVal sender As System.Object, _
         ByVal e As System.EventArgs)
        Try
            AvviaProgrammaPunti("BNRETRAP")

        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdStorico_Click(ByVal sender As System.Object, _
          ByVal e As System.EventArgs)
        Try
            AvviaProgrammaPunti("BNRESTOP")

        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdCreaTessera_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles cmdCreaTessera.Click

        Dim oChiamaParams As New CLE__CLDP


        Try

            ' The account is read from the first ANAGRA row. If that table is empty, the access
            ' throws and the error goes to GestError.
            oChiamaParams.dPar1 = NTSCInt(dsClie.Tables("ANAGRA").Rows(0)("an_conto"))

            oMenu.RunChild("SytaVan", "FRMREGTES", "", DittaCorrente, "", "BNREGTES", oChiamaParams, "", True, True)

        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Sub

    Public Overridable Sub cmdPromozioni_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles cmdPromozioni.Click


        ' The form is created before the Try block, so the Finally clause disposes it even when
        ' Init fails and the handler returns early.
        Dim oFrm As FRMRESPRO = NTSNewFormModal("FRMRESPRO")
        Dim oChiamaParams As New CLE__CLDP

        Try

            oChiamaParams.dPar1 = NTSCInt(dsClie.Tables("ANAGRA").Rows(0)("an_conto"))

            If Not oFrm.Init(oMenu, oChiamaParams, DittaCorrente, Nothing) Then Return

            oFrm.InitEntity(oCleClie)
            oFrm.ShowDialog()

        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        Finally
            If Not oFrm Is Nothing Then oFrm.Dispose()
            oFrm = Nothing
        End Try

    End Sub

#End Region


#End Region

#Region " Ridimensionamneto Testo Note"

    Public Overridable Sub edAn_note2_Enter(ByVal sender As Object, _
                                    ByVal e As System.EventArgs) Handles edAn_note2.Enter
        Try
            ' Enter-as-Tab is switched off while the notes field has focus, and the Leave handler
            ' switches it back on. The two calls must stay paired.
            NTSDisableEnterComeTab()

        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub edAn_note2_Leave(ByVal sender As Object, _
                                  ByVal e As System.EventArgs) Handles edAn_note2.Leave
        Try
            NTSEnableEnterComeTab()

        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

#Region " Click Controls"

    ' Also when the surname or the name of a private customer is left (its company name is disabled): the name follows them.
    Public Overridable Sub opAn_privatoS_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opAn_privatoS.CheckedChanged, edAn_cognome.Validated, edAn_nome.Validated
        Dim strNuovoN_Rag As String
        Try

            ' Company name editing is disabled for private customers, and the name is rebuilt from
            ' surname plus a space plus first name. For example, surname "X" and name "Y" give "X
            ' Y". When both are blank, the existing company name is kept. When the box is
            ' unchecked, only editing is re-enabled.
            edAn_descr1.Enabled = Not opAn_privatoS.Checked

            If opAn_privatoS.Checked Then

                strNuovoN_Rag = edAn_cognome.Text + " " + edAn_nome.Text

                If strNuovoN_Rag.Trim <> "" Then
                    edAn_descr1.NTSTextDB = strNuovoN_Rag
                End If
            End If

        Catch ex As Exception
            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
        Try
            ' Close raises FormClosing, so leaving through this button also saves pending changes
            ' unless bNoModifica is set.
            Me.Close()

        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' =====================================================================<BR></BR>
    ''' RICERCA MENU " cmdStrumenti " <BR></BR>
    ''' =====================================================================<BR></BR>
    ''' Evento che gestisce la ricerca dinamiche di menu partendo da "cmdStrumenti" <BR></BR>
    ''' =====================================================================<BR></BR>
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Overridable Sub cmdStrumenti_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                    Handles cmdStrumenti.MouseEnter, cmdStrumenti.Click

        Dim oFRMRESTRU As FRMRESTRU = Nothing

        ' The menu form is created outside the Try block, and the Finally clause disposes it on
        ' every path.
        oFRMRESTRU = NTSNewFormModal("FRMRESTRU")

        Dim oChiamaParams As New CLE__CLDP
        Dim ptStrumenti As Point

        Try

            ' This runs on both MouseEnter and Click, and it blocks the UI thread for 50 ms.
            ' Because And binds tighter than Or, the menu opens when the cursor is still inside
            ' the button bounds (edges included) or when IsBis() is True.
            System.Threading.Thread.Sleep(50)

            ' Dopo 50 millisecondi verifichiamo che il mouse sia ancora sul pulsante.
            ptStrumenti = cmdStrumenti.PointToScreen(New Point(0, 0))
            If ptStrumenti.X <= Cursor.Position.X _
            And ptStrumenti.X + cmdStrumenti.Width >= Cursor.Position.X _
            And ptStrumenti.Y <= Cursor.Position.Y _
            And ptStrumenti.Y + cmdStrumenti.Height >= Cursor.Position.Y _
            Or IsBis() Then

                ' The menu is placed one pixel below the button's bottom edge and centred
                ' horizontally. For example, a button at screen (100, 200) sized 80x24 gives dPar1
                ' = 225 and dPar2 = 140.
                oChiamaParams.dPar1 = cmdStrumenti.PointToScreen(New Point(0, 0)).Y + cmdStrumenti.Height + 1
                oChiamaParams.dPar2 = cmdStrumenti.PointToScreen(New Point(0, 0)).X + NTSCInt(cmdStrumenti.Width / 2)

                If Not oFRMRESTRU.Init(oMenu, oChiamaParams, DittaCorrente, Nothing) Then Exit Sub

                oFRMRESTRU.InitEntity(oCleClie)

                oFRMRESTRU.ShowDialog()

                If oFRMRESTRU.bOk Then

                    Dim oMtInfo As MethodInfo
                    ' The chosen button name is looked up as a public method of this form and
                    ' called with no arguments. That only works for parameterless methods such as
                    ' cmdPremi, and a name with no match does nothing.
                    oMtInfo = Me.GetType.GetMethod(oFRMRESTRU.strPulsante)
                    If Not oMtInfo Is Nothing Then
                        oMtInfo.Invoke(Me, New Object() {})
                    End If

                End If

            End If

        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not oFRMRESTRU Is Nothing Then oFRMRESTRU.Dispose()
            oFRMRESTRU = Nothing
        End Try

    End Sub

#End Region

#Region " MENU Strumenti"

#Region " Punti"

    ''' <summary>
    ''' These parameterless versions are the ones the tools menu reaches by name through reflection.
    ''' </summary>
    Public Overridable Sub cmdPremi()
        Try
            AvviaProgrammaPunti("BNRERITP")

        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdMovPunti()
        Try
            AvviaProgrammaPunti("BNRETRAP")

        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdStorico()
        Try
            AvviaProgrammaPunti("BNRESTOP")

        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

    Public Overridable Sub cmdSintesi()

        Dim oChiamaParams As New CLE__CLDP
        Dim oByDataCl As New CLE__DCST

        Try
            With oByDataCl
                ' The account comes from the account field. The year and date are fixed to today,
                ' and the date is formatted as a short date string in the current culture.
                .lConto = NTSCInt(edAn_conto.Text)

                ' Fissiamo alla data odierna la messa in lavorazione dello Scadenzario
                .nEscomp = Now.Year()
                .strData = Date.Now.ToShortDateString
                .bVisForm = True
                .bControllaFido = True
                .bControllaInsoluti = True
                .bStatPagamenti = True
            End With
            oChiamaParams.ctlPar1 = oByDataCl
            oChiamaParams.Ditta = DittaCorrente

            ' The caller's program name is passed along with the parameters, and the flags switch
            ' on the form and the three checks.
            oChiamaParams.strNomProg = "BNRECLIE"
            oMenu.RunChild("SytaVan", "FRMCGDCST", "", DittaCorrente, "", "BNCGDCST", oChiamaParams, "", True, True)

        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdClie()

        Dim strCliessenza As String = ""

        Try

            ' A new record that has never been saved has no account yet, so nothing is opened.
            If oCleClie.bNew Then Exit Sub

            ' Builds a parameter such as "APRI;C;1234" for FRM__CLIE. That is the same layout that
            ' this form's ActivatedFirst reads from the 8th character onward.
            strCliessenza = "APRI;" & "C" & ";" & edAn_conto.Text

            oMenu.RunChild("SytaVan", "FRM__CLIE", "", DittaCorrente, "", "BN__CLIE", Nothing, strCliessenza, False, True)

            ' Closing runs the save in FormClosing. If that save fails, the close is cancelled and
            ' this form stays open alongside the new one.
            Me.Close()

        Catch ex As Exception

            Dim sKey As String
            sKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub


#End Region

End Class
