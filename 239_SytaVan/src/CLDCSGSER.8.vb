' Data-access routines for agenda and activity planning. Each method builds an SQL string filtered
' by the company code strDitta, runs it on the DBAZI database through OpenRecordset or Execute,
' and returns a DataTable, a DataSet or a single value. Hour quantities in attprevc/attprevcd are
' passed through ConvOra100Ora60 when read and through ConvOra60Ora100 when FrmPianSaveAttprevc
' writes them back. Any exception is passed to CLN__STD.GestError, with the SQL text when there is
' one, and rethrown as an NTSException, so callers see only that exception type.
#Region "Imports"
Imports SytaVan.CLN__STD
#End Region

Partial Public Class CLDCSGSER
  Inherits CLD__BASE

#Region "AGENDA"

  ''' <summary>
  ''' Delegates entirely to GetDataAgendaSTD, inserting a literal False before the three flags. The
  ''' flags are passed ByRef, so GetDataAgendaSTD can change the caller's values.
  ''' </summary>
  Public Overridable Function GetDataAgenda(ByVal strDitta As String, _
                                            ByVal strDataStart As String, _
                                            ByVal strDataEnd As String, _
                                            ByVal strBusUser As String, _
                                            ByRef bDaeseguire As Boolean, _
                                            ByRef bEseguito As Boolean, _
                                            ByRef bAnnullato As Boolean, _
                                            ByRef dttOut As DataTable) As Boolean
    Try
      Return Me.GetDataAgendaSTD(strDitta, _
                                 strDataStart, _
                                 strDataEnd, _
                                 strBusUser, _
                                 False, _
                                 bDaeseguire, bEseguito, bAnnullato, _
                                 dttOut)
    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Lists the opcr_alopnome entries that acccrm links to the logged-in user (oApp.User.Nome),
  ''' leaving out the user's own name. The column is aliased as cod, the same shape
  ''' GetUserAgendaNoCRM returns.
  ''' </summary>
  Public Overridable Function GetUserAgenda(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean

    Dim strSQL As String = ""

    Try
      strSQL = "SELECT opcr_alopnome AS cod FROM acccrm " & _
               "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
               "AND opcr_opnome = " & CLN__STD.CStrSQL(oApp.User.Nome) & " " & _
               "AND opcr_alopnome <> " & CLN__STD.CStrSQL(oApp.User.Nome) & " " & _
               "ORDER BY codditt, opcr_opnome, opcr_alopnome"

      dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

      Return True

    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Builds the same cod list from organig joined to tabcope instead of acccrm. A row is kept only
  ''' when it has tipork 'I', conto 0, a nonzero codcope whose tabcope flag tb_flcs is 'S', and a
  ''' non-empty og_coperat different from the current user.
  ''' </summary>
  Public Overridable Function GetUserAgendaNoCRM(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean

    Dim strSQL As String = ""

    Try
      strSQL = "SELECT og_coperat AS cod FROM organig " & _
               "INNER JOIN tabcope ON organig.codditt = tabcope.codditt " & _
               " AND organig.og_codcope = tabcope.tb_codcope " & _
               " WHERE organig.codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
               "AND organig.og_tipork = 'I' AND organig.og_conto = 0 AND organig.og_codcope <> 0 " & _
               " AND tabcope.tb_flcs = 'S' and og_coperat <> '' " & _
               " AND og_coperat <> " & CLN__STD.CStrSQL(oApp.User.Nome) & " " & _
               "ORDER BY og_coperat"

      dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

      Return True

    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

#End Region

#Region "FRM__DIG"

  '---------------------------------------------------------------------------------------
  ' Restituisce la durata della manodopera di un'attivita'
  '---------------------------------------------------------------------------------------
  '
  Public Overridable Function GetSommaOreManodopera(ByVal strDitta As String, ByVal nCodattp As Integer) As Decimal

    Dim strSQL As String = ""

    Dim dttTemp As New DataTable
    Try

      ' SUM over the 'O' detail lines of one activity.
      strSQL = "SELECT Sum(apd_quant) AS Quant FROM attprevcd WHERE " & _
               "codditt = " & CLN__STD.CStrSQL(strDitta) & " AND apd_codattp = " & _
               nCodattp & " AND apd_tiporiga = 'O'"


      dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

      ' With no matching row the method returns 0.5 instead of the stored quantity.
      If dttTemp.Rows.Count > 0 Then
        Return CLN__STD.NTSCDec(dttTemp.Rows(0)("Quant"))
      Else
        Return CLN__STD.NTSCDec(0.5)
      End If

    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    Finally
      ' The temporary table is cleared and disposed in every case, including when the query
      ' throws.
      dttTemp.Clear()
      dttTemp.Dispose()
    End Try

  End Function

  ''' <summary>
  ''' Returns one row per apd_codattp in the inclusive range nCodattpMin..nCodattpMax, with Quant
  ''' summed over its 'O' lines. Codes with no 'O' lines do not appear, so callers must treat a
  ''' missing code as having no data rather than as zero.
  ''' </summary>
  Public Overridable Function GetSommaOreManodoperaPerAttivita(ByVal strDitta As String, _
                                       ByVal nCodattpMin As Integer, ByVal nCodattpMax As Integer) As DataTable

    Dim strSQL As String = ""

    Try

      strSQL = "SELECT apd_codattp, SUM(apd_quant) AS Quant " & _
                  "FROM attprevcd WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
                  "  AND apd_codattp BETWEEN " & nCodattpMin & " AND " & nCodattpMax & " " & _
                  "  AND apd_tiporiga = 'O' " & _
                  " GROUP BY apd_codattp"

      Return OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function FrmPianGetAttprevc(ByVal strDitta As String, _
                                                 ByVal nCodattp As Integer, _
                                                 ByRef dsOut As DataSet) As Boolean

    Dim strSQL As String = ""

    Try

      strSQL = "SELECT * FROM attprevc WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ap_codattp = " & nCodattp
      ' This call creates dsOut with table ATTPREVC. The second call adds ATTPREVCD to that same
      ' DataSet, so the order of the two calls matters.
      dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ATTPREVC", Nothing, Nothing)

      strSQL = "SELECT * FROM attprevcd WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND apd_codattp = " & nCodattp & " AND apd_tiporiga = 'O'"
      OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ATTPREVCD", dsOut, Nothing)

      ' Converto l'ora decimale in ore e minuti.
      If dsOut.Tables("ATTPREVC").Rows.Count > 0 Then
        ' Only the first row of each table is converted. Any further ATTPREVCD rows keep the
        ' stored value.
        dsOut.Tables("ATTPREVC").Rows(0)("ap_oraprev") = CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(dsOut.Tables("ATTPREVC").Rows(0)("ap_oraprev")))
      End If

      If dsOut.Tables("ATTPREVCD").Rows.Count > 0 Then
        dsOut.Tables("ATTPREVCD").Rows(0)("apd_quant") = CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(dsOut.Tables("ATTPREVCD").Rows(0)("apd_quant")))
      End If

      ' Marks the converted values as unchanged. Without this, the in-place conversions would look
      ' like pending edits to any code that later saves the DataSet's changes.
      dsOut.AcceptChanges()

      Return True

    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

  ''' <summary>
  ''' Writes the planning form back as two UPDATEs: the header in attprevc and the 'O' quantity
  ''' lines in attprevcd. The statements run one after the other. If the second throws, this method
  ''' does not undo the first. An UPDATE that matches no row still returns True.
  ''' </summary>
  Public Overridable Function FrmPianSaveAttprevc(ByVal strDitta As String, _
                                                  ByVal nCodattp As Integer, _
                                                  ByVal nOperat As Integer, _
                                                  ByVal strDataprev As String, _
                                                  ByVal dOraprev As Decimal, _
                                                  ByVal dDurata As Decimal, _
                                                  ByVal bConfermato As Boolean, _
                                                  ByVal strNote As String, _
                                                  ByVal nOperat1 As Integer, ByVal nOperat2 As Integer, ByVal nOperat3 As Integer, _
                                                  ByVal nOperat4 As Integer, ByVal nOperat5 As Integer, ByVal nOperat6 As Integer, _
                                                  ByVal nOperat7 As Integer, ByVal nOperat8 As Integer) As Boolean

    Dim strSQL As String = ""

    Try

      ' IIf returns Object, hence the ToString. True is stored as 'S' and False as 'N'.
      strSQL = "UPDATE attprevc SET ap_confermato = " & CLN__STD.CStrSQL(IIf(bConfermato, "S", "N").ToString) & ", " & _
               " ap_dataprev = " & CLN__STD.CDataSQL(strDataprev) & ", " & _
               " ap_oraprev = " & CLN__STD.CDblSQL(CLN__STD.ConvOra60Ora100(dOraprev, 2)) & ", " & _
               " ap_opinc = " & nOperat.ToString & ", " & _
               " ap_opinc1 = " & nOperat1.ToString & ", " & _
               " ap_opinc2 = " & nOperat2.ToString & ", " & _
               " ap_opinc3 = " & nOperat3.ToString & ", " & _
               " ap_opinc4 = " & nOperat4.ToString & ", " & _
               " ap_opinc5 = " & nOperat5.ToString & ", " & _
               " ap_opinc6 = " & nOperat6.ToString & ", " & _
               " ap_opinc7 = " & nOperat7.ToString & ", " & _
               " ap_opinc8 = " & nOperat8.ToString & ", " & _
               " ap_note = " & CLN__STD.CStrSQL(strNote) & _
               " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ap_codattp = " & nCodattp

      Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

      ' Sets the same quantity on every 'O' line of the activity, not just the first.
      strSQL = "UPDATE attprevcd SET apd_quant = " & CLN__STD.CDblSQL(CLN__STD.ConvOra60Ora100(dDurata, 2)) & _
               " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
               " AND apd_codattp = " & nCodattp & " AND apd_tiporiga = 'O'"

      Execute(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

      Return True

    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try
  End Function

#End Region

  ''' <summary>
  ''' Returns the first 'O' quantity of the activity after ConvOra100Ora60. It returns -1 when no
  ''' line exists, so callers must check for a negative value before using the result as a duration.
  ''' </summary>
  Public Overridable Function GetDurataAttprevcd(ByVal strDitta As String, ByVal lCodattp As Integer) As Decimal
    Dim strSQL As String = ""
    Dim dttTemp As New DataTable
    Dim dDurata As Decimal = -1

    Try

      strSQL = "SELECT apd_quant FROM attprevcd " & _
               " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
               " AND apd_codattp = " & lCodattp & _
               " AND apd_tiporiga = 'O'"

      dttTemp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

      If dttTemp.Rows.Count > 0 Then
        dDurata = CLN__STD.ConvOra100Ora60(CLN__STD.NTSCDec(dttTemp.Rows(0)("apd_quant")))
      Else
        dDurata = -1
      End If

    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    Finally
      dttTemp.Clear()
    End Try

    Return dDurata

  End Function

  ''' <summary>
  ''' Applies the same organig/tabcope filters as GetUserAgendaNoCRM, restricted to the users listed
  ''' in strUsers. For each user it also returns the og_progr, og_codcope and tb_color values.
  ''' </summary>
  Public Overridable Function GetUsersColor(ByVal strDitta As String, ByVal strUsers As String, ByRef dttOut As DataTable) As Boolean

    Dim strSQL As String = ""

    Try

      strSQL = "SELECT og_progr, og_coperat, og_codcope, tb_color FROM organig " & _
               "INNER JOIN tabcope ON organig.codditt = tabcope.codditt " & _
               " AND organig.og_codcope = tabcope.tb_codcope " & _
               " WHERE organig.codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
               "AND organig.og_tipork = 'I' AND organig.og_conto = 0 AND organig.og_codcope <> 0 " & _
               " AND tabcope.tb_flcs = 'S' and og_coperat <> '' " & _
               " AND og_coperat IN (" & ListaUtentiSQL(strUsers) & ")"


      dttOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

      Return True

    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
    End Try

  End Function

  ''' <summary>
  ''' Parses a comma-separated list in which a value may be wrapped in single quotes. Trace for
  ''' 'ab''c', x y ,z: the quoted part yields ab'c, the spaces outside quotes are dropped to give
  ''' xy, and the result is CStrSQL of ab'c, xy and z, joined by ", ". A Nothing or whitespace-only
  ''' input gives "".
  ''' </summary>
  Private Function ListaUtentiSQL(ByVal strUsers As String) As String
    Dim lstValori As New System.Collections.Generic.List(Of String)
    Dim sbValore As New System.Text.StringBuilder
    Dim bInStringa As Boolean = False
    Dim bValore As Boolean = False
    Dim i As Integer = 0

    If strUsers Is Nothing Then Return ""

    Do While i < strUsers.Length
      Dim c As Char = strUsers(i)
      ' Inside quotes, commas and spaces are kept literally. A doubled quote becomes one quote
      ' character. If the closing quote never comes, everything up to the end of the string
      ' belongs to the current value.
      If bInStringa Then
        If c = "'"c Then
          If i + 1 < strUsers.Length AndAlso strUsers(i + 1) = "'"c Then
            sbValore.Append("'"c)
            i += 1
          Else
            bInStringa = False
          End If
        Else
          sbValore.Append(c)
        End If
      ElseIf c = "'"c Then
        ' bValore records that a quoted value was opened, so '' still produces an empty entry even
        ' though nothing is appended.
        bInStringa = True
        bValore = True
      ElseIf c = ","c Then
        ' A comma always closes a value, even an empty one. For example, a,,b yields three entries
        ' with an empty middle one.
        lstValori.Add(CLN__STD.CStrSQL(sbValore.ToString))
        sbValore.Length = 0
        bValore = False
      ElseIf Not Char.IsWhiteSpace(c) Then
        sbValore.Append(c)
        bValore = True
      End If
      i += 1
    Loop

    ' Adds the last value when anything was seen. Because lstValori.Count > 0 also counts, a
    ' trailing comma, as in a, yields a final empty entry.
    If bValore OrElse sbValore.Length > 0 OrElse lstValori.Count > 0 Then
      lstValori.Add(CLN__STD.CStrSQL(sbValore.ToString))
    End If

    Return String.Join(", ", lstValori.ToArray())
  End Function

End Class
