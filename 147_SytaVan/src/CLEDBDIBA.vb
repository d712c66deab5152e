' Manages the header record of a bill of materials ("Distinta Base") and keeps the shared
' DataSets, change flags and article attributes that the rest of the class and its callers use.
' Init must run first: it binds oCldDiba, the data-access object that Apri, NuovoStato0, Nuovo and
' Duplica all call. Apri loads an existing bill by the code held in strDibaCoddb. NuovoStato0
' checks the parent article and then calls Nuovo to create an empty header. Both paths fill the
' variant-structure fields, set column defaults through SetDefaultValue, publish the DataSet in
' dsShared and attach the DISTBAS column-change handlers. Errors are either rethrown as
' NTSException or raised as a remote event, depending on GestErrorCallThrow.
Imports System
Imports Microsoft.VisualBasic
Imports System.Data
Imports System.Data.OleDb

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD


Partial Public Class CLEDBDIBA
	Inherits CLE__BASN
	Public oCldDiba As CLDDBDIBA
	''' <summary>
	''' Apri and Nuovo point this at the caller's DataSet, so edits made by the caller and by this
	''' class affect the same tables.
	''' </summary>
	Public dsShared As DataSet
	''' <summary>
	''' Apri resets this to False after a load, and Nuovo sets it to True so that a freshly created
	''' header counts as unsaved.
	''' </summary>
	Public bHasChanges As Boolean = False
	Public dsCicliShared As DataSet
	Public bCicliHasChanges As Boolean = False
	Public dsMovdisShared As DataSet
	Public bMovdisHasChanges As Boolean = False
	Public dttTc As New DataTable
	Public dsDbnoShared As DataSet
	Public bDbnoHasChanges As Boolean = False
	Public dsAbtcShared As DataSet
	Public bAbtcHasChanges As Boolean = False
	Public dsAbttShared As DataSet
	Public bAbttHasChanges As Boolean = False
	Public dttTcp As New DataTable
	Public dttTcf As New DataTable
	Public bModTCP As Boolean
	Public bModTCO As Boolean
	Public nCodTagl As Integer
	Public strDibaNomOp As String
	Public strDibaCodAz As String
	Public strDibaTipoDoc As String
	Public strGesvar As String
	Public strTipoOpz As String
	Public dCicliMaxRiga As Decimal
	Public strKeyNodePFSL As String
	Public dMovdisMaxRiga As Decimal
	Public dMaxFase As Decimal

	Public bDibaOpen As Boolean
	Public strFilCodArtPad As String
	Public strDibaCoddb As String
	''' <summary>
	''' Apri reloads the parent article's attributes only when this equals strDibaCoddb. For any
	''' other bill code, the values from the earlier load stay in place.
	''' </summary>
	Public strFirstDibaCoddb As String
	Public strPrevar As String
	Public strCodroot As String
	Public strArtipo As String
	''' <summary>
	''' The "Padin" fields are filled from the same article columns, at the same moment, as the
	''' matching fields without the suffix.
	''' </summary>
	Public strGesvarPadin As String
	Public strArtipoPadin As String
	Public strTipoOpzPadin As String
	Public strCodrootPadin As String
	Public strPrevarPadin As String
	''' <summary>
	''' These fields describe the variant code structure. When ar_gesvar is "S" they are read from
	''' ARTROOT. Otherwise nNumliv and nLungvar1-3 are 0 and nLungroot is CodartMaxLen, so the whole
	''' article code counts as root.
	''' </summary>
	Public nNumliv As Integer
	Public nLungroot As Integer

	Public nLungvar1 As Integer
	Public nLungvar2 As Integer
	Public nLungvar3 As Integer
	Public bDibaGruppo As Boolean
	Public strCodiceRoot As String

	Public dQtaMovDis As Decimal

	Public stredFilCodClientiForm As String
	Public stredFilCommForm As String
	Public bIsCiclico As Boolean
	Public strIsCiclicoMd_codfigli As String
	Public bFirstTime As Boolean
	Public stredCodFi As String
	Public strlbDesFi As String
	Public strCommMd_codfigli As String
	Public strCommAr_descr As String

	Public dCommRiga As Decimal
	Public strCodartaperto As String
	Public strCodartnuovo As String
	Public bAttrez As Boolean
	Public bEsec As Boolean
	Public bControllaMaterialeEsistente As Boolean
	Public nIncrementaContatoreRiga As Integer
	Public bVisualizzaNoteArticoloFiglio As Boolean
	Public strOrder As String

	Public strAbtcCoddb As String
	Public dAbtcRiga As Decimal
	Public strAbtcCodfigli As String
	Public strAbtcDesfigli As String
	Public strAbtcTipoLegame As String
	Public nAbtcCodTaglF As Integer

	Public strDbnoCodDB As String
	Public strCodPadre As String
	Public strdtInVal As String
	Public lCodClie As Integer
	Public lCommeca As Integer
	Public lLottoIn As Integer
	Public bDbnoAnnulla As Boolean
	Public strDbifCodDB As String
	Public strCodArtPad As String
	Public strDataValid As String
	Public strCodClienti As String
	Public strComm As String
	Public strLOTTO As String
	Public bDbifAnnulla As Boolean

	Public strDudbCodart As String
	Public bDudbAll As Boolean

	Public bDbcoAnnulla As Boolean
	Public nComm As Integer

	''' <summary>
	''' SetDefaultValue fills this group and the Movdis and Cicli groups below. Each group gets the
	''' same ScriviActlog setting and differs only in the object name and the description.
	''' </summary>
	Public strActLog As String
	Public strActLogProg As String
	Public strActLogNomOggLog As String
	Public strActLogDesLog As String

	Public MovdisstrActLog As String
	Public MovdisstrActLogProg As String
	Public MovdisstrActLogNomOggLog As String
	Public MovdisstrActLogDesLog As String

	Public CiclistrActLog As String
	Public CiclistrActLogProg As String
	Public CiclistrActLogNomOggLog As String
	Public CiclistrActLogDesLog As String

	Public ChmostrActLog As String
	Public ChmostrActLogProg As String
	Public ChmostrActLogNomOggLog As String
	Public ChmostrActLogDesLog As String

	Public ChcistrActLog As String
	Public ChcistrActLogProg As String
	Public ChcistrActLogNomOggLog As String
	Public ChcistrActLogDesLog As String

	'*************	Gestione tabella figli attrezzaggio (ATTREZ)	****************************
	Public dsChmoShared As DataSet
	Public bChmoHasChanges As Boolean = False
	Public strChmoCoddb As String
	Public dChmoRiga As Decimal
	Public strChmoCodfigli As String
	Public strChmoDesfigli As String

	'*************	Gestione tabella convalidazione fasi lavorazione (LAVO)	****************************
	Public dsChciShared As DataSet
	Public bChciHasChanges As Boolean = False
	Public strChciCoddb As String
	Public dChciRiga As Decimal
	Public nChciFase As Integer
	Public nChciCodlavo As Integer
	Public strChciDeslavo As String
	Public dInizioValMateriali As Date
	Public dInizioValLavorazioni As Date

	Public bUsaFiltroCommessa As Boolean
	Public bUsaFiltroPadre As Boolean
	Public nMagazzino As Integer
	Public bModifColliSuQuant As Boolean
	Public bTrattaFasiFino32000 As Boolean
	Public bControllaLegameArtTC As Boolean
	Public bControllaAbbinamenti As Boolean
	Public strRiapri As String

	''' <summary>
	''' These read-only properties expose the private values below unchanged. By default Moduli is
	''' 64 and the others are 0.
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

	Private Moduli_P As Integer = 64
	Private ModuliExt_P As Integer = 0
	Private ModuliSup_P As Integer = 0
	Private ModuliSupExt_P As Integer = 0
	Private ModuliPtn_P As Integer = 0
	Private ModuliPtnExt_P As Integer = 0

	' da usare dalle form rappresentazioni grafiche
	Public strChild As String = ""
	Public bNonRicalcolare As Boolean = False
	Public nFiltroCommessa As Integer = 0
	Public oCleCkdb As CLE__CKDB
	''' <summary>
	''' Init renames the generic data-layer name "BD__BASE" to "BDDBDIBA" before the base Init runs.
	''' It then reuses the base's ocldBase as oCldDiba. Always returns True once no exception is
	''' raised.
	''' </summary>
	Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
  
	If strNomeDal = "BD__BASE" Then strNomeDal = "BDDBDIBA"

    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

    ' Both fields hold the same object. The CLDDBDIBA type gives access to its specific methods,
    ' and the assignment fails at run time if ocldBase is of another type.
    oCldDiba = ocldBase
   
    oCldDiba.Init(oApp)
    Return True
  End Function

	''' <summary>
	''' Apri loads the bill whose code is already in strDibaCoddb; the company comes from strDitta
	''' and becomes strDittaCorrente. It returns False when the read fails or finds no DISTBAS row.
	''' On an exception that is not rethrown, it ends without a Return, so the result is also False.
	''' </summary>
	Public Overridable Function Apri(ByVal strDitta As String, ByVal stredFilCodArtPad As String, ByRef strTesto As String, ByRef strKey As String, ByVal stredDescr As String, ByRef ds As DataSet) As Boolean
		Dim bOk As Boolean = False
		Dim ods1 As DataSet = Nothing
		Dim ods2 As DataSet = Nothing
		Dim dttArtico As New DataTable

		Try
			strDittaCorrente = strDitta

			bOk = oCldDiba.GetData(strDittaCorrente, strDibaCoddb, ds)
			If bOk = False Then
				Apri = False
				Exit Function
			End If
			' An empty result means the code does not exist. The user is told and nothing is
			' shared or hooked.
			If ds.Tables("DISTBAS").Rows.Count = 0 Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128782391715455756, "Distinta Base inesistente.")))
				Apri = False
				Exit Function
			End If
			' Defaults from the database schema are applied first, and then SetDefaultValue
			' overrides the columns it sets explicitly.
			oCldDiba.SetTableDefaultValueFromDB("DISTBAS", ds)
			SetDefaultValue(ds)
			dsShared = ds
			'----- verifica sugli attributi della distinta

			If strFirstDibaCoddb = strDibaCoddb Then
				' Row 0 of ARTICO is read with no row check. The parent article is expected to
				' exist whenever a bill is opened with its own code.
				oCldDiba.ApriGetArtico(strDitta, stredFilCodArtPad, strDibaCoddb, ods1)
				With ods1.Tables("ARTICO").Rows(0)

					strTipoOpz = NTSCStr(.Item("ar_tipoopz"))
					strGesvar = NTSCStr(.Item("ar_gesvar"))
					nCodTagl = NTSCInt(.Item("ar_codtagl"))
					strPrevar = NTSCStr(.Item("ar_prevar"))
					strCodroot = NTSCStr(.Item("ar_codroot"))
					strArtipo = NTSCStr(.Item("ar_tipo"))
					strGesvarPadin = NTSCStr(.Item("ar_gesvar"))
					strArtipoPadin = NTSCStr(.Item("ar_tipo"))
					strTipoOpzPadin = NTSCStr(.Item("ar_tipoopz"))
					strCodrootPadin = NTSCStr(.Item("ar_codroot"))
					strPrevarPadin = NTSCStr(.Item("ar_prevar"))
					' Only articles with variant management ("S") have an ARTROOT structure. Its
					' first row supplies the level count and the segment lengths.
					If strGesvar = "S" Then
						oCldDiba.GetArtRoot(strDitta, strCodroot, strDibaCoddb, ods2)
						nNumliv = NTSCInt(ods2.Tables("ARTROOT").Rows(0).Item("arr_numliv"))
						nLungroot = NTSCInt(ods2.Tables("ARTROOT").Rows(0).Item("arr_lungroot"))
						nLungvar1 = NTSCInt(ods2.Tables("ARTROOT").Rows(0).Item("arr_lungvar1"))
						nLungvar2 = NTSCInt(ods2.Tables("ARTROOT").Rows(0).Item("arr_lungvar2"))
						nLungvar3 = NTSCInt(ods2.Tables("ARTROOT").Rows(0).Item("arr_lungvar3"))

					Else
						nNumliv = 0
						nLungroot = CodartMaxLen
						nLungvar1 = 0
						nLungvar2 = 0
						nLungvar3 = 0
					End If
				End With
			End If

			' strTesto and strKey identify the node for the caller. For example, with code "DB1"
			' and filter "abc", strTesto is "DB1 - " and strKey is "DB1", a line feed, a tab and
			' "ABC". With an empty filter, strKey ends in "DB1" instead.
			strTesto = strDibaCoddb & " - "
			strKey = strDibaCoddb & Chr(10) & vbTab
			If Len(stredFilCodArtPad) = 0 Then
				strKey = strKey & strDibaCoddb
			Else
				strKey = strKey & UCase(stredFilCodArtPad)
			End If

			AddHandler dsShared.Tables("DISTBAS").ColumnChanging, AddressOf BeforeColUpdate
			AddHandler dsShared.Tables("DISTBAS").ColumnChanged, AddressOf AfterColUpdate

			' Loading must not look like an edit, so the flag is cleared after the handlers are
			' attached.
			bHasChanges = False
			Return True

		Catch Excep As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Excep, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(Excep, Me, , oApp.InfoError)))
			End If
		Finally
		End Try
	End Function

	Public Overridable Sub SetDefaultValue(ByRef ds As DataSet)
		Try
			' A single space in the setting means it is undecided. The application-level
			' ScriviActlogD flag then turns logging on as "-1".
			strActLog = oCldDiba.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")
			If strActLog = " " Then
				If oApp.ScriviActlogD Then strActLog = "-1"
			End If
			strActLogProg = "BSDBDIBA"
			strActLogNomOggLog = "distbas"
			strActLogDesLog = oApp.Tr(Me, 128784010380313479, "dati relativi alla distinta base") ' "dati relativi alla distinta base"


			MovdisstrActLog = oCldDiba.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")
			If MovdisstrActLog = " " Then
				If oApp.ScriviActlogD Then MovdisstrActLog = "-1"
			End If
			MovdisstrActLogProg = "BSDBDIBA"
			MovdisstrActLogNomOggLog = "movdis"
			MovdisstrActLogDesLog = oApp.Tr(Me, 128784010353750809, "dati relativi ai materiali della distinta base")


			CiclistrActLog = oCldDiba.GetSettingBus("BSDBDIBA", "OPZIONI", ".", "ScriviActlog", "0", " ", " ")
			If CiclistrActLog = " " Then
				If oApp.ScriviActlogD Then CiclistrActLog = "-1"
			End If
			CiclistrActLogProg = "BSDBDIBA"
			CiclistrActLogNomOggLog = "cicli"
			CiclistrActLogDesLog = oApp.Tr(Me, 128784010398126093, "dati relativi alle fasi di lavorazione della distinta base")


			' These column defaults apply to rows added later, so new header rows carry the bill
			' code, the company and the "0"/"N" flags without further code.
			With ds.Tables("DISTBAS")
				.Columns("db_coddb").DefaultValue = strDibaCoddb
				.Columns("db_fascialiv").DefaultValue = "0"
				.Columns("db_fantasma").DefaultValue = "N"
				.Columns("db_gruppo").DefaultValue = "N"
				.Columns("codditt").DefaultValue = strDittaCorrente
			End With
		Catch Excep As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Excep, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(Excep, Me, , oApp.InfoError)))
			End If
		Finally
		End Try
	End Sub

	''' <summary>
	''' NuovoStato0 reads the article named by strDibaCoddb and stores its attributes. It refuses
	''' variants and asks for confirmation when the article already belongs to another bill. Only
	''' then does it call Nuovo.
	''' </summary>
	Public Overridable Function NuovoStato0(ByRef ds As DataSet, ByVal strlbFilCodArtPad As String) As Boolean
		Dim dttArtico As New DataTable
		Dim CodPadreCD As String
		Dim oBTB As NTSEventArgs = Nothing
		Try
			' The result of ValCodiceDb is not checked; the next lines read row 0 of dttArtico
			' directly.
			oCldDiba.ValCodiceDb(strDibaCoddb, strDittaCorrente, "ARTICO", "S", "", dttArtico)


			strTipoOpz = NTSCStr(dttArtico.Rows(0).Item("ar_tipoopz"))
			strGesvar = NTSCStr(dttArtico.Rows(0).Item("ar_gesvar"))
			nCodTagl = dttArtico.Rows(0).Item("ar_codtagl")
			strPrevar = NTSCStr(dttArtico.Rows(0).Item("ar_prevar"))
			strCodroot = NTSCStr(dttArtico.Rows(0).Item("ar_codroot"))
			' CodPadreCD ends up as the article's current ar_coddb text, which is empty when the
			' article has no bill.
			CodPadreCD = NTSCStr(IIf(NTSCStr(dttArtico.Rows(0).Item("ar_coddb")) = "", "", NTSCStr(dttArtico.Rows(0).Item("ar_coddb"))))
			strArtipo = NTSCStr(dttArtico.Rows(0).Item("ar_tipo"))
			strGesvarPadin = NTSCStr(dttArtico.Rows(0).Item("ar_gesvar"))
			strArtipoPadin = NTSCStr(dttArtico.Rows(0).Item("ar_tipo"))
			strTipoOpzPadin = NTSCStr(dttArtico.Rows(0).Item("ar_tipoopz"))
			strCodrootPadin = NTSCStr(dttArtico.Rows(0).Item("ar_codroot"))
			strPrevarPadin = NTSCStr(dttArtico.Rows(0).Item("ar_prevar"))

			' The ARTROOT lookup uses the article's root code when it has one and falls back to
			' the bill code itself. dttArtico is reused to hold the result.
			If strGesvar = "S" Then
				If strCodroot <> "" Then
					oCldDiba.ValCodiceDb(strCodroot, strDittaCorrente, "ARTROOT", "S", "", dttArtico)
				Else
					oCldDiba.ValCodiceDb(strDibaCoddb, strDittaCorrente, "ARTROOT", "S", "", dttArtico)
				End If
				nNumliv = NTSCInt(dttArtico.Rows(0).Item("arr_numliv"))
				nLungroot = NTSCInt(dttArtico.Rows(0).Item("arr_lungroot"))
				nLungvar1 = NTSCInt(dttArtico.Rows(0).Item("arr_lungvar1"))
				nLungvar2 = NTSCInt(dttArtico.Rows(0).Item("arr_lungvar2"))
				nLungvar3 = NTSCInt(dttArtico.Rows(0).Item("arr_lungvar3"))

			Else
				nNumliv = 0
				nLungroot = CodartMaxLen
				nLungvar1 = 0
				nLungvar2 = 0
				nLungvar3 = 0
			End If

			' A variant-managed article with a non-empty root is a variant, not a root. A new bill
			' is rejected, and strDibaCoddb is cleared so no bill stays selected.
			If strGesvar = "S" And strCodroot <> "" Then
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128793648860705835, "Non è possibile inserire una nuova distinta su una variante: inserirla sul codice root")))
				strDibaCoddb = ""
				strlbFilCodArtPad = ""
				Return False
			End If


			' Any answer other than "YES" to the replacement question cancels creation and clears
			' the bill code, just as the variant case does.
			If CodPadreCD <> "" Then
				oBTB = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128793651830382456, "Attenzione. L'articolo su cui si vuole creare una nuova Distinta Base è già associato alla Distinta Base '|" & CodPadreCD & "|'. Proseguendo, quest'ultima verrà sostituita dalla nuova. Continuare?"))
				ThrowRemoteEvent(oBTB)
				If oBTB.RetValue <> "YES" Then
					strDibaCoddb = ""
					strlbFilCodArtPad = ""
					Return False
				End If
			End If

			If Not Nuovo(ds) Then Return False

			Return True

		Catch Excep As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Excep, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(Excep, Me, , oApp.InfoError)))
			End If
		End Try
	End Function

	''' <summary>
	''' Nuovo has the data layer create the header for strDibaCoddb and then reads an empty
	''' structure into ds. It replaces any rows with one new row that holds the key and default
	''' flags.
	''' </summary>
	Public Overridable Function Nuovo(ByRef ds As DataSet) As Boolean
		Dim bOk As Boolean = False
		Try
			oCldDiba.CreaDistbas(strDittaCorrente, strDibaCoddb)
			bOk = oCldDiba.GetDataNuovo(strDittaCorrente, ds)
			If bOk = False Then
				Return False
			End If
			oCldDiba.SetTableDefaultValueFromDB("DISTBAS", ds)
			SetDefaultValue(ds)
			dsShared = ds
			AddHandler dsShared.Tables("DISTBAS").ColumnChanging, AddressOf BeforeColUpdate
			AddHandler dsShared.Tables("DISTBAS").ColumnChanged, AddressOf AfterColUpdate

			' Clearing first guarantees exactly one header row, which the code addresses as
			' Rows(0).
			ds.Tables("DISTBAS").Rows.Clear()
			ds.Tables("DISTBAS").Rows.Add(ds.Tables("DISTBAS").NewRow)
			With ds.Tables("DISTBAS").Rows(0)
				.Item("db_coddb") = strDibaCoddb
				.Item("db_fascialiv") = "0"
				.Item("db_fantasma") = "N"
				.Item("db_gruppo") = "N"
				.Item("codditt") = strDittaCorrente
			End With
			' After AcceptChanges the new row is Unchanged, so the DataSet no longer reports it as
			' added. bHasChanges is the only thing marking this header as needing a save.
			dsShared.Tables("DISTBAS").AcceptChanges()
			bHasChanges = True

			Return True


		Catch Excep As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Excep, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(Excep, Me, , oApp.InfoError)))
			End If
		End Try
	End Function

	''' <summary>
	''' Duplica copies the bill in dsShared onto article strDudbCodart under code stredCoddb. The
	''' article must exist, and if it already has a bill the user must confirm. bDudbAll and the
	''' validity date are passed through to the data layer.
	''' </summary>
	Public Overridable Function Duplica(ByVal stredCoddb As String, ByVal stredFilDataValid As String) As Boolean
		Dim dttArtico As New DataTable
		Dim oBTB As NTSEventArgs = Nothing
		' These locals hide the class fields of the same names, so duplication never changes the
		' stored article attributes.
		Dim strTipoOpz As String = ""
		Dim strCodroot As String = ""

		Try
			If oCldDiba.ValCodiceDb(strDudbCodart, strDittaCorrente, "ARTICO", "S", "", dttArtico) Then
				If NTSCStr(dttArtico.Rows(0).Item("ar_coddb")) <> "" Then
					oBTB = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128795164046175217, "Esiste già una distinta base associata a questo articolo." & vbCrLf _
					& "Procedere ugualmente con la duplicazione ?"))
					ThrowRemoteEvent(oBTB)
					If oBTB.RetValue <> "YES" Then Return False
				End If
				' The value passed on as strTipoOpz is the article's ar_gesvar column, not
				' ar_tipoopz.
				strTipoOpz = NTSCStr(dttArtico.Rows(0).Item("ar_gesvar"))
				strCodroot = NTSCStr(dttArtico.Rows(0).Item("ar_codroot"))
			Else
				' When the target article is missing, a message names it and nothing is copied.
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128994861491068920, "Articolo su cui creare la distinta per duplicazione '|" & strDudbCodart & "|!' inesistente.")))
				Return False
			End If

			oCldDiba.Duplica(strDittaCorrente, dsShared, strDudbCodart, stredCoddb, bDudbAll, stredFilDataValid, strTipoOpz, strCodroot)
			Return True
		Catch Excep As Exception
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(Excep, Me, , oApp.InfoError))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(Excep, Me, , oApp.InfoError)))
			End If
		End Try
	End Function

End Class
