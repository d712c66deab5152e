' Production-declaration routines on the business side that pass each data request to oCldAvst and
' turn its DataSets into outcomes and row edits. CorreggiRigheS and ScaricaRigheS work on AVLAVP
' rows for one barcode and operator, and both record touched rows in the shared dsMemoAvlavp.
' CaricaDatatable copies movement, serial and work-centre rows into the tables of a CLEVEBOLL
' instance and renumbers their lines. It looks up causals and items under strDittaCorrente, which
' SecoApri sets, so SecoApri must run first. Each method returns False on failure and either
' rethrows or raises a remote event, as GestErrorCallThrow decides.
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.data.SqlClient

Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports SytaVan.CLE__STD
Imports SytaVan.CLN_SQLSTD
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Remoting.Messaging
Imports SytaVan.CLE__BASN
Imports SytaVan.CLN__BASN
Imports SytaVan.CLE__BASE

Partial Public Class CLEDBAVST
	Inherits CLE__BASN

    ''' <summary>
    ''' Handles suspended AVLAVP rows up to the final phase. Returns True at once when the option is
    ''' off, True after every row has been handled, and False if any lookup finds no matching row.
    ''' </summary>
    Public Overridable Function CorreggiRigheS(ByRef dsMovord As DataSet, ByVal nFaseFinale As Integer, ByVal dtstopFaseFinale As String, ByVal strDitta As String, ByRef dsMemoAvlavp As DataSet) As Boolean

        CorreggiRigheS = False

        Dim dsAvlavp As DataSet = Nothing
        Dim dsAvlavp1 As DataSet = Nothing


        Try


            ' With the option at "0" nothing is read or changed, and the caller sees success.
            If oCldAvst.GetSettingBus("Bsdbavmg", "Opzioni", ".", "CorreggiRigheS", "0", " ", "0") = "0" Then
                CorreggiRigheS = True
                Exit Function
            End If


            Dim nOpe As Integer
            Dim strBarcode As String
            Dim nFasi As Integer



            oCldAvst.CorreggiRigheSGetAvlavp(strDitta, dsMovord, dtstopFaseFinale, nFaseFinale, dsAvlavp)


            For i As Integer = 0 To dsAvlavp.Tables("AVLAVP").Rows.Count - 1


                nOpe = NTSCInt(dsAvlavp.Tables("AVLAVP").Rows(i).Item("lce_codcope"))
                strBarcode = NTSCStr(dsAvlavp.Tables("AVLAVP").Rows(i).Item("lce_barcode"))


                'verifica se la riga è unica o se è duplicata per solleciti (se più di una riga significa che è stata duplicata la riga con il med. codice)
                oCldAvst.CorreggiRigheSGetAvlavpNRec(strDitta, strBarcode, nOpe, dsAvlavp1)


                ' Rows whose duplicate lookup returns records are left untouched; only an empty
                ' result leads to the completed-row lookup and the update.
                If dsAvlavp1.Tables("AVLAVP").Rows.Count = 0 Then

                    'viene restituita solo una riga, quindi si può caricare senza problemi il codope (non è raggruppato, tanto carica solo una riga AVLAVP)
                    oCldAvst.CorreggiRigheSGetAvlavpCodcope(strDitta, strBarcode, nOpe, dsAvlavp1)


                    ' A missing completed row halts the whole loop through Exit Try, so later rows
                    ' are not handled and the method returns False after showing the warning.
                    If dsAvlavp1.Tables("AVLAVP").Rows.Count = 0 Then

                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128859228177219064, "ATTENZIONE: la lavorazione eseguita dall'operaio |" & nOpe & "| sulla lavorazione '|" & strBarcode & "|' con lo stato 'SOSPESO' per essere evasa deve avere un ulteriore riga con stesso codice a barre e stato 'COMPLETATO': non è stata trovata nessuna riga con queste caratteristiche, per cui questa lavorazione verrà scartata.")))
                        CorreggiRigheS = False
                        Exit Try

                    End If


                    'se è stata completata, deve cercare anche la riga sospesa
                    nFasi = NTSCInt(dsAvlavp1.Tables("AVLAVP").Rows(0).Item("lce_codcope"))


                    ' nFasi comes from the first row returned by the codcope lookup, so when there
                    ' are several matches only that one is used.
                    oCldAvst.CorreggiRigheSUpdateAvlavp(strDitta, strBarcode, nOpe, nFasi, dsMemoAvlavp)

                End If


            Next


            ' Reached only when the loop ends without Exit Try or an exception.
            CorreggiRigheS = True

		Catch ex As Exception
			' When the error is not rethrown it is raised as an event, and the function keeps the
			' False it set at its start.
			If GestErrorCallThrow() Then
				Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
				ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try

		Exit Function

    End Function


    ''' <summary>
    ''' Adds the execution times of the matching AVLAVP rows to dTempese and dTempesees and updates
    ''' each row for the document line given by series, lNumT and lMmriga. The two ByRef totals come
    ''' back in the unit ConvertiSecondiinOre returns.
    ''' </summary>
    Public Overridable Function ScaricaRigheS(ByRef dTempese As Decimal, ByRef dTempesees As Decimal, ByVal nOperaio As Integer, ByVal strBarcode As String, ByVal strDtstop As String, ByVal strFlevas As String, ByVal strSerieDoc As String, ByVal strDitta As String, ByVal lNumT As Integer, ByVal lMmriga As Integer, ByRef dsMemoAvlavp As DataSet) As Boolean


        ScaricaRigheS = False

        Dim dsAvlavp As DataSet = Nothing


        Try


            ' When the flag is set, the given stop date is swapped for a fixed far-off date, so
            ' the stop-date filter in the query no longer narrows the rows.
            If bCheckQtaFasiFinale = True Then

                strDtstop = IntSetDate("31/12/2099")

            End If


            oCldAvst.ScaricaRigheSGetAvlavp(strDitta, strBarcode, nOperaio, strDtstop, dsAvlavp)

            ' The incoming totals are converted to seconds only when rows exist. With no rows,
            ' dTempese and dTempesees come back exactly as passed, with no round trip through
            ' conversion.
            If (dsAvlavp.Tables("AVLAVP").Rows.Count > 0) Then

                dTempese = oCldAvst.ConvertiTempoinSecondi(dTempese)
                dTempesees = oCldAvst.ConvertiTempoinSecondi(dTempesees)

            End If


            For i As Integer = 0 To dsAvlavp.Tables("AVLAVP").Rows.Count - 1


                ' Each row's time is converted to seconds before it is added, so all of the
                ' summing takes place in seconds.
                dTempese = dTempese + oCldAvst.ConvertiTempoinSecondi(NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(i).Item("lce_tempese")))
                dTempesees = dTempesees + oCldAvst.ConvertiTempoinSecondi(NTSCDec(dsAvlavp.Tables("AVLAVP").Rows(i).Item("lce_tempesees")))


                ' lRigaa is a class field and not a parameter, so its value must be set before
                ' this call.
                oCldAvst.ScaricaRigheSUpdateAvlavp(strDitta, strSerieDoc, lNumT, lMmriga, lRigaa, strFlevas, dsAvlavp.Tables("AVLAVP").Rows(i), dsMemoAvlavp)


            Next

            ' Converts back only on the same condition as the forward conversion above, which
            ' keeps both totals in matching units.
            If (dsAvlavp.Tables("AVLAVP").Rows.Count > 0) Then

                dTempese = oCldAvst.ConvertiSecondiinOre(dTempese)
                dTempesees = oCldAvst.ConvertiSecondiinOre(dTempesees)

            End If


            ScaricaRigheS = True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

        Exit Function

    End Function


    ''' <summary>
    ''' Passes everything to oCldAvst. A non-empty error text is raised as an event, but the method
    ''' still returns True, so callers must watch the event to learn of that failure.
    ''' </summary>
    Public Overridable Function ValorizzaCaricoProduzione(ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer, ByVal lRiga As Integer, ByVal strTipValSemPf As String, ByVal strDitta As String, ByVal bTerzista As Boolean, ByVal bVal As Boolean, ByVal nValuta As Integer, ByVal lIITTMmlavceT As Integer, ByVal lIITTMmlavceU As Integer, ByVal lIIMmtransT As Integer, ByVal lIIMmtransU As Integer) As Boolean


        ValorizzaCaricoProduzione = False


        Dim strErrore As String = ""


        Try

            oCldAvst.ValorizzaCaricoProduzione(nAnno, strSerie, lNumdoc, lRiga, strTipValSemPf, strDitta, bTerzista, bVal, nValuta, lIITTMmlavceT, lIITTMmlavceU, lIIMmtransT, lIIMmtransU, strErrore)


            If strErrore <> "" Then

                Me.ThrowRemoteEvent(New NTSEventArgs("", strErrore))

            End If


            ValorizzaCaricoProduzione = True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

        Exit Function

    End Function


    ''' <summary>
    ''' Fills oCleBoll.dttEC, dttECIMP, dttMOVMATR and dttLAVCENT from the record pairs marked by
    ''' the T and U ids. The U lines get new numbers starting after lRigaU, and lRigaU is returned
    ''' advanced past the last one.
    ''' </summary>
    Public Overridable Function CaricaDatatable(ByVal strDitta As String, ByVal lIIMmtransT As Integer, ByVal lIIMmtransU As Integer, ByRef oCleBoll As CLEVEBOLL, ByVal lIITTMovmatrT As Integer, ByVal lIITTMovmatrU As Integer, ByVal lIITTMmlavceT As Integer, ByVal lIITTMmlavceU As Integer, ByVal strSerieDoc As String, ByVal lNumT As Integer, ByRef lRigaU As Integer, ByVal nIncremContatoreRiga As Integer) As Boolean

        CaricaDatatable = False

        Dim dsTTDB As DataSet = Nothing
        Dim dsTUDB As DataSet = Nothing


        Try


            oCldAvst.RecordVersaGetMmtransTU(strDitta, lIIMmtransT, lIIMmtransU, dsTTDB, dsTUDB)


            ' After the prefixes are renamed the code reads a CORPO table. A False result ends the
            ' method with no event raised.
            If CambiaPrefissoCampiDatatable(dsTTDB.Tables.Item("MOVMAG"), "MOVMAG", "CORPO", "mm_", "ec_") = False Then

                Return False

            End If

            If CambiaPrefissoCampiDatatable(dsTUDB.Tables.Item("MOVMAG"), "MOVMAG", "CORPO", "mm_", "ec_") = False Then

                Return False

            End If


            ' instid is dropped from the source tables before ImportRow, so that column is not
            ' carried into the target tables.
            dsTTDB.Tables.Item("CORPO").Columns.Remove("instid")
            dsTUDB.Tables.Item("CORPO").Columns.Remove("instid")


            For j As Integer = 0 To dsTTDB.Tables.Item("CORPO").Rows.Count - 1


                oCleBoll.dttEC.ImportRow(dsTTDB.Tables.Item("CORPO").Rows(j))

                With oCleBoll.dttEC.Rows(oCleBoll.dttEC.Rows.Count - 1)

                    ' Fields in the copied row come from row 0 of dttET and dttTabucamTesta, so
                    ' both must already hold a row.
                    .Item("xxo_causale") = NTSCStr(oCleBoll.dttET.Rows(0).Item("xx_causale")) 'viene settata la causale dal tipo documento

                    .Item("ec_causale2") = NTSCStr(oCleBoll.dttTabucamTesta.Rows(0).Item("tb_causec")) 'viene settata la causale compensativa della causale dalla tabcaum

                    .Item("xxo_causec") = NTSCStr(oCleBoll.dttTabucamTesta.Rows(0).Item("tb_causec")) 'settata la causale compensativa

                    .Item("xxo_testci") = NTSCStr(oCleBoll.dttTabucamTesta.Rows(0).Item("tb_testci")) 'settato il flag testina C.I.
                    .Item("xxo_esist") = NTSCInt(oCleBoll.dttTabucamTesta.Rows(0).Item("tb_esist")) 'settato il flag disponibilità
                    .Item("xxo_tipcaum") = oCleBoll.dttTabucamTesta.Rows(0).Item("tb_tipcaum") 'settato il tipo di causale
                    .Item("xxo_codcacadd") = NTSCStr(oCleBoll.dttTabucamTesta.Rows(0).Item("tb_codcacadd"))
                    .Item("xxo_codcacalv") = NTSCStr(oCleBoll.dttTabucamTesta.Rows(0).Item("tb_codcacalv"))

                End With


            Next

            oCleBoll.dttEC.AcceptChanges()


            For i As Integer = 0 To dsTUDB.Tables.Item("CORPO").Rows.Count - 1

                dsTUDB.Tables.Item("CORPO").Rows(i).Item("ec_riga") = NTSCInt(dsTUDB.Tables.Item("CORPO").Rows(i).Item("ec_riga")) * -1

                oCleBoll.dttECIMP.ImportRow(dsTUDB.Tables.Item("CORPO").Rows(i))

                With oCleBoll.dttECIMP.Rows(oCleBoll.dttECIMP.Rows.Count - 1)

                    ' A zero causal stops the load after the event is raised. Rows already
                    ' imported stay in the target tables.
                    If NTSCInt(.Item("ec_causale")) = 0 Then
                        Me.ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130975817778574492, "Attenzione. Non è stata indicata la causale di riga. Questo potrebbe capitare se si utilizza un tipo bolla\fattura che non esplicita una causale.")))

                        Return False
                    End If

                    Dim dtTabucamTesta As New DataTable

                    ' One DataTable is reused for three lookups, and each value is read from row 0
                    ' right after its own lookup. The lookups use strDittaCorrente, not strDitta.
                    oCldAvst.ValCodiceDb(NTSCStr(.Item("ec_causale")), strDittaCorrente, "TABCAUM", "N", "", dtTabucamTesta, "", "", "")
                    .Item("xxo_esist") = dtTabucamTesta.Rows(0).Item("tb_esist")
                    oCldAvst.ValCodiceDb(NTSCStr(.Item("ec_codart")), strDittaCorrente, "ARTICO", "S", "", dtTabucamTesta, "", "", "")
                    .Item("xxo_geslotti") = dtTabucamTesta.Rows(0).Item("ar_geslotti")


                    ' The lot lookup runs only for items with lot handling "S".
                    If NTSCStr(.Item("xxo_geslotti")) = "S" Then

                        oCldAvst.ValCodiceDb(NTSCStr(.Item("ec_lotto")), strDittaCorrente, "ANALOTTI", "N", "", dtTabucamTesta, NTSCStr(.Item("ec_codart")), "", "")
                        .Item("xxo_lottox") = dtTabucamTesta.Rows(0).Item("alo_lottox")

                    End If


                End With


            Next

            oCleBoll.dttECIMP.AcceptChanges()


            '+++++++++++++++ carico movmatr+++++++++++++++

            oCldAvst.RecordVersaGetTTMovmatrTU(strDitta, lIITTMovmatrT, lIITTMovmatrU, dsTTDB, dsTUDB)


            dsTTDB.Tables.Item("MOVMATR").Columns.Remove("instid")
            dsTUDB.Tables.Item("MOVMATR").Columns.Remove("instid")


            For j As Integer = 0 To dsTTDB.Tables.Item("MOVMATR").Rows.Count - 1

                oCleBoll.dttMOVMATR.ImportRow(dsTTDB.Tables.Item("MOVMATR").Rows(j))

            Next

            oCleBoll.dttMOVMATR.AcceptChanges()


            For i As Integer = 0 To dsTUDB.Tables.Item("MOVMATR").Rows.Count - 1

                ' Negated like ec_riga, so these serial rows keep pointing at their negated
                ' movement line until the renumbering loop finds them.
                dsTUDB.Tables.Item("MOVMATR").Rows(i).Item("mma_riga") = NTSCInt(dsTUDB.Tables.Item("MOVMATR").Rows(i).Item("mma_riga")) * -1

                oCleBoll.dttMOVMATR.ImportRow(dsTUDB.Tables.Item("MOVMATR").Rows(i))

            Next

            oCleBoll.dttMOVMATR.AcceptChanges()


            '+++++++++++++++ carico lavcent +++++++++++++++
            'nel caso di rientro semilavorata, non vi sarà nessun record di TT, quindi dovrà carica solo quelli di TU


            oCldAvst.RecordVersaGetMMLavceTU(strDitta, lIITTMmlavceT, lIITTMmlavceU, dsTTDB, dsTUDB)


            ' For each group of TT rows in state 'S' that share type, year, series, number and
            ' phase, every row but the last one Select returns is set to 'C'. For example, three
            ' matching 'S' rows leave only the third one 'S'. Later visits to the same group find
            ' one row and change nothing.
            Dim drArrayOrcli() As DataRow = dsTTDB.Tables.Item("LAVCENT").Select("lce_flevas = 'S'")


            For j As Integer = 0 To drArrayOrcli.Length - 1


                Dim drAvlavpClient As DataRow = drArrayOrcli(j)

                Dim drArray() As DataRow = dsTTDB.Tables.Item("LAVCENT").Select("lce_flevas = 'S' AND lce_ortipo = '" & drAvlavpClient.Item("lce_ortipo").ToString & "' AND lce_oranno = " & drAvlavpClient.Item("lce_oranno").ToString & " AND lce_orserie = '" & drAvlavpClient.Item("lce_orserie").ToString & "' and lce_ornum = " & drAvlavpClient.Item("lce_ornum").ToString & " AND lce_orfase = " & drAvlavpClient.Item("lce_orfase").ToString)


                If drArray.Length > 1 Then

                    For c As Integer = 0 To drArray.Length - 2
                        drArray(c).Item("lce_flevas") = "C"
                    Next

                End If
            Next


            ' The keys come from TU rows, but the search and the changes are on the TT table,
            ' under the same rule that keeps one 'S' row per group.
            Dim drArrayOrclf() As DataRow = dsTUDB.Tables.Item("LAVCENT").Select("lce_flevas = 'S'")


            For j As Integer = 0 To drArrayOrclf.Length - 1


                Dim drAvlavpFor As DataRow = drArrayOrclf(j)

                Dim drArray() As DataRow = dsTTDB.Tables.Item("LAVCENT").Select("lce_flevas = 'S' AND lce_ortipo = '" & drAvlavpFor.Item("lce_ortipo").ToString & "' AND lce_oranno = " & drAvlavpFor.Item("lce_oranno").ToString & " AND lce_orserie = '" & drAvlavpFor.Item("lce_orserie").ToString & "' and lce_ornum = " & drAvlavpFor.Item("lce_ornum").ToString & " AND lce_orfase = " & drAvlavpFor.Item("lce_orfase").ToString)

                If drArray.Length > 1 Then

                    For c As Integer = 0 To drArray.Length - 2
                        drArray(c).Item("lce_flevas") = "C"
                    Next

                End If
            Next


            dsTTDB.Tables.Item("LAVCENT").Columns.Remove("instid")
            dsTUDB.Tables.Item("LAVCENT").Columns.Remove("instid")


            For j As Integer = 0 To dsTTDB.Tables.Item("LAVCENT").Rows.Count - 1

                oCleBoll.dttLAVCENT.ImportRow(dsTTDB.Tables.Item("LAVCENT").Rows(j))

            Next


            For j As Integer = 0 To dsTUDB.Tables.Item("LAVCENT").Rows.Count - 1

                oCleBoll.dttLAVCENT.ImportRow(dsTUDB.Tables.Item("LAVCENT").Rows(j))

            Next


            ' Rows with year 0 are taken as not yet tied to a document, and they get the current
            ' year, the given series and lNumT.
            Dim drLavceTU() As DataRow = oCleBoll.dttLAVCENT.Select("lce_anno = 0")


            For i As Integer = 0 To drLavceTU.Length - 1
                Dim drLavceCorrente As DataRow = drLavceTU(i)

                drLavceCorrente.Item("lce_anno") = NTSCInt(Year(Now))
                drLavceCorrente.Item("lce_serie") = strSerieDoc
                drLavceCorrente.Item("lce_numdoc") = lNumT

            Next


            oCleBoll.dttLAVCENT.AcceptChanges()


            ' The DESC sort puts -1 first. For example, with lRigaU 10, an increment of 1 and U
            ' lines -1, -2 and -3, they become 11, 12 and 13, and each U serial row moves along
            ' with its line.
            Dim drEcimpEsterno() As DataRow = oCleBoll.dttECIMP.Select("ec_riga < 0", "ec_riga DESC")

            For i As Integer = 0 To drEcimpEsterno.Length - 1

                Dim drEcimpInterno As DataRow = drEcimpEsterno(i)

                lRigaU = lRigaU + nIncremContatoreRiga


                'sistema le righe collegate in MOVMATR, da cambiare nel caso uno o due livelli esterni
                For Each drMovmatrEsterno As DataRow In oCleBoll.dttMOVMATR.Select("mma_tipork = 'U' AND mma_riga = " & NTSCInt(drEcimpInterno.Item("ec_riga")).ToString)
                    ' The serial rows must be moved before ec_riga is overwritten below, because
                    ' the Select matches on the old negative value.
                    drMovmatrEsterno.Item("mma_riga") = lRigaU
                Next

                oCleBoll.dttMOVMATR.AcceptChanges()

                drEcimpInterno.Item("ec_riga") = lRigaU


            Next


            oCleBoll.dttECIMP.AcceptChanges()


            CaricaDatatable = True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

        Exit Function

    End Function


    ''' <summary>
    ''' Loads the declared movements into dsSeco and stores strDitta as the current company, which
    ''' CaricaDatatable's lookups then use.
    ''' </summary>
    Public Overridable Function SecoApri(ByVal strDitta As String, ByRef dsSeco As DataSet) As Boolean

        Dim bEsito As Boolean = False


        SecoApri = False


        Try

            strDittaCorrente = strDitta

            'carica il dataset dei movimenti dichiarati
            bEsito = oCldAvst.GetDataSeco(strDitta, strContiRecordVersaGetAvlavp, dsSeco)


            ' A False result from the loader ends the method with no event raised.
            ' strDittaCorrente has already been changed at this point.
            If bEsito = False Then
                Return False
            End If


            SecoApri = True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

        Exit Function

    End Function


End Class
