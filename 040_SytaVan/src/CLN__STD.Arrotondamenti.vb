Option Strict Off
Option Explicit On

Partial Public Class CLN__STD
  ''' <summary>A line break in messages.</summary>
  Public Const NTS_CRLF As String = vbCrLf

  ''' <summary>
  ''' An amount rounded to the unit, half away from zero (as ArrDbl with decimals): the rounded
  ''' balance sheet of 048 (CLECGBICE.ArrotondaImporti) is in whole units.
  ''' </summary>
  Public Shared Function ArrDbl(ByVal decValore As Decimal) As Decimal
    Return Math.Round(decValore, 0, MidpointRounding.AwayFromZero)
  End Function
End Class
