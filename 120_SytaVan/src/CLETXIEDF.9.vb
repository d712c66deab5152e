' Handles editing of withholding-tax rows ("ritenut"). It can fetch one row by its rt_progr
' number, first from the cached dsShared table and otherwise from oCldIedf. It wires a DataTable's
' column-change events so that each edit is validated and totals are recalculated.
' SetDataTableRITENUT must run first, because it attaches BeforeColUpdate_RITENUT and
' AfterColUpdate_RITENUT. Those two handlers dispatch by reflection to public methods named after
' the changed column, and they share strPrevCelValue to skip edits that leave a value unchanged.
' Every method either rethrows errors as NTSException or raises them as a remote event, depending
' on GestErrorCallThrow.
Imports SytaVan.CLN__STD

Partial Public Class CLETXIEDF
    Inherits CLE__BASE

    ' *************************************************************************************
    ' Struttura del file CLETXIEDF.VB
    ' per renderlo conforme alle nuove modifiche inserite nelle regole di produzione 
    ' mantenendo le linee guida previste dalla metodologia REMOTING
    ' *************************************************************************************


    '--------------------------------------------------------------------------------------
    '-------------------------------- Istanza Oggetti -------------------------------------
    '--------------------------------------------------------------------------------------
    '--------------------------------------------------------------------------------------
    '--------------------------- Dichiarazioni Funzioni Pubbliche -------------------------
    '--------------------------------------------------------------------------------------
    Public Overridable Function RitenuteLegRitenutaRkAll(ByVal nRtProgr As Integer, ByRef dttOut As DataTable) As Boolean


        Dim drLeg As DataRow()
        Try
            ' The filter is built by string concatenation, so nRtProgr = 12 gives "rt_progr = 12".
            ' Only the first matching row is used, even if several match.
            drLeg = dsShared.Tables("ritenut").Select("rt_progr = " & nRtProgr.ToString)
            If drLeg.Length > 0 Then
                dttOut = New DataTable
                ' Clone copies the schema without rows, so the table matches the cached one and
                ' ImportRow can copy the found row with its values and row state.
                dttOut = dsShared.Tables("ritenut").Clone
                dttOut.ImportRow(drLeg(0))
                RitenuteLegRitenutaRkAll = True
                Exit Function
            End If
            ' With nothing cached, the lookup goes to oCldIedf for the current company
            ' strDittaCorrente. Its Boolean result and the dttOut it fills become this method's
            ' result.
            RitenuteLegRitenutaRkAll = oCldIedf.RitenuteLegRitenutaRkAll(strDittaCorrente, nRtProgr, dttOut)
            Exit Function
        Catch Err As Exception
            ' When the error is raised as a remote event instead of thrown, the function returns
            ' its default False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

    ''' <summary>
    ''' Prepares an editable table: stores bIsFattura in bRitenutIsFattura, sets column defaults,
    ''' then attaches the before and after column-change handlers. Returns True only when all of
    ''' this finishes without an exception.
    ''' </summary>
    Public Overridable Function SetDataTableRITENUT(ByVal strDitta As String, _
                                       ByVal bIsFattura As Boolean, _
                                       ByRef dttIn As DataTable) As Boolean

        Dim dtOutTmp As New DataTable
        Dim nConta As Integer = 0


        Try
            bRitenutIsFattura = bIsFattura

            ' Defaults are set before the handlers are attached.
            SetDefaultValueRITENUT(dttIn)

            ' Handlers are removed before being added, so calling this twice on the same table
            ' does not attach them twice. A double attachment would run every validation and
            ' recalculation twice per edit. Removing a handler that was never attached does not
            ' fail.
            Try
                RemoveHandler dttIn.ColumnChanging, AddressOf Me.BeforeColUpdate_RITENUT
            Catch Err As Exception
            End Try

            Try
                RemoveHandler dttIn.ColumnChanged, AddressOf Me.AfterColUpdate_RITENUT
            Catch Err As Exception
            End Try

            ' ColumnChanging runs before the value is stored, so validation can still alter
            ' e.ProposedValue. ColumnChanged runs after the value is stored and drives the
            ' recalculations.
            AddHandler dttIn.ColumnChanging, AddressOf Me.BeforeColUpdate_RITENUT
            AddHandler dttIn.ColumnChanged, AddressOf Me.AfterColUpdate_RITENUT

            SetDataTableRITENUT = True
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Function

    ''' <summary>
    ''' New rows added to the table get the current company code in codditt without the caller
    ''' assigning it.
    ''' </summary>
    Public Overridable Sub SetDefaultValueRITENUT(ByRef dttIn As DataTable)
        Try

            dttIn.Columns("codditt").DefaultValue = strDittaCorrente



        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs in a fixed order: skip entirely when bNonValidare is set, mark unchanged values, run
    ''' the generic cell check, then call the column-specific method.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_RITENUT(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strInfo As String = ""
        Dim strSubName As String
        Dim myMethodInfo As System.Reflection.MethodInfo

        Try
            'Non effettuo controllo con oggetti UI quando mi trovo
            'nella modalità previste per le nuove elaborazioni
            'Non posso ricevere indietro nulla se non risultati
            'Ogni errore deve essere notificato al chiamante
            If bNonValidare Then Exit Sub

            ' An unchanged value is only marked, not validated. The uppercased column name plus
            ' ";" (for rt_iva, "RT_IVA;") tells AfterColUpdate_RITENUT to skip its event and
            ' recalculation. This assignment replaces any earlier marker.
            If ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                strPrevCelValue = e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            ' A failed generic check becomes an NTSException carrying strInfo. The outer catch
            ' then passes it to GestError, so the column-specific method is not reached.
            If Not CheckCellaShort(e, strInfo) Then
                Throw New NTSException(strInfo)
            End If

            ' An edit of rt_7cdtri looks up BeforeColUpdate_RITENUT_rt_7cdtri. GetMethod with a
            ' name only finds public methods and matches case exactly, and columns without such a
            ' method simply skip this step.
            strSubName = "BeforeColUpdate_RITENUT_" & e.Column.ColumnName.ToLower

            myMethodInfo = Me.GetType.GetMethod(strSubName)

            If Not myMethodInfo Is Nothing Then
                myMethodInfo.Invoke(Me, New Object() {sender, e})
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Validates a cause code against TABCAUS for the year held in rt_7annoc. A valid code fills
    ''' the description in xx_codtpco and copies the cause's tribute code into rt_7cdtri.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_RITENUT_rt_codtpco(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)


        Dim dttout As New DataTable
        Try

            ' A code that converts to 0 counts as "no cause": it is not looked up and only the
            ' description is cleared.
            If NTSCInt(e.ProposedValue) <> 0 Then

                If Not oCldIedf.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABCAUS", "N", "", dttout, e.Row.Item("rt_7annoc").ToString, "", "") Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128759032637772000, "Causale compenso |" & e.ProposedValue.ToString & "| inesistente per l'anno indicato (|" & e.Row.Item("rt_7annoc").ToString & "|).")))
                    ' Replacing e.ProposedValue inside ColumnChanging makes 0 the stored value
                    ' instead of the rejected code.
                    e.ProposedValue = 0
                    e.Row.Item("xx_codtpco") = ""
                    dttout.Clear()
                    Exit Sub
                Else
                    e.Row.Item("xx_codtpco") = dttout.Rows(0).Item("tb_descaus").ToString
                    ' Assigning rt_7cdtri from inside this handler fires the table's column-change
                    ' handlers for rt_7cdtri. The tribute code is therefore validated in turn by
                    ' BeforeColUpdate_RITENUT_rt_7cdtri.
                    e.Row.Item("rt_7cdtri") = dttout.Rows(0).Item("tb_codtri").ToString
                    dttout.Clear()
                End If

            Else
                e.Row.Item("xx_codtpco") = ""
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Validates a tribute code against TABTRIB. A valid code fills its description in xx_7cdtri,
    ''' and an empty code clears that description.
    ''' </summary>
    Public Overridable Sub BeforeColUpdate_RITENUT_rt_7cdtri(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)


        Dim dttout As New DataTable
        Try

            If e.ProposedValue.ToString <> "" Then

                If Not oCldIedf.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "TABTRIB", "S", "", dttout, "", "", "") Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128759032651032000, "Codice tributo |" & e.ProposedValue.ToString & "| inesistente")))
                    ' The rejected code is replaced by an empty string before it is stored, and
                    ' the description is left as it was.
                    e.ProposedValue = ""
                    dttout.Clear()
                    Exit Sub
                Else
                    e.Row.Item("xx_7cdtri") = dttout.Rows(0).Item("tb_destrib").ToString
                    dttout.Clear()
                End If
            Else
                e.Row.Item("xx_7cdtri") = ""
            End If
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Runs after a value is stored. It consumes the unchanged-value marker, flags changes and
    ''' notifies the caller with "GRIAGG", then dispatches to the column-specific recalculation.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_RITENUT(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)


        Dim strSubName As String
        Dim myMethodInfo As System.Reflection.MethodInfo

        Try

            ' With strPrevCelValue = "RT_IVA;" and rt_iva edited, the marker is found at index 0.
            ' Remove deletes 6 + 1 = 7 characters, leaving "", and the handler exits without a
            ' recalculation.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            Else
                ' The change flag and the "GRIAGG" event carrying "table§column" are raised even
                ' when bNonValidare is set, because that check comes afterwards.
                bPrinHasChanges = True
                ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            End If

            If bNonValidare Then Exit Sub

            ' Commits any pending edit on the row before the column-specific recalculation changes
            ' other columns.
            e.Row.EndEdit()

            e.Row.EndEdit()

            ' Dispatch works as in BeforeColUpdate_RITENUT; for example, rt_percomp maps to
            ' AfterColUpdate_RITENUT_rt_percomp.
            strSubName = "AfterColUpdate_RITENUT_" & e.Column.ColumnName.ToLower

            myMethodInfo = Me.GetType.GetMethod(strSubName)

            If Not myMethodInfo Is Nothing Then
                myMethodInfo.Invoke(Me, New Object() {sender, e})
            End If


        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub
    ''' <summary>
    ''' The number passed to RitenuteCalcolaTotali chooses the recalculation, and several columns
    ''' share one. rt_percomp and rt_iva use 1, rt_perrite uses 7, rt_prpercomp and rt_ritenut use
    ''' 8, rt_prperritedit and rt_altriprev use 9, rt_prperriteper and rt_prritenutdit use 10, and
    ''' rt_prritenutper uses 11.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_RITENUT_rt_percomp(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            RitenuteCalcolaTotali(e.Row, 1)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub
    ''' <summary>
    ''' A percentage change on rt_perrite recalculates with mode 7.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_RITENUT_rt_perrite(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            RitenuteCalcolaTotali(e.Row, 7)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Shares mode 8 with rt_ritenut.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_RITENUT_rt_prpercomp(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            RitenuteCalcolaTotali(e.Row, 8)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Derives rt_nonsoggiva as (rt_7totfat - rt_iva - rt_nonsogg) * rate / (100 + rate), rounded
    ''' to the decimals from oCldIedf.TrovaNdec(0). Example: 1220 - 200 - 0 = 1020, and 1020 * 22 /
    ''' 122 ≈ 183.93 before rounding.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_RITENUT_rt_7alicom(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim dr As DataRow

        Try
            dr = e.Row
            ' When this changes rt_nonsoggiva, that column's own handlers fire and already run
            ' mode 4 once. A rate of -100 divides by zero and is reported through the catch.
            dr.Item("rt_nonsoggiva") = ArrDbl((NTSCDec(dr.Item("rt_7totfat")) - NTSCDec(dr.Item("rt_iva")) - NTSCDec(dr.Item("rt_nonsogg"))) * NTSCDec(dr.Item("rt_7alicom")) / (100 + NTSCDec(dr.Item("rt_7alicom"))), oCldIedf.TrovaNdec(0))
            dr = Nothing
            ' The recalculation uses mode 4, the same one that an edit of rt_nonsoggiva triggers.
            RitenuteCalcolaTotali(e.Row, 4)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Shares mode 9 with rt_altriprev.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_RITENUT_rt_prperritedit(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            RitenuteCalcolaTotali(e.Row, 9)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Shares mode 10 with rt_prritenutdit.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_RITENUT_rt_prperriteper(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            RitenuteCalcolaTotali(e.Row, 10)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Shares mode 1 with rt_percomp, so a change of VAT recalculates the same totals as a change
    ''' of percentage.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_RITENUT_rt_iva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            RitenuteCalcolaTotali(e.Row, 1)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub
    ''' <summary>
    ''' An edit of the non-taxable amount uses mode 2, which no other column in this class uses.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_RITENUT_rt_nonsogg(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            RitenuteCalcolaTotali(e.Row, 2)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Mode 4 also runs when AfterColUpdate_RITENUT_rt_7alicom assigns this column.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_RITENUT_rt_nonsoggiva(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try

            RitenuteCalcolaTotali(e.Row, 4)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub
    ''' <summary>
    ''' An edit of the compensation amount uses mode 5.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_RITENUT_rt_compens(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            RitenuteCalcolaTotali(e.Row, 5)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub

    ''' <summary>
    ''' An edit of rt_7quopro uses mode 6.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_RITENUT_rt_7quopro(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            RitenuteCalcolaTotali(e.Row, 6)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Shares mode 8 with rt_prpercomp.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_RITENUT_rt_ritenut(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            RitenuteCalcolaTotali(e.Row, 8)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Shares mode 9 with rt_prperritedit.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_RITENUT_rt_altriprev(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            RitenuteCalcolaTotali(e.Row, 9)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Shares mode 10 with rt_prperriteper.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_RITENUT_rt_prritenutdit(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            RitenuteCalcolaTotali(e.Row, 10)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Mode 11 is used only by this column.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_RITENUT_rt_prritenutper(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            RitenuteCalcolaTotali(e.Row, 11)

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Both due dates get the FineMese result for the payment date plus 16 days. When FineMese
    ''' yields the month's last day, a payment on 10 March gives 16 April. Each assignment fires the
    ''' column-change handlers for its own column.
    ''' </summary>
    Public Overridable Sub AfterColUpdate_RITENUT_rtp_datpag(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Try
            e.Row.Item("rtp_datscad") = NTSCDate(FineMese(e.Row.Item("rtp_datpag").ToString)).AddDays(16)
            e.Row.Item("rtp_prdatscad") = NTSCDate(FineMese(e.Row.Item("rtp_datpag").ToString)).AddDays(16)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try


    End Sub

End Class
