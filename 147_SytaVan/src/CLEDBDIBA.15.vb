' Edits two sets of bill-of-materials detail rows, both scoped by strDittaCorrente, strAbtcCoddb
' and dAbtcRiga: MOVDISTC rows pair a parent variant with a child variant, and MOVDISTT rows map
' parent sizes to child sizes or child variants. AbttApri must run first, because it loads the
' MOVDISTT data, stores it in dsAbttShared and attaches the column-change handlers that AbttSalva
' and AbttRipristina later rely on. Each edit passes through a Before handler, which can reject
' the value, and then an After handler; both dispatch by reflection to optional per-column
' methods. A rejected value is undone by putting the cell's current value back into
' e.ProposedValue and raising a message event, and the error is not thrown. Caught exceptions go
' to GestError, which throws them or sends them as a remote event depending on GestErrorCallThrow.
Imports System
Imports System.Data
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLD__BASE

Partial Public Class CLEDBDIBA
    Inherits CLE__BASN

#Region "ANAGRAFICA MOVMDISTC"

    ''' <summary>
    ''' Sets mdc_rigaa on a new MOVDISTC row to one more than the highest stored value for this
    ''' company, bill and parent row. No stored rows gives 1. A maximum of 4 gives 5.
    ''' </summary>
    Public Overridable Sub AbtcOnAddNewRow(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            Dim dRiga As Decimal
            Dim dsTemp As DataSet = Nothing

			oCldDiba.GetMaxMovdistc(strDittaCorrente, strAbtcCoddb, dAbtcRiga, dsTemp)
            If dsTemp.Tables("MOVDISTC").Rows.Count > 0 Then
                dRiga = NTSCDec(dsTemp.Tables("MOVDISTC").Rows(0).Item("xx_maxriga"))
                ' A fractional maximum is first moved up to the next whole number. If NTSCInt(4.3)
                ' gives 4, dRiga becomes 5 and the new row gets 6, so numbering continues on whole
                ' values.
                If NTSCInt(dRiga) < dRiga Then
                    dRiga = NTSCInt(dRiga) + 1
                End If
            Else
                dRiga = 0
            End If

            e.Row.Item("mdc_rigaa") = dRiga + 1

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub
	
    ''' <summary>
    ''' Reports bAbtcHasChanges, so callers can detect unsaved MOVDISTC edits before closing.
    ''' </summary>
    Public ReadOnly Property AbtcRecordIsChanged() As Boolean
        Get
	        AbtcRecordIsChanged = bAbtcHasChanges
        End Get
    End Property
	
    ''' <summary>
    ''' Validates a new parent variant in three steps. The value must be non-empty, it must exist
    ''' among the variants of article strAbtcCoddb, and it must not already be used in MOVDISTC for
    ''' this bill and row. The first failure restores the old value and stops the checks.
    ''' </summary>
    Public Overridable Sub AbtcBeforeColUpdate_mdc_tccodvarp(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            Dim dsTemp As DataSet = Nothing

            ' The value is upper-cased first, so the lookups and the stored value share the same
            ' case.
            e.ProposedValue = UCase(e.ProposedValue.ToString())

            If Trim(e.ProposedValue.ToString()) = "" Then
                ' Putting the current cell value back into ProposedValue cancels the change
                ' without an exception. The message then tells the user why.
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128798554559607192, "Variante padre obbligatoria.")))
                Exit Sub
            End If

			oCldDiba.GetDescrArtval(strDittaCorrente, strAbtcCoddb, e.ProposedValue.ToString(), dsTemp)
			
			If dsTemp.Tables("ARTVAR").Rows.Count = 0 Then
				e.ProposedValue = e.Row.Item(e.Column.ColumnName)
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128798568155888997, "Variante padre inesistente.")))
				Exit Sub
			Else
				' The first matching variant's description goes into the display column
				' xx_tccodvarp, even if the duplicate check below later rejects the code.
				e.Row.Item("xx_tccodvarp") = NTSCStr(dsTemp.Tables("ARTVAR").Rows(0).Item("arv_descr"))
			End If
			
			' dsTemp is reused. Any returned row means this parent variant is already present for
			' the same bill and parent row.
			oCldDiba.GetMovdistc(strDittaCorrente, strAbtcCoddb, dAbtcRiga, e.ProposedValue.ToString(), dsTemp)
			
            If dsTemp.Tables("MOVDISTC").Rows.Count > 0 Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128798568073386357, "Variante padre già inserita.")))
                Exit Sub
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub
	
    ''' <summary>
    ''' Checks the child variant like the parent one, but against article strAbtcCodfigli and with
    ''' no duplicate check. The same child variant can therefore appear on several rows.
    ''' </summary>
    Public Overridable Sub AbtcBeforeColUpdate_mdc_tccodvarf(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            Dim dsTemp As DataSet = Nothing

            e.ProposedValue = UCase(e.ProposedValue.ToString())

            If Trim(e.ProposedValue.ToString()) = "" Then
                e.ProposedValue = e.Row.Item(e.Column.ColumnName)
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128798568519338128, "Variante figlio obbligatoria.")))
                Exit Sub
            End If

			oCldDiba.GetDescrArtval(strDittaCorrente, strAbtcCodfigli, e.ProposedValue.ToString(), dsTemp)
			
			If dsTemp.Tables("ARTVAR").Rows.Count = 0 Then
				e.ProposedValue = e.Row.Item(e.Column.ColumnName)
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128798568861224068, "Variante figlio inesistente.")))
				Exit Sub
			Else
				e.Row.Item("xx_tccodvarf") = NTSCStr(dsTemp.Tables("ARTVAR").Rows(0).Item("arv_descr"))
			End If

		Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Reads ar_flmod of the article into strFlmod. If the article lookup fails, strFlmod keeps the
    ''' caller's value. An empty result shows a message and returns False. A caught error that is
    ''' not rethrown also returns False, the function's default value.
    ''' </summary>
    Public Overridable Function AbtcGetFlmod(ByVal strCodart As String, ByRef strFlmod As String) As Boolean
        Dim dtLocale As New DataTable
        Try
            If oCldDiba.ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", "", dtLocale, "", "", "") Then _
                    strFlmod = NTSCStr(dtLocale.Rows(0).Item("ar_flmod"))
            If strFlmod = "" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128798751478975365, "La funzione zoom valori varianti non è disponibile per questo articolo padre")))
                Return False
            End If
            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Sets bTc to True when the article's ar_codtagl is non-zero. The function returns True even
    ''' when the lookup finds nothing, and in that case bTc is left as the caller passed it.
    ''' </summary>
    Public Overridable Function AbtcGetTC(ByVal strCodart As String, ByRef bTc As Boolean) As Boolean
        Dim dtLocale As New DataTable
        Try
            If oCldDiba.ValCodiceDb(strCodart, strDittaCorrente, "ARTICO", "S", "", dtLocale, "", "", "") Then _
                    bTc = CBool(IIf(NTSCInt(dtLocale.Rows(0).Item("ar_codtagl")) = 0, False, True))

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

#End Region

#Region "ANAGRAFICA MOVMDISTT"

	''' <summary>
	''' Loads the MOVDISTT rows for the current bill row into ds and makes ds the shared dataset
	''' used by every other Abtt method. A load failure returns False before any handler is
	''' attached.
	''' </summary>
	Public Overridable Function AbttApri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean

		Dim bRes As Boolean = False
		
		Try
			' The company stored here is used by all later queries, defaults and saves.
			strDittaCorrente = strDitta
			
			bRes = oCldDiba.AbttGetData(strDittaCorrente, strAbtcCoddb, strAbtcCodfigli, dAbtcRiga, ds)
			
			If Not bRes Then Return False
			
			' Database defaults are applied first. The context defaults then set the key columns
			' on top, so every new row gets this company, bill and row.
			ocldBase.SetTableDefaultValueFromDB("MOVDISTT", ds)
			
			AbttSetDefaultValue(ds)
			
			dsAbttShared = ds
			
			' From here on, every cell change in MOVDISTT goes through AbttBeforeColUpdate and
			' then AbttAfterColUpdate.
			AddHandler dsAbttShared.Tables("MOVDISTT").ColumnChanging, AddressOf AbttBeforeColUpdate
			AddHandler dsAbttShared.Tables("MOVDISTT").ColumnChanged, AddressOf AbttAfterColUpdate

			' Loading and setting defaults are not user edits, so the change flag starts cleared.
			bAbttHasChanges = False

			Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Writes the whole shared MOVDISTT table. Validation is skipped when bDelete is True, so a
    ''' delete is not blocked by incomplete rows. The change flag is cleared only if the write
    ''' succeeds.
    ''' </summary>
    Public Overridable Function AbttSalva(ByVal bDelete As Boolean) As Boolean
        Dim bRes As Boolean = False
        Try
            If Not bDelete AndAlso Not AbttTestPreSalva() Then Return False

            bRes = oCldDiba.ScriviTabellaSemplice(strDittaCorrente, "MOVDISTT", dsAbttShared.Tables("MOVDISTT"), "", "", "")

			If bRes Then bAbttHasChanges = False
			
			Return bRes
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function
	
	''' <summary>
	''' Checks only added or modified rows and stops at the first failure with a message. The parent
	''' size index must be non-zero. When nAbtcCodTaglF is non-zero, the child size index is
	''' required. Otherwise a child variant is required and must exist for strAbtcCodfigli. Finally,
	''' no other row may share the same parent size.
	''' </summary>
	Public Overridable Function AbttTestPreSalva() As Boolean
		Dim dr() As DataRow
		Dim dsTemp As DataSet = Nothing
		Dim i As Integer = 0
		
		Try
			' Unchanged and deleted rows are not selected, so they are never re-validated. With no
			' pending edits the method returns True.
			dr = dsAbttShared.Tables("MOVDISTT").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)

			If dr.Length = 0 Then Return True
			
			For i = 0 To dr.Length - 1
				
				If NTSCInt((dr(i).Item("mdt_tcindtaglp"))) = 0 Then
					ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128798603043911843, "Taglia del padre obbligatoria.")))
					Return False
				End If

				' A non-zero nAbtcCodTaglF means the child uses sizes, so the row maps parent size
				' to child size. Otherwise the row maps parent size to a child variant.
				If nAbtcCodTaglF <> 0 Then
					If NTSCInt((dr(i).Item("mdt_tcindtaglf"))) = 0 Then
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128798603043911844, "Taglia del figlio obbligatoria.")))
						Return False
					End If
				Else
					If Trim(NTSCStr(dr(i).Item("mdt_tccodvarf"))) = "" Then
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128798607483464621, "Var. Taglia figlio obbligatoria.")))
						Return False
					End If
					oCldDiba.GetDescrArtval2(strDittaCorrente, strAbtcCodfigli, NTSCStr(dr(i).Item("mdt_tccodvarf")), dsTemp)
					If dsTemp.Tables("ARTVAR").Rows.Count = 0 Then
						ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128798607946168247, "Var. Taglia figlio inesistente.")))
						Return False
					End If
				End If
				
	            ' The filter covers all current rows with the same company, bill, row and parent
	            ' size description. It also matches the row being checked, so only a count above 1
	            ' is a duplicate.
	            Dim dr2() As DataRow = dsAbttShared.Tables("MOVDISTT").Select( _
	                                                            "codditt = " & CStrSQL(dr(i).Item("codditt").ToString()) & _
	                                                            " AND mdt_coddb = " & CStrSQL(strAbtcCoddb) & _
	                                                            " AND mdt_riga = " & CDblSQL(dAbtcRiga) & _
	                                                            " AND mdt_tctagliap = " & CStrSQL(NTSCStr(dr(i).Item("mdt_tctagliap"))))
					
	            If dr2.Length > 1 Then
	                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128798611423077640, "Taglia del padre già inserita.")))
	                Return False
	            End If
				
			Next i
			
			Return True
			
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            ' Unlike the other handlers, this path returns False explicitly, so a non-rethrown
            ' error blocks the save.
            Return False
        End Try
	End Function
		
    Public Overridable Function AbttRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            ' nRow indexes the rows that match strFilter. Any failure, such as an index out of
            ' range, raises the error message and returns False.
            dsAbttShared.Tables("MOVDISTT").Select(strFilter)(nRow).RejectChanges()
            ' The flag is cleared even if other rows in the table still hold edits.
            bAbttHasChanges = False
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Function
	
    ''' <summary>
    ''' Runs before every MOVDISTT cell change. An unchanged value is recorded in strPrevCelValue
    ''' and nothing else runs. Otherwise the row is numbered if needed, the generic cell check runs,
    ''' and then any public method named AbttBeforeColUpdate_ plus the lower-cased column name is
    ''' invoked.
    ''' </summary>
    Public Overridable Sub AbttBeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strErrore As String = ""

        Try
            If ValoriUguali(e.ProposedValue.ToString(), e.Row.Item(e.Column.ColumnName).ToString()) Then
                ' The upper-case name followed by a semicolon tells AbttAfterColUpdate to skip the
                ' matching changed event for this column.
                strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

			' The first edit to any other column of a row whose mdt_rigaa is still 0 assigns the
			' row number first. Excluding mdt_rigaa stops the assignment itself from triggering
			' this step again.
			If e.Column.ColumnName <> "mdt_rigaa" Then
				If NTSCDec(e.Row.Item("mdt_rigaa")) = 0 Then AbttOnAddNewRow(sender, e)
			End If
			
            ' Throwing sends the CheckCellaShort message through the same error reporting as any
            ' other failure.
            If Not CheckCellaShort(e, strErrore) Then Throw New NTSException(strErrore)

            Dim strNameMethod As String = "AbttBeforeColUpdate_" & e.Column.ColumnName.ToLower
            ' GetMethod with a name only finds public methods and is case-sensitive, so per-column
            ' handlers must be public and have lower-case column suffixes.
            Dim objAddr As System.Reflection.MethodInfo = Me.GetType().GetMethod(strNameMethod)

            If Not objAddr Is Nothing Then
                objAddr.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Runs after every MOVDISTT cell change. A column marked by the Before handler is unmarked and
    ''' ignored. Otherwise the table is flagged as changed, the UI is told which cell changed, the
    ''' row edit is ended, and any AbttAfterColUpdate_ method for the column is invoked.
    ''' </summary>
    Public Overridable Sub AbttAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                ' Removes only the first marker. For "MDT_TCTAGLIAP;" it removes 13 + 1 = 14
                ' characters, leaving any markers for other columns in place.
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If
            
            'Setto a true il flag che mi serve per intercettare quando si esce senza salvare
            bAbttHasChanges = True
			
			' The payload is the table name and the column name joined by §, for example
			' MOVDISTT§mdt_tctagliap.
			ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            e.Row.EndEdit()
            e.Row.EndEdit()

            Dim strNameMethod As String = "AbttAfterColUpdate_" & e.Column.ColumnName.ToLower
            Dim objAddr As System.Reflection.MethodInfo = Me.GetType().GetMethod(strNameMethod)

            If Not objAddr Is Nothing Then
                objAddr.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub
	
    ''' <summary>
    ''' These defaults give new rows the key of the current company, bill and parent row. The values
    ''' are read at call time, so they must be set before AbttApri runs.
    ''' </summary>
    Public Overridable Sub AbttSetDefaultValue(ByRef ds As DataSet)
        Try
            ds.Tables("MOVDISTT").Columns("codditt").DefaultValue = strDittaCorrente
            ds.Tables("MOVDISTT").Columns("mdt_coddb").DefaultValue = strAbtcCoddb
            ds.Tables("MOVDISTT").Columns("mdt_riga").DefaultValue = dAbtcRiga
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub
	
    ''' <summary>
    ''' Numbers mdt_rigaa the same way AbtcOnAddNewRow numbers mdc_rigaa, but from the stored
    ''' MOVDISTT maximum. No rows gives 1, and a maximum of 7 gives 8.
    ''' </summary>
    Public Overridable Sub AbttOnAddNewRow(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            Dim dRiga As Decimal
            Dim dsTemp As DataSet = Nothing

			oCldDiba.GetMaxMovdistt(strDittaCorrente, strAbtcCoddb, dAbtcRiga, dsTemp)
            If dsTemp.Tables("MOVDISTT").Rows.Count > 0 Then
                dRiga = NTSCDec(dsTemp.Tables("MOVDISTT").Rows(0).Item("xx_maxriga"))
                If NTSCInt(dRiga) < dRiga Then
                    dRiga = NTSCInt(dRiga) + 1
                End If
            Else
                dRiga = 0
            End If

            e.Row.Item("mdt_rigaa") = dRiga + 1

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub
	
    ''' <summary>
    ''' Reports bAbttHasChanges. AbttAfterColUpdate sets it, and AbttApri, a successful AbttSalva or
    ''' AbttRipristina clear it.
    ''' </summary>
    Public ReadOnly Property AbttRecordIsChanged() As Boolean
        Get
	        AbttRecordIsChanged = bAbttHasChanges
        End Get
    End Property

    ''' <summary>
    ''' Finds the typed parent size description in dttTcp's tb_destagl and copies the first match's
    ''' tb_indtagl into mdt_tcindtaglp. AbttTestPreSalva requires that index to be non-zero. An
    ''' unknown description restores the old value.
    ''' </summary>
    Public Overridable Sub AbttBeforeColUpdate_mdt_tctagliap(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            Dim dr() As DataRow
            
            dr = dttTcp.Select("tb_destagl = " & CStrSQL(e.ProposedValue))
            
            If dr.Length > 0 Then
				e.Row.Item("mdt_tcindtaglp") = dr(0).Item("tb_indtagl")
			Else
				e.ProposedValue = e.Row.Item(e.Column.ColumnName)
				ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128786614184604793, "Taglia del padre inesistente.")))
				Exit Sub
            End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub
    ''' <summary>
    ''' Does the same as the parent size check but uses dttTcf and mdt_tcindtaglf. AbttTestPreSalva
    ''' requires this index only when nAbtcCodTaglF is non-zero.
    ''' </summary>
    Public Overridable Sub AbttBeforeColUpdate_mdt_tctagliaf(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            Dim dr() As DataRow

      	    dr = dttTcf.Select("tb_destagl = " & CStrSQL(e.ProposedValue))

      	    If dr.Length > 0 Then
      	        e.Row.Item("mdt_tcindtaglf") = dr(0).Item("tb_indtagl")
      	    Else
      	        e.ProposedValue = e.Row.Item(e.Column.ColumnName)
      	        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128786614184604794, "Taglia del figlio inesistente.")))
                Exit Sub
      	    End If

        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub
	
#End Region

End Class
