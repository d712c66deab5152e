' Prints the current order document and any transport sheets linked to it, prints a linked note
' document, and sends each qualifying document row's prices, discounts and commissions to a
' condition-saving entity. Each method reads its header values from row 0 of a table (the TESTA
' table, dttGnno or oCleGsor.dttET), so an empty table raises an exception that the method's Try
' block hands to GestError. Both print methods follow the same order: choose a report folder from
' the currency and scorporo flags, run the pre-print query, build a selection formula, call
' ReportPEInit, then set formulas on each returned job and run it.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports System.Data.SqlClient
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__LOGERR

Partial Public Class FRMORGSOR_T
    Inherits SytaVan.FRM__CHIL


    ''' <summary>
    ''' Prints the order with Bsorgsor.rpt to destination nDestin. It then marks the document as
    ''' printed, optionally prints labels, and prints transport sheets when oCleGsor.dttSCHETRASP
    ''' has rows.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)

        Dim i, h As Integer
        Dim oVet As Object
        Dim nRetCode As Integer = 0
        Dim sFormula As String = ""
        Dim sFolder As String = ""
        Dim sFileRpt As String = "Bsorgsor.rpt"

        Try

            ' Documents of type Y are refused with the list of printable types, before any query
            ' or report setup runs.
            If dsGsor.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "Y" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222114843750, "Si possono stampare solo documenti :" & vbCrLf & _
                " - Ordini di produzione;" & vbCrLf & _
                " - Ordini fornitori;" & vbCrLf & _
                " - Preventivi;" & vbCrLf & _
                " - Impegni clienti;" & vbCrLf & _
                " - Impegni di trasferimento;"))
                Exit Sub
            End If

            ' A currency other than "0" takes priority over the scorporo flag. For example, valuta
            ' "0" with scorpo "S" selects Reports2, and valuta "0" with any other scorpo selects
            ' Reports1.
            If dsGsor.Tables("TESTA").Rows(0).Item("et_valuta").ToString <> "0" Then
                sFolder = "Reports3"
            Else
                If dsGsor.Tables("TESTA").Rows(0).Item("et_scorpo").ToString = "S" Then
                    sFolder = "Reports2"
                Else
                    sFolder = "Reports1"
                End If
            End If

            ' The BSORGSOR pre-print query runs before the report is opened, so the report can
            ' read data prepared by it.
            oCleGsor.RunQueryBeforePrint("BSORGSOR")

            ' The selection ties the report to this company, year, number, series and type. It
            ' also excludes rows whose mo_stasino is 'N' and rows whose td_magaz2 equals ko_magaz.
            ' Year and number go in unquoted as numbers, while company, series and type go in as
            ' quoted strings.
            sFormula = "{MOVORD.codditt} = '" & DittaCorrente & "' And {MOVORD.mo_anno} = " & _
            dsGsor.Tables("TESTA").Rows(0).Item("et_anno").ToString & " AND {MOVORD.mo_numord} = " & _
            dsGsor.Tables("TESTA").Rows(0).Item("et_numdoc").ToString & " AND {MOVORD.mo_serie} = '" & _
            dsGsor.Tables("TESTA").Rows(0).Item("et_serie").ToString & _
            "' AND {MOVORD.mo_tipork} = '" & _
            dsGsor.Tables("TESTA").Rows(0).Item("et_tipork").ToString & _
            "' AND {MOVORD.mo_stasino} <> 'N' AND {TESTORD.td_magaz2} <> {KEYORD.ko_magaz}"

            ' ReportPEInit returns a two-dimensional array with one column per report job. In the
            ' loop below, row 0 holds the job handle, row 2 the selection template, rows 3 to 12
            ' formula names and rows 13 to 22 their values.
            oVet = oMenu.ReportPEInit(DittaCorrente, Me, "Bsorgsor", _
                                        sFolder, _
                                        dsGsor.Tables("TESTA").Rows(0).Item("et_tipork").ToString, _
                                        0, nDestin, sFileRpt, False, "Stampa Ordine", False)

            ' With no report jobs the method ends here, so the printed flag, the labels and the
            ' transport sheets are all skipped.
            If oVet Is Nothing Then Exit Sub

            ' Columns start at 1, so column 0 of oVet is never used as a job.
            For h = 1 To UBound(oVet, 2)
                ' CrpeResolveFormula combines the job's own template in oVet(2, h) with the
                ' document selection built above.
                nRetCode = oMenu.PESetSelectionFormula(NTSCInt(oVet(0, h)), CrpeResolveFormula(Me, oVet(2, h), sFormula))

                ' Each of the ten formula slots pairs the name in row i with the value in row i +
                ' 10. For example, the name in row 3 takes the value in row 13. Blank names are
                ' skipped.
                For i = 3 To 12
                    If Trim(oVet(i, h)) <> "" Then

                        nRetCode = oMenu.PESetFormula(NTSCInt(oVet(0, h)), oVet(i, h), CrpeResolveFormula(Me, oVet(i + 10, h), ""))
                    End If
                Next

                ' ReportPEVai runs the job once all of its formulas are set, so the order of these
                ' calls matters.
                nRetCode = oMenu.ReportPEVai(NTSCInt(oVet(0, h)))
            Next

            ' Setto il flag di stampato per il documento
            oCleGsor.AggiornaFlagStampato()

            'Stampo etichette se c'è segno di spunta su stampa post conferma
            If tlbStampaEtichetteFinale.Checked Then
                ' ApriEtichette runs only after the order jobs have been run and the printed flag
                ' has been updated.
                ApriEtichette(1)
            End If

            ' Stampo le schede di trasporto del documento se presenti
            If oCleGsor.dttSCHETRASP.Rows.Count > 0 Then

                ' Transport sheets use their own folder and file, whatever folder the currency
                ' flags chose above.
                sFolder = "Reports4"
                sFileRpt = "BSVESCTR.RPT"

                ' Uses the same document key as the order selection, but applies it to the
                ' SCHETRASP fields and adds no status filter.
                sFormula = "{SCHETRASP.codditt} = '" & DittaCorrente & "' And {SCHETRASP.sct_anno} = " & _
                dsGsor.Tables("TESTA").Rows(0).Item("et_anno").ToString & " AND {SCHETRASP.sct_numdoc} = " & _
                dsGsor.Tables("TESTA").Rows(0).Item("et_numdoc").ToString & " AND {SCHETRASP.sct_serie} = '" & _
                dsGsor.Tables("TESTA").Rows(0).Item("et_serie").ToString & _
                "' AND {SCHETRASP.sct_tipork} = '" & _
                dsGsor.Tables("TESTA").Rows(0).Item("et_tipork").ToString & "'"

                oVet = oMenu.ReportPEInit(DittaCorrente, Me, "BSORGSOR", _
                                            sFolder, _
                                            dsGsor.Tables("TESTA").Rows(0).Item("et_tipork").ToString, _
                                            0, nDestin, sFileRpt, False, "Stampa scheda di trasporto", False)

                ' The printed flag is already set at this point, so leaving here skips only the
                ' transport sheets.
                If oVet Is Nothing Then Exit Sub

                For h = 1 To UBound(oVet, 2)
                    nRetCode = oMenu.PESetSelectionFormula(NTSCInt(oVet(0, h)), CrpeResolveFormula(Me, oVet(2, h), sFormula))

                    For i = 3 To 12
                        If Trim(oVet(i, h)) <> "" Then
                            nRetCode = oMenu.PESetFormula(NTSCInt(oVet(0, h)), oVet(i, h), CrpeResolveFormula(Me, oVet(i + 10, h), ""))
                        End If
                    Next

                    nRetCode = oMenu.ReportPEVai(NTSCInt(oVet(0, h)))
                Next

            End If

        Catch ex As Exception
            ' Every exception, including an empty TESTA table, goes to GestError, and the sub then
            ' ends without printing anything further.
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Prints the note document described by row 0 of dttGnno through the Bsveboll report. Unlike
    ''' Stampa, it does not update any printed flag and prints no labels or sheets.
    ''' </summary>
    Public Overridable Sub StampaNotaGnno(ByVal nDestin As Integer)

        Dim i, h As Integer
        Dim oVet As Object
        Dim nRetCode As Integer = 0
        Dim sFormula As String = ""
        Dim sFolder As String = ""
        Dim sFileRpt As String = ""

        Try

            ' Chooses the folder with the same currency and scorporo rule as Stampa, but reads the
            ' valuta and scorpo columns of dttGnno.
            If dttGnno.Rows(0).Item("valuta").ToString <> "0" Then
                sFolder = "Reports3"
            Else
                If dttGnno.Rows(0).Item("scorpo").ToString = "S" Then
                    sFolder = "Reports2"
                Else
                    sFolder = "Reports1"
                End If
            End If

            ' The report file follows the same three cases as the folder: BSVEPRBV with a
            ' currency, BSVEPRBC with scorporo, and BSVEPRBN otherwise.
            If dttGnno.Rows(0).Item("valuta").ToString <> "0" Then
                sFileRpt = "BSVEPRBV.RPT"
            Else
                If dttGnno.Rows(0).Item("scorpo").ToString = "S" Then
                    sFileRpt = "BSVEPRBC.RPT"
                Else
                    sFileRpt = "BSVEPRBN.RPT"
                End If
            End If

            ' Runs the BSVEBOLL pre-print query rather than the order query, to match the note
            ' report.
            oCleGsor.RunQueryBeforePrint("BSVEBOLL")

            ' The note's key comes from the nota_ columns, and rows whose mm_stasino is 'N' are
            ' excluded.
            sFormula = "{MOVMAG.codditt} = '" & DittaCorrente & "' And {MOVMAG.mm_anno} = " & _
            dttGnno.Rows(0).Item("nota_anno").ToString & " AND {MOVMAG.mm_numdoc} = " & _
            dttGnno.Rows(0).Item("nota_numdoc").ToString & " AND {MOVMAG.mm_serie} = '" & _
            dttGnno.Rows(0).Item("nota_serie").ToString & _
            "' AND {MOVMAG.mm_tipork} = '" & _
            dttGnno.Rows(0).Item("nota_tipork").ToString & _
            "' AND {MOVMAG.mm_stasino} <> 'N'"

            oVet = oMenu.ReportPEInit(DittaCorrente, Me, "Bsveboll", _
                                        sFolder, _
                                        dttGnno.Rows(0).Item("nota_tipork").ToString, _
                                        0, nDestin, sFileRpt, False, "Stampa Documento", False)

            If oVet Is Nothing Then Exit Sub

            ' Applies the selection and formulas to each job and runs it, in the same per-job
            ' order as in Stampa.
            For h = 1 To UBound(oVet, 2)
                nRetCode = oMenu.PESetSelectionFormula(NTSCInt(oVet(0, h)), CrpeResolveFormula(Me, oVet(2, h), sFormula))

                For i = 3 To 12
                    If Trim(oVet(i, h)) <> "" Then

                        nRetCode = oMenu.PESetFormula(NTSCInt(oVet(0, h)), oVet(i, h), CrpeResolveFormula(Me, oVet(i + 10, h), ""))
                    End If
                Next

                nRetCode = oMenu.ReportPEVai(NTSCInt(oVet(0, h)))
            Next

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when nothing needs saving or the user declines. It returns False when the
    ''' entity cannot be created, when Init fails, or when an exception is caught, because the Catch
    ''' branch has no Return and the function result stays at its default False.
    ''' </summary>
    Public Overridable Function SalvaCondizioniFinali() As Boolean
        Dim vet() As DataRow = Nothing
        Dim prezzo As Decimal = 0
        Dim codlavo As Integer = 0
        Dim riga As DataRow
        Dim nRiga As Integer = 0
        Dim dttWork As New DataTable
        Dim oVecopa As CLEVECOPA = Nothing
        Try

            ' Se trasferimento da commessa e non terzista ritorna subito, senza eseguire nessuna operazione di salvataggio
            If (oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" And Not oCleGsor.bTerzista) Then Return True

            Dim svErrore As String = ""
            Dim objentity As Object = Nothing
            ' Loads the BEVECOPA entity dynamically through NTSIstanziaDll. A failure is reported
            ' together with the error text returned in svErrore.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNORGSOR", "BEVECOPA", objentity, svErrore, False, "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134148246000, "ERRORE in fase di creazione Entity:" & vbNewLine & "|" & svErrore & "|"))
                Return False
            End If

            oVecopa = DirectCast(objentity, CLEVECOPA)


            ' The handler is attached before Init, so events raised during Init also reach
            ' GestisciEventiEntity. The Finally block removes it on every exit after this point.
            AddHandler oVecopa.RemoteEvent, AddressOf GestisciEventiEntity ' dichiara l'evento 
            If Not oVecopa.Init(oApp, oScript, oMenu.oCleComm, "", False, "", "") Then Return False

            ' The question defaults to No. Answering No returns True without saving anything.
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128673206501093750, "Procedere con il salvataggio delle condizioni particolari" & vbNewLine & "(prezzi, sconti, provvigioni)" & vbNewLine & "su tutte le righe del documento?")) = DialogResult.No Then Return True

            ' Creo struttura del datatable richiesto all'entity
            dttWork.Columns.Add("conto", GetType(Integer))
            ' The entity receives a one-row table with these columns, filled from the document
            ' header controls and from the current row.
            dttWork.Columns.Add("coddest", GetType(Integer))
            dttWork.Columns.Add("valuta", GetType(Integer))
            dttWork.Columns.Add("agente", GetType(Integer))
            dttWork.Columns.Add("agente2", GetType(Integer))
            dttWork.Columns.Add("datdoc", GetType(String))
            dttWork.Columns.Add("codart", GetType(String))
            dttWork.Columns.Add("fase", GetType(Integer))
            dttWork.Columns.Add("quant", GetType(Decimal))
            dttWork.Columns.Add("prezzo", GetType(Decimal))
            dttWork.Columns.Add("prezvalc", GetType(Decimal))
            dttWork.Columns.Add("prznet", GetType(String))
            dttWork.Columns.Add("perqta", GetType(Integer))
            dttWork.Columns.Add("ump", GetType(String))
            dttWork.Columns.Add("scont1", GetType(Decimal))
            dttWork.Columns.Add("scont2", GetType(Decimal))
            dttWork.Columns.Add("scont3", GetType(Decimal))
            dttWork.Columns.Add("scont4", GetType(Decimal))
            dttWork.Columns.Add("scont5", GetType(Decimal))
            dttWork.Columns.Add("scont6", GetType(Decimal))
            dttWork.Columns.Add("provv", GetType(Decimal))
            dttWork.Columns.Add("provv2", GetType(Decimal))
            dttWork.Columns.Add("codlavo", GetType(Integer))
            dttWork.Columns.Add("codtpro", GetType(Integer))

            ' Only rows whose ec_umprz is "N" after trimming are sent to the entity. All other
            ' rows are skipped without any processing.
            For nRiga = 0 To oCleGsor.dttEC.Rows.Count - 1
                ' Aggiorna solo le righe valorizzate ad "Ultima Entrata" dell'updown (umprz)
                If NTSCStr(oCleGsor.dttEC.Rows(nRiga).Item("ec_umprz")).Trim = "N" Then
                    ' Clearing and accepting changes empties the table before each row, so the
                    ' entity always sees exactly one row.
                    dttWork.Clear()
                    dttWork.AcceptChanges()

                    ' Se trasferimento da commessa ho il codice produzione da ricavare dall'attività legata alla riga del documento
                    If oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" Then
                        codlavo = 0
                        ' For type H, rows of the activity table are matched by row number and
                        ' sorted by fase, so the first match is the activity with the lowest
                        ' phase. With no match, codlavo stays 0, and for other document types it
                        ' keeps its initial 0.
                        vet = dsGsor.Tables("ATTIVIT").Select("at_riga = " & oCleGsor.dttEC.Rows(nRiga).Item("ec_riga").ToString, "at_riga, at_fase")
                        If vet.Length > 0 Then
                            codlavo = NTSCInt(vet(0).Item("at_codlavo"))
                        End If
                    End If

                    ' Setto prezzo con solo sconto
                    If ckEt_scorpo.Checked Then
                        ' When scorporo is checked, the VAT-inclusive price ec_preziva is sent
                        ' instead of ec_prezzo.
                        prezzo = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_preziva"))
                    Else
                        prezzo = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_prezzo"))
                    End If

                    ' Carica dei dati del datarow
                    dttWork.Rows.Add(dttWork.NewRow)
                    ' The row is read back by index 0, which works only because the table was
                    ' emptied before the row was added.
                    riga = dttWork.Rows(0)

                    riga.Item("conto") = NTSCInt(edEt_conto.Text)
                    riga.Item("coddest") = NTSCInt(edEt_coddest.Text)
                    riga.Item("valuta") = NTSCInt(edEt_valuta.Text)
                    riga.Item("agente") = NTSCInt(edEt_codagen.Text)
                    riga.Item("agente2") = NTSCInt(edEt_codagen2.Text)
                    ' The document date is stored as a short date string, so its text format
                    ' follows the current culture.
                    riga.Item("datdoc") = NTSCDate(edet_datdoc.Text).ToShortDateString
                    riga.Item("codart") = NTSCStr(oCleGsor.dttEC.Rows(nRiga).Item("ec_codart"))
                    riga.Item("fase") = NTSCInt(oCleGsor.dttEC.Rows(nRiga).Item("ec_fase"))
                    riga.Item("quant") = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_quant"))
                    riga.Item("prezzo") = prezzo
                    riga.Item("prezvalc") = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_prezvalc"))
                    riga.Item("prznet") = NTSCStr(oCleGsor.dttEC.Rows(nRiga).Item("ec_flprznet"))
                    riga.Item("perqta") = NTSCInt(oCleGsor.dttEC.Rows(nRiga).Item("ec_perqta"))
                    riga.Item("ump") = NTSCStr(oCleGsor.dttEC.Rows(nRiga).Item("ec_ump"))
                    riga.Item("scont1") = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_scont1"))
                    riga.Item("scont2") = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_scont2"))
                    riga.Item("scont3") = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_scont3"))
                    riga.Item("scont4") = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_scont4"))
                    riga.Item("scont5") = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_scont5"))
                    riga.Item("scont6") = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_scont6"))
                    riga.Item("provv") = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_provv"))
                    riga.Item("provv2") = NTSCDec(oCleGsor.dttEC.Rows(nRiga).Item("ec_provv2"))
                    riga.Item("codlavo") = codlavo
                    riga.Item("codtpro") = NTSCInt(oCleGsor.dttEC.Rows(nRiga).Item("ec_codtpro"))
                    riga = Nothing

                    ' The row is accepted before InitEx, so the entity receives it in an unchanged
                    ' state.
                    dttWork.AcceptChanges()
                    oVecopa.InitEx(dttWork)
                    ' This flag is set again before each Elabora call for every row.
                    oVecopa.nNoMsgConfermaAggCond = 1
                    oVecopa.Elabora()
                End If
            Next

            Return True

        Catch ex As Exception
            Dim strErr As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' Removes the handler on every exit, including the early returns and exceptions,
            ' whenever the entity was cast successfully.
            If Not oVecopa Is Nothing Then
                RemoveHandler oVecopa.RemoteEvent, AddressOf GestisciEventiEntity
            End If
        End Try
    End Function


End Class
