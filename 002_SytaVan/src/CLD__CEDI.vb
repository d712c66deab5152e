' Per-company (codditt) maintenance data access built on CLD__BASE. One group of methods clears or
' zeroes a company's data module by module. Another copies table rows, price lists and tabanaz
' settings from an origin company to a destination company, reading either the current database or
' another SQL Server database reached through ImportConnettiSql. Nearly every method builds its
' SQL as text with CStrSQL, CDataSQL and CDblSQL, runs it through Execute or OpenRecordset, and on
' failure rethrows an NTSException that GestError builds from the running SQL. The class declares
' no fields, and results come back as Boolean flags and ByRef DataSet or DataTable parameters.
' Copying by table runs CopiaDati, then GetTabellaOrigine, then CopiaDatiEsegui for each row; on a
' key clash it falls back to GetTabellaDestinazione, ElencoCampiStructDb and an UPDATE, and every
' row ends with SistemaPianoDeiConti.
Imports SytaVan.CLN__STD
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Reflection


''' <summary>
''' Every public member is Overridable, so a derived class can replace a single step.
''' ImportaDaAltroDb also asks CheckInvokeCustomFunction for a replacement before running its own
''' body.
''' </summary>
Public Class CLD__CEDI
	Inherits CLD__BASE

	''' <summary>
	''' Loads company header fields from tabanaz into ds as table TABANAZ, sorted by codditt. With
	''' bMultiditta True every company comes back; otherwise only strCoddittTmp does. An unknown
	''' code gives an empty table, not a False result; True is returned whenever the query runs.
	''' </summary>
	Public Overridable Function GetDataApri(ByVal bMultiditta As Boolean, ByVal strCoddittTmp As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = "SELECT codditt, tb_azrags1, tb_azrags2, tb_azindir, tb_azcap, tb_azcitta, tb_azprov, tb_azcodf, tb_azpiva, tb_azcodpcon FROM tabanaz"
			If Not bMultiditta Then
				strSQL = strSQL & " WHERE codditt = " & CStrSQL(strCoddittTmp)
			End If
			strSQL = strSQL & " ORDER BY codditt"

			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABANAZ")

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Zeroes the running counter tb_numprog for the IP, NS and SG numbering types of one company.
	''' Rows of other types or other companies keep their values. If no row matches, nothing changes
	''' and True is still returned.
	''' </summary>
	Public Overridable Function EliminaDatiUpdateTabNuma(ByVal strDitta As String) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"UPDATE tabnuma SET tb_numprog = 0 " & _
				"WHERE codditt = " & CStrSQL(strDitta) & " AND tb_numtipo IN ('IP', 'NS', 'SG')"
			Execute(strSQL)

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Clears one company's general-accounting data. It deletes the company's rows from priana
	''' through capesidr, rewinds each tabduri register row to the start of its own year, zeroes the
	''' ledger and VAT progress fields in tabanaz, and zeroes the EA, DA, P and PA counters in
	''' tabnuma. Statements run one at a time through Execute. On failure the thrown NTSException
	''' carries the SQL of the statement that failed, because strSQL always holds the last statement
	''' built.
	''' </summary>
	Public Overridable Function EliminaCG_1(ByVal strDitta As String) As Boolean
		Dim strSQL As String = ""

		Dim ds As DataSet = Nothing
		Dim lCont As Integer

		Try
			strSQL = _
				"DELETE FROM priana WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM priana2 WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM pria2comp WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM movusat WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM princpag WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM prfatt WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM pnnote WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM moviva WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM scaden WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM prinot WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM princomp WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM lavmano WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM movf24 WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM testf24 WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM rsmriel WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			' tabduri rows are read first because each reset date is built in VB from that row's
			' own tb_anno through IntSetDate. The loop below therefore issues one UPDATE per
			' register row instead of a single set-based statement.
			strSQL = _
				"SELECT codditt, tb_utipreg, tb_unumreg, tb_anno FROM tabduri " & _
				"WHERE codditt = " & CStrSQL(strDitta) & " ORDER BY codditt, tb_utipreg, tb_unumreg, tb_anno"
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABDURI")

			For lCont = 0 To ds.Tables("TABDURI").Rows.Count - 1
				' Worked example: a row with tb_anno 2021 gets tb_udatreg set to 01/01/2021,
				' tb_unureg, tb_unumpro and tb_unumpag set to 0, and tb_ualfdoc set to a single
				' space. The WHERE repeats all four columns read (codditt, tb_utipreg, tb_unumreg,
				' tb_anno), so only that row changes. tb_unumreg and tb_anno are written unquoted,
				' as numbers.
				strSQL = _
					"UPDATE tabduri SET " & _
					"tb_udatreg = " & CDataSQL(IntSetDate("01/01/" & NTSCStr(ds.Tables("TABDURI").Rows(lCont).Item("tb_anno")))) & ", " & _
					"tb_unureg = 0, tb_ualfdoc = ' ', tb_unumpro = 0, tb_unumpag = 0 " & _
					"WHERE codditt = " & CStrSQL(NTSCStr(ds.Tables("TABDURI").Rows(lCont).Item("codditt"))) & _
					" AND tb_utipreg = " & CStrSQL(NTSCStr(ds.Tables("TABDURI").Rows(lCont).Item("tb_utipreg"))) & _
					" AND tb_unumreg = " & NTSCStr(ds.Tables("TABDURI").Rows(lCont).Item("tb_unumreg")) & _
					" AND tb_anno = " & NTSCStr(ds.Tables("TABDURI").Rows(lCont).Item("tb_anno"))
				Execute(strSQL)
			Next

			strSQL = _
				"DELETE FROM tabpriv WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM tabregb WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM tabprve WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM tablipe WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM tabprcr WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM estromis WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM princomp WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM priana2 WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM pria2comp WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM cacoefcdc WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM capesidr WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			' The last-settlement and last-ledger dates go back to 01/01/1900, and the ledger row,
			' page and VAT credit figures go to 0. This matches the emptied journal and register
			' tables above.
			strSQL = _
				"UPDATE tabanaz SET " & _
				"tb_dtulliq = " & CDataSQL(IntSetDate("01/01/1900")) & ", " & _
				"tb_dtullg = " & CDataSQL(IntSetDate("01/01/1900")) & ", " & _
				"tb_rgullg = 0, tb_riullg = 0, tb_prdalg = 0, tb_pravlg = 0, " & _
				"tb_crediva = 0, tb_ac12iva = 0 " & _
				"WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"UPDATE tabnuma SET tb_numprog = 0 " & _
				"WHERE codditt = " & CStrSQL(strDitta) & " AND tb_numtipo IN ('EA', 'DA', 'P', 'PA')"
			Execute(strSQL)

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Second accounting cleanup: deletes the company's rows from intrac, ritenut, pagcomp, flussi,
	''' movfpr and tabmfpr. Unlike EliminaCG_1, it leaves tabnuma counters and tabanaz fields
	''' unchanged.
	''' </summary>
	Public Overridable Function EliminaCG_2(ByVal strDitta As String) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"DELETE FROM intrac WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM ritenut WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM pagcomp WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM flussi WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM movfpr WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM tabmfpr WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Clears one company's warehouse data. It deletes the company's rows from mpallet through
	''' cvpreven, resets the tabanaz dates tb_dtulap and tb_dtulst to 01/01/1900, and zeroes three
	''' groups of tabnuma counters. bMantieni decides what happens to artprox, artproxtc, artpro and
	''' artprotc: True keeps their rows with every quantity and value column set to 0, and False
	''' deletes them.
	''' </summary>
	Public Overridable Function EliminaMG(ByVal strDitta As String, ByVal bMantieni As Boolean) As Boolean
		Dim strSQL As String = ""

		Dim lCont As Integer

		Try
			strSQL = _
				"DELETE FROM mpallet WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM tpallet WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM movubic WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM movpic WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM testpic WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM tabpick WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM schetrasp WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM lavcent WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM keymag WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM movmatr WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM movcona WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM movmagtc WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM movmags WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM movmag WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM testmagc WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
					"DELETE FROM testmags WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
					"DELETE FROM testmag WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
					"DELETE FROM oresol WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			' Only reincpag rows whose mmp_tipork is in this list are removed here. EliminaOR
			' removes rows with a different list of codes, so each of the two methods leaves the
			' other's rows in place.
			strSQL = _
				"DELETE FROM reincpag WHERE codditt = " & CStrSQL(strDitta) & " AND mmp_tipork IN (' ', 'A', 'B', 'C', 'D', 'E', 'F', 'I', 'J', 'K', 'L', 'M', 'N','P', 'S', 'T', 'U', 'Z', '£', '(')"
			Execute(strSQL)

			strSQL = _
				"DELETE FROM rechicas WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			' With bMantieni the progress rows survive, so keys and any columns not listed stay as
			' they were; only the quantity and value columns are zeroed.
			If bMantieni Then
				strSQL = _
					"UPDATE artprox " & _
					"SET artprox.apx_esist = 0, artprox.apx_prenot = 0, artprox.apx_ordin = 0, " & _
					"artprox.apx_impeg = 0, artprox.apx_giaini = 0, artprox.apx_vprenot = 0, " & _
					"artprox.apx_vordin = 0, artprox.apx_vimpeg = 0, " & _
					"artprox.apx_vgiaini = 0, artprox.apx_qtalif = 0, artprox.apx_vqtalif = 0, " & _
					"artprox.apx_daordi = 0, artprox.apx_vdaordi = 0 " & _
					"WHERE codditt = " & CStrSQL(strDitta)
				Execute(strSQL)
				' The artproxtc SET list is generated. For lCont 1 to 24 the suffix is Right("0" &
				' lCont, 2), so 1 gives "01" and 12 gives "012" cut to "12". The result is
				' apt_esist01, apt_prenot01, apt_ordin01, apt_impeg01 and so on up to apt_impeg24.
				' The IIf puts a comma after every group except the 24th, so no trailing comma
				' sits before WHERE.
				strSQL = _
					"UPDATE artproxtc SET"
				For lCont = 1 To 24
					strSQL = strSQL & _
						" apt_esist" & Microsoft.VisualBasic.Right("0" & NTSCStr(lCont), 2) & " = 0, apt_prenot" & Microsoft.VisualBasic.Right("0" & NTSCStr(lCont), 2) & " = 0," & _
						" apt_ordin" & Microsoft.VisualBasic.Right("0" & NTSCStr(lCont), 2) & " = 0, apt_impeg" & Microsoft.VisualBasic.Right("0" & NTSCStr(lCont), 2) & " = 0" & _
						NTSCStr(IIf(lCont <> 24, ",", ""))
				Next
				strSQL = strSQL & " WHERE codditt = " & CStrSQL(strDitta)
				Execute(strSQL)
				strSQL = _
					"UPDATE artpro " & _
					"SET artpro.ap_esist = 0, " & _
					"artpro.ap_prenot = 0, " & _
					"artpro.ap_ordin = 0, " & _
					"artpro.ap_impeg = 0, " & _
					"artpro.ap_carfor = 0, " & _
					"artpro.ap_carpro = 0, " & _
					"artpro.ap_carvar = 0, " & _
					"artpro.ap_rescli = 0, " & _
					"artpro.ap_scacli = 0, " & _
					"artpro.ap_scapro = 0, " & _
					"artpro.ap_scavar = 0, " & _
					"artpro.ap_resfor = 0, " & _
					"artpro.ap_giaini = 0, " & _
					"artpro.ap_vprenot = 0, " & _
					"artpro.ap_vordin = 0, " & _
					"artpro.ap_vimpeg = 0, " & _
					"artpro.ap_vcarfor = 0, " & _
					"artpro.ap_vcarpro = 0, " & _
					"artpro.ap_vcarvar = 0, " & _
					"artpro.ap_vrescli = 0, " & _
					"artpro.ap_vscacli = 0, " & _
					"artpro.ap_vscapro = 0, " & _
					"artpro.ap_vscavar = 0, " & _
					"artpro.ap_vresfor = 0, " & _
					"artpro.ap_vgiaini = 0, " & _
					"artpro.ap_sommat = 0, " & _
					"artpro.ap_daordi = 0, artpro.ap_vdaordi = 0 " & _
					"WHERE codditt = " & CStrSQL(strDitta)
				Execute(strSQL)
				' Builds the same generated list of 96 columns (4 per index, 24 indexes) as for
				' artproxtc, applied to artprotc.
				strSQL = _
					"UPDATE artprotc SET"
				For lCont = 1 To 24
					strSQL = strSQL & _
						" apt_esist" & Microsoft.VisualBasic.Right("0" & NTSCStr(lCont), 2) & " = 0, apt_prenot" & Microsoft.VisualBasic.Right("0" & NTSCStr(lCont), 2) & " = 0," & _
						" apt_ordin" & Microsoft.VisualBasic.Right("0" & NTSCStr(lCont), 2) & " = 0, apt_impeg" & Microsoft.VisualBasic.Right("0" & NTSCStr(lCont), 2) & " = 0" & _
						NTSCStr(IIf(lCont <> 24, ",", ""))
				Next
				strSQL = strSQL & " WHERE codditt = " & CStrSQL(strDitta)
				Execute(strSQL)
			Else
				strSQL = _
					"DELETE FROM artprox WHERE codditt = " & CStrSQL(strDitta)
				Execute(strSQL)

				strSQL = _
					"DELETE FROM artproxtc WHERE codditt = " & CStrSQL(strDitta)
				Execute(strSQL)

				strSQL = _
					"DELETE FROM artpro WHERE codditt = " & CStrSQL(strDitta)
				Execute(strSQL)

				strSQL = _
					"DELETE FROM artprotc WHERE codditt = " & CStrSQL(strDitta)
				Execute(strSQL)
			End If

			strSQL = _
				"DELETE FROM artdefxo WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM artdefo WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM lotcdefo WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM artdefxtco WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM artdeftco WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM lotcdeftco WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM artdeftc WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM artdef WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM artdefxtc WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM artdefx WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM artlif WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM lotcdeftc WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM lotcdef WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM movpac WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM testpac WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM movcla WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM avlavp WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			' Both dates return to 01/01/1900 after the movement tables above have been emptied.
			strSQL = _
				"UPDATE tabanaz SET " & _
				"tb_dtulap = " & CDataSQL(IntSetDate("01/01/1900")) & ", " & _
				"tb_dtulst = " & CDataSQL(IntSetDate("01/01/1900")) & " " & _
				"WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			' Three separate tabnuma resets run in this method: this one, CL/NC/PR, and UC/PK. The
			' PK type is also zeroed by EliminaPRB, so running either method resets it.
			strSQL = _
				"UPDATE tabnuma SET tb_numprog = 0 " & _
				"WHERE codditt = " & CStrSQL(strDitta) & " AND tb_numtipo IN ('A', 'B', 'C', 'F', 'G', 'L', 'M', 'P', 'S', 'T', 'U', 'Z')"
			Execute(strSQL)

			strSQL = _
				"DELETE FROM valcoll WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM collsotl WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM collaudi WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM valvalu WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM valutaz WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM rappdif WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM rappnc WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
					 "DELETE FROM keycoll WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
					  "DELETE FROM lotcpro WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
					  "DELETE FROM lotcprotc WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM cvprevmov WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM cvpreven WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"UPDATE tabnuma SET tb_numprog = 0 " & _
				"WHERE codditt = " & CStrSQL(strDitta) & " AND tb_numtipo IN ('CL', 'NC', 'PR')"
			Execute(strSQL)

			strSQL = _
				"UPDATE tabnuma SET tb_numprog = 0 " & _
				"WHERE codditt = " & CStrSQL(strDitta) & " AND tb_numtipo IN ('UC', 'PK')"
			Execute(strSQL)

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Deletes the company's keyprb, movprb, testprbc and testprb rows, then zeroes the W and PK
	''' counters in tabnuma.
	''' </summary>
	Public Overridable Function EliminaPRB(ByVal strDitta As String) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"DELETE FROM keyprb WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM movprb WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM testprbc WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM testprb WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"UPDATE tabnuma SET tb_numprog = 0 " & _
				"WHERE codditt = " & CStrSQL(strDitta) & " AND tb_numtipo IN ('W', 'PK')"
			Execute(strSQL)

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Clears one company's order, offer and request data from assris through listprodtc, plus the
	''' reincpag rows with this method's own mmp_tipork list. It then zeroes the related tabnuma
	''' counters.
	''' </summary>
	Public Overridable Function EliminaOR(ByVal strDitta As String) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"DELETE FROM assris WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM attivit WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM keyord WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM movords WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM movord WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM movordtc WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM testords WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM testord WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM zzassris WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM zzattivit WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM ordlist WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM listprod WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM tablpro WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM movrdo WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM testrda WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM testrdo WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM movoff WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM testoff WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM ordlisttc WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM listprodtc WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			' This code list is the counterpart of the one in EliminaMG; a reincpag row whose code
			' is in neither list is kept by both methods.
			strSQL = _
				"DELETE FROM reincpag WHERE codditt = " & CStrSQL(strDitta) & " AND mmp_tipork IN ('$', 'H', 'O', 'Q', 'R', 'V', 'X', 'Y')"
			Execute(strSQL)

			' Fifteen numbering types are reset here, including the single-character ones '$', '!'
			' and '#'. Each type is matched exactly as text.
			strSQL = _
				"UPDATE tabnuma SET tb_numprog = 0 " & _
				"WHERE codditt = " & CStrSQL(strDitta) & " AND tb_numtipo IN ('R', 'O', 'Q', 'H', 'Y', 'X', '$', 'VV', 'RO', 'RH', 'SO', 'SH', 'OL', '!', '#')"

			Execute(strSQL)

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Deletes every budget table row of the company, from budget through cabudget. No counters or
	''' header fields are touched.
	''' </summary>
	Public Overridable Function EliminaBUD(ByVal strDitta As String) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"DELETE FROM budget WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM budgetmen WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM budgetd WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM budgetdmen WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM budvenp WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM budvend WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM budven WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM cabudget WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Deletes the company's provvig rows and rewinds the agent totals in tabcage. Both tb_datpro
	''' and tb_datper go back to 01/01/1900, and every listed pro and per amount, plus tb_minrecu,
	''' goes to 0.
	''' </summary>
	Public Overridable Function EliminaPR(ByVal strDitta As String) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"DELETE FROM provvig WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"UPDATE tabcage SET tb_datpro = " & CDataSQL(IntSetDate("01/01/1900")) & ", " & _
				"tb_fatpro = 0, tb_propro = 0, tb_endtpro = 0, " & _
				"tb_enagpro = 0, tb_incapro = 0, tb_casspro = 0, tb_minrecu = 0, " & _
				"tb_datper = " & CDataSQL(IntSetDate("01/01/1900")) & ", " & _
				"tb_fatper = 0, tb_proper = 0, tb_endtper = 0, tb_enagper = 0, " & _
				"tb_incaper = 0, tb_cassper = 0 " & _
				"WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Rewinds one company's project data to its base figures without deleting tasks. It deletes
	''' the proeseb, proesec and comchiu rows, then recomputes tasks and prevent from their base
	''' columns and resets the two commess dates. EliminaPM_2 deletes tasks, prevent and commess
	''' outright, so running it afterwards discards these updates.
	''' </summary>
	Public Overridable Function EliminaPM_1(ByVal strDitta As String) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"DELETE FROM proeseb WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM proesec WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM comchiu WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			' tsk_actwork, tsk_actqta, tsk_actcost, tsk_actdur, tsk_totactcost, the diff columns,
			' the pct columns and tsk_ordcost, tsk_ordqta and tsk_ordwork become 0. The remaining
			' columns copy tsk_basework, tsk_baseqta, tsk_basecost or tsk_basedur, and both flag
			' columns become 'C'. Example: a task with tsk_basework 40 and tsk_actwork 12 ends
			' with tsk_actwork 0, tsk_work 40, tsk_remwork 40, tsk_totwork 40 and tsk_diffwork 0.
			strSQL = _
				"UPDATE tasks SET " & _
				"tsk_actwork = 0, tsk_work = tsk_basework, " & _
				"tsk_remwork = tsk_basework, tsk_actqta = 0, " & _
				"tsk_qta = tsk_baseqta, tsk_remqta = tsk_baseqta, " & _
				"tsk_flevas = 'C', tsk_actcost = 0, tsk_cost = tsk_basecost, " & _
				"tsk_remcost = tsk_basecost, tsk_pctworkcomp = 0, " & _
				"tsk_ordcost = 0, tsk_ordflevas = 'C', " & _
				"tsk_ordremcost = tsk_basecost, tsk_diffwork = 0, " & _
				"tsk_diffqta = 0, tsk_diffcost = 0, " & _
				"tsk_ordcostprg = tsk_basecost, tsk_orddiffcost = 0, " & _
				"tsk_totcost = tsk_basecost, tsk_totdiffcost = 0, " & _
				"tsk_ordqta = 0, tsk_ordqtaprg = tsk_baseqta, tsk_orddiffqta = 0, " & _
				"tsk_ordremqta = tsk_baseqta, tsk_ordwork = 0, " & _
				"tsk_ordworkprg = tsk_basework, tsk_orddiffwork = 0, " & _
				"tsk_ordremwork = tsk_basework, tsk_totqta = tsk_baseqta, " & _
				"tsk_totdiffqta = 0, tsk_totwork = tsk_basework, tsk_totdiffwork = 0, " & _
				"tsk_actdur = 0, tsk_dur = tsk_basedur, " & _
				"tsk_remdur = tsk_basedur, tsk_diffdur = 0, tsk_pctordcomp = 0, " & _
				"tsk_totactcost = 0, tsk_totremcost = tsk_basecost " & _
				"WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			' prevent is treated the same way: pre_actcost and the diff columns become 0, and
			' pre_remcost and pre_totcost take pre_costotot.
			strSQL = _
				"UPDATE prevent SET pre_actcost = 0, " & _
				"pre_remcost = pre_costotot, pre_diffcost = 0, " & _
				"pre_totcost = pre_costotot, pre_totdiffcost = 0 " & _
				"WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			' Both commess dates return to 01/01/1900, like the other date resets in this class.
			strSQL = _
				"UPDATE commess SET " & _
				"co_dataggb = " & CDataSQL(IntSetDate("01/01/1900")) & ", " & _
				"co_dataggc = " & CDataSQL(IntSetDate("01/01/1900")) & " " & _
				"WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Deletes the company's project structure, from comop down to commess and tabprog. Child
	''' tables such as comop, documtas and valtask are emptied before tasks, prevent, subcomm and
	''' commess.
	''' </summary>
	Public Overridable Function EliminaPM_2(ByVal strDitta As String) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"DELETE FROM comop WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM documtas WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM valtask WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM tasks WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM prevent WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM subcomm WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM commess WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM tabprog WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Deletes the company's opportun, cract, cractopp and crmults rows, then zeroes the C7 and C9
	''' counters.
	''' </summary>
	Public Overridable Function EliminaCRM(ByVal strDitta As String) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"DELETE FROM opportun WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM cract WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM cractopp WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM crmults WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"UPDATE tabnuma SET tb_numprog = 0 " & _
				"WHERE codditt = " & CStrSQL(strDitta) & " AND tb_numtipo IN ('C7', 'C9')"
			Execute(strSQL)

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Deletes the company's rows from dwareh and dwarehe. No other table is touched.
	''' </summary>
	Public Overridable Function EliminaDWH(ByVal strDitta As String) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"DELETE FROM dwareh WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM dwarehe WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Deletes only the statven rows of the company.
	''' </summary>
	Public Overridable Function EliminaStatistiche(ByVal strDitta As String) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"DELETE FROM statven WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' First service cleanup: deletes the company's rows from nnpreqpro through nnmatrcom, then
	''' zeroes the GP, C1 and C6 counters.
	''' </summary>
	Public Overridable Function EliminaAS_1(ByVal strDitta As String) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"DELETE FROM nnpreqpro WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM nnprepag WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM nnmatrman WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM tabprob WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM nnmovctra WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM nnrinnovi WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM nncontras WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM nnmatrcont WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM nnmatrics WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM nnmatrcom WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"UPDATE tabnuma SET tb_numprog = 0 " & _
				"WHERE codditt = " & CStrSQL(strDitta) & " AND tb_numtipo IN ('GP', 'C1', 'C6')"
			Execute(strSQL)

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Second service cleanup: deletes the company's rows from attconscd through nnchiam, then
	''' zeroes the C2, C3, C4 and C5 counters.
	''' </summary>
	Public Overridable Function EliminaAS_2(ByVal strDitta As String) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"DELETE FROM attconscd WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM attprevcd WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM nnricambi WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM attconsc WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM attprevc WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM nnchimat WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM nnchiam WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"UPDATE tabnuma SET tb_numprog = 0 " & _
				"WHERE codditt = " & CStrSQL(strDitta) & " AND tb_numtipo IN ('C2', 'C3', 'C4', 'C5')"
			Execute(strSQL)

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Deletes the company's rows from every table that ordertbl lists with ot_istmp = 'S' and
	''' ot_perditta = 'S'. The table names come from that data, so a new ordertbl row is picked up
	''' here without code changes. Four named tables keep rows with specific instid values. An empty
	''' ordertbl selection means nothing is deleted and True is returned.
	''' </summary>
	Public Overridable Function EliminaTT(ByVal strDitta As String) As Boolean
		Dim strSQL As String = ""

		Dim ds As DataSet = Nothing
		Dim lCont As Integer

		Try
			strSQL = _
				"SELECT * FROM ordertbl WHERE ot_istmp = 'S' AND ot_perditta = 'S'"
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ORDERTBL")

			For lCont = 0 To ds.Tables("ORDERTBL").Rows.Count - 1
				strSQL = "DELETE FROM " & NTSCStr(ds.Tables("ORDERTBL").Rows(lCont).Item("ot_nometab")) & " WHERE codditt = " & CStrSQL(strDitta)

				' Names are compared in lower case, so a name stored as 'TTBUDVEN' still gets its
				' extra condition. ttbudven keeps rows with instid 0. mmtrans and mmtranstc keep
				' instid -1000000000 and -2000000000. tscaden and ttscaden2 keep -2000000000. Any
				' other listed table loses all of the company's rows.
				Select Case NTSCStr(ds.Tables("ORDERTBL").Rows(lCont).Item("ot_nometab")).ToLower
					Case "ttbudven"
						strSQL = strSQL & " AND instid <> 0"

					Case "mmtrans", "mmtranstc"
						strSQL = strSQL & " AND instid <> -1000000000 AND instid <> -2000000000"

					Case "tscaden", "ttscaden2"
						strSQL = strSQL & " AND instid <> -2000000000"

				End Select

				Execute(strSQL)
			Next

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Deletes the company's movcesp rows. ControllaEsistenzaMovcesp can be used beforehand to
	''' learn whether any exist.
	''' </summary>
	Public Overridable Function EliminaMovc(ByVal strDitta As String) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"DELETE FROM movcesp WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Deletes the company's anaccen and anacesp rows and zeroes the CE counter.
	''' </summary>
	Public Overridable Function EliminaAnac(ByVal strDitta As String) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"DELETE FROM anaccen WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM anacesp WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"UPDATE tabnuma SET tb_numprog = 0 " & _
				"WHERE codditt = " & CStrSQL(strDitta) & " AND tb_numtipo IN ('CE')"
			Execute(strSQL)

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Deletes the company's rows from all five email tables: emails, emailall, emaildes, emaildir
	''' and emaildac.
	''' </summary>
	Public Overridable Function EliminaEmail(ByVal strDitta As String) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"DELETE FROM emails WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM emailall WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM emaildes WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM emaildir WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			strSQL = _
				"DELETE FROM emaildac WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Deletes only the scadenec rows of the company.
	''' </summary>
	Public Overridable Function EliminaScadex(ByVal strDitta As String) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"DELETE FROM scadenec WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Returns True when the company has at least one movcesp row. TOP 1 limits the read to one
	''' row; the ORDER BY only fixes which row that is and does not change the answer. This
	''' OpenRecordset overload yields a DataTable, which the Finally clears and disposes on the
	''' return path and on the throw path alike.
	''' </summary>
	Public Overridable Function ControllaEsistenzaMovcesp(ByVal strCodditt As String) As Boolean
		Dim strSQL As String = ""
		Dim dtrMovcesp As New DataTable

		Try
			strSQL = _
				"SELECT TOP 1 me_codcesp FROM movcesp " & _
				"WHERE codditt = " & CStrSQL(strCodditt) & " " & _
				"ORDER BY codditt, me_codcesp, me_datreg, me_riga"

			dtrMovcesp = OpenRecordset(strSQL)

			If dtrMovcesp.Rows.Count > 0 Then
				Return True
			Else
				Return False
			End If

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		Finally
			dtrMovcesp.Clear()
			dtrMovcesp.Dispose()
		End Try
	End Function

	''' <summary>
	''' Reads the data_type that INFORMATION_SCHEMA.COLUMNS reports for column rel_dbpers of table
	''' RELEASE, into ds as table RELEASE. The read uses the current database when bDatabaseCorrente
	''' is True, otherwise the server and database given. The caller inspects the returned type;
	''' this method only returns True or throws. If the column does not exist, the table has no
	''' rows.
	''' </summary>
	Public Overridable Function VerificaDatabaseUnicode(ByVal bDatabaseCorrente As Boolean, ByVal strImportServer As String, _
			ByVal strImportDatabase As String, ByVal strImportUtente As String, _
			ByVal strImportPassword As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = "SELECT data_type FROM INFORMATION_SCHEMA.COLUMNS WHERE table_name = 'RELEASE' AND column_name = 'rel_dbpers'"

		Try
			If bDatabaseCorrente Then
				ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "RELEASE")
			Else
				ds = ImportRecordset(strSQL, "RELEASE", strImportServer, strImportDatabase, strImportUtente, strImportPassword)
			End If

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Fetches tb_azrags1 for one company into ds as TABANAZ. An empty table tells the caller that
	''' the code is not in tabanaz of the current database. CheckCoddittOrAltroDb runs the same
	''' query against another database.
	''' </summary>
	Public Overridable Function CheckCoddittOr(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"SELECT tb_azrags1 " & _
				"FROM tabanaz " & _
				"WHERE codditt = " & CStrSQL(strDitta)

			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABANAZ")

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function
	''' <summary>
	''' Counts the aziende rows whose azcodaz equals strDitta. The single result row's Totale column
	''' is 0 when the company is not registered there.
	''' </summary>
	Public Overridable Function CheckDatabase(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = " SELECT Count(*) As Totale" & _
					 " FROM aziende WHERE azcodaz = " & CStrSQL(strDitta)

			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "AZIENDE")

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function


	''' <summary>
	''' Same lookup as CheckCoddittOr, but through ImportRecordset against the given server and
	''' database. If that database cannot be opened, the call throws instead of returning an empty
	''' table.
	''' </summary>
	Public Overridable Function CheckCoddittOrAltroDb(ByVal strDitta As String, _
			ByVal strImportServer As String, ByVal strImportDatabase As String, _
			ByVal strImportUtente As String, ByVal strImportPassword As String, _
			ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"SELECT tb_azrags1 " & _
				"FROM tabanaz " & _
				"WHERE codditt = " & CStrSQL(strDitta)

			ds = ImportRecordset(strSQL, "TABANAZ", strImportServer, strImportDatabase, strImportUtente, strImportPassword)

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Tests the credentials by opening and at once closing a connection. ImportConnettiSql returns
	''' Nothing when Open fails, and that becomes False here. Errors while preparing the connection
	''' still throw.
	''' </summary>
	Public Overridable Function CheckConnectionAltroDB(ByVal strServer As String, _
			ByVal strDatabase As String, ByVal strUtente As String, ByVal strPassword As String) As Boolean
		Dim strSQL As String = ""
		Dim cn As Common.DbConnection = Nothing

		Try
			cn = ImportConnettiSql(strServer, strDatabase, strUtente, strPassword)
			If cn Is Nothing Then
				Return False
			End If
			cn.Close()

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	Public Overridable Function CopiaDatiEsegui(ByVal strSQL As String) As Boolean
		'Eseguita separatamente per evitare il nestling delle connessioni
		Try
			Execute(strSQL)

			Return True

		Catch ex As Exception
			' Extracts the error number that follows 'SqlException: ' in the message. Example:
			' '... SqlException: 2627 rest of text' gives Pos just past the marker, and splitting
			' on spaces yields "2627". If the marker is absent, LastIndexOf returns -1 and Pos
			' becomes 13, so the token is read from character 13 of the message instead.
			Dim Pos As Integer = (ex.Message.LastIndexOf("SqlException: ") + Len("SqlException: "))
			Select Case ex.Message.Substring(Pos).Split(CType(" ", Char))(0)
				' 2627 returns False, and CopiaDati reads False as "row already present". Every
				' other number reaches the Case Else.
				Case "2627"
					Return False
				Case Else
					' The database's provider opens the message with the SQLSTATE instead, 23505
					' for the same violation.
					If ex.Message.StartsWith("23505:") Then Return False
					Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))

			End Select
		End Try
	End Function

	''' <summary>
	''' Copies one table's rows of the origin company into the current database for the destination
	''' company, one row at a time. strTabella is either a plain table name or 'destdiv|…',
	''' 'organig|1' or 'organig|2'; the latter forms build joined queries against anagra or leads.
	''' When an INSERT is refused by the key clash that CopiaDatiEsegui reports and bOverwrite is
	''' True, the row is rewritten with an UPDATE on the key columns. Without bOverwrite the
	''' existing row is kept. Returns True after all rows.
	''' </summary>
	Public Overridable Function CopiaDati(ByVal bOverwrite As Boolean, ByVal strElenco As String, _
			ByVal strTabella As String, ByVal strTipo As String, ByVal stredCoddittOr As String, _
			ByVal bopAltrodb As Boolean, ByVal strlbCoddittDest As String, _
			ByVal strImportServer As String, ByVal strImportDatabase As String, _
			ByVal strImportUtente As String, ByVal strImportPassword As String) As Boolean
		Dim bRet As Boolean
		Dim ds As DataSet = Nothing
		Dim dtt As DataTable = Nothing
		Dim dsD As DataSet = Nothing
		Dim i As Integer
		Dim j As Integer
		Dim strCmp As String
		Dim strSet As String
		Dim strWhere As String
		Dim strSQL As String = ""
		Dim strInsert As String
		Dim strValue As String
		Dim c As Char() = New Char(0) {"|"c}
		Dim strElementi As String()

		Try
			bRet = False

			' Split examples: "organig|2" gives {"organig", "2"} and joins leads on og_codlead.
			' "anagra" gives a single element and a plain SELECT strElenco FROM anagra. For
			' destdiv, any second part is ignored.
			strElementi = strTabella.Split(c)
			If strElementi.Length = 1 Then
				strSQL = "SELECT " & strElenco & " FROM " & strTabella
			ElseIf strElementi.Length > 1 Then
				Select Case strElementi(0)
					Case "destdiv"
						strSQL = "SELECT " & strElenco & " FROM destdiv " & _
								 "INNER JOIN anagra ON destdiv.codditt = anagra.codditt AND destdiv.dd_conto = anagra.an_conto "
					Case "organig"
						Select Case strElementi(1)
							Case "1"
								strSQL = "SELECT " & strElenco & " FROM organig " & _
									"INNER JOIN anagra ON " & _
									"organig.codditt = anagra.codditt AND " & _
									"organig.og_conto = anagra.an_conto "
							Case "2"
								strSQL = "SELECT " & strElenco & " FROM organig " & _
									"INNER JOIN leads ON " & _
									"organig.codditt = leads.codditt AND " & _
									"organig.og_codlead = leads.le_codlead "
						End Select
				End Select
			End If
			' From here on strTabella holds only the table name. GetTabellaOrigine uses it to
			' qualify codditt, and the INSERT and UPDATE statements use it as their target.
			strTabella = strElementi(0)

			'Caricamento tabella origine
			GetTabellaOrigine(strSQL, strTabella, stredCoddittOr, strTipo, bopAltrodb, strImportServer, _
							  strImportDatabase, strImportUtente, strImportPassword, ds)
			'Carica info OR 
			strInsert = GetQueryInsertField(ds.Tables("TABELLA"), "")
			' GetTabellaOrigine appended the origin WHERE only to its own ByVal copy, so strSQL
			' here is still the bare SELECT; GetTabellaDestinazione reuses it below with the
			' destination code. The INSERT column list is built once from the origin table and
			' reused for each row.
			For i = 0 To ds.Tables("TABELLA").Rows.Count - 1
				strValue = GetQueryInsertValue(ds.Tables("TABELLA"), ds.Tables("TABELLA").Rows(i), "")

				strCmp = "INSERT INTO " & strTabella & strInsert & " VALUES " & strValue

				'Copia Ditta
				strCmp = strCmp.Replace("'" & stredCoddittOr & "'", "'" & strlbCoddittDest & "'")
				strCmp = strCmp.Replace("'" & stredCoddittOr.ToUpper & "'", "'" & strlbCoddittDest & "'")
				strCmp = strCmp.Replace("'" & stredCoddittOr.ToLower & "'", "'" & strlbCoddittDest & "'")

				'Inserimento dati
				If Not CopiaDatiEsegui(strCmp) Then
					If bOverwrite Then
						'Controllo chiavi e aggiornamento dati
						GetTabellaDestinazione(strSQL, strTabella, strlbCoddittDest, strTipo, bopAltrodb, strImportServer, _
								  strImportDatabase, strImportUtente, strImportPassword, dsD)

						'Ricerco le chiavi ed effettuo l'UPDATE
						If bopAltrodb Then
							ElencoCampiStructDb(strTabella, strImportServer, strImportDatabase, strImportUtente, strImportPassword, 1, dtt)
						Else
							ElencoCampiStructDb(strTabella, oApp.Db.ServerDB, oApp.Db.Nome, oApp.Db.NomeUt, oApp.Db.PwdUt, 1, dtt)
						End If
						strWhere = ""
						' Builds a "column = value" pair for each key column from the origin row,
						' then Mid(strWhere, 6) drops the leading " AND ". Example: keys codditt
						' and an_conto give " AND codditt = 'Ab' AND an_conto = '5'", which
						' becomes "codditt = 'Ab' AND an_conto = '5'". The replacements below then
						' change 'Ab' into the destination code. Each key value is quoted through
						' CStrSQL, numeric ones included.
						For j = 0 To dtt.Rows.Count - 1
							If CBool(dtt.Rows(j).Item("IsKey")) Then
								strWhere = strWhere & " AND " & NTSCStr(dtt.Rows(j).Item("ColumnName")) & " = " & CStrSQL(NTSCStr(ds.Tables("TABELLA").Rows(i)(NTSCStr(dtt.Rows(j).Item("ColumnName")))))
							End If
						Next
						If Len(strWhere) > 0 Then
							strWhere = Mid(strWhere, 6)
						End If

						' The SET list comes from GetQueryUpdate on the same origin row and goes
						' through the same three code replacements as the INSERT. The UPDATE
						' therefore writes the destination code wherever the origin code appeared.
						strSet = GetQueryUpdate(ds.Tables("TABELLA"), ds.Tables("TABELLA").Rows(i), "")
						strCmp = "UPDATE " & strTabella & " SET " & strSet & " WHERE " & strWhere
						strCmp = strCmp.Replace("'" & stredCoddittOr & "'", "'" & strlbCoddittDest & "'")
						strCmp = strCmp.Replace("'" & stredCoddittOr.ToUpper & "'", "'" & strlbCoddittDest & "'")
						strCmp = strCmp.Replace("'" & stredCoddittOr.ToLower & "'", "'" & strlbCoddittDest & "'")

						' A second False is ignored, and the loop moves on to the next row.
						If Not CopiaDatiEsegui(strCmp) Then
							'sono duplicati
						End If
					End If
				End If

				' Runs for each row, whether it was inserted, updated or skipped. Only anagra rows
				' are changed by it.
				SistemaPianoDeiConti(strlbCoddittDest, strTabella, ds.Tables("TABELLA").Rows(i))
			Next

			bRet = True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
		Return bRet
	End Function

	'	Inserimento e aggiornamento tabanaz
	Public Overridable Function CopiaDatiTabanaz(ByVal stredCoddittOr As String, ByVal strlbCoddittDest As String, _
			ByVal bopAltrodb As Boolean, ByVal strImportServer As String, _
			   ByVal strImportDatabase As String, ByVal strImportUtente As String, _
			   ByVal strImportPassword As String) As Boolean
		' Copies the settings of the origin company's tabanaz row onto the destination company's
		' row, using two UPDATE statements. If the origin row is missing, Exit Function leaves
		' bRet at its default of False and nothing is written. The destination row must already
		' exist, because the UPDATEs only touch rows whose codditt equals strlbCoddittDest.
		Dim bRet As Boolean
		Dim strSQL As String = ""
		Dim ds As DataSet = Nothing

		Try
			strSQL = "SELECT * FROM tabanaz " & _
					 "WHERE codditt = " & CStrSQL(stredCoddittOr)

			If bopAltrodb Then
				ds = ImportRecordset(strSQL, "TABANAZ", strImportServer, strImportDatabase, strImportUtente, strImportPassword)
			Else
				ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABANAZ")
			End If

			If ds.Tables("TABANAZ").Rows.Count = 0 Then Exit Function
			' Only the first origin row is used. Integer columns are written unquoted through
			' NTSCStr, text through CStrSQL, dates through CDataSQL and decimals through CDblSQL,
			' so each value gets the SQL literal form its column needs.
			With ds.Tables("TABANAZ").Rows(0)
				strSQL = "UPDATE tabanaz SET tb_codanaz = " & NTSCStr(.Item("tb_codanaz")) & ", " & _
						 "tb_mascli_1 = " & NTSCStr(.Item("tb_mascli_1")) & ", tb_mascli_2 = " & NTSCStr(.Item("tb_mascli_2")) & ", " & _
						 "tb_mascli_3 = " & NTSCStr(.Item("tb_mascli_3")) & ", tb_mascli_4 = " & NTSCStr(.Item("tb_mascli_4")) & ", " & _
						 "tb_mascli_5 = " & NTSCStr(.Item("tb_mascli_5")) & ", tb_mascli_6 = " & NTSCStr(.Item("tb_mascli_6")) & ", " & _
						 "tb_mascli_7 = " & NTSCStr(.Item("tb_mascli_7")) & ", tb_mascli_8 = " & NTSCStr(.Item("tb_mascli_8")) & ", " & _
						 "tb_mascli_9 = " & NTSCStr(.Item("tb_mascli_9")) & ", tb_mascli_10 = " & NTSCStr(.Item("tb_mascli_10")) & ","

				strSQL = strSQL & " tb_masfor_1 = " & NTSCStr(.Item("tb_masfor_1")) & ", tb_masfor_2 = " & NTSCStr(.Item("tb_masfor_2")) & ", " & _
						 "tb_masfor_3 = " & NTSCStr(.Item("tb_masfor_3")) & ", tb_masfor_4 = " & NTSCStr(.Item("tb_masfor_4")) & ", " & _
						 "tb_masfor_5 = " & NTSCStr(.Item("tb_masfor_5")) & ", tb_masfor_6 = " & NTSCStr(.Item("tb_masfor_6")) & ", " & _
						 "tb_masfor_7 = " & NTSCStr(.Item("tb_masfor_7")) & ", tb_masfor_8 = " & NTSCStr(.Item("tb_masfor_8")) & ", " & _
						 "tb_masfor_9 = " & NTSCStr(.Item("tb_masfor_9")) & ", tb_masfor_10 = " & NTSCStr(.Item("tb_masfor_10")) & ", " & _
						 "tb_mesech = " & NTSCStr(.Item("tb_mesech")) & ", tb_crediva = " & CDblSQL(NTSCStr(.Item("tb_crediva"))) & ", " & _
						 "tb_uffiva = " & CStrSQL(NTSCStr(.Item("tb_uffiva"))) & ", tb_escomp = " & NTSCStr(.Item("tb_escomp")) & ", " & _
						 "tb_codatt = " & CStrSQL(NTSCStr(.Item("tb_codatt"))) & ", tb_mentri = " & CStrSQL(NTSCStr(.Item("tb_mentri"))) & ", " & _
						 "tb_dtulliq = " & CDataSQL(NTSCStr(.Item("tb_dtulliq"))) & ", tb_plafond = " & CDblSQL(NTSCStr(.Item("tb_plafond"))) & ", " & _
						 "tb_ventil = " & CStrSQL(NTSCStr(.Item("tb_ventil"))) & ","

				strSQL = strSQL & " tb_aztmacq_1 = " & NTSCStr(.Item("tb_aztmacq_1")) & ", tb_aztmacq_2 = " & NTSCStr(.Item("tb_aztmacq_2")) & ", " & _
						 "tb_aztmacq_3 = " & NTSCStr(.Item("tb_aztmacq_3")) & ", tb_aztmacq_4 = " & NTSCStr(.Item("tb_aztmacq_4")) & ", " & _
						 "tb_aztmacq_5 = " & NTSCStr(.Item("tb_aztmacq_5")) & ", tb_aztmacq_6 = " & NTSCStr(.Item("tb_aztmacq_6")) & ", " & _
						 "tb_aztmacq_7 = " & NTSCStr(.Item("tb_aztmacq_7")) & ", tb_aztmacq_8 = " & NTSCStr(.Item("tb_aztmacq_8")) & ", " & _
						 "tb_aztmacq_9 = " & NTSCStr(.Item("tb_aztmacq_9")) & ", tb_dtullg = " & CDataSQL(NTSCStr(.Item("tb_dtullg"))) & ", " & _
						 "tb_rgullg = " & NTSCStr(.Item("tb_rgullg")) & ", tb_riullg = " & NTSCStr(.Item("tb_riullg")) & ", " & _
						 "tb_prdalg = " & CDblSQL(NTSCStr(.Item("tb_prdalg"))) & ", tb_pravlg = " & CDblSQL(NTSCStr(.Item("tb_pravlg"))) & ", " & _
						 "tb_dtulel = " & CDataSQL(NTSCStr(.Item("tb_dtulel"))) & ", tb_rgulel = " & NTSCStr(.Item("tb_rgulel")) & ", " & _
						 "tb_dtulgm = " & CDataSQL(NTSCStr(.Item("tb_dtulgm"))) & ", tb_riulgm = " & NTSCStr(.Item("tb_riulgm")) & ", " & _
						 "tb_prcagm = " & CDblSQL(NTSCStr(.Item("tb_prcagm"))) & ", tb_prscgm = " & CDblSQL(NTSCStr(.Item("tb_prscgm"))) & ", " & _
						 "tb_dtulap = " & CDataSQL(NTSCStr(.Item("tb_dtulap"))) & ", tb_dtulst = " & CDataSQL(NTSCStr(.Item("tb_dtulst"))) & ", " & _
						 "tb_dtatsw = " & CDataSQL(NTSCStr(.Item("tb_dtatsw"))) & ", tb_oratsw = " & NTSCStr(.Item("tb_oratsw")) & _
						 " WHERE codditt = " & CStrSQL(strlbCoddittDest)
				Execute(strSQL)

				' The first UPDATE covered tb_codanaz through tb_oratsw. This second one, built
				' from the same origin row, covers tb_dtavsw through tb_codtcdc.
				strSQL = "UPDATE tabanaz SET tb_dtavsw = " & CDataSQL(NTSCStr(.Item("tb_dtavsw"))) & ", " & _
						 "tb_oravsw = " & NTSCStr(.Item("tb_oravsw")) & ", tb_dtulrv = " & CDataSQL(NTSCStr(.Item("tb_dtulrv"))) & ", " & _
						 "tb_dtulsv = " & CDataSQL(NTSCStr(.Item("tb_dtulsv"))) & ", tb_recuiva = " & CDblSQL(NTSCStr(.Item("tb_recuiva"))) & ", " & _
						 "tb_ac12iva = " & CDblSQL(NTSCStr(.Item("tb_ac12iva"))) & ", tb_dtulrci = " & CDataSQL(NTSCStr(.Item("tb_dtulrci"))) & ", " & _
						 "tb_dtulrcv = " & CDataSQL(NTSCStr(.Item("tb_dtulrcv"))) & ", tb_rgulrci = " & NTSCStr(.Item("tb_rgulrci")) & ", " & _
						 "tb_rgulrcv = " & NTSCStr(.Item("tb_rgulrcv")) & ", tb_dtulaca = " & CDataSQL(NTSCStr(.Item("tb_dtulaca"))) & ", " & _
						 "tb_natura = " & NTSCStr(.Item("tb_natura")) & ", tb_descatt = " & CStrSQL(NTSCStr(.Item("tb_descatt"))) & ", " & _
						 "tb_subcdat = " & NTSCStr(.Item("tb_subcdat")) & ", tb_dtulppj = " & CDataSQL(NTSCStr(.Item("tb_dtulppj"))) & ", " & _
						 "tb_dtulmrp = " & CDataSQL(NTSCStr(.Item("tb_dtulmrp"))) & ", tb_plafond2 = " & CDblSQL(NTSCStr(.Item("tb_plafond2"))) & ", " & _
						 "tb_plafond3 = " & CDblSQL(NTSCStr(.Item("tb_plafond3"))) & ","

				strSQL = strSQL & " tb_dtulplaf = " & CDataSQL(NTSCStr(.Item("tb_dtulplaf"))) & ", tb_dtulplaf2 = " & CDataSQL(NTSCStr(.Item("tb_dtulplaf2"))) & ", " & _
						 "tb_dtulplaf3 = " & CDataSQL(NTSCStr(.Item("tb_dtulplaf3"))) & ", tb_codattx = " & CStrSQL(NTSCStr(.Item("tb_codattx"))) & ", " & _
						 "tb_multatt = " & CStrSQL(NTSCStr(.Item("tb_multatt"))) & ", tb_regautotr = " & CStrSQL(NTSCStr(.Item("tb_regautotr"))) & ", " & _
						 "tb_crivacomp = " & CDblSQL(NTSCStr(.Item("tb_crivacomp"))) & ", tb_crivacut = " & CDblSQL(NTSCStr(.Item("tb_crivacut"))) & ", " & _
						 "tb_crivacompa = " & CDblSQL(NTSCStr(.Item("tb_crivacompa"))) & ", tb_crivacuta = " & CDblSQL(NTSCStr(.Item("tb_crivacuta"))) & ", " & _
						 "tb_intraper = " & CStrSQL(NTSCStr(.Item("tb_intraper"))) & ", tb_intraperacq = " & CStrSQL(NTSCStr(.Item("tb_intraperacq"))) & ", " & _
						 "tb_azcodpcon = " & CStrSQL(NTSCStr(.Item("tb_azcodpcon"))) & ", tb_azgestscad = " & CStrSQL(NTSCStr(.Item("tb_azgestscad"))) & ", " & _
						 "tb_azcodstud = " & NTSCStr(.Item("tb_azcodstud")) & ", tb_azcodgrua = " & NTSCStr(.Item("tb_azcodgrua")) & ","

				strSQL = strSQL & "   tb_azcoddpr = " & CStrSQL(NTSCStr(.Item("tb_azcoddpr"))) & ", tb_azsolo740 = " & CStrSQL(NTSCStr(.Item("tb_azsolo740"))) & ", " & _
						 "tb_pgullg = " & NTSCStr(.Item("tb_pgullg")) & ", tb_azdoppes = " & CStrSQL(NTSCStr(.Item("tb_azdoppes"))) & ", " & _
						 "tb_escompp = " & NTSCStr(.Item("tb_escompp")) & ", tb_dtullgp = " & CDataSQL(NTSCStr(.Item("tb_dtullgp"))) & ", " & _
						 "tb_rgullgp = " & NTSCStr(.Item("tb_rgullgp")) & ", tb_riullgp = " & NTSCStr(.Item("tb_riullgp")) & ", " & _
						 "tb_prdalgp = " & CDblSQL(NTSCStr(.Item("tb_prdalgp"))) & ", tb_pravlgp = " & CDblSQL(NTSCStr(.Item("tb_pravlgp"))) & ", " & _
						 "tb_pgullgp = " & NTSCStr(.Item("tb_pgullgp")) & ", tb_aznrtipo = " & CStrSQL(NTSCStr(.Item("tb_aznrtipo"))) & ", " & _
						 "tb_aznranid = " & NTSCStr(.Item("tb_aznranid")) & ", tb_aznranrf = " & NTSCStr(.Item("tb_aznranrf")) & ", " & _
						 "tb_codstatos = " & NTSCStr(.Item("tb_codstatos")) & ", tb_azesconc = " & CStrSQL(NTSCStr(.Item("tb_azesconc"))) & ", " & _
						 "tb_datascad = " & CDataSQL(NTSCStr(.Item("tb_datascad"))) & ", tb_siglasoc = " & CStrSQL(NTSCStr(.Item("tb_siglasoc"))) & ", " & _
						 "tb_azcodabi = " & NTSCStr(.Item("tb_azcodabi")) & ", tb_azcodcab = " & NTSCStr(.Item("tb_azcodcab")) & ", " & _
						 "tb_azrifriba = " & CStrSQL(NTSCStr(.Item("tb_azrifriba"))) & ", tb_azcodcc = " & CStrSQL(NTSCStr(.Item("tb_azcodcc"))) & ", " & _
						 "tb_azcodcaf = " & NTSCStr(.Item("tb_azcodcaf")) & ", tb_azdichuni = " & CStrSQL(NTSCStr(.Item("tb_azdichuni"))) & ","

				strSQL = strSQL & " tb_flriccf = " & CStrSQL(NTSCStr(.Item("tb_flriccf"))) & ", tb_capdelco = " & CDblSQL(NTSCStr(.Item("tb_capdelco"))) & ", " & _
						 "tb_capsotco = " & CDblSQL(NTSCStr(.Item("tb_capsotco"))) & ", tb_capverco = " & CDblSQL(NTSCStr(.Item("tb_capverco"))) & ", " & _
						 "tb_capvalaz = " & CDblSQL(NTSCStr(.Item("tb_capvalaz"))) & ", tb_capnumaz = " & CDblSQL(NTSCStr(.Item("tb_capnumaz"))) & ", " & _
						 "tb_dtulvcs = " & CDataSQL(NTSCStr(.Item("tb_dtulvcs"))) & ", tb_dtulvat = " & CDataSQL(NTSCStr(.Item("tb_dtulvat"))) & ", " & _
						 "tb_dtulvng = " & CDataSQL(NTSCStr(.Item("tb_dtulvng"))) & ", tb_dtulliqtri = " & CDataSQL(NTSCStr(.Item("tb_dtulliqtri"))) & ", " & _
						 "tb_dtulcalamm = " & CDataSQL(NTSCStr(.Item("tb_dtulcalamm"))) & ", tb_dtulcontce = " & CDataSQL(NTSCStr(.Item("tb_dtulcontce"))) & ", " & _
						 "tb_dtulregce = " & CDataSQL(NTSCStr(.Item("tb_dtulregce"))) & ", tb_pgulregce = " & CDblSQL(NTSCDec(.Item("tb_pgulregce"))) & ", " & _
						 "tb_azcodpcca = " & CStrSQL(NTSCStr(.Item("tb_azcodpcca"))) & ", tb_codtcdc = " & CDblSQL(NTSCInt(.Item("tb_codtcdc"))) & _
						 " WHERE codditt = " & CStrSQL(strlbCoddittDest)
				Execute(strSQL)
			End With

			bRet = True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try

		Return bRet
	End Function

	''' <summary>
	''' Returns tb_azcodpcon of one company from the current database in ds as TABANAZ. An unknown
	''' code gives an empty table.
	''' </summary>
	Public Overridable Function ImportaSelectTabanaz(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"SELECT tb_azcodpcon " & _
				"FROM tabanaz " & _
				"WHERE codditt = " & CStrSQL(strDitta)

			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABANAZ")

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Lists the per-company, non-temporary tables from ordertbl in ot_order sequence. TABANAZ and
	''' ANAZUL are left out, compared through UPPER, so they are excluded whatever case ot_nometab
	''' is stored in.
	''' </summary>
	Public Overridable Function ImportaGetOrderTbl(ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"SELECT ot_order, ot_nometab FROM ordertbl " & _
				"WHERE ot_perditta = 'S' AND ot_istmp = 'N' AND UPPER(ot_nometab) <> 'TABANAZ' AND UPPER(ot_nometab) <> 'ANAZUL' " & _
				" ORDER BY ot_order"

			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ORDERTBL")

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Deletes the company's rows from the table named by strot_nometab. The name is inserted into
	''' the statement exactly as given.
	''' </summary>
	Public Overridable Function ImportaDeleteTabella(ByVal strDitta As String, ByVal strot_nometab As String) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
			   "DELETE FROM " & strot_nometab & " WHERE codditt = " & CStrSQL(strDitta)
			Execute(strSQL)

			Return True
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Copies rows inside the current database with a single INSERT … SELECT. The origin company's
	''' rows are selected with the expression list strElenco1 and inserted into the columns listed
	''' in strElenco. No code replacement happens here, so the codditt of the new rows is whatever
	''' strElenco1 yields in that position. The two lists must match position by position.
	''' </summary>
	Public Overridable Function ImportaInsertIntoTabella(ByVal strot_nometab As String, ByVal strElenco As String, _
			ByVal strElenco1 As String, ByVal stredCoddittOr As String) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"INSERT INTO " & strot_nometab & " (" & strElenco & ")  " & _
				" SELECT " & strElenco1 & " FROM " & strot_nometab & " WHERE codditt = " & CStrSQL(stredCoddittOr)
			Execute(strSQL)

			Return True
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Applies the optional post-import adjustments to the destination company; each flag acts on
	''' its own. bckScollegaAG zeroes an_codanag. bckAbilPS and bckDisabPS set an_partite,
	''' an_scaden, tb_ventil and tb_azgestscad to 'S' or 'N'. bckSvuotaPN deletes the journal and
	''' register tables. The anagra updates skip rows with an_tipo 'S'. If both bckAbilPS and
	''' bckDisabPS are True, the disable block runs second and its 'N' values are what remain.
	''' </summary>
	Public Overridable Function ImportaElaborazioniParticolari(ByVal bckScollegaAG As Boolean, _
			ByVal bckAbilPS As Boolean, _
			ByVal bckDisabPS As Boolean, _
			ByVal bckSvuotaPN As Boolean, _
			ByVal strlbCoddittDest As String) As Boolean
		Dim strSQL As String = ""

		Try
			If bckScollegaAG Then
				'Scollega anagrafica
				strSQL = _
				"UPDATE anagra set an_codanag = 0 " & _
				"where codditt = " & CStrSQL(strlbCoddittDest) & " and an_tipo <> 'S' "

				Execute(strSQL)
			End If

			If bckAbilPS Then
				'Abilita valutazione partite e scadenze 
				strSQL = _
				"UPDATE anagra set an_partite = 'S', an_scaden = 'S' " & _
				"where codditt = " & CStrSQL(strlbCoddittDest) & " and an_tipo <> 'S' "

				Execute(strSQL)

				'Abilita ventilazione e scadenti
				strSQL = _
				"UPDATE tabanaz set tb_ventil = 'S', tb_azgestscad = 'S' " & _
				"where codditt = " & CStrSQL(strlbCoddittDest) & "  "

				Execute(strSQL)
			End If


			If bckDisabPS Then
				'Disabilita valutazione partite e scadenze 
				strSQL = _
				"UPDATE anagra set an_partite = 'N', an_scaden = 'N' " & _
				"where codditt = " & CStrSQL(strlbCoddittDest) & " and an_tipo <> 'S' "

				Execute(strSQL)

				'Disabilita ventilazione e scadenti
				strSQL = _
				"UPDATE tabanaz set tb_ventil = 'N', tb_azgestscad = 'N' " & _
				"where codditt = " & CStrSQL(strlbCoddittDest) & "  "

				Execute(strSQL)
			End If


			' Unlike EliminaCG_1, this block deletes the tabduri rows instead of rewinding them to
			' the start of their year.
			If bckSvuotaPN Then
				'Svuota prima nota 
				strSQL = _
				"DELETE from PRINCPAG " & _
				"where codditt = " & CStrSQL(strlbCoddittDest) & " "

				Execute(strSQL)


				strSQL = _
				"DELETE from PRFATT " & _
				"where codditt = " & CStrSQL(strlbCoddittDest) & " "

				Execute(strSQL)


				strSQL = _
				"DELETE from PNNOTE " & _
				"where codditt = " & CStrSQL(strlbCoddittDest) & " "

				Execute(strSQL)


				strSQL = _
				"DELETE from MOVUSAT " & _
				"where codditt = " & CStrSQL(strlbCoddittDest) & " "

				Execute(strSQL)

				strSQL = _
				"DELETE from MOVIVA " & _
				"where codditt = " & CStrSQL(strlbCoddittDest) & " "

				Execute(strSQL)

				strSQL = _
				"DELETE from SCADEN " & _
				"where codditt = " & CStrSQL(strlbCoddittDest) & " "

				Execute(strSQL)


				strSQL = _
				"DELETE from PRINOT " & _
				"where codditt = " & CStrSQL(strlbCoddittDest) & " "

				Execute(strSQL)


				strSQL = _
				"DELETE from PRINCOMP " & _
				"where codditt = " & CStrSQL(strlbCoddittDest) & " "

				Execute(strSQL)



				strSQL = _
				"DELETE from TABDURI " & _
				"where codditt = " & CStrSQL(strlbCoddittDest) & " "

				Execute(strSQL)


				strSQL = _
				"DELETE from TABPRIV " & _
				"where codditt = " & CStrSQL(strlbCoddittDest) & " "

				Execute(strSQL)

				strSQL = _
				"DELETE from TABREGB " & _
				"where codditt = " & CStrSQL(strlbCoddittDest) & " "

				Execute(strSQL)


				strSQL = _
				"DELETE from TABPRVE " & _
				"where codditt = " & CStrSQL(strlbCoddittDest) & " "

				Execute(strSQL)


				strSQL = _
				"DELETE from TABLIPE " & _
				"where codditt = " & CStrSQL(strlbCoddittDest) & " "

				Execute(strSQL)


				strSQL = _
				"DELETE from TABPRCR " & _
				"where codditt = " & CStrSQL(strlbCoddittDest) & " "

				Execute(strSQL)

				strSQL = _
				"DELETE from ESTROMIS " & _
				"where codditt = " & CStrSQL(strlbCoddittDest) & " "

				Execute(strSQL)

			End If
			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try

	End Function

	''' <summary>
	''' Does the same copy as ImportaInsertIntoTabella, but in two steps inside the current
	''' database. Origin rows are first read into memory, then inserted with one statement per row
	''' using values from GetQueryInsertValue. strElenco1 is the select list and strElenco the
	''' insert column list, so both must name matching columns in the same order.
	''' </summary>
	Public Overridable Function ImportaSelectPoiInsertIntoTabella(ByVal strot_nometab As String, ByVal strElenco As String, _
			ByVal strElenco1 As String, ByVal stredCoddittOr As String) As Boolean
		Dim ds As DataSet = Nothing
		Dim i As Integer
		Dim strInsert As String
		Dim strSQL As String = ""

		Try
			strSQL = _
			" SELECT " & strElenco1 & " FROM " & strot_nometab & " " & _
			"WHERE codditt = " & CStrSQL(stredCoddittOr)
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABELLA")

			' For TABNUMA, a tb_numserie that NTSCStr turns into an empty string is replaced with
			' a single space before any INSERT is built. The edit is made only in the in-memory
			' DataTable.
			If strot_nometab.ToUpper = "TABNUMA" Then
				For i = 0 To ds.Tables("TABELLA").Rows.Count - 1
					If NTSCStr(ds.Tables("TABELLA").Rows(i).Item("tb_numserie")) = "" Then
						ds.Tables("TABELLA").Rows(i).Item("tb_numserie") = " "
					End If
				Next
			End If

			For i = 0 To ds.Tables("TABELLA").Rows.Count - 1
				strInsert = GetQueryInsertValue(ds.Tables("TABELLA"), ds.Tables("TABELLA").Rows(i), "")

				strSQL = _
				"INSERT INTO " & strot_nometab & " (" & strElenco & ") VALUES " & strInsert
				Execute(strSQL)
			Next

			Return True
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function


	''' <summary>
	''' Replaces the destination company's listini rows that match strWhere with copies of the
	''' origin company's matching rows, read from the import database or the current one. strWhere
	''' is appended raw after AND in both the SELECT and the DELETE, so it must be valid SQL against
	''' listini. Each INSERT names its 21 columns and sets codditt to strlbCoddittDest.
	''' </summary>
	Public Overridable Function CopiaDatiLis(ByVal strWhere As String, ByVal strlbCoddittDest As String, _
			ByVal bopAltrodb As Boolean, ByVal stredCoddittOr As String, ByVal strImportServer As String, _
			ByVal strImportDatabase As String, ByVal strImportUtente As String, _
			 ByVal strImportPassword As String) As Boolean

		Dim i As Integer
		Dim strSQL As String = ""
		Dim ds As DataSet = Nothing

		Try
			strSQL = "SELECT listini.* FROM listini"
			strSQL = strSQL & " WHERE listini.codditt = " & CStrSQL(stredCoddittOr) & " AND " & strWhere
			If bopAltrodb Then
				ds = ImportRecordset(strSQL, "LISTINI", strImportServer, strImportDatabase, strImportUtente, strImportPassword)
			Else
				ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "LISTINI")
			End If

			' With no origin rows, the destination is left untouched: the DELETE runs only when
			' there are rows to put back.
			If ds.Tables("LISTINI").Rows.Count = 0 Then
				Return True
			End If

			' The DELETE uses the same strWhere as the read, so the destination rows removed are
			' the ones that same condition selects for the destination code. The INSERTs go to the
			' current database even when the read came from another one.
			strSQL = "DELETE FROM listini " & _
					 "WHERE listini.codditt = " & CStrSQL(strlbCoddittDest) & " AND " & strWhere
			Execute(strSQL)

			For i = 0 To ds.Tables("LISTINI").Rows.Count - 1
				With ds.Tables("LISTINI").Rows(i)
					strSQL = "INSERT INTO listini (codditt, lc_codart, lc_codlavo, lc_conto, lc_codvalu, lc_codtpro, lc_listino, lc_datagg, lc_tipo, lc_prezzo, " & _
							 "lc_datscad, lc_daquant, lc_aquant, lc_perqta, lc_unmis, lc_note, lc_netto, lc_fase, lc_ultagg, lc_codcas, lc_coddest) VALUES (" & _
							 CStrSQL(strlbCoddittDest) & "," & CStrSQL(.Item("lc_codart")) & "," & NTSCStr(.Item("lc_codlavo")) & "," & NTSCStr(.Item("lc_conto")) & "," & _
							 NTSCStr(.Item("lc_codvalu")) & "," & NTSCStr(.Item("lc_codtpro")) & "," & NTSCStr(.Item("lc_listino")) & "," & CDataSQL(NTSCDate(.Item("lc_datagg"))) & "," & _
							 CStrSQL(.Item("lc_tipo")) & "," & CDblSQL(NTSCDec(.Item("lc_prezzo"))) & "," & CDataSQL(NTSCDate(.Item("lc_datscad"))) & "," & _
							 CDblSQL(NTSCDec(.Item("lc_daquant"))) & "," & CDblSQL(NTSCDec(.Item("lc_aquant"))) & "," & CDblSQL(NTSCDec(.Item("lc_perqta"))) & "," & _
							 CStrSQL(.Item("lc_unmis")) & "," & CStrSQL(.Item("lc_note")) & "," & _
							 CStrSQL(.Item("lc_netto")) & "," & NTSCStr(.Item("lc_fase")) & "," & CDataSQL(NTSCDate(.Item("lc_ultagg"))) & "," & CStrSQL(.Item("lc_codcas")) & ", " & _
							 NTSCStr(.Item("lc_coddest")) & ")"
				End With
				Execute(strSQL)
			Next

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Same pattern as CopiaDatiLis for perprov: read the origin rows matching strWhere, return
	''' True if there are none, otherwise delete the destination's matching rows and insert 14 named
	''' columns per row with codditt set to strlbCoddittDest. The DELETE here filters on an
	''' unqualified codditt.
	''' </summary>
	Public Overridable Function CopiaDatiProv(ByVal strWhere As String, ByVal strlbCoddittDest As String, _
		   ByVal bopAltrodb As Boolean, ByVal stredCoddittOr As String, ByVal strImportServer As String, _
		   ByVal strImportDatabase As String, ByVal strImportUtente As String, _
			ByVal strImportPassword As String) As Boolean

		Dim i As Integer
		Dim strSQL As String = ""
		Dim ds As DataSet = Nothing

		Try
			strSQL = "SELECT perprov.* FROM perprov"
			strSQL = strSQL & " WHERE perprov.codditt = " & CStrSQL(stredCoddittOr) & " AND " & strWhere
			If bopAltrodb Then
				ds = ImportRecordset(strSQL, "PERPROV", strImportServer, strImportDatabase, strImportUtente, strImportPassword)
			Else
				ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "PERPROV")
			End If

			' As with listini, an empty origin selection skips the DELETE, so existing destination
			' rows survive.
			If ds.Tables("PERPROV").Rows.Count = 0 Then
				Return True
			End If

			strSQL = "DELETE FROM perprov " & _
					 "WHERE codditt = " & CStrSQL(strlbCoddittDest) & " AND " & strWhere
			Execute(strSQL)

			For i = 0 To ds.Tables("PERPROV").Rows.Count - 1
				With ds.Tables("PERPROV").Rows(i)

					strSQL = _
					"INSERT INTO perprov (codditt, per_codcage, per_codart, per_conto, per_clpran, " & _
					"per_clprar, per_provv, per_datagg, per_datscad, per_codtpro, per_vprovv, " & _
					"per_unmis, per_ultagg, per_coddest) VALUES (" & _
						CStrSQL(strlbCoddittDest) & "," & NTSCStr(.Item("per_codcage")) & "," & CStrSQL(.Item("per_codart")) & "," & _
						NTSCStr(.Item("per_conto")) & "," & NTSCStr(.Item("per_clpran")) & "," & NTSCStr(.Item("per_clprar")) & "," & _
						CDblSQL(NTSCDec(.Item("per_provv"))) & "," & CDataSQL(NTSCDate(.Item("per_datagg"))) & "," & CDataSQL(NTSCDate(.Item("per_datscad"))) & "," & _
						NTSCStr(.Item("per_codtpro")) & "," & CDblSQL(NTSCDec(.Item("per_vprovv"))) & "," & _
						CStrSQL(.Item("per_unmis")) & "," & CDataSQL(NTSCDate(.Item("per_ultagg"))) & "," & NTSCStr(.Item("per_coddest")) & ")"
				End With
				Execute(strSQL)
			Next

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Same pattern as CopiaDatiLis for sconti: read the origin rows matching strWhere, return True
	''' if there are none, otherwise delete the destination's matching rows and insert 20 named
	''' columns per row. The six discount values and both quantity limits go through NTSCDec and
	''' CDblSQL, and both dates go through NTSCDate and CDataSQL.
	''' </summary>
	Public Overridable Function CopiaDatiScon(ByVal strWhere As String, ByVal strlbCoddittDest As String, _
		   ByVal bopAltrodb As Boolean, ByVal stredCoddittOr As String, ByVal strImportServer As String, _
		   ByVal strImportDatabase As String, ByVal strImportUtente As String, _
		   ByVal strImportPassword As String) As Boolean

		Dim i As Integer
		Dim strSQL As String = ""
		Dim ds As DataSet = Nothing

		Try
			strSQL = "SELECT sconti.* FROM sconti"
			strSQL = strSQL & " WHERE sconti.codditt = " & CStrSQL(stredCoddittOr) & " AND " & strWhere
			If bopAltrodb Then
				ds = ImportRecordset(strSQL, "SCONTI", strImportServer, strImportDatabase, strImportUtente, strImportPassword)
			Else
				ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "SCONTI")
			End If

			If ds.Tables("SCONTI").Rows.Count = 0 Then
				Return True
			End If

			strSQL = "DELETE FROM sconti " & _
					 "WHERE sconti.codditt = " & CStrSQL(strlbCoddittDest) & " AND " & strWhere
			Execute(strSQL)

			For i = 0 To ds.Tables("SCONTI").Rows.Count - 1
				With ds.Tables("SCONTI").Rows(i)

					strSQL = _
					"INSERT INTO sconti (codditt, so_codart, so_conto, so_clscan, so_clscar, " & _
					"so_scont1, so_scont2, so_scont3, so_datagg, so_datscad, so_codtpro, " & _
					"so_daquant, so_aquant, so_scont4, so_scont5, so_scont6, so_unmis, " & _
					"so_fase, so_ultagg, so_coddest) VALUES (" & _
						CStrSQL(strlbCoddittDest) & "," & CStrSQL(.Item("so_codart")) & "," & NTSCStr(.Item("so_conto")) & "," & _
						NTSCStr(.Item("so_clscan")) & "," & NTSCStr(.Item("so_clscar")) & "," & CDblSQL(NTSCDec(.Item("so_scont1"))) & "," & _
						CDblSQL(NTSCDec(.Item("so_scont2"))) & "," & CDblSQL(NTSCDec(.Item("so_scont3"))) & "," & CDataSQL(NTSCDate(.Item("so_datagg"))) & "," & _
						CDataSQL(NTSCDate(.Item("so_datscad"))) & "," & NTSCStr(.Item("so_codtpro")) & "," & CDblSQL(NTSCDec(.Item("so_daquant"))) & "," & _
						CDblSQL(NTSCDec(.Item("so_aquant"))) & "," & CDblSQL(NTSCDec(.Item("so_scont4"))) & "," & CDblSQL(NTSCDec(.Item("so_scont5"))) & "," & _
						CDblSQL(NTSCDec(.Item("so_scont6"))) & "," & CStrSQL(.Item("so_unmis")) & "," & NTSCStr(.Item("so_fase")) & "," & _
						CDataSQL(NTSCDate(.Item("so_ultagg"))) & "," & NTSCStr(.Item("so_coddest")) & ")"
				End With
				Execute(strSQL)
			Next

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Opens a connection to another SQL Server database through the provider factory for DBAZI.
	''' Both connection-string forms set LANGUAGE to us_english and APP to Business. If Open fails,
	''' the error is swallowed and Nothing is returned. On success the caller owns the open
	''' connection and must close it.
	''' </summary>
	Public Overridable Function ImportConnettiSql(ByVal strImportServer As String, ByVal strImportDatabase As String, _
												   ByVal strImportUtente As String, ByVal strImportPassword As String) As Data.Common.DbConnection
		Dim myConn As Common.DbConnection = Nothing
		Dim cn As Common.DbConnection
		Dim strC As String

		Try
			' User and password both equal to "*" select integrated security
			' (Trusted_Connection=Yes). Any other pair is passed as UID and pwd.
			If strImportUtente = "*" And strImportPassword = "*" Then
				strC = "Server=" & strImportServer & ";Database=" & strImportDatabase & ";Trusted_Connection=Yes;LANGUAGE=us_english;APP=Business"
			Else
				strC = "Server=" & strImportServer & ";Database=" & strImportDatabase & ";UID=" & strImportUtente & ";pwd=" & strImportPassword & ";LANGUAGE=us_english;APP=Business"
			End If
			myConn = GetFactory(CLE__APP.DBTIPO.DBAZI).CreateConnection() : myConn.ConnectionString = strC

			Try
				myConn.Open()
			Catch ex As Exception
				cn = Nothing
				Return cn
			End Try

			cn = myConn

			Return cn

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Runs a query on another database and returns a new DataSet. The last table in it is renamed
	''' strNomeTabella, and every column name in that table is lower-cased. The command timeout
	''' follows oApp.Db.QueryTimeOut. The connection is closed on success and again in the Finally,
	''' so no connection stays open after the call.
	''' </summary>
	Public Overridable Function ImportRecordset(ByVal strQuery As String, ByVal strNomeTabella As String, _
			ByVal strImportServer As String, ByVal strImportDatabase As String, ByVal strImportUtente As String, _
			ByVal strImportPassword As String) As DataSet
		Dim ds As DataSet = New DataSet()
		Dim myConn As Common.DbConnection = Nothing
		Dim myComm As Common.DbCommand = Nothing
		Dim myAdapter As Common.DbDataAdapter = Nothing
		Dim i As Integer

		Try
			' myConn is always Nothing at this point, so every call opens a new connection. If
			' ImportConnettiSql returned Nothing, creating the command throws,
			' which surfaces as NTSException.
			If myConn Is Nothing Then
				myConn = ImportConnettiSql(strImportServer, strImportDatabase, strImportUtente, strImportPassword)
			End If
			myComm = myConn.CreateCommand() : myComm.CommandText = strQuery
			myComm.CommandTimeout = oApp.Db.QueryTimeOut

			myAdapter = GetFactory(CLE__APP.DBTIPO.DBAZI).CreateDataAdapter() : myAdapter.SelectCommand = myComm
			' Fill adds the query's result as a table of the fresh DataSet, and the last table in
			' the set is the one renamed below.
			myAdapter.Fill(ds)

			ds.Tables(ds.Tables.Count - 1).TableName = strNomeTabella

			myConn.Close()

			For i = 0 To ds.Tables(strNomeTabella).Columns.Count - 1
				ds.Tables(strNomeTabella).Columns(i).ColumnName = ds.Tables(strNomeTabella).Columns(i).ColumnName.ToLower
			Next

			Return ds

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strQuery, oApp.InfoError))
		Finally
			If Not myConn Is Nothing Then myConn.Close()
		End Try
	End Function


	''' <summary>
	''' Returns in dttImport the schema table that a reader reports for SELECT * FROM strTabella on
	''' the given server and database. lTipoReader 1 uses CommandBehavior.KeyInfo, which fills the
	''' IsKey column that CopiaDati relies on; any other value reads without key information. The
	''' reader is closed right after GetSchemaTable. If ImportConnettiSql returns Nothing,
	''' CreateCommand throws and an NTSException results.
	''' </summary>
	Public Overridable Function ElencoCampiStructDb(ByVal strTabella As String, _
			ByVal strImportServer As String, ByVal strImportDatabase As String, _
			ByVal strImportUtente As String, ByVal strImportPassword As String, _
			ByVal lTipoReader As Integer, ByRef dttImport As DataTable) As Boolean

		Dim dr As Common.DbDataReader
		Dim strSQL As String = ""
		Dim myConn As Common.DbConnection = Nothing
		Dim myComm As Common.DbCommand = Nothing
		Dim myAdapter As Common.DbDataAdapter = Nothing

		Try
			strSQL = "SELECT * FROM " & strTabella
			If myConn Is Nothing Then
				myConn = ImportConnettiSql(strImportServer, strImportDatabase, strImportUtente, strImportPassword)
			End If
			myComm = myConn.CreateCommand() : myComm.CommandText = strSQL
			myComm.CommandTimeout = oApp.Db.QueryTimeOut

			If lTipoReader = 1 Then
				dr = myComm.ExecuteReader(CommandBehavior.KeyInfo)
			Else
				dr = myComm.ExecuteReader()
			End If

			dttImport = dr.GetSchemaTable
			dr.Close()
			myConn.Close()

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		Finally
			If Not myConn Is Nothing Then myConn.Close()
		End Try
	End Function

	''' <summary>
	''' Returns tb_azcodpcon of one company in ds as table TABELLA. The value comes from the import
	''' database when bopAltrodb is True, otherwise from the current one.
	''' </summary>
	Public Overridable Function ControllaTabAnaz(ByVal strDitta As String, _
			ByVal bopAltrodb As Boolean, ByVal strImportServer As String, _
			ByVal strImportDatabase As String, ByVal strImportUtente As String, _
			ByVal strImportPassword As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = _
				"SELECT tb_azcodpcon " & _
				"FROM tabanaz " & _
				"WHERE codditt = " & CStrSQL(strDitta)

			If bopAltrodb Then
				ds = ImportRecordset(strSQL, "TABELLA", strImportServer, strImportDatabase, strImportUtente, strImportPassword)
			Else
				ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABELLA")
			End If


			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function


	''' <summary>
	''' Convenience overload without error text. It passes an empty string as strErrorOut, so the
	''' text the full overload writes there is discarded and only the Boolean result reaches the
	''' caller.
	''' </summary>
	Public Overridable Function ImportaDaAltroDb(ByVal strDitta As String, ByVal strTabella As String, ByVal strElenco As String, ByVal strElenco1 As String, ByVal strDbdest As String, ByVal strImportServer As String, ByVal strImportDatabase As String, ByVal strImportUtente As String, ByVal strImportPassword As String) As Boolean
		Try
			Return ImportaDaAltroDb(strDitta, strTabella, strElenco, strElenco1, strDbdest, strImportServer, strImportDatabase, strImportUtente, strImportPassword, "")
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Copies one table's rows for strDitta from another database into the current one. If
	''' CheckInvokeCustomFunction finds a custom replacement, it receives the ten arguments packed
	''' in an ArrayList, and its result plus al(9) as strErrorOut are returned instead. Otherwise
	''' rows are read with the select list strElenco1, adjusted per table, and inserted with the
	''' column list strElenco. Errors do not throw: the catch fills strErrorOut and the method
	''' returns False.
	''' </summary>
	Public Overridable Function ImportaDaAltroDb(ByVal strDitta As String, ByVal strTabella As String, ByVal strElenco As String, ByVal strElenco1 As String, ByVal strDbdest As String, ByVal strImportServer As String, ByVal strImportDatabase As String, ByVal strImportUtente As String, ByVal strImportPassword As String, ByRef strErrorOut As String) As Boolean
		Dim bRet As Boolean
		Dim ds As DataSet = Nothing
		Dim i As Integer
		Dim strSQL As String = ""
		Dim strInsert As String
		Dim strString As String()
		Dim Pos As Integer
		Try
			Dim strParam(9) As Object
			strParam(0) = strDitta
			strParam(1) = strTabella
			strParam(2) = strElenco
			strParam(3) = strElenco1
			strParam(4) = strDbdest
			strParam(5) = strImportServer
			strParam(6) = strImportDatabase
			strParam(7) = strImportUtente
			strParam(8) = strImportPassword
			strParam(9) = strErrorOut
			Dim al As New ArrayList(strParam)
			Dim oResult As Object = Nothing
			If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), al, oResult) Then
				strErrorOut = NTSCStr(al(9)) : Return CBool(oResult)
			End If

			'Carica info OR (eccetto ANAZUL e TABANAZ)
			strSQL = " SELECT " & strElenco1 & " FROM " & strTabella & " WHERE codditt = " & CStrSQL(strDitta)
			' The read always comes from the import database, as table TABELLA. strElenco1 decides
			' which columns or expressions come back and in what order, and it must match
			' strElenco position by position.
			ds = ImportRecordset(strSQL, "TABELLA", strImportServer, strImportDatabase, strImportUtente, strImportPassword)
			Select Case strTabella.ToUpper
				Case "TABNUMA"
					For i = 0 To ds.Tables("TABELLA").Rows.Count - 1
						If NTSCStr(ds.Tables("TABELLA").Rows(i).Item("tb_numserie")) = "" Then
							ds.Tables("TABELLA").Rows(i).Item("tb_numserie") = " "
						End If
					Next
				' allole rows are written through their own SqlClient connection on
				' oApp.Db.Connect, which lets the ao_ole bytes be bound as a VarBinary parameter.
				' When the generated INSERT contains the text "SystemByte[]", that text becomes
				' @binaryValue and the row's ao_ole is attached with its own length; other rows go
				' through Execute. The Finally closes the connection even on failure, and Return
				' True skips the generic insert loop below.
				Case "ALLOLE"
					Dim myconSQL As SqlClient.SqlConnection
					myconSQL = New SqlClient.SqlConnection(oApp.Db.Connect)
					myconSQL.Open()
					Dim myCommand As SqlClient.SqlCommand = Nothing
					Dim ole() As Byte = Nothing

					Try
					For i = 0 To ds.Tables("TABELLA").Rows.Count - 1
						strInsert = GetQueryInsertValue(ds.Tables("TABELLA"), ds.Tables("TABELLA").Rows(i), "")

						strSQL = _
							  "INSERT INTO " & strTabella & " (" & strElenco & ") VALUES " & strInsert

						strSQL = strSQL.Replace("SystemByte[]", "@binaryValue")
						If InStr(strSQL, "@binaryValue") <> 0 Then
							myCommand = New SqlClient.SqlCommand("", myconSQL)
							myCommand.CommandText = strSQL
							ole = _
								CType(ds.Tables("TABELLA").Rows(i).Item("ao_ole"), Byte())
							myCommand.Parameters.Add("@binaryValue", SqlDbType.VarBinary, _
							ole.Length).Value = _
							CType(ds.Tables("TABELLA").Rows(i).Item("ao_ole"), Byte())
							myCommand.ExecuteNonQuery()
						Else
							Execute(strSQL)
						End If
					Next
					Finally
						myconSQL.Close()
					End Try
					Return True
				' For movmag, a positive mm_ccnum or mm_clnum paired with an empty matching series
				' gets a single space as its series. AcceptChanges only marks these in-memory
				' edits as accepted; the rows are still written by the generic loop below.
				Case "MOVMAG"
					For i = 0 To ds.Tables("TABELLA").Rows.Count - 1
						With ds.Tables("TABELLA").Rows(i)
							If NTSCInt(.Item("mm_ccnum")) > 0 And NTSCStr(.Item("mm_ccserie")) = "" Then .Item("mm_ccserie") = " "
							If NTSCInt(.Item("mm_clnum")) > 0 And NTSCStr(.Item("mm_clserie")) = "" Then .Item("mm_clserie") = " "
						End With
					Next
					ds.Tables("TABELLA").AcceptChanges()
			End Select
			If strTabella.ToUpper = "TABNUMA" Then
				For i = 0 To ds.Tables("TABELLA").Rows.Count - 1
					If NTSCStr(ds.Tables("TABELLA").Rows(i).Item("tb_numserie")) = "" Then
						ds.Tables("TABELLA").Rows(i).Item("tb_numserie") = " "
					End If
				Next
			End If

			' One INSERT per row goes into the current database through Execute. The first failing
			' row stops the loop and is reported through strErrorOut.
			For i = 0 To ds.Tables("TABELLA").Rows.Count - 1
				strInsert = GetQueryInsertValue(ds.Tables("TABELLA"), ds.Tables("TABELLA").Rows(i), "")

				strSQL = _
					  "INSERT INTO " & strTabella & " (" & strElenco & ") VALUES " & strInsert
				Execute(strSQL)
			Next

			bRet = True


		Catch ex As Exception
			' strErrorOut gets a new line, the exception message, the translated "QUERY: " label
			' and the SQL that was running, so the caller can show which statement failed.
			strErrorOut = vbNewLine & ex.Message & " " & oApp.Tr(Me, 129616696689560547, "QUERY: ") & vbNewLine & strSQL
			Pos = (ex.Message.LastIndexOf("SqlException: ") + Len("SqlException: "))
			strString = ex.Message.Substring(Pos).Split(CType(" ", Char))
			' 2627 and 547 return False at once. Any other error falls through to Return bRet,
			' which is still False, so each failure ends in False with strErrorOut set.
			Select Case strString(0)
				Case "2627", "547"
					Return False
			End Select
		End Try
		Return bRet

	End Function
	''' <summary>
	''' Completes the bare SELECT from CopiaDati with a filter on the origin company and, when
	''' strTipo is given, on the record type. It then loads the result as table TABELLA from the
	''' import database or the current one. strSQL is ByVal, so the caller's copy keeps no WHERE and
	''' can be reused.
	''' </summary>
	Public Overridable Function GetTabellaOrigine(ByVal strSQL As String, ByVal strTabella As String, _
			ByVal stredCoddittOr As String, ByVal strTipo As String, ByVal bopAltrodb As Boolean, _
			ByVal strImportServer As String, ByVal strImportDatabase As String, _
			ByVal strImportUtente As String, ByVal strImportPassword As String, _
			ByRef ds As DataSet) As Boolean
		Try
			' codditt is qualified with the lower-cased table name because the destdiv and organig
			' queries join anagra or leads, and those tables also have a codditt column.
			strSQL = strSQL & " WHERE " & strTabella.ToLower & ".codditt = " & CStrSQL(stredCoddittOr)
			' Type filters by table: anagra and destdiv add an_tipo = strTipo, and organig adds it
			' unless strTipo is "L". anaext maps "C" to ax_tipork C, D, L and "F" to F, E, and
			' ignores other types. Any other table gets no type filter. Example: anaext with
			' strTipo "F" reads only rows whose ax_tipork is 'F' or 'E'.
			If strTipo <> "" Then
				Select Case strTabella.ToLower
					Case "anagra", "destdiv"
						strSQL = strSQL & " AND an_tipo = " & CStrSQL(strTipo)

					Case "organig"
						If strTipo <> "L" Then
							strSQL = strSQL & " AND an_tipo = " & CStrSQL(strTipo)
						End If

					Case "anaext"
						Select Case strTipo
							Case "C"
								strSQL = strSQL & " AND ax_tipork IN ('C', 'D', 'L')"
							Case "F"
								strSQL = strSQL & " AND ax_tipork IN ('F', 'E')"
						End Select

				End Select
			End If

			If bopAltrodb Then
				ds = ImportRecordset(strSQL, "TABELLA", strImportServer, strImportDatabase, strImportUtente, strImportPassword)
			Else
				ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABELLA")
			End If

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Applies the same filter logic as GetTabellaOrigine to the destination company and loads the
	''' result as TABELLA. With bopAltrodb it also reads from the import database, not the current
	''' one.
	''' </summary>
	Public Overridable Function GetTabellaDestinazione(ByVal strSQL As String, ByVal strTabella As String, _
			ByVal strlbCoddittDest As String, ByVal strTipo As String, ByVal bopAltrodb As Boolean, _
			ByVal strImportServer As String, ByVal strImportDatabase As String, _
			ByVal strImportUtente As String, ByVal strImportPassword As String, _
			ByRef ds As DataSet) As Boolean
		Try
			strSQL = strSQL & " WHERE " & strTabella.ToLower & ".codditt = " & CStrSQL(strlbCoddittDest)

			If strTipo <> "" Then
				Select Case strTabella.ToLower
					Case "anagra", "destdiv"
						strSQL = strSQL & " AND an_tipo = " & CStrSQL(strTipo)

					Case "organig"
						If strTipo <> "L" Then
							strSQL = strSQL & " AND an_tipo = " & CStrSQL(strTipo)
						End If

					Case "anaext"
						Select Case strTipo
							Case "C"
								strSQL = strSQL & " AND ax_tipork IN ('C', 'D', 'L')"
							Case "F"
								strSQL = strSQL & " AND ax_tipork IN ('F', 'E')"
						End Select

				End Select
			End If

			If bopAltrodb Then
				ds = ImportRecordset(strSQL, "TABELLA", strImportServer, strImportDatabase, strImportUtente, strImportPassword)
			Else
				ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABELLA")
			End If

			Return True

		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Loads at most one row of strModel into ds under the table name strModel. The caller gets the
	''' table's column structure from it.
	''' </summary>
	Public Overridable Function ElencoCampiGetStruttura(ByVal strModel As String, ByRef ds As DataSet) As Boolean
		Dim strSQL As String = ""

		Try
			strSQL = "SELECT TOP 1 * FROM " & strModel
			ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, strModel)
			Return True
		Catch ex As Exception
			Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Deletes the destination company's rows from strNomeTabella. strParam narrows only "anagra"
	''' by an_tipo and is ignored for every other table. The match is case-sensitive, so "ANAGRA"
	''' gets no type filter. Error 547 returns False instead of throwing.
	''' </summary>
	Public Overridable Function DelDataGetTabella(ByVal strNomeTabella As String, _
		ByVal strlbCoddittDest As String, ByVal strParam As String) As Boolean
		Dim strSQL As String = ""
		Dim Pos As Integer
		Dim strString As String()
		Try
			strSQL = "DELETE FROM " & strNomeTabella & " WHERE codditt = " & CStrSQL(strlbCoddittDest)
			If strParam <> "" Then
				Select Case strNomeTabella
					Case "anagra"
						strSQL = strSQL & " AND an_tipo = " & CStrSQL(strParam)
				End Select
			End If

			Execute(strSQL)

			Return True
		Catch ex As Exception
			' Parses the error number the same way as CopiaDatiEsegui. A message without
			' "SqlException: " makes the token come from character 13 of the message.
			Pos = (ex.Message.LastIndexOf("SqlException: ") + Len("SqlException: "))
			strString = ex.Message.Substring(Pos).Split(CType(" ", Char))
			Select Case strString(0)
				Case "547"
					Return False
				Case Else
					' The same conflict as the database's provider reports it (SQLSTATE 23503).
					If ex.Message.StartsWith("23503:") Then Return False
					Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
			End Select
		End Try
	End Function

	''' <summary>
	''' Sets an_codpcon of the copied anagra row to the destination company's tb_azcodpcon. The code
	''' is read again on each call, which means once per copied row. A blank code, or any table
	''' other than anagra, returns True with nothing written. Example: destination 'D1' with
	''' tb_azcodpcon 'PC2' and a row with an_conto 1001 runs UPDATE anagra SET an_codpcon = 'PC2'
	''' WHERE codditt = 'D1' AND an_conto = 1001.
	''' </summary>
	Public Overridable Function SistemaPianoDeiConti(ByVal strCoddittDest As String, ByVal strTabella As String, _
			ByVal dtrT As DataRow) As Boolean
		Dim dtrTabanaz As New DataTable
		Dim strSQL As String = ""
		Dim strConto As String = ""
		Dim Pos As Integer
		Dim strString As String()
		Try
			strSQL = "SELECT tb_azcodpcon FROM tabanaz WHERE codditt = " & CStrSQL(strCoddittDest)

			dtrTabanaz = OpenRecordset(strSQL)
			If dtrTabanaz.Rows.Count > 0 Then
				strConto = NTSCStr(dtrTabanaz.Rows(0).Item("tb_azcodpcon"))
			End If
			dtrTabanaz.Clear()
			dtrTabanaz.Dispose()

			' A blank tb_azcodpcon, including a missing tabanaz row that leaves strConto empty,
			' means the destination has no code to apply.
			If strConto.Trim = "" Then Return True

			Select Case strTabella.ToLower
				Case "anagra"
					strSQL = _
						"UPDATE anagra SET an_codpcon = " & CStrSQL(strConto) & _
						" WHERE codditt = " & CStrSQL(strCoddittDest) & _
						" AND an_conto = " & NTSCInt(dtrT.Item("an_conto"))
				Case Else
					Return True
			End Select

			Execute(strSQL)
			Return True

		Catch ex As Exception
			' 2627 returns False. Every other error is rethrown with the UPDATE text; dtrTabanaz
			' is still cleared and disposed in the Finally.
			Pos = (ex.Message.LastIndexOf("SqlException: ") + Len("SqlException: "))
			strString = ex.Message.Substring(Pos).Split(CType(" ", Char))
			Select Case strString(0)
				Case "2627"
					Return False
				Case Else
					Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
			End Select
		Finally
			dtrTabanaz.Clear()
			dtrTabanaz.Dispose()
		End Try
	End Function

End Class
