' Recomputes how much quantity, how many packages and what value each document row in dttIn draws
' from the order line, note line or work phase it is linked to. For strTipork "T" it does the same
' for work phases in dttLAVCENT. Rows flagged 'C' get their amounts set from their own quantities,
' with the value rescaled per unit. Rows flagged 'S' then get the residual read through oCldBoll
' for the linked line, minus the sum over the 'C' rows of the same link. The 'C' pass therefore
' has to run before the 'S' pass. The header comes from dttET.Rows(0), and bNew decides whether
' amounts returned for this document are added back.
Option Strict Off
Option Explicit On

Imports System.Data.SqlTypes
Imports System.Data.SqlClient
Imports Bnmgdocu
Imports Bnsbdocu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports System.Drawing.Printing

Partial Public Class CLEVEBOLL
	Inherits CLEMGDOCU
	
	''' <summary>
	''' Aggiornamento dati Disimpegno
	''' </summary>
	''' <revisionHistory>
	''' <revision date="09/2011">
	''' <strong>Estrazione dati riportati e controllo qta evasa</strong>
	''' </revision>
	''' </revisionHistory>
	Public Overridable Function AggDisimpegno(ByVal strTipork As String, ByRef dttIn As DataTable) As Boolean
		Dim rowsEC() As DataRow = Nothing
		Dim i As Integer = 0
		Dim y As Integer = 0
		' Receives one grouped row of sums per lookup and is reused across iterations.
		Dim dttQEOrd As New DataTable
		
		Dim QuaEvaDich As Decimal = 0
		Dim ColEvaDich As Decimal = 0
		Dim ValEvaDich As Decimal = 0
		
		Dim QuaEvaOrd As Decimal = 0
		Dim ColEvaOrd As Decimal = 0
		Dim ValEvaOrd As Decimal = 0
		
		Dim TipoDoc As String = ""
		Dim QuaDiff As Decimal = 0
		Dim ColDiff As Decimal = 0
		Dim ValDiff As Decimal = 0
		Dim AlternativoPrz As Boolean = False
		' Filled by the oCldBoll lookups with the linked line's residual and flags. Only Rows(0)
		' is read.
		Dim dttQEDoc As New DataTable
		Dim clsGBY As New CLEGROUPBY
		
		Try
			
			'' --------------------------------
			'' Salvataggio Disimpegno su DOCUMENTO
			'' --------------------------------
			
			'' Carico le righe del documento in scarico che estranno un ordina
			rowsEC = dttIn.Select("ec_salcon = 'C' AND ec_ornum > 0 AND (ec_qtadisimp > 0 or ec_quant > 0)")
			' Pass over 'C' rows. Each row's value is rescaled to its current quantity or
			' packages, and then its drawn quantity and packages are overwritten with ec_quant and
			' ec_colli.
			For i = 0 To rowsEC.Length - 1
				
				' When true, the value is spread over packages (ec_coldisimp/ec_colli) instead of
				' quantity. It is true when ec_umprz is "S" and ec_unmis differs from ec_ump,
				' ignoring case.
				AlternativoPrz = (rowsEC(i).Item("ec_umprz").ToString = "S" AndAlso rowsEC(i).Item("ec_unmis").ToString.ToUpper <> rowsEC(i).Item("ec_ump").ToString.ToUpper)

				' The value is taken again from the linked order line if the row has no drawn
				' quantity, or has a quantity but a zero value. Otherwise the row's own
				' ec_valdisimp is rescaled in the Else branch.
				If (NTSCDec(rowsEC(i).Item("ec_valdisimp")) = 0 And NTSCDec(rowsEC(i).Item("ec_qtadisimp")) <> 0) Or NTSCDec(rowsEC(i).Item("ec_qtadisimp")) = 0 Then
					'' Ricalcolo svalorizzazione per bloccare su valore originario
					Call oCldBoll.GetMovordValoremmQuant(strDittaCorrente, rowsEC(i).Item("ec_ortipo").ToString, NTSCInt(rowsEC(i).Item("ec_oranno")), rowsEC(i).Item("ec_orserie").ToString, NTSCInt(rowsEC(i).Item("ec_ornum")), NTSCInt(rowsEC(i).Item("ec_orriga")), QuaDiff, ColDiff, "", ValDiff)
					' A zero divisor for the chosen basis makes the value 0 instead of dividing.
					If (Not AlternativoPrz AndAlso QuaDiff <> 0) OrElse (AlternativoPrz AndAlso ColDiff <> 0) Then
						' When TrovaNdec(0) returns 0, the per-unit value is truncated to an
						' integer before multiplying. Example: ValDiff 100, QuaDiff 3, ec_quant 2
						' gives Fix(33.33)=33, then 66.
						If Me.oCldBoll.TrovaNdec(0) = 0 Then
							rowsEC(i).Item("ec_valdisimp") = (Fix(ValDiff / NTSCDec(If(AlternativoPrz, ColDiff, QuaDiff))) * NTSCDec(If(AlternativoPrz, rowsEC(i).Item("ec_colli"), rowsEC(i).Item("ec_quant"))))
						Else
							' Otherwise the product is truncated at two decimals. Example:
							' 100/3*100*2 = 6666.67, Fix gives 6666, and /100 gives 66.66.
							rowsEC(i).Item("ec_valdisimp") = (Fix((((ValDiff / NTSCDec(If(AlternativoPrz, ColDiff, QuaDiff))) * 100) * NTSCDec(If(AlternativoPrz, rowsEC(i).Item("ec_colli"), rowsEC(i).Item("ec_quant"))))) / 100)
						End If
					Else
						rowsEC(i).Item("ec_valdisimp") = 0
					End If
				Else
					If (Not AlternativoPrz AndAlso NTSCDec(rowsEC(i).Item("ec_qtadisimp")) <> 0) OrElse (AlternativoPrz AndAlso NTSCDec(rowsEC(i).Item("ec_coldisimp")) <> 0) Then
						If Me.oCldBoll.TrovaNdec(0) = 0 Then
							' Same truncation as above, but the per-unit base is the row's own
							' drawn value divided by its previous drawn quantity or packages.
							rowsEC(i).Item("ec_valdisimp") = (Fix((NTSCDec(rowsEC(i).Item("ec_valdisimp")) / NTSCDec(If(AlternativoPrz, rowsEC(i).Item("ec_coldisimp"), rowsEC(i).Item("ec_qtadisimp"))))) * NTSCDec(If(AlternativoPrz, rowsEC(i).Item("ec_colli"), rowsEC(i).Item("ec_quant"))))
						Else
							Dim vd As Decimal = Fix(((NTSCDec(rowsEC(i).Item("ec_valdisimp")) / NTSCDec(If(AlternativoPrz, rowsEC(i).Item("ec_coldisimp"), rowsEC(i).Item("ec_qtadisimp")))) * 100) * NTSCDec(If(AlternativoPrz, rowsEC(i).Item("ec_colli"), rowsEC(i).Item("ec_quant")))) / 100
							' The existing value is kept when its absolute value exceeds the
							' recomputed one by exactly 0.01. Example: stored 66.67 against
							' computed 66.66 stays 66.67.
							If Not (Math.Abs(NTSCDec(rowsEC(i).Item("ec_valdisimp"))) - Math.Abs(vd) = 0.01) Then rowsEC(i).Item("ec_valdisimp") = vd
						End If
					Else
						rowsEC(i).Item("ec_valdisimp") = 0
					End If
				End If
						
				' Set only after the value is rescaled, because the formulas above need the
				' previous ec_qtadisimp and ec_coldisimp as divisors.
				rowsEC(i).Item("ec_qtadisimp") = NTSCDec(rowsEC(i).Item("ec_quant"))
				rowsEC(i).Item("ec_coldisimp") = NTSCDec(rowsEC(i).Item("ec_colli"))
			Next
			
			
			'' Carico le righe del documento in carico che estranno un ordina
			rowsEC = dttIn.Select("ec_salcon = 'S' AND ec_ornum > 0", "ec_riga")
			' Pass over 'S' rows, in ec_riga order. Each row gets the residual of its order line
			' left after every 'C' row in dttIn that draws from the same line.
			For i = 0 To rowsEC.Length - 1
				
				' Passes document number 0 for a new document. The call fills QuaEvaOrd,
				' QuaEvaDich, ColEvaDich, ValEvaDich and dttQEDoc for the linked order line. The
				' last five arguments carry the row's ec_cl* reference.
				If oCldBoll.GetQuaevaORD(strDittaCorrente, strTipork, NTSCInt(dttET.Rows(0).Item("et_anno")), dttET.Rows(0).Item("et_serie").ToString, NTSCInt(IIf(bNew, 0, dttET.Rows(0).Item("et_numdoc"))), rowsEC(i).Item("ec_ortipo").ToString, NTSCInt(rowsEC(i).Item("ec_oranno")), rowsEC(i).Item("ec_orserie").ToString, NTSCInt(rowsEC(i).Item("ec_ornum")), NTSCInt(rowsEC(i).Item("ec_orriga")), QuaEvaOrd, QuaEvaDich, ColEvaDich, ValEvaDich, dttQEDoc, NTSCStr(rowsEC(i).Item("ec_cltipo")), NTSCInt(rowsEC(i).Item("ec_clanno")), NTSCStr(rowsEC(i).Item("ec_clserie")), NTSCInt(rowsEC(i).Item("ec_clnum")), NTSCInt(rowsEC(i).Item("ec_clriga"))) = False Then
					AggDisimpegno = False
					Exit Function
				End If
				
				' With no residual row returned, the 'S' row keeps its current amounts.
				If dttQEDoc.Rows.Count > 0 Then
						
					TipoDoc = NTSCStr(dttQEDoc.Rows(0).Item("mo_flevas")).ToUpper
					QuaDiff = NTSCDec(dttQEDoc.Rows(0).Item("QuaDiff"))
					ColDiff = NTSCDec(dttQEDoc.Rows(0).Item("ColDiff"))
					ValDiff = NTSCDec(dttQEDoc.Rows(0).Item("mo_valore"))
						
					' Negative residuals are floored at zero, and mo_flevas "S" zeroes quantity,
					' packages and value alike.
					If QuaDiff < 0 Or TipoDoc = "S" Then
						QuaDiff = 0
					End If
					If ColDiff < 0 Or TipoDoc = "S" Then
						ColDiff = 0
					End If
					If TipoDoc = "S" Then
						ValDiff = 0
					End If
						
					' When editing an existing document, the amounts returned for this document
					' are added back so the document's own rows are not counted twice. Example:
					' residual 10 plus QuaEvaDich 4 gives 14.
					If (Not bNew) Then
						QuaDiff = QuaDiff + QuaEvaDich
						ColDiff = ColDiff + ColEvaDich
						ValDiff = ValDiff + ValEvaDich
					End If
						
					'' Ricalcolo Evaso documento
					dttQEOrd.Clear()
					' Sums the 'C' rows of dttIn linked to the same order type, year, series,
					' number and line. Example continued: 14 minus a 'C' total of 6 leaves 8 for
					' this row.
					If clsGBY.NTSGroupBy(dttIn, dttQEOrd, "Sum(ec_qtadisimp) AS QuaEvasa, Sum(ec_coldisimp) AS ColEvasa, Sum(ec_valdisimp) AS ValEvasa", "ec_ortipo = " & CStrSQL(rowsEC(i).Item("ec_ortipo")) & " AND ec_oranno = " & rowsEC(i).Item("ec_oranno").ToString & " AND ec_orserie = " & CStrSQL(rowsEC(i).Item("ec_orserie")) & " AND ec_ornum = " & rowsEC(i).Item("ec_ornum").ToString & " AND ec_orriga = " & rowsEC(i).Item("ec_orriga").ToString & " AND ec_salcon = 'C'", "") = False Then
						AggDisimpegno = False
						Exit Function
					End If
					If dttQEOrd.Rows.Count > 0 Then
						QuaDiff = QuaDiff - NTSCDec(dttQEOrd.Rows(0).Item("QuaEvasa"))
						ColDiff = ColDiff - NTSCDec(dttQEOrd.Rows(0).Item("ColEvasa"))
						ValDiff = ValDiff - NTSCDec(dttQEOrd.Rows(0).Item("ValEvasa"))
					End If
					
					' AndAlso binds tighter than OrElse. Amounts are zeroed for type "W" with
					' ec_nprflevas "S", or for type ")" with ec_inarflevas "S".
					If strTipork = "W" AndAlso NTSCStr(rowsEC(i).Item("ec_nprflevas")) = "S" OrElse ((strTipork = ")" AndAlso NTSCStr(rowsEC(i).Item("ec_inarflevas")) = "S")) Then
						QuaDiff = 0
						ColDiff = 0
						ValDiff = 0
					End If
					rowsEC(i).Item("ec_qtadisimp") = QuaDiff
					rowsEC(i).Item("ec_coldisimp") = ColDiff
					rowsEC(i).Item("ec_valdisimp") = ValDiff
				End If

			Next
			
			' Note-line links are handled for every type except "W" and ")". Types "M", "L" and
			' "T" keep their amounts in the ec_inar* columns, while other types use the ec_np*
			' columns; both use the ec_np* keys.
			If Not strTipork = "W" AndAlso Not strTipork = ")" Then
				If Not strTipork = "M" AndAlso Not strTipork = "L" AndAlso Not strTipork = "T" Then
					' Same per-unit rescaling as the order 'C' pass. The two-decimal case goes
					' through ArrDbl with TrovaNdec(0) instead of Fix.
					rowsEC = dttIn.Select("ec_npsalcon = 'C' AND ec_npnum > 0 AND ec_npqtadis > 0")
					For i = 0 To rowsEC.Length - 1
						
						AlternativoPrz = (rowsEC(i).Item("ec_umprz").ToString = "S" AndAlso rowsEC(i).Item("ec_unmis").ToString.ToUpper <> rowsEC(i).Item("ec_ump").ToString.ToUpper)
						
						If (Not AlternativoPrz AndAlso NTSCDec(rowsEC(i).Item("ec_npqtadis")) <> 0) OrElse (AlternativoPrz AndAlso NTSCDec(rowsEC(i).Item("ec_npcoldis")) <> 0) Then
							If Me.oCldBoll.TrovaNdec(0) = 0 Then
								rowsEC(i).Item("ec_npvaldis") = (Fix(NTSCDec(rowsEC(i).Item("ec_npvaldis")) / NTSCDec(If(AlternativoPrz, rowsEC(i).Item("ec_npcoldis"), rowsEC(i).Item("ec_npqtadis")))) * NTSCDec(If(AlternativoPrz, rowsEC(i).Item("ec_colli"), rowsEC(i).Item("ec_quant"))))
							Else
								rowsEC(i).Item("ec_npvaldis") = ArrDbl((NTSCDec(rowsEC(i).Item("ec_npvaldis")) / NTSCDec(If(AlternativoPrz, rowsEC(i).Item("ec_npcoldis"), rowsEC(i).Item("ec_npqtadis")))) * NTSCDec(If(AlternativoPrz, rowsEC(i).Item("ec_colli"), rowsEC(i).Item("ec_quant"))), Me.oCldBoll.TrovaNdec(0))
							End If
						Else
							rowsEC(i).Item("ec_npvaldis") = 0
						End If
						
						' Written after the value so the formula above still divides by the
						' previous ec_npcoldis and ec_npqtadis.
						rowsEC(i).Item("ec_npcoldis") = NTSCDec(rowsEC(i).Item("ec_colli"))
						rowsEC(i).Item("ec_npqtadis") = NTSCDec(rowsEC(i).Item("ec_quant"))
					Next
					rowsEC = dttIn.Select("ec_npsalcon = 'S' AND ec_npnum > 0", "ec_riga")
					For i = 0 To rowsEC.Length - 1
						' Same residual logic as for orders. Flag and value come from FlevasNota
						' and ValoreNota, and the grouping below sums the ec_np* columns of 'C'
						' rows with the same note key.
						If oCldBoll.GetQuaevaNOTA(strDittaCorrente, strTipork, NTSCInt(dttET.Rows(0).Item("et_anno")), NTSCStr(dttET.Rows(0).Item("et_serie")), NTSCInt(IIf(bNew, 0, dttET.Rows(0).Item("et_numdoc"))), NTSCStr(rowsEC(i).Item("ec_nptipo")), NTSCInt(rowsEC(i).Item("ec_npanno")), NTSCStr(rowsEC(i).Item("ec_npserie")), NTSCInt(rowsEC(i).Item("ec_npnum")), NTSCInt(rowsEC(i).Item("ec_npriga")), QuaEvaOrd, QuaEvaDich, ColEvaDich, ValEvaDich, dttQEDoc) = False Then
							AggDisimpegno = False
							Exit Function
						End If
						
						If dttQEDoc.Rows.Count > 0 Then
							
							TipoDoc = NTSCStr(dttQEDoc.Rows(0).Item("FlevasNota")).ToUpper
							QuaDiff = NTSCDec(dttQEDoc.Rows(0).Item("QuaDiff"))
							ColDiff = NTSCDec(dttQEDoc.Rows(0).Item("ColDiff"))
							ValDiff = NTSCDec(dttQEDoc.Rows(0).Item("ValoreNota"))
							
							If QuaDiff < 0 Or TipoDoc = "S" Then
								QuaDiff = 0
							End If
							If ColDiff < 0 Or TipoDoc = "S" Then
								ColDiff = 0
							End If
							If TipoDoc = "S" Then
								ValDiff = 0
							End If
							
							If (Not bNew) Then
								QuaDiff = QuaDiff + QuaEvaDich
								ColDiff = ColDiff + ColEvaDich
								ValDiff = ValDiff + ValEvaDich
							End If
							
							'' Ricalcolo Evaso documento
							dttQEOrd.Clear()
							If clsGBY.NTSGroupBy(dttIn, dttQEOrd, "Sum(ec_npqtadis) AS QuaEvasa, Sum(ec_npcoldis) AS ColEvasa, Sum(ec_npvaldis) AS ValEvasa", "ec_nptipo = " & CStrSQL(NTSCStr(rowsEC(i).Item("ec_nptipo"))) & " AND ec_npanno = " & CStr(NTSCInt(rowsEC(i).Item("ec_npanno"))) & " AND ec_npserie = " & CStrSQL(NTSCStr(rowsEC(i).Item("ec_npserie"))) & " AND ec_npnum = " & CStr(NTSCInt(rowsEC(i).Item("ec_npnum"))) & " AND ec_npriga = " & CStr(NTSCInt(rowsEC(i).Item("ec_npriga"))) & " AND ec_npsalcon = 'C'", "") = False Then
								AggDisimpegno = False
								Exit Function
							End If
							If dttQEOrd.Rows.Count > 0 Then
								QuaDiff = QuaDiff - NTSCDec(dttQEOrd.Rows(0).Item("QuaEvasa"))
								ColDiff = ColDiff - NTSCDec(dttQEOrd.Rows(0).Item("ColEvasa"))
								ValDiff = ValDiff - NTSCDec(dttQEOrd.Rows(0).Item("ValEvasa"))
							End If
							
							rowsEC(i).Item("ec_npqtadis") = QuaDiff
							rowsEC(i).Item("ec_npcoldis") = ColDiff
							rowsEC(i).Item("ec_npvaldis") = ValDiff
						End If
					Next
				End If
				
				If strTipork = "M" OrElse strTipork = "L" OrElse strTipork = "T" Then
					' Selection still keys on ec_npsalcon and ec_npnum but filters on
					' ec_inarqtadis. Amounts are rescaled and then reset to ec_quant and ec_colli
					' as in the other 'C' passes.
					rowsEC = dttIn.Select("ec_npsalcon = 'C' AND ec_npnum > 0 AND ec_inarqtadis > 0")
					For i = 0 To rowsEC.Length - 1
						
						AlternativoPrz = (rowsEC(i).Item("ec_umprz").ToString = "S" AndAlso rowsEC(i).Item("ec_unmis").ToString.ToUpper <> rowsEC(i).Item("ec_ump").ToString.ToUpper)
						
						If (Not AlternativoPrz AndAlso NTSCDec(rowsEC(i).Item("ec_inarqtadis")) <> 0) OrElse (AlternativoPrz AndAlso NTSCDec(rowsEC(i).Item("ec_inarcoldis")) <> 0) Then
							If Me.oCldBoll.TrovaNdec(0) = 0 Then
								rowsEC(i).Item("ec_inarvaldis") = (Fix(NTSCDec(rowsEC(i).Item("ec_inarvaldis")) / NTSCDec(If(AlternativoPrz, rowsEC(i).Item("ec_inarcoldis"), rowsEC(i).Item("ec_inarqtadis")))) * NTSCDec(If(AlternativoPrz, rowsEC(i).Item("ec_colli"), rowsEC(i).Item("ec_quant"))))
							Else
								rowsEC(i).Item("ec_inarvaldis") = ArrDbl((NTSCDec(rowsEC(i).Item("ec_inarvaldis")) / NTSCDec(If(AlternativoPrz, rowsEC(i).Item("ec_inarcoldis"), rowsEC(i).Item("ec_inarqtadis")))) * NTSCDec(If(AlternativoPrz, rowsEC(i).Item("ec_colli"), rowsEC(i).Item("ec_quant"))), Me.oCldBoll.TrovaNdec(0))
							End If
						Else
							rowsEC(i).Item("ec_inarvaldis") = 0
						End If
						
						rowsEC(i).Item("ec_inarcoldis") = NTSCDec(rowsEC(i).Item("ec_colli"))
						rowsEC(i).Item("ec_inarqtadis") = NTSCDec(rowsEC(i).Item("ec_quant"))
					Next
					rowsEC = dttIn.Select("ec_npsalcon = 'S' AND ec_npnum > 0", "ec_riga")
					For i = 0 To rowsEC.Length - 1
						' Residual per note line, computed as above, but written to the ec_inar*
						' columns and reduced by their 'C' sums.
						If oCldBoll.GetQuaevaNOTA(strDittaCorrente, strTipork, NTSCInt(dttET.Rows(0).Item("et_anno")), NTSCStr(dttET.Rows(0).Item("et_serie")), NTSCInt(IIf(bNew, 0, dttET.Rows(0).Item("et_numdoc"))), NTSCStr(rowsEC(i).Item("ec_nptipo")), NTSCInt(rowsEC(i).Item("ec_npanno")), NTSCStr(rowsEC(i).Item("ec_npserie")), NTSCInt(rowsEC(i).Item("ec_npnum")), NTSCInt(rowsEC(i).Item("ec_npriga")), QuaEvaOrd, QuaEvaDich, ColEvaDich, ValEvaDich, dttQEDoc) = False Then
							AggDisimpegno = False
							Exit Function
						End If
						
						If dttQEDoc.Rows.Count > 0 Then
							
							TipoDoc = NTSCStr(dttQEDoc.Rows(0).Item("FlevasNota")).ToUpper
							QuaDiff = NTSCDec(dttQEDoc.Rows(0).Item("QuaDiff"))
							ColDiff = NTSCDec(dttQEDoc.Rows(0).Item("ColDiff"))
							ValDiff = NTSCDec(dttQEDoc.Rows(0).Item("ValoreNota"))
							
							If QuaDiff < 0 Or TipoDoc = "S" Then
								QuaDiff = 0
							End If
							If ColDiff < 0 Or TipoDoc = "S" Then
								ColDiff = 0
							End If
							If TipoDoc = "S" Then
								ValDiff = 0
							End If
							
							If (Not bNew) Then
								QuaDiff = QuaDiff + QuaEvaDich
								ColDiff = ColDiff + ColEvaDich
								ValDiff = ValDiff + ValEvaDich
							End If
							
							'' Ricalcolo Evaso documento
							dttQEOrd.Clear()
							If clsGBY.NTSGroupBy(dttIn, dttQEOrd, "Sum(ec_inarqtadis) AS QuaEvasa, Sum(ec_inarcoldis) AS ColEvasa, Sum(ec_inarvaldis) AS ValEvasa", "ec_nptipo = " & CStrSQL(NTSCStr(rowsEC(i).Item("ec_nptipo"))) & " AND ec_npanno = " & CStr(NTSCInt(rowsEC(i).Item("ec_npanno"))) & " AND ec_npserie = " & CStrSQL(NTSCStr(rowsEC(i).Item("ec_npserie"))) & " AND ec_npnum = " & CStr(NTSCInt(rowsEC(i).Item("ec_npnum"))) & " AND ec_npriga = " & CStr(NTSCInt(rowsEC(i).Item("ec_npriga"))) & " AND ec_npsalcon = 'C'", "") = False Then
								AggDisimpegno = False
								Exit Function
							End If
							If dttQEOrd.Rows.Count > 0 Then
								QuaDiff = QuaDiff - NTSCDec(dttQEOrd.Rows(0).Item("QuaEvasa"))
								ColDiff = ColDiff - NTSCDec(dttQEOrd.Rows(0).Item("ColEvasa"))
								ValDiff = ValDiff - NTSCDec(dttQEOrd.Rows(0).Item("ValEvasa"))
							End If
							
							rowsEC(i).Item("ec_inarqtadis") = QuaDiff
							rowsEC(i).Item("ec_inarcoldis") = ColDiff
							rowsEC(i).Item("ec_inarvaldis") = ValDiff
						End If
					Next
				End If
			End If
			
			''''''''''''''''''''''''''''''''''''''''''''''''''
			''
			''                SALVATAGGIO DISIMPEGNO SU LAVORAZIONE
			''
			''''''''''''''''''''''''''''''''''''''''''''''''''
			If strTipork = "T" Then
				
				' Work phases of dttLAVCENT for type "T". 'C' rows draw their finished plus
				' scrapped quantity, and this must be set before the 'S' rows subtract it.
				rowsEC = dttLAVCENT.Select("lce_flevas = 'C' AND lce_ornum <> 0", "lce_orriga, lce_orfase")
				For i = 0 To rowsEC.Length - 1
					' Example: lce_qtaes 5 and lce_qtascart 1 set lce_qtadisimp to 6.
					rowsEC(i).Item("lce_qtadisimp") = (NTSCDec(rowsEC(i).Item("lce_qtaes")) + NTSCDec(rowsEC(i).Item("lce_qtascart")))
				Next
				
				rowsEC = dttLAVCENT.Select("lce_flevas = 'S' AND lce_ornum > 0")
				For i = 0 To rowsEC.Length - 1
					' Looks up the residual for one order line and phase. Only quantity is tracked
					' here, with no packages or value.
					If oCldBoll.GetQuaevaAttivit(strDittaCorrente, strTipork, NTSCInt(dttET.Rows(0).Item("et_anno")), dttET.Rows(0).Item("et_serie").ToString, NTSCInt(IIf(bNew, 0, dttET.Rows(0).Item("et_numdoc"))), rowsEC(i).Item("lce_ortipo").ToString, NTSCInt(rowsEC(i).Item("lce_oranno")), rowsEC(i).Item("lce_orserie").ToString, NTSCInt(rowsEC(i).Item("lce_ornum")), NTSCInt(rowsEC(i).Item("lce_orriga")), NTSCInt(rowsEC(i).Item("lce_orfase")), QuaEvaOrd, QuaEvaDich, dttQEDoc) = False Then
						AggDisimpegno = False
						Exit Function
					End If
					If dttQEDoc.Rows.Count > 0 Then
						
						QuaDiff = NTSCDec(dttQEDoc.Rows(0).Item("QuantDiff"))
						' Floors the residual at zero and zeroes it when at_flevas is "S".
						If QuaDiff < 0 Or NTSCStr(dttQEDoc.Rows(0).Item("at_flevas")).ToUpper = "S" Then
							QuaDiff = 0
						End If
						
						If (Not bNew) Then
							QuaDiff = QuaDiff + QuaEvaDich
						End If
						
						'' Ricalcolo Evaso documento
						dttQEOrd.Clear()
						' Sums lce_qtadisimp of 'C' rows sharing order type, year, series, number,
						' line and phase, and subtracts it from this row's residual.
						If (clsGBY.NTSGroupBy(dttLAVCENT, dttQEOrd, "Sum(lce_qtadisimp) AS QuantEva", "lce_ortipo = " & CStrSQL(rowsEC(i).Item("lce_ortipo")) & " AND lce_oranno = " & rowsEC(i).Item("lce_oranno").ToString & " AND lce_orserie = " & CStrSQL(rowsEC(i).Item("lce_orserie")) & " AND lce_ornum = " & rowsEC(i).Item("lce_ornum").ToString & " AND lce_orriga = " & rowsEC(i).Item("lce_orriga").ToString & " AND lce_orfase = " & rowsEC(i).Item("lce_orfase").ToString & " AND lce_flevas = 'C'", "") = False) Then
							AggDisimpegno = False
							Exit Function
						End If
						If dttQEOrd.Rows.Count > 0 Then
							QuaDiff = QuaDiff - NTSCDec(dttQEOrd.Rows(0).Item("QuantEva"))
						End If
						rowsEC(i).Item("lce_qtadisimp") = QuaDiff
					End If
					
				Next
				
			End If
			
			AggDisimpegno = True
			
		Catch ex As Exception
			GestErr(ex, Me, "")
		Finally
			' Clears both work tables on every exit path, including the early returns and the
			' error case.
			dttQEOrd.Clear()
			dttQEDoc.Clear()
		End Try
		
	End Function

	
End Class
