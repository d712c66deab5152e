' Keeps per-grid working copies of the TABDIME dimension table for two grids, one with cli_ column
' names and one with pro_ column names, each with its own selection, combo value, order and hide
' columns. CaricaGriPro fills the pro_ copy from dsTabDimeShared, renames its generic columns and
' attaches ColumnChanging and ColumnChanged handlers; the RinominaColonne functions undo the
' renaming when called with bSalva True. Each handler pair skips edits that leave the value
' unchanged, validates the cell, raises a GRIAGG event, sets a per-grid change flag and calls by
' reflection a public method named after the column. Both grids share the strPrevCelValue marker
' string and the lOrder counter.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports System.XML

Partial Public Class CLEDWQVDA
	Inherits CLE__BASE
	
	
  ''' <summary>
  ''' Renames columns of the TABDIME table between the shared naming (xx_selez, tb_ prefix) and the
  ''' cli_ naming. With bSalva False it moves to cli_ names, and with True it restores the shared
  ''' names, so the two calls must be paired. When the error is reported as an event rather than
  ''' thrown, the function ends without Return and yields False.
  ''' </summary>
  Public Overridable Function RinominaColonneCliFor(ByRef dsCliFor As DataSet,ByVal bSalva As Boolean) As Boolean
    Try
      Dim dtTemp As DataTable
      dtTemp = dsCliFor.Tables("TABDIME")
      If Not bSalva Then
      
        dtTemp.Columns("xx_selez").ColumnName = "xx_cliselez"
        dtTemp.Columns("xx_valcombo").ColumnName = "xx_clivalcombo"
        dtTemp.Columns("xx_order").ColumnName = "xx_cliorder"
        dtTemp.Columns("xx_nascondi").ColumnName = "xx_clinascondi"
			  ' AcceptChanges commits any pending row edits, so the renamed table starts with no
			  ' rows in Added or Modified state.
			  dtTemp.AcceptChanges()
			  
			  ' If the prefix change fails, the function returns False with the xx_ columns
			  ' already renamed.
			  If Not CambiaPrefissoCampiDatatable(dsCliFor.Tables("TABDIME"), "TABDIME", "TABDIME", "tb_", "cli_") Then
          Return False
        End If
        dtTemp.AcceptChanges()

      Else
      
        dtTemp.Columns("xx_cliselez").ColumnName = "xx_selez"
        dtTemp.Columns("xx_clivalcombo").ColumnName = "xx_valcombo"
        dtTemp.Columns("xx_cliorder").ColumnName = "xx_order"
				dtTemp.Columns("xx_clinascondi").ColumnName = "xx_nascondi"
				dtTemp.AcceptChanges()
			  If Not CambiaPrefissoCampiDatatable(dsCliFor.Tables("TABDIME"), "TABDIME", "TABDIME", "cli_", "tb_") Then
          Return False
        End If
        dtTemp.AcceptChanges()

      End If
      dtTemp = Nothing
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
      End If
    End Try
  End Function
  
  ''' <summary>
  ''' Reflects bCliForHasChanges, which CliForAfterColUpdate sets on any real edit of the cli_
  ''' table.
  ''' </summary>
  Public ReadOnly Property CliForRecordIsChanged() As Boolean
    Get
      Return bCliForHasChanges
    End Get
  End Property
  
  ''' <summary>
  ''' ColumnChanging handler attached to the cli_ table.
  ''' </summary>
  Public Overridable Sub CliForBeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim strMsgErr As String = ""
    Try
      ' An edit that keeps the same text is recorded as the upper-case column name plus a
      ' semicolon, for example "XX_CLISELEZ;", so the matching ColumnChanged call can recognise it
      ' and skip it.
      If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
        strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
        Exit Sub
      End If
      ' A failed CheckCellaShort throws, and the Catch below turns the message into an
      ' NTSException or a remote event, so the per-column method is not run.
      If Not CheckCellaShort(e, strMsgErr) Then
        Throw New NTSException(strMsgErr)
      Else
        ' For column xx_cliselez the name looked up is CliForBeforeColUpdate_xx_cliselez.
        ' GetMethod with only a name finds public methods, so a subclass can add a check for a
        ' column by declaring a public Sub with that name; columns without one get no extra check.
        ' The method receives the same e, so it can cancel the edit by setting e.ProposedValue
        ' back to the current value.
        Dim strMethod As String = "CliForBeforeColUpdate_" + e.Column.ColumnName.ToLower
        Dim theMethod As System.Reflection.MethodInfo = Me.GetType.GetMethod(strMethod)
        If Not (theMethod Is Nothing) Then
          theMethod.Invoke(Me, New Object() {sender, e})
        End If
      End If
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
      End If
    End Try
  End Sub
  
  ''' <summary>
  ''' ColumnChanged handler attached to the cli_ table.
  ''' </summary>
  Public Overridable Sub CliForAfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Try
      If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
        ' Removes only the first marker for this column; its length is the name plus one for the
        ' semicolon. The rest of the handler is then skipped.
        strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
        Exit Sub
      End If
      ' Only edits that changed the value reach this point, so the change flag and the GRIAGG
      ' event (table name and column joined by §) fire for real changes only.
      bCliForHasChanges = True
      ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
      e.Row.EndEdit()
      e.Row.EndEdit()
      ' Same reflective dispatch as the before handler, using the CliForAfterColUpdate_ prefix.
      Dim strMethod As String = "CliForAfterColUpdate_" + e.Column.ColumnName.ToLower
      Dim theMethod As System.Reflection.MethodInfo = Me.GetType.GetMethod(strMethod)
      If Not (theMethod Is Nothing) Then
        theMethod.Invoke(Me, New Object() {sender, e})
      End If
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
      End If
    End Try
  End Sub
  
  ''' <summary>
  ''' Applies the before-change rules for the cli_ selection column. A row flagged as hidden cannot
  ''' be selected. A dimension cannot be deselected while ControlloPresenzaCodiciTabdime reports
  ''' codes and ControlloPresenzaCodiciDwfilt finds filters for its cli_coddimd. A rejected edit is
  ''' undone by copying the current value into e.ProposedValue, and a message is raised as an event.
  ''' </summary>
  Public Overridable Sub CliForBeforeColUpdate_xx_cliselez(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
	  
	  Dim dsTabdime As DataSet = Nothing
	  Dim strAlias As String 
    Try
      If (NTSCStr(e.ProposedValue) = "S" And NTSCStr(e.Row("xx_clinascondi")) = "S") Then
        e.ProposedValue = e.Row(e.Column.ColumnName)
	      ThrowRemoteEvent(New NTSEventArgs("",oApp.Tr(Me, 129204625038568715, "Impossibile selezionare una riga etichettata come nascondi")))
	      Exit Sub
      ElseIf (NTSCStr(e.ProposedValue) = "N" And ControlloPresenzaCodiciTabdime()) Then
        If ControlloPresenzaCodiciDwfilt(NTSCInt(e.Row("cli_coddimd"))) Then
          e.ProposedValue = e.Row(e.Column.ColumnName)
	        ThrowRemoteEvent(New NTSEventArgs("",oApp.Tr(Me, 129290180923349677, "Prima di deselezionare la dimensione presente nei codici speciali rimuovere i filtri su tale dimensione")))
	        Exit Sub
        End If
      End If
      
      ' Any value ending in N clears the row's order and combo value. If RicercaTabdime finds the
      ' dimension, it also deletes all layout properties stored under its tb_alias. Any other
      ' value takes the next number from lOrder: with lOrder at 3, the row gets order 4. Because
      ' lOrder is shared with the pro_ grid, numbers keep increasing across both grids.
      If Right(e.ProposedValue.ToString,1) = "N" Then
        ' These assignments raise the table's own ColumnChanging and ColumnChanged events, so they
        ' pass through the handlers above and set the change flag when the value differs.
        e.Row("xx_cliorder") = 0
        e.Row("xx_clivalcombo") = " "
        If RicercaTabdime(NTSCInt(e.Row("cli_coddimd")),dsTabdime) Then
          strAlias = NTSCStr(dsTabdime.Tables("TABDIME").Rows(0)("tb_alias"))
          Call LayouteProprietaDeleteAll(strAlias, True)
        End If
      Else
        lOrder = lOrder + 1
        e.Row("xx_cliorder") = lOrder
      End If
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
      End If
    End Try
  End Sub
  
  ''' <summary>
  ''' Applies the mirror rule: a selected row cannot be marked hidden, so the edit is reverted and a
  ''' message raised.
  ''' </summary>
  Public Overridable Sub CliForBeforeColUpdate_xx_clinascondi(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Try
      If (NTSCStr(e.ProposedValue) = "S" And NTSCStr(e.Row("xx_cliselez")) = "S") Then
        e.ProposedValue = e.Row(e.Column.ColumnName)
        ThrowRemoteEvent(New NTSEventArgs("",oApp.Tr(Me,129204625337455127,"Impossibile nascondere una riga selezionata")))
        Exit Sub
      End If
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
      End If
    End Try
  End Sub
  
  ''' <summary>
  ''' Applies only when the combo value really changes on a selected row. If the dimension's alias
  ''' has any "Filter" layout properties under "DimFact", a MSG_YESNO event asks whether to
  ''' continue.
  ''' </summary>
  Public Overridable Sub CliForBeforeColUpdate_xx_clivalcombo(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim theEventArg As NTSEventArgs = Nothing
	  Dim dsTabdime As DataSet = Nothing
	  Dim strAlias As String
	  Dim nCount As Integer
    Try
      If (NTSCStr(e.ProposedValue) <> NTSCStr(e.Row(e.Column.ColumnName)) And NTSCStr(e.Row("xx_cliselez")) = "S") Then
        If RicercaTabdime(NTSCInt(e.Row("cli_coddimd")),dsTabdime) Then
          strAlias = NTSCStr(dsTabdime.Tables("TABDIME").Rows(0)("tb_alias"))
          If GetLayouteProprietaCount("DimFact",strAlias,"Filter",nCount) Then
            If nCount > 0 Then
              theEventArg = New NTSEventArgs("MSG_YESNO",oApp.Tr(Me, 129915063904216807, "Attenzione verranno perse le impostazioni pivot filtri per la dimensione |" & strAlias & "| continuare?"))
              ThrowRemoteEvent(theEventArg)
              ' RetValue is read right after ThrowRemoteEvent, so the listener must fill it before
              ' returning. Any answer other than YES keeps the old value, while YES deletes the
              ' alias's layout properties with the False flag.
              If theEventArg.RetValue <> "YES" Then
                e.ProposedValue = e.Row(e.Column.ColumnName)
                Exit Sub
              Else
                Call LayouteProprietaDeleteAll(strAlias,False)
              End If
            End If
          End If
        End If
      End If
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
      End If
    End Try
  End Sub
  
  
  ''' <summary>
  ''' Builds the data for the pro_ grid. Clone copies only the schema of dsTabDimeShared, and rows
  ''' with tb_gruppo 2 and xx_visdet 'S' are imported in tb_coddimd order. The filter uses the
  ''' shared column names, so it must run before RinominaColonnePro renames them. The result is
  ''' stored in dsProShared, the handlers are attached to its table, and bProHasChanges starts at
  ''' False.
  ''' </summary>
  Public Overridable Function CaricaGriPro(ByRef dsPro As DataSet) As Boolean
    Dim i As Integer = 0
    Try
      dsPro = dsTabDimeShared.Clone()
      
      Dim dr() As DataRow = dsTabDimeShared.Tables("TABDIME").Select("tb_gruppo = 2 AND xx_visdet = 'S'","tb_coddimd")
      
      For i = 0 To dr.Length - 1
        ' ImportRow copies each row's values together with its row state.
        dsPro.Tables("TABDIME").ImportRow(dr(i))
      Next i
      
			Call RinominaColonnePro(dsPro,False)
      dsProShared = dsPro
      
      AddHandler dsProShared.Tables("TABDIME").ColumnChanging, AddressOf ProBeforeColUpdate
      AddHandler dsProShared.Tables("TABDIME").ColumnChanged, AddressOf ProAfterColUpdate
      
      bProHasChanges = False
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
      End If
    End Try
  End Function
  
  ''' <summary>
  ''' Undoes the pending changes of one row, where nRow is its position among the rows matching
  ''' strFilter. Any error, such as an index past the filtered rows, is swallowed and the function
  ''' yields False.
  ''' </summary>
  Public Overridable Function ProRipristina(ByVal nRow As Integer,ByVal strFilter As String) As Boolean
    Try
      dsProShared.Tables("TABDIME").Select(strFilter)(nRow).RejectChanges()
      bProHasChanges = False
      Return True
    Catch ex As Exception
      
    End Try
  End Function
  
  ''' <summary>
  ''' Collects the added and modified rows of the pro_ table and returns True when nothing throws.
  ''' The Select runs outside the Try, so an error there goes to the caller.
  ''' </summary>
  Public Overridable Function ProTestPreSalva() As Boolean
    Dim i As Integer = 0
    
    Dim dr() As DataRow
    dr = dsProShared.Tables("TABDIME").Select(Nothing,Nothing,DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)    
    Try
      
      For i = 0 To dr.Length - 1
      Next i
      
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
      End If
      Return False
    End Try
  End Function
  
  ''' <summary>
  ''' With bDelete True the pre-save check is skipped; otherwise a False from ProTestPreSalva is
  ''' passed back. Nothing is written to storage here.
  ''' </summary>
  Public Overridable Function ProSalva(ByVal bDelete As Boolean) As Boolean
    Try
      If Not bDelete Then
        If Not ProTestPreSalva() Then
          Return False
        End If
      End If
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
      End If
    End Try
    
    
  End Function
  
  ''' <summary>
  ''' Mirrors RinominaColonneCliFor for the pro_ table, swapping the tb_ and pro_ prefixes and the
  ''' xx_pro columns.
  ''' </summary>
  Public Overridable Function RinominaColonnePro(ByRef dsPro As DataSet,ByVal bSalva As Boolean) As Boolean
    Try
      Dim dtTemp As DataTable
      dtTemp = dsPro.Tables("TABDIME")
      If Not bSalva Then
      
        dtTemp.Columns("xx_selez").ColumnName = "xx_proselez"
        dtTemp.Columns("xx_valcombo").ColumnName = "xx_provalcombo"
        dtTemp.Columns("xx_order").ColumnName = "xx_proorder"
        dtTemp.Columns("xx_nascondi").ColumnName = "xx_pronascondi"
			  dtTemp.AcceptChanges()
			  
			  If Not CambiaPrefissoCampiDatatable(dsPro.Tables("TABDIME"), "TABDIME", "TABDIME", "tb_", "pro_") Then
          Return False
        End If
        dtTemp.AcceptChanges()
      Else
      
        dtTemp.Columns("xx_proselez").ColumnName = "xx_selez"
        dtTemp.Columns("xx_provalcombo").ColumnName = "xx_valcombo"
        dtTemp.Columns("xx_proorder").ColumnName = "xx_order"
				dtTemp.Columns("xx_pronascondi").ColumnName = "xx_nascondi"
				dtTemp.AcceptChanges()
			  If Not CambiaPrefissoCampiDatatable(dsPro.Tables("TABDIME"), "TABDIME", "TABDIME", "pro_", "tb_") Then
          Return False
        End If
        dtTemp.AcceptChanges()

      End If
      dtTemp = Nothing
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
      End If
    End Try
  End Function
  
  ''' <summary>
  ''' Reflects bProHasChanges, which ProAfterColUpdate sets and which CaricaGriPro and ProRipristina
  ''' clear.
  ''' </summary>
  Public ReadOnly Property ProRecordIsChanged() As Boolean
    Get
      Return bProHasChanges
    End Get
  End Property
  
  ''' <summary>
  ''' ColumnChanging handler for the pro_ table. It works like CliForBeforeColUpdate but dispatches
  ''' to ProBeforeColUpdate_ methods, and it writes to the same strPrevCelValue marker string.
  ''' </summary>
  Public Overridable Sub ProBeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim strMsgErr As String = ""
    Try
      If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
        strPrevCelValue &= e.Column.ColumnName.ToUpper & ";"
        Exit Sub
      End If
      If Not CheckCellaShort(e, strMsgErr) Then
        Throw New NTSException(strMsgErr)
      Else
        Dim strMethod As String = "ProBeforeColUpdate_" + e.Column.ColumnName.ToLower
        Dim theMethod As System.Reflection.MethodInfo = Me.GetType.GetMethod(strMethod)
        If Not (theMethod Is Nothing) Then
          theMethod.Invoke(Me, New Object() {sender, e})
        End If
      End If
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
      End If
    End Try
  End Sub
  
  ''' <summary>
  ''' ColumnChanged counterpart for the pro_ table; it sets bProHasChanges and dispatches to
  ''' ProAfterColUpdate_ methods.
  ''' </summary>
  Public Overridable Sub ProAfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Try
      If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
        strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
        Exit Sub
      End If
      bProHasChanges = True
      ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
      e.Row.EndEdit()
      e.Row.EndEdit()
      Dim strMethod As String = "ProAfterColUpdate_" + e.Column.ColumnName.ToLower
      Dim theMethod As System.Reflection.MethodInfo = Me.GetType.GetMethod(strMethod)
      If Not (theMethod Is Nothing) Then
        theMethod.Invoke(Me, New Object() {sender, e})
      End If
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
      End If
    End Try
  End Sub
  
  ''' <summary>
  ''' Applies the same selection rules as CliForBeforeColUpdate_xx_cliselez, using xx_pronascondi,
  ''' pro_coddimd and the xx_pro order and combo columns. Order numbers come from the same lOrder
  ''' counter.
  ''' </summary>
  Public Overridable Sub ProBeforeColUpdate_xx_proselez(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
	  
	  Dim dsTabdime As DataSet = Nothing
	  Dim strAlias As String 
	  
    Try
      If (NTSCStr(e.ProposedValue) = "S" And NTSCStr(e.Row("xx_pronascondi")) = "S") Then
        e.ProposedValue = e.Row(e.Column.ColumnName)
	      ThrowRemoteEvent(New NTSEventArgs("",oApp.Tr(Me, 129204625843094731, "Impossibile selezionare una riga etichettata come nascondi")))
	      Exit Sub
      ElseIf (NTSCStr(e.ProposedValue) = "N" And ControlloPresenzaCodiciTabdime()) Then
        If ControlloPresenzaCodiciDwfilt(NTSCInt(e.Row("pro_coddimd"))) Then
          e.ProposedValue = e.Row(e.Column.ColumnName)
	        ThrowRemoteEvent(New NTSEventArgs("",oApp.Tr(Me, 129290181883166261, "Prima di deselezionare la dimensione presente nei codici speciali rimuovere i filtri su tale dimensione")))
	        Exit Sub
        End If
      End If
      
      If Right(e.ProposedValue.ToString,1) = "N" Then
        e.Row("xx_proorder") = 0
        e.Row("xx_provalcombo") = " "
        If RicercaTabdime(NTSCInt(e.Row("pro_coddimd")),dsTabdime) Then
          strAlias = NTSCStr(dsTabdime.Tables("TABDIME").Rows(0)("tb_alias"))
          Call LayouteProprietaDeleteAll(strAlias, True)
        End If
      Else
        lOrder = lOrder + 1
        e.Row("xx_proorder") = lOrder
      End If
    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me)))
      End If
    End Try
  End Sub

End Class
