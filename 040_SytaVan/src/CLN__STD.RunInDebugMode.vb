''' <summary>Members of CLN__STD that 076 (FRMCSCAOP and its dialogs) names.</summary>
Partial Public Class CLN__STD
  ''' <summary>The line break of the program's messages.</summary>
  Public Const NTSCrLf As String = vbCrLf

  ''' <summary>Whether the program runs under a debugger (NTSIstanziaDll's bCustom: the custom build of an entity).</summary>
  Public Shared ReadOnly Property NTSRunInDebugMode() As Boolean
    Get
      Return System.Diagnostics.Debugger.IsAttached
    End Get
  End Property
End Class
