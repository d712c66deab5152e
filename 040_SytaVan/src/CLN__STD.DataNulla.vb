Option Strict Off
Option Explicit On

Partial Public Class CLN__STD
  ''' <summary>
  ''' The empty date, as NTSCDate gives it for an empty value (01/01/1900): the default of optional
  ''' date parameters that mean "no date".
  ''' </summary>
  Public Const cnDataNulla As Date = #1/1/1900#
End Class
