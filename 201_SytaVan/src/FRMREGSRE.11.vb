' Configures the retail sale form. It lays out the window and the totals from stored settings,
' applies a user font across all nested controls, and hides or disables price and discount fields
' according to per-user settings. It also switches the entry area between mutually exclusive
' modes: return, defective, free item and gift card sale. Each mode is turned on by first calling
' the deactivators of the other modes, then recolouring and relabelling the header labels and
' setting a flag or code on oCleGsre. Every method reports exceptions through GestError, so a
' failing function returns its default False.
#Region "Imports"

Imports SytaVan.CLN__STD
Imports System.Data.SqlClient

Imports SytaVan.CLE__CLI
Imports SytaVan.CLE__ART
Imports SytaVan.CLE__CLDC
Imports SytaVan.CLE__ARDC
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__DIRMERCAT
#End Region

Partial Public Class FRMREGSRE
    Inherits FRM__CHIL

#Region " Windows Form Designer generated code "

#End Region

#Region "ImpostaMascheraRetail"
    ''' <summary>
    ''' The window options apply only when IsBis() is false; the totals labels are handled in every
    ''' case. The settings are read through oMenu.GetSettingBus, and each string is converted to
    ''' Boolean with CType.
    ''' </summary>
    Public Overridable Sub ImpostaMascheraRetail()
        Dim myException As Exception
        Dim strError As String
        Try


            If Not IsBis() Then
                If CType(oMenu.GetSettingBus("BSREMENU", "OPZIONI", ".", "NascondiBarraTitolo", "0", ".", "0"), Boolean) = True Then
                    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                Else
                    ' Only small primary screens (620 px high or less) shorten cmdPromo by 27 px.
                    ' The test uses the primary screen, not the screen showing the form.
                    If System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height <= 620 Then
                        cmdPromo.Height -= 27
                    End If
                End If
                ' The default "-1" converts to True, so the form is maximized unless this option
                ' is stored as false.
                If CType(oMenu.GetSettingBus("BSREMENU", "OPZIONI", ".", "SempreTuttoSchermo", "-1", ".", "-1"), Boolean) = True Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                End If

            End If

            ' This only makes the taxable and VAT total labels visible; when the option is false
            ' their visibility is left as the designer set it.
            If CType(oMenu.GetSettingBus("BSREGSRE", "OPZIONI", ".", "TotaleConImpEIva", "0", ".", "0"), Boolean) Then
                lbXx_totimpon.Visible = True
                lbXx_totiva.Visible = True
                lbDescTotimpon.Visible = True
                lbDescTotiva.Visible = True
            End If

        Catch myException
            strError = GestError(myException, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Sub
#End Region

#Region "Modifica maschera - REGSRE"

    ''' <summary>
    ''' Returns True only when every step completes; any exception is logged and the function
    ''' returns False. Each LeggiPers call that returns True drives one group of price or discount
    ''' controls: a true "val" in row 0 sends the controls to GctlSetVisEnab with False, while a
    ''' false value leaves them visible but disabled. When LeggiPers returns False the controls are
    ''' not touched.
    ''' </summary>
    Public Overridable Function ModificaMaschera() As Boolean

        Dim nSize As Decimal
        Dim dttPers As DataTable = New DataTable
        Dim strFontName As String

        Try
            ' The size string goes through NTSCDec and is compared below with 8.25, the value that
            ' the default "8,25" is meant to represent.
            nSize = NTSCDec(oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "DimFont", "8,25", ".", "8,25"))
            strFontName = oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")

            'Considero anche la dimensione di default perchè si possono aver problemi di sfocatura
            'a livello di pc che ha una configurazione risulzione diversa
            If nSize <> 8.25 Or strFontName <> "Tahoma" Then
                ' ImpostaFont walks the whole control tree starting from the form, so it only runs
                ' when the user font differs from the standard Tahoma 8.25.
                ImpostaFont(Me, strFontName, nSize)
            End If
            ' The grid combo editors get an item height derived from the chosen font size, so
            ' their drop-down rows follow the font the user picked.
            ec_unmis.NTSRepositoryComboBox.NTSSetItemHeight(25, NTSCInt(nSize))
            ec_tctaglia.NTSRepositoryComboBox.NTSSetItemHeight(25, NTSCInt(nSize))
            ec_stasino.NTSRepositoryComboBox.NTSSetItemHeight(25, NTSCInt(nSize))
            ec_flkit.NTSRepositoryComboBox.NTSSetItemHeight(25, NTSCInt(nSize))

            ' Visualizzazioni configurabili dall'utente 

            If oCleGsre.LeggiPers("RetailPrezzoEnab", dttPers) Then
                ' The same dttPers table is passed to every LeggiPers call, and only row 0 is
                ' read. The "val" item is converted implicitly to Boolean.
                If dttPers.Rows(0).Item("val") Then

                    GctlSetVisEnab(ec_prezzo, False)
                    GctlSetVisEnab(ec_preziva, False)
                    GctlSetVisEnab(edPrezzo, False)

                Else

                    ec_prezzo.Enabled = False
                    ec_preziva.Enabled = False
                    edPrezzo.Enabled = False

                End If
            End If

            If oCleGsre.LeggiPers("RetailScont1Enab", dttPers) Then
                If dttPers.Rows(0).Item("val") Then

                    GctlSetVisEnab(ec_scont1, False)
                    GctlSetVisEnab(edSconto, False)

                Else

                    ec_scont1.Enabled = False
                    edSconto.Enabled = False

                End If
            End If

            If oCleGsre.LeggiPers("RetailScont2Enab", dttPers) Then
                If dttPers.Rows(0).Item("val") Then

                    GctlSetVisEnab(ec_scont2, False)

                Else

                    ec_scont2.Enabled = False

                End If
            End If

            If oCleGsre.LeggiPers("RetailScont3Enab", dttPers) Then
                If dttPers.Rows(0).Item("val") Then

                    GctlSetVisEnab(ec_scont3, False)

                Else

                    ec_scont3.Enabled = False

                End If
            End If

            If oCleGsre.LeggiPers("RetailScont4Enab", dttPers) Then
                If dttPers.Rows(0).Item("val") Then

                    GctlSetVisEnab(ec_scont4, False)

                Else

                    ec_scont4.Enabled = False

                End If
            End If

            If oCleGsre.LeggiPers("RetailScont5Enab", dttPers) Then
                If dttPers.Rows(0).Item("val") Then

                    GctlSetVisEnab(ec_scont5, False)

                Else

                    ec_scont5.Enabled = False

                End If
            End If

            If oCleGsre.LeggiPers("RetailScont6Enab", dttPers) Then
                If dttPers.Rows(0).Item("val") Then

                    GctlSetVisEnab(ec_scont6, False)

                Else

                    ec_scont6.Enabled = False

                End If
            End If

            If oCleGsre.LeggiPers("RetailScontVEnab", dttPers) Then
                If dttPers.Rows(0).Item("val") Then

                    GctlSetVisEnab(ec_scontv, False)
                    GctlSetVisEnab(edAbbuono, False)

                Else

                    ec_scontv.Enabled = False
                    edAbbuono.Enabled = False

                End If
            End If

            If oCleGsre.LeggiPers("RetailStampaREnab", dttPers) Then
                If dttPers.Rows(0).Item("val") Then

                    GctlSetVisEnab(ec_stasino, False)

                Else

                    ec_stasino.Enabled = False

                End If
            End If
            Return True

        Catch ex As Exception

            Dim strError As String = ""
            strError = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
            'SE VUOI USARE UNA GESTIONE ERRORI PROPRIA ALLORA PREDISPONI QUI IL CODICE
            'ALTRIMENTI LASCIA IL NUMERO DEGLI ERRORI QUI SOTTO, GESTISCILO CON GestError() 
            'CHE E' UNA FUNZIONE RIUSABILE E, SOPRATTUTTO, TRADOTTA

        End Try

    End Function

