' ConvQuantUMIntra2, which the production progress posting (part 100 CLEDBAVST) calls for the
' Intrastat supplementary quantity of a load row.
Partial Public Class CLELBMENU

  ''' <summary>
  ''' Converts dQtaUMP (in the main unit strUMP of article strCodart, with its measures) into the
  ''' article's second Intrastat unit (ar_umintra2), rounded to nRound decimals, in dQtaIntra2.
  ''' An article with no such unit gives 0. False (and 0) when the article is missing or the
  ''' conversion isn't possible.
  ''' </summary>
  Public Overridable Function ConvQuantUMIntra2(ByVal strDitta As String, ByVal strCodart As String, ByVal strUMP As String, ByVal dQtaUMP As Decimal, _
                                                ByVal dMis1 As Decimal, ByVal dMis2 As Decimal, ByVal dMis3 As Decimal, ByRef dQtaIntra2 As Decimal, _
                                                Optional ByVal nRound As Integer = -1) As Boolean
    dQtaIntra2 = 0
    Dim dtt As DataTable = ocldBase.OpenRecordsetPar("SELECT ar_umintra2 FROM artico WHERE codditt = @p0 AND ar_codart = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, NTSCStr(strCodart))
    If dtt.Rows.Count = 0 Then Return False
    Dim strUmIntra2 As String = NTSCStr(dtt.Rows(0)!ar_umintra2).Trim
    If strUmIntra2 = "" Then Return True
    Dim strErr As String = ""
    If Not ConvQuantUM(strDitta, strCodart, strUMP, dQtaUMP, dMis1, dMis2, dMis3, strUmIntra2, dQtaIntra2, strErr, nRound) Then
      dQtaIntra2 = 0
      Return False
    End If
    Return True
  End Function
End Class
