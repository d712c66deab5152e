' Persists and looks up the data of a service call held in a DataSet: the call header sits in
' table NNCHIAM (row 0 is read throughout), and its equipment lines sit in tables such as
' ATTCONSCD, PRIANA2, LAVMANO and NNCHIMAT. The save methods rewrite child tables as a set:
' AggiornaPriana2 and AggiornaLavmano first call their Cancella counterpart to delete every
' database row tied to the call, then insert each in-memory row again, all on the caller's
' connection. The other methods are read-only queries on prepaid contracts, leads, customer serial
' numbers, offers and job orders, returned through ByRef tables, datasets or strings. Every method
' catches any exception and rethrows it as an NTSException built by GestError with the SQL text
' being run, so a False return always means a logical outcome and never a caught error.
Partial Public Class CLDCSGCHI
    Inherits CLD__BASE

    ''' <summary>
    ''' Cancella la riga di priana collegata alla riga dell'attrezzatura
    ''' </summary>
    ''' <param name="ds"></param>
    ''' <param name="dbConn"></param>
    ''' <param name="dtrTmp"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function CancellaPriana(ByRef ds As DataSet, ByVal dbConn As System.Data.Common.DbConnection, ByVal dtrTmp As DataRow) As Boolean
        Dim strSQL As String = ""
        Dim dtrTmp1 As DataRow
        Try

            ' The PRIANA row is found by the progressive number stored in the equipment row's
            ' ACD_PAPROGR, so this must run before that value is reset below.
            strSQL = "DELETE FROM PRIANA WHERE codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0)("codditt").ToString) & " AND pa_progr = " & CLN__STD.NTSCStr(dtrTmp("ACD_PAPROGR"))
            Me.Execute(strSQL, , dbConn)

            'Aggiorno il campo acd_paprogr della attconscd con 0 per tutte le attrezzature collegate alla riga
            For Each dtrTmp1 In ds.Tables("ATTCONSCD").Select("acd_riga = " & CLN__STD.NTSCStr(dtrTmp("ACD_RIGA")))
                dtrTmp1("acd_paprogr") = 0
            Next

            Return True

        Catch oErr As Exception
            Throw New NTSException(CLN__STD.GestError(oErr, Me, strSQL, oApp.InfoError, "", False))

        End Try
    End Function
    ''' <summary>
    ''' Salvataggio velocizzato, non più a chiamata ma ad insieme.
    ''' </summary>
    ''' <param name="ds"></param>
    ''' <param name="dbConn"></param>
    ''' <param name="lModuliSupDittaDitt"></param>
    ''' <remarks></remarks>
    Public Overridable Function AggiornaPriana2(ByRef ds As DataSet, ByVal dbConn As System.Data.Common.DbConnection, ByVal lModuliSupDittaDitt As Integer) As Boolean
        Dim strSQL As String = ""
        Dim strSQLInsertField As String = ""
        Dim strSQLInsertValue As String = ""
        Dim dtrTmp As DataRow

        Try
            ' A DataSet without a PRIANA2 table counts as success and leaves the database
            ' untouched, so callers can invoke this whether or not the table was loaded.
            If Not ds.Tables.Contains("PRIANA2") Then
                Return True
            End If

            'Delete
            If Not Me.CancellaPriana2(ds, dbConn) Then
                Return False
            End If

            'Insert
            strSQLInsertField = "INSERT INTO priana2 " & Me.GetQueryInsertField(ds.Tables("PRIANA2"), "pa2_")
            ' Each row is sent as its own INSERT on dbConn, so a failure part way leaves earlier
            ' inserts to the caller's transaction handling.
            For Each dtrTmp In ds.Tables("PRIANA2").Rows
                strSQLInsertValue = Me.GetQueryInsertValue(ds.Tables("PRIANA2"), dtrTmp, "pa2_")
                strSQL = strSQLInsertField & " VALUES " & strSQLInsertValue
                Me.Execute(strSQL, , dbConn)
            Next

            Return True

        Catch oErr As Exception
            Throw New NTSException(CLN__STD.GestError(oErr, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Salvataggio velocizzato, non più a chiamata ma ad insieme.
    ''' </summary>
    ''' <param name="ds"></param>
    ''' <param name="dbConn"></param>
    ''' <remarks></remarks>
    Public Overridable Function AggiornaLavmano(ByRef ds As DataSet, ByVal dbConn As System.Data.Common.DbConnection) As Boolean
        Dim strSQL As String = ""
        Dim strSQLInsertField As String = ""
        Dim strSQLInsertValue As String = ""
        Dim dtrTmp As DataRow

        Try
            ' A DataSet with no LAVMANO table returns True without deleting anything, matching
            ' AggiornaPriana2.
            If Not ds.Tables.Contains("LAVMANO") Then
                Return True
            End If

            'Delete
            If Not Me.CancellaLavmano(ds, dbConn) Then
                Return False
            End If

            'Insert
            strSQLInsertField = "INSERT INTO lavmano " & Me.GetQueryInsertField(ds.Tables("LAVMANO"), "lcm_")
            For Each dtrTmp In ds.Tables("LAVMANO").Rows
                strSQLInsertValue = Me.GetQueryInsertValue(ds.Tables("LAVMANO"), dtrTmp, "lcm_")
                strSQL = strSQLInsertField & " VALUES " & strSQLInsertValue
                Me.Execute(strSQL, , dbConn)
            Next

            Return True

        Catch oErr As Exception
            Throw New NTSException(CLN__STD.GestError(oErr, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function
    ''' <summary>
    ''' Cancella le precauzioni collegate alla chiamata
    ''' </summary>
    ''' <param name="ds"></param>
    ''' <param name="dbConn"></param>
    ''' <remarks></remarks>
    Public Overridable Function CancellaPriana2(ByRef ds As DataSet, ByVal dbConn As System.Data.Common.DbConnection) As Boolean
        Dim strSQL As String = ""

        Try
            ' The subquery collects the pa2_progr of every priana2 row joined to an attconscd line
            ' (by pa2_codattc and pa2_acdriga) whose attconsc header belongs to this call through
            ' ac_codchia, so only this call's precautions are deleted within the company.
            strSQL = "DELETE FROM priana2 WHERE codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0)("codditt").ToString) & _
                     " AND pa2_progr IN" & _
                     " (SELECT DISTINCT pa2_progr FROM attconscd" & _
                     " INNER JOIN attconsc ON attconscd.codditt = attconsc.codditt AND attconscd.acd_codattc = attconsc.ac_codattc" & _
                     " INNER JOIN priana2 ON priana2.pa2_codattc = attconscd.acd_codattc AND priana2.pa2_acdriga = attconscd.acd_riga" & _
                     " WHERE attconsc.codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0)("codditt").ToString) & _
                     " AND attconsc.ac_codchia = " & ds.Tables("NNCHIAM").Rows(0)("op_codchia").ToString & ")"
            ' Runs on the caller's connection so the delete and the following inserts in
            ' AggiornaPriana2 share the same transaction context.
            Me.Execute(strSQL, , dbConn)

            Return True

        Catch oErr As Exception
            Throw New NTSException(CLN__STD.GestError(oErr, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function
    ''' <summary>
    ''' Cancella le attrezzature di lavoro collegate alla chiamata e scollegate dalle offerte/commesse oppure senza collegamenti
    ''' </summary>
    ''' <param name="ds"></param>
    ''' <param name="dbConn"></param>
    ''' <remarks></remarks>
    Public Overridable Function CancellaLavmano(ByRef ds As DataSet, ByVal dbConn As System.Data.Common.DbConnection) As Boolean
        Dim strSQL As String = ""

        Try
            ' Deletes lavmano rows whose lcm_codattc matches an attconsc header of this call; rows
            ' with lcm_codattc equal to 0 are excluded by the subquery, so unlinked work equipment
            ' is kept.
            strSQL = "DELETE FROM lavmano WHERE codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0)("codditt").ToString) & _
                " AND lcm_codattc IN " & _
                "(SELECT DISTINCT lcm_codattc FROM lavmano" & _
                " INNER JOIN attconscd ON lavmano.codditt = attconscd.codditt AND lavmano.lcm_codattc = attconscd.acd_codattc" & _
                " INNER JOIN attconsc ON attconscd.codditt = attconsc.codditt AND attconscd.acd_codattc = attconsc.ac_codattc" & _
                " WHERE lcm_codattc <> 0 AND attconsc.codditt = " & CLN__STD.CStrSQL(ds.Tables("NNCHIAM").Rows(0)("codditt")) & _
                " AND attconsc.ac_codchia = " & CLN__STD.NTSCInt(ds.Tables("NNCHIAM").Rows(0)("op_codchia")) & ")"
            Me.Execute(strSQL, , dbConn)

            Return True

        Catch oErr As Exception
            Throw New NTSException(CLN__STD.GestError(oErr, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Resituisce i dati della tabella tabpeca.
    ''' </summary>
    ''' <param name="strDitta">Ditta collegata</param>
    ''' <param name="dttOut">DataTable passata in dttOut</param>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    Public Overridable Function GetTabpeca(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            ' Reads the tabpeca row with code 1 only, whatever company is passed in.
            strSQL = "SELECT * FROM tabpeca" & _
                     " WHERE tb_codpeca = 1"

            ' OpenRecordset is called without a connection, so the read happens outside any
            ' transaction the caller holds.
            dttOut = Me.OpenRecordset(strSQL)

            Return True

        Catch oErr As Exception
            Throw New NTSException(CLN__STD.GestError(oErr, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Classe per la ricerca di un prepagato.
    ''' </summary>
    ''' <param name="strDitta">Ditta collegata</param>
    ''' <param name="strac_idprepag">Codice prepagato</param>
    ''' <param name="ds">Dataset da rendere</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetPrepagato(ByVal strDitta As String, ByVal strac_idprepag As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            ' Returns the billing type, hours quantity and ticket value of one prepaid contract;
            ' the id arrives as a string and is converted with NTSCInt before use.
            strSQL = "SELECT nnp_fattantic, nnp_qtaore, nnp_valtick FROM nnprepag WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND nnp_numprep = " & CLN__STD.NTSCInt(strac_idprepag)
            ' The result is wrapped in a new DataSet whose table is named NNPREPAG, replacing
            ' whatever DataSet the caller passed.
            ds = OpenRecordset(strSQL, , "NNPREPAG")

            Return True
        Catch oErr As Exception
            Throw New NTSException(CLN__STD.GestError(oErr, Me, strSQL, oApp.InfoError, "", False))

        End Try
    End Function
    ''' <summary>
    ''' Classe per la ricerca del totale quantità/importi utilizzati con lo stesso prepagato. 
    ''' </summary>
    ''' <param name="strDitta">Ditta collegata</param>
    ''' <param name="strFattantic">Tipo di fatturazione</param>
    ''' <param name="lCodchia">Codice della chiamata collegata.</param>
    ''' <param name="strac_idprepag">Codice prepagato.</param>
    ''' <param name="ds">Dataset che verrà restituito</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetPrepagatoUsato(ByVal strDitta As String, ByVal strFattantic As String, ByVal lCodchia As Integer, ByVal strac_idprepag As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""
        Try
            ' The summed column follows the billing type: "T" sums acd_valorefa (amounts), any
            ' other value sums acd_quantfa (quantities); e.g. strFattantic = "T" yields
            ' Sum(acd_valorefa) As Somma.
            strSQL = "SELECT Sum(" & CLN__STD.NTSCStr(IIf(strFattantic = "T", "acd_valorefa", "acd_quantfa")) & ") As Somma" & _
               " FROM (nnchiam INNER JOIN attconsc ON nnchiam.codditt = attconsc.codditt AND nnchiam.op_codchia = attconsc.ac_codchia)" & _
               " INNER JOIN attconscd ON attconsc.codditt = attconscd.codditt AND attconsc.ac_codattc = attconscd.acd_codattc" & _
               " WHERE nnchiam.codditt = " & CLN__STD.CStrSQL(strDitta) & _
               " AND attconsc.ac_codchia <> " & lCodchia & _
               " AND attconscd.acd_tipoadde = 'R'" & _
               " AND attconscd.acd_tiporiga = 'O'" & _
               " AND attconsc.ac_idprepag = " & CLN__STD.NTSCInt(strac_idprepag)
            ' The single-row result is read from table NNCHIAM, column Somma; with no matching
            ' lines SQL Sum gives NULL rather than 0.
            ds = OpenRecordset(strSQL, , "NNCHIAM")

            Return True
        Catch oErr As Exception
            Throw New NTSException(CLN__STD.GestError(oErr, Me, strSQL, oApp.InfoError, "", False))

        End Try
    End Function
    ''' <summary>
    ''' Ritorna una stringa SQL per la restituzione delle matricole di un conto, destinazione e articolo: 
    ''' * Contoi
    ''' * Coddesti
    ''' * Codart (stringa vuota per ignorare il filtro)
    ''' </summary>
    ''' <param name="lConto">Codice Conto</param>
    ''' <param name="lCoddest">Codice Destinazione</param>
    ''' <param name="strCodart">Codice articolo</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetQueryMatricoleFromContoCoddestcodart(ByVal lConto As Integer, ByVal lCoddest As Integer, ByVal strCodart As String) As String
        Dim strSQL As String
        Dim strQueryMatric As String = ""

        strSQL = ""
        Try
            ' Builds only a WHERE-clause fragment, not a full query; e.g. lConto = 100, lCoddest =
            ' 0, strCodart = "" gives "rl_conto = 100 AND rl_coddest = 0".
            strQueryMatric = "rl_conto = " & lConto & " AND rl_coddest = " & lCoddest

            ' An empty article code drops the rl_codart filter so all articles of the account and
            ' destination match.
            If strCodart <> "" Then
                strQueryMatric = strQueryMatric & " AND rl_codart = " & CLN__STD.CStrSQL(strCodart)
            End If

            strSQL = strQueryMatric

        Catch oErr As Exception
            Throw New NTSException(CLN__STD.GestError(oErr, Me, strQueryMatric, oApp.InfoError, "", False))

        End Try

        Return strSQL

    End Function

    ''' <summary>
    ''' Resituisce i dati Anagra del cliente a partire dal codice lead
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetAnagra(ByVal strDitta As String, ByVal nCodlead As Integer, ByVal lConclpriv As Integer, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""
        Dim oError As Exception

        Try

            ' Maps a lead to its customer master record through le_conto; leads whose account is 0
            ' or equal to lConclpriv are excluded, and only anagra rows of type 'C' are returned.
            strSQL = "SELECT anagra.* FROM anagra" & _
                     " INNER JOIN leads ON anagra.codditt = leads.codditt AND anagra.an_conto = leads.le_conto" & _
                     " WHERE leads.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND leads.le_codlead = " & nCodlead & _
                     " AND leads.le_conto <> " & lConclpriv & _
                     " AND leads.le_conto <> 0" & _
                     " AND anagra.an_tipo = 'C'"
            ' No match is not an error: the method still returns True with an empty table.
            dttOut = Me.OpenRecordset(strSQL)

            Return True

        Catch oError
            Throw New NTSException(CLN__STD.GestError(oError, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Resituisce i dati della tabella tabanaz.
    ''' </summary>
    ''' <param name="strDitta">Ditta collegata</param>
    ''' <param name="dttOut">DataTable passata in dttOut</param>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    Public Overridable Function GetEscomp(ByVal strDitta As String, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            ' Fetches only the tb_escomp column of the company's tabanaz row.
            strSQL = "SELECT tb_escomp FROM tabanaz WHERE codditt = " & CLN__STD.CStrSQL(strDitta)
            dttOut = Me.OpenRecordset(strSQL)

            Return True

        Catch oErr As Exception
            Throw New NTSException(CLN__STD.GestError(oErr, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Aggiorna in nnmatrics i riferimenti di data aggiornamento e di ultima chiusura man 1 e man 2
    ''' </summary>
    ''' <param name="strDitta">Ditta passata</param>
    ''' <param name="ds">Dataset della nnchiam</param>
    ''' <param name="dbConn">Transazione in corso</param>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    Public Overridable Function AggiornaNNMATRICS(ByVal strDitta As String, ByVal ds As DataSet, ByVal dbConn As System.Data.Common.DbConnection) As Boolean

        Dim strSQL As String = ""
        Dim dtsTmp As DataSet = Nothing
        Dim dtrTemp As DataRow
        Dim i As Integer
        Dim bMan1 As Boolean
        Dim bMan2 As Boolean
        Dim oErr As Exception

        Try
            'Check per la data di fine e la matricola
            If Trim(CLN__STD.NTSCStr(ds.Tables("NNCHIAM").Rows(0)("op_codart"))) = "" Or _
               Trim(CLN__STD.NTSCStr(ds.Tables("NNCHIAM").Rows(0)("op_datchiu"))) = "" Then
                Return False
            End If

            ' Calls not in status "C" return True without updating anything.
            If CLN__STD.NTSCStr(ds.Tables("NNCHIAM").Rows(0)("op_status")) <> "C" Then
                Return True
            End If

            bMan1 = False
            bMan2 = False

            'Valuto quale dovrà essere aggiornato dei 2 campi.
            strSQL = "SELECT tb_aggman1, tb_aggman2 FROM tabtchi" & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND tb_codtchi = " & CLN__STD.NTSCInt(ds.Tables("NNCHIAM").Rows(0)("op_codtchi"))
            ' Reads the call type flags on dbConn so the read sees the caller's transaction; a
            ' missing tabtchi row makes Rows(0) throw and surfaces as an NTSException.
            dtsTmp = OpenRecordset(strSQL, , "NNCHIAM", , dbConn)
            bMan1 = IIf(CLN__STD.NTSCStr(dtsTmp.Tables("NNCHIAM").Rows(0)("tb_aggman1")) = "S", True, False)
            bMan2 = IIf(CLN__STD.NTSCStr(dtsTmp.Tables("NNCHIAM").Rows(0)("tb_aggman2")) = "S", True, False)
            ' If neither maintenance flag is "S" nothing is written and False is returned.
            If (bMan1 = False And bMan2 = False) Then
                Return False
            End If
            'Imposto i campi
            For i = 0 To ds.Tables("NNCHIMAT").Rows.Count - 1
                dtrTemp = ds.Tables("NNCHIMAT").Rows(i)
                ' Every update stamps the current time and the logged-in user's name, whichever
                ' date fields follow.
                strSQL = "UPDATE nnmatrics SET rl_ultagg = " & CLN__STD.CDataOraSQL(Now) & ", rl_opnome = " & CLN__STD.CStrSQL(oApp.User.Nome)
                ' Each flag adds its own date; e.g. tb_aggman1 = "S" and tb_aggman2 = "N" sets
                ' rl_datman1 to op_datchiu and leaves rl_datman2 as it is.
                If bMan1 Then
                    strSQL = strSQL & ", rl_datman1 = " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(ds.Tables("NNCHIAM").Rows(0)("op_datchiu")))
                End If
                If bMan2 Then
                    strSQL = strSQL & ", rl_datman2 = " & CLN__STD.CDataSQL(CLN__STD.NTSCStr(ds.Tables("NNCHIAM").Rows(0)("op_datchiu")))
                End If
                strSQL = strSQL & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                                  " AND rl_codart = " & CLN__STD.CStrSQL(dtrTemp("cm_codart")) & _
                                  " AND rl_matric = " & CLN__STD.CStrSQL(dtrTemp("cm_matric"))
                Me.Execute(strSQL, , dbConn)
                dtrTemp = Nothing
            Next

            Return True

        Catch oErr
            Throw New NTSException(CLN__STD.GestError(oErr, Me, strSQL, oApp.InfoError, "", False))
        End Try

    End Function

    Public Overridable Function ChiamataConRiferimenti(ByVal strDitta As String, ByVal lCodchia As Integer, ByRef dsGchi As DataSet, ByRef strTipork As String, ByRef nAnno As Integer, ByRef strSerie As String, ByRef lNumero As Integer, ByRef lVers As Integer) As Integer

        Dim strSQL As String = ""
        Dim dttTmp As New DataTable
        Dim oErr As Exception
        Try


            ' Result codes: 0 no references, 1 ATTPREVC rows, 2 ATTCONSC rows, 3 NNRICAMBI rows, 4
            ' linked offer, 5 linked job order; the first match in this order wins.
            ChiamataConRiferimenti = 0

            ' The three in-memory checks need those tables to exist in dsGchi; a missing table
            ' makes the lookup fail and surfaces as an NTSException.
            If dsGchi.Tables("ATTPREVC").Rows.Count > 0 Then
                ChiamataConRiferimenti = 1
                Exit Function
            End If
            If dsGchi.Tables("ATTCONSC").Rows.Count > 0 Then
                ChiamataConRiferimenti = 2
                Exit Function
            End If
            If dsGchi.Tables("NNRICAMBI").Rows.Count > 0 Then
                ChiamataConRiferimenti = 3
                Exit Function
            End If

            'Verifico le Offerte
            strSQL = "SELECT TOP 1 td_anno, td_serie, td_numord, td_vers" & _
                     " FROM testoff" & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND td_codchia = " & lCodchia & _
                     " ORDER BY codditt, td_tipork, td_anno, td_serie, td_numord, td_vers"
            dttTmp = OpenRecordset(strSQL)

            ' On code 4 year, series, number and version are set, while strTipork is left as the
            ' caller passed it.
            If dttTmp.Rows.Count > 0 Then
                nAnno = CLN__STD.NTSCInt(dttTmp.Rows(0)("td_anno"))
                strSerie = CLN__STD.NTSCStr(dttTmp.Rows(0)("td_serie"))
                lNumero = CLN__STD.NTSCInt(dttTmp.Rows(0)("td_numord"))
                lVers = CLN__STD.NTSCInt(dttTmp.Rows(0)("td_vers"))
                ChiamataConRiferimenti = 4
                Exit Function
            End If
            dttTmp.Clear()
            dttTmp.Dispose()

            'Verifico la Commessa
            strSQL = "SELECT TOP 1 tm_tipork, tm_anno, tm_serie, tm_numdoc" & _
                     " FROM testmag" & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND tm_codchia = " & lCodchia & _
                     " ORDER BY codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc"
            dttTmp = OpenRecordset(strSQL)

            ' On code 5 type, year, series and number are set, while lVers is left unchanged.
            If dttTmp.Rows.Count > 0 Then
                strTipork = CLN__STD.NTSCStr(dttTmp.Rows(0)("tm_tipork"))
                nAnno = CLN__STD.NTSCInt(dttTmp.Rows(0)("tm_anno"))
                strSerie = CLN__STD.NTSCStr(dttTmp.Rows(0)("tm_serie"))
                lNumero = CLN__STD.NTSCInt(dttTmp.Rows(0)("tm_numdoc"))
                ChiamataConRiferimenti = 5
                Exit Function
            End If
            dttTmp.Clear()
            dttTmp.Dispose()

            ChiamataConRiferimenti = 0

        Catch oErr

            Throw New NTSException(CLN__STD.GestError(oErr, Me, strSQL, oApp.InfoError, "", False))

        Finally

            ' The Finally block also runs after each Exit Function inside the Try, so the table is
            ' released on every path.
            dttTmp.Clear()
            dttTmp.Dispose()

        End Try
    End Function

    Public Overridable Function GetTimeStampNnchiam(ByVal strDitta As String, ByVal strCodChia As String) As Date

        Dim strSQL As String = ""
        Dim dtTmp As New DataTable

        Try

            ' If the call is not found the method returns this 01/01/1900 default, which callers
            ' can compare against to detect a missing row.
            GetTimeStampNnchiam = CLN__STD.NTSCDate(CLN__STD.IntSetDate("01/01/1900"))
            strSQL = "SELECT op_ultagg FROM nnchiam" & _
                 " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                 " AND op_codchia = " & CLN__STD.NTSCInt(strCodChia)

            dtTmp = OpenRecordset(strSQL)
            If dtTmp.Rows.Count > 0 Then
                ' op_ultagg is the last-update stamp of the call row, read outside any
                ' transaction.
                GetTimeStampNnchiam = CLN__STD.NTSCDate(dtTmp.Rows(0)("op_ultagg"))
            End If

        Catch oErr As Exception
            Throw New NTSException(CLN__STD.GestError(oErr, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Restituisce i tipi di fatturazione del prepagato (nnp_assbloc e nnp_fattantic)
    ''' </summary>
    ''' <param name="strDitta"></param>
    ''' <param name="strPrepag"></param>
    ''' <param name="ds"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetPrepag(ByVal strDitta As String, ByVal strPrepag As String, ByRef ds As DataSet) As Boolean
        Dim strSQL As String = ""

        Try

            ' Returns nnp_assbloc and nnp_fattantic of one prepaid contract in a DataSet whose
            ' table is NNPREPAG.
            strSQL = "SELECT nnp_assbloc, nnp_fattantic" & _
                     " FROM nnprepag" & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND nnp_numprep = " & CLN__STD.NTSCInt(strPrepag)

            ds = OpenRecordset(strSQL, , "NNPREPAG")

            Return True

        Catch oErr As Exception

            Throw New NTSException(CLN__STD.GestError(oErr, Me, strSQL, oApp.InfoError, "", False))

        End Try
    End Function

    ''' <summary>
    ''' Ritorna il codice articolo e matricola a partire dalla matricola produttore
    ''' </summary>
    ''' <param name="strDitta">Codice ditta</param>
    ''' <param name="lCodlead">Codice Lead</param>
    ''' <param name="strMatrprod">Codice Matricola produttore</param>
    ''' <param name="strCodart">Codice articolo</param>
    ''' <param name="strMatric">Codice matricola cliente</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Overridable Function SelezionaCodartMatricDaMatrprod(ByVal strDitta As String, ByVal lCodlead As Integer, ByVal strMatrprod As String, ByRef strCodart As String, ByRef strMatric As String) As Boolean

        Dim dtsTemp As New DataTable
        Dim strSQL As String = ""
        Dim lConto As Integer = 0

        Try
            'Ricerco il conto
            strSQL = "SELECT le_conto FROM leads WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND le_codlead = " & lCodlead
            dtsTemp = OpenRecordset(strSQL)

            ' An unknown lead returns False and leaves strCodart and strMatric untouched.
            If dtsTemp.Rows.Count = 0 Then
                Return False
            End If

            lConto = CLN__STD.NTSCInt(dtsTemp.Rows(0)("le_conto"))

            dtsTemp.Clear()
            dtsTemp.Dispose()
            'Ricerco l'articolo e Matricola clienti
            strSQL = "SELECT TOP 1 rl_codart, rl_matric" & _
                     " FROM nnmatrics" & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND rl_conto = " & lConto & _
                     " AND rl_matrprod = " & CLN__STD.CStrSQL(strMatrprod) & _
                     " ORDER BY codditt, rl_codart, rl_matric"

            dtsTemp = OpenRecordset(strSQL)

            ' No matching serial returns False with the ByRef outputs unchanged.
            If dtsTemp.Rows.Count = 0 Then
                Return False
            End If
            strCodart = CLN__STD.NTSCStr(dtsTemp.Rows(0)("rl_codart"))
            strMatric = CLN__STD.NTSCStr(dtsTemp.Rows(0)("rl_matric"))
            Return True

        Catch oErr As Exception
            Throw New NTSException(CLN__STD.GestError(oErr, Me, strSQL, oApp.InfoError, "", False))
        Finally
            ' Runs on every exit path, including the early False returns.
            dtsTemp.Clear()
            dtsTemp.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Ritorna la matricola produttore a partire da codart e matric
    ''' </summary>
    ''' <param name="strDitta">Codice ditta</param>
    ''' <param name="lCodlead">Codice Lead</param>
    ''' <param name="strCodart">Codice articolo</param>
    ''' <param name="strMatric">Codice matricola cliente</param>
    ''' <param name="strMatrprod">Codice Matricola produttore</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Overridable Function SelezionaMatrprodDaCodartMatric(ByVal strDitta As String, ByVal lCodlead As Integer, ByVal strCodart As String, ByVal strMatric As String, ByRef strMatrprod As String) As Boolean

        Dim dtsTemp As New DataTable
        Dim strSQL As String = ""
        Dim lConto As Integer = 0

        Try
            'Ricerco il conto
            strSQL = "SELECT le_conto FROM leads WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND le_codlead = " & lCodlead
            dtsTemp = OpenRecordset(strSQL)

            ' An unknown lead returns False and leaves strMatrprod unchanged.
            If dtsTemp.Rows.Count = 0 Then
                Return False
            End If
            lConto = CLN__STD.NTSCInt(dtsTemp.Rows(0)("le_conto"))
            dtsTemp.Clear()
            dtsTemp.Dispose()
            'Ricerco l'articolo e Matricola clienti
            strSQL = "SELECT TOP 1 rl_matrprod" & _
                     " FROM nnmatrics" & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND rl_conto = " & lConto & _
                     " AND rl_codart = " & CLN__STD.CStrSQL(strCodart) & _
                     " AND rl_matric = " & CLN__STD.CStrSQL(strMatric) & _
                     " ORDER BY codditt, rl_codart, rl_matric"
            dtsTemp = OpenRecordset(strSQL)

            ' No matching serial returns False with strMatrprod unchanged.
            If dtsTemp.Rows.Count = 0 Then
                Return False
            End If
            strMatrprod = CLN__STD.NTSCStr(dtsTemp.Rows(0)("rl_matrprod"))
            Return True
        Catch oErr As Exception
            Throw New NTSException(CLN__STD.GestError(oErr, Me, strSQL, oApp.InfoError, "", False))
        Finally
            ' Releases the last table opened, on success, on False returns and on errors alike.
            dtsTemp.Clear()
            dtsTemp.Dispose()
        End Try
    End Function
End Class
