Imports System.Data
Imports SytaVan.CLN__STD

''' <summary>
''' The carriers' entity, as far as the transport charges screen (FRMVESPRT, 119) uses it: the
''' charges of the carrier nCodvett (spetrasp) by transport mode, read, added, checked, saved and
''' restored. The carrier is set by whoever hands the entity to the screen (InitEntity).
''' </summary>
Public Class CLEVEVETT
  Inherits CLE__BASN

  Public oCldVett As CLDVEVETT
  ''' <summary>The carrier whose transport charges are shown and written.</summary>
  Public nCodvett As Integer = 0
  Public dsSprt As DataSet
  Public bSprtHasChanges As Boolean = False

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDVEVETT"
    MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)
    oCldVett = CType(ocldBase, CLDVEVETT)
    Return True
  End Function

  Private Sub Segnala(ByVal ex As Exception)
    If GestErrorCallThrow() Then
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    Else
      Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
    End If
  End Sub

  ''' <summary>Reads the transport charges of the carrier nCodvett into ds (table SPETRASP).</summary>
  Public Overridable Function SprtApri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Try
      strDittaCorrente = strDitta
      If Not oCldVett.LeggiSprt(strDitta, nCodvett, ds) Then Return False
      oCldVett.SetTableDefaultValueFromDB("SPETRASP", ds)
      With ds.Tables("SPETRASP")
        .Columns("codditt").DefaultValue = strDitta
        .Columns("st_codvett").DefaultValue = nCodvett
        .Columns("st_addclie").DefaultValue = "P"
        .Columns("st_percval").DefaultValue = "P"
        .Columns("st_percvalcs").DefaultValue = "P"
      End With
      dsSprt = ds
      AddHandler dsSprt.Tables("SPETRASP").ColumnChanging, AddressOf SprtBeforeColUpdate
      AddHandler dsSprt.Tables("SPETRASP").ColumnChanged, AddressOf SprtAfterColUpdate
      bSprtHasChanges = False
      Return True
    Catch ex As Exception
      Segnala(ex)
    End Try
    Return False
  End Function

  Public Overridable ReadOnly Property SprtRecordIsChanged() As Boolean
    Get
      Return bSprtHasChanges
    End Get
  End Property

  ''' <summary>Adds a charge of the carrier, with the defaults, at the end of the table.</summary>
  Public Overridable Sub SprtNuovo()
    Try
      dsSprt.Tables("SPETRASP").Rows.Add(dsSprt.Tables("SPETRASP").NewRow)
      bSprtHasChanges = True
    Catch ex As Exception
      Segnala(ex)
    End Try
  End Sub

  Public Overridable Sub SprtBeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    Dim strDescr As String = ""
    Try
      If e.Column.ColumnName.ToLower <> "st_codport" Then Return
      If NTSCInt(e.ProposedValue) = NTSCInt(e.Row(e.Column.ColumnName)) Then Return
      If NTSCInt(e.ProposedValue) <> 0 AndAlso Not oCldVett.ValCodiceDb(NTSCInt(e.ProposedValue).ToString, strDittaCorrente, "TABPORT", "N", strDescr, Nothing) Then
        e.ProposedValue = e.Row(e.Column.ColumnName)
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130540000000000001, "Codice modalità trasporto inesistente.")))
        Return
      End If
      e.Row("xx_desport") = strDescr
    Catch ex As Exception
      Segnala(ex)
    End Try
  End Sub

  Public Overridable Sub SprtAfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    bSprtHasChanges = True
  End Sub

  ''' <summary>A charge needs its transport mode, once per carrier.</summary>
  Public Overridable Function SprtTestPreSalva() As Boolean
    Try
      For Each dtr As DataRow In dsSprt.Tables("SPETRASP").Rows
        If dtr.RowState = DataRowState.Deleted OrElse dtr.RowState = DataRowState.Unchanged Then Continue For
        If NTSCInt(dtr("st_codport")) = 0 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130540000000000002, "Il codice modalità trasporto è obbligatorio.")))
          Return False
        End If
        If dsSprt.Tables("SPETRASP").Select("st_codport = " & NTSCInt(dtr("st_codport")).ToString).Length > 1 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130540000000000003, "Spesa di trasporto già presente per il vettore e la modalità trasporto |" & NTSCInt(dtr("st_codport")).ToString & "|.")))
          Return False
        End If
      Next
      Return True
    Catch ex As Exception
      Segnala(ex)
    End Try
    Return False
  End Function

  ''' <summary>Writes the charges (bDelete: a row was removed, no checks).</summary>
  Public Overridable Function SprtSalva(ByVal bDelete As Boolean) As Boolean
    Try
      If Not bDelete AndAlso Not SprtTestPreSalva() Then Return False
      If oCldVett.ScriviSprt(strDittaCorrente, dsSprt.Tables("SPETRASP")) Then bSprtHasChanges = False
      Return Not bSprtHasChanges
    Catch ex As Exception
      Segnala(ex)
    End Try
    Return False
  End Function

  ''' <summary>Drops the edits not yet saved (the screen's position and filter stay as they are).</summary>
  Public Overridable Function SprtRipristina(ByVal nRow As Integer, ByVal strFilter As String) As Boolean
    Try
      dsSprt.Tables("SPETRASP").RejectChanges()
      bSprtHasChanges = False
      Return True
    Catch ex As Exception
      Segnala(ex)
    End Try
    Return False
  End Function
End Class
