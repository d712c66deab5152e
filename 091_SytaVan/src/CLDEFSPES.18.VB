Option Strict Off
Option Explicit On

Partial Public Class CLDEFSPES
    Inherits CLD__BASE

    Public Overridable Function RigheConImportiAZeroAggregate_2(ByVal strDitta As String, ByVal lIdelab As Integer, ByRef dttTmp As DataTable) As Boolean
        Const NomeSub As String = "RigheConImportiAZeroAggregate_2"
        '-----------------------------------------
        'Controllo delle righe caricate con importi
        'totali a 0
        '
        'Parametri:
        '
        'strDitta:      la ditta corrente
        'lIdelab:       filtro selezione elaborazione
        '-----------------------------------------
        Dim dttConto As DataTable
        Dim bConsiderareFatCorrRipSoloCliFor As Boolean
        Dim nIndice As Integer
        Dim strSQL As String
        Dim strTipoArr As String
        Dim strTipoArrSQL As String
        Dim strTipoArrFineSQL As String

        bConsiderareFatCorrRipSoloCliFor = CType(GetSettingBusDitt(strDitta, "BSEFSPES", "RECENT", ".", "ConsRigheAZero", "0", " ", "0"), Boolean)

        nIndice = 0
        strSQL = ""
        strTipoArr = "S"  'di default tronca
        strTipoArrSQL = ""
        strTipoArrFineSQL = ""

        dttConto = New DataTable()
        Try
            strSQL = "SELECT spt_arr, spt_formato FROM sptestate WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND spt_idelab = " & lIdelab & " AND spt_formato = 'A'"
            dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            Else
                strTipoArr = CLN__STD.NTSCStr(dttTmp.Rows(0).Item("spt_arr"))
                dttTmp.Clear()
                dttTmp.Dispose()
                Select Case strTipoArr
                    Case "S"
                        strTipoArrSQL = "FLOOR("
                        strTipoArrFineSQL = ")"
                    Case "N"
                        strTipoArrSQL = "ROUND("
                        strTipoArrFineSQL = ", 0)"
                End Select

                strSQL = "SELECT sp_quadro, sp_idenCF, 0 AS Opattive, 0 AS Oppassive, " & _
                         "SUM(" & strTipoArrSQL & "sp_imponibatt" & strTipoArrFineSQL & " + " & _
                               strTipoArrSQL & "sp_impostaatt" & strTipoArrFineSQL & " + " & _
                               strTipoArrSQL & "sp_ivanonespatt" & strTipoArrFineSQL & " + " & _
                               strTipoArrSQL & "sp_impserv" & strTipoArrFineSQL & " + " & _
                               strTipoArrSQL & "sp_imponibvaratt" & strTipoArrFineSQL & " + " & _
                               strTipoArrSQL & "sp_impvaratt" & strTipoArrFineSQL & ") AS TotAttive," & _
                         " SUM (" & strTipoArrSQL & "sp_imponibpass" & strTipoArrFineSQL & " + " & _
                                   strTipoArrSQL & "sp_impostapass" & strTipoArrFineSQL & " + " & _
                                   strTipoArrSQL & "sp_ivanonesppass" & strTipoArrFineSQL & " + " & _
                                   strTipoArrSQL & "sp_imponibvarpass" & strTipoArrFineSQL & " + " & _
                                   strTipoArrSQL & "sp_impvarpass" & strTipoArrFineSQL & ") AS TotPassive" & _
                         " FROM sprighe" & _
                         " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         " AND sp_idelab = " & lIdelab & _
                         " GROUP BY sp_quadro, sp_idenCF"
                dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

                For nIndice = 0 To dttTmp.Rows.Count - 1
                    '- Operazioni attive
                    strSQL = "SELECT COUNT (*) AS Opattive FROM sprighe WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                             " AND sp_idelab = " & lIdelab & _
                             " AND sp_quadro = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dttTmp.Rows(nIndice).Item("sp_quadro"))) & _
                             " AND sp_idenCF = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dttTmp.Rows(nIndice).Item("sp_idenCF")))

                    If bConsiderareFatCorrRipSoloCliFor Then
                        strSQL &= " AND ((sp_tipmov = 'A' AND sp_tipdoc = 'N')" & _
                                   " OR (sp_tipmov = 'V' AND sp_tipdoc IN ('F', 'D'))" & _
                                   " OR (sp_tipmov = 'C' AND sp_tipdoc = 'C'))"

                    End If
                    strSQL &= " GROUP BY sp_quadro, sp_idenCF"

                    If Not bConsiderareFatCorrRipSoloCliFor Then
                        strSQL &= " HAVING SUM(sp_imponibatt + sp_impostaatt + sp_ivanonespatt + sp_impserv + sp_imponibvaratt + sp_impvaratt) <> 0"
                    End If
                    dttConto = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                    If dttConto.Rows.Count > 0 Then
                        dttTmp.Rows(nIndice).Item("Opattive") = CLN__STD.NTSCInt(dttConto.Rows(0).Item("Opattive"))
                    End If
                    dttConto.Clear() : dttConto.Dispose()

                    '- Operazioni passive
                    strSQL = "SELECT COUNT (*) AS Oppassive FROM sprighe WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                             " AND sp_idelab = " & lIdelab & _
                             " AND sp_quadro = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dttTmp.Rows(nIndice).Item("sp_quadro"))) & _
                             " AND sp_idenCF = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dttTmp.Rows(nIndice).Item("sp_idenCF")))
                    If bConsiderareFatCorrRipSoloCliFor Then
                        strSQL &= " AND ((sp_tipmov = 'V' AND sp_tipdoc = 'N') OR (sp_tipmov = 'A' AND sp_tipdoc IN ('F', 'D')))"
                    End If
                    strSQL &= " GROUP BY sp_quadro, sp_idenCF"
                    If Not bConsiderareFatCorrRipSoloCliFor Then
                        strSQL &= " HAVING SUM(sp_imponibpass + sp_impostapass + sp_ivanonesppass + sp_imponibvarpass + sp_impvarpass) <> 0"
                    End If
                    dttConto = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
                    If dttConto.Rows.Count > 0 Then
                        dttTmp.Rows(nIndice).Item("Oppassive") = CLN__STD.NTSCInt(dttConto.Rows(0).Item("Oppassive"))
                    End If
                    dttConto.Clear() : dttConto.Dispose()

                    dttTmp.AcceptChanges()
                Next nIndice

                'Tengo solo quelle che hanno importi totali a 0 e senza fatture correlate
                For nIndice = dttTmp.Rows.Count - 1 To 0 Step -1
                    If ((CLN__STD.NTSCDec(dttTmp.Rows(nIndice).Item("TotAttive")) = 0) And (CLN__STD.NTSCInt(dttTmp.Rows(nIndice).Item("Opattive")) = 0)) And _
                        ((CLN__STD.NTSCDec(dttTmp.Rows(nIndice).Item("TotPassive")) = 0) And (CLN__STD.NTSCInt(dttTmp.Rows(nIndice).Item("Oppassive")) = 0)) = True Then
                    Else
                        dttTmp.Rows(nIndice).Delete()
                    End If
                    dttTmp.AcceptChanges()
                Next nIndice

                If dttTmp.Rows.Count = 0 Then
                    dttTmp.Clear()
                    dttTmp.Dispose()
                    Return False
                End If
                Return True
            End If
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        Finally
            dttConto.Clear() : dttConto.Dispose()
        End Try
    End Function

    Public Overridable Function RigheConImportiAZeroAnalitiche(ByVal strDitta As String, ByVal lIdelab As Integer, ByRef dttTmp As DataTable) As Boolean
        Const NomeSub As String = "RigheConImportiAZeroAnalitiche"

        '-----------------------------------------
        'Controllo delle righe caricate con importi
        '"coinvolti" a 0
        '
        'Parametri:
        '
        'strDitta:      la ditta corrente
        'lIdelab:       filtro selezione elaborazione
        '-----------------------------------------
        Dim nIndice As Integer
        Dim strSQL As String
        Dim strTipoArr As String
        Dim strTipoArrSQL As String
        Dim strTipoArrFineSQL As String

        nIndice = 0
        strSQL = ""
        strTipoArr = "S"  'di default tronca
        strTipoArrSQL = ""
        strTipoArrFineSQL = ""

        Try
            strSQL = "SELECT spt_arr, spt_formato FROM sptestate WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & " AND spt_idelab = " & lIdelab & " AND spt_formato = 'B'"
            dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            End If
            strTipoArr = CLN__STD.NTSCStr(dttTmp.Rows(0).Item("spt_arr"))
            dttTmp.Clear()
            dttTmp.Dispose()

            Select Case strTipoArr
                Case "S"
                    strTipoArrSQL = "FLOOR("
                    strTipoArrFineSQL = ")"
                Case "N"
                    strTipoArrSQL = "ROUND("
                    strTipoArrFineSQL = ", 0)"
            End Select

            strSQL = "SELECT sp_quadro, sp_idenCF, sp_conto" & _
                     " FROM sprighe" & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND sp_idelab = " & lIdelab & _
                     " AND (" & strTipoArrSQL & "ABS(sp_imponibatt)" & strTipoArrFineSQL & " + " & _
                               strTipoArrSQL & "ABS(sp_impostaatt)" & strTipoArrFineSQL & " + " & _
                               strTipoArrSQL & "ABS(sp_ivanonespatt)" & strTipoArrFineSQL & " + " & _
                               strTipoArrSQL & "ABS(sp_impserv)" & strTipoArrFineSQL & " + " & _
                               strTipoArrSQL & "ABS(sp_imponibvaratt)" & strTipoArrFineSQL & " + " & _
                               strTipoArrSQL & "ABS(sp_impvaratt)" & strTipoArrFineSQL & " + " & _
                               strTipoArrSQL & "ABS(sp_imponibpass)" & strTipoArrFineSQL & " + " & _
                               strTipoArrSQL & "ABS(sp_impostapass)" & strTipoArrFineSQL & " + " & _
                               strTipoArrSQL & "ABS(sp_ivanonesppass)" & strTipoArrFineSQL & " + " & _
                               strTipoArrSQL & "ABS(sp_imponibvarpass)" & strTipoArrFineSQL & " + " & _
                               strTipoArrSQL & "ABS(sp_impvarpass)" & strTipoArrFineSQL & ") = 0" & _
                     " ORDER BY sp_quadro, sp_idenCF, sp_conto"
            dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function RigheConImportiAZeroSpeciali(ByVal strDitta As String, ByVal lIdelab As Integer, ByRef dttTmp As DataTable) As Boolean
        Const NomeSub As String = "RigheConImportiAZeroSpeciali"

        '-----------------------------------------
        'Controllo delle righe caricate con importi
        '"coinvolti" a 0
        '
        'Parametri:
        '
        'strDitta:      la ditta corrente
        'lIdelab:       filtro selezione elaborazione
        '-----------------------------------------
        Dim nIndice As Integer
        Dim strSQL As String

        nIndice = 0
        strSQL = ""

        Try
            strSQL = "SELECT sp_quadro, sp_idenCF, sp_conto" & _
                     " FROM sprighe" & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND sp_idelab = " & lIdelab & _
                     " AND sp_quadro IN ('FA', 'SA')" & _
                     " AND (sp_imponibatt + sp_impostaatt + sp_ivanonespatt + sp_impserv + sp_imponibvaratt + sp_impvaratt + sp_imponibpass + sp_impostapass + sp_ivanonesppass + sp_imponibvarpass + sp_impvarpass) = 0" & _
                     " ORDER BY sp_quadro, sp_idenCF, sp_conto"

            dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function RigheConSingoliImportiAZero(ByVal strDitta As String, ByVal lIdelab As Integer, ByRef dttTmp As DataTable) As Boolean
        Const NomeSub As String = "RigheConSingoliImportiAZero"

        '-----------------------------------------
        'Controllo delle righe caricate con qualche importo
        'negativo
        '
        'Parametri:
        '
        'strDitta:      la ditta corrente
        'lIdelab:       filtro selezione elaborazione
        '-----------------------------------------
        Dim nIndice As Integer
        Dim strSQL As String
        Dim strFormato As String

        nIndice = 0
        strSQL = ""
        strFormato = ""

        Try
            strSQL = "SELECT spt_arr, spt_formato FROM sptestate WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND spt_idelab = " & lIdelab

            dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            strFormato = CLN__STD.NTSCStr(dttTmp.Rows(0).Item("spt_formato"))
            dttTmp.Clear()
            dttTmp.Dispose()

            Select Case strFormato
                Case "A"
                    strSQL = "SELECT sp_quadro, sp_idenCF" & _
                             " FROM sprighe" & _
                             " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                             " AND sp_idelab = " & lIdelab & _
                             " GROUP BY sp_quadro, sp_idenCF" & _
                             " HAVING (SUM(sp_imponibatt) < 0 OR SUM(sp_impostaatt) < 0" & _
                             " OR SUM(sp_ivanonespatt) < 0 OR SUM(sp_impserv) < 0" & _
                             " OR SUM(sp_imponibvaratt) < 0 OR SUM(sp_impvaratt) < 0" & _
                             " OR SUM(sp_imponibpass) < 0 OR SUM(sp_impostapass) < 0" & _
                             " OR SUM(sp_ivanonesppass) < 0 OR SUM(sp_imponibvarpass) < 0" & _
                             " OR SUM(sp_impvarpass) < 0)"
                Case Else
                    strSQL = "SELECT sp_quadro, sp_idenCF" & _
                             " FROM sprighe" & _
                             " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                             " AND sp_idelab = " & lIdelab & _
                             " AND sp_quadro IN ('FE', 'FR', 'DF', 'FN', 'SE')" & _
                             " AND (sp_imponibatt < 0 OR sp_impostaatt < 0" & _
                             " OR sp_ivanonespatt < 0 OR sp_impserv < 0" & _
                             " OR sp_imponibvaratt < 0 OR sp_impvaratt < 0" & _
                             " OR sp_imponibpass < 0 OR sp_impostapass < 0" & _
                             " OR sp_ivanonesppass < 0 OR sp_imponibvarpass < 0" & _
                             " OR sp_impvarpass < 0)" & _
                             " ORDER BY sp_quadro, sp_idenCF"
            End Select
            dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function RigheConNumdocAZero(ByVal strDitta As String, ByVal lIdelab As Integer, ByRef dttTmp As DataTable) As Boolean
        Const NomeSub As String = "RigheConNumdocAZero"

        '-----------------------------------------
        'Controllo se esistono righe con numero
        'documento a 0 caricate come fatture
        'emesse o registrazioni
        '
        'Parametri:
        '
        'strDitta:      la ditta corrente
        'lIdelab:       filtro selezione elaborazione
        '-----------------------------------------
        Dim strSQL As String

        strSQL = ""

        Try
            strSQL = "SELECT TOP 1 sp_quadro, sp_idenCF, sp_conto" & _
                     " FROM sprighe" & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND sp_idelab = " & lIdelab & _
                     " AND sp_quadro IN ('FE', 'NE')" & _
                     " AND sp_numdoc = 0" & _
                     " ORDER BY codditt, sp_progr"

            dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function RitornaPI_CFNonPresenti(ByVal strDitta As String, ByVal lIdelab As Integer, ByVal nTmp As Integer, ByRef dttTmp As DataTable) As Boolean
        Const NomeSub As String = "RitornaPI_CFNonPresenti"

        '-----------------------------------------
        'Esegue la query che ritorna le partite iva 
        'o i codici fiscali non presenti nei records, 
        'che è bloccante per eseguire o meno le 
        'lavorazioni
        '
        'Parametri:
        '
        'strDitta:      la ditta corrente
        'lIdelab:       filtro selezione elaborazione
        'nTmp:          tipo archivio (1=clienti,
        '               2=fornitori, oppure 3=emessi
        '                    registrazioni)
        '-----------------------------------------
        Dim strSQL As String

        strSQL = ""

        Try
            strSQL = "SELECT sp_quadro, sp_idenCF, sp_conto FROM sprighe" & _
                     " WHERE sprighe.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND sp_idelab = " & lIdelab

            Select Case nTmp
                Case 1
                    'clienti
                    strSQL = strSQL & " AND sp_quadro IN ('FA', 'FE', 'NE')" & _
                                     " AND (sp_pariva IS NULL OR LTRIM(RTRIM(sp_pariva)) = '')" & _
                                     " AND (sp_codfis IS NULL OR LTRIM(RTRIM(sp_codfis)) = '')" & _
                                     " AND sp_riepilogativo = 'N'"
                Case 2
                    'fornitori
                    strSQL = strSQL & " AND sp_quadro IN ('SA', 'DF')" & _
                                     " AND (sp_codfis IS NULL OR LTRIM(RTRIM(sp_codfis)) = '')"
                Case 3
                    'emessi
                    strSQL = strSQL & " AND sp_quadro IN ('FR', 'NR')" & _
                                     " AND (sp_pariva IS NULL OR LTRIM(RTRIM(sp_pariva)) = '')" & _
                                     " AND sp_riepilogativo = 'N'"
            End Select

            strSQL = strSQL & " GROUP BY sp_quadro, sp_idenCF, sp_conto"

            dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

    Public Overridable Function RitornaPI_CFPresenti(ByVal strDitta As String, ByVal lIdelab As Integer, ByVal nTmp As Integer, ByRef dttTmp As DataTable) As Boolean
        Const NomeSub As String = "RitornaPI_CFPresenti"

        '-----------------------------------------
        'Esegue la query che ritorna le partite iva 
        'o i codici fiscali presenti nei records, 
        'utile nel momento in cui, nelle fatture 
        'correlate di revisione è indicata la PI o
        'CF errata
        '
        'Parametri:
        '
        'strDitta:      la ditta corrente
        'lIdelab:       filtro selezione elaborazione
        'nTmp:          tipo archivio (1=clienti,
        '               2=fornitori, oppure 3=emessi
        '                    registrazioni)
        '-----------------------------------------
        Dim strSQL As String

        strSQL = ""

        Try
            strSQL = "SELECT sp_quadro, sp_idenCF, sp_conto,"

            Select Case nTmp
                Case 1
                    strSQL = strSQL & " sp_pariva, sp_codfis"
                Case 2
                    strSQL = strSQL & " sp_codfis"
                Case 3
                    strSQL = strSQL & " sp_pariva"
            End Select

            strSQL = strSQL & " FROM sprighe WHERE sprighe.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                              " AND sp_idelab = " & lIdelab

            Select Case nTmp
                Case 1
                    'clienti
                    strSQL = strSQL & " AND sp_quadro IN ('FA', 'FE', 'NE')" & _
                                     " AND (sp_pariva IS NOT NULL OR sp_codfis IS NOT NULL)" & _
                                     " AND sp_riepilogativo = 'N'"
                Case 2
                    'fornitori
                    strSQL = strSQL & " AND sp_quadro IN ('SA', 'DF') AND sp_codfis IS NOT NULL"
                Case 3
                    'emessi
                    strSQL = strSQL & " AND sp_quadro IN ('FR', 'NR')" & _
                                     " AND sp_pariva IS NOT NULL" & _
                                     " AND sp_riepilogativo = 'N'"
            End Select

            strSQL = strSQL & " GROUP BY sp_quadro, sp_idenCF, sp_conto,"

            Select Case nTmp
                Case 1
                    strSQL = strSQL & " sp_pariva, sp_codfis"
                Case 2
                    strSQL = strSQL & " sp_codfis"
                Case 3
                    strSQL = strSQL & " sp_pariva"
            End Select

            dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            If dttTmp.Rows.Count = 0 Then
                dttTmp.Clear()
                dttTmp.Dispose()
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSQL, oApp.InfoError, "", False))
        End Try
    End Function

End Class
