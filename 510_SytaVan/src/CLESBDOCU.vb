Option Strict Off
Option Explicit On
Imports System.Data.Common

''' <summary>
''' The exchange of warehouse documents with the shop-floor system (BESBDOCU), on CLDSBDOCU: the
''' sales documents ask it which articles the shop floor manages and hand it the picking notes
''' (header and lines) to send; each document and each of its lines becomes one message of the
''' outbound queue (mesoutb) that the shop-floor system reads.
''' </summary>
Public Class CLESBDOCU
  Inherits CLE__BASN
  Implements CLESBLINK

  Public oCldSbDocu As CLDSBDOCU

  Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String,
                                 ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
    If strNomeDal = "BD__BASE" Then strNomeDal = "BDSBDOCU"
    If Not MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort) Then Return False
    oCldSbDocu = CType(ocldBase, CLDSBDOCU)
    Return True
  End Function

  ''' <summary>Whether article strCodart of company strDitta is managed by the shop-floor system.</summary>
  Public Overridable Function IsArtGesMes(ByVal strDitta As String, ByVal strCodart As String, ByVal dbConn As DbConnection) As Boolean
    Try
      Return oCldSbDocu.IsArtGesMes(strDitta, strCodart, dbConn)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>Whether the shop-floor system posts the consumption of article strCodart of company strDitta (CLESBLINK).</summary>
  Public Overridable Function IsArtConsumedMes(ByVal strDitta As String, ByVal strCodart As String, ByVal dbConn As DbConnection) As Boolean Implements CLESBLINK.IsArtConsumedMes
    Try
      Return oCldSbDocu.IsArtConsumedMes(strDitta, strCodart, dbConn)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Sends the documents of dttTesta (tm_ columns) with their lines of dttRighe (mm_ columns, the
  ''' lot text in xxo_lottox when there is one) to the shop-floor system with operation strOperaz
  ''' ("IN", "UP", "DE"): one message for each document and one for each of its lines of articles
  ''' the shop floor manages. bRiinvio marks them as sent again. False (with a message) when a
  ''' document has no key or the operation is not one of those.
  ''' </summary>
  Public Overridable Function SendOutBound(ByVal dttTesta As DataTable, ByVal dttRighe As DataTable, ByVal bRiinvio As Boolean, ByVal strOperaz As String) As Boolean
    Try
      If strOperaz <> "IN" AndAlso strOperaz <> "UP" AndAlso strOperaz <> "DE" Then
        ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 134010000000000001, "Operazione di invio al MES '|" & strOperaz & "|' non prevista.")))
        Return False
      End If
      If dttTesta Is Nothing Then Return True
      For Each dtrT As DataRow In dttTesta.Rows
        Dim strDitta As String = NTSCStr(dtrT("codditt"))
        Dim strTipork As String = NTSCStr(dtrT("tm_tipork"))
        Dim nAnno As Integer = NTSCInt(dtrT("tm_anno"))
        Dim strSerie As String = NTSCStr(dtrT("tm_serie"))
        Dim lNumdoc As Integer = NTSCInt(dtrT("tm_numdoc"))
        If strTipork.Trim = "" OrElse lNumdoc = 0 Then
          ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 134010000000000002, "Documento senza estremi: invio al MES non eseguito.")))
          Return False
        End If
        oCldSbDocu.ScriviOutBound(strDitta, strOperaz, strTipork, nAnno, strSerie, lNumdoc, 0, "", "", 0, bRiinvio)
        If dttRighe Is Nothing Then Continue For
        For Each dtrR As DataRow In dttRighe.Select("mm_tipork = " & CStrSQL(strTipork) & " AND mm_anno = " & nAnno &
                                                   " AND mm_serie = " & CStrSQL(strSerie) & " AND mm_numdoc = " & lNumdoc, "mm_riga")
          Dim strCodart As String = NTSCStr(dtrR("mm_codart"))
          If Not oCldSbDocu.IsArtGesMes(strDitta, strCodart, Nothing) Then Continue For
          Dim strLotto As String = If(dttRighe.Columns.Contains("xxo_lottox") AndAlso NTSCStr(dtrR("xxo_lottox")) <> "",
                                      NTSCStr(dtrR("xxo_lottox")), NTSCStr(dtrR("mm_lotto")))
          oCldSbDocu.ScriviOutBound(strDitta, strOperaz, strTipork, nAnno, strSerie, lNumdoc, NTSCInt(dtrR("mm_riga")), strCodart,
                                    strLotto, NTSCDec(dtrR("mm_quant")), bRiinvio)
        Next
      Next
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
