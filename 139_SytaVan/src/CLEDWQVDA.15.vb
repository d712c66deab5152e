' Maintains the calculated columns of a statistic and a few detail lookups. AggioCalc writes
' formula definitions into the shared DWCAMCAL table, either overwriting the row being edited or
' appending a new one. CheckAlias rejects result names that are already in use, and GetColonneCalc
' lists the source columns a formula may use. DettApri and the lookup wrappers hand off to
' oCldQvda. CrusSalva only validates and commits the in-memory crus dataset and raises a change
' flag.
Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports SytaVan.CLNServerModule
Imports SytaVan.CLDMCORE

Partial Public Class CLEDWQVDA
	Inherits CLE__BASE
	
	
	

 ''' <summary>
 ''' Has no effect other than returning True; a derived class can override it to adjust filters.
 ''' </summary>
 Public Overridable Function RidefinisciFiltriAppo() As Boolean

  Try
    
    ' Il return value non e' utilizzato, pertanto deve essere sempre true
    RidefinisciFiltriAppo = True
    
  Catch ex As Exception
    
    ' GestErrorCallThrow chooses between rethrowing the GestError result as NTSException and
    ' raising it to the caller with ThrowRemoteEvent; in the second case the function falls
    ' through with its unset default result.
    If GestErrorCallThrow() Then
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
    Else
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
    End If
    
  End Try
  
 End Function

 Public Overridable Function RidefinisciCaricaStoricoDataType() As Boolean

  Try
    
    ' Il return value non e' utilizzato, pertanto deve essere sempre true
    RidefinisciCaricaStoricoDataType = True
    
  Catch ex As Exception
    
    If GestErrorCallThrow() Then
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
    Else
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
    End If
    
  End Try
  
 End Function
 
 ''' <summary>
 ''' Short overload that forwards to the full version, fixing strTipoCC to "N" and strNdecCC to "2".
 ''' </summary>
 Public Overloads Overridable Function AggioCalc(strFieldname1 As String, strFieldname2 As String, strTipoop As String, strPerc As String, strSuisubt As String, strAlias1 As String, strAlias2 As String, strAlias As String, strFormula As String) As Boolean
   Try
     AggioCalc = AggioCalc(strFieldname1, strFieldname2, strTipoop, strPerc, strSuisubt, strAlias1, strAlias2, strAlias, strFormula, "N", "2")
   Catch ex As Exception
     If GestErrorCallThrow() Then
       Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
     Else
       ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
     End If
   End Try
 End Function
 
  ''' <summary>
  ''' Stores one calculated-column definition in dsDwcamcalShared; nothing is written to the
  ''' database here.
  ''' </summary>
  Public Overloads Overridable Function AggioCalc(strFieldname1 As String, strFieldname2 As String, strTipoop As String, strPerc As String, strSuisubt As String, strAlias1 As String, strAlias2 As String, strAlias As String, strFormula As String, strTipoCC As String, strNdecCC As String) As Boolean
    
    Dim dsWork As DataSet = Nothing
    Dim drColcalc() As DataRow
    Dim nProgr As Integer = 0
    
    Try
      Dim oReturnValue As Object = Nothing

      ' When a custom implementation handles the call, its oReturnValue is returned and the
      ' standard logic below is skipped.
      If CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodInfo.GetCurrentMethod, New ArrayList(New Object() {strFieldname1, strFieldname2, strTipoop, strPerc, strSuisubt, strAlias1, strAlias2, strAlias, strFormula, strTipoCC, strNdecCC}), oReturnValue) Then
       Return CBool(oReturnValue) 
      End If
      
      ' Mode 1 overwrites the existing row found by current company, lCoddwim and lCalcProgr; any
      ' other mode appends a new definition.
      If nCalcEditmode = 1 Then
        
        drColcalc = dsDwcamcalShared.Tables("DWCAMCAL").Select("codditt = " & CStrSQL(strDittaCorrente) & " AND cc_coddwim = " & lCoddwim & " AND cc_progr = " & lCalcProgr)
        ' If no row matches, nothing is changed and the function still returns True.
        If drColcalc.Length <> 0 Then
          drColcalc(0)("cc_fieldname1") = strFieldname1
          drColcalc(0)("cc_fieldname2") = strFieldname2
          drColcalc(0)("cc_tipoop") = strTipoop
          drColcalc(0)("cc_perc") = strPerc
          drColcalc(0)("cc_suisubt") = strSuisubt
          drColcalc(0)("cc_alias1") = strAlias1
          drColcalc(0)("cc_alias2") = strAlias2
          drColcalc(0)("cc_alias") = strAlias
          drColcalc(0)("cc_formula") = strFormula
          drColcalc(0)("cc_tipo") = strTipoCC
          drColcalc(0)("cc_ndec") = strNdecCC
        End If
      Else
        ' An empty filter sorted by cc_progr DESC puts the highest progressive of the whole table
        ' first; with rows 1, 2 and 5 the new row gets 6, and an empty table gives 1.
        drColcalc = dsDwcamcalShared.Tables("DWCAMCAL").Select("", "cc_progr DESC")
        If drColcalc.Length > 0 Then
          nProgr = NTSCInt(drColcalc(0)("cc_progr"))
        Else
          nProgr = 0
        End If
        
        ' The row just added is the last in Rows, so the With block fills that same new row.
        dsDwcamcalShared.Tables("DWCAMCAL").Rows.Add(dsDwcamcalShared.Tables("DWCAMCAL").NewRow)
        With dsDwcamcalShared.Tables("DWCAMCAL").Rows(dsDwcamcalShared.Tables("DWCAMCAL").Rows.Count - 1)
          .Item("cc_coddwim") = lCoddwim
          .Item("cc_progr") = nProgr + 1
          .Item("cc_fieldname1") = strFieldname1
          .Item("cc_fieldname2") = strFieldname2
          .Item("cc_tipoop") = strTipoop
          .Item("cc_perc") = strPerc
          .Item("cc_suisubt") = strSuisubt
          .Item("cc_alias1") = strAlias1
          .Item("cc_alias2") = strAlias2
          .Item("cc_alias") = strAlias
          .Item("cc_formula") = strFormula
          .Item("cc_tipo") = strTipoCC
          .Item("cc_ndec") = strNdecCC
        End With
      End If
      
      AggioCalc = True
               
    Catch ex As Exception
      ' An exception raised before the result is set leaves the function returning False when the
      ' error goes out as a remote event.
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))

      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
      End If
    End Try
    
  End Function
  
  ''' <summary>
  ''' Appends tb_coddimd/tb_alias pairs to dttTmp. It returns False only when dttTmp is still empty
  ''' afterwards, and rows the caller put in beforehand count toward that check.
  ''' </summary>
  Public Overridable Function GetColonneCalc(ByRef dttTmp As DataTable) As Boolean
    
    Dim drTab() As DataRow
    Dim nCounter As Integer
    Dim strFiltro As String = ""
    
    Try
      
      ' "N" takes every group 5 dimension of the scenario. Any other value takes only the fields
      ' flagged xx_datselez = 'S' in dsDatiShared, mapping dat_coddimd and dat_alias onto the tb_
      ' column names.
      If strAlimSolofsel = "N" Then
        strFiltro = "tb_gruppo = 5 AND tb_scenario = " & nTipoScenario
        ' Scenarios 4, 8, 9, 10 and 11 each exclude one counter alias. Every other scenario passes
        ' the filter by reference to RidefinisciGetColonneCalc, which may extend it; the base
        ' version leaves it unchanged.
        Select Case nTipoScenario
          Case 4
            strFiltro = strFiltro & " AND tb_alias <> 'Numero'"
          Case 8
            strFiltro = strFiltro & " AND tb_alias <> 'Numero_mov'"
          Case 9
            strFiltro = strFiltro & " AND tb_alias <> 'Numero_rec'"
          Case 10
            strFiltro = strFiltro & " AND tb_alias <> 'Numero'"
          Case 11
            strFiltro = strFiltro & " AND tb_alias <> 'Numero_mov'"
          Case Else
            RidefinisciGetColonneCalc(strFiltro)
        End Select
     
        
        drTab = dsTabDimeShared.Tables("TABDIME").Select(strFiltro, "tb_coddimd")
        For nCounter = 0 To drTab.Length - 1
          dttTmp.Rows.Add(dttTmp.NewRow)
          With dttTmp.Rows(dttTmp.Rows.Count - 1)
            .Item("tb_coddimd") = NTSCStr(drTab(nCounter).Item("tb_coddimd"))
            .Item("tb_alias") = NTSCStr(drTab(nCounter).Item("tb_alias"))
          End With
          ' Accepting after each add leaves the copied rows in Unchanged state, so dttTmp reports
          ' no pending changes.
          dttTmp.AcceptChanges()
        Next
        
      Else
        
        drTab = dsDatiShared.Tables("TABDIME").Select("xx_datselez = 'S' AND dat_scenario = " & nTipoScenario)
        For nCounter = 0 To drTab.Length - 1
          dttTmp.Rows.Add(dttTmp.NewRow)
          With dttTmp.Rows(dttTmp.Rows.Count - 1)
            .Item("tb_coddimd") = NTSCStr(drTab(nCounter).Item("dat_coddimd"))
            .Item("tb_alias") = NTSCStr(drTab(nCounter).Item("dat_alias"))
          End With
          dttTmp.AcceptChanges()
        Next
        
      End If
      
      If dttTmp.Rows.Count = 0 Then
        GetColonneCalc = False
      Else
        GetColonneCalc = True
      End If
      
    Catch ex As Exception

      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
      End If

    End Try

  End Function
 
  ''' <summary>
  ''' Returns True only when strAlias clashes neither with other calculated columns of the current
  ''' statistic nor with any field alias of the scenario.
  ''' </summary>
  Public Overridable Function CheckAlias(strAlias As String) As Boolean
    
    Dim drColcalc() As DataRow
    Dim drFields() As DataRow
    Dim nPosToStart As Integer
    
    Try

      drColcalc = dsDwcamcalShared.Tables("DWCAMCAL").Select("codditt = " & CStrSQL(strDittaCorrente) & " AND cc_coddwim = " & lCoddwim & _
        " AND cc_alias = " & CStrSQL(strAlias))
      ' In mode 1 one matching row is tolerated and a second one rejects the alias, for example 1
      ' match passes and 2 fail. In mode 2, or any other mode, which leaves nPosToStart at 0, a
      ' single match already fails.
      Select Case nCalcEditmode
        Case 1
          nPosToStart = 1
        Case 2
          nPosToStart = 0
      End Select
      If drColcalc.Length > nPosToStart Then
        ' The message is raised as a remote event rather than thrown, and the function then
        ' returns False.
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129320369374088909, "Il nome campo risultato già esistente. Non può essere duplicato per la statistica corrente." & vbCrLf & "Alias già presente in altre colonne calcolate.")))
        CheckAlias = False
        Exit Function
      End If
      
      ' This check ignores tb_gruppo, so an alias used by any TABDIME row of the scenario is
      ' rejected.
      drFields = dsTabDimeShared.Tables("TABDIME").Select("tb_scenario = " & nTipoScenario & " AND tb_alias = " & CStrSQL(strAlias))    
      If drFields.Length > 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129340344836597353, "Il nome campo risultato già esistente. Non può essere duplicato per la statistica corrente." & vbCrLf & "Alias già presente in possibili fact/dimensioni selezionabili in nel tab Campi.")))
        CheckAlias = False
        Exit Function
      End If
      
      CheckAlias = True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
      End If
    End Try
    
  End Function
  
  ''' <summary>
  ''' Base version leaves strTmp untouched and returns its default False; GetColonneCalc ignores the
  ''' result and only uses the filter passed by reference.
  ''' </summary>
  Public Overridable Function RidefinisciGetColonneCalc(ByRef strTmp As String) As Boolean
    
    Try
      
    Catch ex As Exception
      
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
      End If                                           
      
    End Try
    
  End Function

  ''' <summary>
  ''' Loads the detail rows for the current strSQLV through oCldQvda and keeps the same DataSet in
  ''' dsDettShared, so later changes to ds are seen there too.
  ''' </summary>
  Public Overridable Function DettApri(ByRef ds As DataSet) As Boolean
    
    Try

      oCldQvda.GetDettCellDblClick(strDittaCorrente, nTipoScenario, strSQLV, ds, 1000)
      dsDettShared = ds
      DettApri = True

    Catch ex As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
      End If
    End Try
    
  End Function

  ''' <summary>
  ''' Unlike most methods here, this wrapper and the ones below always rethrow errors and never
  ''' raise them as remote events.
  ''' </summary>
  Public Overridable Function IsDocRetail(strDitta As String, strTipork As String, nAnno As Integer, strSerie As String, lNumdoc As Integer) As Boolean
    Try
      IsDocRetail = oCldQvda.IsDocRetail(strDitta, strTipork, nAnno, strSerie, lNumdoc)
    Catch ex As Exception 
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
    End Try
  End Function

  Public Overridable Function GetCausaleIva(strDittaAttuale As String, strDatReg As String, strNumReg As String, ByRef ds As DataSet) As Boolean
    Try
      ' The current company strDittaCorrente is passed together with strDittaAttuale, so the
      ' lookup may target a different company.
      GetCausaleIva = oCldQvda.GetCausaleIva(strDittaCorrente, strDittaAttuale, strDatReg, strNumReg, ds)
    Catch ex As Exception 
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
    End Try
  End Function

  Public Overridable Function GetCausaleIvaJoin(strDittaAttuale As String, strDatReg As String, strNumReg As String, ByRef ds As DataSet) As Boolean
    Try
      GetCausaleIvaJoin = oCldQvda.GetCausaleIvaJoin(strDittaCorrente, strDittaAttuale, strDatReg, strNumReg, ds)
    Catch ex As Exception 
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
    End Try
  End Function

  Public Overridable Function GetPrinot(strDittaAttuale As String, strProgr As String, ByRef ds As DataSet) As Boolean
    Try
      GetPrinot = oCldQvda.GetPrinot(strDittaCorrente, strDittaAttuale, strProgr, ds)
    Catch ex As Exception 
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
    End Try
  End Function

  Public Overridable Function GetPrinotCADC(strDittaAttuale As String, strProgr As String, ByRef ds As DataSet) As Boolean
    Try
      GetPrinotCADC = oCldQvda.GetPrinotCADC(strDittaCorrente, strDittaAttuale, strProgr, ds)
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
    End Try
  End Function

  ''' <summary>
  ''' Saving only touches memory: after validation the pending changes of dsDwcrusShared are
  ''' accepted and bCrusHasChanges records that something was saved.
  ''' </summary>
  Public Overridable Function CrusSalva(bDelete As Boolean) As Boolean
    
    Dim bCanDelete As Boolean = False
    
    Try

      ' A delete skips CrusTestPreSalva; otherwise a failed check returns False before the flag is
      ' set or any change is accepted.
      If Not bDelete Then
        If Not CrusTestPreSalva() Then
          Return False        
        End If
      End If

      bCrusHasChanges = True

      ' After AcceptChanges the row states no longer show what changed, so bCrusHasChanges is what
      ' tells callers a save happened.
      dsDwcrusShared.AcceptChanges()

      Return True
      
    Catch ex As Exception
      
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
      Else
        ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
      End If  
      
    End Try
	  
  End Function

  ''' <summary>
  ''' Becomes True after any successful CrusSalva and is never reset by this class.
  ''' </summary>
  Public ReadOnly Property CrusRecordIsChanged() As Boolean
    Get
      Return bCrusHasChanges
    End Get
  End Property

End Class
