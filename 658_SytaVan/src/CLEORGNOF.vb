Option Strict Off
Option Explicit On

''' <summary>
''' The entity of the generation of supplier orders from the customer orders, as its selection
''' dialog FRMDBFXOR (236) uses it: the dialog is handed it (InitEntity) and reaches only its
''' messages (RemoteEvent) and the company's extension modules (ModuliExtDittaDitt), both of the
''' base. The program that generates the orders is not among the parts, so the entity holds no
''' more than that; it works on the base data class (BD__BASE).
''' </summary>
Public Class CLEORGNOF
  Inherits CLE__BASN
End Class
