' Business-layer object for the 770 and Certificazione Unica procedures, built on CLE__BASN, which
' holds the working state of the related screens and passes data work on to a CLDPEM770
' data-access object. Init must run first: it sets up the base class, binds oCldM770 to the data
' object the base creates, and loads and initialises the CLE__SEND component. LeggiDatiDitta then
' stores the company code, which most of the delegating methods pass as their first argument. Each
' method catches its own exceptions. GestErrorCallThrow decides whether the error is rethrown as
' an NTSException or raised as a remote event with False returned.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__SQL
Imports System.Data.SqlClient
Imports System.Math
Imports SytaVan.CLE__SEND

Partial Public Class CLEPEM770
    Inherits CLE__BASN

    ''' <summary>
    ''' Bound in Init by casting ocldBase. Before Init runs it is Nothing, so any delegating method
    ''' would fail inside its Try and go through the common error handling.
    ''' </summary>
    Public oCldM770 As CLDPEM770
    ''' <summary>
    ''' Loaded at run time through NTSIstanziaDll in Init. If loading fails, Init returns False
    ''' before this field is assigned, so it stays Nothing.
    ''' </summary>
    Public oCleSend As CLE__SEND

    ' ********************************************************************************
    '   Variabili di working            
    ' ********************************************************************************
    Public bSeceAnnullato As Boolean = True
    ''' <summary>
    ''' Paired with bSeceAnnullato above, which starts True. The same pattern holds for the other
    ''' Annullato flags below: each starts True next to value fields that start at zero or an empty
    ''' string.
    ''' </summary>
    Public lSeceIDElab As Integer = 0
    Public bDescAnnullato As Boolean = True
    Public strDescDescriz As String = ""
    Public strNomeFileLOG As String = ""
    Public lCountLog As Integer = 0
    Public nAnnoCertificazioneUnica As Integer = 0
    Public bFileAperto As Boolean = False
    Public nTipoElaborazione As Integer = 0

    ' ********************************************************************************
    '   Variabili di working per gestione cruscotto righe
    ' ********************************************************************************
    Public dsRighShared As DataSet

    ''' <summary>
    ''' Starts False, so a fresh instance reports no pending row edits until something sets it.
    ''' </summary>
    Public bRighHasChanges As Boolean = False
    ''' <summary>
    ''' Defaults to the same name as the CURIGHE rows handled by CancellazioneCURIGHEPerAnno and
    ''' CheckEsistenzaCURIGHEPerAnno.
    ''' </summary>
    Public strRigh As String = "CURIGHE"
    Public strRighDescriz As String = ""
    Public nRighAnno As Integer = 0


    ' ********************************************************************************
    '   Variabili di working per gestione cruscotto percipienti
    ' ********************************************************************************
    Public dsPercShared As DataSet
    ''' <summary>
    ''' Counterpart for the percipienti DataSet of bRighHasChanges for the rows DataSet, also
    ''' starting False.
    ''' </summary>
    Public bPercHasChanges As Boolean = False
    Public bCateAnnullato As Boolean = True
    Public strCateCateg As String = ""
    Public bEvenAnnullato As Boolean = True
    Public nEvenEventi As Integer = 0
    Public bCausAnnullato As Boolean = True
    Public strCausCausale As String = ""
    Public bCodiAnnullato As Boolean = True
    Public nCodiCodice As Integer = 0
    Public bAsseAnnullato As Boolean = True
    Public strAsseIdinviosost As String = ""
    Public strAsseTiposost As String = ""

    ' ********************************************************************************
    '   Variabili di working per gestione file di esportazione 
    ' ********************************************************************************
    Public bDatiAnnullato As Boolean = True
    ''' <summary>
    ''' Export settings, all starting off, zero or empty, so no generation, zip, email or print
    ''' happens until they are set.
    ''' </summary>
    Public lDatiIdelab As Integer = 0
    Public bDatiGenera As Boolean = False
    Public lDatiNumero As Integer = 0
    Public strDatiPath As String = ""
    Public bDatiZipFile As Boolean = False
    Public bDatiInviaEmail As Boolean = False
    Public strDatiEmail1 As String = ""
    Public strDatiEmail2 As String = ""
    Public bDatiStampaModello As Boolean = False
    Public nDatiTipoModello As Integer = 0
    Public nDatiAnno As Integer = 0

    ' ********************************************************************************
    '   Variabili di working per gestione CURIGHE 
    ' ********************************************************************************
    Public dtrPerc() As DataRow
    ''' <summary>
    ''' Starts False. dtrPerc above starts as Nothing until assigned.
    ''' </summary>
    Public bInInserimentoConto As Boolean = False
    Public strNomeFileCU As String = ""
    Public strPathPDF As String = ""

	' ********************************************************************************
	'	Variabili di working per gestione modelli 770 rettificati
	' ********************************************************************************
	Public bPDFRigheAnnullate As Boolean = False
	''' <summary>
	''' Both rectification flags start False, unlike the Annullato flags, which start True.
	''' </summary>
	Public bPDFRigheSostituite As Boolean = False

	Public bNoDatiEstratti As Boolean = False

    Public bHcodAnnullato As Boolean = True
    Public nHcodCodice As Integer = 0

    Public bDisabEstrazTelematico As Boolean = False
    Public bInImportAscii As Boolean = False

    '**********************************************
    '   Variabili di working per gestione coge      
    '**********************************************					
    Public bCoepAnnullato As Boolean = True
    Public strCoepCodice As String = ""

    Public bCapeAnnullato As Boolean = True
    Public strCapeCodice As String = ""


    '***************************************************************
    '  Inizializzazione della libreria dei moduli presenti in base
    '       Lic = a Moduli che utilizzano la licenza del Db
    '       LicExt = a Moduli che utilizzano licenze Esterne al Db
    '       LicSup = a Moduli eserie Superiori Acquistati in Esterno
    '***************************************************************

    Private Moduli_P As Integer = 1048576
    Private ModuliExt_P As Integer = 0

    Private ModuliSup_P As Integer = 0
    Private ModuliSupExt_P As Integer = 0

    Private ModuliPtn_P As Integer = 0
    Private ModuliPtnExt_P As Integer = 0

    ''' <summary>
    ''' These read-only properties only expose the private module fields declared above and have no
    ''' setters. Apart from Moduli_P, all of those fields start at zero.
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

    ' ********************************************************************************
    '   Moduli che non sono nei Modulipassati	
    ' ********************************************************************************
    Public ReadOnly Property ModuliPtn() As Integer
        Get
            ModuliPtn = ModuliPtn_P
        End Get
    End Property

    ' ********************************************************************************
    '   Moduli che non sono nei Modulipassati Esterni
    ' ********************************************************************************
    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            ModuliPtnExt = ModuliPtnExt_P
        End Get
    End Property

    ''' <summary>
    ''' Init has no Try block, so an exception from the base initialization or from the casts
    ''' reaches the caller directly instead of going through GestError.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, _
                                   ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, _
                                   ByVal strRemotePort As String) As Boolean

        ' Declares the needed database version before the base initialization runs.
        SetDbVersionNeeded(21, 11)

        Dim oTmp As Object
        Dim strErr As String

        ' The default name is replaced only when it is still BD__BASE, so a name already set by a
        ' derived class is kept. The switch happens before MyBase.Init, so the base initialization
        ' sees the new value.
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDPEM770"
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        ' DirectCast-style conversion: if the base created a data object of another type, this
        ' throws InvalidCastException.
        oCldM770 = CType(ocldBase, CLDPEM770)
        ' The data object is initialised with oApp, the application reference held by the base,
        ' after MyBase.Init has run.
        oCldM770.Init(oApp)

        oTmp = Nothing
        strErr = ""
        ' When loading fails, a remote event is raised only if an error text came back; either way
        ' Init returns False and oCleSend is left unassigned.
        If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BDEFELEF", "BE__SEND", oTmp, strErr, False, "", "") Then
            If strErr <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strErr))
            Return False
        End If

        oCleSend = CType(oTmp, CLE__SEND)
        ' The sender receives the same application, script engine, menu, table and remoting
        ' arguments that this object got.
        oCleSend.Init(oApp, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        Return True

    End Function
	
	''' <summary>
	''' Stores the code without validating or reading anything, so an empty or unknown code is
	''' accepted and True is returned. Later calls use it to select the company's rows.
	''' </summary>
	Public Overridable Function LeggiDatiDitta(ByVal strDitta As String) As Boolean

		'--------------------------------------------------------------------------------
		' Routine per la lettura dei dati della ditta
		'--------------------------------------------------------------------------------

		Try

            strDittaCorrente = strDitta

			Return True

		Catch Err As Exception

            ' When the throw path is taken, the NTSException leaves the method and the Return
            ' False below is never reached. Otherwise the error text is sent as a remote event and
            ' False is returned. The same pattern repeats in every method below.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
			Return False

		End Try

	End Function

    ''' <summary>
    ''' The description is filled by the data layer through the ByRef argument, and its Boolean
    ''' result is returned unchanged.
    ''' </summary>
    Public Overridable Function DecodificaIDElab(ByVal lIDElab As Integer, ByRef strDescriz As String) As Boolean

        '--------------------------------------------------------------------------------
        ' Routine per decodificare l'IDElab in descrizione 
        '--------------------------------------------------------------------------------

        Try

            Return oCldM770.DecodificaIDElab(strDittaCorrente, lIDElab, strDescriz)

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Rewrites the string in place so it can be used in a file name. For example, a b/c*d'e
    ''' becomes a_b_c_d_e. Characters not listed here, such as dots or colons, are left as they are.
    ''' An empty string simply stays empty.
    ''' </summary>
    Public Overridable Function SostituisciCaratteriSpeciali(ByRef strTmp As String) As Boolean

        '----------------------------------------------------------------------------------
        ' Routine per sostituzione caratteri speciali
        '----------------------------------------------------------------------------------

        Try

            'spazi sostituiti da _
            strTmp = Replace(strTmp, " ", "_")

            'caratteri speciali
            strTmp = Replace(strTmp, "\", "_")
            strTmp = Replace(strTmp, "/", "_")
            strTmp = Replace(strTmp, "?", "_")
            strTmp = Replace(strTmp, "*", "_")
            strTmp = Replace(strTmp, "%", "_")
            ' Chr(34) is the double quote, which cannot appear unescaped in a VB string literal.
            strTmp = Replace(strTmp, Chr(34), "_")
            strTmp = Replace(strTmp, "'", "_")

            Return True

        Catch Err As Exception

            ' This Catch has no Return, so on the remote-event path the function ends with the
            ' default Boolean value, False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If

        End Try

    End Function

    ''' <summary>
    ''' Passes company, year and elaboration identifier to the data layer and returns its result.
    ''' </summary>
    Public Overridable Function CancellazioneCURIGHEPerAnno(ByVal nAnno As Integer, _
                                                            ByVal lIdelab As Integer) As Boolean
        Try

            Return oCldM770.CancellazioneCURIGHEPerAnno(strDittaCorrente, _
                                                        nAnno, _
                                                        lIdelab)
        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
            Return False

        End Try


    End Function

    Public Overridable Function CheckCausaliRicorrentiNonValide(ByVal nAnno As Integer) As Boolean

        Try

            ' Unlike the other delegating calls, only the year is passed, without
            ' strDittaCorrente.
            Return oCldM770.CheckCausaliRicorrentiNonValide(nAnno)

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
            Return False

        End Try

    End Function

    Public Overridable Function CheckEsistenzaCURIGHEPerAnno(ByVal nAnno As Integer) As Boolean

        '----------------------------------------------------------------------------------
        ' controllo presenza  di righe certificazione unica per l'anno passato 
        '----------------------------------------------------------------------------------

        Try

            ' Returns whatever the data layer reports for the company and year, or False after a
            ' non-throwing error.
            Return oCldM770.CheckEsistenzaCURIGHEPerAnno(strDittaCorrente, nAnno)

        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
            Return False

        End Try

    End Function

    ''' <summary>
    ''' The data layer fills lIDElabOut through the ByRef argument with the identifier of the copy
    ''' made from lIDElabIn for the current company.
    ''' </summary>
    Public Overridable Function DuplicaCertificazioneUnica(ByVal lIDElabIn As Integer, ByRef lIDElabOut As Integer) As Boolean
        Try

            Return oCldM770.DuplicaCertificazioneUnica(strDittaCorrente, lIDElabIn, lIDElabOut)
        Catch Err As Exception

            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
            Return False

        End Try


    End Function
End Class
