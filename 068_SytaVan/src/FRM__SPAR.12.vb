' Runs the saved query held in the current PARSTAG row, at dcSpar.Position, either as a filtered
' grid print or as a direct data-changing statement. StampaGriglia first checks the on-screen
' filters, the free WHERE fragments and the Memo-type operator rule, and leaves silently or with a
' message at the first failure. It then reads the SQL and both WHERE fragments from the row and
' looks for INSERT, UPDATE or DELETE keywords to choose the path. On the grid path it stores the
' built query string and the title on oCleSpar, then hands oCleSpar to a modal FRM__GRSP. On the
' other path oCleSpar.Esegui runs the stored SQL text and the number of modified records is
' reported.
Imports System
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports SytaVan.CLN__STD

Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns

Partial Public Class FRM__SPAR
    Inherits FRM__CHIL

    '-------------------------------------------------------------------------------------------------------
    Public Overridable Sub StampaGriglia()
        ' nRecord is only a loop index, first over slots 1 to 15 and then 1 to 5. nRecordUpd is
        ' passed to Esegui and afterwards shown as the count of modified records.
        Dim nRecord As Integer = 0
        Dim nRecordUpd As Integer = 0
        ' Stays Nothing unless the grid path is taken, which is why Finally tests it before
        ' calling Dispose.
        Dim oGrsp As FRM__GRSP = Nothing
        Dim sSql As String = ""
        Dim sWhere As String = ""
        Dim sWhere2 As String = ""
        ' ReDim gives indexes 0 to 16 and 0 to 6. Only 1 to 15 and 1 to 5 are filled, so each
        ' index matches the numeric suffix of its combo box.
        Dim sOpr() As String    'Vettore Operatori Booleani
        Dim sOpre() As String    'Vettore Operatori Stringa Booleani
        Dim sErr As String
        ReDim sOpr(16)
        ReDim sOpre(6)
        ' Created on every call and used only as an argument to oGrsp.Init.
        Dim oCpdg As New CLE__CLDP
        ' Holds the upper-cased operator value, so the Memo check below ignores case.
        Dim sCurrVal As String

        Try

            ' Called before any control's Text is read, so it acts on the last edited control
            ' ahead of all the checks that follow.
            ValidaLastControl()

            ' This is re-enabled only when bAnagen is set. Finally re-enables it on every exit
            ' path, including the early Exit Sub statements and the Catch path.
            tlbCambioDitta.Enabled = False

            ' No saved query is chosen. Finally still restores the cursor and the toolbar state.
            If cbParstag.Text = "" Then Exit Sub

            ' Every later access uses Rows(dcSpar.Position), which would fail on an empty table,
            ' so the method leaves here first.
            If dsSpar.Tables("PARSTAG").Rows.Count = 0 Then Exit Sub


            ' Both free WHERE fragments must pass. A False result ends the method without any
            ' message from this code.
            If Not oCleSpar.ControllaCoerenzaWhere(edPz_strOprel.Text) Then Exit Sub
            If Not oCleSpar.ControllaCoerenzaWhere(edPz_strOprel2.Text) Then Exit Sub

            ' Not binds tighter than And, so this exits when the report name is set and the SQL
            ' text is empty or null. For example, Pz_Nomrpt "X" and Pz_Sqlsql "" exits here, while
            ' an empty name together with an empty SQL continues.
            If Not (NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Nomrpt")) = "" _
               Or dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Nomrpt") Is DBNull.Value) _
               And (NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Sqlsql")) = "" _
               Or dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Sqlsql") Is DBNull.Value) Then Exit Sub


            ' The query name comes first, then the operator texts, descriptions and values of
            ' slots 1 to 10, then those of slots 11 to 15. The order must match the parameter list
            ' of ControllaValoreCampo.
            If Not oCleSpar.ControllaValoreCampo(cbParstag.Text,
                                                 cbPz_Op1.Text, cbPz_Op2.text, cbPz_Op3.Text, cbPz_Op4.Text, cbPz_Op5.Text,
                                                 cbPz_Op6.text, cbPz_Op7.Text, cbPz_Op8.Text, cbPz_Op9.Text, cbPz_Op10.Text,
                                                 edPz_Descam1.Text, edPz_Descam2.Text, edPz_Descam3.Text, edPz_Descam4.Text,
                                                 edPz_Descam5.text, edPz_Descam6.Text, edPz_Descam7.Text, edPz_Descam8.Text,
                                                 edPz_Descam9.Text, edPz_Descam10.Text,
                                                 edPz_Val1.Text, edPz_Val2.Text, edPz_Val3.Text, edPz_Val4.Text,
                                                 edPz_Val5.Text, edPz_Val6.Text, edPz_Val7.Text, edPz_Val8.Text,
                                                 edPz_Val9.Text, edPz_Val10.Text,
                                                 cbPz_Op11.Text, cbPz_Op12.Text, cbPz_Op13.Text, cbPz_Op14.Text,
                                                 cbPz_Op15.Text,
                                                 edPz_Descam11.Text, edPz_Descam12.Text, edPz_Descam13.Text,
                                                 edPz_Descam14.Text, edPz_Descam15.text,
                                                 edPz_Val11.Text, edPz_Val12.Text, edPz_Val13.Text, edPz_Val14.Text,
                                                 edPz_Val15.Text) Then Exit Sub

            ' SelectedValue is read here, not the displayed Text, and it is the value the Memo
            ' check below compares.
            sOpr(1) = cbPz_Op1.SelectedValue
            sOpr(2) = cbPz_Op2.SelectedValue
            sOpr(3) = cbPz_Op3.SelectedValue
            sOpr(4) = cbPz_Op4.SelectedValue
            sOpr(5) = cbPz_Op5.SelectedValue
            sOpr(6) = cbPz_Op6.SelectedValue
            sOpr(7) = cbPz_Op7.SelectedValue
            sOpr(8) = cbPz_Op8.SelectedValue
            sOpr(9) = cbPz_Op9.SelectedValue
            sOpr(10) = cbPz_Op10.SelectedValue

            sOpr(11) = cbPz_Op11.SelectedValue
            sOpr(12) = cbPz_Op12.SelectedValue
            sOpr(13) = cbPz_Op13.SelectedValue
            sOpr(14) = cbPz_Op14.SelectedValue
            sOpr(15) = cbPz_Op15.SelectedValue

            ' A Pz_TipoN value of 11 is the type the message calls Memo, and for it only LIKE, IS
            ' NULL or IS NOT NULL is accepted. For example, Pz_Tipo4 = 11 with a slot 4 value of
            ' "=" shows the message for field 4 and exits.
            For nRecord = 1 To 15
                If NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipo" & nRecord.ToString)) = 11 Then
                    ' If a type-11 slot has no selected value, ToUpper on Nothing raises an
                    ' exception, which the Catch block passes to GestError.
                    sCurrVal = sOpr(nRecord).ToUpper
                    If sCurrVal <> "LIKE" AndAlso sCurrVal <> "IS NULL" AndAlso sCurrVal <> "IS NOT NULL" Then
                        ' oApp.Tr takes the form, a numeric key and the default Italian text. The
                        ' slot number is concatenated between the pipe characters.
                        oApp.MsgBoxInfo(oApp.Tr(Me, 129985043802132868, "Attenzione!" + vbCrLf _
                                            + "Il campo '|" & nRecord.ToString & "|' è di tipo 'Memo'." + vbCrLf _
                                            + "L'operatore selezionato può SOLO essere:" + vbCrLf _
                                            + " . Like" + vbCrLf _
                                            + " . IS NULL" + vbCrLf _
                                            + " . IS NOT NULL"))
                        Exit Sub
                    End If
                End If
            Next

            ' The five "s" slots have their own validator and receive operator texts, descriptions
            ' and values in that order.
            If Not oCleSpar.ControllaValoreCampoS(cbParstag.Text, _
                                                  cbPz_Ops1.text, cbPz_Ops2.Text, cbPz_Ops3.Text, cbPz_Ops4.Text, cbPz_Ops5.Text, _
                                                  edPz_Descams1.Text, edPz_Descams2.Text, edPz_Descams3.Text, edPz_Descams4.Text, edPz_Descams5.Text, _
                                                  edPz_Vals1.Text, edPz_Vals2.Text, edPz_Vals3.Text, edPz_Vals4.Text, edPz_Vals5.Text _
                                                  ) Then Exit Sub

            ' The values for slots s1 to s5 go into sOpre(1) to sOpre(5), mirroring sOpr.
            sOpre(1) = cbPz_Ops1.SelectedValue
            sOpre(2) = cbPz_Ops2.SelectedValue
            sOpre(3) = cbPz_Ops3.SelectedValue
            sOpre(4) = cbPz_Ops4.SelectedValue
            sOpre(5) = cbPz_Ops5.SelectedValue

            ' Same Memo rule as above, read from the Pz_TiposN columns and reported with the slot
            ' number 1 to 5.
            For nRecord = 1 To 5
                If NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipos" & nRecord.ToString)) = 11 Then
                    sCurrVal = sOpre(nRecord).ToUpper
                    If sCurrVal <> "LIKE" AndAlso sCurrVal <> "IS NULL" AndAlso sCurrVal <> "IS NOT NULL" Then
                        oApp.MsgBoxInfo(oApp.Tr(Me, 130450451308436853, "Attenzione!" + vbCrLf _
                                            + "Il campo '|" & nRecord.ToString & "|' è di tipo 'Memo'." + vbCrLf _
                                            + "L'operatore selezionato può SOLO essere:" + vbCrLf _
                                            + " . Like" + vbCrLf _
                                            + " . IS NULL" + vbCrLf _
                                            + " . IS NOT NULL"))
                        Exit Sub
                    End If
                End If
            Next

            ' Both branches read sSql and the two WHERE fragments in the same way. Only the branch
            ' with a report name also exits on an empty SQL text.
            If NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Nomrpt")) = "" _
               Or dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Nomrpt") Is DBNull.Value Then

                sSql = NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Sqlsql"))

                ' A DBNull WHERE column becomes an empty string here instead of being passed to
                ' NTSCStr.
                If Not (dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_strOprel") Is DBNull.Value) Then
                    sWhere = NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_strOprel"))
                Else
                    sWhere = ""
                End If

                If Not (dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_strOprel2") Is DBNull.Value) Then
                    sWhere2 = NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_strOprel2"))
                Else
                    sWhere2 = ""
                End If

            Else

                ' With a report name present, an empty or null SQL text ends the method before
                ' anything is built.
                If NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Sqlsql")) = "" _
                   Or dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Sqlsql") Is DBNull.Value Then Exit Sub

                ' The SQL is taken unchanged from the row. Any filtering is added later by
                ' CreateQuerySql, not here.
                sSql = NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Sqlsql"))

                If Not (dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_strOprel") Is DBNull.Value) Then
                    sWhere = NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_strOprel"))
                Else
                    sWhere = ""
                End If

                If Not (dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_strOprel2") Is DBNull.Value) Then
                    sWhere2 = NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_strOprel2"))
                Else
                    sWhere2 = ""
                End If

            End If

            ' Replacing "(" with a space lets "(DELETE" match " DELETE ". Inside the text a
            ' keyword counts only with a space on each side, and otherwise only at the very start.
            ' For example, "SELECT * FROM T" takes the grid path, and "update T set a=1" takes the
            ' Esegui path.
            If Not (sSql.ToUpper.Replace("(", " ").IndexOf(" INSERT ") > -1 _
                    Or sSql.ToUpper.Replace("(", " ").IndexOf(" UPDATE ") > -1 _
                    Or sSql.ToUpper.Replace("(", " ").IndexOf(" DELETE ") > -1 _
                    Or sSql.ToUpper.StartsWith("INSERT") _
                    Or sSql.ToUpper.StartsWith("UPDATE") _
                    Or sSql.ToUpper.StartsWith("DELETE")) Then

                'Ai sensi del DDL_SPAR.xml e del DML_SPAR.xml devo usare una Sola querySql

                oCleSpar.strGrspSQL = oCleSpar.CreateQuerySql(sSql, sWhere, sWhere2,
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Sqlsql")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_maintab")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Nomrpt")),
                                                              NTSCInt(cbPz_Op1.SelectedIndex), NTSCInt(cbPz_Op2.SelectedIndex),
                                                              NTSCInt(cbPz_Op3.SelectedIndex), NTSCInt(cbPz_Op4.SelectedIndex),
                                                              NTSCInt(cbPz_Op5.SelectedIndex), NTSCInt(cbPz_Op6.SelectedIndex),
                                                              NTSCInt(cbPz_Op7.SelectedIndex), NTSCInt(cbPz_Op8.SelectedIndex),
                                                              NTSCInt(cbPz_Op9.SelectedIndex), NTSCInt(cbPz_Op10.SelectedIndex),
                                                              edPz_Descam1.Text, edPz_Descam2.Text, edPz_Descam3.Text,
                                                              edPz_Descam4.Text, edPz_Descam5.Text, edPz_Descam6.Text,
                                                              edPz_Descam7.Text, edPz_Descam8.Text, edPz_Descam9.Text,
                                                              edPz_Descam10.Text,
                                                              edPz_Val1.Text, edPz_Val2.Text, edPz_Val3.Text,
                                                              edPz_Val4.Text, edPz_Val5.Text, edPz_Val6.Text,
                                                              edPz_Val7.Text, edPz_Val8.Text, edPz_Val9.Text,
                                                              edPz_Val10.Text,
                                                              NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipo1")),
                                                              NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipo2")),
                                                              NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipo3")),
                                                              NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipo4")),
                                                              NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipo5")),
                                                              NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipo6")),
                                                              NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipo7")),
                                                              NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipo8")),
                                                              NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipo9")),
                                                              NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipo10")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Column1")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Column2")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Column3")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Column4")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Column5")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Column6")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Column7")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Column8")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Column9")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Column10")),
                                                              cbPz_Op1.Text, cbPz_Op2.text, cbPz_Op3.Text, cbPz_Op4.Text, cbPz_Op5.Text,
                                                              cbPz_Op6.text, cbPz_Op7.Text, cbPz_Op8.Text, cbPz_Op9.Text, cbPz_Op10.Text,
                                                              NTSCInt(cbPz_Op11.SelectedIndex), NTSCInt(cbPz_Op12.SelectedIndex), NTSCInt(cbPz_Op13.SelectedIndex),
                                                              NTSCInt(cbPz_Op14.SelectedIndex), NTSCInt(cbPz_Op15.SelectedIndex),
                                                              edPz_Descam11.Text, edPz_Descam12.Text, edPz_Descam13.Text,
                                                              edPz_Descam14.Text, edPz_Descam15.text,
                                                              edPz_Val11.Text, edPz_Val12.Text, edPz_Val13.Text, edPz_Val14.Text,
                                                              edPz_Val15.Text,
                                                              NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipo11")),
                                                              NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipo12")),
                                                              NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipo13")),
                                                              NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipo14")),
                                                              NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipo15")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Column11")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Column12")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Column13")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Column14")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Column15")),
                                                              cbPz_Op11.Text, cbPz_Op12.Text, cbPz_Op13.Text, cbPz_Op14.Text,
                                                              cbPz_Op15.Text,
                                                              NTSCInt(cbPz_Ops1.SelectedIndex), NTSCInt(cbPz_Ops2.SelectedIndex), NTSCInt(cbPz_Ops3.SelectedIndex),
                                                              NTSCInt(cbPz_Ops4.SelectedIndex), NTSCInt(cbPz_Ops5.SelectedIndex),
                                                              edPz_Descams1.Text, edPz_Descams2.Text, edPz_Descams3.Text, edPz_Descams4.Text, edPz_Descams5.Text,
                                                              edPz_Vals1.Text, edPz_Vals2.Text, edPz_Vals3.Text, edPz_Vals4.Text, edPz_Vals5.Text,
                                                              NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipos1")),
                                                              NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipos2")),
                                                              NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipos3")),
                                                              NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipos4")),
                                                              NTSCInt(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Tipos5")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Columns1")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Columns2")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Columns3")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Columns4")),
                                                              NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Columns5")),
                                                              cbPz_Ops1.Text, cbPz_Ops2.Text, cbPz_Ops3.Text, cbPz_Ops4.Text, cbPz_Ops5.Text)

                ' The title is set on the same oCleSpar object before that object is given to the
                ' grid form.
                oCleSpar.strGrspTitle = NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Titstam"))

                ' The form is created by name through NTSNewFormModal.
                oGrsp = NTSNewFormModal("FRM__GRSP")

                ' Init, then InitEntity with oCleSpar, then ShowDialog. strGrspSQL and
                ' strGrspTitle are already set on oCleSpar by this point.
                oGrsp.Init(oMenu, oCpdg, DittaCorrente, Nothing)
                oGrsp.InitEntity(oCleSpar)
                ' ShowDialog blocks until the grid form closes. The form is disposed in Finally.
                oGrsp.ShowDialog()

            Else
                ' Only this path sets the wait cursor, and Finally resets it for every path.
                Me.Cursor = Cursors.WaitCursor

                ' Esegui receives the raw Pz_Sqlsql text, so the filter slots and the WHERE
                ' fragments are not applied on this path.
                If oCleSpar.Esegui(NTSCStr(dsSpar.Tables("PARSTAG").Rows(dcSpar.Position).Item("Pz_Sqlsql")), nRecordUpd) Then
                    ' Both success and failure are reported through MsgBoxErr. Success includes
                    ' the modified-record count from nRecordUpd.
                    oApp.MsgBoxErr(oApp.Tr(Me, 128735677023177285, "Operazione Terminata.  Record Modificati ") & nRecordUpd.ToString)
                Else
                    oApp.MsgBoxErr(oApp.Tr(Me, 128326974668424279, "Errore Istruzione SQL NON eseguita. Record Modificati: 0"))
                End If

            End If

        Catch ex As Exception
            ' Any exception from the checks, the query building, the grid form or Esegui ends
            ' here. It is passed to GestError with the form and the error-log settings.
            sErr = GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        Finally
            ' The grid form is disposed even when ShowDialog or the setup before it threw an
            ' exception.
            If Not (oGrsp Is Nothing) Then oGrsp.Dispose()
            oGrsp = Nothing
            ' Resetting here also covers the early exits, which never changed the cursor.
            Me.Cursor = Cursors.Default
            If bAnagen Then tlbCambioDitta.Enabled = True
        End Try

    End Sub

End Class