#End Region

#Region " Imposta font "
    ''' <summary>
    ''' Uses a single FontStyle taken from the control's current font, chosen in the order bold,
    ''' italic, strikeout, underline, so a bold italic control keeps only bold. Only the five NTS
    ''' input control types and NTSGrid can receive the new size, and only when their current size
    ''' is 8.25. Every other control keeps its own size and gets only the new family. It then
    ''' recurses into each child with the original dFont. An exception in a child is caught in that
    ''' child's call, so the parent loop carries on with the remaining children.
    ''' </summary>
    Public Overridable Function ImpostaFont( _
        ByVal oControl As System.Windows.Forms.Control _
        , ByVal strFontName As String _
        , ByVal dFont As Decimal _
    ) As Boolean
        Dim lFontSize As Single
        Dim lFontStyle As FontStyle = Nothing
        Dim i As Integer
        Try
            lFontStyle = FontStyle.Regular
            If oControl.Font.Bold Then
                lFontStyle = FontStyle.Bold
            ElseIf oControl.Font.Italic Then
                lFontStyle = FontStyle.Italic
            ElseIf oControl.Font.Strikeout Then
                lFontStyle = FontStyle.Strikeout
            ElseIf oControl.Font.Underline Then
                lFontStyle = FontStyle.Underline
            End If

            ' 8.25 is exactly representable as a Single, so this equality is reliable. For
            ' example, with dFont 10, an NTSTextBoxStr at 8.25 becomes 10, one at 12 stays 12, and
            ' a plain label at 8.25 keeps 8.25 with the new family.
            If oControl.Font.Size = 8.25 Then
                lFontSize = dFont
            Else
                lFontSize = oControl.Font.Size
            End If

            ' The types are matched by their full type name string, so subclasses of these
            ' controls fall into the last branch and keep their size.
            If oControl.GetType.ToString = "SytaVan.NTSComboBox" Or _
                    oControl.GetType.ToString = "SytaVan.NTSTextBoxNum" Or _
                    oControl.GetType.ToString = "SytaVan.NTSTextBoxStr" Or _
                    oControl.GetType.ToString = "SytaVan.NTSTextBoxData" Or _
                    oControl.GetType.ToString = "SytaVan.NTSMemoBox" Then
                oControl.Font = New System.Drawing.Font(strFontName, lFontSize, lFontStyle)

            ElseIf oControl.GetType.ToString = "SytaVan.NTSGrid" Then
                ' For grids the font is set on the main view's row and header appearances rather
                ' than on the grid control itself.
                CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.Row.Font _
                    = New System.Drawing.Font(strFontName, lFontSize, lFontStyle)
                CType(CType(oControl, NTSGrid).MainView, NTSGridView).Appearance.HeaderPanel.Font = _
                    New System.Drawing.Font(strFontName, lFontSize, lFontStyle)
            Else
                oControl.Font = New System.Drawing.Font(strFontName, oControl.Font.Size, lFontStyle)
            End If

            For i = 0 To oControl.Controls.Count - 1
                ImpostaFont(oControl.Controls(i), strFontName, dFont)
            Next
            ImpostaFont = True
        Catch myException As Exception
            Dim strError As String = ""
            strError = GestError(myException, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function
#End Region

#Region " Vendita Gift Card "

    ''' <summary>
    ''' Requires the oCleGsre.bModGPE module flag. When not already in gift card mode, it refuses if
    ''' the current lines in dttEc contain any row with xxo_gift = 'N'. Otherwise it hides the zoom
    ''' panel and the quantity, price, discount and markdown fields, moves the entry panel to the
    ''' left and relabels the header. The flag is set before ApplicaDcFilter runs, and focus returns
    ''' to the article code.
    ''' </summary>
    Public Overridable Function AttivaVenditaGiftCard() As Boolean

        Dim rsSel() As DataRow

        Try

            If Not oCleGsre.bModGPE Then
                AttivaVenditaGiftCard = False
                Exit Function
            End If

            If Not oCleGsre.bInVenditaGiftCard Then
                ' A non-empty result means ordinary products are already in the sale. Gift cards
                ' must then be refused, because they cannot be mixed with other items.
                rsSel = oCleGsre.dttEc.Select("xxo_gift = 'N'")
                If rsSel.Length > 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129992779027168367, "Non è possibile vendere nuove Gift Card insieme ad altri prodotti"))
                    AttivaVenditaGiftCard = False
                    Exit Function
                End If
            End If
            pnZoomGrafico.Visible = False

            lbQuant.Visible = False
            lbPrezzo.Visible = False
            lbSconto.Visible = False
            lbAbbuono.Visible = False

            edQuant.Visible = False
            edPrezzo.Visible = False
            edSconto.Visible = False
            edAbbuono.Visible = False


            'posiziono il pannello di inserimento dati a sinistra
            pnInserimentoDatiLeft.Visible = True
            pnInserimentoDatiRight.Visible = False

            lbArticolo.Text = oApp.Tr(Me, 129992791525347503, " Gift" & vbNewLine & " Card")
            lbArticolo.BackColor = System.Drawing.Color.LemonChiffon

            oCleGsre.bInVenditaGiftCard = True

            ApplicaDcFilter()

            edCodart.Focus()

            AttivaVenditaGiftCard = True

        Catch ex As Exception

            Dim strError As String = ""
            strError = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)

        End Try

    End Function

    ''' <summary>
    ''' The reverse of AttivaVenditaGiftCard. While gift card mode is on, it refuses if any line has
    ''' xxo_gift = 'S'. When the mode is already off it skips the check and restores the layout
    ''' anyway, with no bModGPE test.
    ''' </summary>
    Public Overridable Function DisattivaVenditaGiftCard() As Boolean

        Dim rsSel() As DataRow

        Try

            If oCleGsre.bInVenditaGiftCard Then
                rsSel = oCleGsre.dttEc.Select("xxo_gift = 'S'")
                If rsSel.Length > 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129992779671008279, "Non è possibile tornare alla vendita di altri prodotti se si stanno vendendo delle nuove Gift Card"))
                    DisattivaVenditaGiftCard = False
                    Exit Function
                End If
            End If
            pnZoomGrafico.Visible = True

            lbQuant.Visible = True
            lbPrezzo.Visible = True
            lbSconto.Visible = True
            lbAbbuono.Visible = True

            edQuant.Visible = True
            ' The price field comes back only when oCleGsre.bBloccoVisPrezzi is false, unlike the
            ' other three fields, which are always shown again.
            edPrezzo.Visible = Not oCleGsre.bBloccoVisPrezzi
            edSconto.Visible = True
            edAbbuono.Visible = True

            'posiziono il pannello di inserimento dati a destra
            pnInserimentoDatiLeft.Visible = False
            pnInserimentoDatiRight.Visible = True

            lbArticolo.Text = oApp.Tr(Me, 129992785655345627, "Articolo")
            lbArticolo.BackColor = System.Drawing.Color.LightCyan

            oCleGsre.bInVenditaGiftCard = False

            ' ApplicaDcFilter runs after the flag is cleared, matching the order used when gift
            ' card mode is activated.
            ApplicaDcFilter()

            edCodart.Focus()

            DisattivaVenditaGiftCard = True


        Catch ex As Exception
            Dim strError As String = ""
            strError = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)

        End Try

    End Function

