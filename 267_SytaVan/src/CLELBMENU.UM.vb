Option Strict Off
Option Explicit On

Partial Public Class CLELBMENU

  ''' <summary>
  ''' The inverse of ConvQuantUMP: converts dQtaUMP, in the main unit strUMP of article strCodart,
  ''' to unit strUM (dQtaUM): the main unit as it is, the package (ar_confez2) divided by its
  ''' quantity (ar_qtacon2), the second unit (ar_unmis2) times the conversion factor (ar_conver),
  ''' the fourth unit (ar_um4) by inverting the article's formula on the measures (which must be
  ''' linear in QtaUM). The optional values ("." and -1 when not given) stand for the article's when
  ''' no article is given. False with strError when the article, the unit, the factor or the
  ''' formula doesn't allow it.
  ''' </summary>
  Public Overridable Function ConvQuantUM(ByVal strDitta As String, ByVal strCodart As String, ByVal strUMP As String, ByVal dQtaUMP As Decimal, _
                                          ByVal dMis1 As Decimal, ByVal dMis2 As Decimal, ByVal dMis3 As Decimal, ByVal strUM As String, ByRef dQtaUM As Decimal, _
                                          ByRef strError As String, Optional ByVal nRound As Integer = -1, Optional ByVal strUnmis As String = ".", Optional ByVal strConfez2 As String = ".", _
                                          Optional ByVal dQtacon2 As Decimal = -1, Optional ByVal strUnmis2 As String = ".", Optional ByVal dConver As Decimal = -1, _
                                          Optional ByVal strFormula As String = ".", Optional ByVal strUnmis4 As String = ".") As Boolean
    Try
      strError = ""
      dQtaUM = 0
      strCodart = NTSCStr(strCodart).ToUpper
      ' Description and memo rows carry no unit.
      If strCodart = "D" OrElse strCodart = "M" Then
        dQtaUM = dQtaUMP
        Return True
      End If
      If strCodart = "" AndAlso (strUnmis = "." OrElse strConfez2 = "." OrElse dQtacon2 = -1 OrElse strUnmis2 = "." OrElse dConver = -1 OrElse strFormula = "." OrElse strUnmis4 = ".") Then
        strError = oApp.Tr(Me, 127792184730781251, "Funzione ConvQuantUM: se non è passato il Codice dell'articolo sono obbligatori tutti i parametri opzionali.")
        Return False
      End If
      If nRound = -1 Then nRound = oApp.NDecQta
      If strCodart <> "" Then
        Dim dtt As DataTable = oCldLbme.LeggiArticoUM(strDitta, strCodart)
        If dtt.Rows.Count = 0 Then
          strError = oApp.Tr(Me, 127792185334531251, "Funzione ConvQuantUM: Articolo '|" & strCodart & "|' inesistente.")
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
      If NTSCStr(strUMP).Trim <> "" AndAlso NTSCStr(strUMP).ToUpper <> strUnmis.ToUpper Then
        strError = oApp.Tr(Me, 127792185421718752, "Articolo '|" & strCodart & "|': |" & strUMP & "| non è la sua unità di misura principale (|" & strUnmis & "|).")
        Return False
      End If
      strUM = NTSCStr(strUM).ToUpper
      strFormula = strFormula.Trim
      Select Case strUM
        Case strUnmis.ToUpper
          dQtaUM = dQtaUMP
        Case strConfez2.ToUpper
          If dQtacon2 = 0 Then
            strError = oApp.Tr(Me, 127792185379531251, "Articolo '|" & strCodart & "|': quantità per confezione e Conversione unità di misura devono essere diversi da 0.")
            Return False
          End If
          dQtaUM = ArrDbl(dQtaUMP / dQtacon2, nRound)
        Case strUnmis2.ToUpper
          dQtaUM = ArrDbl(dQtaUMP * dConver, nRound)
        Case strUnmis4.ToUpper
          If strFormula <> "" Then
            ' The formula gives the main quantity from the quantity in the fourth unit: f(q) = a*q + b.
            Dim d0 As Double = oCldLbme.FormulaVal(strFormula, dMis1, dMis2, dMis3, 0, dConver)
            Dim d1 As Double = oCldLbme.FormulaVal(strFormula, dMis1, dMis2, dMis3, 1, dConver)
            Dim d2 As Double = oCldLbme.FormulaVal(strFormula, dMis1, dMis2, dMis3, 2, dConver)
            If d1 - d0 = 0 OrElse Math.Abs((d2 - d1) - (d1 - d0)) > 0.000001 * Math.Max(1, Math.Abs(d1 - d0)) Then
              strError = oApp.Tr(Me, 127792185421718753, "Articolo '|" & strCodart & "|': dalla formula |" & strFormula & "| non si può risalire alla quantità in |" & strUM & "|.")
              Return False
            End If
            dQtaUM = ArrDbl((CDbl(dQtaUMP) - d0) / (d1 - d0), nRound)
          Else
            dQtaUM = dQtaUMP
          End If
        Case Else
          strError = oApp.Tr(Me, 127792185421718754, "Articolo '|" & strCodart & "|': l'unità di misura |" & strUM & "| non consentita.")
          Return False
      End Select
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class

Partial Public Class CLELBMENU
  ''' <summary>
  ''' Turns dPrezzo, a price per the main unit of article strCodart, into the price per unit strUM
  ''' (times the main quantity that one strUM holds, ConvQuantUMP), rounded to the unit price
  ''' decimals of currency nValuta. False, dPrezzo as it was, when the unit can't be converted.
  ''' </summary>
  Public Overridable Function ConvertiPrezzoperUM(ByVal strDitta As String, ByVal strCodart As String, ByVal strUM As String, ByRef dPrezzo As Decimal,
                                                  ByVal nValuta As Integer) As Boolean
    Try
      Dim dQtaUMP As Decimal = 0
      Dim bDaMisure As Boolean = False
      Dim strErr As String = ""
      If Not ConvQuantUMP(strDitta, strCodart, strUM, 1D, 0D, 0D, 0D, dQtaUMP, bDaMisure, strErr, 10) Then
        If strErr <> "" Then ThrowRemoteEvent(New NTSEventArgs("", strErr))
        Return False
      End If
      dPrezzo = Math.Round(dPrezzo * dQtaUMP, ocldBase.TrovaNdecSuPrzUn(nValuta), MidpointRounding.AwayFromZero)
      Return True
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class

