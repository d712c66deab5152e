Option Strict Off
Option Explicit On

Partial Public Class CLE__APP
  ''' <summary>The option ScriviActlog2: the document programs log the differences of an update (state "U").</summary>
  Public ScriviActlog2 As Boolean = False
End Class
