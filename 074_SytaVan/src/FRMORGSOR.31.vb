' Prints an order and, when it has one, its transport sheet, prints a linked note document, and
' saves per-row pricing conditions through a separately loaded entity. Both print routines follow
' the same path: they pick a report module from the currency and scorpo flags, run a pre-print
' query, build a selection formula from header keys, and call ReportPEInit. For each report job
' returned, they set its selection formula and up to ten named formulas, then run it with
' ReportPEVai. SalvaCondizioniFinali hands the entity one single-row table per qualifying row of
' dttEC. Both print routines send exceptions to GestError, and so does SalvaCondizioniFinali.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__APP
Imports System.Data.SqlClient


Partial Public Class FRMORGSOR
    Inherits FRM__CHIL

    ''' <summary>
    ''' Reads every key from row 0 of the TESTA table in dsGsor, so that row must exist. nDestin is
    ''' passed unchanged to ReportPEInit for both the order and the transport sheet.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)

        Dim vnRitorno As Object
        Dim lIndice As Integer
        Dim I As Integer
        Dim J As Integer
        Dim nRetCode As Integer = 0
        Dim cSelectFormula As String = ""
        Dim cNomeProcedura As String
        Dim cEDV As String = "Bsorgsor.rpt"
        Dim sScorpo As String = ""

        Try
            ' Only type "Y" is blocked here; every other et_tipork value goes on to print.
            If dsGsor.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "Y" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 127791222114843750, "Si possono stampare solo documenti :" & vbCrLf & " - Ordini di produzione;" & vbCrLf & " - Ordini fornitori;" & vbCrLf & " - Preventivi;" & vbCrLf & " - Impegni clienti;" & vbCrLf & " - Impegni di trasferimento;"))
                Exit Sub
            End If

            'devo decidere il modulo ..

            If dsGsor.Tables("TESTA").Rows(0).Item("et_valuta").ToString <> "0" Then
                ' A non-zero currency always selects Reports3, whatever et_scorpo holds. For
                ' example, et_valuta "0" with et_scorpo "S" gives Reports2, and "0" with anything
                ' else gives Reports1.
                sScorpo = "Reports3"
            Else
                If dsGsor.Tables("TESTA").Rows(0).Item("et_scorpo").ToString = "S" Then
                    sScorpo = "Reports2"
                Else
                    sScorpo = "Reports1"
                End If
            End If

            oCleGsor.RunQueryBeforePrint("BSORGSOR")
            ' Filters on company, year, number, series and type, and drops lines with mo_stasino
            ' 'N' and lines whose TESTORD.td_magaz2 equals KEYORD.ko_magaz. Year and number go in
            ' unquoted as numbers; the other values are quoted.
            cSelectFormula = "{MOVORD.codditt} = '" & DittaCorrente & "' And {MOVORD.mo_anno} = " & dsGsor.Tables("TESTA").Rows(0).Item("et_anno").ToString & " AND {MOVORD.mo_numord} = " & dsGsor.Tables("TESTA").Rows(0).Item("et_numdoc").ToString & " AND {MOVORD.mo_serie} = '" & dsGsor.Tables("TESTA").Rows(0).Item("et_serie").ToString & "' AND {MOVORD.mo_tipork} = '" & dsGsor.Tables("TESTA").Rows(0).Item("et_tipork").ToString & "' AND {MOVORD.mo_stasino} <> 'N' AND {TESTORD.td_magaz2} <> {KEYORD.ko_magaz}"
            ' The result is read as a two-dimensional array. Entry 0 of the first dimension is the
            ' job handle, entry 2 is a selection formula template, entries 3 to 12 are formula
            ' names, and entries 13 to 22 are their values, reached as I + 10. For example, I = 5
            ' takes the name at 5 and the value at 15.
            vnRitorno = oMenu.ReportPEInit(DittaCorrente, Me, "Bsorgsor", sScorpo, dsGsor.Tables("TESTA").Rows(0).Item("et_tipork").ToString, 0, nDestin, cEDV, False, "Stampa Ordine", False)

            ' Returning here skips the printed-flag update, the labels and the transport sheet.
            If vnRitorno Is Nothing Then Exit Sub

            ' The loop starts at 1, so column 0 of the second dimension is never sent to the
            ' report engine.
            For lIndice = 1 To UBound(vnRitorno, 2)
                ' The job's own template from entry 2 is resolved together with the selection
                ' formula built above.
                nRetCode = oMenu.PESetSelectionFormula(NTSCInt(CType(vnRitorno, Array).GetValue(0, lIndice)), CrpeResolveFormula(Me, CType(CType(vnRitorno, Array).GetValue(2, lIndice), String), cSelectFormula))
                For I = 3 To 12
                    ' Blank formula names are skipped, so their values are never sent.
                    If Trim(CStr(CType(vnRitorno, Array).GetValue(I, lIndice))) <> "" Then
                        nRetCode = oMenu.PESetFormula(NTSCInt(CType(vnRitorno, Array).GetValue(0, lIndice)), CType(CType(vnRitorno, Array).GetValue(I, lIndice), String), CrpeResolveFormula(Me, CStr(CType(vnRitorno, Array).GetValue(I + 10, lIndice)), ""))
                    End If
                Next

                ' nRetCode is overwritten by each call and never tested, so a failing job does not
                ' stop the loop.
                nRetCode = oMenu.ReportPEVai(NTSCInt(CType(vnRitorno, Array).GetValue(0, lIndice)))
            Next

            ' Reached only after all order reports have run; the form checkbox is set to match the
            ' entity's flag.
            oCleGsor.AggiornaFlagStampato()
            ckEt_flstam.Checked = True

            ' Labels print only when the toolbar toggle is checked, and before the transport
            ' sheet.
            If tlbStampaEtichetteFinale.Checked Then
                ApriEtichette(1)
            End If

            ' The transport sheet prints only when the entity holds scheme rows. It uses fixed
            ' module Reports4 and report BSVESCTR.RPT. Its filter has the same five keys against
            ' SCHETRASP, with no mo_stasino or warehouse condition.
            If oCleGsor.dttSCHETRASP.Rows.Count > 0 Then
                'Stampa Scheda Trasporto
                sScorpo = "Reports4"

                cEDV = "BSVESCTR.RPT"
                cSelectFormula = "{SCHETRASP.codditt} = '" & DittaCorrente & "' And {SCHETRASP.sct_anno} = " & dsGsor.Tables("TESTA").Rows(0).Item("et_anno").ToString & " AND {SCHETRASP.sct_numdoc} = " & dsGsor.Tables("TESTA").Rows(0).Item("et_numdoc").ToString & " AND {SCHETRASP.sct_serie} = '" & dsGsor.Tables("TESTA").Rows(0).Item("et_serie").ToString & "' AND {SCHETRASP.sct_tipork} = '" & dsGsor.Tables("TESTA").Rows(0).Item("et_tipork").ToString & "'"
                vnRitorno = oMenu.ReportPEInit(DittaCorrente, Me, "BSORGSOR", sScorpo, dsGsor.Tables("TESTA").Rows(0).Item("et_tipork").ToString, 0, nDestin, cEDV, False, "Stampa scheda di trasporto", False)

                ' A Nothing result here exits after the printed flag has already been set.
                If vnRitorno Is Nothing Then Exit Sub

                For lIndice = 1 To UBound(vnRitorno, 2)
                    nRetCode = oMenu.PESetSelectionFormula(NTSCInt(CType(vnRitorno, Array).GetValue(0, lIndice)), CrpeResolveFormula(Me, CType(CType(vnRitorno, Array).GetValue(2, lIndice), String), cSelectFormula))
                    For I = 3 To 12
                        If Trim(CStr(CType(vnRitorno, Array).GetValue(I, lIndice))) <> "" Then
                            nRetCode = oMenu.PESetFormula(NTSCInt(CType(vnRitorno, Array).GetValue(0, lIndice)), CType(CType(vnRitorno, Array).GetValue(I, lIndice), String), CrpeResolveFormula(Me, CStr(CType(vnRitorno, Array).GetValue(I + 10, lIndice)), ""))
                        End If
                    Next
                    nRetCode = oMenu.ReportPEVai(NTSCInt(CType(vnRitorno, Array).GetValue(0, lIndice)))
                Next
            End If

        Catch ex As Exception
            ' The procedure name returned by GestError is not used.
            cNomeProcedura = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the note described by row 0 of dttGnno. Unlike Stampa, it has no document-type check
    ''' and does not touch the printed flag.
    ''' </summary>
    Public Overridable Sub StampaNotaGnno(ByVal nDestin As Integer)

        Dim vnRitorno As Object
        Dim lIndice As Integer
        Dim I As Integer
        Dim J As Integer
        Dim nRetCode As Integer = 0
        Dim cSelectFormula As String = ""
        Dim cNomeProcedura As String
        Dim cEDV As String = ""
        Dim sScorpo As String = ""

        Try

            'devo decidere il modulo ..

            If dttGnno.Rows(0).Item("valuta").ToString <> "0" Then
                sScorpo = "Reports3"
            Else
                If dttGnno.Rows(0).Item("scorpo").ToString = "S" Then
                    sScorpo = "Reports2"
                Else
                    sScorpo = "Reports1"
                End If
            End If

            'devo decidere il report ..

            If dttGnno.Rows(0).Item("valuta").ToString <> "0" Then
                ' The report follows the same rule as the module. A non-zero currency gives
                ' BSVEPRBV. Otherwise scorpo "S" gives BSVEPRBC and anything else gives BSVEPRBN,
                ' so the pair is always Reports3/BSVEPRBV, Reports2/BSVEPRBC or Reports1/BSVEPRBN.
                cEDV = "BSVEPRBV.RPT"
            Else
                If dttGnno.Rows(0).Item("scorpo").ToString = "S" Then
                    cEDV = "BSVEPRBC.RPT"
                Else
                    cEDV = "BSVEPRBN.RPT"
                End If
            End If

            ' Uses the BSVEBOLL query and the Bsveboll report group, filtering MOVMAG on the note_
            ' keys from dttGnno rather than the order header.
            oCleGsor.RunQueryBeforePrint("BSVEBOLL")
            cSelectFormula = "{MOVMAG.codditt} = '" & DittaCorrente & "' And {MOVMAG.mm_anno} = " & dttGnno.Rows(0).Item("nota_anno").ToString & " AND {MOVMAG.mm_numdoc} = " & dttGnno.Rows(0).Item("nota_numdoc").ToString & " AND {MOVMAG.mm_serie} = '" & dttGnno.Rows(0).Item("nota_serie").ToString & "' AND {MOVMAG.mm_tipork} = '" & dttGnno.Rows(0).Item("nota_tipork").ToString & "' AND {MOVMAG.mm_stasino} <> 'N'"
            vnRitorno = oMenu.ReportPEInit(DittaCorrente, Me, "Bsveboll", sScorpo, dttGnno.Rows(0).Item("nota_tipork").ToString, 0, nDestin, cEDV, False, "Stampa Documento", False)

            If vnRitorno Is Nothing Then Exit Sub

            ' Same job loop as in Stampa: the selection formula from entry 2, named formulas from
            ' entries 3 to 12 with values at I + 10, then the job runs.
            For lIndice = 1 To UBound(vnRitorno, 2)
                nRetCode = oMenu.PESetSelectionFormula(NTSCInt(CType(vnRitorno, Array).GetValue(0, lIndice)), CrpeResolveFormula(Me, CType(CType(vnRitorno, Array).GetValue(2, lIndice), String), cSelectFormula))
                For I = 3 To 12
                    If Trim(CStr(CType(vnRitorno, Array).GetValue(I, lIndice))) <> "" Then
                        nRetCode = oMenu.PESetFormula(NTSCInt(CType(vnRitorno, Array).GetValue(0, lIndice)), CType(CType(vnRitorno, Array).GetValue(I, lIndice), String), CrpeResolveFormula(Me, CStr(CType(vnRitorno, Array).GetValue(I + 10, lIndice)), ""))
                    End If
                Next

                nRetCode = oMenu.ReportPEVai(NTSCInt(CType(vnRitorno, Array).GetValue(0, lIndice)))
            Next

        Catch ex As Exception
            cNomeProcedura = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the save is skipped, declined or completed. It returns False when the
    ''' entity cannot be created or initialised, and also after an exception, because the Catch has
    ''' no Return and the Boolean keeps its default.
    ''' </summary>
    Public Overridable Function SalvaCondizioniFinali() As Boolean
        Dim oCleVeco As CLEVECOPA = Nothing

        Dim dttData As New DataTable
        Dim iRiga As Integer
        Dim nCodlavo As Integer = 0
        Dim aRw() As DataRow = Nothing
        Dim dPrezzo As Decimal = 0

        Try

            'skip se fase di versamento in lavorazione
            If oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" And oCleGsor.bTerzista = False Then
                ' Type "H" documents are skipped unless bTerzista is set. Both sides of And are
                ' always evaluated.
                Return True
            End If
            Dim sTmp As String = ""
            Dim oObj As Object = Nothing
            ' Loads BEVECOPA at runtime; on failure sTmp carries the error text shown between the
            ' bars.
            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNORGSOR", "BEVECOPA", oObj, sTmp, False, "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776134148246000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & sTmp & "|"))
                Return False
            End If
            oCleVeco = CType(oObj, CLEVECOPA)
            ' The handler is attached before Init, so RemoteEvent raised during Init or Elabora
            ' reaches GestisciEventiEntity. Finally detaches it on every exit once oCleVeco is
            ' assigned, including the early Return statements.
            AddHandler oCleVeco.RemoteEvent, AddressOf GestisciEventiEntity
            If Not oCleVeco.Init(oApp, oScript, oMenu.oCleComm, "", False, "", "") Then Return False
            ' The default answer is No, and No returns True, so declining is not treated as a
            ' failure.
            If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128673206501093750, "Procedere con il salvataggio delle condizioni particolari" & vbCrLf & "(prezzi, sconti, provvigioni)" & vbCrLf & "su tutte le righe del documento?")) = Windows.Forms.DialogResult.No Then Return True
            ' One parameter table is reused for every row; its column names are the keys read by
            ' the entity.
            With dttData
                .Columns.Add("conto", GetType(System.Int32))
                .Columns.Add("coddest", GetType(System.Int32))
                .Columns.Add("valuta", GetType(System.Int32))
                .Columns.Add("agente", GetType(System.Int32))
                .Columns.Add("agente2", GetType(System.Int32))
                .Columns.Add("datdoc", GetType(System.String))
                .Columns.Add("codart", GetType(System.String))
                .Columns.Add("fase", GetType(System.Int32))
                .Columns.Add("quant", GetType(System.Decimal))
                .Columns.Add("prezzo", GetType(System.Decimal))
                .Columns.Add("prezvalc", GetType(System.Decimal))
                .Columns.Add("prznet", GetType(System.String))
                .Columns.Add("perqta", GetType(System.Int32))
                .Columns.Add("ump", GetType(System.String))
                .Columns.Add("scont1", GetType(System.Decimal))
                .Columns.Add("scont2", GetType(System.Decimal))
                .Columns.Add("scont3", GetType(System.Decimal))
                .Columns.Add("scont4", GetType(System.Decimal))
                .Columns.Add("scont5", GetType(System.Decimal))
                .Columns.Add("scont6", GetType(System.Decimal))
                .Columns.Add("provv", GetType(System.Decimal))
                .Columns.Add("provv2", GetType(System.Decimal))
                .Columns.Add("codlavo", GetType(System.Int32))
                .Columns.Add("codtpro", GetType(System.Int32))
            End With
            ' Only rows whose trimmed ec_umprz equals "N" are sent. Other rows are left untouched.
            For iRiga = 0 To oCleGsor.dttEC.Rows.Count - 1
                'solo dove ho aggiunto riga in ODP .. nessuna modifica 
                If NTSCStr(oCleGsor.dttEC.Rows(iRiga).Item("ec_umprz")).Trim = "N" Then
                    ' Clearing and accepting first leaves the new row as Rows(0), so the With
                    ' block below fills this line's data and not a stale row.
                    dttData.Clear()
                    dttData.AcceptChanges()

                    'recupera centro di lavoro della fase 
                    If oCleGsor.dttET.Rows(0).Item("et_tipork").ToString = "H" Then
                        nCodlavo = 0
                        aRw = dsGsor.Tables("ATTIVIT").Select("at_riga = " & oCleGsor.dttEC.Rows(iRiga).Item("ec_riga").ToString, _
                                                                           "at_riga, at_fase")

                        If aRw.Length > 0 Then
                            nCodlavo = NTSCInt(aRw(0).Item("at_codlavo"))
                        End If
                    End If

                    ' When the scorpo checkbox is on, ec_preziva is sent as the price instead of
                    ' ec_prezzo.
                    If ckEt_scorpo.Checked Then
                        dPrezzo = NTSCDec(oCleGsor.dttEC.Rows(iRiga).Item("ec_preziva"))
                    Else
                        dPrezzo = NTSCDec(oCleGsor.dttEC.Rows(iRiga).Item("ec_prezzo"))
                    End If

                    dttData.Rows.Add(dttData.NewRow())
                    With dttData.Rows(0)
                        ' Header fields come from the form's text boxes rather than dttET, so
                        ' unsaved edits on the form are used. NTSCInt turns each box's text into
                        ' the integer stored here.
                        .Item("conto") = NTSCInt(edEt_conto.Text)
                        .Item("coddest") = NTSCInt(edEt_coddest.Text)
                        .Item("valuta") = NTSCInt(edEt_valuta.Text)
                        .Item("agente") = NTSCInt(edEt_codagen.Text)
                        .Item("agente2") = NTSCInt(edEt_codagen2.Text)
                        ' The date is stored as a string in the current culture's short date
                        ' format.
                        .Item("datdoc") = NTSCDate(edet_datdoc.Text).ToShortDateString
                        .Item("codart") = NTSCStr(oCleGsor.dttEC.Rows(iRiga).Item("ec_codart"))
                        .Item("fase") = NTSCInt(oCleGsor.dttEC.Rows(iRiga).Item("ec_fase"))
                        .Item("quant") = NTSCDec(oCleGsor.dttEC.Rows(iRiga).Item("ec_quant"))
                        .Item("prezzo") = dPrezzo
                        .Item("prezvalc") = NTSCDec(oCleGsor.dttEC.Rows(iRiga).Item("ec_prezvalc"))
                        .Item("prznet") = NTSCStr(oCleGsor.dttEC.Rows(iRiga).Item("ec_flprznet"))
                        .Item("perqta") = NTSCInt(oCleGsor.dttEC.Rows(iRiga).Item("ec_perqta"))
                        .Item("ump") = NTSCStr(oCleGsor.dttEC.Rows(iRiga).Item("ec_ump"))
                        .Item("scont1") = NTSCDec(oCleGsor.dttEC.Rows(iRiga).Item("ec_scont1"))
                        .Item("scont2") = NTSCDec(oCleGsor.dttEC.Rows(iRiga).Item("ec_scont2"))
                        .Item("scont3") = NTSCDec(oCleGsor.dttEC.Rows(iRiga).Item("ec_scont3"))
                        .Item("scont4") = NTSCDec(oCleGsor.dttEC.Rows(iRiga).Item("ec_scont4"))
                        .Item("scont5") = NTSCDec(oCleGsor.dttEC.Rows(iRiga).Item("ec_scont5"))
                        .Item("scont6") = NTSCDec(oCleGsor.dttEC.Rows(iRiga).Item("ec_scont6"))
                        .Item("provv") = NTSCDec(oCleGsor.dttEC.Rows(iRiga).Item("ec_provv"))
                        .Item("provv2") = NTSCDec(oCleGsor.dttEC.Rows(iRiga).Item("ec_provv2"))
                        .Item("codlavo") = nCodlavo
                        .Item("codtpro") = NTSCInt(oCleGsor.dttEC.Rows(iRiga).Item("ec_codtpro"))
                    End With
                    dttData.AcceptChanges()
                    ' The entity gets the single-row table, then nNoMsgConfermaAggCond is set to 1
                    ' before every Elabora call.
                    oCleVeco.InitEx(dttData)
                    oCleVeco.nNoMsgConfermaAggCond = 1
                    oCleVeco.Elabora()
                End If
            Next
            Return True

        Catch ex As Exception
            GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If Not oCleVeco Is Nothing Then
                RemoveHandler oCleVeco.RemoteEvent, AddressOf GestisciEventiEntity
            End If
        End Try
    End Function

End Class
