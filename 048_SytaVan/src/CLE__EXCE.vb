' Fills a balance-sheet workbook in Excel through COM interop. ApriExcel starts Excel, opens the
' workbook and binds the Attività, Passività and Conto economico sheets, plus Conti d'Ordine if
' present, to fields. PreparaFile then adds a three-column block on each sheet for one period end
' and records its column. InserisciSaldo writes each amount into the row whose column A matches a
' marker, and ChiudiExcel saves and quits. The sheet fields, column fields and nMaxExcelRow are
' shared state, so calls must follow that order. AccodaCelleSaldi and InserisciCelleSaldi work on
' whichever sheet is active, which is why PreparaFile activates each sheet before calling them.
#Region " Imports "
Imports System.IO
Imports System.Globalization
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop.Excel
Imports Excel = Microsoft.Office.Interop.Excel
#End Region
Partial Public Class CLE__EXCE : Inherits CLE__BASN
    Public oCldBice As CLDCGBICE
    Public oExcel As Excel.Application = Nothing
    Public oCartella As Excel.Workbook = Nothing
    ''' <summary>
    ''' Bound by ApriExcel and used by PreparaFile and InserisciSaldo; the Conti d'Ordine sheet is
    ''' used only while bContiOr is True.
    ''' </summary>
    Public oSheetAttività As Excel.Worksheet = Nothing
    Public oSheetPassività As Excel.Worksheet = Nothing
    Public oSheetContoEco As Excel.Worksheet = Nothing
    Public oSheetContidOr As Excel.Worksheet = Nothing
    ''' <summary>
    ''' Cleared by ApriExcel when the workbook has no 'Conti d'Ordine' sheet; PreparaFile then skips
    ''' that sheet entirely.
    ''' </summary>
    Public bContiOr As Boolean = True
    ''' <summary>
    ''' Start column of the block PreparaFile prepared on each sheet. InserisciSaldo writes amounts
    ''' there, and the reset loop zeroes the column right after it. Example: inserting at position 2
    ''' gives 3*(2-1)+8 = 11.
    ''' </summary>
    Public lColAtt As Integer = 0
    Public lColPas As Integer = 0
    Public lColCE As Integer = 0
    Public lColOrd As Integer = 0
    ''' <summary>
    ''' Last row scanned by PreparaFile and InserisciSaldo, and the bottom of the range copied for
    ''' new blocks; it is set at the start of PreparaFile.
    ''' </summary>
    Public nMaxExcelRow As Integer = 0
    ''' <summary>
    ''' Captured when the instance is built, so it keeps the culture in force before ApriExcel may
    ''' switch the thread to en-US.
    ''' </summary>
    Public oCinfo As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
    ''' <summary>
    ''' True after ApriExcel had to retry under the en-US culture.
    ''' </summary>
    Public bExcelInglese As Boolean = False

