' A small popup child form that places itself on screen from the caller's coordinates and closes
' itself as soon as the mouse cursor moves away from it. Init stores the menu, application, call
' parameters and company, and builds the controls. Load hides the main panel and runs the control
' setup. The first activation starts the timer. On its first tick the timer moves the form into
' place and shows the panel; on later ticks it checks the cursor, using bEnter, which is set once
' the cursor has entered the panel. A button click records the button's name and bOk for the
' caller to read after the form closes.
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns

Public Class FRMREMNOM
	Inherits FRM__CHIL

	''' <summary>
	''' The first tick reads dPar1 as the screen Y of the form's top edge and dPar2 as the X of its
	''' horizontal centre.
	''' </summary>
	Public oCallParams As CLE__CLDP

	Public oCleGsre As CLEREGSRE
	Public strPulsante As String
    Public bOk As Boolean = False
    Public bEnter As Boolean = False
    ''' <summary>
    ''' Stays True until the first timer tick has positioned the form, so the placement happens only
    ''' once.
    ''' </summary>
    Public bAssegnaPosizione As Boolean = True
    ''' <summary>
    ''' Holds the size captured at Load, which the touch-screen branch restores on first activation.
    ''' </summary>
    Public oSizeSTD As System.Drawing.Size


    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu 'Istanza dell'OggettoMenu
        oApp = oMenu.App 'Istanza dell'Applicazione
        oCallParams = Param

        ' An empty Ditta falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        'Inizializza il componente 
        InitializeComponent()

        'Dimensione minima del form 
        Me.MinimumSize = Me.Size

        Return True
    End Function

    Public Overridable Sub InitEntity(ByVal cleGsre As CLEREGSRE)
        Try
            oCleGsre = cleGsre

        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    'Funzione di inizializzazione dei controlli (da eseguire sempre PRIMA della maschera)
    Public Overridable Sub InitControls()
        ' The False and True calls bracket all control setup, including the script hook.
        InitControlsBeginEndInit(Me, False)
        Try
            Try
            Catch ex As Exception
            End Try
            NTSScriptExec("InitControls", Me)
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub FRMREGIFT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dt As New DataTable 'Tabella da passare alla Grid
        Try
            ' Recorded before anything resizes the form, for use in the touch-screen branch on
            ' first activation.
            oSizeSTD = Size
            ' The panel stays hidden until the first timer tick has moved the form to its final
            ' position.
            pnAll.Visible = False
            bTouchModeManual = True

            InitControls()
            GctlSetRoules()
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub


    Public Overridable Sub FRMREGIFT_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst
        Try
            If oApp.bTouchScreen Then
                Me.Size = oSizeSTD
                ' On touch screens the form is restored to its Load size, made 20 pixels taller
                ' and made borderless, and the keyboard panel is hidden.
                Me.Height = Me.Height + 20

                Me.Controls("pnKeyb").Visible = False
                Me.FormBorderStyle = FormBorderStyle.None
            End If
            tmTime.Start()
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Function ImpostaFont(ByVal oControl As Control, ByVal strFontName As String, ByVal dFont As Decimal) As Boolean
        Dim fontstyleAttuale As System.Drawing.FontStyle = Nothing
        Dim i As Integer
        Dim fontSize As Single
        Try
            ' Only one style survives, by priority: bold, then italic, strikeout, underline. A
            ' bold italic font therefore becomes plain bold.
            fontstyleAttuale = System.Drawing.FontStyle.Regular
            If oControl.Font.Bold = True Then
                fontstyleAttuale = System.Drawing.FontStyle.Bold
            ElseIf oControl.Font.Italic = True Then
                fontstyleAttuale = System.Drawing.FontStyle.Italic
            ElseIf oControl.Font.Strikeout = True Then
                fontstyleAttuale = System.Drawing.FontStyle.Strikeout
            ElseIf oControl.Font.Underline = True Then
                fontstyleAttuale = System.Drawing.FontStyle.Underline
            End If
            ' Only text left at the default 8.25 size takes the configured size; any other
            ' explicit size is kept.
            If oControl.Font.Size = 8.25 Then
                fontSize = dFont
            Else
                fontSize = oControl.Font.Size
            End If
            If oControl.GetType.ToString = "SytaVan.NTSComboBox" Or oControl.GetType.ToString = "SytaVan.NTSTextBoxNum" Or oControl.GetType.ToString = "SytaVan.NTSTextBoxStr" Or oControl.GetType.ToString = "SytaVan.NTSTextBoxData" Or oControl.GetType.ToString = "SytaVan.NTSMemoBox" Then 'ComboBox
                oControl.Font = New System.Drawing.Font(strFontName, fontSize, fontstyleAttuale)
            ElseIf oControl.GetType.ToString = "SytaVan.NTSGrid" Then 'GRID
                CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.Row.Font = New System.Drawing.Font(strFontName, fontSize, fontstyleAttuale)
                CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.HeaderPanel.Font = New System.Drawing.Font(strFontName, fontSize, fontstyleAttuale)
            Else
                ' Controls other than the listed editors and grids take the new font name but keep
                ' their own size.
                oControl.Font = New System.Drawing.Font(strFontName, oControl.Font.Size, fontstyleAttuale)
            End If
            ' Recursing into the children applies the font to the whole control tree. If an
            ' exception occurs, the result stays at its default False.
            For i = 0 To oControl.Controls.Count - 1
                ImpostaFont(oControl.Controls(i), strFontName, dFont)
            Next i
            ImpostaFont = True
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function


    Public Overridable Sub BUTTON_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancellaOmaggio.Click
        Try
            ' The clicked button's name is stored so the caller can tell which button closed the
            ' form.
            strPulsante = CType(sender, NTSButton).Name
            bOk = True
            Me.Close()
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tmTime_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmTime.Tick
        Try

            If bAssegnaPosizione = True Then
                ' For example, with dPar2 = 600 and a width of 200, the left edge is placed at X =
                ' 500 and the top edge at Y = dPar1.
                Me.Location = New System.Drawing.Point(CLN__STD.NTSCInt(CDbl(oCallParams.dPar2) - Me.Width / 2), CLN__STD.NTSCInt(oCallParams.dPar1))
                pnAll.Visible = True
                Me.Opacity = 100
                bAssegnaPosizione = False
            End If
            Dim Punto As New System.Drawing.Point(0, 0)
            Dim puntoR As System.Drawing.Point
            puntoR = Me.PointToScreen(Punto)

            Dim px As Integer = Windows.Forms.Cursor.Position.X
            Dim py As Integer = Windows.Forms.Cursor.Position.Y

            If ((bEnter = False) And (py < puntoR.Y) And (px < puntoR.X)) Then
                Close()
                Exit Sub
            End If

            ' Also before entering, a cursor above the form and right of its right edge closes it.
            If ((bEnter = False) And (py < puntoR.Y) And (px > puntoR.X + Me.Width)) Then
                Close()
                Exit Sub
            End If

            ' The cursor keeps the form open when it is within 20 pixels to the left, the right or
            ' below the form. Before the panel is entered, any height above the form also counts,
            ' so a form at (500,300) sized 200x100 stays open for X from 480 to 720 and Y from 0
            ' to 420. After entering, the upper limit tightens to Y 295.
            If ((puntoR.X - 20 <= px) And (puntoR.X + Me.Width + 20 >= px) And (CLN__STD.NTSCInt(IIf(bEnter = True, puntoR.Y - 5, 0)) <= py) And (puntoR.Y + Me.Height + 20 >= py)) Then
                Exit Sub
            End If

            ' Any cursor position outside the tolerance box closes the form.
            Close()
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub pnAll_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnAll.MouseEnter
        Try
            ' Switches the timer to the stricter rule that also closes the form when the cursor
            ' goes more than 5 pixels above it.
            bEnter = True


        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Function ModificaMaschera() As Boolean
        Dim dFonte As Decimal
        Try
            dFonte = CLN__STD.NTSCDec(oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "DimFont", "8,25", ".", "8,25"))
            Dim strFont As String = oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")

            ' The font tree is rewritten only when the user's size or font name differs from the
            ' 8.25 Tahoma default.
            If CDbl(dFonte) <> 8.25 Or strFont <> "Tahoma" Then
                Call ImpostaFont(Me, strFont, dFonte)
            End If
            Return True
           
        Catch ex As Exception
            CLN__STD.GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function

End Class
