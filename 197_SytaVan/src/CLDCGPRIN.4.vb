' Loads the data attached to one accounting registration, identified by company code, registration
' date and number, into a caller-supplied DataSet, and forwards saves to a longer Salva overload.
' Apri_Carica_Ttproesec works on rows already present in PRIANA or PRIANA2: it first fills the
' TTPROESEC and TTTASKS work instances, then writes computed residual and remaining amounts back
' into each row. The other Apri_Carica_ methods each run one or two SQL queries that add named
' tables to the same DataSet. Apri_Carica_Ttproesec and the longer Salva can hand the whole call
' to a custom implementation through CheckInvokeCustomFunction. Every method wraps failures in an
' NTSException built by GestError, passing the last SQL text when there is one.
Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Reflection
Partial Public Class CLDCGPRIN
	Inherits CLD__BASE
	
	''' <summary>
	''' Requires ds to already hold PRIANA (when bCa2 is False) or PRIANA2 (when True) with the xx_
	''' columns written below. An empty source table returns True at once, before the work tables
	''' are reset.
	''' </summary>
	Public Overridable Function Apri_Carica_Ttproesec(ByRef ds As DataSet, ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal lIIttproesebappo As Integer, ByVal lIItttasks As Integer, ByVal bCa2 As Boolean) As Boolean
		Dim sSql As String = ""
		Dim i As Integer = 0
		Dim lSaldoQta As Decimal = 0
		Dim lSaldoVal As Decimal = 0
		Dim lVaria As Decimal = 0
		Dim lQtaResidua As Decimal = 0
		Dim lValResiduo As Decimal = 0
		Dim lQtaDisptask As Decimal = 0
		Dim lValutaDisptask As Decimal = 0
		Dim strGestCosti As String = ""
		Dim strChiave As String = ""
		Dim strAccord As String = ""
		Dim strLivcos As String = ""
		Dim lResiduoSost As Decimal = 0
		Dim lResiduoSostContr As Decimal = 0
		Dim lResiduoSostJdc As Decimal = 0
		Dim lResiduoSostCofnv As Decimal = 0
		Dim lResiduoSostserv As Decimal = 0
		Dim lResiduoSostmateriali As Decimal = 0
		Dim strPrevgrup As String = ""
		Dim nEsecid As Integer = 0
		Try
			Dim oCustomClass As Boolean = False
			Dim oLateBindingObject As Object = Nothing
			' The arguments are packed in declaration order so a custom implementation can replace
			' them. Only index 0, the DataSet passed ByRef, is read back.
			Dim aArgs As ArrayList = New ArrayList( New Object() {ds, strDitta, strDatreg, lNumreg, lIIttproesebappo, lIItttasks, bCa2} )
			oCustomClass = CustomClass 'variabile solo per debuggare
			' When a custom implementation handles the call, its result and its possibly replaced
			' DataSet are returned, and none of the standard logic below runs.
			If CheckInvokeCustomFunction(oCustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, aArgs, oLateBindingObject) Then
				ds = CType(aArgs(0), DataSet)
				Apri_Carica_Ttproesec = CType(oLateBindingObject, Boolean)
				Exit Function
			End If
			
			If bCa2 Then
				If ds.Tables("PRIANA2").Rows.Count = 0 Then Return True
			Else
				If ds.Tables("PRIANA").Rows.Count = 0 Then Return True
			End If
			
			' Both work-table instances are reset before being filled, so rows loaded by an
			' earlier call on the same instance ids do not mix with this registration's rows.
			ResetTblInstId("TTPROESEC", False, lIIttproesebappo)
			ResetTblInstId("TTTASKS", False, lIItttasks)
			
			If bCa2 Then
				' First pass: TTPROESEC is loaded for every row whose commessa and WBS id are both
				' nonzero. It must finish before the second pass, because TrovaEsecIdDaPriana and
				' LegTasksCompleteDao read from that same "TTPROESEC" instance.
				For i = 0 To ds.Tables("PRIANA2").Rows.Count - 1
					If NTSCInt(ds.Tables("PRIANA2").Rows(i).Item("pa2_commeca")) <> 0 And NTSCInt(ds.Tables("PRIANA2").Rows(i).Item("pa2_idwbs")) <> 0 Then
						Caricattproesebappo(strDitta, lIIttproesebappo, NTSCInt(ds.Tables("PRIANA2").Rows(i).Item("pa2_commeca")), NTSCInt(ds.Tables("PRIANA2").Rows(i).Item("pa2_idwbs")))
					End If
				Next 
				
				For i = 0 To ds.Tables("PRIANA2").Rows.Count - 1
					With ds.Tables("PRIANA2").Rows(i)
						' Numeric accumulators are zeroed for every row so a row whose read fails
						' does not inherit the previous row's figures.
						lSaldoQta = 0
						lSaldoVal = 0
						lVaria = 0
						lQtaResidua = 0
						lValResiduo = 0
						lQtaDisptask = 0
						lValutaDisptask = 0
						
						' Rows with a zero WBS id are left untouched: no xx_ column is written and
						' AcceptChanges is not called on them.
						If NTSCInt(.Item("pa2_idwbs")) <> 0 Then
							' *** Leggo residuo commessa
							nEsecid = TrovaEsecIdDaPriana(strDitta, "TTPROESEC", lIIttproesebappo, NTSCInt(.Item("pa2_commeca")), NTSCInt(.Item("pa2_progr")))
							
							' The residual quantity and value come back through the ByRef
							' arguments lQtaResidua and lValResiduo. When the call returns False,
							' the balance and remaining amounts stay at zero and only whatever the
							' call left in the residuals is written.
							If Not LegTasksCompleteDao(strDitta, "TTPROESEC", lIIttproesebappo, lIItttasks, NTSCInt(.Item("pa2_commeca")), NTSCInt(.Item("pa2_idwbs")), nEsecid, CLN__STD.IntSetDate("31/12/2099"), False, strAccord, strChiave, strLivcos, strGestCosti, lQtaResidua, lResiduoSost, lValResiduo, lResiduoSostContr, lResiduoSostmateriali, lResiduoSostserv, lResiduoSostJdc, strPrevgrup, False, "") Then
								' nothing to do
							Else
								' A "D" side keeps the row's quantity and value positive; any
								' other value negates them. Example: residual 50 and pa2_pmQTADIS
								' 10 give a remaining 40 with "D", but 50 - (-10) = 60 otherwise.
								If .Item("pa2_darave").ToString = "D" Then
									lSaldoQta = NTSCDec(.Item("pa2_pmQTADIS"))
									lSaldoVal = NTSCDec(.Item("pa2_pmVALDIS"))
								Else
									lSaldoQta = NTSCDec(.Item("pa2_pmQTADIS")) * -1
									lSaldoVal = NTSCDec(.Item("pa2_pmVALDIS")) * -1
								End If
								lQtaDisptask = lQtaResidua - lSaldoQta
								lValutaDisptask = lValResiduo - lSaldoVal
							End If
							
							' The computed figures are stored on the row itself so the caller can
							' display them without another lookup.
							.Item("xx_pmqtares") = lQtaResidua
							.Item("xx_pmvalres") = lValResiduo
							.Item("xx_pmqtarim") = lQtaDisptask
							.Item("xx_pmvalrim") = lValutaDisptask
							.Item("xx_pmqtadisda") = lSaldoQta
							.Item("xx_pmvaldisda") = lSaldoVal
							.Item("xx_gestcost") = strGestCosti
							.Item("xx_prevgrup") = strPrevgrup
							' AcceptChanges returns the row to Unchanged, so these computed
							' columns are not treated as pending edits when the DataSet is saved
							' later.
							.AcceptChanges()
						End If
					End With
				Next 
			Else
				' The same two passes as the PRIANA2 branch, keyed on pa_pmtaskid instead of
				' pa2_idwbs.
				For i = 0 To ds.Tables("PRIANA").Rows.Count - 1
					If NTSCInt(ds.Tables("PRIANA").Rows(i).Item("pa_commeca")) <> 0 And NTSCInt(ds.Tables("PRIANA").Rows(i).Item("pa_pmtaskid")) <> 0 Then
						Caricattproesebappo(strDitta, lIIttproesebappo, NTSCInt(ds.Tables("PRIANA").Rows(i).Item("pa_commeca")), NTSCInt(ds.Tables("PRIANA").Rows(i).Item("pa_pmtaskid")))
					End If
				Next 
				
				For i = 0 To ds.Tables("PRIANA").Rows.Count - 1
					With ds.Tables("PRIANA").Rows(i)
						lSaldoQta = 0
						lSaldoVal = 0
						lVaria = 0
						lQtaResidua = 0
						lValResiduo = 0
						lQtaDisptask = 0
						lValutaDisptask = 0
						
						' As in the other branch, only the task id is tested here. A row with a
						' nonzero task id but a zero commessa reaches the lookup even though the
						' first pass skipped it.
						If NTSCInt(.Item("pa_pmtaskid")) <> 0 Then
							' *** LEGGO RESIDUO COMMESSA
							nEsecid = TrovaEsecIdDaPriana(strDitta, "TTPROESEC", lIIttproesebappo, NTSCInt(.Item("pa_commeca")), NTSCInt(.Item("pa_progr")))
							
							If Not LegTasksCompleteDao(strDitta, "TTPROESEC", lIIttproesebappo, lIItttasks, NTSCInt(.Item("pa_commeca")), NTSCInt(.Item("pa_pmtaskid")), nEsecid, CLN__STD.IntSetDate("31/12/2099"), False, strAccord, strChiave, strLivcos, strGestCosti, lQtaResidua, lResiduoSost, lValResiduo, lResiduoSostContr, lResiduoSostmateriali, lResiduoSostserv, lResiduoSostJdc, strPrevgrup, False, "") Then
								' nothing to do
							Else
								' Same sign rule as the PRIANA2 branch: "D" keeps the amounts
								' positive and any other side negates them before they are
								' subtracted from the residuals.
								If .Item("pa_darave").ToString = "D" Then
									lSaldoQta = NTSCDec(.Item("pa_pmQTADIS"))
									lSaldoVal = NTSCDec(.Item("pa_pmVALDIS"))
								Else
									lSaldoQta = NTSCDec(.Item("pa_pmQTADIS")) * -1
									lSaldoVal = NTSCDec(.Item("pa_pmVALDIS")) * -1
								End If
								lQtaDisptask = lQtaResidua - lSaldoQta
								lValutaDisptask = lValResiduo - lSaldoVal
							End If
							
							.Item("xx_pmqtares") = lQtaResidua
							.Item("xx_pmvalres") = lValResiduo
							.Item("xx_pmqtarim") = lQtaDisptask
							.Item("xx_pmvalrim") = lValutaDisptask
							.Item("xx_pmqtadisda") = lSaldoQta
							.Item("xx_pmvaldisda") = lSaldoVal
							.Item("xx_gestcost") = strGestCosti
							.Item("xx_prevgrup") = strPrevgrup
							.AcceptChanges()
						End If
					End With
				Next 
			End If
			Apri_Carica_Ttproesec = True
		Catch ex As Exception
			' sSql is never assigned in this method, so the error always carries an empty SQL
			' text.
			Throw New NTSException(GestError(ex, Me, sSql, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Loads two tables for the registration. PRFATT holds its own document rows. PRINCPAG holds
	''' collection or payment rows, each joined back to the PRFATT row it settles through the
	''' rxp_datregr/rxp_numregr/rxp_rigaregr columns.
	''' </summary>
	Public Overridable Function Apri_Carica_Professionisti(ByRef ds As DataSet, ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer) As Boolean
		Dim sSql As String = ""
		Try
			' xx_imponrit is selected as a constant 0.0 here, which only gives the PRFATT table
			' the column. Date and company are formatted through CDataSQL and CStrSQL, while the
			' integer registration number is concatenated directly.
			sSql = "SELECT codditt, rx_datreg, rx_numreg, rx_rigareg, rx_conto, rx_tipork, " & " rx_alfdoc, rx_numdoc, rx_datdoc, rx_codrtac, rx_totdoc, rx_netto, " & " rx_compens, rx_nonsogg, rx_iva, rx_ritenut, rx_perrite, rx_percomp, rx_flsta, " & " rx_7annoc, rx_flchiu, rx_nettoinc, tb_desrtac as xx_codrtac, 0.0 as xx_imponrit " & " FROM prfatt LEFT JOIN tabrtac ON prfatt.rx_codrtac = tabrtac.tb_codrtac" & " WHERE rx_datreg = " & CDataSQL(strDatreg) & " AND rx_numreg = " & lNumreg & " AND codditt = " & CStrSQL(strDitta)
			OpenRecordset(sSql, DBTIPO.DBAZI, "PRFATT", ds)
			
			' Because prfatt is LEFT JOINed, a payment row with no matching document gets zeros
			' from the isnull wrappers instead of nulls. xx_imponrit is compens times percomp over
			' 100, rounded to 2 decimals: 1000 and 20 give 200.00.
			sSql = "SELECT princpag.codditt, rxp_datreg, rxp_numreg, rxp_rigareg, rxp_dtincp, " & " rxp_datregr, rxp_numregr, rxp_rigaregr, rxp_conto, rxp_tipork, rxp_alfdoc, rxp_numdoc, rxp_datdoc, " & " rxp_totincpag, rxp_impdoc, rxp_compens, rxp_nonsogg, rxp_iva, rxp_ritenut, rxp_perrite, rxp_percomp, " & " rxp_7annoc, rxp_progrreg, rxp_concasban, rxp_desconcb, rxp_impcterzi, rxp_impcasban, " & " isnull(rx_compens, 0.0) as xx_compens, isnull(rx_nonsogg, 0.0) as xx_nonsogg, " & " isnull(rx_iva, 0.0) as xx_iva, isnull(rx_ritenut, 0.0) as xx_ritenut, " & " tb_desrtac as xx_codrtac, isnull(round((rx_compens * rx_percomp) / 100, 2), 0.0) as xx_imponrit, " & " isnull(rx_totdoc, 0.0) as xx_totdoc, isnull(rx_netto, 0.0) as xx_netto, " & " isnull(rx_codrtac, 0) as xxx_codrtac" & " FROM (princpag LEFT JOIN prfatt ON princpag.codditt = prfatt.codditt AND princpag.rxp_datregr = prfatt.rx_datreg " & " AND princpag.rxp_numregr = prfatt.rx_numreg AND princpag.rxp_rigaregr = prfatt.rx_rigareg)" & " LEFT JOIN tabrtac ON prfatt.rx_codrtac = tabrtac.tb_codrtac" & " WHERE rxp_datreg = " & CDataSQL(strDatreg) & " AND rxp_numreg = " & lNumreg & " AND princpag.codditt = " & CStrSQL(strDitta)
			' OpenRecordset is given the DataSet and a table name for each query; PRINCPAG is
			' loaded after PRFATT.
			OpenRecordset(sSql, DBTIPO.DBAZI, "PRINCPAG", ds)
			
			Apri_Carica_Professionisti = True
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, sSql, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Loads the RITENUT rows for the registration and the PAGCOMP rows for the same date and
	''' number.
	''' </summary>
	Public Overridable Function Apri_Carica_Ritenute(ByRef ds As DataSet, ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer) As Boolean
		Dim sSql As String = ""
		Try
			' The shared base query from RitenutQueryLoadRitenut must end where a WHERE clause can
			' follow, because the filter is appended directly after it. The company filter is
			' qualified as ritenut.codditt.
			sSql = RitenutQueryLoadRitenut() & " WHERE rt_datreg = " & CDataSQL(strDatreg) & " AND rt_numreg = " & lNumreg & " AND ritenut.codditt = " & CStrSQL(strDitta)
			OpenRecordset(sSql, DBTIPO.DBAZI, "RITENUT", ds)
			
			sSql = "SELECT codditt, rtp_progr, rtp_numrata, rtp_imppag, rtp_datpag, rtp_impritenut, rtp_prritendit, rtp_prritenper, rtp_datscad, rtp_prdatscad, rtp_flcont, rtp_datreg, rtp_numreg, rtp_rigareg, rtp_7tipo, rtp_7prost, rtp_7procb, rtp_7seqfil, rtp_7annoc, rtp_7indep, rtp_7annop, rtp_7verra, rtp_7cdcau, rtp_7cdtri, rtp_7alicom, rtp_7totfat, rtp_iva, rtp_nonsogg, rtp_nonsoggiva, rtp_compens, rtp_altriprev, rtp_7noncon, rtp_7quopro, rtp_7ritsos, rtp_7impenp, rtp_7altsom, rtp_7regtra, rtp_7regsos, rtp_7impopr, rtp_7ritpre, rtp_7imppre, rtp_7alipre, rtp_7codage, rtp_7impage, rtp_7cdstra, rtp_7contra, rtp_7cdstpr, rtp_7contpr, rtp_tipomov, rtp_perrite, rtp_percomp, rtp_prperritedit, rtp_prperriteper, rtp_prpercomp, rtp_conto FROM pagcomp" & " WHERE rtp_datreg = " & CDataSQL(strDatreg) & " AND rtp_numreg = " & lNumreg & " AND codditt = " & CStrSQL(strDitta)
			OpenRecordset(sSql, DBTIPO.DBAZI, "PAGCOMP", ds)
			Apri_Carica_Ritenute = True
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, sSql, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Loads MOVCESP rows linked to the registration through me_datregpn and me_numregpn.
	''' </summary>
	Public Overridable Function Apri_Carica_Cespiti(ByRef ds As DataSet, ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer) As Boolean
		Dim sSql As String = ""
		Try
			' The INNER JOIN on anacesp drops movements whose asset is missing from the register.
			' The LEFT JOINs only add descriptions, falling back to a single space. Rows with
			' me_rigaregpn = 0 are excluded.
			sSql = "SELECT movcesp.*, " & " isnull(tb_descamc, ' ') as xx_codcamc, isnull(an_descr1, ' ') as xx_conto, ae_descr1 as xx_codcesp " & " FROM ((movcesp INNER JOIN anacesp ON movcesp.codditt = anacesp.codditt AND movcesp.me_codcesp = anacesp.ae_codcesp) " & " LEFT JOIN tabcamc ON movcesp.me_codcamc = tabcamc.tb_codcamc) " & " LEFT JOIN anagra ON movcesp.codditt = anagra.codditt AND movcesp.me_conto = anagra.an_conto" & " WHERE movcesp.codditt = " & CStrSQL(strDitta) & " AND me_datregpn = " & CDataSQL(strDatreg) & " AND me_numregpn = " & lNumreg & " AND me_rigaregpn <> 0 "
			OpenRecordset(sSql, DBTIPO.DBAZI, "MOVCESP", ds)
			Apri_Carica_Cespiti = True
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, sSql, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Loads MOVUSAT rows whose mu_datregr/mu_numregr point at the registration. The INNER JOIN on
	''' tabusat keeps only rows whose code exists for the same company, and the company filter is
	''' applied on tabusat.
	''' </summary>
	Public Overridable Function Apri_Carica_BeniUsati(ByRef ds As DataSet, ByVal strDitta As String, ByVal strDatreg As String, ByVal lNumreg As Integer) As Boolean
		Dim sSql As String = ""
		Try
			sSql = "SELECT movusat.*, tb_desusat as xx_codusat, tb_ceduto as xx_ceduto" & " FROM movusat INNER JOIN tabusat ON movusat.codditt = tabusat.codditt AND movusat.mu_codusat = tabusat.tb_codusat" & " WHERE tabusat.codditt = " & CStrSQL(strDitta) & " AND mu_datregr = " & CDataSQL(strDatreg) & " AND mu_numregr = " & lNumreg
			OpenRecordset(sSql, DBTIPO.DBAZI, "MOVUSAT", ds)
			Apri_Carica_BeniUsati = True
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, sSql, oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Absolving wrapping function for calls in dll.
	''' </summary>
	Public Overridable Function Salva(ByVal strDitta As String, ByRef ds As DataSet, ByVal strState As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal nIvaDiff As Integer, ByVal bRegistrazIva As Boolean, ByVal strPnint As String, ByVal lConto As Integer, ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Integer, ByVal lModuliAbilitatiDitta As Integer, ByRef dttTprin As DataTable, ByVal bProfessionista As Boolean, ByVal bRitenute As Boolean, ByVal bCespiti As Boolean, ByVal strMargine As String, ByVal bNoGiroContiSospesi As Boolean, ByVal bGiroAutom As Boolean, ByVal lCurContiva2 As Integer, ByVal strSegnoContiva2 As String, ByVal strTregiva2 As String, ByVal nRegiva2 As Integer, ByVal lNumpro2 As Integer, ByVal strAlfpro2 As String, ByVal strObbnpro As String, ByVal bForzaProt1 As Boolean, ByVal bForzaProt2 As Boolean, ByVal dTiporelProtNum As Integer, ByVal dTiporelProtNum2 As Integer, ByVal strTregiva1 As String, ByVal nRegiva1 As Integer, ByVal strAlfpro1 As String, ByVal lNumpro1 As Integer, ByVal strObbndoc As String, ByVal bConfnumdoc As Boolean, ByVal strAlfdoc As String, ByVal lNumdoc As Integer, ByVal strDescauc As String, ByVal nCodCcos As Integer, ByRef strError As String) As Boolean
		' Any failure is rethrown as an NTSException with an empty SQL text.
		Try
			' Passes False for both bCa2 and bGestPrincomp plus a trailing 0. With that extra
			' argument the call resolves to a longer overload, not to the 44-parameter one below,
			' so it does not go through that overload's custom-function check.
			Return Salva(strDitta, ds, strState, strDatreg, lNumreg, nIvaDiff, bRegistrazIva, strPnint, lConto, nAnnpar, strAlfpar, lNumpar, lModuliAbilitatiDitta, dttTprin, bProfessionista, bRitenute, bCespiti, strMargine, bNoGiroContiSospesi, bGiroAutom, lCurContiva2, strSegnoContiva2, strTregiva2, nRegiva2, lNumpro2, strAlfpro2, strObbnpro, bForzaProt1, bForzaProt2, dTiporelProtNum, dTiporelProtNum2, strTregiva1, nRegiva1, strAlfpro1, lNumpro1, strObbndoc, bConfnumdoc, strAlfdoc, lNumdoc, strDescauc, nCodCcos, strError, False, False, 0)
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
		End Try
	End Function
	
	''' <summary>
	''' Adds the bCa2 and bGestPrincomp flags to the shorter Salva. It either hands the call to a
	''' custom implementation or forwards every argument, plus a trailing 0, to the longer overload.
	''' </summary>
	Public Overridable Function Salva(ByVal strDitta As String, ByRef ds As DataSet, ByVal strState As String, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal nIvaDiff As Integer, ByVal bRegistrazIva As Boolean, ByVal strPnint As String, ByVal lConto As Integer, ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Integer, ByVal lModuliAbilitatiDitta As Integer, ByRef dttTprin As DataTable, ByVal bProfessionista As Boolean, ByVal bRitenute As Boolean, ByVal bCespiti As Boolean, ByVal strMargine As String, ByVal bNoGiroContiSospesi As Boolean, ByVal bGiroAutom As Boolean, ByVal lCurContiva2 As Integer, ByVal strSegnoContiva2 As String, ByVal strTregiva2 As String, ByVal nRegiva2 As Integer, ByVal lNumpro2 As Integer, ByVal strAlfpro2 As String, ByVal strObbnpro As String, ByVal bForzaProt1 As Boolean, ByVal bForzaProt2 As Boolean, ByVal dTiporelProtNum As Integer, ByVal dTiporelProtNum2 As Integer, ByVal strTregiva1 As String, ByVal nRegiva1 As Integer, ByVal strAlfpro1 As String, ByVal lNumpro1 As Integer, ByVal strObbndoc As String, ByVal bConfnumdoc As Boolean, ByVal strAlfdoc As String, ByVal lNumdoc As Integer, ByVal strDescauc As String, ByVal nCodCcos As Integer, ByRef strError As String, ByVal bCa2 As Boolean, ByVal bGestPrincomp As Boolean) As Boolean
		Try
			Dim oCustomClass As Boolean = False
			Dim oLateBindingObject As Object = Nothing
			' The order of the elements fixes the indexes read back below. ds is at 1, dttTprin at
			' 13 and strError at 41, which are the ByRef parameters the caller expects to see
			' updated.
			Dim aArgs As ArrayList = New ArrayList( New Object() {strDitta, ds, strState, strDatreg, lNumreg, nIvaDiff, bRegistrazIva, strPnint, lConto, nAnnpar, strAlfpar, lNumpar, lModuliAbilitatiDitta, dttTprin, bProfessionista, bRitenute, bCespiti, strMargine, bNoGiroContiSospesi, bGiroAutom, lCurContiva2, strSegnoContiva2, strTregiva2, nRegiva2, lNumpro2, strAlfpro2, strObbnpro, bForzaProt1, bForzaProt2, dTiporelProtNum, dTiporelProtNum2, strTregiva1, nRegiva1, strAlfpro1, lNumpro1, strObbndoc, bConfnumdoc, strAlfdoc, lNumdoc, strDescauc, nCodCcos, strError, bCa2, bGestPrincomp} )
			oCustomClass = CustomClass 'variabile solo per debuggare
			' When a custom implementation handles the save, its results replace the ByRef
			' arguments and the standard save is skipped.
			If CheckInvokeCustomFunction(oCustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, aArgs, oLateBindingObject) Then
				ds = CType(aArgs(1), DataSet)
				dttTprin = CType(aArgs(13), DataTable)
				' NTSCStr is used to convert the error text read back from the argument list.
				strError = NTSCStr(aArgs(41))
				Salva = CType(oLateBindingObject, Boolean)
				Exit Function
			End If
			
			' The standard path forwards every argument unchanged, appending 0 as the final
			' argument, and returns that overload's result.
			Salva = Salva(strDitta, ds, strState, strDatreg, lNumreg, nIvaDiff, bRegistrazIva, strPnint, lConto, nAnnpar, strAlfpar, lNumpar, lModuliAbilitatiDitta, dttTprin, bProfessionista, bRitenute, bCespiti, strMargine, bNoGiroContiSospesi, bGiroAutom, lCurContiva2, strSegnoContiva2, strTregiva2, nRegiva2, lNumpro2, strAlfpro2, strObbnpro, bForzaProt1, bForzaProt2, dTiporelProtNum, dTiporelProtNum2, strTregiva1, nRegiva1, strAlfpro1, lNumpro1, strObbndoc, bConfnumdoc, strAlfdoc, lNumdoc, strDescauc, nCodCcos, strError, bCa2, bGestPrincomp, 0)
			
		Catch ex As Exception
			' As in the shorter overload, no SQL text is available here, so GestError receives an
			' empty string.
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
		End Try
	End Function
End Class
