#Region " Imports "
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel
#End Region
''' <summary>
''' 045 (CLE__SPAR.ExportExcel): the export of a grid into one sheet of a workbook that exists,
''' headers in row 1 and the rows below, cell by cell; ChiudiExcel saves it.
''' </summary>
Partial Public Class CLE__EXCE
    ''' <summary>The sheet that ApriExcel(strFile, strFoglio) opened.</summary>
    Public oSheetExport As Excel.Worksheet = Nothing

    Public Overridable Function Init2(ByRef App As CLE__APP) As Boolean
        oApp = App
        Return True
    End Function

    ''' <summary>Opens strFile and its sheet strFoglio (the active one when strFoglio is empty); False when the workbook is read-only.</summary>
    Public Overridable Function ApriExcel(ByVal strFile As String, ByVal strFoglio As String) As Boolean
        Try
            Try
                oExcel = New Excel.ApplicationClass
                oExcel.WindowState = Excel.XlWindowState.xlMinimized
            Catch ex As Exception
                Throw New NTSException(oApp.Tr(Me, 128287314843556000, "Microsoft Excel non trovato o non installato correttamente nel sistema." & NTS_CRLF & NTS_CRLF & _
                                "Errore: " & NTS_CRLF & "|" & ex.ToString & "|"))
            End Try
            Try
                oCartella = oExcel.Workbooks.Open(strFile, , False)
            Catch ex As Exception
                Throw New NTSException(oApp.Tr(Me, 128846933400302000, "Impossibile aprire il file '|" & strFile & "|'." & NTS_CRLF & NTS_CRLF & _
                                "Errore: " & NTS_CRLF & "|" & ex.ToString & "|"))
            End Try
            If oCartella.ReadOnly Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 128287308967556000, _
                    "Un altro utente o processo ha aperto in lettura/scrittura la cartella di Excel '|" & strFile & "|' (oppure il file è protetto da scrittura). Impossibile continuare.")))
                oCartella = Nothing
                oExcel.Quit()
                Return False
            End If
            Try
                If strFoglio.Trim = "" Then
                    oSheetExport = oCartella.ActiveSheet
                Else
                    oSheetExport = oCartella.Worksheets.Item(strFoglio.Trim)
                End If
            Catch ex As Exception
                Throw New NTSException(oApp.Tr(Me, 128287314303796000, "Impossibile accedere al foglio '|" & strFoglio & "|' nella cartella di lavoro di Excel |" & strFile & "|."))
            End Try
            oSheetExport.PageSetup.RightHeader = "Azienda: " & strDittaCorrente
            Return True
        Catch ex As Exception
            If Not oExcel Is Nothing Then oExcel.Quit()
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>Makes the export sheet active and empties it of what an earlier export wrote.</summary>
    Public Overridable Function PreparaFile() As Boolean
        Try
            oSheetExport.Activate()
            oSheetExport.Range("A1", "XFD1048576").ClearContents()
            Return True
        Catch ex As Exception
            If Not oExcel Is Nothing Then oExcel.Quit()
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function

    ''' <summary>Writes oValore into cell (nRiga, nColonna) of the export sheet: strTipo "S" as text, "N" as a number, "D" as a date.</summary>
    Public Overridable Function InserisciValore(ByVal nRiga As Integer, ByVal nColonna As Integer, ByVal strTipo As String, ByVal oValore As Object) As Boolean
        Try
            Select Case strTipo
                Case "N"
                    oSheetExport.Cells(nRiga, nColonna).Value = NTSCDec(oValore)
                Case "D"
                    oSheetExport.Cells(nRiga, nColonna).Value = NTSCDate(oValore)
                Case Else
                    oSheetExport.Cells(nRiga, nColonna).Value = NTSCStr(oValore)
            End Select
            Return True
        Catch ex As Exception
            If Not oExcel Is Nothing Then oExcel.Quit()
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function
End Class
