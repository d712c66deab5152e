' Runs the cash-closing form: it binds the coin and banknote count editors to the RECHIUSC
' columns, sets up the window on load and first activation, and drives a small on-screen
' calculator. On first activation it either continues the open till session through Nuovo or, when
' no opening is found, switches to read-only browsing and opens the latest stored closing. The
' keypad buttons all go through SendKey to type into the focused control, while
' edCalcola_TextChanged evaluates what was typed and KeyDown moves finished calculations into a
' history box. The splitter height is read from the settings store on load and written back on
' closing, so the grid keeps its size between sessions.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.NTSMsgBox

Partial Public Class FRMRECHIC
   Inherits FRM__CHIL
'################################################################################

'################################################################################
   Public Overridable Sub Bindcontrols()
      Try
         ' The field names are assigned after clearing and before dcTotDoc is attached, so every
         ' editor already carries its RECHIUSC column when NTSFormAddDataBinding runs.
         NTSFormClearDataBinding(Me)

         'tab Cassa
         ed1c.NTSDbField = "RECHIUSC.cc_cent01"
         ed2c.NTSDbField = "RECHIUSC.cc_cent02"
         ed5c.NTSDbField = "RECHIUSC.cc_cent05"
         ed10c.NTSDbField = "RECHIUSC.cc_cent10"
         ed20c.NTSDbField = "RECHIUSC.cc_cent20"
         ed50c.NTSDbField = "RECHIUSC.cc_cent50"
         ed1e.NTSDbField = "RECHIUSC.cc_euro01"
         ed5e.NTSDbField = "RECHIUSC.cc_euro05"
         ed2e.NTSDbField = "RECHIUSC.cc_euro02"
         ed10e.NTSDbField = "RECHIUSC.cc_euro10"
         ed20e.NTSDbField = "RECHIUSC.cc_euro20"
         ed50e.NTSDbField = "RECHIUSC.cc_euro50"
         ed100e.NTSDbField = "RECHIUSC.cc_euro100"
         ed200e.NTSDbField = "RECHIUSC.cc_euro200"
         ed500e.NTSDbField = "RECHIUSC.cc_euro500"

         NTSFormAddDataBinding(dcTotDoc, Me)

      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try

   End Sub
'################################################################################
 Public Overridable Sub FRMRECHIC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
      Try
         Dim iHeight As Integer
         InitControls()
         tcCassa.SelectedTabPageIndex = 0

         ' The PC name is read here for the label and again below for oCleChic, so the label is
         ' filled before ValCodiceDb looks it up in TABREPC to fill lbDesCasa.
         lbNomeCassa.Text = oCleChic.GetPcName(False)
         oMenu.ValCodiceDb(lbNomeCassa.Text, DittaCorrente, "TABREPC", "S", lbDesCasa.Text, Nothing, "", "", "")
         oCleChic.strNomePc = oCleChic.GetPcName(False)

         ' The stored default is "0", and only a positive height replaces the designer height of
         ' grChic; FRMRECHIC_FormClosing saves the current height under the same keys.
         iHeight = NTSCInt(oMenu.GetSettingBus("BSRECHIC", "RECENT", ".", "Splitter", "0", ".", "0"))
         If iHeight > 0 Then grChic.Height = iHeight

         GctlSetRoules()

         ' In this mode the print button is hidden, and so is every control in pnRight except the
         ' two total labels.
         If IsBis() Then
            cmdStampa.Visible = False

            Dim ctl As Control
            For Each ctl In pnRight.Controls
               If Not (ctl.Name = "lbTotaleInCassa" Or ctl.Name = "lbXx_totale") Then
                  ctl.Visible = False
               End If
            Next

         End If
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub FRMRECHIC_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
Dim dttChiusure As DataTable
Dim dr As DataRow
      Try
         ' When an opening is found, Nuovo decides whether the form goes on; if it returns False
         ' the handler exits early and the retail window and font settings below are never
         ' applied.
         If oCleChic.VerificaApertura(New DataTable) Then
            If Not Nuovo() Then
               Exit Sub
            End If
         Else
            dttChiusure = Nothing
            ' Without an opening the form stays read-only: the flag is set on oCleChic and restore
            ' is disabled, so only past closings can be shown.
            oApp.MsgBoxInfo(oApp.Tr(Me, 129494871869140991, "Apertura di cassa non effettuata." & Chr(13) & Chr(10) & "Si potranno solo consultare le vecchie chiusure."))
            oCleChic.bNoAperturaCassa = True
            cmdRipristina.Enabled = False

            ' dttChiusure starts as Nothing and is read straight after this call, so Cerca has to
            ' fill it.
            oCleChic.Cerca(Nothing, dttChiusure)
            If dttChiusure.Rows.Count > 0 Then
               dr = dttChiusure.Rows(0)
               ' Only the first returned row is opened, using its sequence number, closing date
               ' and closing time.
               ApriChiusura(NTSCInt(dr.Item("cc_progr")), NTSCDate((dr.Item("cc_dachiu"))), NTSCInt(dr.Item("cc_orachiu")))
               dr = Nothing
            End If

         End If

         ImpostaMascheraRetail()
         ModificaMaschera()

      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub FRMRECHIC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
      Try
         ' This is the counterpart of the read in FRMRECHIC_Load, storing the grid height so the
         ' next load can restore it.
         oMenu.SaveSettingBus("BSRECHIC", "RECENT", ".", "Splitter", NTSCStr(grChic.Height), ".", "NS.", "NS.", "...")
         oCleChic.SvuotaTabelle()
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub FRMRECHIC_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
      Try
         ' Any exception during disposal is swallowed, so closing the form can never raise an
         ' error here.
         dcChic.Dispose()
         dttChic.Dispose()
      Catch
      End Try
   End Sub
