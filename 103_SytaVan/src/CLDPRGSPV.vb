Imports SytaVan.CLN__STD

''' <summary>
''' Data class of the commissions (provvigioni) table program: what CLDPRELMP asks of it, Init and
''' the simple table write, is the base's.
''' </summary>
Public Class CLDPRGSPV
  Inherits CLD__BASE

End Class
