' Builds SQL text by concatenation and runs it against the DBAZI database for four jobs. These
' are: turning committed movement rows into lot and serial rows in temp tables, writing single
' serial rows, assembling a per-language table for serial printing, and reading or retagging
' activity progress rows in avlavp. Each method either fills its ByRef DataSet through
' OpenRecordset or runs one or more Execute calls. The class holds no shared fields, so callers
' link the steps by passing the same instid values. For example, rows written under one ttartico
' instid by CompilaLottiMatricoleScarichiInsertTTArtico are read back by
' CompilaLottiMatricoleScarichiAggProgressivi with that instid. Every failure is rethrown as
' NTSException carrying the SQL text built so far, so True is the only value these methods ever
' return.
Partial Public Class CLDDBAVST
    Inherits CLD__BASE

#Region "CompilaLottiMatricoleScarichi"

    ''' <summary>
    ''' Joins artico to motrans on company and article code and keeps only articles with the lot
    ''' flag or the serial flag set to 'S'. The LEFT JOIN on artfasi keeps rows whose phase has no
    ''' artfasi entry, with af_descr then null. The aliases mo_anno and mo_numord are the names
    ''' CompilaLottiMatricoleScarichiInsertTTArtico reads from each returned row.
    ''' </summary>
    Public Overridable Function CompilaLottiMatricoleScarichiGetArtico(ByVal strDitta As String, ByVal lIIMotrans As Integer, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumord As Integer, ByVal lRiga As Integer, ByRef ds As DataSet) As Boolean
        'Legge l'ordine impegnato con il suo articolo nel dataset "ds"
        'Restituisce True se l'operazione è andata a buon fine

        Dim strSQL As String = ""

        Try
            'Query per leggere l'ordine impegnato con il suo articolo
            strSQL = _
                "SELECT ar_codart, ar_descr, ar_geslotti, ar_gestmatr, mo_riga, mo_fase, mo_magaz, mo_ubicaz, af_descr, " & _
                " mo_oqanno as mo_anno, mo_oqnum as mo_numord, mo_quant " & _
                " FROM (artico INNER JOIN motrans ON artico.codditt = motrans.codditt AND artico.ar_codart = motrans.mo_codart) " & _
                " LEFT JOIN artfasi ON motrans.codditt = artfasi.codditt AND motrans.mo_codart = artfasi.af_codart AND motrans.mo_fase = artfasi.af_fase " & _
                " WHERE motrans.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND motrans.instid = " & lIIMotrans & _
                " AND (ar_geslotti = 'S' OR ar_gestmatr = 'S')"

            ' A zero lNumord means no order filter, so every qualifying motrans row of instance
            ' lIIMotrans is returned, and nAnno, strSerie and lRiga are ignored. Any other value
            ' narrows the result to that order year, series, number and row.
            If lNumord <> 0 Then
                'aggiungo condizione lavorazione esterna
                strSQL = strSQL & _
                    " AND mo_oqanno = " & nAnno.ToString & _
                    " AND mo_oqserie = " & CLN__STD.CStrSQL(strSerie) & _
                    " AND mo_oqnum = " & lNumord & _
                    " AND mo_riga = " & lRiga

            End If

            ' The table is named "ARTICO" and may be empty when no article of the instance manages
            ' lots or serials.
            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTICO", Nothing)
            Return True


        Catch ex As Exception
            Dim objUsarb As System.Object = Me
            ' GestError receives the statement text, so the wrapped error shows which query
            ' failed; the method never reaches a False return.
            Throw New NTSException(CLN__STD.GestError(ex, objUsarb, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Writes one ttartico row from a row shaped like the CompilaLottiMatricoleScarichiGetArtico
    ''' result, reusing ttartico columns as plain slots. CompilaLottiMatricoleScarichiAggProgressivi
    ''' reads these slots back: ar_inesaur holds the lot flag, ar_ripriord the serial flag,
    ''' ar_codvar1 the row, ar_codvar2 the counter i, ar_scomin the quantity, and ar_desint a single
    ''' space.
    ''' </summary>
    Public Overridable Function CompilaLottiMatricoleScarichiInsertTTArtico(ByVal strDitta As String, _
                                                            ByVal lIITTartico As Integer, ByVal dQuant As Decimal, _
                                                            ByVal i As Integer, ByVal strTipork As String, ByVal dtrTmp As DataRow, ByVal lMmrigaT As Integer) As Boolean
        'Unico inserimento per lavorazione esterna e produzione
        'memorizzo i dati letti del movimento impegnato in ttartico
        'Restituisce True se l'operazione è andata a buon fine

        Dim strCampoUbicaz As String
        Dim strValUbicaz As String
        Dim strSQL As String = ""
        strValUbicaz = ""
        strCampoUbicaz = ""

        Try
            ' Column-to-value mapping, in order: ar_codvar3 gets the phase, ar_maxlotto gets 0,
            ' ar_sublotto gets the warehouse, ar_formula gets af_descr, ar_perragg gets 'G' or
            ' 'T', ar_scomax and ar_scosic get 0, ar_ggragg gets the order year, and ar_minord
            ' gets the order number. Both lists hold 19 entries, or 20 when ubicaz is added.
            With dtrTmp
                'Se la tabella temporanea prevede l'ubicazione la inserisco
                strSQL = "SELECT 1 FROM sys.columns WHERE Name = 'ar_ubicaz' AND Object_ID = Object_ID('TTARTICO')"
                ' Checks the SQL Server catalog for an ar_ubicaz column on TTARTICO. The column
                ' name and its value are appended together only when it exists, so both lists keep
                ' the same length on either table layout.
                If Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI).Rows.Count > 0 Then
                    strValUbicaz = ", " & CLN__STD.CStrSQL(.Item("mo_ubicaz"))
                    strCampoUbicaz = ", ar_ubicaz"
                End If

                'Inserimento nella tabella dei lotti/matricole della produzione
                'devo inserirne la quantità complessiva
                'li derivo dal movimento di impegno della produzione
                strSQL = "INSERT INTO ttartico (codditt, instid, ar_codart, ar_descr, ar_codvar1, ar_codvar2, ar_codvar3, " & _
                         " ar_scomin, ar_maxlotto, ar_desint, ar_inesaur, ar_ripriord, ar_sublotto, ar_formula, ar_perragg, " & _
                         " ar_scomax, ar_scosic, ar_ggragg, ar_minord" & strCampoUbicaz & _
                         ") " & _
                         " VALUES (" & CLN__STD.CStrSQL(strDitta) & ", " & lIITTartico & ", " & _
                         CLN__STD.CStrSQL(CLN__STD.NTSCStr(.Item("ar_codart"))) & ", " & _
                         CLN__STD.CStrSQL(CLN__STD.NTSCStr(.Item("ar_descr"))) & ", " & _
                         CLN__STD.NTSCStr(IIf(strTipork = "T", lMmrigaT, .Item("mo_riga"))) & ", " & _
                         i & ", '" & _
                         CLN__STD.NTSCStr(.Item("mo_fase")) & "', " & _
                         CLN__STD.CDblSQL(dQuant) & ", 0, ' ', " & _
                         CLN__STD.CStrSQL(.Item("ar_geslotti")) & ", " & _
                         CLN__STD.CStrSQL(CLN__STD.NTSCStr(.Item("ar_gestmatr"))) & ", " & _
                         CLN__STD.NTSCStr(.Item("mo_magaz")) & ", " & _
                         CLN__STD.CStrSQL(CLN__STD.NTSCStr(.Item("af_descr"))) & ", " & _
                         CLN__STD.NTSCStr(IIf(strTipork = "U", "'G'", "'T'")) & ", 0, 0, " & _
                         CLN__STD.NTSCStr(.Item("mo_anno")) & ", " & CLN__STD.NTSCStr(.Item("mo_numord")) & _
                         strValUbicaz & ")"
            End With

            ' Worked case: with strTipork "T", lMmrigaT 5 and mo_riga 3, ar_codvar1 gets 5 and
            ' ar_perragg gets 'T'. With strTipork "U", ar_codvar1 gets 3 and ar_perragg gets 'G'.
            ' Any other strTipork also gives mo_riga and 'T'.
            Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            Return True

        Catch ex As Exception
            Dim objUsarb As System.Object = Me
            Throw New NTSException(CLN__STD.GestError(ex, objUsarb, strSQL, oApp.InfoError))

        End Try

    End Function

    ''' <summary>
    ''' Reads tb_dtineser from the tabesco row whose code equals the company's tb_escomp in tabanaz.
    ''' Because of the inner join, the table comes back empty when the company has no matching
    ''' tabesco row.
    ''' </summary>
    Public Overridable Function CompilaLottiMatricoleScarichiGetTabesco(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        'Legge i dati dalla tabella delle esistenze/scorte nel dataset "ds"
        'Restituisce True se l'operazione è andata a buon fine
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT tb_dtineser FROM tabesco INNER JOIN tabanaz ON tabesco.codditt = tabanaz.codditt AND tabesco.tb_codesco = tabanaz.tb_escomp" & _
                    " WHERE tabanaz.codditt = " & CLN__STD.CStrSQL(strDitta)
            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABESCO", Nothing)

            Return True
        Catch ex As Exception
            Dim objUsarb As System.Object = Me
            Throw New NTSException(CLN__STD.GestError(ex, objUsarb, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Reads every ttartico row of instance lIITTartico and splits them by the two flags that
    ''' CompilaLottiMatricoleScarichiInsertTTArtico stored. Lot rows are copied into dsLotto for the
    ''' caller. Serial rows become ttmovmatr rows under lIITTMovmatr, keyed by the document type,
    ''' year, series and number passed in.
    ''' </summary>
    Public Overridable Function CompilaLottiMatricoleScarichiAggProgressivi(ByVal strDitta As String, _
                                                                ByVal lIITTartico As Integer, ByVal strTipork As String, _
                                                                ByVal nAnnoU As Integer, ByVal strSerieU As String, _
                                                                ByVal lNumdocU As Integer, ByVal lIITTMovmatr As Integer, _
                                                                ByVal nIncremContatoreRiga As Integer, _
                                                                ByRef dsLotto As DataSet) As Boolean
        'Cancella ed aggiorna i DataSet inviati
        'Restituisce True se l'operazione è andata a buon fine.

        Dim ds As DataSet = Nothing
        Dim strSQL As String = ""

        Try

            'Faccio un ciclo sui lotti del ttartico e se trovo ar_inesaur='S' li inserisco anche nella tabella
            strSQL = "SELECT * FROM ttartico WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND instid = " & lIITTartico
            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TTARTICO", Nothing)

            'ottengo una struttura identica ma senza record
            'copio quindi da ds le sole righe di mio interesse per il prossimo trattamento
            dsLotto = ds.Clone

            Dim k As Integer
            Dim dtrLotto As DataRow

            ' The two tests are independent, so a row whose article manages both lots and serials
            ' is copied to dsLotto and also inserted into ttmovmatr.
            For k = 0 To ds.Tables("TTARTICO").Rows.Count - 1

                dtrLotto = ds.Tables("TTARTICO").Rows(k)

                'Inserimento nella tabella dei lotti/matricole del movimento di produzione
                If CLN__STD.NTSCStr(dtrLotto.Item("ar_inesaur")) = "S" Then dsLotto.Tables("TTARTICO").ImportRow(ds.Tables("TTARTICO").Rows(k))

                'Inserimento nella tabella movmatr se l'articolo va ripristinato (ar_ripriord = 'S')
                If CLN__STD.NTSCStr(dtrLotto.Item("ar_ripriord")) = "S" Then

                    ' mma_riga takes ar_codvar1 (the source row), mma_rigaa takes ar_codvar2 (the
                    ' counter i), mma_quant takes ar_scomin (the quantity) and mma_matric takes
                    ' ar_desint. For example, a row stored with row 3, i 2 and quantity 4.5
                    ' becomes mma_riga 3, mma_rigaa 2 and mma_quant 4.5.
                    strSQL = "INSERT INTO ttmovmatr " & _
                             "(codditt, instid, mma_tipork, mma_anno, mma_serie, mma_numdoc, mma_riga, " & _
                             " mma_rigaa, mma_quant, mma_matric) " & _
                             " VALUES (" & CLN__STD.CStrSQL(strDitta) & _
                             ", " & lIITTMovmatr & _
                             ", " & CLN__STD.CStrSQL(strTipork) & "," & nAnnoU & _
                             ", " & CLN__STD.CStrSQL(strSerieU) & _
                             ", " & lNumdocU & ", " & _
                             CLN__STD.NTSCStr(CLN__STD.NTSCInt(dtrLotto.Item("ar_codvar1"))) & ", " & _
                             CLN__STD.NTSCStr(dtrLotto.Item("ar_codvar2")) & ", " & _
                             CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrLotto.Item("ar_scomin"))) & ", " & _
                             CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrLotto.Item("ar_desint"))) & ")"
                    Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

                End If

                dtrLotto = Nothing
            Next
            ' Marks every imported row Unchanged, whatever state it carried from ds, so dsLotto
            ' reaches the caller with no pending changes.
            dsLotto.AcceptChanges()

            Return True

        Catch ex As Exception
            Dim objUsarb As System.Object = Me
            Throw New NTSException(CLN__STD.GestError(ex, objUsarb, strSQL, oApp.InfoError))

        End Try

    End Function
#End Region
#Region "GeneraMatricole"

    ''' <summary>
    ''' Writes one TTMOVMATR row for one serial with mma_quant fixed at 1 and a null mma_note. N
    ''' serials for the same document row therefore need N calls, normally with distinct nRigaa or
    ''' strMatric values.
    ''' </summary>
    Public Overridable Function GeneraMatricole(ByVal strDitta As String, _
                                                ByVal strTipork As String, ByVal nAnno As Integer, _
                                                ByVal strSerie As String, ByVal lNumdoc As Integer, _
                                                ByVal nRiga As Integer, ByVal nRigaa As Integer, _
                                                ByVal strMatric As String, _
                                                ByVal lIITTMovmatrT As Integer) As Boolean
        'Inserisce le matricole nella temp lavorazioni esterne
        'Restituisce True se l'operazione è andata a buon fine

        Dim strSQL As String = ""

        Try

            'Costruisco struttura SQL per l'inserimento in TTMOVMATR
            strSQL = "INSERT INTO TTMOVMATR " & _
                        "(codditt, instid, mma_tipork, mma_anno, mma_serie, mma_numdoc, " & _
                        "mma_riga, mma_rigaa, mma_quant, mma_matric, mma_note) " & _
                        "VALUES (" & CLN__STD.CStrSQL(strDitta) & _
                        ", " & lIITTMovmatrT & _
                        ", " & CLN__STD.CStrSQL(strTipork) & ", " & nAnno & ", " & CLN__STD.CStrSQL(strSerie) & ", " & lNumdoc & _
                        ", " & nRiga & ", " & nRigaa & ", 1, " & _
                        CLN__STD.CStrSQL(strMatric) & ", Null)"

            Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            Return True

        Catch ex As Exception
            Dim objUsarb As System.Object = Me
            Throw New NTSException(CLN__STD.GestError(ex, objUsarb, strSQL, oApp.InfoError))

        End Try

    End Function

#End Region
#Region "GeneraFileStampaMatricola"

    ''' <summary>
    ''' strDitta is not used here: every tabling row is returned, ordered by tb_codling, whatever
    ''' the company.
    ''' </summary>
    Public Overridable Function GeneraFileStampaMatricolaGetTabling(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try

            'Apro una query con la tabella Tabling
            strSQL = "SELECT * FROM tabling ORDER BY tabling.tb_codling"
            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABLING", Nothing)


            Return True

        Catch ex As Exception
            Dim objUsarb As System.Object = Me
            Throw New NTSException(CLN__STD.GestError(ex, objUsarb, strSQL, oApp.InfoError))

        End Try
    End Function

    ''' <summary>
    ''' strTb_codling is appended as it stands, without CStrSQL, so the caller must pass text that
    ''' SQL already reads as a valid value for ax_codvalu. The company and article code are passed
    ''' through CStrSQL.
    ''' </summary>
    Public Overridable Function GeneraFileStampaMatricolaGetArtval(ByVal strDitta As String, ByVal strTb_codling As String, ByVal strCodart As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * FROM artval WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND ax_codart = " & CLN__STD.CStrSQL(strCodart) & _
                    " AND ax_codvalu = " & strTb_codling

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "ARTVAL", Nothing)

            Return True

        Catch ex As Exception
            Dim objUsarb As System.Object = Me
            Throw New NTSException(CLN__STD.GestError(ex, objUsarb, strSQL, oApp.InfoError))

        End Try
    End Function

    Public Overridable Function GeneraFileStampaMatricolaInsertTTnnmatr(ByVal strDitta As String, ByVal lIITTnnmatr As Integer, ByVal strTb_codling As String, ByVal strValProp As String, ByVal strTb_desling As String) As Boolean
        Dim strSQL As String = ""

        Try

            ' rl_codart receives the language code, rl_moduliacq the property value, and rl_rel a
            ' single space. rl_matric gets the language description only when strValProp is
            ' non-empty; with strValProp "" it gets the literal '' instead.
            strSQL = "INSERT INTO TTNNMATR(codditt, instid, rl_codart, rl_matric, rl_moduliacq, rl_rel) " & _
                 "VALUES(" & CLN__STD.CStrSQL(strDitta) & ", " & _
                 CLN__STD.NTSCStr(lIITTnnmatr) & ", " & CLN__STD.CStrSQL(strTb_codling) & ", " & _
                 CLN__STD.NTSCStr(IIf(strValProp <> "", CLN__STD.CStrSQL(strTb_desling), "''")) & ", " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(strValProp)) & ", " & _
                 "' ') "
            Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            Return True

        Catch ex As Exception
            Dim objUsarb As System.Object = Me
            Throw New NTSException(CLN__STD.GestError(ex, objUsarb, strSQL, oApp.InfoError))

        End Try
    End Function

    ''' <summary>
    ''' Returns the rows of instance lIITTnnmatr sorted by rl_codart, which holds the language code
    ''' written by GeneraFileStampaMatricolaInsertTTnnmatr.
    ''' </summary>
    Public Overridable Function GeneraFileStampaMatricolaGetTTnnmatr(ByVal strDitta As String, ByVal lIITTnnmatr As Integer, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT * FROM TTNNMATR WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND instid = " & CLN__STD.NTSCStr(lIITTnnmatr) & _
                    " ORDER BY rl_codart"

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TTNNMATR", Nothing)

            Return True

        Catch ex As Exception
            Dim objUsarb As System.Object = Me
            Throw New NTSException(CLN__STD.GestError(ex, objUsarb, strSQL, oApp.InfoError))

        End Try
    End Function
#End Region
#Region "ScriviLavcent"
    ''' <summary>
    ''' Uses only the first MOVORD row of dsMovord to build the full order key, with the type fixed
    ''' to 'H'. The two inner joins drop any avlavp row lacking a matching assris or attivit row on
    ''' company, type, year, series, number, row and phase. Only rows in state 'C' with progressive
    ''' lAvlavpProgr are returned.
    ''' </summary>
    Public Overridable Function ScriviLavcentGetAvlavp(ByVal strDitta As String, _
                                                    ByRef dsMovord As DataSet, _
                                                    ByVal lAvlavpProgr As Integer, _
                                                    ByRef ds As DataSet) As Boolean
        'Legge i dati dalla tabella delle avlavp nel dataset "ds"
        'Restituisce True se l'operazione è andata a buon fine
        Dim strSQL As String = ""

        Try

            ' An empty MOVORD table makes this line throw before strSQL is assigned, so the
            ' NTSException then carries an empty statement.
            Dim dtrMovord As DataRow = dsMovord.Tables("MOVORD").Rows(0)

            strSQL = "SELECT * FROM (avlavp INNER JOIN assris ON " & _
                    " avlavp.codditt = assris.codditt " & _
                    " AND avlavp.lce_ortipo = assris.as_tipork" & _
                    " AND avlavp.lce_oranno = assris.as_anno" & _
                    " AND avlavp.lce_orserie = assris.as_serie" & _
                    " AND avlavp.lce_ornum = assris.as_numord" & _
                    " AND avlavp.lce_orriga = assris.as_riga" & _
                    " AND avlavp.lce_orfase = assris.as_fase) " & _
                    " INNER JOIN attivit ON " & _
                    " avlavp.codditt = attivit.codditt " & _
                    " AND avlavp.lce_ortipo = attivit.at_tipork" & _
                    " AND avlavp.lce_oranno = attivit.at_anno" & _
                    " AND avlavp.lce_orserie = attivit.at_serie" & _
                    " AND avlavp.lce_ornum = attivit.at_numord" & _
                    " AND avlavp.lce_orriga = attivit.at_riga" & _
                    " AND avlavp.lce_orfase = attivit.at_fase" & _
                    " WHERE avlavp.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND lce_ortipo = 'H' AND lce_oranno = " & CLN__STD.NTSCStr(dtrMovord.Item("mo_anno")) & _
                    " AND lce_orserie = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrMovord.Item("mo_serie"))) & " AND lce_ornum = " & CLN__STD.NTSCStr(dtrMovord.Item("mo_numord")) & _
                    " AND lce_orriga = " & CLN__STD.NTSCStr(dtrMovord.Item("mo_riga")) & _
                    " AND lce_stato = 'C' AND lce_progr = " & lAvlavpProgr


            ' Clears only the local reference; dsMovord itself is left untouched even though it is
            ' passed ByRef.
            dtrMovord = Nothing

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "AVLAVP", Nothing)


            Return True

        Catch ex As Exception
            Dim objUsarb As System.Object = Me
            Throw New NTSException(CLN__STD.GestError(ex, objUsarb, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Same joins and order key as ScriviLavcentGetAvlavp, but with a different filter: state 'S',
    ''' phase up to nFaseFinale, and stop time strictly before dtstopFaseFinale. For example, with
    ''' nFaseFinale 30, phases 10, 20 and 30 qualify and 40 does not. A row stopping exactly at
    ''' dtstopFaseFinale is excluded.
    ''' </summary>
    Public Overridable Function CorreggiRigheSGetAvlavp(ByVal strDitta As String, _
                                                    ByRef dsMovord As DataSet, _
                                                    ByVal dtstopFaseFinale As String, _
                                                    ByVal nFaseFinale As Integer, _
                                                    ByRef ds As DataSet) As Boolean
        'Legge i dati dalla tabella delle avlavp nel dataset "ds"
        'Restituisce True se l'operazione è andata a buon fine
        Dim strSQL As String = ""

        Try

            Dim dtrMovord As DataRow = dsMovord.Tables("MOVORD").Rows(0)

            strSQL = "SELECT * FROM (avlavp INNER JOIN assris ON " & _
                    " avlavp.codditt = assris.codditt " & _
                    " AND avlavp.lce_ortipo = assris.as_tipork" & _
                    " AND avlavp.lce_oranno = assris.as_anno" & _
                    " AND avlavp.lce_orserie = assris.as_serie" & _
                    " AND avlavp.lce_ornum = assris.as_numord" & _
                    " AND avlavp.lce_orriga = assris.as_riga" & _
                    " AND avlavp.lce_orfase = assris.as_fase) " & _
                    " INNER JOIN attivit ON " & _
                    " avlavp.codditt = attivit.codditt " & _
                    " AND avlavp.lce_ortipo = attivit.at_tipork" & _
                    " AND avlavp.lce_oranno = attivit.at_anno" & _
                    " AND avlavp.lce_orserie = attivit.at_serie" & _
                    " AND avlavp.lce_ornum = attivit.at_numord" & _
                    " AND avlavp.lce_orriga = attivit.at_riga" & _
                    " AND avlavp.lce_orfase = attivit.at_fase" & _
                    " WHERE avlavp.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND lce_ortipo = 'H' AND lce_oranno = " & CLN__STD.NTSCStr(dtrMovord.Item("mo_anno")) & _
                    " AND lce_orserie = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrMovord.Item("mo_serie"))) & " AND lce_ornum = " & CLN__STD.NTSCStr(dtrMovord.Item("mo_numord")) & _
                    " AND lce_orriga = " & CLN__STD.NTSCStr(dtrMovord.Item("mo_riga")) & _
                    " AND lce_orfase <= " & nFaseFinale
            ' dtstopFaseFinale is a string turned into a SQL date-time literal by CDataOraSQL, so
            ' it must be in a form that routine accepts.
            strSQL = strSQL & _
                    " AND lce_stop < " & CLN__STD.CDataOraSQL(dtstopFaseFinale)
            ' Rows come back by phase ascending, then lce_flevas, then stop time, so earlier
            ' phases are always handled first.
            strSQL = strSQL & _
                    " AND lce_stato = 'S' ORDER BY lce_orfase ASC, lce_flevas, lce_stop "

            dtrMovord = Nothing

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "AVLAVP", Nothing)


            Return True

        Catch ex As Exception
            Dim objUsarb As System.Object = Me
            Throw New NTSException(CLN__STD.GestError(ex, objUsarb, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' The WHERE clause fixes a single lce_codcope, so the GROUP BY yields at most one row holding
    ''' NREC. When no row matches, the table is empty rather than holding a count of 0, and callers
    ''' must test Rows.Count before reading NREC.
    ''' </summary>
    Public Overridable Function CorreggiRigheSGetAvlavpNRec(ByVal strDitta As String, _
                                                    ByVal strBarcode As String, _
                                                    ByVal nCodope As Integer, _
                                                    ByRef ds As DataSet) As Boolean
        'Legge il numero di records di spezzature con medesimo barcode e codice operatore
        'Restituisce True se l'operazione è andata a buon fine
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT count(*) as NREC " & _
                    "FROM avlavp WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND lce_barcode = " & CLN__STD.CStrSQL(strBarcode) & _
                    " AND lce_codcope = " & nCodope & _
                    " AND lce_stato = 'C' GROUP BY lce_codcope"

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "AVLAVP", Nothing)

            Return True

        Catch ex As Exception
            Dim objUsarb As System.Object = Me
            Throw New NTSException(CLN__STD.GestError(ex, objUsarb, strSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' GROUP BY reduces the state 'C' rows for the barcode to distinct operator codes other than
    ''' nCodope. TOP 1 without ORDER BY then returns any one of them, and the table is empty when no
    ''' other operator appears.
    ''' </summary>
    Public Overridable Function CorreggiRigheSGetAvlavpCodcope(ByVal strDitta As String, _
                                                    ByVal strBarcode As String, _
                                                    ByVal nCodope As Integer, _
                                                    ByRef ds As DataSet) As Boolean
        'Legge il codice di spezzatura diverso dall'originale se presente
        'Restituisce True se l'operazione è andata a buon fine
        Dim strSQL As String = ""

        Try

            strSQL = "SELECT top 1 lce_codcope " & _
                    "FROM avlavp WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND lce_barcode = " & CLN__STD.CStrSQL(strBarcode) & _
                    " AND lce_codcope <> " & nCodope & _
                    " AND lce_stato = 'C' GROUP BY lce_codcope"

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "AVLAVP", Nothing)

            Return True

        Catch ex As Exception
            Dim objUsarb As System.Object = Me
            Throw New NTSException(CLN__STD.GestError(ex, objUsarb, strSQL, oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' Retags the state 'S' avlavp rows of one barcode and operator by setting lce_codcopesup to
    ''' nCodopeSup, the second operator code supplied by the caller. dsMemoAvlavp is passed through
    ''' to MemorizzaAvlavp for each affected row.
    ''' </summary>
    Public Overridable Function CorreggiRigheSUpdateAvlavp(ByVal strDitta As String, _
                                                    ByVal strBarcode As String, _
                                                    ByVal nCodope As Integer, _
                                                    ByVal nCodopeSup As Integer, _
                                                    ByRef dsMemoAvlavp As DataSet) As Boolean
        'aggiorna le avlavp con il nuovo codice operatore originario (nCodopeSup)
        'Restituisce True se l'operazione è andata a buon fine
        Dim ds As DataSet = Nothing
        Dim strSQL As String = ""
        Dim strWhere As String = ""

        Try

            ' The same WHERE text drives both the SELECT and the UPDATE, so MemorizzaAvlavp is
            ' called for exactly the rows that are then updated.
            strWhere = " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND lce_barcode = " & CLN__STD.CStrSQL(strBarcode) & _
                " AND lce_codcope = " & nCodope & _
                " AND lce_stato = 'S'"

            'passo prima dalla tabella memo di valorizzazione tempi di attività
            strSQL = "SELECT avlavp.lce_progr " & _
                    " FROM avlavp " & strWhere

            ds = Me.OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "AVLAVP", Nothing)

            Dim j As Integer
            Dim dtrAvlavp As DataRow

            For j = 0 To ds.Tables("AVLAVP").Rows.Count - 1
                dtrAvlavp = ds.Tables("AVLAVP").Rows(j)

                ' Runs once per lce_progr before the UPDATE below, so whatever it reads still sees
                ' the earlier lce_codcopesup values.
                MemorizzaAvlavp(strDitta, CLN__STD.NTSCInt(dtrAvlavp.Item("lce_progr")), dsMemoAvlavp)
                dtrAvlavp = Nothing

            Next


            'Ora aggiorno le avlavp con il nuovo codice operatore originario (nCodopeSup)
            strSQL = "UPDATE avlavp SET lce_codcopesup = " & nCodopeSup & strWhere

            ' A single statement updates all matching rows; if none match, nothing changes and the
            ' method still returns True.
            Me.Execute(strSQL, CLE__APP.DBTIPO.DBAZI)

            Return True

        Catch ex As Exception
            Dim objUsarb As System.Object = Me
            Throw New NTSException(CLN__STD.GestError(ex, objUsarb, strSQL, oApp.InfoError))
        End Try

    End Function

#End Region

End Class
