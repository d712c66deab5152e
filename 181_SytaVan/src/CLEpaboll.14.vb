' Turns the activity rows passed in dttAtt into lines of the document table dttEC and records each
' activity's link to its line in the shared LINKPAR table. With grouping, the activities are
' totalled into a single line, either the current line or a newly appended one, which is saved
' through RecordSalva; earlier links to that line are dropped and one link per activity is added.
' Without grouping, each activity gets its own saved line and its own link. The header row
' dttET.Rows(0) decides, through et_tipork, whether the link fields go in the "ap" columns (type
' "3") or the "f" columns. Errors go through GestError and are either rethrown or raised as a
' remote event.
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class CLEPABOLL
    Inherits CLE__BASN

#Region " Metodi Nuovi "
    ''' <summary>
    ''' Returns False when grouping or any RecordSalva call fails. dtrCurRow is ByRef because the
    ''' grouped new-line path rebinds it to the added line.
    ''' </summary>
    Public Overridable Function ImportaAttivita(ByVal bRigaNuova As Boolean, ByRef dtrCurRow As DataRow, ByVal bRaggruppa As Boolean, ByRef dttAtt As DataTable) As Boolean

        Dim dttAttGroup As New DataTable
        Dim objGroupBy As New CLEGROUPBY
        Dim strDescrLink As String

        ' Names the LINKPAR column holding the line number, used only to find links to delete. It
        ' must match the column the link loop fills for the same header type.
        strDescrLink = "ma_rigaf"


        Try

            If dttET.Rows(0).Item("et_tipork").ToString = "3" Then ' attività partita da ordine
                strDescrLink = "ma_rigaap"
            End If

            If bRaggruppa Then  'raggruppamento attività selezionate

                ' Only row 0 of the result is read, so the aggregate is used as one total row. For
                ' example, activities with quantities 2 and 3 and values 100 and 50 give QuantSel
                ' 5 and ValoreSel 150.
                If Not objGroupBy.NTSGroupBy(dttAtt, dttAttGroup, "First(ma_codvpar) As CodvparSel, Sum(ma_quant) As QuantSel, Sum(ma_prezzo) As PrezzoSel, Sum(ma_valore) As ValoreSel", "", "") Then
                    ImportaAttivita = False
                    Return ImportaAttivita
                End If


                ' When the first activity code is blank nothing is changed and the function still
                ' returns True.
                If NTSCStr(dttAttGroup.Rows(0).Item("CodvparSel")).Trim = "" Then
                Else
                    If Not bRigaNuova Then

                        ' An existing code on the line is kept; the grouped code fills it only
                        ' when empty.
                        If NTSCStr(dtrCurRow.Item("ec_codvpar")).Trim = "" Then
                            dtrCurRow.Item("ec_codvpar") = dttAttGroup.Rows(0).Item("CodvparSel")
                        End If

                        ' The input type picks which amounts the line keeps: V value only, Q
                        ' quantity only, P quantity and value with a derived price, X quantity and
                        ' value with no price.
                        Select Case dtrCurRow.Item("ec_tipoinp").ToString
                            Case "V"
                                dtrCurRow.Item("ec_quant") = 0
                                dtrCurRow.Item("ec_prezzo") = 0
                                dtrCurRow.Item("ec_valore") = NTSCDec(dttAttGroup.Rows(0).Item("ValoreSel"))
                            Case "Q"
                                dtrCurRow.Item("ec_quant") = NTSCDec(dttAttGroup.Rows(0).Item("QuantSel"))
                                dtrCurRow.Item("ec_prezzo") = 0
                                dtrCurRow.Item("ec_valore") = 0
                            Case "P"
                                dtrCurRow.Item("ec_quant") = NTSCDec(dttAttGroup.Rows(0).Item("QuantSel"))
                                dtrCurRow.Item("ec_valore") = NTSCDec(dttAttGroup.Rows(0).Item("ValoreSel"))
                                ' The price is value over quantity, rounded to TrovaNdec(0)
                                ' decimals. For example, 150 / 5 gives 30.
                                dtrCurRow.Item("ec_prezzo") = ArrDbl(NTSCDec(dttAttGroup.Rows(0).Item("ValoreSel")) / NTSCDec(dttAttGroup.Rows(0).Item("QuantSel")), oCldBoll.TrovaNdec(0))
                            Case "X"
                                dtrCurRow.Item("ec_quant") = NTSCDec(dttAttGroup.Rows(0).Item("QuantSel"))
                                dtrCurRow.Item("ec_prezzo") = 0
                                dtrCurRow.Item("ec_valore") = NTSCDec(dttAttGroup.Rows(0).Item("ValoreSel"))
                        End Select

                        ' This saves the new code and amounts of the existing line.
                        If Not RecordSalva(dttEC.Rows.IndexOf(dtrCurRow), False, Nothing) Then
                            Return False
                        End If

                        ' Removes the links that already point at this line number, so the links
                        ' added below replace them instead of adding to them.
                        For Each dtrDel As DataRow In dsShared.Tables("LINKPAR").Select(strDescrLink & " = " & dtrCurRow.Item("ec_riga").ToString)
                            dtrDel.Delete()
                        Next
                        ' Committing makes the deleted rows leave the table rather than stay as
                        ' Deleted rows.
                        dsShared.Tables("LINKPAR").AcceptChanges()

                    Else 'nuova riga

                        ' The new line is appended and then addressed as the last row of dttEC.
                        dttEC.Rows.Add(dttEC.NewRow)
                        With dttEC.Rows(dttEC.Rows.Count - 1)

                            .Item("codditt") = "."
                            .Item("codditt") = strDittaCorrente

                            .Item("ec_codvpar") = dttAttGroup.Rows(0).Item("CodvparSel")

                            ' The input type is read from the freshly added row, so the amounts
                            ' depend on whatever value that row carries at this point.
                            Select Case .Item("ec_tipoinp").ToString
                                Case "V"
                                    .Item("ec_quant") = 0
                                    .Item("ec_prezzo") = 0
                                    .Item("ec_valore") = NTSCDec(dttAttGroup.Rows(0).Item("ValoreSel"))
                                Case "Q"
                                    .Item("ec_quant") = NTSCDec(dttAttGroup.Rows(0).Item("QuantSel"))
                                    .Item("ec_prezzo") = 0
                                    .Item("ec_valore") = 0
                                Case "P"
                                    .Item("ec_quant") = NTSCDec(dttAttGroup.Rows(0).Item("QuantSel"))
                                    .Item("ec_valore") = NTSCDec(dttAttGroup.Rows(0).Item("ValoreSel"))
                                    .Item("ec_prezzo") = ArrDbl(NTSCDec(dttAttGroup.Rows(0).Item("ValoreSel")) / NTSCDec(dttAttGroup.Rows(0).Item("QuantSel")), oCldBoll.TrovaNdec(0))
                                Case "X"
                                    .Item("ec_quant") = NTSCDec(dttAttGroup.Rows(0).Item("QuantSel"))
                                    .Item("ec_prezzo") = 0
                                    .Item("ec_valore") = NTSCDec(dttAttGroup.Rows(0).Item("ValoreSel"))
                            End Select

                        End With
                        ' The line is saved by its index, which is the last row just added.
                        If Not RecordSalva(dttEC.Rows.Count - 1, False, Nothing) Then
                            Return False
                        End If

                        ' Rebinding dtrCurRow lets the caller and the link loop below use the new
                        ' line and its ec_riga.
                        dtrCurRow = dttEC.Rows(dttEC.Rows.Count - 1)

                    End If

                    ' Each activity gets its own link, and all of them point at the same grouped
                    ' line.
                    For Each dtrAtt As DataRow In dttAtt.Rows

                        dsShared.Tables("LINKPAR").Rows.Add(dsShared.Tables("LINKPAR").NewRow)
                        With dsShared.Tables("LINKPAR").Rows(dsShared.Tables("LINKPAR").Rows.Count - 1)

                            .Item("ma_progr") = dtrAtt.Item("ma_progr")
                            .Item("ma_tiporkap") = "3"
                            ' IIf evaluates both branches. The unused branch is the empty string,
                            ' which goes through the same conversion. With header type "3" the ap
                            ' fields carry year, series, number and line, and ma_tiporkf is "1".
                            ' With any other type the f fields carry them together with the header
                            ' type. ma_tiporkap is "3" in both cases.
                            .Item("ma_annoap") = NTSCInt(IIf(dttET.Rows(0).Item("et_tipork").ToString = "3", dttET.Rows(0).Item("et_anno"), ""))
                            .Item("ma_serieap") = IIf(dttET.Rows(0).Item("et_tipork").ToString = "3", dttET.Rows(0).Item("et_serie"), "").ToString
                            .Item("ma_numdocap") = NTSCInt(IIf(dttET.Rows(0).Item("et_tipork").ToString = "3", dttET.Rows(0).Item("et_numdoc"), ""))
                            .Item("ma_rigaap") = NTSCInt(IIf(dttET.Rows(0).Item("et_tipork").ToString = "3", dtrCurRow.Item("ec_riga"), ""))
                            .Item("ma_tiporkf") = IIf(dttET.Rows(0).Item("et_tipork").ToString <> "3", dttET.Rows(0).Item("et_tipork"), "1").ToString
                            .Item("ma_annof") = NTSCInt(IIf(dttET.Rows(0).Item("et_tipork").ToString <> "3", dttET.Rows(0).Item("et_anno"), ""))
                            .Item("ma_serief") = IIf(dttET.Rows(0).Item("et_tipork").ToString <> "3", dttET.Rows(0).Item("et_serie"), "").ToString
                            .Item("ma_numdocf") = NTSCInt(IIf(dttET.Rows(0).Item("et_tipork").ToString <> "3", dttET.Rows(0).Item("et_numdoc"), ""))
                            .Item("ma_rigaf") = NTSCInt(IIf(dttET.Rows(0).Item("et_tipork").ToString <> "3", dtrCurRow.Item("ec_riga"), ""))

                        End With

                    Next

                    ' Commits the added links in the shared table.
                    dsShared.Tables("LINKPAR").AcceptChanges()

                End If

            Else
                'Copio una riga per ogni attivita selzionata
                For Each dtrAtt As DataRow In dttAtt.Rows

                    ' Ungrouped import: every activity becomes its own line, also taking its
                    ' description and invoice text.
                    dttEC.Rows.Add(dttEC.NewRow)

                    With dttEC.Rows(dttEC.Rows.Count - 1)

                        .Item("codditt") = "."
                        .Item("codditt") = strDittaCorrente

                        .Item("ec_codvpar") = dtrAtt.Item("ma_codvpar")

                        .Item("ec_descr") = dtrAtt.Item("ma_descr")
                        .Item("ec_note") = dtrAtt.Item("ma_testofat")

                        Select Case .Item("ec_tipoinp").ToString
                            Case "V"
                                .Item("ec_quant") = 0
                                .Item("ec_prezzo") = 0
                                .Item("ec_valore") = NTSCDec(dtrAtt.Item("ma_valore"))
                            Case "Q"
                                .Item("ec_quant") = NTSCDec(dtrAtt.Item("ma_quant"))
                                .Item("ec_prezzo") = 0
                                .Item("ec_valore") = 0
                            Case "P"
                                .Item("ec_quant") = NTSCDec(dtrAtt.Item("ma_quant"))
                                .Item("ec_valore") = NTSCDec(dtrAtt.Item("ma_valore"))
                                ' The same price derivation as the grouped case, but per activity.
                                ' For example, value 80 and quantity 4 give 20.
                                .Item("ec_prezzo") = ArrDbl(NTSCDec(dtrAtt.Item("ma_valore")) / NTSCDec(dtrAtt.Item("ma_quant")), oCldBoll.TrovaNdec(0))
                            Case "X"
                                .Item("ec_quant") = NTSCDec(dtrAtt.Item("ma_quant"))
                                .Item("ec_prezzo") = 0
                                .Item("ec_valore") = NTSCDec(dtrAtt.Item("ma_valore"))
                        End Select

                    End With

                    ' The line is saved before its link is built. The link then reads ec_riga from
                    ' the saved last row.
                    If Not RecordSalva(dttEC.Rows.Count - 1, False, Nothing) Then
                        Return False
                    End If


                    dsShared.Tables("LINKPAR").Rows.Add(dsShared.Tables("LINKPAR").NewRow)
                    With dsShared.Tables("LINKPAR").Rows(dsShared.Tables("LINKPAR").Rows.Count - 1)

                        .Item("ma_progr") = dtrAtt.Item("ma_progr")
                        .Item("ma_tiporkap") = "3"
                        .Item("ma_annoap") = NTSCInt(IIf(dttET.Rows(0).Item("et_tipork").ToString = "3", dttET.Rows(0).Item("et_anno"), ""))
                        .Item("ma_serieap") = IIf(dttET.Rows(0).Item("et_tipork").ToString = "3", dttET.Rows(0).Item("et_serie"), "").ToString
                        .Item("ma_numdocap") = NTSCInt(IIf(dttET.Rows(0).Item("et_tipork").ToString = "3", dttET.Rows(0).Item("et_numdoc"), ""))
                        ' The line number comes from the last row of dttEC, which is the line
                        ' created for this activity.
                        .Item("ma_rigaap") = NTSCInt(IIf(dttET.Rows(0).Item("et_tipork").ToString = "3", dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_riga"), ""))
                        .Item("ma_tiporkf") = IIf(dttET.Rows(0).Item("et_tipork").ToString <> "3", dttET.Rows(0).Item("et_tipork"), "1").ToString
                        .Item("ma_annof") = NTSCInt(IIf(dttET.Rows(0).Item("et_tipork").ToString <> "3", dttET.Rows(0).Item("et_anno"), ""))
                        .Item("ma_serief") = IIf(dttET.Rows(0).Item("et_tipork").ToString <> "3", dttET.Rows(0).Item("et_serie"), "").ToString
                        .Item("ma_numdocf") = NTSCInt(IIf(dttET.Rows(0).Item("et_tipork").ToString <> "3", dttET.Rows(0).Item("et_numdoc"), ""))
                        .Item("ma_rigaf") = NTSCInt(IIf(dttET.Rows(0).Item("et_tipork").ToString <> "3", dttEC.Rows(dttEC.Rows.Count - 1).Item("ec_riga"), ""))


                    End With

                    ' Links are committed after each activity, so a later failed save leaves the
                    ' earlier links in place.
                    dsShared.Tables("LINKPAR").AcceptChanges()

                Next

            End If

            ' Reached only when every save succeeded.
            ImportaAttivita = True

        Catch ex As Exception
            ' Either throws an NTSException or raises a remote event. In the second case the
            ' result is never set, so the function returns False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else

                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))

            End If
        Finally

            ' The grouping table is emptied on every exit path, including the early returns.
            dttAttGroup.Clear()

        End Try

    End Function
#End Region

End Class
