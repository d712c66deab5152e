Imports SytaVan.CLN__STD

''' <summary>
''' The key of a warehouse document: company, type, year, series and number. GeneraWhere gives
''' the WHERE expression that picks it on the tm_ columns (testmag and the tables of its shape).
''' </summary>
Public Class NTSDoc
  Public strDitta As String = ""
  Public strTipoRk As String = ""
  Public lAnno As Integer = 0
  Public strSerie As String = ""
  Public lNumero As Integer = 0

  Public Sub New(ByVal Ditta As String, ByVal TipoRk As String, ByVal Anno As Integer, ByVal Serie As String, ByVal Numero As Integer)
    strDitta = Ditta
    strTipoRk = TipoRk
    lAnno = Anno
    strSerie = Serie
    lNumero = Numero
  End Sub

  Public Overridable Function GeneraWhere() As String
    Return "codditt = " & CStrSQL(strDitta) & _
           " AND tm_tipork = " & CStrSQL(strTipoRk) & _
           " AND tm_anno = " & lAnno.ToString & _
           " AND tm_serie = " & CStrSQL(strSerie) & _
           " AND tm_numdoc = " & lNumero.ToString
  End Function
End Class
