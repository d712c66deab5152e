Imports System.Data
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

''' <summary>
''' Data access of the purchase settings (tabpeac, one row per company): reads the row with the
''' description of each code it holds (xx_ columns, as the settings window shows them) and tells
''' which table a code column is checked against.
''' </summary>
Public Class CLDMGPEAC
  Inherits SytaVan.CLD__BASE

  ''' <summary>
  ''' The table that the code in column strCampo of tabpeac belongs to ("" for a column that holds
  ''' no code): reasons (tabcauc, tabcaum), VAT codes, document types, counterparts, stores and
  ''' general ledger accounts (anagra).
  ''' </summary>
  Public Overridable Function TabellaCodice(ByVal strCampo As String) As String
    Dim strCol As String = strCampo.ToLower
    Select Case strCol
      Case "tb_causcapro", "tb_acaumag"
        Return "tabcaum"
      Case "tb_aivainc", "tb_aivainc2", "tb_aivainc3", "tb_aiva15"
        Return "tabciva"
      Case "tb_atipobf", "tb_tipobfrkj", "tb_tipobfrkl", "tb_tipobfrkm", "tb_tipobfrko", "tb_tipobfrkt", "tb_tipobfrkh"
        Return "tabtpbf"
      Case "tb_acontro", "tb_ccdaconv", "tb_ccdfconv"
        Return "tabcove"
      Case "tb_amagazz"
        Return "tabmaga"
    End Select
    If strCol.StartsWith("tb_cau") Then Return "tabcauc"
    If strCol.StartsWith("tb_acon") Then Return "anagra"
    Return ""
  End Function

  ''' <summary>
  ''' Fills ds with the table TABPEAC of the company: its row (if any) and, beside each code
  ''' column tb_xxx, the column xx_xxx with the code's description.
  ''' </summary>
  Public Overridable Function GetData(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Dim strDescr As String = ""
    Dim lstCodici As New List(Of String)
    Try
      LeggiTabellaSemplice(strDitta, "tabpeac", ds)
      Dim dtt As DataTable = ds.Tables("TABPEAC")
      For Each dc As DataColumn In dtt.Columns
        If TabellaCodice(dc.ColumnName) <> "" Then lstCodici.Add(dc.ColumnName)
      Next
      For Each strCol As String In lstCodici
        If Not dtt.Columns.Contains("xx_" & strCol.Substring(3)) Then dtt.Columns.Add("xx_" & strCol.Substring(3), GetType(String))
      Next
      For Each dtr As DataRow In dtt.Rows
        For Each strCol As String In lstCodici
          strDescr = ""
          ValCodiceDb(NTSCStr(dtr(strCol)), strDitta, TabellaCodice(strCol), "N", strDescr)
          dtr("xx_" & strCol.Substring(3)) = strDescr
        Next
      Next
      dtt.AcceptChanges()
      Return True
    Catch ex As Exception
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    End Try
  End Function
End Class
