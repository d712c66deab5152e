' Saving steps for a sales document, each working on the document DataSet and an open DbConnection
' and writing to the database through Execute or ExecuteMassiveInsert. The header row
' ds.Tables("TESTA").Rows(0) supplies the key (codditt, et_tipork, et_anno, et_serie, et_numdoc)
' that the generated WHERE clauses use to find the document's rows, and strState ("N", "U", "D")
' picks the insert, update or delete branch where a method uses it. The methods do not call each
' other, so the caller decides their order. Each method returns True on success and, after
' reporting any exception through GestErr, returns False.
Imports System.Data.Common

Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU


    ''' <summary>
    ''' Closes the declaration of intent linked to the document through GestisciFlagChiusura, using
    ''' the year and number held in TESTAC row 0. It acts only when bModDII and bCollegaMG_DI are
    ''' both True, the type is not excluded and both identifiers are nonzero; in every other case it
    ''' returns True and writes nothing.
    ''' </summary>
    Public Overridable Function SalvaDocumento_DichiarazioniIntento(ByRef ds As DataSet,
                                                                    ByVal bModDII As Boolean,
                                                                    ByVal bCollegaMG_DI As Boolean,
                                                                    ByRef dbConn As DbConnection) As Boolean

        Try

            Dim row As DataRow

            ' modifica della dichiarazione di intento abbinata al documento MG
            row = ds.Tables("TESTA").Rows(0)

            If (bModDII) Then

                ' Documents of type "Z", "W" or ")" never touch the declaration of intent, even
                ' when both flags are set.
                If (bCollegaMG_DI AndAlso
                    CLN__STD.NTSCStr(row("et_tipork")) <> "Z" AndAlso
                    CLN__STD.NTSCStr(row("et_tipork")) <> "W" AndAlso
                    CLN__STD.NTSCStr(row("et_tipork")) <> ")") Then
                    ' aggiorna lo stato della dichiarazione di intento associata al documento di vendita
                    ' cambia solo il flag 'aperto' --> 'chiuso'.
                    If (CLN__STD.NTSCInt(ds.Tables("TESTAC").Rows(0)("tm_dianno")) <> 0 AndAlso CLN__STD.NTSCInt(ds.Tables("TESTAC").Rows(0)("tm_dinumero")) <> 0) Then
                        ' If GestisciFlagChiusura fails, the open transaction is rolled back and
                        ' the connection is closed before returning False, so the caller gets back
                        ' a closed dbConn.
                        If (Not GestisciFlagChiusura("I",
                                                     CLN__STD.NTSCStr(row("codditt")),
                                                     CLN__STD.NTSCStr(row("xx_tipo")),
                                                     CLN__STD.NTSCInt(ds.Tables("TESTAC").Rows(0)("tm_dianno")),
                                                     CLN__STD.NTSCInt(ds.Tables("TESTAC").Rows(0)("tm_dinumero")),
                                                     dbConn)) Then
                            ' rollback
                            If (IsInTrans) Then AnnullaTrans()
                            ' chiude la connessione
                            dbConn.Close()
                            ' errore
                            Return False
                        End If
                    End If

                End If
            End If

            row = Nothing

            Return True

        Catch ex As Exception
            ' An exception only reports and returns False: unlike the failure branch above, it
            ' neither rolls back nor closes the connection.
            CLN__STD.GestErr(ex, Me, "")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Aligns the database ALLOLE rows (objects attached to the document) and their ALLOLET text
    ''' rows with the tables in ds, according to strState.
    ''' </summary>
    Public Overridable Function SalvaDocumento_AggiornaOggettiAssociati(ByRef ds As DataSet,
                                                                        ByVal strState As String,
                                                                        ByRef dbConn As DbConnection) As Boolean

        Dim strSql As String = ""

        Try

            ' salva gli oggetti associati
            If CLN__STD.NTSCInt(ds.Tables("TESTA").Rows(0)("et_anno")) = 0 Then
                ' A header whose et_anno is 0 returns True before anything is read or written.
                Return True
            End If

            Dim row As DataRow

            row = ds.Tables("TESTA").Rows(0)

            ' Delete: first removes every ALLOLE row under the document key, then, for each ALLOLE
            ' row held in ds, removes its ALLOLET texts.
            If (strState = "D") Then
                ' cancella tutti gli oggetti della testata
                strSql = "DELETE FROM ALLOLE " &
                         "WHERE codditt = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(row("codditt"))) &
                           " AND ao_tipodoc = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(row("et_tipork"))) &
                           " AND ao_annodoc = " & CLN__STD.NTSCInt(row("et_anno")) &
                           " AND ao_seriedoc = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(row("et_serie"))) &
                           " AND ao_numdoc = " & CLN__STD.NTSCInt(row("et_numdoc"))
                Me.Execute(strSql, , dbConn)

                Dim rowAllole As DataRow
                For Each rowAllole In ds.Tables("ALLOLE").Rows

                    With rowAllole
                        ' ALLOLET texts point to their object by al_codole = ao_progress, which is
                        ' written into the SQL unquoted as a number.
                        strSql = "DELETE FROM ALLOLET " &
                                 "WHERE codditt = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(.Item("codditt"))) &
                                   " AND al_codole = " & CLN__STD.NTSCStr(.Item("ao_progress"))
                    End With

                    Me.Execute(strSql, , dbConn)

                Next

            End If

            ' Insert: only ALLOLE rows for which ValCodiceDb returns False are inserted; rows for
            ' which it returns True are skipped.
            If (strState = "N") Then

                strSql = ""
                Dim row1 As DataRow
                For Each row1 In ds.Tables("ALLOLE").Rows
                    If (Not Me.ValCodiceDb(row1("ao_progress").ToString(),
                                       row1("codditt").ToString(),
                                       "ALLOLE",
                                       "N")) Then
                        With row1
                            ' The statements are appended with no separator, so two rows give
                            ' "INSERT INTO allole (...) VALUES (...)INSERT INTO allole ...", and
                            ' the whole batch runs in a single Execute.
                            strSql = strSql & _
                                     "INSERT INTO allole " & Me.GetQueryInsertField(row1.Table, "ao_") & _
                                     " VALUES " & Me.GetQueryInsertValue(row1.Table, row1, "ao_")
                        End With
                    End If
                Next
                If (strSql <> "") Then Me.Execute(strSql, , dbConn)
                ' The ALLOLET bulk insert runs even when no ALLOLE row was inserted.
                Me.ExecuteMassiveInsert("ALLOLET", ds.Tables("ALLOLET"), "al_", , dbConn)

            End If

            ' Update: each ALLOLE row is updated or inserted at once, its ao_progress is
            ' collected, and then the rows of the document missing from ds are deleted and all
            ' texts are replaced.
            If (strState = "U") Then

                ' The trailing "(" marks a list that is still empty; the tests at 153 and 169
                ' depend on it.
                Dim strP As String = " ao_progress NOT IN ("

                Dim row1 As DataRow
                For Each row1 In ds.Tables("ALLOLE").Rows
                    ' UPDATE
                    If (Me.ValCodiceDb(row1("ao_progress").ToString(),
                                       row1("codditt").ToString(),
                                       "ALLOLE",
                                       "N")) Then
                        With row1
                            ' The UPDATE takes its document key from the TESTA header and the
                            ' codditt and ao_progress from the object row itself.
                            strSql = "UPDATE allole SET " & Me.GetQueryUpdate(row1.Table, row1, "ao_") &
                            " WHERE codditt = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(.Item("codditt"))) &
                                " AND ao_tipodoc = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0)("et_tipork"))) &
                                " AND ao_annodoc = " & CLN__STD.NTSCInt(ds.Tables("TESTA").Rows(0)("et_anno")) &
                                " AND ao_seriedoc = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0)("et_serie"))) &
                                " AND ao_numdoc = " & CLN__STD.NTSCInt(ds.Tables("TESTA").Rows(0)("et_numdoc")) &
                                " AND ao_progress = " & CLN__STD.NTSCInt(.Item("ao_progress"))
                        End With

                    Else
                        ' INSERT
                        With row1
                            strSql = "INSERT INTO allole " & Me.GetQueryInsertField(row1.Table, "ao_") &
                                     " VALUES " & Me.GetQueryInsertValue(row1.Table, row1, "ao_")
                        End With
                    End If

                    Me.Execute(strSql, , dbConn)

                    ' aggiunge il codice per l'esclusione delle note non presenti
                    If (strP.Chars(strP.Length - 1) <> "(") Then
                        strP = strP & "," & row1("ao_progress").ToString()
                    Else
                        strP = strP & row1("ao_progress").ToString()
                    End If

                Next

                ' questa clausola solo se ci sono Note che saranno cancellate
                If (ds.Tables("ALLOLE").Rows.Count > 0) Then
                    ' The closing ")" is added here, giving for example "... AND ao_numdoc = 12
                    ' AND  ao_progress NOT IN (3,7)". Because of the Rows.Count guard, an empty
                    ' ALLOLE table in ds deletes nothing.
                    strSql = " DELETE FROM ALLOLE" &
                         " WHERE codditt = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(row("codditt"))) &
                           " AND ao_tipodoc = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(row("et_tipork"))) &
                           " AND ao_annodoc = " & CLN__STD.NTSCInt(row("et_anno")) &
                           " AND ao_seriedoc = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(row("et_serie"))) &
                           " AND ao_numdoc = " & CLN__STD.NTSCInt(row("et_numdoc")) &
                           (CLN__STD.NTSCStr(IIf(strP.Chars(strP.Length - 1) <> "(", " AND " & strP & ")", "")))
                    Me.Execute(strSql, , dbConn)
                End If

                ' Cancella tutti gli oggetti testo
                For Each row1 In ds.Tables("ALLOLE").Rows
                    With row1
                        strSql = "DELETE FROM ALLOLET " &
                                "WHERE codditt = " & CLN__STD.CStrSQL(.Item("codditt")) &
                                  " AND al_codole = " & CLN__STD.NTSCStr(.Item("ao_progress"))
                    End With
                    ' esegue il delete degli oggetti di testo su tutti gli oggetti rimanenti
                    Me.Execute(strSql, , dbConn)
                Next

                Me.ExecuteMassiveInsert("ALLOLET", ds.Tables("ALLOLET"), "al_", , dbConn)

            End If

            row = Nothing

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' For each row of dttFetestmag, copies tm_ultagg from the matching TESTMAG row into both
    ''' tm_dtorains and tm_ultagg of FETESTMAG. A Nothing or empty table returns True with no SQL;
    ''' ds is not read.
    ''' </summary>
    Public Overridable Function SalvaDocumento_AggiornaFETESTMAG(ByRef ds As DataSet,
                                                                 ByVal dttFetestmag As DataTable,
                                                                 ByRef dbConn As DbConnection) As Boolean
        Dim strSql As String = ""

        Try
            ' aggiorna stato ritorno fatture
            If (Not dttFetestmag Is Nothing AndAlso dttFetestmag.Rows.Count > 0) Then
                ' aggiorna solo se ce ne sono da aggiornare
                Dim DrIdx As DataRow
                For Each DrIdx In dttFetestmag.Rows
                    ' The UPDATE ... FROM ... INNER JOIN form is SQL Server syntax. The join
                    ' covers all five key columns, and the WHERE clause limits the update to the
                    ' FETESTMAG row with the key of DrIdx.
                    strSql = "" &
                             " UPDATE FETESTMAG" &
                             " SET  tm_dtorains = testmag.tm_ultagg," &
                             "  tm_ultagg = testmag.tm_ultagg " &
                             " FROM FETESTMAG " &
                             " INNER JOIN TESTMAG" &
                             " ON testmag.codditt = fetestmag.codditt" &
                             " and testmag.tm_tipork = fetestmag.tm_tipork " &
                             " and testmag.tm_anno = fetestmag.tm_anno" &
                             " and testmag.tm_serie = fetestmag.tm_serie" &
                             " and testmag.tm_numdoc = fetestmag.tm_numdoc " &
                             " WHERE fetestmag.codditt = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(DrIdx.Item("codditt"))) &
                             " and fetestmag.tm_tipork = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(DrIdx.Item("tm_tipork"))) &
                             " and fetestmag.tm_anno = " & CLN__STD.NTSCInt(DrIdx.Item("tm_anno")) &
                             " and fetestmag.tm_serie = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(DrIdx.Item("tm_serie"))) &
                             " and fetestmag.tm_numdoc = " & CLN__STD.NTSCInt(DrIdx.Item("tm_numdoc"))
                    Me.Execute(strSql, , dbConn)
                Next
            End If

            ' OK
            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Runs only on delete ("D"); any other state returns True at once. For a document of type "A"
    ''' flagged et_proforma = "S", it clears the proforma references in TESTMAG that point to this
    ''' document.
    ''' </summary>
    Public Overridable Function SalvaDocumento_AggiornaFatturaProforma(ByRef ds As DataSet,
                                                                       ByVal strState As String,
                                                                       ByRef dbConn As DbConnection) As Boolean
        Dim strSql As String = ""

        Try
            ' gestisce la FATTURA PROFORMA solo in cancellazione
            If (strState <> "D") Then
                Return True
            End If

            Dim row As DataRow
            Dim bFromAzz As Boolean

            row = ds.Tables("TESTA").Rows(0)

            ' cancella i riferimenti alla FATTURA PROFORMA se presente
            If (CLN__STD.NTSCStr(row("et_tipork")) = "A") Then
                If (CLN__STD.NTSCStr(row("et_proforma")) = "S") Then
                    ' Finds TESTMAG rows whose tm_protipo, tm_proanno, tm_proserie and tm_pronum
                    ' equal this header's type, year, series and number, and resets them to
                    ' NULL/0.
                    strSql = "UPDATE testmag" &
                             " SET tm_protipo = NULL," &
                             " tm_proanno = 0," &
                             " tm_proserie = NULL," &
                             " tm_pronum = 0" &
                             " WHERE codditt = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(row("codditt"))) &
                               " AND tm_protipo = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(row("et_tipork"))) &
                               " AND tm_proanno = " & CLN__STD.NTSCInt(row("et_anno")) &
                               " AND tm_proserie = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(row("et_serie"))) &
                               " AND tm_pronum = " & CLN__STD.NTSCInt(row("et_numdoc"))
                    Me.Execute(strSql, , dbConn)

                    ' se prevista (BusinessDitta CreaLegamiFattProforma) vengono 
                    ' azzerati i riferimenti di partita che puntano alla fattura proforma
                    bFromAzz = CBool(Me.GetSettingBusDitt(CLN__STD.NTSCStr(ds.Tables("TESTA").Rows(0)("codditt")), "BSVEBOLL", "OPZIONI", ".", "CreaLegamiFattProforma", "0", "".PadLeft(1), "0"))

                    If (bFromAzz) Then

                        ' Clears the partita fields (year 0, series ' ', number 0, date NULL) of
                        ' TESTMAG rows of the same type whose partita reference points at this
                        ' document's year, series and number.
                        strSql = "UPDATE testmag" &
                                 " SET tm_annpar = 0," &
                                 " tm_alfpar = ' '," &
                                 " tm_numpar = 0," &
                                 " tm_datpar = NULL" &
                                 " WHERE codditt = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(row("codditt"))) &
                                   " AND tm_tipork = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(row("et_tipork"))) &
                                   " AND tm_annpar = " & CLN__STD.NTSCInt(row("et_anno")) &
                                   " AND tm_alfpar = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(row("et_serie"))) &
                                   " AND tm_numpar = " & CLN__STD.NTSCInt(row("et_numdoc"))
                        Me.Execute(strSql, , dbConn)

                    End If
                End If
            End If

            row = Nothing

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Runs only on update ("U") of a type "A" document that DocumentoPresenteinTabellaACCONTI
    ''' finds; nProgr, passed to that call, is then used as the ac_progr key of the ACCONTI row to
    ''' overwrite.
    ''' </summary>
    Public Overridable Function SalvaDocumento_AggiornaAcconti_1(ByRef ds As DataSet,
                                                                 ByVal strState As String,
                                                                 ByRef dbConn As DbConnection) As Boolean
        Dim nProgr As Integer = 0
        Dim strSql As String = ""

        Try
            Dim row As DataRow
            row = ds.Tables("TESTA").Rows(0)

            ' gestisce gli acconti solo in modifica
            If ((strState = "U") AndAlso (CLN__STD.NTSCStr(row("et_tipork")) = "A")) Then

                ' salva acconti (se il documento è presente nella tabella acconti)
                If (DocumentoPresenteinTabellaACCONTI(CLN__STD.NTSCStr(row("codditt")),
                                                      ds.Tables("TESTA").Rows(0),
                                                      nProgr)) Then

                    ' salva importi e aliquote iva acconto
                    strSql = "UPDATE acconti" &
                             " SET ac_impacc1 = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(row("et_imponib_1")) +
                                                                   CLN__STD.NTSCDec(row("et_imposta_1"))) &
                                ", ac_codciva1 = " & CLN__STD.NTSCInt(row("et_codiva_1")) &
                                ", ac_impacc2 = " & CLN__STD.CDblSQL(CLN__STD.NTSCDec(row("et_imponib_2")) +
                                                                   CLN__STD.NTSCDec(row("et_imposta_2"))) &
                                ", ac_codciva2 = " & CLN__STD.NTSCInt(row("et_codiva_2")) &
                                " WHERE codditt = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(row("codditt"))) &
                                  " AND ac_progr = " & nProgr
                    Me.Execute(strSql, , dbConn)
                End If
            End If

            row = Nothing

            Return True

        Catch ex As Exception
            ' An exception here reports through GestErr and returns False without rolling back, so
            ' any ACCONTI update already run stays in the open transaction.
            CLN__STD.GestErr(ex, Me, "")
            Return False
        End Try

    End Function

End Class
