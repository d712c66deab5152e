Imports System.IO
Imports System.IO.Compression

''' <summary>
''' Zip packages of the document merge (CLE__WORD, 047): a template (.odt/.ott, .docx/.dotx) is
''' unpacked into a folder, its XML parts are edited there, and the folder is packed again as a
''' document. ODF wants its "mimetype" entry first and stored: Zip writes it so.
''' </summary>
Public Class CLE__ZIP

    ''' <summary>Unpacks strFileZip into strDir (made when missing), overwriting what is there.</summary>
    Public Overridable Function UnZip(ByVal strFileZip As String, ByVal strDir As String) As Boolean
        Dim strRadice As String = Path.GetFullPath(strDir)
        Directory.CreateDirectory(strRadice)
        Using oZip As ZipArchive = ZipFile.OpenRead(strFileZip)
            For Each oEntry As ZipArchiveEntry In oZip.Entries
                Dim strDest As String = Path.GetFullPath(Path.Combine(strRadice, oEntry.FullName.Replace("\"c, "/"c)))
                ' An entry may not leave the folder ("../").
                If Not strDest.StartsWith(strRadice.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar) Then
                    Throw New IOException("Zip entry '" & oEntry.FullName & "' is outside the folder.")
                End If
                If oEntry.FullName.EndsWith("/") Then
                    Directory.CreateDirectory(strDest)
                Else
                    Directory.CreateDirectory(Path.GetDirectoryName(strDest))
                    oEntry.ExtractToFile(strDest, True)
                End If
            Next
        End Using
        Return True
    End Function

    ''' <summary>Packs the files under strDir into strFileZip (replaced), paths relative to strDir.</summary>
    Public Overridable Function Zip(ByVal strFileZip As String, ByVal strDir As String) As Boolean
        Dim strRadice As String = Path.GetFullPath(strDir).TrimEnd(Path.DirectorySeparatorChar)
        If File.Exists(strFileZip) Then File.Delete(strFileZip)
        Using oZip As ZipArchive = ZipFile.Open(strFileZip, ZipArchiveMode.Create)
            Dim strMime As String = Path.Combine(strRadice, "mimetype")
            If File.Exists(strMime) Then oZip.CreateEntryFromFile(strMime, "mimetype", CompressionLevel.NoCompression)
            For Each strFile As String In Directory.GetFiles(strRadice, "*", SearchOption.AllDirectories)
                Dim strNome As String = strFile.Substring(strRadice.Length + 1).Replace(Path.DirectorySeparatorChar, "/"c)
                If strNome = "mimetype" Then Continue For
                oZip.CreateEntryFromFile(strFile, strNome, CompressionLevel.Optimal)
            Next
        End Using
        Return True
    End Function
End Class
