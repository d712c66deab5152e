Option Strict Off
Option Explicit On

''' <summary>
''' The column hooks of the document: a change in a column of the head (TESTA, dttET) or of a row
''' (CORPO, dttEC) calls BeforeColUpdate_TESTA_&lt;column&gt; / AfterColUpdate_TESTA_&lt;column&gt;
''' (and the CORPO ones) when the entity has one; a Before hook that refuses a value puts the old
''' one back in e.ProposedValue itself (its Boolean only tells of it, as the hooks of 132 and 141
''' are written).
''' </summary>
Partial Public Class CLEMGDOCU

  ''' <summary>Set while TESTA_InitSetFileds .. TESTA_EndSetFileds (and the CORPO ones) fill a row in bulk: the hooks are skipped.</summary>
  Public nInSetFields As Integer = 0

  ''' <summary>Calls strNome(sender, e) of the entity when it has one (the heir's first); True when none.</summary>
  Protected Function ChiamaHook(ByVal strNome As String, ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Dim mi As System.Reflection.MethodInfo = Me.GetType.GetMethod(strNome, System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.IgnoreCase,
                                                                   Nothing, New Type() {GetType(Object), GetType(DataColumnChangeEventArgs)}, Nothing)
    If mi Is Nothing Then Return True
    Try
      Dim o As Object = mi.Invoke(Me, New Object() {sender, e})
      If o Is Nothing OrElse Not TypeOf o Is Boolean Then Return True
      Return CBool(o)
    Catch ex As System.Reflection.TargetInvocationException
      Throw ex.InnerException
    End Try
  End Function

  ''' <summary>Before a column of the head changes: the column's hook (it keeps the old value itself when it refuses).</summary>
  Public Overridable Sub BeforeColUpdate_TESTA(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    If nInSetFields > 0 Then Exit Sub
    ChiamaHook("BeforeColUpdate_TESTA_" & e.Column.ColumnName, sender, e)
  End Sub

  Public Overridable Sub AfterColUpdate_TESTA(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    If nInSetFields > 0 Then Exit Sub
    bHasChangesET = True
    bHasChanges = True
    ChiamaHook("AfterColUpdate_TESTA_" & e.Column.ColumnName, sender, e)
  End Sub

  Public Overridable Sub BeforeColUpdate_TESTAC(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    If nInSetFields > 0 Then Exit Sub
    ChiamaHook("BeforeColUpdate_TESTAC_" & e.Column.ColumnName, sender, e)
  End Sub

  Public Overridable Sub AfterColUpdate_TESTAC(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    If nInSetFields > 0 Then Exit Sub
    bHasChangesET = True
    ChiamaHook("AfterColUpdate_TESTAC_" & e.Column.ColumnName, sender, e)
  End Sub

  ''' <summary>Before a column of a row changes: the column's hook (it keeps the old value itself when it refuses).</summary>
  Public Overridable Sub BeforeColUpdate_CORPO(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    If nInSetFields > 0 Then Exit Sub
    If e.Row.RowState = DataRowState.Detached Then Exit Sub
    ChiamaHook("BeforeColUpdate_CORPO_" & e.Column.ColumnName, sender, e)
  End Sub

  Public Overridable Sub AfterColUpdate_CORPO(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    ' dttArti follows the row's article also while fields are set in bulk (the order import reads it).
    If nInSetFields > 0 AndAlso e.Column.ColumnName = "ec_codart" Then GetMemDttArti(e.ProposedValue)
    If nInSetFields > 0 Then Exit Sub
    If e.Row.RowState = DataRowState.Detached Then Exit Sub
    ChiamaHook("AfterColUpdate_CORPO_" & e.Column.ColumnName, sender, e)
  End Sub

  ''' <summary>Fills a row in bulk without the column hooks (until the matching EndSetFileds).</summary>
  Public Overridable Function TESTA_InitSetFileds(ByVal dtr As DataRow) As Boolean
    nInSetFields += 1
    Return True
  End Function
  Public Overridable Function TESTA_EndSetFileds(ByVal dtr As DataRow) As Boolean
    If nInSetFields > 0 Then nInSetFields -= 1
    bHasChangesET = True
    Return True
  End Function
  Public Overridable Function CORPO_InitSetFileds(ByVal dtr As DataRow) As Boolean
    nInSetFields += 1
    Return True
  End Function
  Public Overridable Function CORPO_EndSetFileds(ByVal dtr As DataRow) As Boolean
    If nInSetFields > 0 Then nInSetFields -= 1
    Return True
  End Function
  Public Overridable Function CORPOIMP_InitSetFileds(ByVal dtr As DataRow) As Boolean
    nInSetFields += 1
    Return True
  End Function
  Public Overridable Function CORPOIMP_EndSetFileds(ByVal dtr As DataRow) As Boolean
    If nInSetFields > 0 Then nInSetFields -= 1
    Return True
  End Function

#Region " Testa "
  Public Overridable Function BeforeColUpdate_TESTA_et_speacc(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return True
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_speaccv(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return True
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_speimb(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return True
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_speimbv(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return True
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_speinc(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return True
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_speincv(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return True
  End Function
  Public Overridable Function BeforeColUpdate_TESTA_et_datdoc(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    ' A document date must be a date.
    If Not IsDate(e.ProposedValue) Then
      e.ProposedValue = e.Row(e.Column.ColumnName)
      Return False
    End If
    Return True
  End Function
  ''' <summary>The account of the document: it must be a customer/supplier of the company; its row goes to dttEt_conto.</summary>
  Public Overridable Function BeforeColUpdate_TESTA_et_conto(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Dim dtt As New DataTable
    If NTSCInt(e.ProposedValue) = 0 Then
      dttEt_conto = New DataTable
      lContoCF = 0
      Return True
    End If
    If Not ocldBase.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "ANAGRACF", "N", "", dtt, "", "", "") OrElse dtt.Rows.Count = 0 Then
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 500000000000000002, "Codice conto |" & NTSCInt(e.ProposedValue).ToString & "| inesistente o non cliente/fornitore.")))
      e.ProposedValue = e.Row("et_conto")
      Return False
    End If
    dttEt_conto = dtt
    lContoCF = NTSCInt(e.ProposedValue)
    Return True
  End Function

  Public Overridable Function AfterColUpdate_TESTA_et_speinc(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return True
  End Function
  Public Overridable Function AfterColUpdate_TESTA_et_cambio(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return True
  End Function
  Public Overridable Function AfterColUpdate_TESTA_et_pagato(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return True
  End Function
  Public Overridable Function AfterColUpdate_TESTA_et_codpaga(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return True
  End Function
  Public Overridable Function AfterColUpdate_TESTA_et_conto(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return True
  End Function
#End Region

#Region " Corpo "
  Public Overridable Function BeforeColUpdate_CORPO_ec_commeca(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return True
  End Function
  Public Overridable Function AfterColUpdate_CORPO_ec_commeca(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return True
  End Function
  Public Overridable Function AfterColUpdate_CORPO_ec_codart(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    ' The row's article becomes dttArti, which the derived hooks read after this one.
    GetMemDttArti(e.ProposedValue)
    Return True
  End Function
  Public Overridable Function AfterColUpdate_CORPO_ec_magaz(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return True
  End Function
  Public Overridable Function AfterColUpdate_CORPO_ec_magaz2(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Return True
  End Function
#End Region
End Class
