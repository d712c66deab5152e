' Loads a data set through oCldSpar, optionally writes its first table to an Excel sheet, and
' routes later cell edits on its TAB table through a before/after handler pair. GrspApri fills
' dsGrsp, keeps it in dsGrspShared and only then attaches the ColumnChanging and ColumnChanged
' handlers. The two handlers share strPrevCelValue: the before handler marks a column whose
' proposed value equals the current one, and the after handler consumes that mark and does nothing
' else. For real changes, each handler then calls an optional per-column method, found by
' reflection from its name.
Imports System.Resources
Imports System.Reflection
Imports System.IO

Partial Public Class CLE__SPAR
    Inherits CLE__BASN

#Region " Gestione Assegnazione Cod. Spesa "

    Public Overridable Function GrspApri(ByVal strDitta As String, ByRef dsGrsp As DataSet) As Boolean
        Dim bRes As Boolean = False
        Dim strErrore As String = ""
        Dim strError As String = ""

        Try

            strDittaCorrente = strDitta
            bRes = oCldSpar.GetGrspData(strGrspSQL, dsGrsp, strError)
            If Not bRes Then
                ' An empty error text means the load failed without a message, so the caller only
                ' gets False.
                If strError <> "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128608422623910116, strError)))
                End If
                Return False
            End If
            oCldSpar.SetTableDefaultValueFromDB("TAB", dsGrsp)

            dsGrspShared = dsGrsp
            ' The PARSTAG row is chosen by the current form code; if no row matches, indexing (0)
            ' raises an exception that the Catch block handles. A blank pz_xlsfile skips the
            ' export.
            If NTSCStr(dsShared.Tables("PARSTAG").Select("pz_codform = " & nCurrentCodForm)(0).Item("pz_xlsfile")).Trim <> "" Then
                Dim dr As DataRow = dsShared.Tables("PARSTAG").Select("pz_codform = " & nCurrentCodForm)(0)
                ExportExcel(dsGrsp.Tables(0), NTSCStr(dr.Item("pz_xlsfile")), NTSCStr(dr.Item("pz_xlsfoglio")))
                dr = Nothing
            End If
            AddHandler dsGrspShared.Tables("TAB").ColumnChanging, AddressOf GrspBeforeColUpdate
            AddHandler dsGrspShared.Tables("TAB").ColumnChanged, AddressOf GrspAfterColUpdate
            Return True

        Catch Err As Exception
            ' When the error is not rethrown, the function ends without a Return and yields the
            ' default False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try

    End Function

    Public Overridable Sub GrspBeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)

        Dim strErrore As String = ""
        Try

            ' An unchanged value is not validated; its uppercase column name plus ";" is appended
            ' so GrspAfterColUpdate can recognise and skip the matching event.
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strPrevCelValue = strPrevCelValue & e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            ' Throwing here cancels the change, because ColumnChanging runs before the value is
            ' stored.
            If Not CheckCellaShort(e, strErrore) Then
                Throw New NTSException(oApp.Tr(Me, 128327667071719583, strErrore))
            End If

            ' For a column named "Codice" the looked-up method is "GrspBeforeColUpdate_codice"; if
            ' no such public method exists, nothing more is done.
            Dim strSub As String = "GrspBeforeColUpdate_" & e.Column.ColumnName.ToLower
            Dim mi As MethodInfo = Me.GetType.GetMethod(strSub)
            If Not (mi Is Nothing) Then
                mi.Invoke(Me, New Object() {sender, e})
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

    Public Overridable Sub GrspAfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try

            ' Only one mark is removed: for column "CODICE" it removes the 7 characters "CODICE;",
            ' matching a single skipped change.
            If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            ' Reached only for real changes, so bHasChanges and the GRIAGG event, carrying table
            ' and column joined by "§", ignore unchanged assignments.
            bHasChanges = True
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))

            e.Row.EndEdit()
            e.Row.EndEdit()

            Dim strSub As String = "GrspAfterColUpdate_" & e.Column.ColumnName.ToLower
            Dim mi As MethodInfo = Me.GetType.GetMethod(strSub)
            If Not (mi Is Nothing) Then
                mi.Invoke(Me, New Object() {sender, e})
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            End If
            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
        End Try

    End Sub

#End Region

#Region "BEGIN ExcelITS"

  Public Overridable Function ExportExcel(ByRef dttDati As System.Data.DataTable, ByVal strFile As String, ByVal strFoglio As String) As Boolean
    Dim nRighe, nColonne As Integer
    Dim oExcel As New CLE__EXCE

    Try

      oExcel.Init2(oApp)

      ' A missing file is reported but returns True, so the export is skipped rather than treated
      ' as a failure.
      If Not File.Exists(strFile) Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130465223655405484, "File di Excel '|" & strFile & "|' non trovato. Export su file annullato.")))
        Return True
      End If
      File.SetAttributes(strFile, FileAttributes.Normal)
      If Not oExcel.ApriExcel(strFile, strFoglio) Then
        Return False
      End If
      If Not oExcel.PreparaFile() Then
        Return False
      End If

      ' Excel cells are 1-based: column names fill row 1, DataTable column 0 goes to Excel column
      ' 1.
      For nColonne = 0 To dttDati.Columns.Count - 1
        If Not oExcel.InserisciValore(1, nColonne + 1, "S", dttDati.Columns(nColonne).ColumnName) Then
          Return False
        End If
      Next

      ' Data starts on row 2 under the headers, so DataTable row 0 is written to Excel row 2.
      For nRighe = 0 To dttDati.Rows.Count - 1
        For nColonne = 0 To dttDati.Columns.Count - 1
          If Not oExcel.InserisciValore(nRighe + 2, nColonne + 1, "S", dttDati.Rows(nRighe).Item(nColonne)) Then
            Return False
          End If
        Next
      Next

      oExcel.ChiudiExcel()

      Return True

    Catch Err As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
      End If
      ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
    End Try

  End Function

#End Region

End Class