#End Region

#Region " Reso "
    ''' <summary>
    ''' Overload that acts on the form's own cmdReso button.
    ''' </summary>
    Public Overridable Function AttivaReso() As Boolean
        Try
            AttivaReso = AttivaReso(cmdReso)
        Catch ex As Exception
            Dim strError As String
            strError = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function

    ''' <summary>
    ''' If CheckInvokeCustomFunction returns True, the custom implementation's result is returned
    ''' and none of the standard steps run.
    ''' </summary>
    Public Overridable Function AttivaReso(ByVal cmdButton As NTSButton) As Boolean
        Dim Args As ArrayList
        Dim result As Object

        Try
            result = Nothing
            Args = New ArrayList(New Object() {cmdButton})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), Args, result) Then
                AttivaReso = CType(result, Boolean)
                Exit Function
            End If
            ' The other modes are cleared first because their deactivators reset the header to
            ' "Articolo" in LightCyan. Running them after this point would undo the Coral return
            ' styling set below.
            DisattivaOmaggio()
            DisattivaDifetto()

            lbArticolo.Text = oApp.Tr(Me, 129399866772720580, "Reso")
            lbArticolo.BackColor = System.Drawing.Color.Coral
            lbQuant.BackColor = System.Drawing.Color.Coral
            lbSconto.BackColor = System.Drawing.Color.Coral
            lbPrezzo.BackColor = System.Drawing.Color.Coral
            lbAbbuono.BackColor = System.Drawing.Color.Coral

            cmdButton.Text = oApp.Tr(Me, 129506341180964204, "Annulla")
            ' The caption always becomes "Annulla", but the image text follows it only when the
            ' parent's Tag is empty or "A".
            If NTSCStr(cmdButton.Parent.Tag) = "" OrElse NTSCStr(cmdButton.Parent.Tag) = "A" Then
                cmdButton.ImageText = cmdButton.Text
            End If
            cmdButton.Refresh()
            ' oCleGsre.bReso is set only after the labels and button are updated. An exception
            ' before this point leaves the flag unchanged and returns False.
            oCleGsre.bReso = True

            AttivaReso = True

        Catch ex As Exception
            Dim strError As String
            strError = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)

        End Try
    End Function

    ''' <summary>
    ''' Restores the header to "Articolo" in LightCyan and resets cmdReso's image text. It then
    ''' clears bReso and passes "R" to DisattivaOmaggiResiDifettiConfigurabili, the same call made
    ''' with "D" and "O" by the other deactivators.
    ''' </summary>
    Public Overridable Function DisattivaReso() As Boolean

        Try

            lbArticolo.Text = oApp.Tr(Me, 129399843944278718, "Articolo")
            lbArticolo.BackColor = System.Drawing.Color.LightCyan
            lbQuant.BackColor = System.Drawing.Color.LightCyan
            lbSconto.BackColor = System.Drawing.Color.LightCyan
            lbPrezzo.BackColor = System.Drawing.Color.LightCyan
            lbAbbuono.BackColor = System.Drawing.Color.LightCyan

            cmdReso.ImageText = oApp.Tr(Me, 129506341369247864, "Reso")
            cmdReso.Refresh()
            oCleGsre.bReso = False

            DisattivaOmaggiResiDifettiConfigurabili("R")

            DisattivaReso = True

        Catch ex As Exception

            Dim strError As String
            strError = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)

        End Try
    End Function
