' Shows the rows of a DataTable supplied by the caller as a paged set of up to six buttons and
' returns the code of the one the user picks. Init stores the menu, application, call parameters
' and company, then builds the designer controls. On Load the form applies the user's font
' settings, reads lConto from dPar1 and the table from ctlPar1, then draws the page held in
' nStart. The previous and next buttons move nStart and redraw. A row button or cancel fills bOk
' and lTessera and closes the form, and the caller reads those two fields afterwards.
Imports SytaVan.CLN__STD
Imports SytaVan.FN__CZOO
Imports SytaVan.FN__ICON
Partial Public Class FRMRETESS
    Inherits SytaVan.FRM__CHIL
    '/// Oggetto per passare i parametri in ingresso alla maschera
    Public oCallParams As CLE__CLDP
    Public oCleGsre As CLEREGSRE
    Public dttTess As New DataTable
    ''' <summary>
    ''' Number of row buttons per page. GeneraForm looks up buttons named cmdTess1 to cmdTessN in
    ''' pnTessere, so a value above the buttons that exist gives Nothing and throws inside
    ''' GeneraForm's Try.
    ''' </summary>
    Public nCodiciPerPagina As Integer = 6
    ''' <summary>
    ''' Zero-based page index, not a row offset: the first row on a page is nStart *
    ''' nCodiciPerPagina.
    ''' </summary>
    Public nStart As Integer = 0
    ''' <summary>
    ''' True after either the row buttons or cancel. Closing the window any other way leaves it
    ''' False.
    ''' </summary>
    Public bOk As Boolean = False
    ''' <summary>
    ''' Holds the ret_codtes of the chosen row, or 0 after cancel.
    ''' </summary>
    Public lTessera As Integer = 0

    ''' <summary>
    ''' Set from oCallParams.dPar1 during Load.
    ''' </summary>
    Public lConto As Integer

    '/// 
    '/// Funzione di ingresso nella maschera per passare i parametri
    '/// 
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        '
        Me.oMenu = Menu
        Me.oApp = Me.oMenu.App
        Me.oCallParams = Param
        ' An empty Ditta falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = Me.oApp.Ditta
        End If
        InitializeComponent()
        '
        Me.MinimumSize = Me.Size
        Return True
    End Function

    '/// 
    '/// Inizializza l'entity (oCleGsre)
    '/// Si appoggia all'oggetto passato dalla maschera chiamante
    '/// 
    Public Overridable Sub InitEntity(ByVal cleGsre As CLEREGSRE)
        Try
            'Se esiste la maschera chiamante valorizzo l'oggetto della padre
            Me.oCleGsre = cleGsre
        Catch ex As Exception
            Dim strMessage As String = GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub

#Region " CONTROLS "
    '/// 
    '/// Attivazione maschera
    '/// 
    Public Overridable Sub InitControls()
        Try

            'Inizio Init controlli
            Me.InitControlsBeginEndInit(Me, False)

            ' A missing image file only leaves the arrow buttons without a picture, because this
            ' inner Catch keeps the rest of the setup running.
            Try
                cmdPrec.Image = System.Drawing.Image.FromFile(Me.oApp.ChildImageDir & "\" & "arrow_left.gif")
                cmdNext.Image = System.Drawing.Image.FromFile(Me.oApp.ChildImageDir & "\" & "arrow_right.gif")
            Catch ex As Exception
                'Eccezione non gestisco niente
            End Try

            Me.NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            Dim strMessage As String = GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
        'Fine Init controlli
        Me.InitControlsBeginEndInit(Me, True)

    End Sub
    Public Overridable Sub FRMRETEST_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' The panel is shown again only at the end of the Try, so an exception during setup
            ' leaves it hidden.
            pnAll.Visible = False
            Me.bTouchModeManual = True
            Me.InitControls()
            Me.ModificaMaschera()

            lConto = NTSCInt(oCallParams.dPar1)

            ' ctlPar1 must hold a DataTable with DESCR and ret_codtes columns, which GeneraForm
            ' reads for each button.
            dttTess = CType(oCallParams.ctlPar1, DataTable)
            GeneraForm(nStart)


            Me.GctlSetRoules()
            pnAll.Visible = True
        Catch ex As Exception
            Dim strMessage As String = GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Function ModificaMaschera() As Boolean
        Dim Font As Decimal
        Dim Carattere As String
        Try
            '
            'Modifica carattere e dimensione del font nei controlli della maschera
            Font = NTSCDec(Me.oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "DimFont", "8,25", ".", "8,25"))
            Carattere = Me.oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")
            ' The recursive font pass runs only when the saved size or face differs from the
            ' defaults.
            If Font <> 8.25 Or Carattere <> "Tahoma" Then
                ImpostaFont(Me, Carattere, Font)
            End If
            '
            Return True
        Catch ex As Exception
            Dim strMessage As String = GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Walks oControl and all its children. Only the first of bold, italic, strikeout and underline
    ''' that matches is kept, so a bold italic label ends up only bold. Controls at 8.25 take dFont
    ''' and the others keep their own size. Only the listed input types and grids receive that size,
    ''' and every other control changes only its face.
    ''' </summary>
    Public Overridable Function ImpostaFont(ByVal oControl As Control, ByVal strFontName As String, ByVal dFont As Decimal) As Boolean
        Try
            Dim curStyle As FontStyle
            Dim curSize As Single
            Dim intCount As Integer
            curStyle = FontStyle.Regular
            '
            If oControl.Font.Bold Then
                curStyle = FontStyle.Bold
            ElseIf oControl.Font.Italic Then
                curStyle = FontStyle.Italic
            ElseIf oControl.Font.Strikeout Then
                curStyle = FontStyle.Strikeout
            ElseIf oControl.Font.Underline Then
                curStyle = FontStyle.Underline
            End If
            '
            If oControl.Font.Size = 8.25 Then
                curSize = dFont
            Else
                curSize = oControl.Font.Size
            End If
            '
            If oControl.GetType.ToString = "SytaVan.NTSComboBox" Or oControl.GetType.ToString = "SytaVan.NTSTextBoxNum" Or oControl.GetType.ToString = "SytaVan.NTSTextBoxStr" Or oControl.GetType.ToString = "SytaVan.NTSTextBoxData" Or oControl.GetType.ToString = "SytaVan.NTSMemoBox" Then
                oControl.Font = New Font(strFontName, curSize, curStyle)
                '
            ElseIf oControl.GetType.ToString = "SytaVan.NTSGrid" Then
                DirectCast(DirectCast(oControl, NTSGrid).MainView, NTSGridView).Appearance.Row.Font = New Font(strFontName, curSize, curStyle)
                DirectCast(DirectCast(oControl, NTSGrid).MainView, NTSGridView).Appearance.HeaderPanel.Font = New Font(strFontName, curSize, curStyle)
                '
            Else
                oControl.Font = New Font(strFontName, oControl.Font.Size, curStyle)
            End If
            '
            For intCount = 0 To oControl.Controls.Count - 1
                Me.ImpostaFont(oControl.Controls.Item(intCount), strFontName, dFont)
            Next
            '
            Return True
        Catch ex As Exception
            Dim strMessage As String = GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' The parameter shadows the nStart field. With 14 rows, page 1 fills indices 6 to 11 and
    ''' leaves Next visible because 12 &lt; 14. Page 2 fills 12 and 13, then hits index 14 and hides
    ''' Next.
    ''' </summary>
    Public Overridable Function GeneraForm(ByVal nStart As Integer) As Boolean
        Dim bRet As Boolean = True
        Try
            Dim dRows() = dttTess.Select()

            ' Hiding Prec on page 0 keeps cmdPrec_Click from taking nStart below zero.
            If nStart = 0 Then
                cmdPrec.Visible = False
            Else
                cmdPrec.Visible = True
            End If

            ' Every child of pnTessere is hidden first, so slots left over from a fuller page do
            ' not stay on screen.
            For i As Integer = 0 To pnTessere.Controls.Count - 1
                pnTessere.Controls(i).Visible = False
            Next

            For i As Integer = 0 To nCodiciPerPagina - 1
                If (nStart * nCodiciPerPagina) + i >= dRows.Length Then
                    bRet = False
                    Exit For
                End If

                ' "+" binds tighter than "&", so the lookup names are cmdTess1 to cmdTess6.
                Dim OBJ = CType(pnTessere.Controls("cmdTess" & i + 1), NTSButton)
                OBJ.Text = NTSCStr(dRows((nStart * nCodiciPerPagina) + i)("DESCR"))
                ' The Tag keeps the code as a string, and cmdButton_Click converts it back with
                ' NTSCInt.
                OBJ.Tag = NTSCStr(dRows((nStart * nCodiciPerPagina) + i)("ret_codtes"))
                OBJ.Visible = True

            Next

            ' Next stays visible only when all six slots on this page were filled and more rows follow.
            cmdNext.Visible = bRet AndAlso ((nStart + 1) * nCodiciPerPagina) < dRows.Length

            ' Returns True even for a partial page, because bRet only decides whether Next is
            ' shown.
            Return True
        Catch ex As Exception
            Dim strMessage As String = GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub cmdNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        Try

            ' Next is visible only when rows remain beyond this page, so the new page always has
            ' at least one row.
            nStart += 1
            GeneraForm(nStart)

        Catch ex As Exception
            Dim strMessage As String = GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdPrec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrec.Click
        Try
            nStart -= 1
            GeneraForm(nStart)
        Catch ex As Exception
            Dim strMessage As String = GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try

            bOk = True
            ' A zero code tells the caller that no row was chosen, even though bOk is True.
            lTessera = 0
            Me.Close()

        Catch ex As Exception
            Dim strMessage As String = GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub
    ''' <summary>
    ''' One handler serves all six row buttons, and each button is identified only by its own Tag.
    ''' </summary>
    Public Overridable Sub cmdButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTess1.Click, cmdTess2.Click, _
        cmdTess3.Click, cmdTess4.Click, cmdTess5.Click, cmdTess6.Click
        Try

            bOk = True
            lTessera = NTSCInt(DirectCast(sender, NTSButton).Tag)
            Me.Close()

        Catch ex As Exception
            Dim strMessage As String = GestError(ex, Me, , Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub
#End Region
End Class
