''' <summary>
''' A selection dialog that lists the rows of dttMagaz in a grid and returns the chosen row's
''' tb_codmaga code in nMagaz. Callers run Init first, then can hook the entity with InitEntity and
''' must fill dttMagaz before the form loads. Load sets up the grid columns, binds the table and
''' focuses the first row. OK stores the current row's code and closes; Annulla stores 0 and closes,
''' so the caller reads nMagaz after the form closes.
''' </summary>
Public Class FRMVESEMG
    Inherits FRM__CHIL

    Public oCallParams As CLE__CLDP
    Public oCleBoll As CLEVEBOLL
    Public dsSemg As DataSet
    Public dcSemg As BindingSource = New BindingSource()
    Public dttMagaz As DataTable
    Public nMagaz As Integer

    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta falls back to the application's company.
        If Ditta <> "" Then
            Me.DittaCorrente = Ditta
        Else
            Me.DittaCorrente = oApp.Ditta
        End If

        InitializeComponent()

        ' Taken after InitializeComponent, so the designed size becomes the smallest the form can
        ' be.
        MyBase.MinimumSize = MyBase.Size
        Return True
    End Function

    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)
        Try
            grvSemg.NTSSetParam(oMenu, oApp.Tr(Me, 128230023305002105, "Selezione Articoli in Esistenza"))
            tb_codmaga.NTSSetParamNUMTabe(oMenu, oApp.Tr(Me, 128230023305158278, "Articolo"), 200)
            tb_desmaga.NTSSetParamSTR(oMenu, oApp.Tr(Me, 131757042693588090, "Descrizione"), 0, True, False)

            grvSemg.NTSAllowDelete = False
            grvSemg.NTSAllowInsert = False
            grvSemg.NTSAllowUpdate = True

            NTSScriptExec("InitControls", Me, Nothing)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

        InitControlsBeginEndInit(Me, True)
    End Sub


    Public Overridable Sub InitEntity(ByRef cleBoll As CLEVEBOLL)
        oCleBoll = cleBoll
        AddHandler oCleBoll.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub FRMVESEMG_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            InitControls()

            ' The table is bound only here, so assigning dttMagaz after Load has no effect on the
            ' grid.
            dcSemg.DataSource = dttMagaz
            grSemg.DataSource = dcSemg

            If grvSemg.RowCount > 0 Then
                grvSemg.NTSMoveFirstRowColunn()
                grvSemg.Focus()
            End If


            GctlSetRoules()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdOk_Click(sender As Object, e As EventArgs) Handles cmdOk.Click
        Try
            ' With no current row, OK leaves nMagaz unchanged and keeps the form open.
            If grvSemg.NTSGetCurrentDataRow() Is Nothing Then Return
            nMagaz = NTSCInt(grvSemg.NTSGetCurrentDataRow()("tb_codmaga"))
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub cmdAnnulla_Click(sender As Object, e As EventArgs) Handles cmdAnnulla.Click
        Try
            ' Zero tells the caller that nothing was chosen.
            nMagaz = 0
            Me.Close()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub
End Class
