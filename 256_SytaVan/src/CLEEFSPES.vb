' Business-entity class that stores the values exchanged with several forms and prepares a
' header-table dataset for editing. Init first points the base class at the BDEFSPES data layer
' and casts the result to oCldSpes. It then loads a second entity, BE__SEND, from the BDEFELEF
' library at runtime and initialises it. TestateApri attaches two handlers to the SPTESTATE column
' events. These handlers talk to each other through the base field strPrevCelValue, track edits in
' bTestateHasChanges, and pass each column change by reflection to a public method named after
' that column, if one exists.
Option Strict Off
Option Explicit On

Imports System.Collections.Generic
Imports System.Data
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO

Partial Public Class CLEEFSPES
	Inherits CLE__BASE
	'------------------------------------------------------------------------------
	Public oCldSpes As CLDEFSPES
	''' <summary>
	''' Created only in Init, so it stays Nothing if Init returns False.
	''' </summary>
	Public oCleSend As CLE__SEND

	'Parametri passati da FRMLBMENU
	Public bNew As Boolean = False
	Public bModuloANG As Boolean = False
	Public bModuloBL As Boolean = False
	Public bModuloSP As Boolean = False

	Public bAggiornaDaANASTO As Boolean = False

	Public bAggiornaRiepilogativo As Boolean = False

	Public lIdelab As Integer = 0
	Public lConto As Integer = 0

	Public strParivaTest As String = ""
	Public strCodfisTest As String = ""
	Public strPicfokTest As String = ""

	Public strMessageNumerazione As String = ""

	Public strPartitaIvaAzienda As String = ""
	Public strCodiceFiscaleAzienda As String = ""


	Public strTabella As String = "SPRIGHE"
	Public strQuadro As String = ""
	Public strFormato As String = ""
	Public strDescriz As String = ""
	''' <summary>
	''' Set by TestateApri, which is also where the column handlers are attached to this dataset's
	''' SPTESTATE table.
	''' </summary>
	Public dsTestateShared As DataSet
	''' <summary>
	''' Reset to False in TestateApri after defaults are accepted; set to True by
	''' TestateAfterColUpdate for any real change except to the xxx_sel column.
	''' </summary>
	Public bTestateHasChanges As Boolean = False

	Public dsRigheShared As DataSet
	Public bRigheHasChanges As Boolean = False

	Public dttTestata As DataTable

	Public strNomeFileLOG As String

	'Parametro passato da FRMLBREPORT
	Public nReesAnno As Integer = 0

	Public strNamePathFilePDF As String = ""

	'Parametri passati da FRMNEWSPESOMETRO
	Public bNuspAnnullato As Boolean = False
	Public lNuspIdelab As Integer = 0
	Public strNuspDescriz As String = ""
	Public nNuspAnno As Integer = 0
	Public nNuspMeseBL As Integer = 0

	Public nNuspMeseSE As Integer = 0

	Public strNuspTipocom As String = ""
	Public strNuspProtcom As String = ""
	Public lNuspProtdoc As Integer = 0
	Public nNuspMeseAnnullamento As Integer = 0
	Public strNuspFormato As String = ""
	Public bNuspSpesometro As Boolean = False
	Public bNuspTurismo As Boolean = False
	Public bNuspBlackList As Boolean = False
	Public bNuspAcquistiRSM As Boolean = False
	Public bNuspArrotondamentoDifetto As Boolean = False
	Public nNuspUsa As Integer = 0
	Public bNuspVenditeRSM As Boolean = False

	'Parametri passati da FRMDUPLSPESOMETRO
	Public bDuplAnnullato As Boolean = False
	Public lDuplIdelabIn As Integer = 0

	Public lDuplIdelabOu As Integer = 0
	Public strDuplDescriz As String = ""
	Public strDuplTipocom As String = ""
	Public strDuplProtcom As String = ""
	Public lDuplProtdoc As Integer = 0

	'Parametri passati da FRMAPRIPROG
	Public bApspAnnullato As Boolean = False
	Public lApspIdelab As Integer = 0


	'Parametri passati da FRMDATISPESOMETRO
	Public bDatiAnnullato As Boolean = False
	Public bDatiStampaModello As Boolean = False
	Public bDatiStampaQuadri As Boolean = False
	Public bDatiSelTab As Boolean = False
	Public bDatiPersonaFisica As Boolean = False
	Public bDatiInviaEmail As Boolean = False

	Public nDatiA4 As Integer = 0
	Public strDatiB2 As String = ""
	Public strDatiB27 As String = ""
	Public strDatiB28 As String = ""
	Public strDatiB29 As String = ""
	Public strDatiB30 As String = ""
	Public strDatiB31 As String = ""
	Public strDatiB32 As String = ""
	Public strDatiB33 As String = ""
	Public nDatiB34 As Integer = 0
	Public strDatiB35 As String = ""
	Public strDatiB36 As String = ""
	Public strDatiB37 As String = ""
	Public strDatiB38 As String = ""

	Public strDatiB41 As String = ""
	Public strDatiB42 As String = ""
	Public strDatiB43 As String = ""
	Public strDatiB44 As String = ""
	Public strDatiB45 As String = ""
	Public strDatiB46 As String = ""
	Public nDatiB47 As Integer = 0
	Public strDatiB48 As String = ""
	Public strDatiB49 As String = ""
	Public strDatiB50 As String = ""
	Public strDatiB51 As String = ""
	Public strDatiB52 As String = ""
	Public strDatiB53 As String = ""
	Public nDatiB54 As Integer = 0
	Public strDatiB56 As String = ""

	Public strDatiPath As String = ""
	Public strDatiEmail1 As String = ""
	Public strDatiEmail2 As String = ""
	Public bDatiZipFile As Boolean = False

	'Parametri Passati da FRMDELSPESOMETRO
	Public bSespAnnullato As Boolean = False
	Public lSespIdelab As Integer = 0
	Public bInquAnnullato As Boolean = False
	Public bInquNoUlterioriQuadri As Boolean = False
	Public strInquQuadro As String = ""
	Public nMaxRighePerFile As Integer = 0
	Public nTotaleFilesGenerati As Integer = 0

	' Parametri passati da FRMPIVECODFIS
	Public bPicfAnnullato As Boolean = False
	Public strPiCfOut As String = ""
	Public nPiCfTipoRicerca As Integer = 0 'Codice Fiscale

	''' <summary>
	''' Backing fields for the read-only Moduli properties below; ModuliExt starts at 272 and the
	''' rest start at zero.
	''' </summary>
	Private Moduli_P As Integer = 0
	Private ModuliExt_P As Integer = 272
	Private ModuliSup_P As Integer = 0
	Private ModuliSupExt_P As Integer = 0
	Private ModuliPtn_P As Integer = 0
	Private ModuliPtnExt_P As Integer = 0

	Public ReadOnly Property Moduli() As Integer
		Get
			Return Moduli_P
		End Get
	End Property

	Public ReadOnly Property ModuliExt() As Integer
		Get
			Return ModuliExt_P
		End Get
	End Property

	Public ReadOnly Property ModuliSup() As Integer
		Get
			Return ModuliSup_P
		End Get
	End Property

	Public ReadOnly Property ModuliSupExt() As Integer
		Get
			Return ModuliSupExt_P
		End Get
	End Property

	Public ReadOnly Property ModuliPtn() As Integer
		Get
			Return ModuliPtn_P
		End Get
	End Property

	Public ReadOnly Property ModuliPtnExt() As Integer
		Get
			Return ModuliPtnExt_P
		End Get
	End Property

	Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean,
								 ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean

		Me.SetDbVersionNeeded(19, 7)

		' Swapping the name only when it still holds the base default lets MyBase.Init create the
		' BDEFSPES data layer, while a name already set by a derived class is kept.
		If Me.strNomeDal = "BD__BASE" Then Me.strNomeDal = "BDEFSPES"

		MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

		' The cast works only if the data layer created by the base derives from CLDEFSPES;
		' otherwise it throws InvalidCastException.
		oCldSpes = CType(ocldBase, CLDEFSPES)

		oCldSpes.Init(oApp)

		Dim oCleSendTmp As Object = Nothing
		Dim strError As String = ""
		' The class is loaded by library and class name at runtime and returned through the ByRef
		' object. On failure an error event is raised only when an error text came back, and Init
		' returns False.
		If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir,
										oApp.NetDir,
										"BDEFELEF",
										"BE__SEND",
										 oCleSendTmp,
										 strError,
										 False, "", "") Then

			If strError <> "" Then
				ThrowRemoteEvent(New NTSEventArgs("", strError))
			End If

			Init = False
			Exit Function
		End If

		oCleSend = CType(oCleSendTmp, CLE__SEND)

		' Gets the same application, script engine, menu and remoting arguments as this entity, so
		' both work in the same context.
		oCleSend.Init(oApp, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

		Init = True

	End Function

	''' <summary>
	''' Defaults are written before the handlers are attached and then accepted, so they neither run
	''' the column hooks nor count as pending changes. If an error is reported as an event instead
	''' of being thrown, the function returns False.
	''' </summary>
	Public Overridable Function TestateApri(ByRef ds As DataSet) As Boolean
		Try

			TestateSetDefaultValue(ds)

			dsTestateShared = ds
			AddHandler ds.Tables("SPTESTATE").ColumnChanging, AddressOf TestateBeforeColUpdate
			AddHandler ds.Tables("SPTESTATE").ColumnChanged, AddressOf TestateAfterColUpdate

			ds.Tables("SPTESTATE").AcceptChanges()
			bTestateHasChanges = False
			Return True

		Catch ex As Exception
			' Depending on the base setting, the error is either rethrown as NTSException or
			' raised as a remote event; the same pattern appears in the other handlers.
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function


	''' <summary>
	''' Runs after each SPTESTATE column change. The marker test skips changes that
	''' TestateBeforeColUpdate judged to be no change at all.
	''' </summary>
	Public Overridable Sub TestateAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try

			' Example: the column CODICE is set to its current value, so the Before handler stores
			' "CODICE;". Here the marker is found at index 0, 6 + 1 = 7 characters are removed,
			' and the method exits without raising events or calling hooks.
			If Me.strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";") > -1 Then
				strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";"), e.Column.ColumnName.ToUpper().Length + 1)
				Exit Sub
			End If

			If Not e.Column.ColumnName.ToLower = "xxx_sel" Then
				Me.bTestateHasChanges = True
			End If


			' Payload is "table§column", for example "SPTESTATE§codice", so listeners know which
			' cell changed.
			Me.ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

			e.Row.EndEdit()

			e.Row.EndEdit()

			' GetMethod on Me.GetType() finds public methods in derived classes as well. The name
			' match is case-sensitive, so a hook for CODICE must be named
			' TestateAfterColUpdate_codice.
			Dim strMethodName As String = "TestateAfterColUpdate_" & e.Column.ColumnName.ToLower
			Dim thismethod As System.Reflection.MethodInfo = Me.GetType().GetMethod(strMethodName)
			If Not thismethod Is Nothing Then 'Esiste un metodo con il nome della colonna chiamo il metodo
				' An exception thrown inside the hook arrives wrapped by reflection and is handled
				' by the Catch below.
				thismethod.Invoke(Me, New Object() {sender, e})
			End If

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try

	End Sub

	''' <summary>
	''' Runs before each SPTESTATE value is stored. A per-column hook gets the same event arguments,
	''' so it can inspect the proposed value before it is written.
	''' </summary>
	Public Overridable Sub TestateBeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
		Try

			'Verifica se c'è stato effettivamente un cambiamento
			If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
				' Assigning instead of appending means only one marker exists at a time;
				' TestateAfterColUpdate removes it again when the same column's change completes.
				Me.strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
				Exit Sub
			End If

			' Same naming rule as the After handler: prefix plus the column name in lower case,
			' for example TestateBeforeColUpdate_codice.
			Dim strMethodName As String = "TestateBeforeColUpdate_" & e.Column.ColumnName.ToLower
			Dim thismethod As System.Reflection.MethodInfo = Me.GetType().GetMethod(strMethodName)
			If Not thismethod Is Nothing Then 'Esiste un metodo con il nome della colonna chiamo il metodo
				thismethod.Invoke(Me, New Object() {sender, e})
			End If

		Catch ex As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Sub

End Class
