Option Strict Off
Option Explicit On

''' <summary>
''' The report services the programs ask the menu for (ReportPEInit, PESetSelectionFormula,
''' ReportPEVai, ReportImposta). They run on the Crystal Reports print engine (crpe32.dll, reached
''' through the COM menu of CLE__GESC), a Windows DLL that cannot be had here: ReportPEInit and
''' ReportImposta say so and give no print jobs, so the programs' own path ("no report data,
''' nothing to print") stops the print; the job calls refuse jobs that were never opened.
''' </summary>
Partial Public Class CLE__MENU

  Private Const MSG_STAMPA As String = "Stampa non disponibile: il motore di stampa dei report (Crystal Reports, crpe32.dll) non è installato."

  ''' <summary>
  ''' Opens the print jobs of the report strNomeRpt (program strKey1, section strKey2) for
  ''' nDestin (0 screen, 1 printer); gives back their list (row 0 the job, row 2 its selection
  ''' formula, one column per report), Nothing when none could be opened.
  ''' </summary>
  Public Overridable Function ReportPEInit(ByVal strDitta As String, ByVal oForm As Object, ByVal strKey1 As String, ByVal strKey2 As String, _
                                           ByVal strTipoDoc As String, ByVal nRptType As Integer, ByVal nDestin As Integer, _
                                           ByVal strNomeRpt As String, ByVal bOpenSubReport As Boolean, ByVal strCaption As String, _
                                           Optional ByVal bLocale As Boolean = False) As Object
    oApp_P.MsgBoxErr(MSG_STAMPA & vbCrLf & "(" & strNomeRpt & ")")
    Return Nothing
  End Function

  ''' <summary>Sets the selection formula of the print job nJob.</summary>
  Public Overridable Function PESetSelectionFormula(ByVal nJob As Integer, ByVal strFormula As String) As Integer
    Throw New NTSException(MSG_STAMPA & " Job di stampa " & nJob & " inesistente.")
  End Function

  ''' <summary>Runs the print job nJob.</summary>
  Public Overridable Function ReportPEVai(ByVal nJob As Integer) As Integer
    Throw New NTSException(MSG_STAMPA & " Job di stampa " & nJob & " inesistente.")
  End Function

  ''' <summary>The printer setup of the reports of oForm.</summary>
  Public Overridable Sub ReportImposta(ByVal oForm As Object)
    oApp_P.MsgBoxErr(MSG_STAMPA)
  End Sub

End Class
