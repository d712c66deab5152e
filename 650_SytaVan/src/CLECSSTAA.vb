Option Strict Off
Option Explicit On
Imports SytaVan.CLN__STD

''' <summary>
''' The service statistics (FRMCSSTAA): the window builds the filter of the statistic chosen
''' (nGraaTipoStampa 0-12) into strGraaWhere; GraaApri gives its rows to the result grid
''' (FRMCSGRA1-9, FRMCSGR10/11), Visualizza and DettApri the detail of the row picked
''' (FRMCSDET1-3), GetLeads and GetAnaext2 the lead of the row (FRMCSDALE). With a CRM operator
''' (bIsCrmUser) the rows are limited to the leads it may view, filled by RiempiTTSUBQCRM.
''' </summary>
Public Class CLECSSTAA
  Inherits CLE__BASN

  Public oCldStaa As CLDCSSTAA

  ' Settings and operator (set by the window's Load).
  Public bDaProgrammaEsterno As Boolean = False
  Public nTipoStampa As Integer = 0
  Public lCodlead As Integer = 0
  Public lConto As Integer = 0
  Public bGestAnaExt As Boolean = False
  Public bControllaDati As Boolean = True
  Public nLastTab As Integer = 0
  Public lIITTNnmatrics As Integer = 0
  Public lIITtsubqcrm As Integer = 0
  Public bIsCrmUser As Boolean = False
  Public bAmm As Boolean = False
  Public strAccvis As String = "T"
  Public strAccmod As String = ""
  Public strRegvis As String = ""
  Public strRegmod As String = ""
  Public lCodorgaoperat As Integer = 0
  Public nCodcageoperat As Integer = 0

  ' Filters made by the filter dialogs (leads, articles, extra fields): SQL and report forms.
  Public strWhereSQLFxle As String = ""
  Public strWhereRptFxle As String = ""
  Public strWhereFiarSQL As String = ""
  Public strWhereFiarSQLRpt As String = ""
  Public strFxaxWhereSQLMatr As String = ""
  Public strFxaxWhereSQLMatrRpt As String = ""

  ' The statistic asked for (set before the result grid opens).
  Public nGraaTipoStampa As Integer = 0
  Public strGraaWhere As String = ""
  Public strGraaWhereNnricambi As String = ""
  Public strWhereNnricambi As String = ""
  Public strGraaTitolo As String = ""
  Public strGraaData As String = ""
  Public bGraaCoddest As Boolean = False

  ' The row of the result grid picked for its detail (Visualizza) and the lead shown (FRMCSDALE).
  Public lDettCodchia As Integer = 0
  Public lDettCodattc As Integer = 0
  Public lDaleCodlead As Integer = 0

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, _
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDCSSTAA"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldStaa = CType(ocldBase, CLDCSSTAA)
    ' The calls without a company (leads, filters) work on the operator's company.
    If strDittaCorrente = "" Then strDittaCorrente = oApp.Ditta
    Return True
  End Function

  ''' <summary>For a CRM operator, the leads it may view under lIITtsubqcrm; nothing to do otherwise.</summary>
  Public Overridable Function RiempiTTSUBQCRM(ByVal bTipo0 As Boolean, ByVal bTipo1 As Boolean, ByVal bTipo2 As Boolean, ByVal bTipo3 As Boolean,
                                              ByVal bTipo4 As Boolean, ByVal bTipo5 As Boolean, ByVal bTipo6 As Boolean, ByVal bTipo7 As Boolean,
                                              ByVal bTipo8 As Boolean, ByVal bTipo9 As Boolean, ByVal bTipo10 As Boolean, ByVal bTipo11 As Boolean,
                                              ByVal bTipo12 As Boolean, ByVal bSelFiltriLeads As Boolean) As Boolean
    Try
      If Not bIsCrmUser Then Return True
      Return oCldStaa.RiempiTTSUBQCRM(strDittaCorrente, lIITtsubqcrm)
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The rows of the statistic asked for (nGraaTipoStampa, strGraaWhere) in table TABELLA of ds.</summary>
  Public Overridable Function GraaApri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Try
      strDittaCorrente = strDitta
      Return oCldStaa.GetDataGraa(strDitta, nGraaTipoStampa, bIsCrmUser, lIITtsubqcrm, strGraaWhere, strGraaWhereNnricambi, ds)
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' True when the statistic asked for has rows, or when the setting BSCSSTAA/OPZIONI/ControllaDati
  ''' leaves the check out (bControllaDati False).
  ''' </summary>
  Public Overridable Function CheckEsistenzaDati(ByVal strDitta As String) As Boolean
    Dim ds As DataSet = Nothing
    Try
      strDittaCorrente = strDitta
      If Not bControllaDati Then Return True
      If Not oCldStaa.GetDataGraa(strDitta, nGraaTipoStampa, bIsCrmUser, lIITtsubqcrm, strGraaWhere, strGraaWhereNnricambi, ds) Then Return False
      Return ds.Tables("TABELLA").Rows.Count > 0
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>Keeps the call (and done activity) of the grid row picked, for DettApri.</summary>
  Public Overridable Function Visualizza(ByVal dtrRow As DataRow) As Boolean
    If dtrRow Is Nothing Then Return False
    lDettCodchia = If(dtrRow.Table.Columns.Contains("op_codchia"), NTSCInt(dtrRow!op_codchia), 0)
    lDettCodattc = If(dtrRow.Table.Columns.Contains("ac_codattc"), NTSCInt(dtrRow!ac_codattc), 0)
    Return True
  End Function

  ''' <summary>The detail of the row picked (Visualizza) in table TABELLA of ds.</summary>
  Public Overridable Function DettApri(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
    Try
      Return oCldStaa.GetDataDett(strDitta, nGraaTipoStampa, lDettCodchia, lDettCodattc, strWhereNnricambi, ds)
    Catch ex As Exception
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  Public Overridable Function GetLeads(ByRef ds As DataSet) As Boolean
    Return oCldStaa.GetLeads(strDittaCorrente, lDaleCodlead, ds)
  End Function

  Public Overridable Function GetTabaext(ByRef ds As DataSet) As Boolean
    Return oCldStaa.GetTabaext(strDittaCorrente, ds)
  End Function

  Public Overridable Function GetAnaext2(ByRef ds As DataSet) As Boolean
    Return oCldStaa.GetAnaext2(strDittaCorrente, lDaleCodlead, ds)
  End Function

  Public Overridable Function GetAttprevc(ByVal strCodattp As String, ByRef ds As DataSet) As Boolean
    Return oCldStaa.GetAttprevc(strDittaCorrente, NTSCInt(strCodattp), ds)
  End Function

  Public Overridable Function GetQueryPrepag(ByVal strDitta As String, ByVal bTutti As Boolean, ByVal lConto As Integer, ByVal lCoddest As Integer) As String
    Return oCldStaa.GetQueryPrepag(strDitta, bTutti, lConto, lCoddest)
  End Function

  Public Overridable Function CercaContoDaLead(ByVal strDitta As String, ByVal lCodlead As Integer) As Integer
    Return oCldStaa.CercaContoDaLead(strDitta, lCodlead)
  End Function

  ''' <summary>strSQL with the filter strWhere of a filter dialog added (AND).</summary>
  Public Overridable Function TraduciWhere(ByVal strWhere As String, ByVal strSQL As String) As String
    oCldStaa.TraduciWhere(strWhere, strSQL)
    Return strSQL
  End Function

  ''' <summary>The saved filters of this program for the combo of the window (cod, val).</summary>
  Public Overridable Function CaricaFiltri(ByRef dttOut As DataTable) As Boolean
    Return oCldStaa.CaricaFiltri(strDittaCorrente, "BNCSSTAA", dttOut)
  End Function

  Public Overridable Function LeggiFiltro(ByVal lCod As Integer, ByVal strChild As String, ByVal strForm As String, ByRef dttOut As DataTable) As Boolean
    Return oCldStaa.LeggiFiltro(lCod, strChild, strForm, dttOut)
  End Function

  ''' <summary>The empty structure of movifil, the conditions of a saved filter.</summary>
  Public Overridable Function GetTableStructMovIfil(ByRef dttOut As DataTable) As Boolean
    Return oCldStaa.GetTableStructure("movifil", False, dttOut)
  End Function

End Class
