' Initializes a form that hosts a budget grid and a months grid, along with its toolbar and its
' link to a separately created entity object. Init must run before the form is used: it stores the
' menu, application and call parameters, then picks the working company. It builds the designer
' controls, then creates the entity through CLN__STD.NTSIstanziaDll. It then wires the entity's
' RemoteEvent to the form and initializes the entity with the remoting settings returned by the
' menu. The six read-only Moduli properties expose their backing _P fields.
Option Strict Off
Option Explicit On

Partial Public Class FRMCXBUDG
    Inherits SytaVan.FRM__CHIL

    ''' <summary>
    ''' Declaring these toolbar items WithEvents lets handler methods in the class attach to their
    ''' events through Handles clauses.
    ''' </summary>
    Public WithEvents tlbRecRiprist As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCancella As SytaVan.NTSBarButtonItem
    Public WithEvents tlbRicTotali As SytaVan.NTSBarButtonItem
    Public WithEvents tlbCollegati As SytaVan.NTSBarButtonItem
    Public WithEvents bu_dtoracalfp As SytaVan.NTSGridColumn
    Public WithEvents bu_dtoracalfc As SytaVan.NTSGridColumn
    Public WithEvents bu_dtoracalrp As SytaVan.NTSGridColumn
    Public WithEvents bu_dtoracalrc As SytaVan.NTSGridColumn
    Public WithEvents bu_dtoracalcons As SytaVan.NTSGridColumn
    Public WithEvents tlbCalcFormule As SytaVan.NTSBarMenuItem

    Public WithEvents NtsBarManager1 As SytaVan.NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As SytaVan.NTSBar
    Public WithEvents tlbApri As SytaVan.NTSBarButtonItem
    Public WithEvents tlbStrumenti As SytaVan.NTSBarSubItem
    Public WithEvents tlbGuida As SytaVan.NTSBarButtonItem
    Public WithEvents tlbEsci As SytaVan.NTSBarButtonItem
    Public WithEvents pnAll As SytaVan.NTSPanel
    ''' <summary>
    ''' grBudg and grMesi are separate grids, each paired with its own view, grvBudg and grvMesi.
    ''' </summary>
    Public WithEvents grBudg As SytaVan.NTSGrid
    Public WithEvents grvBudg As SytaVan.NTSGridView
    Public WithEvents pb_riga As SytaVan.NTSGridColumn
    Public WithEvents xx_ordin As SytaVan.NTSGridColumn
    Public WithEvents pb_codscbg As SytaVan.NTSGridColumn
    Public WithEvents xx_codscbg As SytaVan.NTSGridColumn
    Public WithEvents pb_ordin As SytaVan.NTSGridColumn
    Public WithEvents pb_codvoca As SytaVan.NTSGridColumn
    Public WithEvents xx_codvoca As SytaVan.NTSGridColumn
    Public WithEvents pb_formula As SytaVan.NTSGridColumn
    Public WithEvents pb_tipovoc As SytaVan.NTSGridColumn
    Public WithEvents pb_tipodatov As SytaVan.NTSGridColumn
    Public WithEvents pb_coddriv As SytaVan.NTSGridColumn
    Public WithEvents xx_coddriv As SytaVan.NTSGridColumn
    Public WithEvents pb_tipoconsu As SytaVan.NTSGridColumn
    Public WithEvents pb_gestqtab As SytaVan.NTSGridColumn
    Public WithEvents pb_darave As SytaVan.NTSGridColumn
    Public WithEvents pb_unmis As SytaVan.NTSGridColumn
    Public WithEvents grMesi As SytaVan.NTSGrid
    Public WithEvents grvMesi As SytaVan.NTSGridView
    Public WithEvents GridColumn10 As SytaVan.NTSGridColumn
    Public WithEvents GridColumn11 As SytaVan.NTSGridColumn
    Public WithEvents xx_mese As SytaVan.NTSGridColumn
    Public WithEvents bu_qta As SytaVan.NTSGridColumn

	''' <summary>
	''' Each of these getters assigns its backing field to the property name instead of using
	''' Return; none of them has a setter.
	''' </summary>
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
    ''' Returns True only when the entity has been created and its own Init succeeds; every failure
    ''' path ends with False.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Try

            oMenu = Menu
            oApp = oMenu.App
            oCallParams = Param

            ' An empty Ditta falls back to the application's current company, so callers may omit
            ' the argument.
            If Ditta <> "" Then
                Me.DittaCorrente = Ditta
            Else
                Me.DittaCorrente = oApp.Ditta
            End If

            Call InitializeComponent()
            ' This must follow InitializeComponent, because Me.Size only holds the designed size
            ' after that call, which makes the designed size the smallest allowed size.
            Me.MinimumSize = Me.Size

            Dim s As String = ""

            Dim o As Object = Nothing

            ' On failure, s is passed into the error text between pipe characters, and the form
            ' stops without assigning oCleBudg.
            If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNCXBUDG", "BECXBUDG", o, s, False, "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222114531250, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & s & "|"))
                Return False
            End If

            oCleBudg = o

            ' Remoting fills strRemoteServer and strRemotePort by reference, and they are passed
            ' straight to the entity's Init below.
            bRemoting = Menu.Remoting("BNCXBUDG", strRemoteServer, strRemotePort)
            ' The handler is attached before oCleBudg.Init, so any RemoteEvent raised during that
            ' call already reaches GestisciEventiEntity.
            AddHandler oCleBudg.RemoteEvent, AddressOf Me.GestisciEventiEntity
            If Not oCleBudg.Init(Me.oApp, Me.oScript, Me.oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then
                Return False
            End If

            Return True

        Catch e As Exception

            ' After GestError the function reaches its end without a Return, so Visual Basic
            ' returns the Boolean default, False.
            CLN__STD.GestError(e, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)

        End Try

    End Function

End Class
