' Initialises a child form that hosts a document-handling entity loaded at run time. Init takes
' the caller's menu, application and parameters, picks the working company, builds and sizes the
' form, then loads and casts the entity and subscribes to its remote events. Init returns True
' only when every step succeeds. The read-only Moduli properties pass through the matching _P
' values unchanged.
Imports System.io
Imports System.Data.OleDb
Imports System.Runtime.InteropServices

Imports SytaVan.CLN__STD

Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL

    Public WithEvents tlbAggCorrFF As NTSBarMenuItem
    Public WithEvents xxo_valoreiva As NTSGridColumn
    Public WithEvents xxo_percricarico As NTSGridColumn
    Public WithEvents xxo_percmargine As NTSGridColumn
    Public WithEvents xxo_marginevalore As NTSGridColumn

#Region " Dichiarazione Variabili"
	'-------> Riferimento alla classe Enterprise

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
#End Region
	Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
		Try
			oMenu = Menu
			oApp = oMenu.App
			oCallParams = Param

			' An empty Ditta argument falls back to the application's current company.
			If Ditta <> "" Then DittaCorrente = Ditta Else DittaCorrente = oApp.Ditta

			InitializeComponent()

			Me.Height = 517

			' Set after fixing Height, so the form cannot shrink below 517 pixels high or its
			' designed width.
			Me.MinimumSize = Me.Size

			Dim EntityObject As Object = Nothing
			Dim ErrLoadLib As String = ""
			' On failure the loader's error text is shown between pipe characters and Init returns
			' False before the entity is used.
			If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVEBOLL", EntityObject, ErrLoadLib) Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222114531250, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & ErrLoadLib & "|"))
				Init = False
                Exit Function
			End If
			oCleBoll = CType(EntityObject, CLEVEBOLL)

            bRemoting = Menu.Remoting("BNVEBOLL", strRemoteServer, strRemotePort)
            ' Subscribing before the entity's Init means any RemoteEvent raised during that call
            ' already reaches GestisciEventiEntity.
            AddHandler oCleBoll.RemoteEvent, AddressOf GestisciEventiEntity

            If Not oCleBoll.Init(oApp, oScript, oMenu.oCleComm, "", bRemoting, strRemoteServer, strRemotePort) Then
                Init = False
                Exit Function
            End If

			Init = True
		Catch ex As Exception
			' The exception is only logged; Init is never assigned here, so the function returns
			' False.
			Dim err As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile)
		End Try
    End Function
End Class
