' Business-side methods of the class: most of them forward to oCldSpes, passing the current
' company code strDittaCorrente and fields held on the class. Every method catches exceptions and
' hands them to GestError. When GestErrorCallThrow is true the error is rethrown as NTSException;
' otherwise it is reported through ThrowRemoteEvent and the function returns False.
' ScriviLogPostEstrazione is the exception to the forwarding: it checks the SPRIGHE table of
' dsShared locally. It calls CreaLogPostEstrazione only on the first problem it finds, then writes
' into and closes the StreamWriter that call hands back.
Imports System.Math
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.CLS__STD
Imports SytaVan.CLS_SQLSTRING
Imports SytaVan.CLN_TRATTATAMENTI
Imports SytaVan.CLE__BASE
Imports SytaVan.CLDSOS
Imports System.IO


Partial Public Class CLEEFSPES
    Inherits CLE__BASE
    'Module dei dati'

    Public Overridable Function SelezionaDati(ByVal bSelPeriodo As Boolean, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal bQuadroFA As Boolean, ByVal bQuadroSA As Boolean, ByVal bQuadroBL As Boolean, ByVal bQuadroFE As Boolean, ByVal bQuadroFR As Boolean, ByVal bQuadroNE As Boolean, ByVal bQuadroNR As Boolean, ByVal bQuadroDF As Boolean, ByVal bQuadroFN As Boolean, ByVal bQuadroSE As Boolean, ByRef ds As DataSet) As Boolean
        Try
            ' Forwards to the full overload with bQuadroTU set to False, so this signature never
            ' requests that quadro.
            Return SelezionaDati(bSelPeriodo, nAnno, nMese, bQuadroFA, bQuadroSA, bQuadroBL, bQuadroFE, bQuadroFR, bQuadroNE, bQuadroNR, bQuadroDF, bQuadroFN, bQuadroSE, False, ds)
        Catch Err As Exception
            ' Shared error path: either rethrow to the caller, or raise a remote event and fall
            ' off the end of the Function, which returns the Boolean default False.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function SelezionaDati(ByVal bSelPeriodo As Boolean, ByVal nAnno As Integer, ByVal nMese As Integer, ByVal bQuadroFA As Boolean, ByVal bQuadroSA As Boolean, ByVal bQuadroBL As Boolean, ByVal bQuadroFE As Boolean, ByVal bQuadroFR As Boolean, ByVal bQuadroNE As Boolean, ByVal bQuadroNR As Boolean, ByVal bQuadroDF As Boolean, ByVal bQuadroFN As Boolean, ByVal bQuadroSE As Boolean, ByVal bQuadroTU As Boolean, ByRef ds As DataSet) As Boolean
        Try
            Dim res As Object = Nothing
            ' Arguments are packed in declaration order so that a custom override registered for
            ' this method can read and replace them; ds sits at index 14.
            Dim args As New ArrayList(New Object() {bSelPeriodo, nAnno, nMese, bQuadroFA, bQuadroSA, bQuadroBL, bQuadroFE, bQuadroFR, bQuadroNE, bQuadroNR, bQuadroDF, bQuadroFN, bQuadroSE, bQuadroTU, ds})
            ' When CheckInvokeCustomFunction reports the call as handled, its result in res
            ' replaces the standard path entirely.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod(), args, res) Then
                ' ds is ByRef, so the DataSet is read back from the argument list in case the
                ' custom function assigned a new one.
                ds = CType(args(14), DataSet)
                Return CBool(res)
            End If
            ' Standard path: the data layer fills ds for the current company with the selected
            ' quadri and period.
            Return oCldSpes.SelezionaDati(strDittaCorrente, bSelPeriodo, nAnno, nMese, bQuadroFA, bQuadroSA, bQuadroBL, bQuadroFE, bQuadroFR, bQuadroNE, bQuadroNR, bQuadroDF, bQuadroFN, bQuadroSE, bQuadroTU, ds)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function SalvaSptestateGeneraFile() As Boolean
        Try
            ' nDatiB54 is passed only when nDatiA4 is non-zero: with nDatiA4 = 0 and nDatiB54 = 3
            ' the call receives 0, while with nDatiA4 = 1 it receives 3. strDatiB53 is converted
            ' to an integer with NTSCInt before the call.
            Return oCldSpes.SalvaSptestateGeneraFile(strDittaCorrente, lIdelab, strDatiB27, strDatiB2, strDatiB28, strDatiB31, strDatiB29, strDatiB30, strDatiB32, strDatiB33, nDatiB34, strDatiB35, strDatiB36, strDatiB37, strDatiB38, strDatiB41, strDatiB42, strDatiB43, strDatiB44, strDatiB45, strDatiB46, strDatiB48, nDatiB47, strDatiB49, strDatiB50, strDatiB51, strDatiB52, NTSCInt(IIf(nDatiA4 = 0, 0, nDatiB54)), NTSCInt(strDatiB53), strDatiB56)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function SistemaQuadri() As Boolean
        Try
            ' Delegates entirely to the data layer for the current company.
            Return oCldSpes.SistemaQuadri(strDittaCorrente)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    Public Overridable Function GeneraFileCheckNoteCred() As Boolean
        Try
            ' Uses lIdelab together with the current company, so it relies on lIdelab being set
            ' beforehand.
            Return oCldSpes.GeneraFileCheckNoteCred(strDittaCorrente, lIdelab)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function


    ''' <summary>
    ''' Checks extracted rows for a PI/CF that appears in SA or DF with one sp_ftfg value and in
    ''' other quadri with a different sp_ftfg value. Each such case is written to the
    ''' post-extraction log. Returns True only when at least one case was found and the log file was
    ''' written.
    ''' </summary>
    Public Overridable Function ScriviLogPostEstrazione() As Boolean
        ' The function's own return variable doubles as the "log already opened" flag. It becomes
        ' True on the first match, which stops later matches from recreating the file.
        ScriviLogPostEstrazione = False

        Dim dttTabSpRighe As New DataTable
        Dim dttTabSpRighe2 As New DataTable
        Dim lw1 As StreamWriter = Nothing
        Dim j As Integer = 0
        Dim FirstRow2KeyOp As DataRow
        Dim FirstRow3KeyOp As DataRow
        Dim m As CLEGROUPBY = Nothing
        Try
            m = New CLEGROUPBY
            dttTabSpRighe.Clear()

            '------------------------------------------------------
            'Estrazione sp_idencf PCREDI
            'con estrazione di due record identici
            '------------------------------------------------------

            '------------------------------------------------------
            'Estrazione record sp_idencf della tabella righe identici
            '------------------------------------------------------
            If Not m.NTSGroupBy(dsShared.Tables("SPRIGHE"), dttTabSpRighe, "sp_quadro, sp_idencf, sp_ftfg", "sp_quadro IN ('SA', 'DF')", "sp_quadro, sp_idencf, sp_ftfg") Then
                Return False
            End If

            For i As Integer = 0 To (dttTabSpRighe.Rows.Count - 1)
                'CONTROLLO QUADRO "SA" PCREDI
                If NTSCStr(dttTabSpRighe.Rows(i).Item("sp_quadro")) = "SA" Then
                    m = New CLEGROUPBY
                    ' The result table is cleared before each lookup so that rows found for the
                    ' previous key do not carry over.
                    dttTabSpRighe2.Clear()
                    ' For an SA key, looks for BL or FA rows with the same sp_idencf but a
                    ' different sp_ftfg; values are quoted with CStrSQL before going into the
                    ' filter. Example: SA key ('X', 'S') matches an FA row with sp_idencf 'X' and
                    ' sp_ftfg 'N'.
                    If m.NTSGroupBy(dsShared.Tables("SPRIGHE"), dttTabSpRighe2, "sp_quadro, sp_idencf", "sp_quadro IN ('BL', 'FA') AND sp_idencf = " & CStrSQL(NTSCStr(dttTabSpRighe.Rows(i).Item("sp_idencf"))) & " AND sp_ftfg <> " & CStrSQL(NTSCStr(dttTabSpRighe.Rows(i).Item("sp_ftfg"))), "sp_quadro, sp_idencf") Then
                        If dttTabSpRighe2.Rows.Count > 0 Then
                            'Trovato errore
                            If Not ScriviLogPostEstrazione Then
                                ' CreaLogPostEstrazione assigns lw1 through its ByRef parameter,
                                ' which the WriteLine calls below depend on.
                                CreaLogPostEstrazione(lw1)
                                ScriviLogPostEstrazione = True
                            End If
                            For j = 0 To (dttTabSpRighe2.Rows.Count - 1)
                                FirstRow2KeyOp = dttTabSpRighe2.Rows(j)
                                ' One log line per matching quadro/PI-CF pair.
                                lw1.WriteLine(" . PI/CF '" + NTSCStr(FirstRow2KeyOp("sp_idencf")) + "' in quadro '" + NTSCStr(FirstRow2KeyOp("sp_quadro")) + "'")
                                FirstRow2KeyOp = Nothing
                            Next
                        End If
                    End If
                End If
                'CONTROLLO QUADRO "DF" PCREDI
                If NTSCStr(dttTabSpRighe.Rows(i).Item("sp_quadro")) = "DF" Then
                    m = New CLEGROUPBY
                    dttTabSpRighe2.Clear()
                    ' For a DF key, the search covers every quadro except BL, DF, FA and SA, again
                    ' requiring the same sp_idencf and a different sp_ftfg.
                    If m.NTSGroupBy(dsShared.Tables("SPRIGHE"), dttTabSpRighe2, "sp_quadro, sp_idencf", "sp_quadro NOT IN ('BL', 'DF', 'FA', 'SA') AND sp_idencf = " & CStrSQL(NTSCStr(dttTabSpRighe.Rows(i).Item("sp_idencf"))) & " AND sp_ftfg <> " & CStrSQL(NTSCStr(dttTabSpRighe.Rows(i).Item("sp_ftfg"))), "sp_quadro, sp_idencf") Then
                        If dttTabSpRighe2.Rows.Count > 0 Then
                            'Trovato errore
                            If Not ScriviLogPostEstrazione Then
                                CreaLogPostEstrazione(lw1)
                                ScriviLogPostEstrazione = True
                            End If
                            For j = 0 To (dttTabSpRighe2.Rows.Count - 1)
                                FirstRow3KeyOp = dttTabSpRighe2.Rows(j)
                                lw1.WriteLine(" . PI/CF '" + NTSCStr(FirstRow3KeyOp("sp_idencf")) + "' in quadro '" + NTSCStr(FirstRow3KeyOp("sp_quadro")) + "'")
                                FirstRow3KeyOp = Nothing
                            Next
                        End If
                    End If
                End If
            Next

            ' The footer is written only when something was logged; flushing and closing here
            ' makes the file complete before True is returned.
            If ScriviLogPostEstrazione Then
                lw1.WriteLine("")
                lw1.WriteLine("Verificare che i dati non si riferiscano alle stesse operazioni!")
                lw1.WriteLine("--------------------------------------------------------------------")

                lw1.Flush()
                lw1.Close()

                Return True
            Else
                Return False
            End If

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                ' In the non-throwing path, an error means no reliable log, so False is returned.
                Return False
            End If
        Finally
            ' The work tables are released here, and the log writer is closed on the error path too.
            dttTabSpRighe.Clear()
            dttTabSpRighe.Dispose()
            dttTabSpRighe2.Clear()
            dttTabSpRighe2.Dispose()
            ' lw1 is still Nothing when no match was found or the log could not be created.
            If Not lw1 Is Nothing Then
                lw1.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Opens the post-extraction log and writes its header, handing the open writer back to the
    ''' caller through lw1. The caller is responsible for writing the body and closing the writer.
    ''' </summary>
    Public Overridable Function CreaLogPostEstrazione(ByRef lw1 As StreamWriter) As Boolean
        Try

            ' The path is kept in the field strNomeFileLOG, so other code on the class can locate
            ' the file after the check.
            strNomeFileLOG = oApp.Dir + "\ASC\BSEFSPES.log"

            'Cancella file di log precedente
            If System.IO.File.Exists(strNomeFileLOG) Then
                ' Deleting the previous log means the file only ever holds the results of the
                ' latest check.
                Kill(strNomeFileLOG)
            End If

            'Create a new file for writing.
            lw1 = New StreamWriter(strNomeFileLOG, False)

            lw1.WriteLine("--------------------------------------------------------------------")
            lw1.WriteLine("Controllo dati post-estrazione dati")
            lw1.WriteLine("--------------------------------------------------------------------")
            lw1.WriteLine("Per i seguenti Partite Iva/Codici Fiscali")
            lw1.WriteLine("esistono Fatture Figurative in presenza di movimenti di corrispettivi:")
            lw1.WriteLine("")

            ' True means lw1 now holds an open writer positioned after the header.
            Return True

        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
                Return False
            End If
        End Try
    End Function

    'Controlla i dati da importare da TSCADEN
    Public Overridable Function CheckDatiTscaden(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean
        Try
            ' The data layer fills dttOut for the given company; the result and the table come
            ' straight from that call.
            Return oCldSpes.CheckDatiTscaden(strDitta, dttOut)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

    'Importa i dati da TSCADEN
    Public Overridable Function ImportDatiTscaden(ByVal strDitta As String) As Boolean
        Try
            ' Uses the company passed in as strDitta rather than strDittaCorrente.
            Return oCldSpes.ImportDatiTscaden(strDitta)
        Catch Err As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
            End If
        End Try
    End Function

End Class
