' Builds the rows of the "BL" section of an extraction run and appends them to the SPRIGHE table
' of a caller-supplied DataSet, then prunes small "C" rows. EstraiDatiBL_2 first lets a custom
' override take over entirely. Otherwise it extends the caller's base query with a filter chosen
' by nUsa and the database release, reads the result from the company database, and maps each
' record into one SPRIGHE row. The progressive counter lProgr and the DataSet are shared with the
' caller by reference, so successive extraction calls keep numbering rows where the previous call
' stopped.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

Partial Public Class CLDEFSPES
    Inherits CLD__BASE
	
	''' <summary>
	''' Returns True when the rows were produced, or whatever the custom override returns. It throws
	''' an NTSException wrapping any failure. On return lProgr holds the last sequence number used,
	''' and ds.Tables("SPRIGHE") holds the new rows. The query must be ordered so that records with
	''' the same mi_datreg and mi_numreg are adjacent, because the merge step below compares each
	''' record only with the one before it.
	''' </summary>
	Public Overridable Function EstraiDatiBL_2(ByVal strDitta As String, ByVal lIdelab As Integer, ByVal strQueryEstrazione As String, ByVal bConsentiPIeCFNulli As Boolean, ByVal nUsa As Integer, ByVal dSogliaMinima As Decimal, ByRef lProgr As Integer, ByRef ds As DataSet, ByVal bVenditeRSM As Boolean) As Boolean
		
		Dim rowProgr As DataRow
		Dim nLoop As Integer = 0
		Dim strSQL As String = ""
		Dim dtbSpesometro As New DataTable
		Dim dtbSpesometro_A As New DataTable
		Dim strSelect As String = ""
		
		Try
			
			Dim objRetVal As Object = Nothing
			' The order of this list mirrors the parameter order. Positions 6 and 7 are read back
			' below as the by-reference lProgr and ds, so inserting an item earlier would shift
			' them.
			Dim objReturn As New System.Collections.ArrayList(New Object() {strDitta, lIdelab, strQueryEstrazione, _
				bConsentiPIeCFNulli, nUsa, dSogliaMinima, lProgr, ds, bVenditeRSM})
			' When a custom class handles the method, its outputs are copied back into the ByRef
			' arguments and none of the standard extraction runs.
			If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod, objReturn, objRetVal) Then
				lProgr = CLN__STD.NTSCInt(objReturn.Item(6))
				ds = objReturn.Item(7)
				Return CBool(objRetVal)
			End If
			
			' The filter is an OR of four groups, each closed by the nUsa-specific clause appended
			' after it. The parentheses only balance when every Select Case below adds its closing
			' text, so edit the groups and their tails together.
			strSelect = " AND tb_tdociva IN ('1', '4') " & _
						" AND ((mi_tregiva = 'V' AND tb_tipreg2 = ' ') OR (mi_tregiva = 'C')) " & _
						" AND ((" & _
						"((((an_tpsogiva = 'E' OR (an_tpsogiva = 'I' AND tabstat.tb_siglacee = 'HR' AND mi_datreg3 < " + CLN__STD.CDataSQL(CLN__STD.IntSetDate("01/07/2013")) + ")) AND mi_flcee = 'S' AND (tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S') AND (an_codnscol IS NULL OR an_codnscol <> 'EORI'))"
			' nUsa chooses the column used for VAT classification. With 0 the numeric tb_tipiva is
			' tested, and with 1 the text column tb_estrdat2 is tested, where NULL is accepted.
			Select Case nUsa
				Case 0
					strSelect = strSelect & " AND tb_tipiva IN (2, 3))"
				Case 1
					strSelect = strSelect & " AND (tb_estrdat2 IS NULL OR tb_estrdat2 IN ('2', '3')))"
			End Select
			strSelect = strSelect & _
						" OR (an_tpsogiva IN ('E', 'I', 'R') AND an_codnscol = 'PRBL'))"
			Select Case nUsa
				Case 0
					strSelect = strSelect & " AND tb_tipiva NOT IN (4, 8))"
				Case 1
					strSelect = strSelect & " AND (tb_estrdat2 IS NULL OR tb_estrdat2 <> '6'))"
			End Select
			strSelect = strSelect & _
						" OR (mi_flcee IN ('M', 'S') AND (((an_tpsogiva = 'E' OR (an_tpsogiva = 'I' AND tabstat.tb_siglacee = 'HR' AND mi_datreg3 < " + CLN__STD.CDataSQL(CLN__STD.IntSetDate("01/07/2013")) + ")) AND (tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S') AND (an_codnscol IS NULL OR an_codnscol <> 'EORI'))"
			Select Case nUsa
				Case 0
					strSelect = strSelect & " AND tb_tipiva = 1))"
				Case 1
					strSelect = strSelect & " AND (tb_estrdat2 IS NULL OR tb_estrdat2 IN ('1', '4'))))"
			End Select
			strSelect = strSelect & _
						" OR (an_tpsogiva = 'R' AND (an_codnscol IS NULL OR (an_codnscol <> 'EORI' AND an_codnscol <> 'PRBL')) AND mi_datreg3 >= " + CLN__STD.CDataSQL(CLN__STD.IntSetDate("24/02/2014"))
			' Unless bVenditeRSM is set, the last group excludes records whose mi_flcee is 'M'.
			If Not bVenditeRSM Then
				strSelect = strSelect & " AND mi_flcee <> 'M'"
			End If
			Select Case nUsa
				Case 0
					strSelect = strSelect & " AND tb_tipiva NOT IN (4, 8)))"
				Case 1
					strSelect = strSelect & " AND (tb_estrdat2 IS NULL OR tb_estrdat2 <> '6')))"
			End Select
			
			' The release check reads the first two characters of the database release as a
			' number. Below 21, the filter is appended to the whole query.
			If CLN__STD.NTSCInt(Left(oApp.Db.Release.ToString, 2)) < 21 Then
				strSQL = strQueryEstrazione & strSelect
			Else
				' From release 21 the base query is split at its first " UNION ", and the same
				' filter is attached to each half. For "SELECT a UNION SELECT b", InStr gives the
				' position p of the space before UNION. Mid(...,1,p-1) is the first half, and
				' Mid(...,p+7) skips the seven characters of " UNION ". The second half tests
				' mi_datreg where the first half tests mi_datreg3.
				strSQL = Mid(strQueryEstrazione, 1, InStr(1, strQueryEstrazione, " UNION ") - 1) & strSelect & " UNION " & Mid(strQueryEstrazione, InStr(1, strQueryEstrazione, " UNION ") + 7) _
						 & " AND tb_tdociva IN ('1', '4') " & _
						 " AND ((mi_tregiva = 'V' AND tb_tipreg2 = ' ') OR (mi_tregiva = 'C')) " & _
						 " AND (" & _
						 "(((((an_tpsogiva = 'E' OR (an_tpsogiva = 'I' AND tabstat.tb_siglacee = 'HR' AND mi_datreg < " + CLN__STD.CDataSQL(CLN__STD.IntSetDate("01/07/2013")) + ")) AND mi_flcee = 'S' AND (tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S') AND (an_codnscol IS NULL OR an_codnscol <> 'EORI'))"
				Select Case nUsa
					Case 0
						strSQL = strSQL & " AND tb_tipiva IN (2, 3))"
					Case 1
						strSQL = strSQL & " AND (tb_estrdat2 IS NULL OR tb_estrdat2 IN ('2', '3')))"
				End Select
				strSQL = strSQL & _
						 " OR (an_tpsogiva IN ('E', 'I', 'R') AND an_codnscol = 'PRBL'))"
				Select Case nUsa
					Case 0
						strSQL = strSQL & " AND tb_tipiva NOT IN (4, 8))"
					Case 1
						strSQL = strSQL & " AND (tb_estrdat2 IS NULL OR tb_estrdat2 <> '6'))"
				End Select
				strSQL = strSQL & _
						 " OR (mi_flcee IN ('M', 'S') AND (((an_tpsogiva = 'E' OR (an_tpsogiva = 'I' AND tabstat.tb_siglacee = 'HR' AND mi_datreg < " + CLN__STD.CDataSQL(CLN__STD.IntSetDate("01/07/2013")) + ")) AND (tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S') AND (an_codnscol IS NULL OR an_codnscol <> 'EORI'))"
				Select Case nUsa
					Case 0
						strSQL = strSQL & " AND tb_tipiva = 1))"
					Case 1
						strSQL = strSQL & " AND (tb_estrdat2 IS NULL OR tb_estrdat2 IN ('1', '4'))))"
				End Select
				strSQL = strSQL & _
						 " OR (an_tpsogiva = 'R' AND (an_codnscol IS NULL OR (an_codnscol <> 'EORI' AND an_codnscol <> 'PRBL')) AND mi_datreg >= " + CLN__STD.CDataSQL(CLN__STD.IntSetDate("24/02/2014"))
				If Not bVenditeRSM Then
					strSQL = strSQL & " AND mi_flcee <> 'M'"
				End If
				Select Case nUsa
					Case 0
						strSQL = strSQL & " AND tb_tipiva NOT IN (4, 8)))"
					Case 1
						strSQL = strSQL & " AND (tb_estrdat2 IS NULL OR tb_estrdat2 <> '6')))"
				End Select
			End If
			
			' strOrderBy is the class-level ordering clause that the merge step in the loop
			' depends on.
			strSQL = strSQL & strOrderBy
			
			dtbSpesometro = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
			
			For nLoop = 0 To dtbSpesometro.Rows.Count - 1
				' The first record has no predecessor, so it always produces a row.
				If nLoop > 0 Then
					' A "C" row with the same date and number as the previous row gets no row of
					' its own. Its imponib plus importo is added to
					' sp_imponibatt of the last row written.
					If CLN__STD.NTSCDate(dtbSpesometro.Rows(nLoop - 1).Item("mi_datreg")) = CLN__STD.NTSCDate(dtbSpesometro.Rows(nLoop).Item("mi_datreg")) And CLN__STD.NTSCInt(dtbSpesometro.Rows(nLoop - 1).Item("mi_numreg")) = CLN__STD.NTSCInt(dtbSpesometro.Rows(nLoop).Item("mi_numreg")) And CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("mi_tregiva")) = "C" Then
						' The target is the last SPRIGHE row, which is the row written for the
						' previous record. A run of several matching "C" records therefore keeps
						' adding to one row. For example, a previous row at 100 plus a record with
						' imponib 50 and importo 11 gives 161.
						With ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)
							.Item("sp_imponibatt") = CLN__STD.NTSCDec(.Item("sp_imponibatt")) + CLN__STD.NTSCDec(dtbSpesometro.Rows(nLoop).Item("mi_imponib")) + CLN__STD.NTSCDec(dtbSpesometro.Rows(nLoop).Item("mi_importo"))
						End With
						' The jump skips both the increment of lProgr and the row creation, so
						' merged records do not consume a sequence number.
						GoTo ProssimaRiga
					End If
				End If
				lProgr = lProgr + 1
				
				ds.Tables("SPRIGHE").Rows.Add()
				With ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)
					.Item("codditt") = strDitta
					.Item("sp_progr") = lProgr
					.Item("sp_idelab") = lIdelab
					.Item("sp_quadro") = "BL"
					.Item("sp_tipmov") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("mi_tregiva"))
					' The document type is mapped from tb_tdociva: 1 to F, 2 to N, 3 to D and 4 to
					' C. Any other value leaves sp_tipdoc unset.
					Select Case CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("tb_tdociva"))
						Case "1"
							.Item("sp_tipdoc") = "F"
						Case "2"
							.Item("sp_tipdoc") = "N"
						Case "3"
							.Item("sp_tipdoc") = "D"
						Case "4"
							.Item("sp_tipdoc") = "C"
					End Select
					' sp_picfok starts at "S" and is changed only on the fiscal-code branch below.
					.Item("sp_picfok") = "S"
					
					' The identifier is taken from the first usable source, in this order: the VAT
					' number (not blank and not "0"), the fiscal code, the foreign VAT number (not
					' blank and not "0"), and then the foreign fiscal code. When all are empty,
					' the description is used only if bConsentiPIeCFNulli is set, and otherwise
					' sp_idenCF stays unset.
					If CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_pariva")).Trim <> "" And CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_pariva")).Trim <> "0" Then
						.Item("sp_idenCF") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_pariva"))
					ElseIf CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_codfis")).Trim <> "" Then
						.Item("sp_idenCF") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_codfis"))
						' Only subjects of type "N" that are identified by fiscal code are
						' validated with oApp.CheckCfpi in mode 3. A failed check flags the row
						' with "N" but still keeps it.
						If CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_tpsogiva")) = "N" Then
							If Not oApp.CheckCfpi(3, CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_codfis"))) Then
								.Item("sp_picfok") = "N"
							Else
								.Item("sp_picfok") = "S"
							End If
						End If
					ElseIf CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_estpariva")).Trim <> "" And CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_estpariva")).Trim <> "0" Then
						.Item("sp_idenCF") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_estpariva"))
					ElseIf CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_codfisest")).Trim <> "" Then
						.Item("sp_idenCF") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_codfisest"))
					ElseIf bConsentiPIeCFNulli Then
						.Item("sp_idenCF") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_descr1")).Trim
					End If
					
					.Item("sp_tipoconto") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_tipo"))
					.Item("sp_conto") = CLN__STD.NTSCInt(dtbSpesometro.Rows(nLoop).Item("an_conto"))
					.Item("xx_descr1") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_descr1"))
					
					If CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_pariva")).Trim <> "" Then
						.Item("sp_pariva") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_pariva"))
					End If
					.Item("sp_codfis") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_codfis"))
					
					' Both state codes default to 0 and are overwritten only when tb_cod770 is
					' non-empty, for birth state with "F" and for seat state with "G".
					.Item("sp_statestnasc") = 0
					.Item("sp_statest") = 0
					' "F" fills the person fields and "G" fills the company fields. Any other
					' an_persfg value leaves both sets of fields unset.
					Select Case CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_persfg"))
						Case "F"
							.Item("sp_cognome") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_cognome"))
							.Item("sp_nome") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_nome"))
							If CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_datnasc")).Trim <> "" Then .Item("sp_datanasc") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_datnasc"))
							.Item("sp_comuest") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_citnasc"))
							.Item("sp_provest") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_pronasc"))
							If CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("tb_cod770")) <> "" Then .Item("sp_statestnasc") = CLN__STD.NTSCInt(dtbSpesometro.Rows(nLoop).Item("tb_cod770"))
						Case "G"
							.Item("sp_ragsoc") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_descr1"))
							.Item("sp_cittest") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_citta"))
							If CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("tb_cod770")) <> "" Then .Item("sp_statest") = CLN__STD.NTSCInt(dtbSpesometro.Rows(nLoop).Item("tb_cod770"))
							
							' Before release 21 the address is cut to its first 50 characters.
							' From release 21 it is copied in full.
							If CLN__STD.NTSCInt(Left(oApp.Db.Release.ToString, 2)) < 21 Then
								.Item("sp_indirest") = IIf(CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_indir")).Length > 50, Left(CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_indir")), 50), CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_indir"))).ToString
							Else
								.Item("sp_indirest") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("an_indir"))
							End If
					End Select
					If CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("mi_datdoc")).Trim <> "" Then .Item("sp_datdoc") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("mi_datdoc"))
					.Item("sp_datreg") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("mi_datreg3"))
					' When tb_tipreg2 is not a single blank, the document number and letter come
					' from the mi_numpar and mi_alfpar columns instead of mi_numdoc and mi_alfdoc.
					If CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("tb_tipreg2")) <> " " Then
						.Item("sp_alfdoc") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("mi_alfpar"))
						.Item("sp_numdoc") = CLN__STD.NTSCInt(dtbSpesometro.Rows(nLoop).Item("mi_numpar"))
					Else
						.Item("sp_alfdoc") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("mi_alfdoc"))
						.Item("sp_numdoc") = CLN__STD.NTSCInt(dtbSpesometro.Rows(nLoop).Item("mi_numdoc"))
					End If
					
					' A flag value of "M" or "S" is stored as a blank. Any other mi_flcee value is
					' copied into sp_nolleas as it is.
					Select Case CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("mi_flcee"))
						Case "M", "S"
							.Item("sp_nolleas") = " "
						Case Else
							.Item("sp_nolleas") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("mi_flcee"))
					End Select
					
					.Item("sp_ivanonesp") = "N"
					.Item("sp_revcharge") = "N"
					.Item("sp_autfatt") = "N"
					' All amount columns are zeroed first, so a record that matches none of the
					' three cases below still has numeric totals for the threshold test.
					.Item("sp_imponibatt") = 0
					.Item("sp_impostaatt") = 0
					.Item("sp_ivanonespatt") = 0
					.Item("sp_impserv") = 0
					.Item("sp_imponibvaratt") = 0
					.Item("sp_impvaratt") = 0
					.Item("sp_imponibpass") = 0
					.Item("sp_impostapass") = 0
					.Item("sp_ivanonesppass") = 0
					.Item("sp_imponibvarpass") = 0
					.Item("sp_impvarpass") = 0
					' The three cases fill amounts by register type. For "C" with type 4, imponib
					' plus importo goes into sp_imponibatt. For "V" with blank tb_tipreg2 and
					' types 1 to 3, the amounts are split into sp_imponibatt and sp_impostaatt.
					' For "A" with types 1 to 3, they are split into the passive pair.
					If (CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("mi_tregiva")) = "C" And CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("tb_tdociva")) = "4") Then
						If nUsa = 0 Then
							If CLN__STD.NTSCInt(dtbSpesometro.Rows(nLoop).Item("tb_tipiva")) <> 4 And CLN__STD.NTSCInt(dtbSpesometro.Rows(nLoop).Item("tb_tipiva")) <> 8 Then
								.Item("sp_imponibatt") = CLN__STD.NTSCDec(dtbSpesometro.Rows(nLoop).Item("mi_imponib")) + CLN__STD.NTSCDec(dtbSpesometro.Rows(nLoop).Item("mi_importo"))
							End If
						Else
							' Because a blank value is also different from "6", amounts are filled
							' here unless tb_estrdat2 is exactly "6".
							If CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("tb_estrdat2")).Trim = "" Or CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("tb_estrdat2")) <> "6" Then
								.Item("sp_imponibatt") = CLN__STD.NTSCDec(dtbSpesometro.Rows(nLoop).Item("mi_imponib")) + CLN__STD.NTSCDec(dtbSpesometro.Rows(nLoop).Item("mi_importo"))
							End If
						End If
					End If
					If (CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("mi_tregiva")) = "V" And CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("tb_tipreg2")) = " " And (CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("tb_tdociva")) = "1" Or CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("tb_tdociva")) = "2" Or CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("tb_tdociva")) = "3")) Then
						If nUsa = 0 Then
							If CLN__STD.NTSCInt(dtbSpesometro.Rows(nLoop).Item("tb_tipiva")) <> 4 And CLN__STD.NTSCInt(dtbSpesometro.Rows(nLoop).Item("tb_tipiva")) <> 8 Then
								.Item("sp_imponibatt") = CLN__STD.NTSCDec(dtbSpesometro.Rows(nLoop).Item("mi_imponib"))
								.Item("sp_impostaatt") = CLN__STD.NTSCDec(dtbSpesometro.Rows(nLoop).Item("mi_importo"))
							End If
						Else
							If CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("tb_estrdat2")).Trim = "" Or CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("tb_estrdat2")) <> "6" Then
								.Item("sp_imponibatt") = CLN__STD.NTSCDec(dtbSpesometro.Rows(nLoop).Item("mi_imponib"))
								.Item("sp_impostaatt") = CLN__STD.NTSCDec(dtbSpesometro.Rows(nLoop).Item("mi_importo"))
							End If
						End If
					End If
					If (CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("mi_tregiva")) = "A" And (CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("tb_tdociva")) = "1" Or CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("tb_tdociva")) = "2" Or CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("tb_tdociva")) = "3")) Then
						If nUsa = 0 Then
							If CLN__STD.NTSCInt(dtbSpesometro.Rows(nLoop).Item("tb_tipiva")) <> 4 And CLN__STD.NTSCInt(dtbSpesometro.Rows(nLoop).Item("tb_tipiva")) <> 8 Then
								.Item("sp_imponibpass") = CLN__STD.NTSCDec(dtbSpesometro.Rows(nLoop).Item("mi_imponib"))
								.Item("sp_impostapass") = CLN__STD.NTSCDec(dtbSpesometro.Rows(nLoop).Item("mi_importo"))
							End If
						Else
							If CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("tb_estrdat2")).Trim = "" Or CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("tb_estrdat2")) <> "6" Then
								.Item("sp_imponibpass") = CLN__STD.NTSCDec(dtbSpesometro.Rows(nLoop).Item("mi_imponib"))
								.Item("sp_impostapass") = CLN__STD.NTSCDec(dtbSpesometro.Rows(nLoop).Item("mi_importo"))
							End If
						End If
					End If
					
					.Item("sp_tipopbl") = "B"
					.Item("sp_datregpn") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("mi_datreg"))
					.Item("sp_numregpn") = CLN__STD.NTSCInt(dtbSpesometro.Rows(nLoop).Item("mi_numreg"))
					.Item("sp_insmanuale") = "N"
					.Item("sp_opattiveman") = 0
					.Item("sp_oppassiveman") = 0
					.Item("sp_riepilogativo") = "N"
					
					.Item("xx_darave") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("mi_darave"))
					If CLN__STD.NTSCInt(Left(oApp.Db.Release.ToString, 2)) >= 21 Then .Item("sp_ftfg") = CLN__STD.NTSCStr(dtbSpesometro.Rows(nLoop).Item("xx_ftfig"))
					
				End With
ProssimaRiga:
				' Committing each row leaves it Unchanged. A later Delete then only marks the row,
				' and the final AcceptChanges removes it.
				ds.Tables("SPRIGHE").AcceptChanges()
			Next
			
			' The scan runs over every SPRIGHE row, including rows that were already in the table
			' before this call, but only "BL" rows of type "C" are tested. For example, with
			' dSogliaMinima 3600, a row totalling -1000 has absolute value 1000 and is deleted.
			For nLoop = ds.Tables("SPRIGHE").Rows.Count - 1 To 0 Step -1
				rowProgr = ds.Tables("SPRIGHE").Rows(nLoop)
				If CLN__STD.NTSCStr(rowProgr.Item("sp_quadro")) = "BL" And CLN__STD.NTSCStr(rowProgr.Item("sp_tipmov")) = "C" And Math.Abs(CLN__STD.NTSCDec(rowProgr.Item("sp_imponibatt")) + CLN__STD.NTSCDec(rowProgr.Item("sp_impostaatt"))) < dSogliaMinima Then
					rowProgr.Delete()
				End If
				rowProgr = Nothing
			Next nLoop
			ds.Tables("SPRIGHE").AcceptChanges()
			
			Return True
		Catch ex As Exception
			' The message passed to GestError includes the SQL text built so far, so a failing
			' query can be inspected from the error.
			Throw New NTSException(CLN__STD.GestError(ex, Me, "EstraiDatiBL_2" & vbCrLf & strSQL, oApp.InfoError, "", False))
		Finally
			' The working tables are cleared and disposed on every exit path, including the
			' custom-override return and the error path.
			dtbSpesometro.Clear()
			dtbSpesometro.Dispose()
			
			dtbSpesometro_A.Clear()
			dtbSpesometro_A.Dispose()
		End Try
	End Function
End Class
