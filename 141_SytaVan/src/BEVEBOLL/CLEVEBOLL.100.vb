' Handles line-column events and save steps for a document entity derived from CLEMGDOCU. Two
' column-change handlers keep paired line fields and the dttMOVCONA rows of a line in step. Thin
' wrappers pass checks to oCldBoll together with the current company code. On save,
' IsToSalvaCondizioniFinali decides whether each line's prices, discounts and commissions are
' copied into a CLEVECOPA entity, and SalvaCondizioniFinali then sends them one line at a time,
' with the entity's events relayed through GestisciEventiEntityCleCopa. ApriDettaglioTCO builds a
' detached dataset from the shared CORPOTC and CORPO tables for a size-grid detail and passes it
' to CalcoloResiduiTCO.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_XML
Imports SytaVan.CLDPRINT

Partial Public Class CLEVEBOLL
    Inherits CLEMGDOCU

#Region "Dichiarazione variabili"

#End Region

#Region "EVENTI COLONNE"

    ''' <summary>
    ''' Copies a new ec_inarflevas value into ec_npsalcon on the same row. When bNpsalconEditing is
    ''' already set, the change is left alone and True is returned, so the two columns are not
    ''' copied into each other again. Otherwise the function ends without an explicit Return and so
    ''' yields False, including after an error.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_inarflevas(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try
            If bNpsalconEditing Then
                Return True
            End If
            ' Stays True while ec_npsalcon is written and is reset in Finally, even when the write
            ' throws.
            bInarflevasEditing = True
            ' Both sides pass through NTSCStr, so the write happens only when their text forms
            ' differ; equal values leave the row untouched.
            If NTSCStr(e.Row("ec_npsalcon")) <> NTSCStr(e.ProposedValue) Then
                e.Row("ec_npsalcon") = NTSCStr(e.ProposedValue)
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            bInarflevasEditing = False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the line's dttMOVCONA data after ec_codutcn changes. It drops the dttEC rows for
    ''' the articles currently linked to the line, then drops the line's dttMOVCONA rows, then calls
    ''' AggiornaConai for the line. Returns True on success and False after any error.
    ''' </summary>
    Public Overridable Function AfterColUpdate_CORPO_ec_codutcn(sender As Object, e As System.Data.DataColumnChangeEventArgs) As Boolean
        Try
            Dim dr As DataRow
            Dim ndr As DataRow
            Dim drs() As DataRow
            Dim i As Integer
            ' Filters on the line number; NTSCInt keeps the expression numeric, e.g. ec_riga 3
            ' gives "mma_riga = 3".
            drs = dttMOVCONA.Select("mma_riga = " & NTSCInt(e.Row("ec_riga")))
            For Each myDr As DataRow In drs
                Dim drs2() As DataRow
                ' Matching is by article code only, not by line, so every dttEC row with that code
                ' is removed. For example, with two linked rows for codes X and Y, all dttEC rows
                ' with X or Y are removed.
                drs2 = dttEC.Select("ec_codart = " & CStrSQL(NTSCStr(myDr.Item("mma_codart"))))
                For y As Integer = 0 To drs2.Length - 1
                    dr = drs2(y)
                    dr.Delete()
                    ' AcceptChanges after each Delete removes the row outright instead of leaving
                    ' it as a pending deletion; it also commits every other pending change in
                    ' dttEC.
                    dttEC.AcceptChanges()
                Next
            Next
            ' The changed row is marked as Added when it is not already; in ADO.NET, SetAdded is
            ' allowed only on an Unchanged row.
            If e.Row.RowState <> DataRowState.Added Then
                e.Row.SetAdded()
            End If
            ' The line's dttMOVCONA rows are selected again and deleted; the single AcceptChanges
            ' below removes them physically before AggiornaConai runs on e.Row.
            drs = dttMOVCONA.Select("mma_riga = " & NTSCInt(e.Row("ec_riga")))
            For i = 0 To drs.Length - 1
                ndr = drs(i)
                ndr.Delete()
            Next
            dttMOVCONA.AcceptChanges()
            AggiornaConai(e.Row)
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Passes the check to oCldBoll together with strDittaCorrente; any error is routed to GestErr
    ''' and the function then returns False.
    ''' </summary>
    Public Overridable Function CheckApriTrasfXBOL(strTipork As String, nAnno As Integer, strSerie As String, lNumdoc As Integer) As Boolean
        Try
            Return oCldBoll.CheckApriTrasfXBOL(strDittaCorrente, strTipork, nAnno, strSerie, lNumdoc)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Same delegation as CheckApriTrasfXBOL; nCodStabApri is ByRef and receives whatever oCldBoll
    ''' sets.
    ''' </summary>
    Public Overridable Function CheckApriStabXBOL(strTipork As String, nAnno As Integer, strSerie As String, lNumdoc As Integer, ByRef nCodStabApri As Integer) As Boolean
        Try
            Return oCldBoll.CheckApriStabXBOL(strDittaCorrente, strTipork, nAnno, strSerie, lNumdoc, nCodStabApri)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

