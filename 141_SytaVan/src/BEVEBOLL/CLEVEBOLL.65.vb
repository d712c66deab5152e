' Searches the eight VAT slots in the first row of dttET for nCodiva and returns, through the two
' ByRef values, that slot's taxable amount plus tax from both the et_ and the "v" column sets.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_ARTI
Imports SytaVan.CLN_CLFO
Imports SytaVan.CLN_DOCU
Imports SytaVan.CLN_MAGA
Imports SytaVan.CLN_PATR
Imports SytaVan.CLN_TABE
Imports SytaVan.CLN_VEND

Partial Public Class CLEVEBOLL
  Inherits CLEMGDOCU

  'Contenuto dei castelletti I.V.A. in EV_TESTE
  Overridable Sub RitornaImponibileDaCastelletti(ByVal nCodiva As Integer, ByRef dRimanenza As Decimal, ByRef dRimanenzav As Decimal)
    Try
      Dim ct As Integer

      For ct = 1 To 8
        ' Only the first matching slot counts. If none match, both ByRef values keep whatever the
        ' caller passed in.
        If NTSCInt(dttET.Rows(0)("et_codiva_" & NTSCStr(ct))) = nCodiva Then
          dRimanenza = NTSCDec(dttET.Rows(0)("et_imponib_" & NTSCStr(ct))) + NTSCDec(dttET.Rows(0)("et_imposta_" & NTSCStr(ct)))
          dRimanenzav = NTSCDec(dttET.Rows(0)("et_imponibv_" & NTSCStr(ct))) + NTSCDec(dttET.Rows(0)("et_impostav_" & NTSCStr(ct)))
          Exit For
        End If
      Next
    Catch ex As Exception
      GestErr(ex, Me, "")
    End Try
  End Sub

End Class
