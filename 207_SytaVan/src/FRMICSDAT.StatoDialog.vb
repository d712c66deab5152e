Partial Public Class FRMICSDAT
    ''' <summary>The states of the window that SetStato takes: reading (nothing open), new, editing.</summary>
    Public Enum StatoDialog
        nLEGGENDO = 0
        nNUOVO = 1
        nMODIFICA = 2
    End Enum
End Class
