Option Strict Off
Option Explicit On

''' <summary>What the customer/supplier cards (175 FRMMGSCHC) call on the common entity: the fields a filter grid offers.</summary>
Partial Public Class CLELBMENU

  ''' <summary>
  ''' The fields of table strTabella that a filter grid offers, in dttOut (cb_nomcampo "table.field",
  ''' xx_nome its description, cb_tipocampo the field type: 1 yes/no, 3-7 numbers, 8 dates, 10 text,
  ''' 12 memo; cb_size, cb_nomtab, cb_pk): the ones the data dictionary (campi) describes, less the
  ''' binary ones (11); a table it doesn't describe gives its own columns. False when the table
  ''' can't be read.
  ''' </summary>
  Public Overridable Function LeggiCampiPerHlvl(ByVal strTabella As String, ByRef dttOut As DataTable) As Boolean
    Dim strTab As String = If(strTabella, "").Trim.ToLower
    Try
      dttOut = New DataTable
      dttOut.Columns.Add("cb_nomcampo", GetType(String))
      dttOut.Columns.Add("xx_nome", GetType(String))
      dttOut.Columns.Add("cb_tipocampo", GetType(Integer))
      dttOut.Columns.Add("cb_size", GetType(Integer))
      dttOut.Columns.Add("cb_nomtab", GetType(String))
      dttOut.Columns.Add("cb_pk", GetType(String))

      Dim dttCampi As DataTable = oCldLbme.OpenRecordsetPar("SELECT cb_nomcampo, cb_descampo, cb_tipocampo, cb_size, cb_pk FROM campi" & _
                                                            " WHERE LOWER(cb_nomtab) = @p0 AND cb_tipocampo <> 11 ORDER BY cb_ordinalposition", _
                                                            CLE__APP.DBTIPO.DBAZI, strTab)
      For Each r As DataRow In dttCampi.Rows
        Dim strNome As String = CLN__STD.NTSCStr(r!cb_nomcampo).Trim
        If strNome.IndexOf("."c) < 0 Then strNome = strTab & "." & strNome
        Dim strDescr As String = CLN__STD.NTSCStr(r!cb_descampo).Trim
        dttOut.Rows.Add(strNome, If(strDescr = "", strNome, strDescr), CLN__STD.NTSCInt(r!cb_tipocampo), CLN__STD.NTSCInt(r!cb_size), strTab, CLN__STD.NTSCStr(r!cb_pk))
      Next

      If dttOut.Rows.Count = 0 Then
        'not in the dictionary: the table's own columns
        Dim dtt As DataTable = oCldLbme.OpenRecordset("SELECT * FROM " & strTab & " WHERE 1 = 0", CLE__APP.DBTIPO.DBAZI)
        For Each c As DataColumn In dtt.Columns
          If c.ColumnName.ToLower = "codditt" OrElse c.ColumnName.ToLower = "instid" Then Continue For
          Dim nTipo As Integer
          Select Case Type.GetTypeCode(c.DataType)
            Case TypeCode.Boolean : nTipo = 1
            Case TypeCode.Byte : nTipo = 2
            Case TypeCode.Int16 : nTipo = 3
            Case TypeCode.Int32, TypeCode.Int64 : nTipo = 4
            Case TypeCode.Decimal : nTipo = 5
            Case TypeCode.Single : nTipo = 6
            Case TypeCode.Double : nTipo = 7
            Case TypeCode.DateTime : nTipo = 8
            Case TypeCode.String : nTipo = 10
            Case Else : Continue For
          End Select
          dttOut.Rows.Add(strTab & "." & c.ColumnName.ToLower, strTab & "." & c.ColumnName.ToLower, nTipo, c.MaxLength, strTab, "")
        Next
      End If
      dttOut.AcceptChanges()
      Return True
    Catch ex As Exception
      Dim strErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False)
      ThrowRemoteEvent(New NTSEventArgs("", strErr))
      Return False
    End Try
  End Function
End Class
