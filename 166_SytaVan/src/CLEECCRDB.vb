' Builds the SQL for a transit database that exposes management data through views and holds
' tables an external application writes into, then creates those objects and keeps the schema
' version current. PreparaCorrispondenzaScripts builds a name-to-script map and runs every view
' through the article-visibility and company filters. PreparaElencoTabelleViste compares that map
' with the views and tables already in the database and fills the selection grid dttElencoTabelle.
' CreaTabelleViste runs the selected grid rows. GetValoriDaMostrareInGUI, ControllaVersione and
' AggiornaAllUltimaVersione read and upgrade the version in releasex. Init must run first, because
' every database call goes through oCldCrdb.
Option Strict Off
Option Explicit On

Imports System.Text.RegularExpressions

''' <summary>
''' Builds the SQL scripts for the transit database, keeps the grid that tracks which views and
''' tables exist, creates them, and upgrades the schema version through CLDECCRDB.
''' </summary>
Public Class CLEECCRDB
	Inherits CLE__BASN

#Region " Costanti"
    ''' <summary>
    ''' Keys of the settings dictionary the caller passes in. The SQL connection and database name
    ''' keys must be set before PreparaElencoTabelleViste, CreaTabelleViste or
    ''' GetValoriDaMostrareInGUI run.
    ''' </summary>
    Public Const DICT_KEY_DB_SQLCONN As String = "DatabaseSqlConn"
    ''' <summary>
    ''' Only PreparaElencoTabelleViste reads this key. It passes the name, together with the
    ''' connection string, to GetViewsInfo and GetTablesList. CreaTabelleViste and the version
    ''' methods use the connection string alone, so a dictionary meant only for creation or upgrade
    ''' can leave this key out.
    ''' </summary>
    Public Const DICT_KEY_DB_NAME As String = "DatabaseName"
    ''' <summary>
    ''' The value is read with CBool and must be text CBool accepts. GetValoriDaMostrareInGUI writes
    ''' it.
    ''' </summary>
    Public Const DICT_KEY_SOLO_ARTICOLI As String = "SoloArticoliVisibiliDaECommerce"
    ''' <summary>
    ''' Blank means no company filter. The value must not be Nothing.
    ''' </summary>
    Public Const DICT_KEY_SOLO_DITTA As String = "SoloDitta"
    ''' <summary>
    ''' GetValoriDaMostrareInGUI writes this key as the NTSCStr text of the minor number read from
    ''' releasex, or of 0 when there is no row. No method in this class reads the key back; the
    ''' caller takes it from the dictionary and passes it to AggiornaAllUltimaVersione as a number.
    ''' </summary>
    Public Const DICT_KEY_REL_MINOR As String = "REL_MINOR"
    ''' <summary>
    ''' Filled in the same way from rel_major. A value of 0 is how this class reports a releasex
    ''' that is missing or empty, and AggiornaAllUltimaVersione treats major 0 as the case that runs
    ''' every upgrade step from the first.
    ''' </summary>
    Public Const DICT_KEY_REL_MAJOR As String = "REL_MAJOR"
#End Region

