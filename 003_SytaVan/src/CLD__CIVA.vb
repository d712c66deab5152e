' Reads VAT code records (tabciva) and checks whether one can be deleted, all against the company
' database. LeggiTabCiva loads every VAT code into a DataSet, adding descriptions taken from
' related lookup tables and from the other VAT codes each record points to. TestPreCancella first
' counts the companies and then runs 27 existence queries, one per table, stopping at the first
' table that still uses the given code. The Decodifica functions turn the type code stored on that
' record into a label for the message. Every method passes any exception through GestError and
' rethrows it as an NTSException, so failures reach the caller as exceptions, not as return
' values.
Imports System.Data
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

''' <summary>
''' Every public method is Overridable, so a derived class can replace one query, one usage check or
''' one decoding table and keep the rest.
''' </summary>
Public Class CLD__CIVA
    Inherits SytaVan.CLD__BASE

#Region " Leggi "

    ''' <summary>
    ''' Fills dsOut with all VAT codes, sorted by tb_codciva. It returns True on success and never
    ''' returns False, because any error leaves through the Catch block as an exception. strDitta
    ''' only limits which company's lookup rows are joined, not which VAT codes are returned. dsOut
    ''' is assigned a new reference, so whatever DataSet the caller passed in is not filled in
    ''' place.
    ''' </summary>
    Public Overridable Function LeggiTabCiva(ByVal strDitta As String, ByRef dsOut As DataSet) As Boolean
        Dim strSQL As String = ""

        Try


            ' Each xx_ alias puts a description next to a raw code. tabsmel, tabrear and tabtacq
            ' supply their own description columns. Five aliases of tabciva itself (tabciva_1 to
            ' tabciva_5) supply tb_desciva for the codes held in tb_mvcodiva, tb_codindetr,
            ' tb_coddetr, tb_codagr and tb_codteor. Every join is LEFT, so a VAT code with no
            ' matching row still appears, with NULL in that xx_ column. The company is compared
            ' inside the ON clauses of tabsmel and tabrear, which picks that company's lookup rows
            ' without filtering out tabciva rows. tabtacq is matched on the code alone.
            strSQL = "SELECT tabciva.*, tb_dessmel as xx_codtpel, tb_destacq as xx_tipacq, tabciva_1.tb_desciva As xx_mvcodiva," & _
                     "        tabciva_2.tb_desciva As xx_codindetr, tabciva_3.tb_desciva As xx_coddetr, tabciva_4.tb_desciva As xx_codagr," & _
                     "        tabciva_5.tb_desciva As xx_codteor, tb_desrear AS xx_reparto " & _
                     " FROM tabciva  " & _
                     " LEFT JOIN tabsmel ON " & CStrSQL(strDitta) & " = tabsmel.codditt AND tabciva.tb_tipel = tabsmel.tb_codsmel AND tabciva.tb_codtpel = tabsmel.tb_numsmel  " & _
                     " LEFT JOIN tabrear ON " & CStrSQL(strDitta) & " = tabrear.codditt AND tb_reparto = tb_codrear  " & _
                     " LEFT JOIN tabtacq ON tabciva.tb_tipacq = tabtacq.tb_codtacq  " & _
                     " LEFT JOIN tabciva As tabciva_1 ON tabciva.tb_mvcodiva = tabciva_1.tb_codciva " & _
                     " LEFT JOIN tabciva As tabciva_2 ON tabciva.tb_codindetr = tabciva_2.tb_codciva " & _
                     " LEFT JOIN tabciva As tabciva_3 ON tabciva.tb_coddetr = tabciva_3.tb_codciva " & _
                     " LEFT JOIN tabciva As tabciva_4 ON tabciva.tb_codagr = tabciva_4.tb_codciva " & _
                     " LEFT JOIN tabciva As tabciva_5 ON tabciva.tb_codteor = tabciva_5.tb_codciva" & _
                     " ORDER BY tabciva.tb_codciva"
            ' Runs on the company database (DBTIPO.DBAZI) and passes "TABCIVA" as the name for the
            ' result table.
            dsOut = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, "TABCIVA", Nothing, Nothing)

            Return True

        Catch ex As Exception
            ' GestError receives the exception, this object and oApp.InfoError, and its result
            ' becomes the NTSException thrown to the caller.
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Decides whether VAT code nCodciva may be deleted by looking for any record that still refers
    ''' to it. It returns True only when all 27 checks find no rows. On the first hit it writes a
    ''' description of the blocking record into strMsg and returns False at once, so later tables
    ''' are not queried. strMsg is written only on the False path, so after a True result it still
    ''' holds what the caller passed in. The order of the checks decides which record is reported
    ''' when the code is used in several places.
    ''' </summary>
    Public Overridable Function TestPreCancella(ByVal strDitta As String, ByVal nCodciva As Integer, ByRef strMsg As String) As Boolean
        Dim bTestOK As Boolean = False
        Dim dt As New DataTable
        Dim strSQL As String = ""

        Try

            ' From here on, bTestOK does not mean "test passed". It is True when the database
            ' holds more than one company. In that case the company-scoped checks below search all
            ' companies and add the company code to the message.
            bTestOK = False

            '-- Ciclo di test per N tabelle o per N ditte
            strSQL = "SELECT codditt FROM tabanaz"
            ' The number of tabanaz rows sets the scope. With two or more rows the flag is True.
            ' With one row, or none, the flag stays False and each company-scoped query is limited
            ' to strDitta.
            Dim bTestMultiDitte As Boolean = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing).Rows.Count > 1
            If bTestMultiDitte Then bTestOK = True

            '-- Prova1
            strSQL = "SELECT TOP 1 codditt, ai_aanno FROM anaziva" & _
                     " WHERE ai_codivapr = " & nCodciva & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, ai_aanno"
            ' The scope switch used by most checks, shown with nCodciva = 22. With one company,
            ' the WHERE clause becomes ai_codivapr = 22 AND codditt = CStrSQL(strDitta). With
            ' several companies the codditt condition is dropped. TOP 1 with ORDER BY codditt,
            ' ai_aanno reports the lowest matching company first, then its earliest year.
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                ' The text built here goes to oApp.Tr, and the result goes into strMsg. The
                ' company line is appended only in multi-company mode, because in single-company
                ' mode any match must belong to strDitta.
                strMsg = oApp.Tr(Me, 130930960065252616, " . 'Anagrafica Ditta' (tabella: ANAZIVA)" & vbCrLf & _
                                 " --> Dati Iva" & vbCrLf & _
                                 "     utilizzato per: 'Codice Iva Prioritario'" & vbCrLf & _
                                 "     per l'anno: |" & NTSCStr(dt.Rows(0).Item("ai_aanno")) & "|" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                Return False
            End If
            ' Clear and Dispose run before dt is reassigned to the next query's result. The same
            ' pair in the Finally block also runs on the early Return False exits and when an
            ' exception is thrown.
            dt.Clear() : dt.Dispose()

            '-- Prova2
            strSQL = "SELECT TOP 1 codditt, ae_codartf, ae_forn, ae_codmarc FROM artest" & _
                     " WHERE ae_codiva = " & nCodciva & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, ae_codartf, ae_forn, ae_codmarc"
            ' artest is searched on ae_codiva. The first row by company, supplier article code,
            ' supplier and brand is the one reported, and those three key values all appear in the
            ' message.
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                strMsg = oApp.Tr(Me, 130930967181487611, " . 'Catalogo Fornitori' (tabella: ARTEST)" & vbCrLf & _
                                 "     Codice Articolo Fornitore: |" & NTSCStr(dt.Rows(0).Item("ae_codartf")) & "|" & vbCrLf & _
                                 "     Fornitore: |" & NTSCStr(dt.Rows(0).Item("ae_forn")) & "|" & vbCrLf & _
                                 "     Marca: |" & NTSCStr(dt.Rows(0).Item("ae_codmarc")) & "|" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova3
            strSQL = "SELECT TOP 1 codditt, ar_codart FROM artico" & _
                     " WHERE ar_codiva = " & nCodciva & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, ar_codart"
            ' artico is searched on ar_codiva, and the lowest matching article code is reported.
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                strMsg = oApp.Tr(Me, 130930970136867718, " . 'Anagrafica Articoli' (tabella: ARTICO)" & vbCrLf & _
                                 "     Codice Articolo: |" & NTSCStr(dt.Rows(0).Item("ar_codart")) & "|" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova4
            strSQL = "SELECT TOP 1 codditt, mc_numcom, mc_riga FROM movcom" & _
                     " WHERE mc_codiva = " & nCodciva & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, mc_numcom, mc_riga"
            ' movcom rows are searched on mc_codiva and ordered by number and row, so the message
            ' names the lowest matching number and its row.
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                strMsg = oApp.Tr(Me, 130930977063124952, " . 'Gestione Punti Vendita (righe)' (tabella: MOCVOM)" & vbCrLf & _
                                 "     Comanda N°: |" & NTSCStr(dt.Rows(0).Item("mc_numcom")) & "|" & vbCrLf & _
                                 "     Riga: |" & NTSCStr(dt.Rows(0).Item("mc_riga")) & "|" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova5
            strSQL = "SELECT TOP 1 codditt, pn_datreg, pn_numreg, pn_riga FROM prinot" & _
                     " WHERE pn_codiva = " & nCodciva & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, pn_datreg, pn_numreg, pn_riga"
            ' prinot rows are ordered by date, then registration number, then row, so the earliest
            ' matching registration is reported.
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                ' pn_datreg is converted with NTSCDate and formatted with ToShortDateString, so
                ' the date shown follows the current culture's short date pattern.
                strMsg = oApp.Tr(Me, 130931051367097066, " . 'Gestione Prima Nota' (tabella: PRINOT)" & vbCrLf & _
                                 "     Registrazione N°: |" & NTSCStr(dt.Rows(0).Item("pn_numreg")) & "|" & vbCrLf & _
                                 "     del: |" & NTSCDate(dt.Rows(0).Item("pn_datreg")).ToShortDateString & "|" & vbCrLf & _
                                 "     Riga: |" & NTSCStr(dt.Rows(0).Item("pn_riga")) & "|" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova6
            strSQL = "SELECT TOP 1 codditt, mi_datreg, mi_numreg, mi_riga FROM moviva" & _
                     " WHERE mi_codiva = " & nCodciva & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, mi_datreg, mi_numreg, mi_riga, mi_rigareg"
            ' moviva is ordered like prinot but also by mi_rigareg, a column that is not selected
            ' and so never appears in the message.
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                strMsg = oApp.Tr(Me, 130930980716886895, " . 'Gestione Prima Nota' (tabella: MOVIVA)" & vbCrLf & _
                                 " --> Movimenti Iva" & vbCrLf & _
                                 "     Registrazione N°: |" & NTSCStr(dt.Rows(0).Item("mi_numreg")) & "|" & vbCrLf & _
                                 "     del: |" & NTSCDate(dt.Rows(0).Item("mi_datreg")).ToShortDateString & "|" & vbCrLf & _
                                 "     Riga: |" & NTSCStr(dt.Rows(0).Item("mi_riga")) & "|" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova7
            strSQL = "SELECT TOP 1 codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga FROM movmag" & _
                     " WHERE mm_codiva = " & nCodciva & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga"
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                With dt.Rows(0)
                    ' The number appears as number/series only when the trimmed mm_serie is not
                    ' blank. For example, mm_numdoc 15 with series "A" gives 15/A, and with series
                    ' " " gives 15. DecodificaDocumento turns mm_tipork into a label, and an
                    ' unlisted type gives an empty label between the pipes.
                    strMsg = oApp.Tr(Me, 130930982117579682, " . 'Gestione Documenti di Magazzino' (tabella: MOVMAG)" & vbCrLf & _
                                     "     |" & DecodificaDocumento(NTSCStr(.Item("mm_tipork"))) & "| N°|" & NTSCStr(.Item("mm_numdoc")) & IIf(NTSCStr(.Item("mm_serie")).Trim <> "", "/", "").ToString & NTSCStr(.Item("mm_serie")).Trim & "| del |" & NTSCStr(.Item("mm_anno")) & "|, riga |" & NTSCStr(.Item("mm_riga")) & "|" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova8
            strSQL = "SELECT TOP 1 codditt, mo_anno, mo_serie, mo_numord, mo_vers, mo_riga FROM movoff" & _
                     " WHERE mo_codiva = " & nCodciva & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_vers, mo_riga"
            ' movoff is searched on mo_codiva. The message shows year, series, number, version and
            ' row, with no type label.
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                With dt.Rows(0)
                    strMsg = oApp.Tr(Me, 130930990033829328, " . 'Gestione Offerte (righe)' (tabella: MOVOFF)" & vbCrLf & _
                                     "     N°|" & NTSCStr(.Item("mo_numord")) & IIf(NTSCStr(.Item("mo_serie")).Trim <> "", "/", "").ToString & NTSCStr(.Item("mo_serie")).Trim & "| del |" & NTSCStr(.Item("mo_anno")) & "|, versione |" & NTSCStr(.Item("mo_vers")) & "|, riga |" & NTSCStr(.Item("mo_riga")) & "|" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova9
            strSQL = "SELECT TOP 1 codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga FROM movord" & _
                     " WHERE mo_codiva = " & nCodciva & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga"
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                With dt.Rows(0)
                    ' Same layout as the movmag message, but the type is decoded with
                    ' DecodificaOrdine, and the number and series come from mo_numord and
                    ' mo_serie.
                    strMsg = oApp.Tr(Me, 130930982117579682, " . 'Gestione Ordini/Impegni (righe)' (tabella: MOVORD)" & vbCrLf & _
                                     "     |" & DecodificaOrdine(NTSCStr(.Item("mo_tipork"))) & "| N°|" & NTSCStr(.Item("mo_numord")) & IIf(NTSCStr(.Item("mo_serie")).Trim <> "", "/", "").ToString & NTSCStr(.Item("mo_serie")).Trim & "| del |" & NTSCStr(.Item("mo_anno")) & "|, riga |" & NTSCStr(.Item("mo_riga")) & "|" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova10
            strSQL = "SELECT TOP 1 codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga FROM movpar" & _
                     " WHERE mm_codiva = " & nCodciva & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga"
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                With dt.Rows(0)
                    ' movpar uses the mm_ column names of movmag, but its type codes are the digit
                    ' codes read by DecodificaParcella.
                    strMsg = oApp.Tr(Me, 130931033371398102, " . 'Gestione Parcelle e Notule (righe)' (tabella: MOVPAR)" & vbCrLf & _
                                     "     |" & DecodificaParcella(NTSCStr(.Item("mm_tipork"))) & "| N°|" & NTSCStr(.Item("mm_numdoc")) & IIf(NTSCStr(.Item("mm_serie")).Trim <> "", "/", "").ToString & NTSCStr(.Item("mm_serie")).Trim & "| del |" & NTSCStr(.Item("mm_anno")) & "|, riga |" & NTSCStr(.Item("mm_riga")) & "|" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova11
            strSQL = "SELECT TOP 1 codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga FROM movprb" & _
                     " WHERE mm_codiva = " & nCodciva & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga"
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                With dt.Rows(0)
                    ' The message always says "Nota di Prelievo" and does not decode mm_tipork,
                    ' even though that column is selected and used for sorting.
                    strMsg = oApp.Tr(Me, 130931034313693956, " . 'Gestione Documenti di Magazzino (righe)' (tabella: MOVPRB)" & vbCrLf & _
                                     "     Nota di Prelievo N°|" & NTSCStr(.Item("mm_numdoc")) & IIf(NTSCStr(.Item("mm_serie")).Trim <> "", "/", "").ToString & NTSCStr(.Item("mm_serie")).Trim & "| del |" & NTSCStr(.Item("mm_anno")) & "|, riga |" & NTSCStr(.Item("mm_riga")) & "|" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova12
            strSQL = "SELECT TOP 1 codditt, mu_codusat, mu_progr FROM movusat" & _
                     " WHERE mu_codiva = " & nCodciva & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, mu_progr"
            ' movusat is ordered by progressive number within the company. The message shows that
            ' number and the used-goods code it belongs to.
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                With dt.Rows(0)
                    strMsg = oApp.Tr(Me, 130931037118246707, " . 'Anagrafica Beni Usati' (tabella: MOVUSAT)" & vbCrLf & _
                                     " --> Movimenti Bene Usato |" & NTSCStr(.Item("mu_progr")) & "|" & vbCrLf & _
                                     "     per il codice Bene Usato: |" & NTSCStr(.Item("mu_codusat")) & "|" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova13
            strSQL = "SELECT TOP 1 codditt, nnc_numcontr FROM nncontras" & _
                     " WHERE nnc_codiva = " & nCodciva & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, nnc_numcontr"
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                With dt.Rows(0)
                    ' The company code here is read through the With block. Elsewhere it is read
                    ' from dt.Rows(0), which is the same row.
                    strMsg = oApp.Tr(Me, 130931041110866513, " . 'Gestione Contratti di Assistenza' (tabella: NNCONTRAS)" & vbCrLf & _
                                     "     Contratto N°|" & NTSCStr(.Item("nnc_numcontr")) & "|" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(.Item("codditt")) & "|", "").ToString)
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova14
            strSQL = "SELECT TOP 1 codditt, nnr_numcontr, nnr_rinnid, nnr_riga FROM nnmovctra" & _
                     " WHERE nnr_codiva = " & nCodciva & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, nnr_numcontr, nnr_rinnid, nnr_riga"
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                With dt.Rows(0)
                    ' nnmovctra is identified by contract, renewal and row, and all three are
                    ' shown.
                    strMsg = oApp.Tr(Me, 130931042670552338, " . 'Gestione Contratti di Assistenza' (tabella: NNMOVCTRA)" & vbCrLf & _
                                     "     Contratto N°|" & NTSCStr(.Item("nnr_numcontr")) & "|, Rinnovo N°|" & NTSCStr(.Item("nnr_rinnid")) & "|, riga |" & NTSCStr(.Item("nnr_riga")) & "|" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova15
            strSQL = "SELECT TOP 1 codditt, nnp_numprep FROM nnprepag" & _
                     " WHERE nnp_codiva = " & nCodciva & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, nnp_numprep"
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                With dt.Rows(0)
                    ' nnprepag is searched on nnp_codiva, and the lowest prepaid number is
                    ' reported.
                    strMsg = oApp.Tr(Me, 130931044445190846, " . 'Gestione Prepagati Monte-Ore' (tabella: NNPREPAG)" & vbCrLf & _
                                     "     N°|" & NTSCStr(.Item("nnp_numprep")) & "|" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova16
            strSQL = "SELECT TOP 1 codditt, ri_codrica, ri_codchia FROM nnricambi" & _
                     " WHERE ri_codiva = " & nCodciva & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, ri_codrica"
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                With dt.Rows(0)
                    ' The sort is by ri_codrica only, so the reported call number (ri_codchia) is
                    ' the one attached to the lowest matching spare-part id.
                    strMsg = oApp.Tr(Me, 130931046266458208, " . 'Gestione Chiamate' (tabella: NNRICAMBI)" & vbCrLf & _
                                     "     Chiamata N°|" & NTSCStr(.Item("ri_codchia")) & "|, Id Ricambio |" & NTSCStr(.Item("ri_codrica")) & "|" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova17
            strSQL = "SELECT TOP 1 codditt, ol_progr, ol_tipork FROM ordlist" & _
                     " WHERE ol_codiva = " & nCodciva & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, ol_progr"
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                With dt.Rows(0)
                    ' ordlist rows are ordered by ol_progr. Their type is decoded with
                    ' DecodificaProposta, which recognises fewer codes than DecodificaOrdine.
                    strMsg = oApp.Tr(Me, 130931049028395202, " . 'Gestione Proposte d'Ordine' (tabella: ORDLIST)" & vbCrLf & _
                                     "     |" & DecodificaProposta(NTSCStr(.Item("ol_tipork"))) & "| N°|" & NTSCStr(.Item("ol_progr")) & "|" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova18
            strSQL = "SELECT TOP 1 tb_codciva FROM tabciva" & _
                     " WHERE tb_mvcodiva = " & nCodciva & _
                     " ORDER BY tb_codciva"
            ' This check, the next two (tabpece, tabpecg) and the tabtpco check have no codditt
            ' condition, so they search the same rows whatever the company scope, and their
            ' messages never include a company. Here nCodciva is looked for as the tb_mvcodiva of
            ' another VAT code, and the lowest such tb_codciva is named.
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                With dt.Rows(0)
                    strMsg = oApp.Tr(Me, 130931053473150946, " . 'Codici Iva' (tabella: TABCIVA)" & vbCrLf & _
                                     "     Codice Iva per salto aliquota" & vbCrLf & _
                                     "     utilizzato per il Codice Iva |" & NTSCStr(.Item("tb_codciva")) & "|")
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova19
            strSQL = "SELECT TOP 1 tb_codpece FROM tabpece" & _
                     " WHERE tb_codivafc = " & nCodciva & _
                     " ORDER BY tb_codpece"
            ' Only the fact that tabpece holds the code is reported; tb_codpece is fetched for
            ' ordering but not shown.
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                With dt.Rows(0)
                    strMsg = oApp.Tr(Me, 130931057343988948, " . 'Personalizzazione Cespiti' (tabella: TABPECE)" & vbCrLf & _
                                     "     Codice Iva 'Fuori campo Iva'")
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova20
            strSQL = "SELECT TOP 1 tb_codpecg FROM tabpecg" & _
                     " WHERE tb_codivafc = " & nCodciva & _
                     " ORDER BY tb_codpecg"
            ' Same pattern as the tabpece check, applied to tabpecg.
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                With dt.Rows(0)
                    strMsg = oApp.Tr(Me, 130931058972466264, " . 'Personalizzazione Contabilità Generale' (tabella: TABPECG)" & vbCrLf & _
                                     "     Codice Iva 'Fuori campo'")
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova21
            strSQL = "SELECT TOP 1 codditt, tb_tiporeg, tb_numereg, tb_anno, tb_pcodiva FROM tabpriv" & _
                     " WHERE tb_pcodiva = " & nCodciva & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, tb_tiporeg, tb_numereg, tb_anno, tb_pcodiva"
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                With dt.Rows(0)
                    ' tb_tiporeg is decoded with DecodificaTipoRegistroIva. A register type it
                    ' does not list gives an empty label.
                    strMsg = oApp.Tr(Me, 130931063046558868, " . 'Progressivi Registri Iva' (tabella: TABPRIV)" & vbCrLf & _
                                     "     |" & DecodificaTipoRegistroIva(NTSCStr(.Item("tb_tiporeg"))) & "| N°|" & NTSCStr(.Item("tb_numereg")) & "| del |" & NTSCStr(.Item("tb_anno")) & "|" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova22
            strSQL = "SELECT TOP 1 codditt, tb_tipork, tb_utipreg, tb_unumreg, tb_annoes FROM tabriel" & _
                     " WHERE tb_pcodiva = " & nCodciva & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, tb_tipork, tb_utipreg, tb_unumreg, tb_annoes, tb_pcodiva"
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                With dt.Rows(0)
                    ' Two decodings meet here: tb_tipork goes through DecodificaBollati and
                    ' tb_utipreg through DecodificaTipreg. They are separate tables, so the same
                    ' letter can give different labels in the two functions.
                    strMsg = oApp.Tr(Me, 130931074009901378, " . 'Dati per Rielaborazione Bollati' (tabella: TABRIEL)" & vbCrLf & _
                                     "     |" & DecodificaBollati(NTSCStr(.Item("tb_tipork"))) & vbCrLf & _
                                     "     Tipo Registro Iva |" & DecodificaTipreg(NTSCStr(.Item("tb_utipreg"))) & "| N° |" & NTSCStr(.Item("tb_unumreg")) & "|" & vbCrLf & _
                                     "     Anno Iva |" & NTSCStr(.Item("tb_annoes")) & "|" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova23
            strSQL = "SELECT TOP 1 tb_codtpco FROM tabtpco" & _
                     " WHERE (tb_codivac = " & nCodciva & " OR tb_codivaai = " & nCodciva & ")" & _
                     " ORDER BY tb_codtpco"
            ' A row matches if either tb_codivac or tb_codivaai equals nCodciva. The message names
            ' both columns because it does not say which one matched.
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                With dt.Rows(0)
                    strMsg = oApp.Tr(Me, 130931080996991659, " . 'Contabilizzazione Ritenute' (tabella: TABPCO)" & vbCrLf & _
                                     "     Codice Iva Compenso e/o Codice Iva Altri Importi")
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova24
            strSQL = "SELECT TOP 1 codditt, tb_codvpar FROM tabvpar" & _
                     " WHERE tb_pcodiva = " & nCodciva & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, tb_codvpar"
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then
                With dt.Rows(0)
                    ' tabvpar is searched on tb_pcodiva, and the lowest voice code is reported.
                    strMsg = oApp.Tr(Me, 130931082532623299, " . 'Voci Parcellazione' (tabella: TABVPAR)" & vbCrLf & _
                                     "     Codice Voce Parcellazione|" & NTSCStr(.Item("tb_codvpar")) & "|" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova25
            strSQL = "SELECT TOP 1 codditt, tc_tipork, tc_numcom, tc_codiva_1, tc_codiva_2, tc_codiva_3, tc_codiva_4, tc_codiva_5, tc_codiva_6, tc_codiva_7, tc_codiva_8 FROM testcom" & _
                     " WHERE (tc_codiva_1 = " & nCodciva & " OR tc_codiva_2 = " & nCodciva & " OR tc_codiva_3 = " & nCodciva & " OR tc_codiva_4 = " & nCodciva & " OR tc_codiva_5 = " & nCodciva & " OR tc_codiva_6 = " & nCodciva & " OR tc_codiva_7 = " & nCodciva & " OR tc_codiva_8 = " & nCodciva & ")" & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, tc_numcom"
            ' The header row has eight VAT slots, tc_codiva_1 to tc_codiva_8. The WHERE clause ORs
            ' all eight, so a match in any slot blocks deletion.
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then

                With dt.Rows(0)
                    ' nCastPos starts at 1, and the If/ElseIf chain keeps the first slot equal to
                    ' nCodciva. For example, with tc_codiva_1 = 10, tc_codiva_2 = 22 and
                    ' tc_codiva_5 = 22, nCodciva = 22 gives position 2 even though slot 5 also
                    ' matches. Each slot value goes through NTSCInt before the comparison.
                    Dim nCastPos As Integer = 1
                    '-- controllo su quale posizione del castelletto iva è stato trovato il nCodiva
                    If NTSCInt(.Item("tc_codiva_1")) = nCodciva Then
                        nCastPos = 1
                    ElseIf NTSCInt(.Item("tc_codiva_2")) = nCodciva Then
                        nCastPos = 2
                    ElseIf NTSCInt(.Item("tc_codiva_3")) = nCodciva Then
                        nCastPos = 3
                    ElseIf NTSCInt(.Item("tc_codiva_4")) = nCodciva Then
                        nCastPos = 4
                    ElseIf NTSCInt(.Item("tc_codiva_5")) = nCodciva Then
                        nCastPos = 5
                    ElseIf NTSCInt(.Item("tc_codiva_6")) = nCodciva Then
                        nCastPos = 6
                    ElseIf NTSCInt(.Item("tc_codiva_7")) = nCodciva Then
                        nCastPos = 7
                    ElseIf NTSCInt(.Item("tc_codiva_8")) = nCodciva Then
                        nCastPos = 8
                    End If

                    ' The message names the document type, the number and the slot position found
                    ' above.
                    strMsg = oApp.Tr(Me, 130931087136523006, " . 'Gestione Punti Vendita' (tabella: TESTCOM)" & vbCrLf & _
                                         "     |" & DecodificaDocumento(NTSCStr(.Item("tc_tipork"))) & "|" & vbCrLf & _
                                         "     Comanda N° |" & NTSCStr(.Item("tc_numcom")) & "|" & vbCrLf & _
                                         "     (Castelletto Iva posizione |" & nCastPos.ToString & "|)" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova26
            strSQL = "SELECT TOP 1 codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_codiva_1, tm_codiva_2, tm_codiva_3, tm_codiva_4, tm_codiva_5, tm_codiva_6, tm_codiva_7, tm_codiva_8 FROM testmag" & _
                     " WHERE (tm_codiva_1 = " & nCodciva & " OR tm_codiva_2 = " & nCodciva & " OR tm_codiva_3 = " & nCodciva & " OR tm_codiva_4 = " & nCodciva & " OR tm_codiva_5 = " & nCodciva & " OR tm_codiva_6 = " & nCodciva & " OR tm_codiva_7 = " & nCodciva & " OR tm_codiva_8 = " & nCodciva & ")" & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc"
            ' testmag uses the same eight-slot search as testcom, on the tm_codiva_ columns,
            ' ordered by type, year, series and number.
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then

                With dt.Rows(0)
                    Dim nCastPos As Integer = 1

                    '-- controllo su quale posizione del castelletto iva è stato trovato il nCodiva
                    If NTSCInt(.Item("tm_codiva_1")) = nCodciva Then
                        nCastPos = 1
                    ElseIf NTSCInt(.Item("tm_codiva_2")) = nCodciva Then
                        nCastPos = 2
                    ElseIf NTSCInt(.Item("tm_codiva_3")) = nCodciva Then
                        nCastPos = 3
                    ElseIf NTSCInt(.Item("tm_codiva_4")) = nCodciva Then
                        nCastPos = 4
                    ElseIf NTSCInt(.Item("tm_codiva_5")) = nCodciva Then
                        nCastPos = 5
                    ElseIf NTSCInt(.Item("tm_codiva_6")) = nCodciva Then
                        nCastPos = 6
                    ElseIf NTSCInt(.Item("tm_codiva_7")) = nCodciva Then
                        nCastPos = 7
                    ElseIf NTSCInt(.Item("tm_codiva_8")) = nCodciva Then
                        nCastPos = 8
                    End If

                    ' The number carries "/series" only when the trimmed tm_serie is not blank, as
                    ' in the movmag message.
                    strMsg = oApp.Tr(Me, 130931094330618884, " . 'Gestione Documenti di Magazzino' (tabella: TESTMAG)" & vbCrLf & _
                                         "     |" & DecodificaDocumento(NTSCStr(.Item("tm_tipork"))) & "|" & vbCrLf & _
                                         " N°|" & NTSCStr(.Item("tm_numdoc")) & IIf(NTSCStr(.Item("tm_serie")).Trim <> "", "/", "").ToString & NTSCStr(.Item("tm_serie")).Trim & "| del |" & NTSCStr(.Item("tm_anno")) & "|" & vbCrLf & _
                                         "     (Castelletto Iva posizione |" & nCastPos.ToString & "|)" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            '-- Prova27
            strSQL = "SELECT TOP 1 codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_codiva_1, tm_codiva_2, tm_codiva_3, tm_codiva_4, tm_codiva_5, tm_codiva_6, tm_codiva_7, tm_codiva_8 FROM testpar" & _
                     " WHERE (tm_codiva_1 = " & nCodciva & " OR tm_codiva_2 = " & nCodciva & " OR tm_codiva_3 = " & nCodciva & " OR tm_codiva_4 = " & nCodciva & " OR tm_codiva_5 = " & nCodciva & " OR tm_codiva_6 = " & nCodciva & " OR tm_codiva_7 = " & nCodciva & " OR tm_codiva_8 = " & nCodciva & ")" & IIf(bTestOK = False, " AND codditt = " & CStrSQL(strDitta), "").ToString & _
                     " ORDER BY codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc"
            ' testpar shares the tm_ column names with testmag but is a separate table. Its type
            ' is decoded with DecodificaParcella instead of DecodificaDocumento.
            dt = OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dt.Rows.Count > 0 Then

                With dt.Rows(0)
                    Dim nCastPos As Integer = 1

                    '-- controllo su quale posizione del castelletto iva è stato trovato il nCodiva
                    If NTSCInt(.Item("tm_codiva_1")) = nCodciva Then
                        nCastPos = 1
                    ElseIf NTSCInt(.Item("tm_codiva_2")) = nCodciva Then
                        nCastPos = 2
                    ElseIf NTSCInt(.Item("tm_codiva_3")) = nCodciva Then
                        nCastPos = 3
                    ElseIf NTSCInt(.Item("tm_codiva_4")) = nCodciva Then
                        nCastPos = 4
                    ElseIf NTSCInt(.Item("tm_codiva_5")) = nCodciva Then
                        nCastPos = 5
                    ElseIf NTSCInt(.Item("tm_codiva_6")) = nCodciva Then
                        nCastPos = 6
                    ElseIf NTSCInt(.Item("tm_codiva_7")) = nCodciva Then
                        nCastPos = 7
                    ElseIf NTSCInt(.Item("tm_codiva_8")) = nCodciva Then
                        nCastPos = 8
                    End If

                    strMsg = oApp.Tr(Me, 130931096785309490, " . 'Gestione Parcelle e Notule' (tabella: TESTPAR)" & vbCrLf & _
                                         "     |" & DecodificaParcella(NTSCStr(.Item("tm_tipork"))) & "|" & vbCrLf & _
                                         " N°|" & NTSCStr(.Item("tm_numdoc")) & IIf(NTSCStr(.Item("tm_serie")).Trim <> "", "/", "").ToString & NTSCStr(.Item("tm_serie")).Trim & "| del |" & NTSCStr(.Item("tm_anno")) & "|" & vbCrLf & _
                                         "     (Castelletto Iva posizione |" & nCastPos.ToString & "|)" & IIf(bTestOK, vbCrLf & "     sulla la Ditta: |" & NTSCStr(dt.Rows(0).Item("codditt")) & "|", "").ToString)
                End With
                Return False
            End If
            dt.Clear() : dt.Dispose()

            ' Reached only when every one of the 27 queries returned no rows, so the code is not
            ' referenced by any of the checked tables.
            Return True

        Catch ex As Exception
            ' Any failure in the queries or while building the message ends here. strMsg may
            ' already hold a partly built value only if the failure happened after its assignment.
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        Finally
            ' Runs on every exit, including each Return False and the final Return True, releasing
            ' whichever table dt last held.
            dt.Clear() : dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Maps a one-character document type to its label for the TestPreCancella messages, where it
    ''' decodes mm_tipork, tc_tipork and tm_tipork. The match is a plain Select Case on the whole
    ''' string. An empty string, a longer string or an unlisted letter such as "G" returns an empty
    ''' string instead of failing. A Nothing argument compares equal to "" in Visual Basic, so it
    ''' also returns an empty string.
    ''' </summary>
    Public Overridable Function DecodificaDocumento(ByVal strTipork As String) As String
        Try
            Select Case strTipork
                Case "A"
                    Return "Fattura Immediata Emessa"
                Case "B"
                    Return "D.D.T. Emesso"
                Case "C"
                    Return "Corrispettivo Emesso"
                Case "E"
                    Return "Nota di Addebito Emessa"
                Case "F"
                    Return "Ricevuta Fiscale Emessa"
                Case "I"
                    Return "Riemissione Ricevuta Fiscale"
                Case "J"
                    Return "Nota di Accredito Ricevuta"
                Case "L"
                    Return "Fattura Immediata Ricevuta"
                Case "M"
                    Return "D.D.T. Ricevuto"
                Case "N"
                    Return "Nota di Accredito Emessa"
                Case "S"
                    Return "Fattura/Ricevuta Fiscale Emessa"
                Case "T"
                    Return "Carico da Produzione"
                Case "U"
                    Return "Scarico a P"
                Case "Z"
                    Return "Bolla di Movimentazione Interna"
                Case "D"
                    Return "Fattura Differita Emessa"
                Case "K"
                    Return "Fattura Differita Ricevuta"
                Case "P"
                    Return "Fattura/Ricevuta Fiscale Differita"
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>
    ''' Decodes the order type (mo_tipork) of movord rows. Besides letters, it recognises the symbol
    ''' codes "#" and "$". Anything else returns an empty string.
    ''' </summary>
    Public Overridable Function DecodificaOrdine(ByVal strTipork As String) As String
        Try
            Select Case strTipork
                Case "R"
                    Return "Impegno Cliente"
                Case "O"
                    Return "Ordine Fornitore"
                Case "H"
                    Return "Ordine di Produzione"
                Case "X"
                    Return "Impegno Trasferimento"
                Case "Q"
                    Return "Preventivo"
                Case "#"
                    Return "Impegno di Commessa"
                Case "V"
                    Return "Impegno Cliente Aperto"
                Case "$"
                    Return "Ordine Fornitore Aperto"
                Case "Y"
                    Return "Impegno di Produzione"
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>
    ''' Parcel type codes are digit characters, so the value must arrive as text such as "1" for a
    ''' match. Used for both movpar and testpar, and any code outside "1" to "6" returns an empty
    ''' string.
    ''' </summary>
    Public Overridable Function DecodificaParcella(ByVal strTipork As String) As String
        Try
            Select Case strTipork
                Case "1"
                    Return "Fattura"
                Case "2"
                    Return "Nota di Accredito/Storno Fattura"
                Case "3"
                    Return "Avviso di Parcella/Notula"
                Case "4"
                    Return "Nota di Accredito"
                Case "5"
                    Return "Corrispettivo"
                Case "6"
                    Return "Fattura di Acconto"
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>
    ''' Decodes ordlist ol_tipork. It covers only O, H, X and Y, which DecodificaOrdine also lists
    ''' with slightly different wording. Other codes return an empty string.
    ''' </summary>
    Public Overridable Function DecodificaProposta(ByVal strTipork As String) As String
        Try
            Select Case strTipork
                Case "O"
                    Return "Ordine a Fornitore"
                Case "H"
                    Return "Ordine di Produzione"
                Case "X"
                    Return "Impegno di Trasferimento"
                Case "Y"
                    Return "Impegno di Produzione"
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>
    ''' Decodes tabpriv tb_tiporeg. The "(no iva)" label requires the code to be exactly one space.
    ''' An empty string does not match that case and falls through to Case Else.
    ''' </summary>
    Public Overridable Function DecodificaTipoRegistroIva(ByVal strTipork As String) As String
        Try
            Select Case strTipork
                Case " "
                    Return "(no iva)"
                Case "T"
                    Return "Acquisti in Sospensione"
                Case "A"
                    Return "Acquisti"
                Case "C"
                    Return "Corrispettivi"
                Case "S"
                    Return "Vendite in Sospensione"
                Case "V"
                    Return "Vendite"
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>
    ''' Decodes tabriel tb_tipork into the kind of register data that row holds. Unlisted codes
    ''' return an empty string.
    ''' </summary>
    Public Overridable Function DecodificaBollati(ByVal strTipork As String) As String
        Try
            Select Case strTipork
                Case "G"
                    Return "Libro Giornale"
                Case "D"
                    Return "Dati Ultimi Registri Iva"
                Case "P"
                    Return "Progressivi Registrazioni Iva"
                Case "M"
                    Return "Progressivi Definitivi Magazzino"
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

    ''' <summary>
    ''' Decodes tabriel tb_utipreg. Besides the register letters, it accepts "X", labelled "Tutti",
    ''' which DecodificaTipoRegistroIva does not list. Unknown codes return an empty string.
    ''' </summary>
    Public Overridable Function DecodificaTipreg(ByVal strTipork As String) As String
        Try
            Select Case strTipork
                Case "A"
                    Return "Acquisti"
                Case "V"
                    Return "Vendite"
                Case "C"
                    Return "Corrispettivi"
                Case "S"
                    Return "Acquisti in Sospensione"
                Case "T"
                    Return "Vendite in Sospensione"
                Case "X"
                    Return "Tutti"
                Case Else
                    Return ""
            End Select
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError, , False))
        End Try
    End Function

End Class
