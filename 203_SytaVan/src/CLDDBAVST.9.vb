' Snapshots and restores AVLAVP rows for a company and progressive number, and reads account
' descriptions. MemorizzaAvlavp copies the single matching database row into a caller-held
' DataSet, and RipristinaAvlavp later writes every row held there back with UPDATE statements, so
' memorizing must come before restoring. GetDataSeco reads account codes and first descriptions
' from anagra for a comma-separated list of accounts, which GetListaContiSQL turns into SQL
' literals. A settings class exposes one shared, synchronized default instance.
Imports System.Data
Imports System.Data.Common
Imports System.Collections.Generic
Imports System.Globalization
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__STD


Partial Public Class CLDDBAVST
  Inherits CLD__BASE

#Region " Dichiarazioni "

#End Region

#Region " Metodi Generati "

#Region " Metodi Personalizzati "

  Public Overridable Function MemorizzaAvlavp(ByVal strDitta As String, ByVal lProgr As Integer, ByRef dsMemoAvlavp As DataSet) As Boolean
    Dim strsql As String = ""
    Dim drMemoAvlavp() As DataRow
    Dim dsValoriAvlavp As DataSet = Nothing

    Try
      ' The database is read only when the memo table has no row for this company/progressive
      ' pair, so the first snapshot taken is the one kept.
      drMemoAvlavp = dsMemoAvlavp.Tables("AVLAVP").Select("codditt = " & CStrSQL(strDitta) & " AND lce_progr = " & lProgr)
      If drMemoAvlavp.Length > 0 Then
        ' Intestazioni già memorizzate
        Return True
      End If

      ' Lettura valori iniziali
      strsql = "SELECT avlavp.*  FROM avlavp " & _
        " WHERE avlavp.codditt = " & CStrSQL(strDitta) & _
        " AND lce_progr = " & lProgr

      dsValoriAvlavp = OpenRecordset(strsql, DBTIPO.DBAZI, "AVLAVP", Nothing, Nothing)

      ' Only a single-row result is memorized; zero or several rows leave the memo unchanged, yet
      ' True is still returned.
      If dsValoriAvlavp.Tables("AVLAVP").Rows.Count = 1 Then
        dsMemoAvlavp.Tables("AVLAVP").ImportRow(dsValoriAvlavp.Tables("AVLAVP").Copy.Rows(0))
        dsMemoAvlavp.AcceptChanges()
      End If

      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strsql, oApp.InfoError, "", False))
    End Try
  End Function

  Public Overridable Function RipristinaAvlavp(ByRef dsMemoAvlavp As DataSet) As Boolean

    Dim strsql As String = ""
    Dim drIntestazione As DataRow
    Dim nRiga As Integer

    Try
      For nRiga = 0 To dsMemoAvlavp.Tables("AVLAVP").Rows.Count - 1
        drIntestazione = dsMemoAvlavp.Tables("AVLAVP").Rows(nRiga)
        ' Each memo row becomes one UPDATE keyed on its own codditt and lce_progr, with the SET
        ' list built by GetQueryUpdate from the row and the "lce_" argument.
        strsql = "UPDATE avlavp SET " & _
          GetQueryUpdate(dsMemoAvlavp.Tables("AVLAVP"), dsMemoAvlavp.Tables("AVLAVP").Rows(nRiga), "lce_", "") & _
          " WHERE codditt = " & CStrSQL(NTSCStr(drIntestazione("codditt"))) & _
          " AND lce_progr = " & NTSCStr(drIntestazione("lce_progr"))

        drIntestazione = Nothing

        Execute(strsql, DBTIPO.DBAZI, Nothing)
      Next

      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strsql, oApp.InfoError, "", False))
    End Try

  End Function

  Public Overridable Function GetDataSeco(ByVal strDitta As String, ByVal strContiRecordVersaGetAvlavp As String, ByRef ds As DataSet) As Boolean

    Dim strsql As String = ""
    Try

      ' The IN list comes from GetListaContiSQL, so numeric and quoted account codes can be mixed
      ' in one string.
      strsql = "SELECT an_conto, an_descr1 FROM anagra WHERE codditt = " & CStrSQL(strDitta) & " AND an_conto IN (" & GetListaContiSQL(strContiRecordVersaGetAvlavp) & ")"

      ds = OpenRecordset(strsql, DBTIPO.DBAZI, "ANAGRA", Nothing, Nothing)

      Return True

    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, strsql, oApp.InfoError, "", False))
    End Try

  End Function

  Private Function GetListaContiSQL(ByVal strConti As String) As String
    Dim lstConti As New List(Of String)
    For Each strConto As String In strConti.Split(","c)
      Dim strValore As String = strConto.Trim
      Dim lConto As Long
      ' Numbers are rewritten in invariant form, e.g. "+0042" becomes 42; anything that is not a
      ' number is quoted with CStrSQL.
      If Long.TryParse(strValore, NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, lConto) Then
        lstConti.Add(lConto.ToString(CultureInfo.InvariantCulture))
      Else
        ' Surrounding quotes are stripped and doubled quotes undone before CStrSQL quotes again,
        ' so "'AB''C'" is not wrapped twice.
        If strValore.Length >= 2 AndAlso strValore.StartsWith("'") AndAlso strValore.EndsWith("'") Then
          strValore = strValore.Substring(1, strValore.Length - 2).Replace("''", "'")
        End If
        lstConti.Add(CStrSQL(strValore))
      End If
    Next
    Return String.Join(", ", lstConti)
  End Function

#End Region


#End Region

End Class

Namespace My
  <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
   Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "8.0.0.0"), _
   Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
  Partial Friend NotInheritable Class MySettings
    Inherits Global.System.Configuration.ApplicationSettingsBase

    ''' <summary>
    ''' Synchronized wraps the instance so that it can be shared across threads.
    ''' </summary>
    Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

    Public Shared ReadOnly Property [Default]() As MySettings
      Get
        Return defaultInstance
      End Get
    End Property
  End Class
End Namespace
