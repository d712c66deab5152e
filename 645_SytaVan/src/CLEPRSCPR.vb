Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' Business logic for the TABSCPR table: the discount/commission schemes of the agents. Each
''' scheme has twelve ranges (from discount, to discount, % commission, % split) and takes the
''' base of the commission either from the last purchase cost or from a price list (tb_lisscpr).
''' The form binds xx_ultcos, a column of the DataSet only: "S" last cost (tb_lisscpr = 0),
''' "N" price list.
''' </summary>
Public Class CLEPRSCPR
  Inherits CLE__BASE

  Public Overrides Function Apri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Try
      strDittaCorrente = strDitta
      If Not ocldBase.LeggiTabellaSemplice(strDitta, strNomeTabella, ds) Then Return False
      Dim dtt As DataTable = ds.Tables(strNomeTabella)
      If Not dtt.Columns.Contains("xx_ultcos") Then dtt.Columns.Add("xx_ultcos", GetType(String))
      For Each dtr As DataRow In dtt.Rows
        dtr("xx_ultcos") = IIf(NTSCInt(dtr("tb_lisscpr")) = 0, "S", "N")
      Next
      dtt.AcceptChanges()
      ocldBase.SetTableDefaultValueFromDB(strNomeTabella, ds)
      SetDefaultValue(ds)
      dsShared = ds
      ' The handlers come after loading, so reading and defaulting mark nothing as changed.
      AddHandler dsShared.Tables(strNomeTabella).ColumnChanging, AddressOf Me.BeforeColUpdate
      AddHandler dsShared.Tables(strNomeTabella).ColumnChanged, AddressOf Me.AfterColUpdate
      bHasChanges = False
      Return True
    Catch ex As Exception
      Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  Public Overrides Sub SetDefaultValue(ByRef ds As DataSet)
    ' A new scheme starts on the last purchase cost, with no price list.
    ds.Tables(strNomeTabella).Columns("xx_ultcos").DefaultValue = "S"
    ds.Tables(strNomeTabella).Columns("tb_lisscpr").DefaultValue = 0
  End Sub

  Public Overrides Sub BeforeColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    If e.Column.ColumnName.ToLower <> "tb_codscpr" Then Exit Sub
    If NTSCStr(e.ProposedValue) = NTSCStr(e.Row(e.Column)) Then Exit Sub
    ' The code is the key of the scheme: a code another row holds is refused and the old value kept.
    If dsShared.Tables(strNomeTabella).Select("tb_codscpr = " & NTSCInt(e.ProposedValue)).Length > 0 Then
      e.ProposedValue = e.Row(e.Column)
      ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128589420000000000, "Codice relazione sconti/provvigioni già esistente: inserire un nuovo codice.")))
    End If
  End Sub

  Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs)
    MyBase.AfterColUpdate(sender, e)
    ' Choosing the last cost drops the price list.
    If e.Column.ColumnName.ToLower = "xx_ultcos" AndAlso NTSCStr(e.Row("xx_ultcos")) = "S" AndAlso NTSCInt(e.Row("tb_lisscpr")) <> 0 Then
      e.Row("tb_lisscpr") = 0
    End If
  End Sub

  ''' <summary>Checks the rows to be written: a code, a description, and a price list when the scheme is on the price list.</summary>
  Public Overrides Function TestPreSalva() As Boolean
    For Each dtr As DataRow In dsShared.Tables(strNomeTabella).Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
      If NTSCInt(dtr("tb_codscpr")) <= 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128589420000156250, "Il codice della relazione sconti/provvigioni è obbligatorio.")))
        Return False
      End If
      If NTSCStr(dtr("tb_desscpr")).Trim = "" Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128589420000312500, "La descrizione della relazione |" & NTSCInt(dtr("tb_codscpr")) & "| è obbligatoria.")))
        Return False
      End If
      If NTSCStr(dtr("xx_ultcos")) = "N" AndAlso NTSCInt(dtr("tb_lisscpr")) = 0 Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128589420000468750, "Relazione |" & NTSCInt(dtr("tb_codscpr")) & "|: indicare il numero di listino.")))
        Return False
      End If
    Next
    Return True
  End Function

End Class
