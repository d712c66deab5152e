' Keeps the records derived from an article and its variants in the company database. The
' commission and discount routines read the distinct positive accounts on an article's rows with a
' zero per_clprar or so_clscar, and refresh each account's timestamp through UpdateTimeStampConto.
' Their second overloads first copy those rows from an old article code to a new one with INSERT
' ... SELECT, then refresh the accounts. Var1Aggiungi works inside one transaction on its own
' connection. It makes sure the root article exists, creates any missing article record for the
' requested first-level variant, optionally generates an EAN13 barcode, and propagates data from
' the root data set. The shorter Var1Aggiungi overload and Var2Aggiungi only forward to fuller
' overloads with an empty message.
Imports System.Data.Common

Partial Public Class CLDMGARTV
    Inherits CLD__BASE

#Region "Provvigioni"

    '----------------------------------------------------------------------------------------
    Public Overridable Function AggiornaProvvigioni(ByVal strDitta As String, _
                                                    ByVal strArtvCodroot As String, _
                                                    ByRef strError As String, _
                                                    Optional ByVal dbConn As DbConnection = Nothing) As Boolean
        '----------------------------------------------------------------------------------------
        Dim nRow As Integer
        ' strQuery is declared outside the Try so the catch block can hand GestError the statement
        ' that failed; it is still empty if the failure happens before any query is built.
        Dim strQuery As String = ""
        Dim ds As DataSet = Nothing

        Try

            'Estraggo l'elenco dei conti per 
            '   1) aggiornare timestamp tabella CONTI
            strQuery = "SELECT DISTINCT per_conto " & _
                        "FROM perprov " & _
                        "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
                          "AND per_codart = " & CLN__STD.CStrSQL(strArtvCodroot) & " " & _
                          "AND per_clprar = 0 " & _
                          "AND per_conto > 0 " & _
                        "ORDER BY per_conto"
            ' The caller's optional dbConn is passed both to this select and to every
            ' UpdateTimeStampConto call, so all of them use the connection the caller supplied.
            ds = OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI, "PERPROV", Nothing, dbConn)

            ' Each distinct account is touched once: rows for accounts 0, 12, 12 and 30 give two
            ' calls, for 12 and 30, because account 0 fails per_conto > 0 and DISTINCT merges the
            ' repeats. An empty result makes no calls and still returns True.
            For nRow = 0 To ds.Tables("PERPROV").Rows.Count - 1

                UpdateTimeStampConto(strDitta, _
                                     CLN__STD.NTSCInt(ds.Tables("PERPROV").Rows(nRow)("per_conto")), _
                                     dbConn)
            Next

            ' Success returns True; every failure leaves through the NTSException thrown below, so
            ' no path here returns False.
            AggiornaProvvigioni = True

        Catch Exception As Exception
            ' GestError receives the exception together with the last SQL text built, and its
            ' result is rethrown wrapped in NTSException.
            Throw New NTSException( _
                CLN__STD.GestError(Exception, Me, strQuery, oApp.InfoError, "", False))

        End Try

    End Function

    '----------------------------------------------------------------------------------------
    Public Overridable Function AggiornaProvvigioni(ByVal strDitta As String, _
                                                    ByVal strCodartNew As String, _
                                                    ByVal strCodartOld As String) As Boolean
        '----------------------------------------------------------------------------------------
        Dim nRow As Integer
        Dim strQuery As String = ""
        Dim ds As DataSet = Nothing

        Try

            'Inserimento provvigioni del prodotto pari a quelle del prodotto di origine
            strQuery = "INSERT INTO perprov " & _
                            "(codditt, per_codcage, per_codart, per_conto, per_coddest, per_clpran, " & _
                              "per_clprar, per_provv, per_datagg, per_datscad, per_codtpro, per_vprovv, " & _
                              "per_unmis, per_ultagg) " & _
                        "SELECT codditt, per_codcage, " & CLN__STD.CStrSQL(strCodartNew) & ", per_conto, per_coddest, per_clpran, " & _
                                 "per_clprar, per_provv, per_datagg, per_datscad, per_codtpro, per_vprovv, " & _
                                 "per_unmis, " & CLN__STD.CDataOraSQL(Now()) & " " & _
                        "FROM perprov " & _
                        "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
                          "AND per_codart = " & CLN__STD.CStrSQL(strCodartOld) & " " & _
                          "AND per_clprar = 0 " & _
                        "ORDER BY codditt, per_codcage, per_codart, per_conto, per_coddest, " & _
                                 "per_clpran, per_clprar, per_datagg, per_codtpro"
            ' One INSERT ... SELECT copies every column of the old article's rows. Only per_codart
            ' changes, taking the new code, and per_ultagg, taking the current date and time. Rows
            ' whose per_clprar is not 0 are not copied.
            Me.Execute(strQuery, CLE__APP.DBTIPO.DBAZI, Nothing)

            'Estraggo l'elenco dei conti per 
            '   1) aggiornare timestamp tabella CONTI
            strQuery = "SELECT DISTINCT per_conto " & _
                        " FROM perprov " & _
                        "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
                          "AND per_codart = " & CLN__STD.CStrSQL(strCodartOld) & " " & _
                          "AND per_clprar = 0 " & _
                          "AND per_conto > 0 " & _
                        " ORDER BY per_conto"
            ' The accounts are read from the old code's rows, which after the copy are exactly the
            ' accounts the new code now holds. No connection is passed here or to the updates
            ' below.
            ds = OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI, "PERPROV", Nothing, Nothing)

            For nRow = 0 To ds.Tables("PERPROV").Rows.Count - 1

                ' The two-argument form of UpdateTimeStampConto is used because this overload has
                ' no connection to pass on.
                UpdateTimeStampConto(strDitta, _
                                     CLN__STD.NTSCInt(ds.Tables("PERPROV").Rows(nRow)("per_conto")))
            Next

            AggiornaProvvigioni = True

        Catch Exception As Exception
            Throw New NTSException( _
                CLN__STD.GestError(Exception, Me, strQuery, oApp.InfoError, "", False))

        End Try

    End Function

