' Loads, edits and saves two DataTables of this partial class: the filter rows in DWFILT and the
' calculated-field rows in DWCAMCAL. It also reads single dashboard values. The before and after
' column-change handlers of each table share strPrevCelValue. A before handler records each column
' whose proposed value equals its current one, and the matching after handler consumes that marker
' and returns. Otherwise the after handler sets the change flag, raises a "GRIAGG" remote event
' and calls, by reflection, a per-column method named after the column. CaricaCalc must run before
' the other Calc methods, because it sets dsDwcamcalShared and attaches the DWCAMCAL handlers.
' Most methods send errors through CLN__STD.GestError and then either rethrow them or report them
' by remote event, as GestErrorCallThrow decides.
Option Strict Off
Option Explicit On
Imports System.Data
Imports System.Data.OleDb
Partial Public Class CLEDWQVDA
	Inherits CLE__BASE
	
    ' ----------------------------------------------------
    ' FILTRI
    ' ----------------------------------------------------
    ' XX
    ' ----------------------------------------------------
    Public Overridable Sub FiltriBeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strMsg As String = ""
		Dim mi As System.Reflection.MethodInfo
		Dim strColName As String
		
	Try
			
            ' When the proposed and current text are judged equal, the column name is uppercased,
            ' followed by ";" and appended to strPrevCelValue. FiltriAfterColUpdate then skips
            ' this edit. For example, retyping "10" over "10" in fi_val1 appends "FI_VAL1;".
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            ' A failed cell check is thrown with its message and handled by the Catch below. The
            ' per-column hook then never runs. If GestErrorCallThrow is false, the error is only
            ' reported and the handler returns normally.
            If Not CLN__STD.CheckCellaShort(e, strMsg) Then Throw New NTSException(strMsg)

            ' The hook name uses the lowercased column name, so a change to fi_val1 looks for a
            ' public method named "FiltriBeforeColUpdate_fi_val1" on the runtime type, which can
            ' be a derived class. The hook gets the same e, so it can read or replace
            ' e.ProposedValue. When no such method exists, nothing more is done.
            strColName = "FiltriBeforeColUpdate_" & e.Column.ColumnName.ToLower
            mi = Me.GetType.GetMethod(strColName)
            If Not mi Is Nothing Then
                mi.Invoke(Me, New Object() {sender, e})
            End If
				
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
		End Try
	End Sub

    ' ----------------------------------------------------
    ' FILTRI
    ' ----------------------------------------------------
    ' XX
    ' ----------------------------------------------------
    Public Overridable Sub FiltriAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim mi As System.Reflection.MethodInfo
        Dim strColName As String
        
        Try
            'Se stiamo aggiornando i campi che sono appena stati aggiornati dalla chiamata all'evento 
            'sul server esce subito
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            ' The filter data is marked as edited by the user only after the unchanged-value case
            ' has been ruled out.
            Me.bFiltriHasChanges = True

            ' The event payload is table and column joined by "§", for example "DWFILT§fi_val1".
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            ' The row's pending edit is ended before the per-column after hook runs.
            e.Row.EndEdit()
            e.Row.EndEdit()

            strColName = "FiltriAfterColUpdate_" & e.Column.ColumnName.ToLower
            mi = Me.GetType.GetMethod(strColName)
            If Not mi Is Nothing Then
                mi.Invoke(Me, New Object() {sender, e})
            End If

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ' ----------------------------------------------------
    ' FILTRI
    ' ----------------------------------------------------
    ' fi_val1
    ' ----------------------------------------------------
    Public Overridable Sub FiltriBeforeColUpdate_fi_val1(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
	
        Try
            ' The dimension code of the edited row is stored in the shared field before FiltriAppo
            ' is called with the new value.
            lInfiCoddimd = CLN__STD.NTSCInt(e.Row.Item("fi_coddimd"))
            e.Row.Item("fi_descrval1") = FiltriAppo(CLN__STD.NTSCStr(e.ProposedValue), "")
            ' e.ProposedValue is used because during ColumnChanging the row still holds the old
            ' fi_val1. Example: new fi_val1 "A" with fi_val2 "Z" gives " da A a Z", with a leading
            ' space. With a blank fi_val2 it gives just "A".
            If Trim(CLN__STD.NTSCStr(e.Row.Item("fi_val2"))) <> "" Then
                e.Row.Item("xx_valore") = " da " & CLN__STD.NTSCStr(e.ProposedValue) & " a " & CLN__STD.NTSCStr(e.Row.Item("fi_val2"))
            Else
                e.Row.Item("xx_valore") = CLN__STD.NTSCStr(e.ProposedValue)
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub
	
    ' ----------------------------------------------------
    ' FILTRI
    ' ----------------------------------------------------
    ' fi_val2
    ' ----------------------------------------------------
    Public Overridable Sub FiltriBeforeColUpdate_fi_val2(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
	
        Try
            ' This mirrors the fi_val1 rule from the other side: it pairs the stored fi_val1 with
            ' the proposed fi_val2. A blank or whitespace-only fi_val2 leaves only fi_val1 in
            ' xx_valore.
            If Trim(CLN__STD.NTSCStr(e.ProposedValue)) <> "" Then
                e.Row.Item("xx_valore") = " da " & CLN__STD.NTSCStr(e.Row.Item("fi_val1")) & " a " & CLN__STD.NTSCStr(e.ProposedValue)
            Else
                e.Row.Item("xx_valore") = CLN__STD.NTSCStr(e.Row.Item("fi_val1"))
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub


    ' ----------------------------------------------------
    ' FILTRI
    ' ----------------------------------------------------
    ' Riempie le colonne non bound ad apertura SELECT_BEFORE_PRINT e sul creanew
    ' Attenzione ds può contenere meno tabelle del DS reale, occorre quindi controllare che le tabelle effettivamente
    ' contenute nel ds siano sicuramente le tre tabelle che ci interessano di default DWFILTAR, DWCAMCAL e DWSTICAR
    ' ----------------------------------------------------
    Public Overridable Sub FiltriRiempiColonneUnbound(ByRef ds As DataSet)
        Dim i As Integer = 0
        Dim dTb As DataSet = Nothing
		
	Try
			
            ' ds must contain a table named DWFILT. Every row gets the display fields xx_valore,
            ' built with the same " da … a …" rule as the column handlers, and xx_alias.
            With ds.Tables("DWFILT")
                For i = 0 To .Rows.Count - 1
                    With .Rows(i)
                        If (CLN__STD.NTSCStr(.Item("fi_val2"))).Trim <> "" Then
                            .Item("xx_valore") = " da " & CLN__STD.NTSCStr(.Item("fi_val1")) & " a " & CLN__STD.NTSCStr(.Item("fi_val2"))
                        Else
                            .Item("xx_valore") = CLN__STD.NTSCStr(.Item("fi_val1"))
                        End If
                        ' Codes recognised as external customer or item dimensions take their
                        ' caption from tb_desdimd of the TABDIME lookup. If that lookup fails,
                        ' xx_alias keeps whatever it held. The dTb dataset is reused for every
                        ' row.
                        If IsTabdimeAnaext(CLN__STD.NTSCStr(.Item("fi_coddimd"))) Then
                            If RicercaTabdime(CLN__STD.NTSCInt(.Item("fi_coddimd")), dTb) Then
                                .Item("xx_alias") = CLN__STD.NTSCStr(dTb.Tables("TABDIME").Rows(0).Item("tb_desdimd"))
                            End If
                        ElseIf IsTabdimeArtext(CLN__STD.NTSCStr(.Item("fi_coddimd"))) Then
                            If RicercaTabdime(CLN__STD.NTSCInt(.Item("fi_coddimd")), dTb) Then
                                .Item("xx_alias") = CLN__STD.NTSCStr(dTb.Tables("TABDIME").Rows(0).Item("tb_desdimd"))
                            End If
                        Else
                            ' Other rows start from fi_alias. It is overwritten by the TABDIME
                            ' description only when bUsaDescrizioneCampiInCaption is set and the
                            ' lookup succeeds.
                            .Item("xx_alias") = CLN__STD.NTSCStr(.Item("fi_alias"))
                            If bUsaDescrizioneCampiInCaption Then
                                If RicercaTabdime(CLN__STD.NTSCInt(.Item("fi_coddimd")), dTb) Then
                                    .Item("xx_alias") = CLN__STD.NTSCStr(dTb.Tables("TABDIME").Rows(0).Item("tb_desdimd"))
                                End If
                            End If
                        End If
                    End With
                Next
            End With
				
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
		End Try
	End Sub
	
    Public Overridable Function CaricaCalc(ByRef ds As DataSet) As Boolean
	
	Try
			
            ' When stored history is loaded, its cc_dataora column is dropped and the table
            ' renamed DWCAMCAL, so the rest of the code sees the same table name and schema as
            ' live data. AcceptChanges then marks every row Unchanged, so loaded rows are not
            ' taken for user edits.
            If bStoricoCaricato Then
                CType(oCleComm, CLELBMENU).CaricaDwcamsto(strDittaCorrente, lCoddwim, strDataoraStoricoCarica, ds)
                ds.Tables("DWCAMSTO").Columns.Remove("cc_dataora")
                ds.Tables("DWCAMSTO").TableName = "DWCAMCAL"
                ds.AcceptChanges()
            Else
                CType(oCleComm, CLELBMENU).CaricaCalc(strDittaCorrente, lCoddwim, ds)
            End If
				
            ' The unbound columns are filled first. Then column defaults come from the database,
            ' and finally codditt is set to the current company, which overrides any database
            ' default for that column.
            CalcRiempiColonneUnbound(ds)
				
            oCldQvda.SetTableDefaultValueFromDB("DWCAMCAL", ds)
            CalcSetDefaultValue(ds)

            ' Later Calc methods work on this shared reference, not on a parameter. Edits made
            ' through the grid therefore land in the same dataset the caller passed in.
            dsDwcamcalShared = ds

            ' Column edits on DWCAMCAL go through the Calc handlers only after these lines. The
            ' flag reset below keeps the loading steps from counting as changes.
            AddHandler dsDwcamcalShared.Tables("DWCAMCAL").ColumnChanging, AddressOf CalcBeforeColUpdate
            AddHandler dsDwcamcalShared.Tables("DWCAMCAL").ColumnChanged, AddressOf CalcAfterColUpdate

            bCalcHasChanges = False

            Return True
				
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
		End Try
	End Function

    Public Overridable Function CalcRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
		
        Try
            ' nRow indexes the rows that match strFilter, not the whole table, and only that row's
            ' edits are rolled back. Any failure, such as an index out of range or a bad filter,
            ' is swallowed and the function returns False. The change flag is cleared even if
            ' other rows are still modified.
            dsDwcamcalShared.Tables("DWCAMCAL").Select(strFilter)(nRow).RejectChanges()
            bCalcHasChanges = False
            Return True
        Catch ex As Exception
        End Try
    End Function

    Public Overridable Function CalcTestPreSalva() As Boolean
        ' Only rows the user added or modified since the last AcceptChanges are selected.
        ' Unchanged and deleted rows are left out.
        Dim dtrCalc() As DataRow = dsDwcamcalShared.Tables("DWCAMCAL").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
        Dim i As Integer = 0
		
        Try


            For i = 0 To dtrCalc.Length - 1
                'controlli da fare prima del salvataggio definitivo
            Next

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

    ' Salva di dsDwcamcalShared nel dataset DS
    Public Overridable Function CalcSalva(ByVal bDelete As Boolean) As Boolean
	
		Try
			
            ' Deletion skips the pre-save checks.
            If Not bDelete Then
                If Not CalcTestPreSalva() Then
                    Return False
                End If
            End If
				
            ' The flag is left True after saving, so CalcRecordIsChanged reports the calculated
            ' fields as changed for the caller. AcceptChanges commits the shared rows, so the next
            ' CalcTestPreSalva starts with no pending rows. On a non-rethrown error the function
            ' returns False.
            bCalcHasChanges = True
            dsDwcamcalShared.AcceptChanges()
			
            Return True
			
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
				Exit Function
			End If
		End Try
	End Function
	
	
	Public Overridable Sub CalcSetDefaultValue(ByRef ds As DataSet)
		
		Try
			
            With ds.Tables("DWCAMCAL")
                ' New DWCAMCAL rows automatically get the current company code.
                .Columns("codditt").DefaultValue = strDittaCorrente
            End With

		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Sub

    Public ReadOnly Property CalcRecordIsChanged() As Boolean
        Get
            ' This is True after an accepted user edit or CalcSalva. It is False right after
            ' CaricaCalc or CalcRipristina.
            Return bCalcHasChanges
        End Get
    End Property
	
    Public Overridable Sub CalcBeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strMsg As String = ""
		Dim mi As System.Reflection.MethodInfo
		Dim strColName As String
		
		Try
			
            ' The unchanged-value marker works as in FiltriBeforeColUpdate and is read by
            ' CalcAfterColUpdate. The checks and reflection dispatch below follow the same
            ' pattern, using the "CalcBeforeColUpdate_" prefix.
            If CLN__STD.ValoriUguali(e.ProposedValue.ToString, e.Row.Item(e.Column.ColumnName).ToString) Then
                strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            If Not CLN__STD.CheckCellaShort(e, strMsg) Then Throw New NTSException(strMsg)

            strColName = "CalcBeforeColUpdate_" & e.Column.ColumnName.ToLower
            mi = Me.GetType.GetMethod(strColName)
            If Not mi Is Nothing Then
                mi.Invoke(Me, New Object() {sender, e})
            End If
				
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
		End Try
	End Sub

    ' ----------------------------------------------------
    ' CALC
    ' ----------------------------------------------------
    ' cc_ndec
    ' ----------------------------------------------------
    Public Overridable Sub CalcBeforeColUpdate_cc_ndec(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
	
        Try
            ' Only values 0 to 6 are accepted. Out-of-range input, such as 7 over a stored 2,
            ' shows the message and resets e.ProposedValue to the current 2, so the cell keeps its
            ' old value.
            If CLN__STD.NTSCInt(e.ProposedValue) < 0 Or CLN__STD.NTSCInt(e.ProposedValue) > 6 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129750023188324590, "Il numero di decimali impostabile è fra 0 e 6.")))
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Sub

    Public Overridable Sub CalcAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim mi As System.Reflection.MethodInfo
        Dim strColName As String
		
        Try

            'Se stiamo aggiornando i campi che sono appena stati aggiornati dalla chiamata all'evento 
            'sul server esce subito
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper() & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            Else
                Me.bCalcHasChanges = True

                ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

                e.Row.EndEdit()
                e.Row.EndEdit()

                strColName = "CalcAfterColUpdate_" & e.Column.ColumnName.ToLower
                mi = Me.GetType.GetMethod(strColName)
                If Not mi Is Nothing Then
                    mi.Invoke(Me, New Object() {sender, e})
                End If
            End If
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Sub

    ' ----------------------------------------------------
    ' CALC
    ' ----------------------------------------------------
    ' Riempie le colonne non bound ad apertura SELECT_BEFORE_PRINT e sul creanew
    ' Attenzione ds può contenere meno tabelle del DS reale, occorre quindi controllare che le tabelle effettivamente
    ' contenute nel ds siano sicuramente le tre tabelle che ci interessano di defult DWCAMCAL, DWSTICAR
    ' ----------------------------------------------------
    Public Overridable Sub CalcRiempiColonneUnbound(ByRef ds As DataSet)
        Dim i As Integer

		Try
			
            ' ds must contain DWCAMCAL.
            With ds.Tables("DWCAMCAL")
                For i = 0 To .Rows.Count - 1
                    With .Rows(i)
                        ' xx_tipocalcolo mirrors the trimmed cc_perc only for N, S, T, V, R and C,
                        ' so " S" gives "S". Any other value leaves xx_tipocalcolo unchanged.
                        Select Case Trim(CLN__STD.NTSCStr(.Item("cc_perc")))
                            Case "N"
                                .Item("xx_tipocalcolo") = "N"
                            Case "S"
                                .Item("xx_tipocalcolo") = "S"
                            Case "T"
                                .Item("xx_tipocalcolo") = "T"
                            Case "V"
                                .Item("xx_tipocalcolo") = "V"
                            Case "R"
                                .Item("xx_tipocalcolo") = "R"
                            Case "C"
                                .Item("xx_tipocalcolo") = "C"
                        End Select
                    End With
                Next
            End With
				
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
		End Try
	End Sub

    Public Overridable Function CheckDWE() As Boolean
	
		Try
			
            ' When the module flag is off, the user is warned and False is returned so callers can
            ' stop. On a non-rethrown error the function also returns False.
            If Not bModSupDWE Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129237655842901511, "Attenzione funzionalità attivata soltato con l'uso del modulo DWE Datawarehouse Extended")))
                Return False
            End If

            Return True
				
		Catch ex As Exception
			If CLN__STD.GestErrorCallThrow() Then
				Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
			Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
			End If
		End Try
	End Function
	
    Public Overridable Function DatiCruscotti(ByRef dtrCrus As DataRow, ByVal strControllo As String) As Boolean
        Dim dtr() As DataRow

        Try
            ' The lookup matches the current company, the current lCoddwim and the control name,
            ' with both strings quoted by CStrSQL.
            dtr = dsDwcrusShared.Tables("DWCRUS").Select("codditt = " & CLN__STD.CStrSQL(strDittaCorrente) & _
                                                                                   " AND dd_coddwim = " & lCoddwim & _
                                                                                   " AND dd_control = " & CLN__STD.CStrSQL(strControllo))

            ' Only the first match is used. When nothing matches, dtrCrus is Nothing but the
            ' result is still True, so callers must test dtrCrus as well as the return value.
            ' After a reported error, dtrCrus is Nothing and the result is False.
            If dtr.Length > 0 Then
                dtrCrus = dtr(0)
            Else
                dtrCrus = Nothing
            End If

            Return True
        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                dtrCrus = Nothing
            End If
        End Try
    End Function

    Public Overridable Function CaricaValoreCruscotto(ByRef dtrCrus As DataRow, ByRef dValore As Decimal) As Boolean
        Dim ds As DataSet = Nothing
        Dim dtt As DataTable = Nothing

        Try

            ' dValore is reset first, so it reads 0 on every path that returns False.
            dValore = 0

            ' A parameter table is built, filled from the dashboard row, and passed to
            ' LeggiStatistica, which fills ds. A False from LeggiStatistica is passed straight
            ' back to the caller.
            CreadttParCrus(dtt)

            PopoladttParCrus(dtt, dtrCrus)

            If Not CType(oCleComm, CLELBMENU).LeggiStatistica(dtt, ds) Then Return False

            ' A value is taken only when DWAREHE exists, has exactly one row and has a column
            ' named by dd_alias. For example, dd_alias "TOT" reads Rows(0)("TOT"). Zero or several
            ' rows return False with dValore still 0.
            If Not ds.Tables("DWAREHE") Is Nothing _
            AndAlso ds.Tables("DWAREHE").Rows.Count = 1 _
            AndAlso ds.Tables("DWAREHE").Columns.Contains(CLN__STD.NTSCStr(dtrCrus.Item("dd_alias"))) Then

                dValore = CLN__STD.NTSCDec(ds.Tables("DWAREHE").Rows(0).Item(CLN__STD.NTSCStr(dtrCrus.Item("dd_alias"))))
                Return True

            Else
                Return False
            End If

        Catch ex As Exception
            If CLN__STD.GestErrorCallThrow() Then
                Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

End Class
