' Reads and updates spare-part, document, article, lead, contract and company data for one company
' code, strDitta, through OpenRecordset and Execute. Most methods run one query, fill a ByRef
' DataSet or DataTable and return True; any exception is rethrown as NTSException, built by
' GestError with the SQL text being run. The spare-part methods also work on a caller-owned
' DataSet dsGchi with tables RICAMBI, NNRICAMBI, ATTPREVC and ATTCONSC. GetRicambiDaScaricare
' picks RICAMBI rows by filter. AggiornaNnRicambiRirerimScarico and
' AggiornaStornaNnRicambiRirerimScarico write the same values to NNRICAMBI in the database and to
' the matching in-memory rows, then accept those rows' changes. ElencoCodiciNumerici normalises
' comma-separated code lists before they go into an IN clause.
Partial Public Class CLDCSGCHI
    Inherits CLD__BASE


    '**************************************************************************************************************************
    ' Name			    : GetRicambiDaScaricare
    ' Description       : Riaorna la tabella dei ricambi da scrivere a magazzino 
    '**************************************************************************************************************************
    Public Overridable Function GetRicambiDaScaricare(ByVal strDitta As String, ByVal lCodchia As Integer, _
                                                      ByVal strAP_CODATTP As String, _
                                                      ByVal strElencoRicambi As String, _
                                                      ByVal bCaAddebitaRicambi As Boolean, _
                                                      ByRef dsGchi As DataSet, _
                                                      ByRef dtrRic As DataRow()) As Boolean

        ' Returns through dtrRic the RICAMBI rows of dsGchi whose ri_codchia is lCodchia, whose
        ' ri_codattp is strAP_CODATTP and whose ri_codrica is in strElencoRicambi, narrowed
        ' further by the charging mode. The database is read only for the list of ri_tipoadde
        ' values. The filter itself runs through DataTable.Select, so the returned rows are the
        ' table's own rows, and editing them edits dsGchi.
        Dim hashtable As System.Data.DataTable
        Dim strSql As String = ""
        Dim i As Integer
        ' Holds the comma-separated list of charge types for the IN clause. It stays empty when
        ' bCaAddebitaRicambi is False, because the list is not used then.
        Dim strTipoadde As String
        Dim Vte() As String = Nothing

        ' Created before the Try so that the Finally block can call Clear even when the charging
        ' branch, which reassigns it, is skipped.
        hashtable = New System.Data.DataTable
        strTipoadde = ""
        i = 0
        Try

            'Costruzione filtro tipo addebito
            If bCaAddebitaRicambi = True Then
                strSql = "SELECT tb_constaddfic FROM tabpecs WHERE codditt = " & _
                    CLN__STD.CStrSQL(strDitta) & " AND tb_codpecs = 1"

                hashtable = Me.OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, Nothing)
                If hashtable.Rows.Count > 0 Then
                    ' tb_constaddfic holds charge types separated by ';'. Each piece goes through
                    ' CStrSQL and gets ', ' appended, so the text P;Q yields two entries in the
                    ' same shape as the default below.
                    Vte = NTSCStr(hashtable.Rows(0)("tb_constaddfic")).Split(CChar(";"))
                    For i = 0 To Vte.Length - 1
                        strTipoadde = strTipoadde & CLN__STD.CStrSQL(Vte(i)) & ", "
                    Next
                    ' Split returns at least one piece, so here the string ends with ', ', and the
                    ' last two characters cut off are that separator.
                    If strTipoadde.Length > 0 Then
                        strTipoadde = strTipoadde.Substring(0, strTipoadde.Length - 2)
                    End If
                Else
                    ' With no tabpecs row for key 1, the filter falls back to the two types P and
                    ' Q.
                    strTipoadde = "'P', 'Q'"
                End If

                ' The lookup row is not needed once the type list is built.
                hashtable.Clear()
            End If

            ' From here on strSql is a DataTable.Select filter expression, not a database query,
            ' so the column names refer to RICAMBI in dsGchi. strAP_CODATTP is concatenated
            ' unquoted and is compared exactly as passed. The code list is normalised by
            ' ElencoCodiciNumerici first.
            strSql = "ri_codchia = " & lCodchia & _
                     " AND ri_codattp = " & strAP_CODATTP & _
                     " AND ri_codrica IN (" & ElencoCodiciNumerici(strElencoRicambi) & ")"

            ' When parts are charged, a row qualifies if ri_fatturato is 'N', ri_scamat is 'S' and
            ' ri_tipoadde is one of the configured types. Otherwise a row qualifies only while
            ' ri_scamat is 'N'.
            If bCaAddebitaRicambi = True Then
                strSql = strSql & " AND ri_fatturato = 'N' AND ri_scamat = 'S'" & _
                                  " AND ri_tipoadde IN (" & strTipoadde & ")"
            Else
                strSql = strSql & " AND ri_scamat = 'N'"
            End If

            ' Select returns an empty array rather than Nothing when no row matches, so callers
            ' can rely on dtrRic.Length.
            dtrRic = dsGchi.Tables("RICAMBI").Select(strSql)

            Return True
        Catch ex As Exception
            ' Depending on where the failure happened, strSql holds either the tabpecs query or
            ' the filter expression, and that text goes into the error report.
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError, "", False))
        Finally
            hashtable.Clear()
        End Try
    End Function

    '**************************************************************************************************************************
    '   Impegno ricambio 
    '**************************************************************************************************************************
    Public Overridable Function RicambioGetMovordImpegno(ByVal strDitta As String, _
                                     ByRef dtrRic As DataRow, _
                                     ByRef dttOut As DataTable) As Boolean

        ' Loads into dttOut the movord rows whose key (company, mo_tipork, mo_anno, mo_serie,
        ' mo_numord, mo_riga) matches the ri_mo* reference columns of the spare-part row dtrRic,
        ' which is only read here. Text keys go through CStrSQL. Numeric keys are inserted with
        ' ToString, so they must be non-null: DBNull.ToString is empty and would leave a
        ' comparison without a value.
        Dim strSql As String = ""

        Try

            strSql = "" & _
                "SELECT *  " & _
                "FROM movord  " & _
                "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND mo_tipork = " & CLN__STD.CStrSQL(dtrRic("ri_motipork")) & _
                " AND mo_anno = " & dtrRic("ri_moanno").ToString & _
                " AND mo_serie = " & CLN__STD.CStrSQL(dtrRic("ri_moserie")) & _
                " AND mo_numord = " & dtrRic("ri_monumord").ToString & _
                " AND mo_riga =  " & dtrRic("ri_moriga").ToString

            ' This OpenRecordset overload returns a DataTable rather than a DataSet. An empty
            ' table means no matching movord row.
            dttOut = Me.OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError, "", False))

        End Try

    End Function

    '**************************************************************************************************************************
    ' Name			    : GetDesartValuta
    ' Description       : Estrae descrizione totale articolo in valuta
    '**************************************************************************************************************************
    Public Overridable Function GetDesartValuta(ByVal strDitta As String, ByVal strCodart As String, ByVal nTabling As Integer, _
                                                ByRef ds As DataSet) As Boolean

        ' Fills table ARTVAL of ds with ax_descr, ax_desint and ax_note of article strCodart for
        ' ax_codvalu equal to nTabling. True is returned whether or not a row exists, so the
        ' caller decides by the row count.
        Dim strSql As String = ""

        Try
            'Valuta
            strSql = "SELECT ax_descr, ax_desint, ax_note FROM artval WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND ax_codart = " & CLN__STD.CStrSQL(strCodart) & _
                     " AND ax_codvalu = " & nTabling

            ds = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, "ARTVAL", Nothing, Nothing)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError, "", False))
        End Try

    End Function

    '**************************************************************************************************************************
    ' Name			    : AggiornaNnRicambiRirerimScarico
    ' Description       : Riferimento attività e scarico materiale in NNricambi
    '**************************************************************************************************************************
    Public Overridable Function AggiornaNnRicambiRirerimScarico(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, _
                                                                ByVal strSerie As String, ByVal lNumdoc As Integer, _
                                                                ByVal lRiga As Integer, _
                                                                ByVal lCodattc As Integer, ByVal lCodrica As Integer, _
                                                                ByVal bCaAddebitaRicambi As Boolean, _
                                                                ByRef dsGchi As DataSet) As Boolean

        ' For spare part lCodrica, sets the activity ri_codattc and the document reference, first
        ' in NNRICAMBI in the database and then in the matching rows of both NNRICAMBI and RICAMBI
        ' in dsGchi. The ri_mm* reference and ri_scamat = 'S' are written only when
        ' bCaAddebitaRicambi is False. The ri_mm*f reference with ri_fatturato = 'S' is written
        ' only when strTipork is A, B or C.
        Dim dtrRicambi() As DataRow
        Dim strSql As String = ""
        Dim J As Integer
        Dim c As Integer = 0

        dtrRicambi = Nothing
        J = 0
        c = 0

        Try
            ' ri_codattc is always set, so the SET list never starts with a comma, and every later
            ' block can safely begin with ', '.
            strSql = "UPDATE NNRICAMBI SET ri_codattc = " & lCodattc

            ' Without charging, the part gets ri_scamat 'S' and is linked to the document through
            ' ri_mmtipork, ri_mmanno, ri_mmserie, ri_mmnumdoc and ri_mmriga.
            If bCaAddebitaRicambi = False Then
                strSql = strSql & " , ri_scamat = 'S'" & _
                    ", ri_mmtipork = " & CLN__STD.CStrSQL(strTipork) & _
                    ", ri_mmanno = " & nAnno & _
                    ", ri_mmserie = " & CLN__STD.CStrSQL(strSerie) & _
                    ", ri_mmnumdoc = " & lNumdoc & _
                    ", ri_mmriga = " & lRiga
            End If

            ' Example: strTipork 'A', charging True and lCodattc 5 give SET ri_codattc = 5,
            ' ri_fatturato = 'S', ri_mmtiporkf = 'A' plus the year, series, number and row. With
            ' strTipork 'X' and charging True, only ri_codattc = 5 is written.
            Select Case strTipork
                Case "A", "B", "C"
                    strSql = strSql & ", ri_fatturato = 'S', " & _
                            " ri_mmtiporkf = " & CLN__STD.CStrSQL(strTipork) & _
                            ", ri_mmannof = " & nAnno & _
                            ", ri_mmserief = " & CLN__STD.CStrSQL(strSerie) & _
                            ", ri_mmnumdocf = " & lNumdoc & _
                            ", ri_mmrigaf = " & lRiga
                Case Else
                    ' For other document types without charging, ri_fatturato becomes 'N' and the
                    ' ri_mm*f columns are reset to 'B', 0, ' ', 0, 0.
                    If bCaAddebitaRicambi = False Then
                        strSql = strSql & ", ri_fatturato = 'N', " & _
                                " ri_mmtiporkf = 'B'" & _
                                ", ri_mmannof = 0" & _
                                ", ri_mmserief = ' '" & _
                                ", ri_mmnumdocf = 0" & _
                                ", ri_mmrigaf = 0"
                    End If
            End Select

            ' The update matches every NNRICAMBI row of the company with this ri_codrica, not a
            ' single row key.
            strSql = strSql & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND ri_codrica = " & lCodrica
            Execute(strSql, CLE__APP.DBTIPO.DBAZI, Nothing)

            ' The loop runs exactly twice: with J = 0 it handles NNRICAMBI, with J = 1 it handles
            ' RICAMBI, then it exits. Both tables receive the same values as the SQL above, so
            ' dsGchi matches the database.
            Do While True 'Legge NnRicambi e poi eventualmente Ricambi
                If J = 0 Then
                    dtrRicambi = dsGchi.Tables("NNRICAMBI").Select("ri_codrica = " & NTSCStr(lCodrica))
                Else
                    dtrRicambi = dsGchi.Tables("RICAMBI").Select("ri_codrica = " & NTSCStr(lCodrica))
                End If
                ' An empty Select result skips the body for that table.
                For c = 0 To dtrRicambi.Length - 1
                    If bCaAddebitaRicambi = False Then
                        dtrRicambi(c).Item("ri_scamat") = "S"
                        dtrRicambi(c).Item("ri_mmtipork") = strTipork
                        dtrRicambi(c).Item("ri_mmanno") = nAnno
                        dtrRicambi(c).Item("ri_mmserie") = strSerie
                        dtrRicambi(c).Item("ri_mmnumdoc") = lNumdoc
                        dtrRicambi(c).Item("ri_mmriga") = lRiga
                    End If

                    Select Case strTipork        'disegno la condizione
                        Case "A", "B", "C"
                            dtrRicambi(c).Item("ri_fatturato") = "S"          'se è una fattura 
                            dtrRicambi(c).Item("ri_mmtiporkf") = strTipork
                            dtrRicambi(c).Item("ri_mmannof") = nAnno
                            dtrRicambi(c).Item("ri_mmserief") = strSerie
                            dtrRicambi(c).Item("ri_mmnumdocf") = lNumdoc
                            dtrRicambi(c).Item("ri_mmrigaf") = lRiga
                        Case Else
                            If bCaAddebitaRicambi = False Then
                                dtrRicambi(c).Item("ri_fatturato") = "N"        'se non è una fattura 
                                dtrRicambi(c).Item("ri_mmtiporkf") = "B"
                                dtrRicambi(c).Item("ri_mmannof") = 0
                                dtrRicambi(c).Item("ri_mmserief") = " "
                                dtrRicambi(c).Item("ri_mmnumdocf") = 0
                                dtrRicambi(c).Item("ri_mmrigaf") = 0
                            End If
                    End Select
                    ' AcceptChanges marks the row Unchanged, since the database already holds
                    ' these values. It also commits any other edits pending on the row, which then
                    ' no longer count as changes.
                    dtrRicambi(c).AcceptChanges()
                Next
                If J = 0 Then
                    J = 1
                Else
                    Exit Do
                End If
            Loop

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError, "", False))
        End Try
    End Function

    '**************************************************************************************************************************
    ' Name			    : AggiornaStornaNnRicambiRirerimScarico
    ' Description       : Rimuove il riferimento attività e scarico materiale in NNricambi
    '**************************************************************************************************************************
    Public Overridable Function AggiornaStornaNnRicambiRirerimScarico(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, _
                                                                      ByVal strSerie As String, ByVal lNumdoc As Integer, _
                                                                      ByVal strCodrica As String, _
                                                                      ByVal bCaAddebitaRicambi As Boolean, _
                                                                      ByRef dsGchi As DataSet) As Boolean

        ' Reverses the flags set by AggiornaNnRicambiRirerimScarico for a list of part codes.
        ' Without charging, ri_scamat goes back to 'N' and the ri_mm* reference is reset. For
        ' types A, B and C, ri_fatturato goes back to 'N' and the ri_mm*f reference is reset.
        ' Changes are applied in the database and in the NNRICAMBI and RICAMBI rows of dsGchi.
        Dim dtrRicambi() As DataRow
        Dim strSql As String = ""
        Dim J As Integer
        Dim c As Integer = 0

        dtrRicambi = Nothing
        J = 0
        c = 0

        Try
            ' The list is normalised once and reused both in the SQL IN clause and in the
            ' DataTable filters. For example, ' 12,7' becomes '12, 7'.
            strCodrica = ElencoCodiciNumerici(strCodrica)

            ' Unlike the update method, the SET list starts empty here, so each block must supply
            ' its own separator.
            strSql = "UPDATE NNRICAMBI SET "

            If bCaAddebitaRicambi = False Then
                strSql = strSql & " ri_scamat = 'N'" & _
                                ", ri_mmtipork = 'B'" & _
                                ", ri_mmanno = 0" & _
                                ", ri_mmserie = ' '" & _
                                ", ri_mmnumdoc = 0" & _
                                ", ri_mmriga = 0 "
            End If

            Select Case strTipork
                Case "A", "B", "C"
                    ' The comma is added only when the reset block above has already written
                    ' columns, which keeps the SET list valid in both charging modes.
                    If bCaAddebitaRicambi = False Then strSql = strSql & ", "
                    strSql = strSql & " ri_fatturato = 'N', " & _
                            " ri_mmtiporkf = 'B'" & _
                            ", ri_mmannof = 0" & _
                            ", ri_mmserief = ' '" & _
                            ", ri_mmnumdocf = 0" & _
                            ", ri_mmrigaf = 0"
            End Select

            strSql = strSql & " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND ri_codrica IN (" & strCodrica & ")"
            ' With charging on and a type other than A, B or C, nothing follows SET, so the
            ' statement is sent only when at least one block was appended.
            If bCaAddebitaRicambi = False OrElse strTipork = "A" OrElse strTipork = "B" OrElse strTipork = "C" Then
                Execute(strSql, CLE__APP.DBTIPO.DBAZI, Nothing)
            End If

            ' Same two-pass loop as in the update method, with an IN filter: NNRICAMBI first,
            ' RICAMBI second. The rows are visited even when the database update was skipped; in
            ' that case only AcceptChanges affects them.
            Do While True 'Legge NnRicambi e poi eventualmente Ricambi
                If J = 0 Then
                    dtrRicambi = dsGchi.Tables("NNRICAMBI").Select("ri_codrica IN (" & strCodrica & ")")
                Else
                    dtrRicambi = dsGchi.Tables("RICAMBI").Select("ri_codrica IN (" & strCodrica & ")")
                End If
                For c = 0 To dtrRicambi.Length - 1
                    If bCaAddebitaRicambi = False Then
                        dtrRicambi(c).Item("ri_scamat") = "N"
                        dtrRicambi(c).Item("ri_mmtipork") = "B"
                        dtrRicambi(c).Item("ri_mmanno") = 0
                        dtrRicambi(c).Item("ri_mmserie") = " "
                        dtrRicambi(c).Item("ri_mmnumdoc") = 0
                        dtrRicambi(c).Item("ri_mmriga") = 0
                    End If
                    Select Case strTipork        'disegno la condizione
                        Case "A", "B", "C"
                            dtrRicambi(c).Item("ri_fatturato") = "N"          'se è una fattura 
                            dtrRicambi(c).Item("ri_mmtiporkf") = "B"
                            dtrRicambi(c).Item("ri_mmannof") = 0
                            dtrRicambi(c).Item("ri_mmserief") = " "
                            dtrRicambi(c).Item("ri_mmnumdocf") = 0
                            dtrRicambi(c).Item("ri_mmrigaf") = 0
                    End Select
                    dtrRicambi(c).AcceptChanges()
                Next
                If J = 0 Then
                    J = 1
                Else
                    Exit Do
                End If
            Loop

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError, "", False))
        End Try
    End Function


    '**************************************************************************************************************************
    ' Name			    : GetDefaultValueTipoAddebRicambi
    ' Description       : Estrae valore default per il "Tipo addebito ricambi"
    '**************************************************************************************************************************
    Public Overridable Function GetDefaultValueTipoAddebRicambi(ByVal strDitta As String, ByVal stredCodtchi As String, _
                                ByRef ds As DataSet) As Boolean

        ' Reads tb_tipoadderi from tabtchi into table TABTCHI of ds for the type code in
        ' stredCodtchi, which is converted with NTSCInt before it goes into the query.
        Dim strSql As String = ""

        Try
            strSql = "SELECT tb_tipoadderi FROM tabtchi WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                    " AND tb_codtchi = " & NTSCInt(stredCodtchi)

            ds = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, "TABTCHI", Nothing, Nothing)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError, "", False))
        End Try
    End Function


    ''' <summary>
    ''' Reads ar_tipokit and ar_clascon of the article into table ARTICO. Articles with ar_tipokit
    ''' 'A' are excluded, so for them the table comes back empty, just as for an unknown code.
    ''' </summary>
    Public Overridable Function SettaSconti(ByVal strDitta As String, ByVal strRI_CODART As String, ByRef ds As DataSet) As Boolean
        Dim strSql As String = ""
        Try
            strSql = "SELECT ar_tipokit, ar_clascon FROM artico " & _
                     "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND ar_codart = " & CLN__STD.CStrSQL(strRI_CODART) & _
                     " AND ar_tipokit <> 'A'"

            ds = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, "ARTICO", Nothing, Nothing)
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Reads every column of the lead and of its linked anagra record into table LEADS. The LEFT
    ''' JOIN keeps the lead even when le_conto has no anagra row, leaving the anagra columns DBNull.
    ''' stredCodlead goes through NTSCInt first.
    ''' </summary>
    Public Overridable Function SettaSconti2(ByVal strDitta As String, ByVal stredCodlead As String, ByRef ds As DataSet) As Boolean
        Dim strSql As String = ""
        Try
            strSql = "SELECT leads.*, anagra.*  " & _
                     "FROM leads LEFT JOIN anagra" & _
                                " ON leads.codditt = anagra.codditt" & _
                                " AND leads.le_conto = anagra.an_conto" & _
                     " WHERE leads.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND leads.le_codlead = " & NTSCInt(stredCodlead)

            ds = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, "LEADS", Nothing, Nothing)
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError, "", False))
        End Try

    End Function
    ''' <summary>
    ''' Reads the artpro rows of article strRI_CODART into table ARTPRO, restricted to ap_magaz
    ''' equal to strRI_CODMAGA converted with NTSCInt.
    ''' </summary>
    Public Overridable Function LeggiDisponibilitaArticolo(ByVal strDitta As String, ByVal strRI_CODART As String, ByVal strRI_CODMAGA As String, ByRef ds As DataSet) As Boolean

        Dim strSql As String = ""

        Try

            strSql = "SELECT * " & _
                "FROM artpro " & _
                "WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                " AND ap_codart = " & CLN__STD.CStrSQL(strRI_CODART) & _
                " AND ap_magaz = " & NTSCInt(strRI_CODMAGA)

            ds = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, "ARTPRO", Nothing, Nothing)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError, "", False))
        End Try

    End Function
    ''' <summary>
    ''' Copies the lead's le_conto into co_conto of the commess row stredCommeca in the database. It
    ''' then writes stredCommeca into every ATTPREVC and ATTCONSC row of dsGchi whose commessa
    ''' column is still 0.
    ''' </summary>
    Public Overridable Function GeneraCommessa(ByVal strDitta As String, ByVal stredCodlead As String, ByVal stredCommeca As String, _
                                               ByRef dsGchi As DataSet) As Boolean

        Dim dsConto As DataSet = Nothing
        Dim lConto As Integer
        Dim strSql As String = ""
        Dim drPrev As DataRow
        Dim drCose As DataRow
        Try
            lConto = 0

            'Ricerca conto
            strSql = "SELECT le_conto FROM leads WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                         " AND le_codlead = " & NTSCInt(stredCodlead)
            ' Only the first LEADS row is used. With no row, lConto stays 0.
            dsConto = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, "LEADS", Nothing, Nothing)

            If dsConto.Tables("LEADS").Rows.Count > 0 Then _
                lConto = CLN__STD.NTSCInt(dsConto.Tables("LEADS").Rows(0)("LE_CONTO"))

            ' A zero account, whether the lead is missing or stores 0, leaves commess untouched,
            ' while the in-memory rows below are still updated.
            If lConto <> 0 Then
                strSql = "UPDATE commess SET co_conto = " & lConto & _
                            " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                            " AND co_comme = " & NTSCInt(stredCommeca)
                Execute(strSql, CLE__APP.DBTIPO.DBAZI, Nothing)
            End If

            'Riferimenti commessa
            For Each drPrev In dsGchi.Tables("ATTPREVC").Select("ap_commeca = 0")
                drPrev.Item("ap_commeca") = stredCommeca
                drPrev.AcceptChanges()
            Next

            ' Same rule for ATTCONSC through ac_commeca.
            For Each drCose In dsGchi.Tables("ATTCONSC").Select("ac_commeca = 0")
                drCose.Item("ac_commeca") = stredCommeca
                drCose.AcceptChanges()
            Next

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError, "", False))
        End Try
    End Function

    '*****************************************************************************************
    'verifico l'esistenza del contratto
    '*****************************************************************************************
    Public Overridable Function GetNnconstras(ByVal strDitta As String, ByVal stredNumcontr As String, _
                                              ByRef ds As DataSet) As Boolean
        ' Reads only nnc_numcontr for contract stredNumcontr into table NNCONTRAS, so the result
        ' serves as an existence check by row count.
        Dim strSql As String = ""
        Try
            strSql = "SELECT nnc_numcontr FROM nncontras WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND nnc_numcontr = " & NTSCInt(stredNumcontr)

            ds = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, "NNCONTRAS", Nothing, Nothing)
            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Reads contract lDacoNumcontr with its tabnntc description and note, and the tabtsla
    ''' description reached through tabnntc.tb_codtsla. Both joins are LEFT, so the contract row is
    ''' returned even when either lookup has no match, with those columns DBNull.
    ''' </summary>
    Public Overridable Function DacoGetNnconstras(ByVal strDitta As String, ByVal lDacoNumcontr As Integer, _
                                              ByRef ds As DataSet) As Boolean
        Dim strSql As String = ""
        Try

            strSql = "SELECT nnc_codnntc, nnc_codtipa, nnc_tipocon, nnc_status, nnc_datascan, nnc_note, tb_desnntc," & _
                     " tabnntc.tb_codtsla, tabtsla.tb_destsla, tabnntc.tb_nntcnote" & _
                     " FROM (nncontras LEFT JOIN tabnntc ON" & _
                     " nncontras.codditt = tabnntc.codditt AND" & _
                     " nncontras.nnc_codnntc = tabnntc.tb_codnntc) LEFT JOIN tabtsla ON" & _
                     " tabnntc.codditt = tabtsla.codditt AND" & _
                     " tabnntc.tb_codtsla = tabtsla.tb_codtsla" & _
                     " WHERE nncontras.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND nncontras.nnc_numcontr = " & lDacoNumcontr

            ds = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, "NNCONTRAS", Nothing, Nothing)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError, "", False))
        End Try
    End Function

    '*****************************************************************************************
    'verifico l'esistenza del prossimo contratto
    '*****************************************************************************************
    Public Overridable Function DacoGetNnrinnovi(ByVal strDitta As String, ByVal lDacoNumcontr As Integer, _
    ByRef ds As DataSet) As Boolean
        ' Returns at most one nnrinnovi row with nnr_statusp 'C' for the contract, reading only
        ' nnr_dtfcultf.
        Dim strSql As String = ""
        Try

            strSql = "SELECT TOP 1 nnr_dtfcultf FROM nnrinnovi WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND nnr_numcontr = " & lDacoNumcontr & _
                     " AND nnr_statusp = 'C'"

            ds = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, "NNRINNOVI", Nothing, Nothing)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError, "", False))
        End Try
    End Function

    '*****************************************************************************************
    'verifico l'esistenza del preapgato
    '*****************************************************************************************
    Public Overridable Function GetNnprepag(ByVal strDitta As String, ByVal lPrepagato As Integer, _
                                               ByRef ds As DataSet) As Boolean
        ' Reads nnp_numprep and nnp_fattantic for lPrepagato into NNPREPAG. An empty table means
        ' no such record.
        Dim strSql As String = ""
        Try
            strSql = "SELECT nnp_numprep, nnp_fattantic FROM nnprepag WHERE codditt = " & CLN__STD.CStrSQL(strDitta) & _
                     " AND nnp_numprep = " & lPrepagato
            ds = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, "NNPREPAG", Nothing, Nothing)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError, "", False))
        End Try
    End Function

    '*****************************************************************************************
    'Funzione che estrae il conto legato al lead
    '*****************************************************************************************
    Public Overridable Function GetConto(ByVal strDitta As String, ByVal stredCodlead As String, _
                                         ByVal lConclpriv As Integer, _
                                             ByRef ds As DataSet) As Boolean

        ' Returns the lead's account only if it is non-zero, differs from lConclpriv and exists in
        ' anagra with an_tipo 'C'. The INNER JOIN drops the lead otherwise, so an empty LEADS
        ' table means no usable account; for example, le_conto equal to lConclpriv yields no row.
        Dim strSql As String = ""

        Try
            strSql = "SELECT an_conto" & _
                   " FROM anagra INNER JOIN leads ON" & _
                   " anagra.codditt = leads.codditt AND" & _
                   " anagra.an_conto = leads.le_conto" & _
                   " WHERE leads.codditt = " & CLN__STD.CStrSQL(strDitta) & _
                   " AND leads.le_codlead = " & NTSCInt(stredCodlead) & _
                   " AND leads.le_conto <> " & lConclpriv & _
                   " AND leads.le_conto <> 0 AND anagra.an_tipo = 'C'"

            ds = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, "LEADS", Nothing, Nothing)

            Return True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError, "", False))
        End Try
    End Function


    '*****************************************************************************************
    'Parametri anagrafica azienda
    '*****************************************************************************************
    Public Overridable Function GetTabanaz(ByVal strDitta As String, ByRef ds As DataSet) As Boolean
        ' Reads tb_escomp of the company's tabanaz row into table TABANAZ.
        Dim strSql As String = ""
        Try
            strSql = "SELECT tb_escomp FROM tabanaz" & _
                     " WHERE codditt = " & CLN__STD.CStrSQL(strDitta)

            ds = OpenRecordset(strSql, CLE__APP.DBTIPO.DBAZI, "TABANAZ", Nothing, Nothing)

            Return True

        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, strSql, oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Turns a comma-separated list of codes into integer text joined by ', ', for the IN lists of
    ''' the database queries and DataTable filters. Each piece is trimmed, converted with NTSCInt
    ''' and formatted with the invariant culture. Example: ' 12,7 ' gives '12, 7'.
    ''' </summary>
    Private Function ElencoCodiciNumerici(ByVal strElenco As String) As String
        Dim strParti() As String = NTSCStr(strElenco).Split(CChar(","))
        For i As Integer = 0 To strParti.Length - 1
            strParti(i) = NTSCInt(strParti(i).Trim).ToString(System.Globalization.CultureInfo.InvariantCulture)
        Next
        Return String.Join(", ", strParti)
    End Function

End Class
