Imports System.IO
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO

Partial Public Class CLEEFSPES
    Inherits CLE__BASE

#Region " Dichiarazione variabili "

    ' ** Dichiarazione di oggetti e variabili a livello di classe

#End Region

#Region " Metodi e Function "

#Region " Generazione File PDF "

    ''' <summary>
    ''' Builds the whole communication PDF and returns True on success. Empty input returns True
    ''' without writing a file. When bStampaQuadri is False only the header and summary pages are
    ''' produced, but the per-section counters are still filled. On an exception it either rethrows
    ''' or raises an event; in the event branch the function ends without a Return and so yields
    ''' False.
    ''' </summary>
    Public Overridable Function GeneraPdf(ByRef dttFiles As DataTable, ByVal bStampaQuadri As Boolean) As Boolean

        Dim l_NomefilePDF As String = ""

        Dim listTmpFileAInserire As New ArrayList

        Dim l_contaPerStampa As Integer = 0
        Dim l_intI As Integer = 0
        Dim dtTestata As New DataTable
        Dim dtAppo As New DataTable
        Dim dtContatori As New DataTable
        Dim l_numfile As Integer

        Dim oldoc As PdfDocument
        Dim newdoc As PdfDocument
        Dim page As PdfSharp.Pdf.PdfPage

        Dim oGroupBy As New CLEGROUPBY
        Dim lTot As Integer = 0
        Dim dtAppoFilt As New DataTable
        Try

            ' Reset first so that, after any failure or empty input, the caller never sees the
            ' path from a previous call.
            strNamePathFilePDF = ""

            ' Returns before the old output file is deleted, so a file from an earlier run with
            ' the same lIdelab stays on disk, and strNamePathFilePDF stays empty.
            If dttFiles.Rows.Count = 0 Then
                Return True
            End If

            ' ** File contatori righe
            dtContatori.Columns.Add("xx_quadro", GetType(System.String))
            ' Each code must appear exactly once. Every Select(...)(0) below takes the first
            ' match, so a missing row throws and a duplicate row would never be updated. Sections
            ' that are disabled keep their counter at 0.
            dtContatori.Columns.Add("xx_num", GetType(System.Int32))

            dtContatori.Rows.Add(New Object() {"C003", 0})
            dtContatori.Rows.Add(New Object() {"C004", 0})
            dtContatori.Rows.Add(New Object() {"C005", 0})
            dtContatori.Rows.Add(New Object() {"C006", 0})
            dtContatori.Rows.Add(New Object() {"C007", 0})
            dtContatori.Rows.Add(New Object() {"C008", 0})
            dtContatori.Rows.Add(New Object() {"C009", 0})
            dtContatori.Rows.Add(New Object() {"C010", 0})
            dtContatori.Rows.Add(New Object() {"C011", 0})
            dtContatori.Rows.Add(New Object() {"C012", 0})
            dtContatori.Rows.Add(New Object() {"C013", 0})
            dtContatori.Rows.Add(New Object() {"C014", 0})
            dtContatori.Rows.Add(New Object() {"C015", 0})
            dtContatori.Rows.Add(New Object() {"C016", 0})
            dtContatori.Rows.Add(New Object() {"C017", 0})

            ' The name depends only on lIdelab, so running the same elaboration again replaces the
            ' same file.
            l_NomefilePDF = oApp.AscDir & "\BSEFSPES_" & lIdelab.ToString & ".pdf"

            ' The existing output is deleted before any temporary page is generated. A locked file
            ' stops the run early instead of after all the work.
            If File.Exists(l_NomefilePDF) Then
                Try
                    Kill(l_NomefilePDF)
                Catch ex As Exception
                    ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130269113801235745, "Non è stato possibile cancellare il file '|" & l_NomefilePDF & "|' avente nome uguale a quello che dovrebbe essere creato. Probabilmente il file è in uso. Elaborazione interrotta")))
                    Return False
                End Try
            End If

            ' Needs oCldSpes to be set before this call.
            If Not oCldSpes.RitornaDatiTestata(strDittaCorrente, lIdelab, dtTestata) Then
                Return False
            End If

            'Verifica testata
            If dtTestata.Rows.Count = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 130265854780154365, "Non è stato trovato nessun elenco con identificativo |" & lIdelab.ToString & "|")))
                Return False
            End If

            '-----------------------------------------------------
            'Genera File di Testa
            If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "T", "bsefspes_testa.pdf", dtTestata, Nothing, 0) Then
                Return False
            End If

            '-----------------------------------------------------
            'Genera File FA
            If NTSCStr(dtTestata.Rows(0)("spt_quadroFA")).ToUpper = "S" Then

                'Creo la tabella vuota (a cui aggiungero solo le righe appartenenti al gruppo)
                If Not GeneraPdf_GetFileFA(dttFiles, dtAppo) Then
                    Return False
                End If
                'Prendo il numero di record totali dovro mandare cioè il COUNT della SELECT di dtappo
                dtContatori.Select("xx_quadro = 'C003'")(0)("xx_num") = dtAppo.Rows.Count


                If bStampaQuadri Then

                    l_contaPerStampa = 0
                    lTot = 0
                    ' Clone copies only the columns. ImportRow then fills the buffer, and Clear
                    ' after each batch empties it while keeping the schema.
                    dtAppoFilt = dtAppo.Clone
                    'scandisco la tabella di appoggio e metto le righe in dtAppoFilt. Quando il contatore di queste righe arriva a 3 lancio la stampa con questa tabella.
                    For Each dr As DataRow In dtAppo.Rows
                        dtAppoFilt.ImportRow(dr)
                        l_contaPerStampa += 1

                        ' FA prints three records per page. For example, 7 rows give batches of 3,
                        ' 3 and 1, with lTot 1, 2 and 3. lTot is the batch number passed to the
                        ' page and restarts at 1 in every section.
                        If l_contaPerStampa = 3 Then
                            lTot += 1
                            If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "FA", "bsefspes_fa.pdf", dtTestata, dtAppoFilt, lTot) Then
                                Return False
                            End If
                            dtAppoFilt.Clear()
                            l_contaPerStampa = 0
                        End If
                    Next

                    'al termine se dtAppoFilt non è vuota genero la stampa con le sue righe
                    If dtAppoFilt.Rows.Count > 0 Then
                        lTot += 1
                        If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "FA", "bsefspes_fa.pdf", dtTestata, dtAppoFilt, lTot) Then
                            Return False
                        End If
                        dtAppoFilt.Clear()
                        l_contaPerStampa = 0
                    End If

                End If

                ' Clear removes rows only. dtAppo is reused by the next section's loader with
                ' these columns still in place.
                dtAppo.Clear()
            End If

            '-----------------------------------------------------
            'Genera File SA
            If NTSCStr(dtTestata.Rows(0)("spt_quadroSA")).ToUpper = "S" Then

                'Creo la tabella vuota (a cui aggiungero solo le righe appartenenti al gruppo)
                If Not GeneraPdf_GetFileSA(dttFiles, dtAppo) Then
                    Return False
                End If
                'Prendo il numero di record totali dovro mandare cioè il COUNT della SELECT di dtappo
                dtContatori.Select("xx_quadro = 'C004'")(0)("xx_num") = dtAppo.Rows.Count


                If bStampaQuadri Then

                    l_contaPerStampa = 0
                    lTot = 0
                    dtAppoFilt = dtAppo.Clone
                    'scandisco la tabella di appoggio e metto le righe in dtAppoFilt. Quando il contatore di queste righe arriva a 10 lancio la stampa con questa tabella.
                    For Each dr As DataRow In dtAppo.Rows
                        dtAppoFilt.ImportRow(dr)
                        l_contaPerStampa += 1

                        ' SA prints ten records per page.
                        If l_contaPerStampa = 10 Then
                            lTot += 1
                            If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "SA", "bsefspes_sa.pdf", dtTestata, dtAppoFilt, lTot) Then
                                Return False
                            End If
                            dtAppoFilt.Clear()
                            l_contaPerStampa = 0
                        End If
                    Next

                    'al termine se dtAppoFilt non è vuota genero la stampa con le sue righe
                    If dtAppoFilt.Rows.Count > 0 Then
                        lTot += 1
                        If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "SA", "bsefspes_sa.pdf", dtTestata, dtAppoFilt, lTot) Then
                            Return False
                        End If
                        dtAppoFilt.Clear()
                        l_contaPerStampa = 0
                    End If

                End If

                dtAppo.Clear()
            End If

            '-----------------------------------------------------
            'Genera File BL
            If NTSCStr(dtTestata.Rows(0)("spt_quadroBL")).ToUpper = "S" Then

                'Creo la tabella vuota (a cui aggiungero solo le righe appartenenti al gruppo)
                If Not GeneraPdf_GetFileBL(dttFiles, dtAppo) Then
                    Return False
                End If

                'Prendo il numero di record totali dovro mandare cioè il COUNT della SELECT di dtappo
                dtContatori.Select("xx_quadro = 'C005'")(0)("xx_num") = dtAppo.Select("C014 = 1").Length 'Ditta traente ("BL-QUADRO B (C014=1)")
                dtContatori.Select("xx_quadro = 'C006'")(0)("xx_num") = dtAppo.Select("C015 = 1").Length 'Ditta cedente ("C015", "BL-QUADRO B DITTA CEDENTE (C015=1)")
                dtContatori.Select("xx_quadro = 'C007'")(0)("xx_num") = dtAppo.Select("C016 = 1").Length 'Ditta terzista ("C016", "BL-QUADRO B DITTA TERZISTA (C016=1)")

                If bStampaQuadri Then

                    lTot = 0
                    dtAppoFilt = dtAppo.Clone
                    'scandisco la tabella di appoggio e metto le righe in dtAppoFilt. 
                    'Sulla stampa dei quadri BL andranno stampate le fatture singolarmente
                    For Each dr As DataRow In dtAppo.Rows
                        dtAppoFilt.ImportRow(dr)
                        lTot += 1
                        If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "BL", "bsefspes_bl.pdf", dtTestata, dtAppoFilt, lTot) Then
                            Return False
                        End If
                        dtAppoFilt.Clear()
                    Next

                    dtAppoFilt.Clear()
                    l_contaPerStampa = 0
                End If

                dtAppo.Clear()
            End If

            '-----------------------------------------------------
            'Genera File FE
            If NTSCStr(dtTestata.Rows(0)("spt_quadroFE")).ToUpper = "S" Then

                'Creo la tabella vuota (a cui aggiungero solo le righe appartenenti al gruppo)
                If Not GeneraPdf_GetFileFE(dttFiles, dtAppo) Then
                    Return False
                End If
                'Prendo il numero di record totali dovro mandare cioè il COUNT della SELECT di dtappo
                dtContatori.Select("xx_quadro = 'C008'")(0)("xx_num") = dtAppo.Select("C005 = 0").Length 'I (C005=0) “FE - QUADRO I INIZIO SENZA REGOLA (C005=0)”
                dtContatori.Select("xx_quadro = 'C009'")(0)("xx_num") = dtAppo.Select("C005 = 1").Length 'L (C005=1) “FE - QUADRO L INIZIO CON REGOLA (C005=1)”

                If bStampaQuadri Then
                    l_contaPerStampa = 0
                    lTot = 0
                    dtAppoFilt = dtAppo.Clone
                    'scandisco la tabella di appoggio e metto le righe in dtAppoFilt. Quando il contatore di queste righe arriva a 6 lancio la stampa con questa tabella.
                    For Each dr As DataRow In dtAppo.Rows
                        dtAppoFilt.ImportRow(dr)
                        l_contaPerStampa += 1

                        ' FE prints six records per page.
                        If l_contaPerStampa = 6 Then
                            lTot += 1
                            If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "FE", "bsefspes_fe.pdf", dtTestata, dtAppoFilt, lTot) Then
                                Return False
                            End If
                            dtAppoFilt.Clear()
                            l_contaPerStampa = 0
                        End If
                    Next

                    'al termine se dtAppoFilt non è vuota genero la stampa con le sue righe
                    If dtAppoFilt.Rows.Count > 0 Then
                        lTot += 1
                        If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "FE", "bsefspes_fe.pdf", dtTestata, dtAppoFilt, lTot) Then
                            Return False
                        End If
                        dtAppoFilt.Clear()
                        l_contaPerStampa = 0
                    End If
                End If

                dtAppo.Clear()
            End If

            '-----------------------------------------------------
            'Genera File FR
            If NTSCStr(dtTestata.Rows(0)("spt_quadroFR")).ToUpper = "S" Then

                'Creo la tabella vuota (a cui aggiungero solo le righe appartenenti al gruppo)
                If Not GeneraPdf_GetFileFR(dttFiles, dtAppo) Then
                    Return False
                End If
                'Prendo il numero di record totali dovro mandare cioè il COUNT della SELECT di dtappo
                dtContatori.Select("xx_quadro = 'C010'")(0)("xx_num") = dtAppo.Select("C004 = 0").Length 'I "FR - QUADRO I INIZIO SENZA REGOLA (C004=0)”
                dtContatori.Select("xx_quadro = 'C011'")(0)("xx_num") = dtAppo.Select("C004 = 1").Length 'L "FR - QUADRO L INIZIO CON REGOLA (C004=1)”

                If bStampaQuadri Then
                    l_contaPerStampa = 0
                    lTot = 0
                    dtAppoFilt = dtAppo.Clone
                    'scandisco la tabella di appoggio e metto le righe in dtAppoFilt. Quando il contatore di queste righe arriva a 6 lancio la stampa con questa tabella.
                    For Each dr As DataRow In dtAppo.Rows
                        dtAppoFilt.ImportRow(dr)
                        l_contaPerStampa += 1

                        ' FR prints six records per page, the same as FE.
                        If l_contaPerStampa = 6 Then
                            lTot += 1
                            If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "FR", "bsefspes_fr.pdf", dtTestata, dtAppoFilt, lTot) Then
                                Return False
                            End If
                            dtAppoFilt.Clear()
                            l_contaPerStampa = 0
                        End If
                    Next

                    'al termine se dtAppoFilt non è vuota genero la stampa con le sue righe
                    If dtAppoFilt.Rows.Count > 0 Then
                        lTot += 1
                        If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "FR", "bsefspes_fr.pdf", dtTestata, dtAppoFilt, lTot) Then
                            Return False
                        End If
                        dtAppoFilt.Clear()
                        l_contaPerStampa = 0
                    End If
                End If

                dtAppo.Clear()
            End If

            '-----------------------------------------------------
            'Genera File NE
            If NTSCStr(dtTestata.Rows(0)("spt_quadroNE")).ToUpper = "S" Then

                'Creo la tabella vuota (a cui aggiungero solo le righe appartenenti al gruppo)
                If Not GeneraPdf_GetFileNE(dttFiles, dtAppo) Then
                    Return False
                End If
                'Prendo il numero di record totali dovro mandare cioè il COUNT della SELECT di dtappo
                dtContatori.Select("xx_quadro = 'C012'")(0)("xx_num") = dtAppo.Rows.Count 'QUADRO L “NE - QUADRO L”

                If bStampaQuadri Then
                    l_contaPerStampa = 0
                    lTot = 0
                    dtAppoFilt = dtAppo.Clone
                    'scandisco la tabella di appoggio e metto le righe in dtAppoFilt. Quando il contatore di queste righe arriva a 10 lancio la stampa con questa tabella.
                    For Each dr As DataRow In dtAppo.Rows
                        dtAppoFilt.ImportRow(dr)
                        l_contaPerStampa += 1

                        ' NE prints ten records per page.
                        If l_contaPerStampa = 10 Then
                            lTot += 1
                            If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "NE", "bsefspes_ne.pdf", dtTestata, dtAppoFilt, lTot) Then
                                Return False
                            End If
                            dtAppoFilt.Clear()
                            l_contaPerStampa = 0
                        End If
                    Next

                    'al termine se dtAppoFilt non è vuota genero la stampa con le sue righe
                    If dtAppoFilt.Rows.Count > 0 Then
                        lTot += 1
                        If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "NE", "bsefspes_ne.pdf", dtTestata, dtAppoFilt, lTot) Then
                            Return False
                        End If
                        dtAppoFilt.Clear()
                        l_contaPerStampa = 0
                    End If
                End If

                dtAppo.Clear()
            End If

            '-----------------------------------------------------
            'Genera File NR
            If NTSCStr(dtTestata.Rows(0)("spt_quadroNR")).ToUpper = "S" Then

                'Creo la tabella vuota (a cui aggiungero solo le righe appartenenti al gruppo)
                If Not GeneraPdf_GetFileNR(dttFiles, dtAppo) Then
                    Return False
                End If
                'Prendo il numero di record totali dovro mandare cioè il COUNT della SELECT di dtappo
                dtContatori.Select("xx_quadro = 'C013'")(0)("xx_num") = dtAppo.Rows.Count 'QUADRO R “NR QUADRO R”

                If bStampaQuadri Then
                    l_contaPerStampa = 0
                    lTot = 0
                    dtAppoFilt = dtAppo.Clone
                    'scandisco la tabella di appoggio e metto le righe in dtAppoFilt. Quando il contatore di queste righe arriva a 10 lancio la stampa con questa tabella.
                    For Each dr As DataRow In dtAppo.Rows
                        dtAppoFilt.ImportRow(dr)
                        l_contaPerStampa += 1

                        ' NR prints ten records per page.
                        If l_contaPerStampa = 10 Then
                            lTot += 1
                            If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "NR", "bsefspes_nr.pdf", dtTestata, dtAppoFilt, lTot) Then
                                Return False
                            End If
                            dtAppoFilt.Clear()
                            l_contaPerStampa = 0
                        End If
                    Next

                    'al termine se dtAppoFilt non è vuota genero la stampa con le sue righe
                    If dtAppoFilt.Rows.Count > 0 Then
                        lTot += 1
                        If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "NR", "bsefspes_nr.pdf", dtTestata, dtAppoFilt, lTot) Then
                            Return False
                        End If
                        dtAppoFilt.Clear()
                        l_contaPerStampa = 0
                    End If
                End If

                dtAppo.Clear()
            End If

            '-----------------------------------------------------
            'Genera File DF
            If NTSCStr(dtTestata.Rows(0)("spt_quadroDF")).ToUpper = "S" Then

                'Creo la tabella vuota (a cui aggiungero solo le righe appartenenti al gruppo)
                If Not GeneraPdf_GetFileDF(dttFiles, dtAppo) Then
                    Return False
                End If
                'Prendo il numero di record totali dovro mandare cioè il COUNT della SELECT di dtappo
                dtContatori.Select("xx_quadro = 'C014'")(0)("xx_num") = dtAppo.Rows.Count 'QUADRO G “DF – QUADRO G”

                If bStampaQuadri Then
                    l_contaPerStampa = 0
                    lTot = 0
                    dtAppoFilt = dtAppo.Clone
                    'scandisco la tabella di appoggio e metto le righe in dtAppoFilt. Quando il contatore di queste righe arriva a 10 lancio la stampa con questa tabella.
                    For Each dr As DataRow In dtAppo.Rows
                        dtAppoFilt.ImportRow(dr)
                        l_contaPerStampa += 1

                        ' DF prints ten records per page.
                        If l_contaPerStampa = 10 Then
                            lTot += 1
                            If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "DF", "bsefspes_df.pdf", dtTestata, dtAppoFilt, lTot) Then
                                Return False
                            End If
                            dtAppoFilt.Clear()
                            l_contaPerStampa = 0
                        End If
                    Next

                    'al termine se dtAppoFilt non è vuota genero la stampa con le sue righe
                    If dtAppoFilt.Rows.Count > 0 Then
                        lTot += 1
                        If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "DF", "bsefspes_df.pdf", dtTestata, dtAppoFilt, lTot) Then
                            Return False
                        End If
                        dtAppoFilt.Clear()
                        l_contaPerStampa = 0
                    End If
                End If

                dtAppo.Clear()
            End If

            '-----------------------------------------------------
            'Genera File FN
            If NTSCStr(dtTestata.Rows(0)("spt_quadroFN")).ToUpper = "S" Then

                'Creo la tabella vuota (a cui aggiungero solo le righe appartenenti al gruppo)
                If Not GeneraPdf_GetFileFN(dttFiles, dtAppo) Then
                    Return False
                End If
                'Prendo il numero di record totali dovro mandare cioè il COUNT della SELECT di dtappo
                dtContatori.Select("xx_quadro = 'C015'")(0)("xx_num") = dtAppo.Rows.Count 'QUADRO N “FN QUADRO N”

                If bStampaQuadri Then
                    l_contaPerStampa = 0
                    lTot = 0
                    dtAppoFilt = dtAppo.Clone
                    'scandisco la tabella di appoggio e metto le righe in dtAppoFilt. Quando il contatore di queste righe arriva a 3 lancio la stampa con questa tabella.
                    For Each dr As DataRow In dtAppo.Rows
                        dtAppoFilt.ImportRow(dr)
                        l_contaPerStampa += 1

                        ' FN prints three records per page.
                        If l_contaPerStampa = 3 Then
                            lTot += 1
                            If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "FN", "bsefspes_fn.pdf", dtTestata, dtAppoFilt, lTot) Then
                                Return False
                            End If
                            dtAppoFilt.Clear()
                            l_contaPerStampa = 0
                        End If
                    Next

                    'al termine se dtAppoFilt non è vuota genero la stampa con le sue righe
                    If dtAppoFilt.Rows.Count > 0 Then
                        lTot += 1
                        If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "FN", "bsefspes_fn.pdf", dtTestata, dtAppoFilt, lTot) Then
                            Return False
                        End If
                        dtAppoFilt.Clear()
                        l_contaPerStampa = 0
                    End If
                End If

                dtAppo.Clear()
            End If

            '-----------------------------------------------------
            'Genera File SE
            If NTSCStr(dtTestata.Rows(0)("spt_quadroSE")).ToUpper = "S" Then

                'Creo la tabella vuota (a cui aggiungero solo le righe appartenenti al gruppo)
                If Not GeneraPdf_GetFileSE(dttFiles, dtAppo) Then
                    Return False
                End If
                'Prendo il numero di record totali dovro mandare cioè il COUNT della SELECT di dtappo
                dtContatori.Select("xx_quadro = 'C016'")(0)("xx_num") = dtAppo.Rows.Count 'QUADRO S “SE QUADRO S”

                If bStampaQuadri Then
                    l_contaPerStampa = 0
                    lTot = 0
                    dtAppoFilt = dtAppo.Clone
                    'scandisco la tabella di appoggio e metto le righe in dtAppoFilt. Quando il contatore di queste righe arriva a 3 lancio la stampa con questa tabella.
                    For Each dr As DataRow In dtAppo.Rows
                        dtAppoFilt.ImportRow(dr)
                        l_contaPerStampa += 1

                        ' SE prints three records per page.
                        If l_contaPerStampa = 3 Then
                            lTot += 1
                            If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "SE", "bsefspes_se.pdf", dtTestata, dtAppoFilt, lTot) Then
                                Return False
                            End If
                            dtAppoFilt.Clear()
                            l_contaPerStampa = 0
                        End If
                    Next

                    'al termine se dtAppoFilt non è vuota genero la stampa con le sue righe
                    If dtAppoFilt.Rows.Count > 0 Then
                        lTot += 1
                        If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "SE", "bsefspes_se.pdf", dtTestata, dtAppoFilt, lTot) Then
                            Return False
                        End If
                        dtAppoFilt.Clear()
                        l_contaPerStampa = 0
                    End If
                End If

                dtAppo.Clear()
            End If

            '-----------------------------------------------------
            'Genera File TU
            If NTSCStr(dtTestata.Rows(0)("spt_quadroTU")).ToUpper = "S" Then

                'Creo la tabella vuota (a cui aggiungero solo le righe appartenenti al gruppo)
                If Not GeneraPdf_GetFileTU(dttFiles, dtAppo) Then
                    Return False
                End If
                'Prendo il numero di record totali dovro mandare cioè il COUNT della SELECT di dtappo
                dtContatori.Select("xx_quadro = 'C017'")(0)("xx_num") = dtAppo.Rows.Count 'QUADRO T “TU QUADRO T”

                If bStampaQuadri Then
                    l_contaPerStampa = 0
                    lTot = 0
                    dtAppoFilt = dtAppo.Clone
                    'scandisco la tabella di appoggio e metto le righe in dtAppoFilt. Quando il contatore di queste righe arriva a 3 lancio la stampa con questa tabella.
                    For Each dr As DataRow In dtAppo.Rows
                        dtAppoFilt.ImportRow(dr)
                        l_contaPerStampa += 1

                        ' TU prints three records per page.
                        If l_contaPerStampa = 3 Then
                            lTot += 1
                            If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "TU", "bsefspes_tu.pdf", dtTestata, dtAppoFilt, lTot) Then
                                Return False
                            End If
                            dtAppoFilt.Clear()
                            l_contaPerStampa = 0
                        End If
                    Next

                    'al termine se dtAppoFilt non è vuota genero la stampa con le sue righe
                    If dtAppoFilt.Rows.Count > 0 Then
                        lTot += 1
                        If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "TU", "bsefspes_tu.pdf", dtTestata, dtAppoFilt, lTot) Then
                            Return False
                        End If
                        dtAppoFilt.Clear()
                        l_contaPerStampa = 0
                    End If
                End If

                dtAppo.Clear()
            End If

            '-----------------------------------------------------
            'Genera File TA
            If Not GeneraPdf_ElaboraFile(listTmpFileAInserire, "TA", "bsefspes_ta.pdf", dtTestata, dtContatori, 0) Then
                Return False
            End If

            oldoc = New PdfDocument

            'Unisce tutti i file
            For l_numfile = 0 To listTmpFileAInserire.Count - 1
                ' PdfSharp only lets pages be added to another document from a source opened in
                ' Import mode. Opening the file in any other mode makes AddPage fail.
                newdoc = PdfReader.Open(listTmpFileAInserire(l_numfile).ToString, PdfDocumentOpenMode.Import)
                For l_intI = 0 To newdoc.PageCount - 1
                    page = newdoc.Pages(l_intI)
                    oldoc.AddPage(page)
                Next
                newdoc = Nothing
            Next

            ' Saved before the temporary files are deleted, so the sources exist until the merged
            ' file is written.
            oldoc.Save(l_NomefilePDF)
            oldoc.Close()
            oldoc = Nothing

            'Cancella file temporanei
            For l_numfile = 0 To listTmpFileAInserire.Count - 1
                File.Delete(listTmpFileAInserire(l_numfile).ToString)
            Next

            ThrowRemoteEvent(New NTSEventArgs("MSG_INFO", oApp.Tr(Me, 130265800257173470, "File '|" & l_NomefilePDF & "|' generato correttamente.")))
            ' The path is sent separately with the VISFILEPDF code so that it can be shown.
            ThrowRemoteEvent(New NTSEventArgs("VISFILEPDF", l_NomefilePDF))

            ' Set only here, after the save and the clean-up have both succeeded.
            strNamePathFilePDF = l_NomefilePDF

            Return True
        Catch ex As Exception
            ' GestErrorCallThrow decides whether the error goes to the caller as an exception or
            ' is reported as an event.
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))
            Else
                ThrowRemoteEvent(New NTSEventArgs("", GestError(ex, Me, "", oApp.InfoError, "", False)))
            End If
        End Try

    End Function

#End Region

#End Region

End Class
