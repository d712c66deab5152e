' Builds a readable change log for a saved document by comparing the snapshot held in dsDocOpen
' with the current tables of the class (dttET, dttEC, dttECIMP, dttECTC and the tables of
' dsShared). The header is handed whole to oCldBoll.ScriviActLogGeneraDatiLog. Each row table is
' then walked in turn: first the snapshot rows that no longer have a current match, then the
' current rows that are new or differ field by field. Rows are matched on their row key, which is
' composite for activity and work-centre rows. The snapshot must be filled before the call,
' because a successful call empties it whatever the state.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.FileIO
Imports System.Text
Imports SytaVan.CLN__STD

Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU


  ''' <summary>
  ''' Returns the log text when oApp.ScriviActlog2 is set and strState is "U", an empty string when
  ''' either condition fails, and "*" followed by the exception text if anything in the body throws.
  ''' Being Overridable, it can be replaced whole by a derived class. Throughout, dsDocOpen is read
  ''' as the state before editing and the dttXX and dsShared tables as the state after, so both must
  ''' describe the same document.
  ''' </summary>
  Public Overridable Function SalvaDocumento_TrackChanges(ByVal strState As String) As String
    Try
      ' The whole log is gathered here and turned into a string only at the end, so a partial log
      ' is lost if an exception is caught.
      Dim sb As New System.Text.StringBuilder()

      ' Only an update is compared. With any other state, or with logging off, the comparison is
      ' skipped but the snapshot is still cleared below.
      If oApp.ScriviActlog2 And strState = "U" Then
        ' Recupero i dati delle tabelle
        sb.AppendLine(oApp.Tr(Me, 129176049337099621, "--> Testata documento:"))
        ' The header is not diffed here: it is logged through ScriviActLogGeneraDatiLog with
        ' prefix "et_". dttET must hold at least one row, otherwise Rows(0) throws and the method
        ' returns the "*" error text.
        sb.AppendLine(oCldBoll.ScriviActLogGeneraDatiLog(Me.dttET.Rows(0), "et_"))

        '--> Righe del corpo cancellate
        For Each r As DataRow In Me.dsDocOpen.Tables("CORPO").Select("", "ec_riga")
          ' Deleted-row detection: each snapshot CORPO row, taken in ec_riga order, is looked up
          ' in dttEC by the same ec_riga, and no match means the row was removed. The filter is
          ' built by concatenating the key, so the key must format as a valid Select literal.
          ' Example: snapshot rows 1, 2, 3 and current rows 1, 3 log only row 2 as deleted.
          If Me.dttEC.Select("ec_riga = " & r("ec_riga").ToString()).Length = 0 Then
            ' The deletion heading ends with a colon because the row's logged fields follow it,
            ' one per line.
            sb.AppendLine(vbCrLf & oApp.Tr(Me, 129176049337099622, "--> Riga corpo |" & r("ec_riga").ToString() & "| cancellata:"))

            For Each cl As DataColumn In r.Table.Columns
              ' Column names are lowered once, so the prefix, suffix and masking tests below do
              ' not depend on the case used in the schema. The lowered name is also what appears
              ' in the log.
              Dim strcol As String = cl.ColumnName.ToLower
              ' Columns ending in _ultagg are left out in every section, so a change limited to
              ' them never produces a line.
              If Not strcol.EndsWith("_ultagg") Then

                ' Only columns with the section prefix or one of the hh_, qq_, pers_ prefixes are
                ' logged. Any other column in the row is ignored, both here and in the change
                ' comparison.
                If strcol.StartsWith("ec_") OrElse strcol.StartsWith("hh_") OrElse strcol.StartsWith("qq_") OrElse strcol.StartsWith("pers_") Then
                  ' Any column whose name contains pass or pwd is masked, so its value never
                  ' reaches the log, for deleted rows and changed rows alike.
                  If strcol.Contains("pass") OrElse strcol.Contains("pwd") Then
                    sb.AppendLine(strcol & ": ***=>***")
                  Else
                    ' The Original version of the snapshot row is read, so the row must have one.
                    ' A row in Added state would throw and end in the Catch.
                    sb.AppendLine(strcol & ": " & NTSCStr(r(cl, DataRowVersion.Original)))
                  End If
                End If
              End If
            Next

          End If
        Next

        '--> Righe del corpo aggiunte o modificate
        For Each riga As DataRow In Me.dttEC.Select("", "ec_riga")
          ' Leggo le righe vecchie e nuove
          Dim r_new As DataRow() = Me.dsDocOpen.Tables("CORPO").Select("ec_riga = " & riga("ec_riga").ToString())
          ' r_new holds the matching snapshot row, and the current row riga is compared against
          ' r_new(0). An empty result means the row exists only now, and it is logged as added
          ' with no field detail.
          If r_new.Length = 0 Then
            sb.AppendLine(vbCrLf & oApp.Tr(Me, 129176049337099623, "--> Riga corpo |" & riga("ec_riga").ToString() & "| aggiunta"))
          Else
            ' salva starts True and is cleared at the first differing column. The "modificata"
            ' heading is therefore written at most once per row, and only when at least one logged
            ' column changed; a row with no differences writes nothing.
            Dim salva As Boolean = True

            For Each cl As DataColumn In riga.Table.Columns
              Dim strcol As String = cl.ColumnName.ToLower
              If Not strcol.EndsWith("_ultagg") Then
                If strcol.StartsWith("ec_") OrElse strcol.StartsWith("hh_") OrElse strcol.StartsWith("qq_") OrElse strcol.StartsWith("pers_") Then
                  ' Both values pass through NTSCStr before comparing, so the test is on their
                  ' converted forms rather than on the raw objects. If the key appears more than
                  ' once in the snapshot, only the first match r_new(0) is used.
                  If NTSCStr(riga(strcol)) <> NTSCStr(r_new(0)(strcol)) Then
                    If salva Then
                      ' Each heading is preceded by vbCrLf, which leaves a blank line between row
                      ' blocks in the log.
                      sb.AppendLine(vbCrLf & oApp.Tr(Me, 129176049337099624, "--> Riga corpo |" & riga("ec_riga").ToString() & "| modificata"))
                    End If
                    salva = False
                    If strcol.Contains("pass") OrElse strcol.Contains("pwd") Then
                      sb.AppendLine(strcol & ": ***=>***")
                    Else
                      ' Each change is written snapshot value first, then current value. Example:
                      ' a logged ec_ column that held 5 when opened and holds 7 now produces the
                      ' line "name: 5 -> 7" under the row heading.
                      sb.AppendLine(strcol & ": " & NTSCStr(r_new(0)(strcol)) & " -> " & NTSCStr(riga(strcol)))
                    End If
                  End If
                End If
              End If
            Next
          End If

        Next


        '--> Righe del corpo import. cancellate
        If Me.dsShared.Tables("CORPOIMP") IsNot Nothing Then

          ' Same deleted-row pass for CORPOIMP against dttECIMP. It runs only when dsShared has a
          ' CORPOIMP table, while the loop reads the CORPOIMP table of dsDocOpen and dttECIMP, so
          ' those must exist whenever dsShared has one.
          For Each r As DataRow In Me.dsDocOpen.Tables("CORPOIMP").Select("", "ec_riga")
            If Me.dttECIMP.Select("ec_riga = " & r("ec_riga").ToString()).Length = 0 Then
              sb.AppendLine(vbCrLf & oApp.Tr(Me, 129176049337099625, "--> Riga corpo imp. |" & r("ec_riga").ToString() & "| cancellata:"))
              For Each cl As DataColumn In r.Table.Columns
                Dim strcol As String = cl.ColumnName.ToLower
                If Not strcol.EndsWith("_ultagg") Then
                  If strcol.StartsWith("ec_") OrElse strcol.StartsWith("hh_") OrElse strcol.StartsWith("qq_") OrElse strcol.StartsWith("pers_") Then
                    If strcol.Contains("pass") OrElse strcol.Contains("pwd") Then
                      sb.AppendLine(strcol & ": ***=>***")
                    Else
                      sb.AppendLine(strcol & ": " & NTSCStr(r(cl, DataRowVersion.Original)))
                    End If
                  End If
                End If
              Next
            End If
          Next
        End If
        '--> Righe del corpo import. aggiunte o modificate
        If Me.dttECIMP IsNot Nothing Then
          ' Added or changed CORPOIMP rows, guarded on dttECIMP. The snapshot lookup expects
          ' dsDocOpen to have a CORPOIMP table whenever dttECIMP is set.
          For Each riga As DataRow In Me.dttECIMP.Select("", "ec_riga")
            ' Leggo le righe vecchie e nuove
            Dim r_new As DataRow() = Me.dsDocOpen.Tables("CORPOIMP").Select("ec_riga = " & riga("ec_riga").ToString())
            If r_new.Length = 0 Then
              sb.AppendLine(vbCrLf & oApp.Tr(Me, 129176049337099626, "--> Riga corpo imp. |" & riga("ec_riga").ToString() & "| aggiunta"))
            Else
              Dim salva As Boolean = True
              For Each cl As DataColumn In riga.Table.Columns
                Dim strcol As String = cl.ColumnName.ToLower
                If Not strcol.EndsWith("_ultagg") Then
                  If strcol.StartsWith("ec_") OrElse strcol.StartsWith("hh_") OrElse strcol.StartsWith("qq_") OrElse strcol.StartsWith("pers_") Then
                    If NTSCStr(riga(strcol)) <> NTSCStr(r_new(0)(strcol)) Then
                      If salva Then
                        sb.AppendLine(vbCrLf & oApp.Tr(Me, 129176049337099627, "--> Riga corpo imp. |" & riga("ec_riga").ToString() & "| modificata"))
                      End If
                      salva = False
                      If strcol.Contains("pass") OrElse strcol.Contains("pwd") Then
                        sb.AppendLine(strcol & ": ***=>***")
                      Else
                        sb.AppendLine(strcol & ": " & NTSCStr(r_new(0)(strcol)) & " -> " & NTSCStr(riga(strcol)))
                      End If
                    End If
                  End If
                End If
              Next
            End If
          Next
        End If

        '--> Righe del corpo campi TC cancellate
        If Me.dsDocOpen.Tables("CORPOTC") IsNot Nothing Then
          ' CORPOTC follows the same two passes: deletions are guarded on the snapshot table,
          ' additions and changes on dttECTC.
          For Each r As DataRow In Me.dsDocOpen.Tables("CORPOTC").Select("", "ec_riga")
            If Me.dttECTC.Select("ec_riga = " & r("ec_riga").ToString()).Length = 0 Then
              sb.AppendLine(vbCrLf & oApp.Tr(Me, 129176049337099628, "--> Riga corpo TC |" & r("ec_riga").ToString() & "| cancellata:"))
              For Each cl As DataColumn In r.Table.Columns
                Dim strcol As String = cl.ColumnName.ToLower
                If Not strcol.EndsWith("_ultagg") Then
                  If strcol.StartsWith("ec_") OrElse strcol.StartsWith("hh_") OrElse strcol.StartsWith("qq_") OrElse strcol.StartsWith("pers_") Then
                    If strcol.Contains("pass") OrElse strcol.Contains("pwd") Then
                      sb.AppendLine(strcol & ": ***=>***")
                    Else
                      sb.AppendLine(strcol & ": " & NTSCStr(r(cl, DataRowVersion.Original)))
                    End If
                  End If
                End If
              Next
            End If
          Next
        End If
        '--> Righe del corpo campi TC aggiunte o modificate
        If Me.dttECTC IsNot Nothing Then
          For Each riga As DataRow In Me.dttECTC.Select("", "ec_riga")
            ' Leggo le righe vecchie e nuove
            Dim r_new As DataRow() = Me.dsDocOpen.Tables("CORPOTC").Select("ec_riga = " & riga("ec_riga").ToString())
            If r_new.Length = 0 Then
              sb.AppendLine(vbCrLf & oApp.Tr(Me, 129176049337099629, "--> Riga corpo TC |" & riga("ec_riga").ToString() & "| aggiunta"))
            Else
              Dim salva As Boolean = True
              For Each cl As DataColumn In riga.Table.Columns
                Dim strcol As String = cl.ColumnName.ToLower
                If Not strcol.EndsWith("_ultagg") Then
                  If strcol.StartsWith("ec_") OrElse strcol.StartsWith("hh_") OrElse strcol.StartsWith("qq_") OrElse strcol.StartsWith("pers_") Then
                    If NTSCStr(riga(strcol)) <> NTSCStr(r_new(0)(strcol)) Then
                      If salva Then
                        sb.AppendLine(vbCrLf & oApp.Tr(Me, 129176049337099631, "--> Riga corpo TC |" & riga("ec_riga").ToString() & "| modificata"))
                      End If
                      salva = False
                      If strcol.Contains("pass") OrElse strcol.Contains("pwd") Then
                        sb.AppendLine(strcol & ": ***=>***")
                      Else
                        sb.AppendLine(strcol & ": " & NTSCStr(r_new(0)(strcol)) & " -> " & NTSCStr(riga(strcol)))
                      End If
                    End If
                  End If
                End If
              Next
            End If
          Next
        End If

        '--> Righe del movim. matricole cancellate
        If Me.dsDocOpen.Tables("MOVMATR") IsNot Nothing Then
          ' From here on the current tables come from dsShared. The guard checks only the snapshot
          ' table, so dsShared must carry a MOVMATR table too, or Select on Nothing throws into
          ' the Catch. Rows are keyed on mma_riga, and the logged columns are mma_ plus the common
          ' prefixes.
          For Each r As DataRow In Me.dsDocOpen.Tables("MOVMATR").Select("", "mma_riga")
            If Me.dsShared.Tables("MOVMATR").Select("mma_riga = " & r("mma_riga").ToString()).Length = 0 Then
              sb.AppendLine(vbCrLf & oApp.Tr(Me, 133147096195178945, "--> Riga movim. matricole |" & r("mma_riga").ToString() & "| cancellata:"))
              For Each cl As DataColumn In r.Table.Columns
                Dim strcol As String = cl.ColumnName.ToLower
                If Not strcol.EndsWith("_ultagg") Then
                  If strcol.StartsWith("mma_") OrElse strcol.StartsWith("hh_") OrElse strcol.StartsWith("qq_") OrElse strcol.StartsWith("pers_") Then
                    If strcol.Contains("pass") OrElse strcol.Contains("pwd") Then
                      sb.AppendLine(strcol & ": ***=>***")
                    Else
                      sb.AppendLine(strcol & ": " & NTSCStr(r(cl, DataRowVersion.Original)))
                    End If
                  End If
                End If
              Next
            End If
          Next
          '--> Righe del movim. matricole aggiunte o modificate
          For Each riga As DataRow In Me.dsShared.Tables("MOVMATR").Select("", "mma_riga")
            ' Leggo le righe vecchie e nuove
            Dim r_new As DataRow() = Me.dsDocOpen.Tables("MOVMATR").Select("mma_riga = " & riga("mma_riga").ToString())
            ' Both MOVMATR passes sit inside the same guard. Without a snapshot table, neither
            ' deletions nor additions are logged for this section.
            If r_new.Length = 0 Then
              sb.AppendLine(vbCrLf & oApp.Tr(Me, 133147096301725142, "--> Riga movim. matricole |" & riga("mma_riga").ToString() & "| aggiunta"))
            Else
              Dim salva As Boolean = True
              For Each cl As DataColumn In riga.Table.Columns
                Dim strcol As String = cl.ColumnName.ToLower
                If Not strcol.EndsWith("_ultagg") Then
                  If strcol.StartsWith("mma_") OrElse strcol.StartsWith("hh_") OrElse strcol.StartsWith("qq_") OrElse strcol.StartsWith("pers_") Then
                    If NTSCStr(riga(strcol)) <> NTSCStr(r_new(0)(strcol)) Then
                      If salva Then
                        sb.AppendLine(vbCrLf & oApp.Tr(Me, 133147096394036444, "--> Riga movim. matricole |" & riga("mma_riga").ToString() & "| modificata"))
                      End If
                      salva = False
                      If strcol.Contains("pass") OrElse strcol.Contains("pwd") Then
                        sb.AppendLine(strcol & ": ***=>***")
                      Else
                        sb.AppendLine(strcol & ": " & NTSCStr(r_new(0)(strcol)) & " -> " & NTSCStr(riga(strcol)))
                      End If
                    End If
                  End If
                End If
              Next
            End If
          Next
        End If

        '--> Righe del movim. materiali/conai cancellate
        If Me.dsDocOpen.Tables("MOVCONA") IsNot Nothing Then
          ' MOVCONA reuses the mma_riga key and mma_ column prefix of MOVMATR, with its own
          ' headings.
          For Each r As DataRow In Me.dsDocOpen.Tables("MOVCONA").Select("", "mma_riga")
            If Me.dsShared.Tables("MOVCONA").Select("mma_riga = " & r("mma_riga").ToString()).Length = 0 Then
              sb.AppendLine(vbCrLf & oApp.Tr(Me, 133147085346430079, "--> Riga movim. mater. conai |" & r("mma_riga").ToString() & "| cancellata:"))
              For Each cl As DataColumn In r.Table.Columns
                Dim strcol As String = cl.ColumnName.ToLower
                If Not strcol.EndsWith("_ultagg") Then
                  If strcol.StartsWith("mma_") OrElse strcol.StartsWith("hh_") OrElse strcol.StartsWith("qq_") OrElse strcol.StartsWith("pers_") Then
                    If strcol.Contains("pass") OrElse strcol.Contains("pwd") Then
                      sb.AppendLine(strcol & ": ***=>***")
                    Else
                      sb.AppendLine(strcol & ": " & NTSCStr(r(cl, DataRowVersion.Original)))
                    End If
                  End If
                End If
              Next
            End If
          Next
          '--> Righe del movim. materiali/conai aggiunte o modificate
          For Each riga As DataRow In Me.dsShared.Tables("MOVCONA").Select("", "mma_riga")
            ' Leggo le righe vecchie e nuove
            Dim r_new As DataRow() = Me.dsDocOpen.Tables("MOVCONA").Select("mma_riga = " & riga("mma_riga").ToString())
            ' A current MOVCONA row is added when no snapshot row shares its mma_riga.
            If r_new.Length = 0 Then
              sb.AppendLine(vbCrLf & oApp.Tr(Me, 133147085403066960, "--> Riga movim. mater. conai |" & riga("mma_riga").ToString() & "| aggiunta"))
            Else
              Dim salva As Boolean = True
              For Each cl As DataColumn In riga.Table.Columns
                Dim strcol As String = cl.ColumnName.ToLower
                If Not strcol.EndsWith("_ultagg") Then
                  If strcol.StartsWith("mma_") OrElse strcol.StartsWith("hh_") OrElse strcol.StartsWith("qq_") OrElse strcol.StartsWith("pers_") Then
                    If NTSCStr(riga(strcol)) <> NTSCStr(r_new(0)(strcol)) Then
                      If salva Then
                        sb.AppendLine(vbCrLf & oApp.Tr(Me, 133147085436120423, "--> Riga movim. mater. conai |" & riga("mma_riga").ToString() & "| modificata"))
                      End If
                      salva = False
                      If strcol.Contains("pass") OrElse strcol.Contains("pwd") Then
                        sb.AppendLine(strcol & ": ***=>***")
                      Else
                        sb.AppendLine(strcol & ": " & NTSCStr(r_new(0)(strcol)) & " -> " & NTSCStr(riga(strcol)))
                      End If
                    End If
                  End If
                End If
              Next
            End If
          Next
        End If

        '--> Righe del movimento conto lavoro cancellate
        If Me.dsDocOpen.Tables("MOVCLA") IsNot Nothing Then
          ' MOVCLA rows are keyed on mc_progr instead of a row number, and mc_ is the logged
          ' column prefix.
          For Each r As DataRow In Me.dsDocOpen.Tables("MOVCLA").Select("", "mc_progr")
            If Me.dsShared.Tables("MOVCLA").Select("mc_progr = " & r("mc_progr").ToString()).Length = 0 Then
              sb.AppendLine(vbCrLf & oApp.Tr(Me, 133147095470547012, "--> Riga movim. conto lavoro |" & r("mc_progr").ToString() & "| cancellata:"))
              For Each cl As DataColumn In r.Table.Columns
                Dim strcol As String = cl.ColumnName.ToLower
                If Not strcol.EndsWith("_ultagg") Then
                  If strcol.StartsWith("mc_") OrElse strcol.StartsWith("hh_") OrElse strcol.StartsWith("qq_") OrElse strcol.StartsWith("pers_") Then
                    If strcol.Contains("pass") OrElse strcol.Contains("pwd") Then
                      sb.AppendLine(strcol & ": ***=>***")
                    Else
                      sb.AppendLine(strcol & ": " & NTSCStr(r(cl, DataRowVersion.Original)))
                    End If
                  End If
                End If
              Next
            End If
          Next
          '--> Righe del movimento conto lavoro aggiunte o modificate
          For Each riga As DataRow In Me.dsShared.Tables("MOVCLA").Select("", "mc_progr")
            ' Leggo le righe vecchie e nuove
            Dim r_new As DataRow() = Me.dsDocOpen.Tables("MOVCLA").Select("mc_progr = " & riga("mc_progr").ToString())
            If r_new.Length = 0 Then
              sb.AppendLine(vbCrLf & oApp.Tr(Me, 133147095585141708, "--> Riga movim. conto lavoro |" & riga("mc_progr").ToString() & "| aggiunta"))
            Else
              Dim salva As Boolean = True
              For Each cl As DataColumn In riga.Table.Columns
                Dim strcol As String = cl.ColumnName.ToLower
                If Not strcol.EndsWith("_ultagg") Then
                  If strcol.StartsWith("mc_") OrElse strcol.StartsWith("hh_") OrElse strcol.StartsWith("qq_") OrElse strcol.StartsWith("pers_") Then
                    If NTSCStr(riga(strcol)) <> NTSCStr(r_new(0)(strcol)) Then
                      If salva Then
                        sb.AppendLine(vbCrLf & oApp.Tr(Me, 133147095709043814, "--> Riga movim. conto lavoro |" & riga("mc_progr").ToString() & "| modificata"))
                      End If
                      salva = False
                      If strcol.Contains("pass") OrElse strcol.Contains("pwd") Then
                        sb.AppendLine(strcol & ": ***=>***")
                      Else
                        sb.AppendLine(strcol & ": " & NTSCStr(r_new(0)(strcol)) & " -> " & NTSCStr(riga(strcol)))
                      End If
                    End If
                  End If
                End If
              Next
            End If
          Next
        End If


        '--> Righe del corpo attività cancellate
        If Me.dsDocOpen.Tables("ATTIVIT") IsNot Nothing Then
          ' Activity rows need a composite key: a row is matched only when both at_riga and
          ' at_fase agree. A row whose phase changed is therefore logged as deleted under the old
          ' pair and added under the new one. Example: snapshot (1, 10) and current (1, 20) give
          ' one deletion and one addition.
          For Each r As DataRow In Me.dsDocOpen.Tables("ATTIVIT").Select("", "at_riga, at_fase")
            If Me.dsShared.Tables("ATTIVIT").Select("at_riga = " & r("at_riga").ToString() & " and at_fase = " & r("at_fase").ToString()).Length = 0 Then
              sb.AppendLine(vbCrLf & oApp.Tr(Me, 129176049337099641, "--> Riga attività |" & r("at_riga").ToString() & "|, fase |" & r("at_fase").ToString() & "| cancellata:"))
              For Each cl As DataColumn In r.Table.Columns
                Dim strcol As String = cl.ColumnName.ToLower
                If Not strcol.EndsWith("_ultagg") Then
                  If strcol.StartsWith("at_") OrElse strcol.StartsWith("hh_") OrElse strcol.StartsWith("qq_") OrElse strcol.StartsWith("pers_") Then
                    If strcol.Contains("pass") OrElse strcol.Contains("pwd") Then
                      sb.AppendLine(strcol & ": ***=>***")
                    Else
                      sb.AppendLine(strcol & ": " & NTSCStr(r(cl, DataRowVersion.Original)))
                    End If
                  End If
                End If
              Next
            End If
          Next
          '--> Righe del corpo attività aggiunte o modificate
          For Each riga As DataRow In Me.dsShared.Tables("ATTIVIT").Select("", "at_riga, at_fase")
            ' Leggo le righe vecchie e nuove
            Dim r_new As DataRow() = Me.dsDocOpen.Tables("ATTIVIT").Select("at_riga = " & riga("at_riga").ToString() & " and at_fase = " & riga("at_fase").ToString())
            ' A current activity row with no snapshot partner under both keys is logged as added,
            ' without field detail.
            If r_new.Length = 0 Then
              sb.AppendLine(vbCrLf & oApp.Tr(Me, 129176049337099651, "--> Riga attività |" & riga("at_riga").ToString() & "|, fase |" & riga("at_fase").ToString() & "| aggiunta"))
            Else
              Dim salva As Boolean = True
              For Each cl As DataColumn In riga.Table.Columns
                Dim strcol As String = cl.ColumnName.ToLower
                If Not strcol.EndsWith("_ultagg") Then
                  If strcol.StartsWith("at_") OrElse strcol.StartsWith("hh_") OrElse strcol.StartsWith("qq_") OrElse strcol.StartsWith("pers_") Then
                    If NTSCStr(riga(strcol)) <> NTSCStr(r_new(0)(strcol)) Then
                      If salva Then
                        sb.AppendLine(vbCrLf & oApp.Tr(Me, 129176049337099661, "--> Riga attività |" & riga("at_riga").ToString() & "|, fase |" & riga("at_fase").ToString() & "| modificata"))
                      End If
                      salva = False
                      If strcol.Contains("pass") OrElse strcol.Contains("pwd") Then
                        sb.AppendLine(strcol & ": ***=>***")
                      Else
                        sb.AppendLine(strcol & ": " & NTSCStr(r_new(0)(strcol)) & " -> " & NTSCStr(riga(strcol)))
                      End If
                    End If
                  End If
                End If
              Next
            End If
          Next
        End If

        '--> Righe del corpo assegnazioni risorse/centri lavoro cancellate
        If Me.dsDocOpen.Tables("ASSRIS") IsNot Nothing Then
          For Each r As DataRow In Me.dsDocOpen.Tables("ASSRIS").Select("", "as_riga, as_fase")
            ' ASSRIS uses the same composite matching on as_riga and as_fase, with as_ as the
            ' logged prefix.
            If Me.dsShared.Tables("ASSRIS").Select("as_riga = " & r("as_riga").ToString() & " and as_fase = " & r("as_fase").ToString()).Length = 0 Then
              sb.AppendLine(vbCrLf & oApp.Tr(Me, 129176049337099671, "--> Riga centro lavoro |" & r("as_riga").ToString() & "|, fase |" & r("as_fase").ToString() & "| cancellata:"))
              For Each cl As DataColumn In r.Table.Columns
                Dim strcol As String = cl.ColumnName.ToLower
                If Not strcol.EndsWith("_ultagg") Then
                  If strcol.StartsWith("as_") OrElse strcol.StartsWith("hh_") OrElse strcol.StartsWith("qq_") OrElse strcol.StartsWith("pers_") Then
                    If strcol.Contains("pass") OrElse strcol.Contains("pwd") Then
                      sb.AppendLine(strcol & ": ***=>***")
                    Else
                      sb.AppendLine(strcol & ": " & NTSCStr(r(cl, DataRowVersion.Original)))
                    End If
                  End If
                End If
              Next
            End If
          Next
          '--> Righe del corpo assegnazioni risorse/centri lavoro aggiunte o modificate
          For Each riga As DataRow In Me.dsShared.Tables("ASSRIS").Select("", "as_riga, as_fase")
            ' Leggo le righe vecchie e nuove
            Dim r_new As DataRow() = Me.dsDocOpen.Tables("ASSRIS").Select("as_riga = " & riga("as_riga").ToString() & " and as_fase = " & riga("as_fase").ToString())
            If r_new.Length = 0 Then
              sb.AppendLine(vbCrLf & oApp.Tr(Me, 129176049337099681, "--> Riga centro lavoro |" & riga("as_riga").ToString() & "|, fase |" & riga("as_fase").ToString() & "| aggiunta"))
            Else
              Dim salva As Boolean = True
              For Each cl As DataColumn In riga.Table.Columns
                Dim strcol As String = cl.ColumnName.ToLower
                If Not strcol.EndsWith("_ultagg") Then
                  If strcol.StartsWith("as_") OrElse strcol.StartsWith("hh_") OrElse strcol.StartsWith("qq_") OrElse strcol.StartsWith("pers_") Then
                    If NTSCStr(riga(strcol)) <> NTSCStr(r_new(0)(strcol)) Then
                      If salva Then
                        sb.AppendLine(vbCrLf & oApp.Tr(Me, 129176049337099691, "--> Riga centro lavoro |" & riga("as_riga").ToString() & "|, fase |" & riga("as_fase").ToString() & "| modificata"))
                      End If
                      salva = False
                      If strcol.Contains("pass") OrElse strcol.Contains("pwd") Then
                        sb.AppendLine(strcol & ": ***=>***")
                      Else
                        sb.AppendLine(strcol & ": " & NTSCStr(r_new(0)(strcol)) & " -> " & NTSCStr(riga(strcol)))
                      End If
                    End If
                  End If
                End If
              Next
            End If
          Next
        End If

      End If

      ' The snapshot is emptied after every successful call, logged or not. The next save compares
      ' against empty tables unless dsDocOpen is filled again first, and in that case every
      ' current row would be reported as added.
      Me.dsDocOpen.Clear()
      ' AcceptChanges follows Clear so that the emptied tables carry no pending changes.
      Me.dsDocOpen.AcceptChanges()

      Return sb.ToString()
    Catch ex As Exception
      ' Errors are returned as text rather than rethrown. The "*" prefix sets them apart from a
      ' normal log, and the snapshot is not cleared on this path.
      Return "*" & ex.ToString()
    End Try
  End Function

End Class
