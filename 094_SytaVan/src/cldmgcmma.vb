' Builds SQL text and runs it against the DBAZI database for documents picked in a batch. The
' Seleziona* and LeggiDate functions fill DataSets with testmag or testprb header rows, their
' movmag lines, or tabanaz dates. EseguiNote and EseguiDoc take a DataSet filled that way plus a
' row index and delete one document, with its dependent rows, through a connection and transaction
' they open themselves. AggiornaAnaz writes a date back to tabanaz. Every method catches errors
' and rethrows them as NTSException built by GestError, passing along the statement that was being
' run.
Imports System.Data.Common
Imports System.Reflection
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__STD
''' <summary>
''' Every public method is Overridable, so a derived class can replace any single step. The two
''' delete routines also check a runtime custom hook before doing their own work.
''' </summary>
Public Class CLDMGCMMA
    Inherits CLD__BASE

    ''' <summary>
    ''' Reads tb_dtulap and tb_dtulst for the given codditt into dsOut, under the table name
    ''' "TABANAZ". It returns True even when no row matches, so the caller must check the row count.
    ''' </summary>
    Public Overridable Function LeggiDate(ByVal strDitta As String, ByRef dsOut As DataSet) As Boolean

        ' Declared outside the Try so the Catch can pass the statement text to GestError, a
        ' pattern every method here follows.
        Dim sSQL As String = ""

        Try

            sSQL = "SELECT tabanaz.tb_dtulap, tabanaz.tb_dtulst"
            sSQL = sSQL & " FROM TABANAZ"
            ' strDitta goes through CStrSQL before it is concatenated, as does every string value
            ' placed into statements in this class.
            sSQL = sSQL & " WHERE codditt = " & CStrSQL(strDitta)

            dsOut = OpenRecordset(sSQL, DBTIPO.DBAZI, "TABANAZ")

            LeggiDate = True

        Catch Err As Exception
            ' Failures never come back as False; they always arrive as an NTSException carrying
            ' the SQL text.
            Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Returns every testmag column for documents of the codditt dated on or before strData, sorted
    ''' by tm_tipork.
    ''' </summary>
    Public Overridable Function SelezionaTestmag(ByVal strDitta As String, ByVal strWhere As String, ByVal strData As String, ByRef ds As DataSet) As Boolean

        Dim sSQL As String = ""
        Try
            ' strWhere is appended verbatim after AND, so the caller must pass a complete
            ' non-empty condition. An empty string yields "AND  ORDER BY", the query fails, and
            ' the failure is rethrown as NTSException.
            sSQL = "SELECT testmag.* FROM testmag" _
            & " WHERE codditt = " & CStrSQL(strDitta) _
            & " AND testmag.tm_datdoc <= " & CDataSQL(strData) _
            & " AND " & strWhere _
            & " ORDER BY testmag.tm_tipork"
            ' The result is stored as table "TESTMAG", which is the name SelezionaTestmagJArtMovm
            ' and SelezionaTestmag2 look up in their dsTmp argument.
            ds = OpenRecordset(sSQL, DBTIPO.DBAZI, "TESTMAG")
            SelezionaTestmag = True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Uses row i of dsTmp's TESTMAG table to return that document's movmag lines, each joined to
    ''' its artico row to expose ar_gestmatr.
    ''' </summary>
    Public Overridable Function SelezionaTestmagJArtMovm(ByVal strDitta As String, ByVal i As Integer, ByVal dsTmp As DataSet, ByRef ds As DataSet) As Boolean

        Dim sSql As String = ""
        Try

            ' An index i outside the table's rows throws here, and the Catch wraps it like a query
            ' error.
            With dsTmp.Tables("TESTMAG").Rows(i)
                ' movmag is joined to testmag on codditt plus the full document key (tipork,
                ' serie, anno, numdoc), and to artico on codditt and article code. A movmag line
                ' with no matching artico row is therefore dropped.
                sSql = "SELECT movmag.mm_clnum, movmag.mm_cvnum, artico.ar_gestmatr" _
                & " FROM testmag" _
                & " INNER JOIN (artico INNER JOIN movmag ON (movmag.codditt = artico.codditt) AND (artico.ar_codart = movmag.mm_codart)) ON (movmag.codditt = testmag.codditt) AND (testmag.tm_tipork = movmag.mm_tipork) AND (testmag.tm_serie = movmag.mm_serie) AND (testmag.tm_anno = movmag.mm_anno) AND (testmag.tm_numdoc = movmag.mm_numdoc)"

                ' tm_anno and tm_numdoc pass through NTSCInt and are inserted as numbers, while
                ' tipork and serie are quoted through CStrSQL.
                sSql = sSql & " WHERE movmag.codditt = " & CStrSQL(strDitta) _
                & " AND mm_tipork = " & CStrSQL(.Item("tm_tipork")) _
                & " AND mm_anno = " & NTSCInt(.Item("tm_anno")) _
                & " AND mm_serie = " & CStrSQL(.Item("tm_serie")) _
                & " AND mm_numdoc = " & NTSCInt(.Item("tm_numdoc"))

            End With

            ' The result table is named "TESTMAG" even though its columns come from movmag and
            ' artico, so callers must look it up under that name.
            ds = OpenRecordset(sSql, DBTIPO.DBAZI, "TESTMAG")

            SelezionaTestmagJArtMovm = True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, sSql, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Finds the testmag header of type "T" that shares anno, serie and numdoc with row i, whatever
    ''' row i's own type is.
    ''' </summary>
    Public Overridable Function SelezionaTestmag2(ByVal strDitta As String, ByVal i As Integer, ByVal dsTmp As DataSet, ByRef ds As DataSet) As Boolean

        Dim sSql As String = ""

        Try

            With dsTmp.Tables("TESTMAG").Rows(i)
                ' Example: if row i holds tipork "B", anno 10, serie "A", numdoc 15, the query
                ' looks for tipork "T", anno 10, serie "A", numdoc 15. An empty result is still a
                ' True return.
                sSql = "SELECT testmag.* FROM testmag" _
                & " WHERE codditt = " & CStrSQL(strDitta) _
                & " AND tm_tipork = " & CStrSQL("T") _
                & " AND tm_anno = " & NTSCInt(.Item("tm_anno")) _
                & " AND tm_serie = " & CStrSQL(.Item("tm_serie")) _
                & " AND tm_numdoc = " & NTSCInt(.Item("tm_numdoc"))
            End With

            ds = OpenRecordset(sSql, DBTIPO.DBAZI, "TESTMAG")

            SelezionaTestmag2 = True
        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, sSql, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Reads testprb headers for the codditt with tm_datdoc on or before strData and tm_flevas =
    ''' "S". Optional filters narrow the list; the result feeds EseguiNote, which reads the same
    ''' "TESTPRB" table and row index.
    ''' </summary>
    Public Overridable Function SelezionaDati(ByVal strDitta As String, _
    ByVal strData As String, ByVal strSerie As String, _
    ByVal lDanumord As Integer, ByVal lAnumord As Integer, _
    ByVal lAnno As Integer, ByRef ds As DataSet) As Boolean

        Dim sSQL As String = ""

        Try
            ' tm_idpick is selected because EseguiNote uses it to decide whether picking rows can
            ' be removed.
            sSQL = "SELECT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_idpick" _
            & " FROM testprb" _
            & " WHERE codditt = " & CStrSQL(strDitta) _
            & " AND testprb.tm_datdoc <= " & CDataSQL(strData) _
            & " AND testprb.tm_flevas = " & CStrSQL("S")
            ' An empty strSerie means no filter on serie.
            If strSerie <> "" Then sSQL = sSQL & " AND tm_serie = " & CStrSQL(strSerie)
            ' The range is added only when it differs from the default 0..999999999. Example: 0
            ' and 999999999 add nothing; 5 and 999999999 add "BETWEEN 5 AND 999999999". Both
            ' bounds are inclusive.
            If lDanumord <> 0 Or lAnumord <> 999999999 Then _
            sSQL = sSQL & " AND tm_numdoc BETWEEN " & CStr(lDanumord) & " AND " & CStr(lAnumord)
            ' lAnno = 0 means every year.
            If lAnno <> 0 Then sSQL = sSQL & " AND tm_anno = " & CStr(lAnno)
            ds = OpenRecordset(sSQL, DBTIPO.DBAZI, "TESTPRB")

            SelezionaDati = True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Convenience overload that never touches picking tables, because it forwards with
    ''' bCancellaPicking = False.
    ''' </summary>
    Public Overridable Function EseguiNote(ByVal strDitta As String, ByVal i As Integer, ByRef dsTest As DataSet) As Boolean

        Try

            ' The callee wraps its own errors, so this Catch sees an exception that is already an
            ' NTSException and wraps it once more.
            Return EseguiNote(strDitta, i, dsTest, False)


        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Deletes the testprb document in row i of dsTest's TESTPRB table in one transaction. It first
    ''' undoes the links other rows hold to it: movmag references and movord pending quantities.
    ''' Then it removes keyprb, movprb, testprb and testprbc rows. With bCancellaPicking it also
    ''' removes the document's picking rows.
    ''' </summary>
    Public Overridable Function EseguiNote(ByVal strDitta As String, ByVal i As Integer, ByRef dsTest As DataSet, ByVal bCancellaPicking As Boolean) As Boolean

        Dim sSQL As String = ""
        Dim cn As DbConnection = Nothing
        Dim tb As New DataTable

        cn = Nothing

        Try

            'OnCustomizza
            Dim okCustom As Object = Nothing
            ' The arguments are packed so that a custom implementation can read and change them.
            ' Index 2 is dsTest, which is copied back because the parameter is ByRef.
            Dim oCustomArgs As New ArrayList(New Object() {strDitta, i, dsTest, bCancellaPicking})
            ' When the hook reports it handled the call, its result is returned and none of the
            ' default statements run; no connection has been opened yet.
            If CheckInvokeCustomFunction(Me.CustomClass, Me, MethodBase.GetCurrentMethod, oCustomArgs, okCustom) Then
                dsTest = DirectCast(oCustomArgs(2), DataSet)
                Return CType(okCustom, Boolean)
            End If

            ' Every Execute below passes cn, so all statements run on this connection inside the
            ' transaction begun here.
            cn = ApriDB()
            ApriTrans(cn)

            ' An index i outside TESTPRB throws inside the Try, so the Catch closes the already
            ' opened connection.
            With dsTest.Tables("TESTPRB").Rows(i)

                If bCancellaPicking Then

                    ' Picking cleanup only happens when the header carries a positive tm_idpick.
                    If NTSCInt(.Item("tm_idpick")) > 0 Then

                        ' movpic rows are found through their testpic rows, whose tp_mx* columns
                        ' hold the document key. movpic must therefore be deleted before testpic;
                        ' in the reverse order the join would match nothing and movpic rows would
                        ' remain.
                        sSQL = "DELETE movpic" _
                        & " FROM movpic" _
                        & " INNER JOIN testpic" _
                        & " ON movpic.codditt = testpic.codditt       AND mp_idpick = tp_idpick" _
                        & " AND mp_rigapick = tp_rigapick" _
                        & " WHERE movpic.codditt = " & CStrSQL(strDitta) _
                        & " AND tp_mxtipork = " & CStrSQL(.Item("tm_tipork")) _
                        & " AND tp_mxanno = " & NTSCInt(.Item("tm_anno")) _
                        & " AND tp_mxserie = " & CStrSQL(.Item("tm_serie")) _
                        & " AND tp_mxnumdoc = " & NTSCInt(.Item("tm_numdoc"))
                        Execute(sSQL, , cn)

                        sSQL = "DELETE FROM testpic" _
                        & " WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND tp_mxtipork = " & CStrSQL(.Item("tm_tipork")) _
                        & " AND tp_mxanno = " & NTSCInt(.Item("tm_anno")) _
                        & " AND tp_mxserie = " & CStrSQL(.Item("tm_serie")) _
                        & " AND tp_mxnumdoc = " & NTSCInt(.Item("tm_numdoc"))
                        Execute(sSQL, , cn)

                        ' The tabpick row is removed only if no testpic rows still reference it,
                        ' so a pick that other documents share survives. It runs after the testpic
                        ' delete so the count already excludes this document's rows.
                        sSQL = "DELETE FROM tabpick " _
                        & " WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND tb_codpick = " & NTSCInt(.Item("tm_idpick")) _
                        & " AND 0 = (SELECT COUNT(codditt) FROM testpic " _
                        & "         WHERE tp_idpick = tb_codpick AND testpic.codditt = tabpick.codditt)"
                        Execute(sSQL, , cn)

                    End If

                End If

                ' Clears the np* link columns of movmag lines that point at this document
                ' (mm_nptipo, mm_npanno, mm_npserie, mm_npnum equal its key). It zeroes the linked
                ' quantities and values and sets mm_npsalcon to "C".
                sSQL = "UPDATE movmag SET" _
                & " mm_nptipo = " & CStrSQL(" ") _
                & ", mm_npanno = 0, mm_npserie = " & CStrSQL(" ") _
                & ", mm_npnum = 0, mm_npriga = 0, mm_npqtadis = 0, mm_npcoldis = 0, mm_npvaldis = 0, mm_npsalcon = " & CStrSQL("C") _
                & ", mm_npvaldisv = 0" _
                & " WHERE codditt = " & CStrSQL(strDitta) _
                & " AND mm_nptipo = " & CStrSQL(.Item("tm_tipork")) _
                & " AND mm_npanno = " & NTSCInt(.Item("tm_anno")) _
                & " AND mm_npserie = " & CStrSQL(.Item("tm_serie")) _
                & " AND mm_npnum = " & NTSCInt(.Item("tm_numdoc"))
                Execute(sSQL, , cn)

                ' Sets mo_flevapre = "C" on every movord line referenced by one of this document's
                ' movprb lines. mm_ornum > 0 skips movprb lines with no order link.
                sSQL = "Update movord SET mo_flevapre = " & CStrSQL("C") _
                     & " From movprb " _
                     & " Where (movprb.codditt = movord.codditt)" _
                     & "  AND (movprb.mm_ortipo = movord.mo_tipork)" _
                     & "  AND (movprb.mm_oranno = movord.mo_anno)" _
                     & "  AND (movprb.mm_orserie = movord.mo_serie)" _
                     & "  AND (movprb.mm_ornum = movord.mo_numord)" _
                     & "  AND (movprb.mm_orriga = movord.mo_riga)" _
                     & "  AND movord.codditt = " & CStrSQL(strDitta) _
                     & " AND mm_tipork = " & CStrSQL(.Item("tm_tipork")) _
                     & " AND mm_anno = " & NTSCInt(.Item("tm_anno")) _
                     & " AND mm_serie = " & CStrSQL(.Item("tm_serie")) _
                     & " AND mm_numdoc = " & NTSCInt(.Item("tm_numdoc")) _
                     & " AND mm_ornum > 0"
                Execute(sSQL, , cn)

                ' Lowers mo_quapre on each linked order line by the sum of (mm_quant -
                ' mm_nprquaeva) over this document's movprb lines for that order line, counting
                ' only lines where mm_quant >= mm_nprquaeva. Example: two lines with quant 10 and
                ' evaded 4, and with quant 5 and evaded 5, subtract 6 + 0 = 6. This must run
                ' before movprb is deleted further down.
                sSQL = "Update movord SET mo_quapre = mo_quapre - " _
                     & "(SELECT Sum(tab3.mm_quant - tab3.mm_nprquaeva) FROM movprb tab3 " _
                     & " Where tab3.codditt = tab2.codditt " _
                     & " AND tab3.mm_tipork = tab2.mm_tipork " _
                     & " AND tab3.mm_anno = tab2.mm_anno " _
                     & " AND tab3.mm_serie = tab2.mm_serie " _
                     & " AND tab3.mm_numdoc = tab2.mm_numdoc " _
                     & " AND tab3.mm_ortipo = tab2.mm_ortipo " _
                     & " AND tab3.mm_oranno = tab2.mm_oranno " _
                     & " AND tab3.mm_orserie = tab2.mm_orserie " _
                     & " AND tab3.mm_ornum = tab2.mm_ornum " _
                     & " AND tab3.mm_orriga = tab2.mm_orriga " _
                     & " AND tab3.mm_quant >= tab3.mm_nprquaeva) " _
                     & " FROM movord tab1, movprb tab2 " _
                     & " Where (tab1.codditt = tab2.codditt)" _
                     & "  AND (tab1.mo_tipork = tab2.mm_ortipo)" _
                     & "  AND (tab1.mo_anno = tab2.mm_oranno)" _
                     & "  AND (tab1.mo_serie = tab2.mm_orserie)" _
                     & "  AND (tab1.mo_numord = tab2.mm_ornum)" _
                     & "  AND (tab1.mo_riga = tab2.mm_orriga)" _
                     & "  AND tab2.codditt = " & CStrSQL(strDitta) _
                     & " AND tab2.mm_tipork = " & CStrSQL(.Item("tm_tipork")) _
                     & " AND tab2.mm_anno = " & NTSCInt(.Item("tm_anno")) _
                     & " AND tab2.mm_serie = " & CStrSQL(.Item("tm_serie")) _
                     & " AND tab2.mm_numdoc = " & NTSCInt(.Item("tm_numdoc")) _
                     & " AND tab2.mm_quant >= tab2.mm_nprquaeva " _
                     & " AND tab2.mm_ornum > 0"
                Execute(sSQL, , cn)

                ' Same pass for packages: mo_colpre is lowered by the summed mm_colli -
                ' mm_nprcoleva. The outer filter compares colli with nprcoleva.
                sSQL = "Update movord SET mo_colpre = mo_colpre - " _
                     & "(SELECT Sum(tab3.mm_colli - tab3.mm_nprcoleva) FROM movprb tab3 " _
                     & " Where tab3.codditt = tab2.codditt " _
                     & " AND tab3.mm_tipork = tab2.mm_tipork " _
                     & " AND tab3.mm_anno = tab2.mm_anno " _
                     & " AND tab3.mm_serie = tab2.mm_serie " _
                     & " AND tab3.mm_numdoc = tab2.mm_numdoc " _
                     & " AND tab3.mm_ortipo = tab2.mm_ortipo " _
                     & " AND tab3.mm_oranno = tab2.mm_oranno " _
                     & " AND tab3.mm_orserie = tab2.mm_orserie " _
                     & " AND tab3.mm_ornum = tab2.mm_ornum " _
                     & " AND tab3.mm_orriga = tab2.mm_orriga " _
                     & " AND tab3.mm_quant >= tab3.mm_nprquaeva) " _
                     & " FROM movord tab1, movprb tab2 " _
                     & " Where (tab1.codditt = tab2.codditt)" _
                     & "  AND (tab1.mo_tipork = tab2.mm_ortipo)" _
                     & "  AND (tab1.mo_anno = tab2.mm_oranno)" _
                     & "  AND (tab1.mo_serie = tab2.mm_orserie)" _
                     & "  AND (tab1.mo_numord = tab2.mm_ornum)" _
                     & "  AND (tab1.mo_riga = tab2.mm_orriga)" _
                     & "  AND tab2.codditt = " & CStrSQL(strDitta) _
                     & " AND tab2.mm_tipork = " & CStrSQL(.Item("tm_tipork")) _
                     & " AND tab2.mm_anno = " & NTSCInt(.Item("tm_anno")) _
                     & " AND tab2.mm_serie = " & CStrSQL(.Item("tm_serie")) _
                     & " AND tab2.mm_numdoc = " & NTSCInt(.Item("tm_numdoc")) _
                     & " AND tab2.mm_colli >= tab2.mm_nprcoleva" _
                     & " AND tab2.mm_ornum > 0"
                Execute(sSQL, , cn)

                ' The remaining deletes all use the document key from row i. movprb is deleted
                ' only after both movord updates have read it.
                sSQL = "DELETE FROM keyprb WHERE codditt = " & CStrSQL(strDitta) _
                & " AND km_tipork = " & CStrSQL(.Item("tm_tipork")) _
                & " AND km_anno = " & NTSCInt(.Item("tm_anno")) _
                & " AND km_serie = " & CStrSQL(.Item("tm_serie")) _
                & " AND km_numdoc = " & NTSCInt(.Item("tm_numdoc"))
                Execute(sSQL, , cn)

                sSQL = "DELETE FROM movprb WHERE codditt = " & CStrSQL(strDitta) _
                & " AND mm_tipork = " & CStrSQL(.Item("tm_tipork")) _
                & " AND mm_anno = " & NTSCInt(.Item("tm_anno")) _
                & " AND mm_serie = " & CStrSQL(.Item("tm_serie")) _
                & " AND mm_numdoc = " & NTSCInt(.Item("tm_numdoc"))
                Execute(sSQL, , cn)

                sSQL = "DELETE FROM testprb WHERE codditt = " & CStrSQL(strDitta) _
                & " AND tm_tipork = " & CStrSQL(.Item("tm_tipork")) _
                & " AND tm_anno = " & NTSCInt(.Item("tm_anno")) _
                & " AND tm_serie = " & CStrSQL(.Item("tm_serie")) _
                & " AND tm_numdoc = " & NTSCInt(.Item("tm_numdoc"))
                Execute(sSQL, , cn)

                sSQL = "DELETE FROM testprbc WHERE codditt = " & CStrSQL(strDitta) _
                & " AND tm_tipork = " & CStrSQL(.Item("tm_tipork")) _
                & " AND tm_anno = " & NTSCInt(.Item("tm_anno")) _
                & " AND tm_serie = " & CStrSQL(.Item("tm_serie")) _
                & " AND tm_numdoc = " & NTSCInt(.Item("tm_numdoc"))
                Execute(sSQL, , cn)

            End With

            ' ChiudiTrans is reached only after every statement succeeded. An exception skips it
            ' and goes to the Catch, which closes the connection without calling it.
            ChiudiTrans()

            cn.Close()

            Return True

        Catch Err As Exception
            ' cn is still Nothing if the failure came before ApriDB returned, hence the check.
            If cn IsNot Nothing Then cn.Close()
            Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError, "", False))
        End Try

    End Function

    ''' <summary>
    ''' Overload that passes bCa2 = False, so the priana2 and pria2comp cleanup is skipped.
    ''' </summary>
    Public Overridable Function EseguiDoc(ByVal strDitta As String, ByVal i As Integer, ByRef dsTest As DataSet, ByVal bModuloTCO As Boolean) As Boolean
        Try

            Return EseguiDoc(strDitta, i, dsTest, bModuloTCO, False)

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
        End Try
    End Function

    ''' <summary>
    ''' Deletes the testmag document in row i of dsTest's TESTMAG table, with its dependent rows, in
    ''' one transaction. For type "T" it repeats the deletion for the matching type "U" document.
    ''' bCa2 adds priana2 handling first, and bModuloTCO adds movmagtc.
    ''' </summary>
    Public Overridable Function EseguiDoc(ByVal strDitta As String, ByVal i As Integer, ByRef dsTest As DataSet, ByVal bModuloTCO As Boolean, ByVal bCa2 As Boolean) As Boolean

        Dim sSQL As String = ""
        ' Read before the Try, so a missing table or a bad index throws here without GestError
        ' wrapping and without reaching the Finally.
        Dim strTipork As String = CLN__STD.NTSCStr(dsTest.Tables("TESTMAG").Rows(i).Item("tm_tipork"))
        Dim cn As DbConnection = Nothing
        Dim tb As New DataTable
        Dim lID As Integer = 0

        Try

            'OnCustomizza
            Dim okCustom As Object = Nothing
            ' Same hook as in EseguiNote; index 2 is dsTest, copied back because the parameter is
            ' ByRef.
            Dim oCustomArgs As New ArrayList(New Object() {strDitta, i, dsTest, bModuloTCO, bCa2})
            If CheckInvokeCustomFunction(Me.CustomClass, Me, MethodBase.GetCurrentMethod, oCustomArgs, okCustom) Then
                dsTest = DirectCast(oCustomArgs(2), DataSet)
                Return CType(okCustom, Boolean)
            End If

            ' The TTKEYS id is taken before the connection opens and released in the Finally on
            ' every path after this point. If the custom hook returned above, the Finally still
            ' runs, with lID still 0.
            lID = GetTblInstId("TTKEYS")
            cn = ApriDB()
            ApriTrans(cn)

            With dsTest.Tables("TESTMAG").Rows(i)

                If bCa2 Then

                    ' For types D, M, "(" and "£" with a non-zero tm_numregef, the documents whose
                    ' tm_tiporkfat, tm_annfat, tm_alffat and tm_numfat point at this one are each
                    ' passed to ScriviPriana2DaTestmag on the same connection.
                    If NTSCInt(.Item("tm_numregef")) <> 0 And (.Item("tm_tipork").ToString = "D" Or .Item("tm_tipork").ToString = "M" _
                     Or .Item("tm_tipork").ToString = "(" Or .Item("tm_tipork").ToString = "£") Then

                        sSQL = "SELECT tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc " _
                        & " FROM testmag" _
                        & " WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND tm_tiporkfat = " & CStrSQL(.Item("tm_tipork")) _
                        & " AND tm_annfat = " & NTSCInt(.Item("tm_anno")) _
                        & " AND tm_alffat = " & CStrSQL(.Item("tm_serie")) _
                        & " AND tm_numfat = " & NTSCInt(.Item("tm_numdoc"))
                        ' Passing cn makes this read run inside the open transaction and return a
                        ' DataTable rather than a DataSet.
                        tb = OpenRecordset(sSQL, DBTIPO.DBAZI, cn)

                        For Each oRowDM As DataRow In tb.Rows
                            If Not ScriviPriana2DaTestmag(NTSCStr(strDitta), NTSCStr(oRowDM.Item("tm_tipork").ToString), _
                            NTSCInt(oRowDM.Item("tm_anno")), NTSCStr(oRowDM.Item("tm_serie").ToString), NTSCInt(oRowDM.Item("tm_numdoc")), NTSCStr(oRowDM.Item("tm_datdoc")), cn, lID, False) Then
                                ' A False result ends the method at once: the connection is closed
                                ' and False returned without ChiudiTrans, and the Finally still
                                ' releases lID.
                                cn.Close()
                                Return False
                            End If
                        Next

                        tb.Clear()

                    End If

                    ' For types B, M, Z and T, the priana2 rows for this document that have
                    ' pa2_numreg = 0 are removed, together with their pria2comp rows. For "T",
                    ' rows stored under type "U" are included as well.
                    If .Item("tm_tipork").ToString = "B" Or .Item("tm_tipork").ToString = "M" _
                     Or .Item("tm_tipork").ToString = "Z" Or .Item("tm_tipork").ToString = "T" Then

                        ' pria2comp goes first because its subquery selects pa2_progr from the
                        ' priana2 rows deleted next. These two statements filter on the row's own
                        ' codditt column rather than strDitta.
                        sSQL = "DELETE FROM pria2comp WHERE codditt = " & CStrSQL(.Item("codditt")) _
                        & " AND pac_progr IN (SELECT pa2_progr FROM priana2 WHERE "
                        sSQL &= " codditt = " & CStrSQL(.Item("codditt")) _
                        & " AND pa2_numreg = 0 "
                        sSQL &= " AND (pa2_mmtipork = " & CStrSQL(.Item("tm_tipork"))
                        If .Item("tm_tipork").ToString = "T" Then sSQL &= " OR pa2_mmtipork = 'U' "
                        ' anno and numdoc are inserted through ToString here, not NTSCInt, so
                        ' their text goes into the statement as it is.
                        sSQL &= ") AND pa2_mmanno = " & .Item("tm_anno").ToString & " AND pa2_mmserie = " & CStrSQL(.Item("tm_serie")) & " AND pa2_mmnumdoc = " & .Item("tm_numdoc").ToString & ")"
                        Execute(sSQL, , cn)

                        sSQL = "DELETE FROM priana2 WHERE " _
                        & " codditt = " & CStrSQL(.Item("codditt")) _
                        & " AND pa2_numreg = 0 " _
                        & " AND (pa2_mmtipork = " & CStrSQL(.Item("tm_tipork"))
                        If .Item("tm_tipork").ToString = "T" Then sSQL &= " OR pa2_mmtipork = 'U' "

                        sSQL &= ") AND pa2_mmanno = " & .Item("tm_anno").ToString _
                        & " AND pa2_mmserie = " & CStrSQL(.Item("tm_serie")) _
                        & " AND pa2_mmnumdoc = " & .Item("tm_numdoc").ToString
                        Execute(sSQL, , cn)

                    End If


                End If

                ' At most two passes. The first uses the row's own tipork; the second runs only
                ' for "T" and repeats every delete with tipork "U". Example: a "B" document
                ' deletes its B rows once. A "T" document deletes its T rows, then the U rows with
                ' the same anno, serie and numdoc.
                For iind As Integer = 1 To 2

                    ' strTipork is overwritten here, so after a T document it holds "U" for the
                    ' rest of the method.
                    If iind = 2 Then strTipork = "U"

                    ' Rows keyed by the document in lavcent, reincpag, keymag, movmags, movmagtc,
                    ' movmag, movcona and testmags are deleted before the testmag header and
                    ' testmagc.
                    sSQL = "DELETE FROM LAVCENT"
                    sSQL = sSQL & " WHERE codditt = " & CStrSQL(strDitta)
                    sSQL = sSQL & " AND lce_tipork = " & CStrSQL(strTipork)
                    sSQL = sSQL & " AND lce_anno = " & NTSCInt(.Item("tm_anno"))
                    sSQL = sSQL & " AND lce_serie = " & CStrSQL(.Item("tm_serie"))
                    sSQL = sSQL & " AND lce_numdoc = " & NTSCInt(.Item("tm_numdoc"))
                    Execute(sSQL, , cn)

                    sSQL = "DELETE FROM reincpag" _
                    & " WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND mmp_tipork = " & CStrSQL(strTipork) _
                    & " AND mmp_anno = " & NTSCInt(.Item("tm_anno")) _
                    & " AND mmp_serie = " & CStrSQL(.Item("tm_serie")) _
                    & " AND mmp_numdoc = " & NTSCInt(.Item("tm_numdoc"))
                    Execute(sSQL, , cn)

                    sSQL = "DELETE FROM keymag" _
                    & " WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND km_tipork = " & CStrSQL(strTipork) _
                    & " AND km_anno = " & NTSCInt(.Item("tm_anno")) _
                    & " AND km_serie = " & CStrSQL(.Item("tm_serie")) _
                    & " AND km_numdoc = " & NTSCInt(.Item("tm_numdoc"))
                    Execute(sSQL, , cn)

                    '// 20100831 AGGIUNTA gestione del lotto SCR/ORT
                    sSQL = "DELETE FROM movmags WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND mms_tipork = " & CStrSQL(strTipork) _
                    & " AND mms_anno = " & NTSCInt(.Item("tm_anno")) _
                    & " AND mms_serie = " & CStrSQL(.Item("tm_serie")) _
                    & " AND mms_numdoc = " & NTSCInt(.Item("tm_numdoc"))
                    Execute(sSQL, , cn)

                    ' movmagtc is touched only when bModuloTCO is set.
                    If bModuloTCO Then

                        sSQL = "DELETE FROM movmagtc" _
                        & " WHERE codditt = " & CStrSQL(strDitta) _
                        & " AND mm_tipork = " & CStrSQL(strTipork) _
                        & " AND mm_anno = " & NTSCInt(.Item("tm_anno")) _
                        & " AND mm_serie = " & CStrSQL(.Item("tm_serie")) _
                        & " AND mm_numdoc = " & NTSCInt(.Item("tm_numdoc"))
                        Execute(sSQL, , cn)

                    End If

                    sSQL = "DELETE FROM movmag" _
                    & " WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND mm_tipork = " & CStrSQL(strTipork) _
                    & " AND mm_anno = " & NTSCInt(.Item("tm_anno")) _
                    & " AND mm_serie = " & CStrSQL(.Item("tm_serie")) _
                    & " AND mm_numdoc = " & NTSCInt(.Item("tm_numdoc"))
                    Execute(sSQL, , cn)

                    sSQL = "DELETE FROM movcona WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND mma_tipork = " & CStrSQL(strTipork) _
                    & " AND mma_anno = " & NTSCInt(.Item("tm_anno")) _
                    & " AND mma_serie = " & CStrSQL(.Item("tm_serie")) _
                    & " AND mma_numdoc = " & NTSCInt(.Item("tm_numdoc"))
                    Execute(sSQL, , cn)

                    sSQL = "DELETE FROM testmags WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND tms_tipork = " & CStrSQL(strTipork) _
                    & " AND tms_anno = " & NTSCInt(.Item("tm_anno")) _
                    & " AND tms_serie = " & CStrSQL(.Item("tm_serie")) _
                    & " AND tms_numdoc = " & NTSCInt(.Item("tm_numdoc"))
                    Execute(sSQL, , cn)

                    sSQL = "DELETE FROM testmag" _
                    & " WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND tm_tipork = " & CStrSQL(strTipork) _
                    & " AND tm_anno = " & NTSCInt(.Item("tm_anno")) _
                    & " AND tm_serie = " & CStrSQL(.Item("tm_serie")) _
                    & " AND tm_numdoc = " & NTSCInt(.Item("tm_numdoc"))
                    Execute(sSQL, , cn)

                    sSQL = "DELETE FROM testmagc WHERE codditt = " & CStrSQL(strDitta) _
                    & " AND tm_tipork = " & CStrSQL(strTipork) _
                    & " AND tm_anno = " & NTSCInt(.Item("tm_anno")) _
                    & " AND tm_serie = " & CStrSQL(.Item("tm_serie")) _
                    & " AND tm_numdoc = " & NTSCInt(.Item("tm_numdoc"))
                    Execute(sSQL, , cn)

                    ' Reads the row's tipork rather than strTipork, which the second pass has
                    ' changed, so the test stays stable across passes.
                    If NTSCStr(.Item("tm_tipork")) <> "T" Then Exit For

                Next iind

            End With

            ChiudiTrans()

            ' Closed only after ChiudiTrans; the Catch closes it on the error path.
            cn.Close()

            Return True

        Catch Err As Exception
            If cn IsNot Nothing Then cn.Close()
            Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError, "", False))
        Finally
            ' Errors from releasing the id are swallowed so they cannot replace the result or the
            ' exception already on its way out.
            Try
                ResetTblInstId("TTKEYS", , lID)
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' Sets tb_dtulst to strDatrif on the codditt's tabanaz row. It returns False and writes
    ''' nothing when no row exists.
    ''' </summary>
    Public Overridable Function AggiornaAnaz(ByVal strDitta As String, _
    ByVal strDatrif As String) As Boolean

        Dim dsMngAnaz As DataSet
        Dim strKey As String
        Dim sSQL As String = ""

        Try

            sSQL = "SELECT tabanaz.tb_codanaz" _
            & " FROM tabanaz" _
            & " WHERE codditt = " & CStrSQL(strDitta)
            dsMngAnaz = OpenRecordset(sSQL, DBTIPO.DBAZI, "TABANAZ")

            ' Only the first row's tb_codanaz is used as the key, even if more rows match.
            If dsMngAnaz.Tables("TABANAZ").Rows.Count = 0 Then Return False

            ' strKey already holds the CStrSQL form of the value, so it is appended below without
            ' another CStrSQL call.
            strKey = CStrSQL(dsMngAnaz.Tables("TABANAZ").Rows(0).Item("tb_codanaz"))
            sSQL = "UPDATE tabanaz SET tb_dtulst = " & CDataSQL(strDatrif) _
            & " WHERE codditt = " & CStrSQL(strDitta) _
            & " AND tb_codanaz = " & strKey
            ' Execute runs without a connection argument, so this update is not part of any
            ' transaction opened in this class.
            Execute(sSQL)

            AggiornaAnaz = True

        Catch Err As Exception
            Throw New NTSException(GestError(Err, Me, sSQL, oApp.InfoError, "", False))
        End Try

    End Function

End Class
