Option Strict Off
Option Explicit On

''' <summary>
''' Business side of the CRM search filters dialog (FRMCRHLFL). The dialog builds its where
''' conditions itself; it asks the entity only for Init (the common data class BD__BASE, no table)
''' and listens to its RemoteEvent for messages.
''' </summary>
Public Class CLECRHLFL
  Inherits CLE__BASN
End Class
