Option Strict Off
Option Explicit On

Imports System
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports System.Data.Common
Imports SytaVan.CLE__APP

Partial Public Class CLDORGNNP
    Inherits CLD__BASE
    ''' <summary>
    ''' Loads the TTGEGNNP rows for one company and instance id into a table named TTGEGNNP, sorted
    ''' by description, account and document date.
    ''' </summary>
    Public Overridable Function GetData(ByVal strDitta As String, ByVal lIITTGeGnnp As Integer, ByRef ds As DataSet) As Boolean

        '--------------------------------------------------
        'Funzione che estrae la tabella TTGEGNNP aperta
        'Ritorno:
        ' ds: dataset in cui verrÓ caricata la tabella
        '--------------------------------------------------
        Dim strSQL As String = ""

        Try


            ' The xx_ columns are empty strings so the returned table already carries them; this
            ' query never fills them.
            strSQL = "SELECT TTGEGNNP.*, '' as xx_seleziona, " & " '' as xx_commess, '' as xx_descommess, " & " '' as xx_righe, '' as xx_righemanc, " & " '' as xx_dest, '' as xx_desdest " & " FROM TTGEGNNP WHERE " & "codditt = " & CStrSQL(strDitta) & " AND " & "instid = " & lIITTGeGnnp & " ORDER BY fd_descr, fd_conto, fd_datdoc"

            ds = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TTGEGNNP", Nothing, Nothing)

            Return True

        Catch ex As Exception

            ' The SQL text goes to GestError so the raised error includes the statement that
            ' failed.
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' This overload always passes False for bEscudiRetail, so retail documents are not excluded.
    ''' </summary>
    Public Overridable Function ComponiQuerySeic(ByVal strTipo As String, ByVal stredADataCons As String, _
                                                ByVal stredCodmaga As String, ByVal stredSerie As String, _
                                                ByVal bckTutto As Boolean, _
                                                ByVal bopTuttiClienti As Boolean, _
                                                ByVal stredDalcliente As String, ByVal stredAlcliente As String, _
                                                ByVal bopTutteDate As Boolean, _
                                                ByVal stredDalladata As String, ByVal stredAlladata As String, _
                                                ByVal bopTutteBolle As Boolean, _
                                                ByVal stredTipobf As String, _
                                                ByVal bopTuttiAgenti As Boolean, _
                                                ByVal stredCodcage As String, _
                                                ByVal bopTutteZone As Boolean, _
                                                ByVal stredCodzona As String, _
                                                ByVal bckConf As Boolean, _
                                                ByVal strTipoConferma As String, _
                                                ByVal stredCommecaini As String, _
                                                ByVal stredCommecafin As String, _
                                                ByRef nSenuAnno As Integer, ByRef strSenuSerie As String, _
                                                ByVal strDitta As String, ByVal lIITTOltomo As Integer, _
                                                ByRef bDaSelezioneArticoli As Boolean, _
                                                ByVal strWhereFiar As String, _
                                                ByRef strSeicQuery As String) _
                                                    As Boolean
        Try
            Return ComponiQuerySeic(strTipo, stredADataCons, stredCodmaga, stredSerie, _
                                    bckTutto, bopTuttiClienti, stredDalcliente, stredAlcliente, _
                                    bopTutteDate, stredDalladata, stredAlladata, bopTutteBolle, stredTipobf, _
                                    bopTuttiAgenti, stredCodcage, bopTutteZone, stredCodzona, bckConf, strTipoConferma, _
                                    stredCommecaini, stredCommecafin, nSenuAnno, strSenuSerie, strDitta, lIITTOltomo, _
                                    bDaSelezioneArticoli, strWhereFiar, strSeicQuery, False)
        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, "", False))

        End Try

    End Function

    ''' <summary>
    ''' Builds only a WHERE condition without the WHERE keyword. It returns True, or throws
    ''' NTSException on any error.
    ''' </summary>
    Public Overridable Function ComponiQuerySeic(ByVal strTipo As String, ByVal stredADataCons As String, _
                                                ByVal stredCodmaga As String, ByVal stredSerie As String, _
                                                ByVal bckTutto As Boolean, _
                                                ByVal bopTuttiClienti As Boolean, _
                                                ByVal stredDalcliente As String, ByVal stredAlcliente As String, _
                                                ByVal bopTutteDate As Boolean, _
                                                ByVal stredDalladata As String, ByVal stredAlladata As String, _
                                                ByVal bopTutteBolle As Boolean, _
                                                ByVal stredTipobf As String, _
                                                ByVal bopTuttiAgenti As Boolean, _
                                                ByVal stredCodcage As String, _
                                                ByVal bopTutteZone As Boolean, _
                                                ByVal stredCodzona As String, _
                                                ByVal bckConf As Boolean, _
                                                ByVal strTipoConferma As String, _
                                                ByVal stredCommecaini As String, _
                                                ByVal stredCommecafin As String, _
                                                ByRef nSenuAnno As Integer, ByRef strSenuSerie As String, _
                                                ByVal strDitta As String, ByVal lIITTOltomo As Integer, _
                                                ByRef bDaSelezioneArticoli As Boolean, _
                                                ByVal strWhereFiar As String, _
                                                ByRef strSeicQuery As String, _
                                                ByVal bEscudiRetail As Boolean) _
                                                    As Boolean

        Dim dstSERIE As DataSet
        Dim i As Integer
        Dim strSQLTggt As String = ""
        Dim strElencoNum As String = ""

        dstSERIE = Nothing

        '--------------------------------------------------
        'Funzione che compone la query per la seic
        'in base alle chiavi selezionate
        'Parametri:
        '   strTipo il tipo di query
        '   stredADataCons la data di relazione dell'ordine
        '   stredCodmaga il magazzino di riferimento
        '   stredSerie la serie dell'ordine ('*' significa tutte)
        '   bckTutto il flag che sta selezionato solo con Ordine Aperto
        '   bopTuttiClienti il flag che specifica se considerare tutti i clienti
        '   stredDalcliente il conto su cui iniziare a considerare gli ordini (Null se da considerare tutti)
        '   stredAlcliente il conto su cui finire a considerare gli ordini (Null se da considerare tutti)
        '   bopTutteDate il flag che specifica se considerare tutte le date
        '   stredDalladata la data da cui iniziare a considerare gli ordini (Null se da considerare tutti)
        '   stredAlladata la data su cui finire a considerare gli ordini (Null se da considerare tutti)
        '   bopTutteBolle il flag che specifica se considerare tutte le tipologie documento
        '   stredTipobf il codice tipo documento
        '   bopTuttiAgenti il flag che specifica se considerare tutti gli agenti
        '   stredCodcage il codice dell'agente
        '   bopTutteZone il flag che specifica se considerare tutte le zone
        '   stredcodzona il codice della zona
        'Effetti:
        '   viene modificata la stringa strSeicQuery del programma chiamante
        '
        'Ritorno:
        '   True se la query Ŕ stata composta
        '----------------------------------------------------------------------------------

        Try

            ' The order here must match the parameter order, because the custom-function hook and
            ' the read-back below address arguments by index.
            Dim args As New System.Collections.ArrayList(New Object() {strTipo, stredADataCons, _
                                                                    stredCodmaga, stredSerie, _
                                                                    bckTutto, _
                                                                    bopTuttiClienti, stredDalcliente, stredAlcliente, _
                                                                    bopTutteDate, stredDalladata, stredAlladata, _
                                                                    bopTutteBolle, stredTipobf, _
                                                                    bopTuttiAgenti, stredCodcage, _
                                                                    bopTutteZone, stredCodzona, bckConf, strTipoConferma, _
                                                                    stredCommecaini, stredCommecafin, nSenuAnno, strSenuSerie, strDitta, lIITTOltomo, _
                                                                    bDaSelezioneArticoli, strWhereFiar, strSeicQuery, _
                                                                    bEscudiRetail})
            Dim methodResult As Object = Nothing
            ' When a custom override handles the call, the ByRef values are read back from args by
            ' position: 21 year, 22 series, 25 article flag and 27 query. These indexes must
            ' follow the array order built above.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, args, methodResult) Then
                nSenuAnno = NTSCInt(args(21))
                strSenuSerie = NTSCStr(args(22))
                bDaSelezioneArticoli = CType(args(25), Boolean)
                strSeicQuery = NTSCStr(args(27))
                Return CType(methodResult, Boolean)
            End If

            '----------------------------------------------
            'Compongo la prima parte della query
            strSeicQuery = "td_tipork = " & CStrSQL(strTipo) & " AND " & _
                "movord.mo_datcons <= " & _
                CDataSQL(stredADataCons) & _
                " and movord.mo_magaz = " & NTSCInt(stredCodmaga)

            ' Because of SQL NULL comparison, rows with a NULL td_retail are also excluded, not
            ' only those marked 'S'.
            If bEscudiRetail Then
                strSeicQuery &= " AND td_retail <> 'S'"
            End If

            'Reperisco tutte le serie degli ordini da processare

            If stredSerie <> "*" Then
                strSeicQuery = strSeicQuery & " AND td_serie = " & CStrSQL(stredSerie)
            End If

            ' When bckTutto is set, the customer, date, document type, agent, area, confirmation
            ' and job filters are all skipped. Type, delivery date, warehouse, retail, series,
            ' selected orders and article conditions still apply.
            If Not bckTutto Then

                'Se il check di selezione di tutti gli ordini aperti  
                'NON Ŕ stato selezionato
                'effettuo le ulteriori selezioni

                If Not bopTuttiClienti Then
                    'Non tutti i clienti
                    strSeicQuery = strSeicQuery & " AND (td_conto BETWEEN " & NTSCInt(stredDalcliente) & " AND " & NTSCInt(stredAlcliente) & ")"
                End If
                ' Dates are sent through CDataSQL, and the range is inclusive at both ends.
                If Not bopTutteDate Then
                    'Non tutte le date
                    strSeicQuery = strSeicQuery & " AND (td_datord " & "BETWEEN " & CDataSQL(stredDalladata) & " AND " & CDataSQL(stredAlladata) & ")"
                End If
                If Not bopTutteBolle Then
                    'Non tutte le bolle
                    strSeicQuery = strSeicQuery & " AND (td_tipobf = " & NTSCInt(stredTipobf) & ")"
                End If

                If Not bopTuttiAgenti Then
                    'Non tutti gli agenti
                    strSeicQuery = strSeicQuery & " AND (td_codagen = " & NTSCInt(stredCodcage) & ")"
                End If
                If Not bopTutteZone Then
                    'Non tutte le zone
                    strSeicQuery = strSeicQuery & " AND (an_zona = " & NTSCInt(stredCodzona) & ")"
                End If

                ' "T" tests the header flag td_confermato. Any other value tests the line flag
                ' mo_confermato instead.
                If bckConf Then
                    'Ordine CONFERMATO 
                    If strTipoConferma = "T" Then
                        'Solo totalmente confermato
                        strSeicQuery = strSeicQuery & " AND (td_confermato = 'S')"
                    Else
                        'Solo parzialmente confermato
                        strSeicQuery = strSeicQuery & " AND (movord.mo_confermato = 'S')"
                    End If
                End If

                ' The job filter is added only when the range differs from the default 0 to
                ' 999999999. For example, 0 and 999999999 add nothing, while 5 and 999999999 add
                ' BETWEEN 5 AND 999999999.
                If Not (NTSCInt(stredCommecaini) = 0) Or Not (NTSCInt(stredCommecafin) = 999999999) Then
                    'Commessa specificata
                    strSeicQuery = strSeicQuery & " AND (movord.mo_commeca BETWEEN " & NTSCInt(stredCommecaini) & " AND " & NTSCInt(stredCommecafin) & ")"
                End If

            End If

            ' Both a positive year and a non-empty series are needed. The series value only
            ' enables this block; the series of each order comes from the TTOLTOMO rows.
            If nSenuAnno > 0 And strSenuSerie <> "" Then
                ' SENTINELLA!!!
                'Nei movimenti ordine deve esserci il numero ordine
                'Richiesta esplicita di qualificazione della query con il valore dell'ordine

                strSeicQuery = strSeicQuery & " AND movord.mo_anno = " & nSenuAnno
                'Cerco gli ordini prestabiliti nella selezione della tabella TEMPO ORDINI
                'Prima apro la tabella TTOLTOMO completamente
                strSQLTggt = "SELECT * FROM TTOLTOMO  WHERE " & _
                    "codditt = " & CStrSQL(strDitta) & " AND " & _
                    "instid = " & lIITTOltomo

                dstSERIE = OpenRecordset(strSQLTggt, CLE__APP.DBTIPO.DBAZI, "TTOLTOMO", Nothing, Nothing)

                'Poi qualifico la query con il seriale+la pk di ordine

                For i = 0 To dstSERIE.Tables("TTOLTOMO").Rows.Count - 1

                    ' Each selected order becomes "(series AND number) OR ", so the final clause
                    ' matches any of the listed orders within the year above.
                    strElencoNum = strElencoNum & _
                        " ( movord.mo_serie = " & CStrSQL(dstSERIE.Tables("TTOLTOMO").Rows(i).Item("tt_moserie")) & _
                        " AND movord.mo_numord = " & NTSCStr(dstSERIE.Tables("TTOLTOMO").Rows(i).Item("tt_monumord")) & _
                        " ) OR "

                Next i
                ' Every order adds a trailing " OR ", so the last four characters are cut. For
                ' example, "( A ) OR ( B ) OR " becomes "( A ) OR ( B )".
                If Len(strElencoNum) >= 4 Then
                    strElencoNum = Left(strElencoNum, Len(strElencoNum) - 4)
                End If
                ' If TTOLTOMO has no rows for this instance, no order list is added and only the
                ' mo_anno restriction applies.
                If Trim(strElencoNum) <> "" Then
                    strSeicQuery = strSeicQuery & " AND (" & strElencoNum & ") "
                End If

                ' The ByRef year and series are reset so the caller's next call does not apply
                ' this restriction again. The series becomes a single space, not empty, but the
                ' zero year alone already skips the block.
                nSenuAnno = 0
                strSenuSerie = " "
            End If

            ' The article WHERE clause is translated into strSeicQuery once. The ByRef flag is
            ' then cleared so the caller does not apply it again.
            If bDaSelezioneArticoli Then
                'Traduco la clausola where
                TraduciWhere(strWhereFiar, strSeicQuery)
                bDaSelezioneArticoli = False
            End If

            'Tutto bene
            Return True

        Catch ex As Exception

            ' strSQLTggt is still empty if the failure happened before TTOLTOMO was read.
            Throw New NTSException(GestError(ex, Me, strSQLTggt, oApp.InfoError, "", False))

        End Try

    End Function


    ''' <summary>
    ''' Returns one row per combination of header fields and order key. Header columns that are not
    ''' grouped are reduced with MIN, so each group gets one value even when the orders differ.
    ''' </summary>
    Public Overridable Function GetTestateTemp(ByVal strDitta As String, ByVal lIITTMoPernp As Integer, ByVal bDtacUnaNotaPerImpegno As Boolean, ByRef dttTmp As DataTable) As Boolean

        ' ----------------------------------------
        ' Estrae le testate dei pernottamenti in tabella temp
        ' ----------------------------------------

        Dim strSQL As String = ""


        Try


            strSQL = "SELECT DISTINCT mn_conto, mn_codagen, mn_codagen2, mn_tipobf, " & _
                "mn_codpaga, mn_codese, mn_tmscont1, mn_tmscont2, " & _
                "mn_scopag, mn_valuta, mn_scorpo, mn_datapag, mn_flspinc, mn_flbolli, " & _
                "mn_coddest, mn_coddest2, " & _
                "MIN(mn_banc1) As Banc1, MIN(mn_banc2) As banc2, " & _
                "MIN(mn_abi) As Abi, MIN(mn_cab) As Cab, mn_magaz2, MIN(td_listino) As Listino, " & _
                "MIN(td_acuradi) As Acuradi, MIN(td_vettor) As Vettor, MIN(td_aspetto) As Aspetto, " & _
                "MIN(td_caustra) As Caustra, MIN(td_porto) As Porto, MIN(td_codcena) As Codcena, " & _
                "MIN(td_codaspe) As Codaspe, MIN(td_commeca) As Commeca, MIN(td_subcommeca) As Subcommeca, " & _
                "MIN(td_vettor2) As Vettor2, MIN(mn_cambio) As Cambio, MIN(td_codbanc) As Codbanc, " & _
                "MIN(td_annotco) As Annotco, MIN(td_codstag) As Codstag, MIN(td_codcfam) As Codcfam, MIN(td_contfatt) As Contfatt, " & _
                " MIN(td_coddivi) as Coddivi, MIN(td_codcli) as Codcli "

            ' The order key and the td_riferim, td_cup, td_cig and td_riferimpa columns are
            ' selected without an aggregate, so they must also appear in the GROUP BY below.
            strSQL &= ", mn_tipork, mn_anno, mn_serie, mn_numord, td_riferim As Riferim, td_cup, td_cig, td_riferimpa "
            strSQL = strSQL & _
                " FROM TTMOPERNP INNER JOIN testord ON (TTMOPERNP.codditt = testord.codditt) " & _
                "AND (TTMOPERNP.mn_numord = testord.td_numord) AND " & _
                "(TTMOPERNP.mn_serie = testord.td_serie) AND " & _
                "(TTMOPERNP.mn_anno = testord.td_anno) AND " & _
                "(TTMOPERNP.mn_tipork = testord.td_tipork) WHERE " & _
                "TTMOPERNP.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTMoPernp & _
                " GROUP BY mn_conto, mn_codagen, mn_codagen2, mn_tipobf, " & _
                "mn_codpaga, mn_codese, mn_tmscont1, mn_tmscont2, " & _
                "mn_scopag, mn_valuta, mn_scorpo, mn_datapag, mn_flspinc, mn_flbolli, " & _
                "mn_coddest, mn_coddest2, mn_magaz2"

            ' This list must stay in step with the non-aggregated columns added to the SELECT.
            ' Otherwise the database rejects the query.
            strSQL &= ", mn_tipork, mn_anno, mn_serie, mn_numord, td_riferim, td_cup, td_cig, td_riferimpa "
            ' Groups whose summed mn_mmquant is zero or negative are dropped, so orders with no
            ' quantity left produce no header.
            strSQL &= " HAVING Sum(mn_mmquant) > 0 " & _
                "ORDER BY mn_conto, mn_codagen, mn_codagen2, mn_tipobf, " & _
                "mn_codpaga, mn_codese, mn_tmscont1, mn_tmscont2, " & _
                "mn_scopag, mn_valuta, mn_scorpo, mn_datapag, mn_flspinc, mn_flbolli, " & _
                " mn_coddest, mn_coddest2"

            ' Sorting ends with the order key, so rows with identical header fields keep a stable
            ' order by order.
            strSQL &= ", mn_tipork, mn_anno, mn_serie, mn_numord"

            dttTmp = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)

            Return True

        Catch ex As Exception

            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError, "", False))

        End Try

    End Function


End Class
