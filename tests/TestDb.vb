Imports System.IO

''' <summary>
''' The database of the tests, opened the way the start opens it: a CLE__APP with the operator,
''' the company database and the procedure database (both SQL Server, reached through the stand-in
''' that tests/app.config registers for System.Data.SqlClient) from db/settings.
''' </summary>
Public Module TestDb
  Public Const Operatore As String = "admin"
  Public Const Password As String = "admin"
  Public Const Ditta As String = "DEMO"

  ''' <summary>db/settings read as KEY=value lines, looked for above the tests' folder and the current one.</summary>
  Public Function Settings() As Dictionary(Of String, String)
    Dim d As New Dictionary(Of String, String)
    d("DB_HOST") = "127.0.0.1" : d("DB_NAME") = "sytavan" : d("DB_USER") = "sytavan" : d("DB_PASSWORD") = "sytavan"
    For Each strDir As String In New String() {AppDomain.CurrentDomain.BaseDirectory, Directory.GetCurrentDirectory()}
      Dim di As DirectoryInfo = New DirectoryInfo(strDir)
      While di IsNot Nothing
        Dim strFile As String = Path.Combine(Path.Combine(di.FullName, "db"), "settings")
        If File.Exists(strFile) Then
          For Each strRiga As String In File.ReadAllLines(strFile)
            Dim n As Integer = strRiga.IndexOf("="c)
            If Not strRiga.TrimStart.StartsWith("#") AndAlso n > 0 Then d(strRiga.Substring(0, n).Trim) = strRiga.Substring(n + 1).Trim
          Next
          Return d
        End If
        di = di.Parent
      End While
    Next
    Return d
  End Function

  ''' <summary>The SQL Server style connection string of db/settings.</summary>
  Public Function Connessione() As String
    Dim s As Dictionary(Of String, String) = Settings()
    Return "Data Source=" & s("DB_HOST") & ";Initial Catalog=" & s("DB_NAME") & ";User ID=" & s("DB_USER") & ";Password=" & s("DB_PASSWORD")
  End Function

  ''' <summary>A CLE__APP set up as the start sets it (in the culture of BusNet.settings), logged in as strOperatore on company DEMO.</summary>
  Public Function NuovaApp(Optional ByVal strOperatore As String = Operatore, Optional ByVal strPassword As String = Password) As CLE__APP
    Avvio.ImpostaCultura()
    Dim s As Dictionary(Of String, String) = Settings()
    Dim strConn As String = Connessione()
    Dim strTmp As String = Path.Combine(Path.GetTempPath, "sytavan")
    Directory.CreateDirectory(strTmp)
    SqlServerStandIn.SqlServerFactory.Register()
    Dim oApp As New CLE__APP
    oApp.InitParametri(strOperatore, strPassword, s("DB_NAME"), "", "", False, "", True)
    oApp.InitVarGlobali(strTmp, "", s("DB_HOST"), Path.Combine(strTmp, "Rpt"), strTmp,
                        "", "", "", "", "", "SQLServer7",
                        "", "", AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar), "", "", "",
                        "", "", "", "SQLOLEDB", strConn, "", False,
                        strTmp, strTmp, strTmp, s("DB_NAME"))
    oApp.InitDBAzienda(s("DB_NAME"), "SQLServer", strConn, s("DB_HOST"), s("DB_USER"), s("DB_PASSWORD"), False)
    oApp.SetDittaCorrente(Ditta)
    Dim dttDalconf As New DataTable
    NuovoMenu(oApp).GetDalConf(dttDalconf)
    oApp.SetPrcDalConf(dttDalconf)
    Return oApp
  End Function

  ''' <summary>A CLD__MENU on oApp.</summary>
  Public Function NuovoMenu(ByVal oApp As CLE__APP) As CLD__MENU
    Dim oMenu As New CLD__MENU
    oMenu.Init(oApp)
    Return oMenu
  End Function

  ''' <summary>
  ''' The folder strLiv1\strLiv2\strLiv3 of Registro di Business (regdir) made anew with the dependencies on operator, company
  ''' and document type ("S"/"N") that the key of an option row put by a test needs.
  ''' </summary>
  Public Sub Cartella(ByVal oCld As CLD__BASE, ByVal strLiv1 As String, ByVal strLiv2 As String, ByVal strLiv3 As String, ByVal strDipUt As String, ByVal strDipAz As String, ByVal strDipTdoc As String)
    Dim strDel As String = "DELETE FROM regdir WHERE codditt = ' ' AND rd_idut = ' ' AND rd_nomprop = ' ' AND rd_liv1 = @p0 AND rd_liv2 = @p1 AND rd_liv3 = @p2"
    oCld.ExecutePar(strDel, CLE__APP.DBTIPO.DBAZI, strLiv1, strLiv2, strLiv3)
    oCld.ExecutePar("INSERT INTO regdir (codditt, rd_liv1, rd_liv2, rd_liv3, rd_idut, rd_nomprop, rd_diput, rd_dipaz, rd_diptdoc) VALUES (' ', @p0, @p1, @p2, ' ', ' ', @p3, @p4, @p5)",
                    CLE__APP.DBTIPO.DBAZI, strLiv1, strLiv2, strLiv3, strDipUt, strDipAz, strDipTdoc)
  End Sub
End Module