#Region "Init2"

    ''' <summary>
    ''' Call before ApriExcel, since every error path below uses oApp for translated messages.
    ''' </summary>
    Public Overridable Function Init2(ByRef App As CLE__APP, ByVal oBice As CLDCGBICE) As Boolean
        oApp = App
        oCldBice = oBice
        Return True
    End Function
#End Region
#Region "ApriExcel"

    Public Overridable Function ApriExcel(ByVal strFile As String) As Boolean

        Dim strNome As String = ""
        Dim i As Integer = 0

        Try
            strNome = strFile
            ' Strips the path by cutting after each backslash, so 'C:\dati\bil.xls' becomes
            ' 'bil.xls', the name Workbooks.Item needs further down.
            i = strNome.IndexOf("\")
            Do While i <> -1
                strNome = strNome.Substring(i + 1)
                i = strNome.IndexOf("\")
            Loop
            'Aggiunta controllo sulla versione di Office: se 11 o superiore apre il file
            Try
                Try
                    oExcel = New Excel.ApplicationClass
                    oExcel.WindowState = XlWindowState.xlMinimized
                    bExcelInglese = False
                Catch ex As Exception
                    Dim strEx As String = ex.ToString()
                    ' Only this specific COM error is handled: the thread culture is switched to
                    ' en-US and the flag records it. Any other failure reaches the outer handler
                    ' and is reported as Excel missing.
                    If strEx.IndexOf("System.Runtime.InteropServices.COMException (0x80028018)") > -1 Then
                        System.Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture("en-US")
                        bExcelInglese = True
                        oExcel.WindowState = XlWindowState.xlMinimized
                    Else
                        Throw ex
                    End If
                End Try
                oExcel.Visible = True
            Catch ex As Exception
                Throw New NTSException(oApp.Tr(Me, 128287314843556000, "Microsoft Excel non trovato o non installato correttamente nel sistema." & NTS_CRLF & NTS_CRLF & _
                                "Errore: " & NTS_CRLF & "|" & _
                                ex.ToString & "|"))
            End Try
            Try
                ' Requests write access; the ReadOnly check below handles the case where the
                ' workbook still ends up read-only.
                oExcel.Workbooks.Open(strFile, , False)
            Catch ex As Exception
                Throw New NTSException(oApp.Tr(Me, 128846933400302000, "Impossibile aprire il file '|" & strFile & "|'." & NTS_CRLF & NTS_CRLF & _
                                "Errore: " & NTS_CRLF & "|" & _
                                ex.ToString & "|"))
            End Try
            ' Looks the workbook up by bare file name, which is how Excel names open workbooks.
            oCartella = oExcel.Workbooks.Item(strNome)
            ' ChiudiExcel saves the workbook, so a read-only one is refused here. The user is
            ' notified through a remote event, Excel is quit and False is returned instead of
            ' throwing.
            If oCartella.ReadOnly Then
                ThrowRemoteEvent(New NTSEventArgs("", _
                    oApp.Tr(Me, _
                    128287308967556000, _
                    "Un altro utente o processo ha aperto in lettura/scrittura la cartella di Excel '|" & strNome & "|' (oppure il file è protetto da scrittura). Impossibile continuare.")))
                If Not oExcel Is Nothing Then oExcel.Quit()
                Return False
            End If

            oCartella.ActiveSheet.PageSetup.RightHeader = "Azienda: " & strDittaCorrente

            ' The first three sheets are mandatory. Each missing one throws a translated error,
            ' which the outer catch wraps after quitting Excel.
            Try
                oSheetAttività = oCartella.Worksheets.Item("Attività")
                oSheetAttività.PageSetup.RightHeader = "Azienda: " & strDittaCorrente
            Catch ex As Exception
                Throw New NTSException(oApp.Tr(Me, 128287314303796000, "Impossibile accedere al foglio 'Attività' nella cartella di lavoro di Excel |" & strNome & "|."))
            End Try
            Try
                oSheetPassività = oCartella.Worksheets.Item("Passività")
                oSheetPassività.PageSetup.RightHeader = "Azienda: " & strDittaCorrente
            Catch ex As Exception
                Throw New NTSException(oApp.Tr(Me, 128287819775948000, "Impossibile accedere al foglio 'Passività' nella cartella di lavoro di Excel |" & strNome & "|."))
            End Try
            Try
                oSheetContoEco = oCartella.Worksheets.Item("Conto economico")
                oSheetContoEco.PageSetup.RightHeader = "Azienda: " & strDittaCorrente
            Catch ex As Exception
                Throw New NTSException(oApp.Tr(Me, 128287819799816000, "Impossibile accedere al foglio 'Conto Economico' nella cartella di lavoro di Excel |" & strNome & "|."))
            End Try
            ' Conti d'Ordine is optional: any failure to get it only clears bContiOr.
            Try
                bContiOr = True
                oSheetContidOr = oCartella.Worksheets.Item("Conti d'Ordine")
                oSheetContidOr.PageSetup.RightHeader = "Azienda: " & strDittaCorrente
            Catch ex As Exception
                bContiOr = False
            End Try



            Return True
        Catch ex As Exception
            ' Excel is quit on failure so the started instance does not stay open.
            If Not oExcel Is Nothing Then oExcel.Quit()
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function
#End Region
#Region "ChiudiExcel"

    Public Overridable Function ChiudiExcel() As Boolean

        Try
            ' Saves before quitting so the written values are kept; only oExcel is reset
            ' afterwards, not oCartella.
            If Not oCartella Is Nothing Then oCartella.Save()
            oExcel.Quit()
            oExcel = Nothing
            Return True
        Catch ex As Exception
            ' When the caller does not want exceptions, the error is raised as a remote event
            ' instead, and the function falls through returning False.
            If GestErrorCallThrow() Then Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError)))
        End Try

    End Function
#End Region
#Region "VisualizzaExcel"

    Public Overridable Function VisualizzaExcel() As Boolean
        Try
            oExcel.Visible = True
            oExcel.WindowState = XlWindowState.xlMaximized
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function
#End Region
#Region "PreparaFile"

    ''' <summary>
    ''' nColonna -1 appends a new block after the existing ones. Any other value places it at column
    ''' 3*(nColonna-1)+8: for example, 2 gives column 11 (K), with the 'Del' header in column 12.
    ''' bResetColonne zeroes old numbers in that header column.
    ''' </summary>
    Public Overridable Function PreparaFile(ByVal nColonna As Integer, ByVal strDatfin As String, ByVal nMaxExcelRows As Integer, ByVal bResetColonne As Boolean) As Boolean
        Dim nRow As Integer = 0
        Dim nColTmp As Integer = 0

        Try

            ' Must be stored first, because the copy ranges built by AccodaCelleSaldi and
            ' InserisciCelleSaldi end at this row.
            nMaxExcelRow = nMaxExcelRows
            '--------------------------------------------------------
            'Aggiunge nuova colonna per la data fine periodo alla riga 6
            '--------------------------------------------------------
            oSheetAttività.Activate()
            ' The sheet must be active because the block helpers act on oExcel.Range and
            ' ActiveSheet. nColTmp is reused for every sheet, since AccodaCelleSaldi overwrites it
            ' through ByRef.
            If nColonna = -1 Then
                AccodaCelleSaldi(nColTmp)

                oSheetAttività.Range("B5").Select()
                oExcel.Selection.End(2).Previous.Activate()
                ' The header goes in row 6 of the column after the block's first, zero-width
                ' column.
                oSheetAttività.Cells(6, nColTmp + 1).Value = "Del " & strDatfin
                lColAtt = nColTmp
            Else
                InserisciCelleSaldi(nColonna)

                oSheetAttività.Cells(6, 3 * (nColonna - 1) + 9).Value = "Del " & strDatfin
                lColAtt = 3 * (nColonna - 1) + 8
            End If

            oSheetPassività.Activate()
            If nColonna = -1 Then
                AccodaCelleSaldi(nColTmp)

                oSheetPassività.Range("B5").Select()
                oExcel.Selection.End(2).Previous.Activate()
                oSheetPassività.Cells(6, nColTmp + 1).Value = "Del " & strDatfin
                lColPas = nColTmp
            Else
                InserisciCelleSaldi(nColonna)

                oSheetPassività.Cells(6, 3 * (nColonna - 1) + 9).Value = "Del " & strDatfin
                lColPas = 3 * (nColonna - 1) + 8
            End If

            ' Skipped when ApriExcel found no Conti d'Ordine sheet; lColOrd then keeps its
            ' previous value.
            If bContiOr Then
                oSheetContidOr.Activate()
                If nColonna = -1 Then
                    AccodaCelleSaldi(nColTmp)

                    oSheetContidOr.Range("B5").Select()
                    oExcel.Selection.End(2).Previous.Activate()
                    oSheetContidOr.Cells(6, nColTmp + 1).Value = "Del " & strDatfin
                    lColOrd = nColTmp
                Else
                    InserisciCelleSaldi(nColonna)

                    oSheetContidOr.Cells(6, 3 * (nColonna - 1) + 9).Value = "Del " & strDatfin
                    lColOrd = 3 * (nColonna - 1) + 8
                End If
            End If


            oSheetContoEco.Activate()
            If nColonna = -1 Then
                AccodaCelleSaldi(nColTmp)

                oSheetContoEco.Range("B5").Select()
                oExcel.Selection.End(2).Previous.Activate()
                oSheetContoEco.Cells(6, nColTmp + 1).Value = "Del " & strDatfin
                lColCE = nColTmp
            Else
                InserisciCelleSaldi(nColonna)

                oSheetContoEco.Cells(6, 3 * (nColonna - 1) + 9).Value = "Del " & strDatfin
                lColCE = 3 * (nColonna - 1) + 8
            End If

            ' For rows 8 to nMaxExcelRow, only cells that read as numeric and non-zero are set to
            ' 0, so text, labels and existing zeros are left untouched.
            If bResetColonne Then
                For nRow = 8 To nMaxExcelRow
                    'Ripulisce sempre le celle cancellando contenuto errato.
                    'Attività
                    If IsNumeric(oSheetAttività.Cells(nRow, lColAtt + 1).Value) Then
                        If Not CDbl(oSheetAttività.Cells(nRow, lColAtt + 1).Value) = 0 Then
                            oSheetAttività.Cells(nRow, lColAtt + 1).Value = 0
                        End If
                    End If
                    'Passività
                    If IsNumeric(oSheetPassività.Cells(nRow, lColPas + 1).Value) Then
                        If Not CDbl(oSheetPassività.Cells(nRow, lColPas + 1).Value) = 0 Then
                            oSheetPassività.Cells(nRow, lColPas + 1).Value = 0
                        End If
                    End If
                    'Conto economico
                    If IsNumeric(oSheetContoEco.Cells(nRow, lColCE + 1).Value) Then
                        If Not CDbl(oSheetContoEco.Cells(nRow, lColCE + 1).Value) = 0 Then
                            oSheetContoEco.Cells(nRow, lColCE + 1).Value = 0
                        End If

                    End If
                    If bContiOr Then
                        'Conti d'ordine
                        If IsNumeric(oSheetContidOr.Cells(nRow, lColOrd + 1).Value) Then
                            If Not CDbl(oSheetContidOr.Cells(nRow, lColOrd + 1).Value) = 0 Then
                                oSheetContidOr.Cells(nRow, lColOrd + 1).Value = 0
                            End If

                        End If
                    End If

                Next
            End If
            Return True

        Catch ex As Exception
            If Not oExcel Is Nothing Then oExcel.Quit()
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try
    End Function
