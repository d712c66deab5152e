Option Strict Off
Option Explicit On 

Imports BEREGSRE
Imports BERECORE
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP



Public Class FRMRESTRU
    '
    Public oCallParams As CLE__CLDP
    Public oCleGsre As CLEREGSRE
    Public strPulsante As String
    Public bOk As Boolean = False
    Public bEnter As Boolean = False
    Public oSizeSTD As New System.Drawing.Size
    '

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta
        InitializeComponent()
        ' 
        Me.MinimumSize = Me.Size
        '
        Return True
    End Function

    Public Overridable Sub InitEntity(ByVal cleGsre As CLEREGSRE)
        Try
            oCleGsre = cleGsre
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub InitControls()
        Call InitControlsBeginEndInit(Me, False)
        Try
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
            '
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        Call InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub FRMRESTRU_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dttAppoggio As New DataTable
        Try
            pnAll.Visible = False
            bTouchModeManual = True
            oSizeSTD = Me.Size
            '
            Call InitControls()
            Call ModificaMaschera()
            '
            If oCleGsre.strElevaUtente = "" Then
                Try
                    cmdEleva.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\RETAIL_eleva.gif")
                Catch ex As Exception
                End Try
                cmdEleva.ImageText = oApp.Tr(Me, 129466448883367117, "Eleva utente")
            Else
                Try
                    cmdEleva.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\RETAIL_annullaeleva.gif")
                Catch ex As Exception
                End Try
                cmdEleva.ImageText = oApp.Tr(Me, 129466449198647329, "Ripristina")
            End If
            '
            If DirectCast(oCallParams, CLE__CLDP).bPar1 Then
                '
                'Stato Ok in lavorazione da tastiera
                '
                Me.cmdSintesi.Enabled = False
                Me.cmdSalvaCondPart.Enabled = False
                Me.cmdSchedaCliente.Enabled = False
                '
                Me.cmdCreaDest.Enabled = False
                '
                Try
                    cmdCreaClie.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\RETAIL_nuovoclie.gif")
                Catch ex As Exception
                End Try
                cmdCreaClie.ImageText = oApp.Tr(Me, 129564173203906250, "Crea cliente")
            Else
                '
                'Stato o.k. in lavorazione da telefono o terminale fisso
                '
                Me.cmdSintesi.Enabled = True 'solo se habilitato
                Me.cmdSalvaCondPart.Enabled = True 'solo se habilitato
                Me.cmdSchedaCliente.Enabled = True
                '
                Me.cmdCreaDest.Enabled = True
                '
                Try
                    cmdCreaClie.Image = System.Drawing.Image.FromFile(oApp.ChildImageDir & "\RETAIL_modificaclie.gif")
                Catch ex As Exception
                End Try
                cmdCreaClie.ImageText = oApp.Tr(Me, 129564173210937500, "Modifica clie.")
            End If
            '
            'Controllo autorizzazioni per manopola
            '
            If oCleGsre.LeggiPers("RetailAccessoSintesi", dttAppoggio) Then
                If dttAppoggio.Rows.Count > 0 Then
                    If NTSCInt(dttAppoggio.Rows(0)("val")) = 0 Then
                        Me.cmdSintesi.Enabled = False
                    End If
                End If
            End If
            If oCleGsre.LeggiPers("RetailCondizioniParticolari", dttAppoggio) Then
                If dttAppoggio.Rows.Count > 0 Then
                    If NTSCInt(dttAppoggio.Rows(0)("val")) = 0 Then
                        Me.cmdSalvaCondPart.Enabled = False
                    End If
                End If
            End If
            If oCleGsre.LeggiPers("RetailGeneraCommessa", dttAppoggio) Then
                If dttAppoggio.Rows.Count > 0 Then
                    If NTSCInt(dttAppoggio.Rows(0)("val")) = 0 Then
                        Me.cmdGenNumComm.Enabled = False
                    End If
                End If
            End If

            Me.cmdGiftCard.Visible = oCleGsre.bModGPE

            'CHIAMA LA GESTIONE DELLE ROULES
            GctlSetRoules()

            If Not IsBis() Then
                Me.cmdEsci.Visible = False
                '
                Me.MinimumSize = New Size(Me.Width, Me.Height - Me.cmdEsci.Height)
                '
                Me.Size = MinimumSize
            End If


        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMRESTRU_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst
        Try
            If oApp.bTouchScreen And Me.Controls("pnKeyb") IsNot Nothing Then
                Me.Size = Me.oSizeSTD
                Me.Height = Me.Height + 20
                Me.Controls("pnKeyb").Visible = False
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            End If

            If Not IsBis() Then
                Me.tmTime.Start()
            Else
                tmTime_Tick(tmTime, Nothing)
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Function ModificaMaschera() As Boolean
        Dim dimfont As Decimal
        Dim strFont As String
        '
        Try
            dimfont = NTSCDec(IntSetNum(oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "DimFont", "8,25", ".", "8,25")))
            strFont = oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")
            If dimfont <> 8.25 Or strFont <> "Tahoma" Then
                ImpostaFont(Me, strFont, dimfont)
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Function ImpostaFont(ByVal oControl As Control, ByVal strFontName As String, ByVal dFont As Decimal) As Boolean
        Dim sngDimFont As Single
        '
        Dim oStyleFont As Drawing.FontStyle
        Dim intIndice As Integer
        '
        Try
            '
            oStyleFont = Drawing.FontStyle.Regular
            '
            If oControl.Font.Bold Then
                oStyleFont = Drawing.FontStyle.Bold
            ElseIf oControl.Font.Italic Then
                oStyleFont = Drawing.FontStyle.Italic
            ElseIf oControl.Font.Strikeout Then
                oStyleFont = Drawing.FontStyle.Strikeout
            ElseIf oControl.Font.Underline Then
                oStyleFont = Drawing.FontStyle.Underline
            End If
            '
            If oControl.Font.Size = 8.25 Then sngDimFont = dFont Else sngDimFont = oControl.Font.Size
            '
            If oControl.GetType.ToString = "SytaVan.NTSComboBox" Or _
                  oControl.GetType.ToString = "SytaVan.NTSTextBoxNum" Or _
                  oControl.GetType.ToString = "SytaVan.NTSTextBoxStr" Or _
                  oControl.GetType.ToString = "SytaVan.NTSTextBoxData" Or _
                  oControl.GetType.ToString = "SytaVan.NTSMemoBox" Then
                oControl.Font = New Font(strFontName, sngDimFont, oStyleFont)
            ElseIf oControl.GetType.ToString = "SytaVan.NTSGrid" Then
                DirectCast(DirectCast(oControl, NTSGrid).MainView, NTSGridView).Appearance.Row.Font = New Font(strFontName, sngDimFont, oStyleFont)
                DirectCast(DirectCast(oControl, NTSGrid).MainView, NTSGridView).Appearance.HeaderPanel.Font = New Font(strFontName, sngDimFont, oStyleFont)
            Else
                oControl.Font = New Font(strFontName, oControl.Font.Size, oStyleFont)
            End If
            '
            For intIndice = 0 To oControl.Controls.Count - 1
                Call ImpostaFont(oControl.Controls(intIndice), strFontName, dFont)
            Next
            Return True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub BUTTON_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles cmdCreaClie.Click, _
            cmdSelTerm.Click, _
            cmdSelDaLista.Click, _
            cmdEleva.Click, _
            cmdSintesi.Click, _
            cmdLottiAperti.Click, _
            cmdRettifica.Click, _
            cmdSalvaCondPart.Click, _
            cmdGiftCard.Click, _
            cmdGenNumComm.Click, _
            cmdSchedaCliente.Click, _
            cmdCreaDest.Click

        Try
            strPulsante = DirectCast(sender, NTSButton).Name
            bOk = True
            Close()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub tmTime_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmTime.Tick
        Dim dM As Point
        '
        Try
            If Not pnAll.Visible Then
                Me.Location = New Point(NTSCInt(CDbl(oCallParams.dPar2) - Me.Width / 2), NTSCInt(oCallParams.dPar1))
                pnAll.Visible = True
                Me.Opacity = 100
            Else
                dM = Me.PointToScreen(New Point(0, 0))
                If Not bEnter And Windows.Forms.Cursor.Position.Y < dM.Y And Windows.Forms.Cursor.Position.X < dM.X + 85 Then
                    Me.Close()
                ElseIf Not bEnter And Windows.Forms.Cursor.Position.Y < dM.Y And Windows.Forms.Cursor.Position.X > dM.X + 170 Then
                    Me.Close()
                ElseIf dM.X - 20 <= Windows.Forms.Cursor.Position.X And dM.X + Width + 20 >= Windows.Forms.Cursor.Position.X And _
                        NTSCInt(IIf(bEnter, dM.Y - 5, 0)) <= Windows.Forms.Cursor.Position.Y And dM.Y + Height + 20 >= Windows.Forms.Cursor.Position.Y Then
                Else
                    Me.Close()
                End If
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub pnAll_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnAll.MouseEnter
        Try
            bEnter = True
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub cmdEsci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEsci.Click
        Try
            Me.Close()
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
