' Builds and refreshes the in-memory tables that are later saved together for the record whose
' code is in lCoddwim. DWSELECT and DWSELVIS rows are generated from the TABDIME rows of the
' current scenario (nTipoScenario) in dsTabDimeShared, which GetTabdime must have set first. The
' existing rows of the shared DWFILT, DWCAMCAL, DWCRUS and DWLAYOUTE tables are restamped with
' lCoddwim. AggiornamentoDatatable then copies whatever these shared fields hold into a fresh
' dsAggiorna, so the Aggiorna methods must run before it. Each method either throws NTSException
' or raises a remote event and returns its default, depending on GestErrorCallThrow.
Imports SytaVan.CLN__STD
Imports System.Data.Common
Imports SytaVan.CLE__APP
Imports System.Data.SqlClient

Partial Public Class CLEDWQVDA
    Inherits CLE__BASE
    '**********************************************************************************************************
    '                                        VARIABILI DI CLASSE
    '**********************************************************************************************************

    Public Overridable Function AggiornaDwselect() As Boolean
        Try

            Dim drrResult() As DataRow
            Dim drrTabdime As DataRow
            Dim dttDwselectRow As DataRow


            ' carica tabella DWSELECT .
            dttDwselectShared = Nothing
            ' The field is cleared and then handed to GetTableStructure, and the loop below uses
            ' dttDwselectShared directly, so the code relies on this call to supply an empty
            ' DWSELECT table with its columns.
            oCldQvda.GetTableStructure("DWSELECT", False, dttDwselectShared)

            ' Only dimensions flagged xx_selez = 'S' in the current scenario are taken, in
            ' TABDIME's own row order. nTipoScenario is concatenated as a bare number, e.g. 3
            ' gives "xx_selez = 'S' AND tb_scenario = 3".
            drrResult = dsTabDimeShared.Tables("TABDIME").Select("xx_selez = 'S' AND tb_scenario = " & nTipoScenario)

            For Each drrTabdime In drrResult
                dttDwselectShared.Rows.Add(dttDwselectShared.NewRow)
                ' The row just added is fetched back by its index, which is Count - 1, so that its
                ' columns can be filled in.
                dttDwselectRow = dttDwselectShared.Rows(dttDwselectShared.Rows.Count - 1)
                dttDwselectRow.Item("codditt") = strDittaCorrente
                dttDwselectRow.Item("ds_coddwim") = lCoddwim
                dttDwselectRow.Item("ds_coddimd") = NTSCStr(drrTabdime.Item("tb_coddimd"))
                dttDwselectRow.Item("ds_order") = NTSCInt(drrTabdime.Item("xx_order"))
                ' An empty combo value is stored as a single space, e.g. "" becomes " " and "A"
                ' stays "A". This matches the blank used by AggiornaDwselectCellDblClick.
                dttDwselectRow.Item("ds_valcombo") = IIf(NTSCStr(drrTabdime.Item("xx_valcombo")) = "", " ", NTSCStr(drrTabdime.Item("xx_valcombo")))
                dttDwselectRow.Item("ds_gruppo") = NTSCStr(drrTabdime.Item("tb_gruppo"))
                dttDwselectRow = Nothing
                ' Calling AcceptChanges after each row leaves every generated row in the Unchanged
                ' state rather than Added.
                dttDwselectShared.AcceptChanges()
            Next

            AggiornaDwselect = True
            Exit Function
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(ex, Me, , oApp.InfoError, , False)))
            End If
        End Try
    End Function

    Public Overridable Function AggiornaDwfilt() As Boolean
        Try
            Dim nRow As Integer

            ' Every DWFILT row is reassigned to the current lCoddwim whatever code it had before.
            ' An empty table simply skips the loop, and the method still returns True.
            For nRow = 0 To dsDwfiltShared.Tables("DWFILT").Rows.Count - 1
                dsDwfiltShared.Tables("DWFILT").Rows(nRow).Item("fi_coddwim") = lCoddwim
            Next
            ' AcceptChanges on the whole DataSet marks the restamped rows as Unchanged.
            dsDwfiltShared.AcceptChanges()

            AggiornaDwfilt = True
            Exit Function
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(ex, Me, , oApp.InfoError, , False)))
            End If
        End Try
    End Function

    Public Overridable Function AggiornaDwcamcal() As Boolean
        Try
            Dim nRow As Integer

            ' This does the same restamping as AggiornaDwfilt, applied to the calculated-field
            ' rows through cc_coddwim.
            For nRow = 0 To dsDwcamcalShared.Tables("DWCAMCAL").Rows.Count - 1
                dsDwcamcalShared.Tables("DWCAMCAL").Rows(nRow).Item("cc_coddwim") = lCoddwim
            Next
            dsDwcamcalShared.AcceptChanges()

            AggiornaDwcamcal = True
            Exit Function
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(ex, Me, , oApp.InfoError, , False)))
            End If
        End Try
    End Function

    Public Overridable Function AggiornaDwselvis() As Boolean
        Try
            Dim drrResult() As DataRow
            Dim nRow As Integer
            Dim dttDwselvisTemp As New DataTable

            ' The structure is loaded into a temporary table, and a copy of it becomes the only
            ' table of a brand-new DataSet. Any previous DWSELVIS rows are therefore discarded.
            oCldQvda.GetTableStructure("DWSELVIS", False, dttDwselvisTemp)
            dsDwselvisShared = Nothing
            dsDwselvisShared = New DataSet

            dsDwselvisShared.Tables.Add(dttDwselvisTemp.Copy())

            dsDwselvisShared.AcceptChanges()

            ' Unlike AggiornaDwselect, there is no xx_selez filter here, so exactly one DWSELVIS
            ' row is created for every dimension of the scenario.
            drrResult = dsTabDimeShared.Tables("TABDIME").Select("tb_scenario = " & nTipoScenario)
            For nRow = 0 To drrResult.Length - 1
                dsDwselvisShared.Tables("DWSELVIS").Rows.Add(dsDwselvisShared.Tables("DWSELVIS").NewRow())
                With dsDwselvisShared.Tables("DWSELVIS").Rows(dsDwselvisShared.Tables("DWSELVIS").Rows.Count - 1)
                    .Item("codditt") = strDittaCorrente
                    .Item("dsv_coddwim") = lCoddwim
                    ' The dimension code is converted with NTSCInt here, while the DWSELECT
                    ' builders store the same tb_coddimd through NTSCStr.
                    .Item("dsv_coddimd") = NTSCInt(drrResult(nRow).Item("tb_coddimd"))
                    .Item("dsv_visdet") = NTSCStr(drrResult(nRow).Item("xx_visdet"))
                End With
                dsDwselvisShared.AcceptChanges()
            Next

            AggiornaDwselvis = True
            Exit Function
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(ex, Me, , oApp.InfoError, , False)))
            End If
        End Try
    End Function

    Public Overridable Function AggiornadsDwcrus() As Boolean
        Try
            Dim nRow As Integer

            ' This restamps dd_coddwim on every DWCRUS row, in the same pattern as the DWFILT and
            ' DWCAMCAL methods.
            For nRow = 0 To dsDwcrusShared.Tables("DWCRUS").Rows.Count - 1
                dsDwcrusShared.Tables("DWCRUS").Rows(nRow).Item("dd_coddwim") = lCoddwim
            Next
            dsDwcrusShared.AcceptChanges()
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(ex, Me, , oApp.InfoError, , False)))
            End If
        End Try
    End Function

    Public Overridable Function AggiornadsDwlayoute() As Boolean
        Try
            Dim nRow As Integer

            ' This restamps dl_coddwim on every DWLAYOUTE row, so the layout rows follow the
            ' current lCoddwim.
            For nRow = 0 To dsDwlayouteShared.Tables("DWLAYOUTE").Rows.Count - 1
                dsDwlayouteShared.Tables("DWLAYOUTE").Rows(nRow).Item("dl_coddwim") = lCoddwim
            Next
            dsDwlayouteShared.AcceptChanges()
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(ex, Me, , oApp.InfoError, , False)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' A new dsAggiorna is built from Copy() of each shared table, so later edits to the shared
    ''' tables do not reach it. With bQuery True it holds 5 tables, and with False it holds 8.
    ''' </summary>
    Public Overridable Function AggiornamentoDatatable(ByVal bQuery As Boolean) As Boolean
        Try
            dsAggiorna = Nothing
            dsAggiorna = New DataSet
            dsAggiorna.Tables.Add(dsTabDimeShared.Tables("TABDIME").Copy())
            dsAggiorna.Tables.Add(dttTabdwimShared.Copy())
            ' bCellDblClick selects which DWSELECT variant is copied: the full-scenario one from
            ' AggiornaDwselectCellDblClick, or the selection-based one from AggiornaDwselect.
            If bCellDblClick = True Then
                dsAggiorna.Tables.Add(dttDwselectSharedCellDblClick.Copy())
            Else
                dsAggiorna.Tables.Add(dttDwselectShared.Copy())
            End If
            dsAggiorna.Tables.Add(dsDwfiltShared.Tables("DWFILT").Copy())
            dsAggiorna.Tables.Add(dsDwcamcalShared.Tables("DWCAMCAL").Copy())
            ' When bQuery is True, DWSELVIS, DWCRUS and DWLAYOUTE are left out, so those three
            ' shared tables do not need to be loaded in that case.
            If bQuery = False Then
                dsAggiorna.Tables.Add(dsDwselvisShared.Tables("DWSELVIS").Copy())
                dsAggiorna.Tables.Add(dsDwcrusShared.Tables("DWCRUS").Copy())
                dsAggiorna.Tables.Add(dsDwlayouteShared.Tables("DWLAYOUTE").Copy())
            End If
            dsAggiorna.AcceptChanges()

            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(ex, Me, , oApp.InfoError, , False)))
            End If
        End Try
    End Function

    Public Overridable Function AggiornaDwselectCellDblClick() As Boolean
        Try

            Dim drrResult() As DataRow
            Dim nRow As Integer
            Dim dttDwselectRow As DataRow


            ' carica tabella DWSELECT .
            dttDwselectSharedCellDblClick = Nothing
            oCldQvda.GetTableStructure("DWSELECT", False, dttDwselectSharedCellDblClick)

            ' All dimensions of the scenario are taken, with no xx_selez filter, and they are
            ' sorted by tb_coddimd instead of the table's row order.
            drrResult = dsTabDimeShared.Tables("TABDIME").Select("tb_scenario = " & nTipoScenario, "tb_coddimd")

            For nRow = 0 To drrResult.Length - 1
                dttDwselectSharedCellDblClick.Rows.Add(dttDwselectSharedCellDblClick.NewRow)
                dttDwselectRow = dttDwselectSharedCellDblClick.Rows(dttDwselectSharedCellDblClick.Rows.Count - 1)
                dttDwselectRow.Item("codditt") = strDittaCorrente
                dttDwselectRow.Item("ds_coddwim") = lCoddwim
                dttDwselectRow.Item("ds_coddimd") = NTSCStr(drrResult(nRow).Item("tb_coddimd"))
                ' Every row gets a fixed order of "0" and a blank combo value, because no
                ' per-dimension order or combo exists on this path.
                dttDwselectRow.Item("ds_order") = "0"
                dttDwselectRow.Item("ds_valcombo") = " "
                dttDwselectRow.Item("ds_gruppo") = NTSCStr(drrResult(nRow).Item("tb_gruppo"))
                dttDwselectRow = Nothing
                dttDwselectSharedCellDblClick.AcceptChanges()
            Next

            AggiornaDwselectCellDblClick = True
            Exit Function
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(ex, Me, , oApp.InfoError, , False)))
            End If
        End Try
    End Function

    Public Overridable Function CheckTabscen() As Boolean
        Try
            ' oCleComm must be a CLELBMENU. Any other type raises InvalidCastException, which is
            ' handled by the Catch like any other error.
            CType(oCleComm, CLELBMENU).CheckTabscen(dsTabScen)
            Return True
            Exit Function
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(ex, Me, , oApp.InfoError, , False)))
            End If
        End Try
    End Function

    Public Overridable Function GetDescrTabscen(ByVal nScen As Integer) As String
        Dim drrResult() As DataRow

        Try
            ' The first row with a matching code supplies the description. When nothing matches,
            ' "" is returned, e.g. nScen 5 builds the filter "tb_codscen = 5".
            drrResult = dsTabScen.Tables("TABSCEN").Select("tb_codscen = " & nScen)

            If drrResult.Length > 0 Then
                GetDescrTabscen = NTSCStr(drrResult(0).Item("tb_desscen"))
            Else
                GetDescrTabscen = ""
            End If

            Exit Function
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(ex, Me, , oApp.InfoError, , False)))
                ' On the non-throwing error path the caller still gets an empty description
                ' instead of Nothing.
                GetDescrTabscen = ""
            End If
        End Try
    End Function

    Public Overridable Function GetFromTabscen(ByVal nScen As Integer) As String
        Dim drrResult() As DataRow

        Try
            ' Only codes above 1000 are looked up; anything else returns "" without touching
            ' TABSCEN. For example, 1000 gives "", while 1001 returns its tb_from if a row exists.
            If nScen > 1000 Then
                drrResult = dsTabScen.Tables("TABSCEN").Select("tb_codscen = " & nScen)

                If drrResult.Length > 0 Then
                    GetFromTabscen = NTSCStr(drrResult(0).Item("tb_from"))
                Else
                    GetFromTabscen = ""
                End If
            Else
                GetFromTabscen = ""
            End If
            Exit Function
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(ex, Me, , oApp.InfoError, , False)))
                GetFromTabscen = ""
            End If
        End Try
    End Function

    Public Overridable Function GetTabdime(ByRef ds As DataSet) As Boolean
        Try
            ' After the call fills ds for nTipoScenario, its reference is stored in
            ' dsTabDimeShared. The caller's DataSet and the shared field are then the same object,
            ' and every DWSELECT and DWSELVIS builder reads from it.
            CType(oCleComm, CLELBMENU).GetTabdime(nTipoScenario, ds)
            dsTabDimeShared = ds

            Return True
            Exit Function
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(ex, Me, , oApp.InfoError, , False)))
            End If
        End Try
    End Function

    Public Overridable Function CheckStatistica(ByVal stredStatistica As String) As Boolean
        Dim strResult As String = ""

        Try
            ' The value is trimmed first, so a description of only spaces counts as empty, and
            ' surrounding spaces never trigger the character checks.
            stredStatistica = Trim(stredStatistica)

            If Trim(stredStatistica) = "" Then
                ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 129164889135908218, "Attenzione!" & vbCrLf & "La descrizione della statistica obbligatoria." & vbCrLf)))
                Return False
            ElseIf InStr(1, stredStatistica, "'") <> 0 Then
                ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 129139007392968393, "Attenzione!" & vbCrLf & "La descrizione della statistica non può contenere apici semplici." & vbCrLf)))
                Return False
            ElseIf InStr(1, stredStatistica, """") <> 0 Then
                ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 129139007422498509, "Attenzione!" & vbCrLf & "La descrizione della statistica non può contenere apici doppi." & vbCrLf)))
                Return False
            ElseIf InStr(1, stredStatistica, "/") <> 0 Then
                ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 129139007442029009, "Attenzione!" & vbCrLf & "La descrizione della statistica non può contenere apici barre." & vbCrLf)))
                Return False
            ElseIf InStr(1, stredStatistica, "\") <> 0 Then
                ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 129139007482027473, "Attenzione!" & vbCrLf & "La descrizione della statistica non può contenere apici barre rovesciate." & vbCrLf)))
                Return False
            ElseIf InStr(1, stredStatistica, ":") <> 0 Then
                ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 129139007500776753, "Attenzione!" & vbCrLf & "La descrizione della statistica non può contenere due punti." & vbCrLf)))
                Return False
            ElseIf InStr(1, stredStatistica, "*") <> 0 Then
                ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 129139007537025361, "Attenzione!" & vbCrLf & "La descrizione della statistica non può contenere asterischi." & vbCrLf)))
                Return False
            ElseIf InStr(1, stredStatistica, "?") <> 0 Then
                ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 129139007554680933, "Attenzione!" & vbCrLf & "La descrizione della statistica non può contenere punti interrogativi." & vbCrLf)))
                Return False
            ElseIf InStr(1, stredStatistica, "<") <> 0 Then
                ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 129139007570305333, "Attenzione!" & vbCrLf & "La descrizione della statistica non può contenere minori." & vbCrLf)))
                Return False
            ElseIf InStr(1, stredStatistica, ">") <> 0 Then
                ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 129139007587648417, "Attenzione!" & vbCrLf & "La descrizione della statistica non può contenere maggiori." & vbCrLf)))
                Return False
            ElseIf InStr(1, stredStatistica, "|") <> 0 Then
                ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 129139007605303989, "Attenzione!" & vbCrLf & "La descrizione della statistica non può contenere pipe." & vbCrLf)))
                ' The pipe case leaves by Exit Function, so it returns the default False just like
                ' the explicit Return False branches.
                Exit Function
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(ex, Me, , oApp.InfoError, , False)))
            End If
        End Try
    End Function

    Public Overridable Function CheckStatisticaPreSalva(ByVal stredStatistica As String) As Boolean
        Try
            ' Only a description that is exactly "." is rejected. There is no trimming here, so "
            ' ." or ".." pass and the method returns True.
            If stredStatistica = "." Then
                ThrowRemoteEvent(New NTSEventArgs(, oApp.Tr(Me, 129417153677348224, "Attenzione!" & vbCrLf & "La descrizione della statistica non può contenere un unico punto." & vbCrLf)))
                Exit Function
            End If
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(ex, Me, , oApp.InfoError, , False)))
            End If
        End Try
    End Function

    Public Overridable Function CheckFact() As Boolean
        Dim drrResult() As DataRow

        Try

            ' This reads the TABDIME table of dsDatiShared, not dsTabDimeShared. It returns True
            ' if at least one row has xx_datselez = 'S'; an empty table or no flagged rows gives
            ' False, and no message is raised.
            drrResult = dsDatiShared.Tables("TABDIME").Select("xx_datselez = 'S'")
            If drrResult.Length = 0 Then
                Return False
            End If
            Return True
            Exit Function
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
            Else
                ThrowRemoteEvent(New NTSEventArgs(, GestError(ex, Me, , oApp.InfoError, , False)))
            End If
        End Try
    End Function


End Class