#Region "Variabili locali"
''' <summary>
''' Fixed values returned by the Moduli properties. No code here changes them.
''' </summary>
Private Moduli_P As Integer = 0
Private ModuliExt_P As Integer = 0
''' <summary>
''' ModuliSup_P is the only one of the six fields that is not zero, so ModuliSup is the only
''' property here that reports anything other than 0.
''' </summary>
Private ModuliSup_P As Integer = &H400000
Private ModuliSupExt_P As Integer = 0
Private ModuliPtn_P As Integer = 0
Private ModuliPtnExt_P As Integer = 0

''' <summary>
''' Set in Init. Nothing before that.
''' </summary>
Public oCldCrdb As CLDECCRDB = Nothing
''' <summary>
''' The grid of views and tables, with their selection, existence, script and error state. Rebuilt
''' on each PreparaElencoTabelleViste call.
''' </summary>
Public dttElencoTabelle As DataTable = Nothing
''' <summary>
''' Maps each view or table name to its CREATE script. Filled by PreparaElencoTabelleViste.
''' </summary>
Public dctCorrispondenzaScripts As Dictionary(Of String, String) = Nothing

#End Region
	
#Region "Moduli"
	''' <summary>
	''' The six Moduli properties have no setters, and their private backing fields are set only
	''' where they are declared. Each property therefore returns the same constant for the whole
	''' life of the object.
	''' </summary>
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
#End Region

    ''' <summary>
    ''' Returns the script stored for a view or table name. Keys are case-sensitive. An unknown name
    ''' throws KeyNotFoundException, and calling this before PreparaCorrispondenzaScripts has run
    ''' throws NullReferenceException. View scripts are returned with X_DATABASE_X still in place.
    ''' </summary>
    Default Public ReadOnly Property GetScript(ByVal strTableName As String) As String
        Get
            ' The text comes back exactly as PreparaCorrispondenzaScripts stored it. A view script
            ' therefore carries the filters that were in force when the map was last built, and a
            ' later change to the settings shows up only after PreparaElencoTabelleViste builds
            ' the map again.
            Return dctCorrispondenzaScripts.Item(strTableName)
        End Get
    End Property

#Region " Init"
	''' <summary>
	''' Sets the data layer name before calling the base Init, then casts the data object the base
	''' created. It returns True whatever MyBase.Init returned.
	''' </summary>
	Public Overrides Function Init( _
		ByRef App As CLE__APP, _
		ByRef oScriptEngine As INT__SCRIPT, _
		ByRef oCleLbmenu As Object, _
		strTabella As String, _
		bRemoting As Boolean, _
		strRemoteServer As String, _
		strRemotePort As String) As Boolean

        ' Runs before MyBase.Init.
        SetDbVersionNeeded(21, 8)

		' strNomeDal is checked before the base Init runs. Only the generic data layer name is
		' replaced with BDECCRDB, so any other name already set on this object is kept.
		If strNomeDal = "BD__BASE" Then
			strNomeDal = "BDECCRDB"
		End If
		
		' The Boolean returned by MyBase.Init is not used. A base initialisation that fails
		' without throwing therefore shows up only at the cast or at oCldCrdb.Init below.
		MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        ' CType on a reference type throws InvalidCastException when ocldBase holds an object of
        ' another class. It passes Nothing through unchanged, and in that case the oCldCrdb.Init
        ' call on the next line throws NullReferenceException.
        oCldCrdb = CType(ocldBase, CLDECCRDB)
        ' oCldCrdb is Nothing until this line runs. Every data call in this class goes through it.
        oCldCrdb.Init(oApp)

        ' This method has no Try block, so an exception from the cast or from oCldCrdb.Init
        ' reaches the caller directly. When it returns at all, it returns True.
        Return True
	End Function
#End Region

#Region " Verifiche e codice da passara ai dati esterni"
    ''' <summary>
    ''' Applies both view filters to one CREATE VIEW script, taking the settings from the
    ''' dictionary. It is Overridable, so a derived class can change the filtering of every view at
    ''' once. PreparaCorrispondenzaScripts calls it once per view and stores the result; table
    ''' scripts do not pass through it. Example: for artico, the article flag "True" with a blank
    ''' company removes only the ", ar_webvis " select column. The flag "False" instead removes the
    ''' trailing "AND ar_webvis='S' " and keeps the column.
    ''' </summary>
    Public Overridable Function DefinisciScriptSTD(ByVal dctEstremiDBTransito As Dictionary(Of String, String), _
                                                   ByVal strScript As String) As String
        ' strWeb starts as the input text, and each filter step works on the output of the step
        ' before. The result is the two steps applied one after the other, in the order set below.
        Dim strWeb As String = strScript
        ' The settings start at harmless values and are overwritten by the two dictionary reads
        ' before either filter runs, so the filters never see these initial values.
        Dim bWebvis As Boolean = False
        Dim strCodditt As String = ""

        ' One Try covers both dictionary reads and both filter calls. A failure anywhere discards
        ' the whole script, so a partly filtered script is never returned.
        Try
            ' Both keys must be present in the dictionary, or Item throws KeyNotFoundException.
            ' The article flag goes through CBool, so it must be text CBool accepts, such as
            ' "True", "False", "-1" or "0". On error in non-throwing mode the function returns
            ' Nothing, and PreparaCorrispondenzaScripts stores that Nothing as the script.
            bWebvis = CBool(dctEstremiDBTransito.Item(DICT_KEY_SOLO_ARTICOLI))
            ' The string is used as stored. If the entry holds Nothing, the company step's .Trim
            ' throws NullReferenceException, and that step's own handler reports it before this
            ' method sees the outcome.
            strCodditt = dctEstremiDBTransito.Item(DICT_KEY_SOLO_DITTA)
            ' Order matters here. The webvis step matches ar_webvis conditions by their exact
            ' text, and the company step rewrites every "WHERE" it finds. Running the company step
            ' first would turn "WHERE ar_webvis = 'S'" into "WHERE x.codditt = '…' AND ar_webvis =
            ' 'S'", which no webvis pattern matches any more. Running webvis first also means a
            ' view whose only WHERE was removed gets a fresh WHERE appended by the company step.
            strWeb = DefinisciScriptSTD_ApplicaFiltroWebvis(bWebvis, strWeb)
            ' With a blank company code this step returns its input unchanged. With the flag
            ' "True" and no company, the only change to any script is therefore the removal of
            ' artico's ar_webvis column.
            strWeb = DefinisciScriptSTD_ApplicaFiltroCodditt(strCodditt, strWeb)

            ' The X_DATABASE_X placeholder is still in the text. AddRigaVista and CreaTabelleViste
            ' replace it later with the current management database, so the stored script does not
            ' depend on which database is open when the map is built.
            Return strWeb

        Catch ex As Exception
            ' When GestErrorCallThrow() is True, the caller receives an NTSException built from
            ' GestError's result, and the rest of the handler does not run.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' When it is False, the same GestError text goes out as a remote event with an empty
            ' first argument. Execution then leaves the Try without a Return statement.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Edits the view SQL as plain text. Each pattern must match the script character for
    ''' character, including single spaces and the spacing around '='. Changing the spacing of an
    ''' ar_webvis condition in a view script silently stops that condition from being removed.
    ''' tb_webvis and an_webvis conditions are never touched, in either branch: only article
    ''' visibility is switchable.
    ''' </summary>
    Public Overridable Function DefinisciScriptSTD_ApplicaFiltroWebvis(ByVal bSoloArticoliVisibiliDaECommerce As Boolean, _
                                                                       ByVal strScript As String) As String
        ' strWeb starts as the input. In either branch, a pattern that does not occur in a given
        ' script leaves the script as it was, because String.Replace with no match returns equal
        ' text.
        Dim strWeb As String = strScript

        ' A Nothing script makes the first Replace or EndsWith below throw NullReferenceException,
        ' and that exception ends up in this handler.
        Try

            ' False means "show all articles", so the article visibility conditions are removed.
            If Not bSoloArticoliVisibiliDaECommerce Then
                ' This form is used by listinig, listinis and sconti. Their rows with no matching
                ' article already pass through the COALESCE, so the only change is that rows for
                ' non-visible articles also pass.
                strWeb = strWeb.Replace("AND COALESCE(artico.ar_webvis, 'S')='S' ", "")
                ' This matches artico's trailing condition and the mid-clause conditions in
                ' artpro, artprotc, artprotcr, the sconti subquery and fornitori. Replace removes
                ' every occurrence, so each UNION ALL branch of artprotcr is handled. The trailing
                ' space is part of the pattern. Example: "WHERE tb_webvis = 'S' AND ar_webvis='S'
                ' AND ar_geslotti" becomes "WHERE tb_webvis = 'S' AND ar_geslotti".
                strWeb = strWeb.Replace("AND ar_webvis='S' ", "")
                ' This applies only when the whole WHERE is this single condition at the very end:
                ' barcode, artval, impegni, ordini and vendite. Example: barcode then ends with
                ' "…artico.ar_codart " and has no WHERE, and the company step appends its own.
                If strWeb.EndsWith("WHERE ar_webvis = 'S'") Then strWeb = strWeb.Replace("WHERE ar_webvis = 'S'", "")
                ' This is the artacce form, which checks two aliases of artico. It is removed only
                ' when it ends the script.
                If strWeb.EndsWith("WHERE articoP.ar_webvis = 'S' AND articoS.ar_webvis = 'S'") Then strWeb = strWeb.Replace("WHERE articoP.ar_webvis = 'S' AND articoS.ar_webvis = 'S'", "")
            Else
                ' True means "only visible articles", so the ar_webvis column is taken out of
                ' artico's select list. The column is exposed only when every article is shown.
                ' This relies on artico listing it as ", ar_webvis " with exactly those spaces.
                strWeb = strWeb.Replace(", ar_webvis ", "")
            End If

            ' The returned text keeps every tb_webvis and an_webvis condition. In the True branch
            ' it also keeps every ar_webvis condition, because that branch removes only the select
            ' column.
            Return strWeb

        Catch ex As Exception
            ' In throwing mode the NTSException raised here reaches DefinisciScriptSTD's handler,
            ' which wraps it in another NTSException.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' In non-throwing mode this method returns Nothing, and DefinisciScriptSTD passes that
            ' Nothing to the company step. With a company code set, Regex.Matches then throws
            ' ArgumentNullException and that error is reported too. With a blank code, the Nothing
            ' goes straight through as the script.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Adds a condition on the company column to a view script when a company code is set. The
    ''' column name is taken from the first "SELECT &lt;alias.&gt;codditt" in the text. The regular
    ''' expression and the "WHERE" search are both case-sensitive, so view scripts must keep SELECT
    ''' and WHERE in upper case.
    ''' </summary>
    Public Overridable Function DefinisciScriptSTD_ApplicaFiltroCodditt(ByVal strSoloDitta As String, _
                                                                        ByVal strScript As String) As String
        ' strWeb is returned unchanged when the code is blank or when the script has no codditt
        ' match. For those cases the method leaves the text as it found it.
        Dim strWeb As String = strScript
        ' Only the first element of the collection is read; any further matches are left unused.
        Dim mtchCodditt As MatchCollection = Nothing
        ' Matches "SELECT codditt" and "SELECT artico.codditt"; \w* with the optional dot allows
        ' one alias prefix.
        Dim strPatternTrovaCodditt As String = "SELECT\s+\w*\.?codditt"
        ' Holds the column expression for the condition, such as "codditt" or "sconti.codditt". It
        ' is taken as written in the script, so the inserted condition uses the same qualifier as
        ' the first select list.
        Dim strNomeCampoCodd As String = ""

        ' Failures here come from a Nothing strSoloDitta, where .Trim throws, or from a Nothing
        ' script, where Regex.Matches throws ArgumentNullException.
        Try

            ' A blank or all-space code means no company filter. The value must not be Nothing,
            ' because .Trim is called on it.
            If strSoloDitta.Trim.Length <> 0 Then

                ' Regex.Matches scans the whole script. On artprotcr it finds one match per UNION
                ' ALL branch, and each match is "SELECT artprotc.codditt".
                mtchCodditt = Regex.Matches(strWeb, strPatternTrovaCodditt)

                ' Views whose first SELECT does not start with codditt are never filtered by
                ' company: tabciva, tabpaga, tabling and tabstat.
                If mtchCodditt.Count > 0 Then
                    ' Example: the match "SELECT artico.codditt" gives "artico.codditt". Only the
                    ' first match is used, so UNION ALL views must use the same alias in every
                    ' branch.
                    strNomeCampoCodd = mtchCodditt(0).ToString.Replace("SELECT", "").Trim.Replace(",", "")

                    'SE nello script è già presente una WHERE
                    If strWeb.Contains("WHERE") Then

                        ' Replace rewrites every "WHERE" in the text, not only the first one. Each
                        ' UNION ALL branch of artprotcr and tabtaglr gets the condition. So does
                        ' each subquery: in sconti the inserted "sconti.codditt" refers to the
                        ' outer row, while in fornitori the unqualified "codditt" resolves to the
                        ' subquery's own artico.
                        strWeb = strWeb.Replace("WHERE", "WHERE " & strNomeCampoCodd & " = " & CStrSQL(strSoloDitta) & " AND")

                    Else

                        ' Used for views that had no WHERE, or lost their only one in the webvis
                        ' step.
                        strWeb = strWeb & " WHERE " & strNomeCampoCodd & " = " & CStrSQL(strSoloDitta)

                    End If

                End If

            End If

            ' Example: tabmarc has no WHERE, so with code X the result is the original text
            ' followed by " WHERE codditt = " and the value CStrSQL gives for X. tabmaga already
            ' ends in "WHERE tb_webvis = 'S'", so it becomes "WHERE codditt = <value> AND
            ' tb_webvis = 'S'".
            Return strWeb

        Catch ex As Exception
            ' In throwing mode the NTSException reaches DefinisciScriptSTD's handler and is
            ' wrapped once more there.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' In non-throwing mode this method returns Nothing. DefinisciScriptSTD returns that
            ' same Nothing, and PreparaCorrispondenzaScripts stores it as the view's script.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Builds the name-to-script map. Each key must equal the object name in its CREATE statement,
    ''' because CreaTabelleViste checks the script prefix against that name. Each key must also
    ''' match a name passed to AddRigaVista1 or AddRigaTabella1. View scripts go through
    ''' DefinisciScriptSTD here, so the current filter settings are fixed into the stored text, and
    ''' a settings change needs this map rebuilt. Table scripts are stored unfiltered and contain no
    ''' X_DATABASE_X placeholder. A duplicate key makes Add throw, and the whole map fails.
    ''' </summary>
    Public Overridable Function PreparaCorrispondenzaScripts(ByVal dctEstremiDBTransito As Dictionary(Of String, String)) As Dictionary(Of String, String)
        ' A new map is built on every call. Nothing from an earlier call, including scripts built
        ' under other filter settings, carries over into the map returned here.
        Dim dctScripts As New Dictionary(Of String, String)


        ' A DefinisciScriptSTD that throws in throwing mode, or any failing Add, stops the whole
        ' build. In non-throwing mode the function then returns Nothing. PreparaElencoTabelleViste
        ' stores that Nothing, and each later GetScript call throws NullReferenceException, which
        ' each AddRiga call reports on its own.
        Try

            ' ar_ultagg is rebuilt from two source fields: the first 10 characters of ar_ultagg in
            ' style 120, which is the date, and the time held in ar_oragg as up to four digits.
            ' Example: ar_oragg 930 is padded to '0000930', cut to '0930' and split into '09' and
            ' '30'. That gives '<date> 09:30:00.000', which CONVERT style 121 reads back as a
            ' DATETIME. The LEFT JOIN on articotc keeps articles that have no row there, and their
            ' ar_codform and ar_coddire become '0'.
            dctScripts.Add("artico", _
                           DefinisciScriptSTD(dctEstremiDBTransito, _
                                              "CREATE VIEW [dbo].[artico] AS " & _
                                              "SELECT artico.codditt, " & _
                                              "ar_codart, " & _
                                              "ar_codalt, " & _
                                              "ar_descr, " & _
                                              "ar_desint, " & _
                                              "ar_unmis, " & _
                                              "ar_confez2, " & _
                                              "ar_qtacon2, " & _
                                              "ar_unmis2,  " & _
                                              "ar_conver, " & _
                                              "ar_codiva, " & _
                                              "ar_pesonet, " & _
                                              "ar_pesolor, " & _
                                              "ar_datins, " & _
                                              "CONVERT (DATETIME, LEFT(CONVERT(VARCHAR, ar_ultagg,  120), 10) +  ' ' + LEFT( RIGHT('0000' + CAST(ar_oragg AS VARCHAR), 4), 2) +  ':' + RIGHT( RIGHT('0000' + CAST(ar_oragg AS VARCHAR), 4), 2) +  ':00.000', 121) AS ar_ultagg, " & _
                                              "ar_codseat, " & _
                                              "ar_webusat, " & _
                                              "ar_webvend, " & _
                                              "ar_forn, " & _
                                              "ar_codmarc, " & _
                                              "ar_gruppo, " & _
                                              "ar_sotgru, " & _
                                              "ar_famprod, " & _
                                              "ar_gif1, " & _
                                              "ar_dtorgif1, " & _
                                              "ar_gif2, " & _
                                              "ar_dtorgif2, " & _
                                              "ar_codroot, " & _
                                              "ar_codvar1, " & _
                                              "ar_codvar2, " & _
                                              "ar_codvar3, " & _
                                              "ar_codtagl, " & _
                                              "ar_anno, " & _
                                              "ar_codstag, " & _
                                              "ar_codcla1, " & _
                                              "ar_codcla2, " & _
                                              "ar_codcla3, " & _
                                              "ar_codcla4, " & _
                                              "ar_codcla5, " & _
                                              "ar_clascon, " & _
                                              "ar_note, " & _
                                              "COALESCE(art_codform, '0') AS ar_codform, " & _
                                              "COALESCE(art_coddire, '0') AS ar_coddire " & _
                                              ", ar_webvis " & _
                                              "FROM X_DATABASE_X.dbo.artico " & _
                                              "LEFT JOIN X_DATABASE_X.dbo.articotc ON artico.codditt=articotc.codditt AND artico.ar_codart=articotc.art_codart " & _
                                              "WHERE ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "AND ar_webvis='S' " _
                                                ) _
                           )


            ' These are plain lookup views with no visibility condition. Only the company filter
            ' can change them.
            dctScripts.Add("tabseat", _
               DefinisciScriptSTD(dctEstremiDBTransito, _
                                  "CREATE VIEW [dbo].[tabseat] AS " & _
                                  "SELECT codditt, " & _
                                  "tb_codseat, " & _
                                  "tb_desseat " & _
                                  "FROM X_DATABASE_X.dbo.tabseat" _
                                    ) _
               )

            ' Like tabseat, this copies a lookup table as it is. Its first SELECT starts with an
            ' unqualified codditt and it has no WHERE, so a company code appends "WHERE codditt =
            ' <value>" at the end.
            dctScripts.Add("tabstag", _
               DefinisciScriptSTD(dctEstremiDBTransito, _
                                  "CREATE VIEW [dbo].[tabstag] AS " & _
                                  "SELECT codditt, " & _
                                  "tb_codstag, " & _
                                  "tb_desstag " & _
                                  "FROM X_DATABASE_X.dbo.tabstag" _
                                    ) _
               )

            ' The tb_webvis condition is always applied. Warehouses excluded here are also
            ' excluded from artpro, artprotc and artprotcr, through their own joins on tabmaga.
            dctScripts.Add("tabmaga", _
                           DefinisciScriptSTD(dctEstremiDBTransito, _
                                              "CREATE VIEW [dbo].[tabmaga] AS " & _
                                              "SELECT codditt, " & _
                                              "tb_codmaga, " & _
                                              "tb_desmaga " & _
                                              "FROM X_DATABASE_X.dbo.tabmaga WHERE tb_webvis = 'S'" _
                                                ) _
                           )

            ' The INNER JOINs drop stock rows whose article or warehouse record is missing. The
            ' article conditions repeat artico's, so both views list the same articles.
            dctScripts.Add("artpro", _
                           DefinisciScriptSTD(dctEstremiDBTransito, _
                                              "CREATE VIEW [dbo].[artpro] AS " & _
                                              "SELECT artpro.codditt, " & _
                                              "ap_codart, " & _
                                              "ap_magaz, " & _
                                              "ap_esist, " & _
                                              "ap_ordin, " & _
                                              "ap_impeg, " & _
                                              "ap_prenot " & _
                                              "FROM X_DATABASE_X.dbo.artpro " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artpro.codditt = artico.codditt AND artpro.ap_codart = artico.ar_codart " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artpro.codditt = tabmaga.codditt AND artpro.ap_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_webvis = 'S' AND ar_webvis='S' AND " & _
                                              "ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " _
                                                ) _
                           )

            ' Same filters as artpro, with the stock figures spread over 24 numbered columns per
            ' quantity.
            dctScripts.Add("artprotc", _
                           DefinisciScriptSTD(dctEstremiDBTransito, _
                                              "CREATE VIEW [dbo].[artprotc] AS " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "apt_esist01, " & _
                                              "apt_esist02, " & _
                                              "apt_esist03, " & _
                                              "apt_esist04, " & _
                                              "apt_esist05, " & _
                                              "apt_esist06, " & _
                                              "apt_esist07, " & _
                                              "apt_esist08, " & _
                                              "apt_esist09, " & _
                                              "apt_esist10, " & _
                                              "apt_esist11, " & _
                                              "apt_esist12, " & _
                                              "apt_esist13, " & _
                                              "apt_esist14, " & _
                                              "apt_esist15, " & _
                                              "apt_esist16, " & _
                                              "apt_esist17, " & _
                                              "apt_esist18, " & _
                                              "apt_esist19, " & _
                                              "apt_esist20, " & _
                                              "apt_esist21, " & _
                                              "apt_esist22, " & _
                                              "apt_esist23, " & _
                                              "apt_esist24, " & _
                                              "apt_ordin01, " & _
                                              "apt_ordin02, " & _
                                              "apt_ordin03, " & _
                                              "apt_ordin04, " & _
                                              "apt_ordin05, " & _
                                              "apt_ordin06, " & _
                                              "apt_ordin07, " & _
                                              "apt_ordin08, " & _
                                              "apt_ordin09, " & _
                                              "apt_ordin10, " & _
                                              "apt_ordin11, " & _
                                              "apt_ordin12, " & _
                                              "apt_ordin13, " & _
                                              "apt_ordin14, " & _
                                              "apt_ordin15, " & _
                                              "apt_ordin16, " & _
                                              "apt_ordin17, " & _
                                              "apt_ordin18, " & _
                                              "apt_ordin19, " & _
                                              "apt_ordin20, " & _
                                              "apt_ordin21, " & _
                                              "apt_ordin22, " & _
                                              "apt_ordin23, " & _
                                              "apt_ordin24, " & _
                                              "apt_impeg01, " & _
                                              "apt_impeg02, " & _
                                              "apt_impeg03, " & _
                                              "apt_impeg04, " & _
                                              "apt_impeg05, " & _
                                              "apt_impeg06, " & _
                                              "apt_impeg07, " & _
                                              "apt_impeg08, " & _
                                              "apt_impeg09, " & _
                                              "apt_impeg10, " & _
                                              "apt_impeg11, " & _
                                              "apt_impeg12, " & _
                                              "apt_impeg13, " & _
                                              "apt_impeg14, " & _
                                              "apt_impeg15, " & _
                                              "apt_impeg16, " & _
                                              "apt_impeg17, " & _
                                              "apt_impeg18, " & _
                                              "apt_impeg19, " & _
                                              "apt_impeg20, " & _
                                              "apt_impeg21, " & _
                                              "apt_impeg22, " & _
                                              "apt_impeg23, " & _
                                              "apt_impeg24, " & _
                                              "apt_prenot01, " & _
                                              "apt_prenot02, " & _
                                              "apt_prenot03, " & _
                                              "apt_prenot04, " & _
                                              "apt_prenot05, " & _
                                              "apt_prenot06, " & _
                                              "apt_prenot07, " & _
                                              "apt_prenot08, " & _
                                              "apt_prenot09, " & _
                                              "apt_prenot10, " & _
                                              "apt_prenot11, " & _
                                              "apt_prenot12, " & _
                                              "apt_prenot13, " & _
                                              "apt_prenot14, " & _
                                              "apt_prenot15, " & _
                                              "apt_prenot16, " & _
                                              "apt_prenot17, " & _
                                              "apt_prenot18, " & _
                                              "apt_prenot19, " & _
                                              "apt_prenot20, " & _
                                              "apt_prenot21, " & _
                                              "apt_prenot22, " & _
                                              "apt_prenot23, " & _
                                              "apt_prenot24 " & _
                                              "FROM X_DATABASE_X.dbo.artprotc " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_webvis = 'S' AND ar_webvis='S' AND " & _
                                              "ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " _
                                                ) _
                           )

            ' Turns the 24 size columns into one row per size, with one UNION ALL branch for each
            ' number 01 to 24. A branch is skipped for a size whose tabtagl label is blank: SQL
            ' Server ignores trailing spaces when comparing, so '' and ' ' are both blank, and a
            ' NULL label is also excluded. Example: a size scale with only tb_dest01 and tb_dest02
            ' filled gives two rows per article and warehouse. The article's scale must exist in
            ' tabtagl, or the INNER JOIN drops its stock entirely. UNION ALL keeps duplicate rows.
            dctScripts.Add("artprotcr", _
                           DefinisciScriptSTD(dctEstremiDBTransito, _
                                              "CREATE VIEW [dbo].[artprotcr] AS " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest01 AS apt_dest, " & _
                                              "apt_esist01 AS apt_esist, " & _
                                              "apt_ordin01 AS apt_ordin, " & _
                                              "apt_impeg01 AS apt_impeg, " & _
                                              "apt_prenot01 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest01<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest02 AS apt_dest, " & _
                                              "apt_esist02 AS apt_esist, " & _
                                              "apt_ordin02 AS apt_ordin, " & _
                                              "apt_impeg02 AS apt_impeg, " & _
                                              "apt_prenot02 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest02<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest03 AS apt_dest, " & _
                                              "apt_esist03 AS apt_esist, " & _
                                              " apt_ordin03 AS apt_ordin, " & _
                                              "apt_impeg03 AS apt_impeg, " & _
                                              "apt_prenot03 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest03<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest04 AS apt_dest, " & _
                                              "apt_esist04 AS apt_esist, " & _
                                              " apt_ordin04 AS apt_ordin, " & _
                                              "apt_impeg04 AS apt_impeg, " & _
                                              "apt_prenot04 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest04<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest05 AS apt_dest, " & _
                                              "apt_esist05 AS apt_esist, " & _
                                              " apt_ordin05 AS apt_ordin, " & _
                                              "apt_impeg05 AS apt_impeg, " & _
                                              "apt_prenot05 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest05<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest06 AS apt_dest, " & _
                                              "apt_esist06 AS apt_esist, " & _
                                              " apt_ordin06 AS apt_ordin, " & _
                                              "apt_impeg06 AS apt_impeg, " & _
                                              "apt_prenot06 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest06<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest07 AS apt_dest, " & _
                                              "apt_esist07 AS apt_esist, " & _
                                              " apt_ordin07 AS apt_ordin, " & _
                                              "apt_impeg07 AS apt_impeg, " & _
                                              "apt_prenot07 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest07<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest08 AS apt_dest, " & _
                                              "apt_esist08 AS apt_esist, " & _
                                              " apt_ordin08 AS apt_ordin, " & _
                                              "apt_impeg08 AS apt_impeg, " & _
                                              "apt_prenot08 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest08<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest09 AS apt_dest, " & _
                                              "apt_esist09 AS apt_esist, " & _
                                              " apt_ordin09 AS apt_ordin, " & _
                                              "apt_impeg09 AS apt_impeg, " & _
                                              "apt_prenot09 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest09<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest10 AS apt_dest, " & _
                                              "apt_esist10 AS apt_esist, " & _
                                              " apt_ordin10 AS apt_ordin, " & _
                                              "apt_impeg10 AS apt_impeg, " & _
                                              "apt_prenot10 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest10<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest11 AS apt_dest, " & _
                                              "apt_esist11 AS apt_esist, " & _
                                              " apt_ordin11 AS apt_ordin, " & _
                                              "apt_impeg11 AS apt_impeg, " & _
                                              "apt_prenot11 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest11<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest12 AS apt_dest, " & _
                                              "apt_esist12 AS apt_esist, " & _
                                              " apt_ordin12 AS apt_ordin, " & _
                                              "apt_impeg12 AS apt_impeg, " & _
                                              "apt_prenot12 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest12<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest13 AS apt_dest, " & _
                                              "apt_esist13 AS apt_esist, " & _
                                              " apt_ordin13 AS apt_ordin, " & _
                                              "apt_impeg13 AS apt_impeg, " & _
                                              "apt_prenot13 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest13<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest14 AS apt_dest, " & _
                                              "apt_esist14 AS apt_esist, " & _
                                              " apt_ordin14 AS apt_ordin, " & _
                                              "apt_impeg14 AS apt_impeg, " & _
                                              "apt_prenot14 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest14<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest15 AS apt_dest, " & _
                                              "apt_esist15 AS apt_esist, " & _
                                              " apt_ordin15 AS apt_ordin, " & _
                                              "apt_impeg15 AS apt_impeg, " & _
                                              "apt_prenot15 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest15<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest16 AS apt_dest, " & _
                                              "apt_esist16 AS apt_esist, " & _
                                              " apt_ordin16 AS apt_ordin, " & _
                                              "apt_impeg16 AS apt_impeg, " & _
                                              "apt_prenot16 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest16<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest17 AS apt_dest, " & _
                                              "apt_esist17 AS apt_esist, " & _
                                              " apt_ordin17 AS apt_ordin, " & _
                                              "apt_impeg17 AS apt_impeg, " & _
                                              "apt_prenot17 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest17<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest18 AS apt_dest, " & _
                                              "apt_esist18 AS apt_esist, " & _
                                              " apt_ordin18 AS apt_ordin, " & _
                                              "apt_impeg18 AS apt_impeg, " & _
                                              "apt_prenot18 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest18<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest19 AS apt_dest, " & _
                                              "apt_esist19 AS apt_esist, " & _
                                              " apt_ordin19 AS apt_ordin, " & _
                                              "apt_impeg19 AS apt_impeg, " & _
                                              "apt_prenot19 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest19<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest20 AS apt_dest, " & _
                                              "apt_esist20 AS apt_esist, " & _
                                              " apt_ordin20 AS apt_ordin, " & _
                                              "apt_impeg20 AS apt_impeg, " & _
                                              "apt_prenot20 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest20<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest21 AS apt_dest, " & _
                                              "apt_esist21 AS apt_esist, " & _
                                              " apt_ordin21 AS apt_ordin, " & _
                                              "apt_impeg21 AS apt_impeg, " & _
                                              "apt_prenot21 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest21<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest22 AS apt_dest, " & _
                                              "apt_esist22 AS apt_esist, " & _
                                              " apt_ordin22 AS apt_ordin, " & _
                                              "apt_impeg22 AS apt_impeg, " & _
                                              "apt_prenot22 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest22<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest23 AS apt_dest, " & _
                                              "apt_esist23 AS apt_esist, " & _
                                              " apt_ordin23 AS apt_ordin, " & _
                                              "apt_impeg23 AS apt_impeg, " & _
                                              "apt_prenot23 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest23<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " & _
                                              "UNION ALL " & _
                                              "SELECT artprotc.codditt, " & _
                                              "apt_codart, " & _
                                              "apt_magaz, " & _
                                              "tb_dest24 AS apt_dest, " & _
                                              "apt_esist24 AS apt_esist, " & _
                                              " apt_ordin24 AS apt_ordin, " & _
                                              "apt_impeg24 AS apt_impeg, " & _
                                              "apt_prenot24 AS apt_prenot " & _
                                              "FROM  X_DATABASE_X.dbo.artprotc  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON artprotc.codditt = artico.codditt AND artprotc.apt_codart = artico.ar_codart  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabtagl ON artico.codditt = tabtagl.codditt AND artico.ar_codtagl = tabtagl.tb_codtagl  " & _
                                              "INNER JOIN X_DATABASE_X.dbo.tabmaga ON artprotc.codditt = tabmaga.codditt AND artprotc.apt_magaz = tabmaga.tb_codmaga " & _
                                              "WHERE tb_dest24<>' ' AND ar_webvis='S'  AND tb_webvis = 'S' " & _
                                              "AND ar_geslotti = 'N' " & _
                                              "AND ar_gestmatr = 'N' " & _
                                              "AND ar_gescomm = 'N' " & _
                                              "AND ar_gesubic = 'N'  " & _
                                              "AND ar_gesfasi = 'N' " & _
                                              "AND ar_flgift = 'N' " _
                                                ) _
                           )

            ' Exposes the size scale with all 24 labels as columns. tabtaglr gives the same data
            ' as rows.
            dctScripts.Add("tabtagl", _
                           DefinisciScriptSTD(dctEstremiDBTransito, _
                                              "CREATE VIEW [dbo].[tabtagl] AS " & _
                                              "SELECT codditt, " & _
                                              "tb_codtagl, " & _
                                              "tb_destagl," & _
                                              "tb_dest01, " & _
                                              "tb_dest02, " & _
                                              "tb_dest03, " & _
                                              "tb_dest04, " & _
                                              "tb_dest05, " & _
                                              "tb_dest06, " & _
                                              "tb_dest07, " & _
                                              "tb_dest08, " & _
                                              "tb_dest09, " & _
                                              "tb_dest10, " & _
                                              "tb_dest11, " & _
                                              "tb_dest12, " & _
                                              "tb_dest13, " & _
                                              "tb_dest14, " & _
                                              "tb_dest15, " & _
                                              "tb_dest16, " & _
                                              "tb_dest17, " & _
                                              "tb_dest18, " & _
                                              "tb_dest19, " & _
                                              "tb_dest20, " & _
                                              "tb_dest21, " & _
                                              "tb_dest22, " & _
                                              "tb_dest23, " & _
                                              "tb_dest24 " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl" _
                                                ) _
                           )

            ' Same unpivot as artprotcr, one row per non-blank size label.
            dctScripts.Add("tabtaglr", _
                           DefinisciScriptSTD(dctEstremiDBTransito, _
                                              "CREATE VIEW [dbo].[tabtaglr] AS " & _
                                              "SELECT codditt, " & _
                                              "tb_codtagl, " & _
                                              "tb_destagl, " & _
                                              "tb_dest01 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest01<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest02 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest02<>' '" & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest03 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest03<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest04 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest04<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest05 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest05<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest06 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest06<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest07 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest07<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest08 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest08<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest09 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest09<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest10 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest10<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest11 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest11<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest12 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest12<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest13 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest13<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest14 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest14<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest15 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest15<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest16 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest16<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest17 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest17<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest18 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest18<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest19 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest19<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest20 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest20<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest21 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest21<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest22 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest22<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest23 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest23<>' ' " & _
                                              "UNION ALL " & _
                                              "SELECT codditt, tb_codtagl, tb_destagl, tb_dest24 AS tb_dest " & _
                                              "FROM X_DATABASE_X.dbo.tabtagl WHERE tb_dest24<>' '" _
                                                ) _
                           )

            ' artico takes ar_codform from articotc.art_codform, or '0' when the article has no
            ' articotc row. This view copies tabform as it is and adds no row for '0'.
            dctScripts.Add("tabform", _
               DefinisciScriptSTD(dctEstremiDBTransito, _
                                  "CREATE VIEW [dbo].[tabform] AS " & _
                                  "SELECT codditt, " & _
                                  "tb_codform, " & _
                                  "tb_desform " & _
                                  "FROM X_DATABASE_X.dbo.tabform" _
                                    ) _
               )

            ' This view pairs with ar_coddire in artico, which gets the same '0' fallback as
            ' ar_codform.
            dctScripts.Add("tabdire", _
               DefinisciScriptSTD(dctEstremiDBTransito, _
                                  "CREATE VIEW [dbo].[tabdire] AS " & _
                                  "SELECT codditt, " & _
                                  "tb_coddire, " & _
                                  "tb_desdire " & _
                                  "FROM X_DATABASE_X.dbo.tabdire" _
                                    ) _
               )

            ' Brands have no visibility condition, so every brand row of the company appears here,
            ' whether or not a visible article uses it.
            dctScripts.Add("tabmarc", _
               DefinisciScriptSTD(dctEstremiDBTransito, _
                                  "CREATE VIEW [dbo].[tabmarc] AS " & _
                                  "SELECT codditt, " & _
                                  "tb_codmarc, " & _
                                  "tb_desmarc " & _
                                  "FROM X_DATABASE_X.dbo.tabmarc" _
                                    ) _
               )

            ' tb_immagine is copied as stored; the view does not convert or filter it.
            dctScripts.Add("tabgmer", _
              DefinisciScriptSTD(dctEstremiDBTransito, _
                                 "CREATE VIEW [dbo].[tabgmer] AS " & _
                                 "SELECT codditt, " & _
                                 "tb_codgmer, " & _
                                 "tb_desgmer, " & _
                                 "tb_immagine " & _
                                 "FROM X_DATABASE_X.dbo.tabgmer" _
                                   ) _
              )

            ' Every subgroup row is listed with tb_codgrupm and tb_immagine as stored. No join or
            ' WHERE limits the rows, so the company condition is the only filter that can apply.
            dctScripts.Add("tabsgme", _
              DefinisciScriptSTD(dctEstremiDBTransito, _
                                 "CREATE VIEW [dbo].[tabsgme] AS " & _
                                 "SELECT codditt, " & _
                                 "tb_codsgme, " & _
                                 "tb_dessgme, " & _
                                 "tb_codgrupm, " & _
                                 "tb_immagine " & _
                                 "FROM X_DATABASE_X.dbo.tabsgme" _
                                   ) _
              )

            ' With neither a WHERE nor a join, the only change either filter can make here is the
            ' appended company condition.
            dctScripts.Add("tabcfam", _
              DefinisciScriptSTD(dctEstremiDBTransito, _
                                 "CREATE VIEW [dbo].[tabcfam] AS " & _
                                 "SELECT codditt, " & _
                                 "tb_codcfam, " & _
                                 "tb_descfam " & _
                                 "FROM X_DATABASE_X.dbo.tabcfam" _
                                   ) _
              )

            ' This view has no codditt column, so no company filter is ever applied.
            dctScripts.Add("tabciva", _
              DefinisciScriptSTD(dctEstremiDBTransito, _
                                 "CREATE VIEW [dbo].[tabciva] AS " & _
                                 "SELECT  tb_codciva, " & _
                                 "tb_desciva " & _
                                 "FROM X_DATABASE_X.dbo.tabciva" _
                                   ) _
              )

            ' With the flag on, both articles of each pair must be visible. Example with the flag
            ' on and company X: the WHERE becomes "WHERE artacce.codditt = <X> AND
            ' articoP.ar_webvis = 'S' AND articoS.ar_webvis = 'S'". With the flag off, the WHERE
            ' is removed first and the company step appends "WHERE artacce.codditt = <X>".
            ' Whatever the flag, the INNER JOINs still drop pairs in which either article is
            ' missing from artico.
            dctScripts.Add("artacce", _
                           DefinisciScriptSTD(dctEstremiDBTransito, _
                                             "CREATE VIEW [dbo].[artacce] AS " & _
                                             "SELECT artacce.codditt, " & _
                                             "apa_codart, " & _
                                             "apa_codartas, " & _
                                             "apa_tipo " & _
                                             "FROM X_DATABASE_X.dbo.artacce " & _
                                             "INNER JOIN X_DATABASE_X.dbo.artico AS articoP ON artacce.codditt = articoP.codditt AND artacce.apa_codart = articoP.ar_codart " & _
                                             "INNER JOIN X_DATABASE_X.dbo.artico AS articoS ON artacce.codditt = articoS.codditt AND artacce.apa_codartas = articoS.ar_codart " & _
                                             "WHERE articoP.ar_webvis = 'S' AND articoS.ar_webvis = 'S'" _
                                                ) _
                           )

            ' No codditt column, so no company filter. The tb_webvis condition always stays.
            dctScripts.Add("tabpaga", _
               DefinisciScriptSTD(dctEstremiDBTransito, _
                                  "CREATE VIEW [dbo].[tabpaga] AS " & _
                                  "SELECT tb_codpaga, tb_despaga, tb_tippaga, tb_tipincecr " & _
                                  "FROM X_DATABASE_X.dbo.tabpaga WHERE tb_webvis = 'S'" _
                                    ) _
               )

            ' Carriers are copied with all four columns as stored. Apart from the company
            ' condition, no filter applies.
            dctScripts.Add("tabvett", _
               DefinisciScriptSTD(dctEstremiDBTransito, _
                                  "CREATE VIEW [dbo].[tabvett] AS " & _
                                  "SELECT codditt, tb_codvett, tb_desvett, tb_desvet2 " & _
                                  "FROM X_DATABASE_X.dbo.tabvett" _
                                    ) _
               )

            ' Same shape as tabvett: no WHERE, so only the appended company condition can change
            ' the rows.
            dctScripts.Add("tabport", _
               DefinisciScriptSTD(dctEstremiDBTransito, _
                                  "CREATE VIEW [dbo].[tabport] AS " & _
                                  "SELECT codditt, tb_codport, tb_desport " & _
                                  "FROM X_DATABASE_X.dbo.tabport" _
                                    ) _
               )

            ' Example with the flag off and company X: the trailing "WHERE ar_webvis = 'S'" is
            ' removed, and the company step appends "WHERE barcode.codditt = <value>". Because the
            ' INNER JOIN stays, barcodes whose article is missing from artico are still dropped.
            ' With the flag on, the result is "WHERE barcode.codditt = <value> AND ar_webvis =
            ' 'S'".
            dctScripts.Add("barcode", _
                           DefinisciScriptSTD(dctEstremiDBTransito, _
                                              "CREATE VIEW [dbo].[barcode] AS " & _
                                              "SELECT barcode.codditt, " & _
                                              "bc_codart, " & _
                                              "bc_code, " & _
                                              "bc_unmis, " & _
                                              "bc_tagl " & _
                                              "FROM X_DATABASE_X.dbo.barcode " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON barcode.codditt = artico.codditt AND barcode.bc_codart = artico.ar_codart " & _
                                              "WHERE ar_webvis = 'S'" _
                                                ) _
                           )

            ' Classification level n lists acl_codcla1 to acl_codcla<n>, so a row at level n
            ' carries the codes of every level above it. The five artclas views differ only in
            ' that column list and in the digit of their description, gif and note columns. Each
            ' gets the same unqualified company condition appended.
            dctScripts.Add("artclas1", _
              DefinisciScriptSTD(dctEstremiDBTransito, _
                                 "CREATE VIEW [dbo].[artclas1] AS " & _
                                 "SELECT codditt, " & _
                                 "acl_codcla1, " & _
                                 "acl_descla1, " & _
                                 "acl_gif1, " & _
                                 "acl_note1 " & _
                                 "FROM X_DATABASE_X.dbo.artclas1" _
                                   ) _
              )

            dctScripts.Add("artclas2", _
              DefinisciScriptSTD(dctEstremiDBTransito, _
                                 "CREATE VIEW [dbo].[artclas2] AS " & _
                                 "SELECT codditt, " & _
                                 "acl_codcla1, " & _
                                 "acl_codcla2, " & _
                                 "acl_descla2, " & _
                                 "acl_gif2, " & _
                                 "acl_note2 " & _
                                 "FROM X_DATABASE_X.dbo.artclas2" _
                                   ) _
              )

            dctScripts.Add("artclas3", _
              DefinisciScriptSTD(dctEstremiDBTransito, _
                                 "CREATE VIEW [dbo].[artclas3] AS " & _
                                 "SELECT codditt, " & _
                                 "acl_codcla1, " & _
                                 "acl_codcla2, " & _
                                 "acl_codcla3, " & _
                                 "acl_descla3, " & _
                                 "acl_gif3, " & _
                                 "acl_note3 " & _
                                 "FROM X_DATABASE_X.dbo.artclas3" _
                                   ) _
              )

            dctScripts.Add("artclas4", _
              DefinisciScriptSTD(dctEstremiDBTransito, _
                                 "CREATE VIEW [dbo].[artclas4] AS " & _
                                 "SELECT codditt, " & _
                                 "acl_codcla1, " & _
                                 "acl_codcla2, " & _
                                 "acl_codcla3, " & _
                                 "acl_codcla4, " & _
                                 "acl_descla4, " & _
                                 "acl_gif4, " & _
                                 "acl_note4 " & _
                                 "FROM X_DATABASE_X.dbo.artclas4" _
                                   ) _
              )

            ' "acl_codcla4," has no trailing space. SQL Server still reads two separate columns,
            ' but AddRigaVista and CreaTabelleViste compare the exact text, so respacing this line
            ' would flag existing artclas5 views as custom.
            dctScripts.Add("artclas5", _
              DefinisciScriptSTD(dctEstremiDBTransito, _
                                 "CREATE VIEW [dbo].[artclas5] AS " & _
                                 "SELECT codditt, " & _
                                 "acl_codcla1, " & _
                                 "acl_codcla2, " & _
                                 "acl_codcla3, " & _
                                 "acl_codcla4," & _
                                 "acl_codcla5, " & _
                                 "acl_descla5, " & _
                                 "acl_gif5, " & _
                                 "acl_note5 " & _
                                 "FROM X_DATABASE_X.dbo.artclas5" _
                                   ) _
              )

            ' The lin views follow artclas1 to artclas5 level by level and add acx_codvalu to each
            ' row. Their column names use the acx_ prefix where the plain views use acl_.
            dctScripts.Add("artclas1lin", _
              DefinisciScriptSTD(dctEstremiDBTransito, _
                                 "CREATE VIEW [dbo].[artclas1lin] AS " & _
                                 "SELECT codditt, " & _
                                 "acx_codcla1, " & _
                                 "acx_codvalu, " & _
                                 "acx_descla, " & _
                                 "acx_note " & _
                                 "FROM X_DATABASE_X.dbo.artclas1lin" _
                                   ) _
              )

            dctScripts.Add("artclas2lin", _
              DefinisciScriptSTD(dctEstremiDBTransito, _
                                 "CREATE VIEW [dbo].[artclas2lin] AS " & _
                                 "SELECT codditt, " & _
                                 "acx_codcla1, " & _
                                 "acx_codcla2, " & _
                                 "acx_codvalu, " & _
                                 "acx_descla, " & _
                                 "acx_note " & _
                                 "FROM X_DATABASE_X.dbo.artclas2lin" _
                                   ) _
              )

            dctScripts.Add("artclas3lin", _
              DefinisciScriptSTD(dctEstremiDBTransito, _
                                 "CREATE VIEW [dbo].[artclas3lin] AS " & _
                                 "SELECT codditt, " & _
                                 "acx_codcla1, " & _
                                 "acx_codcla2, " & _
                                 "acx_codcla3, " & _
                                 "acx_codvalu, " & _
                                 "acx_descla, " & _
                                 "acx_note " & _
                                 "FROM X_DATABASE_X.dbo.artclas3lin" _
                                   ) _
              )

            dctScripts.Add("artclas4lin", _
              DefinisciScriptSTD(dctEstremiDBTransito, _
                                 "CREATE VIEW [dbo].[artclas4lin] AS " & _
                                 "SELECT codditt, " & _
                                 "acx_codcla1, " & _
                                 "acx_codcla2, " & _
                                 "acx_codcla3, " & _
                                 "acx_codcla4, " & _
                                 "acx_codvalu, " & _
                                 "acx_descla, " & _
                                 "acx_note " & _
                                 "FROM X_DATABASE_X.dbo.artclas4lin" _
                                   ) _
              )

            ' The same missing space after "acx_codcla4," appears here, with the same effect on
            ' the text comparison as in artclas5.
            dctScripts.Add("artclas5lin", _
              DefinisciScriptSTD(dctEstremiDBTransito, _
                                 "CREATE VIEW [dbo].[artclas5lin] AS " & _
                                 "SELECT codditt, " & _
                                 "acx_codcla1, " & _
                                 "acx_codcla2, " & _
                                 "acx_codcla3, " & _
                                 "acx_codcla4," & _
                                 "acx_codcla5, " & _
                                 "acx_codvalu, " & _
                                 "acx_descla, " & _
                                 "acx_note " & _
                                 "FROM X_DATABASE_X.dbo.artclas5lin" _
                                   ) _
              )

            ' No codditt column, so no company filter.
            dctScripts.Add("tabling", _
              DefinisciScriptSTD(dctEstremiDBTransito, _
                                 "CREATE VIEW [dbo].[tabling] AS " & _
                                 "SELECT tb_codling, tb_desling " & _
                                 "FROM X_DATABASE_X.dbo.tabling" _
                                   ) _
              )

            ' Same shape as barcode. The INNER JOIN keeps only rows whose article exists. With the
            ' flag off, the trailing WHERE is dropped, so rows of non-visible articles also pass,
            ' while rows with no artico match are still dropped by the join.
            dctScripts.Add("artval", _
              DefinisciScriptSTD(dctEstremiDBTransito, _
                                 "CREATE VIEW [dbo].[artval] AS " & _
                                 "SELECT artval.codditt, " & _
                                 "ax_codart, " & _
                                 "ax_codvalu, " & _
                                 "ax_descr, " & _
                                 "ax_desint " & _
                                 "FROM X_DATABASE_X.dbo.artval " & _
                                 "INNER JOIN X_DATABASE_X.dbo.artico ON artval.codditt = artico.codditt AND artval.ax_codart = artico.ar_codart " & _
                                 "WHERE ar_webvis = 'S'" _
                                   ) _
              )

            ' The validity window is checked against GETDATE() each time the view is read, not
            ' when it is created. A NULL start or end date is treated as an open bound. There is
            ' no codditt column, so no company filter.
            dctScripts.Add("tabstat", _
              DefinisciScriptSTD(dctEstremiDBTransito, _
                                 "CREATE VIEW [dbo].[tabstat] AS " & _
                                 "SELECT tb_codstat, tb_desstat, tb_siglaiso " & _
                                 "FROM X_DATABASE_X.dbo.tabstat " & _
                                 "WHERE " & _
                                 "GETDATE()>=COALESCE(tb_datini, {ts '1900-01-01 00:00:00'}) " & _
                                 "AND " & _
                                 "GETDATE()<=COALESCE(tb_datfin, {ts '2099-12-31 00:00:00'}) " & _
                                 "AND tb_soppresso = 'N'" _
                                   ) _
              )

            ' Sales channels are copied as they are; only the company condition can apply.
            dctScripts.Add("tabcana", _
              DefinisciScriptSTD(dctEstremiDBTransito, _
                                 "CREATE VIEW [dbo].[tabcana] AS " & _
                                 "SELECT codditt, tb_codcana, tb_descana " & _
                                 "FROM X_DATABASE_X.dbo.tabcana" _
                                   ) _
              )

            ' LEFT JOIN on artico means price rows with no matching article still pass. A price
            ' list must exist in tablist and be marked visible, because a missing one is treated
            ' as 'N'. The zero and blank conditions keep only rows that have no value in any of
            ' the other lc_* keys. lc_ivato comes from the price list header.
            dctScripts.Add("listinig", _
                           DefinisciScriptSTD(dctEstremiDBTransito, _
                                              "CREATE VIEW [dbo].[listinig] AS " & _
                                              "SELECT listini.codditt, " & _
                                              "lc_codart, " & _
                                              "lc_listino, " & _
                                              "lc_unmis, " & _
                                              "lc_datagg, " & _
                                              "lc_datscad, " & _
                                              "lc_daquant, " & _
                                              "lc_aquant, " & _
                                              "lc_prezzo, " & _
                                              "lc_netto, " & _
                                              "lc_codtpro, " & _
                                              "lc_ultagg, " & _
                                              "tablist.tb_ivato AS lc_ivato, " & _
                                              "tablist.tb_deslist AS lc_deslist " & _
                                              "FROM X_DATABASE_X.dbo.listini " & _
                                              "LEFT JOIN X_DATABASE_X.dbo.artico ON listini.codditt = artico.codditt AND listini.lc_codart = artico.ar_codart " & _
                                              "LEFT JOIN X_DATABASE_X.dbo.tablist ON listini.codditt = tablist.codditt AND listini.lc_listino = tablist.tb_codlist " & _
                                              "WHERE " & _
                                              "COALESCE(tablist.tb_webvis, 'N')='S' " & _
                                              "AND COALESCE(artico.ar_webvis, 'S')='S' AND " & _
                                              "lc_tipo=' ' " & _
                                              "AND lc_codlavo=0 " & _
                                              "AND lc_codvalu=0 " & _
                                              "AND lc_fase=0 " & _
                                              "AND lc_perqta=1 " & _
                                              "AND lc_codcas=' ' " & _
                                              "AND lc_conto=0" _
                                                ) _
                           )

            ' Customer-specific prices: lc_tipo 'C', with no price list and no destination. Rows
            ' whose account has no anagra record pass through the COALESCE. lc_ivato is the
            ' constant 'S', so these prices are always exposed as VAT-inclusive.
            dctScripts.Add("listinis", _
                           DefinisciScriptSTD(dctEstremiDBTransito, _
                                              "CREATE VIEW [dbo].[listinis] AS " & _
                                              "SELECT listini.codditt, " & _
                                              "lc_codart, " & _
                                              "lc_conto, " & _
                                              "lc_unmis, " & _
                                              "lc_datagg, " & _
                                              "lc_datscad, " & _
                                              "lc_daquant, " & _
                                              "lc_aquant, " & _
                                              "lc_prezzo, " & _
                                              "lc_netto, " & _
                                              "lc_codtpro, " & _
                                              "lc_ultagg, " & _
                                              "'S' AS lc_ivato " & _
                                              "FROM X_DATABASE_X.dbo.listini " & _
                                              "LEFT JOIN X_DATABASE_X.dbo.artico ON listini.codditt = artico.codditt AND listini.lc_codart = artico.ar_codart " & _
                                              "LEFT JOIN X_DATABASE_X.dbo.anagra ON listini.codditt = anagra.codditt AND listini.lc_conto = anagra.an_conto " & _
                                              "WHERE " & _
                                              " COALESCE(anagra.an_webvis, 'S')='S' " & _
                                              "AND COALESCE(artico.ar_webvis, 'S')='S' AND " & _
                                              "lc_tipo='C' " & _
                                              "AND lc_codlavo=0 " & _
                                              "AND lc_codvalu=0 " & _
                                              "AND lc_fase=0 " & _
                                              "AND lc_perqta=1 " & _
                                              "AND lc_codcas=' ' " & _
                                              "AND lc_listino=0 " & _
                                              "AND lc_coddest=0" _
                                                ) _
                           )

            ' A discount row is kept when each of its class columns is either 0 or a class used by
            ' at least one visible article or visible customer. The GROUP BY only makes each
            ' subquery return distinct values. When the article filter is off, only the article
            ' subquery loses its ar_webvis condition. A row with no matching anagra is treated as
            ' a visible customer row, through the COALESCE defaults.
            dctScripts.Add("sconti", _
                           DefinisciScriptSTD(dctEstremiDBTransito, _
                                              "CREATE VIEW [dbo].[sconti] AS " & _
                                              "SELECT sconti.codditt, " & _
                                              "so_codart, " & _
                                              "so_conto, " & _
                                              "so_clscar, " & _
                                              "so_clscan, " & _
                                              "so_datagg, " & _
                                              "so_datscad, " & _
                                              "so_daquant, " & _
                                              "so_aquant, " & _
                                              "so_scont1, " & _
                                              "so_scont2, " & _
                                              "so_scont3, " & _
                                              "so_scont4, " & _
                                              "so_scont5, " & _
                                              "so_scont6, " & _
                                              "so_codtpro, " & _
                                              "so_ultagg " & _
                                              "FROM X_DATABASE_X.dbo.sconti " & _
                                              "LEFT JOIN X_DATABASE_X.dbo.artico ON sconti.codditt = artico.codditt AND sconti.so_codart = artico.ar_codart " & _
                                              "LEFT JOIN X_DATABASE_X.dbo.anagra ON sconti.codditt = anagra.codditt AND sconti.so_conto = anagra.an_conto " & _
                                              "WHERE " & _
                                              "(so_clscar=0 OR so_clscar IN ( " & _
                                                                            "SELECT ar_clascon FROM X_DATABASE_X.dbo.artico " & _
                                                                            "WHERE ar_clascon<>0 AND ar_webvis='S'  " & _
                                                                            "GROUP BY ar_clascon)" & _
                                             ") " & _
                                              "AND(so_clscan=0 OR so_clscan IN ( " & _
                                                                                "SELECT an_clascon FROM X_DATABASE_X.dbo.anagra " & _
                                                                                "WHERE an_clascon<>0 AND an_webvis='S' " & _
                                                                                "GROUP BY an_clascon)" & _
                                             ") " & _
                                              "AND COALESCE(anagra.an_webvis, 'S')='S' " & _
                                              "AND COALESCE(artico.ar_webvis, 'S')='S' " & _
                                              "AND COALESCE(anagra.an_tipo, 'C')='C' " & _
                                              "AND so_fase=0 " & _
                                              "AND so_coddest=0" _
                                                ) _
                           )

            ' Only visible accounts of type 'C'. This condition is not affected by the article
            ' visibility setting.
            dctScripts.Add("clienti", _
                           DefinisciScriptSTD(dctEstremiDBTransito, _
                                              "CREATE VIEW [dbo].[clienti] AS " & _
                                              "SELECT codditt, " & _
                                              "an_conto, " & _
                                              "an_descr1, " & _
                                              "an_descr2, " & _
                                              "an_cognome, " & _
                                              "an_nome, " & _
                                              "an_persfg, " & _
                                              "an_codfis, " & _
                                              "an_pariva, " & _
                                              "an_sesso, " & _
                                              "an_datnasc, " & _
                                              "an_citnasc, " & _
                                              "an_pronasc, " & _
                                              "an_stanasc, " & _
                                              "an_indir, " & _
                                              "an_cap, " & _
                                              "an_citta, " & _
                                              "an_prov, " & _
                                              "an_stato, " & _
                                              "an_telef, " & _
                                              "an_faxtlx, " & _
                                              "an_email, " & _
                                              "an_codese, " & _
                                              "an_codpag, " & _
                                              "an_zona, " & _
                                              "an_categ, " & _
                                              "an_codcana, " & _
                                              "an_codling, " & _
                                              "an_listino, " & _
                                              "an_clascon, " & _
                                              "an_note2, " & _
                                              "an_porto, " & _
                                              "an_vett, " & _
                                              "an_fido, " & _
                                              "an_blocco, " & _
                                              "an_ultagg, " & _
                                              "an_codnscol " & _
                                              "FROM X_DATABASE_X.dbo.anagra WHERE an_webvis='S' " & _
                                              "AND an_tipo = 'C'" _
                                                ) _
                           )

            ' Only suppliers referenced by ar_forn on a visible article. When the article filter
            ' is off, that becomes every supplier referenced by any article.
            dctScripts.Add("fornitori", _
                           DefinisciScriptSTD(dctEstremiDBTransito, _
                                              "CREATE VIEW [dbo].[fornitori] AS " & _
                                              "SELECT codditt, " & _
                                              "an_conto, " & _
                                              "an_descr1, " & _
                                              "an_descr2 " & _
                                              "FROM X_DATABASE_X.dbo.anagra " & _
                                              "WHERE an_tipo='F' " & _
                                              "AND an_conto IN (SELECT ar_forn " & _
                                                               "FROM X_DATABASE_X.dbo.artico " & _
                                                               "WHERE ar_forn<>0 AND ar_webvis='S'  " & _
                                                               "GROUP BY ar_forn" & _
                                                                ")" _
                                                ) _
                           )

            ' Destinations are listed only for visible accounts of type 'C'.
            dctScripts.Add("destdiv", _
                           DefinisciScriptSTD(dctEstremiDBTransito, _
                                              "CREATE VIEW [dbo].[destdiv] AS " & _
                                              "SELECT destdiv.codditt, " & _
                                              "dd_conto, " & _
                                              "dd_coddest, " & _
                                              "dd_nomdest, " & _
                                              "dd_nomdest2, " & _
                                              "dd_inddest, " & _
                                              "dd_capdest, " & _
                                              "dd_locdest, " & _
                                              "dd_prodest, " & _
                                              "dd_stato, " & _
                                              "dd_telef, " & _
                                              "dd_faxtlx, " & _
                                              "dd_email, " & _
                                              "dd_note, " & _
                                              "dd_codzona, " & _
                                              "dd_vett, " & _
                                              "dd_turno " & _
                                              "FROM X_DATABASE_X.dbo.destdiv " & _
                                              "INNER JOIN X_DATABASE_X.dbo.anagra ON destdiv.codditt = anagra.codditt AND destdiv.dd_conto = anagra.an_conto " & _
                                              "WHERE an_tipo='C' AND an_webvis='S'" _
                                                ) _
                           )

            ' The document type condition sits in the join. With an INNER JOIN this filters the
            ' same way as a WHERE. Only type 'R' documents are listed.
            dctScripts.Add("impegni", _
               DefinisciScriptSTD(dctEstremiDBTransito, _
                                  "CREATE VIEW [dbo].[impegni] AS " & _
                                  "SELECT testord.codditt, " & _
                                  "td_conto AS im_conto, " & _
                                  "td_coddest AS im_coddest, " & _
                                  "td_riferim AS im_riferim, " & _
                                  "td_datord AS im_datord, " & _
                                  "td_tipork AS im_tipork, " & _
                                  "td_anno AS im_anno, " & _
                                  "td_serie AS im_serie, " & _
                                  "td_numord AS im_numord, " & _
                                  "mo_riga AS im_riga, " & _
                                  "td_flevas AS im_flevas, " & _
                                  "mo_datcons AS im_datcons, " & _
                                  "mo_codart As im_codart, " & _
                                  "mo_ump AS im_ump, " & _
                                  "mo_quant AS im_quant, " & _
                                  "mo_quaeva AS im_quaeva, " & _
                                  "mo_flevas AS im_flevasr, " & _
                                  "mo_magaz AS im_magaz " & _
                                  "FROM X_DATABASE_X.dbo.testord " & _
                                  "INNER JOIN X_DATABASE_X.dbo.movord ON testord.codditt = movord.codditt AND testord.td_tipork = movord.mo_tipork AND testord.td_anno = movord.mo_anno AND " & _
                                  "testord.td_serie = movord.mo_serie AND testord.td_numord = movord.mo_numord AND td_tipork = 'R' " & _
                                  "INNER JOIN X_DATABASE_X.dbo.artico ON movord.codditt = artico.codditt AND movord.mo_codart = artico.ar_codart " & _
                                  "WHERE ar_webvis = 'S'" _
                                    ) _
               )

            ' Same shape as impegni, for document types 'O' and 'H'.
            dctScripts.Add("ordini", _
                           DefinisciScriptSTD(dctEstremiDBTransito, _
                                              "CREATE VIEW [dbo].[ordini] AS " & _
                                              "SELECT testord.codditt, " & _
                                              "td_datord AS or_datord, " & _
                                              "td_tipork AS or_tipork, " & _
                                              "td_anno AS or_anno, " & _
                                              "td_serie AS or_serie, " & _
                                              "td_numord AS or_numord, " & _
                                              "mo_riga AS or_riga, " & _
                                              "td_flevas AS or_flevas, " & _
                                              "mo_datcons AS or_datcons, " & _
                                              "mo_codart As or_codart, " & _
                                              "mo_ump AS or_ump, " & _
                                              "mo_quant AS or_quant, " & _
                                              "mo_quaeva AS or_quaeva, " & _
                                              "mo_flevas AS or_flevasr, " & _
                                              "mo_magaz AS or_magaz " & _
                                              "FROM X_DATABASE_X.dbo.testord " & _
                                              "INNER JOIN X_DATABASE_X.dbo.movord ON testord.codditt = movord.codditt AND testord.td_tipork = movord.mo_tipork AND testord.td_anno = movord.mo_anno AND " & _
                                              "testord.td_serie = movord.mo_serie AND testord.td_numord = movord.mo_numord AND (td_tipork = 'O' OR td_tipork = 'H') " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON movord.codditt = artico.codditt AND movord.mo_codart = artico.ar_codart " & _
                                              "WHERE ar_webvis = 'S'" _
                                                ) _
                           )

            ' Sales rows are limited to the document types in the IN list and to visible articles.
            dctScripts.Add("vendite", _
                           DefinisciScriptSTD(dctEstremiDBTransito, _
                                              "CREATE VIEW [dbo].[vendite] AS " & _
                                              "SELECT testmag.codditt, " & _
                                              "tm_datdoc AS ve_datdoc, " & _
                                              "tm_tipork AS ve_tipork, " & _
                                              " tm_anno AS ve_anno, " & _
                                              "tm_serie AS ve_serie, " & _
                                              "tm_numdoc AS ve_numdoc, " & _
                                              "mm_riga AS ve_riga, " & _
                                              "tm_conto AS ve_conto, " & _
                                              "tm_coddest AS ve_coddest, " & _
                                              "mm_codart As ve_codart, " & _
                                              "mm_ump AS ve_ump, " & _
                                              "mm_quant AS ve_quant, " & _
                                              "mm_magaz AS ve_magaz, " & _
                                              "tm_flfatt AS ve_flfatt " & _
                                              "FROM X_DATABASE_X.dbo.testmag " & _
                                              "INNER JOIN X_DATABASE_X.dbo.movmag ON testmag.codditt = movmag.codditt AND " & _
                                              "testmag.tm_tipork = movmag.mm_tipork AND " & _
                                              "testmag.tm_anno = movmag.mm_anno AND " & _
                                              "testmag.tm_serie = movmag.mm_serie AND " & _
                                              "testmag.tm_numdoc = movmag.mm_numdoc AND " & _
                                              "tm_tipork IN ('A', 'B', 'C', 'E', 'N', 'F', 'I', 'S') " & _
                                              "INNER JOIN X_DATABASE_X.dbo.artico ON movmag.codditt = artico.codditt AND " & _
                                              "movmag.mm_codart = artico.ar_codart " & _
                                              "WHERE ar_webvis = 'S'" _
                                                ) _
                           )

            'TABELLE BDECCRDB
            dctScripts.Add("anagrax", _
                            "CREATE TABLE [dbo].[anagrax]( " & _
                                "[codditt] [varchar](12) NOT NULL, " & _
                                "[an_contox] [varchar] (15) NOT NULL, " & _
                                "[an_dtins] [datetime] NOT NULL, " & _
                                "[an_descr1] [varchar](50) NOT NULL, " & _
                                "[an_descr2] [varchar](50) NULL, " & _
                                "[an_cognome] [varchar](30) NULL, " & _
                                "[an_nome] [varchar](30) NULL, " & _
                                "[an_persfg] [varchar](1) NOT NULL, " & _
                                "[an_codfis] [varchar](16) NULL, " & _
                                "[an_pariva] [varchar](11) NULL, " & _
                                "[an_sesso] [varchar](1) NOT NULL, " & _
                                "[an_datnasc] [datetime] NULL, " & _
                                "[an_citnasc] [varchar](50) NULL, " & _
                                "[an_pronasc] [varchar](2) NULL, " & _
                                "[an_stanasc] [varchar](3) NULL, " & _
                                "[an_indir] [varchar](70) NULL, " & _
                                "[an_cap] [varchar](9) NULL, " & _
                                "[an_citta] [varchar](50) NULL, " & _
                                "[an_prov] [varchar](2) NULL, " & _
                                "[an_stato] [varchar](3) NULL, " & _
                                "[an_telef] [varchar](18) NULL, " & _
                                "[an_faxtlx] [varchar](18) NULL, " & _
                                "[an_email] [varchar](100) NULL, " & _
                                "[an_codese] [smallint] NOT NULL, " & _
                                "[an_codpag] [smallint] NOT NULL, " & _
                                "[an_zona] [smallint] NOT NULL, " & _
                                "[an_categ] [smallint] NOT NULL, " & _
                                "[an_codcana] [smallint] NOT NULL, " & _
                                "[an_codling] [smallint] NOT NULL, " & _
                                "[an_listino] [smallint] NOT NULL, " & _
                                "[an_clascon] [smallint] NOT NULL, " & _
                                "[an_note2] [text] NULL, " & _
                                "[an_porto] [varchar](3) NULL, " & _
                                "[an_vett] [smallint] NOT NULL, " & _
                                "[an_impbus] [varchar](1) NOT NULL, " & _
                                "[an_dtimp] [datetime] NULL, " & _
                                "[an_conto] [int] NOT NULL, " & _
                                "CONSTRAINT [PK_anagrax] PRIMARY KEY CLUSTERED  " & _
                                "( " & _
                                "[codditt] ASC, " & _
                                "[an_contox] ASC " & _
                                ")WITH (PAD_INDEX  = OFF, " & _
                                "STATISTICS_NORECOMPUTE  = OFF, " & _
                                "IGNORE_DUP_KEY = OFF, " & _
                                "ALLOW_ROW_LOCKS  = ON, " & _
                                "ALLOW_PAGE_LOCKS  = ON" & _
                                ") " & _
                                "ON [PRIMARY] " & _
                                ") " & _
                                "ON [PRIMARY] TEXTIMAGE_ON [PRIMARY]" & vbCrLf & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Codice Ditta' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'codditt'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Codice Cliente App.Esterna' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_contox'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Data inserimento' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_dtins'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Descr 1 Ragione Sociale' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_descr1'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Descr 2 Ragione Sociale' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_descr2'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Cognome' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_cognome'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Nome' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_nome'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Persona Fisica/Giuridica (F/G)' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_persfg'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Codice Fiscale' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_codfis'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Partita IVA' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_pariva'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Sesso (Maschio, Femmina, S=Persona giuridica)  (percipienti)' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_sesso'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Data di nascita' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_datnasc'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Città di nascita' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_citnasc'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Provincia di nascita' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_pronasc'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Stato di nascita' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_stanasc'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Indirizzo' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_indir'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Cap' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_cap'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Citta''/localita''' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_citta'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Provincia' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_prov'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Stato' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_stato'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Num.telefono' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_telef'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Num. fax' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_faxtlx'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Indirizzo posta elettronica' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_email'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Cod. esenzione Iva' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_codese'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Cod. Pagamento' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_codpag'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Cod. zona' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_zona'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Cod. categoria' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_categ'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Cod.canale di vendita' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_codcana'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Cod. Lingua' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_codling'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Listino applicato' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_listino'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Classe sconto' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_clascon'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Note conto' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_note2'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Cod. porto' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_porto'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Cod. Vettore' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_vett'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Importato sul gestionale, S/N (settato a ''S'' da Business)' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_impbus'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Data importazione sul gestionale' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_dtimp'" & vbCrLf & _
                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Codice conto attribuito da Business' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'anagrax', @level2type=N'COLUMN',@level2name=N'an_conto'" & vbCrLf & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax]  WITH CHECK ADD  CONSTRAINT [CK_anagrax_an_persfg] CHECK  (([an_persfg]='F' OR [an_persfg]='G'))" & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax] CHECK CONSTRAINT [CK_anagrax_an_persfg]" & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax]  WITH CHECK ADD  CONSTRAINT [CK_anagrax_an_sesso] CHECK  (([an_sesso]='M' OR [an_sesso]='F' OR [an_sesso]='S'))" & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax] CHECK CONSTRAINT [CK_anagrax_an_sesso]" & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax] ADD  CONSTRAINT [DF_anagrax_codditt]  DEFAULT ('PROVA') FOR [codditt]" & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax] ADD  CONSTRAINT [DF_anagrax_an_contox]  DEFAULT ((' ')) FOR [an_contox]" & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax] ADD  CONSTRAINT [DF_anagrax_an_dtins]  DEFAULT ('1900/1/1') FOR [an_dtins]" & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax] ADD  CONSTRAINT [DF_anagrax_an_descr1]  DEFAULT (' ') FOR [an_descr1]" & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax] ADD  CONSTRAINT [DF_anagrax_an_persfg]  DEFAULT ('F') FOR [an_persfg]" & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax] ADD  CONSTRAINT [DF_anagrax_an_sesso]  DEFAULT ('M') FOR [an_sesso]" & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax] ADD  CONSTRAINT [DF_anagrax_an_codese]  DEFAULT ((0)) FOR [an_codese]" & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax] ADD  CONSTRAINT [DF_anagrax_an_codpag]  DEFAULT ((0)) FOR [an_codpag]" & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax] ADD  CONSTRAINT [DF_anagrax_an_zona]  DEFAULT ((0)) FOR [an_zona]" & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax] ADD  CONSTRAINT [DF_anagrax_an_categ]  DEFAULT ((0)) FOR [an_categ]" & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax] ADD  CONSTRAINT [DF_anagrax_an_codcana]  DEFAULT ((0)) FOR [an_codcana]" & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax] ADD  CONSTRAINT [DF_anagrax_an_codling]  DEFAULT ((0)) FOR [an_codling]" & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax] ADD  CONSTRAINT [DF_anagrax_an_listino]  DEFAULT ((0)) FOR [an_listino]" & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax] ADD  CONSTRAINT [DF_anagrax_an_clascon]  DEFAULT ((0)) FOR [an_clascon]" & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax] ADD  CONSTRAINT [DF_anagrax_an_vett]  DEFAULT ((0)) FOR [an_vett]" & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax] ADD  CONSTRAINT [DF_anagrax_an_impbus]  DEFAULT ('N') FOR [an_impbus]" & vbCrLf & _
                                "ALTER TABLE [dbo].[anagrax] ADD  CONSTRAINT [DF_anagrax_an_conto]  DEFAULT ((0)) FOR [an_conto]" _
                                )

            ' Like anagrax, this is a table the shop writes into, so it is not passed through
            ' DefinisciScriptSTD and has no placeholder. The key is the shop's own pair dd_contox
            ' and dd_coddestx. dd_conto and dd_coddest stay 0 until, per their column
            ' descriptions, the management system assigns its own codes on import. No foreign key
            ' links this table to anagrax, so rows can be written in any order.
            dctScripts.Add("destdivx", _
                          "CREATE TABLE [dbo].[destdivx]( " & _
                                          "[codditt] [varchar](12) NOT NULL, " & _
                                          "[dd_contox] [varchar](15) NOT NULL, " & _
                                          "[dd_coddestx] [varchar](15) NOT NULL, " & _
                                          "[dd_dtins] [datetime] NOT NULL," & _
                                          "[dd_nomdest] [varchar](50) NULL, " & _
                                          "[dd_nomdest2] [varchar](50) NULL, " & _
                                          "[dd_inddest] [varchar](70) NULL, " & _
                                          "[dd_capdest] [varchar](9) NULL, " & _
                                          "[dd_locdest] [varchar](50) NULL, " & _
                                          "[dd_prodest] [varchar](2) NULL, " & _
                                          "[dd_stato] [varchar](3) NULL, " & _
                                          "[dd_telef] [varchar](18) NULL, " & _
                                          "[dd_faxtlx] [varchar](18) NULL, " & _
                                          "[dd_email] [varchar](100) NULL, " & _
                                          "[dd_note] [text] NULL, " & _
                                          "[dd_codzona] [smallint] NOT NULL, " & _
                                          "[dd_vett] [smallint] NOT NULL, " & _
                                          "[dd_impbus] [varchar](1) NOT NULL, " & _
                                          "[dd_dtimp] [datetime] NULL, " & _
                                          "[dd_conto] [int] NOT NULL, " & _
                                          "[dd_coddest] [int] NOT NULL, " & _
                                          "CONSTRAINT [PK_destdivx] PRIMARY KEY CLUSTERED " & _
                                          "( " & _
                                          "[codditt] ASC, " & _
                                          "[dd_contox] ASC, " & _
                                          "[dd_coddestx] ASC " & _
                                          ")WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, " & _
                                          "ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY] " & _
                                          ") ON [PRIMARY] TEXTIMAGE_ON [PRIMARY]" & vbCrLf & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Codice Ditta' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'codditt'" & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Codice Cliente App Esterna' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'dd_contox'" & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Codice Destinazione App Esterna' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'dd_coddestx'" & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Data inserimento' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'dd_dtins'" & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Descr 1 Ragione Sociale' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'dd_nomdest'" & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Descr 1 Ragione Sociale' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'dd_nomdest2'" & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Indirizzo destinazione' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'dd_inddest'" & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Cap destinazione' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'dd_capdest'" & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Localita'' destinazione' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'dd_locdest'" & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Provincia Destinazione' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'dd_prodest'" & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'stato' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'dd_stato'" & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Telefono' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'dd_telef'" & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Num. fax' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'dd_faxtlx'" & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Indirizzo posta elettronica' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'dd_email'" & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Note Lunghe' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'dd_note'" & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Zona Cliente' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'dd_codzona'" & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Vettore abituale' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'dd_vett'" & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Importato sul gestionale, S/N (settato a ''S'' da Business)' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'dd_impbus'" & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Data importazione sul gestionale' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'dd_dtimp'" & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Codice cliente creato da Business' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'dd_conto'" & vbCrLf & _
                                          "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Codice Destinazione creata da Business' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'destdivx', @level2type=N'COLUMN',@level2name=N'dd_coddest'" & vbCrLf & vbCrLf & _
                                          "ALTER TABLE [dbo].[destdivx] ADD  CONSTRAINT [DF_destdivx_codditt]  DEFAULT ('PROVA') FOR [codditt]" & vbCrLf & _
                                          "ALTER TABLE [dbo].[destdivx] ADD  CONSTRAINT [DF_destdivx_dd_contox]  DEFAULT ((' ')) FOR [dd_contox]" & vbCrLf & _
                                          "ALTER TABLE [dbo].[destdivx] ADD  CONSTRAINT [DF_destdivx_dd_coddestx]  DEFAULT ((' ')) FOR [dd_coddestx]" & vbCrLf & _
                                          "ALTER TABLE [dbo].[destdivx] ADD  CONSTRAINT [DF_destdivx_dd_dtins]  DEFAULT ('1900/1/1') FOR [dd_dtins]" & vbCrLf & _
                                          "ALTER TABLE [dbo].[destdivx] ADD  CONSTRAINT [DF_destdivx_dd_codzona]  DEFAULT ((0)) FOR [dd_codzona]" & vbCrLf & _
                                          "ALTER TABLE [dbo].[destdivx] ADD  CONSTRAINT [DF_destdivx_dd_vett]  DEFAULT ((0)) FOR [dd_vett]" & vbCrLf & _
                                          "ALTER TABLE [dbo].[destdivx] ADD  CONSTRAINT [DF_destdivx_dd_impbus]  DEFAULT ('N') FOR [dd_impbus]" & vbCrLf & _
                                          "ALTER TABLE [dbo].[destdivx] ADD  CONSTRAINT [DF_destdivx_dd_conto]  DEFAULT ((0)) FOR [dd_conto]" & vbCrLf & _
                                          "ALTER TABLE [dbo].[destdivx] ADD  CONSTRAINT [DF_destdivx_dd_coddest]  DEFAULT ((0)) FOR [dd_coddest]" _
                                                  )

            ' Order headers written by the shop, keyed by the shop's order reference td_numordx.
            ' The numeric defaults on the varchar columns td_contox and td_coddestx are stored as
            ' the text '0'. td_annotco and td_codstag are also added by upgrade step 0, where the
            ' td_codstag default has a different constraint name.
            dctScripts.Add("testordx", _
                          "CREATE TABLE [dbo].[testordx]( " & _
                                       "[codditt] [varchar](12) NOT NULL, " & _
                                       "[td_numordx] [varchar](50) NOT NULL, " & _
                                       "[td_contox] [varchar](15) NOT NULL, " & _
                                       "[td_coddestx] [varchar](15) NOT NULL, " & _
                                       "[td_dtins] [datetime] NOT NULL, " & _
                                       "[td_datord] [datetime] NOT NULL, " & _
                                       "[td_datcons] [datetime] NULL, " & _
                                       "[td_codpaga] [smallint] NOT NULL, " & _
                                       "[td_vettor] [smallint] NOT NULL, " & _
                                       "[td_porto] [varchar](3) NULL, " & _
                                       "[td_acuradi] [varchar](1) NOT NULL, " & _
                                       "[td_peso] [float] NOT NULL, " & _
                                       "[td_pesonetto] [float] NOT NULL, " & _
                                       "[td_speinc] [money] NOT NULL, " & _
                                       "[td_speacc] [money] NOT NULL, " & _
                                       "[td_speimb] [money] NOT NULL, " & _
                                       "[td_totdoc] [money] NOT NULL, " & _
                                       "[td_note] [text] NULL, " & _
                                       "[td_scorpo] [varchar](1) NOT NULL, " & _
                                       "[td_impbus] [varchar](1) NOT NULL, " & _
                                       "[td_dtimp] [datetime] NULL, " & _
                                       "[td_tipork] [varchar](1) NOT NULL, " & _
                                       "[td_anno] [smallint] NOT NULL, " & _
                                       "[td_serie] [varchar](3) NOT NULL, " & _
                                       "[td_numord] [int] NOT NULL, " & _
                                       "[td_annotco] [smallint] NOT NULL, " & _
                                       "[td_codstag] [smallint] NOT NULL, " & _
                                       "CONSTRAINT [PK_testordx] PRIMARY KEY CLUSTERED " & _
                                       "( " & _
                                       "[codditt] ASC, " & _
                                       "[td_numordx] ASC " & _
                                       ")WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, " & _
                                       "ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY] " & _
                                       ") ON [PRIMARY] TEXTIMAGE_ON [PRIMARY]" & vbCrLf & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Riferimento Impegno App Esterna' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_numordx' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Codice Cliente App Esterna' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_contox' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Codice Destinazione App Esterna' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_coddestx' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Data inserimento' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_dtins'" & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Data ordine' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_datord' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Data consegna' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_datcons' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Codice Pagamento' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_codpaga' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Codice Vettore' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_vettor' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Codice Porto' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_porto' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Trasporto a cura di: ''  '' =Nessuno, ''D''=Destinatario, ''M''=Mittente, ''V''=Vettore' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_acuradi' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Peso Totale Lordo' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_peso' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Peso Totale Netto' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_pesonetto' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Spese Incasso' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_speinc' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Spese Trasporto' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_speacc' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Spese Imballo' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_speimb' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Totale documento' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_totdoc' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Note lunghe' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_note' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Prezzi IVA compresa' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_scorpo' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Importato sul gestionale, S/N (settato a ''S'' da Business)' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_impbus' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Data importazione sul gestionale' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_dtimp' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Tipo doc. creato in Business' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_tipork' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Anno doc. creato in Business' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_anno' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Serie doc. creato in Business' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_serie' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Numero doc. creato in Business' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_numord' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Anno TCO' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_annotco' " & vbCrLf & _
                                                "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Stagione TCO' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'testordx', @level2type=N'COLUMN',@level2name=N'td_codstag'" & vbCrLf & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx]  WITH CHECK ADD  CONSTRAINT [CK_testordx_td_acuradi] CHECK  (([td_acuradi]=' ' OR [td_acuradi]='D' OR [td_acuradi]='V' OR [td_acuradi]='M')) " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] CHECK CONSTRAINT [CK_testordx_td_acuradi] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx]  WITH CHECK ADD  CONSTRAINT [CK_testordx_td_scorpo] CHECK  (([td_scorpo]='S' OR [td_scorpo]='N')) " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] CHECK CONSTRAINT [CK_testordx_td_scorpo] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_codditt]  DEFAULT ('PROVA') FOR [codditt] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_numordx]  DEFAULT (' ') FOR [td_numordx] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_contox]  DEFAULT ((0)) FOR [td_contox] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_coddestx]  DEFAULT ((0)) FOR [td_coddestx] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_dtins]  DEFAULT ('1900/1/1') FOR [td_dtins]" & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_datord]  DEFAULT ('1900/1/1') FOR [td_datord] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_codpaga]  DEFAULT ((0)) FOR [td_codpaga] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_vettor]  DEFAULT ((0)) FOR [td_vettor] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_acuradi]  DEFAULT (' ') FOR [td_acuradi] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_peso]  DEFAULT ((0)) FOR [td_peso] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_pesonetto]  DEFAULT ((0)) FOR [td_pesonetto] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_speinc]  DEFAULT ((0)) FOR [td_speinc] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_speacc]  DEFAULT ((0)) FOR [td_speacc] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_speimb]  DEFAULT ((0)) FOR [td_speimb] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_totdoc]  DEFAULT ((0)) FOR [td_totdoc] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_scorpo]  DEFAULT ('N') FOR [td_scorpo] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_impbus]  DEFAULT ('N') FOR [td_impbus] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_tipork]  DEFAULT (' ') FOR [td_tipork] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_anno]  DEFAULT ((0)) FOR [td_anno] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_serie]  DEFAULT (' ') FOR [td_serie] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_numord]  DEFAULT ((0)) FOR [td_numord] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_annotco]  DEFAULT ((0)) FOR [td_annotco] " & vbCrLf & _
                                            "ALTER TABLE [dbo].[testordx] ADD  CONSTRAINT [DF_testordx_td_annotco1]  DEFAULT ((0)) FOR [td_codstag]" _
                                                    )

            ' Order lines, keyed by order reference and line number. They are tied to testordx
            ' only by matching mo_numordx with td_numordx; there is no declared foreign key.
            ' Upgrade step 1 adds this same primary key, so it must not run on a table made by
            ' this script.
            dctScripts.Add("movordx", _
                            "CREATE TABLE [dbo].[movordx]( " & _
                                            "[codditt] [varchar](12) NOT NULL, " & _
                                            "[mo_numordx] [varchar](50) NOT NULL, " & _
                                            "[mo_rigax] [int] NOT NULL, " & _
                                            "[mo_dtins] [datetime] NOT NULL,[mo_datcons] [datetime] NOT NULL, " & _
                                            "[mo_codart] [varchar](18) NOT NULL, " & _
                                            "[mo_quant] [float] NOT NULL, " & _
                                            "[mo_prezzo] [money] NOT NULL, " & _
                                            "[mo_tctaglia] [varchar](5) NOT NULL, " & _
                                            "[mo_note] [text] NULL , " & _
                                            "[mo_magaz] [smallint] NOT NULL, " & _
                                            "CONSTRAINT [PK_movordx] PRIMARY KEY CLUSTERED " & _
                                            "(" & _
                                            "[codditt] ASC, " & _
                                            "[mo_numordx] ASC, " & _
                                            "[mo_rigax] ASC " & _
                                            ")WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY] " & _
                                            ") ON [PRIMARY] TEXTIMAGE_ON [PRIMARY]" & vbCrLf & vbCrLf & _
                                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Riferimento Impegno App Esterna' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'movordx', @level2type=N'COLUMN',@level2name=N'mo_numordx' " & vbCrLf & _
                                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Riferimento Riga App Esterna' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'movordx', @level2type=N'COLUMN',@level2name=N'mo_rigax' " & vbCrLf & _
                                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Data inserimento' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'movordx', @level2type=N'COLUMN',@level2name=N'mo_dtins'" & vbCrLf & _
                                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Data Consegna di riga' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'movordx', @level2type=N'COLUMN',@level2name=N'mo_datcons' " & vbCrLf & _
                                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Codice Prodotto' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'movordx', @level2type=N'COLUMN',@level2name=N'mo_codart' " & vbCrLf & _
                                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Quantità impegnata' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'movordx', @level2type=N'COLUMN',@level2name=N'mo_quant' " & vbCrLf & _
                                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Prezzo Unitario Netto' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'movordx', @level2type=N'COLUMN',@level2name=N'mo_prezzo' " & vbCrLf & _
                                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Descrizione taglia' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'movordx', @level2type=N'COLUMN',@level2name=N'mo_tctaglia' " & vbCrLf & _
                                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Note lunghe di riga' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'movordx', @level2type=N'COLUMN',@level2name=N'mo_note' " & vbCrLf & _
                                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Magazzino' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'movordx', @level2type=N'COLUMN',@level2name=N'mo_magaz'" & vbCrLf & vbCrLf & _
                                                     "ALTER TABLE [dbo].[movordx] ADD  CONSTRAINT [DF_movordx_codditt]  DEFAULT ('PROVA') FOR [codditt]" & vbCrLf & _
                                                     "ALTER TABLE [dbo].[movordx] ADD  CONSTRAINT [DF_movordx_td_numordx]  DEFAULT (' ') FOR [mo_numordx]" & vbCrLf & _
                                                     "ALTER TABLE [dbo].[movordx] ADD  CONSTRAINT [DF_movordx_mo_riga]  DEFAULT ((0)) FOR [mo_rigax]" & vbCrLf & _
                                                     "ALTER TABLE [dbo].[movordx] ADD  CONSTRAINT [DF_movordx_mo_dtins]  DEFAULT ('1900/1/1') FOR [mo_dtins]" & vbCrLf & _
                                                     "ALTER TABLE [dbo].[movordx] ADD  CONSTRAINT [DF_movordx_mo_datcons]  DEFAULT ('1900/1/1') FOR [mo_datcons]" & vbCrLf & _
                                                     "ALTER TABLE [dbo].[movordx] ADD  CONSTRAINT [DF_movordx_mo_codart]  DEFAULT (' ') FOR [mo_codart]" & vbCrLf & _
                                                     "ALTER TABLE [dbo].[movordx] ADD  CONSTRAINT [DF_movordx_mo_quant]  DEFAULT ((0)) FOR [mo_quant]" & vbCrLf & _
                                                     "ALTER TABLE [dbo].[movordx] ADD  CONSTRAINT [DF_movordx_mo_prezzo]  DEFAULT ((0)) FOR [mo_prezzo]" & vbCrLf & _
                                                     "ALTER TABLE [dbo].[movordx] ADD  CONSTRAINT [DF_movordx_mo_tctaglia]  DEFAULT (' ') FOR [mo_tctaglia]" & vbCrLf & _
                                                     "ALTER TABLE [dbo].[movordx] ADD  CONSTRAINT [DF_movordx_mo_magaz]  DEFAULT ((0)) FOR [mo_magaz]" _
                                                              )

            ' General-purpose table for the shop, with numbered free text, integer, decimal and
            ' date columns, keyed by company and a sequence number.
            dctScripts.Add("confx", _
                            "CREATE TABLE [dbo].[confx]( " & _
                            "[codditt] [varchar](12) NOT NULL, " & _
                            "[cf_progr] [int] NOT NULL, " & _
                            "[cf_libtesto01] [varchar](255) NULL, " & _
                            "[cf_libtesto02] [varchar](255) NULL, " & _
                            "[cf_libtesto03] [varchar](255) NULL, " & _
                            "[cf_libtesto04] [varchar](255) NULL, " & _
                            "[cf_libtesto05] [varchar](255) NULL, " & _
                            "[cf_libtesto06] [varchar](255) NULL, " & _
                            "[cf_libtesto07] [varchar](255) NULL, " & _
                            "[cf_libtesto08] [varchar](255) NULL, " & _
                            "[cf_libtesto09] [varchar](255) NULL, " & _
                            "[cf_libtesto10] [varchar](255) NULL, " & _
                            "[cf_libtesto11] [varchar](255) NULL, " & _
                            "[cf_libtesto12] [varchar](255) NULL, " & _
                            "[cf_libtesto13] [varchar](255) NULL, " & _
                            "[cf_libtesto14] [varchar](255) NULL, " & _
                            "[cf_libtesto15] [varchar](255) NULL, " & _
                            "[cf_libtesto16] [varchar](255) NULL, " & _
                            "[cf_libtesto17] [varchar](255) NULL, " & _
                            "[cf_libtesto18] [varchar](255) NULL, " & _
                            "[cf_libtesto19] [varchar](255) NULL, " & _
                            "[cf_libtesto20] [varchar](255) NULL, " & _
                            "[cf_libnum01] [int] NOT NULL, " & _
                            "[cf_libnum02] [int] NOT NULL, " & _
                            "[cf_libnum03] [int] NOT NULL, " & _
                            "[cf_libnum04] [int] NOT NULL, " & _
                            "[cf_libnum05] [int] NOT NULL, " & _
                            "[cf_libnum06] [int] NOT NULL, " & _
                            "[cf_libnum07] [int] NOT NULL, " & _
                            "[cf_libnum08] [int] NOT NULL, " & _
                            "[cf_libnum09] [int] NOT NULL, " & _
                            "[cf_libnum10] [int] NOT NULL, " & _
                            "[cf_libdec01] [float] NOT NULL, " & _
                            "[cf_libdec02] [float] NOT NULL, " & _
                            "[cf_libdec03] [float] NOT NULL, " & _
                            "[cf_libdec04] [float] NOT NULL, " & _
                            "[cf_libdec05] [float] NOT NULL, " & _
                            "[cf_libdec06] [float] NOT NULL, " & _
                            "[cf_libdec07] [float] NOT NULL, " & _
                            "[cf_libdec08] [float] NOT NULL, " & _
                            "[cf_libdec09] [float] NOT NULL, " & _
                            "[cf_libdec10] [float] NOT NULL, " & _
                            "[cf_libdata01] [datetime] NULL, " & _
                            "[cf_libdata02] [datetime] NULL, " & _
                            "[cf_libdata03] [datetime] NULL, " & _
                            "[cf_libdata04] [datetime] NULL, " & _
                            "[cf_libdata05] [datetime] NULL, " & _
                            "[cf_libdata06] [datetime] NULL, " & _
                            "[cf_libdata07] [datetime] NULL, " & _
                            "[cf_libdata08] [datetime] NULL, " & _
                            "[cf_libdata09] [datetime] NULL, " & _
                            "[cf_libdata10] [datetime] NULL" & _
                            " CONSTRAINT [PK_confx] PRIMARY KEY CLUSTERED  " & _
                            "( " & _
                            "[codditt] ASC, " & _
                            "[cf_progr] ASC " & _
                            ")WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY] " & _
                            ") ON [PRIMARY]" & vbCrLf & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Codice Ditta' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'codditt'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Progressivo' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_progr'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo di testo libero 01' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libtesto01'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo di testo libero 02' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libtesto02'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo di testo libero 03' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libtesto03'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo di testo libero 04' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libtesto04'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo di testo libero 05' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libtesto05'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo di testo libero 06' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libtesto06'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo di testo libero 07' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libtesto07'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo di testo libero 08' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libtesto08'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo di testo libero 09' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libtesto09'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo di testo libero 10' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libtesto10'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo di testo libero 11' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libtesto11'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo di testo libero 12' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libtesto12'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo di testo libero 13' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libtesto13'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo di testo libero 14' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libtesto14'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo di testo libero 15' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libtesto15'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo di testo libero 16' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libtesto16'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo di testo libero 17' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libtesto17'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo di testo libero 18' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libtesto18'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo di testo libero 19' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libtesto19'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo di testo libero 20' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libtesto20'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo numerico libero 01' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libnum01'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo numerico libero 02' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libnum02'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo numerico libero 03' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libnum03'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo numerico libero 04' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libnum04'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo numerico libero 05' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libnum05'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo numerico libero 06' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libnum06'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo numerico libero 07' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libnum07'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo numerico libero 08' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libnum08'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo numerico libero 09' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libnum09'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo numerico libero 10' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libnum10'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo decimale libero 01' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libdec01'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo decimale libero 02' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libdec02'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo decimale libero 03' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libdec03'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo decimale libero 04' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libdec04'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo decimale libero 05' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libdec05'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo decimale libero 06' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libdec06'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo decimale libero 07' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libdec07'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo decimale libero 08' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libdec08'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo decimale libero 09' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libdec09'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo decimale libero 10' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libdec10'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo data libero 01' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libdata01'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo data libero 02' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libdata02'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo data libero 03' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libdata03'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo data libero 04' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libdata04'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo data libero 05' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libdata05'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo data libero 06' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libdata06'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo data libero 07' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libdata07'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo data libero 08' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libdata08'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo data libero 09' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libdata09'" & vbCrLf & _
                                     "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Campo data libero 10' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'confx', @level2type=N'COLUMN',@level2name=N'cf_libdata10'" & vbCrLf & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_codditt]  DEFAULT ('PROVA') FOR [codditt]" & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_cf_libnum01]  DEFAULT ((0)) FOR [cf_libnum01]" & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_cf_libnum02]  DEFAULT ((0)) FOR [cf_libnum02]" & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_cf_libnum03]  DEFAULT ((0)) FOR [cf_libnum03]" & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_cf_libnum04]  DEFAULT ((0)) FOR [cf_libnum04]" & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_cf_libnum05]  DEFAULT ((0)) FOR [cf_libnum05]" & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_cf_libnum06]  DEFAULT ((0)) FOR [cf_libnum06]" & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_cf_libnum07]  DEFAULT ((0)) FOR [cf_libnum07]" & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_cf_libnum08]  DEFAULT ((0)) FOR [cf_libnum08]" & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_cf_libnum09]  DEFAULT ((0)) FOR [cf_libnum09]" & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_cf_libnum10]  DEFAULT ((0)) FOR [cf_libnum10]" & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_cf_libdec01]  DEFAULT ((0)) FOR [cf_libdec01]" & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_cf_libdec011]  DEFAULT ((0)) FOR [cf_libdec02]" & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_cf_libdec012]  DEFAULT ((0)) FOR [cf_libdec03]" & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_cf_libdec013]  DEFAULT ((0)) FOR [cf_libdec04]" & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_cf_libdec014]  DEFAULT ((0)) FOR [cf_libdec05]" & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_cf_libdec015]  DEFAULT ((0)) FOR [cf_libdec06]" & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_cf_libdec016]  DEFAULT ((0)) FOR [cf_libdec07]" & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_cf_libdec017]  DEFAULT ((0)) FOR [cf_libdec08]" & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_cf_libdec018]  DEFAULT ((0)) FOR [cf_libdec09]" & vbCrLf & _
                            "ALTER TABLE [dbo].[confx] ADD  CONSTRAINT [DF_confx_cf_libdec019]  DEFAULT ((0)) FOR [cf_libdec10]" _
                                    )

            ' Holds the schema version and the two view filter settings. rel_soloartvis only
            ' accepts -1 or 0, and an empty rel_soloditta means no company filter. This definition
            ' must stay identical to the one recreated by upgrade step 3. After creating it,
            ' CreaTabelleViste inserts the first row.
            dctScripts.Add("releasex", _
                "CREATE TABLE [dbo].[releasex]( " & _
                      "[rel_major] [smallint] NOT NULL CONSTRAINT [DF_releasex_rel_major]  DEFAULT ((0)), " & _
                      "[rel_minor] [smallint] NOT NULL CONSTRAINT [DF_releasex_rel_minor]  DEFAULT ((0)), " & _
                      "[rel_soloartvis] [smallint] NOT NULL CONSTRAINT [DF_releasex_rel_soloartvis]  DEFAULT ((-1)), " & _
                      "[rel_soloditta] [varchar](12) NOT NULL CONSTRAINT [DF_releasex_codditt]  DEFAULT (''), " & _
                      "CONSTRAINT [PK_releasex] PRIMARY KEY CLUSTERED " & _
                      "( " & _
                      "[rel_major] ASC, " & _
                      "[rel_minor] ASC " & _
                      ")WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY] " & _
                      ") ON [PRIMARY]" & vbCrLf & vbCrLf & _
                      "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Flag mostrare nelle viste solo articoli visibile da E-Commerce: -1 - si, 0 - no' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'releasex', @level2type=N'COLUMN',@level2name=N'rel_soloartvis' " & vbCrLf & _
                      "EXEC sys.sp_addextendedproperty @name=N'MS_Description', @value=N'Flag: se valorizzato mostrare nelle viste solo i dati della ditta impostata' , @level0type=N'SCHEMA',@level0name=N'dbo', @level1type=N'TABLE',@level1name=N'releasex', @level2type=N'COLUMN',@level2name=N'rel_soloditta'" & vbCrLf & vbCrLf & _
                      "ALTER TABLE [dbo].[releasex] WITH CHECK ADD  CONSTRAINT [CK_releasex_rel_soloartvis] CHECK  (([rel_soloartvis]=(-1) OR [rel_soloartvis]=(0)))" & vbCrLf & _
                      "ALTER TABLE [dbo].[releasex] CHECK CONSTRAINT [CK_releasex_rel_soloartvis] " _
                              )


            ' Every key added here has a matching AddRigaVista1 or AddRigaTabella1 call in
            ' PreparaElencoTabelleViste: 44 views and 6 tables. The order of the Add calls does
            ' not affect lookup. Grid order comes from those calls instead.
            Return dctScripts


        Catch ex As Exception
            ' In throwing mode the caller receives the NTSException, and
            ' PreparaElencoTabelleViste's own handler wraps it again.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' In non-throwing mode the function ends without a Return and yields Nothing, which
            ' becomes dctCorrispondenzaScripts.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Always reads the dbo schema.
    ''' </summary>
    Public Overridable Function GetTablesList(ByVal strDatabaseSqlConn As String, _
                                              ByVal strDatabaseName As String) As DataTable
        ' Starts as Nothing. If the data call fails in non-throwing mode, the function returns
        ' Nothing, and AddRigaTabella's Select on it then throws NullReferenceException once for
        ' each table row.
        Dim dttTabList As DataTable = Nothing

        Try
            ' The connection string and database name go to the data layer together with the fixed
            ' schema, and the table that comes back is returned unchanged.
            dttTabList = oCldCrdb.GetTablesList(strDatabaseSqlConn, strDatabaseName, "dbo")

            ' The caller uses this table only for name lookups, through Select on TABLE_NAME.
            Return dttTabList

        Catch ex As Exception
            ' In throwing mode the error reaches PreparaElencoTabelleViste as an NTSException and
            ' stops the grid build before any table row is added.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' In non-throwing mode the grid build continues with a Nothing list, and each table
            ' row then fails on its own in AddRigaTabella.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Always reads the dbo schema. AddRigaVista needs the "name" and "definition" columns.
    ''' </summary>
    Public Overridable Function GetViewsInfo(ByVal strDatabaseSqlConn As String, _
                                              ByVal strDatabaseName As String) As DataTable
        ' Starts as Nothing. If the call fails in non-throwing mode, Nothing is returned and every
        ' AddRigaVista call fails on its Select.
        Dim dttTabList As DataTable = Nothing

        Try
            ' Same data layer pattern as GetTablesList, for views: connection, database name and
            ' the fixed schema.
            dttTabList = oCldCrdb.GetViewsInfo(strDatabaseSqlConn, strDatabaseName, "dbo")

            ' AddRigaVista reads the first matching row's "definition" column as the text
            ' currently stored for the view.
            Return dttTabList

        Catch ex As Exception
            ' In throwing mode the NTSException stops PreparaElencoTabelleViste after the empty
            ' grid has been created but before any view row is added.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' In non-throwing mode Nothing is returned, and every view row then fails separately
            ' in AddRigaVista.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the scripts with the current filter settings and fills dttElencoTabelle with one
    ''' row per view, then one row per table. Must run before AddRigaVista, AddRigaTabella,
    ''' CreaTabelleViste and GetScript, because they all use the grid or the script map.
    ''' </summary>
    Public Overridable Function PreparaElencoTabelleViste(ByVal dctEstremiDBTransito As Dictionary(Of String, String), _
                                                  ByRef dttCrdb As DataTable) As Boolean
        ' Each list is fetched once and shared by all the AddRiga calls, so the existence checks
        ' see a single snapshot of the database taken before any row is added.
        Dim dttTabList, dttVisList As DataTable
        Dim strSqlConnCrdb, strDatabaseNameCrdb As String
        Dim strScripts As String = "S"

        dttTabList = Nothing
        dttVisList = Nothing
        strDatabaseNameCrdb = ""
        strSqlConnCrdb = ""

        Try

            ' Item throws KeyNotFoundException when the key is absent. In non-throwing mode the
            ' function then returns False, and the map, the grid and dttCrdb all stay as they
            ' were.
            strSqlConnCrdb = dctEstremiDBTransito.Item(DICT_KEY_DB_SQLCONN)
            ' The name is used only for the two list queries below; the scripts get their database
            ' reference from oApp.Db, not from this entry.
            strDatabaseNameCrdb = dctEstremiDBTransito.Item(DICT_KEY_DB_NAME)

            ' The scripts are rebuilt on every call, so settings changed since the last call are
            ' applied here.
            dctCorrispondenzaScripts = PreparaCorrispondenzaScripts(dctEstremiDBTransito)

            ' A new DataTable replaces the previous one. Anyone still holding the old reference
            ' keeps the old grid.
            dttElencoTabelle = New DataTable
            ' xx_sel is 'S' or 'N'. CreaTabelleViste runs only rows set to 'S', and it sets the
            ' value back to 'N' after a successful creation.
            dttElencoTabelle.Columns.Add("xx_sel", GetType(String))
            ' xx_tabella is the object name. CreaTabelleViste uses it for the CREATE prefix check,
            ' for the drop of an existing view and to recognise releasex.
            dttElencoTabelle.Columns.Add("xx_tabella", GetType(String))
            ' xx_descr holds the description passed to AddRigaVista1 or AddRigaTabella1. No method
            ' in this class reads it back.
            dttElencoTabelle.Columns.Add("xx_descr", GetType(String))
            ' xx_script is the text CreaTabelleViste runs. For an existing view it is the
            ' definition read from the database; for every other row it is the standard script.
            dttElencoTabelle.Columns.Add("xx_script", GetType(String))
            ' xx_scriptdef holds the standard view text with X_DATABASE_X substituted, and
            ' EliminaVista copies it back into xx_script. Table rows leave it DBNull.
            dttElencoTabelle.Columns.Add("xx_scriptdef", GetType(String))
            ' xx_errore holds the message from the last failed creation of the row and is cleared
            ' to "" after a successful one.
            dttElencoTabelle.Columns.Add("xx_errore", GetType(String))
            ' xx_exist is 'S' when the object was found in the database or has just been created.
            ' CreaTabelleViste uses it to decide on a drop and to skip existing tables.
            dttElencoTabelle.Columns.Add("xx_exist", GetType(String))
            ' xx_vista is 'S' for views and 'N' for tables. It picks which CREATE prefix is
            ' checked and which existing rows are left alone.
            dttElencoTabelle.Columns.Add("xx_vista", GetType(String))
            ' xx_pers is True when the text of an existing or newly created view differs from the
            ' standard text.
            dttElencoTabelle.Columns.Add("xx_pers", GetType(Boolean))
            ' New rows start selected, not existing and not custom. AddRigaVista and
            ' AddRigaTabella override these values for objects that already exist.
            dttElencoTabelle.Columns("xx_sel").DefaultValue = "S"
            dttElencoTabelle.Columns("xx_exist").DefaultValue = "N"
            ' The columns without a default, xx_errore and xx_scriptdef, stay DBNull on rows that
            ' never set them.
            dttElencoTabelle.Columns("xx_pers").DefaultValue = False

            ' The view list is read once, and every AddRigaVista1 call below looks up its view in
            ' it.
            dttVisList = GetViewsInfo(strSqlConnCrdb, strDatabaseNameCrdb)

            ' Each name here must be a key of the script map, or GetScript throws and the grid is
            ' left partly filled.
            AddRigaVista1(dttVisList, "artico", oApp.Tr(Me, 130407329812591559, "Anagrafica Prodotti"))
            ' Grid rows appear in the order of these calls. Views need no particular creation
            ' order, because each view reads from X_DATABASE_X tables and not from other transit
            ' views.
            AddRigaVista1(dttVisList, "tabseat", oApp.Tr(Me, 130407329622587911, "Anagrafica Set Attributi"))
            AddRigaVista1(dttVisList, "tabstag", oApp.Tr(Me, 130407566806401271, "Stagioni"))
            ' With company X, tabmaga's row shows "WHERE codditt = <value> AND tb_webvis = 'S'".
            ' The warehouse condition stays whatever the article flag is.
            AddRigaVista1(dttVisList, "tabmaga", oApp.Tr(Me, 130407330099628320, "Anagrafica Magazzini"))
            ' With the flag off and company X, the row's script for artpro reads "WHERE
            ' artpro.codditt = <value> AND tb_webvis = 'S' AND ar_geslotti = 'N' ...". With the
            ' flag on, it keeps "AND ar_webvis='S'" after tb_webvis.
            AddRigaVista1(dttVisList, "artpro", oApp.Tr(Me, 130407330292444522, "Disponibilità prodotti per articolo/magazzino"))
            AddRigaVista1(dttVisList, "artprotc", oApp.Tr(Me, 130407331394015538, "Disponibilità prodotti per articolo/magazzino/taglia in colonna"))
            ' The row's script has 24 SELECT branches joined by 23 UNION ALL. The comparison in
            ' AddRigaVista covers the whole text, so an edit to any single branch marks the view
            ' as custom.
            AddRigaVista1(dttVisList, "artprotcr", oApp.Tr(Me, 130407332225427109, "Disponibilità prodotti per articolo/magazzino/taglia di riga"))
            AddRigaVista1(dttVisList, "tabtagl", oApp.Tr(Me, 130407332623398406, "Scala Taglie in colonna"))
            ' Like artprotcr, each of the 24 branches gets its own company condition, here "WHERE
            ' codditt = <value> AND tb_destNN<>' '".
            AddRigaVista1(dttVisList, "tabtaglr", oApp.Tr(Me, 130407332979806937, "Scala Taglie di riga"))
            AddRigaVista1(dttVisList, "tabform", oApp.Tr(Me, 130407333178089456, "Forme"))
            AddRigaVista1(dttVisList, "tabdire", oApp.Tr(Me, 130407333930903421, "Direttive/Composizioni"))
            AddRigaVista1(dttVisList, "tabmarc", oApp.Tr(Me, 130407333950122171, "Marche"))
            AddRigaVista1(dttVisList, "tabgmer", oApp.Tr(Me, 130407333969809671, "Gruppi Merceologici"))
            AddRigaVista1(dttVisList, "tabsgme", oApp.Tr(Me, 130407334034809671, "Sottogruppi Merceologici"))
            AddRigaVista1(dttVisList, "tabcfam", oApp.Tr(Me, 130407334014653421, "Famiglie prodotti"))
            ' tabciva, tabpaga, tabling and tabstat give the same text under every filter setting.
            ' They are the only views whose xx_pers flag cannot change merely because the settings
            ' changed since they were created.
            AddRigaVista1(dttVisList, "tabciva", oApp.Tr(Me, 130407334083872171, "Codici IVA"))
            AddRigaVista1(dttVisList, "artacce", oApp.Tr(Me, 130407334124497171, "Articoli Accessori/Alternativi"))
            AddRigaVista1(dttVisList, "tabpaga", oApp.Tr(Me, 130407334146528421, "Forme di pagamento"))
            AddRigaVista1(dttVisList, "tabvett", oApp.Tr(Me, 130407334168090921, "Vettori e Spedizionieri"))
            AddRigaVista1(dttVisList, "tabport", oApp.Tr(Me, 130407334206059671, "Tipi di Porto"))
            ' With the flag off, barcode and the other views that lose their whole WHERE show a
            ' script ending in the appended company condition, or in "ar_codart " when no company
            ' is set.
            AddRigaVista1(dttVisList, "barcode", oApp.Tr(Me, 130407334225903421, "Barcode"))
            AddRigaVista1(dttVisList, "artclas1", oApp.Tr(Me, 130407334257934671, "Classificazione Prodotti 1° livello"))
            AddRigaVista1(dttVisList, "artclas2", oApp.Tr(Me, 130407334278090921, "Classificazione Prodotti 2° livello"))
            AddRigaVista1(dttVisList, "artclas3", oApp.Tr(Me, 130407334325278421, "Classificazione Prodotti 3° livello"))
            AddRigaVista1(dttVisList, "artclas4", oApp.Tr(Me, 130407334346684671, "Classificazione Prodotti 4° livello"))
            AddRigaVista1(dttVisList, "artclas5", oApp.Tr(Me, 130407334372153421, "Classificazione Prodotti 5° livello"))
            AddRigaVista1(dttVisList, "artclas1lin", oApp.Tr(Me, 130407334257934672, "Descrizioni in lingua Classificazione Prodotti 1° livello"))
            AddRigaVista1(dttVisList, "artclas2lin", oApp.Tr(Me, 130407334278090922, "Descrizioni in lingua Classificazione Prodotti 2° livello"))
            AddRigaVista1(dttVisList, "artclas3lin", oApp.Tr(Me, 130407334325278422, "Descrizioni in lingua Classificazione Prodotti 3° livello"))
            AddRigaVista1(dttVisList, "artclas4lin", oApp.Tr(Me, 130407334346684672, "Descrizioni in lingua Classificazione Prodotti 4° livello"))
            AddRigaVista1(dttVisList, "artclas5lin", oApp.Tr(Me, 130407334372153422, "Descrizioni in lingua Classificazione Prodotti 5° livello"))
            AddRigaVista1(dttVisList, "tabling", oApp.Tr(Me, 130407334394965921, "Lingue"))
            AddRigaVista1(dttVisList, "artval", oApp.Tr(Me, 130407334414340921, "Descrizioni in lingua prodotti"))
            AddRigaVista1(dttVisList, "tabstat", oApp.Tr(Me, 130407334444809671, "Paesi"))
            AddRigaVista1(dttVisList, "tabcana", oApp.Tr(Me, 130407334469184671, "Canali di vendita"))
            ' With company X, the first condition becomes "listini.codditt = <value>", followed by
            ' the COALESCE on tablist. The article COALESCE is present only while the flag is on.
            AddRigaVista1(dttVisList, "listinig", oApp.Tr(Me, 130407334498403421, "Listini generici"))
            AddRigaVista1(dttVisList, "listinis", oApp.Tr(Me, 130407334521997171, "Listini specifici per cliente"))
            AddRigaVista1(dttVisList, "sconti", oApp.Tr(Me, 130407334551372171, "Sconti"))
            ' With company X, clienti becomes "WHERE codditt = <value> AND an_webvis='S' AND
            ' an_tipo = 'C'". The article flag leaves it unchanged.
            AddRigaVista1(dttVisList, "clienti", oApp.Tr(Me, 130407334577934671, "Clienti"))
            AddRigaVista1(dttVisList, "fornitori", oApp.Tr(Me, 130407334598872171, "Fornitori"))
            AddRigaVista1(dttVisList, "destdiv", oApp.Tr(Me, 130407334620122171, "Destinazioni"))
            ' With the flag off, the trailing WHERE is dropped, and the company step appends
            ' "WHERE testord.codditt = <value>". The 'R' condition stays in the join whatever the
            ' settings.
            AddRigaVista1(dttVisList, "impegni", oApp.Tr(Me, 130407334640747171, "Situazione impegni cliente"))
            AddRigaVista1(dttVisList, "ordini", oApp.Tr(Me, 130407334679340921, "Situazione ordini cliente"))
            ' This is the last view row. The table rows follow, so in the grid every view comes
            ' before every table.
            AddRigaVista1(dttVisList, "vendite", oApp.Tr(Me, 130407555217338771, "Situazione vendite"))


            ' The table list is read once, in the same way, for the AddRigaTabella1 calls below.
            dttTabList = GetTablesList(strSqlConnCrdb, strDatabaseNameCrdb)


            ' Table rows use the CREATE TABLE text from the map as it is. An existing table gets
            ' xx_sel 'N', and CreaTabelleViste skips it even if it is selected again.
            AddRigaTabella1(dttTabList, "anagrax", oApp.Tr(Me, 130407334993090921, "Clienti creati da Applicazione esterna"))
            AddRigaTabella1(dttTabList, "destdivx", oApp.Tr(Me, 130407335013872171, "Destinazioni create da Applicazione esterna"))
            AddRigaTabella1(dttTabList, "testordx", oApp.Tr(Me, 130407335035903421, "Testate Impegni cliente creati da Applicazione esterna"))
            AddRigaTabella1(dttTabList, "movordx", oApp.Tr(Me, 130407335060122171, "Righe Impegni cliente creati da Applicazione esterna"))
            AddRigaTabella1(dttTabList, "confx", oApp.Tr(Me, 130407335083715921, "Tabella generica gestita da Applicazione esterna"))
            ' Creating releasex from the grid also calls InsertIntoReleasex with the current
            ' dictionary. That is how a newly created transit database gets its first version row.
            AddRigaTabella1(dttTabList, "releasex", oApp.Tr(Me, 130453344752872402, "Versione corrente database"))

            ' The caller receives the same instance as dttElencoTabelle, so later changes by
            ' CreaTabelleViste and EliminaVista show up in the caller's table.
            dttCrdb = dttElencoTabelle

            ' True means the grid was rebuilt. In non-throwing mode, errors inside single AddRiga
            ' calls are reported by those calls and do not reach this result, so True can come
            ' with rows missing.
            Return True

        Catch ex As Exception
            ' In throwing mode an NTSException from one of the AddRiga calls is caught here and
            ' wrapped a second time.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' dttCrdb is assigned only at the end. After an error, the caller's reference still
            ' points to its previous table, even if dttElencoTabelle already holds the new, partly
            ' filled one.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Looks up a view's script in the map and adds its grid row. Keeping the lookup here lets
    ''' AddRigaVista be called directly with script text taken from somewhere else.
    ''' </summary>
    Public Overridable Sub AddRigaVista1(ByVal dttVisteEsistenti As DataTable, _
                                         ByVal strNomeVista As String, _
                                         ByVal strDescr As String)
        Dim strScript As String = ""

        ' Errors from the lookup and from AddRigaVista both land in this handler. In non-throwing
        ' mode this view's row is missing from the grid, and the next call in
        ' PreparaElencoTabelleViste carries on.
        Try

            ' An unknown name throws here and is reported through the usual error handling, so no
            ' row is added for it.
            strScript = Me.GetScript(strNomeVista)

            ' AddRigaVista's Boolean is not checked. It returns False only after reporting its own
            ' error, so nothing more is needed here.
            AddRigaVista(dttVisteEsistenti, strNomeVista, strScript, strDescr)

        Catch ex As Exception
            ' In throwing mode the NTSException continues to PreparaElencoTabelleViste, which
            ' stops building the grid.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' In non-throwing mode the Sub returns normally after the event, so the remaining
            ' views are still added.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Adds a grid row for one view. If the view already exists in the transit database, the row
    ''' shows its stored definition instead of the standard one, so running the row rebuilds the
    ''' same definition. The row is left unselected, and it is flagged as custom when its text
    ''' differs from the standard.
    ''' </summary>
    Public Overridable Function AddRigaVista(ByVal dttVisteEsistenti As DataTable, _
                                             ByVal strNomeVista As String, _
                                             ByVal strScriptName As String, _
                                             ByVal strDescr As String) As Boolean
        ' The rows of the existing-view list whose name matches. Only the first is read, and its
        ' "definition" is taken as the stored text.
        Dim dtrVis As DataRow() = Nothing
        Dim dtrRowTab As DataRow = Nothing
        ' Holds the text the row will run. For a new view it is the standard text; for an existing
        ' view it is the definition from the database.
        Dim strDefinizioneDB As String = ""
        Dim strScriptDef As String = ""

        Try

            ' DataTable.Select compares strings without regard to case by default, because
            ' CaseSensitive is False. A view stored as ARTICO therefore counts as artico. The
            ' filter works only if CStrSQL gives a quoted literal that the DataTable expression
            ' parser accepts.
            dtrVis = dttVisteEsistenti.Select("name = " & CStrSQL(strNomeVista))
            ' NewRow gives the row the column defaults, xx_sel 'S', xx_exist 'N' and xx_pers
            ' False, before anything below changes them. The row joins the grid only at Rows.Add,
            ' so an error before that leaves no partial row.
            dtrRowTab = dttElencoTabelle.NewRow
            ' The stored text still contains X_DATABASE_X at this point; the next statement
            ' replaces it.
            strScriptDef = strScriptName

            ' X_DATABASE_X becomes "[ServerDB].Nome" of the current management database, which
            ' makes four-part names. Example: server SRV1 with database DATI gives "FROM
            ' [SRV1].DATI.dbo.artico". For this to work, the first part must be a server name the
            ' transit database's server can reach, which is why CreaLinkedServer registers the
            ' same ServerDB.
            strScriptDef = strScriptDef.Replace("X_DATABASE_X", "[" & CType(oApp.Db, CLA__DBAS).ServerDB & "]." & CType(oApp.Db, CLA__DBAS).Nome)

            ' A view not yet present keeps the default xx_sel of 'S', so it is selected for
            ' creation.
            If dtrVis.Length = 0 Then
                ' For a new view, xx_script and xx_scriptdef hold the same text, so xx_pers stays
                ' False, and EliminaVista would have nothing different to restore.
                strDefinizioneDB = strScriptDef
            Else
                ' The view information table must have "name" and "definition" columns.
                strDefinizioneDB = NTSCStr(dtrVis(0)("definition"))
                ' An existing view is listed but left unselected, so it is rebuilt only if the
                ' user selects it again. CreaTabelleViste then drops it before running xx_script.
                dtrRowTab("xx_exist") = "S"
                dtrRowTab("xx_sel") = "N"
                ' The comparison ignores only case and leading or trailing spaces. Any other
                ' difference in formatting marks the view as custom.
                If strScriptDef.ToUpper().Trim() <> strDefinizioneDB.ToUpper().Trim() Then
                    ' Example: a view created while the article flag was off and read after the
                    ' flag was turned on differs in its WHERE and select list from the new
                    ' standard text. It is flagged custom even though nobody edited it.
                    dtrRowTab("xx_pers") = True
                End If
            End If

            dtrRowTab("xx_tabella") = strNomeVista
            ' For an existing view, running the row recreates the view as it is stored now,
            ' including any changes made outside this class, unless the text in the grid is
            ' replaced.
            dtrRowTab("xx_script") = strDefinizioneDB
            ' The standard text is kept apart, so that EliminaVista can restore it and
            ' CreaTabelleViste can recompute xx_pers after a creation.
            dtrRowTab("xx_scriptdef") = strScriptDef
            dtrRowTab("xx_vista") = "S"
            dtrRowTab("xx_descr") = strDescr
            ' Rows.Add appends the row at the end, so grid order follows the order of the
            ' AddRigaVista1 calls.
            dttElencoTabelle.Rows.Add(dtrRowTab)

            ' True is returned only after the row has been added.
            Return True

        Catch ex As Exception
            ' In throwing mode AddRigaVista1's handler catches the NTSException and wraps it
            ' again.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' In non-throwing mode the function returns False without adding a row. AddRigaVista1
            ' ignores that value, so the remote event is the only sign that the row is missing.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Table version of AddRigaVista1: looks up the CREATE TABLE text in the map and passes it to
    ''' AddRigaTabella.
    ''' </summary>
    Public Overridable Sub AddRigaTabella1(ByVal dttTabelleEsistenti As DataTable, _
                                           ByVal strTablename As String, _
                                           ByVal strDescr As String)
        Dim strScript As String = ""

        ' A failure here leaves this table out of the grid. The views and tables already added
        ' stay in place.
        Try

            ' Same lookup as AddRigaVista1, for tables.
            strScript = Me.GetScript(strTablename)

            ' The Boolean result is not checked, for the same reason as in AddRigaVista1.
            AddRigaTabella(dttTabelleEsistenti, strTablename, strScript, strDescr)

        Catch ex As Exception
            ' In throwing mode the error stops PreparaElencoTabelleViste while it is adding
            ' tables, after every view row has already been added.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' In non-throwing mode the remaining AddRigaTabella1 calls still run.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Adds a grid row for one table. Table rows never get xx_scriptdef or xx_pers, and their
    ''' script is used as stored, with no placeholder substitution.
    ''' </summary>
    Public Overridable Function AddRigaTabella(ByVal dttTabelleEsistenti As DataTable, _
                                                ByVal strTablename As String, _
                                               ByVal strScriptName As String, _
                                               ByVal strDescr As String) As Boolean

        ' Matches from the table list. Only whether the array is empty is used; no column of the
        ' matched row is read.
        Dim dtrRows As DataRow() = Nothing
        Dim dtrRowTab As DataRow = Nothing
        Dim strScript As String = ""

        Try

            ' The table list must have a TABLE_NAME column.
            dtrRows = dttTabelleEsistenti.Select("TABLE_NAME = " & CStrSQL(strTablename))
            ' The NewRow defaults apply, so a table not found stays selected with xx_exist 'N' and
            ' xx_pers False.
            dtrRowTab = dttElencoTabelle.NewRow
            dtrRowTab("xx_tabella") = strTablename

            ' An existing table is marked present and unselected, and CreaTabelleViste will never
            ' recreate it.
            If dtrRows.Length <> 0 Then
                ' Unlike views, no definition is compared. A table whose columns differ from the
                ' script still counts as existing, and nothing here reports the difference.
                dtrRowTab("xx_exist") = "S"
                dtrRowTab("xx_sel") = "N"
            End If

            ' The table script is stored exactly as built in PreparaCorrispondenzaScripts.
            strScript = strScriptName
            dtrRowTab("xx_script") = strScript

            ' xx_vista 'N' is what makes CreaTabelleViste check the CREATE TABLE prefix for this
            ' row and skip it once it exists.
            dtrRowTab("xx_vista") = "N"
            dtrRowTab("xx_descr") = strDescr
            ' The row is appended after all the view rows, in the order of the AddRigaTabella1
            ' calls.
            dttElencoTabelle.Rows.Add(dtrRowTab)

            ' True is returned only after the row has been added.
            Return True

        Catch ex As Exception
            ' In throwing mode the NTSException goes to AddRigaTabella1, which wraps it again.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' In non-throwing mode False is returned with no row added, and AddRigaTabella1
            ' ignores that value.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other methods, this one always rethrows, whatever GestErrorCallThrow() returns.
    ''' </summary>
    Public Overridable Function GetMasterData(ByVal strMasterSqlConn As String) As DataTable
        ' There is no GestErrorCallThrow check here, unlike the methods around it.
        Try
            ' The data layer's table is returned to the caller as it is.
            Return oCldCrdb.GetMasterData(strMasterSqlConn)
        Catch ex As Exception
            ' Callers need their own Try around this call, because no remote-event path exists
            ' here.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' In non-throwing mode an error is raised as a remote event and the method returns False.
    ''' </summary>
    Public Overridable Function CheckPermessiSqlServerUser(ByVal strMasterSqlConn As String) As Boolean
        ' Passes the master connection to the data layer and returns its answer without changing
        ' it.
        Try
            ' The Boolean is whatever CLDECCRDB.CheckPermessiSqlServerUser returns; this method
            ' adds no test of its own.
            Return oCldCrdb.CheckPermessiSqlServerUser(strMasterSqlConn)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' In non-throwing mode the function returns False after the event, so a connection
            ' error looks the same to the caller as missing permissions.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Major version 10 corresponds to SQL Server 2008, as the method name states. The value from
    ''' GetServerVersion is converted with NTSCInt before the comparison. In non-throwing mode an
    ''' error returns False.
    ''' </summary>
    Public Overridable Function IsServerVersioNonMinore2008(ByVal strMasterSqlConn As String) As Boolean
        ' Example: a version that NTSCInt reads as 9 returns False, while 10 or 11 returns True.
        Try
            ' NTSCInt is applied to whatever GetServerVersion returns, so that value must be text
            ' or a number NTSCInt can convert to the major version.
            If NTSCInt(oCldCrdb.GetServerVersion(strMasterSqlConn)) < 10 Then Return False
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' In non-throwing mode a connection failure ends with False, the same result as an
            ' older server.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' In non-throwing mode an error returns False.
    ''' </summary>
    Public Overridable Function CreaDB(ByVal strMasterSqlConn As String, _
                                       ByVal strDBNome As String, _
                                       ByVal strDirMdf As String, _
                                       ByVal strDirLdf As String) As Boolean
        ' The database name and both file directories are passed on as given. Nothing here checks
        ' that they exist or are non-empty.
        Try
            ' The data layer's Boolean is returned unchanged.
            Return oCldCrdb.CreaDB(strMasterSqlConn, strDBNome, strDirMdf, strDirLdf)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' In non-throwing mode the function returns False after the event.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Registers the server of the current management database through the given master connection,
    ''' with the login and password supplied. It passes the same ServerDB and Nome that replace
    ''' X_DATABASE_X in the view scripts.
    ''' </summary>
    Public Overridable Function CreaLinkedServer(ByVal strBusMasterSqlConn As String, _
                                                 ByVal strBusLogin As String, _
                                                 ByVal strBusPassword As String) As Boolean
        Try
            ' oApp.Db must be a CLA__DBAS, otherwise CType throws InvalidCastException. The login
            ' and password go straight to the data layer, and this class does not keep them.
            Return oCldCrdb.CreaLinkedServer(strBusMasterSqlConn, CType(oApp.Db, CLA__DBAS).ServerDB, CType(oApp.Db, CLA__DBAS).Nome, strBusLogin, strBusPassword)
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' In non-throwing mode False is returned, and views created afterwards cannot rely on
            ' the link being registered.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Drops an existing view and resets its row to the standard script, so the next creation uses
    ''' the default text again. A row marked as missing is left as it is and counts as success. A
    ''' failed drop returns False and leaves the row unchanged.
    ''' </summary>
    Public Overridable Function EliminaVista(ByVal strDatabaseSqlConn As String, _
                                             ByVal dtrCurrent As DataRow) As Boolean
        Dim bRet As Boolean = True

        Try

            ' The row's xx_exist value alone decides whether a drop is attempted; the database is
            ' not queried again here.
            If NTSCStr(dtrCurrent("xx_exist")) = "S" Then

                ' The drop uses the row's name in the dbo schema. Its True or False result decides
                ' whether the row is updated.
                If oCldCrdb.EliminaVista(strDatabaseSqlConn, NTSCStr(dtrCurrent("xx_tabella")), "dbo") = True Then

                    ' Setting xx_sel to 'N' means a later CreaTabelleViste does not recreate the
                    ' view unless the user selects it again.
                    dtrCurrent("xx_sel") = "N"
                    dtrCurrent("xx_exist") = "N"
                    ' After the drop, the row is no longer selected and shows the standard script.
                    ' Any custom text that was there is discarded.
                    dtrCurrent("xx_script") = dtrCurrent("xx_scriptdef")

                Else

                    ' The row is left as it was, still marked as existing, so the grid keeps
                    ' showing the view.
                    bRet = False

                End If
            End If
            ' True also covers a row that was already marked as missing.
            Return bRet
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' In non-throwing mode the function returns False, the same as a failed drop, and the
            ' row keeps its values.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Creates every selected row of the grid, except tables that already exist, which are never
    ''' dropped or recreated. A failing row is marked with its error and left selected, and the loop
    ''' goes on with the others. Returns False if there was nothing to create or if any row failed,
    ''' with the reason in strMess. Needs PreparaElencoTabelleViste to have filled dttElencoTabelle.
    ''' </summary>
    Public Overridable Function CreaTabelleViste(ByVal dctEstremiDBTransito As Dictionary(Of String, String), _
                                                 ByRef strMess As String) As Boolean
        ' bRet turns False at the first failed row and stays False; later successes do not reset
        ' it.
        Dim bRet As Boolean = True
        Dim dtrArr As DataRow() = Nothing
        Dim strScript As String = ""
        Dim strDatabaseSqlConnCrdb As String
        Dim strNomeTabella As String = "2"

        strDatabaseSqlConnCrdb = ""

        Try

            ' Only the connection string is read from the dictionary here. The whole dictionary is
            ' passed on to InsertIntoReleasex when releasex is created.
            strDatabaseSqlConnCrdb = dctEstremiDBTransito.Item(DICT_KEY_DB_SQLCONN)

            ' An existing view can be selected and is rebuilt. An existing table is skipped even
            ' when it is selected.
            dtrArr = dttElencoTabelle.Select("xx_sel = 'S' AND NOT (xx_vista = 'N' AND xx_exist = 'S')")

            ' An empty selection returns False with a message and runs nothing.
            If dtrArr.Length = 0 Then
                ' This path leaves the grid untouched: no row changes and no AcceptChanges.
                strMess = oApp.Tr(Me, 130397159390268169, "Non ci sono le Viste/Tabelle da creare.")
                ' strMess is the only output on this path.
                Return False
            End If

            ' Each row is handled on its own. Select returns a fixed array, so changing xx_sel
            ' inside the loop does not change which rows are visited.
            For Each drRow As DataRow In dtrArr

                'controlliamo che la vista da creare sia effettivamente una vista
                strScript = NTSCStr(drRow("xx_script"))
                strNomeTabella = NTSCStr(drRow("xx_tabella"))
                ' xx_vista decides which CREATE prefix is required. AddRigaVista and
                ' AddRigaTabella set it to 'S' or 'N', and any other value would skip both prefix
                ' checks.
                Dim strTipo As String = NTSCStr(drRow("xx_vista"))
                If strTipo = "S" Then
                    ' The edited script must start with the CREATE statement for this exact name,
                    ' compared without regard to case. Without this check, a script typed into the
                    ' wrong row could create a different object after the old view had been
                    ' dropped.
                    If strScript.ToUpper.StartsWith(oCldCrdb.GetStartsWith_CreateView(strNomeTabella).ToUpper) = False Then
                        ' The error goes into the row, not into strMess, which gets only the
                        ' general message after the loop.
                        drRow("xx_errore") = oApp.Tr(Me, 130415246859263039, "Lo script è errato: probabilmente il nome della vista da creare non è '|" & strNomeTabella & "|'")
                        bRet = False
                        ' The row is already selected; setting 'S' again keeps it in the next
                        ' run's selection together with its error.
                        drRow("xx_sel") = "S"
                        ' Continue For skips the drop, so an existing view whose script has the
                        ' wrong name stays in the database unchanged.
                        Continue For
                    End If
                ElseIf strTipo = "N" Then
                    ' The same check for tables, using GetStartsWith_CreateTable. Only tables that
                    ' do not exist yet reach this point.
                    If strScript.ToUpper.StartsWith(oCldCrdb.GetStartsWith_CreateTable(strNomeTabella).ToUpper) = False Then
                        drRow("xx_errore") = oApp.Tr(Me, 130407345809965921, "Lo script è errato: probabilmente il nome della tabella da creare non è '|" & strNomeTabella & "|'")
                        bRet = False
                        drRow("xx_sel") = "S"
                        Continue For
                    End If
                End If

                ' Errors from the drop, the create or the releasex insert are caught for each row,
                ' so one failing object does not stop the others.
                Try

                    ' The existing view is dropped first, because the scripts use CREATE, not
                    ' ALTER.
                    If NTSCStr(drRow("xx_exist")) = "S" Then
                        ' Only views reach this with xx_exist 'S', because the Select excluded
                        ' existing tables.
                        oCldCrdb.DropView(strDatabaseSqlConnCrdb, strNomeTabella)
                        ' xx_exist is cleared straight after the drop. If the CREATE then fails,
                        ' the row correctly shows the view as missing.
                        drRow("xx_exist") = "N"
                    End If

                    ' The row's script runs as one text, so a table script with its comments and
                    ' constraint statements goes in a single call.
                    oCldCrdb.ExecuteScriptOpenCloseCn(strDatabaseSqlConnCrdb, NTSCStr(drRow("xx_script")))

                    ' 'S' records that the object now exists, so a later run treats a table as
                    ' present and would drop and recreate a view.
                    drRow("xx_exist") = "S"
                    drRow("xx_errore") = ""
                    ' With xx_sel 'N' after success, running CreaTabelleViste again without
                    ' reselecting does nothing for this row.
                    drRow("xx_sel") = "N"

                    ' A newly created releasex gets its row straight away, built from the settings
                    ' in the dictionary.
                    If strNomeTabella.ToUpper.Equals("RELEASEX") Then oCldCrdb.InsertIntoReleasex(dctEstremiDBTransito)

                    ' If InsertIntoReleasex throws, the handler below marks the row failed and
                    ' selected, but xx_exist is already 'S'. The next run then skips releasex as
                    ' an existing table, so running the grid again does not insert the missing
                    ' row.
                    Dim strTipoTab As String = NTSCStr(drRow("xx_vista"))
                    If strTipoTab = "S" Then

                        ' The custom-script flag is recomputed against the standard text, after
                        ' the same placeholder substitution AddRigaVista uses, so the two compare
                        ' like for like.
                        Dim strStandardScript As String = Me.GetScript(strNomeTabella)
                        strStandardScript = strStandardScript.Replace("X_DATABASE_X", "[" & CType(oApp.Db, CLA__DBAS).ServerDB & "]." & CType(oApp.Db, CLA__DBAS).Nome)

                        ' Compared without regard to case and leading or trailing spaces, the same
                        ' rule AddRigaVista uses.
                        If strStandardScript.ToUpper.Trim() = strScript.ToUpper.Trim() Then
                            ' Example: a view rebuilt from its standard text gets False, and one
                            ' rebuilt from an edited script gets True. Values read from the
                            ' database earlier do not matter here.
                            drRow("xx_pers") = False
                        Else
                            drRow("xx_pers") = True
                        End If

                    End If

                Catch ex As Exception
                    ' The error text goes to the row, and the row stays selected so it can be run
                    ' again.
                    drRow("xx_errore") = ex.Message
                    ' Setting bRet to False makes strMess report a failure, but the loop goes on
                    ' to the next row.
                    bRet = False
                    drRow("xx_sel") = "S"
                End Try

            Next

            ' Commits the row edits, so the grid's change tracking starts fresh after each run.
            dttElencoTabelle.AcceptChanges()

            ' strMess is assigned only on failure or on an empty selection. After full success it
            ' keeps whatever text the caller passed in.
            If bRet = False Then
                strMess = oApp.Tr(Me, 130397815766204269, "Le viste/tabelle evidenziate in rosso non sono state create. Consultare la sezione errori.")
            End If
            ' True means every selected row was created or rebuilt.
            Return bRet
        Catch ex As Exception
            ' Outer errors, such as a missing connection key or a dttElencoTabelle that is still
            ' Nothing, land here.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' In non-throwing mode the function returns False without setting strMess, and any row
            ' edits made before the error are not accepted.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Reads the filter settings and version back from releasex into dctEstremi. Item overwrites an
    ''' existing key or adds a missing one. When releasex is missing or empty, the values are:
    ''' articles-only True, no company, version 0.0. A releasex from before upgrade step 3 has no
    ''' filter columns and keeps the setting defaults, while still reporting its version.
    ''' </summary>
    Public Overridable Sub GetValoriDaMostrareInGUI(ByVal dctEstremi As Dictionary(Of String, String))
        ' The default True matches rel_soloartvis's DEFAULT of -1. A database without the setting
        ' columns therefore behaves as if the article filter were on.
        Dim bSoloArticoliWebvis As Boolean = True
        ' Stays Nothing unless ControllaVersione finds releasex.
        Dim dttVersione As DataTable = Nothing
        Dim strSqlConnCrdb, strAziendaEcomm As String
        Dim nReleaseMajor, nReleaseMinor As Integer

        strSqlConnCrdb = ""
        nReleaseMajor = 0
        nReleaseMinor = 0
        strAziendaEcomm = ""

        Try

            ' A missing connection key throws here, before any dictionary entry is written, so in
            ' non-throwing mode the dictionary keeps its previous values.
            strSqlConnCrdb = dctEstremi.Item(DICT_KEY_DB_SQLCONN)

            ' Only the table output is used here; the True/False result is ignored.
            ControllaVersione(strSqlConnCrdb, dttVersione)

            ' dttVersione stays Nothing when releasex does not exist, because ControllaVersione
            ' assigns it only then. That case and an empty table both keep the defaults.
            If Not dttVersione Is Nothing AndAlso dttVersione.Rows.Count > 0 Then

                ' Only the first row is read. If releasex holds several rows, whichever the data
                ' layer returns first decides the reported version.
                nReleaseMajor = NTSCInt(dttVersione.Rows(0).Item("rel_major"))
                nReleaseMinor = NTSCInt(dttVersione.Rows(0).Item("rel_minor"))

                ' Both columns exist only in the layout created by the current script or by
                ' upgrade step 3.
                If dttVersione.Columns.Contains("rel_soloartvis") AndAlso _
                   dttVersione.Columns.Contains("rel_soloditta") Then

                    ' By its CHECK constraint rel_soloartvis is -1 or 0; CBool(-1) is True and
                    ' CBool(0) is False.
                    bSoloArticoliWebvis = CBool(dttVersione.Rows(0).Item("rel_soloartvis"))
                    ' NTSCStr turns the stored varchar into the company code. An empty value here
                    ' leaves the company filter off.
                    strAziendaEcomm = NTSCStr(dttVersione.Rows(0).Item("rel_soloditta"))

                End If

            End If

            ' Stored as text because DefinisciScriptSTD reads it back with CBool, so the text
            ' NTSCStr produces must stay readable by CBool.
            dctEstremi.Item(DICT_KEY_SOLO_ARTICOLI) = NTSCStr(bSoloArticoliWebvis)
            ' An empty string means no company filter, because DefinisciScriptSTD's company step
            ' skips codes that are blank after Trim.
            dctEstremi.Item(DICT_KEY_SOLO_DITTA) = strAziendaEcomm
            ' The version keys are written on every successful call, even when nothing was read,
            ' in which case both are 0.
            dctEstremi.Item(DICT_KEY_REL_MINOR) = NTSCStr(nReleaseMinor)
            dctEstremi.Item(DICT_KEY_REL_MAJOR) = NTSCStr(nReleaseMajor)

        Catch ex As Exception
            ' In throwing mode none of the four keys is written if the error happens before these
            ' assignments.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' In non-throwing mode the Sub returns after the event, and the dictionary may hold
            ' the old values.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the first releasex row is exactly 1.4. dttVersione is assigned only
    ''' when releasex exists; otherwise it keeps the value passed in. Only Rows(0) is read.
    ''' </summary>
    Public Overridable Function ControllaVersione(ByVal strDatabaseSQLConn As String, _
                                Optional ByRef dttVersione As DataTable = Nothing) As Boolean
        ' Starts False, and only a first row of exactly 1.4 sets it to True.
        Dim bTrovatoMajor As Boolean = False

        Try

            ' The existence check comes first, so GetVersioneDBTransito is called only when
            ' releasex exists.
            If oCldCrdb.IsRELEASEXExists(strDatabaseSQLConn) Then

                ' This overwrites the ByRef argument, so GetValoriDaMostrareInGUI receives the
                ' table even when the version is not 1.4.
                dttVersione = oCldCrdb.GetVersioneDBTransito(strDatabaseSQLConn)

                If Not dttVersione Is Nothing AndAlso dttVersione.Rows.Count > 0 Then

                    ' Example: 1.2 gives False, and so do 2.4 and 1.5; only major 1 with minor 4
                    ' gives True.
                    If NTSCInt(dttVersione.Rows(0).Item("rel_major")) = 1 AndAlso _
                    NTSCInt(dttVersione.Rows(0).Item("rel_minor")) = 4 Then

                        bTrovatoMajor = True

                    End If

                End If

            End If

            ' False covers a missing table, an empty table and any version other than 1.4.
            Return bTrovatoMajor

        Catch ex As Exception
            ' In throwing mode the caller receives the NTSException, and dttVersione may already
            ' have been assigned.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' In non-throwing mode the function returns False. GetValoriDaMostrareInGUI ignores
            ' the Boolean and relies on dttVersione, which may already have been assigned before
            ' the error.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Upgrades the transit database schema to version 1.4, one step at a time. nRelMajor and
    ''' nRelMinor are the values GetValoriDaMostrareInGUI stored in the dictionary. A major of 0 is
    ''' what that method reports when releasex is missing or has no row, so 0 means "no version
    ''' recorded". The function returns True also when nothing is run. When GestErrorCallThrow() is
    ''' False an error is only raised as a remote event and the function returns False.
    ''' </summary>
    Public Overridable Function AggiornaAllUltimaVersione(ByVal strDatabaseSQLConn As String, _
                                                            ByVal nRelMajor As Integer, _
                                                            ByVal nRelMinor As Integer, _
                                                          ByRef strInfo As String) As Boolean
        Dim dctVersioni As New Dictionary(Of Integer, List(Of String))
        ' Collects every statement in the order it must run. The list goes to the data layer in
        ' one call, so nothing runs until the whole list has been built.
        Dim lstQuery As New List(Of String)
        Dim lstQVersione As List(Of String)
        Dim nVersione As Integer
        Dim strSQL As String
        Dim nKeyQVersione As Integer

        ' An error while building the list, such as a missing dictionary key, stops the method
        ' before any statement is sent.
        Try

            ' 1.4 is the last version this class knows. The same pair is hard-coded in
            ' ControllaVersione, as the upper bound of the loop below, and as the last key in
            ' ComponiDizionarioSQLQueryDaEseguire, so a new version means changing all four places
            ' together. strInfo is written only on this branch and is left untouched when an
            ' upgrade runs.
            If nRelMajor = 1 AndAlso nRelMinor = 4 Then
                ' No database call is made when the stored version is already 1.4; this message is
                ' the only output.
                strInfo = oApp.Tr(Me, 130803885068473737, "Il datatabase di transito è della versione |" & 1 & "." & 4 & _
                                                      "| che è l'ultima versione disponibile." & vbCrLf & "Non verrà fatto nessun aggiornamento.")
            Else

                ' The steps are built fresh on each call, from
                ' ComponiDizionarioSQLQueryDaEseguire, which a derived class may override.
                dctVersioni = ComponiDizionarioSQLQueryDaEseguire()

                ' Example: major 0 collects 7 entries: two for step 0, one each for steps 1, 2 and
                ' 4, and two for step 3. Major 1 with minor 1 collects steps 2 to 4, which are
                ' four entries, plus the release update, five in all.
                Select Case nRelMajor

                    ' Major 0 runs every step, keys 0 to 4. Each step assumes the tables as the
                    ' previous step left them, so this relies on the dictionary enumerating its
                    ' keys in the order 0 to 4 in which they were added. No final release update
                    ' is appended here: step 3 recreates releasex and fills it with
                    ' GetSQL_InsertDefaultsIntoReleasex.
                    Case 0

                        'tutte le versioni
                        For Each nKeyQVersione In dctVersioni.Keys

                            ' A key taken from Keys is always present in the dictionary, so this
                            ' lookup cannot throw KeyNotFoundException.
                            lstQVersione = dctVersioni.Item(nKeyQVersione)

                            For Each strSQL In lstQVersione

                                ' Each entry is copied whole. An entry that holds several
                                ' statements on separate lines stays a single element of lstQuery.
                                lstQuery.Add(strSQL)

                            Next

                        Next

                    ' Any major other than 0 is treated as major 1, and only the steps after the
                    ' stored minor run. Example: a database at 1.2 gets steps 3 and 4 and then the
                    ' release update. If the stored minor is already 4 or more, the loop is empty
                    ' and only the release update is added.
                    Case Else

                        'dal successivo minore a tutti
                        For nVersione = nRelMinor + 1 To 4

                            ' Item throws KeyNotFoundException for a missing key, so every number
                            ' from nRelMinor + 1 up to 4 must exist in the dictionary.
                            lstQVersione = dctVersioni.Item(nVersione)

                            ' Entries are added step by step in ascending order, so lower steps
                            ' always come before higher ones in the list.
                            For Each strSQL In lstQVersione

                                lstQuery.Add(strSQL)

                            Next
                        Next

                        ' This is added after every step statement, so it comes last in the list.
                        ' Whether the steps and this update succeed or fail together depends on
                        ' oCldCrdb.AggiornaAllUltimaVersione.
                        lstQuery.Add(oCldCrdb.GetSQL_UpdateReleasexAllUltimaVersione())

                End Select

                ' Every collected statement is passed in a single call, in list order.
                oCldCrdb.AggiornaAllUltimaVersione(strDatabaseSQLConn, lstQuery)

            End If

            ' True is returned both when the message branch ran and when the data layer call
            ' completed. Only an exception changes the result.
            Return True

        Catch ex As Exception
            ' In throwing mode the caller receives the NTSException, and it cannot tell from that
            ' how many statements ran.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' In non-throwing mode the function returns False, and strInfo keeps its input value,
            ' because only the 1.4 branch writes it.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Builds the upgrade steps, keyed by the minor version each step leads to. Key 0 is the step
    ''' for a database that has no releasex yet. Each list entry is one batch of statements
    ''' separated by line breaks. Overrides must keep the keys contiguous from 0, because
    ''' AggiornaAllUltimaVersione reads them by number.
    ''' </summary>
    Public Overridable Function ComponiDizionarioSQLQueryDaEseguire() As Dictionary(Of Integer, List(Of String))
        ' The keys are added from 0 to 4 in ascending order. Case 0 of AggiornaAllUltimaVersione
        ' enumerates them in that order.
        Dim dctValore As New Dictionary(Of Integer, List(Of String))
        Dim lstQuery As List(Of String) = Nothing


        ' If Init has not run, oCldCrdb is Nothing, and the GetSQL_InsertDefaultsIntoReleasex call
        ' for step 3 throws NullReferenceException, which this handler reports.
        Try

            ' Each step gets its own new List, so the lists stored in the dictionary are separate
            ' objects.
            lstQuery = New List(Of String)
            ' Step 0 adds td_annotco and td_codstag to testordx. It fails if either column already
            ' exists, so it applies only to a testordx built before those columns. The default
            ' created here is named DF_testordx_td_codstag, while the testordx create script gives
            ' the same default the name DF_testordx_td_annotco1. Anything that drops that default
            ' by name must allow for both names.
            lstQuery.Add("ALTER TABLE dbo.testordx ADD td_annotco smallint NOT NULL CONSTRAINT DF_testordx_td_annotco DEFAULT ((0))" & vbCrLf & _
                         "EXECUTE sp_addextendedproperty N'MS_Description', N'Anno TCO', N'SCHEMA', N'dbo', N'TABLE', N'testordx', N'COLUMN', N'td_annotco'" & vbCrLf & _
                         "ALTER TABLE dbo.testordx ADD td_codstag smallint NOT NULL CONSTRAINT DF_testordx_td_codstag DEFAULT ((0))" & vbCrLf & _
                         "EXECUTE sp_addextendedproperty N'MS_Description', N'Stagione TCO', N'SCHEMA', N'dbo', N'TABLE', N'testordx', N'COLUMN', N'td_codstag'")
            ' This first form of releasex has only rel_major and rel_minor. Step 3 replaces it
            ' with the layout that also holds the two filter settings.
            lstQuery.Add("CREATE TABLE [dbo].[releasex](" & _
                         "[rel_major] [smallint] NOT NULL, " & _
                         "[rel_minor] [smallint] NOT NULL, " & _
                         "CONSTRAINT [PK_releasex] PRIMARY KEY CLUSTERED (" & _
                         " [rel_major] ASC, " & _
                         "[rel_minor] ASC" & _
                         ")WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY])" & _
                         " ON [PRIMARY]" & vbCrLf & _
                         "ALTER TABLE [dbo].[releasex] ADD  CONSTRAINT [DF_releasex_rel_major]  DEFAULT ((0)) FOR [rel_major]" & vbCrLf & _
                         "ALTER TABLE [dbo].[releasex] ADD  CONSTRAINT [DF_releasex_rel_minor]  DEFAULT ((0)) FOR [rel_minor]")
            ' Step 0 creates releasex but inserts no row. If the upgrade stopped here,
            ' GetValoriDaMostrareInGUI would still report version 0.0.
            dctValore.Add(0, lstQuery)

            lstQuery = New List(Of String)
            ' Step 1 adds the movordx primary key that the current create script already declares,
            ' so it fails on a table made by that script. It is the only step that records its
            ' version with an INSERT. Later steps either update the row or recreate the table.
            lstQuery.Add("ALTER TABLE movordx ADD CONSTRAINT PK_movordx PRIMARY KEY (codditt, mo_numordx, mo_rigax)" & vbCrLf & _
                         "INSERT INTO releasex(rel_major,rel_minor) VALUES(1,1)")
            ' Key 1 is the minor version this step brings the database to, 1.1, and that is the
            ' number the Case Else loop looks up.
            dctValore.Add(1, lstQuery)

            lstQuery = New List(Of String)
            ' Step 2 drops CHECK constraints on the *_impbus columns, and the current create
            ' scripts do not define those constraints. The step therefore fails on tables built by
            ' the current scripts. The UPDATE has no WHERE clause and changes every row of
            ' releasex.
            lstQuery.Add("ALTER TABLE anagrax DROP CONSTRAINT CK_anagrax_an_impbus " & vbCrLf & _
                         "ALTER TABLE destdivx DROP CONSTRAINT CK_destdivx_dd_impbus " & vbCrLf & _
                         "ALTER TABLE testordx DROP CONSTRAINT CK_testordx_td_impbus " & vbCrLf & _
                         "UPDATE releasex SET rel_major=1, rel_minor=2")
            ' Key 2 marks the step that takes the database to 1.2. The Case Else loop of a 1.1
            ' database starts here.
            dctValore.Add(2, lstQuery)

            lstQuery = New List(Of String)
            ' Step 3 drops and recreates releasex with rel_soloartvis and rel_soloditta. Any
            ' stored row is lost and not carried over, and the new row comes from
            ' GetSQL_InsertDefaultsIntoReleasex. Keep this definition identical to the "releasex"
            ' create script in PreparaCorrispondenzaScripts, so that upgraded and newly created
            ' databases have the same table.
            lstQuery.Add("DROP TABLE releasex " & vbCrLf & _
                         "CREATE TABLE [dbo].[releasex]( " & _
                         "[rel_major] [smallint] NOT NULL CONSTRAINT [DF_releasex_rel_major]  DEFAULT ((0)), " & _
                         "[rel_minor] [smallint] NOT NULL CONSTRAINT [DF_releasex_rel_minor]  DEFAULT ((0)), " & _
                         "[rel_soloartvis] [smallint] NOT NULL CONSTRAINT [DF_releasex_rel_soloartvis]  DEFAULT ((-1)), " & _
                         "[rel_soloditta] [varchar](12) NOT NULL CONSTRAINT [DF_releasex_codditt]  DEFAULT ('')," & _
                         " CONSTRAINT [PK_releasex] PRIMARY KEY CLUSTERED ( [rel_major] ASC, [rel_minor] ASC )WITH (PAD_INDEX  = OFF, STATISTICS_NORECOMPUTE  = OFF, " & _
                         "IGNORE_DUP_KEY = OFF, ALLOW_ROW_LOCKS  = ON, ALLOW_PAGE_LOCKS  = ON) ON [PRIMARY] ) ON [PRIMARY]")
            ' The insert is a separate list entry, so it runs as its own batch after the table has
            ' been recreated.
            lstQuery.Add(oCldCrdb.GetSQL_InsertDefaultsIntoReleasex())
            ' After step 3, releasex has the layout GetValoriDaMostrareInGUI looks for, and from
            ' then on the filter settings are read from the table.
            dctValore.Add(3, lstQuery)

            lstQuery = New List(Of String)
            ' Step 4 declares anagrax.an_porto as VARCHAR(3), the same type the anagrax create
            ' script uses.
            lstQuery.Add("ALTER TABLE anagrax ALTER COLUMN an_porto VARCHAR(3)")
            ' Step 4 is the last key. A database already at minor 4 or above gets no steps, only
            ' the release update.
            dctValore.Add(4, lstQuery)

            ' A new dictionary is built and returned on each call; nothing here keeps it.
            Return dctValore

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ' In non-throwing mode Nothing is returned, and AggiornaAllUltimaVersione then fails
            ' on dctVersioni.Keys or Item with NullReferenceException, which its own handler
            ' reports.
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

#End Region

End Class
