Imports SytaVan.CLN__STD

''' <summary>
''' Data access of the activity log viewer (CLE__VLOG, 046). The log is actlog as CLD__BASE.ScriviActLog
''' writes it; the viewer reads it under the names it shows: al_progr (al_id), al_nomprog (al_prog,
''' the program), al_nomogglog (al_nomogg, the logged object), al_desogglog (al_descr, what was done),
''' al_tipoogglog (al_oper: "D" data, "E" event), al_tipoop (al_tipo: "M" change, "A" deletion),
''' and for the detail al_nomtab (al_tabella) and al_dati (al_chiave, lines joined by "§").
''' Origin 0 is the log of the company database, any other that of the procedure database. The
''' objects that are logged, with a description, are listed in actlogst.
''' </summary>
Public Class CLD__VLOG
    Inherits CLD__BASE

    Private Const SELECT_LOG As String = "SELECT 'N' AS xx_seleziona, codditt, al_id AS al_progr, al_data, al_opnome, al_prog AS al_nomprog, al_nomogg AS al_nomogglog," & _
                                         " al_descr AS al_desogglog, al_oper AS al_tipoogglog, al_tipo AS al_tipoop, al_tabella AS al_nomtab FROM actlog"

    Private Function Db(ByVal nOrigine As Integer) As CLE__APP.DBTIPO
        Return If(nOrigine = 0, CLE__APP.DBTIPO.DBAZI, CLE__APP.DBTIPO.DBPRC)
    End Function

    Private Function InDataSet(ByVal dtt As DataTable, ByVal strNome As String, ByRef ds As DataSet) As DataSet
        dtt.TableName = strNome
        ds = New DataSet
        ds.Tables.Add(dtt)
        Return ds
    End Function

    ''' <summary>
    ''' Loads the log entries into ds (table ACTLOG), those that strSQLQuery (a condition on the
    ''' names above, as the selection builds it; blank for all) selects; nOrdinamento 0 the latest
    ''' first, 1 by operator, 2 by company.
    ''' </summary>
    Public Overridable Function GetDataApri(ByVal strSQLQuery As String, ByVal nOrdinamento As Integer, ByVal nOrigine As Integer, ByRef ds As DataSet) As Boolean
        Try
            Dim strSQL As String = "SELECT * FROM (" & SELECT_LOG & ") log"
            If NTSCStr(strSQLQuery).Trim <> "" Then strSQL &= " WHERE " & strSQLQuery
            Select Case nOrdinamento
                Case 1 : strSQL &= " ORDER BY al_opnome, al_data DESC, al_progr DESC"
                Case 2 : strSQL &= " ORDER BY codditt, al_data DESC, al_progr DESC"
                Case Else : strSQL &= " ORDER BY al_data DESC, al_progr DESC"
            End Select
            InDataSet(OpenRecordsetPar(strSQL, Db(nOrigine)), "ACTLOG", ds)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>Deletes the entries whose ids strProgr lists ("12, 13, "), of company strCodditt only when bSelCodditt.</summary>
    Public Overridable Function FileCancella(ByVal strCodditt As String, ByVal strProgr As String, ByVal bSelCodditt As Boolean, ByVal nOrigine As Integer) As Boolean
        Try
            Dim lstVal As New List(Of Object)
            Dim lstPar As New List(Of String)
            lstVal.Add(strCodditt)
            For Each strId As String In strProgr.Split(","c)
                If strId.Trim = "" Then Continue For
                lstPar.Add("@p" & lstVal.Count)
                lstVal.Add(CLng(NTSCDec(strId)))
            Next
            If lstPar.Count = 0 Then Return True
            Dim strSQL As String = "DELETE FROM actlog WHERE al_id IN (" & String.Join(", ", lstPar.ToArray) & ")"
            If bSelCodditt Then strSQL &= " AND codditt = @p0"
            ExecutePar(strSQL, Db(nOrigine), lstVal.ToArray)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>The detail of entry strProgr of company strCodditt into oDS (table ACTLOG: al_nomtab, al_dati).</summary>
    Public Overridable Function StampaSuFile(ByVal strCodditt As String, ByVal strProgr As String, ByVal nOrigine As Integer, ByRef oDS As DataSet) As Boolean
        Try
            InDataSet(OpenRecordsetPar("SELECT al_tabella AS al_nomtab, al_chiave AS al_dati FROM actlog WHERE codditt = @p0 AND al_id = @p1", _
                                       Db(nOrigine), strCodditt, CLng(NTSCDec(strProgr))), "ACTLOG", oDS)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>Adds to actlogst the objects (program and object name) found in the log and not listed yet, described by their name.</summary>
    Public Overridable Function InserisciAttivitaMancanti() As Boolean
        Try
            ExecutePar("INSERT INTO actlogst (als_nomprog, als_nomogglog, als_desogglog)" & _
                       " SELECT DISTINCT al_prog, al_nomogg, al_nomogg FROM actlog WHERE al_nomogg IS NOT NULL" & _
                       " AND NOT EXISTS (SELECT 1 FROM actlogst WHERE als_nomprog = al_prog AND als_nomogglog = al_nomogg)", CLE__APP.DBTIPO.DBAZI)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>The logged objects (table ACTLOGST), by description.</summary>
    Public Overridable Function GetStructLog(ByRef ds As DataSet) As Boolean
        Try
            InDataSet(OpenRecordsetPar("SELECT * FROM actlogst ORDER BY als_desogglog", CLE__APP.DBTIPO.DBAZI), "ACTLOGST", ds)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>The logged objects described exactly strDesogglog (table ACTLOGST); False when none.</summary>
    Public Overridable Function CheckSelectionStructLog(ByVal strDesogglog As String, ByRef ds As DataSet) As Boolean
        Try
            Return InDataSet(OpenRecordsetPar("SELECT * FROM actlogst WHERE als_desogglog = @p0", CLE__APP.DBTIPO.DBAZI, strDesogglog), "ACTLOGST", ds).Tables(0).Rows.Count > 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>The logged objects whose description starts with strDesogglog (table ACTLOGST), for a filter on their names; False when none.</summary>
    Public Overridable Function CostruisciWhereStructLog(ByVal strDesogglog As String, ByRef ds As DataSet) As Boolean
        Try
            Return InDataSet(OpenRecordsetPar("SELECT * FROM actlogst WHERE als_desogglog LIKE @p0 ORDER BY als_desogglog", CLE__APP.DBTIPO.DBAZI, strDesogglog & "%"), _
                             "ACTLOGST", ds).Tables(0).Rows.Count > 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>
    ''' The log entries that the selection fields pick (table ACTLOG): operator, object name, company
    ''' (when bckSelCodditt), object description (when bckSelDesogglog, from its start), kind of
    ''' operation (bopTipoop1 changes, bopTipoop2 deletions), kind of object (bopTipoogglog0 data,
    ''' bopTipoogglog1 events) and dates (dd/MM/yyyy, the last day included); blank fields and
    ''' unticked pairs don't filter. bopOrigine0 the company log, else the procedure's. False when none.
    ''' </summary>
    Public Overridable Function CheckSelectionActLog(ByVal stredOpnome As String, ByVal strNomogglog As String, ByVal stredCodditt As String, ByVal bckSelDesogglog As Boolean, _
                                                     ByVal bckSelCodditt As Boolean, ByVal stredDesogglog As String, ByVal bopTipoop1 As Boolean, ByVal bopTipoop2 As Boolean, _
                                                     ByVal bopTipoogglog0 As Boolean, ByVal bopTipoogglog1 As Boolean, ByVal stredDatini As String, ByVal stredDatfin As String, _
                                                     ByVal bConn As Boolean, ByVal bopOrigine0 As Boolean, ByRef ds As DataSet) As Boolean
        Try
            Dim lstVal As New List(Of Object)
            Dim strWhere As String = ""
            Dim Aggiungi As Action(Of String, Object) = Sub(strCond As String, oVal As Object)
                                                            strWhere &= If(strWhere = "", " WHERE ", " AND ") & strCond.Replace("@p", "@p" & lstVal.Count)
                                                            lstVal.Add(oVal)
                                                        End Sub
            If stredOpnome.Trim <> "" Then Aggiungi("al_opnome = @p", stredOpnome.Trim)
            If strNomogglog.Trim <> "" Then Aggiungi("al_nomogglog = @p", strNomogglog.Trim)
            If bckSelCodditt AndAlso stredCodditt.Trim <> "" Then Aggiungi("codditt = @p", stredCodditt.Trim)
            If bckSelDesogglog AndAlso stredDesogglog.Trim <> "" Then Aggiungi("al_desogglog LIKE @p", stredDesogglog.Trim & "%")
            If bopTipoop1 Xor bopTipoop2 Then Aggiungi("al_tipoop = @p", If(bopTipoop1, "M", "A"))
            If bopTipoogglog0 Xor bopTipoogglog1 Then Aggiungi("al_tipoogglog = @p", If(bopTipoogglog0, "D", "E"))
            If stredDatini.Trim <> "" Then Aggiungi("al_data >= @p", IntSetDate(stredDatini))
            If stredDatfin.Trim <> "" Then Aggiungi("al_data < @p", IntSetDate(stredDatfin).AddDays(1))
            Return InDataSet(OpenRecordsetPar("SELECT * FROM (" & SELECT_LOG & ") log" & strWhere & " ORDER BY al_data DESC, al_progr DESC", _
                                              Db(If(bopOrigine0, 0, 1)), lstVal.ToArray), "ACTLOG", ds).Tables(0).Rows.Count > 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>The company stredCodditt (table TABANAZ, with its name); False when there is none.</summary>
    Public Overridable Function CheckCoddittSelect(ByVal stredCodditt As String, ByRef ds As DataSet) As Boolean
        Try
            Return InDataSet(OpenRecordsetPar("SELECT codditt, tb_azrags1 FROM tabanaz WHERE codditt = @p0", CLE__APP.DBTIPO.DBAZI, stredCodditt), "TABANAZ", ds).Tables(0).Rows.Count > 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>The operator stredOpnome (table OPERAT, with the contact name); False when there is none.</summary>
    Public Overridable Function CheckOpnomeSelect(ByVal stredOpnome As String, ByRef ds As DataSet) As Boolean
        Try
            Return InDataSet(OpenRecordsetPar("SELECT opnome, opdescont FROM operat WHERE opnome = @p0", CLE__APP.DBTIPO.DBPRC, stredOpnome), "OPERAT", ds).Tables(0).Rows.Count > 0
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

End Class
