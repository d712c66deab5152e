Option Strict Off
Option Explicit On

''' <summary>What 683 FRMMGPROA reads through the menu's data class.</summary>
Partial Public Class CLD__MENU

  ''' <summary>
  ''' The promotions of article strCodart in force on dtData (its price list rows with a promotion code, lc_codtpro, and
  ''' its description in tabtpro); with lConto, only those of no account or of lConto, on list nListino.
  ''' </summary>
  Public Overridable Function GetPromozioniArticolo(ByVal strDitta As String, ByVal strCodart As String, ByVal dtData As Date, ByVal lConto As Integer,
                                                    ByVal nListino As Integer) As DataTable
    Dim strSQL As String = "SELECT lc_codtpro, tb_destpro, lc_prezzo, lc_listino, lc_conto, lc_daquant, lc_datagg, lc_datscad FROM listini" &
      " LEFT JOIN tabtpro ON listini.codditt = tabtpro.codditt AND listini.lc_codtpro = tabtpro.tb_codtpro" &
      " WHERE listini.codditt = @p0 AND lc_codart = @p1 AND COALESCE(lc_codtpro, 0) <> 0 AND @p2 BETWEEN lc_datagg AND lc_datscad"
    Dim lstVal As New List(Of Object)(New Object() {strDitta, strCodart, dtData})
    If lConto <> 0 Then
      strSQL &= " AND (lc_conto = 0 OR lc_conto = @p3) AND lc_listino = @p4"
      lstVal.Add(lConto)
      lstVal.Add(nListino)
    End If
    Return OpenRecordsetPar(strSQL & " ORDER BY lc_codtpro, lc_listino, lc_conto, lc_daquant", CLE__APP.DBTIPO.DBAZI, lstVal.ToArray)
  End Function
End Class
