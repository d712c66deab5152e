' Renumbers a document's rows in a set of FE-prefixed tables, moving every row keyed by an old
' type/year/series/number (the tm_ columns of dtrNufeFt) to a new key (the et_ columns of dtrET),
' all on the caller's connection. Both Nufe_FEPresenteInCG_AggiornaDoc overloads are marked
' obsolete and chain downward. The four-argument one supplies bIntrastat = False. The
' five-argument one first offers the call to a custom handler and otherwise forwards with one more
' argument set to Nothing. Each method catches exceptions and hands them to GestErr.
Imports System.Data.Common



Imports SytaVan.CLN__STD
Imports SytaVan.CLDDATA
Imports SytaVan.CLE__STD
Imports SytaVan.CLE__VAR
Imports SytaVan.CLDLIBRERIAEXT
Imports SytaVan.CLS__STD
Imports SytaVan.CLS__UTEN
Imports SytaVan.CLS__LOG


Partial Public Class CLDVEBOLL
	Inherits CLDMGDOCU

  ''' <summary>
  ''' Rewrites the document key in the header table first, then in the linked tables, by building
  ''' each UPDATE from String.Format pieces, with strings quoted through CStrSQL and numbers through
  ''' NTSCInt. Returns True once all updates have run, and False when the header update reports
  ''' zero. If an exception reaches GestErr and GestErr returns, the function ends without a Return
  ''' and yields False, the Boolean default. Nothing here opens or commits a transaction, so
  ''' grouping the updates is up to whoever owns dbConn.
  ''' </summary>
  Public Overridable Function Nufe_AggiornaRiferimentiFE _
												(ByVal strDitta As String, _
												ByVal dtrNufeFt As DataRow, _
												ByVal dtrET As DataRow, _
												ByRef dbConn As DbConnection) As Boolean
		Try

			' In the header UPDATE, the right-hand sides of the tm_*orig assignments read the
			' values from before the statement. With old key ('X', 5, 'S', 10) and new key ('Y',
			' 6, 'T', 20), the row ends with tm_tipork = 'Y' and tm_tiporkorig = 'X', so the old
			' key is kept on the row.
			Dim strSQL As String
			
			'Aggiornamento riferimenti nelle tabelle collegate

			strSQL = String.Format("UPDATE FETESTMAG SET tm_tipork = {0}, tm_anno = {1}, ", _
																		CStrSQL(dtrET("et_tipork")), NTSCInt(dtrET("et_anno"))) & _
							 String.Format("tm_serie = {0}, tm_numdoc = {1}, ", _
																		CStrSQL(dtrET("et_serie")), NTSCInt(dtrET("et_numdoc"))) & _
							"tm_tiporkorig = tm_tipork, tm_annoorig = tm_anno, tm_serieorig = tm_serie, tm_numdocorig = tm_numdoc " & _
							 String.Format("WHERE codditt = {0} and tm_tipork = {1} and tm_anno = {2} ", _
																				 CStrSQL(strDitta), _
																				 CStrSQL(dtrNufeFt("tm_tipork")), NTSCInt(dtrNufeFt("tm_anno"))) & _
							 String.Format("and tm_serie = {0} and tm_numdoc = {1}", _
																				 CStrSQL(dtrNufeFt("tm_serie")), NTSCInt(dtrNufeFt("tm_numdoc")))

			' A zero from Execute means the header row was not found. In that case no linked table
			' is touched and the method reports failure.
			If Me.Execute(strSQL, , dbConn) = 0 Then
				Return False
			End If

			' The attachment table gets only the new key and has no *orig columns. Like every
			' later update, its WHERE clause takes the old key from dtrNufeFt's tm_ columns,
			' whatever this table's own prefix is.
			strSQL = String.Format("UPDATE FEALLEGATI SET al_tipork = {0}, al_anno = {1}, ", _
																		CStrSQL(dtrET("et_tipork")), NTSCInt(dtrET("et_anno"))) & _
							 String.Format("al_serie = {0}, al_numdoc = {1} ", _
																		CStrSQL(dtrET("et_serie")), NTSCInt(dtrET("et_numdoc"))) & _
							 String.Format("WHERE codditt = {0} and al_tipork = {1} and al_anno = {2} ", _
																				 CStrSQL(strDitta), _
																				 CStrSQL(dtrNufeFt("tm_tipork")), NTSCInt(dtrNufeFt("tm_anno"))) & _
							 String.Format("and al_serie = {0} and al_numdoc = {1}", _
																				 CStrSQL(dtrNufeFt("tm_serie")), NTSCInt(dtrNufeFt("tm_numdoc")))

			' The result here is ignored, as for every linked table below. A document with no rows
			' in a given table simply moves on to the next one.
			Me.Execute(strSQL, , dbConn)

			' Same key move for the cp_-prefixed table. Each linked-table statement follows one
			' shape: new et_ values in SET, ditta plus old tm_ values in WHERE.
			strSQL = String.Format("UPDATE FEDATICASSA SET cp_tipork = {0}, cp_anno = {1}, ", _
																		CStrSQL(dtrET("et_tipork")), NTSCInt(dtrET("et_anno"))) & _
							 String.Format("cp_serie = {0}, cp_numdoc = {1} ", _
																		CStrSQL(dtrET("et_serie")), NTSCInt(dtrET("et_numdoc"))) & _
							 String.Format("WHERE codditt = {0} and cp_tipork = {1} and cp_anno = {2} ", _
																				 CStrSQL(strDitta), _
																				 CStrSQL(dtrNufeFt("tm_tipork")), NTSCInt(dtrNufeFt("tm_anno"))) & _
							 String.Format("and cp_serie = {0} and cp_numdoc = {1}", _
																				 CStrSQL(dtrNufeFt("tm_serie")), NTSCInt(dtrNufeFt("tm_numdoc")))

			' Ignored count: zero matching rows is not treated as an error.
			Me.Execute(strSQL, , dbConn)

			' Key move for the dd_-prefixed table.
			strSQL = String.Format("UPDATE FEDATIDDT SET dd_tipork = {0}, dd_anno = {1}, ", _
																		CStrSQL(dtrET("et_tipork")), NTSCInt(dtrET("et_anno"))) & _
							 String.Format("dd_serie = {0}, dd_numdoc = {1} ", _
																		CStrSQL(dtrET("et_serie")), NTSCInt(dtrET("et_numdoc"))) & _
							 String.Format("WHERE codditt = {0} and dd_tipork = {1} and dd_anno = {2} ", _
																				 CStrSQL(strDitta), _
																				 CStrSQL(dtrNufeFt("tm_tipork")), NTSCInt(dtrNufeFt("tm_anno"))) & _
							 String.Format("and dd_serie = {0} and dd_numdoc = {1}", _
																				 CStrSQL(dtrNufeFt("tm_serie")), NTSCInt(dtrNufeFt("tm_numdoc")))

			Me.Execute(strSQL, , dbConn)

			' Key move for the ri_-prefixed table.
			strSQL = String.Format("UPDATE FEDATIIVA SET ri_tipork = {0}, ri_anno = {1}, ", _
																		CStrSQL(dtrET("et_tipork")), NTSCInt(dtrET("et_anno"))) & _
							 String.Format("ri_serie = {0}, ri_numdoc = {1} ", _
																		CStrSQL(dtrET("et_serie")), NTSCInt(dtrET("et_numdoc"))) & _
							 String.Format("WHERE codditt = {0} and ri_tipork = {1} and ri_anno = {2} ", _
																				 CStrSQL(strDitta), _
																				 CStrSQL(dtrNufeFt("tm_tipork")), NTSCInt(dtrNufeFt("tm_anno"))) & _
							 String.Format("and ri_serie = {0} and ri_numdoc = {1}", _
																				 CStrSQL(dtrNufeFt("tm_serie")), NTSCInt(dtrNufeFt("tm_numdoc")))

			Me.Execute(strSQL, , dbConn)

			' Key move for the rf_-prefixed table.
			strSQL = String.Format("UPDATE FEDATIMONOF SET rf_tipork = {0}, rf_anno = {1}, ", _
																		CStrSQL(dtrET("et_tipork")), NTSCInt(dtrET("et_anno"))) & _
							 String.Format("rf_serie = {0}, rf_numdoc = {1} ", _
																		CStrSQL(dtrET("et_serie")), NTSCInt(dtrET("et_numdoc"))) & _
							 String.Format("WHERE codditt = {0} and rf_tipork = {1} and rf_anno = {2} ", _
																				 CStrSQL(strDitta), _
																				 CStrSQL(dtrNufeFt("tm_tipork")), NTSCInt(dtrNufeFt("tm_anno"))) & _
							 String.Format("and rf_serie = {0} and rf_numdoc = {1}", _
																				 CStrSQL(dtrNufeFt("tm_serie")), NTSCInt(dtrNufeFt("tm_numdoc")))

			Me.Execute(strSQL, , dbConn)

			' Key move for the do_-prefixed table.
			strSQL = String.Format("UPDATE FEDATIORD SET do_tipork = {0}, do_anno = {1}, ", _
																		CStrSQL(dtrET("et_tipork")), NTSCInt(dtrET("et_anno"))) & _
							 String.Format("do_serie = {0}, do_numdoc = {1} ", _
																		CStrSQL(dtrET("et_serie")), NTSCInt(dtrET("et_numdoc"))) & _
							 String.Format("WHERE codditt = {0} and do_tipork = {1} and do_anno = {2} ", _
																				 CStrSQL(strDitta), _
																				 CStrSQL(dtrNufeFt("tm_tipork")), NTSCInt(dtrNufeFt("tm_anno"))) & _
							 String.Format("and do_serie = {0} and do_numdoc = {1}", _
																				 CStrSQL(dtrNufeFt("tm_serie")), NTSCInt(dtrNufeFt("tm_numdoc")))

			Me.Execute(strSQL, , dbConn)

			' Key move for the pg_-prefixed table.
			strSQL = String.Format("UPDATE FEDATIPAG SET pg_tipork = {0}, pg_anno = {1}, ", _
																		CStrSQL(dtrET("et_tipork")), NTSCInt(dtrET("et_anno"))) & _
							 String.Format("pg_serie = {0}, pg_numdoc = {1} ", _
																CStrSQL(dtrET("et_serie")), NTSCInt(dtrET("et_numdoc"))) & _
							 String.Format("WHERE codditt = {0} and pg_tipork = {1} and pg_anno = {2} ", _
																				 CStrSQL(strDitta), _
																				 CStrSQL(dtrNufeFt("tm_tipork")), NTSCInt(dtrNufeFt("tm_anno"))) & _
							 String.Format("and pg_serie = {0} and pg_numdoc = {1}", _
																				 CStrSQL(dtrNufeFt("tm_serie")), NTSCInt(dtrNufeFt("tm_numdoc")))

			Me.Execute(strSQL, , dbConn)

			' Key move for the rt_-prefixed table.
			strSQL = String.Format("UPDATE FEDATIRIT SET rt_tipork = {0}, rt_anno = {1}, ", _
																		CStrSQL(dtrET("et_tipork")), NTSCInt(dtrET("et_anno"))) & _
							 String.Format("rt_serie = {0}, rt_numdoc = {1} ", _
																CStrSQL(dtrET("et_serie")), NTSCInt(dtrET("et_numdoc"))) & _
							 String.Format("WHERE codditt = {0} and rt_tipork = {1} and rt_anno = {2} ", _
																				 CStrSQL(strDitta), _
																				 CStrSQL(dtrNufeFt("tm_tipork")), NTSCInt(dtrNufeFt("tm_anno"))) & _
							 String.Format("and rt_serie = {0} and rt_numdoc = {1}", _
																				 CStrSQL(dtrNufeFt("tm_serie")), NTSCInt(dtrNufeFt("tm_numdoc")))

			Me.Execute(strSQL, , dbConn)

			' Key move for the mm_-prefixed table, then for three more tables with the mma_, mme_
			' and mms_ prefixes.
			strSQL = String.Format("UPDATE FEMOVMAG SET mm_tipork = {0}, mm_anno = {1}, ", _
																		CStrSQL(dtrET("et_tipork")), NTSCInt(dtrET("et_anno"))) & _
							 String.Format("mm_serie = {0}, mm_numdoc = {1} ", _
																		CStrSQL(dtrET("et_serie")), NTSCInt(dtrET("et_numdoc"))) & _
							 String.Format("WHERE codditt = {0} and mm_tipork = {1} and mm_anno = {2} ", _
																				 CStrSQL(strDitta), _
																				 CStrSQL(dtrNufeFt("tm_tipork")), NTSCInt(dtrNufeFt("tm_anno"))) & _
							 String.Format("and mm_serie = {0} and mm_numdoc = {1}", _
																				 CStrSQL(dtrNufeFt("tm_serie")), NTSCInt(dtrNufeFt("tm_numdoc")))

			Me.Execute(strSQL, , dbConn)

			' Key move for the mma_-prefixed table, using the same old-key filter as the mm_
			' update above.
			strSQL = String.Format("UPDATE FEMOVMAGART SET mma_tipork = {0}, mma_anno = {1}, ", _
																		CStrSQL(dtrET("et_tipork")), NTSCInt(dtrET("et_anno"))) & _
							 String.Format("mma_serie = {0}, mma_numdoc = {1} ", _
																		CStrSQL(dtrET("et_serie")), NTSCInt(dtrET("et_numdoc"))) & _
							 String.Format("WHERE codditt = {0} and mma_tipork = {1} and mma_anno = {2} ", _
																				 CStrSQL(strDitta), _
																				 CStrSQL(dtrNufeFt("tm_tipork")), NTSCInt(dtrNufeFt("tm_anno"))) & _
							 String.Format("and mma_serie = {0} and mma_numdoc = {1}", _
																				 CStrSQL(dtrNufeFt("tm_serie")), NTSCInt(dtrNufeFt("tm_numdoc")))

			Me.Execute(strSQL, , dbConn)

			' Key move for the mme_-prefixed table.
			strSQL = String.Format("UPDATE FEMOVMAGEX SET mme_tipork = {0}, mme_anno = {1}, ", _
																		CStrSQL(dtrET("et_tipork")), NTSCInt(dtrET("et_anno"))) & _
							 String.Format("mme_serie = {0}, mme_numdoc = {1} ", _
																		CStrSQL(dtrET("et_serie")), NTSCInt(dtrET("et_numdoc"))) & _
							 String.Format("WHERE codditt = {0} and mme_tipork = {1} and mme_anno = {2} ", _
																				 CStrSQL(strDitta), _
																				 CStrSQL(dtrNufeFt("tm_tipork")), NTSCInt(dtrNufeFt("tm_anno"))) & _
							 String.Format("and mme_serie = {0} and mme_numdoc = {1}", _
																				 CStrSQL(dtrNufeFt("tm_serie")), NTSCInt(dtrNufeFt("tm_numdoc")))

			Me.Execute(strSQL, , dbConn)

			' Key move for the mms_-prefixed table.
			strSQL = String.Format("UPDATE FEMOVMAGSCON SET mms_tipork = {0}, mms_anno = {1}, ", _
																		CStrSQL(dtrET("et_tipork")), NTSCInt(dtrET("et_anno"))) & _
							 String.Format("mms_serie = {0}, mms_numdoc = {1} ", _
																		CStrSQL(dtrET("et_serie")), NTSCInt(dtrET("et_numdoc"))) & _
							 String.Format("WHERE codditt = {0} and mms_tipork = {1} and mms_anno = {2} ", _
																				 CStrSQL(strDitta), _
																				 CStrSQL(dtrNufeFt("tm_tipork")), NTSCInt(dtrNufeFt("tm_anno"))) & _
							 String.Format("and mms_serie = {0} and mms_numdoc = {1}", _
																				 CStrSQL(dtrNufeFt("tm_serie")), NTSCInt(dtrNufeFt("tm_numdoc")))

			Me.Execute(strSQL, , dbConn)

			' Key move for the sm_-prefixed table, the last one; after it the method reports
			' success.
			strSQL = String.Format("UPDATE FESCOMAGG SET sm_tipork = {0}, sm_anno = {1}, ", _
																		CStrSQL(dtrET("et_tipork")), NTSCInt(dtrET("et_anno"))) & _
							 String.Format("sm_serie = {0}, sm_numdoc = {1} ", _
																		CStrSQL(dtrET("et_serie")), NTSCInt(dtrET("et_numdoc"))) & _
							 String.Format("WHERE codditt = {0} and sm_tipork = {1} and sm_anno = {2} ", _
																				 CStrSQL(strDitta), _
																				 CStrSQL(dtrNufeFt("tm_tipork")), NTSCInt(dtrNufeFt("tm_anno"))) & _
							 String.Format("and sm_serie = {0} and sm_numdoc = {1}", _
																				 CStrSQL(dtrNufeFt("tm_serie")), NTSCInt(dtrNufeFt("tm_numdoc")))

			Me.Execute(strSQL, , dbConn)

			Return True

		Catch Ex As Exception
			' Logs or reports the exception through GestErr with an empty message. The method then
			' falls out of the Try and returns False.
			GestErr(Ex, Me, "")
		End Try
	End Function

	''' <summary>
	''' Passes bIntrastat = False to the five-argument overload. dbConn is passed ByRef down the
	''' chain, so any connection a custom handler swaps in comes back to this caller too.
	''' </summary>
	<Obsolete()>
	Public Overridable Function Nufe_FEPresenteInCG_AggiornaDoc _
													(ByVal strDitta As String, _
													ByVal dtrNufeFt As DataRow, _
													ByVal dtrET As DataRow, _
													ByRef dbConn As DbConnection) As Boolean
		Try
			Return Nufe_FEPresenteInCG_AggiornaDoc(strDitta, dtrNufeFt, dtrET, dbConn, False)
		Catch Ex As Exception
			GestErr(Ex, Me, "")
		End Try
	End Function

	''' <summary>
	''' Lets a registered custom implementation replace this method. When there is none, it forwards
	''' to the overload that takes an extra argument, passing Nothing.
	''' </summary>
	<Obsolete()>
	Public Overridable Function Nufe_FEPresenteInCG_AggiornaDoc _
											(ByVal strDitta As String, _
											ByVal dtrNufeFt As DataRow, _
											ByVal dtrET As DataRow, _
											ByRef dbConn As DbConnection, _
											ByVal bIntrastat As Boolean) As Boolean
		Try

			'INIZIO PARAMETRI PER RICHIAMO FUNZIONE SOVRASCRITTA
			Dim objCustomReturnValue As Object = Nothing
			' The argument order in this list must match the signature, because index 3 is read
			' back as the connection after the custom call.
			Dim listParameters As ArrayList = New ArrayList(New Object() {strDitta, dtrNufeFt, dtrET, dbConn, bIntrastat})
			' When CheckInvokeCustomFunction returns False, no custom handler ran, and execution
			' falls through to the forwarding call.
			If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), listParameters, objCustomReturnValue) Then
				' Copies the possibly replaced connection from the list into the ByRef parameter
				' so that the caller sees it.
				dbConn = CType(listParameters.Item(3), DbConnection)
				' CBool turns the handler's Object result into the Boolean return. A Nothing
				' result converts to False.
				Return CBool(objCustomReturnValue)
			End If
			'FINE PARAMETRI PER RICHIAMO FUNZIONE SOVRASCRITTA
			Return Nufe_FEPresenteInCG_AggiornaDoc(strDitta, dtrNufeFt, dtrET, dbConn, bIntrastat, Nothing)

		Catch Ex As Exception
			' Same error path as the other overloads: GestErr is called and the function returns
			' False by default.
			GestErr(Ex, Me, "")
		End Try
	End Function

End Class
