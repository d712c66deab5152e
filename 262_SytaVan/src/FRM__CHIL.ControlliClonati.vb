Option Strict Off
Option Explicit On

''' <summary>175 (FRMMGSCHC): the cloned controls of a window.</summary>
Partial Public Class FRM__CHIL
  ''' <summary>
  ''' Called by a window as its Init ends, to join the controls it clones. No window of this program
  ''' holds cloned controls and nothing says how they are joined, so there is nothing to do here.
  ''' </summary>
  Public Overridable Sub CloneInit()
  End Sub
End Class