#End Region
#Region "AccodaCelleSaldi"

    ''' <summary>
    ''' Copies the template block H5:J of the active sheet down to nMaxExcelRow and pastes it at the
    ''' cell returned by a Find for empty text in J5:AZ5. The paste column is returned through
    ''' nColTmp.
    ''' </summary>
    Public Overridable Sub AccodaCelleSaldi(ByRef nColTmp As Integer)

        Dim rRange As Object = Nothing
        Dim rSelez As Object = Nothing
        Try
            oExcel.Range("H5").Activate()
            oExcel.Range("H5:J" & nMaxExcelRow).Select()
            oExcel.Selection.Copy()
            oExcel.Selection.End(Microsoft.Office.Interop.Excel.XlDirection.xlToRight).Next.Activate()
            rSelez = oExcel.Range("J5:AZ5").Find("")
            rRange = oExcel.Cells(rSelez.Row, rSelez.Column)

            oExcel.Cells(rSelez.Row, rSelez.Column).Activate()
            oExcel.ActiveSheet.Paste()
            ' The block's first column is made zero width and emptied, then marked with '.' in row
            ' 5, so that row is no longer empty at this column.
            oExcel.ActiveCell.ColumnWidth = 0
            nColTmp = oExcel.ActiveCell.Column
            oExcel.ActiveSheet.Columns(oExcel.ActiveCell.Column).ClearContents()
            oExcel.ActiveSheet.cells(5, nColTmp).Value = "."
            oExcel.Range("B1").Activate()
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try

    End Sub
#End Region
#Region "InserisciCelleSaldi"

    ''' <summary>
    ''' Pastes a copy of H1:J of the active sheet, down to nMaxExcelRow, at column 3*(nPos-1)+8,
    ''' over whatever is there. For example, nPos 1 pastes onto H itself and nPos 3 at column 14
    ''' (N). The first pasted column is then zero width, cleared and marked as in AccodaCelleSaldi.
    ''' </summary>
    Public Overridable Sub InserisciCelleSaldi(ByVal nPos As Integer)

        Try
            oExcel.Range("H1:J" & nMaxExcelRow).Select()
            oExcel.Selection.Copy()
            oExcel.Cells(1, 3 * (nPos - 1) + 8).Activate()
            oExcel.ActiveSheet.Paste()
            oExcel.ActiveCell.ColumnWidth = 0
            oExcel.ActiveSheet.Columns(oExcel.ActiveCell.Column).ClearContents()
            oExcel.ActiveSheet.cells(5, 3 * (nPos - 1) + 8).Value = "."
            oExcel.Range("B1").Activate()

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try


    End Sub
