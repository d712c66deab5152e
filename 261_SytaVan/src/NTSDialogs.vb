' NTS file dialogs: the WinForms dialogs with the members the forms set (oMenu among them).
' OpenFileDialog and SaveFileDialog can't be inherited, so these hold one and pass the settings on.

Public MustInherit Class NTSFileDialogBase
  Implements IDisposable

  Public oMenu As CLE__MENU
  Public Property FileName As String = ""
  Public Property Filter As String = ""
  Public Property DefaultExt As String = ""
  Public Property InitialDirectory As String = ""
  Public Property Title As String = ""
  Public Property ShowHelp As Boolean = False
  Public Property FilterIndex As Integer = 1
  Public Property CheckFileExists As Boolean = True
  Public Property CheckPathExists As Boolean = True
  Public Property RestoreDirectory As Boolean = False
  Public Property AddExtension As Boolean = True

  Protected MustOverride Function CreaDialogo() As FileDialog

  ''' <summary>Shows the dialog; on OK FileName (and FileNames) get what was picked.</summary>
  Public Overridable Function ShowDialog() As DialogResult
    Return ShowDialog(Nothing)
  End Function

  Public Overridable Function ShowDialog(ByVal owner As IWin32Window) As DialogResult
    Using dlg As FileDialog = CreaDialogo()
      dlg.FileName = FileName
      dlg.Filter = Filter
      dlg.DefaultExt = DefaultExt
      dlg.InitialDirectory = If(InitialDirectory, "").Replace("\", IO.Path.DirectorySeparatorChar)
      dlg.Title = Title
      dlg.ShowHelp = ShowHelp
      If Filter <> "" Then dlg.FilterIndex = FilterIndex
      dlg.CheckFileExists = CheckFileExists
      dlg.CheckPathExists = CheckPathExists
      dlg.RestoreDirectory = RestoreDirectory
      dlg.AddExtension = AddExtension
      Prepara(dlg)
      Dim res As DialogResult = If(owner Is Nothing, dlg.ShowDialog(), dlg.ShowDialog(owner))
      If res = DialogResult.OK Then
        FileName = dlg.FileName
        FileNames = dlg.FileNames
        FilterIndex = dlg.FilterIndex
      End If
      Return res
    End Using
  End Function

  Protected Overridable Sub Prepara(ByVal dlg As FileDialog)
  End Sub

  Public Property FileNames As String() = New String() {}

  Public Sub Dispose() Implements IDisposable.Dispose
  End Sub
End Class

Public Class NTSOpenFileDialog
  Inherits NTSFileDialogBase

  Public Property Multiselect As Boolean = False
  Public Property ShowReadOnly As Boolean = False
  Public Property ReadOnlyChecked As Boolean = False

  Protected Overrides Function CreaDialogo() As FileDialog
    Return New OpenFileDialog With {.Multiselect = Multiselect, .ShowReadOnly = ShowReadOnly, .ReadOnlyChecked = ReadOnlyChecked}
  End Function
End Class

Public Class NTSSaveFileDialog
  Inherits NTSFileDialogBase

  Public Property Multiselect As Boolean = False
  Public Property OverwritePrompt As Boolean = True

  Public Sub New()
    CheckFileExists = False
  End Sub

  Protected Overrides Function CreaDialogo() As FileDialog
    Return New SaveFileDialog With {.OverwritePrompt = OverwritePrompt}
  End Function
End Class

''' <summary>The folder picker; SelectedPath is the folder picked.</summary>
Public Class NTSFolderBrowserDialog
  Implements IDisposable

  Public oMenu As CLE__MENU
  Public Property SelectedPath As String = ""
  Public Property Description As String = ""
  Public Property ShowNewFolderButton As Boolean = True
  Public Property FileName As String = ""
  Public Property DefaultExt As String = ""
  Public Property Filter As String = ""
  Public Property InitialDirectory As String = ""
  Public Property Multiselect As Boolean = False
  Public Property ShowHelp As Boolean = False
  Public Property Title As String = ""

  Public Function ShowDialog() As DialogResult
    Using dlg As New FolderBrowserDialog
      dlg.SelectedPath = If(SelectedPath <> "", SelectedPath, InitialDirectory)
      dlg.Description = If(Description <> "", Description, Title)
      dlg.ShowNewFolderButton = ShowNewFolderButton
      Dim res As DialogResult = dlg.ShowDialog()
      If res = DialogResult.OK Then
        SelectedPath = dlg.SelectedPath
        FileName = dlg.SelectedPath
      End If
      Return res
    End Using
  End Function

  Public Sub Dispose() Implements IDisposable.Dispose
  End Sub
End Class
