' Handles edits, pre-save checks, document paths and Word print rows for the MAIMALL table. The
' two column-change handlers share the strMai2PrevCelValue marker: the Before handler records a
' column whose value did not really change, and the After handler consumes that marker so the
' change flag and the GRIAGG event are skipped. Both handlers then call per-column methods found
' by reflection. Mai2RiempiColonneUnbound fills xx_nomedoc through RicostruisciPath.
' StampaWordAfterReadRow writes lead, person, numerator and CRM activity columns into each row
' read for printing.
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports SytaVan.CLN__STD

Partial Public Class CLECRMAIM
    Inherits CLE__WORD

    ''' <summary>
    ''' Runs before a MAIMALL cell changes: it marks no-op edits, validates with CheckCellaShort,
    ''' then invokes a public method named "Mai2BeforeColUpdate_" plus the lower-cased column name
    ''' if the runtime type has one, e.g. column MA_RIGA looks up "Mai2BeforeColUpdate_ma_riga".
    ''' </summary>
    Public Overridable Sub Mai2BeforeColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim strError As String = ""

        Try
            ' Values are compared as strings, so a proposed value equal to the current one is not
            ' a real change and only leaves the marker for Mai2AfterColUpdate.
            If ValoriUguali(e.ProposedValue.ToString, e.Row(e.Column.ColumnName).ToString) Then
                strMai2PrevCelValue = e.Column.ColumnName.ToUpper & ";"
                Exit Sub
            End If

            ' A validation failure is thrown here so that it goes through the same Catch reporting
            ' as any other error.
            If Not CheckCellaShort(e, strError) Then Throw New NTSException(strError)

            Dim mi As System.Reflection.MethodInfo
            Dim strMethodName As String
            strMethodName = "Mai2BeforeColUpdate_" & e.Column.ColumnName.ToLower
            mi = Me.GetType.GetMethod(strMethodName)
            If Not mi Is Nothing Then
                mi.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            ' When GestErrorCallThrow is true the error propagates to the caller; otherwise it is
            ' only raised as a remote event and the edit goes ahead.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub
    ''' <summary>
    ''' Runs after a MAIMALL cell changes: a column marked as unchanged by Mai2BeforeColUpdate is
    ''' unmarked and skipped; otherwise the edit sets the change flag, raises GRIAGG with
    ''' "table§column", and calls an optional "Mai2AfterColUpdate_&lt;column&gt;" method.
    ''' </summary>
    Public Overridable Sub Mai2AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try

            If strMai2PrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
                ' Removes exactly "NAME;" so the marker is used once, e.g. marker "MA_RIGA;" for
                ' column ma_riga gives Remove(0, 8), leaving an empty string.
                strMai2PrevCelValue = strMai2PrevCelValue.Remove(strMai2PrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
                Exit Sub
            End If

            bMai2HasChanges = True
            ThrowRemoteEvent(New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName))
            ' The row's pending edit is ended before the column-specific handler runs, so that
            ' handler works on the committed row values.
            e.Row.EndEdit()

            e.Row.EndEdit()
            Dim strMethodName As String
            strMethodName = "Mai2AfterColUpdate_" & e.Column.ColumnName.ToLower
            Dim mi As System.Reflection.MethodInfo
            mi = Me.GetType.GetMethod(strMethodName)
            If Not mi Is Nothing Then
                mi.Invoke(Me, New Object() {sender, e})
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
        End Try
    End Sub

    ''' <summary>
    ''' Checks added and modified MAIMALL rows before saving; it stops at the first row whose
    ''' ma_riga is 0 or is shared with another row, raising a message and returning False.
    ''' </summary>
    Public Overridable Function Mai2TestPreSalva() As Boolean
        Try
            Dim dtrMch As DataRow
            For Each dtrMch In dsMai2Shared.Tables("MAIMALL").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
                If NTSCInt(dtrMch("ma_riga")) = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 127791222114062500, "Il campo riga deve contenere un valore diverso da 0")))
                    Return False
                Else
                    ' Select with only a filter searches all current rows, unchanged ones
                    ' included, so two rows with ma_riga = 3 give a length of 2 and the save is
                    ' refused.
                    If dsMai2Shared.Tables("MAIMALL").Select("ma_riga = " & NTSCInt(dtrMch("ma_riga"))).Length > 1 Then
                        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130773826801584872, "Id riga già utilizzato")))
                        Return False
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a full document path: an absolute name (drive letter such as "C:" or a "\\" UNC
    ''' prefix) is returned unchanged. An absolute folder is joined to the name. A relative folder,
    ''' or no folder, is placed under strPath. Exactly one backslash is kept at each joint.
    ''' </summary>
    Public Overridable Function RicostruisciPath(ByVal strNomedoc As String, ByVal strCartella As String) As String
        Try
            If Mid(strNomedoc, 2, 1) = ":" Or Mid(strNomedoc, 1, 2) = "\\" Then
                Return strNomedoc
            Else
                If strCartella <> "" Then
                    If Mid(strCartella, 2, 1) = ":" Or Mid(strCartella, 1, 2) = "\\" Then
                        If Right(strCartella, 1) <> "\" Then
                            Return strCartella & "\" & strNomedoc
                        Else
                            Return strCartella & strNomedoc
                        End If
                    Else
                        ' strCartella is reused to hold folder plus name, e.g. "docs" and "a.doc"
                        ' give "docs\a.doc"; with strPath "C:\base" the result is
                        ' "C:\base\docs\a.doc".
                        If Right(strCartella, 1) <> "\" Then
                            strCartella = strCartella & "\" & strNomedoc
                        Else
                            strCartella = strCartella & strNomedoc
                        End If
                        If Right(strPath, 1) <> "\" Then
                            Return strPath & "\" & strCartella
                        Else
                            Return strPath & strCartella
                        End If
                    End If
                Else
                    ' With no folder, only strPath prefixes the name, e.g. "C:\base\" and "a.doc"
                    ' give "C:\base\a.doc".
                    If Right(strPath, 1) <> "\" Then
                        Return strPath & "\" & strNomedoc
                    Else
                        Return strPath & strNomedoc
                    End If
                End If
            End If
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Fills the unbound xx_nomedoc column of every MAIMALL row in ds from ma_nomf and ma_folder; a
    ''' row with an empty file name gets an empty path.
    ''' </summary>
    Public Overridable Function Mai2RiempiColonneUnbound(ByRef ds As DataSet) As Boolean
        Dim i As Integer
        Dim strFolder As String
        Dim dtrMch As DataRow
        Try
            For i = 0 To ds.Tables("MAIMALL").Rows.Count - 1
                dtrMch = ds.Tables("MAIMALL").Rows(i)
                If NTSCStr(dtrMch("ma_nomf")) <> "" Then
                    If NTSCStr(dtrMch("ma_folder")) = "" Then
                        strFolder = ""
                    Else
                        strFolder = NTSCStr(dtrMch("ma_folder"))
                    End If
                    dtrMch.Item("xx_nomedoc") = RicostruisciPath(NTSCStr(dtrMch("ma_nomf")), strFolder)
                Else
                    dtrMch.Item("xx_nomedoc") = ""
                End If
                dtrMch = Nothing
            Next i
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            ' Nothing returned from a Boolean function becomes False, so a handled error reports
            ' failure.
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Called for each row read for a Word print; it resets xx_lcodoppo and exits unless
    ''' opportunity generation, activity generation or activity writing is enabled. It then finds
    ''' the lead, picks the contact person and fills the numerator and CRM activity columns of that
    ''' row.
    ''' </summary>
    Public Overrides Sub StampaWordAfterReadRow(ByRef dttTable As System.Data.DataTable, ByVal nRow As Integer)
        Dim strPersona As String = ""
        Dim lleaddafo As Integer
        Dim dttGetLead As New DataTable
        Dim dsCract As DataSet = Nothing
        Dim dsCrattaco As DataSet = Nothing

        Try
            dttTable.Rows(nRow).Item("xx_lcodoppo") = 0

            If Not bStawGeneraOpportunMaim And Not bStawGeneraCractMaim And Not bStawScriviCractMaim Then
                Exit Sub
            End If

            ' For customers the lead is looked up from the an_conto account; otherwise the row
            ' already carries le_codlead.
            If strElseTipocl = "C" Then
                lleaddafo = oCldMaim.CercaLeadDaConto(strDittaCorrente, "C", CLN__STD.NTSCInt(dttTable.Rows(nRow).Item("an_conto")), 0, lModuliDittaDittMaim, lModuliExtDittaDittMaim, lModuliSupDittaDittMaim)
            Else
                lleaddafo = CLN__STD.NTSCInt(dttTable.Rows(nRow).Item("le_codlead"))
            End If

            Dim lNumoppo As Integer = 0

            ' The person comes from og_descont only when the role destination flag is on and the
            ' destination-with-role flag is off; otherwise it is le_contatt of the lead's first
            ' row, or stays empty if the lead has no row.
            If bStawckRuolodestMaim And Not bStawckDestconruoloMaim Then
                strPersona = NTSCStr(dttTable.Rows(nRow).Item("og_descont"))
            Else
                oCldMaim.GetLeads(strDittaCorrente, lleaddafo, dttGetLead)
                If dttGetLead.Rows.Count > 0 Then
                    strPersona = NTSCStr(dttGetLead.Rows(0).Item("le_contatt"))
                End If
            End If

            If bStawGeneraOpportunMaim Then
                lNumoppo = oCldMaim.LegNuma(strDittaCorrente, "C9", " ", 0, True)
                lNumoppo = oCldMaim.AggNuma(strDittaCorrente, "C9", " ", 0, lNumoppo, True, True, "", Nothing)
                ' A zero number only raises a warning; the row still gets 0 and the processing
                ' continues.
                If lNumoppo = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129157037039121554, "Prima di proseguire inizializzare il numeratore delle opportunità." & vbCrLf & "L'operazione verrà terminata.")))
                End If
                dttTable.Rows(nRow).Item("xx_lcodoppo") = lNumoppo
                dttTable.Rows(nRow).Item("xx_lcodlead") = lleaddafo
            End If

            If bStawGeneraCractMaim Then
                lNumoppo = oCldMaim.LegNuma(strDittaCorrente, "C7", " ", 0, True)
                lNumoppo = oCldMaim.AggNuma(strDittaCorrente, "C7", " ", 0, lNumoppo, True, True, "", Nothing)
                If lNumoppo = 0 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 129157037905840304, "Prima di proseguire inizializzare il numeratore delle attività." & vbCrLf & "L'operazione verrà terminata.")))
                End If
                dttTable.Rows(nRow).Item("xx_lcodcract") = lNumoppo
                dttTable.Rows(nRow).Item("xx_lcodlead") = lleaddafo
                dttTable.Rows(nRow).Item("xx_persona") = strPersona
            End If

            If bStawScriviCractMaim = False Then
                Exit Sub
            End If

            Dim lLCodCrac As Integer = 0
            Dim strUSAEMComp As String
            If strElseTipocl = "C" Then
                strUSAEMComp = NTSCStr(dttTable.Rows(nRow).Item("an_usaem"))
            Else
                strUSAEMComp = NTSCStr(dttTable.Rows(nRow).Item("le_usaem"))
            End If

            Dim strSendTipoFinale As String

            If strSendTipoMaim = "" Then
                strSendTipoFinale = strUSAEMComp
            Else
                strSendTipoFinale = strSendTipoMaim
            End If

            ' The type override strSendTipoMaim wins over the record's own usaem value; "M" maps
            ' to "E" and any other value, empty included, maps to "F".
            strSendTipoFinale = NTSCStr(IIf(strSendTipoFinale = "M", "E", "F"))

            ' "-1" stays in the row when one of the checks below exits; it becomes "1" for a new
            ' activity or "0" for an existing one.
            dttTable.Rows(nRow).Item("xx_bnewcract") = "-1"

            Dim strResult As String = strSendTipoFinale
            Dim strSatoCrac As String = "D"

            ' With lLCodCrac at 0, strSatoCrac stays "D" and strResult equals strSendTipoFinale,
            ' so the two checks below pass.
            If lLCodCrac <> 0 Then
                oCldMaim.GetCract(strDittaCorrente, lLCodCrac, dsCract)
                If dsCract.Tables("CRACT").Rows.Count > 0 Then
                    strResult = NTSCStr(dsCract.Tables("CRACT").Rows(0).Item("tb_tipolc"))
                    strSatoCrac = NTSCStr(dsCract.Tables("CRACT").Rows(0).Item("CA_STATUS"))
                Else
                    strResult = strSendTipoFinale
                    strSatoCrac = "D"
                End If
            End If

            ' The contact type code is the first TABTACO row for the final send type, or 0 when
            ' none exists.
            oCldMaim.GetTabtaco(strDittaCorrente, strSendTipoFinale, dsCrattaco)
            Dim lCodTaco As Integer
            If dsCrattaco.Tables("TABTACO").Rows.Count > 0 Then
                lCodTaco = CLN__STD.NTSCInt(dsCrattaco.Tables("TABTACO").Rows(0).Item("tb_codtaco"))
            Else
                lCodTaco = 0
            End If

            If strSatoCrac <> "D" Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128529964570856705, "Mail già inviata (o ordine già emesso) a fronte dell'attività indicata in testata!")))
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128532461870942179, "Attenzione ! non è stato possibile registrare l'attività CRM per il lead |" & lleaddafo & "|")))
                Exit Sub
            End If

            If strSendTipoFinale <> strResult Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128529965095169745, "Tipo attività non compatibile con il contesto ..... di registrazione automatica attività !")))
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128532588163644867, "Attenzione ! non è stato possibile registrare l'attività CRM per il lead |" & lleaddafo & "|")))
                Exit Sub
            End If

            If lLCodCrac = 0 Then
                ' This draws another C7 number, separate from the one stored in xx_lcodcract when
                ' activity generation is also enabled.
                lNumoppo = oCldMaim.LegNuma(strDittaCorrente, "C7", " ", 0, True)
                lNumoppo = oCldMaim.AggNuma(strDittaCorrente, "C7", " ", 0, lNumoppo, True, True, "", Nothing)
                lLCodCrac = lNumoppo
                dttTable.Rows(nRow).Item("xx_bnewcract") = "1"
                dttTable.Rows(nRow).Item("xx_lcodcrac") = lLCodCrac
                dttTable.Rows(nRow).Item("xx_lcodlead") = lleaddafo
                dttTable.Rows(nRow).Item("xx_lcodtaco") = lCodTaco
            Else
                dttTable.Rows(nRow).Item("xx_bnewcract") = "0"
                dttTable.Rows(nRow).Item("xx_lcodcrac") = lLCodCrac
                dttTable.Rows(nRow).Item("xx_lcodlead") = lleaddafo
                dttTable.Rows(nRow).Item("xx_lcodtaco") = lCodTaco
            End If


        Catch ex As Exception
            ' Unlike the other methods, every error here is rethrown, so the print caller must
            ' handle it.
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
        End Try

    End Sub

End Class
