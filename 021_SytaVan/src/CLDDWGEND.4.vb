' Imports external data into the dwarehe warehouse table, scenario by scenario, and checks whether
' each scenario's required modules and options are active. ElaboraImport reads every dwimpsce row
' for the company in scenario and progressive order. For each row it checks the scenario, clears
' earlier data when needed and extracts the data by source type into the K, F, C and M datasets.
' It then turns those datasets into insert statements. All of these steps share state through the
' name/value rows of dttPar: SQL fragments, date parts, period bounds and error text. A per-user
' log file records the run and is always closed in the Finally block.
Imports System.Data
Imports System.Data.Common
Imports metaeasy.meta__app
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports wgend


Partial Public Class CLDDWGEND
    Inherits CLD__BASE

    'IMPORT CONTABILITA' E DATI AGGREGATI

    Overridable Function CheckLancioSc_8(ByVal strTb_alias As String, ByRef dttPar As DataTable) As Boolean
        ' Passes only when general accounting is active (bModCG or bModExtCGE) and the bTrattaCG
        ' option is set. On any failure it queues a message naming strTb_alias into strErr through
        ' AccodadttPar, sets bErr to "-1" and returns False, so several refused scenarios can
        ' leave their messages in the same dttPar.
        Dim strNomeFunz As String

        strNomeFunz = ""
        Try

            ' The module test comes first, so a missing accounting module is reported without
            ' looking at the registry option. The Then branches are empty on purpose: only the
            ' failing side does anything.
            If CBool(LeggidttPar(dttPar, "bModCG")) Or CBool(LeggidttPar(dttPar, "bModExtCGE")) Then
                If LeggidttPar(dttPar, "bTrattaCG") Then
                Else
                    AccodadttPar(dttPar, "strErr", "Scenario " & strTb_alias & " non elaborato. Attivare l'opzione di registro BSDWGEND/OPZIONI/TrattaCG" & vbCrLf)
                    ScrividttPar(dttPar, "bErr", "-1")
                    Return False
                End If
            Else
                AccodadttPar(dttPar, "strErr", "Scenario " & strTb_alias & " non elaborato. Attivare il modulo Contabilità generale o Contabilità generale easy" & vbCrLf)
                ScrividttPar(dttPar, "bErr", "-1")
                Return False
            End If

            Return True

        Catch Err As Exception
            ' Any exception is rethrown as an NTSException built by GestError with an empty
            ' function name. The other methods below follow the same pattern, except that the
            ' query methods and CancellaImport pass their SQL text instead.
            Throw (New NTSException(GestError(Err, Me, strNomeFunz, oApp.InfoError, "", False)))
        End Try

    End Function

    ''' <summary>
    ''' Passes only when the bModAS flag in dttPar is true. Otherwise it reports the missing
    ''' Customer Service module the same way as the other checks and returns False.
    ''' </summary>
    Overridable Function CheckLancioSc_9(ByVal strTb_alias As String, ByRef dttPar As DataTable) As Boolean

        Dim strNomeFunz As String
        strNomeFunz = ""

        Try

            If LeggidttPar(dttPar, "bModAS") Then
            Else
                AccodadttPar(dttPar, "strErr", "Scenario " & strTb_alias & " non elaborato. Attivare il modulo Customer Service" & vbCrLf)
                ScrividttPar(dttPar, "bErr", "-1")
                Return False
            End If

            Return True

        Catch Err As Exception
            Throw (New NTSException(GestError(Err, Me, strNomeFunz, oApp.InfoError, "", False)))
        End Try

    End Function
    ''' <summary>
    ''' Same two-level test as CheckLancioSc_8, but the second condition is the bTrattaSC option,
    ''' and the message names that option.
    ''' </summary>
    Overridable Function CheckLancioSc_11(ByVal strTb_alias As String, ByRef dttPar As DataTable) As Boolean


        Dim strNomeFunz As String
        strNomeFunz = ""

        Try

            If CBool(LeggidttPar(dttPar, "bModCG")) Or CBool(LeggidttPar(dttPar, "bModExtCGE")) Then
                If LeggidttPar(dttPar, "bTrattaSC") Then
                Else
                    AccodadttPar(dttPar, "strErr", "Scenario " & strTb_alias & " non elaborato. Attivare l'opzione di registro BSDWGEND/OPZIONI/TrattaSC" & vbCrLf)
                    ScrividttPar(dttPar, "bErr", "-1")
                    Return False
                End If
            Else
                AccodadttPar(dttPar, "strErr", "Scenario " & strTb_alias & " non elaborato. Attivare il modulo Contabilità generale o Contabilità generale easy" & vbCrLf)
                ScrividttPar(dttPar, "bErr", "-1")
                Return False
            End If

            Return True

        Catch Err As Exception
            Throw (New NTSException(GestError(Err, Me, strNomeFunz, oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Passes only when bModSupCAE is true. CheckLancioSc_13 applies the identical condition and
    ''' message.
    ''' </summary>
    Overridable Function CheckLancioSc_12(ByVal strTb_alias As String, ByRef dttPar As DataTable) As Boolean
        Dim strNomeFunz As String
        strNomeFunz = ""

        Try

            If LeggidttPar(dttPar, "bModSupCAE") Then
            Else
                AccodadttPar(dttPar, "strErr", "Scenario " & strTb_alias & " non elaborato. Attivare il modulo Contabilità analitica DC" & vbCrLf)
                ScrividttPar(dttPar, "bErr", "-1")
                Return False
            End If

            Return True

        Catch Err As Exception
            Throw (New NTSException(GestError(Err, Me, strNomeFunz, oApp.InfoError, "", False)))
        End Try
    End Function
    ''' <summary>
    ''' Same condition and message as CheckLancioSc_12 (bModSupCAE).
    ''' </summary>
    Overridable Function CheckLancioSc_13(ByVal strTb_alias As String, ByRef dttPar As DataTable) As Boolean
        Dim strNomeFunz As String
        strNomeFunz = ""

        Try

            If LeggidttPar(dttPar, "bModSupCAE") Then
            Else
                AccodadttPar(dttPar, "strErr", "Scenario " & strTb_alias & " non elaborato. Attivare il modulo Contabilità analitica DC" & vbCrLf)
                ScrividttPar(dttPar, "bErr", "-1")
                Return False
            End If

            Return True

        Catch Err As Exception
            Throw (New NTSException(GestError(Err, Me, strNomeFunz, oApp.InfoError, "", False)))
        End Try
    End Function
    ''' <summary>
    ''' Passes only when bModSupTEFLF is true. Otherwise it reports the missing treasury module and
    ''' returns False.
    ''' </summary>
    Overridable Function CheckLancioSc_14(ByVal strTb_alias As String, ByRef dttPar As DataTable) As Boolean
        Dim strNomeFunz As String
        strNomeFunz = ""

        Try

            If LeggidttPar(dttPar, "bModSupTEFLF") Then
            Else
                AccodadttPar(dttPar, "strErr", "Scenario " & strTb_alias & " non elaborato. Attivare il modulo Tesoreria e flussi finanziari" & vbCrLf)
                ScrividttPar(dttPar, "bErr", "-1")
                Return False
            End If

            Return True

        Catch Err As Exception
            Throw (New NTSException(GestError(Err, Me, strNomeFunz, oApp.InfoError, "", False)))
        End Try
    End Function

    ''' <summary>
    ''' Runs the whole import and returns False only when ElaboraImportByType refuses a row. Rows
    ''' refused by CheckLancioSc are skipped instead. Every dwarehe row written is the Default
    ''' fragment, plus one line of C values, plus the M values for one riga, and it is written only
    ''' if its date falls inside strDadata–strAdata.
    ''' </summary>
    Overridable Function ElaboraImport(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet) As Boolean

        Dim dsDwimpsce, dsK, dsF, dsC, dsM, dsTabdime As DataSet
        Dim dttGrigliaK As DataTable
        Dim indice, indice1, indice2, indice3, indice4, riga, maxRighedaStampare As Integer
        Dim strNomeTabella, strValueCampo, strErr As String
        Dim strNomeFunz As String
        strNomeFunz = ""

        Dim lw1 As IO.StreamWriter

        dsDwimpsce = Nothing
        dsK = Nothing
        dsF = Nothing
        dsC = Nothing
        dsM = Nothing

        dttGrigliaK = New DataTable

        strNomeTabella = ""
        strValueCampo = ""
        dsTabdime = Nothing
        lw1 = Nothing
        strErr = ""


        Try

            'Creazione campi delle righe elaborate
            CreaRigadttPar(dttPar, "strSQLElaboraImport", "", "R")
            ' These rows hold the SQL fragments at three stages (Default, Colonne and plain
            ' Insert/Values), the name pair telling which stage is being built, and the day, month
            ' and year parts that CheckIntervallidate reads. All are created empty before the
            ' first scenario.
            CreaRigadttPar(dttPar, "strSQLInsertDefault", "", "R")
            CreaRigadttPar(dttPar, "strSQLValuesDefault", "", "R")
            CreaRigadttPar(dttPar, "strSQLInsertColonne", "", "R")
            CreaRigadttPar(dttPar, "strSQLValuesColonne", "", "R")
            CreaRigadttPar(dttPar, "strSQLInsert", "", "R")
            CreaRigadttPar(dttPar, "strSQLValues", "", "R")
            CreaRigadttPar(dttPar, "strSQLInsertNome", "", "R")
            CreaRigadttPar(dttPar, "strSQLValuesNome", "", "R")
            CreaRigadttPar(dttPar, "strValAnno", "", "R")
            CreaRigadttPar(dttPar, "strValMese", "", "R")
            CreaRigadttPar(dttPar, "strValGiorno", "", "R")

            ' bCancScenEst and strScenPrec make sure that earlier data for a scenario code is
            ' deleted once, not once per progressive.
            CreaRigadttPar(dttPar, "bCancScenEst", "", "R")
            CreaRigadttPar(dttPar, "strScenPrec", "", "R")

            ' bInImport stays "-1" for the rest of the run; this method never resets it.
            ScrividttPar(dttPar, "bInImport", "-1")

            ScrividttPar(dttPar, "bCancScenEst", "0")

            ' When bModSupDWE is false, nothing is read, no log is opened, and the method still
            ' returns True.
            If LeggidttPar(dttPar, "bModSupDWE") Then


                'Recupero dati per DWIMPSCE
                GetDwimpsce(dttPar, dsTabScen, dsDwimpsce)

                'Recupero dati per TABDIME
                GetTabdime(dttPar, dsTabScen, dsTabdime)

                'Apertura file di log
                lw1 = New IO.StreamWriter(oApp.AscDir & "\BNDWGENDImport_" & oApp.User.Nome & ".log")

                ' The log path joins oApp.AscDir with the user name. A StreamWriter opened with
                ' just a path overwrites the file, so each run replaces the previous log for that
                ' user.
                lw1.WriteLine("Elaborazione Import dati esterni")

                ' GetDwimpsce orders the rows by sce_codscen and then sce_progr, so all
                ' progressives of one code are adjacent. The delete-once logic below relies on
                ' that order.
                For indice = 0 To dsDwimpsce.Tables("DWIMPSCE").Rows.Count - 1

                    'Verifica della scatola
                    ScrividttPar(dttPar, "strScenarioLancio", NTSCStr(dsDwimpsce.Tables("DWIMPSCE").Rows(indice)("sce_codscen")))

                    ' strScenarioLancio is written before the check runs. A refused row is skipped
                    ' without any log line from this method.
                    If CheckLancioSc(dttPar, dsTabScen) = False Then
                        Continue For
                    End If

                    'Aggiunto per il volo 1078274 18-12-2013
                    If NTSCInt(dsDwimpsce.Tables("DWIMPSCE").Rows(indice)("sce_codscen")) > 1000 Then
                        ' Example: rows (1001,1), (1001,2), (1002,1). The first 1001 row differs
                        ' from strScenPrec, so its data is deleted. The second matches, so nothing
                        ' is deleted. 1002 is a new code and is deleted again. Codes of 1000 or
                        ' less never reach CancellaImport.
                        If Not NTSCInt(LeggidttPar(dttPar, "strScenPrec")) = NTSCInt(dsDwimpsce.Tables("DWIMPSCE").Rows(indice)("sce_codscen")) Then
                            ScrividttPar(dttPar, "bCancScenEst", "-1")
                            ScrividttPar(dttPar, "strScenPrec", NTSCStr(dsDwimpsce.Tables("DWIMPSCE").Rows(indice)("sce_codscen")))
                        Else
                            ScrividttPar(dttPar, "bCancScenEst", "0")
                        End If

                        If LeggidttPar(dttPar, "bCancScenEst") Then
                            lw1.WriteLine("-->Cancellazione dati esterni scenario " & NTSCStr(dsDwimpsce.Tables("DWIMPSCE").Rows(indice)("sce_codscen")) & " Periodo di estrazione " & _
                                          "dal " & LeggidttPar(dttPar, "strDadata") & " al " & LeggidttPar(dttPar, "strAdata"))
                            CancellaImport(dttPar, dsTabScen, dsDwimpsce.Tables("DWIMPSCE").Rows(indice))
                        End If
                    End If
                    'Fine modifica del volo 1078274 18-12-2013


                    lw1.WriteLine("-->Elaborazione Scenario " & NTSCStr(dsDwimpsce.Tables("DWIMPSCE").Rows(indice)("sce_codscen")) & " Progressivo import " & NTSCStr(dsDwimpsce.Tables("DWIMPSCE").Rows(indice)("sce_progr")))

                    'Creazione parametri connessione
                    SettaVariabiliConnessione(dttPar, dsTabScen, dsDwimpsce.Tables("DWIMPSCE").Rows(indice))

                    'Creazione strutture tabella per testate
                    CreaK(dttPar, dsTabScen, dsK)
                    'Strutture tabella per Note di riga
                    CreaF(dttPar, dsTabScen, dsF)
                    'Strutture tabella analisi
                    CreaC(dttPar, dsTabScen, dsC)
                    'Strutture tabella percentuali
                    CreaM(dttPar, dsTabScen, dsM)

                    'Eseguo l'estrazione dei dati
                    If Not ElaboraImportByType(dttPar, dsTabScen, dsDwimpsce.Tables("DWIMPSCE").Rows(indice), dsK, dsF, dsC, dsM, lw1) Then
                        ' Returning here stops the remaining dwimpsce rows and skips the date and
                        ' custom steps at the end. The Finally block still writes strErrImport and
                        ' closes the log.
                        Return False
                    End If


                    ' These two rows are given the names of the Default pair, so that the
                    ' following AggiungiQueryInsertValues calls build the header part.
                    ScrividttPar(dttPar, "strSQLInsertNome", "strSQLInsertDefault")
                    ScrividttPar(dttPar, "strSQLValuesNome", "strSQLValuesDefault")

                    'Creazione della query di insert testate
                    ScrividttPar(dttPar, "strSQLInsertDefault", "dwarehe.codditt, dwarehe.dw_scenario, dwarehe.dw_sceprogr, ")
                    ' Only the company goes through CStrSQL. Scenario and progressive are placed
                    ' as raw numbers. Example: scenario 1001, progressive 2 yields "<quoted
                    ' company>, 1001, 2, ".
                    ScrividttPar(dttPar, "strSQLValuesDefault", CStrSQL(LeggidttPar(dttPar, "strDitta")) & ", " & LeggidttPar(dttPar, "strScenarioLancio") & ", " & NTSCStr(dsDwimpsce.Tables("DWIMPSCE").Rows(indice)("sce_progr")) & ", ")

                    ' K and F contribute only their first row, one value per column in column
                    ' order, so each must hold at least one row.
                    For indice1 = 0 To dsK.Tables("K").Columns.Count - 1
                        AggiungiQueryInsertValues(dttPar, dsK.Tables("K").Columns(indice1).ColumnName, NTSCStr(dsK.Tables("K").Rows(0).Item(indice1)), dsTabdime)
                    Next

                    For indice1 = 0 To dsF.Tables("F").Columns.Count - 1
                        AggiungiQueryInsertValues(dttPar, dsF.Tables("F").Columns(indice1).ColumnName, NTSCStr(dsF.Tables("F").Rows(0).Item(indice1)), dsTabdime)
                    Next


                    'Traformazione della tabella di analisi
                    'Determinazione massima riga da elaborare
                    maxRighedaStampare = 0

                    ' The line count is the largest row count among all C and M tables. Example: C
                    ' tables with 3 and 5 rows and an M table with 2 rows give 5 lines.
                    For indice2 = 0 To dsC.Tables.Count - 1
                        If maxRighedaStampare < dsC.Tables(indice2).Rows.Count Then maxRighedaStampare = dsC.Tables(indice2).Rows.Count
                    Next

                    For indice2 = 0 To dsM.Tables.Count - 1
                        If maxRighedaStampare < dsM.Tables(indice2).Rows.Count Then maxRighedaStampare = dsM.Tables(indice2).Rows.Count
                    Next

                    For indice1 = 0 To maxRighedaStampare - 1
                        ScrividttPar(dttPar, "strSQLInsertNome", "strSQLInsertColonne")
                        ScrividttPar(dttPar, "strSQLValuesNome", "strSQLValuesColonne")
                        ' Colonne is rebuilt from Default for each line, so C values from the
                        ' previous line never carry over.
                        ScrividttPar(dttPar, "strSQLInsertColonne", LeggidttPar(dttPar, "strSQLInsertDefault"))
                        ScrividttPar(dttPar, "strSQLValuesColonne", LeggidttPar(dttPar, "strSQLValuesDefault"))

                        For indice2 = 0 To dsC.Tables.Count - 1
                            strNomeTabella = NTSCStr(dsC.Tables(indice2).Columns(0).ColumnName)
                            ' A C table shorter than the current line, or an empty cell, gets the
                            ' value from RitornaValoreDefault. This keeps every column present in
                            ' every line.
                            If indice1 >= dsC.Tables(indice2).Rows.Count Then
                                strValueCampo = RitornaValoreDefault(dttPar, NTSCStr(dsC.Tables(indice2).Columns(0).ColumnName), dsTabdime)
                            Else
                                strValueCampo = NTSCStr(dsC.Tables(indice2).Rows(indice1).Item(0))
                                If strValueCampo = "" Then strValueCampo = RitornaValoreDefault(dttPar, NTSCStr(dsC.Tables(indice2).Columns(0).ColumnName), dsTabdime)
                            End If

                            AggiungiQueryInsertValues(dttPar, strNomeTabella, strValueCampo, dsTabdime)

                        Next

                        ' From here the name pair points at the plain Insert/Values fragments that
                        ' ScriviSuDatabase receives through dttPar.
                        ScrividttPar(dttPar, "strSQLInsertNome", "strSQLInsert")
                        ScrividttPar(dttPar, "strSQLValuesNome", "strSQLValues")

                        ' riga is compared with each M table's scd_riga, starting from 1. A table
                        ' whose scd_riga is below 1 never contributes.
                        riga = 1
                        Dim bRigaUguale As Boolean = True

                        ' Example with two M tables whose scd_riga are 1 and 2 (in that order). At
                        ' riga 1 the first table matches and the flag stays true, so a row is
                        ' written. At riga 2 the second table matches, and it writes a row without
                        ' the first table's values. At riga 3 the flag turns false and the loop
                        ' exits without writing.
                        Do While bRigaUguale = True

                            'risetto l'if
                            ScrividttPar(dttPar, "strSQLInsert", LeggidttPar(dttPar, "strSQLInsertColonne"))
                            ' Insert/Values go back to the Colonne state on every pass, so only
                            ' the M table matching the current riga adds its columns.
                            ScrividttPar(dttPar, "strSQLValues", LeggidttPar(dttPar, "strSQLValuesColonne"))

                            If dsM.Tables.Count > 0 Then
                                For indice2 = 0 To dsM.Tables.Count - 1
                                    'Aggiungo un controllo sulla riga, devo capire se il numero della riga corrisponde al numero
                                    'della riga sul file M e che il posto di interrogazione sia uguale a quello a cui sono arrivato
                                    indice3 = NTSCInt(dsM.Tables(indice2).Rows(0).Item("scd_riga"))

                                    'Devo valutare se sono già arrivato alla riga successiva,
                                    'questo significa che devo uscire e riposto la K e
                                    'resetto la C
                                    If riga <= indice3 Then
                                        bRigaUguale = True
                                    Else
                                        If bRigaUguale Then
                                            bRigaUguale = False
                                        End If
                                    End If

                                    ' Tables whose scd_riga differs from riga add nothing on this
                                    ' pass, though they have already updated the flag.
                                    If Not riga = indice3 Then
                                        Continue For
                                    End If

                                    strNomeTabella = NTSCStr(dsM.Tables(indice2).Columns(0).ColumnName)
                                    ' When this M table has fewer rows than the longest table, the
                                    ' default is used only for the missing lines.
                                    ' In the other branch, indice1 is below its row count, so
                                    ' Rows(indice1) exists.
                                    If indice1 >= dsM.Tables(indice2).Rows.Count Then
                                        strValueCampo = RitornaValoreDefault(dttPar, NTSCStr(dsM.Tables(indice2).Columns(0).ColumnName), dsTabdime)
                                    Else
                                        strValueCampo = NTSCStr(dsM.Tables(indice2).Rows(indice1).Item(0))
                                        If strValueCampo = "" Then strValueCampo = RitornaValoreDefault(dttPar, NTSCStr(dsM.Tables(indice2).Columns(0).ColumnName), dsTabdime)
                                    End If
                                    AggiungiQueryInsertValues(dttPar, strNomeTabella, strValueCampo, dsTabdime)

                                    ' Columns from index 2 onward come from the table's first row.
                                    ' Column 1 is never added to the insert.
                                    For indice4 = 2 To dsM.Tables(indice2).Columns.Count - 1
                                        AggiungiQueryInsertValues(dttPar, NTSCStr(dsM.Tables(indice2).Columns(indice4).ColumnName), NTSCStr(dsM.Tables(indice2).Rows(0).Item(indice4)), dsTabdime)
                                    Next

                                Next
                                ' Leaving here discards the fragment built on this pass; nothing
                                ' is written for it.
                                If bRigaUguale = False Then
                                    Exit Do
                                End If
                            Else
                                ' With no M tables, each line is written once and the loop ends
                                ' after one pass.
                                bRigaUguale = False
                            End If
                            'Aggiunta per scrittura su DB

                            If CheckIntervallidate(dttPar, dsTabScen) Then
                                ' Rows whose date parts fall outside the period are built but not
                                ' written.
                                ScriviSuDatabase(dttPar)
                            End If


                            riga = riga + 1
                        Loop
                    Next

                    ' Custom hook called once per processed dwimpsce row, after all of that row's
                    ' lines.
                    ElaboraImportDwimpscePers(dttPar, dsTabScen)
                Next
                'Gestione in un secondo step delle date
                ElaboraImportComponiDate(dttPar, dsTabScen)

                'Calcolo dello spacchettamento delle date
                RicalcolaSpacchettamentoDate(dttPar, dsTabScen)

                ' After every row: ElaboraImportComponiDate runs first, then
                ' RicalcolaSpacchettamentoDate, then ElaboraImportPers.
                ElaboraImportPers(dttPar, dsTabScen)


            End If
            ' True is also returned when the DWE module is off and nothing was imported.
            Return True

        Catch Err As Exception
            Throw (New NTSException(GestError(Err, Me, strNomeFunz, oApp.InfoError, "", False)))

        Finally


            ' Runs on normal exit, early return and exception alike. Any pending strErrImport text
            ' goes to the log before it is flushed and closed.
            If Not lw1 Is Nothing Then
                strErr = LeggidttPar(dttPar, "strErrImport")
                If strErr <> "" Then
                    lw1.WriteLine(strErr)
                End If
                lw1.Flush()
                lw1.Close()
            End If

        End Try

    End Function
#Region "Funzioni Specifiche Classe"


    ''' <summary>
    ''' Loads all dwimpsce rows for the company from the DBAZI database into dsDwimpsce, table name
    ''' "DWIMPSCE". On error the SQL text is passed to GestError.
    ''' </summary>
    Overridable Function GetDwimpsce(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByRef dsDwimpsce As DataSet) As Boolean
        Dim strSQLSelect As String
        strSQLSelect = ""
        Try

            ' ElaboraImport depends on this order for its once-per-scenario deletion.
            strSQLSelect = "SELECT * FROM dwimpsce WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & " ORDER BY sce_codscen, sce_progr"

            dsDwimpsce = OpenRecordset(strSQLSelect, DBTIPO.DBAZI, "DWIMPSCE", Nothing, Nothing)

            Return True
        Catch Err As Exception
            Throw (New NTSException(GestError(Err, Me, strSQLSelect, oApp.InfoError, "", False)))

        End Try


    End Function
    ''' <summary>
    ''' Loads the dwimpdime rows for one dwimpsce row (same company, scenario and progressive),
    ''' sorted by scd_coddimd, scd_riga and scd_order. Scenario and progressive are placed into the
    ''' SQL as raw values.
    ''' </summary>
    Overridable Function GetDwimpdime(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByVal dtrDwimpsce As DataRow, ByRef dsDwimpdime As DataSet) As Boolean
        Dim strSQLSelect As String
        strSQLSelect = ""
        Try

            strSQLSelect = "SELECT * FROM dwimpdime WHERE codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & " AND scd_codscen = " & NTSCStr(dtrDwimpsce("sce_codscen")) & " AND scd_progr = " & NTSCStr(dtrDwimpsce("sce_progr")) & " ORDER BY scd_coddimd, scd_riga, scd_order"

            dsDwimpdime = OpenRecordset(strSQLSelect, DBTIPO.DBAZI, "DWIMPDIME", Nothing, Nothing)

            Return True
        Catch Err As Exception
            Throw (New NTSException(GestError(Err, Me, strSQLSelect, oApp.InfoError, "", False)))

        End Try


    End Function
    ''' <summary>
    ''' Reads the whole tabdime table with no company filter. ElaboraImport loads it once per run
    ''' and passes it to every default lookup and value append.
    ''' </summary>
    Overridable Function GetTabdime(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByRef dsTabdime As DataSet) As Boolean
        Dim strSQLSelect As String
        strSQLSelect = ""
        Try

            strSQLSelect = "SELECT * FROM tabdime"

            dsTabdime = OpenRecordset(strSQLSelect, DBTIPO.DBAZI, "TABDIME", Nothing, Nothing)

            Return True
        Catch Err As Exception
            Throw (New NTSException(GestError(Err, Me, strSQLSelect, oApp.InfoError, "", False)))

        End Try


    End Function

    ''' <summary>
    ''' Returns True when the date built from strValGiorno, strValMese and strValAnno lies inside
    ''' strDadata–strAdata, with both bounds included.
    ''' </summary>
    Overridable Function CheckIntervallidate(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet) As Boolean
        Dim strNomeFunz, strData As String
        strNomeFunz = ""

        Try


            ' The parts are joined in day/month/year order before NTSCDate converts them. The
            ' three parts are never reset inside ElaboraImport, so they keep whatever was last
            ' written to them.
            strData = LeggidttPar(dttPar, "strValGiorno") & "/" & LeggidttPar(dttPar, "strValMese") & "/" & LeggidttPar(dttPar, "strValAnno")

            If NTSCDate(strData) >= NTSCDate(LeggidttPar(dttPar, "strDadata")) And NTSCDate(strData) <= NTSCDate(LeggidttPar(dttPar, "strAdata")) Then
                Return True
            End If

            Return False


        Catch Err As Exception
            Throw (New NTSException(GestError(Err, Me, strNomeFunz, oApp.InfoError, "", False)))
        End Try

    End Function
    ''' <summary>
    ''' Deletes the company's earlier dwarehe rows for this dwimpsce row's scenario within the
    ''' extraction period, before that scenario is imported again.
    ''' </summary>
    Overridable Function CancellaImport(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByVal dtrDwimpsce As DataRow) As Boolean
        Dim strErr, strCampoData As String
        strErr = ""
        strCampoData = ""
        Try


            ' Scenario code "11" is filtered on dw_datini; every other code uses dw_datord.
            If NTSCStr(dtrDwimpsce("sce_codscen")) = "11" Then
                strCampoData = "dw_datini"
            Else
                strCampoData = "dw_datord"
            End If


            ' Deletes only rows for this company and scenario, across all import progressives,
            ' with the date inside the inclusive BETWEEN range.
            strErr = "DELETE FROM dwarehe WHERE dwarehe.codditt = " & CStrSQL(LeggidttPar(dttPar, "strDitta")) & " AND dw_scenario = " _
            & NTSCStr(dtrDwimpsce("sce_codscen")) _
            & " AND " & strCampoData & " BETWEEN " & CDataSQL(LeggidttPar(dttPar, "strDadata")) _
            & " AND " & CDataSQL(LeggidttPar(dttPar, "strAdata"))
            ' strErr holds the DELETE text, so an error report from the Catch block includes the
            ' statement that failed.
            Execute(strErr, DBTIPO.DBAZI, Nothing)

            Return True
        Catch Err As Exception
            Throw (New NTSException(GestError(Err, Me, strErr, oApp.InfoError, "", False)))
        End Try

    End Function
    ''' <summary>
    ''' Loads the dwimpdime setup for the row, then passes it, together with the K, F, C and M
    ''' datasets (ByRef), to the Excel, Access or SQL Server handler chosen by sce_tipoext. It
    ''' returns False only when the chosen handler does.
    ''' </summary>
    Overridable Function ElaboraImportByType(ByRef dttPar As DataTable, ByVal dsTabScen As DataSet, ByVal dtrDwimpsce As DataRow, ByRef dsK As DataSet, ByRef dsF As DataSet, ByRef dsC As DataSet, ByRef dsM As DataSet, ByVal lw1 As IO.StreamWriter) As Boolean
        Dim strNomeFunz As String
        Dim dsDwimpdime As DataSet
        Dim strtipoEsterno As String

        strNomeFunz = ""
        dsDwimpdime = Nothing

        'recupero tabella DWIMPDIME
        Try
            GetDwimpdime(dttPar, dsTabScen, dtrDwimpsce, dsDwimpdime)


            strtipoEsterno = NTSCStr(dtrDwimpsce("sce_tipoext"))

            ' A sce_tipoext other than "E", "A" or "S" runs no handler and returns True.
            ' ElaboraImport then builds inserts from the datasets as CreaK, CreaF, CreaC and CreaM
            ' left them.
            Select Case strtipoEsterno

                Case "E" 'Elaborazione File Microsoft excel
                    If Not ElaboraImportExcel(dttPar, dsTabScen, dtrDwimpsce, dsDwimpdime, dsK, dsF, dsC, dsM, lw1) Then Return False

                Case "A" 'Elaborazione File Microsoft access
                    If Not ElaboraImportAccess(dttPar, dsTabScen, dtrDwimpsce, dsDwimpdime, dsK, dsF, dsC, dsM, lw1) Then Return False

                Case "S" 'Elaborazione File Microsoft Sql Server 
                    If Not ElaboraImportSqlServer(dttPar, dsTabScen, dtrDwimpsce, dsDwimpdime, dsK, dsF, dsC, dsM, lw1) Then Return False

            End Select


            Return True
        Catch Err As Exception
            Throw (New NTSException(GestError(Err, Me, strNomeFunz, oApp.InfoError, "", False)))
        End Try
    End Function
#End Region


End Class