#End Region

#Region "Salva condizioni particolari"

    ''' <summary>
    ''' Decides whether line conditions are saved, in this order: the global switch, then the rule
    ''' for the account type in dttEt_conto, then the production-load check, then the
    ''' only-'D'-articles option, and last, when not silent, an optional yes/no prompt. It needs at
    ''' least one row in dttEt_conto and in dttET; an error gives False.
    ''' </summary>
    Public Overridable Function IsToSalvaCondizioniFinali(bSilent As Boolean) As Boolean
        Try
            Dim sTipoConto As String

            If nSalvaCondizioniFinali Then ' se il parametro è a SI
                sTipoConto = dttEt_conto.Rows(0).Item("an_tipo").ToString
                ' For customers ('C'), a value of 1 allows saving only on an issued document. For
                ' suppliers ('F'), 1 allows it only on a document not issued whose et_tipork is
                ' 'L' or 'M'. A 0 blocks both; other values, and other account types, go on to the
                ' checks below.
                Select Case sTipoConto
                    Case "C"
                        Select Case nSalvaCondizioniFinaliClientiDove
                            Case 0
                                Return False
                            Case 1
                                ' An issued document falls through to the later checks.
                                If bDocEmesso Then
                                Else
                                    Return False
                                End If
                        End Select
                    Case "F"
                        Select Case nSalvaCondizioniFinaliFornitoriDove
                            Case 0
                                Return False
                            Case 1
                                If bDocEmesso = False AndAlso (NTSCStr(dttET.Rows(0).Item("et_tipork")) = "L" OrElse NTSCStr(dttET.Rows(0).Item("et_tipork")) = "M") Then
                                Else
                                    Return False
                                End If
                        End Select
                    Case Else
                End Select
            Else
                Return False
            End If

            ' Verifichiamo l'attivazione della funzionalità che può essere attivata solo sul carico da produzione di Terzisti 
            If dttET.Rows(0).Item("et_tipork").ToString = "T" AndAlso bTerzista = False Then
                ' The warning is raised only when bSilent is False; the result is False either
                ' way.
                If bSilent = False Then ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128673202256562500, "Attenzione!" & vbCrLf & vbCrLf & "La funzionalità di salvataggio delle condizioni particolari è abilitata solo sui carichi di produzioni da terzisti e non interni.")))
                Return False
            End If

            ' Se ci sono solo articoli 'D' NON deve salvare le condizioni particolari
            If Val(ocldBase.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "No_Salva_Cond_Art_D", "0", "".PadLeft(0), "0")) <> 0 AndAlso dttEC.Select("ec_codart<>'D'").Length = 0 Then
                ' Also reached when dttEC is empty, since the select then finds no rows.
                Return False
            End If

            If bSilent = False Then
                Dim oEventArgs As NTSEventArgs

                ' The prompt appears only when SalvaCondizioniFinali for this et_tipork is "-1"
                ' and Conf_salv_cond_part, compared upper-case, is "S" (its default); otherwise
                ' True is returned without asking.
                If ocldBase.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "SalvaCondizioniFinali", "0", NTSCStr(dttET.Rows(0).Item("et_tipork")), "0") = "-1" Then
                    If ocldBase.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "Conf_salv_cond_part", "S", NTSCStr(dttET.Rows(0).Item("et_tipork")), "S").ToUpper = "S" Then
                        oEventArgs = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 128673206501093750, "Procedere con il salvataggio delle condizioni particolari" & vbCrLf & "(prezzi, sconti, provvigioni)" & vbCrLf & "su tutte le righe del documento?"))
                        ThrowRemoteEvent(oEventArgs)
                        ' Only an explicit "NO" stops the save; any other reply continues.
                        If oEventArgs.RetValue = "NO" Then
                            Return False
                        End If
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Sends every eligible dttEC line to a CLEVECOPA entity, one line per Elabora call. Returns
    ''' True when the gate says there is nothing to save, and False when the entity cannot be
    ''' created or initialised or an error occurs.
    ''' </summary>
    Public Overridable Function SalvaCondizioniFinali(bSilent As Boolean) As Boolean
        Dim dttConds As New DataTable
        Dim nLavo As Integer = 0
        Dim cldInsCondPart As CLEVECOPA = Nothing
        Dim dPrezzo As Decimal
        Dim arrLavo() As DataRow = Nothing
        Dim i As Integer = 0
        Dim bSalvaCondArtD As Boolean

        bSalvaCondArtD = (Val(ocldBase.GetSettingBus("BSVEBOLL", "OPZIONI", ".", "No_Salva_Cond_Art_D", "0", "".PadLeft(0), "0")) <> 0) ' Se TRUE non salva condizioni particolari art. 'D'

        dPrezzo = 0
        Try
            ' A negative gate counts as success, so the caller gets True whether the save was
            ' skipped or done.
            If IsToSalvaCondizioniFinali(bSilent) = False Then Return True

            Dim sErr As String = ""
            Dim tobj As Object = Nothing

            ' The entity is loaded at run time from BNVEBOLL; on failure, sErr is shown between
            ' '|' marks.
            If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNVEBOLL", "BEVECOPA", tobj, sErr, False, "", "") = False Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128776114517034000, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & sErr & "|")))
                Return False
            End If
            cldInsCondPart = DirectCast(tobj, CLEVECOPA)
            ' Events from the entity are relayed to this entity's listeners; once the entity
            ' exists, the handler is removed in Finally on every exit path.
            AddHandler DirectCast(cldInsCondPart, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntityCleCopa
            If cldInsCondPart.Init(oApp, oScript, oCleComm, "", False, "", "") = False Then Return False
            ' The entity works on the same nCodStab as this one; the value is set again after each
            ' InitEx below.
            DirectCast(cldInsCondPart, CLE__BASN).dtoGestStab.nCodStab = dtoGestStab.nCodStab

            ' dttConds holds a single row describing one document line and is passed to the entity
            ' through InitEx.
            dttConds.Columns.Add("conto", GetType(Integer))
            dttConds.Columns.Add("coddest", GetType(Integer))
            dttConds.Columns.Add("valuta", GetType(Integer))
            dttConds.Columns.Add("agente", GetType(Integer))
            dttConds.Columns.Add("agente2", GetType(Integer))
            dttConds.Columns.Add("agente3", GetType(Integer))
            dttConds.Columns.Add("agente4", GetType(Integer))
            dttConds.Columns.Add("agente5", GetType(Integer))
            dttConds.Columns.Add("datdoc", GetType(String))
            dttConds.Columns.Add("codart", GetType(String))
            dttConds.Columns.Add("fase", GetType(Integer))
            dttConds.Columns.Add("quant", GetType(Decimal))
            dttConds.Columns.Add("prezzo", GetType(Decimal))
            dttConds.Columns.Add("prezvalc", GetType(Decimal))
            dttConds.Columns.Add("prznet", GetType(String))
            dttConds.Columns.Add("perqta", GetType(Integer))
            dttConds.Columns.Add("ump", GetType(String))
            dttConds.Columns.Add("scont1", GetType(Decimal))
            dttConds.Columns.Add("scont2", GetType(Decimal))
            dttConds.Columns.Add("scont3", GetType(Decimal))
            dttConds.Columns.Add("scont4", GetType(Decimal))
            dttConds.Columns.Add("scont5", GetType(Decimal))
            dttConds.Columns.Add("scont6", GetType(Decimal))
            dttConds.Columns.Add("provv", GetType(Decimal))
            dttConds.Columns.Add("provv2", GetType(Decimal))
            dttConds.Columns.Add("provv3", GetType(Decimal))
            dttConds.Columns.Add("provv4", GetType(Decimal))
            dttConds.Columns.Add("provv5", GetType(Decimal))
            dttConds.Columns.Add("provvval", GetType(String))
            dttConds.Columns.Add("provv2val", GetType(String))
            dttConds.Columns.Add("provv3val", GetType(String))
            dttConds.Columns.Add("provv4val", GetType(String))
            dttConds.Columns.Add("provv5val", GetType(String))
            dttConds.Columns.Add("codlavo", GetType(Integer))
            dttConds.Columns.Add("codtpro", GetType(Integer))
            dttConds.Columns.Add("stasino", GetType(String))
            dttConds.Columns.Add("tipork", GetType(String))

            For i = 0 To dttEC.Rows.Count - 1

                ' A line is skipped when the 'D' option is on and its article code is 'D', when
                ' bNoInserisciArtPromo is set and ec_descalcprz contains "Promozione N°", or when
                ' ec_flkit is 'A' or 'T'.
                If bSalvaCondArtD AndAlso NTSCStr(dttEC.Rows(i).Item("ec_codart")).ToUpper = "D" Then Continue For

                If bNoInserisciArtPromo AndAlso NTSCStr(dttEC.Rows(i).Item("ec_descalcprz")).Contains("Promozione N°") Then
                    Continue For
                End If

                If NTSCStr(dttEC.Rows(i).Item("ec_flkit")).Trim = "A" Or NTSCStr(dttEC.Rows(i).Item("ec_flkit")).Trim = "T" Then
                    Continue For
                End If

                ' Clearing and committing before each line keeps the current line at index 0.
                dttConds.Clear()
                dttConds.AcceptChanges()

                ' codlavo is looked up only for et_tipork 'T': it takes the first LAVCENT row for
                ' the line, ordered by lce_riga then lce_rigaa, and stays 0 when there is none.
                ' For other document types, nLavo is never changed from 0.
                If dttET.Rows(0).Item("et_tipork").ToString = "T" Then
                    nLavo = 0
                    arrLavo = dsShared.Tables("LAVCENT").Select("lce_riga = " & dttEC.Rows(i).Item("ec_riga").ToString, "lce_riga, lce_rigaa")
                    If arrLavo.Length > 0 Then
                        nLavo = NTSCInt(arrLavo(0).Item("lce_codlavo"))
                    End If
                End If

                ' With et_scorpo 'S' the price sent is ec_preziva; otherwise it is ec_prezzo.
                If NTSCStr(dttET.Rows(0).Item("et_scorpo")) = "S" Then
                    dPrezzo = NTSCDec(dttEC.Rows(i).Item("ec_preziva"))
                Else
                    dPrezzo = NTSCDec(dttEC.Rows(i).Item("ec_prezzo"))
                End If
                dttConds.Rows.Add(dttConds.NewRow)
                With dttConds.Rows(0)
                    .Item("conto") = NTSCInt(dttET.Rows(0).Item("et_conto"))
                    .Item("coddest") = NTSCInt(dttET.Rows(0).Item("et_coddest"))
                    .Item("valuta") = NTSCInt(dttET.Rows(0).Item("et_valuta"))
                    ' The date is stored as ToShortDateString text, so its format follows the
                    ' current culture.
                    .Item("datdoc") = NTSCDate(dttET.Rows(0).Item("et_datdoc")).ToShortDateString
                    .Item("codart") = NTSCStr(dttEC.Rows(i).Item("ec_codart"))
                    .Item("fase") = NTSCInt(dttEC.Rows(i).Item("ec_fase"))
                    ' With ec_umprz 'S', the condition uses ec_unmis and ec_colli; otherwise it
                    ' uses ec_ump and ec_quant. For example, a line with 10 in ec_colli and
                    ' ec_umprz 'S' is saved with quant 10 in the ec_unmis unit.
                    If NTSCStr(dttEC.Rows(i).Item("ec_umprz")).Trim = "S" Then
                        .Item("ump") = NTSCStr(dttEC.Rows(i).Item("ec_unmis"))
                        .Item("quant") = NTSCDec(dttEC.Rows(i).Item("ec_colli"))
                    Else
                        .Item("ump") = NTSCStr(dttEC.Rows(i).Item("ec_ump"))
                        .Item("quant") = NTSCDec(dttEC.Rows(i).Item("ec_quant"))
                    End If
                    .Item("prezzo") = dPrezzo
                    .Item("prezvalc") = NTSCDec(dttEC.Rows(i).Item("ec_prezvalc"))
                    .Item("prznet") = NTSCStr(dttEC.Rows(i).Item("ec_flprznet"))
                    .Item("perqta") = NTSCInt(dttEC.Rows(i).Item("ec_perqta"))
                    .Item("scont1") = NTSCDec(dttEC.Rows(i).Item("ec_scont1"))
                    .Item("scont2") = NTSCDec(dttEC.Rows(i).Item("ec_scont2"))
                    .Item("scont3") = NTSCDec(dttEC.Rows(i).Item("ec_scont3"))
                    .Item("scont4") = NTSCDec(dttEC.Rows(i).Item("ec_scont4"))
                    .Item("scont5") = NTSCDec(dttEC.Rows(i).Item("ec_scont5"))
                    .Item("scont6") = NTSCDec(dttEC.Rows(i).Item("ec_scont6"))
                    .Item("agente") = NTSCInt(dttEC.Rows(i).Item("ec_codagen"))
                    .Item("agente2") = NTSCInt(dttEC.Rows(i).Item("ec_codagen2"))
                    .Item("agente3") = NTSCInt(dttEC.Rows(i).Item("ec_codagen3"))
                    .Item("agente4") = NTSCInt(dttEC.Rows(i).Item("ec_codagen4"))
                    .Item("agente5") = NTSCInt(dttEC.Rows(i).Item("ec_codagen5"))
                    ' The *val flags are copied as raw values, without NTSCStr conversion.
                    .Item("provvval") = dttEC.Rows(i).Item("ec_flprov1val")
                    .Item("provv") = NTSCDec(dttEC.Rows(i).Item("ec_provv"))
                    .Item("provv2val") = dttEC.Rows(i).Item("ec_flprov2val")
                    .Item("provv2") = NTSCDec(dttEC.Rows(i).Item("ec_provv2"))
                    .Item("provv3val") = dttEC.Rows(i).Item("ec_flprov3val")
                    .Item("provv3") = NTSCDec(dttEC.Rows(i).Item("ec_provv3"))
                    .Item("provv4val") = dttEC.Rows(i).Item("ec_flprov4val")
                    .Item("provv4") = NTSCDec(dttEC.Rows(i).Item("ec_provv4"))
                    .Item("provv5val") = dttEC.Rows(i).Item("ec_flprov5val")
                    .Item("provv5") = NTSCDec(dttEC.Rows(i).Item("ec_provv5"))
                    .Item("codlavo") = nLavo
                    .Item("codtpro") = NTSCInt(dttEC.Rows(i).Item("ec_codtpro"))
                    .Item("stasino") = NTSCStr(dttEC.Rows(i).Item("ec_stasino"))
                    .Item("tipork") = NTSCStr(dttEC.Rows(i).Item("ec_tipork"))
                End With
                dttConds.AcceptChanges()
                cldInsCondPart.InitEx(dttConds)
                DirectCast(cldInsCondPart, CLE__BASN).dtoGestStab.nCodStab = dtoGestStab.nCodStab
                ' Set before each Elabora so the entity runs with nNoMsgConfermaAggCond at 1; the
                ' result of Elabora is not checked.
                cldInsCondPart.nNoMsgConfermaAggCond = 1
                cldInsCondPart.Elabora()

            Next i
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            If Not cldInsCondPart Is Nothing Then
                RemoveHandler DirectCast(cldInsCondPart, CLE__BASN).RemoteEvent, AddressOf GestisciEventiEntityCleCopa
            End If
        End Try
    End Function

    ''' <summary>
    ''' Re-raises the entity's event with the same type and message through this entity's
    ''' ThrowRemoteEvent. Fresh arguments are created, so nothing is written back into e.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntityCleCopa(sender As Object, ByRef e As NTSEventArgs)
        Try
            ThrowRemoteEvent(New NTSEventArgs(e.TipoEvento, e.Message))
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Builds dsOut for the size-grid detail. TEMPTCO holds the CORPOTC rows of drEC's line, or all
    ''' CORPOTC rows when drEC is Nothing, and TABTAGL holds the table read for xxo_codtagl. Returns
    ''' False when no CORPOTC row is found or an error occurs.
    ''' </summary>
    Public Overridable Function ApriDettaglioTCO(drEC As DataRow, bVisDoc As Boolean, ByRef dsOut As DataSet) As Boolean
        Dim drs() As DataRow
        Dim i As Integer
        Dim dttHelper As DataTable
        Dim drs2() As DataRow
        Dim s As String = ""
        Try
            dsOut = New DataSet
            ' Clone copies only the schema, so TEMPTCO starts empty and changes to it never touch
            ' dsShared.
            dsOut.Tables.Add(dsShared.Tables("CORPOTC").Clone)
            dsOut.Tables(0).TableName = "TEMPTCO"
            dsOut.Tables("TEMPTCO").Clear()

            dttHelper = New DataTable
            ' When drEC is Nothing, the code passed is empty.
            DirectCast(oCldBoll, CLD__BASE).ValCodiceDb(If(drEC Is Nothing, "", NTSCStr(drEC("xxo_codtagl"))), strDittaCorrente, "TABTAGL", "N", s, dttHelper, "", "", "")
            dttHelper.TableName = "TABTAGL"
            dsOut.Tables.Add(dttHelper)

            If Not drEC Is Nothing Then
                drs = dsShared.Tables("CORPOTC").Select("ec_riga = " & NTSCInt(drEC("ec_riga")))
            Else
                drs = dsShared.Tables("CORPOTC").Select()
            End If
            If drs.Length = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128556573776346000, "Nella griglia del dettaglio TCO non è stata trovata la riga collegata alla riga del documento |" & NTSCInt(drEC("ec_riga")) & "|")))
                Return False
            End If
            For i = 0 To drs.Length - 1
                dsOut.Tables("TEMPTCO").ImportRow(drs(i))
            Next
            ' Rows are committed before the extra display columns, which are not part of CORPOTC,
            ' are added.
            dsOut.Tables("TEMPTCO").AcceptChanges()
            dsOut.Tables("TEMPTCO").Columns.Add("ec_caption", GetType(String))
            dsOut.Tables("TEMPTCO").Columns.Add("ec_tipo", GetType(String))
            dsOut.Tables("TEMPTCO").Columns.Add("ec_fase", GetType(Integer))
            dsOut.Tables("TEMPTCO").Columns.Add("ec_desfase", GetType(String))
            ' With bVisDoc, each row takes article, description, phase and phase description from
            ' the CORPO row with the same ec_riga; otherwise ec_fase and ec_desfase stay empty.
            If bVisDoc Then
                dsOut.Tables("TEMPTCO").Columns.Add("ec_codart", GetType(String))
                dsOut.Tables("TEMPTCO").Columns.Add("ec_descr", GetType(String))
                For Each drTc As DataRow In dsOut.Tables("TEMPTCO").Rows
                    drs2 = dsShared.Tables("CORPO").Select("ec_riga = " & NTSCInt(drTc("ec_riga")))
                    If drs2.Length > 0 Then
                        drTc("ec_codart") = drs2(0)("ec_codart")
                        drTc("ec_descr") = drs2(0)("ec_descr")
                        drTc("ec_fase") = drs2(0)("ec_fase")
                        drTc("ec_desfase") = drs2(0)("xxo_fase")
                    End If
                Next
            End If

            ' The loop bound is evaluated once, so the 'P' rows appended below are not visited.
            ' With two imported rows, i runs 0 and 1 and the table ends as Q, Q, P, P, each P
            ' carrying the ec_riga of its Q row.
            For i = 0 To dsOut.Tables("TEMPTCO").Rows.Count - 1
                dsOut.Tables("TEMPTCO").Rows(i)("ec_tipo") = "Q"
                dsOut.Tables("TEMPTCO").Rows(i)("ec_caption") = "Qta per taglia"

                If bVisDoc = False Then
                    'Aggiunta riga qta disimpegnata
                    With dsOut.Tables("TEMPTCO").Rows.Add()
                        .Item("ec_tipo") = "P"
                        .Item("ec_caption") = "Qta Disimpegnata"
                        .Item("ec_riga") = dsOut.Tables("TEMPTCO").Rows(i).Item("ec_riga")

                        ' Copies ec_qtadis01 to ec_qtadis24 of the Q row into ec_quant01 to
                        ' ec_quant24 of the new row; PadLeft gives two-digit suffixes, e.g. 7
                        ' becomes "07".
                        For c As Integer = 1 To 24
                            dsOut.Tables("TEMPTCO").Rows(dsOut.Tables("TEMPTCO").Rows.Count - 1).Item("ec_quant" & c.ToString(
                            ).PadLeft(2, "0"c)) = NTSCDec(dsOut.Tables("TEMPTCO").Rows(i).Item("ec_qtadis" & c.ToString(
                            ).PadLeft(2, "0"c)))
                        Next c
                    End With
                End If
            Next

            ' Called only after both the Q and P rows exist.
            CalcoloResiduiTCO(drEC, dsOut)

            ' Commits all rows, including any change made by CalcoloResiduiTCO.
            dsOut.Tables("TEMPTCO").AcceptChanges()


            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function
End Class
