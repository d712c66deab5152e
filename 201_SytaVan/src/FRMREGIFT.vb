' Pop-up choice window that a caller opens at a given screen point and reads back afterwards. Init
' stores the menu, application, call parameters and company. Load hides the content panel and runs
' control setup. The first activation starts a timer whose first tick centres the form
' horizontally on dPar2, puts its top at dPar1 and reveals the panel. From then on, each tick
' closes the form once the mouse strays outside it. Clicking either button records its name in
' strPulsante, sets bOk and closes, so the caller learns the choice from those two fields.
Option Explicit On

Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__SQL

Partial Public Class FRMREGIFT
    Inherits FRM__CHIL

    ''' <summary>
    ''' Caller's parameters; dPar1 becomes the top edge and dPar2 the horizontal centre when the
    ''' timer first places the form.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    Public oCleGsre As CLEREGSRE
    ''' <summary>
    ''' Name of the button that closed the form; left unset when the form closed because the mouse
    ''' moved away.
    ''' </summary>
    Public strPulsante As String

    Public bOk As Boolean = False
    ''' <summary>
    ''' Becomes True once the mouse has entered pnAll; after that the timer moves its top boundary
    ''' to just above the form.
    ''' </summary>
    Public bEnter As Boolean = False
    ''' <summary>
    ''' One-shot flag so that only the first timer tick moves and reveals the form.
    ''' </summary>
    Public bAssegnaPosizione As Boolean = True
    ''' <summary>
    ''' Size captured at Load, before any touch-screen resizing, so that ActivatedFirst can restore
    ''' it.
    ''' </summary>
    Public oSizeSTD As Size

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, _
                           Optional ByVal Ditta As String = "", _
                           Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An explicit company overrides the application's current one.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else : DittaCorrente = oApp.Ditta
        End If

        Me.InitializeComponent()
        ' The designer size becomes the minimum, so the form cannot shrink below its layout.
        Me.MinimumSize = Me.Size

        Return True

    End Function

    Public Overridable Sub InitEntity(ByVal cleGsre As CLEREGSRE)
        Try
            oCleGsre = cleGsre
        Catch ex As Exception
            Dim Tst As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub InitControls()
        ' Controls enter init mode before customisation and leave it afterwards, even if the
        ' script step fails, because errors are caught inside.
        InitControlsBeginEndInit(Me, False)
        Try
            Try
            Catch ex As Exception
            End Try
            NTSScriptExec("InitControls", Me)
        Catch ex As Exception
            Dim Tst As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub


    Public Overridable Sub FRMREGIFT_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Dtb1 As New DataTable
        Try
            oSizeSTD = Me.Size
            ' Content stays hidden until the first timer tick has moved the form to its final
            ' place.
            pnAll.Visible = False
            Me.bTouchModeManual = True

            InitControls()
            GctlSetRoules()

        Catch ex As Exception
            Dim Tst As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    Public Overridable Sub FRMREGIFT_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst
        Try
            If oApp.bTouchScreen Then
                Me.Size = oSizeSTD
                ' On touch screens the height grows by 20 pixels, the on-screen keyboard panel is
                ' hidden and the border is removed.
                Me.Height = Me.Height + 20
                Me.Controls("pnKeyb").Visible = False
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            End If

            ' The timer drives both the deferred positioning and the close-on-leave check.
            Me.tmTime.Start()

        Catch ex As Exception
            Dim Tst As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
    Public Overridable Function ModificaMaschera() As Boolean
        Try
            Dim dFont As Decimal
            Dim strFont As String

            ' The defaults 8,25 and Tahoma match the values tested below, so with no stored
            ' setting nothing changes.
            dFont = CLN__STD.NTSCDec(oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "DimFont", "8,25", ".", "8,25")) 'dimensione font
            strFont = oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")

            If dFont <> 8.25 Or strFont <> "Tahoma" Then
                ImpostaFont(Me, strFont, dFont)
            End If
            Return True

        Catch ex As Exception
            Dim Tst As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function


    ''' <summary>
    ''' Applies the font family recursively to a control and all its children, passing the same
    ''' requested size down at every level.
    ''' </summary>
    Public Overridable Function ImpostaFont(ByVal oControl As Windows.Forms.Control, ByVal strFontName As String, ByVal dFont As Decimal) As Boolean
        Try

            Dim dSize As Single
            Dim oStyle As Drawing.FontStyle = New Drawing.FontStyle
            oStyle = Drawing.FontStyle.Regular

            With oControl
                ' Only one style survives, checked in the order Bold, Italic, Strikeout,
                ' Underline; a bold italic font becomes plain bold.
                If .Font.Bold Then
                    oStyle = Drawing.FontStyle.Bold
                ElseIf .Font.Italic Then
                    oStyle = Drawing.FontStyle.Italic
                ElseIf .Font.Strikeout Then
                    oStyle = Drawing.FontStyle.Strikeout
                ElseIf .Font.Underline Then
                    oStyle = Drawing.FontStyle.Underline
                End If

                ' Only controls still at the 8.25 default take the new size; a control at 10 keeps
                ' 10.
                If .Font.Size = 8.25 Then
                    dSize = dFont
                Else
                    dSize = .Font.Size
                End If

                If .GetType.ToString = "SytaVan.NTSComboBox" Or _
                    .GetType.ToString = "SytaVan.NTSTextBoxNum" Or _
                    .GetType.ToString = "SytaVan.NTSTextBoxStr" Or _
                    .GetType.ToString = "SytaVan.NTSTextBoxData" Or _
                    .GetType.ToString = "SytaVan.NTSMemoBox" Then
                    .Font = New System.Drawing.Font(strFontName, dSize, oStyle)
                ElseIf .GetType.ToString = "SytaVan.NTSGrid" Then
                    CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.Row.Font = New System.Drawing.Font(strFontName, dSize, oStyle)
                    CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.HeaderPanel.Font = New System.Drawing.Font(strFontName, dSize, oStyle)
                Else
                    ' Other controls change family and style but keep their own size.
                    .Font = New System.Drawing.Font(strFontName, .Font.Size, oStyle)
                End If

                For i As Integer = 0 To .Controls.Count - 1
                    ImpostaFont(.Controls(i), strFontName, dFont)
                Next i

                Return True
            End With
        Catch ex As Exception
            Dim Tst As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function


    Public Overridable Sub BUTTON_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                     Handles cmdCancellaGift.Click, cmdCancellaGift.Click, cmdCancellaGift.Click _
                 , cmdMovimentiGift.Click, cmdMovimentiGift.Click, cmdMovimentiGift.Click, cmdMovimentiGift.Click

        Try
            ' The sender's control name tells the caller which button was pressed.
            strPulsante = CType(sender, NTSButton).Name
            bOk = True
            Me.Close()
        Catch ex As Exception
            Dim Tst As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub tmTime_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmTime.Tick
        Try
            Dim pControl As Point
            Dim dX, dY As Integer
            If bAssegnaPosizione Then
                ' With dPar2 = 500 and a 200-pixel width, the left edge goes to 400 and the top to
                ' dPar1.
                Me.Location = New Point(CLN__STD.NTSCInt(oCallParams.dPar2 - Me.Width / 2), CLN__STD.NTSCInt(oCallParams.dPar1))
                pnAll.Visible = True
                Me.Opacity = 100
                bAssegnaPosizione = False
            End If

            pControl = Me.PointToScreen(New Point(0, 0))
            dX = System.Windows.Forms.Cursor.Position.X
            dY = System.Windows.Forms.Cursor.Position.Y

            '//////////////////////////////////////////////////////////////
            'Controllo se il cursore sopra al form
            '//////////////////////////////////////////////////////////////
            If Not bEnter And dY < pControl.Y And dX < pControl.X Then
                Me.Close()
                Exit Sub
            ElseIf Not bEnter And dY < pControl.Y And dX > pControl.X + Me.Width Then
                Me.Close()
                Exit Sub
            ElseIf pControl.X - 20 <= dX And pControl.X + Me.Width + 20 >= dX And
                    CLN__STD.NTSCInt(IIf(bEnter, pControl.Y - 5, 0)) <= dY And pControl.Y + Me.Height + 20 >= dY Then
                Exit Sub
            Else
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Dim Tst As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub

    Public Overridable Sub pnAll_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnAll.MouseEnter
        Try
            ' Switches tmTime_Tick to the tighter top boundary.
            bEnter = True
        Catch ex As Exception
            Dim Tst As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
End Class
