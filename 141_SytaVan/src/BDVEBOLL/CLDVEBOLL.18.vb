' Removes a document and the rows tied to it across many tables on one open connection, driven by
' the header row in ds.Tables("TESTA") and a set of module flags. A custom-class hook can take
' over the whole call first. Otherwise, when strState is "D", the header-level cleanups and
' numerator releases run. The movement and header tables are then deleted either by direct SQL
' (bNuovoDaImportExport) or through the bussp_bsveboll9_fcancella procedure plus helper updates.
' Afterwards movcla flags, nesting rows in movspezz, analytic entries and the linked invoice's VAT
' flag are realigned. Any helper failure rolls back an active transaction, closes dbConn and
' returns False; exceptions go to GestErr.
Option Strict Off
Option Explicit On
Imports System.Reflection
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Partial Public Class CLDVEBOLL
    Inherits CLDMGDOCU

    ''' <summary>
    ''' Returns True once every step has run and False as soon as one helper fails. ds must hold a
    ''' "TESTA" table with at least one row, because every step reads Rows(0). "TESTAC" is also
    ''' needed for the bModCS and bModDII steps, "MOVCLA" and "MOVCLAORIG" when bClavMan is set, and
    ''' "CORPO" on the non-import path. bDatiFiscaliCambiati is both read and written: it is
    ''' recomputed only on the non-import path and otherwise keeps the caller's value.
    ''' </summary>
    Public Overridable Overloads Function DeleteDoc(ByVal strState As String, ByRef ds As DataSet, ByRef dbConn As System.Data.Common.DbConnection, ByVal bModPM As Boolean, _
                                ByVal bModTCO As Boolean, ByVal dtInizEser As Date, ByVal bCarichiProdDaAvmg As Boolean, ByVal bNuovoDaImportExport As Boolean, _
                                ByVal bCa2 As Boolean, ByVal bModSQ As Boolean, ByVal bTerzista As Boolean, ByVal strNetProDB As String, ByVal bFlagRielabFattDiffSuVariazioneDDT As Boolean, _
                                ByVal bModDII As Boolean, ByVal bCollegaMG_DI As Boolean, ByVal bModCS As Boolean, ByVal bClavMan As Boolean, ByVal bNes As Boolean, ByVal nMagNesting As Integer, _
                                           ByRef bDatiFiscaliCambiati As Boolean) As Boolean

        ' Reused for every statement built below; each block overwrites it before calling Execute
        ' or OpenRecordset.
        Dim strSQL As String = ""
        ' Holds the Execute result. It is tested only after the stored procedure calls (-1 means
        ' failure) and after the movspezz UPDATE (0 rows means insert instead); the other results
        ' are overwritten unchecked.
        Dim nRis As Integer
        Dim strTipoProgNum As String = ""

        ' Filled only in the NetPro branch, with a copy of TESTA plus a "CORPO_DEL" table of order
        ' references read before the rows are deleted. It is handed to SalvaOrdineAggNetPro and
        ' emptied in the Finally block.
        Dim dsOrig As New DataSet
        ' Stays an empty table unless bNes is set on the non-import path, so the nesting loop near
        ' the end does nothing in every other case.
        Dim dtOrdini As New DataTable
        Dim dtOrdNESTING As New DataTable
        Dim dtRigheNesting As New DataTable
        Dim dtTaglioNesting As New DataTable

        ' Reset for each order line in the nesting loop. They decide whether movspezz gets the
        ' residual quantity as mz_qtaimp (padre) or as mz_qtaord (componente).
        Dim bEtichPadreVuota As Boolean = False
        Dim bEtichComponVuota As Boolean = False
        ' Receives the next "MZ" numerator value when a movspezz row has to be inserted because
        ' the UPDATE touched nothing.
        Dim nIdMovSpezz As Integer = 0
        ' Shared error text passed ByRef to AggNuma and to SalvaOrdineAggNetPro; it is not read
        ' here after either call.
        Dim strErr As String = ""

        Try
            Dim oColl As Object = Nothing

            ' The order of this list is the order of the parameters, so the hook can read them by
            ' index. ds sits at index 1 and bDatiFiscaliCambiati at index 19, which is why those
            ' two slots are copied back below; changing the list means changing those indexes too.
            Dim oPars As New ArrayList(New Object() {strState, ds, dbConn, bModPM, bModTCO, dtInizEser, bCarichiProdDaAvmg,
                                       bNuovoDaImportExport, bCa2, bModSQ, bTerzista, strNetProDB, bFlagRielabFattDiffSuVariazioneDDT, bModDII, bCollegaMG_DI, bModCS, bClavMan, bNes, nMagNesting, bDatiFiscaliCambiati})
            ' When the custom class handles the method, the ByRef values it may have changed are
            ' copied back from oPars. Its result in oColl is then returned, and none of the
            ' standard steps below run.
            If CheckInvokeCustomFunction(CustomClass, Me, MethodBase.GetCurrentMethod, oPars, oColl) Then
                ds = oPars(1)
                bDatiFiscaliCambiati = oPars(19)
                ' oColl is an Object; with Option Strict Off it is converted to Boolean on return.
                Return oColl
            End If

            '******* PARTE RELATIVA ALLA TESTATA
            If strState = "D" Then

                'Cancello lavoro allole
                If Not DeleteDocAllole(ds.Tables("TESTA").Rows(0).Item("codditt").ToString, ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString, _
                                       NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString), _
                                       ds.Tables("TESTA").Rows(0).Item("et_serie").ToString, NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString), False, dbConn) Then
                    ' Pattern repeated after every helper call: roll back only if a transaction is
                    ' active, close the connection and stop with False. Steps already executed on
                    ' dbConn without a transaction are not undone.
                    If Me.IsInTrans Then Me.AnnullaTrans()
                    dbConn.Close()
                    Return False
                End If

                ' The customer-service and Intrastat helpers run in this fixed order after
                ' DeleteDocAllole, and the first one that returns False ends the method.
                If Not DeleteDocCustomerServiceContratti(strState, ds, dbConn) Then
                    If Me.IsInTrans Then Me.AnnullaTrans()
                    dbConn.Close()
                    Return False
                End If

                If Not UpdateCustomerServiceRicambi(ds, dbConn) Then
                    If Me.IsInTrans Then Me.AnnullaTrans()
                    dbConn.Close()
                    Return False
                End If

                If Not UpdateCustomerServiceAttivita(ds, dbConn) Then
                    If Me.IsInTrans Then Me.AnnullaTrans()
                    dbConn.Close()
                    Return False
                End If

                If Not DeleteDoc_Intrastat_NCT(ds, dbConn) Then
                    If Me.IsInTrans Then Me.AnnullaTrans()
                    dbConn.Close()
                    Return False
                End If

                ' Cancello i numeratori (bolla e fattura)
                strTipoProgNum = Me.CalcolaTipoProgNuma(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString)
                ' CalcolaTipoProgNuma maps et_tipork to the numerator type. That numerator is
                ' released for the document's own company, series, year and number before any
                ' table row is touched.
                If Not Me.DelNuma(ds.Tables("TESTA").Rows(0).Item("codditt").ToString, strTipoProgNum, ds.Tables("TESTA").Rows(0).Item("et_serie").ToString, _
                                      NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString), _
                                      NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString), dbConn) Then
                    If Me.IsInTrans Then Me.AnnullaTrans()
                    dbConn.Close()
                    Return False
                End If
                With ds.Tables("TESTA").Rows(0)
                    ' Uses And, not AndAlso, so all four tests are always evaluated. The second
                    ' release happens only for types "L" or "J" with a nonzero protocol and IVA
                    ' register and et_flcont = "N".
                    If (.Item("et_tipork").ToString = "L" Or .Item("et_tipork").ToString = "J") And _
                        NTSCInt(.Item("et_numprot")) <> 0 And NTSCInt(.Item("et_nregiva")) <> 0 And NTSCStr(.Item("et_flcont")) = "N" Then
                        ' The numerator series is "A" followed by et_alfpro and the register
                        ' number padded to three digits. For example, et_alfpro "X" and et_nregiva
                        ' 5 give "AX005", released for number et_numprot of year et_anno.
                        If Not Me.DelNuma(.Item("codditt").ToString, "P", "A" & NTSCStr(.Item("et_alfpro")) & NTSCInt(.Item("et_nregiva")).ToString("000"), NTSCInt(.Item("et_anno")), NTSCInt(.Item("et_numprot")), dbConn) Then
                            If Me.IsInTrans Then Me.AnnullaTrans()
                            dbConn.Close()
                            Return False
                        End If
                    End If
                End With
                'Cancello collegamento a lavorazione terzista per il carico
                With ds.Tables("TESTA").Rows(0)
                    ' Only for type "T", and only when CheckInAvlavp finds avlavp rows pointing at
                    ' this document.
                    If NTSCStr(.Item("et_tipork")) = "T" AndAlso _
                        CheckInAvlavp(NTSCStr(.Item("codditt")), NTSCStr(.Item("et_tipork")), NTSCInt(.Item("et_anno")), _
                                            NTSCStr(.Item("et_serie")), NTSCInt(.Item("et_numdoc")), 0, 0, dbConn) Then
                        ' Detaches the avlavp rows from this document by zeroing the lce_ document
                        ' keys. In SQL the CASE expressions read the row values from before the
                        ' update. A row with lce_qtaes = 0, for example, gets lce_flevas 'C' and
                        ' lce_stato 'S', while one with lce_qtaes 5 keeps its lce_flevas and gets
                        ' lce_stato 'C'.
                        strSQL = "UPDATE avlavp SET lce_anno = 0, " & _
                            "lce_serie = ' ', " & _
                            "lce_numdoc = 0, " & _
                            "lce_riga = 0, " & _
                            "lce_rigaa = 0, " & _
                            "lce_flevas = CASE WHEN lce_qtaes = 0 THEN 'C' ELSE lce_flevas END, " & _
                            "lce_stato = CASE WHEN lce_qtaes = 0 THEN 'S' ELSE 'C' END " & _
                            "WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) & " AND " & _
                            "lce_tipork = " & CStrSQL(NTSCStr(.Item("et_tipork"))) & " AND " & _
                            "lce_anno = " & NTSCInt(.Item("et_anno")) & " AND " & _
                            "lce_serie = " & CStrSQL(NTSCStr(.Item("et_serie"))) & " AND " & _
                            "lce_numdoc = " & NTSCInt(.Item("et_numdoc"))
                        ' The row count is ignored, so an update matching no rows is not treated
                        ' as a failure.
                        nRis = Me.Execute(strSQL, dbConn:=dbConn)
                    End If
                End With

                ' Last header step for state "D". It receives the whole TESTA row plus dtInizEser
                ' and bModTCO, and fails like the others.
                If Not CancellaRifNotePrelievo(ds.Tables("TESTA").Rows(0), dtInizEser, bModTCO, dbConn) Then
                    If Me.IsInTrans Then Me.AnnullaTrans()
                    dbConn.Close()
                    Return False
                End If
            End If
            'Cancella anagrafica matricole
            If strState <> "N" Then
                ' Runs for every state except "N", so also for "D". The Boolean passed is True
                ' only when strState is "D". et_datdoc is passed converted with NTSCDate.
                If Not SalvaDocumentoStornaAnagraficaMatricole(NTSCStr(ds.Tables("TESTA").Rows(0)("codditt").ToString), _
                                                                NTSCStr(ds.Tables("TESTA").Rows(0)("et_tipork").ToString), _
                                                                NTSCInt(ds.Tables("TESTA").Rows(0)("et_anno")), _
                                                                NTSCStr(ds.Tables("TESTA").Rows(0)("et_serie").ToString), _
                                                                NTSCInt(ds.Tables("TESTA").Rows(0)("et_numdoc")), _
                                                                IIf(strState = "D", True, False), ds, dbConn, _
                                                                NTSCDate(ds.Tables("TESTA").Rows(0)("et_datdoc"))) Then
                    If Me.IsInTrans Then Me.AnnullaTrans()
                    dbConn.Close()
                    Return False
                End If

            End If


            '******** INIZIO PARTE DI CANCELLAZIONE DEL CORPO
            If Not DeleteDoc_CorreggiQtaDisimpegnata(strState, ds, bModTCO, dbConn) Then
                ' DeleteDoc_CorreggiQtaDisimpegnata runs for every state and on both deletion
                ' paths, before any movement row is removed. A False result unwinds like the
                ' header steps.
                If Me.IsInTrans Then Me.AnnullaTrans()
                dbConn.Close()
                Return False
            End If

            ' Import/export path: the document's rows are removed with plain DELETE statements,
            ' with no stored procedure and no TCO, DII, NetPro or collaudi handling. Child
            ' movement tables go first and the header tables testmagc and testmag (or their prb
            ' counterparts) last.
            If bNuovoDaImportExport Then
                ' Every DELETE in this path uses the same five-part key: company, type, year,
                ' series and number from TESTA. Only the column prefixes change per table (mma_,
                ' mc_ou, mm_, tm_).
                strSQL = "DELETE FROM movmatr " & _
                            "WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & " AND " & _
                            "mma_tipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString) & " AND " & _
                            "mma_anno = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & " AND " & _
                            "mma_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & " AND " & _
                            "mma_numdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString)
                nRis = Me.Execute(strSQL, dbConn:=dbConn)
                strSQL = "DELETE FROM movcona " & _
                                "WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0)("codditt").ToString) & " AND " & _
                                "mma_tipork = " & CStrSQL(ds.Tables("TESTA").Rows(0)("et_tipork").ToString) & " AND " & _
                                "mma_anno = " & CDblSQL(ds.Tables("TESTA").Rows(0)("et_anno").ToString) & " AND " & _
                                "mma_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0)("et_serie").ToString) & " AND " & _
                                "mma_numdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0)("et_numdoc").ToString)
                nRis = Me.Execute(strSQL, dbConn:=dbConn)
                strSQL = "DELETE FROM movcla " & _
                            "WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & " AND " & _
                            "mc_outipo = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString) & " AND " & _
                            "mc_ouanno = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & " AND " & _
                            "mc_ouserie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & " AND " & _
                            "mc_ounum = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString)
                nRis = Me.Execute(strSQL, dbConn:=dbConn)
                ' Types "W" and ")" keep their movements in movprb instead of movmag; IIf picks
                ' the table name when the statement is built.
                strSQL = "DELETE FROM " & IIf(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "W" _
                                              Or ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = ")", "movprb", "movmag").ToString & " " & _
                            "WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & " AND " & _
                            "mm_tipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString) & " AND " & _
                            "mm_anno = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & " AND " & _
                            "mm_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & " AND " & _
                            "mm_numdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString)
                nRis = Me.Execute(strSQL, dbConn:=dbConn)
                strSQL = "DELETE FROM movmagtc " & _
                            "WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & " AND " & _
                            "mm_tipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString) & " AND " & _
                            "mm_anno = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & " AND " & _
                            "mm_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & " AND " & _
                            "mm_numdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString)
                nRis = Me.Execute(strSQL, dbConn:=dbConn)
                ' A "T" document also has a companion set of rows stored under type "U" with the
                ' same year, series and number. These are deleted table by table in the same order
                ' as the main set.
                If ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "T" Then
                    strSQL = "DELETE FROM movmatr " & _
                                "WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & " AND " & _
                                "mma_tipork = " & CStrSQL("U") & " AND " & _
                                "mma_anno = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & " AND " & _
                                "mma_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & " AND " & _
                                "mma_numdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString)
                    nRis = Me.Execute(strSQL, dbConn:=dbConn)
                    strSQL = "DELETE FROM movcona " & _
                                "WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0)("codditt").ToString) & " AND " & _
                                "mma_tipork = " & CStrSQL("U") & " AND " & _
                                "mma_anno = " & CDblSQL(ds.Tables("TESTA").Rows(0)("et_anno").ToString) & " AND " & _
                                "mma_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0)("et_serie").ToString) & " AND " & _
                                "mma_numdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0)("et_numdoc").ToString)
                    nRis = Me.Execute(strSQL, dbConn:=dbConn)
                    strSQL = "DELETE FROM movcla " & _
                                "WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & " AND " & _
                                "mc_outipo = " & CStrSQL("U") & " AND " & _
                                "mc_ouanno = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & " AND " & _
                                "mc_ouserie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & " AND " & _
                                "mc_ounum = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString)
                    nRis = Me.Execute(strSQL, dbConn:=dbConn)
                    strSQL = "DELETE FROM " & IIf(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "W" _
                                             Or ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = ")", "movprb", "movmag").ToString & " " & _
                            "WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & " AND " & _
                            "mm_tipork = " & CStrSQL("U") & " AND " & _
                            "mm_anno = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & " AND " & _
                            "mm_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & " AND " & _
                            "mm_numdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString)
                    nRis = Me.Execute(strSQL, dbConn:=dbConn)
                    strSQL = "DELETE FROM movmagtc " & _
                                "WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & " AND " & _
                                "mm_tipork = " & CStrSQL("U") & " AND " & _
                                "mm_anno = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & " AND " & _
                                "mm_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & " AND " & _
                                "mm_numdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString)
                    nRis = Me.Execute(strSQL, dbConn:=dbConn)
                    ' lavcent is keyed by the document's own type "T", not "U", and is only
                    ' cleared in this "T" branch.
                    strSQL = "DELETE FROM lavcent " & _
                                "WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & " AND " & _
                                "lce_tipork = " & CStrSQL("T") & " AND " & _
                                "lce_anno = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & " AND " & _
                                "lce_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & " AND " & _
                                "lce_numdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString)
                    nRis = Me.Execute(strSQL, dbConn:=dbConn)
                    strSQL = "DELETE FROM " & IIf(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "W" _
                                               Or ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = ")", "testprbc", "testmagc").ToString & " " & _
                             "WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & " AND " & _
                             "tm_tipork = " & CStrSQL("U") & " AND " & _
                             "tm_anno = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & " AND " & _
                             "tm_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & " AND " & _
                             "tm_numdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString)
                    nRis = Me.Execute(strSQL, dbConn:=dbConn)
                    strSQL = "DELETE FROM " & IIf(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "W" _
                                          Or ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = ")", "testprb", "testmag").ToString & " " & _
                            "WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & " AND " & _
                            "tm_tipork = " & CStrSQL("U") & " AND " & _
                            "tm_anno = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & " AND " & _
                            "tm_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & " AND " & _
                            "tm_numdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString)
                    nRis = Me.Execute(strSQL, dbConn:=dbConn)
                End If
                ' Header tables for the document's own type are deleted after all of its movement
                ' tables.
                strSQL = "DELETE FROM " & IIf(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "W" _
                                               Or ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = ")", "testprbc", "testmagc").ToString & " " & _
                             "WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & " AND " & _
                             "tm_tipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString) & " AND " & _
                             "tm_anno = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & " AND " & _
                             "tm_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & " AND " & _
                             "tm_numdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString)
                nRis = Me.Execute(strSQL, dbConn:=dbConn)
                strSQL = "DELETE FROM " & IIf(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "W" _
                                        Or ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = ")", "testprb", "testmag").ToString & " " & _
                            "WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & " AND " & _
                            "tm_tipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString) & " AND " & _
                            "tm_anno = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & " AND " & _
                            "tm_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & " AND " & _
                            "tm_numdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString)
                nRis = Me.Execute(strSQL, dbConn:=dbConn)
            Else
                '******** INIZIO DELLA SEZIONE DI CANCELLAZIONE
                If bNes Then
                    ' Read before the deletion procedure runs so that the order lines referenced
                    ' by this document's movmag rows are still known. The aliases
                    ' ec_ortipo..ec_orriga are the names the nesting loop reads later. Rows with
                    ' mm_ornum = 0 carry no order and are skipped.
                    strSQL = " SELECT DISTINCT mm_ortipo as ec_ortipo, " & _
                                                "mm_oranno as ec_oranno, " & _
                                                "mm_orserie as ec_orserie, " & _
                                                "mm_ornum as ec_ornum, " & _
                                                "mm_orriga as ec_orriga " & _
                                "FROM movmag " & _
                                " WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt")) & _
                                " AND mm_tipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork")) & _
                                " AND mm_anno = " & ds.Tables("TESTA").Rows(0).Item("et_anno").ToString & _
                                " AND mm_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie")) & _
                                " AND mm_numdoc = " & ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString & _
                                " AND mm_ornum <> 0 "

                    ' Replaces the empty dtOrdini declared at the top; only this assignment gives
                    ' the nesting loop any work.
                    dtOrdini = Me.OpenRecordset(strSQL, dbConn:=dbConn)
                End If

                ' NetPro data is prepared only when a NetPro database name is set, the type is not
                ' "W" or ")", and the document is not a "T" unless bTerzista is set.
                If (bTerzista OrElse ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString <> "T") AndAlso (ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString <> "W" AndAlso ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString <> ")") _
                    AndAlso strNetProDB <> "" Then
                    'preparo la tabella dei documenti
                    dsOrig.Tables.Add(ds.Tables("TESTA").Copy)

                    ' Captures the distinct order references of types 'R', 'O' and 'H' from movmag
                    ' while they still exist. They become dsOrig's "CORPO_DEL" table next to the
                    ' TESTA copy.
                    With ds.Tables("TESTA").Rows(0)
                        strSQL = "SELECT DISTINCT mm_ortipo, " & _
                                   "mm_oranno, " & _
                                   "mm_orserie, " & _
                                   "mm_ornum, " & _
                                   "mm_orriga" & _
                                   " FROM movmag " & _
                                   " WHERE codditt = " & CStrSQL(.Item("codditt")) & _
                                   " AND mm_tipork = " & CStrSQL(.Item("et_tipork")) & _
                                   " AND mm_anno = " & .Item("et_anno").ToString & _
                                   " AND mm_serie = " & CStrSQL(.Item("et_serie")) & _
                                   " AND mm_numdoc = " & .Item("et_numdoc").ToString & _
                                   " AND mm_ornum <> 0 " & _
                                   " AND mm_ortipo IN ('R', 'O', 'H')"
                    End With
                    ' Loads the rows straight into dsOrig under "CORPO_DEL"; the return value is
                    ' not used.
                    Me.OpenRecordset(strSQL, strTable:="CORPO_DEL", dsIn:=dsOrig, dbConn:=dbConn)
                End If

                ' A "T" document first has its "U" companion processed: optional TCO updates, then
                ' the deletion procedure for type 'U'. Per the existing comment, skipping this
                ' step caused a primary key error.
                If ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "T" Then
                    ' With bModTCO the TCO production and order helpers are called for type "U"
                    ' with the same year, series and number and the constant 1, before the 'U'
                    ' movements are deleted.
                    If bModTCO Then
                        'Aggiornamento produzione per trattamento conto
                        If Not AggArtproTC(ds.Tables("TESTA").Rows(0).Item("codditt").ToString, "U", _
                                               NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString), _
                                               NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString), _
                                               NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString), _
                                               1, dbConn) Then
                            If Me.IsInTrans Then Me.AnnullaTrans()
                            dbConn.Close()
                            Return False
                        End If
                        If Not AggMovOrdTC(ds.Tables("TESTA").Rows(0).Item("codditt").ToString, "U", _
                                               NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString), _
                                               NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString), _
                                               NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString), _
                                               1, dbConn) Then
                            If Me.IsInTrans Then Me.AnnullaTrans()
                            dbConn.Close()
                            Return False
                        End If
                    End If
                    'MANCAVA ALTRIMENTI ERRORE DI CHIAVE PRIMARIA!!!!!!
                    'Aggiorno movim mando via il metodo vecchio!!
                    strSQL = "bussp_bsveboll9_fcancella 'U', " & _
                                            CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & ", " & _
                                            CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & ", " & _
                                            CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString) & ", " & _
                                            "1, " & CDataSQL(dtInizEser) & ", " & TrovaNdecSuPrzUn(0) & ", " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & ", " & CStrSQL(IIf(bModTCO, "S", "N").ToString)

                    ' Arguments passed to the procedure, in order: type, year, series, number, the
                    ' constant 1, dtInizEser, TrovaNdecSuPrzUn(0), company and "S"/"N" from
                    ' bModTCO. The main call further down uses the same order.
                    nRis = Me.Execute(strSQL, dbConn:=dbConn)
                    ' -1 is the only Execute result treated as failure here. Rollback and close
                    ' happen before the exception is raised.
                    If nRis = -1 Then
                        If Me.IsInTrans Then Me.AnnullaTrans()
                        dbConn.Close()
                        ' The NTSException is caught by this method's own Catch block, which runs
                        ' the rollback check again and hands the error to GestErr.
                        Throw New NTSException(oApp.Tr(Me, 128526341060870000, "Si è verificato un errore in fase di cancellazione scarico a produzione: Documento non cancellato"))
                    End If
                End If

                ' TCO updates for the document's own type, except for pro-forma documents of type
                ' "A". And evaluates both comparisons; the effect is the same here because both
                ' only read the row.
                If bModTCO And Not (ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "A" And ds.Tables("TESTA").Rows(0).Item("et_proforma").ToString = "S") Then
                    'Aggiornamento produzione per trattamento conto
                    If Not AggArtproTC(ds.Tables("TESTA").Rows(0).Item("codditt").ToString, _
                                           NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString), _
                                           NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString), _
                                           NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString), _
                                           NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString), _
                                           1, dbConn) Then
                        If Me.IsInTrans Then Me.AnnullaTrans()
                        dbConn.Close()
                        Return False
                    End If
                    If Not AggMovOrdTC(ds.Tables("TESTA").Rows(0).Item("codditt").ToString, _
                                           NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString), _
                                           NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString), _
                                           NTSCStr(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString), _
                                           NTSCInt(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString), _
                                           1, dbConn) Then
                        If Me.IsInTrans Then Me.AnnullaTrans()
                        dbConn.Close()
                        Return False
                    End If
                End If


                'COLLAUDI
                If Not DeleteDocCOLLAUDI(strState, ds, bModSQ, dbConn) Then
                    ' A False from DeleteDocCOLLAUDI returns at once, without the rollback and
                    ' close done after the other helpers.
                    Return False
                End If


                ' Only on real deletion with bModCS. The attconsc rows pointing at this document
                ' are reset to not invoiced with a blank reference of type 'B'. The key comes from
                ' the TESTAC row's tm_ columns, not from TESTA.
                If strState = "D" And bModCS Then
                    strSQL = "UPDATE attconsc SET " & _
                            "ac_fatturato = 'N', " & _
                            "ac_mmtipork = 'B', " & _
                            "ac_mmanno = 0, " & _
                            "ac_mmserie = ' ', " & _
                            "ac_mmnumdoc = 0 " & _
                            " WHERE codditt = " & CStrSQL(ds.Tables("TESTAC").Rows(0).Item("codditt")) & _
                            " AND ac_mmtipork = " & CStrSQL(ds.Tables("TESTAC").Rows(0).Item("tm_tipork")) & _
                            " AND ac_mmanno = " & NTSCInt(ds.Tables("TESTAC").Rows(0).Item("tm_anno")) & _
                            " AND ac_mmserie = " & CStrSQL(ds.Tables("TESTAC").Rows(0).Item("tm_serie")) & _
                            " AND ac_mmnumdoc = " & NTSCInt(ds.Tables("TESTAC").Rows(0).Item("tm_numdoc"))
                    Me.Execute(strSQL, dbConn:=dbConn)
                End If

                'tm_dianno - tm_dinumero in questa cancellazione
                If bModDII And bCollegaMG_DI And ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString <> "Z" AndAlso ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString <> "W" AndAlso ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString <> ")" Then
                    Dim dtTmp As New DataTable
                    ' Reads the tm_dianno/tm_dinumero link and the account's an_tipo from the
                    ' stored testmagc/testmag header joined to anagra on tm_conto. It therefore
                    ' returns a row only while those header rows exist and the account is present
                    ' in anagra.
                    strSQL = " SELECT tm_dianno, tm_dinumero, an_tipo" & _
                                " FROM (testmagc" & _
                                        " INNER JOIN testmag ON testmagc.codditt = testmag.codditt AND testmagc.tm_tipork = testmag.tm_tipork AND testmagc.tm_anno = testmag.tm_anno AND testmagc.tm_serie = testmag.tm_serie AND testmagc.tm_numdoc = testmag.tm_numdoc" & _
                                        ") " & _
                                                 " INNER JOIN anagra ON testmag.codditt = anagra.codditt AND testmag.tm_conto = anagra.an_conto" & _
                                " WHERE testmagc.codditt = " & CStrSQL(ds.Tables("TESTAC").Rows(0).Item("codditt")) & _
                                " AND testmagc.tm_tipork = " & CStrSQL(ds.Tables("TESTAC").Rows(0).Item("tm_tipork")) & _
                                " AND testmagc.tm_anno = " & NTSCInt(ds.Tables("TESTAC").Rows(0).Item("tm_anno")) & _
                                " AND testmagc.tm_serie = " & CStrSQL(ds.Tables("TESTAC").Rows(0).Item("tm_serie")) & _
                                " AND testmagc.tm_numdoc = " & NTSCInt(ds.Tables("TESTAC").Rows(0).Item("tm_numdoc"))
                    dtTmp = Me.OpenRecordset(strSQL, dbConn:=dbConn)
                    If dtTmp.Rows.Count > 0 Then
                        ' A link counts only when both year and number are nonzero; a half-filled
                        ' reference is ignored.
                        If NTSCInt(dtTmp.Rows(0).Item("tm_dianno")) <> 0 And NTSCInt(dtTmp.Rows(0).Item("tm_dinumero")) <> 0 Then
                            ' GestisciFlagChiusura is called with "C" on the linked DI document,
                            ' identified by year and number and the account type read above.
                            If Not GestisciFlagChiusura("C", ds.Tables("TESTA").Rows(0).Item("codditt").ToString, dtTmp.Rows(0).Item("an_tipo").ToString, NTSCInt(dtTmp.Rows(0).Item("tm_dianno")), NTSCInt(dtTmp.Rows(0).Item("tm_dinumero")), dbConn) Then
                                If Me.IsInTrans Then Me.AnnullaTrans()
                                dbConn.Close()
                                Return False
                            End If
                        End If
                    End If
                End If

                'BISOGNA ELIMINARE IL COLLEGAMENTO THE DOC
                If ("BMT").Contains(NTSCStr(ds.Tables("TESTA").Rows(0)("et_tipork"))) AndAlso NTSCStr(ds.Tables("TESTA").Rows(0)("et_fleleff")) = "S" AndAlso NTSCInt(ds.Tables("TESTA").Rows(0)("et_numregef")) <> 0 Then
                    ' Reached only when et_tipork is one of the letters of "BMT", et_fleleff is
                    ' "S" and et_numregef is nonzero. String.Contains is used, so an empty type
                    ' would also pass the first test. The cancellation is further gated by
                    ' GestStanziamentiAutomatici for the company.
                    If GestStanziamentiAutomatici(NTSCStr(ds.Tables("TESTA").Rows(0)("codditt").ToString), dbConn) Then
                        ' et_datregef is passed as text together with the registration number and
                        ' "S". A False result returns directly, with no rollback or close.
                        If Not CancellaStanziamentiAutomatici(NTSCStr(ds.Tables("TESTA").Rows(0)("codditt").ToString), NTSCStr(ds.Tables("TESTA").Rows(0)("et_datregef")), NTSCInt(ds.Tables("TESTA").Rows(0)("et_numregef")), "S", dbConn) Then
                            Return False
                        End If
                    End If
                End If

                ' Computed from TESTA and CORPO before the deletion procedure runs and returned to
                ' the caller ByRef. It also decides, further down, whether the linked invoice's
                ' tm_flagiva_1 is cleared.
                bDatiFiscaliCambiati = VariazioneCampiSpecificiDocumentoFatturato(ds.Tables("TESTA").Rows(0), ds.Tables("CORPO"), dbConn)

                'BISOGNA ELIMINARE I MOVIM (cancellazione vecchio metodo passando via il devo fare i movim dal corpo)
                strSQL = "bussp_bsveboll9_fcancella " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString) & ", " & _
                                        CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & ", " & _
                                        CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & ", " & _
                                        CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString) & ", " & _
                                        "1, " & CDataSQL(dtInizEser) & ", " & TrovaNdecSuPrzUn(0) & ", " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & ", " & CStrSQL(IIf(bModTCO, "S", "N").ToString)

                ' Main deletion call for the document's own type, with the same argument order as
                ' the 'U' call above.
                nRis = Me.Execute(strSQL, dbConn:=dbConn)
                ' On -1 the document is reported as not deleted: rollback, close, then an
                ' exception that the Catch block forwards to GestErr.
                If nRis = -1 Then
                    If Me.IsInTrans Then Me.AnnullaTrans()
                    dbConn.Close()
                    Throw New NTSException(oApp.Tr(Me, 127791221369375000, "Si è verificato un errore in fase di cancellazione Documento: Documento non cancellato"))
                End If

                'ANCORA PROT TERZISTA
                If (Not bTerzista And ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "T") OrElse ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "W" _
                   OrElse ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = ")" Then
                Else
                    'Se sono in nuova modificando passo il riferimento alle righe eventualmente inserite del vecchio movmag
                    If Not SalvaOrdineAggNetPro(dsOrig, strState, strNetProDB, strErr, dbConn:=dbConn) Then
                        ' The empty Then branch above is the exact negation of the condition that
                        ' filled dsOrig, minus the strNetProDB test. SalvaOrdineAggNetPro
                        ' therefore runs for the same document types, with dsOrig filled only when
                        ' strNetProDB was not empty.
                        If Me.IsInTrans Then Me.AnnullaTrans()
                        dbConn.Close()
                        Return False
                    End If
                End If
            End If

            'Devo prima aggiornare clavet dipendono dalle quantità del movcla la query che avevo usato per il MOV e per il LOT non andavano bene
            'Aggiorno gli ID che hanno perso riferimento.
            If bClavMan Then
                ' Runs after the movements are deleted so the flag sums reflect what is left.
                ' MOVCLAORIG holds the rows before editing and MOVCLA the current ones.
                If ds.Tables("MOVCLA").Rows.Count > 0 Then
                    ' Recomputes the flag for original rows that no longer appear in MOVCLA, that
                    ' is, lines removed from the document.
                    For Each myRow As DataRow In ds.Tables("MOVCLAORIG").Rows
                        ' Matching uses mc_ouriga alone. Any MOVCLA row with the same row number
                        ' counts as still present, and then the original row is handled in the
                        ' next loop.
                        If ds.Tables("MOVCLA").Select("mc_ouriga = " & NTSCInt(myRow.Item("mc_ouriga"))).Length = 0 Then
                            ' For each load row (mc_carscar = 1) whose mc_ou key equals this row's
                            ' mc_in key, mc_flevas becomes 'S' when its mc_inquant is not more
                            ' than the summed mc_inquant of the unload rows (mc_carscar = -1)
                            ' sharing its mc_in key. For example, 10 against 10 gives 'S' and 10
                            ' against 6 gives 'N'. With no unload rows SUM is NULL, the comparison
                            ' is not true and 'N' is set.
                            strSQL = " UPDATE movcla SET mc_flevas = CASE WHEN " & _
                                    " mc_inquant <= (SELECT SUM(mc_inquant) FROM movcla m2 " & _
                                    " WHERE movcla.codditt = m2.codditt AND movcla.mc_intipo = m2.mc_intipo AND movcla.mc_inanno = m2.mc_inanno " & _
                                    " AND movcla.mc_inserie = m2.mc_inserie AND movcla.mc_innum = m2.mc_innum AND movcla.mc_inriga = m2.mc_inriga " & _
                                    " AND m2.mc_carscar = -1) " & _
                                    " THEN 'S' ELSE 'N' END " & _
                                    " WHERE codditt = " & CStrSQL(myRow.Item("codditt")) & _
                                    " AND mc_carscar = 1 " & _
                                    " AND mc_outipo = " & CStrSQL(myRow.Item("mc_intipo")) & _
                                    " AND mc_ouanno = " & NTSCStr(myRow.Item("mc_inanno")) & _
                                    " AND mc_ouserie = " & CStrSQL(myRow.Item("mc_inserie")) & _
                                    " AND mc_ounum = " & NTSCStr(myRow.Item("mc_innum")) & _
                                    " AND mc_ouriga = " & NTSCStr(myRow.Item("mc_inriga"))
                            ' The number of updated rows is not checked.
                            Me.Execute(strSQL, dbConn:=dbConn)
                        End If
                    Next

                    ' Then the same recomputation for every current MOVCLA row, so loads still
                    ' referenced by the document are realigned too.
                    For Each myRow As DataRow In ds.Tables("MOVCLA").Rows
                        strSQL = " UPDATE movcla SET mc_flevas = CASE WHEN " & _
                                " mc_inquant <= (SELECT SUM(mc_inquant) FROM movcla m2 " & _
                                " WHERE movcla.codditt = m2.codditt AND movcla.mc_intipo = m2.mc_intipo AND movcla.mc_inanno = m2.mc_inanno " & _
                                " AND movcla.mc_inserie = m2.mc_inserie AND movcla.mc_innum = m2.mc_innum AND movcla.mc_inriga = m2.mc_inriga " & _
                                " AND m2.mc_carscar = -1) " & _
                                " THEN 'S' ELSE 'N' END " & _
                                " WHERE codditt = " & CStrSQL(myRow.Item("codditt")) & _
                                " AND mc_carscar = 1 " & _
                                " AND mc_outipo = " & CStrSQL(myRow.Item("mc_intipo")) & _
                                " AND mc_ouanno = " & NTSCStr(myRow.Item("mc_inanno")) & _
                                " AND mc_ouserie = " & CStrSQL(myRow.Item("mc_inserie")) & _
                                " AND mc_ounum = " & NTSCStr(myRow.Item("mc_innum")) & _
                                " AND mc_ouriga = " & NTSCStr(myRow.Item("mc_inriga"))
                        Me.Execute(strSQL, dbConn:=dbConn)
                    Next
                Else
                    'Aggiorno gli ID che hanno perso riferimento.
                    For Each myRow As DataRow In ds.Tables("MOVCLAORIG").Rows
                        ' With an empty MOVCLA every original row has lost its reference, so all
                        ' of them are recomputed without the mc_ouriga check.
                        strSQL = " UPDATE movcla SET mc_flevas = CASE WHEN " & _
                            " mc_inquant <= (SELECT SUM(mc_inquant) FROM movcla m2 " & _
                            " WHERE movcla.codditt = m2.codditt AND movcla.mc_intipo = m2.mc_intipo AND movcla.mc_inanno = m2.mc_inanno " & _
                            " AND movcla.mc_inserie = m2.mc_inserie AND movcla.mc_innum = m2.mc_innum AND movcla.mc_inriga = m2.mc_inriga " & _
                            " AND m2.mc_carscar = -1) " & _
                            " THEN 'S' ELSE 'N' END " & _
                            " WHERE codditt = " & CStrSQL(myRow.Item("codditt")) & _
                            " AND mc_carscar = 1 " & _
                            " AND mc_outipo = " & CStrSQL(myRow.Item("mc_intipo")) & _
                            " AND mc_ouanno = " & NTSCStr(myRow.Item("mc_inanno")) & _
                            " AND mc_ouserie = " & CStrSQL(myRow.Item("mc_inserie")) & _
                            " AND mc_ounum = " & NTSCStr(myRow.Item("mc_innum")) & _
                            " AND mc_ouriga = " & NTSCStr(myRow.Item("mc_inriga"))
                        Me.Execute(strSQL, dbConn:=dbConn)
                    Next
                End If

            End If
            'vado per tabelle in modo generico ( ho tutto in chiave primaria )
            'Cancello lo storico delle trasferte se esiste
            strSQL = "DELETE FROM schetrasp " & _
                        "WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & " AND " & _
                        "sct_tipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString) & " AND " & _
                        "sct_anno = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & " AND " & _
                        "sct_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & " AND " & _
                        "sct_numdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString)
            ' schetrasp is cleared for every state and on both paths, using the document's own
            ' five-part key.
            nRis = Me.Execute(strSQL, dbConn:=dbConn)

            'Cancella movspezz per il doc che sto cancellando
            strSQL = " DELETE FROM movspezz" & _
                        " WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & _
                        " AND mz_ortipo = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString) & _
                        " AND mz_oranno = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & _
                        " AND mz_orserie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & _
                        " AND mz_ornum = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString)
            ' Removes the movspezz rows that name this document as origin (mz_or key). The nesting
            ' loop below then rebuilds rows for the order lines that document referenced.
            nRis = Me.Execute(strSQL, dbConn:=dbConn)

            'Cancella movspezz per i cliccker che hanno agganciato questo
            If bNes Then
                ' dtOrdini holds the order lines read before deletion; it is empty outside the
                ' non-import bNes path.
                For Each myRow As DataRow In dtOrdini.Rows
                    ' Reads the current state of the referenced order line: article, both
                    ' warehouses, ordered and fulfilled quantity, fulfilment flag and delivery
                    ' date.
                    strSQL = " SELECT mo_codart, " & _
                                        "mo_magaz, " & _
                                        "mo_magaz2, " & _
                                        "mo_quant, " & _
                                        "mo_quaeva, " & _
                                        "mo_flevas, " & _
                                        "mo_datcons " & _
                                " FROM movord " & _
                                " WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0)("codditt")) & _
                                " AND mo_tipork = " & CStrSQL(myRow.Item("ec_ortipo")) & _
                                " AND mo_anno = " & NTSCInt(myRow.Item("ec_oranno")) & _
                                " AND mo_serie = " & CStrSQL(myRow.Item("ec_orserie")) & _
                                " AND mo_numord = " & NTSCInt(myRow.Item("ec_ornum")) & _
                                " AND mo_riga = " & NTSCInt(myRow.Item("ec_orriga"))
                    dtRigheNesting = Me.OpenRecordset(strSQL, dbConn:=dbConn)

                    ' An order line that no longer exists is skipped.
                    If dtRigheNesting.Rows.Count > 0 Then
                        strSQL = " SELECT vl_codtiba, " & _
                                            "vl_lungbarra " & _
                                    " FROM valtiba" & _
                                    " WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0)("codditt")) & _
                                    " And vl_codbarra = " & CStrSQL(dtRigheNesting.Rows(0)("mo_codart"))
                        ' The valtiba row is found by matching vl_codbarra to the order line's
                        ' article. Without one the line is skipped, because the insert below needs
                        ' vl_codtiba and vl_lungbarra.
                        dtTaglioNesting = Me.OpenRecordset(strSQL, dbConn:=dbConn)

                        If dtTaglioNesting.Rows.Count > 0 Then
                            ' Cleared for each line so a previous order line cannot leave a flag
                            ' set.
                            bEtichPadreVuota = False
                            bEtichComponVuota = False
                            ' Decides which quantity is restored, based on which warehouse equals
                            ' nMagNesting. Order types other than "R", "O" and "X" set no flag and
                            ' are skipped.
                            Select Case NTSCStr(myRow.Item("ec_ortipo"))
                                Case "R"
                                    'E' solo se funziona con la verifica della magaz
                                    If NTSCInt(dtRigheNesting.Rows(0)("mo_magaz")) = nMagNesting Then bEtichPadreVuota = True
                                Case "O"
                                    'Se il magaz del padre è uguale al magazzino di lancio del nesting
                                    If NTSCInt(dtRigheNesting.Rows(0)("mo_magaz")) = nMagNesting Then bEtichComponVuota = True
                                ' Type "X" is considered only when its two warehouses differ.
                                ' mo_magaz matching nMagNesting marks the padre side, and
                                ' mo_magaz2 matching marks the componente side.
                                Case "X"
                                    If NTSCInt(dtRigheNesting.Rows(0)("mo_magaz")) <> NTSCInt(dtRigheNesting.Rows(0)("mo_magaz2")) Then
                                        If NTSCInt(dtRigheNesting.Rows(0)("mo_magaz")) = nMagNesting Then bEtichPadreVuota = True
                                        If NTSCInt(dtRigheNesting.Rows(0)("mo_magaz2")) = nMagNesting Then bEtichComponVuota = True
                                    End If
                            End Select
                            ' When neither side matches the nesting warehouse, movspezz is left as
                            ' the delete above left it.
                            If bEtichPadreVuota Or bEtichComponVuota Then

                                ' A fulfilled order line (mo_flevas "S") gets its movspezz rows
                                ' removed instead of updated.
                                If NTSCStr(dtRigheNesting.Rows(0)("mo_flevas")) = "S" Then
                                    'TRUCCO!!! Il documento è liquidato la delete
                                    strSQL = " DELETE movspezz" & _
                                                " WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0)("codditt")) & _
                                                " And mz_ortipo = " & CStrSQL(myRow.Item("ec_ortipo")) & _
                                                " And mz_oranno = " & NTSCInt(myRow.Item("ec_oranno")) & _
                                                " And mz_orserie = " & CStrSQL(myRow.Item("ec_orserie")) & _
                                                " And mz_ornum = " & NTSCInt(myRow.Item("ec_ornum")) & _
                                                " And mz_orriga = " & NTSCInt(myRow.Item("ec_orriga"))
                                    nRis = Me.Execute(strSQL, dbConn:=dbConn)
                                Else
                                    'ATTENZIONE!!! Se prendevo graficamente un componente da un padre lo decrementava e non funzionava l'update successivo.
                                    strSQL = " UPDATE movspezz " & _
                                                          " SET mz_qtaimp = CASE WHEN " & NTSCStr(IIf(bEtichPadreVuota, "1 = 1", "0 = 1")) & " THEN " & CDblSQL(NTSCDec(dtRigheNesting.Rows(0)("mo_quant")) - NTSCDec(dtRigheNesting.Rows(0)("mo_quaeva"))) & " ELSE mz_qtaimp END" & _
                                                          ", mz_qtaord = CASE WHEN " & NTSCStr(IIf(bEtichPadreVuota, "0 = 1", "1 = 1")) & " THEN " & CDblSQL(NTSCDec(dtRigheNesting.Rows(0)("mo_quant")) - NTSCDec(dtRigheNesting.Rows(0)("mo_quaeva"))) & " ELSE mz_qtaord END" & _
                                                          " WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0)("codditt")) & _
                                                            " And mz_ortipo = " & CStrSQL(myRow.Item("ec_ortipo")) & _
                                                            " And mz_oranno = " & NTSCInt(myRow.Item("ec_oranno")) & _
                                                            " And mz_orserie = " & CStrSQL(myRow.Item("ec_orserie")) & _
                                                            " And mz_ornum = " & NTSCInt(myRow.Item("ec_ornum")) & _
                                                            " And mz_orriga = " & NTSCInt(myRow.Item("ec_orriga"))
                                    ' Residual = mo_quant - mo_quaeva. For example, 10 and 4 give
                                    ' 6. With the padre flag the SQL reads "CASE WHEN 1 = 1 THEN 6
                                    ' ELSE mz_qtaimp END" for mz_qtaimp and "CASE WHEN 0 = 1 ..."
                                    ' for mz_qtaord, so only mz_qtaimp changes; without it the
                                    ' roles swap. When both flags are set on an "X" line, the
                                    ' padre side wins.
                                    nRis = Me.Execute(strSQL, dbConn:=dbConn)

                                    ' Zero rows updated means no movspezz row exists for the order
                                    ' line, so one is created.
                                    If nRis = 0 Then
                                        ' LegNuma reads the "MZ" numerator and AggNuma stores it,
                                        ' returning the value used as mz_idmov.
                                        nIdMovSpezz = Me.LegNuma(NTSCStr(ds.Tables("TESTA").Rows(0)("codditt")), "MZ", "", 0, True, dbConn)
                                        'Funzione centralizzata gestione numeratori
                                        nIdMovSpezz = Me.AggNuma(NTSCStr(ds.Tables("TESTA").Rows(0)("codditt")), "MZ", "", 0, nIdMovSpezz, True, True, strErr, dbConn)

                                        ' The new row uses the bar data from valtiba, fixed cut
                                        ' values (90 and 'A' on both sides), mo_datcons as order
                                        ' date and a fixed date literal for load/unload. The
                                        ' residual goes into mz_qtaimp for padre or mz_qtaord for
                                        ' componente, with the other at 0. Loaded and unloaded
                                        ' quantities and mz_idgruppo start at 0.
                                        strSQL = " INSERT INTO movspezz (codditt, mz_idmov, mz_barra, mz_codtiba, mz_lunglatosup, mz_angtagsx, mz_vertagsx, " & _
                                                " mz_angtagdx, mz_vertagdx, mz_dataordimp, mz_datacarscar, mz_qtaord, mz_qtaimp, mz_qtacar, mz_qtascar, mz_ortipo, mz_oranno" & _
                                                ", mz_orserie, mz_ornum, mz_orriga,  mz_idgruppo) VALUES (" & CStrSQL(ds.Tables("TESTA").Rows(0)("codditt")) & ", " & nIdMovSpezz & ", 'S', " & NTSCInt(dtTaglioNesting.Rows(0)("vl_codtiba")) & ", " & _
                                                CDblSQL(dtTaglioNesting.Rows(0)("vl_lungbarra")) & ", 90, 'A', 90, 'A', " & CDataSQL(dtRigheNesting.Rows(0)("mo_datcons")) & _
                                                 ", " & CDataSQL("01/01/1900") & _
                                                 ", " & CDblSQL(IIf(bEtichPadreVuota, 0, NTSCDec(dtRigheNesting.Rows(0)("mo_quant")) - NTSCDec(dtRigheNesting.Rows(0)("mo_quaeva")))) & _
                                                 ", " & CDblSQL(IIf(bEtichPadreVuota, NTSCDec(dtRigheNesting.Rows(0)("mo_quant")) - NTSCDec(dtRigheNesting.Rows(0)("mo_quaeva")), 0)) & _
                                                 ", 0, 0, " & CStrSQL(myRow.Item("ec_ortipo")) & ", " & NTSCInt(myRow.Item("ec_oranno")) & _
                                                 ", " & CStrSQL(myRow.Item("ec_orserie")) & ", " & NTSCInt(myRow.Item("ec_ornum")) & ", " & _
                                                 NTSCInt(myRow.Item("ec_orriga")) & ", 0)"
                                        ' The insert result is not checked.
                                        nRis = Me.Execute(strSQL, dbConn:=dbConn)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            ' With bCa2, unregistered analytic entries (pa2_numreg = 0) that point at this
            ' document are removed, details in pria2comp first.
            If bCa2 Then
                'ANCORA PRIMA NOTA AZIENDE CAE
                strSQL = "DELETE FROM pria2comp " & _
                            "WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & " AND " & _
                            "pac_progr IN (SELECT pa2_progr " & _
                                                    "FROM priana2" & _
                                                    " WHERE " & _
                                                     " codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & _
                                                     " AND pa2_numreg = 0 " & _
                                                     " AND (pa2_mmtipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork"))
                'Le testmag movimentate in minus devono comparire
                If ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "T" Then
                    ' For a "T" document the filter becomes "(pa2_mmtipork = <type> OR
                    ' pa2_mmtipork = 'U' )", so entries of the companion 'U' rows go too. The ")"
                    ' added next closes this group.
                    strSQL &= " OR pa2_mmtipork = 'U' "
                End If
                strSQL &= ")" & _
                                                     " AND pa2_mmanno = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & _
                                                     " AND pa2_mmserie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & _
                                                     " AND pa2_mmnumdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString) & ")"
                ' Must run before the priana2 delete, since its IN subquery finds the pac_progr
                ' values from priana2 rows that are removed next.
                Me.Execute(strSQL, dbConn:=dbConn)

                ' Same filter as the subquery above, applied to the priana2 rows themselves.
                strSQL = "DELETE FROM priana2" & _
                                                    " WHERE " & _
                                                     " codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & _
                                                     " AND pa2_numreg = 0 " & _
                                                     " AND (pa2_mmtipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork"))
                'Le testmag movimentate in minus devono comparire
                If ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString = "T" Then
                    strSQL &= " OR pa2_mmtipork = 'U' "
                End If
                strSQL &= ")" & _
                                                     " AND pa2_mmanno = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & _
                                                     " AND pa2_mmserie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & _
                                                     " AND pa2_mmnumdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString)
                Me.Execute(strSQL, dbConn:=dbConn)
            End If

            ' Skipped only when bFlagRielabFattDiffSuVariazioneDDT and bDatiFiscaliCambiati are
            ' both True; in every other combination the linked invoice's flag is cleared.
            If Not bFlagRielabFattDiffSuVariazioneDDT OrElse Not bDatiFiscaliCambiati Then
                'resetto sul doc della fattura che rileggerò il flag iva definitivo (allineato a fatt definitiva)
                Select Case NTSCStr(ds.Tables("TESTA").Rows(0)("et_tipork"))
                    ' Only types "B", "M", "F" and "T" carry the invoice reference used below.
                    Case "B", "M", "F", "T"
                        With ds.Tables("TESTA").Rows(0)
                            ' The target is the invoice header named by et_tiporkfat, et_annfat,
                            ' et_alffat and et_numfat, not the document being deleted.
                            strSQL = "UPDATE testmag " &
                                "SET tm_flagiva_1 = NULL WHERE codditt = " & CStrSQL(NTSCStr(.Item("codditt"))) &
                                " AND tm_tipork = " & CStrSQL(NTSCStr(.Item("et_tiporkfat"))) &
                                " AND tm_anno = " & NTSCInt(.Item("et_annfat")) &
                                " AND tm_serie = " & CStrSQL(NTSCStr(.Item("et_alffat"))) &
                                " AND tm_numdoc = " & NTSCInt(.Item("et_numfat"))
                            Me.Execute(strSQL, dbConn:=dbConn)
                        End With
                End Select
            End If

            'SUPOSTA ESTERA
            If strState = "D" Then
                ' Only on real deletion: supostd rows of kind 'D' for this document are removed.
                strSQL = "DELETE FROM supostd " & _
                            "WHERE codditt = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("codditt").ToString) & _
                            "   AND spd_tipo = 'D'" & _
                            "   AND spd_tipork = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_tipork").ToString) & _
                            "   AND spd_anno = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_anno").ToString) & _
                            "   AND spd_serie = " & CStrSQL(ds.Tables("TESTA").Rows(0).Item("et_serie").ToString) & _
                            "   AND spd_numdoc = " & CDblSQL(ds.Tables("TESTA").Rows(0).Item("et_numdoc").ToString)
                Me.Execute(strSQL, dbConn:=dbConn)
            End If

            ' No commit is issued here; an open transaction stays open for the caller to complete.
            Return True
        Catch myError As Exception
            ' Any exception, including the NTSException raised after a failed procedure call,
            ' rolls back an active transaction and closes dbConn if it is still open.
            If Me.IsInTrans Then Me.AnnullaTrans()
            If dbConn IsNot Nothing Then
                If dbConn.State = ConnectionState.Open Then dbConn.Close()
            End If
            ' Unless GestErr rethrows, execution leaves the Try block without a Return, so the
            ' function yields the default False.
            CLN__STD.GestErr(myError, Me, "")
        Finally
            ' Runs on every exit, including the early Return statements, and empties dsOrig's
            ' tables.
            dsOrig.Clear()
        End Try

    End Function

End Class
