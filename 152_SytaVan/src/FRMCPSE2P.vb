' Dialog that asks for a configurator code and loads the matching data into the shared CLECPIMCO
' entity. It works in three modes (new, open and duplicate), chosen by the entity flags bSe2pNuovo
' and bSe2pDuplica. Init and InitEntity must both run before the form loads, since Load reads oApp
' and oCleSe2p. Each check of the code goes through the entity's edConfiguratore_Validated, which
' fills dttTmp and dttTmp2, and cmdOk_Click then copies values from those tables into the entity.
' Cancel, or closing from the window itself, leaves strSe2pCodconf empty.
Partial Public Class FRMCPSE2P
    Inherits FRM__CHIL

#Region "Entity"
    Public oCleSe2p As SytaVan.CLECPIMCO
#End Region

    ''' <summary>
    ''' Stays True from Load until OK or Cancel sets it to False, so FormClosing can tell a close
    ''' from the window's own controls and clear the chosen code only in that case.
    ''' </summary>
    Public bControlBox As Boolean
    ''' <summary>
    ''' Result tables of the entity's validation: dttTmp supplies ar_descr and dttTmp2 the ac_ and
    ''' xx_ columns read in cmdOk_Click. Both are read at row 0, so they must come from a validation
    ''' that succeeded.
    ''' </summary>
    Public dttTmp, dttTmp2 As New DataTable

    ''' <summary>
    ''' Binds the menu and application and picks the company, where an empty Ditta falls back to
    ''' oApp.Ditta. It then builds the controls and makes the designer size the smallest allowed.
    ''' The result is True whenever no exception occurs.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App

        'Ditta
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        'Global Ctl
        GctlTipoDoc = ""

        'Inizializza i componenti
        InitializeComponent()

        Me.MinimumSize = Me.Size

        Return True

    End Function

    ''' <summary>
    ''' Asks the menu whether BNCPSE2P runs remotely, which fills in the server and port, then
    ''' subscribes to the entity's events. It returns the entity's own Init result, so False means
    ''' the entity could not start.
    ''' </summary>
    Function InitEntity(ByRef Menu As SytaVan.CLE__MENU, ByRef oCleSe2p As SytaVan.CLECPIMCO) As Boolean
        Me.oCleSe2p = oCleSe2p
        bRemoting = Menu.Remoting("BNCPSE2P", strRemoteServer, strRemotePort)
        AddHandler oCleSe2p.RemoteEvent, AddressOf GestisciEventiEntity
        If Not oCleSe2p.Init(oApp, oScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then Return False Else Return True
    End Function

    'Inizializza i controlli: Assegna tutti i campi ai controlli,
    'inizializza inoltre le variabili di Current (associate a quelle del MODO)
    '*******************************************************************************
    Public Overridable Sub InitControls()

        Try

            ' Begin and end calls wrap the control setup; the closing call sits outside the Try,
            ' so it runs even when the setup throws.
            Call InitControlsBeginEndInit(Me, False)

            ' *****************************************************************************
            'Personalizzazioni particolari 
            ' *****************************************************************************

            edConfiguratore.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129845872502298083, "Cod. Configuratore"), 1, True)
            ' These checkboxes store S when checked and N when not.
            ckListini.NTSSetParam(oMenu, oApp.Tr(Me, 129966030137777418, "Duplica Listini"), "S", "N")
            ckLingua.NTSSetParam(oMenu, oApp.Tr(Me, 129845871947150738, "Duplica Descrizioni in Lingua"), "S", "N")

            'esecuzione script di fine init
            NTSScriptExec("InitControls", Me, Nothing)

            ' *****************************************************************************
            'Personalizzazioni particolari 
            ' *****************************************************************************


        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        Call InitControlsBeginEndInit(Me, True)

    End Sub

    'Form Load
    '*********************************************************
    Public Overridable Sub FRMCPSE2P_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            'Inizializza i Controlli
            '***********************
            Call InitControls()
            NTSDisableEnterComeTab()

            ' Runs after InitControls, so the mode title and the blank code go onto controls that
            ' are already set up. bControlBox is set only once the mode is in place.
            SetStato(oCleSe2p.bSe2pNuovo, oCleSe2p.bSe2pDuplica)
            bControlBox = True

            GctlSetRoules()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    'Form ActivatedFirst
    '*********************************************************
    Public Overridable Sub FRMCPSE2P_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Try

            ' *****************************************************************************
            'Personalizzazioni particolari 
            ' *****************************************************************************

            Esegui()

            ' *****************************************************************************
            'Personalizzazioni particolari 
            ' *****************************************************************************

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    'Form Closing
    '*********************************************************
    Public Overridable Sub FRMCPSE2P_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            ' Only a close that went through neither OK nor Cancel reaches here with bControlBox
            ' True; clearing the code gives the same result as Cancel.
            If bControlBox Then
                oCleSe2p.strSe2pCodconf = ""
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    'KEY Up
    '*********************************************************
    Public Overridable Sub FRMCPSE2P_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Dim strErrore As String = ""

        Try

            ' Enter in the code field validates and submits in one step. When the check fails, the
            ' old value is restored and nothing is submitted.
            If edConfiguratore.Focused And e.KeyCode = Keys.Enter Then
                If Trim(edConfiguratore.Text) <> "" Then
                    If Not oCleSe2p.edConfiguratore_Validated(NTSCStr(edConfiguratore.Text), oCleSe2p.bSe2pNuovo, strErrore, dttTmp, dttTmp2) Then
                        oApp.MsgBoxErr(strErrore)
                        edConfiguratore.Text = NTSCStr(edConfiguratore.OldEditValue)
                        Exit Sub
                    End If
                Else
                    ' An empty field is reset to a single blank; cmdOk_Click trims it, finds it
                    ' empty and shows its missing-code message.
                    edConfiguratore.Text = " "
                End If
                cmdOk.Focus()
                cmdOk_Click(cmdOk, e)
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    'KEY Down
    '*********************************************************
    Public Overridable Sub FRMCPSE2P_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' Reacts only to plain F5, so with Ctrl, Alt or Shift held the key passes on. Setting
            ' Handled stops any further processing of the key.
            If e.KeyCode = Keys.F5 And Not e.Control And Not e.Alt And Not e.Shift Then
                Zoom()
                e.Handled = True
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    'Esegui
    '********************************************************************
    Public Overridable Sub Esegui()
        Try

            ' When the entity arrives with a code in strSe2pCod, the form fills it in and submits
            ' without waiting. cmdOk_Click reads dttTmp at row 0, so that table must already hold
            ' the matching row.
            If oCleSe2p.strSe2pCod <> "" Then
                edConfiguratore.Text = oCleSe2p.strSe2pCod
                cmdOk_Click(Me, Nothing)
            End If

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    'Click su Ok
    '*********************************************************
    Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Try

            ' Commits the pending edit of the focused control before the code is read.
            Call ValidaLastControl()

            ' New mode: the code is an article code, and dttTmp gives its description.
            If oCleSe2p.bSe2pNuovo Then
                If Trim(edConfiguratore.Text) = "" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129845872280024310, "Inserire un codice articolo valido."))
                    Exit Sub
                End If
                ' A new configurator copied from an existing one keeps the source settings; only
                ' the update stamp and operator are reset.
                If oCleSe2p.bSe2pDuplica Then
                    oCleSe2p.strSe2pCodconf = edConfiguratore.Text
                    oCleSe2p.strSe2pDescr = NTSCStr(dttTmp.Rows(0).Item("ar_descr"))

                    oCleSe2p.strSe2pUltagg = ""
                    oCleSe2p.strSe2pOpnome = " "

                Else
                    ' A brand-new configurator starts from defaults: insertion type O, no
                    ' insertion code, all five formula numbers at 0 and their descriptions empty.
                    oCleSe2p.strSe2pCodconf = edConfiguratore.Text
                    oCleSe2p.strSe2pDescr = NTSCStr(dttTmp.Rows(0).Item("ar_descr"))

                    oCleSe2p.strSe2pTipins = "O"
                    oCleSe2p.strSe2pCodins = ""
                    oCleSe2p.lSe2pFormgencod = 0
                    oCleSe2p.lSe2pFormgendes = 0
                    oCleSe2p.lSe2pValconf = 0
                    oCleSe2p.lSe2pInizconf = 0
                    oCleSe2p.lSe2pPostcreaz = 0
                    oCleSe2p.strSe2pUltagg = ""
                    oCleSe2p.strSe2pOpnome = " "

                    oCleSe2p.strSe2pDesformgencod = ""
                    oCleSe2p.strSe2pDesformgendes = ""
                    oCleSe2p.strSe2pDesinizconf = ""
                    oCleSe2p.strSe2pDesvalconf = ""
                    oCleSe2p.strSe2pDespostcreaz = ""
                End If

            Else
                If Trim(edConfiguratore.Text) = "" Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 129966030059086023, "Inserire un codice configuratore valido."))
                    Exit Sub
                End If

                ' Open or duplicate: all settings come from row 0 of dttTmp2, numbers through
                ' NTSCInt and texts through NTSCStr, and the xx_ columns supply the formula
                ' descriptions.
                oCleSe2p.strSe2pCodconf = edConfiguratore.Text
                oCleSe2p.strSe2pDescr = NTSCStr(dttTmp.Rows(0).Item("ar_descr"))
                ' The copy options are shown and chosen with the configurator to duplicate.
                If oCleSe2p.bSe2pDuplica Then
                    oCleSe2p.bSe2pDuplicaListini = ckListini.Checked
                    oCleSe2p.bSe2pDuplicaDescrLingua = ckLingua.Checked
                End If

                oCleSe2p.strSe2pTipins = NTSCStr(dttTmp2.Rows(0).Item("ac_insobbcas"))
                oCleSe2p.strSe2pCodins = NTSCStr(dttTmp2.Rows(0).Item("ac_codcas"))
                oCleSe2p.lSe2pFormgencod = NTSCInt(dttTmp2.Rows(0).Item("ac_formgencod"))
                oCleSe2p.lSe2pFormgendes = NTSCInt(dttTmp2.Rows(0).Item("ac_formgendes"))
                oCleSe2p.lSe2pValconf = NTSCInt(dttTmp2.Rows(0).Item("ac_fvalconf"))
                oCleSe2p.lSe2pInizconf = NTSCInt(dttTmp2.Rows(0).Item("ac_fvalini"))
                oCleSe2p.lSe2pPostcreaz = NTSCInt(dttTmp2.Rows(0).Item("ac_fpostcreaz"))
                oCleSe2p.strSe2pUltagg = NTSCStr(dttTmp2.Rows(0).Item("ac_ultagg"))
                oCleSe2p.strSe2pOpnome = NTSCStr(dttTmp2.Rows(0).Item("ac_opnome"))

                oCleSe2p.strSe2pDesformgencod = NTSCStr(dttTmp2.Rows(0).Item("xx_gencod"))
                oCleSe2p.strSe2pDesformgendes = NTSCStr(dttTmp2.Rows(0).Item("xx_gendes"))
                oCleSe2p.strSe2pDesinizconf = NTSCStr(dttTmp2.Rows(0).Item("xx_iniz"))
                oCleSe2p.strSe2pDesvalconf = NTSCStr(dttTmp2.Rows(0).Item("xx_fin"))
                oCleSe2p.strSe2pDespostcreaz = NTSCStr(dttTmp2.Rows(0).Item("xx_postcreaz"))
            End If

            ' Cleared before Close so that FormClosing keeps the code just set.
            bControlBox = False
            Me.Close()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    'Click su Annulla
    '*********************************************************
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            ' An empty code is the result Cancel leaves in the entity.
            oCleSe2p.strSe2pCodconf = ""
            bControlBox = False

            Me.Close()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub SetStato(ByVal bNuovo As Boolean, ByVal bDuplica As Boolean)
        Try

            ' The copy options stay visible only when duplicating an existing configurator; the
            ' new and open modes hide both.
            If bNuovo Then
                Me.Text = oApp.Tr(Me, 130990467064246560, "Nuovo Configuratore")

                ckListini.Visible = False
                ckLingua.Visible = False

            ElseIf Not bDuplica Then
                Me.Text = oApp.Tr(Me, 130990467064246561, "Apri Configuratore")

                ckListini.Visible = False
                ckLingua.Visible = False
            Else
                Me.Text = oApp.Tr(Me, 130990467064246562, "Configuratore da Duplicare")
            End If

            ' The code starts as a single blank, which each Trim check in this form treats as
            ' empty.
            edConfiguratore.Text = " "

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same check as the Enter path in KeyUp, but without submitting. A rejected code shows the
    ''' entity's message and restores the previous value, and an empty field becomes a single blank.
    ''' </summary>
    Public Overridable Sub edConfiguratore_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edConfiguratore.Validated
        Dim strErrore As String = ""
        Try
            If Trim(edConfiguratore.Text) <> "" Then
                If Not oCleSe2p.edConfiguratore_Validated(NTSCStr(edConfiguratore.Text), oCleSe2p.bSe2pNuovo, strErrore, dttTmp, dttTmp2) Then
                    oApp.MsgBoxErr(strErrore)
                    edConfiguratore.Text = NTSCStr(edConfiguratore.OldEditValue)
                End If
            Else
                edConfiguratore.Text = " "
            End If
        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub Zoom()
        Dim pb As New CLE__PATB
        Dim Ctl As Control

        Try

            Ctl = NTSFindControlFocused(Me)
            If Ctl Is Nothing Then Exit Sub

            ' Only the code field gets the article zoom, with type N, restricted with strCodPdc
            ' CP2 unless a new configurator is being made. Every other control gets the standard
            ' zoom.
            If Ctl.Name = "edConfiguratore" Then
                SetFastZoom(edConfiguratore.Text, pb)
                NTSZOOM.strIn = edConfiguratore.Text
                pb.bVisGriglia = True
                pb.strTipoArticolo = "N"
                If Not oCleSe2p.bSe2pNuovo Then
                    pb.strCodPdc = "CP2"
                End If
                NTSZOOM.ZoomStrIn("ZOOMARTICO", DittaCorrente, pb)
                ' The field is written only when the zoom returned a different code, so an
                ' unchanged choice leaves the field untouched.
                If NTSZOOM.strIn <> edConfiguratore.Text Then edConfiguratore.Text = NTSZOOM.strIn
            Else
                NTSCallStandardZoom()
            End If

            ' Focus goes back to the control that had it before the zoom.
            Ctl.Focus()

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