#End Region
#Region "InserisciSaldo"

    ''' <summary>
    ''' Writes one amount on the sheet chosen by strSez, into the column PreparaFile stored for it.
    ''' Returns True even when the marker is missing, so callers must check strErr, which then holds
    ''' the translated message.
    ''' </summary>
    Public Overridable Function InserisciSaldo(ByVal strSez As String, ByVal strMarcatore As String, ByVal dSaldo As Decimal, ByVal bArrotondaImporti As Boolean, ByRef strErr As String) As Boolean
        Dim nC As Integer = 0
        Dim nR As Integer = 0
        Dim oFoglio As Excel.Worksheet = Nothing
        Dim bEsito As Boolean = False
        Dim strSezione As String

        Try
            strErr = ""
            strSezione = strSez
            ' Keys must match exactly as written. Any other text leaves oFoglio as Nothing, so the
            ' row scan throws and the catch path quits Excel.
            Select Case strSezione
                Case "ATTIVITA'"
                    oFoglio = oSheetAttività
                    nC = lColAtt
                Case "PASSIVITA'"
                    oFoglio = oSheetPassività
                    nC = lColPas
                Case "CONTO D'ORDINE'"
                    oFoglio = oSheetContidOr
                    nC = lColOrd
                Case "CONTO ECONOMICO"
                    oFoglio = oSheetContoEco
                    nC = lColCE
            End Select

            ' The first row whose column A equals strMarcatore, ignoring case, gets the value;
            ' later matches are never written.
            For nR = 1 To nMaxExcelRow
                If NTSCStr(oFoglio.Cells(nR, 1).value).ToLower = strMarcatore.ToLower Then
                    If bArrotondaImporti Then
                        ' Math.Round on a Decimal rounds halves to even, so 2.5 gives 2 and 3.5
                        ' gives 4.
                        oFoglio.Cells(nR, nC).Value = Math.Round(dSaldo, 0)
                    Else
                        ' Passed as Double, the type Excel stores numbers in.
                        oFoglio.Cells(nR, nC).Value = Convert.ToDouble(dSaldo)
                    End If
                    bEsito = True
                    Exit For

                End If
            Next
            If Not bEsito Then
                strErr = oApp.Tr(Me, 128287894815910000, "Foglio |'" & strSez & "'|: impossibile trovare il riferimento |'" & strMarcatore & _
                            "'| nel foglio di Excel. Saldo |" & dSaldo.ToString(oApp.FormatImporti) & "| non esportato.")
            End If

            Return True

        Catch ex As Exception
            ' Quitting is guarded separately so a failure there cannot replace the original error
            ' rethrown below.
            Try
                If Not oExcel Is Nothing Then oExcel.Quit()
            Catch ex2 As Exception
                'nulla
            End Try

            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError))
        End Try

    End Function
#End Region

End Class
