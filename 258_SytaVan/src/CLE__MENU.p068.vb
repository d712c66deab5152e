Option Strict Off
Option Explicit On

''' <summary>
''' 068 (FRM__SPAR): the formula calls of the print engine's jobs and its version, beside those of
''' CLE__MENU.Report.vb. The engine (crpe32.dll) cannot be had here: it has no version, and no job
''' was ever opened (ReportPEInit gives none), so the job calls refuse.
''' </summary>
Partial Public Class CLE__MENU

  ''' <summary>The version of the print engine's run-time; 0: none installed.</summary>
  Public Overridable ReadOnly Property CrpeVersion() As Integer
    Get
      Return 0
    End Get
  End Property

  ''' <summary>The text of formula strNome of the print job nJob.</summary>
  Public Overridable Function PEGetFormula(ByVal nJob As Integer, ByVal strNome As String) As String
    Throw New NTSException(MSG_STAMPA & " Job di stampa " & nJob & " inesistente.")
  End Function

  ''' <summary>The selection formula of the print job nJob.</summary>
  Public Overridable Function PEGetSelectionFormula(ByVal nJob As Integer) As String
    Throw New NTSException(MSG_STAMPA & " Job di stampa " & nJob & " inesistente.")
  End Function

  ''' <summary>Sets formula strNome of the print job nJob to strTesto.</summary>
  Public Overridable Function PESetFormula(ByVal nJob As Integer, ByVal strNome As String, ByVal strTesto As String) As Integer
    Throw New NTSException(MSG_STAMPA & " Job di stampa " & nJob & " inesistente.")
  End Function

End Class
