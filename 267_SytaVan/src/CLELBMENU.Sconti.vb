Option Strict Off
Option Explicit On

''' <summary>
''' The discount search in the form the label entity (217, CLEMGETTE.PrezzoNetto) calls it: without
''' the validity dates and the price list, nPerqta right after the net price flag and the minimum
''' quantity before the maximum. It goes to the current CercaSconti.
''' </summary>
Partial Public Class CLELBMENU
  Public Overridable Function CercaSconti(ByVal strDitta As String, ByVal strCodart As String, ByVal lConto As Integer, ByVal nClscar As Integer,
                                          ByVal nClscan As Integer, ByVal strTipoval As String, ByVal bConspromo As Boolean, ByVal nCodtpro As Integer,
                                          ByVal dtDatdoc As Date, ByVal dQuant As Decimal, ByRef dSconto1 As Decimal, ByRef dSconto2 As Decimal,
                                          ByRef dSconto3 As Decimal, ByRef dSconto4 As Decimal, ByRef dSconto5 As Decimal, ByRef dSconto6 As Decimal,
                                          ByRef nCodtproOut As Integer, ByVal strPrzNet As String, ByRef nPerqta As Integer,
                                          ByVal dQuantMin As Decimal, ByVal dQuantMax As Decimal, ByVal strUnmis As String,
                                          ByVal strCodcas As String) As Boolean
    Return CercaSconti(strDitta, strCodart, lConto, nClscar, nClscan, strTipoval, bConspromo, nCodtpro, dtDatdoc, dQuant,
                       dSconto1, dSconto2, dSconto3, dSconto4, dSconto5, dSconto6, nCodtproOut, strPrzNet, dtDatdoc, dtDatdoc,
                       nPerqta, 0, dQuantMax, strUnmis, strCodcas, 0)
  End Function
End Class