#End Region

#Region "Sconti"
    '   -----------------------------------------------------------------------------------
    Public Overridable Function AggiornaSconti(ByVal strDitta As String, _
                                               ByVal strArtvCodroot As String, _
                                               ByRef strError As String, _
                                               Optional ByVal dbConn As DbConnection = Nothing) As Boolean
        '   -----------------------------------------------------------------------------------
        Dim nRow As Integer
        Dim strQuery As String = ""
        Dim ds As DataSet = Nothing

        Try

            'Estraggo l'elenco dei conti per 
            '   1) aggiornare timestamp tabella CONTI
            strQuery = "SELECT DISTINCT so_conto " & _
                        "FROM sconti " & _
                        "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
                          "AND so_codart = " & CLN__STD.CStrSQL(strArtvCodroot) & " " & _
                          "AND so_clscar = 0 " & _
                          "AND so_conto > 0 " & _
                        "ORDER BY so_conto"
            ' Same pattern as the commission refresh, on SCONTI: the caller's dbConn reaches both
            ' the select and each timestamp update.
            ds = OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI, "SCONTI", Nothing, dbConn)

            ' Accounts 5, 5 and 9 produce two UpdateTimeStampConto calls; an empty table makes
            ' none and the method still returns True.
            For nRow = 0 To ds.Tables("SCONTI").Rows.Count - 1

                UpdateTimeStampConto(strDitta, _
                                     CLN__STD.NTSCInt(ds.Tables("SCONTI").Rows(nRow)("so_conto")), _
                                     dbConn)
            Next

            AggiornaSconti = True

        Catch Exception As Exception
            Throw New NTSException( _
                CLN__STD.GestError(Exception, Me, strQuery, oApp.InfoError, "", False))

        End Try

    End Function
    '   -----------------------------------------------------------------------------------
    Public Overridable Function AggiornaSconti(ByVal strDitta As String, ByVal strCodartNew As String, _
                                               ByVal strCodartOld As String) As Boolean
        '   -----------------------------------------------------------------------------------
        Dim nRow As Integer
        Dim strQuery As String = ""
        Dim ds As DataSet = Nothing

        Try

            'Inserimento sconti del prodotto pari a quelli del prodotto di origine
            strQuery = "INSERT INTO sconti " & _
                            "(codditt, so_codart, so_conto, so_coddest, so_clscan, so_clscar, so_scont1, " & _
                              "so_scont2, so_scont3, so_datagg, so_datscad, so_codtpro, so_daquant, " & _
                              "so_aquant, so_scont4, so_scont5, so_scont6, so_unmis, so_fase, so_ultagg) " & _
                        "SELECT codditt, " & CLN__STD.CStrSQL(strCodartNew) & ", so_conto, so_coddest, so_clscan, so_clscar, so_scont1, " & _
                                 "so_scont2, so_scont3, so_datagg, so_datscad, so_codtpro, so_daquant, " & _
                                 "so_aquant, so_scont4, so_scont5, so_scont6, so_unmis, so_fase, " & CLN__STD.CDataOraSQL(Now()) & " " & _
                        "FROM sconti " & _
                        "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
                          "AND so_codart = " & CLN__STD.CStrSQL(strCodartOld) & " " & _
                          "AND so_clscar = 0 " & _
                        "ORDER BY codditt, so_codart, so_conto, so_coddest, so_clscan, so_clscar, " & _
                                 "so_datagg, so_codtpro, so_daquant"
            ' The discount copy keeps every column, including quantity ranges and all six
            ' discounts. Only so_codart is replaced by the new code and so_ultagg is set to now,
            ' and only rows with so_clscar = 0 are copied.
            Me.Execute(strQuery, CLE__APP.DBTIPO.DBAZI, Nothing)

            'Estraggo l'elenco dei conti per 
            '   1) aggiornare timestamp tabella CONTI

            strQuery = "SELECT DISTINCT so_conto " & _
                        " FROM sconti " & _
                        "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
                          "AND so_codart = " & CLN__STD.CStrSQL(strCodartOld) & " " & _
                          "AND so_clscar = 0 " & _
                          "AND so_conto > 0 " & _
                        " ORDER BY so_conto"
            ' Accounts come from the old code's rows, the same set just copied to the new code; no
            ' connection is passed here or to the updates.
            ds = OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI, "SCONTI", Nothing, Nothing)

            For nRow = 0 To ds.Tables("SCONTI").Rows.Count - 1

                UpdateTimeStampConto(strDitta, _
                                     CLN__STD.NTSCInt(ds.Tables("SCONTI").Rows(nRow)("so_conto")))
            Next

            AggiornaSconti = True

        Catch Exception As Exception
            Throw New NTSException( _
                CLN__STD.GestError(Exception, Me, strQuery, oApp.InfoError, "", False))

        End Try

    End Function

