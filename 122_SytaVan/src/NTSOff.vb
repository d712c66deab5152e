Imports SytaVan.CLN__STD

''' <summary>
''' The key of an offer (testoff): company, type, year, series, number and version. GeneraWhere
''' gives the WHERE expression that picks it.
''' </summary>
Public Class NTSOff
  Public strDitta As String = ""
  Public strTipork As String = ""
  Public nAnno As Integer = 0
  Public strSerie As String = ""
  Public lNumord As Integer = 0
  Public nVers As Integer = 0

  Public Sub New(ByVal Ditta As String, ByVal Tipork As String, ByVal Anno As Integer, ByVal Serie As String, ByVal Numord As Integer, ByVal Vers As Integer)
    strDitta = Ditta
    strTipork = Tipork
    nAnno = Anno
    strSerie = Serie
    lNumord = Numord
    nVers = Vers
  End Sub

  Public Overridable Function GeneraWhere() As String
    Return "codditt = " & CStrSQL(strDitta) & _
           " AND td_tipork = " & CStrSQL(strTipork) & _
           " AND td_anno = " & nAnno.ToString & _
           " AND td_serie = " & CStrSQL(strSerie) & _
           " AND td_numord = " & lNumord.ToString & _
           " AND td_vers = " & nVers.ToString
  End Function
End Class
