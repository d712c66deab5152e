Option Strict Off
Option Explicit On

Partial Public Class CLELBMENU

  ''' <summary>
  ''' Loads into dttBlocchi the access locks (accconf) of the current operator in area strTipo
  ''' ("1" accounting, "!" stock documents), for AccconfCheck.
  ''' </summary>
  Public Overridable Function AccconfGetBlocchi(ByVal strDitta As String, ByVal strTipo As String, ByRef dttBlocchi As DataTable) As Boolean
    Try
      dttBlocchi = oCldLbme.LeggiAccconf(strDitta, oApp.User.Nome, strTipo)
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Whether the operator may do strOperaz (INS, MOD, VIS, CAN) on a document of series strSerie,
  ''' type nTipobf, warehouse nCodmaga, stock reason nCaumag, accounting reason nCaucon: False when
  ''' a lock of dttBlocchi (AccconfGetBlocchi) is for that operation (or all) and each key it fills
  ''' equals the one given.
  ''' </summary>
  Public Overridable Function AccconfCheck(ByVal dttBlocchi As DataTable, ByVal strOperaz As String, ByVal strDitta As String, ByVal strTipo As String,
                                           ByVal strSerie As String, ByVal nTipobf As Integer, ByVal nCodmaga As Integer, ByVal nCaumag As Integer,
                                           ByVal nCaucon As Integer) As Boolean
    Try
      If dttBlocchi Is Nothing Then Return True
      For Each dtr As DataRow In dttBlocchi.Rows
        If dtr.RowState = DataRowState.Deleted Then Continue For
        Dim strOp As String = NTSCStr(dtr!ac_operaz).Trim.ToUpper
        If strOp <> "" AndAlso strOp <> NTSCStr(strOperaz).Trim.ToUpper Then Continue For
        If NTSCStr(dtr!ac_serie).Trim <> "" AndAlso NTSCStr(dtr!ac_serie).Trim.ToUpper <> NTSCStr(strSerie).Trim.ToUpper Then Continue For
        If NTSCInt(dtr!ac_tipobf) <> 0 AndAlso NTSCInt(dtr!ac_tipobf) <> nTipobf Then Continue For
        If NTSCInt(dtr!ac_codmaga) <> 0 AndAlso NTSCInt(dtr!ac_codmaga) <> nCodmaga Then Continue For
        If NTSCInt(dtr!ac_caumag) <> 0 AndAlso NTSCInt(dtr!ac_caumag) <> nCaumag Then Continue For
        If NTSCInt(dtr!ac_caucon) <> 0 AndAlso NTSCInt(dtr!ac_caucon) <> nCaucon Then Continue For
        Return False
      Next
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