'################################################################################
   Public Overridable Sub FRMRECHIC_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
      Try
         ' Enter only has an effect while edCalcola has focus; Enter-as-Tab is off then (see
         ' edCalcola_Enter), and cmdOk sends the same key.
         If e.KeyCode = Keys.Enter Then
            If edCalcola.Focused Then
               If edRisCalcola.Text.Trim() = "" Then
                  ' The finished line goes on top of the history, so the newest calculation is
                  ' listed first; for example "2+3" with a result of "5" is added as "2+3 = 5",
                  ' and with an empty result only the expression is added.
                  edCalcoliPrec.Text = edCalcola.Text & Chr(13) & Chr(10) & edCalcoliPrec.Text
               Else
                  edCalcoliPrec.Text = edCalcola.Text & " = " & edRisCalcola.Text & Chr(13) & Chr(10) & edCalcoliPrec.Text
               End If
               ' Clearing the field fires edCalcola_TextChanged, which resets the result to "0".
               edCalcola.Text = ""
            End If
         End If
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub

'################################################################################
   Public Overridable Sub ImpostaMascheraRetail()
Dim l As Boolean

      Try
         ' The setting string is converted to Boolean, so "0" gives False and "-1" gives True; by
         ' default the title bar stays visible.
         l = oMenu.GetSettingBus("BSREMENU", "OPZIONI", ".", "NascondiBarraTitolo", "0", ".", "0")
         If l Then
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            Me.WindowState = FormWindowState.Maximized
         End If

         ' The default here is "-1", so the window opens maximized unless this setting has been
         ' turned off.
         l = oMenu.GetSettingBus("BSREMENU", "OPZIONI", ".", "SempreTuttoSchermo", "-1", ".", "-1")
         If l Then Me.WindowState = FormWindowState.Maximized

      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
 Public Overridable Function ModificaMaschera() As Boolean
Dim dFontSize As Decimal
Dim strFont As String

      Try

         ' The default is written with a comma as "8,25", the same form the stored setting uses: read the Italian way.
         dFontSize = NTSCDec(oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "DimFont", "8,25", ".", "8,25"))
         strFont = oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")

         ' With the default Tahoma at 8.25 nothing is changed; any other name or size applies the
         ' font to the whole form tree.
         If dFontSize <> 8.25 Or strFont <> "Tahoma" Then
            ImpostaFont(Me, strFont, dFontSize)
         End If

      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try

   End Function

'################################################################################
   Public Overridable Function ImpostaFont(ByVal oControl As System.Windows.Forms.Control, _
                                           ByVal strFontName As String, ByVal dFont As Decimal) As Boolean
   Dim varFontSize As Single
   Dim objFontStyle As New FontStyle
   Dim iCount As Integer
Dim strMsg As String
      Try
         ' Only one style is kept, chosen in the order bold, italic, strikeout, underline, so a
         ' bold italic font comes out as plain bold.
         objFontStyle = FontStyle.Regular
         'Verifico tipo font presente
         If oControl.Font.Bold Then
            objFontStyle = FontStyle.Bold
         Else
            If oControl.Font.Italic Then
               objFontStyle = FontStyle.Italic
            Else
               If oControl.Font.Strikeout Then
                  objFontStyle = FontStyle.Strikeout
               Else
                  If oControl.Font.Underline Then
                     objFontStyle = FontStyle.Underline
                  End If
               End If
            End If
         End If

         ' Only controls still at the default size 8.25 take the new size; any control sized
         ' differently keeps its own size.
         If oControl.Font.Size = 8.25 Then
            varFontSize = dFont
         Else
            varFontSize = oControl.Font.Size
         End If

         ' The match is on the exact full type name, so a subclass of these input controls falls
         ' through to the last branch and keeps its size.
         If oControl.GetType().ToString() = "SytaVan.NTSComboBox" Or _
            oControl.GetType().ToString() = "SytaVan.NTSTextBoxNum" Or _
            oControl.GetType().ToString() = "SytaVan.NTSTextBoxStr" Or _
            oControl.GetType().ToString() = "SytaVan.NTSTextBoxData" Or _
            oControl.GetType().ToString() = "SytaVan.NTSMemoBox" Then
            oControl.Font = New Font(strFontName, varFontSize, objFontStyle)
         ElseIf oControl.GetType().ToString() = "SytaVan.NTSGrid" Then
            ' A grid's own Font is not changed; the new font is set on the row and header
            ' appearance of its main view.
            CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.Row.Font = _
               New Font(strFontName, varFontSize, objFontStyle)
            CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.HeaderPanel.Font = _
               New Font(strFontName, varFontSize, objFontStyle)
         Else
            ' Other controls such as labels and buttons change only the font name and style and
            ' keep their size; for example, with Arial at 10 a label at 8.25 stays at 8.25, while
            ' an NTSTextBoxStr at 8.25 becomes Arial 10.
            oControl.Font = New Font(strFontName, oControl.Font.Size, objFontStyle)
         End If

         ' Children are handled recursively with the original requested size, so each control's
         ' size is judged against 8.25 on its own.
         For iCount = 0 To oControl.Controls.Count - 1
            ImpostaFont(oControl.Controls.Item(iCount), strFontName, dFont)
         Next iCount

         ' Returns True when the whole subtree was updated; after a logged error the function
         ' returns its default False.
         Return True
      Catch ex As Exception
         strMsg = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Function