Partial Public Class CLELBMENU
  ''' <summary>
  ''' Whether the price of a row of article strCodart in unit strUM is kept per that unit: with the
  ''' prices by unit of measure on (bGestionePrezzi), when the article's pricing unit (ar_umpdapr;
  ''' ar_umpdapra for a subcontractor, bTerzista) is the package ("C", ar_confez2) or the second
  ''' unit ("S", ar_unmis2) and that is strUM.
  ''' </summary>
  Public Overridable Function GestioneUMPrezzo(ByVal bGestionePrezzi As Boolean, ByVal strProg As String, ByVal strTipork As String,
                                               ByVal bTerzista As Boolean, ByVal strCodart As String, ByVal strUM As String, ByVal strDitta As String) As Boolean
    Try
      If Not bGestionePrezzi OrElse NTSCStr(strUM).Trim = "" Then Return False
      Dim dtt As DataTable = oCldLbme.OpenRecordsetPar("SELECT ar_confez2, ar_unmis2, ar_umpdapr, ar_umpdapra FROM artico WHERE codditt = @p0 AND ar_codart = @p1",
                                                       CLE__APP.DBTIPO.DBAZI, strDitta, strCodart)
      If dtt.Rows.Count = 0 Then Return False
      With dtt.Rows(0)
        Select Case NTSCStr(If(bTerzista, !ar_umpdapra, !ar_umpdapr)).Trim
          Case "C" : Return NTSCStr(!ar_confez2).Trim.ToUpper = strUM.Trim.ToUpper
          Case "S" : Return NTSCStr(!ar_unmis2).Trim.ToUpper = strUM.Trim.ToUpper
          Case Else : Return False
        End Select
      End With
    Catch ex As Exception
      If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
      ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
      Return False
    End Try
  End Function
End Class
