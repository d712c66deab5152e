' Turns the definition rows of one import scenario into four datasets keyed by scd_coddimd: K
' holds constants from scd_valcostan, F single fixed cells (Excel only), C whole columns, and M
' columns that also pass through CaricaCoddimdCollegati. CreaK, CreaF, CreaC and CreaM must run
' before an Elabora method, because the Elabora methods write into row 0 of K and F and add tables
' to C and M. Each Elabora method walks the DWIMPDIME rows for one source (Excel, Access or SQL
' Server), passes names to the Leggi readers through dttPar and logs each row to lw1. False marks
' a handled failure; any exception goes through CLN__STD.GestError and is rethrown as
' NTSException.
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class CLDDWGEND
  Inherits CLD__BASE

#Region "Import"

  '------------------------------------------------------------------
  Public Overridable Function ElaboraImportExcel(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByVal dtrDwimpsce As DataRow, ByRef dsDwimpdime As DataSet, ByRef dsK As DataSet, ByRef dsF As DataSet, ByRef dsC As DataSet, ByRef dsM As DataSet, ByVal lw1 As StreamWriter) As Boolean
    '------------------------------------------------------------------
    Const NomeSub As String = "ElaboraImportExcel"
    Dim i As Integer, j As Integer, dttCelexc As New DataTable, dttMdim As DataTable, dttK As DataTable, dttF As DataTable
    Try

      ' The sheet comes from sce_nomtab and is the same for every definition row; only the cell
      ' range set below changes per row.
      ScrividttPar(dttPar, "strFoglioExcel", NTSCStr(dtrDwimpsce("sce_nomtab")))
      For i = 0 To dsDwimpdime.Tables("DWIMPDIME").Rows.Count - 1
        ' A fresh table each row is needed because C and M tables are added to dsC or dsM, and a
        ' DataTable can belong to only one DataSet at a time.
        dttCelexc = New DataTable
        With dsDwimpdime.Tables("DWIMPDIME").Rows(i)
          lw1.WriteLine("Elaborazione di import con codice " & NTSCStr(.Item("scd_coddimd")) & " riga " & NTSCStr(.Item("scd_riga")))
          ' Row and column parameters get the same scd_idcella, so the read covers that one cell.
          If NTSCStr(.Item("scd_tipocell")) = "F" Then
            ScrividttPar(dttPar, "strRigaExcel", NTSCStr(.Item("scd_idcella")))
            ScrividttPar(dttPar, "strColonnaExcel", NTSCStr(.Item("scd_idcella")))
          ElseIf NTSCStr(.Item("scd_tipocell")) = "C" Or NTSCStr(.Item("scd_tipocell")) = "M" Then
            ' The range runs from scd_icol joined with sce_rigain to scd_icol joined with "65536";
            ' for example icol "B" and rigain "3" give "B3" and "B65536".
            ScrividttPar(dttPar, "strRigaExcel", NTSCStr(.Item("scd_icol")) & NTSCStr(dtrDwimpsce("sce_rigain")))
            ScrividttPar(dttPar, "strColonnaExcel", NTSCStr(.Item("scd_icol")) & "65536")
          End If
          ' K takes its value from scd_valcostan, and E has no case below, so E rows are only
          ' logged.
          If Not NTSCStr(.Item("scd_tipocell")) = "K" And Not NTSCStr(.Item("scd_tipocell")) = "E" Then
            dttCelexc.Clear()
            ' A failed read returns False at once; columns and tables from earlier rows stay in
            ' the datasets.
            If Not LeggiExcel(dttPar, dsTabScen, dttCelexc) Then
              Return False
            End If
          End If

          Select Case NTSCStr(.Item("scd_tipocell"))
            Case "K"
              ' A second K or F row with the same scd_coddimd makes Columns.Add throw; the Catch
              ' below rethrows it as NTSException.
              dsK.Tables("K").Columns.Add(NTSCStr(.Item("scd_coddimd")))
              dsK.Tables("K").Rows(0).Item(NTSCStr(.Item("scd_coddimd"))) = NTSCStr(.Item("scd_valcostan"))
              dsK.AcceptChanges()
            Case "F"
              dsF.Tables("F").Columns.Add(NTSCStr(.Item("scd_coddimd")))
              ' A cell that reads back with no rows or no columns stops the whole import with
              ' False.
              If dttCelexc.Rows.Count = 0 Or dttCelexc.Columns.Count = 0 Then
                lw1.WriteLine("Cella unica fissa: " & NTSCStr(.Item("scd_idcella")) & " non esistente")
                Return False
              End If
              ' Only the first value read is kept, as a string, in the single row CreaF created.
              dsF.Tables("F").Rows(0).Item(NTSCStr(.Item("scd_coddimd"))) = NTSCStr(dttCelexc.Rows(0).Item(0))
              dsF.AcceptChanges()
            Case "C"
              ' Column 0 is renamed to scd_coddimd so the value column is found by that code; any
              ' other columns read are left as they are.
              dttCelexc.Columns(0).ColumnName = NTSCStr(.Item("scd_coddimd"))
              dsC.Tables.Add(dttCelexc)
              dsC.AcceptChanges()
            Case "M"
              dttCelexc.Columns(0).ColumnName = NTSCStr(.Item("scd_coddimd"))
              dttCelexc.Columns.Add("scd_riga")
              ' scd_riga is set only on row 0; if the read returned no rows, Rows(0) throws and
              ' the Catch rethrows it.
              dttCelexc.Rows(0).Item("scd_riga") = NTSCStr(.Item("scd_riga"))
              dttCelexc.AcceptChanges()
              ' CaricaCoddimdCollegati runs with 1, 2 and 3 in that order before the table joins
              ' dsM; any False return stops the import.
              If Not CaricaCoddimdCollegati(dttPar, dttCelexc, dsM, dsDwimpdime.Tables("DWIMPDIME").Rows(i), dsTabScen, 1) Then Return False
              If Not CaricaCoddimdCollegati(dttPar, dttCelexc, dsM, dsDwimpdime.Tables("DWIMPDIME").Rows(i), dsTabScen, 2) Then Return False
              If Not CaricaCoddimdCollegati(dttPar, dttCelexc, dsM, dsDwimpdime.Tables("DWIMPDIME").Rows(i), dsTabScen, 3) Then Return False
              dsM.Tables.Add(dttCelexc)
              dsM.AcceptChanges()
          End Select
          Select Case NTSCStr(.Item("scd_tipocell"))
            Case "C", "M"
              ' Trailing rows whose first value is empty are removed from the bottom up, stopping
              ' at the first non-empty one; for "a", "", "b", "", "" the last two go and the
              ' middle "" stays. The table is already in dsC or dsM, and that same instance is
              ' trimmed.
              For j = dttCelexc.Rows.Count - 1 To 0 Step -1
                If NTSCStr(dttCelexc.Rows(j).Item(0)) = "" Then
                  dttCelexc.Rows.Remove(dttCelexc.Rows(j))
                Else
                  Exit For
                End If
              Next j
              dttCelexc.AcceptChanges()
          End Select
        End With
      Next i
      Return True
    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, NomeSub, oApp.InfoError))
    End Try
  End Function

  '------------------------------------------------------------------
  Public Overridable Function ElaboraImportAccess(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByVal dtrDwimpsce As DataRow, ByRef dsDwimpdime As DataSet, ByRef dsK As DataSet, ByRef dsF As DataSet, ByRef dsC As DataSet, ByRef dsM As DataSet, ByVal lw1 As StreamWriter) As Boolean
    '------------------------------------------------------------------
    Const NomeSub As String = "ElaboraImportAccess"
    Dim i As Integer, j As Integer, dttCel As New DataTable, dttMdim As DataTable, dttK As DataTable, dttF As DataTable, dttAcc As New DataTable
    Try

      ' The field list is reset here, so nothing from an earlier call is carried into the read.
      ScrividttPar(dttPar, "strTabellaAccess", NTSCStr(dtrDwimpsce("sce_nomtab")))
      ScrividttPar(dttPar, "strCampoAccess", "")
      For i = 0 To dsDwimpdime.Tables("DWIMPDIME").Rows.Count - 1
        With dsDwimpdime.Tables("DWIMPDIME").Rows(i)
          If NTSCStr(.Item("scd_tipocell")) = "C" Or NTSCStr(.Item("scd_tipocell")) = "M" Then
            ' Each C or M column is passed with a ", " suffix; for columns A, B and X the value
            ' becomes "A, B, X, " before the cut below.
            AccodadttPar(dttPar, "strCampoAccess", NTSCStr(.Item("scd_icol")) & ", ")
          End If
        End With
      Next i
      ' The last two characters, the final ", ", are cut; with no C or M rows the source is not
      ' read at all and dttAcc stays empty.
      If Len(LeggidttPar(dttPar, "strCampoAccess")) > 0 Then
        ScrividttPar(dttPar, "strCampoAccess", Left(LeggidttPar(dttPar, "strCampoAccess"), _
        Len(LeggidttPar(dttPar, "strCampoAccess")) - 2))
        ' The table is read once for all columns; each C or M row later takes its own column from
        ' this shared result.
        LeggiAccess(dttPar, dsTabScen, dttAcc)
      End If

      For i = 0 To dsDwimpdime.Tables("DWIMPDIME").Rows.Count - 1
        dttCel = New DataTable
        With dsDwimpdime.Tables("DWIMPDIME").Rows(i)
          lw1.WriteLine("Elaborazione di import con codice " & NTSCStr(.Item("scd_coddimd")) & " riga " & NTSCStr(.Item("scd_riga")))
          ' F rows get no handling for this source, so dsF is left untouched.
          If NTSCStr(.Item("scd_tipocell")) = "F" Then
          Else
            ' strCampoAccess now holds only this row's column, which the column filters below
            ' compare against.
            ScrividttPar(dttPar, "strCampoAccess", NTSCStr(.Item("scd_icol")))
            Select Case NTSCStr(.Item("scd_tipocell"))
              Case "K"
                dsK.Tables("K").Columns.Add(NTSCStr(.Item("scd_coddimd")))
                dsK.Tables("K").Rows(0).Item(NTSCStr(.Item("scd_coddimd"))) = NTSCStr(.Item("scd_valcostan"))
                dsK.AcceptChanges()
              Case "F"
              Case "C"
                ' Copying keeps dttAcc intact for later rows and gives dsC a separate table
                ' instance.
                dttCel = dttAcc.Copy()
                ' Looping backwards lets columns be removed without shifting the ones still to be
                ' checked; only the column named exactly as scd_icol survives, and if none
                ' matches, Columns(0) throws.
                For j = dttCel.Columns.Count - 1 To 0 Step -1
                  If Not dttCel.Columns(j).ColumnName = LeggidttPar(dttPar, "strCampoAccess") Then
                    dttCel.Columns.Remove(dttCel.Columns(j))
                  End If
                Next j
                dttCel.AcceptChanges()
                dttCel.Columns(0).ColumnName = NTSCStr(.Item("scd_coddimd"))
                dsC.Tables.Add(dttCel)
                dsC.AcceptChanges()
              Case "M"
                dttCel = dttAcc.Copy()
                For j = dttCel.Columns.Count - 1 To 0 Step -1
                  If Not dttCel.Columns(j).ColumnName = LeggidttPar(dttPar, "strCampoAccess") Then
                    dttCel.Columns.Remove(dttCel.Columns(j))
                  End If
                Next j
                dttCel.AcceptChanges()
                dttCel.Columns(0).ColumnName = NTSCStr(.Item("scd_coddimd"))
                dttCel.Columns.Add("scd_riga")
                ' scd_riga is set on row 0 only; a read that returned no rows makes Rows(0) throw.
                dttCel.Rows(0).Item("scd_riga") = NTSCStr(.Item("scd_riga"))
                dttCel.AcceptChanges()
                ' Same order as the Excel path: values 1, 2 and 3, and a False stops the import
                ' before dsM gets this table.
                If Not CaricaCoddimdCollegati(dttPar, dttCel, dsM, dsDwimpdime.Tables("DWIMPDIME").Rows(i), dsTabScen, 1) Then Return False
                If Not CaricaCoddimdCollegati(dttPar, dttCel, dsM, dsDwimpdime.Tables("DWIMPDIME").Rows(i), dsTabScen, 2) Then Return False
                If Not CaricaCoddimdCollegati(dttPar, dttCel, dsM, dsDwimpdime.Tables("DWIMPDIME").Rows(i), dsTabScen, 3) Then Return False
                dsM.Tables.Add(dttCel)
                dsM.AcceptChanges()
            End Select
          End If
        End With
      Next i
      Return True
    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, NomeSub, oApp.InfoError))
    End Try
  End Function

  '------------------------------------------------------------------
  Public Overridable Function ElaboraImportSqlServer(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByVal dtrDwimpsce As DataRow, ByRef dsDwimpdime As DataSet, ByRef dsK As DataSet, ByRef dsF As DataSet, ByRef dsC As DataSet, ByRef dsM As DataSet, ByVal lw1 As StreamWriter) As Boolean
    '------------------------------------------------------------------
    Const NomeSub As String = "ElaboraImportSqlServer"
    Dim i As Integer, j As Integer, dttCel As New DataTable, dttMdim As DataTable, dttK As DataTable, dttF As DataTable, dttSqlSer As New DataTable

    Try

      ' Same two-pass flow as ElaboraImportAccess: one read for every C and M column, then one
      ' filtered copy per row.
      ScrividttPar(dttPar, "strTabellaSqlServer", NTSCStr(dtrDwimpsce("sce_nomtab")))
      ScrividttPar(dttPar, "strCampoSqlServer", "")
      For i = 0 To dsDwimpdime.Tables("DWIMPDIME").Rows.Count - 1
        With dsDwimpdime.Tables("DWIMPDIME").Rows(i)
          If NTSCStr(.Item("scd_tipocell")) = "C" Or NTSCStr(.Item("scd_tipocell")) = "M" Then
            AccodadttPar(dttPar, "strCampoSqlServer", NTSCStr(.Item("scd_icol")) & ", ")
          End If
        End With
      Next i
      ' The final ", " is cut; when no C or M rows exist, no query is made and dttSqlSer stays
      ' empty.
      If Len(LeggidttPar(dttPar, "strCampoSqlServer")) > 0 Then
        ScrividttPar(dttPar, "strCampoSqlServer", Left(LeggidttPar(dttPar, "strCampoSqlServer"), _
        Len(LeggidttPar(dttPar, "strCampoSqlServer")) - 2))
        LeggiSqlServer(dttPar, dsTabScen, dttSqlSer)
      End If

      For i = 0 To dsDwimpdime.Tables("DWIMPDIME").Rows.Count - 1
        dttCel = New DataTable
        With dsDwimpdime.Tables("DWIMPDIME").Rows(i)
          lw1.WriteLine("Elaborazione di import con codice " & NTSCStr(.Item("scd_coddimd")) & " riga " & NTSCStr(.Item("scd_riga")))
          If NTSCStr(.Item("scd_tipocell")) = "F" Then
          Else
            ' From here strCampoSqlServer names a single column for the filter, not the list used
            ' for the read.
            ScrividttPar(dttPar, "strCampoSqlServer", NTSCStr(.Item("scd_icol")))
            Select Case NTSCStr(.Item("scd_tipocell"))
              Case "K"
                dsK.Tables("K").Columns.Add(NTSCStr(.Item("scd_coddimd")))
                dsK.Tables("K").Rows(0).Item(NTSCStr(.Item("scd_coddimd"))) = NTSCStr(.Item("scd_valcostan"))
                dsK.AcceptChanges()
              Case "F"
              Case "C"
                ' Each C row gets its own copy, so dttSqlSer keeps every column for the rows after
                ' it.
                dttCel = dttSqlSer.Copy()
                For j = dttCel.Columns.Count - 1 To 0 Step -1
                  If Not dttCel.Columns(j).ColumnName = LeggidttPar(dttPar, "strCampoSqlServer") Then
                    dttCel.Columns.Remove(dttCel.Columns(j))
                  End If
                Next j
                dttCel.AcceptChanges()
                dttCel.Columns(0).ColumnName = NTSCStr(.Item("scd_coddimd"))
                dsC.Tables.Add(dttCel)
                dsC.AcceptChanges()
              Case "M"
                ' M rows filter the same way, then add scd_riga on row 0 and go through
                ' CaricaCoddimdCollegati before joining dsM.
                dttCel = dttSqlSer.Copy()
                For j = dttCel.Columns.Count - 1 To 0 Step -1
                  If Not dttCel.Columns(j).ColumnName = LeggidttPar(dttPar, "strCampoSqlServer") Then
                    dttCel.Columns.Remove(dttCel.Columns(j))
                  End If
                Next j
                dttCel.AcceptChanges()
                dttCel.Columns(0).ColumnName = NTSCStr(.Item("scd_coddimd"))
                dttCel.Columns.Add("scd_riga")
                dttCel.Rows(0).Item("scd_riga") = NTSCStr(.Item("scd_riga"))
                dttCel.AcceptChanges()
                If Not CaricaCoddimdCollegati(dttPar, dttCel, dsM, dsDwimpdime.Tables("DWIMPDIME").Rows(i), dsTabScen, 1) Then Return False
                If Not CaricaCoddimdCollegati(dttPar, dttCel, dsM, dsDwimpdime.Tables("DWIMPDIME").Rows(i), dsTabScen, 2) Then Return False
                If Not CaricaCoddimdCollegati(dttPar, dttCel, dsM, dsDwimpdime.Tables("DWIMPDIME").Rows(i), dsTabScen, 3) Then Return False
                dsM.Tables.Add(dttCel)
                dsM.AcceptChanges()
            End Select
          End If
        End With
      Next i
      Return True
    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, NomeSub, oApp.InfoError))
    End Try
  End Function

  '------------------------------------------------------------------
  Public Overridable Function CreaK(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByRef dsK As DataSet) As Boolean
    '------------------------------------------------------------------
    Const NomeSub As String = "CreaK"

    Try

      ' Being ByRef, this replaces the caller's dataset, so K values from an earlier import are
      ' dropped.
      dsK = New DataSet
      dsK.Tables.Add("K")
      dsK.Tables("K").Rows.Add() 'aggiungo la riga per la cella
      ' The Elabora methods write into this one row by adding a column per K code, so K always
      ' holds a single row.
      dsK.Tables("K").AcceptChanges()

      Return True
    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, NomeSub, oApp.InfoError))
    End Try

  End Function

  '------------------------------------------------------------------
  Public Overridable Function CreaF(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByRef dsF As DataSet) As Boolean
    '------------------------------------------------------------------
    Const NomeSub As String = "CreaF"

    Try

      ' Replaces the caller's dsF; ElaboraImportExcel then adds one column per F code to the
      ' single row below.
      dsF = New DataSet
      dsF.Tables.Add("F")
      dsF.Tables("F").Rows.Add() 'aggiungo la riga per la cella
      dsF.Tables("F").AcceptChanges()


      Return True
    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, NomeSub, oApp.InfoError))
    End Try

  End Function

  '------------------------------------------------------------------
  Public Overridable Function CreaC(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByRef dsC As DataSet) As Boolean
    '------------------------------------------------------------------
    Const NomeSub As String = "CreaC"

    Try

      ' Starts with no tables; each C row adds its own one-column table.
      dsC = New DataSet

      Return True
    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, NomeSub, oApp.InfoError))
    End Try

  End Function

  '------------------------------------------------------------------
  Public Overridable Function CreaM(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByRef dsM As DataSet) As Boolean
    '------------------------------------------------------------------
    Const NomeSub As String = "CreaM"

    Try

      ' Starts with no tables; each M row adds a table carrying its value column and scd_riga.
      dsM = New DataSet

      Return True
    Catch ex As Exception
      Throw New NTSException(CLN__STD.GestError(ex, Me, NomeSub, oApp.InfoError))
    End Try

  End Function


#End Region
End Class