'################################################################################
   Public Overridable Sub cmd1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd1.Click
      ' Each keypad button types its character into whichever control has focus, through SendKey.
      Try
         SendKey("1")
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub cmd2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd2.Click
      Try
         SendKey("2")
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub cmd3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd3.Click
      Try
         SendKey("3")
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub cmd4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd4.Click
      Try
         SendKey("4")
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub cmd5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd5.Click
      Try
         SendKey("5")
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub cmd6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd6.Click
      Try
         SendKey("6")
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub cmd7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd7.Click
      Try
         SendKey("7")
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub cmd8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd8.Click
      Try
         SendKey("8")
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub cmd9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd9.Click
      Try
         SendKey("9")
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub cmdPunto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPunto.Click
      Try
         ' The decimal key sends a comma, which edCalcola_TextChanged turns into a dot before
         ' evaluating.
         SendKey(",")
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub cmd0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd0.Click
      Try
         SendKey("0")
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub cmd00_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd00.Click
      Try
         ' Double zero is sent as two separate keystrokes.
         SendKey("0")
         SendKey("0")
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub cmdC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdC.Click
      Try
         SendKey("{BACKSPACE}")
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub cmdPA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPA.Click
      Try
         ' Parentheses are wrapped in braces because in SendKeys syntax a bare parenthesis is a
         ' grouping sign, not a character.
         SendKey("{(}")
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub cmdPC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPC.Click
      Try
         SendKey("{)}")
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
      Try
         SendKey("{ENTER}")
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub cmdPlus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlus.Click
      Try
         ' The operators are sent as numeric keypad keys, not as typed characters.
         SendKey("{ADD}")
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub cmdMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMinus.Click
      Try
         SendKey("{SUBTRACT}")
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub cmdPer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPer.Click
      Try
         SendKey("{MULTIPLY}")
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Sub cmdDiviso_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDiviso.Click
      Try
         SendKey("{DIVIDE}")
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub
'################################################################################
   Public Overridable Function SendKey(ByVal strKey As String) As Boolean

      Try
         ' Returns True once the key is sent; if sending fails, the error is logged and the result
         ' is False.
         NTSSendKeys.SendWait(0, strKey)
         Return True
      Catch ex As Exception
         Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Function
'################################################################################
   Public Overridable Sub edCalcola_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                               Handles edCalcola.TextChanged
Dim strCalcola As String
         Try
            ' An empty or blank expression shows 0 and skips the evaluation.
            If edCalcola.Text.Trim() = "" Then
               edRisCalcola.Text = "0"
               Exit Sub
            End If

            Try
               ' A new empty DataTable is used only for its expression evaluator; commas become
               ' dots first, so "1,5*2" is evaluated as "1.5*2" and gives 3.
               strCalcola = NTSCStr(New DataTable().Compute(edCalcola.Text.Replace(",", "."), ""))
               ' A numeric result is rounded to four decimals through ArrDbl, while a non-numeric
               ' one, such as True from a comparison, is shown as is.
               If IsNumeric(strCalcola) Then
                  edRisCalcola.Text = NTSCStr(ArrDbl(NTSCDec(strCalcola), 4))
               Else
                  edRisCalcola.Text = strCalcola
               End If
            Catch ex As Exception
               Dim strMsg As String = ex.GetType().Name
               If strMsg = "DivideByZeroException" Then
                  edRisCalcola.Text = oApp.Tr(Me, 129597107697187500, "Divis. per 0")
               End If
            End Try

         Catch ex As Exception
            Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
         End Try
   End Sub
'################################################################################
   Public Overridable Sub edCalcola_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCalcola.Leave
      Try
        'Ripristino il Tab normale.
        NTSEnableEnterComeTab()
     Catch ex As Exception
        Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
     End Try
   End Sub
'################################################################################
   Public Overridable Sub edCalcola_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCalcola.Enter
      Try
        NTSDisableEnterComeTab()
     Catch ex As Exception
        Dim strMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
     End Try
   End Sub
'################################################################################
End Class
