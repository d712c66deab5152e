Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD

Partial Public Class CLETXIEDF

    ''' <summary>
    ''' The text shown for a "required" flag of an analytic account (ac_richcena, ac_richcomm ...):
    ''' S Si, N No, O Opz, whatever the case; any other value is returned as it is.
    ''' </summary>
    Public Overridable Function ConvertiRichiesto(ByVal strIn As String) As String
        Dim strOut As String = strIn
        Try
            Select Case strIn.ToUpper
                Case "S" : strOut = oApp.Tr(Me, 129234846179785156, "Si")
                Case "N" : strOut = oApp.Tr(Me, 129234846302099609, "No")
                Case "O" : strOut = oApp.Tr(Me, 129234846313212890, "Opz")
            End Select
        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
        Return strOut
    End Function

End Class
