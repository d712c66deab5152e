Option Strict Off
Option Explicit On

Imports System.IO

''' <summary>
''' 062 (FRM__GESF): files between the program and the operator's machine ("IS_": the remote client
''' of the business interface when CLN__STD.IsBis, else this desktop, where server and client are one
''' machine), and the entity that a CRM script hands to the child.
''' </summary>
Partial Public Class FRM__CHIL
  ''' <summary>Raised when a file chosen by the operator has been uploaded (its name in IS_UpLoadFileName).</summary>
  Public Event IS_UploadComplete As EventHandler
  ''' <summary>The name of the last file uploaded by IS_ShowUploadFromSbc.</summary>
  Public IS_UpLoadFileName As String = ""

  ''' <summary>
  ''' Shows strFile on the operator's machine: handed to the remote client in the business
  ''' interface; here the file is opened with the program the system associates with it.
  ''' </summary>
  Public Overridable Function IS_ShowFileOnSbc(ByVal strFile As String, ByVal bDownload As Boolean) As Boolean
    If CLN__STD.IsBis Then Return CBool(oApp.oBusIS.ShowFileOnSbc(strFile, bDownload))
    If Not File.Exists(strFile) Then
      oApp.MsgBoxErr("File '" & strFile & "' inesistente.")
      Return False
    End If
    Return NTSProcessStart(strFile)
  End Function

  ''' <summary>
  ''' Lets the operator pick a file of his machine and copies it into the folder strDir, then raises
  ''' IS_UploadComplete (in the business interface the remote client sends it).
  ''' </summary>
  Public Overridable Function IS_ShowUploadFromSbc(ByVal strDir As String) As Boolean
    If CLN__STD.IsBis Then Return CBool(oApp.oBusIS.ShowUploadFromSbc(strDir, Me))
    Using dlg As New OpenFileDialog
      If dlg.ShowDialog(Me) <> DialogResult.OK Then Return False
      Return IS_Upload(dlg.FileName, strDir)
    End Using
  End Function

  ''' <summary>Copies strFile into strDir (an existing file of that name is replaced) and raises IS_UploadComplete.</summary>
  Public Overridable Function IS_Upload(ByVal strFile As String, ByVal strDir As String) As Boolean
    Dim strDest As String = Path.Combine(strDir, Path.GetFileName(strFile))
    File.Copy(strFile, strDest, True)
    IS_UpLoadFileName = Path.GetFileName(strFile)
    RaiseEvent IS_UploadComplete(Me, EventArgs.Empty)
    Return True
  End Function

  ''' <summary>The entity named strName (BN__FILE ...) that the child's script hands over when the program runs inside the CRM; Nothing otherwise.</summary>
  Public Overridable Function CRMGetScriptEntity(ByVal strName As String) As Object
    Return NTSScriptExec("CRMGetScriptEntity", Me, strName)
  End Function
End Class
