Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__COMMANDBOX
Imports SytaVan.CLE__WIZARD

Partial Public Class CLD__SPAF
	Inherits CLD__BASE
	
	'******************************************************************************
	'Estende la frase SQL dell'interrogazione, tenendo conto dei filtri
	'
	'Variabili in Ingresso:	 strDitta		stringa contenente la ditta
	'						 dtrFiltri		datarow contenente la riga
	'										della tabella PARSTAF con i
	'										filtri
	'Variabili in Uscita:	 strSQL			stringa contenente la frase SQL
	'										estesa
	'******************************************************************************
	Public Overridable Function AggiungiFiltri(ByVal strDitta As String, ByRef dtrFiltri As DataRow, ByRef dtrFiltriX As DataRow, ByRef strSQL As String, ByRef strData As String, ByRef lIITTArtpro As Integer, ByRef lIITTArtprox As Integer) As Boolean
		Dim iPos As Integer = 0
		Dim strSQLNota As String
		Dim strSQLNota1 As String
		Dim strEstensione As String = ""
		strSQLNota = ""
		strSQLNota1 = ""
		Dim rstPrinot As New DataTable
		
		Try 
			'---------------------------------------------
			'Ricostruisce le condizioni del WHERE
			'---------------------------------------------
			Select Case CLN__STD.NTSCInt(dtrFiltri.Item("pf_codquery"))
				Case 1, 2, 3
					With dtrFiltri
						strSQL = strSQL & " anagra.codditt = " & CStrSQL(strDitta)
						
						If (NTSCInt(.Item("pf_contoini")) <> 0) Or (NTSCInt(.Item("pf_contofin")) <> 999999999) Then
							strSQL = strSQL & " AND anagra.an_conto BETWEEN " & CStr(NTSCInt(.Item("pf_contoini"))) & " AND " & CStr(NTSCInt(.Item("pf_contofin")))
						End If
						
						If (NTSCStr(.Item("pf_1tipo")).Trim <> "") Then 
							strSQL = strSQL & " AND anagra.an_tipo = " & CStrSQL(.Item("pf_1tipo"))
						End If
						
						If (NTSCStr(.Item("pf_provini")).Trim <> "") Or _
								(NTSCStr(.Item("pf_provfin")).ToLower <> "".PadLeft(2, "z"c)) Then
							strSQL = strSQL & " AND anagra.an_prov BETWEEN " & _
							         CStrSQL(.Item("pf_provini")) & " AND " & CStrSQL(.Item("pf_provfin"))
						End If
						
						If (.Item("pf_capini") IsNot DBNull.Value) Or _
								(NTSCStr(.Item("pf_capfin")).ToLower <> "".PadLeft(5, "z"c)) Then
							If (NTSCStr(.Item("pf_capini")) <> "".PadLeft(1)) And NTSCStr(.Item("pf_capini")) <> "".PadLeft(5) Then
								strSQL = strSQL & " AND anagra.an_cap BETWEEN " & _
										CStrSQL(.Item("pf_capini")) & " AND " & CStrSQL(.Item("pf_capfin"))
							End If
						End If
						
						If (NTSCInt(.Item("pf_zonaini")) <> 0) Or (NTSCInt(.Item("pf_zonafin")) <> 999) Then
							strSQL = strSQL & " AND anagra.an_zona BETWEEN " & _
									CStr(NTSCInt(.Item("pf_zonaini"))) & " AND " & CStr(NTSCInt(.Item("pf_zonafin")))
						End If
						
						If (NTSCInt(.Item("pf_categini")) <> 0) Or (NTSCInt(.Item("pf_categfin")) <> 999) Then
							strSQL = strSQL & " AND anagra.an_categ BETWEEN " & _
									CStr(NTSCInt(.Item("pf_categini"))) & " AND " & CStr(NTSCInt(.Item("pf_categfin")))
						End If
						
						If (NTSCInt(.Item("pf_agenteini")) <> 0) Or (NTSCInt(.Item("pf_agentefin")) <> 9999) Then
							strSQL = strSQL & " AND anagra.an_agente BETWEEN " & _
									CStr(NTSCInt(.Item("pf_agenteini"))) & " AND " & CStr(NTSCInt(.Item("pf_agentefin")))
						End If
						
						If (NTSCInt(.Item("pf_codpagini")) <> 0) Or (NTSCInt(.Item("pf_codpagfin")) <> 999) Then
							strSQL = strSQL & " AND anagra.an_codpag BETWEEN " & _
									CStr(NTSCInt(.Item("pf_codpagini"))) & " AND " & CStr(NTSCInt(.Item("pf_codpagfin")))
						End If
						
						If (NTSCInt(.Item("pf_codcand")) <> 0) Or (NTSCInt(.Item("pf_codcana")) <> 999) Then
							strSQL = strSQL & " AND anagra.an_codcana BETWEEN " & _
									CStr(NTSCInt(.Item("pf_codcand"))) & " AND " & CStr(NTSCInt(.Item("pf_codcana")))
						End If
						
						If (NTSCInt(.Item("pf_listd")) <> -2) Or (NTSCInt(.Item("pf_lista")) <> 9999) Then
							strSQL = strSQL & " AND anagra.an_listino BETWEEN " & _
									CStr(NTSCInt(.Item("pf_listd"))) & " AND " & CStr(NTSCInt(.Item("pf_lista")))
						End If
						
						If (NTSCInt(.Item("pf_provvd")) <> 0) Or (NTSCInt(.Item("pf_provva")) <> 999) Then
							strSQL = strSQL & " AND anagra.an_claprov BETWEEN " & _
									CStr(NTSCInt(.Item("pf_provvd"))) & " AND " & CStr(NTSCInt(.Item("pf_provva")))
						End If
						
						If (NTSCInt(.Item("pf_scontid")) <> 0) Or (NTSCInt(.Item("pf_scontia")) <> 999) Then
							strSQL = strSQL & " AND anagra.an_clascon BETWEEN " & _
									CStr(NTSCInt(.Item("pf_scontid"))) & " AND " & CStr(NTSCInt(.Item("pf_scontia")))
						End If
						
						If (NTSCInt(.Item("pf_codesed")) <> 0) Or (NTSCInt(.Item("pf_codesea")) <> 9999) Then
							strSQL = strSQL & " AND anagra.an_codese BETWEEN " & _
									CStr(NTSCInt(.Item("pf_codesed"))) & " AND " & CStr(NTSCInt(.Item("pf_codesea")))
						End If
						
						If (NTSCInt(.Item("pf_lingd")) <> 0) Or (NTSCInt(.Item("pf_linga")) <> 999) Then
							strSQL = strSQL & " AND anagra.an_codling BETWEEN " & _
									CStr(NTSCInt(.Item("pf_lingd"))) & " AND " & CStr(NTSCInt(.Item("pf_linga")))
						End If
						
						If (NTSCInt(.Item("pf_vald")) <> 0) Or (NTSCInt(.Item("pf_vala")) <> 999) Then
							strSQL = strSQL & " AND anagra.an_valuta BETWEEN " & _
									CStr(NTSCInt(.Item("pf_vald"))) & " AND " & CStr(NTSCInt(.Item("pf_vala")))
						End If
						
						If (NTSCDate(.Item("pf_dtaperini")) <> NTSCDate(IntSetDate("01/01/1900"))) Or (NTSCDate(.Item("pf_dtaperfin")) <> NTSCDate(IntSetDate("31/12/2099"))) Then
							strSQL = strSQL & " AND anagra.an_dtaper BETWEEN " & _
									CDataSQL(NTSCStr(.Item("pf_dtaperini"))) & " AND " & CDataSQL(NTSCStr(.Item("pf_dtaperfin")))
						End If
						
						If (NTSCDate(.Item("pf_ultaggini")) <> NTSCDate(IntSetDate("01/01/1900"))) Or (NTSCDate(.Item("pf_ultaggfin")) <> NTSCDate(IntSetDate("31/12/2099"))) Then
							strSQL = strSQL & " AND anagra.an_ultagg BETWEEN " & _
									CDataSQL(NTSCStr(.Item("pf_ultaggini"))) & " AND " & CDataSQL(NTSCStr(.Item("pf_ultaggfin")))
						End If
						
						If (NTSCStr(.Item("pf_stato")).Trim <> "") Then 
							strSQL = strSQL & " AND anagra.an_stato = " & CStrSQL(.Item("pf_stato"))
						End If
						
						Select Case CLN__STD.NTSCInt(.Item("pf_testiva"))
							Case 0
								strSQL = strSQL & " AND anagra.an_pariva IS NOT NULL AND anagra.an_pariva <> '0'"
							Case 1
								strSQL = strSQL & " AND (anagra.an_pariva IS NULL OR anagra.an_pariva = '0')"
						End Select
						
						If (.Item("pf_ragd") IsNot DBNull.Value) Or (NTSCStr(.Item("pf_raga")).ToLower <> "".PadLeft(30, "z"c)) Then
							If (NTSCStr(.Item("pf_ragd")) <> "".PadLeft(1) And NTSCStr(.Item("pf_ragd")) <> "".PadLeft(30)) Then
								strSQL = strSQL & " AND anagra.an_descr1 BETWEEN " & _
								         CStrSQL(.Item("pf_ragd")) & " AND " & CStrSQL(.Item("pf_raga"))
							End If
						End If
						
						If (NTSCStr(.Item("pf_blocco")).Trim <> "") Then 
							strSQL = strSQL & " AND anagra.an_blocco = " & CStrSQL(.Item("pf_blocco"))
						End If
						
						If (NTSCStr(.Item("pf_privacy")).Trim <> "") Then 
							strSQL = strSQL & " AND anagra.an_privacy = " & CStrSQL(.Item("pf_privacy"))
						End If
						
						If (NTSCStr(.Item("pf_status")).Trim <> "") Then 
							strSQL = strSQL & " AND anagra.an_status = " & CStrSQL(.Item("pf_status"))
						End If
						
						If (NTSCStr(.Item("pf_perfatt")).Trim <> "") Then 
							strSQL = strSQL & " AND anagra.an_perfatt = " & CStrSQL(.Item("pf_perfatt"))
						End If
						
						Select Case CLN__STD.NTSCInt(.Item("pf_pcons"))
							Case 0, 8
							Case Else
								strSQL = strSQL & " AND anagra.an_gcons = " & CLN__STD.NTSCInt(.Item("pf_pcons"))
						End Select
					End With
					
					AggiungiFiltriEstensioni(dtrFiltri, dtrFiltriX, strSQL)
					
					If CLN__STD.NTSCInt(dtrFiltri.Item("pf_codquery")) = 2 Then
						strSQL = strSQL & " AND (prinot.pn_escomp = " & CLN__STD.NTSCInt(dtrFiltri.Item("pf_escomp")) & " OR prinot.pn_escomp IS NULL)" & _
										  " AND (prinot.pn_datreg <= " & CDataSQL(strData) & " OR prinot.pn_datreg IS NULL)" & _
										  " GROUP BY " & CLN__STD.NTSCStr(dtrFiltri.Item("pf_order"))
						
						strEstensione = ""
						Select Case CLN__STD.NTSCInt(dtrFiltri.Item("pf_saldo"))
							Case 1
								strEstensione = ">"
							Case 2
								strEstensione = "<"
							Case 3
								strEstensione = "="
							Case 4
								strEstensione = "<>"
							Case 5
								strEstensione = ">="
							Case 6
								strEstensione = "<="
						End Select
						
						If (strEstensione <> "") Then
							strSQL = strSQL & " HAVING (Sum(prinot.pn_dare) - Sum(prinot.pn_avere)) " & strEstensione & " 0"
						End If
						
						Select Case CLN__STD.NTSCInt(dtrFiltri.Item("pf_movimentato"))
							Case 1, 2
								strSQL = strSQL & IIf(CLN__STD.NTSCInt(dtrFiltri.Item("pf_saldo")) > 0, " AND", " HAVING").ToString & " Sum(prinot.pn_importo) IS " & IIf(CLN__STD.NTSCInt(dtrFiltri.Item("pf_movimentato")) = 1, "NOT", "").ToString & " NULL"
						End Select
					End If
					
				Case Else
					With dtrFiltri
						strSQL = strSQL & " artico.codditt = " & CLN__STD.CStrSQL(strDitta)
						
						If (NTSCInt(.Item("pf_gruppoini")) <> 0) Or (NTSCInt(.Item("pf_gruppofin")) <> 99) Then
							strSQL = strSQL & " AND artico.ar_gruppo BETWEEN " & _
								CStr(NTSCInt(.Item("pf_gruppoini"))) & " AND " & CStr(NTSCInt(.Item("pf_gruppofin")))
						End If
						
						If (NTSCInt(.Item("pf_fornini")) <> 0) Or (NTSCInt(.Item("pf_fornfin")) <> 999999999) Then
							strSQL = strSQL & " AND artico.ar_forn BETWEEN " & _
								CStr(NTSCInt(.Item("pf_fornini"))) & " AND " & CStr(NTSCInt(.Item("pf_fornfin")))
						End If
						
						If (NTSCInt(.Item("pf_sottd")) <> 0) Or (NTSCInt(.Item("pf_sotta")) <> 9999) Then
							strSQL = strSQL & " AND artico.ar_sotgru BETWEEN " & _
								CStr(NTSCInt(.Item("pf_sottd"))) & " AND " & CStr(NTSCInt(.Item("pf_sotta")))
						End If
						
						If (NTSCInt(.Item("pf_marcad")) <> 0) Or (NTSCInt(.Item("pf_marcaa")) <> 999) Then
							strSQL = strSQL & " AND artico.ar_codmarc BETWEEN " & _
								CStr(NTSCInt(.Item("pf_marcad"))) & " AND " & CStr(NTSCInt(.Item("pf_marcaa")))
						End If
						
						If (NTSCInt(.Item("pf_claprovd")) <> 0) Or (NTSCInt(.Item("pf_claprova")) <> 999) Then
							strSQL = strSQL & " AND artico.ar_claprov BETWEEN " & _
								CStr(NTSCInt(.Item("pf_claprovd"))) & " AND " & CStr(NTSCInt(.Item("pf_claprova")))
						End If
						
						If (NTSCInt(.Item("pf_clascond")) <> 0) Or (NTSCInt(.Item("pf_clascona")) <> 999) Then
							strSQL = strSQL & " AND artico.ar_clascon BETWEEN " & _
								CStr(NTSCInt(.Item("pf_clascond"))) & " AND " & CStr(NTSCInt(.Item("pf_clascona")))
						End If
						
						If (NTSCInt(.Item("pf_approvda")) <> 0) Or (NTSCInt(.Item("pf_approva")) <> 999) Then
							strSQL = strSQL & " AND artico.ar_codappr BETWEEN " & _
								CStr(NTSCInt(.Item("pf_approvda"))) & " AND " & CStr(NTSCInt(.Item("pf_approva")))
						End If
						
						If (NTSCInt(.Item("pf_codivad")) <> 0) Or (NTSCInt(.Item("pf_codivaa")) <> 9999) Then
							strSQL = strSQL & " AND artico.ar_codiva BETWEEN " & _
								CStr(NTSCInt(.Item("pf_codivad"))) & " AND " & CStr(NTSCInt(.Item("pf_codivaa")))
						End If
						
						If (NTSCInt(.Item("pf_codtipad")) <> 0) Or (NTSCInt(.Item("pf_codtipaa")) <> 999) Then
							strSQL = strSQL & " AND artico.ar_codtipa BETWEEN " & _
								CStr(NTSCInt(.Item("pf_codtipad"))) & " AND " & CStr(NTSCInt(.Item("pf_codtipaa")))
						End If
						
						If (NTSCInt(.Item("pf_magstockini")) <> 0) Or (NTSCInt(.Item("pf_magstockfin")) <> 9999) Then
							strSQL = strSQL & " AND artico.ar_magstock BETWEEN " & _
								CStr(NTSCInt(.Item("pf_magstockini"))) & " AND " & CStr(NTSCInt(.Item("pf_magstockfin")))
						End If
						
						If (NTSCInt(.Item("pf_magprodini")) <> 0) Or (NTSCInt(.Item("pf_magprodfin")) <> 9999) Then
							strSQL = strSQL & " AND artico.ar_magprod BETWEEN " & _
								CStr(NTSCInt(.Item("pf_magprodini"))) & " AND " & CStr(NTSCInt(.Item("pf_magprodfin")))
						End If
						
						If (NTSCStr(.Item("pf_stalist")).Trim <> "") Then 
							strSQL = strSQL & " AND artico.ar_stalist = " & CStrSQL(.Item("pf_stalist"))
						End If
						
						If (NTSCStr(.Item("pf_2tipo")).Trim <> "") Then 
							strSQL = strSQL & " AND artico.ar_tipo = " & CStrSQL(.Item("pf_2tipo"))
						End If
						
						If (NTSCStr(.Item("pf_codartini")) <> "".PadLeft(1)) And _
						   (NTSCStr(.Item("pf_codartini")) <> "".PadLeft(18)) Or _
						   (NTSCStr(.Item("pf_codartfin")).ToLower <> "".PadLeft(18, "z"c)) Then
							strSQL = strSQL & " AND artico.ar_codart BETWEEN " & _
								CStrSQL(.Item("pf_codartini")) & " AND " & CStrSQL(.Item("pf_codartfin"))
						End If
						
						If (NTSCStr(.Item("pf_codaltini")) <> "".PadLeft(1)) And _
						   (NTSCStr(.Item("pf_codaltini")) <> "".PadLeft(18)) Or _
						   (NTSCStr(.Item("pf_codaltfin")).ToLower <> "".PadLeft(18, "z"c)) Then
							strSQL = strSQL & " AND artico.ar_codalt BETWEEN " & _
								CStrSQL(.Item("pf_codaltini")) & " AND " & CStrSQL(.Item("pf_codaltfin"))
						End If
						
						If (NTSCStr(.Item("pf_famprodini")) <> "".PadLeft(1)) And _
						   (NTSCStr(.Item("pf_famprodini")) <> "".PadLeft(4)) Or _
						   (NTSCStr(.Item("pf_famprodfin")).ToLower <> "".PadLeft(4, "z"c)) Then
							strSQL = strSQL & " AND artico.ar_famprod BETWEEN " & _
								CStrSQL(.Item("pf_famprodini")) & " AND " & CStrSQL(.Item("pf_famprodfin"))
						End If
						
						If (NTSCStr(.Item("pf_codcla1")).Trim <> "") Then 
							strSQL = strSQL & " AND artico.ar_codcla1 = " & CStrSQL(.Item("pf_codcla1"))
						End If
						
						If (NTSCStr(.Item("pf_codcla2")).Trim <> "") Then 
							strSQL = strSQL & " AND artico.ar_codcla2 = " & CStrSQL(.Item("pf_codcla2"))
						End If
						
						If (NTSCStr(.Item("pf_codcla3")).Trim <> "") Then 
							strSQL = strSQL & " AND artico.ar_codcla3 = " & CStrSQL(.Item("pf_codcla3"))
						End If
						
						If (NTSCStr(.Item("pf_codcla4")).Trim <> "") Then 
							strSQL = strSQL & " AND artico.ar_codcla4 = " & CStrSQL(.Item("pf_codcla4"))
						End If
						
						If (NTSCStr(.Item("pf_codcla5")).Trim <> "") Then 
							strSQL = strSQL & " AND artico.ar_codcla5 = " & CStrSQL(.Item("pf_codcla5"))
						End If
						
						If (NTSCStr(.Item("pf_filtro")).Trim <> "") Then
							strEstensione = NTSCStr(.Item("pf_filtro")).Trim
							'***attenzione solo tasto * ora come corrispondeza lettere
							If Right(strEstensione, 1) = "*" Then
								strEstensione = Mid(strEstensione, 1, strEstensione.Length - 1) & "%"
							End If
							strSQL = strSQL & " AND artico.ar_descr LIKE " & CLN__STD.CStrSQL(strEstensione)
						End If
						
						If (NTSCStr(.Item("pf_descrd")) <> "".PadLeft(1)) And (NTSCStr(.Item("pf_descrd")) <> "".PadLeft(40)) Or (NTSCStr(.Item("pf_descra")).ToLower <> "".PadLeft(40, "z"c)) Then
							strSQL = strSQL & " AND artico.ar_descr BETWEEN " & _
								CStrSQL(.Item("pf_descrd")) & " AND " & CStrSQL(.Item("pf_descra"))
						End If
						
						If (NTSCStr(.Item("pf_filtrodb")).Trim <> "") Then
							strEstensione = NTSCStr(.Item("pf_filtrodb")).Trim
							'***attenzione solo tasto * ora come corrispondeza lettere
							If Right(strEstensione, 1) = "*" Then
								strEstensione = Mid(strEstensione, 1, strEstensione.Length - 1) & "%"
							End If
							strSQL = strSQL & " AND artico.ar_coddb LIKE " & CLN__STD.CStrSQL(strEstensione)
						End If
						
						If (NTSCStr(.Item("pf_filtroubic")).Trim <> "") Then
							strEstensione = NTSCStr(.Item("pf_filtroubic")).Trim
							'***attenzione solo tasto * ora come corrispondeza lettere
							If Right(strEstensione, 1) = "*" Then
								strEstensione = Mid(strEstensione, 1, strEstensione.Length - 1) & "%"
							End If
							strSQL = strSQL & " AND artico.ar_ubicaz LIKE " & CLN__STD.CStrSQL(strEstensione)
						End If
						
						If (NTSCDate(.Item("pf_dataultagd")) <> NTSCDate(CLN__STD.IntSetDate("01/01/1900"))) Or (NTSCDate(.Item("pf_dataultaga")) <> NTSCDate(CLN__STD.IntSetDate("31/12/2099"))) Then
							strSQL = strSQL & " AND artico.ar_ultagg BETWEEN " & _
								CLN__STD.CDataSQL(NTSCStr(.Item("pf_dataultagd"))) & " AND " & CLN__STD.CDataSQL(NTSCStr(.Item("pf_dataultaga")))
						End If
						
						If (NTSCStr(.Item("pf_lotti")).Trim <> "") Then 
							strSQL = strSQL & " AND artico.ar_geslotti = " & CStrSQL(.Item("pf_lotti"))
						End If
						
						If (NTSCStr(.Item("pf_commessa")).Trim <> "") Then 
							strSQL = strSQL & " AND artico.ar_gescomm = " & CStrSQL(.Item("pf_commessa"))
						End If
						
						If (NTSCStr(.Item("pf_esaurito")).Trim <> "") Then 
							strSQL = strSQL & " AND artico.ar_inesaur = " & CStrSQL(.Item("pf_esaurito"))
						End If
						
						If (NTSCStr(.Item("pf_varianti")).Trim <> "") Then 
							strSQL = strSQL & " AND artico.ar_gesvar = " & CStrSQL(.Item("pf_varianti"))
						End If
						
						If (NTSCStr(.Item("pf_matricole")).Trim <> "") Then 
							strSQL = strSQL & " AND artico.ar_gestmatr = " & CStrSQL(.Item("pf_matricole"))
						End If
						
						If (NTSCStr(.Item("pf_gesubic")).Trim <> "") Then 
							strSQL = strSQL & " AND artico.ar_gesubic = " & CStrSQL(.Item("pf_gesubic"))
						End If
						
						If (NTSCStr(.Item("pf_gesfasi")).Trim <> "") Then 
							strSQL = strSQL & " AND artico.ar_gesfasi = " & CStrSQL(.Item("pf_gesfasi"))
						End If
						
						If (NTSCStr(.Item("pf_critico")).Trim <> "") Then 
							strSQL = strSQL & " AND artico.ar_critico = " & CStrSQL(.Item("pf_critico"))
						End If
						
						If (NTSCInt(.Item("pf_annod")) <> 0) Or (NTSCInt(.Item("pf_annoa")) <> 9999) Then
							strSQL = strSQL & " AND artico.ar_anno BETWEEN " & _
								CStr(NTSCInt(.Item("pf_annod"))) & " AND " & CStr(NTSCInt(.Item("pf_annoa")))
						End If
						
						If (NTSCInt(.Item("pf_codstagd")) <> 0) Or (NTSCInt(.Item("pf_codstaga")) <> 9999) Then
							strSQL = strSQL & " AND artico.ar_codstag BETWEEN " & _
								CStr(NTSCInt(.Item("pf_codstagd"))) & " AND " & CStr(NTSCInt(.Item("pf_codstaga")))
						End If
						
						If (NTSCInt(.Item("pf_codtagld")) <> 0) Or (NTSCInt(.Item("pf_codtagla")) <> 9999) Then
							strSQL = strSQL & " AND artico.ar_codtagl BETWEEN " & _
								CStr(NTSCInt(.Item("pf_codtagld"))) & " AND " & CStr(NTSCInt(.Item("pf_codtagla")))
						End If
					End With
					
					Select Case CLN__STD.NTSCInt(dtrFiltri.Item("pf_codquery"))
						Case 12
							Select Case CLN__STD.NTSCInt(dtrFiltri.Item("pf_scorta"))
								Case 1
									strSQL = strSQL & " AND artpro.ap_esist < artico.ar_scomin"
								Case 2
									strSQL = strSQL & " AND ((artpro.ap_esist + artpro.ap_ordin) - artpro.ap_impeg) < artico.ar_scomin"
								Case 3
									strSQL = strSQL & " AND (artpro.ap_esist - artpro.ap_impeg) < artico.ar_scomin"
								Case 4
									strSQL = strSQL & " AND (artpro.ap_esist - artpro.ap_prenot) < artico.ar_scomin"
							End Select
							
							strEstensione = ""
							
							Select Case CLN__STD.NTSCInt(dtrFiltri.Item("pf_esistenza"))
								Case 1
									strEstensione = ">"
								Case 2
									strEstensione = "<"
								Case 3
									strEstensione = "="
								Case 4
									strEstensione = strEstensione & "<>"
								Case 5
									strEstensione = ">="
								Case 6
									strEstensione = "<="
							End Select
							
							If (strEstensione <> "") Then
								strSQL = strSQL & " AND artpro.ap_esist " & strEstensione & " 0"
							End If
							
							If (CLN__STD.NTSCInt(dtrFiltri.Item("pf_magazini")) <> 0) Or (CLN__STD.NTSCInt(dtrFiltri.Item("pf_magazfin")) <> 9999) Then
								strSQL = strSQL & " AND artpro.ap_magaz BETWEEN " & CStr(CLN__STD.NTSCInt(dtrFiltri.Item("pf_magazini"))) & " AND " & CStr(CLN__STD.NTSCInt(dtrFiltri.Item("pf_magazfin")))
							End If
							
						Case 13
							Select Case CLN__STD.NTSCInt(dtrFiltri.Item("pf_scorta"))
								Case 1
									strSQL = strSQL & " AND artprox.apx_esist < artico.ar_scomin"
								Case 2
									strSQL = strSQL & " AND ((artprox.apx_esist + artprox.apx_ordin) - artprox.apx_impeg) < artico.ar_scomin"
								Case 3
									strSQL = strSQL & " AND (artprox.apx_esist - artprox.apx_impeg) < artico.ar_scomin"
								Case 4
									strSQL = strSQL & " AND (artprox.apx_esist - artprox.apx_prenot) < artico.ar_scomin"
							End Select
							
							strEstensione = ""
							
							Select Case CLN__STD.NTSCInt(dtrFiltri.Item("pf_esistenza"))
								Case 1
									strEstensione = ">"
								Case 2
									strEstensione = "<"
								Case 3
									strEstensione = "="
								Case 4
									strEstensione = "<>"
								Case 5
									strEstensione = ">="
								Case 6
									strEstensione = "<="
							End Select
							
							If (strEstensione <> "") Then
								strSQL = strSQL & " AND artprox.apx_esist " & strEstensione & " 0"
							End If
							
							Select Case CLN__STD.NTSCInt(dtrFiltri.Item("pf_ultvendita"))
								Case 1, 2
									strSQL = strSQL & " AND artprox.apx_dtulsca" & IIf(CLN__STD.NTSCInt(dtrFiltri.Item("pf_ultvendita")) = 1, " < ", " >= ").ToString & CDataSQL(NTSCStr(dtrFiltri.Item("pf_dtultvendita")))
							End Select
							
							strSQL = strSQL & " AND artprox.apx_fase BETWEEN 0 AND 9999"
							
						Case 14
							Select Case CLN__STD.NTSCInt(dtrFiltri.Item("pf_scorta"))
								Case 1
									strSQL = strSQL & " AND TTARTPRO.ap_esist < artico.ar_scomin"
								Case 2
									strSQL = strSQL & " AND ((TTARTPRO.ap_esist + TTARTPRO.ap_ordin) - TTARTPRO.ap_impeg) < artico.ar_scomin"
								Case 3
									strSQL = strSQL & " AND (TTARTPRO.ap_esist - TTARTPRO.ap_impeg) < artico.ar_scomin"
								Case 4
									strSQL = strSQL & " AND (TTARTPRO.ap_esist - TTARTPRO.ap_prenot) < artico.ar_scomin"
							End Select
							
							strEstensione = ""
							
							Select Case CLN__STD.NTSCInt(dtrFiltri.Item("pf_esistenza"))
								Case 1
									strEstensione = ">"
								Case 2
									strEstensione = "<"
								Case 3
									strEstensione = "="
								Case 4
									strEstensione = "<>"
								Case 5
									strEstensione = ">="
								Case 6
									strEstensione = "<="
							End Select
							
							If (strEstensione <> "") Then
								strSQL = strSQL & " AND TTARTPRO.ap_esist " & strEstensione & " 0"
							End If
							
							If (CLN__STD.NTSCInt(dtrFiltri.Item("pf_magazini")) <> 0) Or (CLN__STD.NTSCInt(dtrFiltri.Item("pf_magazfin")) <> 9999) Then
								strSQL = strSQL & " AND TTARTPRO.ap_magaz BETWEEN " & CStr(CLN__STD.NTSCInt(dtrFiltri.Item("pf_magazini"))) & " AND " & CStr(CLN__STD.NTSCInt(dtrFiltri.Item("pf_magazfin")))
							End If
							
							strSQL = strSQL & " AND ttartpro.instid = " & lIITTArtpro & _
											  " AND ttartprox.instid = " & lIITTArtprox
							
						Case 15
							Select Case CLN__STD.NTSCInt(dtrFiltri.Item("pf_scorta"))
								Case 1
									strSQL = strSQL & " AND TTARTPROX.apx_esist < artico.ar_scomin"
								Case 2
									strSQL = strSQL & " AND ((TTARTPROX.apx_esist + TTARTPROX.apx_ordin) - TTARTPROX.apx_impeg) < artico.ar_scomin"
								Case 3
									strSQL = strSQL & " AND (TTARTPROX.apx_esist - TTARTPROX.apx_impeg) < artico.ar_scomin"
								Case 4
									strSQL = strSQL & " AND (TTARTPROX.apx_esist - TTARTPROX.apx_prenot) < artico.ar_scomin"
							End Select
							
							strEstensione = ""
							
							Select Case CLN__STD.NTSCInt(dtrFiltri.Item("pf_esistenza"))
								Case 1
									strEstensione = ">"
								Case 2
									strEstensione = "<"
								Case 3
									strEstensione = "="
								Case 4
									strEstensione = "<>"
								Case 5
									strEstensione = ">="
								Case 6
									strEstensione = "<="
							End Select
							
							If (strEstensione <> "") Then
								strSQL = strSQL & " AND TTARTPROX.apx_esist " & strEstensione & " 0"
							End If
							
							Select Case CLN__STD.NTSCInt(dtrFiltri.Item("pf_ultvendita"))
								Case 1, 2
									strSQL = strSQL & " AND TTARTPROX.apx_dtulsca " & IIf(CLN__STD.NTSCInt(dtrFiltri.Item("pf_ultvendita")) = 1, "< ", ">= ").ToString & CDataSQL(NTSCStr(dtrFiltri.Item("pf_dtultvendita")))
							End Select
							
							strSQL = strSQL & " AND TTARTPROX.instid = " & lIITTArtprox & _
											  " AND TTARTPROX.apx_fase BETWEEN 0 AND 9999"
							
						Case 19
							strSQL = strSQL & " AND listini.lc_datagg <= " & CLN__STD.CDataSQL(strData) & _
											  " AND listini.lc_datscad >= " & CLN__STD.CDataSQL(strData) & _
											  " AND listini.lc_codvalu = " & CStr(CLN__STD.NTSCInt(dtrFiltri.Item("pf_codvalu")))
							
							Select Case CLN__STD.NTSCInt(dtrFiltri.Item("pf_tipolistino"))
								Case 0
									strSQL = strSQL & _
										" AND listini.lc_tipo = ' '" & _
										" AND listini.lc_listino = " & CStr(CLN__STD.NTSCInt(dtrFiltri.Item("pf_listino")))
								Case 1
									strSQL = strSQL & _
										" AND listini.lc_tipo = 'C'" & _
										" AND listini.lc_listino = 0"
									
									If (CLN__STD.NTSCInt(dtrFiltri.Item("pf_listconini")) <> 0) Or (CLN__STD.NTSCInt(dtrFiltri.Item("pf_listconfin")) <> 999999999) Then
										strSQL = strSQL & " AND listini.lc_conto BETWEEN " & CStr(CLN__STD.NTSCInt(dtrFiltri.Item("pf_listconini"))) & " AND " & CStr(CLN__STD.NTSCInt(dtrFiltri.Item("pf_listconfin")))
									End If
								Case 2
									strSQL = strSQL & _
										" AND listini.lc_tipo = 'F'" & _
										" AND listini.lc_listino = 0"
									
									If (CLN__STD.NTSCInt(dtrFiltri.Item("pf_listconini")) <> 0) Or (CLN__STD.NTSCInt(dtrFiltri.Item("pf_listconfin")) <> 999999999) Then
										strSQL = strSQL & " AND listini.lc_conto BETWEEN " & CStr(CLN__STD.NTSCInt(dtrFiltri.Item("pf_listconini"))) & " AND " & CStr(CLN__STD.NTSCInt(dtrFiltri.Item("pf_listconfin")))
									End If
							End Select
							
							If CLN__STD.NTSCInt(dtrFiltri.Item("pf_promozione")) = 1 Then
								strSQL = strSQL & " AND listini.lc_codtpro = " & CStr(CLN__STD.NTSCInt(dtrFiltri.Item("pf_codtpro")))
							Else
								strSQL = strSQL & " AND listini.lc_codtpro = 0"
							End If
					End Select
			End Select
			
			If CLN__STD.NTSCInt(dtrFiltri.Item("pf_codquery")) = 19 Then
				If CLN__STD.NTSCInt(dtrFiltri.Item("pf_primoliv")) = 1 Then
					iPos = InStr(1, strSQL, "SELECT")
					strSQLNota = Mid(strSQL, iPos + 6)
					strSQL = "SELECT DISTINCT" & strSQLNota
					
					strSQLNota = "SELECT pfc_nomcampo FROM PARSTCA WHERE pfc_codform = " & CLN__STD.NTSCInt(dtrFiltri.Item("pf_codform")) & _
								 " AND pfc_nomcampo = 'artico.ar_codart' ORDER BY pfc_codform, pfc_riga"
					rstPrinot = OpenRecordset(strSQLNota, CLE__APP.DBTIPO.DBAZI, Nothing)
					If rstPrinot.Rows.Count > 0 Then
						iPos = InStr(1, strSQL, "artico.ar_codart")
						If iPos <> 0 Then
							strSQLNota = Mid(strSQL, 1, iPos - 1)
							strSQLNota1 = Mid(strSQL, iPos + 17)
							strSQL = strSQLNota & "(artico.ar_codroot + artico.ar_codvar1)," & strSQLNota1
						End If
					End If
					rstPrinot.Clear()
					rstPrinot.Dispose()
					
					iPos = InStr(1, strSQL, "artico.ar_codart = listini.lc_codart")
					If iPos <> 0 Then
						strSQLNota = Mid(strSQL, 1, iPos - 1)
						strSQLNota1 = Mid(strSQL, iPos + 36)
						strSQL = strSQLNota & "(artico.ar_codroot + artico.ar_codvar1) = listini.lc_codart" & strSQLNota1
					End If
					
					iPos = InStr(1, strSQL, "artico.ar_codart BETWEEN")
					If iPos <> 0 Then
						strSQLNota = Mid(strSQL, 1, iPos - 1)
						strSQLNota1 = Mid(strSQL, iPos + 16)
						strSQL = strSQLNota & "(artico.ar_codroot + artico.ar_codvar1)" & strSQLNota1
					End If
					
					If CLN__STD.NTSCStr(dtrFiltri.Item("pf_order")) = "artico.ar_codart" Then
						strSQL = strSQL & " ORDER BY (artico.ar_codroot + artico.ar_codvar1)"
					End If
				Else
					strSQL = strSQL & " ORDER BY " & CLN__STD.NTSCStr(dtrFiltri.Item("pf_order"))
				End If
			Else
				strSQL = strSQL & " ORDER BY " & CLN__STD.NTSCStr(dtrFiltri.Item("pf_order"))
			End If
			
			Return True
			
		Catch ex As Exception
			Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
		Finally
			rstPrinot.Clear() : rstPrinot.Dispose()
		End Try
		
	End Function
	
End Class
