' Prints the current warehouse document and saves its per-line price conditions, working from the
' header row of dsBoll.Tables("TESTA") and the tables held by the CLEMGDOCU entity behind
' oCleBoll. Stampa picks a report section and report file from the document type, currency and
' tax-inclusive flag. It builds a selection key on the document identity and runs each report job
' that oMenu.ReportPEInit returns, then may print a register file, labels and a transport sheet.
' SalvaCondizioniFinali sends each qualifying detail line, one row at a time, to a CLEVECOPA
' entity. VisualizzaColonne makes a fixed set of grid columns visible and enabled.
Imports System
Imports Microsoft.VisualBasic
Imports System.ComponentModel.Design
Imports System.Data
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Partial Public Class FRMVEBOLL_F
    Inherits FRM__CHIL


    ''' <summary>
    ''' Prints the document to destination nDestin. The main document is printed first, then the
    ''' register file if the entity flag asks for it, then labels if the toolbar option is checked,
    ''' then the transport sheet if the entity holds transport rows.
    ''' </summary>
    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        Dim vi As Integer, il As Integer = 0, isOk As Integer = 0, vl As Object
        Dim cKey As String = "", ckeym As String = "", Rep As String = "BSVEBOLL.rpt"
        Dim strVenPrev As String
        Try
            ' Type "U" is refused with a message before anything is set up, so nothing is printed
            ' for it.
            If dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "U" Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128659597701562500, "Non si possono stampare documenti di tipo 'Scarichi a produzione'"))
                Return
            End If
            ' Report section: a non-zero et_valuta gives "Reports3", otherwise et_scorpo "S" gives
            ' "Reports2", otherwise "Reports1". For example, valuta 0 and scorpo "S" gives
            ' "Reports2".
            If NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_valuta")) <> 0 Then
                ckeym = "Reports3"
            Else
                If dsBoll.Tables("TESTA").Rows(0).Item("et_scorpo").ToString = "S" Then
                    ckeym = "Reports2"
                Else
                    ckeym = "Reports1"
                End If
            End If
            ' Each group of types has its own three report files, chosen in the same
            ' valuta-then-scorpo order as the section. Any type not listed here keeps the default
            ' "BSVEBOLL.rpt".
            Select Case dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString
                Case "A", "N", "E", "C", "J", "L"
                    If NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_valuta")) <> 0 Then
                        Rep = "BSVEFATV.RPT"
                    ElseIf dsBoll.Tables("TESTA").Rows(0).Item("et_scorpo").ToString = "S" Then
                        Rep = "BSVEFATC.RPT"
                    Else
                        Rep = "BSVEFATI.RPT"
                    End If
                Case "B", "M", "Z", "T"
                    If NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_valuta")) <> 0 Then
                        Rep = "BSVEBOLV.RPT"
                    ElseIf dsBoll.Tables("TESTA").Rows(0).Item("et_scorpo").ToString = "S" Then
                        Rep = "BSVEBOLC.RPT"
                    Else
                        Rep = "BSVEBOLL.RPT"
                    End If
                Case "W"
                    If NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_valuta")) <> 0 Then
                        Rep = "BSVEPRBV.RPT"
                    ElseIf dsBoll.Tables("TESTA").Rows(0).Item("et_scorpo").ToString = "S" Then
                        Rep = "BSVEPRBC.RPT"
                    Else
                        Rep = "BSVEPRBN.RPT"
                    End If
                Case "F", "I"
                    If NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_valuta")) <> 0 Then
                        Rep = "BSVERIFV.RPT"
                    ElseIf dsBoll.Tables("TESTA").Rows(0).Item("et_scorpo").ToString = "S" Then
                        Rep = "BSVERIFC.RPT"
                    Else
                        Rep = "BSVERIFI.RPT"
                    End If
                Case "S"
                    If NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_valuta")) <> 0 Then
                        Rep = "BSVEFRFV.RPT"
                    ElseIf dsBoll.Tables("TESTA").Rows(0).Item("et_scorpo").ToString = "S" Then
                        Rep = "BSVEFRFC.RPT"
                    Else
                        Rep = "BSVEFRFI.RPT"
                    End If
            End Select

            ' strVenPrev stays empty unless the type is "A" and the entity has bGestPVR set. It is
            ' only passed to the report as NUMCLIPVR for type "A".
            strVenPrev = ""
            If dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "A" Then
                If CType(oCleBoll, CLEMGDOCU).bGestPVR = True Then
                    strVenPrev = oMenu.GetSettingBusDitt(DittaCorrente, "OPZIONI", ".", ".", "NsNumCliPVR", "", " ", "")
                    ' Left-pads the stored number with zeros to six characters, so "123" becomes
                    ' "000123". The loop does not run when the value already has six or more
                    ' characters.
                    For vi = 1 To 6 - Len(strVenPrev)
                        strVenPrev = "0" & strVenPrev
                    Next
                    ' The two-digit prefix depends on both the document currency and
                    ' oApp.ValutaCorrente. With valuta 0 and current currency "EUR", "000123"
                    ' becomes "03000123", and then calcolaPVRCheck's result is appended to it.
                    If NTSCInt(dsBoll.Tables("TESTA").Rows(0).Item("et_valuta")) = 0 Then
                        strVenPrev = IIf(oApp.ValutaCorrente = "EUR", "03", "01").ToString & strVenPrev
                    Else
                        strVenPrev = IIf(oApp.ValutaCorrente = "EUR", "01", "03").ToString & strVenPrev
                    End If
                    strVenPrev = strVenPrev & calcolaPVRCheck(strVenPrev)
                End If
            End If
            ' The entity's pre-print query is run before the report is opened.
            CType(oCleBoll, CLEMGDOCU).RunQueryBeforePrint("BSVEBOLL")
            ' Crystal-style selection formula built by concatenating the header values, matching
            ' company, year, number, series and type. Lines with mm_stasino "N" are excluded.
            cKey = "{MOVMAG.codditt} = '" & DittaCorrente & "' And " & _
                   "{MOVMAG.mm_anno} = " & dsBoll.Tables("TESTA").Rows(0).Item("et_anno").ToString & " AND " & _
                   "{MOVMAG.mm_numdoc} = " & dsBoll.Tables("TESTA").Rows(0).Item("et_numdoc").ToString & " AND " & _
                   "{MOVMAG.mm_serie} = '" & dsBoll.Tables("TESTA").Rows(0).Item("et_serie").ToString & "' AND " & _
                   "{MOVMAG.mm_tipork} = '" & dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString & "' AND " & _
                   "{MOVMAG.mm_stasino} <> 'N'"
            ' When the entity uses KEYMAG, the formula also joins its warehouse to the movement's
            ' warehouse.
            If CType(oCleBoll, CLEMGDOCU).bUsaKeyMag = True Then
                cKey = cKey & " AND {KEYMAG.km_magaz} = {MOVMAG.mm_magaz}"
            End If
            ' This test reads the type from the entity's dttET header rather than from dsBoll. For
            ' type "B", lines with stasino "D" are excluded as well.
            If CType(oCleBoll, CLEMGDOCU).dttET.Rows(0).Item("et_tipork").ToString = "B" Then
                cKey = cKey & " AND {MOVMAG.mm_stasino}<>'D'"
            End If
            ' ReportPEInit returns a two-dimensional array describing the report jobs. Nothing
            ' ends the whole method, so the register file, labels and transport sheet are skipped
            ' as well.
            vl = oMenu.ReportPEInit(DittaCorrente, Me, "BSVEBOLL", ckeym, dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString, 0, nDestin, Rep, False, "Stampa documento", False)
            If vl Is Nothing Then
                Exit Sub
            End If
            ' One column per job, starting at index 1. Row 0 is the job handle and row 2 is the
            ' base selection formula. Rows 3 to 12 hold formula names whose expressions sit ten
            ' rows further down, so the name at row 3 pairs with the expression at row 13.
            For vi = 1 To UBound(vl, 2)
                If dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "B" Then
                    ' strLastPrezzoInbolla is passed to type "B" reports as a quoted string
                    ' formula.
                    isOk = oMenu.PESetFormula(NTSCInt(CType(vl, Array).GetValue(0, vi)), "PREZZOINBOLLA", "'" & strLastPrezzoInbolla & "'")
                End If
                If dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "A" Then
                    isOk = oMenu.PESetFormula(NTSCInt(CType(vl, Array).GetValue(0, vi)), "NUMCLIPVR", "'" & strVenPrev & "'")
                End If
                ' CrpeResolveFormula combines the job's own selection formula with cKey. The
                ' formula fields below are resolved with an empty key.
                isOk = oMenu.PESetSelectionFormula(NTSCInt(CType(vl, Array).GetValue(0, vi)), CrpeResolveFormula(Me, CType(vl, Array).GetValue(2, vi), cKey))
                For il = 3 To 12
                    If Trim(CType(vl, Array).GetValue(il, vi)) <> "" Then
                        isOk = oMenu.PESetFormula(NTSCInt(CType(vl, Array).GetValue(0, vi)), CType(vl, Array).GetValue(il, vi), CrpeResolveFormula(Me, CType(vl, Array).GetValue(il + 10, vi), ""))
                    End If
                Next
                ' Runs the job to nDestin. Each returned status overwrites isOk.
                isOk = oMenu.ReportPEVai(NTSCInt(CType(vl, Array).GetValue(0, vi)))
            Next
            ' Runs only after every main-document job has been sent.
            If CType(oCleBoll, CLEMGDOCU).bDopoStpChiamaStpRegCassa = True Then
                FileRegcassa(True)
            End If


            If tlbStampaEtichetteFinale.Checked = True Then
                ApriEtichette(1)
            End If

            ' Stampa Scheda di Trasporto
            If CType(oCleBoll, CLEMGDOCU).dttSCHETRASP.Rows.Count > 0 Then
                ' A second report with its own section and file is used whenever the entity's
                ' dttSCHETRASP has rows.
                ckeym = "Reports4"
                Rep = "BSVESCTR.RPT"
                ' Same document identity as the main key, but on SCHETRASP fields and with no
                ' stasino filter.
                cKey = "{SCHETRASP.codditt} = '" & DittaCorrente & "' And " & _
                       "{SCHETRASP.sct_anno} = " & dsBoll.Tables("TESTA").Rows(0).Item("et_anno").ToString & " AND " & _
                       "{SCHETRASP.sct_numdoc} = " & dsBoll.Tables("TESTA").Rows(0).Item("et_numdoc").ToString & " AND " & _
                       "{SCHETRASP.sct_serie} = '" & dsBoll.Tables("TESTA").Rows(0).Item("et_serie").ToString & "' AND " & _
                       "{SCHETRASP.sct_tipork} = '" & dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString & "'"
                vl = oMenu.ReportPEInit(DittaCorrente, Me, "BSVEBOLL", ckeym, dsBoll.Tables("TESTA").Rows(0).Item("et_tipork").ToString, 0, nDestin, Rep, False, "Stampa scheda di trasporto", False)
                If vl Is Nothing Then
                    Exit Sub
                End If
                ' Same job loop as above, without the PREZZOINBOLLA and NUMCLIPVR formulas.
                For vi = 1 To UBound(vl, 2)
                    isOk = oMenu.PESetSelectionFormula(NTSCInt(CType(vl, Array).GetValue(0, vi)), CrpeResolveFormula(Me, CType(vl, Array).GetValue(2, vi), cKey))
                    For il = 3 To 12
                        If Trim(CType(vl, Array).GetValue(il, vi)) <> "" Then
                            isOk = oMenu.PESetFormula(NTSCInt(CType(vl, Array).GetValue(0, vi)), CType(vl, Array).GetValue(il, vi), CrpeResolveFormula(Me, CType(vl, Array).GetValue(il + 10, vi), ""))
                        End If
                    Next
                    isOk = oMenu.ReportPEVai(NTSCInt(CType(vl, Array).GetValue(0, vi)))
                Next
            End If

        Catch ex As Exception
            ' GestError logs and shows the exception. Its return value is put into cKey, which is
            ' no longer used.
            cKey = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when saving is skipped, declined by the user or completed. It returns False
    ''' when the entity cannot be created or initialised, and also after an exception, because the
    ''' return value is never set to True on that path.
    ''' </summary>
    Public Overridable Function SalvaCondizioniFinali() As Boolean
        Dim dttEntityEC As New DataTable
        Dim i As Integer = 0
        Dim Dr As DataRow() = Nothing
        Dim nCodlavo As Integer = 0
        Dim nPrezzo As Decimal = 0
        Dim oCleVECOPA As CLEVECOPA = Nothing
        Try
            ' Only type "T" combined with bTerzista False leaves early here. The check happens
            ' before the entity is created, so no handler is attached on this path.
            If ((CType(oCleBoll, CLEMGDOCU)).dttET.Rows(0).Item("et_tipork").ToString = "T") And (CType(oCleBoll, CLEMGDOCU).bTerzista = False) Then
                ' Nessune salvataggio condizioni particolari per Terzista
                SalvaCondizioniFinali = True
                Exit Function
            End If
            Dim strErrore As String = ""
            Dim Obj As Object = Nothing
            ' The CLEVECOPA entity is created dynamically. If that fails, the error text is shown
            ' between pipes and the function returns False.
            If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVECOPA", Obj, strErrore, False, "", "") = False Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128776114517034000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErrore & "|"))
                SalvaCondizioniFinali = False
                Exit Function
            End If

            oCleVECOPA = DirectCast(Obj, CLEVECOPA)
            ' The handler is attached before Init, so events raised during Init also reach
            ' GestisciEventiEntity. The Finally block removes it on every later exit.
            AddHandler oCleVECOPA.RemoteEvent, AddressOf GestisciEventiEntity
            If oCleVECOPA.Init(oApp, oScript, oMenu.oCleComm, "", False, "", "") = False Then
                SalvaCondizioniFinali = False
                Exit Function
            End If

            ' The confirmation is asked only when the setting is "S", which is also its default.
            ' Answering No returns True, so declining counts as success for the caller.
            If oMenu.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "Conf_salv_cond_part", "S", " ", "S").ToUpper = "S" Then
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128673206501093750, "Procedere con il salvataggio delle condizioni particolari" & vbCrLf & "(prezzi, sconti, provvigioni)" & vbCrLf & "su tutte le righe del documento?")) = DialogResult.No Then
                    SalvaCondizioniFinali = True
                    Exit Function
                End If
            End If

            ' Single-row input table for CLEVECOPA.InitEx. It is rebuilt with one row for each
            ' qualifying detail line.
            dttEntityEC.Columns.Add("conto", GetType(Integer))
            dttEntityEC.Columns.Add("coddest", GetType(Integer))
            dttEntityEC.Columns.Add("valuta", GetType(Integer))
            dttEntityEC.Columns.Add("agente", GetType(Integer))
            dttEntityEC.Columns.Add("agente2", GetType(Integer))
            dttEntityEC.Columns.Add("datdoc", GetType(String))
            dttEntityEC.Columns.Add("codart", GetType(String))
            dttEntityEC.Columns.Add("fase", GetType(Integer))
            dttEntityEC.Columns.Add("quant", GetType(Decimal))
            dttEntityEC.Columns.Add("prezzo", GetType(Decimal))
            dttEntityEC.Columns.Add("prezvalc", GetType(Decimal))
            dttEntityEC.Columns.Add("prznet", GetType(String))
            dttEntityEC.Columns.Add("perqta", GetType(Integer))
            dttEntityEC.Columns.Add("ump", GetType(String))
            dttEntityEC.Columns.Add("scont1", GetType(Decimal))
            dttEntityEC.Columns.Add("scont2", GetType(Decimal))
            dttEntityEC.Columns.Add("scont3", GetType(Decimal))
            dttEntityEC.Columns.Add("scont4", GetType(Decimal))
            dttEntityEC.Columns.Add("scont5", GetType(Decimal))
            dttEntityEC.Columns.Add("scont6", GetType(Decimal))
            dttEntityEC.Columns.Add("provv", GetType(Decimal))
            dttEntityEC.Columns.Add("provv2", GetType(Decimal))
            dttEntityEC.Columns.Add("codlavo", GetType(Integer))
            dttEntityEC.Columns.Add("codtpro", GetType(Integer))

            ' Only detail lines whose trimmed ec_umprz is "N" are sent; all other lines are
            ' skipped.
            For i = 0 To (CType(oCleBoll, CLEMGDOCU)).dttEC.Rows.Count - 1

                If CLN__STD.NTSCStr((CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_umprz"))).Trim = "N" Then

                    ' Clearing and accepting changes empties the table, so Rows(0) below is always
                    ' the current line.
                    dttEntityEC.Clear()
                    dttEntityEC.AcceptChanges()

                    ' For type "T", the code comes from the first LAVCENT row for this line,
                    ' sorted by lce_riga and lce_rigaa, and is 0 when there is none. For other
                    ' types nCodlavo keeps its initial 0.
                    If (CType(oCleBoll, CLEMGDOCU)).dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                        'LAVORAZIONI CENTROLAVORO (Terzisti)
                        nCodlavo = 0
                        Dr = dsBoll.Tables("LAVCENT").Select("lce_riga = " & (CType(oCleBoll, CLEMGDOCU)).dttEC.Rows(i)("ec_riga").ToString, "lce_riga, lce_rigaa")
                        If Dr.Length > 0 Then
                            nCodlavo = CLN__STD.NTSCInt(Dr(0).Item("lce_codlavo"))
                        End If
                    End If

                    ' The price follows the form's scorpo checkbox: ec_preziva when it is checked,
                    ' ec_prezzo otherwise.
                    If ckEt_scorpo.Checked Then
                        nPrezzo = CLN__STD.NTSCDec((CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_preziva")))
                    Else
                        nPrezzo = CLN__STD.NTSCDec((CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_prezzo")))
                    End If

                    dttEntityEC.Rows.Add(dttEntityEC.NewRow)
                    With dttEntityEC.Rows(0)
                        ' Header values come from the form's editor texts, not from dttET. agente2
                        ' is always 0, and the date is stored as a short-date string.
                        .Item("conto") = CLN__STD.NTSCInt(edEt_conto.Text)
                        .Item("coddest") = CLN__STD.NTSCInt(edEt_coddest.Text)
                        .Item("valuta") = CLN__STD.NTSCInt(edEt_valuta.Text)
                        .Item("agente") = CLN__STD.NTSCInt(edEt_codagen.Text)
                        .Item("agente2") = 0
                        .Item("datdoc") = CLN__STD.NTSCDate(edet_datdoc.Text).ToShortDateString
                        .Item("codart") = CLN__STD.NTSCStr((CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_codart")))
                        .Item("fase") = CLN__STD.NTSCInt(CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_fase"))
                        .Item("quant") = CLN__STD.NTSCDec((CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_quant")))
                        .Item("prezzo") = nPrezzo
                        .Item("prezvalc") = CLN__STD.NTSCDec((CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_prezvalc")))
                        .Item("prznet") = CLN__STD.NTSCStr((CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_flprznet")))
                        .Item("perqta") = CLN__STD.NTSCInt((CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_perqta")))
                        .Item("ump") = CLN__STD.NTSCStr((CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_ump")))
                        .Item("scont1") = CLN__STD.NTSCDec((CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_scont1")))
                        .Item("scont2") = CLN__STD.NTSCDec((CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_scont2")))
                        .Item("scont3") = CLN__STD.NTSCDec((CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_scont3")))
                        .Item("scont4") = CLN__STD.NTSCDec((CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_scont4")))
                        .Item("scont5") = CLN__STD.NTSCDec((CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_scont5")))
                        .Item("scont6") = CLN__STD.NTSCDec((CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_scont6")))
                        .Item("provv") = CLN__STD.NTSCDec((CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_provv")))
                        .Item("provv2") = CLN__STD.NTSCDec((CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_provv2")))
                        .Item("codlavo") = nCodlavo
                        .Item("codtpro") = CLN__STD.NTSCInt((CType(oCleBoll, CLEMGDOCU).dttEC.Rows(i).Item("ec_codtpro")))
                    End With
                    dttEntityEC.AcceptChanges()

                    ' InitEx loads the row and nNoMsgConfermaAggCond = 1 is set before Elabora.
                    ' Elabora runs once for each qualifying line.
                    oCleVECOPA.InitEx(dttEntityEC)
                    oCleVECOPA.nNoMsgConfermaAggCond = 1
                    oCleVECOPA.Elabora()
                End If

            Next

            SalvaCondizioniFinali = True

        Catch ex As Exception
            ' The exception is logged, and the function falls through returning False.
            Dim strRet As String = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            If oCleVECOPA IsNot Nothing Then
                RemoveHandler oCleVECOPA.RemoteEvent, AddressOf GestisciEventiEntity
            End If
        End Try

    End Function

    ''' <summary>
    ''' Sets the listed grid columns to visible and enabled. Columns not named here keep their
    ''' current state.
    ''' </summary>
    Public Overridable Sub VisualizzaColonne()
        Try
            GctlSetVisEnab(ec_riga, True)
            GctlSetVisEnab(ec_codart, True)
            GctlSetVisEnab(ec_descr, True)
            GctlSetVisEnab(ec_unmis, True)
            GctlSetVisEnab(ec_ump, True)
            GctlSetVisEnab(ec_quant, True)
            GctlSetVisEnab(ec_prezzo, True)
            GctlSetVisEnab(ec_scont1, True)
            GctlSetVisEnab(ec_scont2, True)
            GctlSetVisEnab(ec_provv, True)
            GctlSetVisEnab(ec_controp, True)
            GctlSetVisEnab(xxo_controp, True)
            GctlSetVisEnab(ec_codiva, True)
            GctlSetVisEnab(xxo_codiva, True)
            GctlSetVisEnab(ec_stasino, True)
            GctlSetVisEnab(ec_note, True)
            GctlSetVisEnab(ec_flkit, True)
            GctlSetVisEnab(ec_valore, True)

        Catch ex As Exception
            Dim strRet As String
            strRet = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


End Class
