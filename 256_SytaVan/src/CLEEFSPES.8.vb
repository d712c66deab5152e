' Fills placeholders in a PDF form and reads SA-quadro values from fixed-width text files.
' GeneraPdf_SostituisciTestoFA maps one bookmark code to a text value and an alignment flag. It
' takes that value from a header table or from one of the first three rows of a quadro table.
' GeneraPdf_GetFileSA rebuilds a DataTable from 24-character slots in lines that begin with "C",
' in every file listed in another table. Both methods send exceptions through GestError, which
' either rethrows them as NTSException or raises a remote event, and then return their default
' result.
Imports System.Data
Imports RKLib.ExportData

Imports SytaVan.CLN__STD
Imports SytaVan.CLDFatture_Std
Imports SytaVan.CLNFE_Std
Imports SytaVan.CLNFE_Drawing


Imports SytaVan.CLDIVASPES
Imports System.IO
Imports System.Math
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf
Imports System.Data.OleDb


Partial Public Class CLEEFSPES
    Inherits CLE__BASE


#Region "Generazione PDF/A-3 Fattura"
    ''' <summary>
    ''' Returns the text for one bookmark and sets nAllign by reference. Callers get 2 for the
    ''' fields marked below and 0 for all others. A bookmark that no Case matches returns "" with
    ''' nAllign 0. Only C001 reads dttTesta, and it needs at least one row there. C003–C018 read row
    ''' 0 of dttQuadro without checking the row count, so an empty table raises an exception, which
    ''' the Catch handles.
    ''' </summary>
    Public Overridable Function GeneraPdf_SostituisciTestoFA(ByVal strBookmark As String, ByVal nLen As Integer, ByRef nAllign As Integer, ByRef dttTesta As DataTable, ByRef dttQuadro As DataTable, _
                                                             ByVal nProg As Integer) As String
        Dim strRet As String = ""


        Try
            ' Because nAllign is ByRef, resetting it here means no value left from a previous call
            ' carries into the fields that never set it.
            nAllign = 0

            ' Bookmark codes include the trailing hyphen and must match exactly, including case.
            Select Case strBookmark

                Case "C001-" ' codice fisc
                    strRet = NTSCStr(dttTesta.Rows(0)("spt_codfis"))

                Case "C002-" ' Progressivo
                    ' The progressive number given by the caller goes through
                    ' GeneraPdf_AddSpaceSep, just as the name fields of each subject do.
                    strRet = GeneraPdf_AddSpaceSep(nProg.ToString)
                    nAllign = 2

                Case "C003-" ' FORNT DENOM/ IL nome alla data di variazione FORNT DENOM II 0.0   (prima servizi era COD.SEDE.AZ.PROVV.) (Solo 1 ricorrenza, si riprende dalla prima istanza)
                    strRet = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(0)("C003")))


                Case "C004-" ' FORNT COGNOME/ IL cognome alla data di variazione
                    strRet = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(0)("C004")))

                Case "C005-" '  FORNT SESSO/ 0.0 Sesso
                    ' A sex value of 1 prints "X" and any other value prints nothing; for example,
                    ' C005 = 2 gives "".
                    strRet = IIf(NTSCInt(dttQuadro.Rows(0)("C005")) = 1, "X", "").ToString

                Case "C006-" '  FORNT DATANASC/ 0.0     
                    strRet = NTSCStr(dttQuadro.Rows(0)("C006"))
                    nAllign = 2

                Case "C007-" '  FORNT LUOGONASC/ 0.0    
                    strRet = NTSCStr(dttQuadro.Rows(0)("C007"))
                    nAllign = 2

                Case "C008-" ' FORNT CODFISC/ IL    
                    strRet = NTSCStr(dttQuadro.Rows(0)("C008"))

                Case "C009-" ' FORNT NAZIONE/ Se è estero.
                    strRet = NTSCStr(dttQuadro.Rows(0)("C009"))
                    nAllign = 2

                Case "C010-" ' indirizzo
                    strRet = NTSCStr(dttQuadro.Rows(0)("C010"))
                    nAllign = 2

                Case "C011-" ' civico
                    strRet = NTSCStr(dttQuadro.Rows(0)("C011"))
                    nAllign = 2

                Case "C012-" ' Cap 
                    strRet = NTSCStr(dttQuadro.Rows(0)("C012"))
                    nAllign = 2

                Case "C013-" ' comune
                    strRet = NTSCStr(dttQuadro.Rows(0)("C013"))
                    nAllign = 2

                Case "C014-" ' provincia
                    strRet = NTSCStr(dttQuadro.Rows(0)("C014"))
                    nAllign = 2

                Case "C015-" ' nazione
                    strRet = NTSCStr(dttQuadro.Rows(0)("C015"))
                    nAllign = 2

                Case "C016-" ' FORNT COSTCARIC/ IL    
                    strRet = NTSCStr(dttQuadro.Rows(0)("C016"))
                    nAllign = 2

                Case "C017-" ' FORNT ALTRCOSTCARIC/ IL    
                    strRet = NTSCStr(dttQuadro.Rows(0)("C017"))
                    nAllign = 2

                Case "C018-" ' Costituzione Defunta
                    strRet = NTSCStr(dttQuadro.Rows(0)("C018"))
                    nAllign = 2

                Case "C019-" ' DEFUNT DENOM/ Scorporata da quella del Dante Causa nel tracciato. IL DEFUNT DENOM/ IL nome alla data di variazione
                    ' Codes C019–C034 read the same columns C003–C018 from row 1, offset by 16;
                    ' for example, bookmark C022 reads column C006. With fewer than two rows,
                    ' strRet stays "" and nAllign stays 0.
                    If dttQuadro.Rows.Count > 1 Then strRet = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(1)("C003")))

                Case "C020-" ' DEFUNT COGNOME/ IL cognome alla data di variazione
                    If dttQuadro.Rows.Count > 1 Then strRet = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(1)("C004")))

                Case "C021-" ' DEFUNT SESSO/ IL Sesso alla data di variazione
                    If dttQuadro.Rows.Count > 1 Then strRet = IIf(NTSCInt(dttQuadro.Rows(1)("C005")) = 1, "X", "").ToString

                Case "C022-" ' DEFUNT DATANASC/ IL   
                    If dttQuadro.Rows.Count > 1 Then
                        strRet = NTSCStr(dttQuadro.Rows(1)("C006"))
                        nAllign = 2
                    End If

                Case "C023-" ' DEFUNT LUOGONASC/ IL  
                    If dttQuadro.Rows.Count > 1 Then
                        strRet = NTSCStr(dttQuadro.Rows(1)("C007"))
                        nAllign = 2
                    End If

                Case "C024-" ' DEFUNT CODFISC/ IL    
                    If dttQuadro.Rows.Count > 1 Then strRet = NTSCStr(dttQuadro.Rows(1)("C008"))

                Case "C025-" ' DEFUNT NAZIONE/ Se è estero.
                    If dttQuadro.Rows.Count > 1 Then
                        strRet = NTSCStr(dttQuadro.Rows(1)("C009"))
                        nAllign = 2
                    End If

                Case "C026-" ' INDIRIZZO
                    If dttQuadro.Rows.Count > 1 Then
                        strRet = NTSCStr(dttQuadro.Rows(1)("C010"))
                        nAllign = 2
                    End If

                Case "C027-" ' Civico
                    If dttQuadro.Rows.Count > 1 Then
                        strRet = NTSCStr(dttQuadro.Rows(1)("C011"))
                        nAllign = 2
                    End If

                Case "C028-" '/Cap  
                    If dttQuadro.Rows.Count > 1 Then
                        strRet = NTSCStr(dttQuadro.Rows(1)("C012"))
                        nAllign = 2
                    End If

                Case "C029-" ' Comune  
                    If dttQuadro.Rows.Count > 1 Then
                        strRet = NTSCStr(dttQuadro.Rows(1)("C013"))
                        nAllign = 2
                    End If

                Case "C030-" ' Codice provincia
                    If dttQuadro.Rows.Count > 1 Then
                        strRet = NTSCStr(dttQuadro.Rows(1)("C014"))
                        nAllign = 2
                    End If

                Case "C031-" ' Codice Nazione
                    If dttQuadro.Rows.Count > 1 Then
                        strRet = NTSCStr(dttQuadro.Rows(1)("C015"))
                        nAllign = 2
                    End If

                Case "C032-" ' Costituzione Defunta
                    If dttQuadro.Rows.Count > 1 Then
                        strRet = NTSCStr(dttQuadro.Rows(1)("C016"))
                        nAllign = 2
                    End If

                Case "C033-" '  coniuge
                    If dttQuadro.Rows.Count > 1 Then
                        strRet = NTSCStr(dttQuadro.Rows(1)("C017"))
                        nAllign = 2
                    End If

                Case "C034-" ' altro tipo costituzione
                    If dttQuadro.Rows.Count > 1 Then
                        strRet = NTSCStr(dttQuadro.Rows(1)("C018"))
                        nAllign = 2
                    End If


                Case "C035-" ' DANT DENOM/ Scorporata da quella del Dante Causa nel tracciato. DANT DENOM/ Il nome alla data di variazione
                    ' Codes C035–C050 read columns C003–C018 from row 2, offset by 32; for
                    ' example, C042 reads column C010. With fewer than three rows, the field stays
                    ' empty.
                    If dttQuadro.Rows.Count > 2 Then strRet = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(2)("C003")))

                Case "C036-" ' DANT COGNOME/ Il cognome dante causa alla data di variazione
                    If dttQuadro.Rows.Count > 2 Then strRet = GeneraPdf_AddSpaceSep(NTSCStr(dttQuadro.Rows(2)("C004")))

                Case "C037-" ' DANT SESSO/ Sesso dante causa alla data di variazione
                    If dttQuadro.Rows.Count > 2 Then strRet = IIf(NTSCInt(dttQuadro.Rows(2)("C005")) = 1, "X", "").ToString

                Case "C038-" ' DANT DATANASC/ IL   
                    If dttQuadro.Rows.Count > 2 Then
                        strRet = NTSCStr(dttQuadro.Rows(2)("C006"))
                        nAllign = 2
                    End If


                Case "C039-" ' DANT LUOGONASC/ IL  
                    If dttQuadro.Rows.Count > 2 Then
                        strRet = NTSCStr(dttQuadro.Rows(2)("C007"))
                        nAllign = 2
                    End If

                Case "C040-" ' DANT CODFISC/ IL    
                    If dttQuadro.Rows.Count > 2 Then strRet = NTSCStr(dttQuadro.Rows(2)("C008"))

                Case "C041-" ' DANT NAZIONE/ Se estero
                    If dttQuadro.Rows.Count > 2 Then
                        strRet = NTSCStr(dttQuadro.Rows(2)("C009"))
                        nAllign = 2
                    End If

                Case "C042-" ' indirzzo
                    If dttQuadro.Rows.Count > 2 Then
                        strRet = NTSCStr(dttQuadro.Rows(2)("C010"))
                        nAllign = 2
                    End If


                Case "C043-" ' civico
                    If dttQuadro.Rows.Count > 2 Then
                        strRet = NTSCStr(dttQuadro.Rows(2)("C011"))
                        nAllign = 2
                    End If


                Case "C044-" '  cap
                    If dttQuadro.Rows.Count > 2 Then
                        strRet = NTSCStr(dttQuadro.Rows(2)("C012"))
                        nAllign = 2
                    End If

                Case "C045-" ' comune
                    If dttQuadro.Rows.Count > 2 Then
                        strRet = NTSCStr(dttQuadro.Rows(2)("C013"))
                        nAllign = 2
                    End If

                Case "C046-" ' provincia
                    If dttQuadro.Rows.Count > 2 Then
                        strRet = NTSCStr(dttQuadro.Rows(2)("C014"))
                        nAllign = 2
                    End If

                Case "C047-" ' nazione
                    If dttQuadro.Rows.Count > 2 Then
                        strRet = NTSCStr(dttQuadro.Rows(2)("C015"))
                        nAllign = 2
                    End If

                Case "C048-" ' Costituzione 
                    If dttQuadro.Rows.Count > 2 Then
                        strRet = NTSCStr(dttQuadro.Rows(2)("C016"))
                        nAllign = 2
                    End If

                Case "C049-" ' Coniuge 
                    If dttQuadro.Rows.Count > 2 Then
                        strRet = NTSCStr(dttQuadro.Rows(2)("C017"))
                        nAllign = 2
                    End If

                Case "C050-" ' altro tipo costituzione
                    If dttQuadro.Rows.Count > 2 Then
                        strRet = NTSCStr(dttQuadro.Rows(2)("C018"))
                        nAllign = 2
                    End If


            End Select

        Catch ex As Exception
            ' The result of GestErrorCallThrow decides between rethrowing to the caller and
            ' reporting through a remote event. On the event path, execution goes on to return
            ' whatever strRet held when the error occurred.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

        ' Returns "" for an unknown bookmark, for a subject row that is absent, or when an
        ' exception was reported rather than rethrown.
        Return strRet

    End Function

    ''' <summary>
    ''' Clears dttSA and refills it with one row per SA record found in the files that dttFiles
    ''' lists. Returns True only when every file is read without an exception. On the reporting path
    ''' the result stays False.
    ''' </summary>
    Public Overridable Function GeneraPdf_GetFileSA(ByRef dttFiles As DataTable, ByRef dttSA As DataTable) As Boolean
        Dim blnRet As Boolean
        Dim strRec As String = ""
        Dim nRecord As Integer = 0
        Dim strRecord As String = ""
        ' Starts at -1 so that the first "001" slot moves it to 0, the index of the row just
        ' added.
        Dim nRec As Integer = -1


        Try
            ' Removing both rows and columns lets each call rebuild the four-column schema,
            ' whatever columns the caller's table had before.
            dttSA.Clear()
            dttSA.Columns.Clear()
            dttSA.Columns.Add("C003", GetType(String)) ' Estremi documento
            dttSA.Columns.Add("C004", GetType(Integer)) ' Riga
            dttSA.Columns.Add("C005", GetType(Decimal)) ' Percentuale
            dttSA.Columns.Add("C006", GetType(String)) ' Natura


            For Each r As DataRow In dttFiles.Rows
                ' Each row of dttFiles must have a NomeFile column holding a readable path. The
                ' Finally below closes the reader even when parsing throws.
                Dim sr As New StreamReader(r("NomeFile").ToString)
                Try
                Do While Not sr.EndOfStream

                    strRec = sr.ReadLine
                    ' Only lines starting with "C" are parsed, and every other line is skipped.
                    If Not strRec.StartsWith("C") Then Continue Do

                    ' A line holds 75 slots of 24 characters, and slot n starts at 89 + 24n. Slot
                    ' 74 therefore covers characters 1865 to 1888, so a "C" line shorter than 1889
                    ' characters makes Substring throw. That ends the whole read through the outer
                    ' Catch.
                    For nRecord = 0 To 74
                        strRecord = strRec.Substring(89 + (24 * nRecord), 24)
                        ' quadro SA
                        If strRecord.StartsWith("SA00") Or strRecord.StartsWith("SA01") Then ' !!! dovrebbe essere 00 ma l'agenzia ha 01 !!!

                            ' Characters 5 to 7 of the slot choose the field, and the value is the
                            ' rest of the slot from index 8, trimmed. Character 4 is never
                            ' examined.
                            Select Case strRecord.Substring(5, 3).ToUpper
                                Case "001"
                                    ' A "001" slot opens a new record. The row is added with
                                    ' default values and filled by this slot and by the
                                    ' "002"–"004" slots after it. If a "002"–"004" slot comes
                                    ' before any "001", nRec is -1 and the row access throws.
                                    dttSA.Rows.Add("", 0, 0.0, "")
                                    nRec += 1
                                    dttSA.Rows(nRec)("C003") = strRecord.Substring(8).Trim '1_A029_S_A_17_1
                                Case "002"
                                    ' The line number goes through NTSCInt, and the value is
                                    ' stored in the integer column C004 of the current record.
                                    dttSA.Rows(nRec)("C004") = NTSCInt(strRecord.Substring(8).Trim)  '1_A020_N_A_17_2 
                                Case "003"
                                    ' The percentage text goes through NTSCDec before it is stored
                                    ' in the Decimal column C005.
                                    dttSA.Rows(nRec)("C005") = NTSCDec(strRecord.Substring(8).Trim)  '1_A021_1,0_N_A_17_3
                                Case "004"
                                    ' The nature code is stored trimmed, with no conversion.
                                    dttSA.Rows(nRec)("C006") = strRecord.Substring(8).Trim


                            End Select

                        End If
                    Next


                Loop
                Finally
                ' The reader is released here, both when the file is fully read and when parsing
                ' fails.
                sr.Close()
                sr.Dispose()
                sr = Nothing
                End Try
            Next


            ' Marks all added rows as Unchanged, so callers see a table with no pending changes.
            dttSA.AcceptChanges()
            blnRet = True

        Catch ex As Exception
            ' Error routing works as in GeneraPdf_SostituisciTestoFA. Rows parsed before the
            ' failure stay in dttSA, but AcceptChanges has not been called on them.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

        ' True only if the loop over every file and the AcceptChanges call both completed.
        Return blnRet

    End Function
#End Region 'Generazione PDF/A-3 Fat

End Class
