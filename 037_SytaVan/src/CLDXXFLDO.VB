Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Data.Common
Imports System.Data.SqlClient

Public Partial Class CLDXXFLDO
    Inherits CLD__BASE
    '----------------------------------------------------------
    Public Overridable Function GetOfferteNodo0(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumero As Integer, ByVal nVers As Integer, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        '---
        Try
            '---
            'Offerte
            strSQL = "INSERT INTO TTFLDONOD " & _
                    "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) " & _
                    "SELECT testoff.codditt, " & lIITTFldonod & ", " & lNewProgressivo & ", td_tipork, td_anno, td_serie, td_numord, td_codlead, Left(le_descr1, 40), td_datord, td_vers, 0, 0, '', 0, 0, '', -3, 7, 0, 0 " & _
                    "FROM testoff INNER JOIN leads ON testoff.codditt = leads.codditt  " & _
                    "AND testoff.td_codlead = leads.le_codlead  " & _
                    "WHERE testoff.codditt = " & CStrSQL(strDitta) & " AND td_tipork = " & CStrSQL(strTipork) & _
                    " AND td_anno = " & nAnno.ToString & " AND td_serie = " & CStrSQL(strSerie) & " AND td_numord = " & lNumero.ToString & _
                    " AND td_vers = " & nVers.ToString
            '---
            nRec = Execute(strSQL)
            '---
            GetOfferteNodo0 = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetOfferteDaOrd(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal lIITTFldolin As Integer, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        Dim dtrO As DataRow
        Dim dtTmp As New DataTable
        Dim lExistId As Integer = 0
        Dim nRecTmp As Integer = 0
        '---
        Try
            '---
            'Cerco tutte le offerte con un ordine inserito
            strSQL = "SELECT DISTINCT td_tipork, td_anno, td_serie, td_numord, td_vers, td_codlead, td_datord, le_descr1, ttn_nodoid " & _
                        "FROM ((testoff INNER JOIN movord ON testoff.codditt = movord.codditt  " & _
                        "AND testoff.td_tipork = movord.mo_oqtipo AND testoff.td_anno = movord.mo_oqanno  " & _
                        "AND testoff.td_serie = movord.mo_oqserie AND testoff.td_numord = movord.mo_oqnum  " & _
                        "AND testoff.td_vers = movord.mo_oqvers) INNER JOIN leads ON testoff.codditt = leads.codditt " & _
                        "AND testoff.td_codlead = leads.le_codlead) INNER JOIN TTFLDONOD ON movord.codditt = TTFLDONOD.codditt " & _
                        "AND movord.mo_tipork = TTFLDONOD.ttn_tipork  " & _
                        "AND movord.mo_anno = TTFLDONOD.ttn_anno AND movord.mo_serie = TTFLDONOD.ttn_serie  " & _
                        "AND movord.mo_numord = TTFLDONOD.ttn_numero  " & _
                        "WHERE TTFLDONOD.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod.ToString & " AND ttn_tipoogg = 1"
            '---
            dtTmp = OpenRecordset(strSQL)
            '---
            nRec = 0
            '---
            For Each dtrO In dtTmp.Rows
                '---                                
                'Controllo se è già esistente la chiave
                If Not Exist(strDitta, lIITTFldonod, 1, NTSCStr(dtrO.Item("td_tipork")), NTSCInt(dtrO.Item("td_anno")), NTSCStr(dtrO.Item("td_serie")), NTSCInt(dtrO.Item("td_numord")), NTSCInt(dtrO.Item("td_vers")), "", 0, 0, 0, 0, "", 0, 0, lExistId) Then
                    '---
                    'Creo un nuovo nodo sotto il padre nodid
                    lNewProgressivo = lNewProgressivo + 1
                    '---
                    'Offerte
                    strSQL = "INSERT INTO TTFLDONOD " & _
                                "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) VALUES (" & _
                            CStrSQL(strDitta) & ", " & lIITTFldonod & ", " & lNewProgressivo & ", " & CStrSQL(dtrO.Item("td_tipork")) & ", " & dtrO.Item("td_anno").ToString & " ," & _
                            CStrSQL(dtrO.Item("td_serie")) & ", " & dtrO.Item("td_numord").ToString & " ," & dtrO.Item("td_codlead").ToString & ", " & _
                            CStrSQL(Left(dtrO.Item("le_descr1").ToString, 40)) & ", " & CDataSQL(NTSCDate(dtrO.Item("td_datord"))) & ", " & dtrO.Item("td_vers").ToString & ", 0, 0, '', 0, 0, '', -3, 7, 0, 0)"
                    '---
                    nRecTmp = nRecTmp + Execute(strSQL)
                    '---
                    nRec = nRec + nRecTmp
                    '---
                    If nRecTmp <> 0 Then
                        lExistId = lNewProgressivo
                    Else
                        '---
                    End If
                Else
                    '---
                End If
                '---
                If lExistId <> 0 Then
                    '--- vado a scrivere la relazione nella tabella dei link
                    AddLink(strDitta, lIITTFldolin, lExistId, NTSCInt(dtrO.Item("ttn_nodoid")), -3)
                Else
                    '---
                End If
                '---
            Next
            '---
            GetOfferteDaOrd = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetOrdiniNodo0(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumero As Integer, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        '---
        Try
            '---
            'Ordini
            strSQL = "INSERT INTO TTFLDONOD " & _
                    "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) " & _
                    "SELECT testord.codditt, " & lIITTFldonod & ", " & lNewProgressivo & ", td_tipork, td_anno, td_serie, td_numord, td_conto, Left(an_descr1, 40), td_datord, 0, 0, 0, '', 0, 0, '', " & NTSCInt(IIf(strTipork = "V" Or strTipork = "$", "-4", "-2")) & ", 1, 0, 0 " & _
                    "FROM testord INNER JOIN anagra ON testord.codditt = anagra.codditt  " & _
                    "AND testord.td_conto = anagra.an_conto  " & _
                    "WHERE testord.codditt = " & CStrSQL(strDitta) & " AND td_tipork = " & CStrSQL(strTipork) & _
                    " AND td_anno = " & nAnno.ToString & " AND td_serie = " & CStrSQL(strSerie) & " AND td_numord = " & lNumero.ToString
            '---
            nRec = Execute(strSQL)
            '---
            GetOrdiniNodo0 = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetOrdiniDaOfferte(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal lIITTFldolin As Integer, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        Dim dtrO As DataRow
        Dim dtTmp As New DataTable
        Dim lExistId As Integer = 0
        Dim nRecTmp As Integer = 0
        '---
        Try
            '---
            'Cerco tutti gli ordini da una offerta
            strSQL = "SELECT DISTINCT td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, an_descr1, ttn_nodoid " & _
                        "FROM ((testord INNER JOIN movord ON testord.codditt = movord.codditt  " & _
                        "AND testord.td_tipork = movord.mo_tipork AND testord.td_anno = movord.mo_anno  " & _
                        "AND testord.td_serie = movord.mo_serie AND testord.td_numord = movord.mo_numord)  " & _
                        "INNER JOIN anagra ON testord.codditt = anagra.codditt " & _
                        "AND testord.td_conto = anagra.an_conto) INNER JOIN TTFLDONOD ON movord.codditt = TTFLDONOD.codditt " & _
                        "AND movord.mo_oqtipo = TTFLDONOD.ttn_tipork  " & _
                        "AND movord.mo_oqanno = TTFLDONOD.ttn_anno AND movord.mo_oqserie = TTFLDONOD.ttn_serie  " & _
                        "AND movord.mo_oqnum = TTFLDONOD.ttn_numero AND movord.mo_oqvers = TTFLDONOD.ttn_numreg  " & _
                        "WHERE TTFLDONOD.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod.ToString & " AND ttn_tipoogg = 7"
            '---
            dtTmp = OpenRecordset(strSQL)
            '---
            nRec = 0
            '---
            For Each dtrO In dtTmp.Rows
                '---
                'Controllo se è già esistente la chiave
                If Not Exist(strDitta, lIITTFldonod, 1, NTSCStr(dtrO.Item("td_tipork")), NTSCInt(dtrO.Item("td_anno")), NTSCStr(dtrO.Item("td_serie")), NTSCInt(dtrO.Item("td_numord")), 0, "", 0, 0, 0, 0, "", 0, 0, lExistId) Then
                    '---
                    'Creo un nuovo nodo sotto il padre nodid
                    lNewProgressivo = lNewProgressivo + 1
                    '---
                    'Ordini
                    strSQL = "INSERT INTO TTFLDONOD " & _
                                "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) VALUES (" & _
                            CStrSQL(strDitta) & ", " & lIITTFldonod & ", " & lNewProgressivo & ", " & CStrSQL(dtrO.Item("td_tipork")) & ", " & dtrO.Item("td_anno").ToString & " ," & _
                            CStrSQL(dtrO.Item("td_serie")) & ", " & dtrO.Item("td_numord").ToString & " ," & dtrO.Item("td_conto").ToString & ", " & _
                            CStrSQL(Left(dtrO.Item("an_descr1").ToString, 40)) & ", " & CDataSQL(NTSCDate(dtrO.Item("td_datord"))) & ", 0, 0, 0, '', 0, 0, '', -2, 1, 0, 0)"
                    '---
                    nRecTmp = nRecTmp + Execute(strSQL)
                    '---
                    nRec = nRec + nRecTmp
                    '---
                    If nRecTmp <> 0 Then
                        lExistId = lNewProgressivo
                    Else
                        '---
                    End If
                Else
                    '---
                End If
                '---
                If lExistId <> 0 Then
                    '--- vado a scrivere la relazione nella tabella dei link
                    AddLink(strDitta, lIITTFldolin, NTSCInt(dtrO.Item("ttn_nodoid")), lExistId, -2)
                Else
                    '---
                End If
                '---
            Next
            '---
            GetOrdiniDaOfferte = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetOrdiniDaNote(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal lIITTFldolin As Integer, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        Dim dtrO As DataRow
        Dim dtTmp As New DataTable
        Dim lExistId As Integer = 0
        Dim nRecTmp As Integer = 0
        '---
        Try
            '---
            'Cerco tutti gli ordini dagli articoli-lavoro delle note
            strSQL = "SELECT DISTINCT td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, an_descr1, ttn_nodoid " & _
                        "FROM (((testord INNER JOIN movord ON testord.codditt = movord.codditt  " & _
                        "AND testord.td_tipork = movord.mo_tipork AND testord.td_anno = movord.mo_anno  " & _
                        "AND testord.td_serie = movord.mo_serie AND testord.td_numord = movord.mo_numord) " & _
                        "INNER JOIN movprb ON movord.codditt = movprb.codditt  " & _
                        "AND movord.mo_tipork = movprb.mm_ortipo AND movord.mo_anno = movprb.mm_oranno  " & _
                        "AND movord.mo_serie = movprb.mm_orserie AND movord.mo_numord = movprb.mm_ornum  " & _
                        "AND movord.mo_riga = movprb.mm_orriga)  " & _
                        "INNER JOIN anagra ON testord.codditt = anagra.codditt " & _
                        "AND testord.td_conto = anagra.an_conto) INNER JOIN TTFLDONOD ON movprb.codditt = TTFLDONOD.codditt " & _
                        "AND movprb.mm_tipork = TTFLDONOD.ttn_tipork  " & _
                        "AND movprb.mm_anno = TTFLDONOD.ttn_anno AND movprb.mm_serie = TTFLDONOD.ttn_serie  " & _
                        "AND movprb.mm_numdoc = TTFLDONOD.ttn_numero  " & _
                        "WHERE TTFLDONOD.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod.ToString & " AND ttn_tipoogg = 8"
            '---
            dtTmp = OpenRecordset(strSQL)
            '---
            nRec = 0
            '---
            For Each dtrO In dtTmp.Rows
                '---
                'Controllo se è già esistente la chiave
                If Not Exist(strDitta, lIITTFldonod, 1, NTSCStr(dtrO.Item("td_tipork")), NTSCInt(dtrO.Item("td_anno")), NTSCStr(dtrO.Item("td_serie")), NTSCInt(dtrO.Item("td_numord")), 0, "", 0, 0, 0, 0, "", 0, 0, lExistId) Then
                    '---
                    'Creo un nuovo nodo sotto il padre nodid
                    lNewProgressivo = lNewProgressivo + 1
                    '---
                    'Ordini
                    strSQL = "INSERT INTO TTFLDONOD " & _
                                "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) VALUES (" & _
                            CStrSQL(strDitta) & ", " & lIITTFldonod & ", " & lNewProgressivo & ", " & CStrSQL(dtrO.Item("td_tipork")) & ", " & dtrO.Item("td_anno").ToString & " ," & _
                            CStrSQL(dtrO.Item("td_serie")) & ", " & dtrO.Item("td_numord").ToString & " ," & dtrO.Item("td_conto").ToString & ", " & _
                            CStrSQL(Left(dtrO.Item("an_descr1").ToString, 40)) & ", " & CDataSQL(NTSCDate(dtrO.Item("td_datord"))) & ", 0, 0, 0, '', 0, 0, '', -2, 1, 0, 0)"
                    '---
                    nRecTmp = nRecTmp + Execute(strSQL)
                    '---
                    nRec = nRec + nRecTmp
                    '---
                    If nRecTmp <> 0 Then
                        lExistId = lNewProgressivo
                    Else
                        '---
                    End If
                Else
                    '---
                End If
                '---
                If lExistId <> 0 Then
                    '--- vado a scrivere la relazione nella tabella dei link
                    AddLink(strDitta, lIITTFldolin, lExistId, NTSCInt(dtrO.Item("ttn_nodoid")), -2)
                Else
                    '---
                End If
                '---
            Next
            '---
            GetOrdiniDaNote = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetOrdiniDaDDTeFattImm(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal lIITTFldolin As Integer, ByVal bDDT As Boolean, ByVal bFatture As Boolean, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        Dim dtrO As DataRow
        Dim dtTmp As New DataTable
        Dim lExistId As Integer = 0
        Dim nRecTmp As Integer = 0
        '---
        Try
            '--- query classica
            '--- cerco gli ordini dei movmag la cui testata di appartenenza è un DDT o una Fattura immediata
            '--- la condizione "movmag.mm_npnum = 0" serve per escludere le righe che derivano da una nota
            strSQL = "SELECT DISTINCT td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, an_descr1, ttn_nodoid " & _
                        "FROM (((testord INNER JOIN movord ON testord.codditt = movord.codditt  " & _
                        "AND testord.td_tipork = movord.mo_tipork AND testord.td_anno = movord.mo_anno  " & _
                        "AND testord.td_serie = movord.mo_serie AND testord.td_numord = movord.mo_numord) " & _
                        "INNER JOIN movmag ON movord.codditt = movmag.codditt  " & _
                        "AND movord.mo_tipork = movmag.mm_ortipo AND movord.mo_anno = movmag.mm_oranno  " & _
                        "AND movord.mo_serie = movmag.mm_orserie AND movord.mo_numord = movmag.mm_ornum  " & _
                        "AND movord.mo_riga = movmag.mm_orriga)  " & _
                        "INNER JOIN anagra ON testord.codditt = anagra.codditt " & _
                        "AND testord.td_conto = anagra.an_conto) INNER JOIN TTFLDONOD ON movmag.codditt = TTFLDONOD.codditt " & _
                        "AND movmag.mm_tipork = TTFLDONOD.ttn_tipork  " & _
                        "AND movmag.mm_anno = TTFLDONOD.ttn_anno AND movmag.mm_serie = TTFLDONOD.ttn_serie  " & _
                        "AND movmag.mm_numdoc = TTFLDONOD.ttn_numero  " & _
                        "WHERE TTFLDONOD.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod.ToString & " AND (ttn_tipoogg = 2 OR ttn_tipoogg = 3) AND movmag.mm_npnum = 0"
            '---
            '--- se devono scendere solo DDT o solo Fatture immediate
            If Not bDDT Or Not bFatture Then
                '--- solo DDT
                If bDDT Then
                    strSQL &= " AND (movmag.mm_tipork = 'B' OR movmag.mm_tipork = 'M' OR movmag.mm_tipork = 'T')"
                End If
                '--- solo Fatture
                If bFatture Then
                    strSQL &= " AND NOT (movmag.mm_tipork = 'B' OR movmag.mm_tipork = 'M' OR movmag.mm_tipork = 'T')"
                End If
            End If
            '---
            dtTmp = OpenRecordset(strSQL)
            '---
            nRec = 0
            '---
            For Each dtrO In dtTmp.Rows
                '--- 
                'Controllo se è già esistente la chiave
                If Not Exist(strDitta, lIITTFldonod, 1, NTSCStr(dtrO.Item("td_tipork")), NTSCInt(dtrO.Item("td_anno")), NTSCStr(dtrO.Item("td_serie")), NTSCInt(dtrO.Item("td_numord")), 0, "", 0, 0, 0, 0, "", 0, 0, lExistId) Then
                    '---
                    'Creo un nuovo nodo sotto il padre nodid
                    lNewProgressivo = lNewProgressivo + 1
                    '---
                    'Ordini
                    strSQL = "INSERT INTO TTFLDONOD " & _
                                "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) VALUES (" & _
                            CStrSQL(strDitta) & ", " & lIITTFldonod & ", " & lNewProgressivo & ", " & CStrSQL(dtrO.Item("td_tipork")) & ", " & dtrO.Item("td_anno").ToString & " ," & _
                            CStrSQL(dtrO.Item("td_serie")) & ", " & dtrO.Item("td_numord").ToString & " ," & dtrO.Item("td_conto").ToString & ", " & _
                            CStrSQL(Left(dtrO.Item("an_descr1").ToString, 40)) & ", " & CDataSQL(NTSCDate(dtrO.Item("td_datord"))) & ", 0, 0, 0, '', 0, 0, '', -2, 1, 0, 0)"
                    '---
                    nRecTmp = nRecTmp + Execute(strSQL)
                    '---
                    nRec = nRec + nRecTmp
                    '---
                    If nRecTmp <> 0 Then
                        lExistId = lNewProgressivo
                    Else
                        '---
                    End If
                Else
                    '---
                End If
                '---
                If lExistId <> 0 Then
                    '--- vado a scrivere la relazione nella tabella dei link
                    AddLink(strDitta, lIITTFldolin, lExistId, NTSCInt(dtrO.Item("ttn_nodoid")), -2)
                Else
                    '---
                End If
                '---
            Next
            '---
            GetOrdiniDaDDTeFattImm = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetOrdiniApertiDaOrdini(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal lIITTFldolin As Integer, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        Dim dtrO As DataRow
        Dim dtTmp As New DataTable
        Dim lExistId As Integer = 0
        Dim nRecTmp As Integer = 0
        '---
        Try
            '---
            'Cerco tutti gli ordini aperti
            strSQL = "SELECT DISTINCT td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, an_descr1, ttn_nodoid " & _
                        "FROM testord INNER JOIN movord ON testord.codditt = movord.codditt " & _
                        "AND testord.td_tipork = movord.mo_oatipo AND testord.td_anno = movord.mo_oaanno " & _
                        "AND testord.td_serie = movord.mo_oaserie AND testord.td_numord = movord.mo_oanum " & _
                        "INNER JOIN anagra ON testord.codditt = anagra.codditt " & _
                        "AND testord.td_conto = anagra.an_conto INNER JOIN TTFLDONOD ON movord.codditt = TTFLDONOD.codditt " & _
                        "AND movord.mo_tipork = TTFLDONOD.ttn_tipork AND movord.mo_anno = TTFLDONOD.ttn_anno " & _
                        "AND movord.mo_serie = TTFLDONOD.ttn_serie AND movord.mo_numord = TTFLDONOD.ttn_numero " & _
                        "WHERE TTFLDONOD.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod.ToString & " AND ttn_tipoogg = 1"
            '---
            dtTmp = OpenRecordset(strSQL)
            '---
            nRec = 0
            '---
            For Each dtrO In dtTmp.Rows
                '--- 
                'Controllo se è già esistente la chiave
                If Not Exist(strDitta, lIITTFldonod, 1, NTSCStr(dtrO.Item("td_tipork")), NTSCInt(dtrO.Item("td_anno")), NTSCStr(dtrO.Item("td_serie")), NTSCInt(dtrO.Item("td_numord")), 0, "", 0, 0, 0, 0, "", 0, 0, lExistId) Then
                    '---
                    'Creo un nuovo nodo sotto il padre nodid
                    lNewProgressivo = lNewProgressivo + 1
                    '---
                    'SQL x inserimento nodo
                    strSQL = "INSERT INTO TTFLDONOD " & _
                                "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) VALUES (" & _
                            CStrSQL(strDitta) & ", " & lIITTFldonod & ", " & lNewProgressivo & ", " & CStrSQL(dtrO.Item("td_tipork")) & ", " & dtrO.Item("td_anno").ToString & ", " & _
                            CStrSQL(dtrO.Item("td_serie")) & ", " & dtrO.Item("td_numord").ToString & ", " & dtrO.Item("td_conto").ToString & ", " & _
                            CStrSQL(Left(dtrO.Item("an_descr1").ToString, 40)) & ", " & CDataSQL(NTSCDate(dtrO.Item("td_datord"))) & ", 0, 0, 0, '', 0, 0, '', -4, 1, 0, 0)"
                    '---
                    nRecTmp = nRecTmp + Execute(strSQL)
                    '---
                    nRec = nRec + nRecTmp
                    '---
                    If nRecTmp <> 0 Then
                        lExistId = lNewProgressivo
                    Else
                        '---
                    End If
                Else
                    '---
                End If
                '---
                If lExistId <> 0 Then
                    AddLink(strDitta, lIITTFldolin, lExistId, NTSCInt(dtrO.Item("ttn_nodoid")), -3)
                Else
                    '---
                End If
                '---
            Next
            '----
            GetOrdiniApertiDaOrdini = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetOrdiniDaOrdiniAperti(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal lIITTFldolin As Integer, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        Dim dtrO As DataRow
        Dim dtTmp As New DataTable
        Dim lExistId As Integer = 0
        Dim nRecTmp As Integer = 0
        '--- 
        Try
            '--- 
            'Cerco tutti gli ordini da ordini aperti
            strSQL = "SELECT DISTINCT td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, an_descr1, ttn_nodoid " & _
                        "FROM testord INNER JOIN movord ON testord.codditt = movord.codditt " & _
                        "AND testord.td_tipork = movord.mo_tipork AND testord.td_anno = movord.mo_anno " & _
                        "AND testord.td_serie = movord.mo_serie AND testord.td_numord = movord.mo_numord " & _
                        "INNER JOIN anagra ON testord.codditt = anagra.codditt " & _
                        "AND testord.td_conto = anagra.an_conto INNER JOIN TTFLDONOD ON movord.codditt = TTFLDONOD.codditt " & _
                        "AND movord.mo_oatipo = TTFLDONOD.ttn_tipork AND movord.mo_oaanno = TTFLDONOD.ttn_anno " & _
                        "AND movord.mo_oaserie = TTFLDONOD.ttn_serie AND movord.mo_oanum = TTFLDONOD.ttn_numero " & _
                        "WHERE TTFLDONOD.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod.ToString & " AND ttn_tipoogg = 1"
            '--- 
            dtTmp = OpenRecordset(strSQL)
            '--- 
            nRec = 0
            '--- 
            For Each dtrO In dtTmp.Rows
                '--- 
                'Controllo se è già esistente la chiave
                If Not Exist(strDitta, lIITTFldonod, 1, NTSCStr(dtrO.Item("td_tipork")), NTSCInt(dtrO.Item("td_anno")), NTSCStr(dtrO.Item("td_serie")), NTSCInt(dtrO.Item("td_numord")), 0, "", 0, 0, 0, 0, "", 0, 0, lExistId) Then
                    '--- 
                    'Creo un nuovo nodo sotto il padre nodid
                    lNewProgressivo = lNewProgressivo + 1
                    '--- 
                    'SQL x inserimento nodo
                    strSQL = "INSERT INTO TTFLDONOD " & _
                                "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) VALUES (" & _
                            CStrSQL(strDitta) & ", " & lIITTFldonod & ", " & lNewProgressivo & ", " & CStrSQL(dtrO.Item("td_tipork")) & ", " & dtrO.Item("td_anno").ToString & ", " & _
                            CStrSQL(dtrO.Item("td_serie")) & ", " & dtrO.Item("td_numord").ToString & ", " & dtrO.Item("td_conto").ToString & ", " & _
                            CStrSQL(Left(dtrO.Item("an_descr1").ToString, 40)) & ", " & CDataSQL(NTSCDate(dtrO.Item("td_datord"))) & ", 0, 0, 0, '', 0, 0, '', -2, 1, 0, 0)"
                    '--- 
                    nRecTmp = nRecTmp + Execute(strSQL)
                    '--- 
                    nRec = nRec + nRecTmp
                    '--- 
                    If nRecTmp <> 0 Then
                        lExistId = lNewProgressivo
                    Else
                        '--- 
                    End If
                Else
                    '--- 
                End If
                '--- 
                If lExistId <> 0 Then
                    '--- vado a scrivere la relazione nella tabella dei link
                    AddLink(strDitta, lIITTFldolin, lExistId, NTSCInt(dtrO.Item("ttn_nodoid")), -3)
                Else
                    '--- 
                End If
                '--- 
            Next
            '---
            GetOrdiniDaOrdiniAperti = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetNoteNodo0(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumero As Integer, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        '---
        Try
            '---
            'Note
            strSQL = "INSERT INTO TTFLDONOD " & _
                    "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) " & _
                    "SELECT testprb.codditt, " & lIITTFldonod & ", " & lNewProgressivo & ", tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, Left(an_descr1, 40), tm_datdoc, 0, 0, 0, '', 0, 0, '', -1, 8, 0, 0 " & _
                    "FROM testprb INNER JOIN anagra ON testprb.codditt = anagra.codditt  " & _
                    "AND testprb.tm_conto = anagra.an_conto  " & _
                    "WHERE testprb.codditt = " & CStrSQL(strDitta) & " AND tm_tipork = " & CStrSQL(strTipork) & _
                    " AND tm_anno = " & nAnno.ToString & " AND tm_serie = " & CStrSQL(strSerie) & " AND tm_numdoc = " & lNumero.ToString
            '---
            nRec = Execute(strSQL)
            '---
            GetNoteNodo0 = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetNoteDaDDTeFattImm(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal lIITTFldolin As Integer, ByVal bDDT As Boolean, ByVal bFatture As Boolean, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        Dim dtrO As DataRow
        Dim dtTmp As New DataTable
        Dim lExistId As Integer = 0
        Dim nRecTmp As Integer = 0
        '---
        Try
            '--- query classica
            '--- cerco le note dei movmag la cui testata di appartenenza è un DDT o una Fattura immediata
            strSQL = "SELECT DISTINCT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, an_descr1, ttn_nodoid " & _
                        "FROM (((testprb INNER JOIN movprb ON testprb.codditt = movprb.codditt  " & _
                        "AND testprb.tm_tipork = movprb.mm_tipork AND testprb.tm_anno = movprb.mm_anno  " & _
                        "AND testprb.tm_serie = movprb.mm_serie AND testprb.tm_numdoc = movprb.mm_numdoc) " & _
                        "INNER JOIN movmag ON movprb.codditt = movmag.codditt  " & _
                        "AND movprb.mm_tipork = movmag.mm_nptipo AND movprb.mm_anno = movmag.mm_npanno  " & _
                        "AND movprb.mm_serie = movmag.mm_npserie AND movprb.mm_numdoc = movmag.mm_npnum  " & _
                        "AND movprb.mm_riga = movmag.mm_npriga)  " & _
                        "INNER JOIN anagra ON testprb.codditt = anagra.codditt " & _
                        "AND testprb.tm_conto = anagra.an_conto) INNER JOIN TTFLDONOD ON movmag.codditt = TTFLDONOD.codditt " & _
                        "AND movmag.mm_tipork = TTFLDONOD.ttn_tipork  " & _
                        "AND movmag.mm_anno = TTFLDONOD.ttn_anno AND movmag.mm_serie = TTFLDONOD.ttn_serie  " & _
                        "AND movmag.mm_numdoc = TTFLDONOD.ttn_numero  " & _
                        "WHERE TTFLDONOD.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod.ToString & " AND (ttn_tipoogg = 2 OR ttn_tipoogg = 3)"
            '---
            '--- se devono scendere solo DDT o solo Fatture immediate
            If Not bDDT Or Not bFatture Then
                '--- solo DDT
                If bDDT Then
                    strSQL &= " AND (movmag.mm_tipork = 'B' OR movmag.mm_tipork = 'M' OR movmag.mm_tipork = 'T')"
                End If
                '--- solo Fatture
                If bFatture Then
                    strSQL &= " AND NOT (movmag.mm_tipork = 'B' OR movmag.mm_tipork = 'M' OR movmag.mm_tipork = 'T')"
                End If
            End If
            '---
            dtTmp = OpenRecordset(strSQL)
            '---
            nRec = 0
            '---
            For Each dtrO In dtTmp.Rows
                '--- 
                'Controllo se è già esistente la chiave
                If Not Exist(strDitta, lIITTFldonod, 1, NTSCStr(dtrO.Item("tm_tipork")), NTSCInt(dtrO.Item("tm_anno")), NTSCStr(dtrO.Item("tm_serie")), NTSCInt(dtrO.Item("tm_numdoc")), 0, "", 0, 0, 0, 0, "", 0, 0, lExistId) Then
                    '---
                    'Creo un nuovo nodo sotto il padre nodid
                    lNewProgressivo = lNewProgressivo + 1
                    '--- 
                    'SQL x inserimento nodo
                    strSQL = "INSERT INTO TTFLDONOD " & _
                                "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) VALUES (" & _
                            CStrSQL(strDitta) & ", " & lIITTFldonod & ", " & lNewProgressivo & ", " & CStrSQL(dtrO.Item("tm_tipork")) & ", " & dtrO.Item("tm_anno").ToString & " ," & _
                            CStrSQL(dtrO.Item("tm_serie")) & ", " & dtrO.Item("tm_numdoc").ToString & " ," & dtrO.Item("tm_conto").ToString & ", " & _
                            CStrSQL(Left(dtrO.Item("an_descr1").ToString, 40)) & ", " & CDataSQL(NTSCDate(dtrO.Item("tm_datdoc"))) & ", 0, 0, 0, '', 0, 0, '', -1, 8, 0, 0)"
                    '---
                    nRecTmp = nRecTmp + Execute(strSQL)
                    '---
                    nRec = nRec + nRecTmp
                    '---
                    If nRecTmp <> 0 Then
                        lExistId = lNewProgressivo
                    Else
                        '---
                    End If
                Else
                    '---
                End If
                '---
                If lExistId <> 0 Then
                    '--- vado a scrivere la relazione nella tabella dei link
                    AddLink(strDitta, lIITTFldolin, lExistId, NTSCInt(dtrO.Item("ttn_nodoid")), -1)
                Else
                    '---
                End If
                '---
            Next
            '---
            GetNoteDaDDTeFattImm = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetNoteDaOrdini(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal lIITTFldolin As Integer, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        Dim dtrO As DataRow
        Dim dtTmp As New DataTable
        Dim lExistId As Integer = 0
        Dim nRecTmp As Integer = 0
        '---
        Try
            '---
            'Cerco tutte le note da ordini
            strSQL = "SELECT DISTINCT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, an_descr1, ttn_nodoid " & _
                        "FROM ((testprb INNER JOIN movprb ON testprb.codditt = movprb.codditt  " & _
                        "AND testprb.tm_tipork = movprb.mm_tipork AND testprb.tm_anno = movprb.mm_anno  " & _
                        "AND testprb.tm_serie = movprb.mm_serie AND testprb.tm_numdoc = movprb.mm_numdoc) " & _
                        "INNER JOIN anagra ON testprb.codditt = anagra.codditt " & _
                        "AND testprb.tm_conto = anagra.an_conto) INNER JOIN TTFLDONOD ON movprb.codditt = TTFLDONOD.codditt " & _
                        "AND movprb.mm_ortipo = TTFLDONOD.ttn_tipork  " & _
                        "AND movprb.mm_oranno = TTFLDONOD.ttn_anno AND movprb.mm_orserie = TTFLDONOD.ttn_serie  " & _
                        "AND movprb.mm_ornum = TTFLDONOD.ttn_numero  " & _
                        "WHERE TTFLDONOD.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod.ToString & " AND ttn_tipoogg = 1"
            '---
            dtTmp = OpenRecordset(strSQL)
            '---
            nRec = 0
            '---
            For Each dtrO In dtTmp.Rows
                '---
                'Controllo se è già esistente la chiave
                If Not Exist(strDitta, lIITTFldonod, 1, NTSCStr(dtrO.Item("tm_tipork")), NTSCInt(dtrO.Item("tm_anno")), NTSCStr(dtrO.Item("tm_serie")), NTSCInt(dtrO.Item("tm_numdoc")), 0, "", 0, 0, 0, 0, "", 0, 0, lExistId) Then
                    '--- 
                    'Creo un nuovo nodo sotto il padre nodid
                    lNewProgressivo = lNewProgressivo + 1
                    '--- 
                    'SQL x inserimento nodo
                    strSQL = "INSERT INTO TTFLDONOD " & _
                                "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) VALUES (" & _
                            CStrSQL(strDitta) & ", " & lIITTFldonod & ", " & lNewProgressivo & ", " & CStrSQL(dtrO.Item("tm_tipork")) & ", " & dtrO.Item("tm_anno").ToString & " ," & _
                            CStrSQL(dtrO.Item("tm_serie")) & ", " & dtrO.Item("tm_numdoc").ToString & " ," & dtrO.Item("tm_conto").ToString & ", " & _
                            CStrSQL(Left(dtrO.Item("an_descr1").ToString, 40)) & ", " & CDataSQL(NTSCDate(dtrO.Item("tm_datdoc"))) & ", 0, 0, 0, '', 0, 0, '', -1, 8, 0, 0)"
                    '---
                    nRecTmp = nRecTmp + Execute(strSQL)
                    '---
                    nRec = nRec + nRecTmp
                    '---
                    If nRecTmp <> 0 Then
                        lExistId = lNewProgressivo
                    Else
                        '---
                    End If
                Else
                    '---
                End If
                '---
                If lExistId <> 0 Then
                    '--- vado a scrivere la relazione nella tabella dei link
                    AddLink(strDitta, lIITTFldolin, NTSCInt(dtrO.Item("ttn_nodoid")), lExistId, -1)
                Else
                    '---
                End If
                '---
            Next
            '---
            GetNoteDaOrdini = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetDDTNodo0(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumero As Integer, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        '---
        Try
            '---
            'DDT
            '---
            strSQL = "INSERT INTO TTFLDONOD " & _
                    "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) " & _
                    "SELECT testmag.codditt, " & lIITTFldonod & ", " & lNewProgressivo & ", tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, Left(an_descr1, 40), tm_datdoc, 0, 0, 0, '', 0, 0, '', 0, 2, 0, 0 " & _
                    "FROM testmag INNER JOIN anagra ON testmag.codditt = anagra.codditt  " & _
                    "AND testmag.tm_conto = anagra.an_conto  " & _
                    "WHERE testmag.codditt = " & CStrSQL(strDitta) & " AND tm_tipork = " & CStrSQL(strTipork) & " AND (tm_tipork = 'B' OR tm_tipork = 'M' OR tm_tipork = 'T') AND tm_anno = " & nAnno.ToString & " AND tm_serie = " & CStrSQL(strSerie) & " AND tm_numdoc = " & lNumero.ToString
            '---
            nRec = Execute(strSQL)
            '---
            GetDDTNodo0 = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetDDTeFatimmDaNote(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal lIITTFldolin As Integer, ByVal bFatimm As Boolean, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        Dim dtrO As DataRow
        Dim dtTmp As New DataTable
        Dim lExistId As Integer = 0
        Dim nRecTmp As Integer = 0
        '---
        Try
            '---
            'Cerco tutti i DDT o Fatture immediate dalle note
            strSQL = "SELECT DISTINCT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, an_descr1, ttn_nodoid " & _
                        "FROM ((testmag INNER JOIN movmag ON testmag.codditt = movmag.codditt  " & _
                        "AND testmag.tm_tipork = movmag.mm_tipork AND testmag.tm_anno = movmag.mm_anno  " & _
                        "AND testmag.tm_serie = movmag.mm_serie AND testmag.tm_numdoc = movmag.mm_numdoc) " & _
                        "INNER JOIN anagra ON testmag.codditt = anagra.codditt " & _
                        "AND testmag.tm_conto = anagra.an_conto) INNER JOIN TTFLDONOD ON movmag.codditt = TTFLDONOD.codditt " & _
                        "AND movmag.mm_nptipo = TTFLDONOD.ttn_tipork  " & _
                        "AND movmag.mm_npanno = TTFLDONOD.ttn_anno AND movmag.mm_npserie = TTFLDONOD.ttn_serie  " & _
                        "AND movmag.mm_npnum = TTFLDONOD.ttn_numero  " & _
                        "WHERE TTFLDONOD.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod.ToString & " AND ttn_tipoogg = 8 " & _
                        "AND tm_tipork " & IIf(bFatimm, " NOT ", "").ToString & " IN ('B', 'M', 'T')"
            '---
            dtTmp = OpenRecordset(strSQL)
            '---
            nRec = 0
            '---
            For Each dtrO In dtTmp.Rows
                '---
                'Controllo se è già esistente la chiave
                If Not Exist(strDitta, lIITTFldonod, 1, NTSCStr(dtrO.Item("tm_tipork")), NTSCInt(dtrO.Item("tm_anno")), NTSCStr(dtrO.Item("tm_serie")), NTSCInt(dtrO.Item("tm_numdoc")), 0, "", 0, 0, 0, 0, "", 0, 0, lExistId) Then
                    '--- 
                    'Creo un nuovo nodo sotto il padre nodid
                    lNewProgressivo = lNewProgressivo + 1
                    '--- 
                    'SQL x inserimento nodo
                    strSQL = "INSERT INTO TTFLDONOD " & _
                                "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) VALUES (" & _
                            CStrSQL(strDitta) & ", " & lIITTFldonod & ", " & lNewProgressivo & ", " & CStrSQL(dtrO.Item("tm_tipork")) & ", " & dtrO.Item("tm_anno").ToString & " ," & _
                            CStrSQL(dtrO.Item("tm_serie")) & ", " & dtrO.Item("tm_numdoc").ToString & " ," & dtrO.Item("tm_conto").ToString & ", " & _
                            CStrSQL(Left(dtrO.Item("an_descr1").ToString, 40)) & ", " & CDataSQL(NTSCDate(dtrO.Item("tm_datdoc"))) & ", 0, 0, 0, '', 0, 0, '', " & IIf(Not bFatimm, "0, 2", "1, 3").ToString & ", 0, 0)"
                    '---
                    nRecTmp = nRecTmp + Execute(strSQL)
                    '---
                    nRec = nRec + nRecTmp
                    '---
                    If nRecTmp <> 0 Then
                        lExistId = lNewProgressivo
                    Else
                        '---
                    End If
                Else
                    '---
                End If
                '---
                If lExistId <> 0 Then
                    '--- vado a scrivere la relazione nella tabella dei link
                    AddLink(strDitta, lIITTFldolin, NTSCInt(dtrO.Item("ttn_nodoid")), lExistId, NTSCInt(IIf(Not bFatimm, 0, 1)))
                Else
                    '---
                End If
                '---
            Next
            '---
            GetDDTeFatimmDaNote = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetDDTeFatimmDaOrdini(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal lIITTFldolin As Integer, ByVal bFatimm As Boolean, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        Dim dtrO As DataRow
        Dim dtTmp As New DataTable
        Dim lExistId As Integer = 0
        Dim nRecTmp As Integer = 0
        '---
        Try
            '---
            'Cerco tutti i DDT o Fatture immediate dagli ordini
            strSQL = "SELECT DISTINCT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, an_descr1, ttn_nodoid " & _
                        "FROM ((testmag INNER JOIN movmag ON testmag.codditt = movmag.codditt  " & _
                        "AND testmag.tm_tipork = movmag.mm_tipork AND testmag.tm_anno = movmag.mm_anno  " & _
                        "AND testmag.tm_serie = movmag.mm_serie AND testmag.tm_numdoc = movmag.mm_numdoc) " & _
                        "INNER JOIN anagra ON testmag.codditt = anagra.codditt " & _
                        "AND testmag.tm_conto = anagra.an_conto) INNER JOIN TTFLDONOD ON movmag.codditt = TTFLDONOD.codditt " & _
                        "AND movmag.mm_ortipo = TTFLDONOD.ttn_tipork  " & _
                        "AND movmag.mm_oranno = TTFLDONOD.ttn_anno AND movmag.mm_orserie = TTFLDONOD.ttn_serie  " & _
                        "AND movmag.mm_ornum = TTFLDONOD.ttn_numero  " & _
                        "WHERE TTFLDONOD.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod.ToString & " AND ttn_tipoogg = 1 AND mm_npnum = 0"
            '---
            dtTmp = OpenRecordset(strSQL)
            '---
            nRec = 0
            '---
            For Each dtrO In dtTmp.Rows
                '---
                'Controllo se è già esistente la chiave
                If Not Exist(strDitta, lIITTFldonod, 1, NTSCStr(dtrO.Item("tm_tipork")), NTSCInt(dtrO.Item("tm_anno")), NTSCStr(dtrO.Item("tm_serie")), NTSCInt(dtrO.Item("tm_numdoc")), 0, "", 0, 0, 0, 0, "", 0, 0, lExistId) Then
                    '--- 
                    'Creo un nuovo nodo sotto il padre nodid
                    lNewProgressivo = lNewProgressivo + 1
                    '--- 
                    'SQL x inserimento nodo
                    strSQL = "INSERT INTO TTFLDONOD " & _
                                "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) VALUES (" & _
                            CStrSQL(strDitta) & ", " & lIITTFldonod & ", " & lNewProgressivo & ", " & CStrSQL(dtrO.Item("tm_tipork")) & ", " & dtrO.Item("tm_anno").ToString & " ," & _
                            CStrSQL(dtrO.Item("tm_serie")) & ", " & dtrO.Item("tm_numdoc").ToString & " ," & dtrO.Item("tm_conto").ToString & ", " & _
                            CStrSQL(Left(dtrO.Item("an_descr1").ToString, 40)) & ", " & CDataSQL(NTSCDate(dtrO.Item("tm_datdoc"))) & ", 0, 0, 0, '', 0, 0, '', " & _
                            IIf(dtrO.Item("tm_tipork").ToString = "B" Or dtrO.Item("tm_tipork").ToString = "M" Or dtrO.Item("tm_tipork").ToString = "T", "0, 2", "1, 3").ToString & ", 0, 0)"
                    '---
                    nRecTmp = nRecTmp + Execute(strSQL)
                    '---
                    nRec = nRec + nRecTmp
                    '---
                    If nRecTmp <> 0 Then
                        lExistId = lNewProgressivo
                    Else
                        '---
                    End If
                Else
                    '---
                End If
                '---
                If lExistId <> 0 Then
                    '--- vado a scrivere la relazione nella tabella dei link
                    AddLink(strDitta, lIITTFldolin, NTSCInt(dtrO.Item("ttn_nodoid")), lExistId, NTSCInt(IIf(dtrO.Item("tm_tipork").ToString = "B" Or dtrO.Item("tm_tipork").ToString = "M" Or dtrO.Item("tm_tipork").ToString = "T", 0, 1)))
                Else
                    '---
                End If
                '---
            Next
            '---
            GetDDTeFatimmDaOrdini = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetDDTDaFatture(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal lIITTFldolin As Integer, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        Dim dtrO As DataRow
        Dim dtTmp As New DataTable
        Dim lExistId As Integer = 0
        Dim nRecTmp As Integer = 0
        '---
        Try
            '---
            'Cerco tutti i DDT da Fatture
            strSQL = "SELECT DISTINCT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, an_descr1, ttn_nodoid " & _
                        "FROM ((testmag INNER JOIN movmag ON testmag.codditt = movmag.codditt  " & _
                        "AND testmag.tm_tipork = movmag.mm_tipork AND testmag.tm_anno = movmag.mm_anno  " & _
                        "AND testmag.tm_serie = movmag.mm_serie AND testmag.tm_numdoc = movmag.mm_numdoc) " & _
                        "INNER JOIN anagra ON testmag.codditt = anagra.codditt " & _
                        "AND testmag.tm_conto = anagra.an_conto) INNER JOIN TTFLDONOD ON movmag.codditt = TTFLDONOD.codditt " & _
                        "AND testmag.tm_tiporkfat = TTFLDONOD.ttn_tipork  " & _
                        "AND testmag.tm_annfat = TTFLDONOD.ttn_anno AND testmag.tm_alffat = TTFLDONOD.ttn_serie  " & _
                        "AND testmag.tm_numfat = TTFLDONOD.ttn_numero  " & _
                        "WHERE TTFLDONOD.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod.ToString & " AND (ttn_tipoogg = 3 OR ttn_tipoogg = 4)"
            '---
            dtTmp = OpenRecordset(strSQL)
            '---
            nRec = 0
            '---
            For Each dtrO In dtTmp.Rows
                '--- 
                'Controllo se è già esistente la chiave
                If Not Exist(strDitta, lIITTFldonod, 1, NTSCStr(dtrO.Item("tm_tipork")), NTSCInt(dtrO.Item("tm_anno")), NTSCStr(dtrO.Item("tm_serie")), NTSCInt(dtrO.Item("tm_numdoc")), 0, "", 0, 0, 0, 0, "", 0, 0, lExistId) Then
                    '---
                    'Creo un nuovo nodo sotto il padre nodid
                    lNewProgressivo = lNewProgressivo + 1
                    '--- 
                    'SQL x inserimento nodo
                    strSQL = "INSERT INTO TTFLDONOD " & _
                                "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) VALUES (" & _
                            CStrSQL(strDitta) & ", " & lIITTFldonod & ", " & lNewProgressivo & ", " & CStrSQL(dtrO.Item("tm_tipork")) & ", " & dtrO.Item("tm_anno").ToString & " ," & _
                            CStrSQL(dtrO.Item("tm_serie")) & ", " & dtrO.Item("tm_numdoc").ToString & " ," & dtrO.Item("tm_conto").ToString & ", " & _
                            CStrSQL(Left(dtrO.Item("an_descr1").ToString, 40)) & ", " & CDataSQL(NTSCDate(dtrO.Item("tm_datdoc"))) & ", 0, 0, 0, '', 0, 0, '', 0, 2, 0, 0)"
                    '---
                    nRecTmp = nRecTmp + Execute(strSQL)
                    '---
                    nRec = nRec + nRecTmp
                    '---
                    If nRecTmp <> 0 Then
                        lExistId = lNewProgressivo
                    Else
                        '---
                    End If
                Else
                    '---
                End If
                '---
                If lExistId <> 0 Then
                    '--- vado a scrivere la relazione nella tabella dei link
                    AddLink(strDitta, lIITTFldolin, lExistId, NTSCInt(dtrO.Item("ttn_nodoid")), 0)
                Else
                    '---
                End If
                '---
            Next ' For Each dtrO 
            '---
            GetDDTDaFatture = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetFattureNodo0(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumero As Integer, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        '---
        Try
            '---
            'Fatture
            '---
            strSQL = "INSERT INTO TTFLDONOD " & _
                    "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) " & _
                    "SELECT testmag.codditt, " & lIITTFldonod & ", " & lNewProgressivo & ", tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, Left(an_descr1, 40), tm_datdoc, 0, 0, 0, '', 0, 0, '', 1, CASE WHEN tm_tipork IN ('D', 'P', 'K') THEN 4 ELSE 3 END, 0, 0 " & _
                    "FROM testmag INNER JOIN anagra ON testmag.codditt = anagra.codditt  " & _
                    "AND testmag.tm_conto = anagra.an_conto  " & _
                    "WHERE testmag.codditt = " & CStrSQL(strDitta) & " AND tm_tipork = " & CStrSQL(strTipork) & " AND tm_tipork <> 'B' AND tm_tipork <> 'M' AND tm_tipork <> 'T' AND tm_anno = " & nAnno.ToString & " AND tm_serie = " & CStrSQL(strSerie) & " AND tm_numdoc = " & lNumero.ToString
            '---
            nRec = Execute(strSQL)
            '---
            GetFattureNodo0 = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetFattureDaDDT(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal lIITTFldolin As Integer, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        Dim dtrO As DataRow
        Dim dtTmp As New DataTable
        Dim lExistId As Integer = 0
        Dim nRecTmp As Integer = 0
        '---
        Try
            '--- 
            'Cerco tutte le fatture da Ddt
            strSQL = "SELECT DISTINCT testmag.tm_tipork, testmag.tm_anno, testmag.tm_serie, testmag.tm_numdoc, testmag.tm_conto, testmag.tm_datdoc, an_descr1, ttn_nodoid " & _
                        "FROM ((testmag INNER JOIN testmag as testmagDDT ON testmag.codditt = testmagDDT.codditt " & _
                        " AND testmag.tm_tipork = testmagDDT.tm_tiporkfat AND testmag.tm_anno = testmagDDT.tm_annfat  " & _
                        "AND testmag.tm_serie = testmagDDT.tm_alffat AND testmag.tm_numdoc = testmagDDT.tm_numfat) " & _
                        "INNER JOIN anagra ON testmag.codditt = anagra.codditt " & _
                        "AND testmag.tm_conto = anagra.an_conto) INNER JOIN TTFLDONOD ON testmagDDT.codditt = TTFLDONOD.codditt " & _
                        "AND testmagDDT.tm_tipork = TTFLDONOD.ttn_tipork  " & _
                        "AND testmagDDT.tm_anno = TTFLDONOD.ttn_anno AND testmagDDT.tm_serie = TTFLDONOD.ttn_serie  " & _
                        "AND testmagDDT.tm_numdoc = TTFLDONOD.ttn_numero  " & _
                        "WHERE TTFLDONOD.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod.ToString & " AND ttn_tipoogg = 2"
            '---
            dtTmp = OpenRecordset(strSQL)
            '---
            nRec = 0
            '---
            For Each dtrO In dtTmp.Rows
                '--- 
                'Controllo se è già esistente la chiave
                If Not Exist(strDitta, lIITTFldonod, 1, NTSCStr(dtrO.Item("tm_tipork")), NTSCInt(dtrO.Item("tm_anno")), NTSCStr(dtrO.Item("tm_serie")), NTSCInt(dtrO.Item("tm_numdoc")), 0, "", 0, 0, 0, 0, "", 0, 0, lExistId) Then
                    '--- 
                    'Creo un nuovo nodo sotto il padre nodid
                    lNewProgressivo = lNewProgressivo + 1
                    '---
                    'SQL x inserimento nodo
                    strSQL = "INSERT INTO TTFLDONOD " & _
                                "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) VALUES (" & _
                            CStrSQL(strDitta) & ", " & lIITTFldonod & ", " & lNewProgressivo & ", " & CStrSQL(dtrO.Item("tm_tipork")) & ", " & dtrO.Item("tm_anno").ToString & " ," & _
                            CStrSQL(dtrO.Item("tm_serie")) & ", " & dtrO.Item("tm_numdoc").ToString & " ," & dtrO.Item("tm_conto").ToString & ", " & _
                            CStrSQL(Left(dtrO.Item("an_descr1").ToString, 40)) & ", " & CDataSQL(NTSCDate(dtrO.Item("tm_datdoc"))) & ", 0, 0, 0, '', 0, 0, '', 1, " & _
                            IIf(NTSCStr(dtrO.Item("tm_tipork")) = "D" Or NTSCStr(dtrO.Item("tm_tipork")) = "P" Or NTSCStr(dtrO.Item("tm_tipork")) = "K" Or NTSCStr(dtrO.Item("tm_tipork")) = "£" Or NTSCStr(dtrO.Item("tm_tipork")) = "(", "4", "3").ToString & ", 0, 0)"
                    '---
                    nRecTmp = nRecTmp + Execute(strSQL)
                    '---
                    nRec = nRec + nRecTmp
                    '---
                    If nRecTmp <> 0 Then
                        lExistId = lNewProgressivo
                    Else
                        '---
                    End If
                Else
                    '---
                End If
                '---
                If lExistId <> 0 Then
                    '--- vado a scrivere la relazione nella tabella dei link
                    AddLink(strDitta, lIITTFldolin, NTSCInt(dtrO.Item("ttn_nodoid")), lExistId, NTSCInt(IIf(NTSCStr(dtrO.Item("tm_tipork")) = "D" Or NTSCStr(dtrO.Item("tm_tipork")) = "P" Or NTSCStr(dtrO.Item("tm_tipork")) = "K" Or NTSCStr(dtrO.Item("tm_tipork")) = "£" Or NTSCStr(dtrO.Item("tm_tipork")) = "(", 4, 3)))
                Else
                    '---
                End If
                '---
            Next
            '---
            GetFattureDaDDT = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetFattureDaPrinot(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal lIITTFldolin As Integer, ByVal strUsaContoFattDoc As String, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        'Fatture da prima nota 
        '---
        Dim strSQL As String = ""
        Dim dtrO As DataRow
        Dim dtTmp As New DataTable
        Dim lExistId As Integer = 0
        Dim nRecTmp As Integer = 0
        '---
        Try
            '---
            strSQL = "SELECT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, an_descr1, ttn_nodoid " & _
                        "FROM ((testmag INNER JOIN prinot ON testmag.codditt = prinot.codditt " & _
                        "AND testmag.tm_anno = prinot.pn_annpar AND testmag.tm_serie = prinot.pn_alfpar " & _
                        "AND testmag.tm_numdoc = prinot.pn_numpar) " & _
                        "INNER JOIN anagra ON anagra.codditt = prinot.codditt " & _
                        "AND anagra.an_conto = prinot.pn_conto) INNER JOIN TTFLDONOD ON prinot.codditt = TTFLDONOD.codditt " & _
                        "AND prinot.pn_datreg = TTFLDONOD.ttn_datreg  AND prinot.pn_numreg = TTFLDONOD.ttn_numreg " & _
                        " AND prinot.pn_riga = TTFLDONOD.ttn_rigareg  " & _
                        "WHERE testmag.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod.ToString & " AND ttn_tipoogg = 5 AND testmag.tm_numpar = 0" & _
                        " AND testmag.tm_tipork <> 'B' AND testmag.tm_tipork <> 'U' AND testmag.tm_tipork <> 'Z' AND testmag.tm_tipork <> 'M'"
            '---
            strSQL += " AND testmag.tm_tipork <> 'T'"
            '---
            If strUsaContoFattDoc = "1" Then
                strSQL &= " AND CASE WHEN testmag.tm_contfatt <> 0 THEN testmag.tm_contfatt ELSE testmag.tm_conto END = prinot.pn_conto "
            ElseIf strUsaContoFattDoc = "2" Then
                strSQL &= " AND CASE WHEN testmag.tm_contfatt <> 0 and tm_tipork <> 'D' and tm_tipork <> 'K' THEN testmag.tm_contfatt ELSE testmag.tm_conto END = prinot.pn_conto "
            Else
                strSQL += " AND testmag.tm_conto = prinot.pn_conto "
            End If
            '---
            strSQL += " UNION SELECT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, an_descr1, ttn_nodoid " & _
                        "FROM ((testmag INNER JOIN prinot ON testmag.codditt = prinot.codditt " & _
                        "AND testmag.tm_annpar = prinot.pn_annpar AND testmag.tm_alfpar = prinot.pn_alfpar " & _
                        "AND testmag.tm_numpar = prinot.pn_numpar) " & _
                        "INNER JOIN anagra ON anagra.codditt = prinot.codditt " & _
                        "AND anagra.an_conto = prinot.pn_conto) INNER JOIN TTFLDONOD ON prinot.codditt = TTFLDONOD.codditt " & _
                        "AND prinot.pn_datreg = TTFLDONOD.ttn_datreg  AND prinot.pn_numreg = TTFLDONOD.ttn_numreg " & _
                        " AND prinot.pn_riga = TTFLDONOD.ttn_rigareg  " & _
                        "WHERE testmag.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod.ToString & " AND ttn_tipoogg = 5 AND testmag.tm_numpar <> 0" & _
                        " AND testmag.tm_tipork <> 'B' AND testmag.tm_tipork <> 'U' AND testmag.tm_tipork <> 'Z' AND testmag.tm_tipork <> 'M'"
            '---
            If strUsaContoFattDoc = "1" Then
                strSQL &= " AND CASE WHEN testmag.tm_contfatt <> 0 THEN testmag.tm_contfatt ELSE testmag.tm_conto END = prinot.pn_conto "
            ElseIf strUsaContoFattDoc = "2" Then
                strSQL &= " AND CASE WHEN testmag.tm_contfatt <> 0 and tm_tipork <> 'D' and tm_tipork <> 'K' THEN testmag.tm_contfatt ELSE testmag.tm_conto END = prinot.pn_conto "
            Else
                strSQL += " AND testmag.tm_conto = prinot.pn_conto "
            End If
            '--- 
            dtTmp = OpenRecordset(strSQL)
            '---
            nRec = 0
            '---
            For Each dtrO In dtTmp.Rows
                '---
                'Controllo se è già esistente la chiave
                If Not Exist(strDitta, lIITTFldonod, 1, NTSCStr(dtrO.Item("tm_tipork")), NTSCInt(dtrO.Item("tm_anno")), NTSCStr(dtrO.Item("tm_serie")), NTSCInt(dtrO.Item("tm_numdoc")), 0, "", 0, 0, 0, 0, "", 0, 0, lExistId) Then
                    '--- 
                    'Creo un nuovo nodo sotto il padre nodid
                    lNewProgressivo = lNewProgressivo + 1
                    '--- 
                    'SQL x inserimento nodo
                    strSQL = "INSERT INTO TTFLDONOD " & _
                                "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) VALUES (" & _
                            CStrSQL(strDitta) & ", " & lIITTFldonod & ", " & lNewProgressivo & ", " & CStrSQL(dtrO.Item("tm_tipork")) & ", " & dtrO.Item("tm_anno").ToString & " ," & _
                            CStrSQL(dtrO.Item("tm_serie")) & ", " & dtrO.Item("tm_numdoc").ToString & " ," & dtrO.Item("tm_conto").ToString & ", " & _
                            CStrSQL(Left(dtrO.Item("an_descr1").ToString, 40)) & ", " & CDataSQL(NTSCDate(dtrO.Item("tm_datdoc"))) & ", 0, 0, 0, '', 0, 0, '', 1, " & _
                            IIf(NTSCStr(dtrO.Item("tm_tipork")) = "D" Or NTSCStr(dtrO.Item("tm_tipork")) = "P" Or NTSCStr(dtrO.Item("tm_tipork")) = "K" Or NTSCStr(dtrO.Item("tm_tipork")) = "£" Or NTSCStr(dtrO.Item("tm_tipork")) = "(", "4", "3").ToString & ", 0, 0)"
                    '---
                    nRecTmp = nRecTmp + Execute(strSQL)
                    '---
                    nRec = nRec + nRecTmp
                    '---
                    If nRecTmp <> 0 Then
                        lExistId = lNewProgressivo
                    Else
                        '--- 
                    End If
                Else
                    '---
                End If
                '---
                If lExistId <> 0 Then
                    '--- vado a scrivere la relazione nella tabella dei link
                    AddLink(strDitta, lIITTFldolin, lExistId, NTSCInt(dtrO.Item("ttn_nodoid")), NTSCInt(IIf(NTSCStr(dtrO.Item("tm_tipork")) = "D" Or NTSCStr(dtrO.Item("tm_tipork")) = "P" Or NTSCStr(dtrO.Item("tm_tipork")) = "K" Or NTSCStr(dtrO.Item("tm_tipork")) = "£" Or NTSCStr(dtrO.Item("tm_tipork")) = "(", 4, 3)))
                Else
                    '---
                End If
                '---
            Next
            '---
            GetFattureDaPrinot = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetPrinotNodo0(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal nRigareg As Integer, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '--- 
        Dim strSQL As String = ""
        '---
        Try
            '---
            'Prima Nota
            strSQL = "INSERT INTO TTFLDONOD " & _
                    "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) " & _
                    "SELECT prinot.codditt, " & lIITTFldonod & ", " & lNewProgressivo & ", '', 0, '', 0, pn_conto, Left(an_descr1, 40), pn_datreg, pn_numreg, pn_riga, 0, '', 0, 0, '', 2, 5, 0, 0 " & _
                    "FROM prinot INNER JOIN anagra ON prinot.codditt = anagra.codditt  " & _
                    "AND prinot.pn_conto = anagra.an_conto  " & _
                    "WHERE prinot.codditt = " & CStrSQL(strDitta) & " AND pn_datreg = " & CDataSQL(strDatreg) & " AND pn_numreg = " & lNumreg.ToString & " AND pn_riga = " & nRigareg.ToString
            '---
            nRec = Execute(strSQL)
            '---
            GetPrinotNodo0 = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetPrinotDaFatture(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal lIITTFldolin As Integer, ByVal strUsaContoFattDoc As String, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        Dim dtrO As DataRow
        Dim dtTmp As New DataTable
        Dim lExistId As Integer = 0
        Dim nRecTmp As Integer = 0
        '---
        Try
            '---
            'Cerco tutte le prime note da fatture
            strSQL = "SELECT pn_conto, pn_numreg, pn_riga, pn_annpar, pn_alfpar, pn_numpar, pn_datreg, an_descr1, ttn_nodoid " & _
                        "FROM ((testmag INNER JOIN prinot ON testmag.codditt = prinot.codditt " & _
                        " AND testmag.tm_anno = prinot.pn_annpar AND testmag.tm_serie = prinot.pn_alfpar " & _
                        " AND testmag.tm_numdoc = prinot.pn_numpar) " & _
                        "INNER JOIN anagra ON anagra.codditt = prinot.codditt " & _
                        "AND anagra.an_conto = prinot.pn_conto) INNER JOIN TTFLDONOD ON testmag.codditt = TTFLDONOD.codditt " & _
                        "AND testmag.tm_tipork = TTFLDONOD.ttn_tipork  " & _
                        "AND testmag.tm_anno = TTFLDONOD.ttn_anno AND testmag.tm_serie = TTFLDONOD.ttn_serie  " & _
                        "AND testmag.tm_numdoc = TTFLDONOD.ttn_numero  " & _
                        "WHERE testmag.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod.ToString & " AND ((ttn_tipoogg = 2 AND ttn_tipork IN ('M', 'T')) OR ttn_tipoogg = 3 OR ttn_tipoogg = 4) AND testmag.tm_numpar = 0 AND testmag.tm_tipork <> 'Z'"
            '---
            If strUsaContoFattDoc = "1" Then
                strSQL &= " AND CASE WHEN testmag.tm_contfatt <> 0 THEN testmag.tm_contfatt ELSE testmag.tm_conto END = prinot.pn_conto "
            Else
                strSQL += " AND testmag.tm_conto = prinot.pn_conto "
            End If
            '---
            strSQL += " UNION SELECT pn_conto, pn_numreg, pn_riga, pn_annpar, pn_alfpar, pn_numpar, pn_datreg, an_descr1, ttn_nodoid " & _
                        "FROM ((testmag INNER JOIN prinot ON testmag.codditt = prinot.codditt " & _
                        " AND testmag.tm_annpar = prinot.pn_annpar AND testmag.tm_alfpar = prinot.pn_alfpar " & _
                        " AND testmag.tm_numpar = prinot.pn_numpar) " & _
                        "INNER JOIN anagra ON anagra.codditt = prinot.codditt " & _
                        "AND anagra.an_conto = prinot.pn_conto) INNER JOIN TTFLDONOD ON testmag.codditt = TTFLDONOD.codditt " & _
                        "AND testmag.tm_tipork = TTFLDONOD.ttn_tipork  " & _
                        "AND testmag.tm_anno = TTFLDONOD.ttn_anno AND testmag.tm_serie = TTFLDONOD.ttn_serie  " & _
                        "AND testmag.tm_numdoc = TTFLDONOD.ttn_numero  " & _
                        "WHERE testmag.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod.ToString & " AND ((ttn_tipoogg = 2 AND ttn_tipork IN ('M', 'T')) OR ttn_tipoogg = 3 OR ttn_tipoogg = 4) AND testmag.tm_numpar <> 0"
            '---
            If strUsaContoFattDoc = "1" Then
                strSQL &= " AND CASE WHEN testmag.tm_contfatt <> 0 THEN testmag.tm_contfatt ELSE testmag.tm_conto END = prinot.pn_conto "
            Else
                strSQL += " AND testmag.tm_conto = prinot.pn_conto "
            End If
            '---
            dtTmp = OpenRecordset(strSQL)
            '---
            nRec = 0
            '---
            For Each dtrO In dtTmp.Rows
                '---
                'Controllo se è già esistente la chiave
                If Not Exist(strDitta, lIITTFldonod, 2, "", 0, "", 0, 0, NTSCDate(dtrO.Item("pn_datreg")).ToShortDateString, NTSCInt(dtrO.Item("pn_numreg")), NTSCInt(dtrO.Item("pn_riga")), 0, 0, "", 0, 0, lExistId) Then
                    '---
                    'Creo un nuovo nodo sotto il padre nodid
                    lNewProgressivo = lNewProgressivo + 1
                    '---
                    'SQL x inserimento nodo
                    strSQL = "INSERT INTO TTFLDONOD " & _
                                "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) VALUES (" & _
                            CStrSQL(strDitta) & ", " & lIITTFldonod & ", " & lNewProgressivo & ", '', 0 ,'', 0 ," & dtrO.Item("pn_conto").ToString & ", " & _
                            CStrSQL(Left(dtrO.Item("an_descr1").ToString, 40)) & ", " & CDataSQL(NTSCDate(dtrO.Item("pn_datreg"))) & ", " & dtrO.Item("pn_numreg").ToString & ", " & dtrO.Item("pn_riga").ToString & ", 0, '', 0, 0, '', 2, 5, 0, 0)"
                    '---
                    nRecTmp = nRecTmp + Execute(strSQL)
                    '---
                    nRec = nRec + nRecTmp
                    '---
                    If nRecTmp <> 0 Then
                        lExistId = lNewProgressivo
                    Else
                        '---
                    End If
                Else
                    '---
                End If
                '---
                If lExistId <> 0 Then
                    '--- vado a scrivere la relazione nella tabella dei link
                    AddLink(strDitta, lIITTFldolin, NTSCInt(dtrO.Item("ttn_nodoid")), lExistId, 2)
                Else
                    '---
                End If
                '---
            Next
            '---
            GetPrinotDaFatture = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetPrinotDaScadenze(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal lIITTFldolin As Integer, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        Dim dtrO As DataRow
        Dim dtTmp As New DataTable
        Dim lExistId As Integer = 0
        Dim nRecTmp As Integer = 0
        '---
        Try
            '---
            strSQL = "SELECT pn_conto, an_descr1, pn_datreg, pn_numreg, pn_riga, pn_annpar, pn_alfpar, pn_numpar, ttn_nodoid " & _
                        "FROM ((prinot INNER JOIN scaden ON prinot.codditt = scaden.codditt " & _
                        " AND prinot.pn_numpar = scaden.sc_numpar AND prinot.pn_alfpar = scaden.sc_alfpar  " & _
                        "AND prinot.pn_annpar = scaden.sc_annpar AND prinot.pn_datreg = scaden.sc_datreg " & _
                        " AND prinot.pn_numreg = scaden.sc_numreg AND prinot.pn_conto = scaden.sc_conto)" & _
                        " INNER JOIN anagra ON anagra.codditt = prinot.codditt AND anagra.an_conto = prinot.pn_conto)" & _
                        " INNER JOIN TTFLDONOD ON scaden.codditt = TTFLDONOD.codditt " & _
                        " AND scaden.sc_conto = TTFLDONOD.ttn_conto AND scaden.sc_annpar = TTFLDONOD.ttn_annpar AND scaden.sc_alfpar = TTFLDONOD.ttn_alfpar" & _
                        " AND scaden.sc_numpar = TTFLDONOD.ttn_numpar AND scaden.sc_numrata = TTFLDONOD.ttn_numrata" & _
                        " WHERE scaden.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod.ToString & " AND ttn_tipoogg = 6" & _
                        " UNION SELECT pn_conto, an_descr1, pn_datreg, pn_numreg, pn_riga, pn_annpar, pn_alfpar, pn_numpar, ttn_nodoid" & _
                        " FROM ((prinot INNER JOIN scaden ON prinot.codditt = scaden.codditt " & _
                        " AND prinot.pn_numpar = scaden.sc_numpar AND prinot.pn_alfpar = scaden.sc_alfpar " & _
                        " AND prinot.pn_annpar = scaden.sc_annpar AND prinot.pn_numreg = scaden.sc_rgsaldato " & _
                        " AND prinot.pn_conto = scaden.sc_conto)" & _
                        " INNER JOIN anagra ON anagra.codditt = prinot.codditt AND anagra.an_conto = prinot.pn_conto)" & _
                        " INNER JOIN TTFLDONOD ON scaden.codditt = TTFLDONOD.codditt " & _
                        " AND scaden.sc_conto = TTFLDONOD.ttn_conto AND scaden.sc_annpar = TTFLDONOD.ttn_annpar AND scaden.sc_alfpar = TTFLDONOD.ttn_alfpar" & _
                        " AND scaden.sc_numpar = TTFLDONOD.ttn_numpar AND scaden.sc_numrata = TTFLDONOD.ttn_numrata" & _
                        " WHERE scaden.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod.ToString & " AND ttn_tipoogg = 6" & _
                        " GROUP BY pn_conto, an_descr1, pn_datreg, pn_numreg, pn_riga, pn_annpar, pn_alfpar, pn_numpar, ttn_nodoid "
            '---
            dtTmp = OpenRecordset(strSQL)
            '---
            nRec = 0
            '---
            For Each dtrO In dtTmp.Rows
                '--- 
                'Controllo se è già esistente la chiave
                If Not Exist(strDitta, lIITTFldonod, 2, "", 0, "", 0, 0, NTSCDate(dtrO.Item("pn_datreg")).ToShortDateString, NTSCInt(dtrO.Item("pn_numreg")), NTSCInt(dtrO.Item("pn_riga")), 0, 0, "", 0, 0, lExistId) Then
                    '---
                    'Creo un nuovo nodo sotto il padre nodid
                    lNewProgressivo = lNewProgressivo + 1
                    '---
                    'SQL x inserimento nodo
                    strSQL = "INSERT INTO TTFLDONOD " & _
                                "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) VALUES (" & _
                            CStrSQL(strDitta) & ", " & lIITTFldonod & ", " & lNewProgressivo & ", '', 0 ,'', 0 ," & dtrO.Item("pn_conto").ToString & ", " & _
                            CStrSQL(Left(dtrO.Item("an_descr1").ToString, 40)) & ", " & CDataSQL(NTSCDate(dtrO.Item("pn_datreg"))) & ", " & dtrO.Item("pn_numreg").ToString & ", " & dtrO.Item("pn_riga").ToString & ", 0, '', 0, 0, '', 2, 5, 0, 0)"
                    '-- 
                    nRecTmp = nRecTmp + Execute(strSQL)
                    '-- 
                    nRec = nRec + nRecTmp
                    '-- 
                    If nRecTmp <> 0 Then
                        lExistId = lNewProgressivo
                    Else
                        '---
                    End If
                Else
                    '---
                End If
                '--- 
                If lExistId <> 0 Then
                    '--- vado a scrivere la relazione nella tabella dei link
                    AddLink(strDitta, lIITTFldolin, lExistId, NTSCInt(dtrO.Item("ttn_nodoid")), 2)
                Else
                    '---
                End If
                '--- 
            Next
            '--- 
            GetPrinotDaScadenze = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetScadenNodo0(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal lConto As Integer, ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Integer, ByVal nNumrata As Integer, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        '---
        Try
            '---
            'Scadenze
            strSQL = "INSERT INTO TTFLDONOD " & _
                    "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) " & _
                    "SELECT scaden.codditt, " & lIITTFldonod & ", " & lNewProgressivo & ", '', 0, '', 0, sc_conto, Left(an_descr1, 40), sc_datsca, 0, 0, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, '', 3, 6, 0, 0 " & _
                    "FROM scaden INNER JOIN anagra ON scaden.codditt = anagra.codditt  " & _
                    "AND scaden.sc_conto = anagra.an_conto  " & _
                    "WHERE scaden.codditt = " & CStrSQL(strDitta) & " AND sc_conto = " & lConto & " AND sc_annpar = " & nAnnpar & " AND sc_alfpar = " & CStrSQL(strAlfpar) & " AND sc_numpar = " & lNumpar & " AND sc_numrata = " & nNumrata
            '---
            nRec = Execute(strSQL)
            '---
            GetScadenNodo0 = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetScadenzeDaPrinot(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal lIITTFldolin As Integer, ByRef lNewProgressivo As Integer, ByRef nRec As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        Dim dtrO As DataRow
        Dim dtTmp As New DataTable
        Dim lExistId As Integer = 0
        Dim nRecTmp As Integer = 0
        '---
        Try
            '---
            'Cerco tutte le scadenze 
            strSQL = "SELECT sc_conto, sc_annpar, sc_alfpar, sc_numpar, sc_numrata, an_descr1, sc_datsca, ttn_nodoid " & _
                        "FROM ((prinot INNER JOIN scaden ON prinot.codditt = scaden.codditt " & _
                        " AND prinot.pn_numpar = scaden.sc_numpar AND prinot.pn_alfpar = scaden.sc_alfpar  " & _
                        "AND prinot.pn_annpar = scaden.sc_annpar AND prinot.pn_conto = scaden.sc_conto)" & _
                        " INNER JOIN anagra ON anagra.codditt = prinot.codditt AND anagra.an_conto = prinot.pn_conto)" & _
                        " INNER JOIN TTFLDONOD ON prinot.codditt = TTFLDONOD.codditt " & _
                        " AND prinot.pn_datreg = TTFLDONOD.ttn_datreg AND prinot.pn_numreg = TTFLDONOD.ttn_numreg" & _
                        " AND prinot.pn_riga = TTFLDONOD.ttn_rigareg " & _
                        " WHERE prinot.codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod.ToString & " AND ttn_tipoogg = 5 AND ((pn_datreg = sc_datreg AND pn_numreg = sc_numreg)" & _
                        " OR (pn_datreg = sc_dtsaldato AND pn_numreg = sc_rgsaldato)) "
            '---
            dtTmp = OpenRecordset(strSQL)
            '---
            nRec = 0
            '---
            For Each dtrO In dtTmp.Rows
                '---
                'Controllo se è già esistente la chiave
                If Not Exist(strDitta, lIITTFldonod, 3, "", 0, "", 0, 0, "", 0, 0, NTSCInt(dtrO.Item("sc_conto")), NTSCInt(dtrO.Item("sc_annpar")), NTSCStr(dtrO.Item("sc_alfpar")), NTSCInt(dtrO.Item("sc_numpar")), NTSCInt(dtrO.Item("sc_numrata")), lExistId) Then
                    '---
                    'Creo un nuovo nodo sotto il padre nodid
                    lNewProgressivo = lNewProgressivo + 1
                    '---
                    'SQL x inserimento nodo
                    strSQL = "INSERT INTO TTFLDONOD " & _
                                "(codditt, instid, ttn_nodoid, ttn_tipork, ttn_anno, ttn_serie, ttn_numero, ttn_conto, ttn_desconto, ttn_datreg, ttn_numreg, ttn_rigareg, ttn_annpar, ttn_alfpar, ttn_numpar, ttn_numrata, ttn_note, ttn_livello, ttn_tipoogg, ttn_order, ttn_attrib) VALUES (" & _
                            CStrSQL(strDitta) & ", " & lIITTFldonod & ", " & lNewProgressivo & ", '', 0 ,'', 0 ," & dtrO.Item("sc_conto").ToString & ", " & _
                            CStrSQL(Left(dtrO.Item("an_descr1").ToString, 40)) & ", " & CDataSQL(NTSCDate(dtrO.Item("sc_datsca"))) & ", 0, 0, " & dtrO.Item("sc_annpar").ToString & ", " & _
                            CStrSQL(dtrO.Item("sc_alfpar")) & ", " & dtrO.Item("sc_numpar").ToString & ", " & dtrO.Item("sc_numrata").ToString & ", '', 3, 6, 0, 0)"
                    '---
                    nRecTmp = nRecTmp + Execute(strSQL)
                    '---
                    nRec = nRec + nRecTmp
                    '---
                    If nRecTmp <> 0 Then
                        lExistId = lNewProgressivo
                    Else
                        '---
                    End If
                Else
                    '---
                End If
                '---
                If lExistId <> 0 Then
                    '--- vado a scrivere la relazione nella tabella dei link
                    AddLink(strDitta, lIITTFldolin, NTSCInt(dtrO.Item("ttn_nodoid")), lExistId, 3)
                Else
                    '---
                End If
                '---
            Next
            '---
            GetScadenzeDaPrinot = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function AddLink(ByVal strDitta As String, ByVal lIITTFldolin As Integer, ByVal lNodoLeft As Integer, ByVal lNodoRight As Integer, ByVal nTipoogg As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        '---
        Try
            '--- inserisce una nuova connessione
            strSQL = "INSERT INTO TTFLDOLIN" & _
                    " (codditt, instid, ttl_nodoidl, ttl_nodoidr, ttl_attrib)" & _
                    " VALUES (" & CStrSQL(strDitta) & ", " & lIITTFldolin & ", " & lNodoLeft & ", " & lNodoRight & ", " & nTipoogg & ")"
            '---
            Execute(strSQL)
            '---
            AddLink = True
            '---
        Catch ex As Exception
            '---
            '--- Gestione errore
            '---
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function AggiornaCampoNote(ByVal strDitta As String, ByVal lIITTFldonod As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        Dim dtTmp As New DataTable
        Dim strNote As String = ""
        Dim dtrT As DataRow
        '---
        Try
            '--- Seleziono tutte le occorrenze della connessione
            strSQL = "SELECT * FROM TTFLDONOD WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod.ToString & " ORDER BY ttn_tipoogg"
            dtTmp = OpenRecordset(strSQL)
            '---
            For Each dtrT In dtTmp.Rows
                '--- InfoNote per i Nodi
                strNote = ""
                Select Case (NTSCInt(dtrT.Item("ttn_tipoogg")))
                    Case 1      '--- Ordine
                        strNote = AggiornaCampoNote_Ordine(strDitta, lIITTFldonod, dtrT)
                    Case 2, 3, 4  '--- DDT, Fatture, Fatture immediate
                        strNote = AggiornaCampoNote_DDTeFatture(strDitta, lIITTFldonod, dtrT)
                    Case 5      '--- Prima Nota
                        strNote = AggiornaCampoNote_CG(strDitta, lIITTFldonod, dtrT)
                    Case 6      '--- Scadenze
                        strNote = AggiornaCampoNote_Scad(strDitta, lIITTFldonod, dtrT)
                    Case 7      '--- Offerta
                        strNote = AggiornaCampoNote_Offerta(strDitta, lIITTFldonod, dtrT)
                    Case 8      '--- Nota prelievo
                        strNote = AggiornaCampoNote_NotaPrel(strDitta, lIITTFldonod, dtrT)
                End Select
                '---
                If strNote.Trim <> "" Then
                    strSQL = "UPDATE TTFLDONOD SET ttn_note = " & CStrSQL(strNote) & _
                                " WHERE codditt = " & CStrSQL(strDitta) & _
                                " AND instid = " & lIITTFldonod & _
                                " AND ttn_nodoid = " & NTSCInt(dtrT.Item("ttn_nodoid"))
                    '---
                    Execute(strSQL)
                Else
                    '---
                End If
            Next
            '---
            AggiornaCampoNote = True
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function AggiornaCampoNote_Offerta(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByRef dtrT As DataRow) As String
        '---
        Dim strSQL As String = ""
        Dim dtTmp As New DataTable
        Dim strNote As String = ""
        '---
        Try
            '--- 
            strSQL = "SELECT testoff.*, le_descr1, tb_destpbf FROM (testoff" & _
                                    " INNER JOIN leads ON testoff.codditt = leads.codditt" & _
                                    " AND testoff.td_codlead = leads.le_codlead) INNER JOIN tabtpbf" & _
                                    " ON testoff.codditt = tabtpbf.codditt" & _
                                    " AND testoff.td_tipobf = tabtpbf.tb_codtpbf" & _
                                    " WHERE testoff.codditt = " & CStrSQL(strDitta) & _
                                    " AND td_tipork = " & CStrSQL(dtrT.Item("ttn_tipork")) & _
                                    " AND td_anno = " & NTSCInt(dtrT.Item("ttn_anno")) & _
                                    " AND td_serie = " & CStrSQL(dtrT.Item("ttn_serie")) & _
                                    " AND td_numord = " & NTSCInt(dtrT.Item("ttn_numero")) & _
                                    " AND td_vers = " & dtrT.Item("ttn_numreg").ToString
            '---
            dtTmp = OpenRecordset(strSQL)
            '---
            If dtTmp.Rows.Count > 0 Then
                strNote = "Lead: " & NTSCStr(dtTmp.Rows(0).Item("le_descr1")) & vbCrLf
                If NTSCInt(dtTmp.Rows(0).Item("td_tipobf")) <> 0 Then
                    strNote &= "Operazione: " & NTSCStr(dtTmp.Rows(0).Item("tb_destpbf")) & vbCrLf
                End If
            Else
                '---
            End If
            '---	
            AggiornaCampoNote_Offerta = strNote
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function AggiornaCampoNote_Ordine(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByRef dtrT As DataRow) As String
        '---
        Dim strSQL As String = ""
        Dim dtTmp As New DataTable
        Dim strNote As String = ""
        '---
        Try
            '--- 
            strSQL = "SELECT testord.*, an_descr1, tb_destpbf " & _
                        "FROM ((testord INNER JOIN tabmaga ON (testord.td_magaz = tabmaga.tb_codmaga) " & _
                        "AND (testord.codditt = tabmaga.codditt)) " & _
                        "INNER JOIN tabtpbf ON (testord.td_tipobf = tabtpbf.tb_codtpbf) " & _
                        "AND (testord.codditt = tabtpbf.codditt)) " & _
                        "INNER JOIN anagra ON (testord.td_conto = anagra.an_conto) " & _
                        "AND (testord.codditt = anagra.codditt) WHERE testord.codditt = " & CStrSQL(strDitta) & _
                        " AND td_tipork = " & CStrSQL(dtrT.Item("ttn_tipork")) & _
                        " AND td_anno = " & NTSCInt(dtrT.Item("ttn_anno")) & _
                        " AND td_numord = " & NTSCInt(dtrT.Item("ttn_numero")) & _
                        " AND td_serie = " & CStrSQL(dtrT.Item("ttn_serie"))
            '---
            dtTmp = OpenRecordset(strSQL)
            '---
            If dtTmp.Rows.Count > 0 Then
                strNote = "Conto: " & NTSCStr(dtTmp.Rows(0).Item("an_descr1")) & vbCrLf
                If NTSCInt(dtTmp.Rows(0).Item("td_tipobf")) <> 0 Then
                    strNote &= "Tipo BF: " & NTSCStr(dtTmp.Rows(0).Item("tb_destpbf")) & vbCrLf
                End If
                If NTSCInt(dtTmp.Rows(0).Item("td_magaz")) <> 0 Then
                    strNote &= "Mag: " & NTSCStr(dtTmp.Rows(0).Item("td_magaz")) & vbCrLf
                End If
                If NTSCStr(dtTmp.Rows(0).Item("td_riferim")) <> "" Then
                    strNote &= "Riferim: " & NTSCStr(dtTmp.Rows(0).Item("td_riferim")) & vbCrLf
                End If
                If NTSCStr(dtTmp.Rows(0).Item("td_datcons")) <> "" Then
                    strNote &= "Dt cons: " & NTSCDate(dtTmp.Rows(0).Item("td_datcons")).ToShortDateString & vbCrLf
                End If
                strNote &= "Tot doc: " & NTSCStr(dtTmp.Rows(0).Item("td_totdoc"))
            End If
            '---
            AggiornaCampoNote_Ordine = strNote
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function AggiornaCampoNote_NotaPrel(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByRef dtrT As DataRow) As String
        '---
        Dim strSQL As String = ""
        Dim dtTmp As New DataTable
        Dim strNote As String = ""
        '---
        Try
            '--- 
            strSQL = "SELECT testprb.*, an_descr1, tb_destpbf, tb_desmaga " & _
                        "FROM ((testprb INNER JOIN anagra ON " & _
                        "(testprb.codditt = anagra.codditt) AND (testprb.tm_conto = anagra.an_conto)) " & _
                        "INNER JOIN tabtpbf ON (testprb.codditt = tabtpbf.codditt) " & _
                        "AND (testprb.tm_tipobf = tabtpbf.tb_codtpbf)) INNER JOIN tabmaga ON " & _
                        "(testprb.tm_magaz = tabmaga.tb_codmaga) AND " & _
                        "(testprb.codditt = tabmaga.codditt) " & _
                        "WHERE testprb.codditt = " & CStrSQL(strDitta) & _
                        " AND tm_tipork = " & CStrSQL(dtrT.Item("ttn_tipork")) & _
                        " AND tm_anno = " & NTSCInt(dtrT.Item("ttn_anno")) & _
                        " AND tm_numdoc = " & NTSCInt(dtrT.Item("ttn_numero")) & _
                        " AND tm_serie = " & CStrSQL(dtrT.Item("ttn_serie"))
            '--- 
            dtTmp = OpenRecordset(strSQL)
            '--- 
            If dtTmp.Rows.Count > 0 Then
                strNote = "Conto: " & NTSCStr(dtTmp.Rows(0).Item("an_descr1")) & vbCrLf
                '--- 
                If NTSCInt(dtTmp.Rows(0).Item("tm_tipobf")) <> 0 Then
                    strNote &= "Tipo BF: " & NTSCStr(dtTmp.Rows(0).Item("tb_destpbf")) & vbCrLf
                End If
                '--- 
                If NTSCInt(dtTmp.Rows(0).Item("tm_magaz")) <> 0 Then
                    strNote &= "Mag: " & NTSCStr(dtTmp.Rows(0).Item("tb_desmaga")) & vbCrLf
                End If
                '--- 
                If NTSCStr(dtTmp.Rows(0).Item("tm_riferim")) <> "" Then
                    strNote &= "Riferim: " & NTSCStr(dtTmp.Rows(0).Item("tm_riferim")) & vbCrLf
                End If
                '--- 
                strNote &= "Tot doc: " & NTSCStr(dtTmp.Rows(0).Item("tm_totdoc"))
            End If
            '--- 
            AggiornaCampoNote_NotaPrel = strNote
            '--- 
        Catch ex As Exception
            '--- 
            'Gestione errore
            '--- 
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '--- 
        Finally
            '--- 
            dtTmp.Clear()
            '--- 
        End Try
        '--- 
    End Function
    '----------------------------------------------------------
    Public Overridable Function AggiornaCampoNote_DDTeFatture(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByRef dtrT As DataRow) As String
        '---
        Dim strSQL As String = ""
        Dim dtTmp As New DataTable
        Dim strNote As String = ""
        '---
        Try
            '--- 
            strSQL = "SELECT testmag.*, an_descr1, tb_destpbf, tb_desmaga " & _
                        "FROM ((testmag INNER JOIN anagra ON " & _
                        "(testmag.codditt = anagra.codditt) AND (testmag.tm_conto = anagra.an_conto)) " & _
                        "INNER JOIN tabtpbf ON (testmag.codditt = tabtpbf.codditt) " & _
                        "AND (testmag.tm_tipobf = tabtpbf.tb_codtpbf)) INNER JOIN tabmaga ON " & _
                        "(testmag.tm_magaz = tabmaga.tb_codmaga) AND " & _
                        "(testmag.codditt = tabmaga.codditt) " & _
                        "WHERE testmag.codditt = " & CStrSQL(strDitta) & _
                        " AND tm_tipork = " & CStrSQL(dtrT.Item("ttn_tipork")) & _
                        " AND tm_anno = " & NTSCInt(dtrT.Item("ttn_anno")) & _
                        " AND tm_numdoc = " & NTSCInt(dtrT.Item("ttn_numero")) & _
                        " AND tm_serie = " & CStrSQL(dtrT.Item("ttn_serie"))
            '---
            dtTmp = OpenRecordset(strSQL)
            '--- 
            If dtTmp.Rows.Count > 0 Then
                If NTSCInt(dtTmp.Rows(0).Item("tm_numpar")) <> 0 Then
                    strNote = "Partita: n." & NTSCStr(dtTmp.Rows(0).Item("tm_numpar")) & IIf(dtTmp.Rows(0).Item("tm_alfpar").ToString <> " ", "/" & dtTmp.Rows(0).Item("tm_alfpar").ToString, "").ToString & " del " & NTSCDate(dtTmp.Rows(0).Item("tm_datpar")).ToShortDateString & vbCrLf
                End If
                '---
                strNote &= "Conto: " & NTSCStr(dtTmp.Rows(0).Item("an_descr1")) & vbCrLf
                '---
                If NTSCInt(dtTmp.Rows(0).Item("tm_tipobf")) <> 0 Then
                    strNote &= "Tipo BF: " & NTSCStr(dtTmp.Rows(0).Item("tb_destpbf")) & vbCrLf
                End If
                '---
                If NTSCInt(dtTmp.Rows(0).Item("tm_magaz")) <> 0 Then
                    strNote &= "Mag: " & NTSCStr(dtTmp.Rows(0).Item("tb_desmaga")) & vbCrLf
                End If
                '--- 
                If NTSCStr(dtTmp.Rows(0).Item("tm_riferim")) <> "" Then
                    strNote &= "Riferim: " & NTSCStr(dtTmp.Rows(0).Item("tm_riferim")) & vbCrLf
                End If
                '---
                strNote &= "Tot doc: " & NTSCStr(dtTmp.Rows(0).Item("tm_totdoc"))
            End If
            '---
            AggiornaCampoNote_DDTeFatture = strNote
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function AggiornaCampoNote_CG(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByRef dtrT As DataRow) As String
        '---
        Dim strSQL As String = ""
        Dim dtTmp As New DataTable
        Dim strNote As String = ""
        '---
        Try
            '--- 
            strSQL = "SELECT prinot.*, tb_descauc FROM tabcauc" & _
                                " INNER JOIN prinot ON tabcauc.tb_codcauc = prinot.pn_causale" & _
                                " WHERE prinot.codditt = " & CStrSQL(strDitta) & _
                                " AND pn_datreg = " & CDataSQL(NTSCDate(dtrT.Item("ttn_datreg"))) & _
                                " AND pn_numreg = " & NTSCInt(dtrT.Item("ttn_numreg")) & _
                                " AND pn_riga = " & NTSCInt(dtrT.Item("ttn_rigareg"))
            '---
            dtTmp = OpenRecordset(strSQL)
            '---
            If dtTmp.Rows.Count > 0 Then
                strNote = "Causale: " & NTSCStr(dtTmp.Rows(0).Item("tb_descauc")) & vbCrLf & "Es comp: " & NTSCStr(dtTmp.Rows(0).Item("pn_escomp"))
            End If
            '---
            AggiornaCampoNote_CG = strNote
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function AggiornaCampoNote_Scad(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByRef dtrT As DataRow) As String
        '---
        Dim strSQL As String = ""
        Dim dtTmp As New DataTable
        Dim strNote As String = ""
        '---
        Try
            '--- 
            strSQL = "SELECT scaden.*, an_descr1, tb_despaga " & _
                        "FROM (anagra INNER JOIN scaden ON (anagra.codditt = scaden.codditt) " & _
                        "AND (anagra.an_conto = scaden.sc_conto)) LEFT JOIN tabpaga " & _
                        "ON scaden.sc_codpaga = tabpaga.tb_codpaga " & _
                        "WHERE scaden.codditt = " & CStrSQL(strDitta) & _
                        " AND sc_conto = " & NTSCInt(dtrT.Item("ttn_conto")) & _
                        " AND sc_annpar = " & NTSCInt(dtrT.Item("ttn_annpar")) & _
                        " AND sc_alfpar = " & CStrSQL(dtrT.Item("ttn_alfpar")) & _
                        " AND sc_numpar = " & NTSCInt(dtrT.Item("ttn_numpar")) & _
                        " AND sc_numrata = " & NTSCInt(dtrT.Item("ttn_numrata"))
            '---
            dtTmp = OpenRecordset(strSQL)
            '---
            If dtTmp.Rows.Count > 0 Then
                '---
                strNote = "Partita nr." & NTSCStr(dtTmp.Rows(0).Item("sc_numpar")) & IIf(dtTmp.Rows(0).Item("sc_alfpar").ToString <> " ", "/" & dtTmp.Rows(0).Item("sc_alfpar").ToString, "").ToString & " anno " & dtTmp.Rows(0).Item("sc_annpar").ToString & vbCrLf
                strNote &= "Conto: " & NTSCStr(dtTmp.Rows(0).Item("an_descr1")) & vbCrLf
                If NTSCStr(dtTmp.Rows(0).Item("sc_descr")) <> "" Then
                    strNote &= "Desc supp: " & NTSCStr(dtTmp.Rows(0).Item("sc_descr")) & vbCrLf
                End If
                strNote &= "Importo: " & NTSCStr(dtTmp.Rows(0).Item("sc_importoda")) & vbCrLf & _
                           "Saldata: " & NTSCStr(dtTmp.Rows(0).Item("sc_flsaldato")) & _
                           " Autoriz: " & NTSCStr(dtTmp.Rows(0).Item("sc_fldis")) & vbCrLf & _
                           "Pagam: " & IIf(NTSCStr(dtTmp.Rows(0).Item("tb_despaga")) <> "", NTSCStr(dtTmp.Rows(0).Item("tb_despaga")), "(nessun pagamento)").ToString
                '---											
            Else
                '---
            End If
            '---
            AggiornaCampoNote_Scad = strNote
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---	
        Finally
            dtTmp.Clear()
        End Try
        '---
    End Function
    '----------------------------------------------------------
    Public Overridable Function Exist(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal nTipo As Integer, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNumero As Integer, ByVal nVers As Integer, ByVal strDatreg As String, ByVal lNumreg As Integer, ByVal nRigareg As Integer, ByVal lConto As Integer, ByVal nAnnpar As Integer, ByVal strAlfpar As String, ByVal lNumpar As Integer, ByVal lNumrata As Integer, ByRef lNodoid As Integer) As Boolean
        '---
        Dim strSQL As String = ""
        Dim dtTmp As New DataTable
        '---
        Try
            '---
            'Inizializzo ByRef
            lNodoid = 0
            '--- 
            strSQL = "SELECT TOP 1 ttn_nodoid" & _
                        " FROM TTFLDONOD " & _
                        " WHERE codditt = " & CStrSQL(strDitta) & _
                        " AND instid = " & lIITTFldonod
            '---
            Select Case nTipo
                Case 1  'cerco nell'ordine
                    strSQL &= " AND ttn_tipork = " & CStrSQL(strTipork) & _
                         " AND ttn_anno = " & nAnno & _
                         " AND ttn_serie = " & CStrSQL(strSerie) & _
                         " AND ttn_numero = " & lNumero & _
                         " AND ttn_numreg = " & nVers
                    '---
                Case 2  'cerco nella prima nota
                    strSQL &= " AND ttn_datreg = " & CDataSQL(strDatreg) & _
                         " AND ttn_numreg = " & lNumreg
                    '---
                Case 3  'cerco nella scadenza
                    strSQL &= " AND ttn_conto = " & lConto & " AND ttn_annpar = " & nAnnpar & _
                                " AND ttn_alfpar = " & CStrSQL(strAlfpar) & " AND ttn_numpar = " & lNumpar & _
                                " AND ttn_numrata = " & lNumrata
            End Select
            '---
            dtTmp = OpenRecordset(strSQL)
            '--- 
            If dtTmp.Rows.Count = 0 Then
                Exist = False
            Else
                lNodoid = NTSCInt(dtTmp.Rows(0).Item("ttn_nodoid"))
                dtTmp.Clear()
                Exist = True
            End If
            '---
        Catch ex As Exception
            '---
            'Gestione errore
            '---
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---
        Finally
            dtTmp.Clear()
        End Try
        '--- 
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetFlusso(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal lIITTFldolin As Integer, ByRef dttOut As DataTable, ByRef dttOutLink As DataTable) As Boolean
        '--- 
        Dim strSQL As String = ""
        '--- 
        Try
            '--- 
            strSQL = "SELECT * FROM TTFLDONOD WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod & _
                    " ORDER BY ttn_livello, ttn_tipork, ttn_nodoid DESC"
            '--- 
            dttOut = OpenRecordset(strSQL)
            '--- 
            strSQL = "SELECT * FROM TTFLDOLIN WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldolin
            '--- 
            dttOutLink = OpenRecordset(strSQL)
            '--- 
            GetFlusso = True
            '--- 
        Catch ex As Exception
            '--- 
            'Gestione errore
            '--- 
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '--- 
        End Try
        '--- 
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetRigaFlusso(ByVal strDitta As String, ByVal lIITTFldonod As Integer, ByVal lNodoid As Integer, ByRef dttOut As DataTable) As Boolean
        '--- 
        Dim strSQL As String = ""
        '--- 
        Try
            '--- 
            strSQL = "SELECT * FROM TTFLDONOD WHERE codditt = " & CStrSQL(strDitta) & " AND instid = " & lIITTFldonod & _
                        " AND ttn_nodoid = " & lNodoid
            '--- 
            dttOut = OpenRecordset(strSQL)
            '--- 
            GetRigaFlusso = True
            '--- 
        Catch ex As Exception
            '--- 
            'Gestione errore
            '--- 
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '---  
        End Try
        '--- 
    End Function
    '----------------------------------------------------------
    Public Overridable Function GetValutaScorpo(ByVal strDitta As String, ByVal strTipork As String, ByVal nAnno As Integer, ByVal strSerie As String, ByVal lNum As Integer, ByVal nRev As Integer, ByRef nCodvalu As Integer, ByRef bScorpo As Boolean, ByRef strPrzBoll As String) As Boolean
        '--- 
        Dim strSQL As String = ""
        Dim dtTmp As New DataTable
        '--- 
        nCodvalu = 0
        bScorpo = False
        '--- 
        Try
            '--- 
            Select Case strTipork
                Case "!" '--- OFFERTE
                    '--- 
                    strSQL = "SELECT td_valuta, td_scorpo, 'N' as xx_przbol FROM testoff " & _
                            "WHERE codditt = " & CStrSQL(strDitta) & _
                            " AND td_tipork = " & CStrSQL(strTipork) & _
                            " AND td_anno = " & nAnno.ToString & _
                            " AND td_serie = " & CStrSQL(strSerie) & _
                            " AND td_numord = " & lNum.ToString
                    '--- 
                Case "R", "O", "H", "X", "Q", "#", "V", "$", "Y" '--- ORDINI
                    '--- 
                    strSQL = "SELECT td_valuta, td_scorpo, 'N' as xx_przbol FROM testord " & _
                                "WHERE codditt = " & CStrSQL(strDitta) & _
                                " AND td_tipork = " & CStrSQL(strTipork) & _
                                " AND td_anno = " & nAnno.ToString & _
                                " AND td_serie = " & CStrSQL(strSerie) & _
                                " AND td_numord = " & lNum.ToString
                    '--- 
                Case Else '--- MAGAZZINO E NOTE
                    '--- 
                    strSQL = "SELECT tm_valuta as td_valuta, tm_scorpo as td_scorpo, tb_przbol as xx_przbol " & _
                                " FROM testmag LEFT JOIN tabtpbf ON testmag.codditt = tabtpbf.codditt AND testmag.tm_tipobf = tabtpbf.tb_codtpbf " & _
                                " WHERE testmag.codditt = " & CStrSQL(strDitta) & _
                                " AND tm_tipork = " & CStrSQL(strTipork) & _
                                " AND tm_anno = " & nAnno.ToString & _
                                " AND tm_serie = " & CStrSQL(strSerie) & _
                                " AND tm_numdoc = " & lNum.ToString
                    '---
                    If strTipork = "W" Then
                        strSQL = strSQL.Replace("testmag", "testprb")
                    End If
                    '--- 
            End Select
            dtTmp = OpenRecordset(strSQL)
            '--- 
            If dtTmp.Rows.Count > 0 Then
                nCodvalu = NTSCInt(dtTmp.Rows(0).Item("td_valuta"))
                bScorpo = NTSCStr(dtTmp.Rows(0).Item("td_scorpo")).ToUpper = "S"
                strPrzBoll = NTSCStr(dtTmp.Rows(0).Item("xx_przbol")).ToUpper()
            End If
            '--- 
            GetValutaScorpo = True
            '--- 
        Catch ex As Exception
            '--- 
            'Gestione errore
            '--- 
            Throw New NTSException(GestError(ex, Me, strSQL, oApp.InfoError))
            '--- 
        Finally
            dtTmp.Clear()
        End Try
    End Function
    '----------------------------------------------------------
End Class