#End Region

#Region " Difetto "
    ''' <summary>
    ''' Overload that acts on the form's own cmdDifetto button.
    ''' </summary>
    Public Overridable Function AttivaDifetto() As Boolean
        Try
            AttivaDifetto = AttivaDifetto(cmdDifetto)
        Catch ex As Exception
            Dim strError As String
            strError = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try

    End Function
    ''' <summary>
    ''' Same pattern as AttivaReso. A custom implementation can take over completely; otherwise it
    ''' clears the free item and return modes, then styles the header in Crimson and sets bDifetto.
    ''' </summary>
    Public Overridable Function AttivaDifetto(ByVal cmdButton As NTSButton) As Boolean
        Dim Args As ArrayList
        Dim result As Object
        Try
            result = Nothing
            Args = New ArrayList(New Object() {cmdButton})
            If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), Args, result) Then
                AttivaDifetto = CType(result, Boolean)
                Exit Function
            End If

            DisattivaOmaggio()
            DisattivaReso()
            lbArticolo.Text = oApp.Tr(Me, 129409579844136246, "Difetto")
            lbArticolo.BackColor = System.Drawing.Color.Crimson
            lbQuant.BackColor = System.Drawing.Color.Crimson
            lbSconto.BackColor = System.Drawing.Color.Crimson
            lbPrezzo.BackColor = System.Drawing.Color.Crimson
            lbAbbuono.BackColor = System.Drawing.Color.Crimson

            cmdButton.Text = oApp.Tr(Me, 129506342113944896, "Annulla")
            ' As for returns, the image text is replaced only when the parent's Tag is empty or
            ' "A".
            If NTSCStr(cmdButton.Parent.Tag) = "" OrElse NTSCStr(cmdButton.Parent.Tag) = "A" Then cmdButton.ImageText = cmdButton.Text
            cmdButton.Refresh()
            oCleGsre.bDifetto = True
            AttivaDifetto = True
        Catch ex As Exception
            Dim strError As String
            strError = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function

    ''' <summary>
    ''' Mirrors DisattivaReso for the defective mode, acting on cmdDifetto and passing "D".
    ''' </summary>
    Public Overridable Function DisattivaDifetto() As Boolean
        Try
            lbArticolo.Text = oApp.Tr(Me, 129409579853667496, "Articolo")
            lbArticolo.BackColor = System.Drawing.Color.LightCyan
            lbQuant.BackColor = System.Drawing.Color.LightCyan
            lbSconto.BackColor = System.Drawing.Color.LightCyan
            lbPrezzo.BackColor = System.Drawing.Color.LightCyan
            lbAbbuono.BackColor = System.Drawing.Color.LightCyan

            cmdDifetto.ImageText = oApp.Tr(Me, 129506342232071408, "Difettoso")
            cmdDifetto.Refresh()
            oCleGsre.bDifetto = False
            DisattivaOmaggiResiDifettiConfigurabili("D")
            DisattivaDifetto = True

        Catch ex As Exception
            Dim strError As String
            strError = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function
