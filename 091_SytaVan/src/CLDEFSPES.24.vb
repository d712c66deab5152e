' Data access for tax-return elaborations: a header table (sptestate) and a detail table
' (sprighe), both keyed by company code and elaboration id, plus lookups on VAT movements,
' registry history and statistics tables. Every method builds its SQL as text, quoting strings
' with CStrSQL and dates with CDataSQL, and runs it through OpenRecordset or Execute. Any
' exception is rethrown as NTSException, with GestError given the SQL text last built. Duplication
' copies the header and then its rows under a new id. Saving an existing elaboration deletes its
' rows and header first and then reinserts both from the caller's tables.
Imports SytaVan.CLN__STD
Imports SytaVan.CLDPARAM
Imports SytaVan.CLE__APP
Imports SytaVan.CLDU_SCR
Imports System.DateTime
Imports SytaVan.CLN_OPEDIT
Imports ClsFileSystem_NTS
Imports SytaVan.ClsGestFiles
Imports System.Data.SqlClient
Partial Public Class CLDEFSPES
    Inherits CLD__BASE

#Region "Metodi Pubblici"
    ''' <summary>
    ''' Copies elaboration lIdelabOrig as a new one. Each copy uses INSERT ... SELECT on the
    ''' original rows, with literals in place of a few columns. It returns False and copies no rows
    ''' if no header row was inserted. The new id is passed back in lNewIdelab only on success.
    ''' </summary>
    Public Function DuplicaElaborazione(ByVal strDitta As String, ByVal lIdelabOrig As Integer, ByVal strDescriz As String, _
                                       ByVal strTipocom As String, ByVal strProtcom As String, ByVal lProtdoc As Integer, ByRef lNewIdelab As Integer) As Boolean
        Dim sSQL As String = ""
        Dim num_righe As Integer = 0
        Dim dtbTmp As New DataTable
        Dim lRetNum As Integer = 0
        Dim sFields As String = ""
        Dim sValues As String = ""
        Try
            '
            lRetNum = LegNuma(strDitta, "$$", " ", 0, True)
            lRetNum = AggNuma(strDitta, "$$", " ", 0, lRetNum, True, False, "", Nothing)
            '
            sSQL = "SELECT * FROM sptestate WHERE codditt = " & CStrSQL(strDitta) & " AND spt_idelab = " & lIdelabOrig
            dtbTmp = OpenRecordset(sSQL)
            ' The column list is taken from a full header row, so the insert covers every spt_
            ' column. The later trimming expects this list to be wrapped in parentheses.
            sFields = GetQueryInsertField(dtbTmp, "spt_")
            '
            dtbTmp.Clear()
            dtbTmp.Dispose()
            sValues = sFields
            '
            sValues = Mid(sValues, 1, InStr(1, sValues.ToLower, "spt_idelab") - 1) & _
                    lRetNum & _
                    Mid(sValues, InStr(1, sValues.ToLower, "spt_idelab") + 10)
            sValues = Mid(sValues, 1, InStr(1, sValues.ToLower, "spt_descriz") - 1) & _
                   CStrSQL(strDescriz) & _
                    Mid(sValues, InStr(1, sValues.ToLower, "spt_descriz") + 11)
            sValues = Mid(sValues, 1, InStr(1, sValues.ToLower, "spt_tipocom") - 1) & _
                   CStrSQL(strTipocom) & _
                   Mid(sValues, InStr(1, sValues.ToLower, "spt_tipocom") + 11)
            sValues = Mid(sValues, 1, InStr(1, sValues.ToLower, "spt_protcom") - 1) & _
                   CStrSQL(strProtcom) & _
                   Mid(sValues, InStr(1, sValues.ToLower, "spt_protcom") + 11)
            sValues = Mid(sValues, 1, InStr(1, sValues.ToLower, "spt_protdoc") - 1) & _
                   lProtdoc & _
                   Mid(sValues, InStr(1, sValues.ToLower, "spt_protdoc") + 11)
            '
            sValues = sValues.Trim
            ' Removing the outer parentheses turns the list into a plain SELECT column list for
            ' the INSERT ... SELECT below.
            If Left(sValues, 1) = "(" Then
                sValues = Mid(sValues, 2)
            End If
            If Right(sValues, 1) = ")" Then
                sValues = Mid(sValues, 1, sValues.Length - 1)
            End If
            '
            sSQL = "INSERT INTO sptestate " & sFields & " SELECT " & sValues & " FROM sptestate WHERE codditt = " & CStrSQL(strDitta) & " AND spt_idelab = " & lIdelabOrig
            num_righe = Execute(sSQL)
            If num_righe = 0 Then
                Return False
            End If
            '
            sSQL = "SELECT * FROM sprighe WHERE codditt = " & CStrSQL(strDitta) & " AND sp_idelab = " & lIdelabOrig
            dtbTmp = OpenRecordset(sSQL)
            '
            sFields = GetQueryInsertField(dtbTmp, "sp_")
            sValues = sFields
            sValues = Mid(sValues, 1, InStr(1, sValues.ToLower, "sp_idelab") - 1) & _
                    lRetNum & _
                    Mid(sValues, InStr(1, sValues.ToLower, "sp_idelab") + 9)
            sValues = sValues.Trim
            If Left(sValues, 1) = "(" Then
                sValues = Mid(sValues, 2)
            End If
            If Right(sValues, 1) = ")" Then
                sValues = Mid(sValues, 1, sValues.Length - 1)
            End If
            ' Rows are copied one statement at a time, each selecting its source by sp_progr. The
            ' count from each Execute is not checked.
            For rowidx As Integer = 0 To dtbTmp.Rows.Count - 1
                sSQL = "INSERT INTO sprighe " & sFields & " SELECT " & sValues & " FROM sprighe WHERE codditt = " & CStrSQL(strDitta) & " AND sp_progr = " & NTSCInt(dtbTmp.Rows(rowidx)("sp_progr")) & " AND sp_idelab = " & lIdelabOrig
                Execute(sSQL)
            Next rowidx
            dtbTmp.Clear()
            dtbTmp.Dispose()
            lNewIdelab = lRetNum
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))
        Finally
            dtbTmp.Clear()
            dtbTmp.Dispose()
        End Try
    End Function

    '
    '    Named:  GeneraFileCheckNoteCred
    '    Input:  Nome ditta, id elaborazione
    '    Output: True/False in base all'esito
    '
    Public Overridable Function GeneraFileCheckNoteCred(ByVal strDitta As String, ByVal lIdelab As Integer) As Boolean
        Dim sSQL As String = ""
        Dim dtbTmp As New DataTable
        '
        Try
            '
            '#######Se vi sono note di credito su campi variazioni non condivise non si genera il check########
            sSQL = "SELECT TOP 1 * FROM sprighe WHERE sprighe.codditt = " & CStrSQL(strDitta) & _
                   " AND sp_idelab = " & lIdelab & _
                   " AND sp_tipdoc = 'N'" & _
                   " AND ((sp_tipmov = 'V' AND (sp_imponibvaratt <> 0" & _
                   " OR sp_impvaratt <> 0)) " & _
                   " OR (sp_tipmov = 'A' AND (sp_imponibvarpass <> 0" & _
                   " OR sp_impvarpass <> 0)))"
            dtbTmp = OpenRecordset(sSQL)
            If dtbTmp.Rows.Count > 0 Then
                Return False
            End If
            '#######Se vi sono note di credito nei soli quadri FN o SE non si genera il check########
            sSQL = "SELECT TOP 1 * FROM sprighe WHERE sprighe.codditt = " & CStrSQL(strDitta) & _
                   " AND sp_idelab = " & lIdelab & _
                   " AND sp_tipdoc IN ('N', 'D')" & _
                   " AND sp_quadro IN ('FN', 'SE')"
            dtbTmp = OpenRecordset(sSQL)
            If dtbTmp.Rows.Count > 0 Then
                Return False
            End If
            '#######Se vi sono note di credito nel quadro FN di BL non si genera il check########
            sSQL = "SELECT TOP 1 * FROM sprighe WHERE sprighe.codditt = " & CStrSQL(strDitta) & _
                   " AND sp_idelab = " & lIdelab & _
                   " AND sp_tipdoc IN ('N', 'D')" & _
                   " AND sp_quadro = 'BL'" & _
                   " AND sp_tipopbl IN ('B', 'C')"
            dtbTmp = OpenRecordset(sSQL)
            If dtbTmp.Rows.Count > 0 Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))
        Finally
            dtbTmp.Clear()
            dtbTmp.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Loads the year's VAT movements that are not already referenced by elaboration lIdelab. They
    ''' go into table "MOVIVA" of ds on the DBAZI database, ordered by date, number and row. Amounts
    ''' on side 'A' are negated, so 100 becomes -100 in xx_importo and xx_imponib. nAnno is only
    ''' read.
    ''' </summary>
    Public Overridable Function GetDatiRegEscluse(ByVal strDitta As String, ByVal lIdelab As Integer, ByRef nAnno As Integer, ByRef ds As DataSet) As Boolean
        Dim sSQL As String = ""
        Try
            sSQL = "SELECT moviva.*," & _
                          " CASE WHEN mi_darave = 'A' THEN mi_importo * -1 ELSE mi_importo END AS xx_importo," & _
                          " CASE WHEN mi_darave = 'A' THEN mi_imponib * -1 ELSE mi_imponib END AS xx_imponib," & _
                          " tb_desciva AS xx_codiva," & _
                          " an_descr1 AS xx_contocf," & _
                          " tb_descauc AS xx_causale," & _
                          " an_stato," & _
                          " an_tpsogiva," & _
                          " an_codnscol" & _
                    " FROM moviva" & _
                    " LEFT JOIN tabciva" & _
                    " ON moviva.mi_codiva = tabciva.tb_codciva" & _
                    " LEFT JOIN anagra" & _
                    " ON moviva.codditt = anagra.codditt AND moviva.mi_contocf = anagra.an_conto" & _
                    " LEFT JOIN tabcauc" & _
                    " ON moviva.mi_causale = tabcauc.tb_codcauc" & _
                    " WHERE moviva.codditt = " & CStrSQL(strDitta) & _
                      " AND YEAR(mi_datreg) = " & nAnno & _
                      " AND (mi_tregiva = 'A' OR (mi_tregiva = 'V' AND tb_tipreg2 = ' ') OR mi_tregiva = 'C') AND mi_tipoivaed <> 'P'" & _
                      " AND CONVERT(varchar(8), mi_datreg, 112) + CAST(mi_numreg AS varchar(10)) NOT IN" & _
                            " (SELECT CONVERT(varchar(8), sp_datregpn, 112) + CAST(sp_numregpn AS varchar(10)) FROM sprighe" & _
                              " WHERE codditt = " & CStrSQL(strDitta) & _
                                " AND sp_idelab = " & lIdelab & _
                                " AND sp_datregpn IS NOT NULL)" & _
                    " ORDER BY mi_datreg, mi_numreg, mi_riga"
            ds = OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, "MOVIVA", Nothing, Nothing)
            '
            Return True
            '
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' True when the header of the elaboration has spt_quadroSE set to 'S'. False when that flag
    ''' differs or the header is missing.
    ''' </summary>
    Public Function IsAcquistiRSM(ByVal strDitta As String, ByVal lIdelab As Integer) As Boolean
        Dim sSQL As String = ""
        Try

            sSQL = "SELECT spt_idelab FROM sptestate" & _
                   " WHERE codditt = " & CStrSQL(strDitta) & _
                   " AND spt_idelab = " & lIdelab & _
                   " AND spt_quadroSE = 'S'"
            If OpenRecordset(sSQL).Rows.Count > 0 Then Return True
            Return False
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' True if the company has at least one header whose spt_tipocom is not 'A'. Headers with 'A'
    ''' are ignored.
    ''' </summary>
    Public Function ElaborazioniEsistenti(ByVal strDitta As String) As Boolean
        Dim dtbTmp As New DataTable
        Dim sSQL As String = ""
        Try
            sSQL = "SELECT TOP 1 spt_idelab FROM sptestate WHERE codditt = " & CStrSQL(strDitta) & _
                    " AND spt_tipocom <> 'A'"

            dtbTmp = OpenRecordset(sSQL)
            If dtbTmp.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))
        Finally
            dtbTmp.Clear()
            dtbTmp.Dispose()
        End Try
    End Function
    '
    '    Named:  RitornaDatiDaANASTO
    '    Input:  Nome Ditta, codice anagrafica e data
    '    Output: true/false, datatable d uscita
    '
    Public Function RitornaDatiDaANASTO(ByVal strDitta As String, ByVal lCodanag As Integer, ByVal strData As String, ByRef dttOut As DataTable) As Boolean
        Dim sSQL As String = ""
        Try
            sSQL = "SELECT TOP 1 * FROM anasto WHERE as_codanag = " & lCodanag & _
                   " AND as_datini <= " & CDataSQL(strData) & " AND as_datfin >= " & CDataSQL(strData) & _
                   " ORDER BY as_datfin DESC"

            dttOut = OpenRecordset(sSQL)
            If dttOut.Rows.Count = 0 Then
                dttOut.Clear()
                dttOut.Dispose()
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' dttTmp is assigned even when empty. The return value tells whether the header exists.
    ''' </summary>
    Public Overridable Function RitornaDatiTestata(ByVal strDitta As String, ByVal lIdelab As Integer, ByRef dttTmp As DataTable) As Boolean
        Dim sSQL As String = ""
        '
        Try
            sSQL = "SELECT * FROM sptestate WHERE codditt = " & CStrSQL(strDitta) & _
                  " AND spt_idelab = " & lIdelab
            dttTmp = OpenRecordset(sSQL)

            If dttTmp.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Among tabstat rows with the given tb_cod770, returns the description of the lowest
    ''' tb_codstat, or "" when none match.
    ''' </summary>
    Public Overridable Function RitornaTabstat(ByVal nCod770 As Integer) As String
        Dim dtbTmp As New DataTable
        Dim sSQL As String = ""
        Dim strRet As String
        Try
            strRet = ""

            sSQL = "SELECT TOP 1 tb_desstat" & _
                    " FROM tabstat WHERE tb_cod770 = " & nCod770 & _
                    " ORDER BY tb_codstat"
            dtbTmp = OpenRecordset(sSQL)
            If dtbTmp.Rows.Count > 0 Then
                strRet = NTSCStr(dtbTmp.Rows(0)("tb_desstat"))
            Else
                strRet = ""
            End If
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))
        Finally
            dtbTmp.Clear()
            dtbTmp.Dispose()
        End Try
        Return strRet
    End Function

    ''' <summary>
    ''' Writes an elaboration from in-memory tables. When bNew is False, the old rows and header are
    ''' deleted first. The id for the delete comes from the first SPRIGHE row, so that table must
    ''' hold at least one row or the method throws. Header rows are then inserted, then the
    ''' description is applied, then detail rows are inserted.
    ''' </summary>
    Public Overridable Function SalvaElaborazione(ByVal strDitta As String, ByVal bNew As Boolean, ByVal strDescriz As String, _
                                                  ByRef dttTestata As DataTable, ByRef ds As DataSet) As Boolean
        Dim i As Integer = 0
        Dim sSQL As String = ""
        Dim sSQL1 As String = ""
        Try

            '________________intestazione_______________
            '
            '-------In caso di aggiornamento, deve prima cancellare
            '       migliora la sicurezza nel uso dell'applicazione
            If Not bNew Then
                sSQL = "DELETE FROM sprighe WHERE codditt = " & CStrSQL(strDitta) & " AND sp_idelab = " & CLN__STD.NTSCInt(ds.Tables("SPRIGHE").Rows(0)("sp_idelab"))
                Execute(sSQL)
                '
                sSQL = "DELETE FROM sptestate WHERE codditt = " & CStrSQL(strDitta) & " AND spt_idelab = " & CLN__STD.NTSCInt(ds.Tables("SPRIGHE").Rows(0)("sp_idelab"))
                Execute(sSQL)
            End If
            ' The column list is built once and reused for each row's VALUES clause.
            sSQL1 = "INSERT INTO sptestate " & GetQueryInsertField(dttTestata, "spt_") & " VALUES "
            For i = 0 To dttTestata.Rows.Count - 1
                sSQL = sSQL1 & GetQueryInsertValue(dttTestata, dttTestata.Rows(i), "spt_")
                Execute(sSQL)
            Next
            '
            If dttTestata.Rows.Count > 0 And strDescriz.Trim <> "" Then
                sSQL = "UPDATE sptestate SET " & _
                         "spt_descriz = " & CStrSQL(strDescriz) & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND spt_idelab = " & CLN__STD.NTSCInt(dttTestata.Rows(0)("spt_idelab"))
                Execute(sSQL)
            End If

            '
            '   Ciclo sul dataset dei dettagli
            '
            '________________dettagli_______________
            '
            If NTSCInt(Left(DirectCast(oApp.Db, CLA__DBAS).Release.ToString, 2)) < 21 Then
                '##############Cancello eventuale campo sp_ftfg nei casi di aggiornamento da versioni precedenti alla 13
                If ds.Tables("SPRIGHE").Columns.Contains("sp_ftfg") Then
                    ds.Tables("SPRIGHE").Columns.Remove("sp_ftfg")
                    ds.Tables("SPRIGHE").AcceptChanges()
                End If
                For i = 0 To ds.Tables("SPRIGHE").Rows.Count - 1
                    With ds.Tables("SPRIGHE").Rows(i)
                        '###### 19-12-2011   il campo sp_indirest da 50 va messo a non piu di 50 caratteri
                        If NTSCStr(.Item("sp_indirest")).Length > 50 Then .Item("sp_indirest") = Left(NTSCStr(.Item("sp_indirest")), 50)
                    End With
                Next i
                ds.Tables("SPRIGHE").AcceptChanges()
            Else
                '##############Aggiungo eventuale campo sp_ftfg nei casi di aggiornamento da versione 13 o superiori
                If Not ds.Tables("SPRIGHE").Columns.Contains("sp_ftfg") Then
                    ds.Tables("SPRIGHE").Columns.Add("sp_ftfg", GetType(String))
                    ds.Tables("SPRIGHE").AcceptChanges()
                End If
                For i = 0 To ds.Tables("SPRIGHE").Rows.Count - 1
                    With ds.Tables("SPRIGHE").Rows(i)
                        ' Blank or missing sp_ftfg values default to "N".
                        If NTSCStr(.Item("sp_ftfg")).Trim = "" Then .Item("sp_ftfg") = "N"
                    End With
                Next i
                ds.Tables("SPRIGHE").AcceptChanges()
            End If
            '
            sSQL1 = "INSERT INTO sprighe " & GetQueryInsertField(ds.Tables("SPRIGHE"), "sp_") & " VALUES "
            For i = 0 To ds.Tables("SPRIGHE").Rows.Count - 1
                sSQL = sSQL1 & GetQueryInsertValue(ds.Tables("SPRIGHE"), ds.Tables("SPRIGHE").Rows(i), "sp_")
                Execute(sSQL)
            Next

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Saves nothing and returns True. It is Overridable, so a derived class can replace it.
    ''' </summary>
    Public Overridable Function SalvaElaborazioneQuadroTU(ByVal strDitta As String, ByVal lIdelab As Integer) As Boolean
        Dim sSQL As String = ""
        Try
            '
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))
        End Try
    End Function

    '
    '    Named:  SalvaSPTESTATE_Annullamento
    '    Input:  lIdElab
    '    Output: False se la funzione fallisce
    '    Note:   Genero un nuovo elemento di defspes di annullamento
    '
    Public Overridable Function SalvaSPTESTATE_Annullamento(ByVal strDitta As String, ByVal lIdelab As Integer, _
                                                            ByVal strDescriz As String, _
                                                            ByVal nAnno As Integer, ByVal nMese As Integer, _
                                                            ByVal strProtcom As String, ByVal lProtdoc As Integer) As Boolean
        Dim sSQL As String = ""
        Dim dtbTmp As New DataTable
        Try
            '
            sSQL = "SELECT TOP 0 * FROM sptestate"
            dtbTmp = OpenRecordset(sSQL)
            dtbTmp.Clear()
            dtbTmp.Dispose()
            '
            sSQL = "INSERT INTO sptestate" & _
                    GetQueryInsertField(dtbTmp, "spt_") & _
                   "VALUES (" & _
                    CStrSQL(strDitta) & ", " & _
                    lIdelab & ", " & _
                    CDataSQL(Now.ToShortDateString) & ", " & _
                    CStrSQL(strDescriz) & ", " & _
                    nAnno & ", " & _
                    nMese & ", " & _
                   "'A', " & _
                    CStrSQL(strProtcom) & ", " & _
                    lProtdoc & ", " & _
                   "'A', " & _
                   "'N', 'N', 'N', 'N', " & _
                   "'N', 'N', 'N', 'N', " & _
                   "'N', 'N', 'N', 'N', " & _
                   "'A', 0, NULL, NULL, NULL, 0, 0, NULL, NULL, " & _
                   "'M', NULL, NULL, NULL, NULL, NULL, 0, NULL, NULL, NULL, NULL, NULL, " & _
                   "'M', NULL, NULL, NULL, NULL, 0, 0, NULL)"
            Execute(sSQL)
            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))
        Finally
            dtbTmp.Clear()
            dtbTmp.Dispose()
        End Try
    End Function
#End Region

End Class
