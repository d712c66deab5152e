' A child dialog collects the options for importing a configurator: its code, whether to bring
' price lists and language descriptions, and how box codes are rewritten (unchanged/empty, prefix,
' or suffix). Init sets menu, application and company, and InitEntity binds the entity object that
' does the data work. On load the controls are configured and reset. OK validates the inputs
' against the configurator data the entity reads into dttTmp2, copies them into the entity's
' strImpo/bImpo/nImpo fields and closes. Cancel and a close by other means both clear
' strImpoCodconf, and only OK fills it.
Imports SytaVan.CLN__STD

Public Class FRMCPIMPO
    Inherits SytaVan.FRM__CHIL
    Public oCleImpo As SytaVan.CLECPIMCO
    ''' <summary>
    ''' True once the form has loaded. OK and Cancel set it False before closing, so FormClosing
    ''' clears the configurator code only when the form is closed some other way.
    ''' </summary>
    Public bControlBox As Boolean
    Public dttTmp As New DataTable
    ''' <summary>
    ''' Holds the configurator data read by the entity. cmdOk_Click reads LunghezzaMax and
    ''' LivelloMax from its first row.
    ''' </summary>
    Public dttTmp2 As New DataTable

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        oMenu = Menu
        oApp = oMenu.App

        ' An empty Ditta falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        InitializeComponent()
        ' The designer size becomes the smallest size the user can shrink the form to.
        MinimumSize = Size

        Return True
    End Function

    Public Function InitEntity(ByRef Menu As CLE__MENU, _
                                             ByRef oCleImpo As SytaVan.CLECPIMCO) As Boolean
        Me.oCleImpo = oCleImpo
        ' Fills strRemoteServer and strRemotePort by reference, so it must run before
        ' oCleImpo.Init, which receives them.
        bRemoting = Menu.Remoting("BNCPIMPO", strRemoteServer, strRemotePort)
        AddHandler oCleImpo.RemoteEvent, AddressOf GestisciEventiEntity
        If Not oCleImpo.Init(oApp, oScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Control setup is wrapped in InitControlsBeginEndInit(False/True) calls, and any error is
    ''' logged rather than rethrown.
    ''' </summary>
    Public Overridable Sub InitControls()
        Dim sErr As String
        InitControlsBeginEndInit(Me, False)
        Try
            edConfiguratore.NTSSetParamTabe(oMenu, CStr(oApp.Tr(Me, 129845872502298083, "Cod. Configuratore")), 1, True)
            ' The checkbox stores "S" when checked and "N" when not.
            ckListini.NTSSetParam(oMenu, CStr(oApp.Tr(Me, 129966030137777418, "Importa Listini")), "S", "N")
            ckLingua.NTSSetParam(oMenu, CStr(oApp.Tr(Me, 129845871947150738, "Importa Descrizioni in Lingua")), "S", "N")
            optCodcasella1.NTSSetParam(oMenu, CStr(oApp.Tr(Me, 129972762167365903, "Nessuna, il 'Cod. Casella' rimarrà vuoto")), "S")
            optCodcasella2.NTSSetParam(oMenu, CStr(oApp.Tr(Me, 128787342390798920, "Mediante prefisso + 'Cod. Casella' originario")), "S")
            optCodcasella3.NTSSetParam(oMenu, CStr(oApp.Tr(Me, 129972762816407439, "Mediante 'Cod. Casella' originario + suffisso")), "S")
            edPrefsuf.NTSSetParam(oMenu, CStr(oApp.Tr(Me, 129845871382062488, "Prefisso/Suffisso da applicare")), 10)
            NTSScriptExec("InitControls", Me, Nothing)
        Catch ex As Exception
            sErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub FRMCPIMPO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' InitControls must run before SetStato, which writes to the controls it configures.
            InitControls()
            SetStato()
            bControlBox = True
            GctlSetRoules()
        Catch ex As Exception
            Dim sErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMCPIMPO_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If bControlBox = True Then
                oCleImpo.strImpoCodconf = ""
            End If
        Catch ex As Exception
            Dim sErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim sErr As String = ""
        Dim nMaxcodin As Integer
        Try
            '------------------------------------------------------------------------
            ValidaLastControl()
            ' SetStato and the validation handler leave a single space in this field, so Trim is
            ' needed for that to count as empty.
            If Trim(edConfiguratore.Text) = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129972762442935843, "Inserire un codice configuratore valido."))
                Exit Sub
            End If
            ' Re-reads the configurator into dttTmp2 at confirm time. On failure the entity's
            ' message in sErr is shown and nothing is stored.
            If Not oCleImpo.LeggiDatiConf(NTSCStr(edConfiguratore.Text), sErr, dttTmp2) Then
                oApp.MsgBoxErr(sErr)
                Exit Sub
            End If
            If (optCodcasella2.Checked Or optCodcasella3.Checked) And edPrefsuf.Text = "" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129972762581697399, "Prefisso/Suffisso obbligatorio."))
                Exit Sub
            End If
            ' A null maximum length counts as 0, so only the prefix/suffix length is checked.
            If dttTmp2.Rows(0).Item("LunghezzaMax").Equals(DBNull.Value) Then
                nMaxcodin = 0
            Else
                nMaxcodin = NTSCInt(dttTmp2.Rows(0).Item("LunghezzaMax"))
            End If
            ' For example, prefix "AB_" (3 chars) with LunghezzaMax 16 gives 19, which is
            ' rejected. With 15 it gives exactly 18, which is accepted.
            If Len(edPrefsuf.Text) + nMaxcodin > 18 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129966030059086023, "ATTENZIONE:" & vbCrLf & "Qualcuno dei codici casella da importare," & vbCrLf & "con le regole di importazione indicate," & vbCrLf & "eccederà i 18 caratteri." & vbCrLf & "Impossibile procedere."))
                Exit Sub
            End If
            oCleImpo.strImpoCodconf = edConfiguratore.Text
            oCleImpo.bImpoListini = ckListini.Checked
            oCleImpo.bImpoLingue = ckLingua.Checked
            ' Each option button maps to an import type code: "1" leaves the box code empty, "2"
            ' adds a prefix and "3" adds a suffix.
            If optCodcasella1.Checked Then
                oCleImpo.strImpoTipoImpo = "1"
            End If
            If optCodcasella2.Checked Then
                oCleImpo.strImpoTipoImpo = "2"
            End If
            If optCodcasella3.Checked Then
                oCleImpo.strImpoTipoImpo = "3"
            End If
            ' A null maximum level is stored as level 0.
            If Not dttTmp2.Rows(0).Item("LivelloMax").Equals(DBNull.Value) Then
                oCleImpo.nImpoLivello = NTSCInt(dttTmp2.Rows(0).Item("LivelloMax"))
            Else
                oCleImpo.nImpoLivello = 0
            End If
            oCleImpo.strImpoPrefsuf = edPrefsuf.Text
            ' Cleared before Close so FormClosing does not wipe the configurator code just stored.
            bControlBox = False
            Me.Close()
            '------------------------------------------------------------------------
        Catch ex As Exception
            sErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try
            oCleImpo.strImpoCodconf = ""
            bControlBox = False
            Me.Close()
        Catch ex As Exception
            Dim sErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub SetStato()
        Try
            ' A single space marks "no configurator yet". The prefix/suffix field starts disabled,
            ' matching the no-prefix option.
            edConfiguratore.Text = " "
            edPrefsuf.Enabled = False
        Catch ex As Exception
            Dim sErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edConfiguratore_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edConfiguratore.Validated
        Dim strMsg As String = ""

        Try

            If Trim(edConfiguratore.Text) <> "" Then
                ' The entity checks the code and fills both tables. If it is rejected, the message
                ' is shown and the previous value is put back.
                If Not oCleImpo.edConfiguratore_Validated(NTSCStr(edConfiguratore.Text), False, strMsg, dttTmp, dttTmp2) Then
                    oApp.MsgBoxErr(strMsg)
                    edConfiguratore.Text = NTSCStr(edConfiguratore.OldEditValue)
                    Exit Sub
                End If
            Else
                ' Blank input is normalised to the same single-space placeholder SetStato uses.
                edConfiguratore.Text = " "
            End If
        Catch ex As Exception
            Dim sErr As String = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edPrefsuf_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edPrefsuf.Validated
        Dim bOk As Boolean
        Dim i As Integer
        Dim sErr As String

        Try
            ' The trimmed text is scanned one character at a time against ASCII ranges: 48–57
            ' digits, 65–90 uppercase, 95 underscore and 97–122 lowercase. For example, "AB-1"
            ' fails at '-' (45), shows the error and restores the old value.
            If Not edPrefsuf.Text.Trim = "" Then
                edPrefsuf.Text = edPrefsuf.Text.Trim
                bOk = True
                For i = 1 To Len(edPrefsuf.Text)
                    Select Case Asc(Mid(edPrefsuf.Text, i, 1))
                        Case 48 To 57, 65 To 90, 95
                            'numbers/letters
                        Case 97 To 122
                            'lowercase 
                        Case Else
                            bOk = False
                            Exit For
                    End Select
                Next
                If Not bOk Then
                    oApp.MsgBoxErr("ATTENZIONE" & vbCrLf & "Il 'Prefisso/Suffisso' può essere composto solo da:" & vbCrLf & "lettere, numeri ed il carattere '_'.")
                    edPrefsuf.Text = NTSCStr(edPrefsuf.OldEditValue)
                    Exit Sub
                End If
            Else
                ' Input made only of spaces becomes a truly empty string. That makes the
                ' "Prefisso/Suffisso obbligatorio" check in cmdOk_Click catch it.
                edPrefsuf.Text = ""
            End If
        Catch ex As Exception
            sErr = GestError(ex, Me, , oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    ''' <summary>
    ''' Disabling and clearing the field means its length adds nothing to the 18-character check in
    ''' cmdOk_Click.
    ''' </summary>
    Public Overridable Sub optCodcasella1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optCodcasella1.Click
        edPrefsuf.Enabled = False
        edPrefsuf.Text = ""
    End Sub

    Public Overridable Sub optCodcasella2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optCodcasella2.Click
        ' Unlike option 1, this leaves any text already typed in the prefix/suffix field as it is.
        GctlSetVisEnab(edPrefsuf, False)
    End Sub

    Public Overridable Sub optCodcasella3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles optCodcasella3.Click
        GctlSetVisEnab(edPrefsuf, False)
    End Sub
End Class
