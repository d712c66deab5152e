' Builds the text and filters used when this document class links to other documents, and imports
' fiscal receipts as reference rows. LeggiOpzioneRifAcc turns the ";"-separated
' language/description field strDescrLinguaRifAcc into a reference text for a given language. The
' two GetWhere functions read header row 0 of dttET and pass its values to oCldBoll, which builds
' the filter. ImportaRicevuteFiscali adds one "D" article row to dttEC for each receipt row and
' saves each row through RecordSalva. It then recalculates totals and always empties the caller's
' table.
Option Strict Off
Option Explicit On

Imports Bene
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_DB
Imports SytaVan.CLN_STR
Imports SytaVan.CLU_DealerForm
Imports System.Data.SqlClient

Partial Public Class CLEVEBOLL
	Inherits CLEMGDOCU


	
    ''' <summary>
    ''' Returns True on every normal path, including when nothing is found, and leaves
    ''' strDescr1/strDescr2 untouched in those early exits; only an exception yields False, since
    ''' the Catch returns nothing.
    ''' </summary>
    Public Overridable Function LeggiOpzioneRifAcc(ByRef strOuSerie2 As String, ByRef lOuNumdoc2 As Integer, ByRef dtOuDatdoc2 As Date, ByVal nCodLing As Integer, ByRef strDescr1 As String, ByRef strDescr2 As String) As Boolean
        Try

            If strDescrLinguaRifAcc.Trim = "" Then
                Return (True)
            End If

            ' The field holds pairs: code at even indexes, description at the following odd index,
            ' e.g. "1;Rif.;2;Ref." gives 1→"Rif.", 2→"Ref.".
            Dim vetDescrLinguaRifAcc() As String = strDescrLinguaRifAcc.Split(";"c)


            ' Fewer than two items cannot form a single code/description pair.
            If vetDescrLinguaRifAcc.Length < 2 Then
                Return (True)
            End If

            'cerco in descr1 
            Dim i As Integer
            Dim bTrovato As Boolean = False
            For i = 0 To vetDescrLinguaRifAcc.Length - 1
                ' The first blank item ends the search, so pairs after an empty slot are never
                ' read.
                If vetDescrLinguaRifAcc(i).Trim.Length = 0 Then Exit For
                If (i Mod 2) = 0 Then
                    ' Only even indexes are compared as language codes; NTSCInt converts the text
                    ' so " 2" matches nCodLing 2.
                    If NTSCInt(vetDescrLinguaRifAcc(i)) = nCodLing Then
                        bTrovato = True
                        ' A code in the last slot with no description after it still counts as
                        ' found, and strDescr1 keeps its incoming value.
                        If i + 1 <= vetDescrLinguaRifAcc.Length - 1 Then
                            strDescr1 = vetDescrLinguaRifAcc(i + 1)
                        End If
                        Exit For
                    End If
                End If
            Next i
            If bTrovato = False Then
                Return (True)
            End If

            ' A series of blank or a single space means "no series", so the number is written
            ' alone: "Ref. 15 (date)" rather than "Ref. 15/A (date)".
            If strOuSerie2 = " " Or strOuSerie2 = "" Then
                strDescr1 = strDescr1 & " " & lOuNumdoc2 & " (" & dtOuDatdoc2 & ")"
            Else
                strDescr1 = strDescr1 & " " & lOuNumdoc2 & "/" & strOuSerie2 & " (" & dtOuDatdoc2 & ")"
            End If

            ' Over 255 characters, the text is cut at the first " (" and the date moves to
            ' strDescr2. Mid keeps up to and including the space before the parenthesis, and the
            ' search finds the first " (" even if the description itself contains one.
            If Len(strDescr1) > 255 Then
                Dim z As Integer
                z = InStr(1, strDescr1, " (")
                strDescr1 = Mid(strDescr1, 1, z)
                strDescr2 = "(" & dtOuDatdoc2 & ")"
            Else
                strDescr2 = ""
            End If


            Return (True)

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

	
	Public Overridable Function GetWhereHltmFatturaFigurativa() As String
		Try

            Dim nConclPriv As Integer = 0
            ' The setting value is converted with Val and used as a condition, so any nonzero
            ' value turns on the private-customer code. Otherwise 0 is passed.
            If Val(oCldBoll.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "FiltroFattFigMostraClientePrivGenerico", "0", ".", "0")) Then
                nConclPriv = lConclpriv
            End If

            ' Requires dttET to hold the header in row 0. The model list tells the builder which
            ' document models this model can fulfil.
            Return (oCldBoll.GetWhereHltmFatturaFigurativa(strDittaCorrente, NTSCInt(dttET.Rows(0).Item("et_conto")), NTSCInt(dttET.Rows(0).Item("et_anno")), NTSCStr(dttET.Rows(0).Item("et_scorpo")), oCleComm.ListaModelliCheSonoEvasiDaModello(strDittaCorrente, NTSCStr(dttET.Rows(0).Item("et_modellidoc"))), nConclPriv))


		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
			Return ("")
		End Try


	End Function


	Public Overridable Function GetWhereHlri() As String
		Dim dttPresServ	As New DataTable
		Try
			' Looks up the document type in TABTPBF and fills dttPresServ. If the lookup returns
			' no rows, the Rows(0) read below throws, and the caller gets "".
			Call oCldBoll.ValCodiceDb(dttET.Rows(0).Item("et_tipobf").ToString, strDittaCorrente, "TABTPBF", "N", "", dttPresServ, "", "", "")

			Return oCldBoll.GetWhereHlri(strDittaCorrente, NTSCInt(dttET.Rows(0).Item("et_valuta")), NTSCInt(dttET.Rows(0).Item("et_conto")), dttET.Rows(0).Item("et_scorpo").ToString, NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString, dttPresServ.Rows(0).Item("tb_prestserv").ToString, oCleComm.ListaModelliCheSonoEvasiDaModello(strDittaCorrente, NTSCStr(dttET.Rows(0).Item("et_modellidoc"))))

		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
			Return ("")
		Finally
			' Runs on both success and error, so the lookup table never keeps data between calls.
			dttPresServ.Clear()
		End Try

	End Function

	''' <summary>
	''' Returns False if the "D" article is missing, if a row fails to save, or on an exception. The
	''' Finally block clears dttRi in every case, so the caller must not reuse its rows.
	''' </summary>
	Public Overridable Function ImportaRicevuteFiscali(ByRef dttRi As DataTable) As Boolean
		Dim strDescriz			As String		= ""
		Dim lPos				As Integer		= 0
		Dim strDesIn			As String		= ""
		Dim dttOuArt			As New DataTable
		Dim strCodArtD			As String		= ""
		Dim oApp_Event			As NTSEventArgs = Nothing
		Dim impdainc			As Decimal		= 0
		Dim valdainc			As Decimal		= 0
        Dim valDaIncTot As Decimal = 0
		Dim bAggiunta			As Boolean		= False
        Dim strErr As String = ""
        Dim strErrRighe As String = ""
		Try

            If dttRi.Rows.Count = 0 Then
                Return True
            End If

            ' Every imported line uses article "D", so the import stops before any row is added if
            ' that article is not coded.
            If Not oCldBoll.ValCodiceDb("D", strDittaCorrente, "ARTICO", "S", "", Nothing, "", "", "") Then
                oApp_Event = New NTSEventArgs("", oApp.Tr(Me, 128704591385937500, "Attenzione! non è codificato l'articolo 'D' utilizzato per i riferimenti alle ricevute fiscali da riemettere."))
                ThrowRemoteEvent(oApp_Event)
                Return (False)
            Else
                For Each rowXx As DataRow In dttRi.Rows
                    With rowXx

                        'Costruisce la descrizione


                        If .Item("tm_serie").ToString.Trim = "" Then
                            strDescriz = "Riem. Ric. fisc. " & NTSCInt(.Item("tm_numdoc")).ToString & " del " & NTSCDate(.Item("tm_datdoc")).ToShortDateString
                        Else
                            strDescriz = "Riem. Ric. fisc. " & NTSCInt(.Item("tm_numdoc")).ToString & "/" & .Item("tm_serie").ToString & " del " & NTSCDate(.Item("tm_datdoc")).ToShortDateString
                        End If
                        ' Over 40 characters, the description keeps the text up to " del " and the
                        ' date goes to ec_desint. With a long series, "Riem. Ric. fisc. 12/SERIE
                        ' del 01/02/2020" becomes the prefix plus " del ", with the date moved.
                        If Len(strDescriz) > 40 Then
                            lPos = InStr(1, strDescriz, " del ")
                            strDescriz = Mid(strDescriz, 1, lPos) & " del "
                            strDesIn = NTSCDate(.Item("tm_datdoc")).ToShortDateString
                        Else
                            strDesIn = ""
                        End If

                        'Controllo se sono riemettola stessa ricevuta fiscale più volte nella bolla
                        If dttEC.Select("ec_prtipo = " & CStrSQL(.Item("tm_tipork")) & " AND ec_pranno = " & .Item("tm_anno").ToString & " AND ec_prserie = " & CStrSQL(.Item("tm_serie")) & " AND ec_prnum = " & .Item("tm_numdoc").ToString & " AND ec_prriga = " & .Item("xx_riga").ToString).Length > 0 Then
                            oApp_Event = New NTSEventArgs("", oApp.Tr(Me, 128734887877239839, "Ricevuta fiscale |" & NTSCInt(.Item("tm_numdoc")).ToString & "/" & .Item("tm_serie").ToString & " del " & NTSCDate(.Item("tm_datdoc")).ToShortDateString & "| già inserita."))
                            ThrowRemoteEvent(oApp_Event)
                        Else
                            ' The first line added to an empty document copies the receipt's
                            ' public-administration fields into the header. Later receipts must
                            ' match these fields or be rejected.
                            If dttEC.Rows.Count = 0 Then
                                dttET.Rows(0).Item("et_cup") = .Item("tm_cup")
                                dttET.Rows(0).Item("et_cig") = .Item("tm_cig")
                                dttET.Rows(0).Item("et_riferimpa") = .Item("tm_riferimpa")
                                dttET.Rows(0).Item("et_datordpa") = .Item("tm_datordpa")
                            Else

                                strErr = oApp.Tr(Me, 130471260645227503, "Attenzione! I seguenti campi della RICEVUTA FISCALE serie '|" & .Item("tm_serie").ToString & "|' numero |" & .Item("tm_numdoc").ToString & "| differiscono dal documento corrente:" & vbCrLf & vbCrLf)

                                If NTSCStr(.Item("tm_cup")) <> NTSCStr(dttET.Rows(0).Item("et_cup")) Then
                                    strErrRighe = strErrRighe & oApp.Tr(Me, 130471260664167952, "- Codice CUP |" & NTSCStr(.Item("tm_cup")).ToString & "|" & vbCrLf)
                                End If
                                If NTSCStr(.Item("tm_cig")) <> NTSCStr(dttET.Rows(0).Item("et_cig")) Then
                                    strErrRighe = strErrRighe & oApp.Tr(Me, 130471260678487946, "- Codice CIG |" & NTSCStr(.Item("tm_cig")).ToString & "|" & vbCrLf)
                                End If
                                If NTSCStr(.Item("tm_riferimpa")) <> NTSCStr(dttET.Rows(0).Item("et_riferimpa")) Then
                                    strErrRighe = strErrRighe & oApp.Tr(Me, 130471260694399660, "- Riferimento ordine P.A. |" & NTSCStr(.Item("tm_riferimpa")).ToString & "|" & vbCrLf)
                                End If
                                If NTSCDate(.Item("tm_datordpa")) <> NTSCDate(dttET.Rows(0).Item("et_datordpa")) Then
                                    strErrRighe = strErrRighe & oApp.Tr(Me, 132871690192625963, "- Data ordine P.A. |" & NTSCStr(.Item("tm_datordpa")).ToString & "|" & vbCrLf)
                                End If
                                If strErrRighe <> "" Then
                                    oApp_Event = New NTSEventArgs("", strErr & strErrRighe & vbCrLf & oApp.Tr(Me, 130471243884036946, "La riga non verrà acquisita"))
                                    ThrowRemoteEvent(oApp_Event)
                                    strErrRighe = ""
                                    ' Skips only this receipt row. strErrRighe is reset first so
                                    ' the next row's message starts empty.
                                    Continue For
                                Else
                                    strErrRighe = ""
                                End If
                            End If


                            ' With tax separation ("S"), both the tax-inclusive value and the
                            ' amount are taken. With a nonzero currency code, the amount goes to
                            ' the currency price.
                            If dttET.Rows(0).Item("et_scorpo").ToString = "S" Then
                                valdainc = NTSCDec(.Item("xx_valdainc"))
                                valDaIncTot = 0

                                impdainc = NTSCDec(.Item("xx_impdainc"))
                            Else
                                ' Option Strict Off lets the Integer currency code act as a
                                ' Boolean, so any nonzero code takes this branch. impdainc is not
                                ' assigned here and keeps its prior value.
                                If NTSCInt(dttET.Rows(0).Item("et_valuta")) Then
                                    valdainc = 0
                                    valDaIncTot = NTSCDec(.Item("xx_impdainc"))

                                Else
                                    valdainc = 0
                                    valDaIncTot = 0
                                    impdainc = NTSCDec(.Item("xx_impdainc"))
                                End If
                            End If

                            'Inserisco la riga FigDett nella tabella EC

                            dttEC.Rows.Add(dttEC.NewRow())

                            ' Set before the row is filled, so the Catch can remove a half-built
                            ' row if an assignment or the save throws.
                            bAggiunta = True

                            With dttEC.Rows(dttEC.Rows.Count - 1)
                                .Item("codditt") = "."
                                .Item("codditt") = strDittaCorrente
                                .Item("ec_codart") = "D"
                                .Item("ec_descr") = strDescriz
                                .Item("ec_desint") = strDesIn
                                .Item("ec_codiva") = NTSCInt(rowXx.Item("xx_codiva"))
                                .Item("ec_controp") = rowXx.Item("xx_ccontr_1")

                                ' Each receipt becomes one unit with no discounts or commissions,
                                ' so the line total equals the carried amount.
                                .Item("ec_colli") = 1
                                .Item("ec_quant") = 1

                                .Item("ec_prezvalc") = valDaIncTot
                                .Item("ec_preziva") = valdainc
                                .Item("ec_prezzo") = impdainc
                                .Item("ec_scont1") = 0
                                .Item("ec_scont2") = 0
                                .Item("ec_scont3") = 0
                                .Item("ec_scont4") = 0
                                .Item("ec_scont5") = 0
                                .Item("ec_scont6") = 0
                                .Item("ec_scontp") = 0
                                .Item("ec_scontv") = 0
                                .Item("ec_provv") = 0
                                .Item("ec_provv2") = 0

                                'Assegna riferimenti alle fatture/ricevute fiscali
                                .Item("ec_prtipo") = rowXx.Item("tm_tipork")
                                .Item("ec_pranno") = rowXx.Item("tm_anno")
                                .Item("ec_prserie") = rowXx.Item("tm_serie")
                                .Item("ec_prnum") = rowXx.Item("tm_numdoc")
                                .Item("ec_prriga") = rowXx.Item("xx_riga")

                                ' Carries the source's last-update value with the row.
                                .Item("xxo_orultagg") = rowXx.Item("tm_ultagg")

                            End With

                            ' A rejected save removes the just-added row and aborts the whole
                            ' import. Rows saved earlier in the loop remain in dttEC.
                            If Not Me.RecordSalva(dttEC.Rows.Count - 1, False, Nothing) Then
                                dttEC.Rows(dttEC.Rows.Count - 1).Delete()
                                Return (False)
                            End If
                            bAggiunta = False
                        End If
                    End With
                Next rowXx
            End If

			' Totals are recalculated once after all rows are added, including when some rows were
			' skipped.
			Call CalcolaTotali()

			Return (True)

		Catch ex As Exception

			' Only a row still flagged as unsaved is deleted. A row that saved successfully stays
			' in dttEC when a later step fails.
			If bAggiunta = True Then
				dttEC.Rows(dttEC.Rows.Count - 1).Delete()
			End If

			CLN__STD.GestErr(ex, Me, "")

		Finally
			dttRi.Clear()
		End Try


    End Function
End Class
