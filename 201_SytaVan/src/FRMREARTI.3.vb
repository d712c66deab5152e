' Shows and edits one line of a retail sale grid in its own form: price, quantity and discount
' fields, a numeric touch keypad, a slide-in keyboard panel and several side grids. Load takes the
' shared table, the row position and the row itself from oCallParams, binds the controls and keeps
' a copy of the row's values. Escape later uses that copy to put the values back, or drops the row
' when the copy was never taken. The heights of the panel splits are read under the
' BSREGSRE/RECENT keys on load and written back under the same keys on closing.
' oCleGsre.bInDettaglioArticolo stays True while the form is open and is reset on closing.
#Region " Imports "
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_VIRTUALKEY
Imports SytaVan.CLN__ZOOM
Imports DevExpress.XtraEditors
Imports SytaVan.CLN__SENDKEYS
#End Region

Partial Public Class FRMREARTI
    Inherits SytaVan.FRM__CHIL

#Region " Variabili "
#End Region

#Region " Controlli "
#End Region

#Region " Events "
    ''' <summary>
    ''' Sets up the form before it is shown. pnAll stays hidden until ActivatedFirst makes it
    ''' visible, so the user never sees the layout while it is being built. The retail window and
    ''' font settings run before InitControls, and the data binding runs after it.
    ''' </summary>
    Public Overridable Sub FRMREARTI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim lSplitter As Integer = 0

        Try

            ' Shown again in FRMREARTI_ActivatedFirst.
            pnAll.Visible = False

            If Not oApp.bTouchScreen Then cmdTastiera.Visible = False

            bTouchModeManual = True
            ImpostaMascheraRetail()
            ModificaMaschera()
            InitControls()

            ' Set to True for as long as this form is open. FRMREARTI_FormClosing sets it back to
            ' False.
            oCleGsre.bInDettaglioArticolo = True

            If oCleGsre.bBloccoVisPrezzi Then
                edEc_prezzo.Visible = False
                edEc_valore.Visible = False
            End If

            ' The caller passes the table in ctlPar1, the row position in dPar1 and the row being
            ' edited in ctlPar2. When these are missing nothing is bound and oItemArray keeps its
            ' value.
            If Not oCallParams Is Nothing AndAlso Not oCallParams.ctlPar1 Is Nothing Then
                dttArti = oCallParams.ctlPar1
                dcArti.DataSource = dttArti
                dcArti.Position = NTSCInt(oCallParams.dPar1)
                dtrArti = oCallParams.ctlPar2
                Me.Bindcontrols()

                ' Only the first row of dttET is read. When et_scorpo is "S", the translated "
                ' iva" text is added to the price and value captions.
                If NTSCStr(oCleGsre.dttET.Rows(0).Item("et_scorpo")) = "S" Then
                    Me.lbPrezzo.Text = Me.lbPrezzo.Text & oApp.Tr(Me, 129557963169843750, " iva")
                    Me.lbValore.Text = Me.lbValore.Text & oApp.Tr(Me, 129557963330312500, " iva")
                End If

                ' oItemArray holds a copy of the row's values only when the row already had an
                ' article code. When it stays Nothing, Escape deletes the row instead of restoring
                ' it.
                If NTSCStr(dtrArti.Item("ec_codart")).Trim = "" Then
                    oItemArray = Nothing
                Else
                    oItemArray = CType(oCallParams.ctlPar2, DataRow).ItemArray
                End If

            End If

            ' A saved value of 0, or no saved value, falls back to half the total. For example,
            ' with pnBottomNoEdit at 300 and pnTopNoEdit at 200 the result is (300 + 200) \ 2 =
            ' 250.
            lSplitter = NTSCInt(oMenu.GetSettingBus("BSREGSRE", "RECENT", ".", "spMiddle", "0", ".", "0"))
            If lSplitter = 0 Then lSplitter = NTSCInt(((pnBottomNoEdit.Height + pnTopNoEdit.Height) \ 2))
            pnTopNoEdit.Height = lSplitter

            lSplitter = NTSCInt(oMenu.GetSettingBus("BSREGSRE", "RECENT", ".", "spBottom", "0", ".", "0"))
            If lSplitter = 0 Then lSplitter = NTSCInt((pnBottomNoEdit.Height \ 2))
            pnSuccAcce.Height = lSplitter

            ' This runs after pnTopNoEdit.Height was set above, so the fallback is half of the new
            ' height and not half of the designer height.
            lSplitter = NTSCInt(oMenu.GetSettingBus("BSREGSRE", "RECENT", ".", "spTop", "0", ".", "0"))
            If lSplitter = 0 Then lSplitter = NTSCInt((pnTopNoEdit.Height \ 2))
            pnPromo.Height = lSplitter

            ' This split is a width, not a height. Its fallback is half the width of pnTopNoEdit.
            lSplitter = NTSCInt(oMenu.GetSettingBus("BSREGSRE", "RECENT", ".", "spTopper", "0", ".", "0"))
            If lSplitter = 0 Then lSplitter = NTSCInt(pnTopNoEdit.Width \ 2)
            grScon.Width = lSplitter

            If Not oCleGsre.bModGPE Then
                pnPromo.Visible = False
                spTop.Visible = False
            End If

            ' Hides the keyboard button, the keypad and the four arrow buttons together.
            If IsBis() Or oMenu.bForzaFormX Then
                cmdTastiera.Visible = False
                pnTastierino.Visible = False
                cmdSx.Visible = False
                cmdDx.Visible = False
                cmdSu.Visible = False
                cmdGiu.Visible = False
            End If

            Me.GctlSetRoules()

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Runs once, on the first activation. It closes the keyboard panel, starts a 50 ms timer that
    ''' calls tmTimer_Tick, shows pnAll and puts focus on the article code field.
    ''' </summary>
    Public Overridable Sub FRMREARTI_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst

        Dim oCtl As Object
        Dim oPanel As NTSPanel
        Dim oPanelTouch As NTSPanel
        Dim oTmTimer As Timer
        Dim oPicture As PictureBox

        Try

            ' All of this is skipped when there is no pnKeyb. In that case pcBack_VisibleChanged
            ' is never hooked up.
            oCtl = NTSFindControlByName(Me, "pnKeyb")
            If Not oCtl Is Nothing Then
                oPanel = oCtl
                oPanelTouch = NTSFindControlByName(Me, "pnTouch")
                ' pnTouch gains 42 while pnKeyb goes to 0. The two changes are not equal in size,
                ' so the combined height of the two panels changes.
                oPanelTouch.Height += 42
                oPanel.Height = 0
                oPicture = NTSFindControlByName(Me, "pcBack")
                AddHandler oPicture.VisibleChanged, AddressOf pcBack_VisibleChanged
            End If

            ' The timer is a local variable and is never stopped here. It keeps firing for as long
            ' as it is alive.
            oTmTimer = New Timer()
            oTmTimer.Interval = 50
            AddHandler oTmTimer.Tick, AddressOf tmTimer_Tick
            oTmTimer.Start()

            pnAll.Visible = True
            edEc_codart.Focus()

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Handles form-level shortcut keys. F5 opens a lookup, Insert and F10 call cmdConferma_Click,
    ''' and Escape restores or drops the row. F5, Insert and F10 count only when no Alt, Shift or
    ''' Ctrl key is held. Escape is handled whatever modifiers are held, and it does not set
    ''' e.Handled.
    ''' </summary>
    Public Overridable Sub FRMREARTI_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Dim oCliboPara As New CLE__PATB
    
        Try
            If e.KeyCode = Keys.F5 And e.Alt = False And e.Shift = False And e.Control = False Then
                If edEc_codart.Focused Then
                    ' strIn is cleared first so a value left over from an earlier lookup is not
                    ' taken as the result. The field is written only when the lookup returned
                    ' a non-empty value that is different.
                    NTSZOOM.strIn = ""
                    oCliboPara.bFlag1 = True
                    NTSZOOM.ZoomStrIn("ZOOMRETAILARTICO", DittaCorrente, oCliboPara)
                    If NTSZOOM.strIn <> "" AndAlso edEc_codart.Text <> NTSZOOM.strIn Then
                        edEc_codart.NTSTextDB = NTSZOOM.strIn
                    End If
                Else
                    ' When any other field has focus, the standard lookup for that field is used.
                    NTSCallStandardZoom()
                End If
                e.Handled = True
            End If
            ' Insert does the same thing as F10.
            If e.KeyCode = Keys.Insert And e.Alt = False And e.Shift = False And e.Control = False Then
                cmdConferma_Click(Me, Nothing)
                e.Handled = True
            End If
            Select Case e.KeyCode
                Case Keys.F10
                    If e.Alt = False And e.Control = False And e.Shift = False Then
                        cmdConferma_Click(Me, Nothing)
                        e.Handled = True
                    End If
                Case Keys.Escape
                    If oItemArray Is Nothing Then
                        ' The first AcceptChanges sets the row to Unchanged. Delete then marks it
                        ' Deleted, and the second AcceptChanges takes it out of the table. Without
                        ' the second call the row would stay in the table as Deleted.
                        dttArti.AcceptChanges()
                        dtrArti.Delete()
                        dttArti.AcceptChanges()
                    Else
                        ' The line had a code when the form opened: the saved snapshot is written
                        ' back and the line stays, also one added since the last save.
                        dtrArti.ItemArray = oItemArray
                    End If
            End Select

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' dcArti is released and set to Nothing before the split sizes are written back. The four keys
    ''' written here are the same ones FRMREARTI_Load reads, so the next time the form opens it uses
    ''' these sizes.
    ''' </summary>
    Public Overridable Sub FRMREARTI_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            dcArti.Dispose()
            dcArti = Nothing
            oCleGsre.bInDettaglioArticolo = False

            oMenu.SaveSettingBus("BSREGSRE", "RECENT", ".", "spMiddle", NTSCStr(pnTopNoEdit.Height), ".", "NS.", "NS.", "...")
            oMenu.SaveSettingBus("BSREGSRE", "RECENT", ".", "spBottom", NTSCStr(pnSuccAcce.Height), ".", "NS.", "NS.", "...")
            oMenu.SaveSettingBus("BSREGSRE", "RECENT", ".", "spTop", NTSCStr(pnPromo.Height), ".", "NS.", "NS.", "...")
            oMenu.SaveSettingBus("BSREGSRE", "RECENT", ".", "spTopper", NTSCStr(grScon.Width), ".", "NS.", "NS.", "...")

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' cmd1 through cmd9 and cmd0 each send their own digit through SendKey. SendKey deals with its
    ''' own errors, so the catch in each handler covers only failures outside that call.
    ''' </summary>
    Public Overridable Sub cmd1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd1.Click

        Try

            SendKey("1")

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    Public Overridable Sub cmd2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd2.Click

        Try

            SendKey("2")

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    Public Overridable Sub cmd3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd3.Click

        Try

            SendKey("3")

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    Public Overridable Sub cmd4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd4.Click

        Try

            SendKey("4")

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    Public Overridable Sub cmd5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd5.Click

        Try

            SendKey("5")

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    Public Overridable Sub cmd6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd6.Click

        Try

            SendKey("6")

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    Public Overridable Sub cmd7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd7.Click

        Try

            SendKey("7")

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    Public Overridable Sub cmd8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd8.Click

        Try

            SendKey("8")

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    Public Overridable Sub cmd9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd9.Click

        Try

            SendKey("9")

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' The decimal point key sends a comma, not a period.
    ''' </summary>
    Public Overridable Sub cmdPunto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPunto.Click

        Try

            SendKey(",")

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    Public Overridable Sub cmd0_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd0.Click

        Try

            SendKey("0")

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Sends two separate "0" keystrokes, one after the other, so the result is the same as
    ''' pressing cmd0 twice.
    ''' </summary>
    Public Overridable Sub cmd00_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd00.Click

        Try

            SendKey("0")
            SendKey("0")

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Sends BACKSPACE, so it deletes one character; it does not clear the whole field.
    ''' </summary>
    Public Overridable Sub cmdC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdC.Click

        Try

            SendKey("{BACKSPACE}")

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Only moves focus to the quantity field. Keypad keys pressed after this go to that field.
    ''' </summary>
    Public Overridable Sub cmdX_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdX.Click
        Try

            edEc_quant.Focus()

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    Public Overridable Sub cmdScn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdScn.Click
        Try

            edEc_scont1.Focus()

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' ENTER goes first, to whichever control has focus. Only after that does focus go back to the
    ''' article code field. If the two steps were swapped, ENTER would go to the article code field
    ''' instead.
    ''' </summary>
    Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            SendKey("{ENTER}")
            edEc_codart.Focus()

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Sends one key sequence with NTSSendKeys.SendWait and returns True. When it fails, the error
    ''' is logged and the Function returns its default value, False.
    ''' </summary>
    Public Overridable Function SendKey(ByVal strKey As String) As Boolean

        Try

            NTSSendKeys.SendWait(0, strKey)
            Return (True)

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Function
        End Try

    End Function
    ''' <summary>
    ''' Opens or closes the keyboard panel by moving 227 of height between pnKeyb and pnTouch. For
    ''' example, with pnTouch at 500 and pnKeyb at 0, one click leaves pnTouch at 273 and pnKeyb at
    ''' 227, and a second click returns them to 500 and 0. Any height other than 0 counts as open
    ''' and is set to 0.
    ''' </summary>
    Public Overridable Sub cmdTastiera_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdTastiera.Click

        Dim oCtl As Object
        Dim oPanel As NTSPanel
        Dim oPanelTouch As NTSPanel

        Try

            oCtl = NTSFindControlByName(Me, "pnKeyb")
            If Not oCtl Is Nothing Then
                oPanel = oCtl
                If oPanel.Height = 0 Then
                    oPanelTouch = NTSFindControlByName(Me, "pnTouch")
                    oPanelTouch.Height = oPanelTouch.Height - 227
                    oPanel.Height = 227
                Else
                    oPanelTouch = NTSFindControlByName(Me, "pnTouch")
                    oPanelTouch.Height = oPanelTouch.Height + 227
                    oPanel.Height = 0
                End If
            End If

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' This handler is hooked up only in FRMREARTI_ActivatedFirst, and only when pnKeyb exists. It
    ''' runs whenever pcBack becomes visible or hidden.
    ''' </summary>
    Public Overridable Sub pcBack_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim oCtlBack As Object
        Dim oPanel As NTSPanel

        Try

            oPanel = NTSFindControlByName(Me, "pnKeyb")
            ' Any height above 0 and up to 227 counts as open. The toggle then collapses
            ' pnKeyb to 0, adds 227 to pnTouch and hides pcBack.
            If oPanel.Height > 0 And oPanel.Height <= 227 Then
                cmdTastiera_Click(Me, Nothing)
                oCtlBack = NTSFindControlByName(Me, "pcBack")
                If Not oCtlBack Is Nothing Then
                    CType(oCtlBack, Control).Visible = False
                End If
            End If

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Reads two BSREMENU options. NascondiBarraTitolo defaults to "0", which converts to False.
    ''' SempreTuttoSchermo defaults to "-1", which converts to True, so the window is maximized
    ''' unless that option is saved as 0.
    ''' </summary>
    Public Overridable Sub ImpostaMascheraRetail()

        Try

            If CType(oMenu.GetSettingBus("BSREMENU", "OPZIONI", ".", "NascondiBarraTitolo", "0", ".", "0"), Boolean) Then
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                Me.WindowState = FormWindowState.Maximized
            End If
            If CType(oMenu.GetSettingBus("BSREMENU", "OPZIONI", ".", "SempreTuttoSchermo", "-1", ".", "-1"), Boolean) Then
                Me.WindowState = FormWindowState.Maximized
            End If

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Applies the user's font settings, then enables or disables the price and discount fields
    ''' based on stored values. Returns True when it completes and False after a logged error. The
    ''' same DataTable is passed to every LeggiPers call, and after each call only Rows(0)("val") is
    ''' read.
    ''' </summary>
    Public Overridable Function ModificaMaschera() As Boolean

        Dim oCleDatiRest As New DataTable
        Dim dFont As Decimal
        Dim strNomeFont As String

        Try
            dFont = NTSCDec(oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "DimFont", "8,25", ".", "8,25"))
            strNomeFont = oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")

            ' ImpostaFont is called only when the size or the font name differs from the defaults,
            ' 8.25 and Tahoma.
            If CType(dFont, Double) <> 8.25 Or strNomeFont <> "Tahoma" Then
                ImpostaFont(Me, strNomeFont, dFont)
            End If
        
            ' When LeggiPers returns False, the price field keeps its current state.
            If oCleGsre.LeggiPers("RetailPrezzoEnab", oCleDatiRest) Then
                Me.edEc_prezzo.Enabled = CType(oCleDatiRest.Rows(0)("val"), Boolean)
            End If

            ' A stored True leads to GctlSetVisEnab with False, and a stored False disables the
            ' field directly. When nothing is read, the field is not changed. edEc_scont2 and
            ' edEc_scontv follow the same pattern.
            If oCleGsre.LeggiPers("RetailScont1Enab", oCleDatiRest) Then
                If CType(oCleDatiRest.Rows(0)("val"), Boolean) Then
                    GctlSetVisEnab(edEc_scont1, False)
                Else
                    Me.edEc_scont1.Enabled = False
                End If
            End If

            If oCleGsre.LeggiPers("RetailScont2Enab", oCleDatiRest) Then
                If CType(oCleDatiRest.Rows(0)("val"), Boolean) Then
                    GctlSetVisEnab(edEc_scont2, False)
                Else
                    Me.edEc_scont2.Enabled = False
                End If
            End If

            If oCleGsre.LeggiPers("RetailScontVEnab", oCleDatiRest) Then
                If CType(oCleDatiRest.Rows(0)("val"), Boolean) Then
                    GctlSetVisEnab(edEc_scontv, False)
                Else
                    Me.edEc_scontv.Enabled = False
                End If
            End If
            Return True

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Function
        End Try

    End Function
    ''' <summary>
    ''' Changes the font of the control and all its children, recursively. Only controls currently
    ''' at exactly 8.25 points take the new size. Any other size is kept, so a 12-point caption
    ''' stays at 12 and only gets the new font name.
    ''' </summary>
    Public Overridable Function ImpostaFont(ByVal oControl As System.Windows.Forms.Control, _
                        ByVal strFontName As String, ByVal dFont As Decimal) As Boolean

        Dim fsFontStyle As FontStyle = Nothing
        Dim sFont As Single
        Dim i As Integer
        Try

            ' Only one style is kept, checked in order: bold, then italic, then strikeout, then
            ' underline. A bold italic font therefore becomes bold only.
            fsFontStyle = FontStyle.Regular
            If oControl.Font.Bold = True Then
                fsFontStyle = FontStyle.Bold
            ElseIf oControl.Font.Italic = True Then
                fsFontStyle = FontStyle.Italic
            ElseIf oControl.Font.Strikeout = True Then
                fsFontStyle = FontStyle.Strikeout
            ElseIf oControl.Font.Underline = True Then
                fsFontStyle = FontStyle.Underline
            End If

            If oControl.Font.Size = 8.25 Then
                sFont = CSng(dFont)
            Else
                sFont = oControl.Font.Size
            End If

            ' The control type is matched by its full type name. Combo, text and memo controls get
            ' the new size, grids get it on their rows and header panel, and all other controls
            ' keep their current size.
            If oControl.GetType.ToString = "SytaVan.NTSComboBox" Or _
            oControl.GetType.ToString = "SytaVan.NTSTextBoxNum" Or _
            oControl.GetType.ToString = "SytaVan.NTSTextBoxStr" Or _
            oControl.GetType.ToString = "SytaVan.NTSTextBoxData" Or _
            oControl.GetType.ToString = "SytaVan.NTSMemoBox" Then
                oControl.Font = New Font(strFontName, sFont, fsFontStyle)
            ElseIf oControl.GetType.ToString = "SytaVan.NTSGrid" Then
                CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.Row.Font = New Font(strFontName, sFont, fsFontStyle)
                CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.HeaderPanel.Font = New Font(strFontName, sFont, fsFontStyle)
            Else
                oControl.Font = New Font(strFontName, oControl.Font.Size, fsFontStyle)
            End If

            ' Goes down into every child control with the same name and size. Each child checks
            ' its own size against 8.25.
            For i = 0 To oControl.Controls.Count - 1
                ImpostaFont(oControl.Controls(i), strFontName, dFont)
            Next i

            Return (True)

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Function
        End Try

    End Function
    ''' <summary>
    ''' Moves one column to the left in whichever of the five grids has focus. When none of them has
    ''' focus, nothing happens.
    ''' </summary>
    Public Overridable Sub cmdSx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSx.Click

        Try

            If grvColl.Focused Then grvColl.NTSMovePreviousColunn()
            If grvGiac.Focused Then grvGiac.NTSMovePreviousColunn()
            If grvScon.Focused Then grvScon.NTSMovePreviousColunn()
            If grvProm.Focused Then grvProm.NTSMovePreviousColunn()
            If grvList.Focused Then grvList.NTSMovePreviousColunn()

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Moves to the previous row in whichever of the five grids has focus.
    ''' </summary>
    Public Overridable Sub cmdSu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSu.Click

        Try

            If grvColl.Focused Then grvColl.MovePrev()
            If grvGiac.Focused Then grvGiac.MovePrev()
            If grvScon.Focused Then grvScon.MovePrev()
            If grvProm.Focused Then grvProm.MovePrev()
            If grvList.Focused Then grvList.MovePrev()

        Catch ex As Exception
            Dim strAppoggio As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub
#End Region

End Class
