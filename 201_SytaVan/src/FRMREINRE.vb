''' <summary>
''' Shows a dialog where the user picks one of two choices, reported through strTipoDoc and
''' DialogResult. Init must run first: it stores the menu, application and call parameters, sets the
''' current company and builds the controls. The Load handler uses those to run the script hook,
''' apply the user's font setting to the whole control tree and apply control rules. Cancel closes
''' with Cancel, while either choice button sets strTipoDoc to "C" or "F" and closes with OK, so
''' callers should read strTipoDoc only after an OK result.
''' </summary>
Public Class FRMREINRE

    ' Proprietà
    Public oCallParams As CLE__CLDP
    Public oCleGsre As CLEREGSRE
    ''' <summary>
    ''' Only cmdButton_Click assigns this, so it stays empty when the user cancels.
    ''' </summary>
    Public strTipoDoc As String = ""

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' A company code passed in overrides the application's default, and an empty string counts
        ' as not given.
        If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta

        Me.InitializeComponent()

        ' Set after InitializeComponent, so the designed size becomes the smallest size the user
        ' can shrink the form to.
        Me.MinimumSize = Me.Size

        Return True
    End Function

    Public Overridable Sub InitEntity(ByVal cleGsre As CLEREGSRE)
        Try

            oCleGsre = cleGsre
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub InitControls()

        ' The script hook runs between the two InitControlsBeginEndInit calls. Because the
        ' exception is caught, the closing call still runs when the script throws.
        Me.InitControlsBeginEndInit(Me, False)
        Try
            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Me.InitControlsBeginEndInit(Me, True)

    End Sub


    Public Overridable Sub FRMREINRE_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The panel stays hidden while fonts and rules are applied, so it appears already
            ' restyled. If a step throws, the catch skips the line that shows it again, and the
            ' panel stays hidden.
            pnAll.Visible = False

            bTouchModeManual = True

            InitControls()

            ModificaMaschera()
            GctlSetRoules()

            pnAll.Visible = True
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Function ModificaMaschera() As Boolean
        Dim dFont As Decimal
        Dim strFont As String
        Try
            dFont = CLN__STD.NTSCDec(Me.oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "DimFont", "8,25", ".", "8,25"))
            strFont = Me.oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")
            ' The control tree is walked only when the size or face differs from Tahoma 8.25. For
            ' example, a stored size of 10 restyles the whole form.
            If dFont <> 8.25 Or strFont <> "Tahoma" Then
                ImpostaFont(Me, strFont, dFont)
            End If
            Return True
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function ImpostaFont(ByVal oControl As System.Windows.Forms.Control, ByVal strFontName As String, ByVal dFont As Decimal) As Boolean
        Dim i As Integer
        Dim dSize As Single
        Dim fontStyle As System.Drawing.FontStyle = Nothing
        Try

            ' Only one style is kept, checked in the order Bold, Italic, Strikeout, Underline, so
            ' a bold italic font becomes just Bold.
            fontStyle = FontStyle.Regular
            If oControl.Font.Bold Then
                fontStyle = FontStyle.Bold
            ElseIf oControl.Font.Italic Then
                fontStyle = FontStyle.Italic
            ElseIf oControl.Font.Strikeout Then
                fontStyle = FontStyle.Strikeout
            ElseIf oControl.Font.Underline Then
                fontStyle = FontStyle.Underline
            End If

            ' Only controls still at 8.25 take the configured size, and only the input and grid
            ' branches use it. A textbox at 12 keeps 12, and the Else branch keeps every control's
            ' own size.
            If oControl.Font.Size = 8.25 Then dSize = dFont Else dSize = oControl.Font.Size

            ' Full type names are compared, so subclasses of these controls fall into the Else
            ' branch.
            If oControl.GetType().ToString() = "SytaVan.NTSComboBox" Or _
                oControl.GetType().ToString() = "SytaVan.NTSTextBoxNum" Or _
                oControl.GetType().ToString() = "SytaVan.NTSTextBoxStr" Or _
                oControl.GetType().ToString() = "SytaVan.NTSTextBoxData" Or _
                oControl.GetType().ToString() = "SytaVan.NTSMemoBox" Then
                oControl.Font = New Font(strFontName, dSize, fontStyle)
            ElseIf oControl.GetType().ToString() = "SytaVan.NTSGrid" Then
                ' For a grid, the rows and column headers of its main view get the font, not the
                ' grid control itself.
                CType(CType(oControl, SytaVan.NTSGrid).MainView, SytaVan.NTSGridView).Appearance.Row.Font = New Font(strFontName, dSize, fontStyle)
                CType(CType(oControl, SytaVan.NTSGrid).MainView, SytaVan.NTSGridView).Appearance.HeaderPanel.Font = New Font(strFontName, dSize, fontStyle)
            Else
                oControl.Font = New Font(strFontName, oControl.Font.Size, fontStyle)
            End If
            For i = 0 To oControl.Controls.Count - 1
                ' Children get the original dFont, so each one decides its size from its own
                ' current font.
                ImpostaFont(oControl.Controls(i), strFontName, dFont)
            Next i
            Return True
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles cmdRicFisc.Click, cmdCorrispettivo.Click

        Try

            ' Any other sender, meaning cmdRicFisc, gives "F".
            If sender Is cmdCorrispettivo Then
                Me.strTipoDoc = "C"
            Else
                Me.strTipoDoc = "F"
            End If

            ' On a modal form this closes the dialog and returns OK from ShowDialog.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Dim strError As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