#End Region

#Region " Omaggio "
    ''' <summary>
    ''' Has no custom function hook, unlike the return and defective modes. strStasino is stored in
    ''' oCleGsre.strOmaggio, and a non-empty value there marks free item mode. bReso and bDifetto
    ''' are cleared explicitly after the deactivators have already reset them.
    ''' </summary>
    Public Overridable Function AttivaOmaggio(ByVal cmdButton As NTSButton, ByVal strStasino As String) As Boolean
        Try
            DisattivaReso()
            DisattivaDifetto()

            ' The header shows the button caption padded or cut to five characters. For example,
            ' "Omg" becomes "  Omg" and "Omaggio" becomes "Omagg".
            lbArticolo.Text = cmdButton.Text.PadLeft(5).Substring(0, 5)
            lbArticolo.BackColor = System.Drawing.Color.SteelBlue
            lbQuant.BackColor = System.Drawing.Color.SteelBlue
            lbSconto.BackColor = System.Drawing.Color.SteelBlue
            lbPrezzo.BackColor = System.Drawing.Color.SteelBlue
            lbAbbuono.BackColor = System.Drawing.Color.SteelBlue

            cmdButton.Text = oApp.Tr(Me, 130668214553161589, "Annulla")
            ' Unlike returns and defects, the image text is replaced only when the parent's Tag is
            ' exactly "A".
            If NTSCStr(cmdButton.Parent.Tag) = "A" Then
                cmdButton.ImageText = cmdButton.Text
            End If
            cmdButton.Refresh()
            oCleGsre.bReso = False
            oCleGsre.bDifetto = False
            oCleGsre.strOmaggio = strStasino
            AttivaOmaggio = True
        Catch ex As Exception
            Dim strError As String
            strError = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function

    ''' <summary>
    ''' Clearing strOmaggio to an empty string is what ends free item mode. AttivaReso and
    ''' AttivaDifetto call this method before setting their own flag.
    ''' </summary>
    Public Overridable Function DisattivaOmaggio() As Boolean
        Try
            lbArticolo.Text = oApp.Tr(Me, 130668214480719857, "Articolo")
            lbArticolo.BackColor = System.Drawing.Color.LightCyan
            lbQuant.BackColor = System.Drawing.Color.LightCyan
            lbSconto.BackColor = System.Drawing.Color.LightCyan
            lbPrezzo.BackColor = System.Drawing.Color.LightCyan
            lbAbbuono.BackColor = System.Drawing.Color.LightCyan
            oCleGsre.strOmaggio = ""
            DisattivaOmaggiResiDifettiConfigurabili("O")
            DisattivaOmaggio = True
        Catch ex As Exception
            Dim strError As String
            strError = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile)
        End Try
    End Function
#End Region

End Class
