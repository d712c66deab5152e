Imports SytaVan.CLN__STD

' Members of CLDXXFLDO that CLEXXFLDO (522) calls for 167 NTSXXFLDO.
Partial Public Class CLDXXFLDO
  ''' <summary>A stock document made by the retail program: its head extension testmagc carries tm_retail = 'S'.</summary>
  Public Overridable Function IsDocRetailNew(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumdoc As Integer) As Boolean
    Dim dtt As DataTable = OpenRecordsetPar("SELECT tm_retail FROM testmagc WHERE codditt = @p0 AND tm_tipork = @p1 AND tm_anno = @p2 AND tm_serie = @p3 AND tm_numdoc = @p4", _
                                            CLE__APP.DBTIPO.DBAZI, strDitta, strTipork, nAnno, strSerie, lNumdoc)
    Return dtt.Rows.Count > 0 AndAlso NTSCStr(dtt.Rows(0)(0)) = "S"
  End Function
End Class
