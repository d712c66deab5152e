Option Strict Off
Option Explicit On
Imports System.Data
Imports SytaVan.CLN__STD

''' <summary>
''' Data access of the settings registry (043 CLE__GREG): the folders live in regdir, the
''' properties in regprop (where GetSettingBus and GetSettingBusDitt read them). A folder is a regdir
''' row with a blank company, operator and property name; its three levels use "." for an unused level and rd_diput,
''' rd_dipaz, rd_diptdoc ("S"/"N") say whether its properties depend on operator, company and
''' document type. Folder rows are read as table REGDIR (levels in columns 0-2, dependencies in
''' 3-5), properties as REGPROP, the property names with their defaults as NOMPROP.
''' </summary>
Public Class CLD__GREG
  Inherits SytaVan.CLD__BASE

  Protected Const SELDIR As String = "SELECT rd_liv1, rd_liv2, rd_liv3, rd_diput, rd_dipaz, rd_diptdoc FROM regdir WHERE codditt = ' ' AND rd_idut = ' ' AND rd_nomprop = ' '"
  Protected Const SELPROP As String = "SELECT rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_idaz, rp_idtdoc, rp_nomprop, rp_valprop FROM regprop WHERE 1 = 1"
  Protected Const ORDPROP As String = " ORDER BY rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_idaz, rp_idtdoc, rp_nomprop"

  ''' <summary>Runs strSQL with valori as @p0, @p1 ... into a new DataSet holding one table strTabella.</summary>
  Protected Overridable Function Leggi(ByVal strSQL As String, ByVal dbTipo As CLE__APP.DBTIPO, ByVal strTabella As String, ByVal valori As List(Of Object)) As DataSet
    Dim dtt As DataTable = OpenRecordsetPar(strSQL, dbTipo, valori.ToArray)
    dtt.TableName = strTabella
    Dim ds As New DataSet
    ds.Tables.Add(dtt)
    Return ds
  End Function

  ''' <summary>" AND pfx1 = @n AND pfx2 = ..." for the three levels of strLiv; with bRamo the "." levels are left out (the whole branch).</summary>
  Protected Overridable Function WhereLiv(ByVal strPfx As String, ByVal strLiv() As String, ByVal bRamo As Boolean, ByVal valori As List(Of Object)) As String
    Dim strW As String = ""
    For i As Integer = 0 To 2
      If bRamo AndAlso NTSCStr(strLiv(i)) = "." Then Continue For
      strW &= " AND " & strPfx & (i + 1) & " = @p" & valori.Count
      valori.Add(NTSCStr(strLiv(i)))
    Next
    Return strW
  End Function

  ''' <summary>The filter on operator, company and document type of regprop: "" (or Nothing) leaves that one free.</summary>
  Protected Overridable Function WhereDip(ByVal strDip() As String, ByVal valori As List(Of Object)) As String
    Dim strCol() As String = {"rp_idut", "rp_idaz", "rp_idtdoc"}
    Dim strW As String = ""
    For i As Integer = 0 To 2
      If strDip Is Nothing OrElse strDip.Length <= i OrElse NTSCStr(strDip(i)) = "" Then Continue For
      strW &= " AND " & strCol(i) & " = @p" & valori.Count
      valori.Add(NTSCStr(strDip(i)))
    Next
    Return strW
  End Function

  Protected Overridable Function WhereChiave(ByVal strLiv1 As String, ByVal strLiv2 As String, ByVal strLiv3 As String, ByVal strIdut As String, ByVal strIdaz As String, ByVal strIdtdoc As String, ByVal strNomprop As String, ByVal valori As List(Of Object)) As String
    Dim strW As String = WhereLiv("rp_liv", New String() {strLiv1, strLiv2, strLiv3}, False, valori) & WhereDip(New String() {strIdut, strIdaz, strIdtdoc}, valori)
    strW &= " AND rp_nomprop = @p" & valori.Count
    valori.Add(strNomprop)
    Return strW
  End Function

  Protected Overridable Function InsertDir(ByVal strLiv() As String, ByVal strDip() As String) As Boolean
    Return ExecutePar("INSERT INTO regdir (codditt, rd_liv1, rd_liv2, rd_liv3, rd_idut, rd_nomprop, rd_diput, rd_dipaz, rd_diptdoc) VALUES (' ', @p0, @p1, @p2, ' ', ' ', @p3, @p4, @p5)", CLE__APP.DBTIPO.DBAZI, _
                      NTSCStr(strLiv(0)), NTSCStr(strLiv(1)), NTSCStr(strLiv(2)), NTSCStr(strDip(0)), NTSCStr(strDip(1)), NTSCStr(strDip(2))) > 0
  End Function

  Protected Overridable Function InsertProp(ByVal strLiv() As String, ByVal strIdut As String, ByVal strIdaz As String, ByVal strIdtdoc As String, ByVal strNomprop As String, ByVal strValprop As String) As Boolean
    Return ExecutePar("INSERT INTO regprop (rp_liv1, rp_liv2, rp_liv3, rp_idut, rp_idaz, rp_idtdoc, rp_nomprop, rp_valprop) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)", CLE__APP.DBTIPO.DBPRC, _
                      NTSCStr(strLiv(0)), NTSCStr(strLiv(1)), NTSCStr(strLiv(2)), strIdut, strIdaz, strIdtdoc, strNomprop, strValprop) > 0
  End Function

#Region " Griglia e righe "
  ''' <summary>The properties of the folder strFoglie, filtered on the dependencies strDip, for the grid.</summary>
  Public Overridable Function GetGrigliaRegProp(ByVal strFoglie() As String, ByVal strDip() As String, ByRef ds As DataSet) As Boolean
    Dim v As New List(Of Object)
    Dim strW As String = WhereLiv("rp_liv", strFoglie, False, v) & WhereDip(strDip, v)
    ds = Leggi(SELPROP & strW & ORDPROP, CLE__APP.DBTIPO.DBPRC, "REGPROP", v)
    Return True
  End Function

  Public Overridable Function ControllaChiave(ByVal strLiv1 As String, ByVal strLiv2 As String, ByVal strLiv3 As String, ByVal strIdut As String, ByVal strIdaz As String, ByVal strIdtdoc As String, ByVal strNomprop As String, ByRef ds As DataSet) As Boolean
    Dim v As New List(Of Object)
    ds = Leggi(SELPROP & WhereChiave(strLiv1, strLiv2, strLiv3, strIdut, strIdaz, strIdtdoc, strNomprop, v), CLE__APP.DBTIPO.DBPRC, "REGPROP", v)
    Return True
  End Function

  Public Overridable Function GetRegPropRiga(ByVal strLiv1 As String, ByVal strLiv2 As String, ByVal strLiv3 As String, ByVal strIdut As String, ByVal strIdaz As String, ByVal strIdtdoc As String, ByVal strNomprop As String, ByRef ds As DataSet) As Boolean
    Return ControllaChiave(strLiv1, strLiv2, strLiv3, strIdut, strIdaz, strIdtdoc, strNomprop, ds)
  End Function

  Public Overridable Function SalvaVariabili(ByVal strLiv1 As String, ByVal strLiv2 As String, ByVal strLiv3 As String, ByVal strIdut As String, ByVal strIdaz As String, ByVal strIdtdoc As String, ByVal strNomprop As String, ByRef ds As DataSet) As Boolean
    Return ControllaChiave(strLiv1, strLiv2, strLiv3, strIdut, strIdaz, strIdtdoc, strNomprop, ds)
  End Function

  ''' <summary>The default value (np_valdef) of the property strNomprop of the folder, as NOMPROP.</summary>
  Public Overridable Function GetNomprop(ByVal strLiv1 As String, ByVal strLiv2 As String, ByVal strLiv3 As String, ByVal strNomprop As String, ByRef ds As DataSet) As Boolean
    Dim v As New List(Of Object)
    Dim strW As String = WhereLiv("np_liv", New String() {strLiv1, strLiv2, strLiv3}, False, v) & " AND np_nomprop = @p" & v.Count
    v.Add(strNomprop)
    ds = Leggi("SELECT np_liv1, np_liv2, np_liv3, np_nomprop, np_valdef FROM nomprop WHERE 1 = 1" & strW, CLE__APP.DBTIPO.DBPRC, "NOMPROP", v)
    Return True
  End Function

  ''' <summary>The properties of the branch strCampi (the folder and those below it).</summary>
  Public Overridable Function GetRegProp(ByVal strCampi() As String, ByRef ds As DataSet) As Boolean
    Dim v As New List(Of Object)
    ds = Leggi(SELPROP & WhereLiv("rp_liv", strCampi, True, v) & ORDPROP, CLE__APP.DBTIPO.DBPRC, "REGPROP", v)
    Return True
  End Function

  ''' <summary>Removes the branch strCampi: its properties and its folders (the root folder stays).</summary>
  Public Overridable Function DeleteRegprop(ByVal strCampi() As String) As Boolean
    Dim v As New List(Of Object)
    ExecutePar("DELETE FROM regprop WHERE 1 = 1" & WhereLiv("rp_liv", strCampi, True, v), CLE__APP.DBTIPO.DBPRC, v.ToArray)
    v.Clear()
    Dim strW As String = WhereLiv("rd_liv", strCampi, True, v)
    If strW <> "" Then ExecutePar("DELETE FROM regdir WHERE codditt = ' ' AND rd_idut = ' ' AND rd_nomprop = ' '" & strW, CLE__APP.DBTIPO.DBAZI, v.ToArray)
    Return True
  End Function
#End Region

#Region " Cartelle "
  ''' <summary>Makes the root folder (".", ".", ".", no dependencies) when it is not there.</summary>
  Public Overridable Function CreaRoot() As Boolean
    Dim strRoot() As String = {".", ".", "."}
    Dim ds As DataSet = Nothing
    FileAggiornaSelectRegdir(strRoot, ds)
    If ds.Tables("REGDIR").Rows.Count = 0 Then InsertDir(strRoot, New String() {"N", "N", "N"})
    Return True
  End Function

  ''' <summary>The folder row of strCampi; with strChild the program is bound to that first-level folder.</summary>
  Public Overridable Function FileApri(ByVal strCampi() As String, ByRef ds As DataSet, ByVal strChild As String) As Boolean
    Dim strLiv() As String = CType(strCampi.Clone, String())
    If NTSCStr(strChild) <> "" AndAlso strLiv(0) = "." Then strLiv(0) = strChild
    Return FileAggiornaSelectRegdir(strLiv, ds)
  End Function

  ''' <summary>The folders below strCampi at level nLivello (1-3), ordered by that level, to fill the tree.</summary>
  Public Overridable Function ApriRamo(ByVal strCampi() As String, ByVal nLivello As Integer, ByVal strChild As String, ByRef ds As DataSet) As Boolean
    Dim v As New List(Of Object)
    Dim strW As String = ""
    For i As Integer = 1 To nLivello - 1
      strW &= " AND rd_liv" & i & " = @p" & v.Count
      v.Add(NTSCStr(strCampi(i - 1)))
    Next
    If nLivello = 1 AndAlso NTSCStr(strChild) <> "" Then
      strW &= " AND rd_liv1 = @p" & v.Count
      v.Add(strChild)
    End If
    strW &= " AND rd_liv" & nLivello & " <> '.'"
    ds = Leggi(SELDIR & strW & " ORDER BY rd_liv" & nLivello, CLE__APP.DBTIPO.DBAZI, "REGDIR", v)
    Return True
  End Function

  ''' <summary>Renames level nCont (1-3) of the folder strCampi, with its folders and properties below, to strNewText.</summary>
  Public Overridable Function RinominaCartella(ByVal strCampi() As String, ByVal strNewText As String, ByVal nCont As Integer) As Boolean
    If nCont < 1 OrElse nCont > 3 Then Return False
    Dim strLiv() As String = {".", ".", "."}
    For i As Integer = 0 To nCont - 1
      strLiv(i) = strCampi(i)
    Next
    Dim v As New List(Of Object)
    v.Add(strNewText)
    ExecutePar("UPDATE regdir SET rd_liv" & nCont & " = @p0 WHERE codditt = ' ' AND rd_idut = ' ' AND rd_nomprop = ' '" & WhereLiv("rd_liv", strLiv, True, v), CLE__APP.DBTIPO.DBAZI, v.ToArray)
    v.Clear()
    v.Add(strNewText)
    ExecutePar("UPDATE regprop SET rp_liv" & nCont & " = @p0 WHERE 1 = 1" & WhereLiv("rp_liv", strLiv, True, v), CLE__APP.DBTIPO.DBPRC, v.ToArray)
    Return True
  End Function

  ''' <summary>The folders of the branch strCopy down from level nLivDa (1-3), to copy them elsewhere.</summary>
  Public Overridable Function CopiaCartella(ByVal nLivDa As Integer, ByVal strCopy() As String, ByRef ds As DataSet) As Boolean
    Dim strLiv() As String = {".", ".", "."}
    For i As Integer = 0 To Math.Min(nLivDa, 3) - 1
      strLiv(i) = strCopy(i)
    Next
    Dim v As New List(Of Object)
    ds = Leggi(SELDIR & WhereLiv("rd_liv", strLiv, True, v) & " ORDER BY rd_liv1, rd_liv2, rd_liv3", CLE__APP.DBTIPO.DBAZI, "REGDIR", v)
    Return True
  End Function

  Public Overridable Function IncollaCartellaSelectRegdir(ByVal strCur() As String, ByRef ds As DataSet) As Boolean
    Return FileAggiornaSelectRegdir(strCur, ds)
  End Function

  Public Overridable Function IncollaCartellaInsertIntoRegDir(ByVal strCur() As String, ByVal strRd_diput As String, ByVal strRd_dipaz As String, ByVal strRd_diptdoc As String) As Boolean
    Return InsertDir(strCur, New String() {strRd_diput, strRd_dipaz, strRd_diptdoc})
  End Function

  ''' <summary>The properties of the folder strRd_liv1-3 with the dependencies strDip (operator, company, document).</summary>
  Public Overridable Function IncollaCartellaSelectRegprop(ByVal strDip() As String, ByVal strRd_liv1 As String, ByVal strRd_liv2 As String, ByVal strRd_liv3 As String, ByRef ds As DataSet) As Boolean
    Return GetGrigliaRegProp(New String() {strRd_liv1, strRd_liv2, strRd_liv3}, strDip, ds)
  End Function

  Public Overridable Function IncollaCartellaInsertIntoRegprop(ByVal strCur() As String, ByVal newDip() As String, ByVal strRp_nomprop As String, ByVal strRp_valprop As String) As Boolean
    Return InsertProp(strCur, newDip(0), newDip(1), newDip(2), strRp_nomprop, strRp_valprop)
  End Function

  Public Overridable Function IncollaCartellaUpdate(ByVal strCur() As String, ByVal strRp_nomprop As String, ByVal strRp_valprop As String) As Boolean
    Dim v As New List(Of Object)
    v.Add(strRp_valprop)
    Dim strW As String = WhereLiv("rp_liv", strCur, False, v) & " AND rp_nomprop = @p" & v.Count
    v.Add(strRp_nomprop)
    Return ExecutePar("UPDATE regprop SET rp_valprop = @p0 WHERE 1 = 1" & strW, CLE__APP.DBTIPO.DBPRC, v.ToArray) > 0
  End Function

  ''' <summary>The folder row of strCampi (all three levels).</summary>
  Public Overridable Function FileAggiornaSelectRegdir(ByVal strCampi() As String, ByRef ds As DataSet) As Boolean
    Dim v As New List(Of Object)
    ds = Leggi(SELDIR & WhereLiv("rd_liv", strCampi, False, v), CLE__APP.DBTIPO.DBAZI, "REGDIR", v)
    Return True
  End Function

  Public Overridable Function FileAggiornaInsertIntoRegDir(ByVal strCampi() As String, ByVal strDipend() As String) As Boolean
    Return InsertDir(strCampi, strDipend)
  End Function

  ''' <summary>Sets the dependencies strDipend ("S"/"N": operator, company, document) of the folder strCampi.</summary>
  Public Overridable Function FileAggiornaUpdateRegDir(ByVal strCampi() As String, ByVal strDipend() As String) As Boolean
    Dim v As New List(Of Object)
    v.Add(NTSCStr(strDipend(0)))
    v.Add(NTSCStr(strDipend(1)))
    v.Add(NTSCStr(strDipend(2)))
    Return ExecutePar("UPDATE regdir SET rd_diput = @p0, rd_dipaz = @p1, rd_diptdoc = @p2 WHERE codditt = ' ' AND rd_idut = ' ' AND rd_nomprop = ' '" & WhereLiv("rd_liv", strCampi, False, v), CLE__APP.DBTIPO.DBAZI, v.ToArray) > 0
  End Function

  ''' <summary>For CreaCartellaGreg: the folder arDip1 (levels), dependencies in columns 3-5.</summary>
  Public Overridable Function CreaCartellaGregSelect(ByVal arDip1() As String, ByRef ds As DataSet) As Boolean
    Return FileAggiornaSelectRegdir(arDip1, ds)
  End Function

  Public Overridable Function CreaCartellaGregInsertInto(ByVal arDip1() As String, ByVal arDip() As String) As Boolean
    Dim ds As DataSet = Nothing
    FileAggiornaSelectRegdir(arDip1, ds)
    If ds.Tables("REGDIR").Rows.Count > 0 Then Return False
    Return InsertDir(arDip1, arDip)
  End Function
#End Region

#Region " Esportazione, importazione, controllo "
  ''' <summary>The folders to export: the folder strLiv alone (bSingolo) or its whole branch.</summary>
  Public Overridable Function EsportazioneRegDir(ByVal strLiv() As String, ByVal bSingolo As Boolean, ByRef ds As DataSet) As Boolean
    Dim v As New List(Of Object)
    ds = Leggi(SELDIR & WhereLiv("rd_liv", strLiv, Not bSingolo, v) & " ORDER BY rd_liv1, rd_liv2, rd_liv3", CLE__APP.DBTIPO.DBAZI, "REGDIR", v)
    Return True
  End Function

  ''' <summary>
  ''' The properties of a folder to export: of the operator strUtenteExp when the folder depends on
  ''' operator (strDiput "S"), of the company strAziendaExp when it depends on company; "" or "*"
  ''' takes them all.
  ''' </summary>
  Public Overridable Function EsportazioneRegProp(ByVal strLiv1 As String, ByVal strLiv2 As String, ByVal strLiv3 As String, ByVal strDiput As String, ByVal strUtenteExp As String, ByVal strDipaz As String, ByVal strAziendaExp As String, ByRef ds As DataSet) As Boolean
    Dim strDip() As String = {"", "", ""}
    If strDiput = "S" AndAlso NTSCStr(strUtenteExp) <> "*" Then strDip(0) = NTSCStr(strUtenteExp)
    If strDipaz = "S" AndAlso NTSCStr(strAziendaExp) <> "*" Then strDip(1) = NTSCStr(strAziendaExp)
    Return GetGrigliaRegProp(New String() {strLiv1, strLiv2, strLiv3}, strDip, ds)
  End Function

  ''' <summary>The folder strPath, as REGDIR (does the imported folder exist).</summary>
  Public Overridable Function ImportazioneSelectRegProp(ByVal strPath() As String, ByRef ds As DataSet) As Boolean
    Return FileAggiornaSelectRegdir(strPath, ds)
  End Function

  Public Overridable Function ImportazioneSelectWhereRegProp(ByVal strPath() As String, ByVal strIdut As String, ByVal strIdaz As String, ByVal strIdtdoc As String, ByVal strNomprop As String, ByRef ds As DataSet) As Boolean
    Return ControllaChiave(strPath(0), strPath(1), strPath(2), strIdut, strIdaz, strIdtdoc, strNomprop, ds)
  End Function

  Public Overridable Function ImportazioneUpdateWhereRegProp(ByVal strPath() As String, ByVal strValprop As String, ByVal strIdut As String, ByVal strIdaz As String, ByVal strIdtdoc As String, ByVal strNomprop As String) As Boolean
    Dim v As New List(Of Object)
    v.Add(strValprop)
    Dim strW As String = WhereChiave(strPath(0), strPath(1), strPath(2), strIdut, strIdaz, strIdtdoc, strNomprop, v)
    Return ExecutePar("UPDATE regprop SET rp_valprop = @p0 WHERE 1 = 1" & strW, CLE__APP.DBTIPO.DBPRC, v.ToArray) > 0
  End Function

  Public Overridable Function ImportazioneInsertIntoRegProp(ByVal strPath() As String, ByVal strValprop As String, ByVal strIdut As String, ByVal strIdaz As String, ByVal strIdtdoc As String, ByVal strNomprop As String) As Boolean
    Return InsertProp(strPath, strIdut, strIdaz, strIdtdoc, strNomprop, strValprop)
  End Function

  ''' <summary>Every folder, for the check of the registry.</summary>
  Public Overridable Function GrckGetRegDir(ByRef ds As DataSet) As Boolean
    ds = Leggi(SELDIR & " ORDER BY rd_liv1, rd_liv2, rd_liv3", CLE__APP.DBTIPO.DBAZI, "REGDIR", New List(Of Object))
    Return True
  End Function

  Public Overridable Function GrckGetRegProp(ByVal strLiv1 As String, ByVal strLiv2 As String, ByVal strLiv3 As String, ByRef ds As DataSet) As Boolean
    Return GetGrigliaRegProp(New String() {strLiv1, strLiv2, strLiv3}, Nothing, ds)
  End Function
#End Region
End Class
