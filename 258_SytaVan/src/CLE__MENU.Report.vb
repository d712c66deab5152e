Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Reflection

''' <summary>
''' The report services the programs ask the menu for (ReportPEInit, PESetSelectionFormula,
''' PESetFormula, ReportPEVai, ReportImposta ...), run on the program's print wrapper CRPE_NET
''' (part 039, assembly CRPE_NET, late bound: it builds on the form layer above the menu). As in
''' the print engine's own calls, the job calls give -1 (True) when done.
''' </summary>
Partial Public Class CLE__MENU

  Private oCrpe_P As Object = Nothing
  Private dicFormJob As New Dictionary(Of Integer, Object)
  Private strUltimaStampante As String = ""
  Private nPagine As Integer = 0

  ''' <summary>True: the printer is asked before each print to printer.</summary>
  Public ReportSetprinter As Boolean = False
  ''' <summary>True: the printer last chosen is used without asking.</summary>
  Public ReportUseLastPrinter As Boolean = False
  ''' <summary>The printer of the next print job only.</summary>
  Public PrinterNameOnlyNextJob As String = ""

  ''' <summary>The print wrapper, created on first use.</summary>
  Private ReadOnly Property oCrpe() As Object
    Get
      If oCrpe_P Is Nothing Then
        Dim asm As Assembly = Assembly.LoadFrom(Path.Combine(DirParti(oApp_P.NetDir, "CRPE_NET"), "CRPE_NET.dll"))
        oCrpe_P = Activator.CreateInstance(asm.GetType("SytaVan.CRPE_NET", True))
        oCrpe_P.oApp = oApp_P
        oCrpe_P.oMenu = Me
      End If
      Return oCrpe_P
    End Get
  End Property

  ''' <summary>
  ''' Opens the print job of the report strNomeRpt (in the report folder) for nDestin (0 screen,
  ''' 1 printer) and gives back the list of jobs: one column per report from column 1 on, row 0
  ''' the job, row 1 the report file, row 2 its selection formula, rows 3 to 12 formula names
  ''' with their texts ten rows lower (column 0 holds job 0, which the job calls pass over);
  ''' Nothing when the report is not there.
  ''' </summary>
  Public Overridable Function ReportPEInit(ByVal strDitta As String, ByVal oForm As Object, ByVal strKey1 As String, ByVal strKey2 As String, _
                                           ByVal strTipoDoc As String, ByVal nRptType As Integer, ByVal nDestin As Integer, _
                                           ByVal strNomeRpt As String, Optional ByVal bOpenSubReport As Boolean = False, Optional ByVal strCaption As String = "", _
                                           Optional ByVal bLocale As Boolean = False) As Object
    Dim strFile As String = Path.Combine(oApp_P.RptDir, strNomeRpt.Trim)
    ' The report file whatever the case of its name (the code names BSRESTOR.rpt, the part ships BSRESTOR.RPT).
    If Not File.Exists(strFile) AndAlso Directory.Exists(Path.GetDirectoryName(strFile)) Then strFile = If(Directory.GetFiles(Path.GetDirectoryName(strFile)).FirstOrDefault(Function(f) String.Equals(Path.GetFileName(f), Path.GetFileName(strFile), StringComparison.OrdinalIgnoreCase)), strFile)
    If Not File.Exists(strFile) Then
      oApp_P.MsgBoxErr("Report '" & strFile & "' non trovato.")
      Return Nothing
    End If
    Dim nJob As Integer = oCrpe.Load(strFile)
    oCrpe.SetJob(nJob, "Ditta", strDitta)
    oCrpe.SetJob(nJob, "bPrintToVideo", nDestin = 0)
    oCrpe.SetJob(nJob, "bSubreport", bOpenSubReport)
    oCrpe.SetJob(nJob, "strPreviewCaption", strCaption)
    oCrpe.SetConnection(nJob)
    dicFormJob(nJob) = oForm

    Dim ar(22, 1) As Object
    For i As Integer = 0 To 22
      ar(i, 0) = "" : ar(i, 1) = ""
    Next
    ar(0, 0) = 0
    ar(0, 1) = nJob
    ar(1, 1) = strNomeRpt.Trim
    ar(2, 1) = oCrpe.GetRecordSelectionFormula(nJob)
    Return ar
  End Function

  ''' <summary>Sets the record selection formula of the print job nJob.</summary>
  Public Overridable Function PESetSelectionFormula(ByVal nJob As Integer, ByVal strFormula As String) As Integer
    oCrpe.RecordSelectionFormula(nJob, strFormula)
    Return -1
  End Function

  Public Overridable Function PEGetSelectionFormula(ByVal nJob As Integer) As String
    Return oCrpe.GetRecordSelectionFormula(nJob)
  End Function

  ''' <summary>Sets the text of the formula strNome of the print job nJob.</summary>
  Public Overridable Function PESetFormula(ByVal nJob As Integer, ByVal strNome As String, ByVal strTesto As String) As Integer
    oCrpe.SetFormula(nJob, strNome, strTesto)
    Return -1
  End Function

  Public Overridable Function PEGetFormula(ByVal nJob As Integer, ByVal strNome As String) As String
    Return oCrpe.GetFormula(nJob, strNome)
  End Function

  ''' <summary>
  ''' Runs the print job nJob: asks the report's parameters, picks the printer (the one of the
  ''' next job only, the last one when asked to use it, or the one the operator chooses when
  ''' ReportSetprinter is set), prints and closes the job (a preview keeps it until its window
  ''' closes). 0 when the operator gave up.
  ''' </summary>
  Public Overridable Function ReportPEVai(ByVal nJob As Integer) As Integer
    Dim oForm As Object = Nothing
    If nJob = 0 Then Return 0
    dicFormJob.TryGetValue(nJob, oForm)
    dicFormJob.Remove(nJob)
    If Not oCrpe.SetParametersValue(nJob, Nothing, oForm) Then
      oCrpe.Close(nJob)
      Return 0
    End If
    If Not CBool(oCrpe.GetJob(nJob, "bPrintToVideo")) Then
      Dim strStampante As String = PrinterNameOnlyNextJob
      PrinterNameOnlyNextJob = ""
      If strStampante = "" AndAlso ReportUseLastPrinter Then strStampante = strUltimaStampante
      If strStampante = "" AndAlso ReportSetprinter Then
        strStampante = ScegliStampante()
        If strStampante = "" Then
          oCrpe.Close(nJob)
          Return 0
        End If
      End If
      If strStampante = "" Then strStampante = strUltimaStampante
      If strStampante = "" Then strStampante = New Printing.PrinterSettings().PrinterName
      oCrpe.SetJob(nJob, "PrnPrinterName", strStampante)
      strUltimaStampante = strStampante
    End If
    oCrpe.Print(nJob, False, "")
    nPagine = oCrpe.GetTotalPageCount(nJob)
    oCrpe.Close(nJob)
    Return -1
  End Function

  ''' <summary>The pages of the last job run.</summary>
  Public ReadOnly Property ReportPEGetNPages() As Integer
    Get
      Return nPagine
    End Get
  End Property

  ''' <summary>The major version of the report engine.</summary>
  Public Overridable ReadOnly Property CrpeVersion() As Integer
    Get
      Return oCrpe.CrpeVersion()
    End Get
  End Property

  ''' <summary>The printer setup of the reports of oForm: the printer chosen is used by the next prints.</summary>
  Public Overridable Sub ReportImposta(ByVal oForm As Object)
    Dim strStampante As String = ScegliStampante()
    If strStampante <> "" Then strUltimaStampante = strStampante
  End Sub

  ''' <summary>The printer the operator picks; "" when he gives up.</summary>
  Private Function ScegliStampante() As String
    Using dlg As New PrintDialog
      dlg.PrinterSettings = New Printing.PrinterSettings
      If strUltimaStampante <> "" Then dlg.PrinterSettings.PrinterName = strUltimaStampante
      If dlg.ShowDialog() <> DialogResult.OK Then Return ""
      Return dlg.PrinterSettings.PrinterName
    End Using
  End Function

End Class
