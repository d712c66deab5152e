' Checks a document before saving at the warehouse-test stage. Each of the three overridable
' functions returns True to let the save go on, or False after raising a remote event that carries
' a translated message. They read the in-memory header (dttET), rows (dttEC, dttECIMP), serial
' movements (dttMOVMATR), processing rows (dttLAVCENT) and the castelletti header (dttETC), and
' look up codes through oCldBoll.ValCodiceDb. An exception goes to GestErr, and the function then
' returns the Boolean default, False.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLE__CLASS
Imports SytaVan.CLD_EVEBOLL

Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU
#Region "Dichiarazione Variabili"

#End Region

#Region "Evento: TestPreSalva - TestMagazzino"

#Region "Sottofunzioni invocate all' evento"


#Region "Check effettuati sulla pagina MATRICOLE"

#Region "TestMagazzino"

	''' <summary>
	''' Compares each serial-managed row's ec_quant with the sum of mma_quant over its movements,
	''' matched on mma_riga and mma_tipork. It then optionally checks that returned serials belong
	''' to the customer's serial park.
	''' </summary>
	Overridable Function TestPreSalvaTestmag_CheckMatricole() As Boolean
		Dim i As Integer
    Dim k As Integer
    Dim drwECMatr() As DataRow = Nothing
    Dim drwMovMatr() As DataRow = Nothing
		Dim ii As Integer = 0
		Dim kk As Integer = 0
		Dim QuantMov As Decimal = 0

		' Reused in turn for the ANAGRA account lookup, the TABPECS parameters and the customer
		' park rows.
		Dim dtbTabccont As New DataTable
		Dim strPrimoCCR() As String = Nothing
		Dim bPassaTP As Boolean = False

		Dim strTipoConto As String = ""
		Dim strMsg As String = ""

    Try

      'Se non è attivata la gestione matricole non proseguo nei controlli
      If bDisabilitaCheckMatricole Then Return True

			' Header type "A" marked as proforma skips every serial check.
			If dttET.Rows(0).Item("et_tipork").ToString = "A" And dttET.Rows(0).Item("et_proforma").ToString = "S" Then Return True


      drwECMatr = dttEC.Select("xxo_gestmatr = 'S'")
      For i = 0 To drwECMatr.Length - 1
        drwMovMatr = dttMOVMATR.Select("mma_riga = " & drwECMatr(i).Item("ec_riga").ToString & _
                                   " AND mma_tipork = " & CStrSQL(drwECMatr(i).Item("ec_tipork")))
				' Reset for each row so the sum covers only that row's movements.
				QuantMov = 0

        For k = 0 To drwMovMatr.Length - 1
          ' A movement coded MATR_FITTIZIA rejects the save at once, before any quantity
          ' comparison.
          If NTSCStr(drwMovMatr(k).Item("mma_matric")) = "MATR_FITTIZIA" Then
						Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 133020835697162763, "Attenzione!" & vbCrLf & _
																																				"Per l'articolo |" & drwECMatr(i).Item("ec_codart").ToString & "|, nella riga |" & drwECMatr(i).Item("ec_riga").ToString & _
																																				"|, sono state associate matricole con codice 'MATR_FITTIZIA'." & vbCrLf & _
																																				"Verificare e correggere il dettaglio prima di salvare il documento.")))
						Return False
          Else
           QuantMov += NTSCDec(drwMovMatr(k).Item("mma_quant"))
          End If
        Next k

        ' Example: ec_quant 5 with movements of 2 and 2 gives QuantMov 4, a mismatch.
        If NTSCDec(drwECMatr(i).Item("ec_quant")) <> QuantMov Then
					' The error applies when et_tipork is neither "W" nor ")", when it is "W" with
					' nGestioneMatricSuNoteDiPrel = 2, or when it is ")" with
					' nGestioneMatricSuNoteDiArrivo = 2. Otherwise the mismatch is tolerated
					' unless the serials exceed the row quantity.
					If Not ((dttET.Rows(0).Item("et_tipork").ToString = "W" OrElse dttET.Rows(0).Item("et_tipork").ToString = ")") AndAlso _
            (dttET.Rows(0).Item("et_tipork").ToString <> "W" OrElse nGestioneMatricSuNoteDiPrel <> 2) AndAlso _
            (dttET.Rows(0).Item("et_tipork").ToString <> ")" OrElse nGestioneMatricSuNoteDiArrivo <> 2)) Then
						Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667413706718750, "Per l'articolo |" & drwECMatr(i).Item("ec_codart").ToString & _
																																				"|, nella riga |" & drwECMatr(i).Item("ec_riga").ToString & _
																																				"|, non sono state indicate quantità corrette nel dettaglio matricole (oppure dettaglio matricole non inserito).")))
						Return False
						Else
						' In silent new/open mode the whole function returns True here, so later
						' rows and later checks are not run.
						If bInNuovoDocSilent Or bInApriDocSilent Then Return True
            ' In the tolerant case, ec_quant 5 with 3 serials passes, but 6 serials is rejected.
            If QuantMov > NTSCDec(drwECMatr(i).Item("ec_quant")) Then
							Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667413694062500, "Per l'articolo |" & drwECMatr(i).Item("ec_codart").ToString & _
																																					"|, nella riga |" & drwECMatr(i).Item("ec_riga").ToString & _
																																					"|, sono state indicate quantità diverse rispetto al dettaglio matricole (oppure dettaglio matricole non inserito).")))
							Return False
            End If
          End If
        End If
				Next

			' For type "T", the rows in dttECIMP must match their serial totals exactly. Here
			' there is no tolerance, no silent exemption and no MATR_FITTIZIA test.
			If dttET.Rows(0).Item("et_tipork").ToString = "T" Then
        drwECMatr = dttECIMP.Select("xxo_gestmatr = 'S'")
        For i = 0 To drwECMatr.Length - 1
          drwMovMatr = dttMOVMATR.Select("mma_riga = " & drwECMatr(i).Item("ec_riga").ToString & _
                                         " AND mma_tipork = " & CStrSQL(drwECMatr(i).Item("ec_tipork")))
          QuantMov = 0
          For k = 0 To drwMovMatr.Length - 1
            QuantMov += NTSCDec(drwMovMatr(k).Item("mma_quant"))
          Next k
          If NTSCDec(drwECMatr(i).Item("ec_quant")) <> QuantMov Then
						Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667419066406250, "Per l'articolo |" & drwECMatr(i).Item("ec_codart").ToString & _
																																				"|, nella riga |" & drwECMatr(i).Item("ec_riga").ToString & _
																																				"| dello SCARICO DI PRODUZIONE (associata alla riga |" & drwECMatr(i).Item("ec_prriga").ToString & "| del CARICO DI PRODUZIONE), sono state indicate quantità diverse rispetto al dettaglio matricole.")))
            Return False
          End If
        Next i
      End If

			' The account type defaults to "F" when the ANAGRA lookup fails or returns no row.
			strTipoConto = "F"
			If oCldBoll.ValCodiceDb(NTSCStr(dttET.Rows(0).Item("et_conto")), strDittaCorrente, "ANAGRA", "N",
													 Nothing, dtbTabccont, "", "", "") Then
				If dtbTabccont.Rows.Count > 0 Then
					strTipoConto = NTSCStr(dtbTabccont.Rows(0).Item("an_tipo"))
				End If
			End If
			' Emptied so the next lookup starts from no rows.
			dtbTabccont.Clear()
			dtbTabccont.Dispose()

      ' The park check runs only with bModuloAS, header type "M" and an account of type "C".
      If bModuloAS AndAlso NTSCStr(dttET.Rows(0).Item("et_tipork")) = "M" AndAlso strTipoConto = "C" Then

				'************************************
				'* Controllo i parametri ditta      *
				'************************************

        oCldBoll.ValCodiceDb("1", strDittaCorrente, "TABPECS", "N", "", dtbTabccont, "", "", "")

        If dtbTabccont.Rows.Count > 0 Then

					' An empty tb_agganmatrtpbf lets any et_tipobf pass. Otherwise the value is a
					' semicolon list: with "3;7" and et_tipobf 7, the second entry matches.
					If NTSCStr(dtbTabccont.Rows(0).Item("tb_agganmatrtpbf")).Trim = "" Then
						bPassaTP = True
					Else
						strPrimoCCR = NTSCStr(dtbTabccont.Rows(0).Item("tb_agganmatrtpbf")).Split(";"c)
            For i = 0 To strPrimoCCR.Length - 1
              If NTSCInt(strPrimoCCR(i)) = NTSCInt(dttET.Rows(0).Item("et_tipobf")) Then
                bPassaTP = True
                Exit For
              End If
            Next i
          End If

          ' The header test proceeds only when et_tipobf differs from tb_codtbpfarrm. dtbTabccont
          ' is then refilled with the account's serial park.
          If bPassaTP Then
            'Verifica testata
            If NTSCInt(dttET.Rows(0).Item("et_tipobf")) <> NTSCInt(dtbTabccont.Rows(0).Item("tb_codtbpfarrm")) Then
            'Gestione del "Parco matricole cliente"
            If Not oCldBoll.GetParcoMatricoleConto(strDittaCorrente, NTSCInt(dttET.Rows(0).Item("et_conto")), dtbTabccont) Then
                ' Failing to load the park rejects the save without a message of its own.
                Return False
              End If
              drwECMatr = dttEC.Select("xxo_gestmatr = 'S'")
              For i = 0 To drwECMatr.Length - 1
                ' Rows whose causale has no TABCAUM entry satisfying tb_esist = 1 are skipped.
                If Not oCldBoll.ValCodiceDb(NTSCStr(drwECMatr(i).Item("ec_causale")), strDittaCorrente, "TABCAUM", "N",
                  strMsg, Nothing, "tb_esist = 1", "", "") Then Continue For
                drwMovMatr = dttMOVMATR.Select("mma_riga = " & NTSCInt(drwECMatr(i).Item("ec_riga")) & _
                                               " and mma_tipork = " & CStrSQL(drwECMatr(i).Item("ec_tipork")))
								For k = 0 To drwMovMatr.Length - 1
										' A park row must match the article, the header
										' destination and the serial. If any serial has no match,
										' the user is asked to confirm.
										If dtbTabccont.Select("rl_codart = " & CStrSQL(drwECMatr(i).Item("ec_codart")) & _
											" and rl_coddest = " & NTSCInt(dttET.Rows(0).Item("et_coddest")) & _
											" and rl_matric = " & CStrSQL(drwMovMatr(k).Item("mma_matric"))).Length = 0 Then
										Dim oMsgRequest As New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 131559912291638120, "Attenzione! Almeno una delle matricole indicate nel" & vbCrLf &
																	"documento di reso non appartiene al parco del cliente/destinazione" & vbCrLf &
																	"proseguire ugualmente?"))
										Me.ThrowRemoteEvent(oMsgRequest)
                    ' The answer to the first unmatched serial decides the result: "NO" rejects,
                    ' any other reply returns True and leaves the remaining rows unexamined.
                    If oMsgRequest.RetValue = "NO" Then Return False
                    Return True
                  End If
                Next k
              Next i
            End If
          End If
        End If
      End If

      Return True

    Catch ex As Exception

			' After logging, the function falls through and returns False.
			GestErr(ex, Me, "")

		Finally
				dtbTabccont.Clear()
				dtbTabccont.Dispose()

		End Try

	End Function

#End Region

#Region "@LAVORAZIONI"

  ''' <summary>
  ''' Validates the processing rows in dttLAVCENT. Centre code 0 is always rejected, and predominant
  ''' centres must have zero times. Contract work needs one processing row per load row on the
  ''' header's commitment warehouse. Internal work must not use a warehouse whose tb_flclavo marks
  ''' it as a contractor's.
  ''' </summary>
  Overridable Function TestPreSalvaTestmag_CheckMMLavce() As Boolean

		Dim drwLavce() As DataRow
		Dim oGroup As New CLEGROUPBY
    Dim dtbTmpLav As New DataTable
    Dim dtbMagaRow As New DataTable
    Dim ii As Integer = 0

    Try
      '***********************************************************************
      '* Parte il controllo della riga delle lavorazioni se  e' diverso da 0 *
      '* e se tempo di esecuzione e tempo attrezzaggio sono maggiori di 0    *
      '* controllo che il centro e' predominante e se cosi' e' il tempo      *
      '* deve essere 0                                                       *
      '***********************************************************************
			drwLavce = dttLAVCENT.Select("lce_codcent = 0")
			' Only the first row with centre 0 is reported.
			If drwLavce.Length > 0 Then
				Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667442464531250, "La riga di LAVORAZIONE |" & drwLavce(0).Item("lce_rigaa").ToString & "|, associata alla riga |" & drwLavce(0).Item("lce_riga").ToString & "| del CARICO DI PRODUZIONE, possiede il Codice centro pari a 0.")))
				Return False
			Else
        ' Each centre is looked up in TABCENT. A missing centre is passed over without error.
        For Each xRigaLavora As DataRow In dttLAVCENT.Rows
          Dim dtbXCent As New DataTable
          oCldBoll.ValCodiceDb(xRigaLavora.Item("lce_codcent").ToString, strDittaCorrente, "TABCENT", "S",
                                  "", dtbXCent, "", "", "")
            If dtbXCent.Rows.Count > 0 Then
              ' For a centre with tb_predomin "U", any non-zero execution or set-up time rejects
              ' the save.
              If NTSCStr(dtbXCent.Rows(0).Item("tb_predomin")) = "U" Then
                If NTSCDec(xRigaLavora.Item("lce_tempese")) <> 0 Then
									Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132339141579585345, "La riga di LAVORAZIONE |" & xRigaLavora.Item("lce_rigaa").ToString & "|, associata alla riga |" & xRigaLavora.Item("lce_riga").ToString & "| del CARICO DI PRODUZIONE, il tempo esecuzione deve essere 0")))
									Return False
								End If
                If NTSCDec(xRigaLavora.Item("lce_tempatte")) <> 0 Then
									Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 132339141616197879, "La riga di LAVORAZIONE |" & xRigaLavora.Item("lce_rigaa").ToString & "|, associata alla riga |" & xRigaLavora.Item("lce_riga").ToString & "| del CARICO DI PRODUZIONE, il tempo attrezzaggio deve essere 0")))
									Return False
								End If
              End If
            End If
        Next xRigaLavora
      End If

      ' The group-by counts processing rows per lce_riga. For example, two rows on load row 10
      ' give NumDuplicati 2 and a rejection.
      If bTerzista Then
        'Per lavorazione c/terzi è obbligatorio dichiarare solo 1 lavoro per riga di carico
        If Not oGroup.NTSGroupBy(dttLAVCENT, dtbTmpLav, "First(lce_riga) AS riga, Count(lce_riga) AS NumDuplicati", _
                                                        "", "lce_riga") Then Return False


				drwLavce = dtbTmpLav.Select("NumDuplicati > 1")
				If drwLavce.Length > 0 Then
					Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667445152500000, "Associata alla riga |" & drwLavce(0).Item("riga").ToString & _
																																					"| del CARICO DI PRODUZIONE esistono |" & drwLavce(0).Item("NumDuplicati").ToString & _
																																					"| righe di LAVORAZIONE. Per le lavorazioni a terzisti è obbligatorio dichiarare una sola lavorazione per riga di carico.")))
					Return False
				End If

				' Every processing row's xx_magterz must equal the header et_magimp. The first row
				' that differs is reported.
				drwLavce = dttLAVCENT.Select("xx_magterz <> " & NTSCInt(dttET.Rows(0).Item("et_magimp")).ToString)
				If drwLavce.Length > 0 Then
					Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667452207500000, "Per la riga |" & drwLavce(0).Item("lce_rigaa").ToString & _
																																					"| delle LAVORAZIONI, associata alla riga |" & drwLavce(0).Item("lce_riga").ToString & _
																																				"| del CARICO DI PRODUZIONE, il centro indicato non appartiene al terzista che ha eseguito la lavorazione (magazzino impegni di testata diverso dal magazzino indicato nel centro di lavoro collegato alla lavorazione).")))
					Return False
				End If
      Else
        'Per lavorazione interna non deve essere dichiarata alcuna lavorazione c/terzi
        dtbTmpLav.Clear()
        ' Grouping on xx_magterz gives each distinct warehouse once, so each one is looked up in
        ' TABMAGA a single time.
        If Not oGroup.NTSGroupBy(dttLAVCENT, dtbTmpLav, "xx_magterz", "", "xx_magterz") Then Return False

        For ii = 0 To dtbTmpLav.Rows.Count - 1
          oCldBoll.ValCodiceDb(NTSCInt(dtbTmpLav.Rows(ii).Item("xx_magterz")).ToString, strDittaCorrente, _
                                  "TABMAGA", "N", "", dtbMagaRow, "", "", "")
            If dtbMagaRow.Rows.Count > 0 Then
              ' Only a blank or "C" tb_flclavo is accepted for internal work.
              If dtbMagaRow.Rows(0).Item("tb_flclavo").ToString <> " " And dtbMagaRow.Rows(0).Item("tb_flclavo").ToString <> "C" Then
                ' Picks the first processing row on the offending warehouse to name in the
                ' message.
                drwLavce = dttLAVCENT.Select("xx_magterz = " & NTSCInt(dtbTmpLav.Rows(ii).Item("xx_magterz")).ToString)
								Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128667456535000000, "La riga di LAVORAZIONE |" & drwLavce(0).Item("lce_rigaa").ToString & _
																																					"|, associata alla riga |" & drwLavce(0).Item("lce_riga").ToString & _
																																					"| del CARICO DI PRODUZIONE, indica un Codice centro con magazzino di tipo terzista. Sono consentite solo lavorazioni interne.")))
								Return False
							End If
            End If
        Next
      End If

      Return True

    Catch ex As Exception
      GestErr(ex, Me, "")
		Finally
      dtbTmpLav.Clear()
			dtbMagaRow.Clear()

		End Try

	End Function

#End Region

#Region "@SBLOCCO CASTELLETTI"


	''' <summary>
	''' Warns about counterparts whose account has castelletti unlocking, then totals header taxable
	''' amounts and contra-account amounts and hands them to ControllaCastelletti, whose result
	''' becomes the function's result.
	''' </summary>
	Overridable Function TestPreSalvaTestmag_ControllaCastelletti() As Boolean

		Dim decTotImpVers As Decimal = 0
		Dim decTotImpValV As Decimal = 0
		Dim decTotContV As Decimal = 0
		Dim decTotContValV As Decimal = 0
		Dim ii As Integer = 0
		Dim oMsgRequest As NTSEventArgs = Nothing
		Dim drwEC() As DataRow = Nothing
		Dim rowTabcove As DataRow = Nothing
		Dim dtbAnagra As New DataTable

		Try
			'*********************************************************************************************
			'* Controllo che il conto scelto di testata non abbia lo Sblocca castelletti selezionato se  *
			'* e' cosi' allora il test deve essere insert-update                                         *
			'* (solo con licenza di contabilita'/adhoc)                                                  *
			'*********************************************************************************************
			If (ModuliDittaDitt(strDittaCorrente) And 128) <> 0 And _
				(ModuliDittaDitt(strDittaCorrente) And 1) <> 0 And _
				"JLT".Contains(dttET.Rows(0).Item("et_tipork").ToString) Then
				'non controllo le ldp riferite a note di prelievo o buoni di prelievo
				drwEC = dttEC.Select("ec_stasino <> 'X' AND ec_contocontr <> 0 AND (xxo_testci = 'E' or xxo_testci = 'B') ")
				' Reached only when ModuliDittaDitt has both bits 128 and 1 set and et_tipork is
				' one of J, L or T. An empty et_tipork also passes, since String.Contains("") is
				' True. Rows with ec_stasino "X" or a zero ec_contocontr are excluded.
				If drwEC.Length > 0 Then
					For Each RowEc As DataRow In drwEC
            ' The counterpart's tb_concove account is looked up in ANAGRA, and a failed lookup
            ' rejects the save silently.
            rowTabcove = GetTabcoveRow(NTSCInt(RowEc.Item("ec_controp")))
            If Not oCldBoll.ValCodiceDb(rowTabcove.Item("tb_concove").ToString, strDittaCorrente, "ANAGRA", "N",
                                        "", dtbAnagra, "", "", "") Then Return False
            ' A non-blank an_flci triggers the yes/no question. The Exit For after a yes means it
            ' is asked at most once per save.
            If NTSCStr(dtbAnagra.Rows(0).Item("an_flci")) <> " " Then
              oMsgRequest = New NTSEventArgs("MSG_NOYES", oApp.Tr(Me, 131799126078351728, "ATTENZIONE: con 'Sblocca castelletti' spuntato, nella registrazione in contabilità non verranno rilevati i movimenti di CA. Proseguire?"))
              Me.ThrowRemoteEvent(oMsgRequest)
              If oMsgRequest.RetValue = "NO" Then
                Return False
              End If
              Exit For
            End If
          Next
        End If
			End If

			'*****************************
			'* Totali imposta di testata *
			'*****************************
      decTotImpVers = 0
      decTotImpValV = 0

      ' Sums slots 1 to 8 and stops at the first zero et_codiva_n. For example, codes in slots 1
      ' and 2 and zero in slot 3 give totals of slots 1 and 2 only.
      ii = 1
      Do
        If NTSCInt(dttET.Rows(0).Item("et_codiva_" & ii.ToString)) = 0 Then
          Exit Do
        Else
          decTotImpVers = decTotImpVers + NTSCDec(dttET.Rows(0).Item("et_imponib_" & ii.ToString))
          decTotImpValV = decTotImpValV + NTSCDec(dttET.Rows(0).Item("et_imponibv_" & ii.ToString))
        End If
        ii = ii + 1
      Loop While ii <= 8

      '**************************************************
      '* Calcolo totali castelletti per i documenti che *
      '* contabilizzano automaticamente                 *
      '**************************************************
      decTotContV = 0
      decTotContValV = 0
      ' The same scheme is applied to slots 1 to 20 of the first dttETC row, ending at the first
      ' zero tm_ccontr_n.
      ii = 1
      Do
        If NTSCInt(dttETC.Rows(0).Item("tm_ccontr_" & ii.ToString)) = 0 Then
          Exit Do
        Else
          decTotContV = decTotContV + NTSCDec(dttETC.Rows(0).Item("tm_impcont_" & ii.ToString))
          decTotContValV = decTotContValV + NTSCDec(dttETC.Rows(0).Item("tm_impcontv_" & ii.ToString))
        End If
        ii = ii + 1
      Loop While ii <= 20

			'****************************************************************
			'* Eseguo i controlli ed inserisco/modifico i castelletti fissi *
			'****************************************************************
      Return ControllaCastelletti(decTotImpVers, decTotContV, decTotImpValV,
                                  decTotContValV)
    Catch ex As Exception
			' The function returns False after the error is logged.
			GestErr(ex, Me, "")
		End Try

	End Function

#End Region

#End Region

#End Region

#End Region

End Class
