Option Strict Off
Option Explicit On

''' <summary>
''' The newer entity base: CLE__BASE (data class, dsShared, RemoteEvent, the common entity, the
''' module masks, the customization hook and the run log) plus the plant settings of the company
''' that the document entities share (dtoGestStab).
''' </summary>
Partial Public Class CLE__BASN
  Inherits CLE__BASE

  ''' <summary>Whether the company keeps stock by plant, and the operator's plant.</summary>
  Public dtoGestStab As New GestStab

  Public Class GestStab
    Public bGestStab As Boolean = False
    Public nCodStab As Integer = 0
  End Class
End Class
