' Prints the payment-forms report: the menu object initializes it for the chosen destination, then
' each report entry gets its selection formula set and is opened, and any exception goes to the
' shared error handler.
Partial Public Class FRM__PAGA
    Inherits FRM__CHIL

    Public Overridable Sub Stampa(ByVal nDestin As Integer)
        Dim reportPL As Object
        Dim i As Integer
        Dim result As Integer = 0
        Dim sSelectionF As String = ""
        Try
            sSelectionF = ""

            'inizializzo il report e ne verifico la validità
            reportPL = oMenu.ReportPEInit(oApp.Ditta, Me, "BS--PAGA", "Reports1", " ", 0, nDestin, "BS--PAGA.RPT", False, "Forme di pagamento", False)
            ' Nothing means initialization failed, so the sub returns without printing.
            If reportPL Is Nothing Then Exit Sub

            'apro la finestra di selezione formule
            For i = 1 To UBound(reportPL, 2)
                result = oMenu.PESetSelectionFormula(CLN__STD.NTSCInt(DirectCast(reportPL, Array).GetValue(0, i)), CrpeResolveFormula(Me, DirectCast(reportPL, Array).GetValue(2, i), sSelectionF))

                'Apertura report
                result = oMenu.ReportPEVai(CLN__STD.NTSCInt(DirectCast(reportPL, Array).GetValue(0, i)))
            Next

        Catch ex As Exception
            Dim sMsg As String
            ' The message is kept locally, so callers never see the failure.
            sMsg = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub


End Class
