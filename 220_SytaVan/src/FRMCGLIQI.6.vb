' Passes the values a print job's report formulas need: company header fields given by the caller,
' plus the period, year, register type and print options read from this form's controls. Each
' value goes through oMenu.PESetFormula under the job number nPjob and a formula name. Text values
' are quoted, either by hand with single quotes or through CLN__STD.ConvStrRpt. Any exception is
' handed to CLN__STD.GestError and not raised again.
Partial Public Class FRMCGLIQI
    Inherits SytaVan.FRM__CHIL

    Public WithEvents edAnno As NTSTextBoxNum

    ''' <summary>
    ''' Only the company fields, register and month come in as arguments; periodicity, year, period
    ''' text and print options come from the form, so those controls must already hold their final
    ''' values.
    ''' </summary>
    Public Overridable Overloads Sub SetReportFormule(ByVal nPjob As Integer, ByVal strAzrags1 As String, ByVal strAzrags2 As String, ByVal strAzcap As String, ByVal strAzindir As String, ByVal strAzcitta As String, ByVal strAzprov As String, ByVal strAzcodf As String, ByVal strAzpiva As String, ByVal strRegistro As String, ByVal nRegistro As Integer, ByVal nMese As Integer, ByVal strTipoAcc As String)
        Const strFn As String = "SetReportFormule"
        Dim nRetEsito As Integer
        Dim strRes As String

        Try


            ' Both values wrap the control contents in single quotes directly, while the company
            ' fields below go through ConvStrRpt instead.
            nRetEsito = oMenu.PESetFormula(nPjob, "MENTRI", "'" & cbPeriodicita.SelectedValue & "'")
            nRetEsito = oMenu.PESetFormula(nPjob, "ESCOMP", "'" & edAnno.Text & "'")

            nRetEsito = oMenu.PESetFormula(nPjob, "AZRAGS1", CLN__STD.ConvStrRpt(strAzrags1))
            nRetEsito = oMenu.PESetFormula(nPjob, "AZRAGS2", CLN__STD.ConvStrRpt(strAzrags2))
            nRetEsito = oMenu.PESetFormula(nPjob, "AZCAP", CLN__STD.ConvStrRpt(strAzcap))
            nRetEsito = oMenu.PESetFormula(nPjob, "AZINDIR", CLN__STD.ConvStrRpt(strAzindir))
            nRetEsito = oMenu.PESetFormula(nPjob, "AZCITTA", CLN__STD.ConvStrRpt(strAzcitta))
            nRetEsito = oMenu.PESetFormula(nPjob, "AZPROV", CLN__STD.ConvStrRpt(strAzprov))
            nRetEsito = oMenu.PESetFormula(nPjob, "AZCODF", CLN__STD.ConvStrRpt(strAzcodf))
            nRetEsito = oMenu.PESetFormula(nPjob, "AZPIVA", CLN__STD.ConvStrRpt(strAzpiva))
            ' NPERIODO gets the bare number with no quotes, unlike the text formulas around it.
            nRetEsito = oMenu.PESetFormula(nPjob, "NPERIODO", nMese.ToString)
            ' For nMese 13 the period label is fixed text. With strTipoAcc "D" it is a 'DA
            ' STORICO' label. With any other strTipoAcc it is a date-range label, 01/12 - 20/12
            ' for periodicity "M" and 01/10 - 20/12 for any other periodicity.
            If nMese = 13 Then
                If strTipoAcc = "D" Then
                    If cbPeriodicita.SelectedValue = "M" Then
                        nRetEsito = oMenu.PESetFormula(nPjob, "PERIODO", "'MENS. ACC. DICEMBRE - DA STORICO'")
                    Else
                        nRetEsito = oMenu.PESetFormula(nPjob, "PERIODO", "'TRIM. ACC. DICEMBRE - DA STORICO'")
                    End If
                Else
                    If cbPeriodicita.SelectedValue = "M" Then
                        nRetEsito = oMenu.PESetFormula(nPjob, "PERIODO", "'MENS. ACC. DICEMBRE 01/12 - 20/12'")
                    Else
                        nRetEsito = oMenu.PESetFormula(nPjob, "PERIODO", "'TRIM. ACC. DICEMBRE 01/10 - 20/12'")
                    End If


                End If
            Else
                ' "A" gives a fixed annual label, "M" uses the text shown in cbPeriodo, and every
                ' other periodicity uses cbPeriodoT's text.
                If cbPeriodicita.SelectedValue = "A" Then
                    nRetEsito = oMenu.PESetFormula(nPjob, "PERIODO", "'ANNUALE'")
                ElseIf cbPeriodicita.SelectedValue = "M" Then
                    nRetEsito = oMenu.PESetFormula(nPjob, "PERIODO", CLN__STD.ConvStrRpt(cbPeriodo.Text))
                Else
                    nRetEsito = oMenu.PESetFormula(nPjob, "PERIODO", CLN__STD.ConvStrRpt(cbPeriodoT.Text))

                End If
            End If
            ' ANNO receives the same quoted year text that was sent as ESCOMP.
            nRetEsito = oMenu.PESetFormula(nPjob, "ANNO", "'" & edAnno.Text & "'")
            ' A register code other than A, V, C, R or G sets no TREGIVA value here.
            Select Case strRegistro
                Case "A"
                    nRetEsito = oMenu.PESetFormula(nPjob, "TREGIVA", "'ACQUISTI'")
                Case "V"
                    nRetEsito = oMenu.PESetFormula(nPjob, "TREGIVA", "'VENDITE'")
                Case "C"
                    nRetEsito = oMenu.PESetFormula(nPjob, "TREGIVA", "'CORRISPETTIVI'")
                Case "R"
                    nRetEsito = oMenu.PESetFormula(nPjob, "TREGIVA", "'RIEPILOGATIVO'")
                Case "G"
                    nRetEsito = oMenu.PESetFormula(nPjob, "TREGIVA", "'Registro Riepilog. IVA di gruppo e relative liquidazioni'")
            End Select

            nRetEsito = oMenu.PESetFormula(nPjob, "NREGIVA", nRegistro.ToString)

            ' A test print ("P") always keeps the header; only for other print types does
            ' optIntestazione2 hide it.
            If cbTipostampa.SelectedValue = "P" Then
                nRetEsito = oMenu.PESetFormula(nPjob, "OMETTITESTATA", "'N'")
            Else
                If optIntestazione2.Checked Then
                    nRetEsito = oMenu.PESetFormula(nPjob, "OMETTITESTATA", "'S'") 'non visualizza intestazione
                Else
                    nRetEsito = oMenu.PESetFormula(nPjob, "OMETTITESTATA", "'N'") 'visualizza intestazione (default)
                End If
            End If
            ' The page-number flag depends only on optIntestazione0, whatever the print type.
            If optIntestazione0.Checked Then
                nRetEsito = oMenu.PESetFormula(nPjob, "VISUALIZZANUMEROPAGINA", "'S'") 'visualizza numero pagina a fondo pagina corrente
            Else
                nRetEsito = oMenu.PESetFormula(nPjob, "VISUALIZZANUMEROPAGINA", "'N'")
            End If
            ' PROVA is driven by the same cbTipostampa test that forces the header on above.
            If cbTipostampa.SelectedValue = "P" Then
                nRetEsito = oMenu.PESetFormula(nPjob, "PROVA", "'S'") 'prova stampa
            Else
                nRetEsito = oMenu.PESetFormula(nPjob, "PROVA", "'N'")
            End If
        Catch ex As Exception
            ' The error is logged through GestError with the application's error info and log
            ' file, and the caller gets no exception; formulas set before the failure have already
            ' been sent.
            strRes = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Sub

End Class
