' Loads and checks the article data for one company: each method builds a single SQL statement
' from the company code and the keys passed in. It runs the statement through the inherited
' OpenRecordset against the company database and leaves the result in the caller's DataSet under a
' fixed table name such as ARTICO, TABNUMA or ARTVAR. GetDataApri loads one article with a
' description for each coded field, and GetDataNuovo returns the same column layout for a new
' record. The smaller lookups test whether a code already appears in artico, distbas, artpro,
' artprox or valvari, and the variant methods add a selection column for each level after loading.
' Every method returns True when it finishes and otherwise rethrows as NTSException carrying its
' SQL text; the one write, UpdateTimeStampConto, goes through the inherited Execute on a
' connection the caller supplies.
Option Strict Off
Option Explicit On

Imports System.Data.Common

Partial Public Class CLDMGARTV
	Inherits CLD__BASE
	''' <summary>
	''' Loads the article identified by company and article code into table ARTICO, with every
	''' artico column plus one xx_ column per lookup. Each xx_ column is named after the artico
	''' field it describes, so xx_codmarc holds the tabmarc description of ar_codmarc. It returns
	''' True after the load and rethrows on any failure, so it never returns False.
	''' </summary>
	Public Overridable Function GetDataApri(ByVal strDitta As String, ByVal strCodArt As String, ByRef ds As DataSet) As Boolean

		Dim SQLSTRING As String = ""
		Dim wherePart As String = ""
		Try
            ' Every lookup is a LEFT JOIN, so the article row is kept when a code is blank or
            ' unmatched, and its xx_ description then comes back NULL. Most joins match codditt as
            ' well as the code; tabciva, tabtcdc and tabdica match on the code alone. anagra,
            ' tabcove, tabmaga and artico are joined several times under aliases because several
            ' article fields point into the same table; ar_forn and ar_forn2, for example, both
            ' resolve to an_descr1 in anagra.
            SQLSTRING = "SELECT artico.*, " &
                    "tabmarc.tb_desmarc as xx_codmarc, " &
                    "tabpdon.tb_despdon as xx_codpdon, " &
                    "tabappr.tb_desappr as xx_codappr, " &
                    "tabcena.tb_descena as xx_numecr, " &
                    "anagra.an_descr1 as xx_forn, " &
                    "anagra2.an_descr1 as xx_forn2, " &
                    "tabciva.tb_desciva as xx_codiva, " &
                    "tabgmer.tb_desgmer as xx_gruppo, " &
                    "tabsgme.tb_dessgme as xx_sotgru, " &
                    "tabcove.tb_descove as xx_controp, " &
                    "tabcove2.tb_descove as xx_controa, " &
                    "tabcove3.tb_descove as xx_contros, " &
                    "tabcfam.tb_descfam as xx_famprod, " &
                    "tabcvuo.tb_descvuo as xx_codvuo, " &
                    "tabmaga.tb_desmaga as xx_magstock, " &
                    "tabmaga2.tb_desmaga as xx_magprod, " &
                    "tabimba.tb_desimba as xx_codimba, " &
                    "artico2.ar_descr as xx_cartric, " &
                    "artico3.ar_descr as xx_cartcanas, " &
                    "tabvari.tb_desvari as xx_flmod, " &
                    "tabcsar.tb_descsar as xx_clascon, " &
                    "tabcpar.tb_descpar as xx_claprov, " &
                    "tabtcdc.tb_destcdc AS xx_codtcdc," &
                    " tabdica.tb_desdica AS xx_coddica," &
                    "  tabdicv.tb_desdicv AS xx_coddicv," &
                    " tablotx.tb_deslotx AS xx_codtlox," &
                    " tabrear.tb_desrear AS xx_reparto," &
                    " tabseat.tb_desseat as xx_codseat" &
                    " FROM ((((((((((((((((((((((artico LEFT JOIN tabmarc ON artico.codditt = tabmarc.codditt AND artico.ar_codmarc = tabmarc.tb_codmarc) " &
                    "LEFT JOIN tabpdon ON artico.codditt = tabpdon.codditt AND artico.ar_codpdon = tabpdon.tb_codpdon) " &
                    "LEFT JOIN tabappr ON artico.codditt = tabappr.codditt AND artico.ar_codappr = tabappr.tb_codappr) " &
                    "LEFT JOIN tabcena ON artico.codditt = tabcena.codditt AND artico.ar_numecr = tabcena.tb_codcena) " &
                    "LEFT JOIN anagra ON artico.codditt = anagra.codditt AND artico.ar_forn = anagra.an_conto) " &
                    "LEFT JOIN anagra as anagra2 ON artico.codditt = anagra2.codditt AND artico.ar_forn2 = anagra2.an_conto) " &
                    "LEFT JOIN tabciva ON artico.ar_codiva = tabciva.tb_codciva) " &
                    "LEFT JOIN tabgmer ON artico.codditt = tabgmer.codditt AND artico.ar_gruppo = tabgmer.tb_codgmer) " &
                    "LEFT JOIN tabsgme ON artico.codditt = tabsgme.codditt AND artico.ar_sotgru = tabsgme.tb_codsgme) " &
                    "LEFT JOIN tabcove ON artico.codditt = tabcove.codditt AND artico.ar_controp = tabcove.tb_codcove) " &
                    "LEFT JOIN tabcove as tabcove2 ON artico.codditt = tabcove2.codditt AND artico.ar_controa = tabcove2.tb_codcove) " &
                    "LEFT JOIN tabcove as tabcove3 ON artico.codditt = tabcove3.codditt AND artico.ar_contros = tabcove3.tb_codcove) " &
                    "LEFT JOIN tabcfam ON artico.codditt = tabcfam.codditt AND artico.ar_famprod = tabcfam.tb_codcfam) " &
                    "LEFT JOIN tabcvuo ON artico.codditt = tabcvuo.codditt AND artico.ar_codvuo = tabcvuo.tb_codcvuo) " &
                    "LEFT JOIN tabmaga ON artico.codditt = tabmaga.codditt AND artico.ar_magstock = tabmaga.tb_codmaga) " &
                    "LEFT JOIN tabmaga as tabmaga2 ON artico.codditt = tabmaga2.codditt AND artico.ar_magprod = tabmaga2.tb_codmaga) " &
                    "LEFT JOIN tabimba ON artico.codditt = tabimba.codditt AND artico.ar_codimba = tabimba.tb_codimba) " &
                    "LEFT JOIN artico as artico2 ON artico.codditt = artico2.codditt AND artico.ar_cartric = artico2.ar_codart) " &
                    "LEFT JOIN artico as artico3 ON artico.codditt = artico3.codditt AND artico.ar_cartcanas = artico3.ar_codart) " &
                    "LEFT JOIN tabvari ON artico.codditt = tabvari.codditt AND artico.ar_flmod = tabvari.tb_codvari) " &
                    "LEFT JOIN tabcsar ON artico.codditt = tabcsar.codditt AND artico.ar_clascon = tabcsar.tb_codcsar) " &
                    "LEFT JOIN tabcpar ON artico.codditt = tabcpar.codditt AND artico.ar_claprov = tabcpar.tb_codcpar) " &
                    "LEFT JOIN tablotx ON artico.codditt = tablotx.codditt AND " &
                    "artico.ar_codtlox = tablotx.tb_codlotx " &
                    "LEFT JOIN tabtcdc ON artico.ar_codtcdc = tabtcdc.tb_codtcdc " &
                    "LEFT JOIN tabdica ON artico.ar_coddica = tabdica.tb_coddica " &
                    "LEFT JOIN tabdicv ON artico.codditt = tabdicv.codditt AND " &
                    "artico.ar_coddica = tabdicv.tb_coddica AND " &
                    "artico.ar_coddicv = tabdicv.tb_coddicv  " &
                    "LEFT JOIN tabrear ON artico.codditt = tabrear.codditt AND " &
                    "artico.ar_reparto = tabrear.tb_codrear  " &
                    "LEFT JOIN tabseat ON artico.codditt = tabseat.codditt AND " &
                    "artico.ar_codseat = tabseat.tb_codseat "

			' Both filter values pass through CLN__STD.CStrSQL before concatenation, as in the
			' other queries here, and together they narrow the result to the one article code in
			' that company.
			SQLSTRING += " WHERE artico.codditt = " & CLN__STD.CStrSQL(strDitta)
			SQLSTRING += " AND artico.ar_codart = " & CLN__STD.CStrSQL(strCodArt)
			SQLSTRING += " ORDER BY artico.codditt, " & _
			"artico.ar_codart"

			' OpenRecordset puts the result in ds under the name ARTICO, so callers that read the
			' article row depend on that exact table name.
			OpenRecordset(SQLSTRING, CLE__APP.DBTIPO.DBAZI, "ARTICO", ds)

			Return True
		Catch ex As Exception
            ' The exception goes to CLN__STD.GestError together with this object, the SQL built so
            ' far and oApp.InfoError, and the result is thrown as NTSException. Every method ends
            ' this way, so a failing statement can be traced by its SQL text.
            Throw New NTSException(CLN__STD.GestError((ex), Me, SQLSTRING, oApp.InfoError))
		End Try
	End Function


	''' <summary>
	''' Prepares the ARTICO table for entering a new article. It uses the same select list and
	''' lookups as GetDataApri, but filters on a fixed literal code instead of a caller-supplied
	''' one.
	''' </summary>
	Public Overridable Function GetDataNuovo(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
		Dim SQLSTRING As String = ""

		Try

            ' The aliases match GetDataApri one for one, so code that reads ARTICO sees the same
            ' columns whichever of the two methods filled it.
            SQLSTRING = "SELECT artico.*, " &
                    "tabmarc.tb_desmarc as xx_codmarc, " &
                    "tabpdon.tb_despdon as xx_codpdon, " &
                    "tabappr.tb_desappr as xx_codappr, " &
                    "tabcena.tb_descena as xx_numecr, " &
                    "anagra.an_descr1 as xx_forn, " &
                    "anagra2.an_descr1 as xx_forn2, " &
                    "tabciva.tb_desciva as xx_codiva, " &
                    "tabgmer.tb_desgmer as xx_gruppo, " &
                    "tabsgme.tb_dessgme as xx_sotgru, " &
                    "tabcove.tb_descove as xx_controp, " &
                    "tabcove2.tb_descove as xx_controa, " &
                    "tabcove3.tb_descove as xx_contros, " &
                    "tabcfam.tb_descfam as xx_famprod, " &
                    "tabcvuo.tb_descvuo as xx_codvuo, " &
                    "tabmaga.tb_desmaga as xx_magstock, " &
                    "tabmaga2.tb_desmaga as xx_magprod, " &
                    "tabimba.tb_desimba as xx_codimba, " &
                    "artico2.ar_descr as xx_cartric, " &
                    "artico3.ar_descr as xx_cartcanas, " &
                    "tabvari.tb_desvari as xx_flmod, " &
                    "tabcsar.tb_descsar as xx_clascon, " &
                    "tabcpar.tb_descpar as xx_claprov, " &
                    "tabtcdc.tb_destcdc AS xx_codtcdc," &
                    " tabdica.tb_desdica AS xx_coddica," &
                    " tabdicv.tb_desdicv AS xx_coddicv,  " &
                    "tablotx.tb_deslotx AS xx_codtlox," &
                    " tabrear.tb_desrear AS xx_reparto," &
                    " tabseat.tb_desseat as xx_codseat" &
                    " FROM ((((((((((((((((((((((artico LEFT JOIN tabmarc ON artico.codditt = tabmarc.codditt AND artico.ar_codmarc = tabmarc.tb_codmarc) " &
                    "LEFT JOIN tabpdon ON artico.codditt = tabpdon.codditt AND artico.ar_codpdon = tabpdon.tb_codpdon) " &
                    "LEFT JOIN tabappr ON artico.codditt = tabappr.codditt AND artico.ar_codappr = tabappr.tb_codappr) " &
                    "LEFT JOIN tabcena ON artico.codditt = tabcena.codditt AND artico.ar_numecr = tabcena.tb_codcena) " &
                    "LEFT JOIN anagra ON artico.codditt = anagra.codditt AND artico.ar_forn = anagra.an_conto) " &
                    "LEFT JOIN anagra as anagra2 ON artico.codditt = anagra2.codditt AND artico.ar_forn2 = anagra2.an_conto) " &
                    "LEFT JOIN tabciva ON artico.ar_codiva = tabciva.tb_codciva) " &
                    "LEFT JOIN tabgmer ON artico.codditt = tabgmer.codditt AND artico.ar_gruppo = tabgmer.tb_codgmer) " &
                    "LEFT JOIN tabsgme ON artico.codditt = tabsgme.codditt AND artico.ar_sotgru = tabsgme.tb_codsgme) " &
                    "LEFT JOIN tabcove ON artico.codditt = tabcove.codditt AND artico.ar_controp = tabcove.tb_codcove) " &
                    "LEFT JOIN tabcove as tabcove2 ON artico.codditt = tabcove2.codditt AND artico.ar_controa = tabcove2.tb_codcove) " &
                    "LEFT JOIN tabcove as tabcove3 ON artico.codditt = tabcove3.codditt AND artico.ar_contros = tabcove3.tb_codcove) " &
                    "LEFT JOIN tabcfam ON artico.codditt = tabcfam.codditt AND artico.ar_famprod = tabcfam.tb_codcfam) " &
                    "LEFT JOIN tabcvuo ON artico.codditt = tabcvuo.codditt AND artico.ar_codvuo = tabcvuo.tb_codcvuo) " &
                    "LEFT JOIN tabmaga ON artico.codditt = tabmaga.codditt AND artico.ar_magstock = tabmaga.tb_codmaga) " &
                    "LEFT JOIN tabmaga as tabmaga2 ON artico.codditt = tabmaga2.codditt AND artico.ar_magprod = tabmaga2.tb_codmaga) " &
                    "LEFT JOIN tabimba ON artico.codditt = tabimba.codditt AND artico.ar_codimba = tabimba.tb_codimba) " &
                    "LEFT JOIN artico as artico2 ON artico.codditt = artico2.codditt AND artico.ar_cartric = artico2.ar_codart) " &
                    "LEFT JOIN artico as artico3 ON artico.codditt = artico3.codditt AND artico.ar_cartcanas = artico3.ar_codart) " &
                    "LEFT JOIN tabvari ON artico.codditt = tabvari.codditt AND artico.ar_flmod = tabvari.tb_codvari) " &
                    "LEFT JOIN tabcsar ON artico.codditt = tabcsar.codditt AND artico.ar_clascon = tabcsar.tb_codcsar) " &
                    "LEFT JOIN tabcpar ON artico.codditt = tabcpar.codditt AND artico.ar_claprov = tabcpar.tb_codcpar " &
                    "LEFT JOIN tabtcdc ON artico.ar_codtcdc = tabtcdc.tb_codtcdc " &
                    "LEFT JOIN tabdica ON artico.ar_coddica = tabdica.tb_coddica " &
                    "LEFT JOIN tabdicv ON artico.codditt = tabdicv.codditt AND " &
                    "artico.ar_coddica = tabdicv.tb_coddica AND " &
                    "artico.ar_coddicv = tabdicv.tb_coddicv) " &
                    "LEFT JOIN tablotx ON artico.codditt = tablotx.codditt AND " &
                    "artico.ar_codtlox = tablotx.tb_codlotx  " &
                    "LEFT JOIN tabrear ON artico.codditt = tabrear.codditt AND " &
                    "artico.ar_reparto = tabrear.tb_codrear  " &
                    "LEFT JOIN tabseat ON artico.codditt = tabseat.codditt AND " &
                    "artico.ar_codseat = tabseat.tb_codseat "


            SQLSTRING += " WHERE artico.codditt = " & CLN__STD.CStrSQL(strDitta)
            ' The article code is compared with a fixed literal, so rows come back only if an
            ' article with exactly that code exists in the company. Otherwise the table carries
            ' the full column layout with zero rows. No ORDER BY is added.
            SQLSTRING += " AND artico.ar_codart = " & "'zzzzzzzzzzzzzzzzzz'"
			'Non direi che serve l'ordinamento
			OpenRecordset(SQLSTRING, CLE__APP.DBTIPO.DBAZI, "ARTICO", ds)

			Return True
		Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError((ex), Me, SQLSTRING, oApp.InfoError))
		End Try
	End Function

	'*****************************************
	'Funzione  per leggere i dati della TabNuma
	'parametri in input nell'ordine codice ditta
	'codice articolo,lungh.root
	'postcondizioni: lettura dei dati della tabnuma
	'*****************************************
    Public Overridable Function GetTabNuma(ByVal strDitta As String, ByVal strCodart As String, ByVal nLungRoot As Integer, _
        ByRef ds As DataSet) As Boolean

		' Reads the tb_numprog counter row of type AA for the root part of an article code.
		Dim strSQL As String = ""

        Try

            ' The series is the first nLungRoot characters of the article code, with single quotes
            ' doubled by Replace rather than through CStrSQL. For example, code ABC123 with
            ' nLungRoot 3 looks up tb_numserie 'ABC'. Left returns the whole code when nLungRoot
            ' exceeds its length and raises an error when nLungRoot is negative. Only rows with
            ' tb_numcodl 0 are read.
            strSQL = "SELECT tb_numprog FROM tabnuma " & _
                     "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                     "tb_numtipo = 'AA' AND tb_numserie = '" & Replace(Left(strCodart, nLungRoot), "'", "''") & "' AND " & _
                        "tb_numcodl = 0 " & _
                        "ORDER BY codditt, tb_numtipo, tb_numserie, tb_numcodl"
            ' The result is placed in ds as TABNUMA. An empty table means no row matched the
            ' company, type AA, that series and tb_numcodl 0.
            OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABNUMA", ds)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError((ex), Me, strSQL, oApp.InfoError))
        End Try
    End Function

	'*****************************************
	'Funzione  per sapere se il codice articolo
	'e' gia'stato inserito
	'parametri in input nell'ordine codice ditta
	'codice articolo,
	'*****************************************
	Public Overridable Function GetArtico(ByVal strDitta As String, ByVal strCodart As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""

		Try

			' Only ar_codart is read, so the caller tests whether the code is taken by checking
			' whether ARTICO has any rows.
			strSQL = "SELECT ar_codart FROM artico " & _
			"WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
			"ar_codart = " & CLN__STD.CStrSQL(strCodart) & _
			" ORDER BY codditt, ar_codart"
			OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTICO", ds)
			
			Return True
			
		Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError((ex), Me, strSQL, oApp.InfoError))
		End Try
    End Function

	'*****************************************
	'Funzione  per sapere se esiste almeno un
	'articolo associato al ROOT.
	'parametri in input nell'ordine codice ditta
	'codice ROOT
	'*****************************************
	Public Overridable Function GetArticoRoot(ByVal strDitta As String, ByVal strCodart As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""

		Try

            ' Returns every column of all articles whose ar_codroot equals the given code, and an
            ' empty ARTICO table means none exist. Without an ORDER BY, the row order is left to
            ' the database.
            strSQL = "SELECT artico.* FROM artico " & _
                "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                "ar_codroot = " & CLN__STD.CStrSQL(strCodart)
            OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTICO", ds)
			
			Return True
			
		Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError((ex), Me, strSQL, oApp.InfoError))
		End Try
    End Function

	'*****************************************
	'Funzione  per verificare se un codice articolo
	'e' stato inserito in qualche distinta base
	'parametri in input nell'ordine codice ditta
	'codice articolo,
	'*****************************************
	Public Overridable Function ControllaArticolo(ByVal strDitta As String, ByVal strCodart As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""

		Try

			' The article code is matched against db_coddb and only that column is read. Any row
			' in DISTBAS means the code is already used as a db_coddb in that company.
			strSQL = "SELECT db_coddb FROM distbas " & _
			"WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
			"db_coddb = " & CLN__STD.CStrSQL(strCodart) & _
			" ORDER BY codditt, db_coddb"
			OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "DISTBAS", ds)
			
			Return True
			
		Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError((ex), Me, strSQL, oApp.InfoError))
		End Try
	End Function

    ''' <summary>
    ''' Stamps an_ultagg on the anagra row for the given company and account, running on the dbConn
    ''' the caller passes rather than through OpenRecordset.
    ''' </summary>
    Public Overridable Function UpdateTimeStampConto(ByVal strDitta As String, ByVal lConto As Integer, ByVal dbConn As DbConnection) As Boolean
        Dim strSQL As String = ""

        Try
            ' lConto is an Integer, so it is concatenated as a bare number without quoting.
            ' GETDATE is evaluated by the database server, so the stamp uses server time, not the
            ' client clock.
            strSQL = "UPDATE anagra SET an_ultagg = GETDATE() " & _
                        "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                        " AND an_conto = " & lConto
            ' Execute runs the update against the company database, and nothing is read back. True
            ' only means that no exception was raised, not that a row changed.
            Execute(strSQL, CLE__APP.DBTIPO.DBAZI, dbConn)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError((ex), Me, strSQL, oApp.InfoError))
        End Try
    End Function

#Region "Codici Varianti"


	'*****************************************************************************************************************
	'Funzione che legge i valori delle varianti su artvar
	'parametri in input nell'ordine codice ditta, codice variante, livello
	'postcondizioni: lettura dei dati in tabella ARTVAR passati al BusinessObject del modulo.
	Public Overridable Function VarGetDataNuovo(ByVal strDitta As String, ByVal strCodvari As String, _
		ByVal strLivello As String, ByRef ds As DataSet) As Boolean

		' Loads every value of variant strCodvari from valvari as the candidate rows for one
		' variant level, each marked as not selected.
		Dim strSQL As String = ""
		Dim indice As Integer

        Try
            ' strLivello is appended to every alias, so level 2 yields the columns xx_codditt2,
            ' xx_codvar2 and xx_descr2. The company code is selected as a literal rather than read
            ' from a column, and vv_desvvar is cut to its first 40 characters.
            strSQL = " SELECT " & CLN__STD.CStrSQL(strDitta) & " as xx_codditt" & strLivello & _
						", vv_valvari as xx_codvar" & strLivello & _
						", LEFT(vv_desvvar, 40) as xx_descr" & strLivello & _
                        " FROM valvari " & _
						"WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
						"vv_codvari = " & CLN__STD.CStrSQL(strCodvari)

            OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTVAR", ds)
			
			'Ciclo sui records del DataSet per aggiungere una colonna 
			'contenente i valori N come dichiarato in precedenza 
			'nella struttura dell'if..else
			If strLivello ="1" Then
				' Only the level texts 1, 2 and 3 get a selection column, and any other text
				' leaves the table without one. Columns.Add raises an error if ARTVAR already
				' holds a column with that name, and the catch below wraps it.
				ds.Tables("ARTVAR").Columns.Add(New DataColumn("xx_seleziona1", GetType(String)))
				' Each loaded row is set to N. With zero rows the loop body never runs, and only
				' the empty column is added.
				For indice=0 To ds.Tables("ARTVAR").Rows.Count-1 
					ds.Tables("ARTVAR").Rows(indice).Item("xx_seleziona1")="N"
				Next
			ElseIf strLivello="2" Then
				ds.Tables("ARTVAR").Columns.Add(New DataColumn("xx_seleziona2", GetType(String)))
				For indice=0 To ds.Tables("ARTVAR").Rows.Count-1 
					ds.Tables("ARTVAR").Rows(indice).Item("xx_seleziona2")="N"
				Next
			ElseIf strLivello="3" Then
				ds.Tables("ARTVAR").Columns.Add(New DataColumn("xx_seleziona3", GetType(String)))
				For indice=0 To ds.Tables("ARTVAR").Rows.Count-1 
					ds.Tables("ARTVAR").Rows(indice).Item("xx_seleziona3")="N"
				Next
            End If
			' AcceptChanges commits the N values, so the rows carry no pending modifications and
			' later change tracking sees only edits made after this point.
			ds.Tables("ARTVAR").AcceptChanges()
			
			Return True
			
		Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError((ex), Me, strSQL, oApp.InfoError))
		End Try
	End Function

	'*****************************************************************************************************************
	'Funzione che legge i valori delle varianti su ARTVAR
	'parametri in input nell'ordine codice ditta, ROOT, livello
	'postcondizioni: lettura dei dati in tabella ARTVAR passati al BusinessObject del modulo.
	Public Overridable Function VarGetDataApri(ByVal strDitta As String, ByVal strArtvCodroot As String, _
		ByVal strLivello As String, ByRef ds As DataSet) As Boolean

		Dim strSQL As String = ""
		Dim indice As Integer

        Try
            ' Reads the values already stored in artvar for a root at one level, using the same
            ' level-suffixed aliases as VarGetDataNuovo. strLivello is also compared unquoted with
            ' arv_livello, so it must be numeric text such as 1. Here codditt and arv_descr are
            ' read from stored columns rather than from a literal and a truncated valvari
            ' description.
            strSQL = "SELECT codditt as xx_codditt" & strLivello & _
                ", arv_codvar as xx_codvar" & strLivello & _
                ", arv_descr as xx_descr" & strLivello & _
                " FROM artvar WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND arv_codroot = " & CLN__STD.CStrSQL(strArtvCodroot) & _
                " AND arv_livello = " & strLivello

            ' The result goes to ARTVAR, the same table name VarGetDataNuovo fills, so code that
            ' reads ARTVAR gets level columns of the same names from either method.
            OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTVAR", ds)

            'Ciclo sui records del DataSet per aggiungere una colonna 
            'contenente i valori N come dichiarato in precedenza 
            'nella struttura dell'if..else
            If strLivello = "1" Then
                ' The N marking is the same as in VarGetDataNuovo, but no AcceptChanges follows
                ' here, so whatever row state the assignments leave remains on the rows.
                ds.Tables("ARTVAR").Columns.Add(New DataColumn("xx_seleziona1", GetType(String)))
                For indice = 0 To ds.Tables("ARTVAR").Rows.Count - 1
                    ds.Tables("ARTVAR").Rows(indice).Item("xx_seleziona1") = "N"
                Next
            ElseIf strLivello = "2" Then
                ds.Tables("ARTVAR").Columns.Add(New DataColumn("xx_seleziona2", GetType(String)))
                For indice = 0 To ds.Tables("ARTVAR").Rows.Count - 1
                    ds.Tables("ARTVAR").Rows(indice).Item("xx_seleziona2") = "N"
                Next
            ElseIf strLivello = "3" Then
                ds.Tables("ARTVAR").Columns.Add(New DataColumn("xx_seleziona3", GetType(String)))
                For indice = 0 To ds.Tables("ARTVAR").Rows.Count - 1
                    ds.Tables("ARTVAR").Rows(indice).Item("xx_seleziona3") = "N"
                Next
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError((ex), Me, strSQL, oApp.InfoError))
        End Try
    End Function


    '*****************************************************************************************************************
    'Funzione che legge gli articoli assegnati ad un certo codice ROOT (arvtcodroot)
    'parametri in input nell'ordine codice ditta, ROOT
    'postcondizioni: lettura dei dati in tabella artico passati al BusinessObject del modulo.
    Public Overridable Function ArticoGetDataApri(ByVal strDitta As String, ByVal strArtvCodroot As String, ByRef ds As DataSet) As Boolean

        Dim strSQL As String = ""

        Try
            ' Every column of all articles whose ar_codroot equals the root code goes into ARTICO,
            ' and the statement is the same one that ArticoGetDataNuovo builds.
            strSQL = " SELECT artico.* FROM artico WHERE " & _
                    "artico.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND artico.ar_codroot = " & CLN__STD.CStrSQL(strArtvCodroot)

            'Non direi che serve l'ordinamento
            OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTICO", ds)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError((ex), Me, strSQL, oApp.InfoError))
        End Try
    End Function
#End Region


	'*****************************************
	'Funzione  per sapere se esiste almeno un
	'prodotto premoello associato ad un articolo.
	'parametri in input nell'ordine codice ditta
	'codice articolo
	'*****************************************
	Public Overridable Function GetArtpro(ByVal strDitta As String, ByVal strCodart As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""

		Try

            ' Only ap_codart is read, so the caller can test whether any artpro row exists for the
            ' article. If the article has rows for several ap_magaz values, they come back sorted
            ' by ap_magaz.
            strSQL = "SELECT ap_codart FROM artpro " & _
                "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                "ap_codart = " & CLN__STD.CStrSQL(strCodart) & _
                " ORDER BY codditt, ap_codart, ap_magaz"
            OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTPRO", ds)
			
			Return True
			
		Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError((ex), Me, strSQL, oApp.InfoError))
		End Try
	End Function

	'*****************************************
	'Funzione  per sapere se esiste almeno un
	'processo esterno associato ad un articolo.
	'parametri in input nell'ordine codice ditta
	'codice articolo
	'*****************************************
	Public Overridable Function GetArtprox(ByVal strDitta As String, ByVal strCodart As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""

		Try

            ' This is the same existence check as GetArtpro, made against artprox on apx_codart,
            ' with the result in the DataSet table ARTPROX.
            strSQL = "SELECT apx_codart FROM artprox " & _
                "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND " & _
                "apx_codart = " & CLN__STD.CStrSQL(strCodart) & _
                " ORDER BY codditt, apx_codart"
            OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTPROX", ds)
			
			Return True
			
		Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError((ex), Me, strSQL, oApp.InfoError))
		End Try
    End Function

    '*****************************************
    'Funzione  per sapere se un codice varianti
    'e' gia'stato inserito
    'parametri in input nell'ordine codice ditta
    'codice Vari, codice Valvari,
    '*****************************************
    Public Overridable Function GetValvari(ByVal strDitta As String, ByVal strCodvari As String, ByVal strValvari As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try
            ' Returns the description of one value of one variant, cut to 40 characters like the
            ' list in VarGetDataNuovo and aliased back to vv_desvvar. An empty VALVARI table means
            ' that value is not defined for the variant in this company.
            strSQL = "SELECT LEFT(vv_desvvar, 40) AS vv_desvvar " & _
                    "FROM valvari WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND vv_codvari = " & CLN__STD.CStrSQL(strCodvari) & _
                    " AND vv_valvari = " & CLN__STD.CStrSQL(strValvari) & _
                    " ORDER BY codditt, vv_codvari, vv_valvari"
            OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "VALVARI", ds)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError((ex), Me, strSQL, oApp.InfoError))
        End Try
    End Function

	'*****************************************************************************************************************
	Public Overridable Function ArticoGetDataNuovo(ByVal strDitta As String, ByVal strArtvCodroot As String, ByRef ds As DataSet) As Boolean

		Dim strSQL As String = ""
		
        Try
			' Builds the same statement as ArticoGetDataApri and fills ARTICO the same way, so
			' both the new and the open path load every article already attached to the root.
			strSQL = " SELECT artico.* FROM artico WHERE " & _
                    "artico.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND artico.ar_codroot = " & CLN__STD.CStrSQL(strArtvCodroot)

			'Non direi che serve l'ordinamento
			OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTICO", ds)
			
			Return True
			
		Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError((ex), Me, strSQL, oApp.InfoError))
		End Try
	End Function
	
End Class
