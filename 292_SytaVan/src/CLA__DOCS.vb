Imports System.IO

''' <summary>Helpers of the document merge (CLE__WORD imports them with the class).</summary>
Public Class CLA__DOCS
    ''' <summary>A new folder name under the temporary folder, not yet made (UnZip or the caller makes it).</summary>
    Public Shared Function GetNewTempDirName() As String
        Return Path.Combine(Path.GetTempPath, "docs_" & Guid.NewGuid.ToString("N"))
    End Function
End Class
