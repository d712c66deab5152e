''' <summary>
''' Shows two read-only grids of records linked to a row passed in by the caller, with the data
''' loaded through a separate entity object. Callers must call Init first, which stores the menu,
''' application and call parameters and builds the controls. They must then call InitEntity before
''' the form loads, because Load calls ApriCollegati on that entity. On Load, the entity fills
''' dsColl from the DataRow held in oCallParams.ctlPar1. Its ANAGCA2 and TABDRIV tables then reach
''' grColl and grRiba through the binding sources dcColl and dcRiba.
''' </summary>
Public Class FRMCXCOLL

#Region "dichiarazioni private"
	''' <summary>
	''' The values are set here and only read by the read-only properties below.
	''' </summary>
	Private Moduli_P As Integer = 1073741823
	Private ModuliExt_P As Integer = 1073741823
	Private ModuliSup_P As Integer = 0
	Private ModuliSupExt_P As Integer = 0
	Private ModuliPtn_P As Integer = 0
	Private ModuliPtnExt_P As Integer = 0
#End Region

#Region "dichiarazioni public"

	Public ocleBudg As CLECXBUDG

	Public dsColl As DataSet
	Public dcColl As New BindingSource
	Public dcRiba As New BindingSource
	Public oCallParams As CLE__CLDP
#End Region

	Public ReadOnly Property Moduli() As Integer
		Get
			Moduli = Moduli_P
		End Get
	End Property

	Public ReadOnly Property ModuliExt() As Integer
		Get
			ModuliExt = ModuliExt_P
		End Get
	End Property

	Public ReadOnly Property ModuliSup() As Integer
		Get
			ModuliSup = ModuliSup_P
		End Get
	End Property

	Public ReadOnly Property ModuliSupExt() As Integer
		Get
			ModuliSupExt = ModuliSupExt_P
		End Get
	End Property

	Public ReadOnly Property ModuliPtn() As Integer
		Get
			ModuliPtn = ModuliPtn_P
		End Get
	End Property

	Public ReadOnly Property ModuliPtnExt() As Integer
		Get
			ModuliPtnExt = ModuliPtnExt_P
		End Get
	End Property

	''' <summary>
	''' Returns True only if every step completes; after an exception GestError is called and the
	''' result stays at the Boolean default False. An empty Ditta falls back to the application's
	''' own company.
	''' </summary>
	Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
		Try
			oMenu = Menu
			oApp = oMenu.App
            oCallParams = Param

            If Ditta <> "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If

			Me.InitializeComponent()

			' This runs after InitializeComponent, so the designed size becomes the smallest size
			' the user can shrink the window to.
			Me.MinimumSize = Me.Size

			Init = True

		Catch ex As Exception
			GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Function

	Public Overridable Sub InitEntity(ByRef CleBudg As CLECXBUDG)
		Me.ocleBudg = CleBudg
		' The handler stays attached to the entity's RemoteEvent for as long as the entity lives.
		AddHandler Me.ocleBudg.RemoteEvent, AddressOf Me.GestisciEventiEntity
	End Sub

	Public Overridable Sub FRMCXCOLL_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		Try
			' dsColl is tested for Nothing because Load may have closed the form before any data
			' set was loaded; disposal errors are swallowed so closing cannot fail.
			dcColl.Dispose()
			If Not dsColl Is Nothing Then
				dsColl.Dispose()
			End If
		Catch ex As Exception
		End Try
	End Sub

	Public Overridable Sub FRMCXCOLL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Try

			Me.InitControls()

            ' ctlPar1 must hold a DataRow, otherwise the cast throws; a False result closes the
            ' form before any grid is bound.
            If Not ocleBudg.ApriCollegati(CType(oCallParams.ctlPar1, DataRow), dsColl) Then
                Me.Close()
                Exit Sub
            End If

            Me.dcColl.DataSource = dsColl.Tables("ANAGCA2")
            Me.grColl.DataSource = Me.dcColl

            Me.dcRiba.DataSource = dsColl.Tables("TABDRIV")
            Me.grRiba.DataSource = Me.dcRiba

            ' Marks the freshly loaded rows as unchanged, so loading itself leaves no pending
            ' edits.
            dsColl.AcceptChanges()

            '------ SUGGERISCE LI SCROLL DEI CAMPI NELLA GRIGLIA CON ULTIMO ACCESSO --------
            Me.GctlSetRoules()
            '--------------------------------------------------------------------------------

		Catch EX As Exception
			GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
	End Sub

	Public Overridable Sub InitControls()
		' Inizializzazione dei controlli della form
		Me.InitControlsBeginEndInit(Me, False)
		Try
			Me.grvColl.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129785286880362062, "Collegati"))
            Me.ac_conto.NTSSetParamNUM(Me.oMenu, Me.oApp.Tr(Me, 129350611781842130, "Conto"), "0", 9, 0, 999999999)
            Me.ac_descr1.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 129350611781998291, "Descr."), 0, True)

			Me.grvRiba.NTSSetParam(Me.oMenu, Me.oApp.Tr(Me, 129785287030661094, "Ribaltamenti"))
            Me.tb_coddriv.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 129350611782466774, "Ribaltamento"), 0, True)
            Me.tb_desdriv.NTSSetParamSTR(Me.oMenu, Me.oApp.Tr(Me, 129350611782622935, "Descr."), 0, True)

			Me.grvRiba.NTSAllowDelete = False
			Me.grvRiba.NTSAllowInsert = False
            Me.grvRiba.NTSAllowUpdate = False

            Me.grvColl.NTSAllowDelete = False
            Me.grvColl.NTSAllowInsert = False
            Me.grvColl.NTSAllowUpdate = False

			Me.NTSScriptExec("InitControls", Me, Nothing)
		Catch EX As Exception
			GestError(EX, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
		End Try
		' This sits outside the Try, so the end-of-init call still runs when a setup step throws.
		Me.InitControlsBeginEndInit(Me, True)
	End Sub

End Class
