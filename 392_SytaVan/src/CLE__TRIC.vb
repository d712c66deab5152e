Option Strict Off
Option Explicit On

''' <summary>
''' Entity of the reclassification types (TABTRIC). Here only what the duplication dialog
''' FRM__DTRI reads and writes: the type being duplicated (in), the new code and description and
''' whether the dialog was cancelled (out); the caller that opens the dialog does the copy.
''' </summary>
Public Class CLE__TRIC
    Inherits CLE__BASN

    ''' <summary>Set by the caller: codes 1 to 500 (the standard types) may be given as new codes.</summary>
    Public bAllowOperation As Boolean = False
    ''' <summary>The type being duplicated.</summary>
    Public nOldCodtric As Integer = 0
    Public strOldDestric As String = ""
    ''' <summary>Given back by FRM__DTRI: True unless confirmed, and then the new code and description.</summary>
    Public bAnnullato As Boolean = True
    Public nNewCodtric As Integer = 0
    Public strNewDestric As String = ""
End Class
