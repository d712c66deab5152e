' Builds "SA" rows in the SPRIGHE table of a caller-supplied DataSet from the caller's extraction
' query. Extra filters are added to that query, and its UNION halves are filtered separately on
' newer database releases. Rows with a matching scaden entry of payment type B or V are skipped.
' Consecutive rows sharing registration date, number and xx_ftfig are folded into the last added
' row, and each other row gets a new row with identification taken from pn_descr, the account data
' or, optionally, ANASTO. Finally, SA rows under the absolute threshold are deleted.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

Partial Public Class CLDEFSPES
	Inherits CLD__BASE
	
	
	''' <summary>
	''' Returns True on success and wraps any exception in NTSException; ds must already hold a
	''' SPRIGHE table, and lProgr is a running counter the caller carries between calls, raised once
	''' per new row.
	''' </summary>
	Public Overridable Function EstraiDatiSA(ByVal strDitta As String, ByVal lIdelab As Integer, ByVal strQueryEstrazione As String, ByVal bConsentiPIeCFNulli As Boolean, ByVal bModuloANG As Boolean, ByVal bAggiornaDaANASTO As Boolean, ByVal dSogliaMinima As Decimal, ByVal nUsa As Integer, ByRef lProgr As Integer, ByRef ds As DataSet) As Boolean
		Dim bConcorsoBL As Boolean = False
		Dim dtrElab As DataTable
		Dim i As Integer = 0
		Dim strSQL As String = ""
		Dim dtrControlli As DataTable
		Dim dtrAnastoRic As DataTable
        Dim strCriterio As String = ""
        Dim arr() As String

		Try
			dtrElab = New DataTable
			dtrControlli = New DataTable
			dtrAnastoRic = New DataTable
			
            ' These base conditions are appended to every SELECT of the extraction query, so the
            ' query must end where a further AND clause can follow.
            strSQL = " AND an_tpsogiva IN ('N', 'L') AND tb_tdociva = 4 AND (tabstat.tb_codnaz IS NULL OR tabstat.tb_codnaz <> 'S') AND (an_codnscol IS NULL OR an_codnscol <> 'EORI') AND mi_tregiva = 'C'"
            ' nUsa 0 excludes tb_tipiva 4 and 8, nUsa 1 excludes tb_estrdat2 '6', and any other
            ' value adds no extra condition.
            Select Case nUsa
                Case 0
                    strSQL &= " AND tabciva.tb_tipiva NOT IN (4, 8)"
                Case 1
                    strSQL &= " AND (tabciva.tb_estrdat2 IS NULL OR tabciva.tb_estrdat2 <> '6')"
            End Select

            ' The first two characters of the release string are read as a number, and below 21
            ' the filter is appended once at the end of the query.
            If NTSCInt(Microsoft.VisualBasic.Left(oApp.Db.Release.ToString, 2)) < 21 Then
                strSQL = strQueryEstrazione & strSQL
            Else
                ' Splits the query at its first " UNION " and repeats the filter after each half;
                ' "A UNION B" becomes A+filter+" UNION "+B+filter, and the +7 skips the seven
                ' characters of " UNION ", so the query is expected to contain that text.
                arr = {Mid(strQueryEstrazione, 1, InStr(1, strQueryEstrazione, " UNION ") - 1), strSQL, " UNION ", Mid(strQueryEstrazione, InStr(1, strQueryEstrazione, " UNION ") + 7), strSQL}
                strSQL = String.Concat(arr)
            End If
            ' The ordering is appended after both halves so it applies to the whole UNION result.
            strSQL &= strOrderBy
			dtrElab = OpenRecordset(strSQL)
			
			 For i = 0 To dtrElab.Rows.Count - 1
                ' A hit here means the row is skipped completely: no SPRIGHE row is added or
                ' merged and lProgr is not advanced.
                strSQL = "SELECT TOP 1 sc_conto FROM scaden INNER JOIN tabpaga ON scaden.sc_codpaga = tabpaga.tb_codpaga" & " WHERE codditt = " & CStrSQL(strDitta) & " AND sc_conto = " & NTSCInt(dtrElab.Rows(i).Item("mi_contocf")) & " AND sc_annpar = " & NTSCInt(dtrElab.Rows(i).Item("pn_annpar")) & " AND sc_alfpar = " & CStrSQL(NTSCStr(dtrElab.Rows(i).Item("pn_alfpar"))) & " AND sc_numpar = " & NTSCInt(dtrElab.Rows(i).Item("pn_numpar")) & " AND sc_integr = " & CStrSQL(NTSCStr(dtrElab.Rows(i).Item("pn_integr"))) & " AND tb_tipincecr IN ('B', 'V')"
				dtrControlli = OpenRecordset(strSQL)
				If dtrControlli.Rows.Count > 0 Then
					dtrControlli.Clear()
					dtrControlli.Dispose()
				Else
					dtrControlli.Clear()
					dtrControlli.Dispose()
					
					If i > 0 Then
						'vincolo raggruppamento doppio numero fattura
                        If NTSCDate(dtrElab.Rows(i - 1).Item("mi_datreg")) = NTSCDate(dtrElab.Rows(i).Item("mi_datreg")) And NTSCInt(dtrElab.Rows(i - 1).Item("mi_numreg")) = NTSCInt(dtrElab.Rows(i).Item("mi_numreg")) And NTSCStr(dtrElab.Rows(i - 1).Item("xx_ftfig")) = NTSCStr(dtrElab.Rows(i).Item("xx_ftfig")) Then
                            With ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)
                                ' The merge adds this row's mi_imponib plus mi_importo to the last
                                ' row currently in SPRIGHE; with 100+22 already there, a further
                                ' 50+11 gives 183.
                                .Item("sp_imponibatt") = NTSCDec(.Item("sp_imponibatt")) + NTSCDec(dtrElab.Rows(i).Item("mi_imponib")) + NTSCDec(dtrElab.Rows(i).Item("mi_importo"))
                            End With

                            ' Jumping past the row creation keeps lProgr unchanged for merged rows
                            ' while still reaching AcceptChanges.
                            GoTo BLEsterno
                        End If
                    End If

                    lProgr = lProgr + 1
				
                    ds.Tables("SPRIGHE").Rows.Add()
                    With ds.Tables("SPRIGHE").Rows(ds.Tables("SPRIGHE").Rows.Count - 1)
                        .Item("codditt") = strDitta
                        .Item("sp_progr") = lProgr
                        .Item("sp_idelab") = lIdelab
                        .Item("sp_quadro") = "SA"
                        .Item("sp_tipmov") = NTSCStr(dtrElab.Rows(i).Item("mi_tregiva"))
                        .Item("sp_tipdoc") = "C"
                        ' Reset per row; set only when identification comes from pn_descr, and
                        ' then it blocks the ANASTO override below.
                        bConcorsoBL = False
                        .Item("sp_picfok") = "S"
                        ' Identification priority is a "CF: " prefix in pn_descr, then a VAT
                        ' number that is neither blank nor "0", then the fiscal code, then the
                        ' description if allowed; for "CF: ABC" Mid from position 5 yields "ABC".
                        If Microsoft.VisualBasic.Left(NTSCStr(dtrElab.Rows(i).Item("pn_descr")).ToUpper, 4) = "CF: " Then
                            .Item("sp_idenCF") = Mid(NTSCStr(dtrElab.Rows(i).Item("pn_descr")).Trim, 5)
                            .Item("sp_codfis") = Mid(NTSCStr(dtrElab.Rows(i).Item("pn_descr")).Trim, 5)
                            ' In this method mode 3 is used with fiscal-code values and mode 2
                            ' with VAT numbers, and a False result marks the row with sp_picfok
                            ' "N".
                            If oApp.CheckCfpi(3, Mid(NTSCStr(dtrElab.Rows(i).Item("pn_descr")).Trim, 5)) = False Then
                                .Item("sp_picfok") = "N"
                            Else
                                .Item("sp_picfok") = "S"
                            End If
                            bConcorsoBL = True
                        ElseIf NTSCStr(dtrElab.Rows(i).Item("an_pariva")).Trim <> "" And NTSCStr(dtrElab.Rows(i).Item("an_pariva")).Trim <> "0" Then
                            .Item("sp_idenCF") = NTSCStr(dtrElab.Rows(i).Item("an_pariva"))
                            If oApp.CheckCfpi(2, NTSCStr(dtrElab.Rows(i).Item("an_pariva"))) = False Then
                                .Item("sp_picfok") = "N"
                            Else
                                .Item("sp_picfok") = "S"
                            End If
                        ElseIf NTSCStr(dtrElab.Rows(i).Item("an_codfis")).Trim <> "" Then
                            .Item("sp_idenCF") = NTSCStr(dtrElab.Rows(i).Item("an_codfis"))
                            If oApp.CheckCfpi(3, NTSCStr(dtrElab.Rows(i).Item("an_codfis"))) = False Then
                                .Item("sp_picfok") = "N"
                            Else
                                .Item("sp_picfok") = "S"
                            End If
                        ElseIf bConsentiPIeCFNulli = True Then
                            .Item("sp_idenCF") = NTSCStr(dtrElab.Rows(i).Item("an_descr1"))
                            If NTSCStr(dtrElab.Rows(i).Item("an_tpsogiva")) = "N" Then
                                .Item("sp_picfok") = "N"
                            End If
                        End If
                        .Item("sp_tipoconto") = NTSCStr(dtrElab.Rows(i).Item("an_tipo"))
                        .Item("sp_conto") = NTSCInt(dtrElab.Rows(i).Item("an_conto"))
                        .Item("xx_descr1") = NTSCStr(dtrElab.Rows(i).Item("an_descr1"))
                        ' Unlike the identification branch above, a VAT number of "0" is still
                        ' copied here, because only blanks are excluded.
                        If NTSCStr(dtrElab.Rows(i).Item("an_pariva")).Trim <> "" Then
                            .Item("sp_pariva") = NTSCStr(dtrElab.Rows(i).Item("an_pariva"))
                        End If
                        If Microsoft.VisualBasic.Left(NTSCStr(dtrElab.Rows(i).Item("pn_descr")).ToUpper, 4) = "CF: " Then
                            .Item("sp_codfis") = Mid(NTSCStr(dtrElab.Rows(i).Item("pn_descr")).Trim, 5)
                        ElseIf NTSCStr(dtrElab.Rows(i).Item("an_codfis")).Trim <> "" Then
                            .Item("sp_codfis") = NTSCStr(dtrElab.Rows(i).Item("an_codfis"))
                        End If
                        ' ANASTO data is consulted only when both flags are set and the identifier
                        ' did not come from pn_descr.
                        If bModuloANG And bAggiornaDaANASTO And bConcorsoBL = False Then
                            If RitornaDatiDaANASTO(strDitta, NTSCInt(dtrElab.Rows(i).Item("an_codanag")), NTSCStr(dtrElab.Rows(i).Item("mi_datreg")), dtrAnastoRic) = True Then
                                ' The ANASTO VAT number overwrites sp_pariva even when empty, and
                                ' sp_picfok is recomputed from it.
                                .Item("sp_pariva") = NTSCStr(dtrAnastoRic.Rows(0).Item("as_pariva"))
                                If oApp.CheckCfpi(2, NTSCStr(dtrAnastoRic.Rows(0).Item("as_pariva"))) = False Then
                                    .Item("sp_picfok") = "N"
                                Else
                                    .Item("sp_picfok") = "S"
                                End If
                                If NTSCStr(dtrAnastoRic.Rows(0).Item("as_pariva")).Trim <> "" And NTSCStr(dtrAnastoRic.Rows(0).Item("as_pariva")) <> "0" Then
                                    If bConcorsoBL = False Then
                                        .Item("sp_idenCF") = NTSCStr(dtrAnastoRic.Rows(0).Item("as_pariva"))
                                    ElseIf NTSCStr(dtrAnastoRic.Rows(0).Item("as_codfis")).Trim <> "" Then
                                        .Item("sp_idenCF") = NTSCStr(dtrAnastoRic.Rows(0).Item("as_codfis"))
                                        If oApp.CheckCfpi(3, NTSCStr(dtrAnastoRic.Rows(0).Item("as_codfis"))) = False Then
                                            .Item("sp_picfok") = "N"
                                        Else
                                            .Item("sp_picfok") = "S"
                                        End If
                                    ElseIf bConsentiPIeCFNulli Then
                                        .Item("sp_idenCF") = NTSCStr(dtrAnastoRic.Rows(0).Item("as_descr1"))
                                        If NTSCStr(dtrAnastoRic.Rows(0).Item("as_tpsogiva")) = "N" Then
                                            .Item("sp_picfok") = "N"
                                        End If
                                    End If
                                End If
                                ' The ANASTO fiscal code replaces sp_codfis only when it is not
                                ' blank.
                                If NTSCStr(dtrAnastoRic.Rows(0).Item("as_codfis")).Trim <> "" Then
                                    .Item("sp_codfis") = NTSCStr(dtrAnastoRic.Rows(0).Item("as_codfis"))
                                End If
                            End If
                            dtrAnastoRic.Clear()
                            dtrAnastoRic.Dispose()
                        End If
                        ' Both state fields start at 0 for every new row.
                        .Item("sp_statestnasc") = 0
                        .Item("sp_statest") = 0
                        If NTSCStr(dtrElab.Rows(i).Item("mi_datdoc")).Trim <> "" Then
                            .Item("sp_datdoc") = NTSCStr(dtrElab.Rows(i).Item("mi_datdoc"))
                        End If
                        .Item("sp_datreg") = NTSCStr(dtrElab.Rows(i).Item("mi_datreg3"))
                        ' When tb_tipreg2 is anything but a single space, the document number
                        ' comes from the mi_alfpar and mi_numpar fields instead of mi_alfdoc and
                        ' mi_numdoc.
                        If NTSCStr(dtrElab.Rows(i).Item("tb_tipreg2")) <> " " Then
                            .Item("sp_alfdoc") = NTSCStr(dtrElab.Rows(i).Item("mi_alfpar"))
                            .Item("sp_numdoc") = NTSCInt(dtrElab.Rows(i).Item("mi_numpar"))
                        Else
                            .Item("sp_alfdoc") = NTSCStr(dtrElab.Rows(i).Item("mi_alfdoc"))
                            .Item("sp_numdoc") = NTSCInt(dtrElab.Rows(i).Item("mi_numdoc"))
                        End If

                        strCriterio = NTSCStr(dtrElab.Rows(i).Item("mi_flcee"))
                        ' The values M and S are stored as a blank, and every other mi_flcee value
                        ' is copied unchanged.
                        Select Case strCriterio
                            Case "M", "S"
                                .Item("sp_nolleas") = " "
                            Case Else
                                .Item("sp_nolleas") = NTSCStr(dtrElab.Rows(i).Item("mi_flcee"))
                        End Select

                        .Item("sp_ivanonesp") = "N"

                        .Item("sp_revcharge") = "N"
                        ' Reverse charge follows the same "CF: " prefix test used for
                        ' identification.
                        If Microsoft.VisualBasic.Left(NTSCStr(dtrElab.Rows(i).Item("pn_descr")).ToUpper, 4) = "CF: " Then
                            .Item("sp_revcharge") = "S"
                        End If
                        .Item("sp_autfatt") = "N"
                        ' The active taxable amount is mi_imponib plus mi_importo, e.g. 100 + 22 =
                        ' 122, while every other amount field starts at 0.
                        .Item("sp_imponibatt") = NTSCDec(dtrElab.Rows(i).Item("mi_imponib")) + NTSCDec(dtrElab.Rows(i).Item("mi_importo"))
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

                        .Item("sp_tipopbl") = " "
                        ' The source registration date and number are stored so the row can be
                        ' traced back to its entry.
                        .Item("sp_datregpn") = NTSCStr(dtrElab.Rows(i).Item("mi_datreg"))
                        .Item("sp_numregpn") = NTSCInt(dtrElab.Rows(i).Item("mi_numreg"))
                        .Item("sp_insmanuale") = "N"
                        .Item("sp_opattiveman") = 0
                        .Item("sp_oppassiveman") = 0
                        .Item("sp_riepilogativo") = "N"
                        .Item("xx_darave") = NTSCStr(dtrElab.Rows(i).Item("mi_darave"))
                        ' sp_ftfg is filled only on release 21 or later, matching the UNION query
                        ' form built above.
                        If NTSCInt(Microsoft.VisualBasic.Left(oApp.Db.Release.ToString, 2)) >= 21 Then
                            .Item("sp_ftfg") = NTSCStr(dtrElab.Rows(i).Item("xx_ftfig"))
                        End If
                    End With
BLEsterno:
                    ' Reached by both new and merged rows, so every change is committed before the
                    ' next extracted row.
                    ds.Tables("SPRIGHE").AcceptChanges()
                End If
            Next
			 ' The threshold test covers every SA row in the table, including rows that existed
			 ' before this call; with a threshold of 50, a row at -30 is removed because its
			 ' absolute value is 30.
			 For i = ds.Tables("SPRIGHE").Rows.Count - 1 To 0 Step -1
                With ds.Tables("SPRIGHE").Rows(i)
                    If NTSCStr(.Item("sp_quadro")) = "SA" And Math.Abs(NTSCDec(.Item("sp_imponibatt"))) < dSogliaMinima Then .Delete()
                End With
            Next
            ' Committing here drops the rows marked by Delete from the table.
            ds.Tables("SPRIGHE").AcceptChanges()
            Return True
        Catch ex As Exception
            ' The failing SQL text is added to the error details to show which statement was
            ' running.
            Throw New NTSException(GestError(ex, Me, "EstraiDatiSA" & vbNewLine & strSQL, oApp.InfoError))
		Finally
			' The work tables are cleared and disposed whether the extraction succeeds or fails.
			If Not IsNothing(dtrElab) Then
				dtrElab.Clear()
				dtrElab.Dispose()
			End If
			If Not IsNothing(dtrControlli) Then
				dtrControlli.Clear()
				dtrControlli.Dispose()
			End If
			If Not IsNothing(dtrAnastoRic) Then
				dtrAnastoRic.Clear()
				dtrAnastoRic.Dispose()
			End If
		End Try
	End Function
	
End Class
