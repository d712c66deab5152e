' A dialog that lets the user set a quantity and a value, each either typed into an editor or
' replaced by ticking its checkbox, then confirm or cancel. Init runs first to store the menu, app
' and parameters and build the controls. InitEntity attaches the entity's RemoteEvent. On load,
' the flags in oPar can disable the quantity pair or the value pair.
Option Explicit On

Imports SytaVan.CLN__STD

Partial Public Class FRMCXSUDD
    Public oCleBudg As CLECXBUDG
    Public oPar As CLE__CLDP
    ''' <summary>
    ''' Only the confirm button sets this to True, so it stays False when the form is closed any
    ''' other way.
    ''' </summary>
    Public bOk As Boolean

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Try
            oMenu = Menu
            oApp = oMenu.App
            oPar = Param

            ' An empty Ditta, which is the default, falls back to oApp.Ditta.
            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If

            Call InitializeComponent()

            ' This must come after InitializeComponent, because the designer sets the size; the
            ' window can then grow but never shrink below it.
            Me.MinimumSize = Me.Size
            Init = True

        Catch ex As Exception
            ' On failure Init is never assigned, so it returns False.
            Call GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

    Public Overridable Sub InitEntity(ByRef CleBudg As CLECXBUDG)

        oCleBudg = CleBudg

        AddHandler oCleBudg.RemoteEvent, AddressOf Me.GestisciEventiEntity

    End Sub

    Public Overridable Sub InitControls()
        ' The closing InitControlsBeginEndInit call sits outside the Try, so it still runs if
        ' setup throws.
        InitControlsBeginEndInit(Me, False)
        Try
            ' The last two arguments limit both editors to values from 0 to 99999999.
            Me.edVal.NTSSetParam(oMenu, oApp.Tr(Me, 129284932104908968, "Valore a preventivo"), oApp.FormatImporti, 9, 0, 99999999)
            Me.edQta.NTSSetParam(oMenu, oApp.Tr(Me, 129284932105065220, "Quantità a preventivo"), oApp.FormatQta, 9, 0, 99999999)
            ' Each checkbox maps its two states to "S" and "N".
            Me.ckVal.NTSSetParam(oMenu, oApp.Tr(Me, 129284932105377724, "Valore a preventivo"), "S", "N")
            Me.ckQta.NTSSetParam(oMenu, oApp.Tr(Me, 129284932105690228, "Quantità a preventivo"), "S", "N")

            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            Call GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overridable Sub FRMXXSUDD_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ErrApp As String = ""

        Try
            InitControls()

            ' The editor and its checkbox are disabled together, so the user cannot tick the box
            ' to change the editor's state.
            If oPar.bPar1 = False Then
                edQta.Enabled = False
                ckQta.Enabled = False
            End If

            If oPar.bPar2 = False Then
                edVal.Enabled = False
                ckVal.Enabled = False
            End If

            GctlSetRoules()

        Catch ex As Exception
            Call GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub cmdAnnulla_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
        Close()
    End Sub

    Public Overridable Sub cmdConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdConferma.Click
        Try
            bOk = True
            Close()

        Catch ex As Exception
            Call GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub ckQta_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckQta.CheckedChanged
        Try
            ' Ticking the box locks the typed quantity; unticking it re-enables the editor.
            edQta.Enabled = Not ckQta.Checked
        Catch ex As Exception
            Call GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

    Public Overridable Sub ckVal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckVal.CheckedChanged
        Try
            edVal.Enabled = Not ckVal.Checked
        Catch ex As Exception
            Call GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub
End Class
