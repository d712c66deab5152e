Option Strict Off
Option Explicit On

Imports System.Data.Common

''' <summary>
''' A production commitment row (IP: movord "Y") and a pick note row (NP: movprb "W") closed at balance one by one, as
''' 169 CLDORCHIU closes whole orders (TransazioneOrdini) and notes (TransazionePRB): the residual given back to the
''' committed (IP) or reserved (NP) progressives of the article (artpro, artprox, lotcpro), the row marked fulfilled.
''' </summary>
Partial Public Class CLDMGDOCU

  ''' <summary>
  ''' Closes at balance the commitment row strTipork/nAnno/strSerie/lNumord/nRiga in one transaction: its residual
  ''' (mo_quant - mo_quaeva) and value leave the committed progressives, the row gets mo_flevas 'S' and value 0. A row
  ''' already fulfilled is left as it is (True). Its article must exist (the lots' progressives follow its flags): an
  ''' error rolls everything back and is thrown.
  ''' </summary>
  Public Overridable Function ChiudiIpASaldo(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer,
                                             ByVal strSerie As String, ByVal lNumord As Integer, ByVal nRiga As Integer) As Boolean
    Dim dbConn As DbConnection = Nothing
    Try
      Dim oKey() As Object = {strDitta, strTipork, nAnno, strSerie, lNumord, nRiga}
      dbConn = ApriDB(CLE__APP.DBTIPO.DBAZI)
      ApriTrans(dbConn)
      Dim dtt As DataTable = OpenRecordsetParConn("SELECT mo_codart, mo_magaz, mo_fase, mo_commeca, mo_lotto, mo_ubicaz, mo_valore," &
                                                  " mo_quant - COALESCE(mo_quaeva, 0) AS QtaResidua, ar_codart, ar_gescomm, ar_geslotti FROM movord" &
                                                  " LEFT JOIN artico ON artico.codditt = movord.codditt AND artico.ar_codart = movord.mo_codart" &
                                                  " WHERE movord.codditt = @p0 AND mo_tipork = @p1 AND mo_anno = @p2 AND mo_serie = @p3 AND mo_numord = @p4" &
                                                  " AND mo_riga = @p5 AND mo_flevas <> 'S'", dbConn, oKey)
      If dtt.Rows.Count > 0 Then
        With dtt.Rows(0)
          If IsDBNull(!ar_codart) Then Throw New Exception("Articolo '" & NTSCStr(!mo_codart) & "' inesistente")
          TogliDaiProgressivi(dbConn, strDitta, dtt.Rows(0), "mo", "impeg", NTSCDec(!QtaResidua), NTSCDec(!mo_valore))
        End With
        ExecuteParConn("UPDATE movord SET mo_flevas = 'S', mo_valore = 0, mo_ultagg = @p6 WHERE codditt = @p0 AND mo_tipork = @p1 AND mo_anno = @p2" &
                       " AND mo_serie = @p3 AND mo_numord = @p4 AND mo_riga = @p5", dbConn, strDitta, strTipork, nAnno, strSerie, lNumord, nRiga, Now)
      End If
      ChiudiTrans()
      Return True
    Catch ex As Exception
      If IsInTrans Then AnnullaTrans()
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    Finally
      If dbConn IsNot Nothing Then dbConn.Close()
    End Try
  End Function

  ''' <summary>
  ''' Closes at balance the pick note row nAnno/strSerie/lNumdoc/nRiga (movprb "W") in one transaction, as
  ''' TransazionePRB closes each row of a note: its residual (mm_quant - mm_nprquaeva) and mm_nprvalore leave the
  ''' reserved progressives, the row gets mm_nprflevas 'S' and mm_nprvalore 0. A row already fulfilled is left as it is
  ''' (True). Its article must exist: an error rolls everything back and is thrown.
  ''' </summary>
  Public Overridable Function ChiudiNpASaldo(ByVal strDitta As String, ByVal nAnno As Integer, ByVal strSerie As String,
                                             ByVal lNumdoc As Integer, ByVal nRiga As Integer) As Boolean
    Dim dbConn As DbConnection = Nothing
    Try
      Dim oKey() As Object = {strDitta, nAnno, strSerie, lNumdoc, nRiga}
      dbConn = ApriDB(CLE__APP.DBTIPO.DBAZI)
      ApriTrans(dbConn)
      Dim dtt As DataTable = OpenRecordsetParConn("SELECT mm_codart, mm_magaz, mm_fase, mm_commeca, mm_lotto, mm_ubicaz, mm_nprvalore," &
                                                  " mm_quant - COALESCE(mm_nprquaeva, 0) AS QtaResidua, ar_codart, ar_gescomm, ar_geslotti FROM movprb" &
                                                  " LEFT JOIN artico ON artico.codditt = movprb.codditt AND artico.ar_codart = movprb.mm_codart" &
                                                  " WHERE movprb.codditt = @p0 AND mm_tipork = 'W' AND mm_anno = @p1 AND mm_serie = @p2 AND mm_numdoc = @p3" &
                                                  " AND mm_riga = @p4 AND mm_nprflevas <> 'S'", dbConn, oKey)
      If dtt.Rows.Count > 0 Then
        With dtt.Rows(0)
          If IsDBNull(!ar_codart) Then Throw New Exception("Articolo '" & NTSCStr(!mm_codart) & "' inesistente")
          TogliDaiProgressivi(dbConn, strDitta, dtt.Rows(0), "mm", "prenot", NTSCDec(!QtaResidua), NTSCDec(!mm_nprvalore))
        End With
        ExecuteParConn("UPDATE movprb SET mm_nprflevas = 'S', mm_nprvalore = 0, mm_ultagg = @p5 WHERE codditt = @p0 AND mm_tipork = 'W' AND mm_anno = @p1" &
                       " AND mm_serie = @p2 AND mm_numdoc = @p3 AND mm_riga = @p4", dbConn, strDitta, nAnno, strSerie, lNumdoc, nRiga, Now)
      End If
      ChiudiTrans()
      Return True
    Catch ex As Exception
      If IsInTrans Then AnnullaTrans()
      Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
    Finally
      If dbConn IsNot Nothing Then dbConn.Close()
    End Try
  End Function

  ''' <summary>
  ''' Takes quantity dQta and value dVal of row dtr (its strPre_codart, _magaz, _fase, _commeca, _lotto, _ubicaz and the
  ''' article's ar_gescomm, ar_geslotti) off the progressives strProg ("impeg" committed, "prenot" reserved) of artpro,
  ''' artprox and lotcpro (job and lot only where the article keeps them), inside the transaction of dbConn.
  ''' </summary>
  Private Sub TogliDaiProgressivi(ByVal dbConn As DbConnection, ByVal strDitta As String, ByVal dtr As DataRow, ByVal strPre As String,
                                  ByVal strProg As String, ByVal dQta As Decimal, ByVal dVal As Decimal)
    Dim strCodart As String = NTSCStr(dtr(strPre & "_codart"))
    Dim nMagaz As Integer = NTSCInt(dtr(strPre & "_magaz")), nFase As Integer = NTSCInt(dtr(strPre & "_fase"))
    ExecuteParConn("UPDATE artpro SET ap_" & strProg & " = ap_" & strProg & " - @p0, ap_v" & strProg & " = ap_v" & strProg & " - @p1" &
                   " WHERE codditt = @p2 AND ap_codart = @p3 AND ap_magaz = @p4 AND ap_fase = @p5", dbConn, dQta, dVal, strDitta, strCodart, nMagaz, nFase)
    ExecuteParConn("UPDATE artprox SET apx_" & strProg & " = apx_" & strProg & " - @p0, apx_v" & strProg & " = apx_v" & strProg & " - @p1" &
                   " WHERE codditt = @p2 AND apx_codart = @p3 AND apx_fase = @p4", dbConn, dQta, dVal, strDitta, strCodart, nFase)
    ExecuteParConn("UPDATE lotcpro SET lp_" & strProg & " = lp_" & strProg & " - @p0, lp_v" & strProg & " = lp_v" & strProg & " - @p1" &
                   " WHERE codditt = @p2 AND lp_codart = @p3 AND lp_magaz = @p4 AND lp_commeca = @p5 AND lp_lotto = @p6 AND lp_fase = @p7 AND lp_ubicaz = @p8",
                   dbConn, dQta, dVal, strDitta, strCodart, nMagaz, If(NTSCStr(dtr!ar_gescomm) = "S", NTSCInt(dtr(strPre & "_commeca")), 0),
                   If(NTSCStr(dtr!ar_geslotti) = "S", NTSCInt(dtr(strPre & "_lotto")), 0), nFase, NTSCStr(dtr(strPre & "_ubicaz")))
  End Sub
End Class