#End Region



#Region "Varianti"

    ''' <summary>
    ''' Forwards all arguments with an empty message, so a caller of this form gets no report of
    ''' which barcodes could not be generated.
    ''' </summary>
    Public Overridable Overloads Function Var1Aggiungi(ByVal strDitta As String, _
                                             ByVal strPrefixEAN13 As String, _
                                             ByVal bIndicod As Boolean, _
                                             ByVal strArtvCodroot As String, _
                                             ByVal bCreaBarcodeE13 As Boolean, _
                                             ByVal dtrTmp As DataRow, _
                                             ByVal dtrVar1Tmp As DataRow, _
                                             ByVal ds As DataSet) As Boolean

        Try

            Return Var1Aggiungi(strDitta, strPrefixEAN13, bIndicod, strArtvCodroot, bCreaBarcodeE13, dtrTmp, dtrVar1Tmp, ds, "")
        Catch Exception As Exception

            Throw New NTSException( _
                CLN__STD.GestError(Exception, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Creates the artico records for the first-level variant named by dtrVar1Tmp("xx_codvar1")
    ''' under strArtvCodroot. It returns True after commit, with strMsg listing each variant code
    ''' whose barcode generation failed.
    ''' </summary>
    Public Overridable Overloads Function Var1Aggiungi(ByVal strDitta As String,
                                            ByVal strPrefixEAN13 As String,
                                            ByVal bIndicod As Boolean,
                                            ByVal strArtvCodroot As String,
                                            ByVal bCreaBarcodeE13 As Boolean,
                                            ByVal dtrTmp As DataRow,
                                            ByVal dtrVar1Tmp As DataRow,
                                            ByVal ds As DataSet,
                                            ByRef strMsg As String) As Boolean

        Dim strQuery As String = ""
        Dim dbConn As DbConnection = Nothing
        Dim nRow As Integer = 0
        Dim nRowsAfected As Integer = 0
        Dim dsArticolo As DataSet = Nothing
        Dim dsArtvar As DataSet = Nothing
        Dim dsArt As DataSet = Nothing

        Try
            ' The arguments are packed in declaration order so that index 8 is strMsg; the custom
            ' implementation may change that slot and it is read back from there.
            Dim listOfParamValues As New ArrayList(New Object() {strDitta, strPrefixEAN13, bIndicod, strArtvCodroot, bCreaBarcodeE13, dtrTmp,
                                                   dtrVar1Tmp, ds, strMsg})
            Dim objRet As Object = Nothing
            'Funzione virtuale
            If CLN__STD.CheckInvokeCustomFunction(CustomClass, Me, System.Reflection.MethodBase.GetCurrentMethod(), listOfParamValues, objRet) Then
                'objRet ok
                strMsg = CLN__STD.NTSCStr(listOfParamValues(8))
                ' When the custom implementation handles the call, its result and message replace
                ' the whole standard body, and no connection or transaction is opened.
                Return CBool(objRet)
            End If

            'Resetto messaggio
            strMsg = ""

            ' Every statement below passes this dbConn inside the transaction, so the root insert,
            ' the variant inserts, barcodes and propagation are committed or cancelled together.
            dbConn = ApriDB(CLE__APP.DBTIPO.DBAZI)
            ApriTrans(dbConn)

            'Estraggo record articolo se esiste
            strQuery = "SELECT artico.ar_codart " & _
                        "FROM artico " & _
                        "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
                        "AND ar_codart = " & CLN__STD.CStrSQL(strArtvCodroot)
            ' If the root article is missing it is inserted from row 0 of ds.Tables("ARTICO")
            ' using the ar_ columns, so that table must hold a row whenever the root is not yet in
            ' artico.
            dsArt = OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI, "ARTICO", Nothing, dbConn)
            If dsArt.Tables("ARTICO").Rows.Count = 0 Then
                strQuery = "INSERT INTO " & "artico " _
                                 & GetQueryInsertField(ds.Tables("ARTICO"), "ar_", "") + " VALUES " _
                                 & GetQueryInsertValue(ds.Tables("ARTICO"), ds.Tables("ARTICO").Rows(0), "ar_", "")
                Execute(strQuery, CLE__APP.DBTIPO.DBAZI, dbConn)
            End If

            'Estraggo le Varianti del primo livello
            strQuery = "SELECT artvar.* FROM artvar " & _
                        "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
                        "AND arv_livello = 1 " & _
                        "AND arv_codroot = " & CLN__STD.CStrSQL(strArtvCodroot) & " " & _
                        "AND arv_codvar = " & CLN__STD.CStrSQL(dtrVar1Tmp("xx_codvar1"))
            ' Only level-1 rows whose arv_codvar equals the requested variant code are loaded.
            ' With no match nothing is inserted, and the transaction is still committed.
            dsArtvar = OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI, "ARTVAR", Nothing, dbConn)


            '       2) Ciclo su tutte le varianti del primo livello
            For nRow = 0 To dsArtvar.Tables("ARTVAR").Rows.Count - 1
                'Cerco variante articolo
                strQuery = "SELECT artico.ar_codart " & _
                            "FROM artico " & _
                            "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " " & _
                            "AND ar_codart = " & CLN__STD.CStrSQL(Trim(strArtvCodroot) & Trim(CLN__STD.NTSCStr(dsArtvar.Tables("ARTVAR").Rows(nRow)("arv_codvar"))))
                ' The variant article code is the trimmed root followed by the trimmed variant
                ' code: root "ABC " and variant "01" give "ABC01". An article that already exists
                ' is left unchanged, with no barcode and no propagation.
                dsArticolo = OpenRecordset(strQuery, CLE__APP.DBTIPO.DBAZI, "ARTICO", Nothing, dbConn)

                'Inserisce IL RECORD nel database dell'articolo
                ' (inserendo solo i campi con le chiavi,compreso i dati della distinta
                '   descrizione e scorta minima come i record copiati dalla variante con 
                '   l'aggiunta degli stessi dati dell'articolo variante di dtrTmp)
                If dsArticolo.Tables("ARTICO").Rows.Count = 0 Then
                    'Il record non esiste
                    'Aggiunto campo formula= dtrTmp!ar_formula
                    '   Insert anche della descr
                    strQuery = "INSERT INTO artico (codditt, ar_codvar1, ar_codvar2, ar_codvar3, " & _
                                                   "ar_descr, ar_desint, ar_scomin, ar_scomax, " & _
                                                   "ar_minord, ar_inesaur, ar_note, ar_codart, ar_formula, ar_codroot) " & _
                                "VALUES ( " & CLN__STD.CStrSQL(strDitta) & ", " & _
                                CLN__STD.CStrSQL(dsArtvar.Tables("ARTVAR").Rows(nRow)("arv_codvar")) & ", " & _
                                "' ', ' '," & _
                                CLN__STD.CStrSQL(Trim(Left(CLN__STD.NTSCStr(dtrTmp!ar_descr) & " " & _
                                                           CLN__STD.NTSCStr(dsArtvar.Tables("ARTVAR").Rows(nRow)("arv_descr")), 40))) & "," 'ARTICO.AR_DESCR
                    'non va messo l'apostrofo se la descrizione e vuota
                    'quindi metto NULL 
                    If Mid(CLN__STD.NTSCStr(dtrTmp!ar_descr) & " " & _
                           CLN__STD.NTSCStr(dsArtvar.Tables("ARTVAR").Rows(nRow)("arv_descr")), 41, 40) = "" Then
                        ' The description is dtrTmp's ar_descr, a space and arv_descr. Its first
                        ' 40 characters, trimmed, go to ar_descr and characters 41 to 80 go to
                        ' ar_desint. For "SCARPA" + " " + "ROSSA", 12 characters, Mid from 41 is
                        ' empty, so ar_desint gets NULL. A 55-character text puts its last 15
                        ' characters in ar_desint, and anything past 80 is dropped.
                        strQuery = strQuery & "NULL"
                    Else
                        strQuery = strQuery & CLN__STD.CStrSQL(Trim(Mid(CLN__STD.NTSCStr(dtrTmp!ar_descr) & " " & _
                                                                        CLN__STD.NTSCStr(dsArtvar.Tables("ARTVAR").Rows(nRow)("arv_descr")), 41, 40))) 'ARTICO.AR_DESINT 
                    End If
                    ' The remaining values come from dtrTmp: scomin, scomax and minord as decimals
                    ' through CDblSQL, ar_inesaur placed between quotes as it is, note and
                    ' formula. ar_codroot gets the trimmed root code, while ar_codvar2 and
                    ' ar_codvar3 were set to a single space.
                    strQuery = strQuery & "," & _
                                CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrTmp!ar_scomin)) & ", " & _
                                CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrTmp!ar_scomax)) & ", " & _
                                CLN__STD.CDblSQL(CLN__STD.NTSCDec(dtrTmp!ar_minord)) & ", '" & _
                                CLN__STD.NTSCStr(dtrTmp!ar_inesaur) & "', " & _
                                CLN__STD.CStrSQL(CLN__STD.NTSCStr(dtrTmp!ar_note)) & ", " & _
                                CLN__STD.CStrSQL(Trim(strArtvCodroot) & Trim(CLN__STD.NTSCStr(dsArtvar.Tables("ARTVAR").Rows(nRow)("arv_codvar")))) & "," & _
                                CLN__STD.CStrSQL(dtrTmp!ar_formula) & "," & _
                                CLN__STD.CStrSQL(Trim(strArtvCodroot)) & ")"
                    ' The affected-row count decides below whether a barcode is generated for this
                    ' variant.
                    nRowsAfected = Execute(strQuery, CLE__APP.DBTIPO.DBAZI, dbConn)

                    ' A barcode is attempted only when bCreaBarcodeE13 is set and the insert
                    ' reported at least one row.
                    If bCreaBarcodeE13 And nRowsAfected > 0 Then
                        If Not GeneraBarcode(strDitta, Trim(strArtvCodroot) & Trim(CLN__STD.NTSCStr(dsArtvar.Tables("ARTVAR").Rows(nRow)("arv_codvar"))), _
                                             CLN__STD.NTSCStr(dtrTmp!ar_unmis), _
                                             strPrefixEAN13, bIndicod, dbConn) Then
                            ' A failed barcode does not stop the loop. It appends " --> ", the
                            ' SQL-formatted variant code and a line break, so two failures leave
                            ' two lines in strMsg.
                            strMsg = strMsg & " --> " & CLN__STD.CStrSQL(Trim(strArtvCodroot) & Trim(CLN__STD.NTSCStr(dsArtvar.Tables("ARTVAR").Rows(nRow)("arv_codvar")))) & vbCrLf

                        End If
                    End If

                    'Aggiorna classi (ARTCLASS),caratteristiche tecniche(ARTCTEC) e Magazzini(ARTMAG)
                    AggiornaArticoliDaArticoloRoot(Trim(strArtvCodroot) & Trim(CLN__STD.NTSCStr(dsArtvar.Tables("ARTVAR").Rows(nRow)("arv_codvar"))), ds, dbConn)
                End If
            Next

            ' The commit comes only after every loaded variant is processed, and the connection is
            ' then closed so none stays open for the caller.
            ChiudiTrans()
            dbConn.Close()
            ' The function result is set last, only after commit and close succeed.
            Var1Aggiungi = True

        Catch Exception As Exception
            'There was an Error so on correct
            If IsInTrans Then AnnullaTrans()
            'porto con me la connessione
            If dbConn IsNot Nothing AndAlso dbConn.State = ConnectionState.Open Then dbConn.Close()
            ' Before this throw, the catch cancels the transaction if one is open and closes an
            ' open connection, so a failure mid-loop keeps none of the inserts made inside the
            ' transaction.
            Throw New NTSException( _
                CLN__STD.GestError(Exception, Me, strQuery, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Forwards to the overload that also takes a message, passing nVar and an empty message, so
    ''' this form returns only the Boolean result.
    ''' </summary>
    Public Overridable Function Var2Aggiungi(ByVal strDitta As String,
                                             ByVal strPrefixEAN13 As String,
                                             ByVal bIndicod As Boolean,
                                             ByVal strArtvCodroot As String,
                                             ByVal bCreaBarcodeE13 As Boolean,
                                             ByVal dtrTmp As DataRow,
                                             ByVal dtrVarTmp As DataRow,
                                             ByVal nVar As Integer,
                                             ByVal ds As DataSet) As Boolean
        Try

            Return Var2Aggiungi(strDitta, strPrefixEAN13, bIndicod, strArtvCodroot, bCreaBarcodeE13, dtrTmp, dtrVarTmp, nVar, ds, "")
        Catch Exception As Exception
            Throw New NTSException(
                CLN__STD.GestError(Exception, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

#End Region

End Class
