''' <summary>
''' The tools menu of the customer card (098, on CLERECLIE) and of the point of sale (201, on
''' CLEREGSRE): one window of both, built in BNRECLIE; 201's FRMRESTRU.VB holds the point of
''' sale's own members. The designer holds the buttons of both, InitEntity shows the caller's.
''' </summary>
Partial Public Class FRMRESTRU
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Call parameters passed to Init. The first timer tick reads dPar1 as the window's top and
    ''' dPar2 as the horizontal centre.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    Public oCleClie As CLERECLIE
    ''' <summary>
    ''' Name of the button that closed the window, set by BUTTON_Click. The caller should read it
    ''' only when bOk is True, because closing through cmdEsci or the timer leaves it unchanged.
    ''' </summary>
    Public strPulsante As String
    Public bOk As Boolean = False
    ''' <summary>
    ''' Set once the cursor has entered pnAll. After that, the close rules in tmTime_Tick also bound
    ''' the cursor from above.
    ''' </summary>
    Public bEnter As Boolean = False
    ''' <summary>
    ''' Window size taken in Load before the fonts change or the window shrinks. ActivatedFirst
    ''' restores it on touch screens.
    ''' </summary>
    Public oSizeSTD As Size

    ''' <summary>
    ''' InitializeComponent runs here, so Init has to come before InitEntity and InitControls, which
    ''' both touch the designer's buttons. When Ditta is empty, the company comes from oApp.Ditta.
    ''' The function always returns True, because it has no error handling of its own.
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

        '*** InitializeComponent
        InitializeComponent()

        Return True

    End Function

    ''' <summary>
    ''' Must be called before the window loads, since FRMRESTRU_Load reads permissions and module
    ''' flags from oCleClie. Errors here are reported through GestError and not raised to the
    ''' caller.
    ''' </summary>
    Public Overridable Sub InitEntity(ByVal cleClie As CLERECLIE)
        Try
            'ribalta nella classe globale
            oCleClie = cleClie
            ' The customer card's buttons where its own window had them; the point of sale's hidden.
            For Each cmd As NTSButton In New NTSButton() {cmdCreaClie, cmdSelTerm, cmdSelDaLista, cmdEleva, cmdLottiAperti, cmdRettifica, cmdSalvaCondPart, cmdGiftCard, cmdGenNumComm, cmdCreaDest}
                cmd.Visible = False
            Next
            Me.cmdSintesi.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            Me.cmdSintesi.Location = New System.Drawing.Point(12, 81)
            Me.cmdSchedaCliente.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            Me.cmdSchedaCliente.Location = New System.Drawing.Point(88, 81)
            Me.cmdSchedaCliente.TabIndex = 613
            Me.cmdEsci.Location = New System.Drawing.Point(164, 147)
            Me.cmdEsci.TabIndex = 614
            ' Sets the 246-pixel width that tmTime_Tick later halves to centre the window on
            ' dPar2.
            Me.ClientSize = New System.Drawing.Size(246, 219)

        Catch Err As Exception
            Dim sMsgErr As String
            sMsgErr = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub InitControls()

        ' Paired with the call that passes True after the Try block. Both calls run whether or not
        ' an error was caught in between.
        InitControlsBeginEndInit(Me, False)

        Try


            ' Each caller's buttons take their images (the point of sale's window is opened with CLEREGSRE).
            ' A missing image file stops the remaining loads, and those buttons keep their
            ' designer images.
            If oCleGsre Is Nothing Then
                Try
                    cmdStorico.Image = Image.FromFile(oApp.ChildImageDir & "\RETAIL_storico.gif")
                    cmdMovPunti.Image = Image.FromFile(oApp.ChildImageDir & "\RETAIL_traspunti_piccola.gif")
                    cmdPremi.Image = Image.FromFile(oApp.ChildImageDir & "\RETAIL_conspremi_piccola.gif")
                    cmdSintesi.Image = Image.FromFile(oApp.ChildImageDir & "\RETAIL_sintesi.gif")
                    cmdClie.Image = Image.FromFile(oApp.ChildImageDir & "\RETAIL_eleva.gif")
                    cmdCalcolaCodFisc.Image = Image.FromFile(oApp.ChildImageDir & "\RETAIL_lottiaperti.gif")
                Catch Err As Exception
                End Try
            Else
                Try
                    cmdLottiAperti.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\RETAIL_lottiaperti.gif")
                    cmdSelTerm.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\RETAIL_importariga.gif")
                    cmdSelDaLista.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\RETAIL_importariga.gif")
                    cmdSintesi.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\RETAIL_sintesi.gif")
                    cmdRettifica.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\RETAIL_modifica.gif")
                    cmdGenNumComm.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\RETAIL_generacommeca.gif")
                    cmdSalvaCondPart.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\recinsert.gif")
                Catch ex As Exception
                End Try
            End If


            ' Runs after the images are assigned, so anything it sets on the buttons is not
            ' overwritten by them.
            NTSScriptExec("InitControls", Me, Nothing)

        Catch Err As Exception
            Dim sMsgErr As String
            sMsgErr = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)

    End Sub

    Public Overridable Sub FRMRESTRU_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim dttAppo As New DataTable
        ' The point of sale's window loads its own way (201's FRMRESTRU.VB).
        If oCleGsre IsNot Nothing Then FRMRESTRU_LoadGsre(sender, e) : Return
        Try

            ' The panel stays hidden until the first timer tick has placed the window. That tick
            ' uses pnAll.Visible to tell placement apart from later tracking.
            pnAll.Visible = False

            ' Set before InitControls and the font changes that follow.
            bTouchModeManual = True

            oSizeSTD = Me.Size

            InitControls()
            ModificaMaschera()

            'Leggo la personalizzazione per vedere se si deve o meno visualizzare il tasto della stata e sintesi
            If oCleClie.LeggiPers("RetailAccessoSintesi", dttAppo) Then
                If dttAppo.Rows.Count > 0 Then
                    If CLN__STD.NTSCInt(dttAppo.Rows(0).Item("val")) = 0 Then
                        cmdSintesi.Enabled = False
                    End If
                End If
            End If

            'Se siamo in disconnesso non possiamo modificare l'anagrafica completa del cliente
            If oApp.bGPVDisconnesso Then
                cmdClie.Enabled = False
            Else
                'Leggo la personalizzazione per vedere se si deve o meno abilitare il pulsante di anagrafica completa
                If oCleClie.LeggiPers("RetailAnagraficaCompleta", dttAppo) Then
                    If dttAppo.Rows.Count > 0 Then
                        If CLN__STD.NTSCInt(dttAppo.Rows(0).Item("val")) = 0 Then
                            cmdClie.Enabled = False
                        End If
                    End If
                End If
            End If

            'Se il cliente è generico non abilito l'accesso alla sintesi
            If oCleClie.bClieGenerico Then
                cmdSintesi.Enabled = False
            End If

            'Se il modulo GPE non è attivo disabilito tutte le funzionalità di premi, catalogo premi e punti.
            If Not oCleClie.bModuloGpe Then
                cmdMovPunti.Enabled = False
                cmdPremi.Enabled = False
                cmdStorico.Enabled = False
                cmdMovPunti.Visible = False
                cmdPremi.Visible = False
                cmdStorico.Visible = False

                cmdSintesi.Top -= 72
                cmdSchedaCliente.Top -= 72

                cmdClie.Top -= 72
                cmdDestDiv.Top -= 72
                cmdCalcolaCodFisc.Top -= 72
                cmdEsci.Top -= 72

                Me.Height -= 72
            End If

            ' Taken after the possible 72-pixel shrink, so the reduced window cannot be dragged
            ' smaller than its current layout.
            Me.MinimumSize = Me.Size

            GctlSetRoules()

            'Se non sono in BIS nascondo il tasto indietro
            If Not CLN__STD.IsBis() Then
                ' Outside BIS the window closes by itself through the timer, so the back button is
                ' only needed in BIS.
                cmdEsci.Visible = False
            End If
        Catch Err As Exception
            Dim sMsgErr As String
            sMsgErr = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub FRMRESTRU_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Try

            ' On touch screens with a keyboard panel, the window returns to its pre-shrink size
            ' plus 20 pixels, hides the keyboard and drops its border.
            If oApp.bTouchScreen And Not Me.Controls.Item("pnKeyb") Is Nothing Then

                Me.Size = oSizeSTD
                Me.Height += 20 ' rischio per bottoni con didascalia
                Me.Controls.Item("pnKeyb").Visible = False
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None

            End If

            ' Outside BIS the timer keeps polling the cursor. In BIS a single direct tick only
            ' places and shows the window, so it stays open until a button is pressed.
            If Not CLN__STD.IsBis Then
                tmTime.Start()
            Else
                Call tmTime_Tick(tmTime, Nothing)
            End If

        Catch Err As Exception
            Dim sMsgErr As String
            sMsgErr = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Function ModificaMaschera() As Boolean
        Dim Dimensione As Decimal
        Dim Carattere As String

        Try

            ' Both settings fall back to 8.25 and Tahoma, and the font walk runs only when either
            ' one differs. For example, DimFont 10 with Tahoma still triggers it.
            Dimensione = CLN__STD.NTSCDec(oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "DimFont", "8,25", ".", "8,25"))
            Carattere = oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")

            ' On error the function falls through the catch and returns False.
            If Not Dimensione = 8.25 Or Not Carattere = "Tahoma" Then ImpostaFont(Me, Carattere, Dimensione)

            Return True

        Catch Err As Exception
            Dim sMsgErr As String
            sMsgErr = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' The style keeps only the first flag found, in the order bold, italic, strikeout, underline,
    ''' so a bold italic font comes back bold only. The size changes only for controls still at
    ''' 8.25.
    ''' </summary>
    Public Overridable Function ImpostaFont(ByVal oControl As System.Windows.Forms.Control, ByVal strFontName As String, ByVal dFont As Decimal) As Boolean
        Dim iCnt As Integer
        Dim FontStyle1 As New System.Drawing.FontStyle
        Dim sizeFont As Single

        Try
            FontStyle1 = FontStyle.Regular
            If oControl.Font.Bold Then
                FontStyle1 = FontStyle.Bold
            ElseIf oControl.Font.Italic Then
                FontStyle1 = FontStyle.Italic
            ElseIf oControl.Font.Strikeout Then
                FontStyle1 = FontStyle.Strikeout
            ElseIf oControl.Font.Underline Then
                FontStyle1 = FontStyle.Underline
            End If


            If oControl.Font.Size = 8.25 Then
                sizeFont = dFont
            Else
                sizeFont = oControl.Font.Size
            End If

            ' Only the editor types and grids take the new size. For example, with Arial and 10, a
            ' bold NTSTextBoxStr at 8.25 becomes Arial 10 bold, while a label at 8.25 becomes
            ' Arial 8.25.
            If oControl.GetType.ToString = "SytaVan.NTSComboBox" Or _
                oControl.GetType.ToString = "SytaVan.NTSTextBoxNum" Or _
                oControl.GetType.ToString = "SytaVan.NTSTextBoxStr" Or _
                oControl.GetType.ToString = "SytaVan.NTSTextBoxData" Or _
                oControl.GetType.ToString = "SytaVan.NTSMemoBox" Then

                oControl.Font = New System.Drawing.Font(strFontName, sizeFont, FontStyle1)

            ElseIf oControl.GetType.ToString = "SytaVan.NTSGrid" Then

                ' The grid's fonts live in its main view, so both the row font and the header font
                ' are set there instead of on the control.
                CType(DirectCast(oControl, NTSGrid).MainView, NTSGridView).Appearance.Row.Font = New System.Drawing.Font(strFontName, sizeFont, FontStyle1)
                CType(DirectCast(oControl, NTSGrid).MainView, NTSGridView).Appearance.HeaderPanel.Font = New System.Drawing.Font(strFontName, sizeFont, FontStyle1)
            Else
                oControl.Font = New System.Drawing.Font(strFontName, oControl.Font.Size, FontStyle1)
            End If

            ' Recurses into every child control, so the whole window is restyled from the single
            ' call in ModificaMaschera.
            For iCnt = 0 To oControl.Controls.Count - 1
                Call ImpostaFont(oControl.Controls.Item(iCnt), strFontName, dFont)
            Next

            ImpostaFont = True

        Catch Err As Exception
            Dim sMsgErr As String
            sMsgErr = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Function

    Public Overridable Sub BUTTON_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSintesi.Click, cmdStorico.Click, cmdMovPunti.Click, cmdPremi.Click, cmdClie.Click, cmdDestDiv.Click, cmdCalcolaCodFisc.Click, cmdSchedaCliente.Click, _
            cmdCreaClie.Click, cmdSelTerm.Click, cmdSelDaLista.Click, cmdEleva.Click, cmdLottiAperti.Click, cmdRettifica.Click, cmdSalvaCondPart.Click, cmdGiftCard.Click, cmdGenNumComm.Click, cmdCreaDest.Click
        Try
            ' Every caller button shares this handler. The button's Name is what the caller gets
            ' back, so renaming a button in the designer changes the value the caller sees.
            strPulsante = DirectCast(sender, NTSButton).Name
            bOk = True

            Me.Close()
        Catch Err As Exception
            Dim sMsgErr As String
            sMsgErr = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tmTime_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmTime.Tick
        ' The point of sale's window closes by its own bounds (201's FRMRESTRU.VB).
        If oCleGsre IsNot Nothing Then tmTime_TickGsre(sender, e) : Return
        Try

            If Not pnAll.Visible Then
                ' Centres the window horizontally on dPar2 with its top at dPar1. For example,
                ' with dPar2 = 500 and a width of 246, X is 500 - 123 = 377.
                Me.Location = New Point(CLN__STD.NTSCInt(CDbl(oCallParams.dPar2) - (Me.Width / 2)), CLN__STD.NTSCInt(oCallParams.dPar1))

                pnAll.Visible = True
                Me.Opacity = 100

            Else

                Dim posBase As Point

                posBase = Me.PointToScreen(New Point(0, 0))
                'le coordinate si riferiscono ad una finestra con l'intestazione nascosta
                'e bordi piatti. La finestra che usiamo ha l'intestazione invisibile
                'ma ha un bordo 3d, quindi dovremo sopperire con dello spazio vuoto
                'per raggiungere lo stesso effetto a video.
                If Not bEnter And Windows.Forms.Cursor.Position.Y < posBase.Y And (Windows.Forms.Cursor.Position.X < posBase.X + 55 Or Windows.Forms.Cursor.Position.X > posBase.X + Me.Width - 55) Then
                    'Con i watermarks la maschera si apre quasi intera: permetto la chiusura solo
                    'quando il mouse si e' avvicinato alle pareti.
                    Me.Close()
                End If

                ' The window stays open while the cursor is within 20 pixels of the window on
                ' every side. Before bEnter, the top bound is 0 instead, so any height above the
                ' window passes. With X = 377 and width 246, the allowed X range is 357 to 643.
                If posBase.X - 20 <= Windows.Forms.Cursor.Position.X And posBase.X + Me.Width + 20 >= Windows.Forms.Cursor.Position.X And CLN__STD.NTSCInt(IIf(bEnter, posBase.Y - 20, 0)) <= Windows.Forms.Cursor.Position.Y And posBase.Y + Me.Height + 20 >= Windows.Forms.Cursor.Position.Y Then
                    'OK
                Else
                    Me.Close()
                End If

            End If

        Catch Err As Exception
            Dim sMsgErr As String
            sMsgErr = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub pnAll_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnAll.MouseEnter
        Try
            ' Once set, this is never cleared, so the tighter bounds in tmTime_Tick apply for the
            ' rest of the window's life.
            bEnter = True

        Catch Err As Exception
            Dim sMsgErr As String
            sMsgErr = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


    Public Overridable Sub cmdEsci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
        Try
            ' Closes with bOk still False, so the caller sees no selection.
            Me.Close()
        Catch Err As Exception
            Dim sMsgErr As String
            sMsgErr = CLN__STD.GestError(Err, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Private Sub FRMRESTRU_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Covers the images of both callers' buttons, including those loaded in InitControls.
        ' Buttons without an image are skipped.
        For Each oImg As Image In New Image() {cmdStorico.Image, cmdMovPunti.Image, cmdPremi.Image, cmdSintesi.Image, cmdClie.Image, cmdCalcolaCodFisc.Image, cmdLottiAperti.Image, cmdSelTerm.Image, cmdSelDaLista.Image, cmdRettifica.Image, cmdGenNumComm.Image, cmdSalvaCondPart.Image, cmdEleva.Image, cmdCreaClie.Image}
            If oImg IsNot Nothing Then oImg.Dispose()
        Next
    End Sub
End Class
