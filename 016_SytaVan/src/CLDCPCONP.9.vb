' Sets up and drives VBScript engines hosted in MSScriptControl instances; the two regions mirror
' each other line for line, each serving its own engine variable. Init discards any engine passed
' in and builds a new one. It defines globals holding the application's directories, connection
' strings, user and company data and cursor constants, and opens two ADO connections inside the
' script. It then loads stored procedure text: first the rows from GetProcedPreload, then those
' from GetConfPrcPreload for the given company. After Init, callers add code with AddCode and call
' into the script with Run or Eval, passing the same engine reference; these three return True or
' throw an NTSException built by GestError.
Imports System.Data.SqlClient

Partial Public Class CLDCPCONP
  Inherits CLD__BASE


#Region "Interfaccia MsScriptCP"

  ' Inizializza le variabili e gli ambienti
  Public Overridable Function MsScriptCP_Init(ByVal strDitta As String, ByVal lHwndForm As Integer, ByRef oMsScriptCp As MSScriptControl.ScriptControl) As Boolean
    ' dtbTmp is reused for both preload queries: it is cleared after each loop and again in
    ' Finally, so rows from one query never feed the next loop, and none stay behind on any exit
    ' path.
    Dim dtbTmp As DataTable = New DataTable
    Dim strScriptInit As String = ""
    Dim strScriptUser As String = ""
    Try
      MsScriptCP_Init = True
      ' Pulisce e chiude il controllo del Vbs
      If Not oMsScriptCp Is Nothing Then
        ' Reset drops the code and objects held by the old engine, including the ADO connection
        ' objects created by an earlier Init, before the reference is replaced.
        With oMsScriptCp
          .Reset()
        End With
        oMsScriptCp = Nothing
      End If
      ' Inizializza il motore VBS
      oMsScriptCp = New MSScriptControl.ScriptControlClass
      With oMsScriptCp
        ' AllowUI lets scripts show message or input boxes, and SitehWnd gives them lHwndForm as
        ' their parent window.
        .AllowUI = True
        .Language = "VBScript"
        .SitehWnd = lHwndForm
        ' Each AddCode here runs at module level, defining a global the loaded procedures can
        ' read; values are spliced in as VBScript string literals.
        .AddCode("gstrDir = """ & CStr(oApp.Dir) & """")
        .AddCode("gstrRptDir = """ & CStr(oApp.RptDir) & """")
        .AddCode("gstrMSOfficeDir = """ & CStr(oApp.OfficeDir) & """")
        ' Values passed through Replace have each double quote doubled so the literal stays
        ' closed: a connect value Server=a"b becomes the script text "Server=a""b", which VBScript
        ' reads back as Server=a"b. Values without Replace are inserted as they are.
        .AddCode("gstrPrcConnect = ""ODBC;Driver={SQL Server};" & Replace(CStr(oApp.DbAp.Connect), """", """""") & """")
        .AddCode("gstrPrcExt = """ & CStr(oApp.PrcExt) & """")
        .AddCode("gstrPrcDir = """ & CStr(oApp.PrcDir) & """")
        .AddCode("gstrPrcDataType = """ & CStr(oApp.PrcDataType) & """")
        .AddCode("gstrPrcPrefix  = """ & CStr(oApp.PrcPrefix) & """")
        .AddCode("gstrPrcSubDataType  = ""SQLServer7""")
        .AddCode("gstrCmbConnect  = """ & Replace(CStr(oApp.CmbConnect), """", """""") & """")
        .AddCode("gstrCmbExt  = """ & CStr(oApp.CmbExt) & """")
        .AddCode("gstrCmbDir  = """ & CStr(oApp.CmbDir) & """")
        .AddCode("gstrCmbDataType  = """ & CStr(oApp.CmbDataType) & """")
        .AddCode("gstrCmbPrefix  = """ & CStr(oApp.CmbPrefix) & """")
        .AddCode("gstrCmbSubDataType  = ""(Nessuno)""")
        .AddCode("gstrPrcAdoProvider  = """ & CStr(oApp.PrcAdoProvider) & """")
        .AddCode("gstrPrcAdoConnect  = """ & Replace(CStr(oApp.PrcConnect), """", """""") & """")
        .AddCode("gstrPrcRdsServerName  = """ & CStr(oApp.PrcRdsServerName) & """")
        .AddCode("gstrCmbAdoProvider  = """ & CStr(oApp.CmbAdoProvider) & """")
        .AddCode("gstrCmbAdoConnect  = """ & Replace(CStr(oApp.CmbConnect), """", """""") & """")
        .AddCode("gstrCmbRdsServerName  = """ & CStr(oApp.CmbRdsServerName) & """")
        .AddCode("gstrOpnome  = """ & CStr(oApp.User.Nome) & """")
        .AddCode("gstrPasswd  = """ & Replace(CStr(oApp.User.Pwd), """", """""") & """")
        .AddCode("gstrCodazi  = """ & oApp.Db.Nome & """")
        .AddCode("gstrExt  = """ & CStr(oApp.Ditta) & """")
        .AddCode("gstrPrefix  = """"")
        .AddCode("gstrConnect  = ""ODBC;Driver={SQL Server};" & Replace(CStr(oApp.Db.Connect), """", """""") & """")
        .AddCode("gstrDataType  = ""Access""")
        .AddCode("gstrSubDataType  = ""SQLServer7""")
        .AddCode("gstrDirCodazi  = """ & oApp.Db.Nome & """")
        .AddCode("gstrAdoProvider  = ""SQLOLEDB""")
        .AddCode("gstrAdoConnect  = """ & Replace(CStr(oApp.Db.Connect), """", """""") & """")
        .AddCode("gstrRdsServerName  = """"")
        ' The bs* globals are fixed values; the bsOpen* series gives scripts numeric codes 0 to 4
        ' for open modes.
        .AddCode("bsTtlMsg = ""Messaggio di Business Net""")
        .AddCode("bsDbAzienda = False")
        .AddCode("bsDbArcproc = 2")
        .AddCode("bsOpenForwardOnly = 0")
        .AddCode("bsOpenStatic = 1")
        .AddCode("bsOpenKeysetReadOnly = 2")
        .AddCode("bsOpenKeyset = 3")
        .AddCode("bsOpenStaticOptimistic = 4")
        ' NTS_ApriADO is defined as script text and run once, so gacn and gacnAP hold open
        ' connections to the Db and DbAp databases before any procedure is loaded; gacn is also
        ' set to READ UNCOMMITTED for its session.
        strScriptInit = "Dim gacn" & vbCrLf & _
                          "Dim gacnAP" & vbCrLf & _
                          "Sub NTS_ApriADO" & vbCrLf & _
                          "  Set gacn = CreateObject(""ADODB.Connection"")" & vbCrLf & _
                          "  Set gacnAP = CreateObject(""ADODB.Connection"")" & vbCrLf & _
                          "  gacn.Open ""Provider=SQLOLEDB;" & Replace(CStr(oApp.Db.Connect), """", """""") & """" & vbCrLf & _
                          "  gacn.Execute ""SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED""" & vbCrLf & _
                          "  gacnAP.Open ""Provider=SQLOLEDB;" & Replace(CStr(oApp.DbAp.Connect), """", """""") & """" & vbCrLf & _
                          "End sub " & vbCrLf
        .AddCode(strScriptInit)
        ' Run executes the sub synchronously inside the engine; if either Open fails, the script
        ' error surfaces here as an exception and reaches the Catch below.
        .Run("NTS_ApriADO")

        ' A False result ends Init with False, leaving oMsScriptCp holding the partly initialised
        ' engine with its globals and connections but no procedures.
        If Not GetProcedPreload(dtbTmp) Then
          Return False
        End If

        ' Carico le funzioni condivise su tutte le ditte
        For Each drwCurProc As DataRow In dtbTmp.Rows
          ' A row whose pr_testo is blank or only spaces still gets an AddCode call, but with '',
          ' which VBScript reads as a comment, so nothing is defined for it.
          If NTSCStr(drwCurProc("pr_testo")).Trim = "" Then
            .AddCode("''")
          Else
            ' Each row's text is added as a separate block; a syntax error in any one raises an
            ' exception that aborts the rest of the load.
            .AddCode(NTSCStr(drwCurProc("pr_testo")))
          End If
        Next
        dtbTmp.Clear()

        ' Rows selected by strDitta are added after the shared ones, so their code can call
        ' procedures already loaded.
        If Not GetConfPrcPreload(strDitta, dtbTmp) Then
          Return False
        End If

        ' Carico le funzioni specifiche della Ditta
        For Each drwCurProc As DataRow In dtbTmp.Rows
          If NTSCStr(drwCurProc("pr_testo")).Trim = "" Then
            .AddCode("''")
          Else
            .AddCode(NTSCStr(drwCurProc("pr_testo")))
          End If
        Next
        dtbTmp.Clear()
      End With
      Return True
    Catch excErr As Exception
      ' Wrapping GestError's result in NTSException means a runtime error reaches the caller as an
      ' exception, never as a False result.
      Throw New SytaVan.NTSException(GestError(excErr, Me, "", oApp.InfoError, "", False))
    Finally
      ' Runs on every exit, including the early Return False paths and the Throw.
      dtbTmp.Clear()
    End Try
  End Function

  ' Esegue l'AddCode relativo al motore VBS
  Public Overridable Function MsScriptCP_AddCode(ByVal strCode As String, ByVal strError As String, _
                                   ByRef oMsScriptCp As MSScriptControl.ScriptControl) As Boolean
    Try
      MsScriptCP_AddCode = True
      ' oMsScriptCp must already exist, normally from MsScriptCP_Init; strError is handed to
      ' GestError as context if AddCode fails.
      oMsScriptCp.AddCode(strCode)
    Catch excErr As Exception
      Throw New SytaVan.NTSException(GestError(excErr, Me, strError, oApp.InfoError, "", False))
    End Try
  End Function

  ' Esegue il Run relativo al motore VBS
#Disable Warning BC42105
  ''' <summary>
  ''' BC42105 is the warning that a function may not return a value on every path; here the result
  ''' is set to True before any call, and failures leave by Throw.
  ''' </summary>
  Public Overridable Function MsScriptCP_Run(ByVal strProced As String, ByVal strError As String, _
                                    ByRef oParams() As Object, ByRef oMsScriptCp As MSScriptControl.ScriptControl, ByRef oOut As Object) As Boolean
#Enable Warning BC42105
    Try
      MsScriptCP_Run = True
      ' A Nothing oParams calls the script procedure with no arguments; otherwise the array's
      ' elements are passed as its arguments. The procedure's return value comes back through
      ' oOut.
      If (oParams Is Nothing) Then
        oOut = oMsScriptCp.Run(strProced)
      Else
        oOut = oMsScriptCp.Run(strProced, oParams)
      End If
    Catch excErr As Exception
      Throw New SytaVan.NTSException(GestError(excErr, Me, strError, oApp.InfoError, "", False))
    End Try
  End Function

  ' Esegue l'Eval relativo al motore VBS
  Public Overridable Function MsScriptCP_Eval(ByVal strProced As String, ByVal strError As String, _
                                    ByRef oMsScriptCp As MSScriptControl.ScriptControl, ByRef oOut As Object) As Boolean
    Try
      MsScriptCP_Eval = True
      ' Eval treats strProced as a VBScript expression, not a statement, evaluated in the engine's
      ' global scope, so for example "gstrExt" yields the Ditta value set at Init.
      oOut = oMsScriptCp.Eval(strProced)
    Catch excErr As Exception
      Throw New SytaVan.NTSException(GestError(excErr, Me, strError, oApp.InfoError, "", False))
    End Try
  End Function

#End Region

#Region "Interfaccia MsScriptCP2"

  ' Inizializza le variabili e gli ambienti
  Public Overridable Function MsScriptCP2_Init(ByVal strDitta As String, ByVal lHwndForm As Integer, ByRef oMsScriptCp2 As MSScriptControl.ScriptControl) As Boolean
    ' Same steps as MsScriptCP_Init, applied to a second engine held by a separate caller
    ' variable; each engine gets its own ADO connections and its own copy of the loaded
    ' procedures, so code added to one is not visible in the other.
    Dim dtbTmp As DataTable = New DataTable
    Dim strScriptInit As String = ""
    Dim strScriptUser As String = ""
    Try
      MsScriptCP2_Init = True
      ' Pulisce e chiude il controllo del Vbs
      If Not oMsScriptCp2 Is Nothing Then
        With oMsScriptCp2
          .Reset()
        End With
        oMsScriptCp2 = Nothing
      End If
      ' Inizializza il motore VBS
      oMsScriptCp2 = New MSScriptControl.ScriptControlClass
      With oMsScriptCp2
        .AllowUI = True
        .Language = "VBScript"
        .SitehWnd = lHwndForm
        .AddCode("gstrDir = """ & CStr(oApp.Dir) & """")
        .AddCode("gstrRptDir = """ & CStr(oApp.RptDir) & """")
        .AddCode("gstrMSOfficeDir = """ & CStr(oApp.OfficeDir) & """")
        ' Same quote doubling as the first region: every quote inside the connect value is doubled
        ' to keep the VBScript literal intact.
        .AddCode("gstrPrcConnect = ""ODBC;Driver={SQL Server};" & Replace(CStr(oApp.DbAp.Connect), """", """""") & """")
        .AddCode("gstrPrcExt = """ & CStr(oApp.PrcExt) & """")
        .AddCode("gstrPrcDir = """ & CStr(oApp.PrcDir) & """")
        .AddCode("gstrPrcDataType = """ & CStr(oApp.PrcDataType) & """")
        .AddCode("gstrPrcPrefix  = """ & CStr(oApp.PrcPrefix) & """")
        .AddCode("gstrPrcSubDataType  = ""SQLServer7""")
        .AddCode("gstrCmbConnect  = """ & Replace(CStr(oApp.CmbConnect), """", """""") & """")
        .AddCode("gstrCmbExt  = """ & CStr(oApp.CmbExt) & """")
        .AddCode("gstrCmbDir  = """ & CStr(oApp.CmbDir) & """")
        .AddCode("gstrCmbDataType  = """ & CStr(oApp.CmbDataType) & """")
        .AddCode("gstrCmbPrefix  = """ & CStr(oApp.CmbPrefix) & """")
        .AddCode("gstrCmbSubDataType  = ""(Nessuno)""")
        .AddCode("gstrPrcAdoProvider  = """ & CStr(oApp.PrcAdoProvider) & """")
        .AddCode("gstrPrcAdoConnect  = """ & Replace(CStr(oApp.PrcConnect), """", """""") & """")
        .AddCode("gstrPrcRdsServerName  = """ & CStr(oApp.PrcRdsServerName) & """")
        .AddCode("gstrCmbAdoProvider  = """ & CStr(oApp.CmbAdoProvider) & """")
        .AddCode("gstrCmbAdoConnect  = """ & Replace(CStr(oApp.CmbConnect), """", """""") & """")
        .AddCode("gstrCmbRdsServerName  = """ & CStr(oApp.CmbRdsServerName) & """")
        .AddCode("gstrOpnome  = """ & CStr(oApp.User.Nome) & """")
        .AddCode("gstrPasswd  = """ & Replace(CStr(oApp.User.Pwd), """", """""") & """")
        .AddCode("gstrCodazi  = """ & oApp.Db.Nome & """")
        .AddCode("gstrExt  = """ & CStr(oApp.Ditta) & """")
        .AddCode("gstrPrefix  = """"")
        .AddCode("gstrConnect  = ""ODBC;Driver={SQL Server};" & Replace(CStr(oApp.Db.Connect), """", """""") & """")
        .AddCode("gstrDataType  = ""Access""")
        .AddCode("gstrSubDataType  = ""SQLServer7""")
        .AddCode("gstrDirCodazi  = """ & oApp.Db.Nome & """")
        .AddCode("gstrAdoProvider  = ""SQLOLEDB""")
        .AddCode("gstrAdoConnect  = """ & Replace(CStr(oApp.Db.Connect), """", """""") & """")
        .AddCode("gstrRdsServerName  = """"")
        .AddCode("bsTtlMsg = ""Messaggio di Business Net""")
        .AddCode("bsDbAzienda = False")
        .AddCode("bsDbArcproc = 2")
        .AddCode("bsOpenForwardOnly = 0")
        .AddCode("bsOpenStatic = 1")
        .AddCode("bsOpenKeysetReadOnly = 2")
        .AddCode("bsOpenKeyset = 3")
        .AddCode("bsOpenStaticOptimistic = 4")
        ' The script's gacn and gacnAP here belong to this second engine, independent of those
        ' opened by MsScriptCP_Init.
        strScriptInit = "Dim gacn" & vbCrLf & _
                          "Dim gacnAP" & vbCrLf & _
                          "Sub NTS_ApriADO" & vbCrLf & _
                          "  Set gacn = CreateObject(""ADODB.Connection"")" & vbCrLf & _
                          "  Set gacnAP = CreateObject(""ADODB.Connection"")" & vbCrLf & _
                          "  gacn.Open ""Provider=SQLOLEDB;" & Replace(CStr(oApp.Db.Connect), """", """""") & """" & vbCrLf & _
                          "  gacn.Execute ""SET TRANSACTION ISOLATION LEVEL READ UNCOMMITTED""" & vbCrLf & _
                          "  gacnAP.Open ""Provider=SQLOLEDB;" & Replace(CStr(oApp.DbAp.Connect), """", """""") & """" & vbCrLf & _
                          "End sub " & vbCrLf
        .AddCode(strScriptInit)
        .Run("NTS_ApriADO")

        ' A False result leaves oMsScriptCp2 partly initialised, with globals and connections but
        ' no procedures.
        If Not GetProcedPreload(dtbTmp) Then
          Return False
        End If

        ' Carico le funzioni condivise su tutte le ditte
        For Each drwCurProc As DataRow In dtbTmp.Rows
          If NTSCStr(drwCurProc("pr_testo")).Trim = "" Then
            .AddCode("''")
          Else
            .AddCode(NTSCStr(drwCurProc("pr_testo")))
          End If
        Next
        dtbTmp.Clear()

        ' Company rows are loaded only after every shared row has been added.
        If Not GetConfPrcPreload(strDitta, dtbTmp) Then
          Return False
        End If

        ' Carico le funzioni specifiche della Ditta
        For Each drwCurProc As DataRow In dtbTmp.Rows
          If NTSCStr(drwCurProc("pr_testo")).Trim = "" Then
            .AddCode("''")
          Else
            .AddCode(NTSCStr(drwCurProc("pr_testo")))
          End If
        Next
        dtbTmp.Clear()
      End With
      Return True
    Catch excErr As Exception
      Throw New SytaVan.NTSException(GestError(excErr, Me, "", oApp.InfoError, "", False))
    Finally
      ' Clears dtbTmp on every exit path, as in the first region.
      dtbTmp.Clear()
    End Try
  End Function

  ' Esegue l'AddCode relativo al motore VBS
  Public Overridable Function MsScriptCP2_AddCode(ByVal strCode As String, ByVal strError As String, _
                                   ByRef oMsScriptCp2 As MSScriptControl.ScriptControl) As Boolean
    Try
      MsScriptCP2_AddCode = True
      ' oMsScriptCp2 must already be built by MsScriptCP2_Init; passing the first engine instead
      ' would add the code there.
      oMsScriptCp2.AddCode(strCode)
    Catch excErr As Exception
      Throw New SytaVan.NTSException(GestError(excErr, Me, strError, oApp.InfoError, "", False))
    End Try
  End Function

  ' Esegue il Run relativo al motore VBS
#Disable Warning BC42105
  Public Overridable Function MsScriptCP2_Run(ByVal strProced As String, ByVal strError As String, _
                                    ByRef oParams() As Object, ByRef oMsScriptCp2 As MSScriptControl.ScriptControl, ByRef oOut As Object) As Boolean
#Enable Warning BC42105
    Try
      MsScriptCP2_Run = True
      ' Same argument handling as MsScriptCP_Run: Nothing means no arguments, otherwise the array
      ' elements become the procedure's arguments.
      If (oParams Is Nothing) Then
        oOut = oMsScriptCp2.Run(strProced)
      Else
        oOut = oMsScriptCp2.Run(strProced, oParams)
      End If
    Catch excErr As Exception
      Throw New SytaVan.NTSException(GestError(excErr, Me, strError, oApp.InfoError, "", False))
    End Try
  End Function

  ' Esegue l'Eval relativo al motore VBS
  Public Overridable Function MsScriptCP2_Eval(ByVal strProced As String, ByVal strError As String, _
                                    ByRef oMsScriptCp2 As MSScriptControl.ScriptControl, ByRef oOut As Object) As Boolean
    Try
      MsScriptCP2_Eval = True
      ' Evaluates an expression against this second engine's globals and procedures only.
      oOut = oMsScriptCp2.Eval(strProced)
    Catch excErr As Exception
      Throw New SytaVan.NTSException(GestError(excErr, Me, strError, oApp.InfoError, "", False))
    End Try
  End Function

#End Region

End Class
