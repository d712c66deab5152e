Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

''' <summary>
''' Business layer for the guided numbering table TABNUMG (FRM__NUMG): loading one type,
''' defaults, checks before save, saving, row undo and the reset of the single agent counter.
''' </summary>
Public Class CLE__NUMG
    Inherits CLE__BASN

    Public oCldNumg As CLD__NUMG
    Public dsShared As DataSet
    Public bHasChanges As Boolean = False
    ''' <summary>The type loaded by Apri (AG, SS, SX): Salva checks rows by it.</summary>
    Public strTipoSelected As String = ""

    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If strNomeDal = "BD__BASE" Then
            strNomeDal = "BD__NUMG"
        End If
        MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
        oCldNumg = ocldBase
        oCldNumg.Init(oApp)
        Return True
    End Function

    ''' <summary>
    ''' Loads the entries of type strFiltroTipo into ds (table TABNUMG). The agent type has one
    ''' entry only: when it is missing it is created with counter 0 and read again.
    ''' </summary>
    Public Overridable Function Apri(ByVal strDitta As String, ByVal strFiltroTipo As String, ByRef ds As DataSet) As Boolean
        Try
            strDittaCorrente = strDitta
            strTipoSelected = strFiltroTipo
            If Not oCldNumg.LeggiTabella(strDittaCorrente, strFiltroTipo, ds) Then Return False
            If strFiltroTipo = "AG" AndAlso ds.Tables("TABNUMG").Rows.Count = 0 Then
                oCldNumg.CreaPrimoAG()
                If Not oCldNumg.LeggiTabella(strDittaCorrente, strFiltroTipo, ds) Then Return False
            End If

            oCldNumg.SetTableDefaultValueFromDB("TABNUMG", ds)
            With ds.Tables("TABNUMG")
                .Columns("tb_numtipog").DefaultValue = strFiltroTipo
                .Columns("tb_numserieg").DefaultValue = " "
                .Columns("tb_numcodlg").DefaultValue = 0
                .Columns("tb_numprogg").DefaultValue = 0
            End With

            dsShared = ds
            AddHandler dsShared.Tables("TABNUMG").ColumnChanged, AddressOf AfterColUpdate
            AddHandler dsShared.Tables("TABNUMG").RowDeleted, AddressOf AfterRowDeleted

            bHasChanges = False
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    Public Overridable Function Salva(ByVal bDelete As Boolean) As Boolean
        Try
            ThrowRemoteEvent(New NTSEventArgs("GETVARIAB:", ""))
            If bDelete = False Then
                If TestPreSalva() = False Then Return False
            End If
            If oCldNumg.ScriviTabella(strDittaCorrente, dsShared.Tables("TABNUMG"), "", "", "") Then
                bHasChanges = False
                Return True
            End If
            Return False
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Rows added or changed under SS/SX: the series (account) is required and must exist, and a
    ''' series/code pair may stand once in the type.
    ''' </summary>
    Public Overridable Function TestPreSalva() As Boolean
        Dim strTabSerie As String = ""
        Dim strDescr As String = ""
        Try
            If strTipoSelected = "SS" Then strTabSerie = "TABPCON"
            If strTipoSelected = "SX" Then strTabSerie = "TABPCCA"
            If strTabSerie = "" Then Return True

            Dim dtrRows() As DataRow = dsShared.Tables("TABNUMG").Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
            For Each dtr As DataRow In dtrRows
                If NTSCStr(dtr("tb_numserieg")).Trim = "" Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Il codice del piano dei conti è obbligatorio.")))
                    Return False
                End If
                If Not oCldNumg.ValCodiceDb(NTSCStr(dtr("tb_numserieg")), strDittaCorrente, strTabSerie, "S", strDescr) Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Codice piano dei conti |" & NTSCStr(dtr("tb_numserieg")) & "| inesistente.")))
                    Return False
                End If
                Dim dtrSame() As DataRow = dsShared.Tables("TABNUMG").Select("tb_numserieg = " & CStrSQL(NTSCStr(dtr("tb_numserieg"))) & " AND tb_numcodlg = " & NTSCInt(dtr("tb_numcodlg")))
                If dtrSame.Length > 1 Then
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 0, "Numeratore |" & NTSCStr(dtr("tb_numserieg")) & "/" & NTSCInt(dtr("tb_numcodlg")) & "| già presente.")))
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
                Return False
            End If
        End Try
    End Function

    Public Overridable Function Ripristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
        Try
            dsShared.Tables("TABNUMG").Select(strFilter)(nRow).RejectChanges()
            bHasChanges = False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Resets the agent counter: the entry is deleted and created again with counter 0.
    ''' </summary>
    Public Overridable Sub CancellaAG()
        Try
            dsShared.Tables("TABNUMG").Rows(0).Delete()
            If Not Salva(True) Then Exit Sub
            oCldNumg.CreaPrimoAG()
            Dim dtr As DataRow = dsShared.Tables("TABNUMG").NewRow
            dtr("tb_numtipog") = "AG"
            dtr("tb_numserieg") = " "
            dtr("tb_numcodlg") = 0
            dtr("tb_numprogg") = 0
            dsShared.Tables("TABNUMG").Rows.Add(dtr)
            dtr.AcceptChanges()
            bHasChanges = False
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Sub

    Public Overridable Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        bHasChanges = True
    End Sub

    Public Overridable Sub AfterRowDeleted(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs)
        bHasChanges = True
    End Sub

    Public ReadOnly Property RecordIsChanged() As Boolean
        Get
            Return bHasChanges
        End Get
    End Property
End Class
