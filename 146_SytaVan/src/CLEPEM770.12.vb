' Adds to CLEPEM770 text-formatting helpers for PDF output, the writer for BSPEM770.log used
' during Certificazione Unica extraction and pre-transmission checks, and thin wrappers that
' forward lookups to the data-layer object oCldM770. Every method uses one error pattern: if
' GestErrorCallThrow is true the error is rethrown as NTSException, otherwise it is raised as a
' remote event and the method returns its default value (empty string, False or 0). Logging relies
' on shared fields: LogWrite("START") must run first to set strNomeFileLOG and reset lCountLog,
' later messages append to that file, and bFileAperto lets ApriFileDiLog avoid restarting a log
' already in use.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility

Imports System.IO
Imports System.Data.SqlClient

Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports System.Math


Partial Public Class CLEPEM770
    Inherits CLE__BASN



    '********************************************************************************************************************************************
    '---------------------------- [METODI] --------------------------------> INIZIO
    '********************************************************************************************************************************************

#Region " Metodi aggiunti x Generazione Pdf"

    ''' <summary>
    ''' Puts a space after every character and trims the result, so "ABC" becomes "A B C". Leading
    ''' and trailing blanks of the input vanish, while each inner blank widens to three spaces ("A
    ''' B" gives "A   B").
    ''' </summary>
    Public Overridable Function GeneraPdf_AddSpaceSep(ByVal strTesto As String) As String
        Dim strOut As String = ""
        Dim strApp As String = ""
        Dim i As Integer

        Try

            ' Empty or all-blank input skips the loop and yields "". A Nothing input fails on Trim
            ' and goes through the error handler, which also leaves "" unless the error is
            ' rethrown.
            If Not strTesto.Trim = "" Then
                For i = 0 To Len(strTesto) - 1
                    strApp = strApp & strTesto.Substring(i, 1) & " "
                Next i
            End If

            ' Trim removes the extra space left after the last character.
            strOut = strApp.Trim

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))

        End Try

        Return strOut

    End Function

    ''' <summary>
    ''' Builds the date as day, two spaces, month, two spaces, year. Day 5 and month 3 give "05  03
    ''' " followed by the year as returned by Year.ToString.
    ''' </summary>
    Public Overridable Function GeneraPdf_AddSpaceDate(ByVal strTesto As String) As String
        Dim strOut As String = ""

        Try

            ' Blank input returns "" without calling NTSCDate. Text that NTSCDate cannot handle
            ' goes to the error handler.
            If Not strTesto.Trim = "" Then
                Dim strout_GG_SpanGG() As String = New String(4) {}

                ' Prefixing "0" and keeping the right two characters pads single-digit days and
                ' months to two digits, for example 5 becomes "05" and 12 stays "12".
                strout_GG_SpanGG(0) = Microsoft.VisualBasic.Right("0" & NTSCDate(strTesto).Day.ToString, 2)
                ' PadLeft(2) on an empty string produces exactly two spaces, the gap between date
                ' parts.
                strout_GG_SpanGG(1) = "".PadLeft(2)
                strout_GG_SpanGG(2) = Microsoft.VisualBasic.Right("0" & NTSCDate(strTesto).Month.ToString, 2)
                strout_GG_SpanGG(3) = "".PadLeft(2)
                strout_GG_SpanGG(4) = NTSCDate(strTesto).Year.ToString

                strOut = strout_GG_SpanGG(0) & strout_GG_SpanGG(1) & strout_GG_SpanGG(2) & strout_GG_SpanGG(3) & strout_GG_SpanGG(4)
            Else
                strOut = ""
            End If

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))

        End Try

        Return strOut

    End Function

    ''' <summary>
    ''' Checks on oCldM770 for the given progressive, always within the current company
    ''' strDittaCorrente. Returns False when the error is not rethrown.
    ''' </summary>
    Public Overridable Function CheckEsistenzaRitenut(ByVal lProgr As Integer) As Boolean
        Try
            CheckEsistenzaRitenut = oCldM770.CheckEsistenzaRitenut(strDittaCorrente, lProgr)
        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))

        End Try
    End Function

#End Region

#Region " Metodi x Lancio Report 'oParRpt' e x Visualizzazione Movimenti "

    '****************************************
    'Metodi x visualizzazione movimenti
    '****************************************
    Public Overridable Function VisualizzaApriMovimenti(ByVal dtrIn As System.Data.DataRow, _
                                  ByRef dsOut As System.Data.DataSet) As Boolean
        Try
            ' dsOut is passed by reference so the data layer can supply the dataset for the
            ' movements of the row dtrIn, scoped to strDittaCorrente.
            VisualizzaApriMovimenti = oCldM770.VisualizzaApriMovimenti(strDittaCorrente, dtrIn, dsOut)
        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))

        End Try
    End Function

#End Region


#Region " Metodi x Estrazione/Creazione/Controllo della Certificazione Unica (modelli770STD+770SEM+CU) "

    ''' <summary>
    ''' Each call opens BSPEM770.log, writes, flushes and closes it, so the file is not held open
    ''' between calls. bFileAperto only records whether a logging session is in progress.
    ''' </summary>
    Public Overrides Function LogWrite(ByVal strMsg As String, _
                                       ByVal bIncrementaCount As Boolean) As Boolean
        '
        Dim oStreamOut As StreamWriter = Nothing
        Dim strVersione As String = ""


        Try
            ' "START" truncates the log (append False) and writes a header. "STOP" appends a
            ' closing separator. Any other text is appended as a log line.
            If strMsg = "START" Then
                '
                strVersione = Me.GetType.AssemblyQualifiedName.ToString
                ' Takes the text after "Version=" up to the next comma in the assembly-qualified
                ' name.
                strVersione = strVersione.Substring(strVersione.IndexOf("Version=") + 8)
                strVersione = strVersione.Substring(0, strVersione.IndexOf(","))
                '
                strNomeFileLOG = oApp.Dir & "\" & "BSPEM770.log"
                oStreamOut = New StreamWriter(strNomeFileLOG, False)
                oStreamOut.WriteLine("--------------------------------------------------------------------")
                ' Type 1 writes the year, time and operator header. Type 2 writes a one-line
                ' title. Any other value gets only the two separator lines.
                Select Case [nTipoElaborazione]
                    Case 1
                        'Controllo Dati/Creazione x Certificazione Unica
                        oStreamOut.WriteLine("Estrazione dati/creazione per Certificazione Unica")
                        oStreamOut.WriteLine("relativa all'anno --> " & nAnnoCertificazioneUnica.ToString)
                        oStreamOut.WriteLine("eseguita il " & Now.ToShortDateString)
                        oStreamOut.WriteLine("alle ore " & Now.ToShortTimeString)
                        oStreamOut.WriteLine("dall'operatore '" & oApp.User.Nome & "'")
                    Case 2
                        'Controllo pre-generazione File Telematico
                        oStreamOut.WriteLine("Controllo pre-generazione File Telematico")
                End Select
                oStreamOut.WriteLine("--------------------------------------------------------------------")
                ' Resets the counter of counted messages for the new log.
                lCountLog = 0
                bFileAperto = True
            Else
                ' STOP closes the log: bFileAperto is False again.
                If strMsg = "STOP" Then
                    ' Uses the file name set by the last START. Writing before any START depends
                    ' on whatever strNomeFileLOG already holds.
                    oStreamOut = New StreamWriter(strNomeFileLOG, True)
                    oStreamOut.WriteLine("--------------------------------------------------------------------")
                    bFileAperto = False
                Else
                    oStreamOut = New StreamWriter(strNomeFileLOG, True)

                    ' Counted messages increment lCountLog. They get a " --> " prefix unless the
                    ' text is blank, so an empty counted message still adds to the count but
                    ' writes an empty line.
                    If bIncrementaCount Then
                        lCountLog = lCountLog + 1
                        oStreamOut.WriteLine( _
                                IIf(strMsg.Trim <> "", " --> ", "").ToString & _
                                strMsg)
                    Else
                        oStreamOut.WriteLine(strMsg)
                    End If

                    ' After any ordinary message the flag stays True. The next ApriFileDiLog
                    ' call therefore keeps appending to the current log.
                    bFileAperto = True

                End If
            End If

            oStreamOut.Flush()
            oStreamOut.Close()

            LogWrite = True

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            ' Reached only when the error is not rethrown, so callers can test the result.
            LogWrite = False

        End Try

    End Function

    ''' <summary>
    ''' Starts a new log of type 2 (pre-transmission check) only when no session is marked open.
    ''' Otherwise earlier entries are kept and new ones keep appending.
    ''' </summary>
    Public Overridable Sub ApriFileDiLog()
        Try
            If bFileAperto Then Exit Sub
            'File LOG
            Me.nTipoElaborazione = 2    ' Evento / Controllo Pre-Trasmissione
            ' START overwrites any previous BSPEM770.log. The Boolean result of LogWrite is
            ' ignored here.
            LogWrite("START", False)

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))

        End Try
    End Sub

    ''' <summary>
    ''' Delegates to oCldM770 with an explicit company code. Returns 0 when an error is handled
    ''' without rethrowing.
    ''' </summary>
    Public Overridable Function CercaContoFornitoreDaCodiceFiscale(ByVal strDitta As String, ByVal strCodiceFiscale As String) As Integer
        Try
            CercaContoFornitoreDaCodiceFiscale = oCldM770.CercaContoFornitoreDaCodiceFiscale(strDitta, strCodiceFiscale)
        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))

        End Try
    End Function

    ''' <summary>
    ''' Same delegation as the tax-code lookup, keyed on the VAT number. Returns 0 when an error is
    ''' handled without rethrowing.
    ''' </summary>
    Public Overridable Function CercaContoFornitoreDaPartitaIVA(ByVal strDitta As String, ByVal strPartitaIVA As String) As Integer
        Try
            CercaContoFornitoreDaPartitaIVA = oCldM770.CercaContoFornitoreDaPartitaIVA(strDitta, strPartitaIVA)
        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))

        End Try
    End Function

    ''' <summary>
    ''' strCampoRif names the reference field to match strCodiceRiferimento against. Both values go
    ''' unchanged to oCldM770.
    ''' </summary>
    Public Overridable Function CercaContoFornitoreDaCodiceRiferimento(ByVal strDitta As String, _
                                                    ByVal strCodiceRiferimento As String, _
                                                    ByVal strCampoRif As String) As Integer
        Try
            CercaContoFornitoreDaCodiceRiferimento = _
                oCldM770.CercaContoFornitoreDaCodiceRiferimento(strDitta, strCodiceRiferimento, strCampoRif)

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))

        End Try
    End Function

    ''' <summary>
    ''' Only forwards strCampo to oCldM770. Returns False when an error is handled without
    ''' rethrowing.
    ''' </summary>
    Public Overridable Function VerificaCampoAnagra(ByVal strCampo As String) As Boolean
        Try

            VerificaCampoAnagra = oCldM770.VerificaCampoAnagra(strCampo)

        Catch Err As Exception

            If GestErrorCallThrow() Then Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))

            ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))

        End Try
    End Function

#End Region



    '********************************************************************************************************************************************
    '---------------------------- [METODI] --------------------------------> FINE
    '********************************************************************************************************************************************

End Class
