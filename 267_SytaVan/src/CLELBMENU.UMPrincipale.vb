Option Strict Off
Option Explicit On

''' <summary>
''' What the packing list entity (056, CLEVEPACK) calls on the common entity: the conversion of a
''' quantity to the article's main unit, the article's main unit, and a new lot made from a lot
''' code typed in a document row.
''' </summary>
Partial Public Class CLELBMENU

  ''' <summary>
  ''' Converts dQtaUM, given in unit strUM of article strCodart, to the article's main unit
  ''' (dQtaUMP): the main unit as it is, the package (ar_confez2) times its quantity (ar_qtacon2),
  ''' the second unit (ar_unmis2) divided by the conversion factor (ar_conver), the fourth unit
  ''' (ar_um4) through the article's formula on the measures (bDaMisure then True). The optional
  ''' values ("." and -1 when not given) stand for the article's when no article is given. False
  ''' with strError when the article, the unit or the factor doesn't allow it.
  ''' </summary>
  Public Overridable Function ConvQuantUMP(ByVal strDitta As String, ByVal strCodart As String, ByVal strUM As String, ByVal dQtaUM As Decimal, _
                                           ByVal dMis1 As Decimal, ByVal dMis2 As Decimal, ByVal dMis3 As Decimal, ByRef dQtaUMP As Decimal, ByRef bDaMisure As Boolean, _
                                           ByRef strError As String, Optional ByVal nRound As Integer = -1, Optional ByVal strUnmis As String = ".", Optional ByVal strConfez2 As String = ".", _
                                           Optional ByVal dQtacon2 As Decimal = -1, Optional ByVal strUnmis2 As String = ".", Optional ByVal dConver As Decimal = -1, _
                                           Optional ByVal strFormula As String = ".", Optional ByVal strUnmis4 As String = ".") As Boolean
    Try
      strError = ""
      dQtaUMP = 0
      bDaMisure = False
      strCodart = NTSCStr(strCodart).ToUpper
      ' Description and memo rows carry no unit.
      If strCodart = "D" OrElse strCodart = "M" Then
        dQtaUMP = dQtaUM
        Return True
      End If
      If strCodart = "" AndAlso (strUnmis = "." OrElse strConfez2 = "." OrElse dQtacon2 = -1 OrElse strUnmis2 = "." OrElse dConver = -1 OrElse strFormula = "." OrElse strUnmis4 = ".") Then
        strError = oApp.Tr(Me, 127792184730781250, "Funzione ConvQuantUMP: se non è passato il Codice dell'articolo sono obbligatori tutti i parametri opzionali.")
        Return False
      End If
      If nRound = -1 Then nRound = oApp.NDecQta
      If strCodart <> "" Then
        Dim dtt As DataTable = oCldLbme.OpenRecordsetPar("SELECT ar_unmis, ar_confez2, ar_qtacon2, ar_unmis2, ar_conver, ar_formula, ar_um4 FROM artico WHERE codditt = @p0 AND ar_codart = @p1", _
                                                         CLE__APP.DBTIPO.DBAZI, strDitta, strCodart)
        If dtt.Rows.Count = 0 Then
          strError = oApp.Tr(Me, 127792185334531250, "Funzione ConvQuantUMP: Articolo '|" & strCodart & "|' inesistente.")
          Return False
        End If
        With dtt.Rows(0)
          strUnmis = NTSCStr(!ar_unmis)
          strConfez2 = NTSCStr(!ar_confez2)
          dQtacon2 = NTSCDec(!ar_qtacon2)
          strUnmis2 = NTSCStr(!ar_unmis2)
          dConver = NTSCDec(!ar_conver)
          strFormula = NTSCStr(!ar_formula)
          strUnmis4 = NTSCStr(!ar_um4)
        End With
      End If
      strUM = NTSCStr(strUM).ToUpper
      strFormula = strFormula.Trim
      Select Case strUM
        Case strUnmis.ToUpper
          dQtaUMP = dQtaUM
        Case strConfez2.ToUpper
          dQtaUMP = ArrDbl(dQtaUM * dQtacon2, nRound)
        Case strUnmis2.ToUpper
          If dConver = 0 Then
            strError = oApp.Tr(Me, 127792185379531250, "Articolo '|" & strCodart & "|': quantità per confezione e Conversione unità di misura devono essere diversi da 0.")
            Return False
          End If
          dQtaUMP = ArrDbl(dQtaUM / dConver, nRound)
        Case strUnmis4.ToUpper
          If strFormula <> "" Then
            dQtaUMP = ArrDbl(oCldLbme.FormulaVal(strFormula, dMis1, dMis2, dMis3, dQtaUM, dConver), nRound)
            bDaMisure = True
          Else
            dQtaUMP = dQtaUM
          End If
        Case Else
          strError = oApp.Tr(Me, 127792185421718750, "Articolo '|" & strCodart & "|': l'unità di misura |" & strUM & "| non consentita.")
          Return False
      End Select
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function

  ''' <summary>The main unit of measure of article strCodart ("" when there is no such article).</summary>
  Public Overridable Function TrovaArticoUnMis(ByVal strDitta As String, ByVal strCodart As String) As String
    Try
      Dim dtt As DataTable = oCldLbme.OpenRecordsetPar("SELECT ar_unmis FROM artico WHERE codditt = @p0 AND ar_codart = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, strCodart)
      If dtt.Rows.Count = 0 Then Return ""
      Return NTSCStr(dtt.Rows(0)!ar_unmis)
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return ""
    End Try
  End Function

  ''' <summary>
  ''' Makes a new lot of article strCodart for the lot code strLottox typed in a document dated
  ''' strDatdoc (the next lot number of the article, nLotto), with the country strCodStato of the
  ''' document's account as its provenance. False with strMsg when the article isn't there or the
  ''' code is blank; a code the article already has gives back its lot.
  ''' </summary>
  Public Overridable Function CreaAnalottiDaLottox(ByVal strDitta As String, ByVal strCodart As String, ByVal strDatdoc As String, ByVal strLottox As String, _
                                                   ByVal strCodStato As String, ByRef nLotto As Integer, ByRef strMsg As String) As Boolean
    Try
      strMsg = ""
      nLotto = 0
      If NTSCStr(strLottox).Trim = "" Then
        strMsg = oApp.Tr(Me, 129513215192910291, "Codice lotto non indicato.")
        Return False
      End If
      If oCldLbme.OpenRecordsetPar("SELECT ar_codart FROM artico WHERE codditt = @p0 AND ar_codart = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, strCodart).Rows.Count = 0 Then
        strMsg = oApp.Tr(Me, 129513215192910292, "Articolo '|" & strCodart & "|' inesistente.")
        Return False
      End If
      Dim dtt As DataTable = oCldLbme.OpenRecordsetPar("SELECT alo_lotto FROM analotti WHERE codditt = @p0 AND alo_codart = @p1 AND alo_lottox = @p2", CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, strLottox)
      If dtt.Rows.Count > 0 Then
        nLotto = NTSCInt(dtt.Rows(0)!alo_lotto)
        Return True
      End If
      nLotto = NTSCInt(oCldLbme.OpenRecordsetPar("SELECT MAX(alo_lotto) FROM analotti WHERE codditt = @p0 AND alo_codart = @p1", CLE__APP.DBTIPO.DBAZI, strDitta, strCodart).Rows(0)(0)) + 1
      oCldLbme.ExecutePar("INSERT INTO analotti (codditt, alo_codart, alo_lotto, alo_lottox, alo_dtcarbus, alo_nazprov, alo_ultagg) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", _
                          CLE__APP.DBTIPO.DBAZI, strDitta, strCodart, nLotto, strLottox, NTSCDate(strDatdoc), NTSCStr(strCodStato), Now)
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
