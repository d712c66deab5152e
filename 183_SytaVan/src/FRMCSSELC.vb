' Implements a small dialog that asks for a call ID (ID Chiamata), checks it exists and reports
' the choice through the shared CLECSICHI entity. Init must run first to set menu, application and
' company, then InitEntity to attach the entity before the form loads. Load marks the selection as
' cancelled, so only a confirmed OK with an existing ID clears bSelcAnnullato and stores
' lSelcCodchia. F5 opens the standard zoom for whichever control has focus.
Imports SytaVan.CLN__STD


Public Class FRMCSSELC
    Inherits FRM__CHIL

    Public oCleIchi As CLECSICHI

    Public oCallParams As CLE__CLDP


    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App

        oCallParams = Param

        ' An empty company argument falls back to the application's current company.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        InitializeComponent()
        ' Pinning the minimum size to the designer size stops the dialog being shrunk below its
        ' layout.
        MinimumSize = Size

        Return True
    End Function

    Public Overridable Sub InitControls()

        ' Control initialisation is bracketed by the false/true calls so setup and scripts run
        ' between them.
        InitControlsBeginEndInit(Me, False)

        Try
            'Inizializzazioni degli oggetti Controls logici...
            edCodchia.NTSSetParamTabe(oMenu, oApp.Tr(Me, 129773360381700406, "ID Chiamata"), 318)

            ' Esecuzione degli script
            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

        InitControlsBeginEndInit(Me, True)

    End Sub


    Public Overridable Sub InitEntity(ByRef cleIchi As CLECSICHI)
        oCleIchi = cleIchi

        ' The form listens to the entity's remote events; this must happen before Load, which
        ' already writes to oCleIchi.
        AddHandler oCleIchi.RemoteEvent, AddressOf GestisciEventiEntity

    End Sub

    Public Overridable Sub FRMCSSELC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            InitControls()

            ' Defaulting to cancelled means closing by any route other than OK reads as no
            ' selection.
            oCleIchi.bSelcAnnullato = True

            edCodchia.Text = "0"
            lbXxcodchia.Text = ""

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try


    End Sub

    Public Overridable Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim dtsSelc As DataSet = Nothing

        Try

            ' The ID is checked again here because OK can be pressed without the field having been
            ' validated; "0" is looked up too.
            oCleIchi.GetNnchiam(edCodchia.Text, dtsSelc)
            If dtsSelc.Tables("NNCHIAM").Rows.Count = 0 Then
                oApp.MsgBoxErr(oApp.Tr(Me, 129485634993155416, "ID Chiamata n°" & edCodchia.Text & " inesistente."))
                ' On a missing ID the field is reset and refocused and the dialog stays open.
                edCodchia.Text = "0"
                lbXxcodchia.Text = ""
                edCodchia.Focus()
                Exit Sub
            Else
                oCleIchi.lSelcCodchia = NTSCInt(edCodchia.Text)
            End If

            oCleIchi.bSelcAnnullato = False
            Me.Close()
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Try

            oCleIchi.bSelcAnnullato = True
            Me.Close()

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub edCodchia_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles edCodchia.Validated
        Dim dtsSelc As DataSet = Nothing

        Try

            ' CLng throws on non-numeric text, which ends in the error handler; zero skips the
            ' lookup and just clears the description.
            If CLng(edCodchia.Text) <> 0 Then

                oCleIchi.GetNnchiam(edCodchia.Text, dtsSelc)
                If dtsSelc.Tables("NNCHIAM").Rows.Count = 0 Then
                    oApp.MsgBoxErr(oApp.Tr(Me, 127791222149375000, "ID Chiamata n°" & edCodchia.Text & " inesistente."))
                    edCodchia.Text = "0"
                    lbXxcodchia.Text = ""
                    edCodchia.Focus()
                    Exit Sub
                Else
                    ' A valid ID shows the call's op_oggetto beside the field.
                    lbXxcodchia.Text = NTSCStr(dtsSelc.Tables("NNCHIAM").Rows(0)("op_oggetto"))
                End If

            Else
                lbXxcodchia.Text = ""
            End If
        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub FRMCSSELC_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        Dim objCtrl As Control = Nothing
        Try

            ' Only a bare F5 triggers the zoom; any Ctrl, Alt or Shift combination is ignored.
            If e.KeyCode = Keys.F5 And Not e.Control And Not e.Alt And Not e.Shift Then
                Zoom()
                e.Handled = True
            End If

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub Zoom()
        Dim objCtrl, objFindCtrl As Control
        Dim oParBase As CLE__PATB = New CLE__PATB

        objFindCtrl = Nothing
        Try
            ' Without a focused control there is nothing to zoom on, so nothing happens.
            objCtrl = NTSFindControlFocused(Me)
            If objCtrl Is Nothing Then Exit Sub

            NTSCallStandardZoom()

            ' Focus goes back to the original control after the zoom returns.
            objCtrl.Focus()

        Catch ex As Exception
            Dim sMsg As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
