' Imports collection and payment registrations from a company file into a DataSet and fills in the
' counterpart account of each imported journal row. ImportaIncassiPagamenti runs the whole import:
' it lets oCldIedf load the tables and read the file, adds working columns to PRINOT, hooks the
' column-change handlers on the shared DataSet, then pairs the rows of each registration. Errors
' are either rethrown as NTSException or raised as a remote event, depending on
' CLN__STD.GestErrorCallThrow.
Partial Public Class CLETXIEDF
    Inherits CLE__BASE
    Public Overridable Function CheckDittaFile() As Boolean
        Try
            ' Checks the current company together with strFileName. If an error is raised as a
            ' remote event instead of thrown, the function falls through and returns False.
            Return oCldIedf.CheckDittaFile(Me.strDittaCorrente, strFileName)
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function
    Public Overridable Function ImportaIncassiPagamenti(ByVal strDitta As String, ByRef ds As DataSet, ByVal bStampa As Boolean) As Boolean
        Try
            Dim ex1 As Exception
            Dim ex2 As Exception
            Dim dtr As DataRow
            Dim dtr1 As DataRow
            Dim drf() As DataRow
            Dim drc() As DataRow
            Dim bContropCompleto As Boolean
            Dim lConto As Int32
            Dim drConto As DataRow
            Dim drConrep As DataRow

            ' Options are read before the data layer is called, so they are in force for the load
            ' and the file read that follow.
            Me.LeggiOpzioni()
            Me.AggiornaOperatDopoStampa()
            If Not oCldIedf.ImportaIncassiPagamenti(strDittaCorrente, ds) Then
                Return False
            End If
            ' Three working columns are added to PRINOT. xx_contropvalutata defaults to "N", which
            ' marks a row whose counterpart still has to be worked out by the loop below.
            If Not ds.Tables("PRINOT").Columns.Contains("xx_controp") Then
                ds.Tables("PRINOT").Columns.Add("xx_controp", GetType(String))
            End If
            ds.Tables("PRINOT").Columns("xx_controp").DefaultValue = ""

            If Not ds.Tables("PRINOT").Columns.Contains("xx_contropvalutata") Then
                    ds.Tables("PRINOT").Columns.Add("xx_contropvalutata", GetType(String))
            End If
            ds.Tables("PRINOT").Columns("xx_contropvalutata").DefaultValue = "N"

            If Not ds.Tables("PRINOT").Columns.Contains("xx_coge") Then
                    ds.Tables("PRINOT").Columns.Add("xx_coge", GetType(String))
            End If
            ds.Tables("PRINOT").Columns("xx_coge").DefaultValue = ""

            ' Defaults are set from the database before the file is read, so each imported row
            ' starts with them.
            ocldBase.SetTableDefaultValueFromDB(Me.strNomeTabella, ds)
            setdefaultvalue(ds)

            If ds.Tables.Contains("PRIANA") Then
                oCldIedf.SetTableDefaultValueFromDB("PRIANA", ds)
            End If
            If ds.Tables.Contains("PRIANA2") Then
                oCldIedf.SetTableDefaultValueFromDB("PRIANA2", ds)
            End If
            If ds.Tables.Contains("PRIANAFULL") Then
                oCldIedf.SetTableDefaultValueFromDB("PRIANAFULL", ds)
            End If
            If ds.Tables.Contains("PRIANA2FULL") Then
                oCldIedf.SetTableDefaultValueFromDB("PRIANA2FULL", ds)
            End If

            ' The handlers are detached before they are attached, so a repeated import does not
            ' subscribe them twice. Each removal is wrapped in a Try so that a failure there does
            ' not stop the import.
            dsShared = ds

            Try
                RemoveHandler dsShared.Tables(strNomeTabella).ColumnChanging, AddressOf BeforeColUpdate
            Catch ex1
            End Try
            Try
                RemoveHandler dsShared.Tables(strNomeTabella).ColumnChanged, AddressOf AfterColUpdate
            Catch ex2
            End Try

            AddHandler dsShared.Tables(strNomeTabella).ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables(strNomeTabella).ColumnChanged, AddressOf AfterColUpdate
            If Not oCldIedf.ImportaIncassiPagamentiLeggiFile(strDittaCorrente, strFileName, ds, bStampa) Then
                    Return False
            End If
            ' This flag is cleared while counterparts are assigned and set back in Finally, so it
            ' is restored on every exit path.
            bMessggioBeforeColUpdate_pn_controp = False
            For Each dtr In ds.Tables("PRINOT").Rows
                ' The accounting code is taken from characters 208 to 233 of the raw file line. A
                ' line shorter than 234 characters throws, and the import ends in the Catch.
                dtr("xx_coge") = dtr("xx_line").ToString.Substring(208, 26).Trim
            Next
            For Each dtr In ds.Tables("PRINOT").Rows
                dtr1 = dtr
                ' The rows of a registration are found by number and date. Once a group has been
                ' handled, all of its rows are marked "S", so each group is evaluated only once.
                If dtr("xx_contropvalutata").ToString = "N" Then
                    drf = ds.Tables("PRINOT").Select("pn_numreg=" & dtr1("pn_numreg").ToString & " AND pn_datreg=" & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtr1("pn_datreg"))))
                    ' With exactly two rows, each row takes the other's account as its
                    ' counterpart.
                    If drf.Length = 2 Then
                        drf(0)("pn_controp") = drf(1)("pn_conto")
                        drf(1)("pn_controp") = drf(0)("pn_conto")
                        drf(0)("xx_contropvalutata") = "S"
                        drf(1)("xx_contropvalutata") = "S"

                    ElseIf drf.Length > 2 Then
                        ' With more than two rows, the group is handled only if exactly one row
                        ' has an empty xx_coge. That row is the shared counterpart of all the
                        ' others.
                        drc = ds.Tables("PRINOT").Select("pn_numreg=" & dtr1("pn_numreg").ToString & " AND pn_datreg=" & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtr1("pn_datreg"))) & " AND xx_coge=''")
                        If drc.Length = 1 Then
                            lConto = -1
                            bContropCompleto = True
                            ' Every row that has a code gets the single row's account. The loop
                            ' also checks whether all of these rows use the same account.
                            For Each drConto In ds.Tables("PRINOT").Select("pn_numreg=" & dtr1("pn_numreg").ToString & " AND pn_datreg=" & CLN__STD.CDataSQL(CLN__STD.NTSCDate(dtr1("pn_datreg"))) & " AND xx_coge<>''")
                                If bContropCompleto Then
                                    If lConto = -1 Then
                                        lConto = CLN__STD.NTSCInt(drConto("pn_conto"))
                                    Else
                                        If lConto <> CLN__STD.NTSCInt(drConto("pn_conto")) Then
                                            bContropCompleto = False
                                        End If
                                    End If
                                End If
                                drConto("pn_controp") = drc(0)("pn_conto")
                                drConto("xx_contropvalutata") = "S"
                            Next
                            ' Example: row A (account 100, no code), row B (200) and row C (200).
                            ' B and C get 100, and A gets 200. If C were 300, A would keep its
                            ' default counterpart.
                            If bContropCompleto Then
                                drc(0)("pn_controp") = lConto
                            End If
                            drc(0)("xx_contropvalutata") = "S"
                        Else
                            ' If there is no single uncoded row, or the registration has only one
                            ' row, every row in the group gets counterpart 0.
                            For Each drConrep In drf
                                drConrep("pn_controp") = 0
                                drConrep("xx_contropvalutata") = "S"
                            Next
                        End If
                    Else
                        For Each drConrep In drf
                            drConrep("pn_controp") = 0
                            drConrep("xx_contropvalutata") = "S"
                        Next
                    End If
                End If
            Next
            ' Validation of the imported data runs only after all counterparts are set. If it
            ' fails, the import returns False.
            If Not TestDatiImportati(strDittaCorrente, ds) Then
                Return False
            End If
            bHasChanges = False
            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Me.ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
        Finally
            bMessggioBeforeColUpdate_pn_controp = True
        End Try
    End Function
End Class
