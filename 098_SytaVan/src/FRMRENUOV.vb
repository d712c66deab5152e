' Shows a small dialog where the user picks a ledger master and a progressive code for a new
' customer or supplier, then reports the choice back through bOk. Init stores the menu,
' application and company context. Load reads the user's creation permissions and personalised
' defaults and fills the progressive. edMastro_Leave is the central step: the load, the first
' activation and the private/company option all call it to check the master against oCleClie and
' propose the next progressive. cmdOk_Click runs the final checks before closing with bOk set to
' True.
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class FRMRENUOV
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Parameters received from the caller in Init and kept for the life of the dialog.
    ''' </summary>
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Load, the mastro checks and the final permission test all read this object, and Init does
    ''' not set it, so the caller must assign it before the form loads.
    ''' </summary>
    Public oCleClie As CLERECLIE
    Public bOk As Boolean = False 'Premuto il bottone Ok(Ritorna al chiamante|bOK = True) o Annulla(Ritorna al chiamante|bOK = False)
    Public bNew As Boolean = False
    ''' <summary>
    ''' Filled in Load from the ClieCreaAnagra personalisation; if that value cannot be read it
    ''' keeps its default of False.
    ''' </summary>
    Public bCreaPrivato As Boolean
    ''' <summary>
    ''' Filled in Load from the ClieCreaAziende personalisation, with the same False default when it
    ''' cannot be read.
    ''' </summary>
    Public bCreaAziende As Boolean
    Public strCodPcon As String = "" 'Codice Piano dei conti Fittizio
    ''' <summary>
    ''' True while the progressive is the one proposed from the master; edProgr_Leave clears it as
    ''' soon as the user changes the number.
    ''' </summary>
    Public bNewCodProposto As Boolean = True

    Public Function Init(ByRef Menu As CLE__MENU, _
                         ByRef Param As CLE__CLDP, _
                         Optional ByVal Ditta As String = "", _
                         Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        ' Builds the form's context before the designer controls are created. When Ditta is empty
        ' the application's current company is used. The minimum size is taken from the size the
        ' designer produced, so the dialog cannot be shrunk below its layout.
        Me.oMenu = Menu
        Me.oApp = Me.oMenu.App
        Me.oCallParams = Param
        If Ditta <> "" Then
            Me.DittaCorrente = Ditta
        Else
            Me.DittaCorrente = Me.oApp.Ditta
        End If
        Me.GctlTipoDoc = ""
        Me.InitializeComponent()
        Me.MinimumSize = Me.Size
        Return True
    End Function

    Public Overridable Sub InitControls()
        ' The begin/end init calls bracket the setup so the controls are configured as one batch.
        Me.InitControlsBeginEndInit(Me, False)
        Try
            ' Controlli pnMMDoc 
            Try
                ' If an image file is missing or unreadable, the exception is swallowed and the
                ' buttons just stay without images.
                Me.cmdAnnulla.Image = Image.FromFile(Me.oApp.ChildImageDir + "\exit.gif")
                Me.cmdOk.Image = Image.FromFile(Me.oApp.ChildImageDir + "\new.gif")
            Catch exc As Exception
            End Try
            Me.edMastro.NTSSetParamTabe(Me.oMenu, Me.oApp.Tr(Me, 128969754794195891, "Mastro"), 202)
            ' The progressive accepts 0 to 999999, which is six digits; the Enter shortcut in
            ' KeyDown uses the same limit of six characters.
            Me.edProgr.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 128969754962638781, "Progressivo"), "0", 6, 0, 999999)
            Me.edMastro.NTSSetParamZoom("ZOOMTABMAST")
            Me.NTSScriptExec("InitControls", Me, Nothing)
        Catch exc As Exception
            GestError(exc, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
        Me.InitControlsBeginEndInit(Me, True)
    End Sub


#Region "Minimum Set"
    ''' <summary>
    ''' The steps run in a set order. The panel is hidden until the first activation. strCodPcon is
    ''' read before ModificaMaschera, because ModificaMaschera may call edMastro_Leave, which passes
    ''' strCodPcon to TestMastro. The permission flags are read after that.
    ''' </summary>
    Public Overridable Sub FRMRENUOV_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dttTemp As New DataTable
        Try
            pnNuovo.Visible = False
            AddHandler oCleClie.RemoteEvent, AddressOf GestisciEventiEntity
            InitControls()
            strCodPcon = oCleClie.dttAnaz.Rows(0).Item("tb_azcodpcon").ToString()

            lbMastro.Text = ""

            bOk = False
            ModificaMaschera()

            'Gestione utente psw permesso di modidfica: su mtt _pers nuovo permesso nome:ClieCreaAnagra valore= S/N
            If oCleClie.LeggiPers("ClieCreaAnagra", dttTemp) Then
                bCreaPrivato = CType(dttTemp.Rows(0)("val"), Boolean)
            End If
            If oCleClie.LeggiPers("ClieCreaAziende", dttTemp) Then
                bCreaAziende = CType(dttTemp.Rows(0)("val"), Boolean)
            End If

            ' With neither permission the form closes at once. With only one, the other option is
            ' unchecked and disabled. With both, the options are left as they are.
            If Not bCreaPrivato And Not bCreaAziende Then
                cmdOk.Enabled = False 'Blocca Ok
                oApp.MsgBoxErr(oApp.Tr(Me, 129633967769629962, "Non si dispongno dei permessi per creare nuovi clienti."))
                Me.Close()
                Exit Sub
            ElseIf Not bCreaPrivato Then
                opAn_privatoS.Checked = False
                opAn_privatoS.Enabled = False 'Blocca Privato
            ElseIf Not bCreaAziende Then
                opAn_privatoN.Checked = False
                opAn_privatoN.Enabled = False 'Blocca Azienda
            End If

            Me.GctlSetRoules()
            Me.GctlApplicaDefaultValue(False)
        Catch exc As Exception
            GestError(exc, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs once, after the defaults have been applied. A nonzero master is validated again so that
    ''' its label and proposed progressive match the current data, and only then is the panel made
    ''' visible.
    ''' </summary>
    Public Overridable Sub FRMRENUOV_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ActivatedFirst
        Try
            If NTSCInt(edMastro.Text) <> 0 Then
                edMastro_Leave(edMastro, Nothing)
            End If
            pnNuovo.Visible = True
        Catch exc As Exception
            GestError(exc, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMRENUOV_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim oControl As Control = Nothing
        Try

            ' F5 Chiamo la gestione zoom
            If e.KeyCode = Keys.F5 And Not e.Control And Not e.Alt And Not e.Shift Then
                Me.Zoom()
                e.Handled = True
            End If
            'Invio su OK in modo da saltare il controllo obbligatorieta sull'altro campo edMastro.
            If e.KeyCode = Keys.Enter And Not NTSCInt(edProgr.Text) = 0 And edProgr.Text.Length <= 6 Then
                cmdOk_Click(cmdOk, Nothing)
            End If
        Catch exc As Exception
            GestError(exc, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Applies personalisations: whether the master and progressive fields can be edited, and the
    ''' default master, which is validated right away. A font change is applied only when the saved
    ''' size or name differs from 8.25 Tahoma. The function returns True on success; after a handled
    ''' exception it falls through and returns False.
    ''' </summary>
    Public Overridable Function ModificaMaschera() As Boolean
        Dim dttClieObbli As New System.Data.DataTable
        Dim strFont As String
        Dim dFont As Decimal

        Try
            'Legge il valore dl Mastro di default da presture
            If oCleClie.LeggiPers("ClieMastroEnab", dttClieObbli) Then
                'setta abilitato o non il campo edMastro in base alla presture  True = Autorizzato scivere su edMastro
                edMastro.Enabled = CType(dttClieObbli.Rows(0)("val"), Boolean)
            End If
            If oCleClie.LeggiPers("ClieContoEnab", dttClieObbli) Then
                'setta abilitato o non il campo edProgr in base alla presture  True = Autorizzato scivere su edProgr
                edProgr.Enabled = CType(dttClieObbli.Rows(0)("val"), Boolean)
            End If
            ' leggi e setta default mastro
            If oCleClie.LeggiPers("ClieDefMastro", dttClieObbli) Then
                edMastro.Text = NTSCStr(NTSCInt(dttClieObbli.Rows(0)("val")))
                edMastro_Leave(Me, Nothing)
            End If

            '*** gestione dimensione carattere
            dFont = (NTSCDec(Me.oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "DimFont", "8,25", ".", "8,25")))
            strFont = Me.oMenu.GetSettingBus("BSREMENU", "OPZIONIUT", ".", "Font", "Tahoma", ".", "Tahoma")

            If CType(dFont, Double) <> 8.25 Or Not strFont = "Tahoma" Then
                Me.ImpostaFont(Me, strFont, dFont)
            End If

            Return True

        Catch exc As Exception
            GestError(exc, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Walks the control tree depth-first and gives every control the chosen font name. Only one
    ''' style is kept, picked in the order bold, italic, strikeout, underline. A control keeps its
    ''' own size unless it is at the default 8.25, in which case the saved size is used. Controls
    ''' outside the listed editor and grid types keep their current size whatever the setting.
    ''' </summary>
    Public Overridable Function ImpostaFont(ByVal oControl As Control, _
                                            ByVal strFontName As String, _
                                            ByVal dFont As Decimal) As Boolean
        Dim nSize As Single
        Dim fntStyle As New System.Drawing.FontStyle

        fntStyle = FontStyle.Regular

        Try

            ' inizio setto lo stile
            If oControl.Font.Bold Then
                fntStyle = FontStyle.Bold
            ElseIf oControl.Font.Italic Then
                fntStyle = FontStyle.Italic
            ElseIf oControl.Font.Strikeout Then
                fntStyle = FontStyle.Strikeout
            ElseIf oControl.Font.Underline Then
                fntStyle = FontStyle.Underline
            End If
            ' For example, with a saved size of 10, a textbox at 8.25 becomes 10, while a bold
            ' title at 12 stays 12 and bold.
            If oControl.Font.Size = 8.25 Then
                nSize = dFont
            Else
                nSize = oControl.Font.Size
            End If

            If oControl.GetType.ToString = "SytaVan.NTSComboBox" Or _
                                oControl.GetType.ToString = "SytaVan.NTSTextBoxNum" Or _
                                oControl.GetType.ToString = "SytaVan.NTSTextBoxStr" Or _
                                oControl.GetType.ToString = "SytaVan.NTSTextBoxData" Or _
                                oControl.GetType.ToString = "SytaVan.NTSMemoBox" Then
                oControl.Font = New Font(strFontName, nSize, fntStyle)
            ElseIf oControl.GetType.ToString = "SytaVan.NTSGrid" Then
                ' Grids are styled through the row and header appearances of their main view, not
                ' through the grid control's own Font.
                DirectCast(DirectCast(oControl, NTSGrid).MainView, NTSGridView).Appearance.Row.Font = New Font(strFontName, nSize, fntStyle)
                DirectCast(DirectCast(oControl, NTSGrid).MainView, NTSGridView).Appearance.HeaderPanel.Font = New Font(strFontName, nSize, fntStyle)
            Else
                oControl.Font = New Font(strFontName, oControl.Font.Size, fntStyle)
            End If
            For i As Integer = 0 To oControl.Controls.Count - 1
                ImpostaFont(oControl.Controls.Item(i), strFontName, dFont)
            Next
            Return True
        Catch exc As Exception
            GestError(exc, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Function

    ''' <summary>
    ''' Only edMastro has its own lookup here. It is filtered by the chart of accounts in
    ''' strCodPcon, and its result is copied back only when it differs from the current text. Every
    ''' other field goes to the standard zoom. Focus then returns to the control that had it when
    ''' the zoom started.
    ''' </summary>
    Public Overridable Sub Zoom()
        Dim cntTemp As Control = Nothing
        Dim oPatb As New CLE__PATB

        Try
            cntTemp = Me.NTSFindControlFocused(Me)
            If cntTemp Is Nothing Then
                Exit Sub
            End If

            If edMastro.Focused Then
                oPatb.strCodPdc = strCodPcon
                Me.SetFastZoom(edMastro.Text, oPatb)
                NTSZOOM.strIn = edMastro.Text
                NTSZOOM.ZoomStrIn("ZOOMTABMAST", Me.DittaCorrente, oPatb)
                If Not NTSZOOM.strIn = edMastro.Text Then
                    edMastro.Text = NTSZOOM.strIn
                End If
            Else
                ' Se esistono gli zoom superclasse li eseguo altrimenti eseguo quelli standard
                Me.NTSCallStandardZoom()
            End If

            cntTemp.Focus()
        Catch exc As Exception
            GestError(exc, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edMastro_NTSZoomGest(ByVal sender As Object, ByRef e As SytaVan.NTSEventArgs) Handles edMastro.NTSZoomGest
        Try
            ' Marks the zoom request on edMastro as handled by the form.
            e.ZoomHandled = True
        Catch exc As Exception
            GestError(exc, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' When the company flag tb_flriccf is "S", the code-proposed state is restored and the
    ''' progressive follows the master. A master of 0 clears the label, and with the flag set it
    ''' also resets the progressive. A master that TestMastro rejects resets both fields to 0. A
    ''' valid one shows the description read back from the call and, with the flag set, the
    ''' progressive returned alongside it.
    ''' </summary>
    Public Overridable Sub edMastro_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edMastro.Leave
        Dim intMastro As Integer
        Dim strDescMastro As String = ""
        Dim lContoProgr As Integer = 0

        Try
            ' se seleziono un mastro diverso da quello proposto: abilito NEW e metto come valore di default 0
            If oCleClie.dttAnaz.Rows(0).Item("tb_flriccf").ToString() = "S" Then
                bNewCodProposto = True
            End If
            If NTSCInt(edMastro.Text) = 0 Then
                lbMastro.Text = ""
                If oCleClie.dttAnaz.Rows(0).Item("tb_flriccf").ToString() = "S" Then
                    edProgr.Text = "0"
                End If

                Exit Sub
            End If

            intMastro = NTSCInt(edMastro.Text)
            ' funzione per conoscere la descrizione (strDescMastro) di un mastro(intMastro)   se il mastro non esiste oerro=False
            ' la funzione restituisce anche l'ultimo codice progressivo tripe ilovo è = del mastro+1
            ' prendendo la DESCRIZIONE del mastro appena letto la metto sulla label lbMastro
            If Not oCleClie.TestMastro(intMastro, strDescMastro, strCodPcon, Me.oCleClie.strTipoConto, lContoProgr) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128969755729221932, "Codice Mastro contabile non corretto (inesistente, di tipo cliente/fornitore non compatibile o non si dispongono dei permessi per utilizzarlo)"))
                edMastro.Text = "0"
                lbMastro.Text = ""
                edProgr.Text = "0"
            Else
                edMastro.Text = intMastro.ToString
                lbMastro.Text = strDescMastro
                If oCleClie.dttAnaz.Rows(0).Item("tb_flriccf").ToString() = "S" Then
                    edProgr.Text = lContoProgr.ToString()
                End If
            End If
        Catch exc As Exception
            GestError(exc, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public bProgrtmp As Integer = 0 ' variabile di appoggio per determianre se la ielta automatica è avvenuta sul campo ProgressivoPcon
    'Obbligo a ModifficaCliente o ZoomClien      se cambio il progressivo cliente
    Public Overridable Sub edProgr_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles edProgr.Enter
        Try
            ' Remembers the value on entry so that Leave can tell whether the user actually
            ' changed it.
            bProgrtmp = NTSCInt(edProgr.Text)
        Catch exc As Exception
            GestError(exc, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub

    'Obbligo a ModifficaCliente o ZoomClie      se cambio il progressivo cliente
    Public Overridable Sub edProgr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles edProgr.Leave
        Try
            ' For example, entering with 15 and leaving with 20 marks the code as user-chosen.
            ' Leaving it at 15 keeps the proposed state untouched.
            If bProgrtmp <> NTSCInt(edProgr.Text) Then
                bNewCodProposto = False
            End If
        Catch exc As Exception
            GestError(exc, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' The checks run in order and stop at the first failure: the progressive must be positive, it
    ''' must be below the chart's limit, the master must be set, and the user must be allowed to use
    ''' it. Only when all pass is bOk set to True before the dialog closes.
    ''' </summary>
    Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try
            ' Controlli
            If NTSCInt(edProgr.Text) <= 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128969755934695942, "Indicare il codice cliente/fornitore"))
                Exit Sub
            End If
            ' Values equal to or above lContoProgrMoltip are refused.
            If NTSCInt(edProgr.Text) >= oCleClie.lContoProgrMoltip Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128969756177045896, "Progressivo cliente/fornitore di lunghezza superiore a quella consentita dal piano dei conti in uso (il numero deve essere inferiore a |" + oCleClie.lContoProgrMoltip.ToString() + "|)"))
                Exit Sub
            End If
            If NTSCInt(edMastro.Text) = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128969756323768402, "Indicare il mastro a cui deve appartenere il nuovo cliente/fornitore"))
                Exit Sub
            End If
            If Not oCleClie.PermessiMastroGPV(NTSCInt(edMastro.Text)) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129695541856567356, "Non si dispone dei permessi necessari per usare il mastro selezionato"))
                Exit Sub
            End If

            bOk = True
            Me.Close()
        Catch exc As Exception
            GestError(exc, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            ' Closing this way leaves bOk False, so the caller treats the dialog as cancelled.
            bOk = False
            Me.Close()
        Catch exc As Exception
            GestError(exc, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Switching between private and company loads the matching default master: ClieDefMastro for a
    ''' private customer, ClieDefMastroAzi for a company. If no default can be read, the current
    ''' master is kept. Either way the master is validated again so that the label and progressive
    ''' stay in step.
    ''' </summary>
    Public Overridable Sub opAn_privatoS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles opAn_privatoS.CheckedChanged
        Dim dttTemp As New DataTable
        Try
            If opAn_privatoS.Checked Then
                If oCleClie.LeggiPers("ClieDefMastro", dttTemp) Then
                    edMastro.Text = NTSCStr(NTSCInt(dttTemp.Rows(0)("val")))
                End If
            Else
                If oCleClie.LeggiPers("ClieDefMastroAzi", dttTemp) Then
                    edMastro.Text = NTSCStr(NTSCInt(dttTemp.Rows(0)("val")))
                End If
            End If
            edMastro_Leave(Me, Nothing)
        Catch exc As Exception
            GestError(exc, Me, "", Me.oApp.InfoError, Me.oApp.ErrorLogFile, True)
        End Try
    End Sub

#End Region

End Class
