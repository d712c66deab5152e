' Extracts the credit and debit notes (quadro NR) from the VAT movements and writes them as rows
' of the SPRIGHE table in the caller's DataSet. It adds filter conditions to the caller's query
' and runs it. Each result row either starts a new SPRIGHE row, numbered by incrementing the
' caller's lProgr, or is added into the previous one. VAT number checks, an optional lookup via
' RitornaDatiDaANASTO and a comparison with the company's own VAT number and fiscal code fill the
' identity flags. It returns True on success; any error is rethrown as NTSException with the query
' text attached.
Option Strict Off
Option Explicit On

Imports System.Data.Common



Partial Public Class CLDEFSPES
	Inherits CLD__BASE
	'*******************************************************************************
	'
	' XX = NR - NOTE DI RETTIFICA
	'*******************************************************************************
	'dichiarazione variabili
	
	Public Overridable Function EstraiDatiNR(ByVal strDitta As String, ByVal lIdelab As Integer, ByVal strQueryEstrazione As String, ByVal bConsentiPIeCFNulli As Boolean, ByVal bModuloANG As Boolean, ByVal bAggiornaDaANASTO As Boolean, ByVal nUsa As Integer, ByVal strPartitaIvaAzienda As String, ByVal strCodiceFiscaleAzienda As String, ByRef lProgr As Integer, ByRef ds As DataSet) As Boolean
		Dim dtrDati, dtrAnag As DataTable
		Dim strQuery As String = ""
		dtrDati = New DataTable
		dtrAnag = New DataTable
		
		Dim strCond As String = ""
		Dim i As Integer
		Try
			Dim strTipoDoc As String
			
			' Only note document types '2' and '3' pass this filter, so the mapping below can only
			' produce "N" or "D".
			strCond = " AND an_tpsogiva IN ('N', 'L') AND (tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S') AND (an_codnscol IS NULL OR an_codnscol <> 'EORI') AND mi_tregiva = 'A' AND tabcauc.tb_tdociva IN ('2', '3')"
			' nUsa selects an extra exclusion on the VAT code; any other value adds nothing.
			Select Case nUsa
				Case 0
					strCond += " AND tabciva.tb_tipiva NOT IN (4, 8)"
				Case 1
					strCond += " AND (tabciva.tb_estrdat2 IS NULL OR tabciva.tb_estrdat2 <> '6')"
			End Select
			
			' The first two characters of the database release decide whether the query has one
			' branch or a UNION of two.
			If NTSCInt(Left(CType(oApp.Db, CLA__DBAS).Release.ToString, 2)) < 21 Then
				strQuery = strQueryEstrazione & strCond
			Else
				' The conditions go at the end of both branches: "A UNION B" becomes "A" & strCond
				' & " UNION B" & strCond. The 7 skips the " UNION " text itself.
				strQuery = Mid(strQueryEstrazione, 1, InStr(1, strQueryEstrazione, " UNION ") - 1) & strCond & " UNION " & Mid(strQueryEstrazione, InStr(1, strQueryEstrazione, " UNION ") + 7) & strCond
			End If
			strQuery += strOrderBy
			
			dtrDati = OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI, Nothing)
			
			For i = 0 To dtrDati.Rows.Count - 1
				If i > 0 Then
					'raggruppo i registri con un'unica bolla
					If NTSCDate(dtrDati.Rows(i - 1)!mi_datreg) = NTSCDate(dtrDati.Rows(i)!mi_datreg) And NTSCInt(dtrDati.Rows(i - 1)!mi_numreg) = NTSCInt(dtrDati.Rows(i)!mi_numreg) And NTSCStr(dtrDati.Rows(i - 1)!xx_ftfig) = NTSCStr(dtrDati.Rows(i)!xx_ftfig) Then
						With ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)
							!sp_imponibatt = NTSCDec(!sp_imponibatt) + NTSCDec(dtrDati.Rows(i)!mi_imponib)
							!sp_impostaatt = NTSCDec(!sp_impostaatt) + NTSCDec(dtrDati.Rows(i)!mi_importo)
							' Skips creating a row but still reaches AcceptChanges.
							GoTo noWrit
						End With
					End If
				End If
				
				lProgr += 1
				ds.Tables("SPRIGHE").Rows.Add()
				With ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)
					!codditt = strDitta
					!sp_progr = lProgr
					!sp_idelab = lIdelab
					!sp_quadro = "NR"
					!sp_tipmov = NTSCStr(dtrDati.Rows(i)!mi_tregiva)
					strTipoDoc = NTSCStr(dtrDati.Rows(i)!tb_tdociva)
					If strTipoDoc = "1" Then
						!sp_tipdoc = "F"
					ElseIf strTipoDoc = "2" Then
						!sp_tipdoc = "N"
					ElseIf strTipoDoc = "3" Then
						!sp_tipdoc = "D"
					ElseIf strTipoDoc = "4" Then
						!sp_tipdoc = "C"
					End If
					
					!sp_idenCF = NTSCStr(dtrDati.Rows(i)!an_conto)
					
					!sp_tipoconto = NTSCStr(dtrDati.Rows(i)!an_tipo)
					!sp_conto = NTSCInt(dtrDati.Rows(i)!an_conto)
					!sp_picfok = "S"
					' A blank or "0" VAT number leaves sp_pariva unset and sp_picfok at "S".
					If NTSCStr(dtrDati.Rows(i)!an_pariva).Trim <> "" And NTSCStr(dtrDati.Rows(i)!an_pariva).Trim <> "0" Then
						!sp_pariva = NTSCStr(dtrDati.Rows(i)!an_pariva)
						If Not oApp.CheckCfpi(2, NTSCStr(dtrDati.Rows(i)!an_pariva)) Then
							!sp_picfok = "N"
						Else
							!sp_picfok = "S"
						End If
					End If
					
					If bModuloANG And bAggiornaDaANASTO Then
						' When found, the ANASTO VAT number replaces the one from the account and
						' is checked again.
						If RitornaDatiDaANASTO(strDitta, NTSCInt(dtrDati.Rows(i)!an_codanag), NTSCStr(dtrDati.Rows(i)!mi_datreg), dtrAnag) Then
							!sp_pariva = NTSCStr(dtrAnag.Rows(0)!as_pariva)
							If Not oApp.CheckCfpi(2, NTSCStr(dtrAnag.Rows(0)!as_pariva)) Then
								!sp_picfok = "N"
							Else
								!sp_picfok = "S"
							End If
						End If
						
						' Emptied after each row so the next lookup starts from an empty table.
						dtrAnag.Clear()
						dtrAnag.Dispose()
					End If
					
					!sp_statestnasc = 0
					!sp_statest = 0
					
					If Not (NTSCStr(dtrDati.Rows(i)!mi_datdoc).Trim = "") Then !sp_datdoc = NTSCStr(dtrDati.Rows(i)!mi_datdoc)
					
					!sp_datreg = NTSCStr(dtrDati.Rows(i)!mi_datreg3)
					
					' A non-blank tb_tipreg2 takes the number from the mi_alfpar/mi_numpar fields
					' instead of the document fields, and also sets sp_revcharge to "S".
					If Not (NTSCStr(dtrDati.Rows(i)!tb_tipreg2) = " ") Then
						!sp_alfdoc = NTSCStr(dtrDati.Rows(i)!mi_alfpar)
						!sp_numdoc = NTSCInt(dtrDati.Rows(i)!mi_numpar)
					Else
						!sp_alfdoc = NTSCStr(dtrDati.Rows(i)!mi_alfdoc)
						!sp_numdoc = NTSCInt(dtrDati.Rows(i)!mi_numdoc)
					End If
					
					' The flags "M" and "S" are stored as blank; any other value is copied as it
					' is.
					Select Case NTSCStr(dtrDati.Rows(i)!mi_flcee)
						Case "M", "S"
							!sp_nolleas = " "
						Case Else
							!sp_nolleas = NTSCStr(dtrDati.Rows(i)!mi_flcee)
					End Select
					
					!sp_ivanonesp = "N"
					
					!sp_revcharge = NTSCStr(IIf(NTSCStr(dtrDati.Rows(i)!tb_tipreg2) <> " ", "S", "N"))
					!sp_autfatt = "N"
					' And binds before Or: the row is marked as self-billing when the VAT number
					' equals the company's non-blank VAT number, or the fiscal code equals the
					' company's non-blank fiscal code.
					If NTSCStr(!sp_pariva) = strPartitaIvaAzienda And strPartitaIvaAzienda.Trim <> "" Or NTSCStr(dtrDati.Rows(i)!an_codfis) = strCodiceFiscaleAzienda And strCodiceFiscaleAzienda.Trim <> "" Then
						!sp_autfatt = "S"
					End If
					!sp_imponibatt = NTSCDec(dtrDati.Rows(i)!mi_imponib)
					!sp_impostaatt = NTSCDec(dtrDati.Rows(i)!mi_importo)
					!sp_ivanonespatt = 0
					!sp_impserv = 0
					!sp_imponibvaratt = 0
					!sp_impvaratt = 0
					!sp_imponibpass = 0
					!sp_impostapass = 0
					!sp_ivanonesppass = 0
					!sp_imponibvarpass = 0
					!sp_impvarpass = 0
					!sp_tipopbl = " "
					!sp_datregpn = NTSCStr(dtrDati.Rows(i)!mi_datreg)
					!sp_numregpn = NTSCInt(dtrDati.Rows(i)!mi_numreg)
					!sp_insmanuale = "N"
					!sp_opattiveman = 0
					!sp_oppassiveman = 0
					!sp_riepilogativo = "N"
					!xx_darave = NTSCStr(dtrDati.Rows(i)!mi_darave)
					' Same release test as the query build, so xx_ftfig is copied only for
					' releases from 21 on.
					If NTSCInt(Left(CType(oApp.Db, CLA__DBAS).Release.ToString, 2)) >= 21 Then
						!sp_ftfg = NTSCStr(dtrDati.Rows(i)!xx_ftfig)
					End If
				End With
noWrit:
				' Commits the whole table on every pass, merged rows included.
				ds.Tables("SPRIGHE").AcceptChanges()
			Next
			
			Return True
			
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, "EstraiDatiNR" & vbCrLf & strQuery, oApp.InfoError, "", False))
		Finally
			dtrDati.Clear()
			dtrDati.Dispose()
			dtrAnag.Clear()
			dtrAnag.Dispose()
		End Try
		
	End Function
End Class
