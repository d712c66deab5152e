' Validates and saves the detail rows (table NNMOVCTRA) of the renewal identified by nIdRin, and
' fills their price and discounts. Rows are edited in a working dataset, dsCorpoShared, and then
' copied into dsShared. CorpoSalva runs CorpoTestPreSalva (unless deleting) and then swaps this
' renewal's rows in dsShared for the working rows. CorpoCancella only removes them, and both
' methods clear bCorpoHasChanges. CorpoOnAddNew numbers new rows, while SettaPrezzo and
' SettaSconti fill a row from the fee article when bGestPrezzoUnCanone is on. Errors go through
' GestError: they are rethrown as NTSException when GestErrorCallThrow says so, otherwise raised
' as a remote event and the method returns False.
Option Strict Off
Option Explicit On

Imports System.Data
Imports SytaVan.CLN__STD

Partial Public Class CLECSGSCO
    Inherits CLE__BASE

#Region "Generazione rate"
#Region "Inserimento nnmovctra"

#Region "CORPO: NETTIFICO CODICI CONTRAT IN TANTI RECORD QUANTO INDICATO IN NNR_QUANT"
    ''---------------------------------------------------------------------------------------
    ''
    '' Nome:    CorpoTestPreSalva
    ''   Tipo:      Function
    ''---------------------------------------------------------------------------------------
    Public Overridable Function CorpoTestPreSalva() As Boolean
        ' Checks every new or edited working row before saving, and stops at the first failure.
        ' Blocking errors are reported through ThrowRemoteEvent, while duplicates ask the user
        ' through a MSG_YESNO event and abort unless the answer is "YES".
        Dim i As Integer = 0
        Dim sMessaggio As String = ""
        Dim dsTmp As DataSet = Nothing
        Dim e As NTSEventArgs = Nothing
        Dim k As Integer = 0
        Dim nConta As Integer
        Dim rsRighe() As DataRow

        Try
            ' Passing no filter and no sort with Added Or ModifiedCurrent returns only inserted or
            ' changed rows. Unchanged and deleted rows are never validated.
            rsRighe = dsCorpoShared.Tables("NNMOVCTRA").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            For i = 0 To rsRighe.Length - 1
                ' A blank article code (after Trim) always blocks the save, whatever the renewal
                ' type.
                If Trim(NTSCStr(rsRighe(i).Item("nnr_codart"))) = "" Then
                    sMessaggio = "Attenzione!" & vbCrLf & "Indicare un codice articolo valido prima di salvare la riga."
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129435488501950566, sMessaggio)))
                    Return False
                End If
                'cerco tipo riga
                Dim bServizio As Boolean
                ' Reads the detail type of the renewal matching nIdRin: "A" sets bServizio. If no
                ' renewal row matches, bServizio stays False, and the VAT and counter-account
                ' checks below are skipped.
                For k = 0 To dsShared.Tables("NNRINNOVI").Rows.Count - 1
                    If NTSCInt(dsShared.Tables("NNRINNOVI").Rows(k).Item("nnr_rinnid")) = nIdRin Then
                        If NTSCStr(dsShared.Tables("NNRINNOVI").Rows(k).Item("nnr_tpdetcan")) = "A" Then
                            bServizio = True
                        Else
                            bServizio = False
                        End If
                        Exit For
                    End If
                Next

                ' VAT code and counter-account are required only when bServizio is set, i.e. when
                ' the renewal detail type is "A".
                If NTSCInt(rsRighe(i).Item("nnr_codiva")) = 0 And bServizio Then
                    sMessaggio = "Attenzione!" & vbCrLf & "Indicare un codice Iva valido prima di salvare la riga."
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129435498669786944, sMessaggio)))
                    Return False
                End If

                If NTSCInt(rsRighe(i).Item("nnr_controp")) = 0 And bServizio Then
                    sMessaggio = "Attenzione!" & vbCrLf & "Indicare un codice contropartita valido prima di salvare la riga."
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129435498639991399, sMessaggio)))
                    Return False
                End If

                'a nuovo const. , controlli di uso già esistente per art/matricola su contratto
                If rsRighe(i).RowState = DataRowState.Added And
                   Trim(NTSCStr(rsRighe(i).Item("nnr_codart"))) <> "" And
                   Trim(NTSCStr(rsRighe(i).Item("nnr_matric"))) <> "" Then
                    ' Asks for other contracts (excluding lSecoNumcontr) that already use this
                    ' article/serial pair. Only added rows with both article and serial non-blank
                    ' reach this check.
                    oCldGsco.GetArtMatrDuplicata(strDittaCorrente, lSecoNumcontr, NTSCStr(rsRighe(i).Item("nnr_codart")), NTSCStr(rsRighe(i).Item("nnr_matric")), dsTmp)
                    If dsTmp.Tables("NNCONTRAS").Rows.Count > 0 Then
                        Dim nNumcontrDupl As Integer
                        ' When several contracts match, only the first returned row's contract
                        ' number is shown in the message.
                        nNumcontrDupl = NTSCInt(dsTmp.Tables("NNCONTRAS").Rows(0).Item("nnc_numcontr"))
                        sMessaggio = "Attenzione!" & vbCrLf & "L'articolo/matricola indicati sono già stati presenti nel contratto n.|" & NTSCStr(nNumcontrDupl) & "|." & vbCrLf & "Confermarne comunque l'inserimento?"
                        e = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 129435498607779999, sMessaggio))
                        ThrowRemoteEvent(e)
                        ' Any reply other than "YES", including no reply, rejects the save.
                        If e.RetValue <> "YES" Then
                            Return False
                        End If
                    End If

                    'a ins. corpo , controlli di uso già esistente per art/matricola su contratto
                    nConta = 0
                    ' Counts non-deleted working rows with the same article and serial, compared
                    ' without Trim. The row being checked counts itself, so a new row plus one
                    ' existing twin gives nConta = 2 and triggers the question.
                    For Each r As DataRow In dsCorpoShared.Tables("NNMOVCTRA").Rows
                        If r.RowState <> DataRowState.Deleted AndAlso
                            NTSCStr(r.Item("nnr_codart")) = NTSCStr(rsRighe(i).Item("nnr_codart")) AndAlso
                            NTSCStr(r.Item("nnr_matric")) = NTSCStr(rsRighe(i).Item("nnr_matric")) Then
                            nConta = nConta + 1
                        End If
                    Next
                    If nConta > 1 Then
                        sMessaggio = "Attenzione!" & vbCrLf & "L'articolo/matricola indicati sono già presenti nel contratto." & vbCrLf & "Confermarne comunque l'inserimento?"
                        e = New NTSEventArgs("MSG_YESNO", oApp.Tr(Me, 130982945142302837, sMessaggio))
                        ThrowRemoteEvent(e)
                        If e.RetValue <> "YES" Then
                            Return False
                        End If
                    End If
                End If
            Next
            ' Reached only when every selected row passed or the user confirmed each duplicate.
            Return True
        Catch ex As Exception
            ' The same error pattern is used throughout: rethrow when GestErrorCallThrow is set,
            ' otherwise notify and return False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            Return False
        End Try
    End Function
    ''---------------------------------------------------------------------------------------
    '' Nome:    CorpoSalva
    ''  Tipo:      Function
    ''  Input:     bDelete - Boolean
    ''---------------------------------------------------------------------------------------
    Public Overridable Function CorpoSalva(ByVal bDelete As Boolean) As Boolean
        Dim bSalvo As Boolean = False
        Dim i As Integer
        Try
            ' Validation is skipped on delete and must run before the AcceptChanges below. That
            ' call turns Added/Modified rows into Unchanged and drops deleted ones, after which
            ' the row-state Select in CorpoTestPreSalva would find nothing.
            If Not bDelete Then
                If Not CorpoTestPreSalva() Then
                    Return False
                End If
            End If

            '*******************
            dsCorpoShared.AcceptChanges()
            '*******************

            'tolgo i movimenti inseriti e sostituisco con quelli "fresh"
            For i = 0 To dsShared.Tables("NNMOVCTRA").Rows.Count - 1
                ' Only rows of the current renewal (nnr_rinnid = nIdRin) are marked for deletion;
                ' rows of other renewals stay. The AcceptChanges that follows removes the marked
                ' rows from the table for good.
                If NTSCInt(dsShared.Tables("NNMOVCTRA").Rows(i).Item("nnr_rinnid")) = nIdRin Then
                    dsShared.Tables("NNMOVCTRA").Rows(i).Delete()
                End If
            Next

            '*******************
            dsShared.Tables("NNMOVCTRA").AcceptChanges()
            '*******************

            For i = 0 To dsCorpoShared.Tables("NNMOVCTRA").Rows.Count - 1
                ' Every row of the working table is copied in, whatever its nnr_rinnid, replacing
                ' the rows removed above. Because the working table was accepted first, the
                ' imported rows arrive as Unchanged, and the final AcceptChanges keeps dsShared
                ' free of pending changes.
                dsShared.Tables("NNMOVCTRA").ImportRow(dsCorpoShared.Tables("NNMOVCTRA").Rows(i))
            Next

            '*******************
            dsShared.Tables("NNMOVCTRA").AcceptChanges()
            '*******************

            bCorpoHasChanges = False
            ' The caller sees True only on success; the Exit Function in the Catch leaves the
            ' Boolean result at its default, False.
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            Exit Function
        Finally
        End Try
    End Function
    ''---------------------------------------------------------------------------------------
    '' Nome:    CorpoOnAddnew
    ''  Tipo:      Sub
    ''---------------------------------------------------------------------------------------
    Public Overridable Sub CorpoOnAddNew(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        ' Gives a new working row the next line number: the highest nnr_riga among current rows
        ' plus 1. For example, rows 1, 2 and 5 give 6, and an empty table gives 1.
        Dim nRigaAtt As Decimal
        Dim dsTmp As DataSet = Nothing
        Dim rsOrd() As DataRow

        Try
            ' Select without a row-state argument returns only current rows, so the numbers of
            ' deleted rows are ignored when choosing the next one.
            rsOrd = dsCorpoShared.Tables("NNMOVCTRA").Select(Nothing, "nnr_riga DESC")
            If rsOrd.Length > 0 Then
                nRigaAtt = NTSCDec(rsOrd(0).Item("nnr_riga"))
            Else
                nRigaAtt = 0
            End If
            nRigaAtt = nRigaAtt + 1
            ' The number is written straight onto the event's row, so no separate save step is
            ' needed for it.
            e.Row("nnr_riga") = nRigaAtt
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            Exit Sub
        Finally
        End Try
    End Sub
    ''---------------------------------------------------------------------------------------
    '
    ' Nome:    CorpoCancella
    ''  Tipo:      Function
    ''---------------------------------------------------------------------------------------
    Public Overridable Function CorpoCancella() As Boolean
        ' Removes this renewal's rows from dsShared and commits at once, leaving the working
        ' dataset untouched. Unlike CorpoSalva, nothing is copied back.
        Dim i As Integer
        Try
            'tolgo i movimenti 
            For i = 0 To dsShared.Tables("NNMOVCTRA").Rows.Count - 1
                ' Matches on nnr_rinnid = nIdRin, the same key CorpoSalva uses.
                If NTSCInt(dsShared.Tables("NNMOVCTRA").Rows(i).Item("nnr_rinnid")) = nIdRin Then
                    dsShared.Tables("NNMOVCTRA").Rows(i).Delete()
                End If
            Next
            '*******************
            dsShared.Tables("NNMOVCTRA").AcceptChanges()
            '*******************
            bCorpoHasChanges = False
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            ' Exit Function in the Catch returns False.
            Exit Function
        Finally
        End Try
    End Function
    ''---------------------------------------------------------------------------------------
    '' Nome:    SettaPrezzo
    ''  Tipo:      Function
    ''  Input:     e - DataColumnChangeEventArgs
    ''             bProposed - Boolean
    ''---------------------------------------------------------------------------------------
    Public Overridable Function SettaPrezzo(ByVal e As System.Data.DataColumnChangeEventArgs, ByVal bProposed As Boolean) As Boolean
        ' Computes the unit price of a row from its fee article (nnr_cartcanas): it looks up the
        ' article, the customer's price list and the renewal date, asks CercaPrezzo, then divides
        ' by a factor derived from the contract duration. Returns False without touching the row
        ' when the feature is off, no article is given, the renewal type is "S", or the article is
        ' a kit of type "A".
        Dim cCartCanas As String
        Dim dPrezzoUn As Decimal
        Dim nCodListi As Integer
        Dim cDatadec As String = ""
        Dim sCausale As String = ""
        Dim i As Integer
        Dim nNdecpr As Integer
        Dim nNumSet As Integer
        Dim dspPrezzoUn As Decimal
        Dim sClafisDurata As String
        Dim nMolt As Integer


        Dim tb As New DataTable

        Try
            ' When bProposed is set, the call comes while the column is still changing: the new
            ' article code exists only in ProposedValue and is not yet in the row.
            If bProposed Then
                cCartCanas = e.ProposedValue.ToString
            Else
                cCartCanas = NTSCStr(e.Row("nnr_cartcanas"))
            End If

            If Not bGestPrezzoUnCanone Then
                Return False
            End If

            If cCartCanas = "" Then
                Return False
            End If

            ' Stops at the first renewal row matching nIdRin. Type "S" means no price is set, and
            ' if nothing matches, the calculation continues.
            For i = 0 To dsShared.Tables("NNRINNOVI").Rows.Count - 1
                If NTSCInt(dsShared.Tables("NNRINNOVI").Rows(i).Item("nnr_rinnid")) = nIdRin Then
                    If NTSCStr(dsShared.Tables("NNRINNOVI").Rows(i).Item("nnr_tpdetcan")) = "S" Then
                        Return False
                    Else
                        Exit For
                    End If
                End If
            Next

            'cerco articolo
            If oCldGsco.ValCodiceDb(cCartCanas, strDittaCorrente, "ARTICO", "S", , tb) Then
                'not art kit
                If NTSCStr(tb.Rows(0).Item("ar_tipokit")) = "A" Then
                    Return False
                End If
                ' ar_ultfase is passed to CercaPrezzo. If the article is not found, nNumSet stays
                ' 0 and the kit check is skipped.
                nNumSet = NTSCInt(tb.Rows(0).Item("ar_ultfase"))
            End If

            ' The customer and destination come from the first NNCONTRAS row. The tb table is
            ' reused here, replacing the article data loaded above, and nCodListi stays 0 if the
            ' customer is not found.
            If oCldGsco.ValCodiceDb(NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_conto")), strDittaCorrente, "ANAGRA", "S", , tb) Then
                nCodListi = CType(oCleComm, CLELBMENU).RitornaListinoDaAnagraDestdiv(strDittaCorrente, NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_conto")), NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_coddest")))
            End If
            ' Takes nnr_datadec of the current renewal as the reference date for the price search;
            ' it stays "" if no renewal row matches.
            For i = 0 To dsShared.Tables("NNRINNOVI").Rows.Count - 1
                If NTSCInt(dsShared.Tables("NNRINNOVI").Rows(i).Item("nnr_rinnid")) = nIdRin Then
                    'prendo data rata
                    cDatadec = NTSCStr(dsShared.Tables("NNRINNOVI").Rows(i).Item("nnr_datadec"))
                    Exit For
                End If
            Next

            'cerco prezzo
            If CType(oCleComm, CLELBMENU).CercaPrezzo(strDittaCorrente, cCartCanas, 0, NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_conto")), nCodListi, "", nNumSet, "P", True, 0, 0, NTSCDate(cDatadec), 0, NTSCDec(e.Row("nnr_quant")), dPrezzoUn, dspPrezzoUn, nNdecpr, sCausale, 0, 0, 0, 0, "", "") = False Then
                ' A failed search still leads to writing a price, namely 0.
                dPrezzoUn = 0
            End If
            ' The duration letter picks the divisor: A 1, S 2, Q 3, T 4, B 6, M 12. For example, a
            ' found price of 120 with duration "T" becomes 120 / 4 = 30, rounded by ArrDbl to the
            ' decimals from TrovaNdec(0).
            sClafisDurata = NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_durata"))
            If sClafisDurata = "A" Then
                nMolt = 1
            ElseIf sClafisDurata = "S" Then
                nMolt = 2
            ElseIf sClafisDurata = "Q" Then
                nMolt = 3
            ElseIf sClafisDurata = "T" Then
                nMolt = 4
            ElseIf sClafisDurata = "B" Then
                nMolt = 6
            ElseIf sClafisDurata = "M" Then
                nMolt = 12
            End If
            dPrezzoUn = ArrDbl(dPrezzoUn / nMolt, oCldGsco.TrovaNdec(0))
            ' Writes the result straight onto the event's row.
            e.Row("nnr_prezzoun") = dPrezzoUn
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            Exit Function
        Finally
        End Try
    End Function

    Public Overridable Function SettaSconti(ByVal e As System.Data.DataColumnChangeEventArgs, ByVal bProposed As Boolean) As Boolean
        ' Fills the six discounts of a row for its fee article. It uses the same exit conditions
        ' and lookups as SettaPrezzo, and also takes the discount class of the article
        ' (ar_clascon) and of the customer (an_clascon) for CercaSconti.
        Dim cCartCanas As String
        Dim nClasconAna As Integer
        Dim nClascon As Integer
        Dim cDatadec As String = ""
        Dim nCodListi As Integer
        Dim cSigla As String = ""
        Dim dScon1L As Decimal
        Dim dScon2L As Decimal
        Dim dScon3L As Decimal
        Dim dScon4L As Decimal
        Dim dScon5L As Decimal
        Dim dScon6L As Decimal
        Dim i As Integer
        Dim nQta As Integer

        Dim tb As New DataTable

        Try
            If bProposed Then
                cCartCanas = e.ProposedValue.ToString
            Else
                cCartCanas = NTSCStr(e.Row("nnr_cartcanas"))
            End If

            If Not bGestPrezzoUnCanone Then
                Return False
            End If

            If cCartCanas = "" Then
                Return False
            End If

            For i = 0 To dsShared.Tables("NNRINNOVI").Rows.Count - 1
                If NTSCInt(dsShared.Tables("NNRINNOVI").Rows(i).Item("nnr_rinnid")) = nIdRin Then
                    If NTSCStr(dsShared.Tables("NNRINNOVI").Rows(i).Item("nnr_tpdetcan")) = "S" Then
                        Return False
                    Else
                        Exit For
                    End If
                End If
            Next

            'cerco articolo
            If oCldGsco.ValCodiceDb(cCartCanas, strDittaCorrente, "ARTICO", "S", , tb) Then
                'not art kit
                If NTSCStr(tb.Rows(0).Item("ar_tipokit")) = "A" Then
                    Return False
                End If
                ' Both class values stay 0 when the article or customer lookup fails, and
                ' CercaSconti is still called with them.
                nClascon = NTSCInt(tb.Rows(0).Item("ar_clascon"))
            End If

            'cerco cliente
            If oCldGsco.ValCodiceDb(NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_conto")), strDittaCorrente, "ANAGRA", "S", , tb) Then
                nClasconAna = NTSCInt(tb.Rows(0).Item("an_clascon"))
            End If

            For i = 0 To dsShared.Tables("NNRINNOVI").Rows.Count - 1
                If NTSCInt(dsShared.Tables("NNRINNOVI").Rows(i).Item("nnr_rinnid")) = nIdRin Then
                    'prendo data rata
                    cDatadec = NTSCStr(dsShared.Tables("NNRINNOVI").Rows(i).Item("nnr_datadec"))
                    Exit For
                End If
            Next


            ' The discounts start at zero before the lookup.
            dScon1L = 0
            dScon2L = 0
            dScon3L = 0
            dScon4L = 0
            dScon5L = 0
            dScon6L = 0

            ' The customer is looked up a second time only to get the price list for CercaSconti;
            ' nCodListi stays 0 if the customer is not found.
            If oCldGsco.ValCodiceDb(NTSCStr(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_conto")), strDittaCorrente, "ANAGRA", "S", , tb) Then
                nCodListi = CType(oCleComm, CLELBMENU).RitornaListinoDaAnagraDestdiv(strDittaCorrente, NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_conto")), NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_coddest")))
            End If


            'query sconti
            If CType(oCleComm, CLELBMENU).CercaSconti(strDittaCorrente, cCartCanas, NTSCInt(dsShared.Tables("NNCONTRAS").Rows(0).Item("nnc_conto")), nClascon, nClasconAna, "P", True, 0, NTSCDate(cDatadec), NTSCDec(e.Row("nnr_quant")), dScon1L, dScon2L, dScon3L, dScon4L, dScon5L, dScon6L, nQta, cSigla, NTSCDate(cDatadec), NTSCDate(cDatadec), 0, 0, 0, "", " ", nCodListi) Then
                ' The row's discounts are overwritten only when CercaSconti returns True.
                ' Otherwise the existing nnr_scont1..6 values stay as they were.
                e.Row("nnr_scont1") = dScon1L
                e.Row("nnr_scont2") = dScon2L
                e.Row("nnr_scont3") = dScon3L
                e.Row("nnr_scont4") = dScon4L
                e.Row("nnr_scont5") = dScon5L
                e.Row("nnr_scont6") = dScon6L
            End If

            ' True means the lookup was attempted, not that discounts were found; nQta and cSigla
            ' returned by CercaSconti are not used.
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            Exit Function
        Finally
        End Try
    End Function

#End Region
#End Region
#End Region
End Class
